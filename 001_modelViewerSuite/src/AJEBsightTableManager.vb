' Keeps the program-wide lists of sight tables and sight styles and moves them between memory,
' data files and UI controls. loadSightStyles fills sightStyles from a styles folder, and read
' then rebuilds sightTables from a text file with one value per line, turning each saved criteria
' style name back into an object from sightStyles, so styles must be loaded first. write saves the
' tables in exactly the order read expects. UpdateSightStyles re-points sight lines to the current
' style objects after a reload.
Imports devDept.Geometry
Imports ardLibraries
Public Class AJEBsightTableManager
    Public Shared visform As AJEBfrmVisualisation
    Public Shared sightTables As New List(Of AJEBsightTable)
    Public Shared sightStyles As New List(Of SightStyle)
    ''' <summary>
    ''' Returns name unchanged unless another table with a different guid already uses it; a table
    ''' with the same guid counts as itself. On a clash it appends a rising counter to the original
    ''' name and rescans, e.g. "Junction" taken gives "Junction (1)", and if that is taken too,
    ''' "Junction (2)".
    ''' </summary>
    Public Shared Function setUniqueNameSightTable(name As String, guid As String) As String
        ' This will ensure unique name for each project. If a duplicate is found it will look to the 'alt name' column
        ' as a secondary part of the index for the table
        Dim baseName As String = name
        Dim usedHeader As Boolean = False
        Dim nameInc As Integer = 0
        For i As Integer = 0 To sightTables.Count - 1 'look through all items
            If sightTables(i).name = name And
                    sightTables(i).guid <> guid Then 'clashes with an existing name. Only
                ' clash with names that have different guids
                usedHeader = True
                nameInc = nameInc + 1
                name = baseName & " (" & nameInc & ")"
                ' Setting i to -1 lets Next bring it back to 0, so each new candidate is checked
                ' against every table again.
                i = -1
            End If
        Next
        Return name
    End Function
    ''' <summary>
    ''' Exact, case-sensitive match on name; the first match wins and Nothing comes back when no
    ''' table has that name.
    ''' </summary>
    Public Shared Function returnSightTable(name As String) As AJEBsightTable
        Dim rst As AJEBsightTable = Nothing
        For Each table In sightTables
            If table.name = name Then
                rst = table
                Exit For
            End If
        Next
        Return rst
    End Function


    ''' <summary>
    ''' Rebuilds the grid with one row per table in list order, setting the first cell to True and
    ''' putting the name in the second.
    ''' </summary>
    Public Shared Sub populateSightTableList(ByRef sightTableDGV As DataGridView)
        Dim getFirstName As Boolean = True
        sightTableDGV.Rows.Clear()
        For Each stl In AJEBsightTableManager.sightTables
            sightTableDGV.Rows.Add("Blank")
            Dim curRow As DataGridViewRow = sightTableDGV.Rows(sightTableDGV.RowCount - 1)
            curRow.Cells(0).Value = True
            curRow.Cells(1).Value = stl.name
        Next
    End Sub
    ''' <summary>
    ''' Lists every table name and shows the first as the current text; with no tables, Text is not
    ''' set here.
    ''' </summary>
    Public Shared Sub populateSightTableList(ByRef sightTableList As ComboBox)
        Dim getFirstName As Boolean = True
        sightTableList.Items.Clear()
        For Each stl In AJEBsightTableManager.sightTables
            sightTableList.Items.Add(stl.name)
            If getFirstName Then
                sightTableList.Text = stl.name
                getFirstName = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same as the combo box version, but each name becomes a RibbonButton in the drop-down and the
    ''' first name goes into the text box.
    ''' </summary>
    Public Shared Sub populateRibbonSightTableList(ByRef sightTableList As RibbonComboBox)
        Dim getFirstName As Boolean = True
        sightTableList.DropDownItems.Clear()
        For Each stl In AJEBsightTableManager.sightTables
            Dim objDDItem As New RibbonButton

            objDDItem.Text = stl.name
            sightTableList.DropDownItems.Add(objDDItem)

            If getFirstName Then
                sightTableList.TextBoxText = stl.name

                getFirstName = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Exact, case-sensitive match on StyleName against the shared list; read uses it to turn saved
    ''' style names back into objects.
    ''' </summary>
    Public Shared Function returnSightStyle(name As String) As SightStyle
        For Each sight As SightStyle In sightStyles
            If sight.StyleName = name Then
                Return sight
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Call after sightStyles is reloaded: each sight line's style is swapped for the loaded style
    ''' with the same name, or Nothing if none has it.
    ''' </summary>
    Public Shared Sub UpdateSightStyles()
        For Each tbl As AJEBsightTable In sightTables
            For Each sp As SightLine In tbl.sightCheck
                sp.Style = returnSightStyle(sp.Style.StyleName)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Replaces the shared list with one style per file, from the data folder when running locally
    ''' and from the common folder otherwise.
    ''' </summary>
    Public Shared Sub loadSightStyles()
        sightStyles.Clear()
        Try
            Dim filePath As String
            If BELVETECVisLocalMVSettings.RunLocally Then
                filePath = zdat.filePaths.datafolder & "Visualisation\Sight Distance Styles\"
            Else
                filePath = zdat.filePaths.commonFolder & "Visualisation\Sight Distance Styles\"
            End If
            Dim diTemp As New System.IO.DirectoryInfo(filePath)
            Dim fiArr As System.IO.FileInfo() = diTemp.GetFiles()
            Dim fri As System.IO.FileInfo
            Dim r As Integer = 0
            For Each fri In fiArr
                ' The last four characters are cut off as a dot plus three-letter extension, e.g.
                ' "Urban.xml" becomes "Urban"; shorter names are skipped.
                If fri.Name.Length > 4 Then

                    Dim rawFilename As String = fri.Name.ToString().Substring(0, fri.Name.ToString().Length - 4)
                    Dim newStyle As SightStyle = SightStyle.returnSightStyle(rawFilename)

                    sightStyles.Add(newStyle)
                End If

            Next
        Catch ex As Exception
            ' Styles added before a failure stay in the list; the error is logged with the time
            ' and flagged.
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading sight styles: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Loads VisSightTables.txt from the data folder; any difference from write's field order
    ''' shifts every later value. Nothing changes when the file is missing.
    ''' </summary>
    Public Shared Sub read()
        Dim rowCount As Integer
        Dim filePath As String = zdat.filePaths.datafolder & "VisSightTables.txt"
        If System.IO.File.Exists(filePath) Then
            Try
                sightTables.Clear()
                Dim sr As New System.IO.StreamReader(filePath)
                ' The header holds the table count minus one, so the inclusive loop reads that
                ' many plus one; a header of -1 reads none. Sight line counts follow the same
                ' rule.
                rowCount = CInt(sr.ReadLine())
                For i As Integer = 0 To rowCount
                    Dim sightTable As New AJEBsightTable
                    sightTable.name = sr.ReadLine()
                    ' A blank name is replaced by its position, e.g. the third table becomes
                    ' "Unnamed 2".
                    If sightTable.name = "" Then
                        sightTable.name = "Unnamed " & i
                    End If
                    sightTable.associatedString = sr.ReadLine
                    sightTable.guid = sr.ReadLine
                    sightTable.forwardDirection = Convert.ToBoolean(sr.ReadLine)
                    ' Each position reads its own block of lines from the same reader, keeping the
                    ' stream aligned for the next field.
                    sightTable.eyePosition.read(sr)
                    sightTable.targetPosition.read(sr)

                    Dim sightCheckCount As Integer = CInt(sr.ReadLine())
                    For j As Integer = 0 To sightCheckCount
                        Dim newSightLine As New SightLine
                        newSightLine.read(sr)
                        sightTable.sightCheck.Add(newSightLine)
                    Next
                    sightTable.isIntersectionCheck = Convert.ToBoolean(sr.ReadLine)
                    sightTable.intMainAlignment = sr.ReadLine
                    sightTable.intersectionChainage = CDbl(sr.ReadLine)
                    sightTable.intCheckInterval = CDbl(sr.ReadLine)
                    sightTable.useCriteriaSightValue = Convert.ToBoolean(sr.ReadLine)
                    sightTable.intSideAlignment = sr.ReadLine
                    Dim x As String = sr.ReadLine()
                    Dim y As String = sr.ReadLine()
                    sightTable.startPoint = New devDept.Geometry.Point2D(CDbl(x), CDbl(y))
                    sightTable.pointAPosition.read(sr)

                    sightTable.pointBPosition.read(sr)
                    ' Until loadSightStyles has run, this lookup finds no style and the field is
                    ' set to Nothing.
                    sightTable.pointBCriteriaStyle = AJEBsightTableManager.returnSightStyle(sr.ReadLine)
                    sightTable.pointBChainage = CDbl(sr.ReadLine)
                    sightTable.pointCPosition.read(sr)
                    sightTable.pointCCriteriaStyle = AJEBsightTableManager.returnSightStyle(sr.ReadLine)
                    sightTable.pointCChainage = CDbl(sr.ReadLine)
                    sightTables.Add(sightTable)
                Next
                sr.Close()

            Catch ex As Exception
                ' Tables read before the failure stay in the list.
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading sight tables: " & ex.Message)
                debugPrintException(ex)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Overwrites VisSightTables.txt with every table; exceptions are caught and not reported.
    ''' </summary>
    Public Shared Sub write()
        Dim filePath As String = zdat.filePaths.datafolder & "VisSightTables.txt"
        Try
            Dim sWriter As New System.IO.StreamWriter(filePath)
            sWriter.WriteLine(sightTables.Count - 1)
            For Each sightTable In sightTables
                sWriter.WriteLine(sightTable.name)
                sWriter.WriteLine(sightTable.associatedString)
                sWriter.WriteLine(sightTable.guid)
                sWriter.WriteLine(sightTable.forwardDirection)

                sightTable.eyePosition.write(sWriter)
                sightTable.targetPosition.write(sWriter)
                sWriter.WriteLine(sightTable.sightCheck.Count - 1)
                For Each sp As SightLine In sightTable.sightCheck
                    sp.write(sWriter)
                Next
                sWriter.WriteLine(sightTable.isIntersectionCheck)
                sWriter.WriteLine(sightTable.intMainAlignment)
                sWriter.WriteLine(sightTable.intersectionChainage)
                sWriter.WriteLine(sightTable.intCheckInterval)
                sWriter.WriteLine(sightTable.useCriteriaSightValue)
                sWriter.WriteLine(sightTable.intSideAlignment)
                sWriter.WriteLine(sightTable.startPoint.X)
                sWriter.WriteLine(sightTable.startPoint.Y)
                sightTable.pointAPosition.write(sWriter)
                sightTable.pointBPosition.write(sWriter)
                ' A missing criteria style is written as an empty line so the lines after it keep
                ' their positions.
                If sightTable.pointBCriteriaStyle Is Nothing Then
                    sWriter.WriteLine("")
                Else
                    sWriter.WriteLine(sightTable.pointBCriteriaStyle.StyleName)
                End If
                sWriter.WriteLine(sightTable.pointBChainage)
                sightTable.pointCPosition.write(sWriter)
                If sightTable.pointCCriteriaStyle Is Nothing Then
                    sWriter.WriteLine("")
                Else
                    sWriter.WriteLine(sightTable.pointCCriteriaStyle.StyleName)
                End If
                sWriter.WriteLine(sightTable.pointCChainage)
            Next
            sWriter.Close()

        Catch ex As Exception

        End Try
    End Sub


End Class
''' <summary>
''' Instance counterpart of the shared style handling: each object keeps its own style list, read
''' only from the common folder.
''' </summary>
Public Class AJEBsightTableManagerPB


    Public sightStyles As New List(Of SightStyle)
    Public Sub New()
    End Sub

    Public Function returnSightStyle(name As String) As SightStyle
        ' Removes every ".xml" in any letter case, then compares ignoring case, so "Urban.XML" and
        ' "urban" both match a style named "Urban".
        name = Replace(name, ".xml", "", 1, -1, CompareMethod.Text)
        For Each sight As SightStyle In sightStyles
            If sight.StyleName.Equals(name, StringComparison.CurrentCultureIgnoreCase) Then
                Return sight
            End If
        Next
        Return Nothing
    End Function
    Public Sub loadSightStyles()
        ' Loads at most once per object: a non-empty list is kept, so later changes in the folder
        ' are not picked up.
        If Me.sightStyles.Count > 0 Then
            'styles already loaded
            Exit Sub
        End If
        Me.sightStyles.Clear()
        Try
            Dim filePath As String
            filePath = zdat.filePaths.commonFolder & "Visualisation\Sight Distance Styles\"

            Dim diTemp As New System.IO.DirectoryInfo(filePath)
            Dim fiArr As System.IO.FileInfo() = diTemp.GetFiles()
            Dim fri As System.IO.FileInfo
            Dim r As Integer = 0
            For Each fri In fiArr
                If fri.Name.Length > 4 Then

                    Dim rawFilename As String = fri.Name.ToString().Substring(0, fri.Name.ToString().Length - 4)
                    Dim newStyle As SightStyle = SightStyle.returnSightStyle(rawFilename)

                    sightStyles.Add(newStyle)
                End If

            Next
        Catch ex As Exception

        End Try
    End Sub
End Class
''' <summary>
''' Holds the same fields that read and write handle for a sight table, including points A, B and C
''' for intersection checks, with a criteria style and chainage for B and C.
''' </summary>
Public Class AJEBsightTablePB


    Public name As String
    Public guid As String
    Public associatedString As String
    Public eyePosition As New BELVETECPosition
    Public targetPosition As New BELVETECPosition
    Public sightCheck As New List(Of SightLine)
    Public forwardDirection As Boolean = True
    Public isIntersectionCheck As Boolean = False
    Public intMainAlignment As String
    Public intersectionChainage As Double
    Public intCheckInterval As Double
    Public useCriteriaSightValue As Boolean = True
    Public intSideAlignment As String

    Public startPoint As New Point2D

    'intersection check things

    Public pointAPosition As New BELVETECPosition
    Public pointBPosition As New BELVETECPosition
    Public pointBCriteriaStyle As New SightStyle
    Public pointBChainage As Double = 0
    Public pointCPosition As New BELVETECPosition
    Public pointCCriteriaStyle As New SightStyle
    Public pointCChainage As Double = 0

    ''' <summary>
    ''' Each new object gets its own GUID, so two tables can share a name and still be told apart.
    ''' </summary>
    Public Sub New()

        guid = BELVETECUtilities.GenerateGUID()

    End Sub

    Public Sub analyse(ByRef myVP As devDept.Eyeshot.Control.Design, Optional updateReport As Boolean = False)

    End Sub
    Public Sub setFromForm(curForm As AJEBfrmVisIntersectionCheck)

    End Sub
    Public Sub setToForm(ByRef curForm As AJEBfrmVisIntersectionCheck)

    End Sub
    Public Sub setFromForm(curForm As AJEBfrmVisSightTable)
        Try

        Catch ex As Exception

        End Try
    End Sub
    Public Sub setToForm(ByRef curForm As AJEBfrmVisSightTable)
        Try

        Catch ex As Exception

        End Try
    End Sub

End Class
