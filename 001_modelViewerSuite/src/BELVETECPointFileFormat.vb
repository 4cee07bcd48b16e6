' Describes a delimited point file layout and uses it to read, preview and write point files, and
' to split a point's code string into separate codes. The layout is an ordered list of columns,
' each mapped to a point property, plus delimiter, line limit and skip settings. Every reader
' splits a line with returnDelimitedBy and matches field i to ColumnList(i). X, Y, Elevation,
' Code, Point Number, Scale and Rotation go into locals, and any other column goes into a list of
' property values. The full import calls setPropertyValuesFromCode on the format named by a code
' set entry, and every reader reports problems through importError and importErrorMsgs, which it
' resets on entry, instead of throwing. addPreviewData fills grid cells by field index, so the
' grid needs its columns in place first, as addColumnsToDGV builds them.
Imports System.IO
Imports ardLibraries
Imports ardLibraries.BELVETECGeom

Public Class BELVETECPointFileFormat
    Public name As String
    ''' <summary>
    ''' Mirrors the form's "delimited by" radio button; returnDelimitedBy does not read it and
    ''' chooses between a tab and delimitedByChar from delimitedByTab alone.
    ''' </summary>
    Public delimitedBy As Boolean = True
    ''' <summary>
    ''' Callers split with ToCharArray, so every character here is a separate delimiter: ";," splits
    ''' "1;2,3" into three fields.
    ''' </summary>
    Public delimitedByChar As String = ","
    Public delimitedByTab As Boolean = False
    Public propertyList As List(Of BELVETECCogoPointTypes.pointProperty) = New List(Of BELVETECCogoPointTypes.pointProperty)
    Public properyListName As String
    ''' <summary>
    ''' Order matters: field i of a split line is matched to ColumnList(i). A line with more fields
    ''' than entries makes the extra lookups throw, and the readers catch that one field at a time.
    ''' </summary>
    Public ColumnList As List(Of BELVETECCogoPointTypes.fileColumnProperty) = New List(Of BELVETECCogoPointTypes.fileColumnProperty)
    ''' <summary>
    ''' Upper bound on the kept lines the readers count; 0 or less means no limit.
    ''' </summary>
    Public readNoMoreThan As Integer = 0
    ''' <summary>
    ''' A kept line is followed by this many dropped lines, and the dropped lines come first: with 2
    ''' the kept lines are 3, 6, 9 and so on, and 0 keeps every line.
    ''' </summary>
    Public skipEvery As Integer = 0
    ''' <summary>
    ''' Set once per instance in the constructor; clone copies it, so a clone carries the same GUID.
    ''' </summary>
    Public GUID As String
    ''' <summary>
    ''' Cleared at the start of each read or preview and set whenever a field, a line or the final
    ''' redraw fails. importErrorMsgs gets one message per failure, so callers check these two
    ''' fields because the methods do not throw.
    ''' </summary>
    Public importError As Boolean = False
    Public importErrorMsgs As List(Of String) = New List(Of String)
    Public fileExtension As String = "txt"
    Public pointDescriptionType As Boolean = True

    Public Sub New()
        GUID = BELVETECUtilities.GenerateGUID
    End Sub
    Public Function clone() As BELVETECPointFileFormat
        ' MemberwiseClone is shallow: the copy shares ColumnList, propertyList and importErrorMsgs
        ' with this instance, so clearing or editing one of those lists through either object
        ' changes both.
        Dim returnThis As BELVETECPointFileFormat = MyBase.MemberwiseClone()
        Return returnThis
    End Function

    Public Function returnDelimitedBy() As String
        ' A tab wins even when delimitedByChar also holds a value.
        If delimitedByTab Then
            Return vbTab
        Else
            Return delimitedByChar
        End If
    End Function
    ''' <summary>
    ''' Clears the grid and builds one text column per ColumnList entry, in the same order, so
    ''' preview cell b lines up with field b of a split line. The columns are named col0, col1 and
    ''' so on, with data property names PropertyName0, PropertyName1 and so on, and headers taken
    ''' from the file column names.
    ''' </summary>
    Public Sub addColumnsToDGV(ByRef curDGV As DataGridView)
        Dim a As Integer = 0
        curDGV.Columns.Clear()
        For Each curRowProperty As BELVETECCogoPointTypes.fileColumnProperty In ColumnList
            Dim columnProperty As New DataGridViewTextBoxColumn
            columnProperty.DataPropertyName = "PropertyName" & a
            columnProperty.HeaderText = curRowProperty.columnName
            columnProperty.Name = "col" & a
            curDGV.Columns.Add(columnProperty)
            a = a + 1
        Next
    End Sub
    Public Function getFormattedCode(codeString As String) As String
        'this code check is possible if point file format is linked to one or more codes
        'example: if a code file is linked to a point file format and the user imports points from a CSV file 
        'that contains a separate column that holds the code.. In this code below the point file format is checked for the first occurrence
        'of the code property.. if this occurs.. that is returned as the formatted code...
        If codeString = "" Then Return codeString
        ' With columns [Point Number, Code] and a comma, "12,TREE" returns "TREE". If no Code
        ' column falls within the split fields, the whole input comes back unchanged, because
        ' lookups past the end of ColumnList throw and are swallowed.
        Dim chars As Char() = returnDelimitedBy.ToCharArray()
        Dim items As String() = codeString.Split(chars)
        Dim returnColumns As New List(Of BELVETECCogoPointTypes.propertyValue)
        Dim curDes As String = ""
        Dim codeCounter As Integer = 0

        For a = 0 To items.Count - 1
            Dim doAdd As Boolean = False
            Try
                If ColumnList(a).propertyName = "Code" Then
                    curDes = items(a)
                    Return curDes
                End If
            Catch ex As Exception

            End Try
        Next

        Return codeString
    End Function
    ''' <summary>
    ''' Counts the fields after splitting with the current delimiter; an empty string still counts
    ''' as 1, because String.Split returns one empty element for it.
    ''' </summary>
    Public Function getPropertyCount(codeString As String) As Integer
        Dim chars As Char() = returnDelimitedBy.ToCharArray()
        Dim items As String() = codeString.Split(chars)
        Return items.Length
    End Function
    ''' <summary>
    ''' Reads a code string with this format's columns. The whole string becomes the Code property,
    ''' the point remembers this format, and each Code column in turn fills the first to fourth
    ''' code, its named property and its point parameter. Example with columns [Code, Code,
    ''' Diameter] and a comma: "TREE,OAK,0.5" sets firstCode TREE and secondCode OAK, and passes
    ''' Diameter 0.5 to applyPropertyValues on the point's style.
    ''' </summary>
    Public Sub setPropertyValuesFromCode(codeString As String, ByRef curPoint As BELVETECCogoPoint)
        ' An empty string returns before anything changes, so the point keeps its earlier codes
        ' and codeFormat.
        If codeString = "" Then Exit Sub

        curPoint.setPropertyValue("Code", codeString)
        ' Stores a reference to this instance, not a copy, so later edits to the format are
        ' visible through the point.
        curPoint.codeFormat = Me
        Dim chars As Char() = returnDelimitedBy.ToCharArray()
        Dim items As String() = codeString.Split(chars)
        Dim returnColumns As New List(Of BELVETECCogoPointTypes.propertyValue)
        Dim curDes As String = ""
        Dim codeCounter As Integer = 0
        ' The second to fourth codes and parameters are cleared first, so a shorter code string
        ' leaves nothing behind from an earlier call. The first code and its parameter change only
        ' when a Code column is reached.
        curPoint.secondCode = ""
        curPoint.thirdCode = ""
        curPoint.fourthCode = ""
        curPoint.pointParameter2 = BELVETECEnums.cogoPointParameter.standard
        curPoint.pointParameter3 = BELVETECEnums.cogoPointParameter.standard
        curPoint.pointParameter4 = BELVETECEnums.cogoPointParameter.standard

        For a = 0 To items.Count - 1
            Dim doAdd As Boolean = False
            Try
                ' X, Y, Elevation and Point Number are only marked as handled. Nothing is written
                ' for them here; marking them keeps coordinate fields out of the style properties.
                If ColumnList(a).propertyName = "X" Then doAdd = True
                If ColumnList(a).propertyName = "Y" Then doAdd = True
                If ColumnList(a).propertyName = "Elevation" Then doAdd = True
                If ColumnList(a).propertyName = "Code" Then
                    ' codeCounter numbers the Code columns in file order. A fifth or later Code
                    ' column is marked as handled but not stored anywhere.
                    codeCounter = codeCounter + 1
                    curDes = items(a)
                    doAdd = True

                    If codeCounter = 1 Then
                        curPoint.firstCode = items(a)
                        curPoint.setPropertyValue("Formatted (First) Code", items(a))
                        curPoint.pointParameter1 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.firstCode)
                    End If
                    If codeCounter = 2 Then
                        curPoint.secondCode = items(a)
                        curPoint.setPropertyValue("Second Code", items(a))
                        curPoint.pointParameter2 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.secondCode)
                    End If
                    If codeCounter = 3 Then
                        curPoint.thirdCode = items(a)
                        curPoint.setPropertyValue("Third Code", items(a))
                        curPoint.pointParameter3 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.thirdCode)
                    End If

                    If codeCounter = 4 Then
                        curPoint.fourthCode = items(a)
                        curPoint.setPropertyValue("Fourth Code", items(a))
                        curPoint.pointParameter4 = BELVETECCogoPointManager.pointParameters.returnPointParameterFromCode(curPoint.fourthCode)
                    End If
                End If
                If ColumnList(a).propertyName = "Point Number" Then doAdd = True
                If ColumnList(a).propertyName = "Scale" Then
                    ' The field converts to a number implicitly. If that fails, the Catch skips
                    ' the user property and the field is not passed on as a style property either;
                    ' the same holds for Rotation below.
                    curPoint.scale = items(a)
                    doAdd = True
                    curPoint.setPropertyValue("User Scale", items(a))
                End If
                If ColumnList(a).propertyName = "Rotation" Then
                    curPoint.rotation = items(a)
                    doAdd = True
                    curPoint.setPropertyValue("User Rotation", items(a))
                End If

                ' Only columns not handled above are passed on, each keyed by its property name.
                If doAdd = False Then
                    returnColumns.Add(New BELVETECCogoPointTypes.propertyValue(ColumnList(a).propertyName, items(a)))
                End If
            Catch ex As Exception

            End Try
        Next

        Try
            ' The third argument is False here, while the full import passes the inverse of
            ' createCogoPoints. A failure is swallowed, so the codes already set on the point
            ' stay.
            BELVETECCogoPointUtilities.applyPropertyValues(curPoint.style.propertyList, returnColumns, False)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Writes one line per point of the group, with no header. Fields follow ColumnList order; each
    ''' is the point style's formatted text for that property, joined by returnDelimitedBy. A
    ''' failure while writing closes the file and is swallowed without setting importError.
    ''' </summary>
    Public Sub exportPointFile(curPointGroup As BELVETECCogoPointGroup, filePath As String, openFileAtEnd As Boolean)
        Dim streamWriter As StreamWriter = New StreamWriter(filePath)
        Dim columnCount As Integer = ColumnList.Count
        Try
            For Each curPoint As BELVETECCogoPoint In curPointGroup.pointList
                Dim lineString As String = ""
                Dim a As Integer = 0
                For Each curColumn As BELVETECCogoPointTypes.fileColumnProperty In ColumnList
                    lineString = lineString + curPoint.style.returnFormattedString(curColumn.propertyName, True)
                    ' The delimiter goes after every field but the last: three columns give
                    ' "a,b,c", with no trailing comma.
                    If a <> columnCount - 1 Then lineString = lineString + returnDelimitedBy()
                    a = a + 1
                Next
                streamWriter.WriteLine(lineString)
            Next
            ' The writer is closed before the file is opened, so the text is flushed and the file
            ' is free for the program the shell associates with its extension.
            streamWriter.Close()
            If openFileAtEnd Then
                Dim startInfo As New ProcessStartInfo()
                startInfo.FileName = filePath
                startInfo.UseShellExecute = True
                Process.Start(startInfo)
            End If

        Catch ex As Exception
            streamWriter.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Reads the file into plain points carrying number, X, Y, code and, as Z, the Elevation field,
    ''' without creating styled points. Lines pass the skip filter and the readNoMoreThan limit, and
    ''' blank lines are passed over. The list is returned even when errors were logged, and the
    ''' redraw at the end runs whether or not the file existed.
    ''' </summary>
    Public Function importPoints(filePath As String) As List(Of point)
        Dim returnList As New List(Of point)
        Dim curLine As String
        Dim firstLine As Boolean = True
        Dim doLine As Boolean = True
        Dim a As Integer = 0
        Dim c As Integer = 0
        Dim lineCount As Integer = 0
        Dim highestPtNum As Boolean = False
        importError = False
        importErrorMsgs.Clear()
        If IO.File.Exists(filePath) Then
            Dim streamReader As StreamReader = New StreamReader(filePath)
            Do While streamReader.Peek <> -1
                Try
                    ' The limit counts lines that passed the skip filter, blank ones included. A
                    ' readNoMoreThan of 0 or less never matches and reads the whole file.
                    If a = readNoMoreThan And readNoMoreThan > 0 Then
                        Exit Do
                    End If
                    doLine = True
                    curLine = streamReader.ReadLine()
                    If skipEvery = c Then
                        doLine = True
                        c = 0
                    Else
                        doLine = False
                        c = c + 1
                    End If
                    If doLine Then
                        If Not curLine = "" Then

                            Dim chars As Char() = returnDelimitedBy.ToCharArray()
                            Dim items As String() = curLine.Split(chars)
                            Dim scale As Double = 1.0
                            Dim rotation As Double = 0.0
                            ' VB keeps a local declared without an initializer inside a loop
                            ' across iterations. So Y, elev, pNum and curCode keep the previous
                            ' line's value when a line lacks that column or fails to convert it,
                            ' while X starts as NaN (no X read drops the line's point), and scale
                            ' and rotation are reset to 1.0 and 0.0 on every line.
                            Dim X As Double = Double.NaN, Y, elev As Double
                            Dim pNum As Integer
                            Dim oldPoint As point
                            Dim usePoint As Boolean
                            Dim curCode As String
                            Dim returnColumns As New List(Of BELVETECCogoPointTypes.propertyValue)
                            For b = 0 To items.Count - 1
                                Dim doAdd As Boolean = False
                                Try
                                    If ColumnList(b).propertyName = "X" Then
                                        ' Fields reach Double and Integer locals by implicit
                                        ' conversion. Text that does not convert, such as "abc",
                                        ' throws; the Catch logs one message for that field and
                                        ' the loop goes on with the rest of the line.
                                        X = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Y" Then
                                        Y = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Elevation" Then
                                        elev = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Code" Then
                                        curCode = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Point Number" Then
                                        pNum = items(b)
                                        doAdd = True
                                        highestPtNum = True
                                    End If
                                    If ColumnList(b).propertyName = "Scale" Then
                                        scale = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Rotation" Then
                                        rotation = items(b)
                                        doAdd = True
                                    End If
                                    If doAdd = False Then
                                        returnColumns.Add(New BELVETECCogoPointTypes.propertyValue(ColumnList(b).propertyName, items(b)))
                                    End If
                                Catch ex As Exception
                                    importError = True
                                    importErrorMsgs.Add("Line " & a + 1 & ": Error assigning core property value.")
                                End Try
                            Next

                            ' point(X, Y, elev) is built only so its X can be tested. The returned
                            ' point is then made with the number, X, Y and code, and gets its Z
                            ' afterwards.
                            oldPoint = New point(X, Y, elev)
                            usePoint = True
                            ' Only a NaN X drops the point: a line whose X is missing or unreadable.
                            If Double.IsNaN(oldPoint.X) Then usePoint = False
                            If usePoint = True Then
                                Dim newPoint As New point(pNum, oldPoint.X, oldPoint.Y, curCode)
                                newPoint.Z = oldPoint.Z
                                returnList.Add(newPoint)
                            End If
                        End If
                        ' Every kept line is counted, blank or not; the count drives
                        ' readNoMoreThan and the line label in messages.
                        a = a + 1
                    End If
                    firstLine = False

                Catch ex As Exception
                    ' A failure outside the field loop is logged with its message, and the loop
                    ' continues with the next line.
                    importError = True
                    importErrorMsgs.Add(ex.Message)
                    modStandardRoutines.debugPrintException(ex)

                End Try
            Loop
            streamReader.Close()
        Else
            importError = True
            importErrorMsgs.Add("File does not exist: " & filePath)
        End If

        Try
            ' The redraw runs even after a failed or missing file, and a failure there is logged
            ' like a line error.
            BELVETECCogoPointManager.drawCOGOPoints()
        Catch ex As Exception
            importError = True
            importErrorMsgs.Add(ex.Message)
            modStandardRoutines.debugPrintException(ex)
        End Try
        Return returnList
    End Function
    ''' <summary>
    ''' Uses the same line filtering as importPoints, but every non-blank kept line yields a point.
    ''' X has no NaN start here, so a missing or unreadable X gives 0 on the first line and the
    ''' previous line's X after that. Field errors, extra fields and line errors are swallowed
    ''' without messages, the number and code are set directly on the point, and no redraw follows.
    ''' </summary>
    Public Function getPoints(filePath As String) As List(Of point)
        Dim returnList As New List(Of point)
        Dim curLine As String
        Dim doLine As Boolean = True
        Dim a As Integer = 0
        Dim c As Integer = 0
        Dim lineCount As Integer = 0
        Dim highestPtNum As Boolean = False
        importError = False
        importErrorMsgs.Clear()
        If IO.File.Exists(filePath) Then
            Dim streamReader As StreamReader = New StreamReader(filePath)
            Do While streamReader.Peek <> -1
                Try
                    If a = readNoMoreThan And readNoMoreThan > 0 Then Exit Do
                    doLine = True
                    curLine = streamReader.ReadLine()
                    If skipEvery = c Then
                        doLine = True
                        c = 0
                    Else
                        doLine = False
                        c = c + 1
                    End If
                    If doLine Then
                        If Not curLine = "" Then

                            Dim chars As Char() = returnDelimitedBy.ToCharArray()
                            Dim items As String() = curLine.Split(chars)
                            Dim scale As Double = 1.0
                            Dim rotation As Double = 0.0
                            Dim X, Y, elev As Double
                            Dim pNum As Integer
                            Dim oldPoint As point
                            Dim curCode As String

                            For b = 0 To items.Count - 1
                                Dim doAdd As Boolean = False
                                Try
                                    If ColumnList(b).propertyName = "X" Then
                                        X = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Y" Then
                                        Y = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Elevation" Then
                                        elev = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Code" Then
                                        curCode = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Point Number" Then
                                        pNum = items(b)
                                        doAdd = True
                                        highestPtNum = True
                                    End If
                                    If ColumnList(b).propertyName = "Scale" Then
                                        scale = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Rotation" Then
                                        rotation = items(b)
                                        doAdd = True
                                    End If
                                Catch ex As Exception

                                End Try
                            Next

                            oldPoint = New point(X, Y, elev)
                            oldPoint.pointNumber = pNum
                            oldPoint.code = curCode
                            returnList.Add(oldPoint)
                        End If
                        a = a + 1
                    End If
                Catch ex As Exception

                End Try
            Loop
            streamReader.Close()
        Else
            importError = True
            importErrorMsgs.Add("File does not exist: " & filePath)
        End If

        Return returnList
    End Function
    ''' <summary>
    ''' Full import: each kept line becomes a styled cogo point with scale and rotation, optional
    ''' reprojection, a style from the code set, codes split by a second format, and string numbers.
    ''' ignoreFirstLine is a String converted to Boolean where it is tested, so "True" drops the
    ''' first line. createCogoPoints False is passed on as the inverse to applyPropertyValues and
    ''' also stops the final redraw.
    ''' </summary>
    Public Sub importPoints(filePath As String,
                            ignoreFirstLine As String,
                            defaultStyle As BELVETECCogoPointStyle,
                            codeSet As BELVETECCodeSetTable,
                            Optional transformationSettings As BELVETECCogoPointTypes.transformationSettings = Nothing,
                            Optional createCogoPoints As Boolean = True)
        Dim curLine As String
        Dim firstLine As Boolean = True
        Dim doLine As Boolean = True
        Dim a As Integer = 0
        Dim c As Integer = 0
        Dim lineCount As Integer = 0
        Dim highestPtNum As Boolean = False
        importError = False
        importErrorMsgs.Clear()
        If IO.File.Exists(filePath) Then
            Dim streamReader As StreamReader = New StreamReader(filePath)
            Do While streamReader.Peek <> -1
                Try
                    If a = readNoMoreThan And readNoMoreThan > 0 Then Exit Do
                    doLine = True
                    curLine = streamReader.ReadLine()
                    If skipEvery = c Then
                        doLine = True
                        c = 0
                    Else
                        doLine = False
                        c = c + 1
                    End If
                    If firstLine And ignoreFirstLine Then
                        doLine = False
                        firstLine = False
                    End If
                    If doLine Then
                        If Not curLine = "" Then

                            Dim chars As Char() = returnDelimitedBy.ToCharArray()
                            Dim items As String() = curLine.Split(chars)
                            Dim scale As Double = 1.0
                            Dim rotation As Double = 0.0
                            ' As in importPoints above, Y, elev, pNum and curCode carry over from
                            ' the previous line when a field is missing or fails to convert, and
                            ' a line without a readable X gives no point. A format without an X
                            ' column (points given by chainage and offset) starts each X at 0.
                            Dim X As Double = If(ColumnList.Exists(Function(col) col.propertyName = "X"), Double.NaN, 0), Y, elev As Double
                            Dim pNum As Integer
                            Dim oldPoint As point
                            Dim usePoint As Boolean
                            Dim curCode As String
                            Dim returnColumns As New List(Of BELVETECCogoPointTypes.propertyValue)
                            ' curStyle starts each line as the default style. codeEntry is
                            ' assigned only when a code set is passed; without one it stays
                            ' Nothing, and the code format, layer and string number steps below
                            ' are skipped.
                            Dim curStyle As BELVETECCogoPointStyle = defaultStyle
                            Dim codeEntry As BELVETECPointCodeSetEntry

                            For b = 0 To items.Count - 1
                                Dim doAdd As Boolean = False
                                Try
                                    If ColumnList(b).propertyName = "X" Then
                                        X = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Y" Then
                                        Y = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Elevation" Then
                                        elev = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Code" Then
                                        curCode = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Point Number" Then
                                        pNum = items(b)
                                        doAdd = True
                                        highestPtNum = True
                                    End If
                                    If ColumnList(b).propertyName = "Scale" Then
                                        scale = items(b)
                                        doAdd = True
                                    End If
                                    If ColumnList(b).propertyName = "Rotation" Then
                                        rotation = items(b)
                                        doAdd = True
                                    End If
                                    If doAdd = False Then
                                        returnColumns.Add(New BELVETECCogoPointTypes.propertyValue(ColumnList(b).propertyName, items(b)))
                                    End If
                                Catch ex As Exception
                                    importError = True
                                    importErrorMsgs.Add("Line " & a + 1 & ": Error assigning core property value.")
                                End Try
                            Next

                            'this code check is possible if point file format is linked to one or more codes
                            'example: if a code file is linked to a point file format and the user imports points from a CSV file 
                            'that contains a separate column that holds the code.. The code is looked up in the code set
                            'and the matching entry decides the point style, the code format and the layer of the new point...
                            If codeSet IsNot Nothing Then
                                ' The lookup uses the whole Code field, before it is split into
                                ' separate codes, within the set named by codeSet.name. No entry,
                                ' or an unknown style name, leaves the default style.
                                codeEntry = BELVETECCogoPointUtilities.returnCodeSetEntry(curCode, codeSet.name)
                                If codeEntry IsNot Nothing Then
                                    If codeEntry.pointStyle <> "" Then
                                        curStyle = BELVETECCogoPointStyleManager.returnPointStyle(codeEntry.pointStyle)
                                        If curStyle Is Nothing Then curStyle = defaultStyle
                                    End If
                                End If
                            End If


                            oldPoint = New point(X, Y, elev)

                            ' The cogo point takes X and Y from the reprojected point, but its
                            ' elevation comes straight from elev. The NaN test below runs after
                            ' reprojection.
                            If transformationSettings IsNot Nothing Then
                                transformationSettings.reProjectPoints(oldPoint)
                            End If
                            usePoint = True
                            If Double.IsNaN(oldPoint.X) Then usePoint = False
                            If usePoint = True Then
                                ' lineCount counts accepted points only. Once any line has
                                ' converted a Point Number, highestPtNum stays True and numbers
                                ' come from the file. Before that, points are numbered in the
                                ' order they are accepted, so a file with no number column gives
                                ' 1, 2, 3 and so on.
                                lineCount = lineCount + 1
                                If highestPtNum = False Then
                                    pNum = lineCount
                                End If
                                Dim newPoint As New BELVETECCogoPoint(pNum, oldPoint.X, oldPoint.Y, elev, curCode, scale, rotation, curStyle)
                                newPoint.codeString = curCode

                                Dim dontCreateCogoPoint As Boolean = False
                                If createCogoPoints = False Then dontCreateCogoPoint = True
                                Try
                                    BELVETECCogoPointUtilities.applyPropertyValues(newPoint.style.propertyList, returnColumns, dontCreateCogoPoint)
                                Catch ex As Exception
                                    importError = True
                                    importErrorMsgs.Add("Line " & a + 1 & ": Error assigning property values.")
                                End Try


                                If codeEntry IsNot Nothing Then
                                    ' The entry's codeFormat names another format, whose columns
                                    ' split curCode into first to fourth codes and extra
                                    ' properties. The layer override applies only when that format
                                    ' is found.
                                    Dim formatFile As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(codeEntry.codeFormat)
                                    If formatFile IsNot Nothing Then
                                        formatFile.setPropertyValuesFromCode(curCode, newPoint)
                                        If codeEntry.overrideLayer Then
                                            newPoint.overrideLayer = True
                                            newPoint.overrideLayerName = codeEntry.layer
                                        End If
                                    End If
                                End If

                                'string numbers
                                If codeEntry IsNot Nothing Then
                                    ' Each string number is looked up in its own Try, so one
                                    ' failure does not stop the others, and failures are not
                                    ' logged. The first uses pointDetails.code; the second to
                                    ' fourth are tried only when that code is non-empty.
                                    Try
                                        newPoint.stringNumber = BELVETECCogoPointUtilities.returnStringNumber(codeEntry.code, newPoint.pointDetails.code)
                                        newPoint.setPropertyValue("First Code String Number", newPoint.stringNumber)
                                    Catch ex As Exception

                                    End Try
                                    Try

                                        If newPoint.secondCode <> "" Then
                                            newPoint.secondCodeStringNumber = BELVETECCogoPointUtilities.returnStringNumber(codeEntry.code, newPoint.secondCode)
                                            newPoint.setPropertyValue("Second Code String Number", newPoint.secondCodeStringNumber)
                                        End If

                                    Catch ex As Exception

                                    End Try
                                    Try
                                        If newPoint.thirdCode <> "" Then
                                            newPoint.thirdCodeStringNumber = BELVETECCogoPointUtilities.returnStringNumber(codeEntry.code, newPoint.thirdCode)
                                            newPoint.setPropertyValue("Third Code String Number", newPoint.thirdCodeStringNumber)
                                        End If

                                    Catch ex As Exception

                                    End Try
                                    Try
                                        If newPoint.fourthCode <> "" Then
                                            newPoint.fourthCodeStringNumber = BELVETECCogoPointUtilities.returnStringNumber(codeEntry.code, newPoint.fourthCode)
                                            newPoint.setPropertyValue("Fourth Code String Number", newPoint.fourthCodeStringNumber)
                                        End If

                                    Catch ex As Exception

                                    End Try
                                End If

                            End If
                        End If
                        a = a + 1
                    End If
                    firstLine = False

                Catch ex As Exception
                    importError = True
                    importErrorMsgs.Add(ex.Message)
                    modStandardRoutines.debugPrintException(ex)

                End Try
            Loop
            streamReader.Close()
        Else
            importError = True
            importErrorMsgs.Add("File does not exist: " & filePath)
        End If

        Try
            ' The redraw is skipped when points are only read without creating cogo points.
            If createCogoPoints Then BELVETECCogoPointManager.drawCOGOPoints()
        Catch ex As Exception
            importError = True
            importErrorMsgs.Add(ex.Message)
            modStandardRoutines.debugPrintException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shows raw fields of up to maxRowRead lines, appended to the grid's existing rows. The skip
    ''' filter and readNoMoreThan do not apply. The count includes every line read, header and blank
    ''' lines too, so with the header ignored and the default of 10, at most 9 rows appear.
    ''' </summary>
    Public Sub addPreviewData(ByRef curDGV As DataGridView, filePath As String, ignoreFirstLine As String, Optional maxRowRead As Integer = 10)
        Dim curLine As String
        Dim firstLine As Boolean = True
        Dim doLine As Boolean = True
        Dim a As Integer = 0
        importError = False
        importErrorMsgs.Clear()
        If IO.File.Exists(filePath) Then
            Dim streamReader As StreamReader = New StreamReader(filePath)
            Do While streamReader.Peek <> -1
                Try
                    doLine = True
                    curLine = streamReader.ReadLine()
                    If firstLine And ignoreFirstLine Then doLine = False
                    If doLine Then
                        If Not curLine = "" Then
                            Dim chars As Char() = returnDelimitedBy.ToCharArray()
                            Dim items As String() = curLine.Split(chars)
                            ' The row is added before its cells are filled. A line with more
                            ' fields than grid columns throws at the first extra cell, which
                            ' leaves a partly filled row and logs the error.
                            curDGV.Rows.Add()
                            Dim curRow As DataGridViewRow = curDGV.Rows.Item(curDGV.RowCount - 1)

                            For b = 0 To items.Count - 1
                                curRow.Cells(b).Value = items(b)
                            Next

                        End If
                    End If
                    firstLine = False
                    a = a + 1
                    ' The limit is tested with equality after counting, so a maxRowRead of 0 or
                    ' less is never reached and the whole file is shown.
                    If a = maxRowRead Then
                        streamReader.Close()
                        Exit Sub
                    End If
                Catch ex As Exception
                    importError = True
                    importErrorMsgs.Add(ex.Message)
                End Try
            Loop
            streamReader.Close()
        Else
            importError = True
            importErrorMsgs.Add("File does not exist: " & filePath)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds ColumnList from the grid in row order, with cell 0 as the column name and cell 1 as
    ''' the property name; that row order becomes the field order for every reader. The maximum
    ''' points and skip text convert implicitly to Integer. Non-numeric text throws out of this
    ''' method after the name, delimiter and columns have already changed.
    ''' </summary>
    Public Sub setFromForm(curForm As AJEBfrmPointFileFormat)
        name = curForm.txtName.Text
        delimitedBy = curForm.rdoDelimitedBy.Checked
        delimitedByChar = curForm.txtDelimitedBy.Text
        delimitedByTab = curForm.rdoTabDelimited.Checked
        ColumnList.Clear()
        For Each curRow As DataGridViewRow In curForm.dgvColumns.Rows
            ColumnList.Add(New BELVETECCogoPointTypes.fileColumnProperty(curRow.Cells(0).Value, curRow.Cells(1).Value))
        Next
        readNoMoreThan = curForm.txtMaxPoints.Text
        skipEvery = curForm.txtSkipEvery.Text
        fileExtension = curForm.txtFileExtension.Text
        pointDescriptionType = curForm.chkPointDescriptionType.Checked
    End Sub
    ''' <summary>
    ''' Each row is added with its column name, and its property cell is filled only after
    ''' updatePropertyCombos has run for it. A final refresh follows once all rows are in place.
    ''' </summary>
    Public Sub setToForm(ByRef curForm As AJEBfrmPointFileFormat)
        curForm.txtName.Text = name
        curForm.rdoDelimitedBy.Checked = delimitedBy
        curForm.txtDelimitedBy.Text = delimitedByChar
        curForm.rdoTabDelimited.Checked = delimitedByTab
        curForm.dgvColumns.Rows.Clear()
        For Each emRowProp As BELVETECCogoPointTypes.fileColumnProperty In ColumnList
            curForm.dgvColumns.Rows.Add(emRowProp.columnName)
            Dim curRow As DataGridViewRow = curForm.dgvColumns.Rows(curForm.dgvColumns.RowCount - 1)
            curForm.updatePropertyCombos()
            curRow.Cells(1).Value = emRowProp.propertyName
        Next

        curForm.lblPropertyListFileName.Text = properyListName
        curForm.txtMaxPoints.Text = readNoMoreThan
        curForm.txtSkipEvery.Text = skipEvery
        curForm.txtFileExtension.Text = fileExtension
        curForm.chkPointDescriptionType.Checked = pointDescriptionType
        curForm.updatePropertyCombos()
    End Sub
End Class
