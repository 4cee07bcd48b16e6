' Keeps the program-wide lane styles and a speed-keyed minimum length table in shared lists, and
' moves them between memory, a combo box, a DataGridView and a line-per-value text file in the
' common Visualisation folder. read checks the file's first line and hands off to readv2 or
' readv1; each clears both lists and refills them in place, so other code that holds these list
' objects sees the new contents. write always emits the Version2 layout, so a file in the older
' layout is upgraded the next time it is saved. AJEBbarrierMinLengthEntry is one row of the length
' table.
Imports ardLibraries.modPublics


Public Class BELVETECVisLaneStyleManager
    ''' <summary>
    ''' Kept in file order; lookups by name return the first match, so names should be kept distinct
    ''' with setUniqueNameLaneStyle.
    ''' </summary>
    Public Shared laneStyles As List(Of BELVETECVisLaneStyle) = New List(Of BELVETECVisLaneStyle)
    ''' <summary>
    ''' Order matters: returnLengths takes the first entry whose speed is at least the requested
    ''' one.
    ''' </summary>
    Public Shared minimumLengthTable As List(Of AJEBbarrierMinLengthEntry) = New List(Of AJEBbarrierMinLengthEntry)
    ''' <summary>
    ''' Saved as the last line of the file; the loaders reset it to True only when reading that line
    ''' throws.
    ''' </summary>
    Public Shared automaticRegionAdjustment As Boolean = True

    ''' <summary>
    ''' Returns a name no other style uses, ignoring the style with the given guid, so renaming a
    ''' style to its own current name leaves it unchanged. For example, if "Main" and "Main (1)"
    ''' belong to other styles, the result is "Main (2)".
    ''' </summary>
    Public Shared Function setUniqueNameLaneStyle(name As String, guid As String) As String
        Dim originalName As String = name

        Dim found = False

        Dim count = 0
        For i = 0 To laneStyles.Count - 1
            If laneStyles(i).name = name And laneStyles(i).guid <> guid Then
                found = True
                count = count + 1
                name = originalName & " (" & count & ")"
                ' The loop's Next raises -1 to 0, so every suffixed candidate is checked against
                ' the whole list again, not just the styles after the clash.
                i = -1 'restart the search with the new name
            End If
        Next

        Return name

    End Function

    ''' <summary>
    ''' Fills the combo box with style names in list order and shows the first one; with no styles
    ''' the list is emptied and the current Text is left as it was.
    ''' </summary>
    Public Shared Sub populateLaneStyleList(ByRef cboLaneStyles As ComboBox)
        Dim first = True
        cboLaneStyles.Items.Clear()

        For Each laneStyle In laneStyles
            cboLaneStyles.Items.Add(laneStyle.name)
            If first Then
                cboLaneStyles.Text = laneStyle.name
                first = False
            End If
        Next

    End Sub


    ''' <summary>
    ''' Scans in list order and returns the first entry with speed &gt;= the given speed. With
    ''' speeds 50, 70, 100 and a request for 60, the 70 entry is returned; above 100, or with an
    ''' empty table, the function ends without a Return and gives Nothing.
    ''' </summary>
    Public Shared Function returnLengths(ByVal speed As Double) As AJEBbarrierMinLengthEntry

        For Each entry In minimumLengthTable
            If entry.speed >= speed Then
                Return entry
            End If
        Next

    End Function

    ''' <summary>
    ''' Rebuilds the table from the grid rows, using columns 0 to 3 as speed, minimum length, length
    ''' between and lead-in.
    ''' </summary>
    Public Shared Sub setMinimumLengthTable(ByVal curTable As DataGridView)
        minimumLengthTable.Clear()

        For Each row As DataGridViewRow In curTable.Rows
            Try
                ' Rows with an empty or "0" speed are skipped, and a row whose cells cannot be
                ' converted to numbers is dropped silently by the empty Catch, so the table may
                ' hold fewer entries than the grid.
                If row.Cells(0).Value <> "" And row.Cells(0).Value <> "0" Then minimumLengthTable.Add(New AJEBbarrierMinLengthEntry(row.Cells(0).Value, row.Cells(1).Value, row.Cells(2).Value, row.Cells(3).Value))
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Writes the table back into the grid, one row per entry, in table order.
    ''' </summary>
    Public Shared Sub setMinimumLengthsToForm(ByRef curTable As DataGridView)
        curTable.Rows.Clear()
        ' The user-add row is switched off while rows are added and switched back on at the end,
        ' so the grid finishes with its blank entry row at the bottom.
        curTable.AllowUserToAddRows = False
        'for each lane style
        For Each entry In minimumLengthTable
            Try
                ' A Double compared with Nothing is compared with 0, so zero-speed entries are
                ' left out, just as setMinimumLengthTable ignores a speed of "0".
                If entry.speed = Nothing Then
                Else
                    curTable.Rows.Add(New String() {entry.speed, entry.mininumLength, entry.minimumLengthBetween, entry.leadInDistance})
                End If
            Catch ex As Exception
            End Try
        Next

        curTable.AllowUserToAddRows = True

    End Sub

    ''' <summary>
    ''' Returns the first style whose name matches exactly (case-sensitive), or Nothing if none
    ''' does.
    ''' </summary>
    Public Shared Function returnLaneStyle(name As String) As BELVETECVisLaneStyle
        For Each laneStyle In laneStyles
            If laneStyle.name = name Then
                Return laneStyle
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' If the file does not exist, neither loader runs and the current lists are kept.
    ''' </summary>
    Public Shared Sub read()
        Dim strFile As String = zdat.filePaths.commonFolder & "Visualisation\LaneStyles.txt"

        If System.IO.File.Exists(strFile) Then
            Dim reader = New System.IO.StreamReader(strFile)
            ' Only the first line is read, to pick the layout; the chosen loader opens the file
            ' again and parses it from the start.
            Dim firstLine = reader.ReadLine()
            reader.Close()
            ' Version2 files begin with this marker and carry a lead-in distance per table row;
            ' any other first line is treated as the older layout, where that line is already the
            ' style count.
            If firstLine = "Version2" Then
                readv2()
            Else
                readv1()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Parses the Version2 layout, which write produces field for field; the two must change
    ''' together. Any parse error ends loading, sets errorsFound and adds a timestamped message to
    ''' refreshLog.
    ''' </summary>
    Public Shared Sub readv2()

        Dim strFile As String = zdat.filePaths.commonFolder & "Visualisation\LaneStyles.txt"

        Try
            If System.IO.File.Exists(strFile) Then
                ' Both lists are cleared before parsing, so a failure midway leaves only the
                ' records read up to that point.
                laneStyles.Clear()
                minimumLengthTable.Clear()

                Dim reader = New System.IO.StreamReader(strFile)
                Dim version = reader.ReadLine

                ' The stored number is the last index (Count - 1), so the inclusive loop reads one
                ' more record than the number: "2" means three styles and "-1" means none.
                Dim numberOfLaneStyles As Integer = reader.ReadLine()
                For i = 0 To numberOfLaneStyles
                    Dim curStyle = New BELVETECVisLaneStyle

                    curStyle.name = reader.ReadLine()
                    curStyle.guid = reader.ReadLine()

                    curStyle.bothDirectionsUnobstructedFStyle = reader.ReadLine()
                    curStyle.bothDirectionsUnobstructedFOffset = reader.ReadLine()
                    curStyle.bothDirectionsUnobstructedRStyle = reader.ReadLine()
                    curStyle.bothDirectionsUnobstructedROffset = reader.ReadLine()

                    curStyle.forwardObstructedReverseUnobstructedFStyle = reader.ReadLine()
                    curStyle.forwardObstructedReverseUnobstructedFOffset = reader.ReadLine()
                    curStyle.forwardObstructedReverseUnobstructedRStyle = reader.ReadLine()
                    curStyle.forwardObstructedReverseUnobstructedROffset = reader.ReadLine()

                    curStyle.forwardUnobstructedReverseObstructedFStyle = reader.ReadLine()
                    curStyle.forwardUnobstructedReverseObstructedFOffset = reader.ReadLine()
                    curStyle.forwardUnobstructedReverseObstructedRStyle = reader.ReadLine()
                    curStyle.forwardUnobstructedReverseObstructedROffset = reader.ReadLine()

                    curStyle.bothDirectionsObstructedFStyle = reader.ReadLine()
                    curStyle.bothDirectionsObstructedFOffset = reader.ReadLine()
                    curStyle.bothDirectionsObstructedRStyle = reader.ReadLine()
                    curStyle.bothDirectionsObstructedROffset = reader.ReadLine()

                    curStyle.noSightDistanceFStyle = reader.ReadLine()
                    curStyle.noSightDistanceFOffset = reader.ReadLine()
                    curStyle.noSightDistanceRStyle = reader.ReadLine()
                    curStyle.noSightDistanceROffset = reader.ReadLine()

                    ' Convert.ToBoolean accepts "True" and "False" (any case), the text that
                    ' WriteLine gives for a Boolean.
                    curStyle.lengthResolution1 = Convert.ToBoolean(reader.ReadLine())
                    curStyle.lengthResolution2 = Convert.ToBoolean(reader.ReadLine())
                    curStyle.lengthResolution3 = Convert.ToBoolean(reader.ReadLine())

                    laneStyles.Add(curStyle)
                Next

                ' Same last-index rule as the style count; each entry takes four lines: speed,
                ' minimum length, length between, lead-in.
                Dim numberOfLMEntries As Integer = reader.ReadLine()
                For ii = 0 To numberOfLMEntries
                    Dim speed As Double = reader.ReadLine()
                    Dim minLength As Double = reader.ReadLine()
                    Dim barrier As Double = reader.ReadLine()
                    Dim leadIn As Double = reader.ReadLine()

                    minimumLengthTable.Add(New AJEBbarrierMinLengthEntry(speed, minLength, barrier, leadIn))
                Next

                Try
                    ' At the end of the file ReadLine gives Nothing, which is not "True", so a
                    ' file without this line turns the setting off.
                    Dim settingAuto = reader.ReadLine()
                    If settingAuto = "True" Then
                        automaticRegionAdjustment = True
                    Else
                        automaticRegionAdjustment = False
                    End If
                Catch ex As Exception
                    automaticRegionAdjustment = True
                End Try

                reader.Close()
            End If
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now().ToShortTimeString() & ": " & "Error loading lane styles: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Parses the older layout: no version line, and three lines per table entry with no lead-in.
    ''' The error handling and the last-index counts are the same as in readv2.
    ''' </summary>
    Public Shared Sub readv1()

        Dim strFile As String = zdat.filePaths.commonFolder & "Visualisation\LaneStyles.txt"

        Try
            If System.IO.File.Exists(strFile) Then
                laneStyles.Clear()
                minimumLengthTable.Clear()

                Dim reader = New System.IO.StreamReader(strFile)

                Dim numberOfLaneStyles As Integer = reader.ReadLine()
                For i = 0 To numberOfLaneStyles
                    Dim curStyle = New BELVETECVisLaneStyle

                    curStyle.name = reader.ReadLine()
                    curStyle.guid = reader.ReadLine()

                    curStyle.bothDirectionsUnobstructedFStyle = reader.ReadLine()
                    curStyle.bothDirectionsUnobstructedFOffset = reader.ReadLine()
                    curStyle.bothDirectionsUnobstructedRStyle = reader.ReadLine()
                    curStyle.bothDirectionsUnobstructedROffset = reader.ReadLine()

                    curStyle.forwardObstructedReverseUnobstructedFStyle = reader.ReadLine()
                    curStyle.forwardObstructedReverseUnobstructedFOffset = reader.ReadLine()
                    curStyle.forwardObstructedReverseUnobstructedRStyle = reader.ReadLine()
                    curStyle.forwardObstructedReverseUnobstructedROffset = reader.ReadLine()

                    curStyle.forwardUnobstructedReverseObstructedFStyle = reader.ReadLine()
                    curStyle.forwardUnobstructedReverseObstructedFOffset = reader.ReadLine()
                    curStyle.forwardUnobstructedReverseObstructedRStyle = reader.ReadLine()
                    curStyle.forwardUnobstructedReverseObstructedROffset = reader.ReadLine()

                    curStyle.bothDirectionsObstructedFStyle = reader.ReadLine()
                    curStyle.bothDirectionsObstructedFOffset = reader.ReadLine()
                    curStyle.bothDirectionsObstructedRStyle = reader.ReadLine()
                    curStyle.bothDirectionsObstructedROffset = reader.ReadLine()

                    curStyle.noSightDistanceFStyle = reader.ReadLine()
                    curStyle.noSightDistanceFOffset = reader.ReadLine()
                    curStyle.noSightDistanceRStyle = reader.ReadLine()
                    curStyle.noSightDistanceROffset = reader.ReadLine()

                    curStyle.lengthResolution1 = Convert.ToBoolean(reader.ReadLine())
                    curStyle.lengthResolution2 = Convert.ToBoolean(reader.ReadLine())
                    curStyle.lengthResolution3 = Convert.ToBoolean(reader.ReadLine())

                    laneStyles.Add(curStyle)
                Next

                Dim numberOfLMEntries As Integer = reader.ReadLine()

                For iii = 0 To numberOfLMEntries
                    Dim speed As Double = reader.ReadLine()
                    Dim minLength As Double = reader.ReadLine()
                    Dim barrier As Double = reader.ReadLine()
                    ' The older layout has no lead-in value, so every loaded entry gets zero.
                    Dim leadIn = 0.0

                    minimumLengthTable.Add(New AJEBbarrierMinLengthEntry(speed, minLength, barrier, leadIn))
                Next

                Try
                    Dim settingAuto = reader.ReadLine()
                    If settingAuto = "True" Then
                        automaticRegionAdjustment = True
                    Else
                        automaticRegionAdjustment = False
                    End If
                Catch ex As Exception
                    automaticRegionAdjustment = True
                End Try

                reader.Close()
            End If
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now().ToShortTimeString() & ": " & "Error loading lane styles: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Overwrites the file in the Version2 layout, in exactly the order readv2 reads it. Any error,
    ''' such as a missing folder, is swallowed, so a failed save is not reported.
    ''' </summary>
    Public Shared Sub write()
        Dim strFile As String = zdat.filePaths.commonFolder & "Visualisation\LaneStyles.txt"

        Try
            Dim objWriter As New System.IO.StreamWriter(strFile)

            objWriter.WriteLine("Version2") 'version

            ' The last index is written rather than the count, to match the inclusive loops in the
            ' readers; an empty list writes -1.
            objWriter.WriteLine(laneStyles.Count - 1)

            For Each curStyle In laneStyles
                objWriter.WriteLine(curStyle.name)
                objWriter.WriteLine(curStyle.guid)
                objWriter.WriteLine(curStyle.bothDirectionsUnobstructedFStyle)
                objWriter.WriteLine(curStyle.bothDirectionsUnobstructedFOffset)
                objWriter.WriteLine(curStyle.bothDirectionsUnobstructedRStyle)
                objWriter.WriteLine(curStyle.bothDirectionsUnobstructedROffset)
                objWriter.WriteLine(curStyle.forwardObstructedReverseUnobstructedFStyle)
                objWriter.WriteLine(curStyle.forwardObstructedReverseUnobstructedFOffset)
                objWriter.WriteLine(curStyle.forwardObstructedReverseUnobstructedRStyle)
                objWriter.WriteLine(curStyle.forwardObstructedReverseUnobstructedROffset)
                objWriter.WriteLine(curStyle.forwardUnobstructedReverseObstructedFStyle)
                objWriter.WriteLine(curStyle.forwardUnobstructedReverseObstructedFOffset)
                objWriter.WriteLine(curStyle.forwardUnobstructedReverseObstructedRStyle)
                objWriter.WriteLine(curStyle.forwardUnobstructedReverseObstructedROffset)
                objWriter.WriteLine(curStyle.bothDirectionsObstructedFStyle)
                objWriter.WriteLine(curStyle.bothDirectionsObstructedFOffset)
                objWriter.WriteLine(curStyle.bothDirectionsObstructedRStyle)
                objWriter.WriteLine(curStyle.bothDirectionsObstructedROffset)
                objWriter.WriteLine(curStyle.noSightDistanceFStyle)
                objWriter.WriteLine(curStyle.noSightDistanceFOffset)
                objWriter.WriteLine(curStyle.noSightDistanceRStyle)
                objWriter.WriteLine(curStyle.noSightDistanceROffset)
                objWriter.WriteLine(curStyle.lengthResolution1)
                objWriter.WriteLine(curStyle.lengthResolution2)
                objWriter.WriteLine(curStyle.lengthResolution3)
            Next

            ' Same last-index convention as the style count.
            objWriter.WriteLine(minimumLengthTable.Count - 1)

            For Each speed In minimumLengthTable
                objWriter.WriteLine(speed.speed)
                objWriter.WriteLine(speed.mininumLength)
                objWriter.WriteLine(speed.minimumLengthBetween)
                objWriter.WriteLine(speed.leadInDistance)
            Next

            ' Written as "True" or "False", the text the readers compare against.
            objWriter.WriteLine(automaticRegionAdjustment)

            objWriter.Close()


        Catch ex As Exception

        End Try

    End Sub

End Class

''' <summary>
''' One row of the speed-keyed length table, in the same order as the grid columns and the file
''' lines.
''' </summary>
Public Class AJEBbarrierMinLengthEntry
    Public speed As Double
    Public mininumLength As Double
    Public minimumLengthBetween As Double
    Public leadInDistance As Double = 0

    ''' <summary>
    ''' The arguments are taken in grid-column and file order: speed, minimum length, length
    ''' between, lead-in.
    ''' </summary>
    Public Sub New(speed As Double, mininumLength As Double, minimumLengthBetween As Double, leadInDistance As Double)
        Me.speed = speed
        Me.mininumLength = mininumLength
        Me.minimumLengthBetween = minimumLengthBetween
        Me.leadInDistance = leadInDistance
    End Sub

End Class
