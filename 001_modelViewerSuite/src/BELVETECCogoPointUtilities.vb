' Imports comma-separated and clipboard setup data into point styles, code sets, survey string
' sets and grids, resolves point codes against code-set and string-set entries, and creates,
' restyles, selects, deletes and reports COGO points. The two code lookups share one rule: an
' entry without "*" must match exactly and wins at once, an entry ending in "*" matches as a
' prefix with the longest kept, and code sets fall back to their "_Default" entry. Point creation
' builds BELVETECCogoPoint objects, adds them to the shared pointsToBeCreated queue, then calls
' drawCOGOPoints and, in several routines, writePoints to save cogoPoints.dat. All shared state
' lives in the manager classes' lists, which must be loaded before lookups run, and the three
' setup-file importers save their manager's list afterwards. Option Compare Text makes every = and
' <> test between strings here case-insensitive, while List, combo-item and Dictionary lookups
' stay case-sensitive.
Option Compare Text

Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports ardLibraries.modPublics
Imports ardLibraries.modStandardRoutines
Imports modelViewerSuite.BELVETECCogoPointManager

''' <summary>
''' Holds only Shared members and no fields; every list it reads or changes belongs to the manager
''' classes, some of them (pointList, pointGroupList, pointsToBeCreated, drawCOGOPoints,
''' writePoints, deletePoints) reached unqualified through the Imports at the top.
''' </summary>
Public Class BELVETECCogoPointUtilities


    ''' <summary>
    ''' Adds one point style per data row of a comma-separated file and then saves the whole style
    ''' list. The first row is a header. Column 3 supplies the style name, block file name and block
    ''' name alike, column 2 the layer and column 8 the fixed-size flag. For example the row
    ''' "T1,x,TREES,TREE,,,,,True" yields a style "TREE" on layer "TREES" that neither scales nor
    ''' rotates with the viewport. Running it twice on one file appends a second copy of each style,
    ''' as nothing checks for existing names.
    ''' </summary>
    Public Shared Sub setupPointStylesFromSDB(fileName As String)

        ' A missing file adds nothing, but the write call after this block still runs and saves
        ' the list as it stands.
        If System.IO.File.Exists(fileName) Then
            Dim objReader As New System.IO.StreamReader(fileName)
            Dim firstLine As Boolean = True
            ' Peek returns -1 at end of stream, so the loop reads line by line until the file is
            ' exhausted, trailing blank lines included.
            Do While objReader.Peek() <> -1
                Try
                    Dim line As String = objReader.ReadLine()

                    ' The first line is skipped as a header; firstLine is cleared after every
                    ' line, whether or not that line produced a style.
                    If firstLine = False Then
                        Try
                            Dim lineContents As String()
                            ' StringSplitOptions.None keeps empty fields, so ",," still counts as
                            ' a column and the fixed column positions read below stay aligned when
                            ' some fields are blank.
                            lineContents = line.Split(New String() {","}, StringSplitOptions.None)
                            ' Rows whose first field is empty are skipped, which lets blank lines
                            ' and spacer rows through without creating a style; the first field is
                            ' otherwise not used for the style.
                            If lineContents(0) <> "" Then

                                Dim newPointStyle As New BELVETECCogoPointStyle
                                newPointStyle.styleName = lineContents(3)
                                newPointStyle.blockFileName = lineContents(3)
                                newPointStyle.blockName = lineContents(3)
                                newPointStyle.layerName = lineContents(2)
                                ' CBool accepts "True"/"False" text and numeric text such as "1"
                                ' or "0", any non-zero number giving True; other text raises an
                                ' InvalidCastException.
                                newPointStyle.fixedSize = CBool(lineContents(8))
                                newPointStyle.createCADPoint = False
                                ' New styles start rotating with the viewport and without a
                                ' separate CAD point; a fixed-size style then switches both
                                ' viewport scaling and rotation off, while a scalable one keeps
                                ' whatever viewportScale the new style object starts with.
                                newPointStyle.viewportRotate = True
                                If newPointStyle.fixedSize Then
                                    newPointStyle.viewportScale = False
                                    newPointStyle.viewportRotate = False
                                End If
                                ' Every style gets the same eight properties. The constructor
                                ' takes, in order, name, default value, precision, upper-case
                                ' flag, scale factor, addition, subtraction and multiplication
                                ' settings, prefix, suffix, positive and negative signs and
                                ' display name, as the call in the file-based
                                ' loadPointPropertyList shows.
                                Dim newPointProperty As New BELVETECCogoPointTypes.pointProperty("Point Number", "", "1", False, 1, "None", "None", "None", "", "", "", "", "Point Number")
                                newPointStyle.propertyList.Add(newPointProperty)
                                newPointProperty = New BELVETECCogoPointTypes.pointProperty("X", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "X")
                                newPointStyle.propertyList.Add(newPointProperty)
                                newPointProperty = New BELVETECCogoPointTypes.pointProperty("Y", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Y")
                                newPointStyle.propertyList.Add(newPointProperty)
                                newPointProperty = New BELVETECCogoPointTypes.pointProperty("Elevation", "0", ".001", False, 1, "None", "None", "None", "", "", "", "", "Elevation")
                                newPointStyle.propertyList.Add(newPointProperty)
                                newPointProperty = New BELVETECCogoPointTypes.pointProperty("Code", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Code")
                                newPointStyle.propertyList.Add(newPointProperty)
                                ' Scale and Rotation get an empty display name, unlike the other
                                ' six properties, whose display name repeats their name or maps
                                ' it.
                                newPointProperty = New BELVETECCogoPointTypes.pointProperty("Scale", "1", ".001", False, 1, "None", "None", "None", "", "", "", "", "")
                                newPointStyle.propertyList.Add(newPointProperty)
                                newPointProperty = New BELVETECCogoPointTypes.pointProperty("Rotation", "0", ".001", False, 1, "None", "None", "None", "", "", "", "", "")
                                newPointStyle.propertyList.Add(newPointProperty)
                                ' ELEVATIONX is a second elevation property that displays as
                                ' "Elevation"; it feeds the block attribute tag of the same name
                                ' paired below.
                                newPointProperty = New BELVETECCogoPointTypes.pointProperty("ELEVATIONX", "0", ".001", False, 1, "None", "None", "None", "", "", "", "", "Elevation")
                                newPointStyle.propertyList.Add(newPointProperty)
                                ' blockAttributesMatch pairs a block attribute tag with the
                                ' property that fills it: Point_Number takes "Point Number" and
                                ' Description takes "Code", so these four tags are the ones the
                                ' block named by column 3 can receive values for.
                                newPointStyle.blockAttributesMatch.Add(New BELVETECCogoPointTypes.blockAttributeProperty("Point_Number", "Point Number"))
                                newPointStyle.blockAttributesMatch.Add(New BELVETECCogoPointTypes.blockAttributeProperty("Elevation", "Elevation"))
                                newPointStyle.blockAttributesMatch.Add(New BELVETECCogoPointTypes.blockAttributeProperty("Description", "Code"))
                                newPointStyle.blockAttributesMatch.Add(New BELVETECCogoPointTypes.blockAttributeProperty("ELEVATIONX", "ELEVATIONX"))
                                ' Styles are appended without a check for an existing style name.
                                BELVETECCogoPointStyleManager.cogoPointStyles.Add(newPointStyle)

                            End If
                        Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        End Try
                    End If
                    firstLine = False
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                End Try
            Loop

            objReader.Close()
        End If

        ' Persists the complete cogoPointStyles list, not only the styles added by this call.
        BELVETECCogoPointStyleManager.write()

    End Sub

    ''' <summary>
    ''' Builds one survey string set named stringSetName from the same comma-separated layout, one
    ''' string style per data row, then appends the set to the manager's list and rewrites
    ''' surveyStringsSets.dat. Column 0 is the code, columns 13 and 14 the 2D and 3D layers, and
    ''' column 12 a mode digit that picks the linework and breakline flags. Nothing happens when the
    ''' file is missing, and a file holding only a header still adds an empty set.
    ''' </summary>
    Public Shared Sub createStringSetFromSDB(stringSetName As String, fileName As String)
        If System.IO.File.Exists(fileName) Then
            Dim surveyStringSet As New BELVETECSurveyStringSetTable
            surveyStringSet.Name = stringSetName
            ' Set-level flags are fixed here for every imported set; the per-code flags come from
            ' column 12 below.
            surveyStringSet.OnlyProcessStringNumbers = True
            surveyStringSet.Output2dLineWork = True
            surveyStringSet.Output3dLineWork = True
            Dim objReader As New System.IO.StreamReader(fileName)
            Dim firstLine As Boolean = True
            Do While objReader.Peek() <> -1
                Try
                    Dim line As String = objReader.ReadLine()

                    If firstLine = False Then
                        Try
                            Dim lineContents As String()
                            lineContents = line.Split(New String() {","}, StringSplitOptions.None)
                            If lineContents(0) <> "" Then
                                Dim surveyStringStyle As New BELVETECSurveyStringStyle
                                surveyStringStyle.Code = lineContents(0)
                                ' All three flags start False, so a row whose mode is none of "1",
                                ' "2" or "3" yields a style with no linework and no breakline.
                                surveyStringStyle.AddAsBreakline = False
                                surveyStringStyle.Create2DLinework = False
                                surveyStringStyle.Create3DLinework = False
                                surveyStringStyle.LANTERIXTemplate = "None"
                                surveyStringStyle.Layer2D = lineContents(13)
                                surveyStringStyle.Layer3D = lineContents(14)
                                ' Mode "3" means breakline plus 2D linework, with 3D linework left
                                ' False from the initial values; a row with mode "3" and 3D layer
                                ' "BANK" gives AddAsBreakline True, Create2DLinework True and
                                ' Create3DLinework False.
                                If lineContents(12) = "3" Then
                                    surveyStringStyle.AddAsBreakline = True
                                    surveyStringStyle.Create2DLinework = True
                                Else
                                    surveyStringStyle.AddAsBreakline = False
                                End If
                                ' Mode "1" clears every flag and mode "2" sets 2D linework only;
                                ' since the field can equal just one of the three digits, at most
                                ' one of these tests changes the flags.
                                If lineContents(12) = "1" Then
                                    surveyStringStyle.AddAsBreakline = False
                                    surveyStringStyle.Create2DLinework = False
                                    surveyStringStyle.Create3DLinework = False
                                End If
                                If lineContents(12) = "2" Then
                                    surveyStringStyle.AddAsBreakline = False
                                    surveyStringStyle.Create2DLinework = True
                                    surveyStringStyle.Create3DLinework = False
                                End If

                                ' The Length test keeps Substring from throwing on an empty 3D
                                ' layer field. A 3D layer name starting with an underscore cancels
                                ' the breakline whatever the mode, so mode "3" with layer "_BANK"
                                ' leaves only 2D linework.
                                If lineContents(14).Length > 0 Then
                                    If lineContents(14).Substring(0, 1) = "_" Then
                                        surveyStringStyle.AddAsBreakline = False
                                    End If
                                End If

                                ' Styles are appended in file order without a check for a repeated
                                ' code; returnSurveyStringStyleEntry returns the first exact
                                ' match, so an earlier duplicate shadows a later one.
                                surveyStringSet.SurveyStringsList.Add(surveyStringStyle)
                            End If

                        Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        End Try
                    End If
                    firstLine = False
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                End Try
            Loop

            objReader.Close()
            ' The set is appended even when a set of the same name exists, and the whole list is
            ' then written to surveyStringsSets.dat in the data folder.
            BELVETECSurveyStringSetTableManager.surveyStringSetTableList.Add(surveyStringSet)
            BELVETECSurveyStringSetTableManager.write(zdat.filePaths.datafolder & "surveyStringsSets.dat")

        End If
    End Sub

    ''' <summary>
    ''' Loads the same comma-separated layout into a grid rather than a string set, one row per data
    ''' row. Cell 0 holds the code and cells 3 and 5 the 2D and 3D layer names when those layers
    ''' exist in the drawing. Cell 1 follows the breakline rule of createStringSetFromSDB exactly,
    ''' while cell 2 follows its 2D-linework rule but is also ticked when the 2D layer is found and
    ''' the mode leaves it alone.
    ''' </summary>
    Public Shared Sub importSTBStringerStringTable(ByRef curDGV As DataGridView, fileName As String)

        If System.IO.File.Exists(fileName) Then
            Dim objReader As New System.IO.StreamReader(fileName)
            Dim firstLine As Boolean = True
            Do While objReader.Peek() <> -1
                Try
                    Dim line As String = objReader.ReadLine()

                    If firstLine = False Then
                        Try
                            Dim lineContents As String()
                            lineContents = line.Split(New String() {","}, StringSplitOptions.None)

                            If lineContents(0) <> "" Then
                                ' Rows.Add() appends an empty row, which is then the last row, so
                                ' RowCount - 1 addresses it.
                                curDGV.Rows.Add()
                                Dim newRow As DataGridViewRow = curDGV.Rows(curDGV.RowCount - 1)
                                ' The implicit conversion requires cells 3 and 5 to be combo-box
                                ' cells; a cell of any other type throws InvalidCastException
                                ' here.
                                Dim layerCell As DataGridViewComboBoxCell = newRow.Cells(3)
                                Dim layerCell3D As DataGridViewComboBoxCell = newRow.Cells(5)
                                ' Each row's two layer combos are filled with the drawing's
                                ' layers, so a layer name from the file can be checked against
                                ' what the drawing actually has.
                                BELVETECUtilities.PopulateCADLayersDGV(layerCell)
                                BELVETECUtilities.PopulateCADLayersDGV(layerCell3D)
                                Dim comboItems As List(Of String) = New List(Of String)
                                ' The combo items are copied into a List(Of String) for the
                                ' membership tests; List.Contains is case-sensitive, so "kerb" in
                                ' the file does not select a layer listed as "KERB".
                                For Each comboItem In layerCell.Items
                                    comboItems.Add(comboItem)
                                Next
                                newRow.Cells(0).Value = lineContents(0)
                                newRow.Cells(1).Value = False
                                newRow.Cells(2).Value = False
                                newRow.Cells(4).Value = False
                                ' Finding the 2D layer ticks cell 2, but the mode tests below run
                                ' afterwards and can clear it again, so for mode "1" a found layer
                                ' is still shown in cell 3 while cell 2 ends unticked.
                                If comboItems.Contains(lineContents(13)) Then
                                    newRow.Cells(3).Value = lineContents(13)
                                    newRow.Cells(2).Value = True
                                Else
                                    newRow.Cells(2).Value = False
                                End If

                                If comboItems.Contains(lineContents(14)) Then
                                    newRow.Cells(5).Value = lineContents(14)
                                    newRow.Cells(4).Value = False
                                Else
                                    newRow.Cells(4).Value = False
                                End If

                                ' The mode tests run in this order and each overwrites the ticks
                                ' set before it; for example mode "2" with a 2D layer missing from
                                ' the drawing ends with cell 1 False, cell 2 True and cell 3
                                ' empty.
                                If lineContents(12) = "3" Then
                                    newRow.Cells(1).Value = True
                                    newRow.Cells(2).Value = True
                                Else
                                    newRow.Cells(1).Value = False
                                End If

                                If lineContents(12) = "1" Then
                                    newRow.Cells(1).Value = False
                                    newRow.Cells(2).Value = False
                                    newRow.Cells(4).Value = False
                                End If

                                If lineContents(12) = "2" Then
                                    newRow.Cells(1).Value = False
                                    newRow.Cells(2).Value = True
                                    newRow.Cells(4).Value = False
                                End If

                                ' As in createStringSetFromSDB, an underscore at the start of the
                                ' 3D layer field clears the breakline tick after the mode rules
                                ' have run.
                                If lineContents(14).Length > 0 Then
                                    If lineContents(14).Substring(0, 1) = "_" Then
                                        newRow.Cells(1).Value = False
                                    End If
                                End If

                                newRow.Cells(6).Value = "None"

                            End If
                        Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        End Try
                    End If
                    firstLine = False
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                End Try
            Loop

            objReader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Creates a code set named codeSetName from the comma-separated layout, appends it to
    ''' codeSetTableList and rewrites cogoCodeSets.dat. When the file exists a "_Default" entry is
    ''' added first, the entry returnCodeSetEntry falls back to when no code matches. Row entries
    ''' take the code from column 0, the layer from column 2 and the point style name from column 3,
    ''' the same columns setupPointStylesFromSDB uses for a style's layer and name, so running both
    ''' on one file pairs each code with the style made from its row.
    ''' </summary>
    Public Shared Sub createCodeSetFromSDB(codeSetName As String, fileName As String)
        If System.IO.File.Exists(fileName) Then
            Dim newCodeSet As New BELVETECCodeSetTable
            newCodeSet.name = codeSetName
            Dim newCodeSetEntry As New BELVETECPointCodeSetEntry
            ' The fallback is recognised by comparing codes with this literal in
            ' returnDefaultCodeSetEntry, the report routines and replaceCodes, so the spelling
            ' must stay the same.
            newCodeSetEntry.code = "_Default"
            newCodeSetEntry.overrideLayer = True
            ' The fallback entry overrides the layer to "0", so in the creation routines here a
            ' point whose code matches nothing else is given layer "0" as its override layer.
            newCodeSetEntry.layer = "0"
            ' returnDefaultPointStyle and returnDefaultDescriptionFormat must return objects,
            ' because their members are read directly.
            newCodeSetEntry.pointStyle = BELVETECCogoPointStyleManager.returnDefaultPointStyle.styleName
            newCodeSetEntry.codeFormat = BELVETECPointFileFormatManager.returnDefaultDescriptionFormat().name
            newCodeSetEntry.allowDualCoding = True
            newCodeSet.codeList.Add(newCodeSetEntry)
            Dim objReader As New System.IO.StreamReader(fileName)
            Dim firstLine As Boolean = True
            Do While objReader.Peek() <> -1
                Try
                    Dim line As String = objReader.ReadLine()
                    If firstLine = False Then
                        Try
                            Dim lineContents As String()
                            lineContents = line.Split(New String() {","}, StringSplitOptions.None)

                            If lineContents(0) <> "" Then
                                Dim newCodeSetEntry2 As New BELVETECPointCodeSetEntry
                                newCodeSetEntry2.code = lineContents(0)
                                newCodeSetEntry2.overrideLayer = True
                                newCodeSetEntry2.layer = lineContents(2)
                                newCodeSetEntry2.pointStyle = lineContents(3)
                                ' Row entries name the format "Description (Code1 Code2)";
                                ' createStaticCOGOPoint and createSinglePoint use the format found
                                ' by this name without a Nothing check, so a format with this
                                ' exact name must exist before points are created with this set.
                                newCodeSetEntry2.codeFormat = "Description (Code1 Code2)"
                                newCodeSetEntry2.allowDualCoding = True
                                newCodeSet.codeList.Add(newCodeSetEntry2)
                            End If

                        Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        End Try
                    End If
                    firstLine = False

                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                End Try
            Loop

            objReader.Close()
            ' The set is appended without a name check; returnCodeSetEntry searches every table
            ' with a matching name, so two sets sharing a name are searched together.
            BELVETECCogoPointManager.codeSetTableList.Add(newCodeSet)
            BELVETECCogoPointManager.writeCodeList(zdat.filePaths.datafolder & "cogoCodeSets.dat")
        End If
    End Sub

    ''' <summary>
    ''' Fills a code-set grid from the comma-separated layout, one row per data row: cell 0 gets the
    ''' trimmed code, cell 2 the 2D layer from column 2, cell 3 the point style from column 3, cell
    ''' 4 a description format, and cell 1 is ticked when the layer exists in the drawing. Cells 2
    ''' to 4 and 6 are used only when they are combo-box cells, and cells 5 and 6 only when the grid
    ''' has enough columns. The inner and outer Catch blocks take any exception, so a failing line
    ''' abandons only that line.
    ''' </summary>
    Public Shared Sub importSTBStringer(ByRef curDGV As DataGridView, fileName As String)

        If Not System.IO.File.Exists(fileName) Then Exit Sub

        ' Using disposes the reader even when an exception escapes the loop.
        Using objReader As New System.IO.StreamReader(fileName)
            Dim firstLine As Boolean = True
            Do While objReader.Peek() <> -1
                Try
                    Dim line As String = objReader.ReadLine()

                    If firstLine = False Then
                        Try
                            Dim lineContents As String()
                            lineContents = line.Split(New String() {","}, StringSplitOptions.None)

                            ' A blank or whitespace first field skips the line before any grid row
                            ' is added.
                            If lineContents.Length = 0 OrElse String.IsNullOrWhiteSpace(lineContents(0)) Then
                                ' GoTo jumps to the label just inside the If, so the rest of the
                                ' row handling is skipped but firstLine is still cleared
                                ' afterwards.
                                GoTo skipLine
                            End If
                            curDGV.Rows.Add()
                            Dim newRow As DataGridViewRow = curDGV.Rows(curDGV.RowCount - 1)

                            ' TryCast yields Nothing for a cell of another type, and each later
                            ' step checks for Nothing, so a grid lacking one of these combo
                            ' columns still imports the remaining cells.
                            Dim layerCell2D As DataGridViewComboBoxCell = TryCast(newRow.Cells(2), DataGridViewComboBoxCell)
                            Dim pointCell As DataGridViewComboBoxCell = TryCast(newRow.Cells(3), DataGridViewComboBoxCell)
                            Dim descFormatCell As DataGridViewComboBoxCell = TryCast(newRow.Cells(4), DataGridViewComboBoxCell)

                            ' The style combo lists every style in cogoPointStyles; the format
                            ' combo lists point-description formats only and already takes the
                            ' first of them as its value before the description-format step below
                            ' runs.
                            If pointCell IsNot Nothing Then populatePointStyles(pointCell)
                            If layerCell2D IsNot Nothing Then BELVETECUtilities.PopulateCADLayersDGV(layerCell2D)
                            If descFormatCell IsNot Nothing Then populateFileFormats(descFormatCell, True)

                            ' Multi-point symbol column (only if it exists)
                            Dim hasMultiSymbolColumn As Boolean = curDGV.Columns.Count > 6 AndAlso TypeOf newRow.Cells(6) Is DataGridViewComboBoxCell
                            Dim multiSymbolCombo As DataGridViewComboBoxCell = Nothing
                            If hasMultiSymbolColumn Then
                                multiSymbolCombo = CType(newRow.Cells(6), DataGridViewComboBoxCell)
                                BELVETECCodeSetTable.PopulateMultiSymbolCombo(multiSymbolCombo, "")
                            End If

                            newRow.Cells(0).Value = lineContents(0).Trim()

                            ' Select the 2D layer from the CAD layer name
                            If layerCell2D IsNot Nothing AndAlso lineContents.Length > 2 AndAlso Not String.IsNullOrWhiteSpace(lineContents(2)) Then
                                Dim layerName As String = lineContents(2).Trim()
                                If layerCell2D.Items.Contains(layerName) Then
                                    newRow.Cells(2).Value = layerName
                                    newRow.Cells(1).Value = True
                                Else
                                    newRow.Cells(1).Value = False
                                End If
                            Else
                                newRow.Cells(1).Value = False
                            End If

                            ' Select the point style
                            If pointCell IsNot Nothing AndAlso lineContents.Length > 3 AndAlso Not String.IsNullOrWhiteSpace(lineContents(3)) Then
                                Dim pointStyleName As String = lineContents(3).Trim()
                                If pointCell.Items.Contains(pointStyleName) Then
                                    newRow.Cells(3).Value = pointStyleName
                                Else
                                    Try
                                        newRow.Cells(3).Value = BELVETECCogoPointStyleManager.cogoPointStyles(0).styleName
                                    Catch
                                    End Try
                                End If
                            End If

                            ' Set description format
                            If descFormatCell IsNot Nothing Then
                                If descFormatCell.Items.Contains("Standard Code") Then
                                    descFormatCell.Value = "Description (Code1 Code2)"
                                Else
                                    newRow.Cells(4).Value = "Description (Code1 Code2)"
                                End If
                            End If

                            ' Guarded by the column count so a grid without a sixth column raises
                            ' no index error.
                            If curDGV.Columns.Count > 5 Then
                                newRow.Cells(5).Value = False
                            End If

                        Catch
                        End Try
skipLine:
                    End If

                    firstLine = False
                Catch
                End Try
            Loop

        End Using
    End Sub

    ''' <summary>
    ''' Adds code-set grid rows from tab-separated clipboard text, with the same cell layout as
    ''' importSTBStringer but different source fields: field 0 is the code, field 2 the point style
    ''' and field 4 the 2D layer. The first clipboard line is a header and blank lines are ignored.
    ''' With no text on the clipboard GetText returns an empty string, which splits into a single
    ''' line, the skipped header, so no rows are added.
    ''' </summary>
    Public Shared Sub pasteDKS(ByRef curDGV As DataGridView)
        Dim myText As String = Clipboard.GetText
        Try
            Dim textLines As String()
            ' Splitting on Environment.NewLine means clipboard text that uses bare line feeds
            ' arrives as one long line, which is then taken as the header and skipped.
            textLines = myText.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
            Dim firstLine As Boolean = True

            For Each line As String In textLines
                If firstLine = False Then
                    Try
                        If String.IsNullOrWhiteSpace(line) Then GoTo skipLine

                        ' Split on a single Char keeps empty fields, so a skipped column between
                        ' two tabs does not shift the field positions read below.
                        Dim lineContents As String() = line.Split(ControlChars.Tab)
                        If lineContents.Length = 0 OrElse String.IsNullOrWhiteSpace(lineContents(0)) Then
                            GoTo skipLine
                        End If

                        curDGV.Rows.Add()
                        Dim newRow As DataGridViewRow = curDGV.Rows(curDGV.RowCount - 1)

                        Dim layerCell2D As DataGridViewComboBoxCell = TryCast(newRow.Cells(2), DataGridViewComboBoxCell)
                        Dim pointCell As DataGridViewComboBoxCell = TryCast(newRow.Cells(3), DataGridViewComboBoxCell)
                        Dim descFormatCell As DataGridViewComboBoxCell = TryCast(newRow.Cells(4), DataGridViewComboBoxCell)

                        If pointCell IsNot Nothing Then populatePointStyles(pointCell)
                        If layerCell2D IsNot Nothing Then BELVETECUtilities.PopulateCADLayersDGV(layerCell2D)
                        If descFormatCell IsNot Nothing Then populateFileFormats(descFormatCell, True)

                        ' Multi-point symbol column (column 6 if it exists)
                        Dim hasMultiSymbolColumn As Boolean = curDGV.Columns.Count > 6 AndAlso TypeOf newRow.Cells(6) Is DataGridViewComboBoxCell
                        Dim multiSymbolCombo As DataGridViewComboBoxCell = Nothing
                        If hasMultiSymbolColumn Then
                            multiSymbolCombo = CType(newRow.Cells(6), DataGridViewComboBoxCell)
                            BELVETECCodeSetTable.PopulateMultiSymbolCombo(multiSymbolCombo, "")
                        End If

                        newRow.Cells(0).Value = lineContents(0).Trim()

                        ' Select the 2D layer from the CAD layer name
                        If layerCell2D IsNot Nothing AndAlso lineContents.Length > 4 AndAlso Not String.IsNullOrWhiteSpace(lineContents(4)) Then
                            Dim layerName As String = lineContents(4).Trim()
                            If layerCell2D.Items.Contains(layerName) Then
                                newRow.Cells(2).Value = layerName
                                newRow.Cells(1).Value = True
                            Else
                                newRow.Cells(1).Value = False
                            End If
                        Else
                            newRow.Cells(1).Value = False
                        End If

                        ' Select the point style
                        If pointCell IsNot Nothing AndAlso lineContents.Length > 2 AndAlso Not String.IsNullOrWhiteSpace(lineContents(2)) Then
                            Dim pointStyleName As String = lineContents(2).Trim()
                            If pointCell.Items.Contains(pointStyleName) Then
                                newRow.Cells(3).Value = pointStyleName
                            Else
                                Try
                                    newRow.Cells(3).Value = BELVETECCogoPointStyleManager.cogoPointStyles(0).styleName
                                Catch
                                End Try
                            End If
                        End If

                        ' Set description format
                        If descFormatCell IsNot Nothing Then
                            ' Prefers the format named "Standard Code", then "Standard"; when
                            ' neither is listed, the first point-description format chosen by
                            ' populateFileFormats stays selected.
                            If descFormatCell.Items.Contains("Standard Code") Then
                                descFormatCell.Value = "Standard Code"
                            ElseIf descFormatCell.Items.Contains("Standard") Then
                                descFormatCell.Value = "Standard"
                            End If
                        End If

                        If curDGV.Columns.Count > 5 Then
                            newRow.Cells(5).Value = False
                        End If

                    Catch
                    End Try
skipLine:
                End If
                ' Cleared after each line, blank or not, so only the very first clipboard line is
                ' treated as a header.
                firstLine = False
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Erases the CAD entities tagged as COGO Points on the COGO Point layers.
    ''' The COGO Point records in the point list are not changed.
    ''' </summary>
    Public Shared Sub deleteCOGOPointsObjects()

        Try

            Dim adoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = HostApplicationServices.WorkingDatabase
            Dim ed As Editor = adoc.Editor
            Dim layers As List(Of String) = returnCOGOPointLayers()

            If layers IsNot Nothing Then
                ' One transaction covers every layer; if an AutoCAD exception is raised part-way
                ' through, Using disposes it uncommitted and none of the erasures take effect.
                Using transaction As Transaction = db.TransactionManager.StartTransaction()
                    For Each layerName In layers
                        ' Entities are gathered per layer name from returnCOGOPointLayers; an
                        ' entity on any other layer is never examined.
                        Dim objColl As ObjectIdCollection = BELVETECUtilities.GetEntitiesOnLayer(layerName)
                        For Each obj In objColl
                            Dim objID As ObjectId = CType(obj, ObjectId)
                            Dim dbObj As DBObject = transaction.GetObject(objID, OpenMode.ForRead)
                            ' GetXDataForApplication returns Nothing when the object has no XData
                            ' for that application name, which is how untagged entities on the
                            ' same layers are told apart and left alone.
                            Dim rb As ResultBuffer = dbObj.GetXDataForApplication("AJEBCSDCOGOPOINT")
                            If rb IsNot Nothing Then
                                ' UpgradeOpen switches the already open object to write mode,
                                ' which Erase needs; untagged objects stay open for read only.
                                dbObj.UpgradeOpen()
                                dbObj.Erase()
                            End If
                        Next
                    Next
                    transaction.Commit()
                End Using

            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try


    End Sub

    ''' <summary>
    ''' Erases tagged COGO point entities on the COGO point layers that no longer belong to any
    ''' point in pointList. An entity survives when its handle equals the handle of some point's
    ''' objectIDBlock or objectIDPoint; any other entity carrying "AJEBCSDCOGOPOINT" XData is
    ''' erased, and untagged entities are not touched. The whole pointList is scanned for each
    ''' tagged entity, so the work grows with entities times points.
    ''' </summary>
    Public Shared Sub deleteOrphanedCOGOPoints()

        Try

            Dim adoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = HostApplicationServices.WorkingDatabase
            Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
            Dim layers As List(Of String) = returnCOGOPointLayers()

            If layers IsNot Nothing Then
                Using transaction As Transaction = db.TransactionManager.StartTransaction()
                    For Each layerName In layers
                        Dim objColl As ObjectIdCollection = BELVETECUtilities.GetEntitiesOnLayer(layerName)
                        For Each obj In objColl
                            Dim objID As ObjectId = CType(obj, ObjectId)
                            Dim dbObj As DBObject
                            Try
                                ' Objects are opened for write up front so Erase needs no
                                ' UpgradeOpen; the per-object Try skips an entity that cannot be
                                ' opened this way, for example one on a locked layer, while the
                                ' others are still processed.
                                dbObj = transaction.GetObject(objID, OpenMode.ForWrite)
                                Dim rb As ResultBuffer = dbObj.GetXDataForApplication("AJEBCSDCOGOPOINT")
                                If Not IsNothing(rb) Then
                                    Dim found As Boolean = False
                                    For Each cogoPoint As BELVETECCogoPoint In pointList
                                        objID = dbObj.ObjectId
                                        ' A point keeps its entity when either of its two stored
                                        ' ids has the same handle, so both the block and the
                                        ' separate CAD point of a live COGO point survive.
                                        If objID.Handle.Value = cogoPoint.objectIDBlock.Handle.Value Then
                                            found = True
                                            Exit For
                                        End If
                                        objID = dbObj.ObjectId
                                        If objID.Handle.Value = cogoPoint.objectIDPoint.Handle.Value Then
                                            found = True
                                            Exit For
                                        End If
                                    Next
                                    If found = False Then
                                        dbObj.Erase()
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                    Next
                    ' Erasures become permanent only at this commit; an AutoCAD exception outside
                    ' the per-object Try drops them all.
                    transaction.Commit()
                End Using
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns the distinct layer names COGO point entities can be on: each point style's layer,
    ''' plus the layer of every code-set entry that overrides the layer; entries with overrideLayer
    ''' False add nothing. Names keep the order they are first met, and duplicates are removed by a
    ''' case-sensitive List.Contains, so "Trees" and "TREES" both appear.
    ''' </summary>
    Public Shared Function returnCOGOPointLayers() As List(Of String)
        Dim layerNames As New List(Of String)
        For Each pointStyle As BELVETECCogoPointStyle In BELVETECCogoPointStyleManager.cogoPointStyles
            If Not layerNames.Contains(pointStyle.layerName) Then
                layerNames.Add(pointStyle.layerName)
            End If
        Next
        For Each codeSet As BELVETECCodeSetTable In BELVETECCogoPointManager.codeSetTableList
            For Each codeSetEntry As BELVETECPointCodeSetEntry In codeSet.codeList
                If codeSetEntry.overrideLayer = True Then
                    If Not layerNames.Contains(codeSetEntry.layer) Then
                        layerNames.Add(codeSetEntry.layer)
                    End If
                End If
            Next
        Next

        Return layerNames
    End Function

    ''' <summary>
    ''' Collects every layer that COGO points and survey strings may use (style layers, the 2D and
    ''' 3D layers of each survey string style, and override layers of code-set entries), asks
    ''' AJEBCADUtilities which of them are missing from the drawing, and creates those. Only when
    ''' askUserToCreateLayers is True is the user asked first, and answering No skips creation.
    ''' layersChecked is set True on every path, including a No answer.
    ''' </summary>
    Public Shared Sub checkLayersExist(Optional askUserToCreateLayers As Boolean = False)
        Dim layers As New List(Of String)
        Dim allLayers As New List(Of String)

        For Each pointStyle As BELVETECCogoPointStyle In BELVETECCogoPointStyleManager.cogoPointStyles

            If Not allLayers.Contains(pointStyle.layerName) Then
                allLayers.Add(pointStyle.layerName)
            End If

        Next

        For Each surveyStringSetTable As BELVETECSurveyStringSetTable In BELVETECSurveyStringSetTableManager.surveyStringSetTableList
            For Each surveyStringStyle As BELVETECSurveyStringStyle In surveyStringSetTable.SurveyStringsList
                If Not allLayers.Contains(surveyStringStyle.Layer2D) Then
                    allLayers.Add(surveyStringStyle.Layer2D)
                End If

                If Not allLayers.Contains(surveyStringStyle.Layer3D) Then
                    allLayers.Add(surveyStringStyle.Layer3D)
                End If

            Next
        Next

        For Each codeSetTable As BELVETECCodeSetTable In BELVETECCogoPointManager.codeSetTableList
            For Each codeSetEntry In codeSetTable.codeList
                If codeSetEntry.overrideLayer = True Then

                    If Not allLayers.Contains(codeSetEntry.layer) Then
                        allLayers.Add(codeSetEntry.layer)
                    End If

                End If
            Next
        Next

        layers = AJEBCADUtilities.GetlayersThatDontExist(allLayers)
        Dim createBoolean As Boolean = True
        ' With no missing layers the message box is not shown, and createLayers then receives an
        ' empty list.
        If askUserToCreateLayers And layers.Count > 0 Then
            Dim result = MessageBox.Show("There are layers used by COGO Points that do not exist in this drawing, would you like the software to create them automatically?" + vbNewLine + vbNewLine + "Note: Run CSDLAY at the Command Line to assign colours to the created Layers.", "COGO Point Layers Missing", MessageBoxButtons.YesNo)
            If result = DialogResult.No Then createBoolean = False
        End If
        If createBoolean Then AJEBCADUtilities.createLayers(layers)

        BELVETECCogoPointManager.layersChecked = True
    End Sub


    ''' <summary>
    ''' Returns the leading part of codeString as long as code with its wildcard removed, which cuts
    ''' off a string number following the code. A code containing "*" loses its last character, so
    ''' code "FE*" with codeString "FE12" gives "FE"; a codeString no longer than the trimmed code,
    ''' such as "FE", comes back unchanged. Only lengths are used, so the caller must already know
    ''' that codeString begins with the code.
    ''' </summary>
    Public Shared Function returnRemovedStringNumber(code As String, codeString As String) As String

        Dim stringNumber As String = Nothing
        If code.Contains("*") Then code = code.Substring(0, code.Length - 1)

        If codeString.Length > code.Length Then
            stringNumber = codeString.Substring(0, code.Length)
        Else
            stringNumber = codeString
        End If
        Return stringNumber
    End Function

    ''' <summary>
    ''' Extracts the string number following code in codeString, returning -9999 when there is none.
    ''' After the point parameter is removed from codeString and the last character from a code
    ''' containing "*", the characters beyond the code's length must start with a digit and be
    ''' numeric as a whole. With code "FE*": "FE12" gives 12, "FE" gives -9999 as nothing follows,
    ''' "FEX1" gives -9999 as X is no digit, and "FE1A" gives -9999 as "1A" is not numeric. The
    ''' leading characters are not compared with code; the callers here pass the code of an entry
    ''' found through returnCodeSetEntry.
    ''' </summary>
    Public Shared Function returnStringNumber(code As String, codeString As String) As Integer

        Dim stringNumber As String
        Try
            ' An empty code, or a codeString that is empty once its point parameter is removed,
            ' leaves stringNumber unset; returning an unset String as Integer converts it to 0,
            ' not -9999.
            If code = "" Then Exit Try
            codeString = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(codeString)
            If codeString = "" Then Exit Try
            If code.Contains("*") Then code = code.Substring(0, code.Length - 1)

            If codeString.Length = code.Length Then
                ' the only way they can be the same length is that the string number isn't set
                stringNumber = -9999
                Return stringNumber
            End If

            If codeString.Length > code.Length Then
                Dim possibleStringNumber As String = codeString.Substring(code.Length, codeString.Length - code.Length)
                ' Only the first character is tested here; the whole remainder is tested by
                ' IsNumeric below, so "1A" passes this step and fails the next.
                If Not IsNumeric(possibleStringNumber.Substring(0, 1)) Then
                    stringNumber = -9999
                    Return stringNumber
                Else
                    stringNumber = possibleStringNumber
                End If
            End If
            ' IsNumeric is False for the unset value left when codeString is shorter than code, so
            ' "F" with code "FE" gives -9999.
            If Not IsNumeric(stringNumber) Then
                stringNumber = -9999
                Return stringNumber
            End If
        Catch ex As Exception
            ' Any exception, including one raised while removing the point parameter, also yields
            ' -9999.
            stringNumber = -9999
        End Try

        Return stringNumber

    End Function

    ''' <summary>
    ''' Reads one display value from a point by property name. Number, Code, Elevation, X, Y, Style,
    ''' Format and Layer come straight from the point, Layer giving the override layer when
    ''' overrideLayer is set and the style's layer otherwise; numeric fields are turned into text by
    ''' the String return type. Any other name is answered only when curPointGroup uses a property
    ''' list containing that name, and the value then comes from the point's style; otherwise "" is
    ''' returned. Option Compare Text makes "code" and "CODE" both hit the Code branch.
    ''' </summary>
    Public Shared Function returnValue(propertyName As String, curPoint As BELVETECCogoPoint, curPointGroup As BELVETECCogoPointGroup) As String
        If propertyName = "Number" Then
            Return curPoint.pointNumber
        ElseIf propertyName = "Code" Then
            Return curPoint.pointDetails.code
        ElseIf propertyName = "Elevation" Then
            Return curPoint.pointDetails.Z
        ElseIf propertyName = "X" Then
            Return curPoint.pointDetails.X
        ElseIf propertyName = "Y" Then
            Return curPoint.pointDetails.Y
        ElseIf propertyName = "Style" Then
            Return curPoint.style.styleName
        ElseIf propertyName = "Format" Then
            Return curPoint.codeFormat.name
        ElseIf propertyName = "Layer" Then
            If curPoint.overrideLayer = True Then
                Return curPoint.overrideLayerName
            Else
                Return curPoint.style.layerName
            End If
        Else
            ' curPointGroup must be non-Nothing for names outside the fixed set, because
            ' usePropertyList is read from it.
            If curPointGroup.usePropertyList Then
                For Each pointProperty As BELVETECCogoPointTypes.pointProperty In curPointGroup.propertyList
                    Try
                        If Not pointProperty Is Nothing Then

                            ' if the property name matches then return the property value
                            If pointProperty.propertyName = propertyName Then
                                ' A point without a style skips the match and the loop carries on,
                                ' so the method falls through to the empty string.
                                If Not curPoint.style Is Nothing Then
                                    Return curPoint.style.returnPropertyValue(pointProperty.propertyName)
                                End If
                            End If

                        End If
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    End Try
                Next

            End If
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Matches checkString against a pattern with an optional "*" at either end. "*" alone matches
    ''' anything, an empty checkString included; two empty strings match, and an empty string on one
    ''' side only fails. "*ab*" tests containment, "*ab" a suffix, "ab*" a prefix and anything else
    ''' equality: "*ab*" matches "XabY", "*ab" matches "Xab", "ab*" matches "abc", and "*ab" fails
    ''' "b" because it is shorter than "ab". The = tests are case-insensitive under Option Compare
    ''' Text, but String.Contains is case-sensitive.
    ''' </summary>
    Public Shared Function doStringsEqual(checkAgainst As String, checkString As String) As Boolean

        If checkAgainst = "" And checkString = "" Then
            Return True
        End If
        If checkAgainst = "*" Then
            Return True

        End If
        If checkAgainst = "" Or checkString = "" Then Return False

        If checkAgainst.First = "*" And checkAgainst.Last = "*" Then
            ' Substring drops the first and last characters; for "**" the inner text is empty and
            ' Contains("") is True, so "**" behaves like "*" for any non-empty checkString.
            Dim newCheckAgainst As String = checkAgainst.Substring(1, checkAgainst.Length - 2)
            If checkString.Contains(newCheckAgainst) Then
                Return True
            Else
                Return False
            End If
        Else
            If checkAgainst.First = "*" Then
                Dim newCheckAgainst As String = checkAgainst.Substring(1, checkAgainst.Length - 1)
                Dim newCheckString As String = checkString
                Try
                    If newCheckString.Length >= newCheckAgainst.Length Then
                        ' The suffix test takes the last newCheckAgainst.Length characters of
                        ' checkString; with "*ab" and "Xab" the difference is 1, so Substring(1,
                        ' 2) gives "ab".
                        Dim initialDifference = newCheckString.Length - newCheckAgainst.Length
                        newCheckString = newCheckString.Substring(initialDifference, newCheckAgainst.Length)
                        If newCheckAgainst = newCheckString Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                End Try
            Else
                If checkAgainst.Last = "*" Then
                    Dim newCheckAgainst As String = checkAgainst.Remove(checkAgainst.Length - 1)
                    Dim newCheckString As String = checkString
                    Try
                        ' A checkString shorter than the prefix skips both Returns here and
                        ' reaches the final Return False.
                        If newCheckString.Length >= newCheckAgainst.Length Then
                            newCheckString = newCheckString.Substring(0, newCheckAgainst.Length)
                            If newCheckAgainst = newCheckString Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    End Try
                Else
                    If checkAgainst = checkString Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
            Return False
        End If

    End Function

    ''' <summary>
    ''' Finds the survey string style for a formatted code. An entry without a trailing "*" must
    ''' equal the code and is returned at once, so the first exact match in list order wins even if
    ''' a prefix match was seen earlier. An entry ending in "*" matches when the code starts with
    ''' the text before the star; among those the longest Code is kept, the first winning a tie. For
    ''' entries "FE*", "FEN*" and "FENCE", code "FENCE" returns "FENCE" and code "FEN3" returns
    ''' "FEN*"; an empty code or no match returns Nothing.
    ''' </summary>
    Public Shared Function returnSurveyStringStyleEntry(formattedCode As String, surveyStringSetTable As BELVETECSurveyStringSetTable) As BELVETECSurveyStringStyle
        Dim returnString As BELVETECSurveyStringStyle
        Dim returnString2 As BELVETECSurveyStringStyle
        Dim longestCodeFound As Boolean = False

        If formattedCode = "" Then
            Return Nothing

        End If

        For Each surveyStringEntry As BELVETECSurveyStringStyle In surveyStringSetTable.SurveyStringsList
            Dim surveyStringEntryCode As String = surveyStringEntry.Code
            If IsNumeric(surveyStringEntry.Code) Then
                surveyStringEntryCode = surveyStringEntry.Code.Replace("*", "")
                surveyStringEntryCode = surveyStringEntry.Code & "*"
            End If
            If surveyStringEntryCode.Last = "*" Then
                Dim newCodeSetEntryCode = surveyStringEntryCode.Remove(surveyStringEntryCode.Length - 1)
                Dim newCode As String = formattedCode
                Try
                    If newCode <> "" Then
                        ' The length guard keeps Substring in range: a code shorter than an
                        ' entry's prefix cannot match that entry.
                        If newCode.Length >= newCodeSetEntryCode.Length Then
                            newCode = newCode.Substring(0, newCodeSetEntryCode.Length)
                            If newCodeSetEntryCode = newCode Then
                                If returnString2 Is Nothing Then
                                    returnString2 = surveyStringEntry
                                    longestCodeFound = True
                                Else
                                    If surveyStringEntry.Code.Length > returnString2.Code.Length Then
                                        returnString2 = surveyStringEntry
                                        longestCodeFound = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                Catch ex As Autodesk.AutoCAD.Runtime.Exception

                End Try
            Else
                ' Exact entries are compared with =, so under Option Compare Text "fence" finds an
                ' entry coded "FENCE".
                If surveyStringEntry.Code = formattedCode Then
                    returnString = surveyStringEntry
                    Return returnString
                End If
            End If
        Next
        ' Prefix matches are used only after the loop ends without an exact match, because an
        ' exact match returns from inside the loop.
        If longestCodeFound Then
            returnString = returnString2
        End If

        Return returnString

    End Function

    ''' <summary>
    ''' Returns the "_Default" entry of the first code set named codeSet that has one, carrying on
    ''' to later sets of the same name when an earlier one lacks it, or Nothing when none has it.
    ''' Both name and code comparisons are case-insensitive under Option Compare Text.
    ''' </summary>
    Public Shared Function returnDefaultCodeSetEntry(codeSet As String) As BELVETECPointCodeSetEntry
        For Each codeSetTable As BELVETECCodeSetTable In BELVETECCogoPointManager.codeSetTableList
            If codeSetTable.name = codeSet Then
                For Each codeSetEntry As BELVETECPointCodeSetEntry In codeSetTable.codeList
                    If codeSetEntry.code = "_Default" Then
                        Return codeSetEntry
                    End If
                Next
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Resolves a point code to its code-set entry by the same rules as
    ''' returnSurveyStringStyleEntry, searching every table named codeSet, after removing the point
    ''' parameter from the code: an exact match on an entry without "*" returns at once, otherwise
    ''' the prefix entry with the longest code wins, and with neither the set's "_Default" entry is
    ''' returned. For a set holding "_Default", "TR*" and "TREE", "TREE" returns the TREE entry,
    ''' "TR5" the TR* entry and "XYZ" the default; only a set without "_Default", or no set of that
    ''' name, gives Nothing.
    ''' </summary>
    Public Shared Function returnCodeSetEntry(code As String, codeSet As String) As BELVETECPointCodeSetEntry
        Dim codeFound As Boolean = False
        Dim returnString As BELVETECPointCodeSetEntry
        Dim returnString2 As BELVETECPointCodeSetEntry
        Dim longestCodeFound As Boolean = False
        code = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(code)
        For Each codeSetTable As BELVETECCodeSetTable In BELVETECCogoPointManager.codeSetTableList
            If codeSetTable.name = codeSet Then
                For Each codeSetEntry As BELVETECPointCodeSetEntry In codeSetTable.codeList
                    Dim codeSetEntryCode As String = codeSetEntry.code
                    If IsNumeric(codeSetEntry.code) Then
                        codeSetEntryCode = codeSetEntry.code.Replace("*", "")
                        codeSetEntryCode = codeSetEntry.code & "*"
                    End If
                    If codeSetEntryCode.Last = "*" Then
                        Dim newCodeSetEntryCode = codeSetEntryCode.Remove(codeSetEntryCode.Length - 1)
                        Dim newCode As String = code
                        Try
                            If newCode <> "" Then
                                If newCode.Length >= newCodeSetEntryCode.Length Then
                                    newCode = newCode.Substring(0, newCodeSetEntryCode.Length)
                                    If newCodeSetEntryCode = newCode Then
                                        If returnString2 Is Nothing Then
                                            returnString2 = codeSetEntry
                                            longestCodeFound = True
                                        Else
                                            If codeSetEntry.code.Length > returnString2.code.Length Then
                                                returnString2 = codeSetEntry
                                                longestCodeFound = True
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Autodesk.AutoCAD.Runtime.Exception

                        End Try
                    Else
                        ' The "_Default" entry has no star, so the loop reaches it only for a code
                        ' that is literally "_Default"; other codes get it through the fallback
                        ' after the loop.
                        If codeSetEntry.code = code Then
                            codeFound = True
                            returnString = codeSetEntry
                            Return returnString
                        End If
                    End If
                Next

            End If
        Next

        If longestCodeFound Then
            returnString = returnString2
        Else
            If codeFound = False Then
                returnString = returnDefaultCodeSetEntry(codeSet)
            End If
        End If

        Return returnString

    End Function

    ''' <summary>
    ''' Reads one property list from an open stream in the layout
    ''' savePointPropertyList(StreamWriter) writes: the list name, a count line, then sixteen lines
    ''' per property. The caller owns the reader, which is left just after the last property so
    ''' further data can follow in the same stream. The list is cleared first, so a read that fails
    ''' part-way leaves only the properties read so far.
    ''' </summary>
    Public Shared Sub loadPointPropertyList(objReader As StreamReader,
                                            ByRef propertyList As List(Of BELVETECCogoPointTypes.pointProperty),
                                            ByRef listName As String)

        propertyList.Clear()
        listName = objReader.ReadLine()
        ' CInt throws on a count line that is not a number; a count of 0 reads no properties.
        Dim propertyCount As Integer = CInt(objReader.ReadLine())
        For pCount As Integer = 0 To propertyCount - 1
            ' The sixteen lines arrive in file order, which differs from the constructor's
            ' argument order, so each is held in a named local first; adding a field means
            ' changing this reader and the matching writer at the same place in the sequence.
            Dim applyUpperCase As String = objReader.ReadLine()
            Dim defaultValue As String = objReader.ReadLine()
            Dim precision As String = objReader.ReadLine()
            Dim propertyAddition As String = objReader.ReadLine()
            Dim propertyMultiplification As String = objReader.ReadLine()
            Dim propertyName As String = objReader.ReadLine()
            Dim propertyPrefix As String = objReader.ReadLine()
            Dim propertySubtraction As String = objReader.ReadLine()
            Dim propertySuffix As String = objReader.ReadLine()
            Dim scaleFactor As String = objReader.ReadLine()
            Dim posSign As String = objReader.ReadLine()
            Dim negSign As String = objReader.ReadLine()
            Dim value As String = objReader.ReadLine()
            Dim originalValue As String = objReader.ReadLine()
            Dim formattedValue As String = objReader.ReadLine()
            Dim displayName As String = objReader.ReadLine()

            ' Convert.ToBoolean accepts the "True"/"False" text that WriteLine produces for a
            ' Boolean and throws on other text.
            Dim newPointProperty As New BELVETECCogoPointTypes.pointProperty(propertyName,
                                                                         defaultValue,
                                                                         precision,
                                                                         Convert.ToBoolean(applyUpperCase),
                                                                         scaleFactor,
                                                                         propertyAddition,
                                                                         propertySubtraction,
                                                                         propertyMultiplification,
                                                                         propertyPrefix,
                                                                         propertySuffix,
                                                                         posSign,
                                                                         negSign,
                                                                         value,
                                                                         originalValue,
                                                                         formattedValue,
                                                                         displayName)
            propertyList.Add(newPointProperty)
        Next
    End Sub

    ''' <summary>
    ''' Reads a property list from a whole file in the layout of the file-based
    ''' savePointPropertyList: a name line, then thirteen lines per property with no count and no
    ''' value fields, repeated until end of file. A trailing partial record still produces a
    ''' property, its missing lines read as Nothing.
    ''' </summary>
    Public Shared Sub loadPointPropertyList(fileName As String,
                                        ByRef propertyList As List(Of BELVETECCogoPointTypes.pointProperty),
                                        ByRef listName As String)

        propertyList.Clear()
        Dim objReader As New System.IO.StreamReader(fileName)

        listName = objReader.ReadLine()
        Do While objReader.Peek() <> -1
            Dim applyUpperCase As String = objReader.ReadLine()
            Dim defaultValue As String = objReader.ReadLine()
            Dim precision As String = objReader.ReadLine()
            Dim propertyAddition As String = objReader.ReadLine()
            Dim propertyMultiplification As String = objReader.ReadLine()
            Dim propertyName As String = objReader.ReadLine()
            Dim propertyPrefix As String = objReader.ReadLine()
            Dim propertySubtraction As String = objReader.ReadLine()
            Dim propertySuffix As String = objReader.ReadLine()
            Dim scaleFactor As String = objReader.ReadLine()
            Dim posSign As String = objReader.ReadLine()
            Dim negSign As String = objReader.ReadLine()
            Dim displayName As String = objReader.ReadLine()

            Dim newPointProperty As New BELVETECCogoPointTypes.pointProperty(propertyName,
                                                                         defaultValue,
                                                                         precision,
                                                                         Convert.ToBoolean(applyUpperCase),
                                                                         scaleFactor,
                                                                         propertyAddition,
                                                                         propertySubtraction,
                                                                         propertyMultiplification,
                                                                         propertyPrefix,
                                                                         propertySuffix,
                                                                         posSign,
                                                                         negSign,
                                                                         displayName)
            propertyList.Add(newPointProperty)
        Loop
        objReader.Close()

    End Sub

    ''' <summary>
    ''' Writes the layout read by the StreamReader overload of loadPointPropertyList: name, count,
    ''' then sixteen lines per property including value, originalValue and formattedValue. The count
    ''' line lets the reader stop at the right place when other data follows in the same stream; the
    ''' caller opens and closes the writer.
    ''' </summary>
    Public Shared Sub savePointPropertyList(objWriter As StreamWriter,
                                            propertyList As List(Of BELVETECCogoPointTypes.pointProperty),
                                            listName As String)
        objWriter.WriteLine(listName)
        objWriter.WriteLine(propertyList.Count)
        For Each pointProperty As BELVETECCogoPointTypes.pointProperty In propertyList
            objWriter.WriteLine(pointProperty.applyUpperCase)
            objWriter.WriteLine(pointProperty.defaultValue)
            objWriter.WriteLine(pointProperty.precision)
            objWriter.WriteLine(pointProperty.propertyAddition)
            objWriter.WriteLine(pointProperty.propertyMultiplification)
            objWriter.WriteLine(pointProperty.propertyName)
            objWriter.WriteLine(pointProperty.propertyPrefix)
            objWriter.WriteLine(pointProperty.propertySubtraction)
            objWriter.WriteLine(pointProperty.propertySuffix)
            objWriter.WriteLine(pointProperty.scaleFactor)
            objWriter.WriteLine(pointProperty.posSign)
            objWriter.WriteLine(pointProperty.negSign)
            objWriter.WriteLine(pointProperty.value)
            objWriter.WriteLine(pointProperty.originalValue)
            objWriter.WriteLine(pointProperty.formattedValue)
            objWriter.WriteLine(pointProperty.displayName)
        Next
    End Sub

    ''' <summary>
    ''' Writes the thirteen-line-per-property layout read by the file-based loadPointPropertyList,
    ''' without a count and without the value fields, replacing any existing file, then tells the
    ''' user it was saved. With no count the reader relies on end of file, so nothing else may
    ''' follow the list in this file.
    ''' </summary>
    Public Shared Sub savePointPropertyList(fileName As String,
                                            propertyList As List(Of BELVETECCogoPointTypes.pointProperty),
                                            listName As String)
        Dim objWriter As New System.IO.StreamWriter(fileName)
        objWriter.WriteLine(listName)
        For Each pointProperty As BELVETECCogoPointTypes.pointProperty In propertyList
            objWriter.WriteLine(pointProperty.applyUpperCase)
            objWriter.WriteLine(pointProperty.defaultValue)
            objWriter.WriteLine(pointProperty.precision)
            objWriter.WriteLine(pointProperty.propertyAddition)
            objWriter.WriteLine(pointProperty.propertyMultiplification)
            objWriter.WriteLine(pointProperty.propertyName)
            objWriter.WriteLine(pointProperty.propertyPrefix)
            objWriter.WriteLine(pointProperty.propertySubtraction)
            objWriter.WriteLine(pointProperty.propertySuffix)
            objWriter.WriteLine(pointProperty.scaleFactor)
            objWriter.WriteLine(pointProperty.posSign)
            objWriter.WriteLine(pointProperty.negSign)
            objWriter.WriteLine(pointProperty.displayName)
        Next
        objWriter.Close()
        MsgBox("File saved.")
    End Sub

    ''' <summary>
    ''' Returns the first line of a file, Nothing for a missing file and also Nothing for an empty
    ''' one, since ReadLine returns Nothing at end of stream.
    ''' </summary>
    Public Shared Function returnFirstLine(filePath As String) As String

        If System.IO.File.Exists(filePath) Then
            Using objReader As New System.IO.StreamReader(filePath)
                Return objReader.ReadLine()
            End Using
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Resets the shared coreProperties list to ten fixed names; clearing first means repeated
    ''' calls leave each name in the list once.
    ''' </summary>
    Public Shared Sub setupCoreProperties()
        BELVETECCogoPointTypes.coreProperties.Clear()
        BELVETECCogoPointTypes.coreProperties.Add("X")
        BELVETECCogoPointTypes.coreProperties.Add("Y")
        BELVETECCogoPointTypes.coreProperties.Add("Elevation")
        BELVETECCogoPointTypes.coreProperties.Add("Code")
        BELVETECCogoPointTypes.coreProperties.Add("Point Number")
        BELVETECCogoPointTypes.coreProperties.Add("Scale")
        BELVETECCogoPointTypes.coreProperties.Add("Rotation")
        BELVETECCogoPointTypes.coreProperties.Add("Elevation2")
        BELVETECCogoPointTypes.coreProperties.Add("Style")
        BELVETECCogoPointTypes.coreProperties.Add("Format")
    End Sub


    ''' <summary>
    ''' Return a list of block attributes that are used on a Block
    ''' </summary>
    Public Shared Function returnBlockAttributes(blockName As String) As List(Of BELVETECCogoPointTypes.blockAttributeProperty)
        Dim returnList As New List(Of BELVETECCogoPointTypes.blockAttributeProperty)
        Try
            Dim bt As BlockTable
            Dim btr As BlockTableRecord
            ' Get the current document and database
            Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Database = acDoc.Database

            ' Get an editor object for the curent document
            Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

            ' Lock the current document
            Using docLock As DocumentLock = acDoc.LockDocument
                ' The document lock is held around the transaction, since AutoCAD requires a lock
                ' for database access made outside a command context, such as from a modeless
                ' form.
                Using trans As Transaction = acCurDb.TransactionManager.StartTransaction

                    bt = trans.GetObject(acCurDb.BlockTableId, OpenMode.ForRead)
                    Dim br_Temp As New BlockReference(New Point3d(0.0, 0.0, 0), bt(blockName))

                    ' bt(blockName) throws when the drawing has no block of that name; the outer
                    ' Catch reports it through debugPrintException and the method returns the
                    ' empty list.
                    btr = TryCast(trans.GetObject(bt(blockName), OpenMode.ForRead), BlockTableRecord)
                    If btr.HasAttributeDefinitions Then

                        ' Tags are collected in the order the attribute definitions appear in the
                        ' block table record, each with an empty second value; other entities
                        ' inside the block are ignored.
                        For Each id As ObjectId In btr
                            Dim dbObj As DBObject = trans.GetObject(id, OpenMode.ForRead)
                            Dim ent = TryCast(dbObj, Entity)
                            If TypeOf ent Is AttributeDefinition Then
                                Dim attDef As AttributeDefinition = DirectCast(ent, AttributeDefinition)
                                Dim att As New BELVETECCogoPointTypes.blockAttributeProperty(attDef.Tag, "")
                                returnList.Add(att)

                            End If
                        Next
                    End If

                    trans.Commit()
                End Using

            End Using
        Catch ex As Exception
            debugPrintException(ex)
        End Try


        Return returnList
    End Function


#Region "Populate Combos"


    ''' <summary>
    ''' Replaces a grid combo cell's items with every style name in cogoPointStyles, in list order,
    ''' without choosing a value.
    ''' </summary>
    Public Shared Sub populatePointStyles(ByRef myCombo As DataGridViewComboBoxCell)

        myCombo.Items.Clear()

        For Each cogoPointStyle As BELVETECCogoPointStyle In BELVETECCogoPointStyleManager.cogoPointStyles
            myCombo.Items.Add(cogoPointStyle.styleName)
        Next

    End Sub

    ''' <summary>
    ''' Fills a grid combo cell with format names, keeping only point-description formats when
    ''' pointDescriptionOnly is True, and sets the cell's value to the first name added, so the cell
    ''' starts on a listed choice whenever at least one format qualifies.
    ''' </summary>
    Public Shared Sub populateFileFormats(ByRef myCombo As DataGridViewComboBoxCell,
                                                Optional pointDescriptionOnly As Boolean = False)

        Dim firstFormat As Boolean = True
        myCombo.Items.Clear()
        For Each fileFormat As BELVETECPointFileFormat In BELVETECPointFileFormatManager.fileFormats
            Dim addFormat As Boolean = True
            If pointDescriptionOnly = True And fileFormat.pointDescriptionType = False Then
                addFormat = False
            End If
            If addFormat Then
                myCombo.Items.Add(fileFormat.name)
                If firstFormat Then
                    myCombo.Value = fileFormat.name
                    firstFormat = False
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' ComboBox version: Text is set to the first style so the box shows a selection; an empty
    ''' style list leaves the box empty.
    ''' </summary>
    Public Shared Sub populatePointStyles(ByRef myCombo As ComboBox)
        Dim firstPointStyle As Boolean = True
        myCombo.Items.Clear()
        For Each cogoPointStyle As BELVETECCogoPointStyle In BELVETECCogoPointStyleManager.cogoPointStyles
            myCombo.Items.Add(cogoPointStyle.styleName)
            If firstPointStyle Then
                myCombo.Text = cogoPointStyle.styleName
                firstPointStyle = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lists point groups that own survey strings. Groups flagged isCivil3D are listed as they are,
    ''' while other groups are first refreshed with update(Nothing, True) and left out if the
    ''' refresh leaves them without points; the refresh changes each such group's pointList as a
    ''' side effect of filling the combo.
    ''' </summary>
    Public Shared Sub populateSurveyLinePointGroups(ByRef myCombo As ComboBox)
        Dim firstItem As Boolean = True
        myCombo.Items.Clear()
        For Each cogoPointGroup As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
            If cogoPointGroup.surveyStringsList.Count > 0 Then
                Dim addentry As Boolean = True
                If cogoPointGroup.isCivil3D = False Then
                    cogoPointGroup.update(Nothing, True)
                    If cogoPointGroup.pointList.Count = 0 Then
                        addentry = False
                    End If
                End If
                If addentry = True Then
                    myCombo.Items.Add(cogoPointGroup.name)
                    If firstItem Then
                        myCombo.Text = cogoPointGroup.name
                        firstItem = False
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lists point group names in pointGroupList order. When onlyIfPointsExistInGroup is True,
    ''' groups not flagged isCivil3D are refreshed and dropped if empty, as in
    ''' populateSurveyLinePointGroups; isCivil3D groups are listed in every case.
    ''' </summary>
    Public Shared Sub populatePointGroups(ByRef myCombo As ComboBox, Optional onlyIfPointsExistInGroup As Boolean = False)
        Dim firstItem As Boolean = True
        myCombo.Items.Clear()
        For Each cogoPointGroup As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList

            Dim addEntry As Boolean = True
            If cogoPointGroup.isCivil3D = False And onlyIfPointsExistInGroup = True Then
                cogoPointGroup.update(Nothing, True)
                If cogoPointGroup.pointList.Count = 0 Then
                    addEntry = False
                End If
            End If
            If addEntry = True Then
                myCombo.Items.Add(cogoPointGroup.name)
                If firstItem Then
                    myCombo.Text = cogoPointGroup.name
                    firstItem = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unlike the grid-cell overload, no item is selected after filling.
    ''' </summary>
    Public Shared Sub populateFileFormats(ByRef myCombo As ComboBox, Optional pointDescriptionOnly As Boolean = False)
        myCombo.Items.Clear()
        For Each fileFormat As BELVETECPointFileFormat In BELVETECPointFileFormatManager.fileFormats
            Dim addFormat As Boolean = True
            If pointDescriptionOnly = True And fileFormat.pointDescriptionType = False Then
                addFormat = False
            End If
            If addFormat Then
                myCombo.Items.Add(fileFormat.name)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills a grid combo cell with code-set names in list order and makes the first one the cell's
    ''' value.
    ''' </summary>
    Public Shared Sub populateCodeSets(ByRef myCombo As DataGridViewComboBoxCell)
        Dim firstPointStyle As Boolean = True
        myCombo.Items.Clear()
        For Each codeSetTable As BELVETECCodeSetTable In BELVETECCogoPointManager.codeSetTableList
            myCombo.Items.Add(codeSetTable.name)
            If firstPointStyle Then
                myCombo.Value = codeSetTable.name
                firstPointStyle = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lists survey string set names and shows the first as the combo's text.
    ''' </summary>
    Public Shared Sub populateSurveyStringSets(ByRef myCombo As ComboBox)
        Dim firstSet As Boolean = True
        myCombo.Items.Clear()
        For Each surveyStringSetTable As BELVETECSurveyStringSetTable In BELVETECSurveyStringSetTableManager.surveyStringSetTableList
            myCombo.Items.Add(surveyStringSetTable.Name)
            If firstSet Then
                myCombo.Text = surveyStringSetTable.Name
                firstSet = False
            End If
        Next
    End Sub

    ' Check if the point is a point symbol only 
    Public Shared Function isSymbolOnly(curPointGUID As String) As Boolean
        Try
            For Each curPointGroup As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
                If curPointGroup.symbolOnly = True Then ' find all the groups that are symbol only groups
                    For Each cogoPoint_Temp In curPointGroup.pointList
                        If cogoPoint_Temp.GUID = curPointGUID Then ' check points by their unique GUID
                            Return True
                        End If
                    Next
                End If
            Next
            Return False
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A point counts as hidden as soon as one group containing it has showPoints False, even when
    ''' another group containing it shows points; a point in no hidden group, or an AutoCAD
    ''' exception during the search, gives True.
    ''' </summary>
    Public Shared Function isPointVisible(curPointGUID As String) As Boolean
        Try
            For Each curPointGroup As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
                If curPointGroup.showPoints = False Then
                    For Each cogoPoint_Temp In curPointGroup.pointList
                        If cogoPoint_Temp.GUID = curPointGUID Then
                            Return False
                        End If
                    Next
                End If
            Next
            Return True
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            Return True
        End Try
    End Function

    ''' <summary>
    ''' ComboBox version of populateCodeSets: shows the first code-set name as the text.
    ''' </summary>
    Public Shared Sub populateCodeSets(ByRef myCombo As ComboBox)

        Dim firstSet As Boolean = True
        myCombo.Items.Clear()
        For Each codeSetTable As BELVETECCodeSetTable In BELVETECCogoPointManager.codeSetTableList
            myCombo.Items.Add(codeSetTable.name)
            If firstSet Then
                myCombo.Text = codeSetTable.name
                firstSet = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Copies values onto properties of the same name. Every property with a matching name is set,
    ''' so duplicates in propertyList all change. Names with no match are dropped unless
    ''' forceAddProperties is True, in which case a new property is appended for each; these are
    ''' added only after all values are processed, so no later value in the same call is matched
    ''' against a property created by it, and an unmatched name given twice becomes two properties.
    ''' </summary>
    Public Shared Sub applyPropertyValues(ByRef propertyList As List(Of BELVETECCogoPointTypes.pointProperty),
                                          values As List(Of BELVETECCogoPointTypes.propertyValue),
                                          Optional forceAddProperties As Boolean = False)

        Dim propertiesToAdd As New List(Of BELVETECCogoPointTypes.propertyValue)

        For Each propertyValue As BELVETECCogoPointTypes.propertyValue In values
            Dim propertyFound As Boolean = False
            For Each pointProperty As BELVETECCogoPointTypes.pointProperty In propertyList
                If propertyValue.propertyName = pointProperty.propertyName Then
                    pointProperty.value = propertyValue.value
                    propertyFound = True
                End If
            Next
            If propertyFound = False Then
                If forceAddProperties Then
                    propertiesToAdd.Add(propertyValue)
                End If
            End If
        Next

        For Each propertyValued As BELVETECCogoPointTypes.propertyValue In propertiesToAdd
            Dim newPointProperty As New BELVETECCogoPointTypes.pointProperty(propertyValued.propertyName,
                                                                        propertyValued.value,
                                                                        "",
                                                                        False,
                                                                        1,
                                                                        "",
                                                                        "",
                                                                        "",
                                                                        "",
                                                                        "",
                                                                        "",
                                                                        "",
                                                                        propertyValued.propertyName)
            ' The constructor receives "" for precision and the three arithmetic settings, so they
            ' are set afterwards to ".001" and "None", the values the other property builders in
            ' this file use.
            newPointProperty.value = propertyValued.value
            newPointProperty.scaleFactor = 1
            newPointProperty.precision = ".001"
            newPointProperty.propertySubtraction = "None"
            newPointProperty.propertyAddition = "None"
            newPointProperty.propertyMultiplification = "None"
            propertyList.Add(newPointProperty)

        Next

    End Sub

#End Region

    ''' <summary>
    ''' Shows a preview of pointFile in the grid with the columns of the named format, optionally
    ''' skipping the file's first line. An unknown format name leaves the grid as it was; otherwise
    ''' existing rows are cleared before the format adds its columns and data.
    ''' </summary>
    Public Shared Sub previewPointFile(curDGV As DataGridView, fileFormat As String, pointFile As String, ignoreFirstLine As Boolean)
        Dim selectedFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(fileFormat)
        If Not selectedFormat Is Nothing Then
            curDGV.Rows.Clear()
            selectedFormat.addColumnsToDGV(curDGV)
            selectedFormat.addPreviewData(curDGV, pointFile, ignoreFirstLine, 10)
        End If

    End Sub

    ''' <summary>
    ''' Ties the elevations of a group's points to points of a reference group. Points whose
    ''' horizontal position follows a polyline (non-empty referencePolylineHandle) are grouped by
    ''' handle, and each group takes a fromCOGOPoint vertical reference to the reference point with
    ''' the smallest offset from that polyline. Every other point is pinned at its current X and Y
    ''' with a dynamic position and takes its elevation from the reference point nearest by
    ''' returnClosestPoint. All points are then repositioned and redrawn, groups and survey strings
    ''' refreshed, and cogoPoints.dat rewritten.
    ''' </summary>
    Public Shared Sub setVerticalReferenceCogoPoints(ByRef curPointGroup As BELVETECCogoPointGroup,
                                                     curRefPointGroup As BELVETECCogoPointGroup)

        Dim pointDict As New Dictionary(Of String, List(Of BELVETECCogoPoint)) ' polyline handle + the points that reference it
        ' A copy of the group's list is used, so removing the polyline-referenced points below
        ' leaves curPointGroup.pointList itself unchanged.
        Dim pointList As New List(Of BELVETECCogoPoint)
        pointList.AddRange(curPointGroup.pointList)
        Dim checkedPoints As New List(Of BELVETECCogoPoint)
        For Each pntToCheck In pointList
            Dim polyHandle As String = pntToCheck.dynamicPosition.horizontal.referencePolylineHandle
            If polyHandle <> "" Then
                ' For example points A and B on polyline handle "2F1" and point C with no handle
                ' give one dictionary entry "2F1" holding A and B, and C stays in pointList for
                ' the nearest-point pass.
                If Not pointDict.ContainsKey(polyHandle) Then
                    Dim newSegmentPoints As New List(Of BELVETECCogoPoint)
                    newSegmentPoints.Add(pntToCheck)
                    pointDict.Add(polyHandle, newSegmentPoints)
                    checkedPoints.Add(pntToCheck)
                Else
                    Dim newSegmentPoints As List(Of BELVETECCogoPoint) = Nothing
                    pointDict.TryGetValue(polyHandle, newSegmentPoints)
                    If newSegmentPoints IsNot Nothing Then
                        newSegmentPoints.Add(pntToCheck)
                        checkedPoints.Add(pntToCheck)
                    End If
                End If
            End If
        Next
        For Each curCheckedPoint In checkedPoints
            pointList.Remove(curCheckedPoint)
        Next
        ' for each poly
        For Each kvp As KeyValuePair(Of String, List(Of BELVETECCogoPoint)) In pointDict
            Dim pointsList As List(Of BELVETECCogoPoint) = kvp.Value
            ' One polyline search serves all points on that polyline; when it finds no reference
            ' point, those points keep their current vertical reference.
            Dim closestPolyPoint As BELVETECCogoPoint = returnClosestPointToPoly(kvp.Key, curRefPointGroup.pointList)
            'use the elevation of the closest reference cogo point
            If closestPolyPoint IsNot Nothing Then
                For Each curSegmentPoint In pointsList
                    curSegmentPoint.dynamicPosition.vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromCOGOPoint, 0, closestPolyPoint.GUID, "", 0)
                Next
            End If
        Next

        'if there are leftover points then find the closest point and use its elevation and use its position as the dynamic position
        For Each curLeftOverPoint In pointList
            Dim closestPoint As BELVETECCogoPoint = returnClosestPoint(curLeftOverPoint, curRefPointGroup.pointList)
            If closestPoint IsNot Nothing Then
                curLeftOverPoint.useDynamicPosition = True
                ' The horizontal reference is built from the point's own coordinates, so switching
                ' it to a dynamic position does not move the point.
                curLeftOverPoint.dynamicPosition.horizontal = New BELVETECHorizontalReference(curLeftOverPoint.pointDetails.X, curLeftOverPoint.pointDetails.Y, "", 0, True)
                curLeftOverPoint.dynamicPosition.vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromCOGOPoint, 0, closestPoint.GUID, "", 0)
            End If
        Next

        ' Positions are updated before attributes, groups and survey strings are refreshed, and
        ' the points file is written last. The blocks are moved onto the new positions.
        BELVETECCogoPointManager.updatePointPositions()
        BELVETECCogoPointManager.updateCOGOPointScaleAndPosition()
        BELVETECCogoPointManager.updatePointAttributes()
        For Each curPointGroup In BELVETECCogoPointManager.pointGroupList


            curPointGroup.update(Nothing, True)
        Next
        BELVETECCogoPointManager.updateSurveyStrings(Nothing, False)

        BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)

    End Sub

    ''' <summary>
    ''' Returns the GUID of the KD-tree node whose data lies nearest to curCheckPoint in X and Y,
    ''' scanning every node in turn rather than querying the tree. The search starts from a limit of
    ''' 9.9999 × 10^6, so an empty collection, or one whose nodes are all at least that far away,
    ''' returns Nothing; equal distances keep the first node found.
    ''' </summary>
    Public Shared Function returnClosestPointData(curCheckPoint As BELVETECCoordinate, refPointList As ICollection(Of NetTopologySuite.Index.KdTree.KdNode(Of BELVETECCoordinate))) As String
        Dim closestPointHandle As String
        Dim curShortestLength As Double = 9.9999 * 10 ^ 6
        For Each refPoint In refPointList
            Dim newSegment As New ardLibraries.BELVETECGeom.segment(New ardLibraries.BELVETECGeom.point(refPoint.Data.X, refPoint.Data.Y), New ardLibraries.BELVETECGeom.point(curCheckPoint.X, curCheckPoint.Y))
            Dim newLength As Double = newSegment.getLength
            If newLength < curShortestLength Then
                closestPointHandle = refPoint.Data.GUID
                curShortestLength = newLength
            End If
        Next
        Return closestPointHandle
    End Function

    ''' <summary>
    ''' Same nearest-point scan over plain geometry points; returns the matching object from
    ''' refPointList, or Nothing when the list is empty or every point is at least 9.9999 × 10^6
    ''' away.
    ''' </summary>
    Public Shared Function returnClosestPoint(curCheckPoint As ardLibraries.BELVETECGeom.point, refPointList As List(Of ardLibraries.BELVETECGeom.point)) As ardLibraries.BELVETECGeom.point
        Dim closestPoint As ardLibraries.BELVETECGeom.point
        Dim curShortestLength As Double = 9.9999 * 10 ^ 6
        For Each refPoint In refPointList
            Dim newSegment As New ardLibraries.BELVETECGeom.segment(refPoint, curCheckPoint)
            Dim newLength As Double = newSegment.getLength
            If newLength < curShortestLength Then
                closestPoint = refPoint
                curShortestLength = newLength
            End If
        Next
        Return closestPoint
    End Function

    ''' <summary>
    ''' Nearest COGO point by the length of the segment between the two pointDetails; the first of
    ''' equally near points wins and an empty list gives Nothing, which
    ''' setVerticalReferenceCogoPoints and setupRearagePoints take as a reason to leave the point's
    ''' vertical reference unchanged.
    ''' </summary>
    Public Shared Function returnClosestPoint(curCheckPoint As BELVETECCogoPoint, refPointList As List(Of BELVETECCogoPoint)) As BELVETECCogoPoint
        Dim closestPoint As BELVETECCogoPoint
        Dim curShortestLength As Double = 9.9999 * 10 ^ 6
        For Each refPoint In refPointList
            Dim newSegment As New ardLibraries.BELVETECGeom.segment(refPoint.pointDetails, curCheckPoint.pointDetails)
            Dim newLength As Double = newSegment.getLength
            If newLength < curShortestLength Then
                closestPoint = refPoint
                curShortestLength = newLength
            End If
        Next
        Return closestPoint
    End Function

    ''' <summary>
    ''' Picks the reference point with the smallest absolute offset from the polyline; the distance
    ''' along it is ignored. Returns Nothing when the handle is not found or the list is empty.
    ''' BELVETECPolylineUtils runs its own transaction, which is closed on both paths.
    ''' </summary>
    Public Shared Function returnClosestPointToPoly(polyHandle As String,
                                                    refCogoPoints As List(Of BELVETECCogoPoint)) As BELVETECCogoPoint
        Dim closestPoint As BELVETECCogoPoint
        Dim curShortestLength As Double = 9.9999 * 10 ^ 6
        Dim adoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Using lock As DocumentLock = adoc.LockDocument
            ' This outer transaction opens nothing itself and is committed empty; it and the lock
            ' stay open while the polyline helper reads the polyline.
            Using tr As Transaction = db.TransactionManager.StartTransaction()


                Dim pLineUtils As New BELVETECPolylineUtils(False)
                Dim polyLineFound As Boolean
                Try
                    pLineUtils.returnPolyLineFromHandle(polyHandle, True, polyLineFound)
                    If polyLineFound Then
                        For Each refCogoPoint In refCogoPoints
                            Dim distanceAlong As Double
                            Dim distanceOff As Double
                            pLineUtils.returnChainageOffset(Nothing, refCogoPoint.pointDetails, distanceAlong, distanceOff, 3)
                            ' Signs are dropped, so a reference point at offset -2 beats one at
                            ' offset 3.
                            If Math.Abs(distanceOff) < curShortestLength Then
                                closestPoint = refCogoPoint
                                curShortestLength = Math.Abs(distanceOff)
                            End If
                        Next
                        pLineUtils.closeTransaction(False)
                    End If
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    pLineUtils.closeTransaction(False)
                End Try
                tr.Commit()
            End Using
        End Using

        Return closestPoint
    End Function


    ''' <summary>
    ''' Lets the user select objects and returns the known COGO points among them. An object
    ''' recognised by isCivil3DPoint is matched on point number, adding every pointList entry with
    ''' that number; any other object is matched on objectIDBlock. Selected objects that match
    ''' nothing are ignored, and a cancelled selection returns an empty list.
    ''' </summary>
    Public Shared Function selectCOGOPoints() As List(Of BELVETECCogoPoint)

        Dim returnList As New List(Of BELVETECCogoPoint)

        ' Get the current document and database

        Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acDoc.Database

        ' Start a transaction
        Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()

            Dim selRes As PromptSelectionResult
            selRes = acDoc.Editor.GetSelection()

            If selRes.Status = PromptStatus.OK Then

                Dim acSSet As SelectionSet = selRes.Value

                For Each acSSObj As SelectedObject In acSSet

                    If Not IsDBNull(acSSObj) Then

                        If TypeOf acSSObj Is SelectedObject Then
                            Dim isPoint As Boolean = False
                            Dim pointNumber As String
                            Dim civil3DPoint As Boolean = False

                            'check if any cogo points are using the civil3d model use the number field as the point number
                            For Each cogoPointGroup In pointGroupList
                                ' If any point group uses the point name as its number,
                                ' isCivil3DPoint is asked to read numbers that way for every
                                ' selected object, not only for points of that group.
                                If cogoPointGroup.useC3DCogoPointNameAsPN = True Then
                                    civil3DPoint = True
                                    Exit For
                                End If
                            Next

                            Dim pointLocation As ardLibraries.BELVETECGeom.point
                            isPoint = ardLibraries.AJEBC3DCogoPointUtils.isCivil3DPoint(acSSObj, pointNumber, civil3DPoint, pointLocation)

                            If isPoint Then
                                For Each cogoPoint In pointList
                                    If cogoPoint.pointNumber = pointNumber Then
                                        returnList.Add(cogoPoint)
                                    End If
                                Next

                            Else
                                For Each cogoPoint In pointList
                                    ' Only the block id is compared, so selecting a COGO point's
                                    ' separate CAD point instead of its block finds nothing.
                                    If cogoPoint.objectIDBlock = acSSObj.ObjectId Then
                                        returnList.Add(cogoPoint)
                                    End If
                                Next
                            End If
                        End If

                    End If

                Next

            End If

            acTrans.Commit()

        End Using

        Return returnList

    End Function

    ''' <summary>
    ''' Returns the first COGO point found in a user selection, showing prompt when one is given. A
    ''' recognised point that matches no entry in pointList is returned as a new BELVETECCogoPoint
    ''' at its location, which is not added to pointList. Nothing is returned for a cancelled
    ''' selection or when no selected object matches. A call with no argument goes to the
    ''' parameterless overload, since Visual Basic prefers the candidate that needs no optional
    ''' default.
    ''' </summary>
    Public Shared Function selectCOGOPoint(Optional prompt As String = "") As BELVETECCogoPoint

        Dim returnPoint As BELVETECCogoPoint

        ' Get the current document and database

        Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acDoc.Database

        Using lock As DocumentLock = acDoc.LockDocument
            ' Start a transaction
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()

                Dim selOpts As New PromptSelectionOptions
                Dim selRes As PromptSelectionResult

                If prompt <> "" Then
                    selOpts.MessageForAdding = vbLf & prompt
                End If

                selRes = acDoc.Editor.GetSelection(selOpts)

                If selRes.Status = PromptStatus.OK Then

                    Dim acSSet As SelectionSet = selRes.Value

                    For Each acSSObj As SelectedObject In acSSet

                        If Not IsDBNull(acSSObj) Then

                            If TypeOf acSSObj Is SelectedObject Then
                                Dim isPoint As Boolean = False
                                Dim pointNumber As String
                                Dim civil3DPoint As Boolean = False

                                'check if any cogo points are using the civil3d model use the number field as the point number
                                For Each cogoPointGroup In pointGroupList
                                    If cogoPointGroup.useC3DCogoPointNameAsPN = True Then
                                        civil3DPoint = True
                                        Exit For
                                    End If
                                Next

                                Dim pointLocation As ardLibraries.BELVETECGeom.point
                                isPoint = ardLibraries.AJEBC3DCogoPointUtils.isCivil3DPoint(acSSObj, pointNumber, civil3DPoint, pointLocation)

                                If isPoint Then
                                    For Each cogoPoint In pointList
                                        If cogoPoint.pointNumber = pointNumber Then
                                            ' Returning from inside the Using blocks disposes the
                                            ' transaction without Commit; only reads were made, so
                                            ' nothing is lost.
                                            Return cogoPoint
                                        End If
                                    Next
                                    Dim c3DPoint As New BELVETECCogoPoint(pointLocation.X, pointLocation.Y, pointLocation.Z, Nothing, True)
                                    Return c3DPoint

                                Else
                                    For Each cogoPoint In pointList
                                        If cogoPoint.objectIDBlock = acSSObj.ObjectId Then
                                            Return cogoPoint
                                        End If
                                    Next
                                End If
                            End If

                        End If

                    Next

                End If

                acTrans.Commit()

            End Using
        End Using

        Return returnPoint
    End Function

    ''' <summary>
    ''' Same selection logic as the prompt overload, using the editor's own selection prompt.
    ''' </summary>
    Public Shared Function selectCOGOPoint() As BELVETECCogoPoint

        Dim returnPoint As BELVETECCogoPoint

        ' Get the current document and database

        Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acDoc.Database

        Using lock As DocumentLock = acDoc.LockDocument
            ' Start a transaction
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()

                Dim selRes As PromptSelectionResult

                selRes = acDoc.Editor.GetSelection()

                If selRes.Status = PromptStatus.OK Then

                    Dim acSSet As SelectionSet = selRes.Value

                    For Each acSSObj As SelectedObject In acSSet

                        If Not IsDBNull(acSSObj) Then

                            If TypeOf acSSObj Is SelectedObject Then
                                Dim isPoint As Boolean = False
                                Dim pointNumber As String
                                Dim civil3DPoint As Boolean = False

                                'check if any cogo points are using the civil3d model use the number field as the point number
                                For Each cogoPointGroup In pointGroupList
                                    If cogoPointGroup.useC3DCogoPointNameAsPN = True Then
                                        civil3DPoint = True
                                        Exit For
                                    End If
                                Next

                                Dim pointLocation As ardLibraries.BELVETECGeom.point
                                isPoint = ardLibraries.AJEBC3DCogoPointUtils.isCivil3DPoint(acSSObj, pointNumber, civil3DPoint, pointLocation)

                                If isPoint Then
                                    For Each cogoPoint In pointList
                                        If cogoPoint.pointNumber = pointNumber Then
                                            Return cogoPoint
                                        End If
                                    Next
                                    Dim c3DPoint As New BELVETECCogoPoint(pointLocation.X, pointLocation.Y, pointLocation.Z, Nothing, True)
                                    Return c3DPoint

                                Else
                                    For Each cogoPoint In pointList
                                        If cogoPoint.objectIDBlock = acSSObj.ObjectId Then
                                            Return cogoPoint
                                        End If
                                    Next
                                End If
                            End If

                        End If

                    Next

                End If

                acTrans.Commit()

            End Using
        End Using

        Return returnPoint
    End Function

    ''' <summary>
    ''' Zooms to a square window of half-width offset around the point; with X = 100, Y = 50 and
    ''' offset 5 the window runs from (95, 45) to (105, 55). The offset is also handed to
    ''' zoomWindow.
    ''' </summary>
    Public Shared Sub zoomToPoint(curPoint As BELVETECCogoPoint, offset As Double)

        Dim minPoint As New ardLibraries.BELVETECGeom.point
        Dim maxPoint As New ardLibraries.BELVETECGeom.point

        minPoint.X = curPoint.pointDetails.X - offset
        minPoint.Y = curPoint.pointDetails.Y - offset
        maxPoint.X = curPoint.pointDetails.X + offset
        maxPoint.Y = curPoint.pointDetails.Y + offset
        BELVETECUtilities.zoomWindow(minPoint, maxPoint, offset)

    End Sub

    ''' <summary>
    ''' Creates COGO points at the vertices of the selected polylines, one lot number per polyline.
    ''' Each code is curDetails.code followed by the lot number and an optional parameter: a
    ''' closed-string marker on the first vertex of a closed polyline, an arc marker on a vertex
    ''' listed in the arc-midpoint dictionary, and a line marker on the vertex after an arc.
    ''' Lightweight polylines also get an extra point at each arc midpoint. When
    ''' projectFrontageToRear is set, rear points then take elevations from nearby frontage points,
    ''' and all queued points are finally drawn and written to cogoPoints.dat.
    ''' </summary>
    Public Shared Sub createPointsAlongPolylines(curDetails As BELVETECCogoPolyCreateDetails)
        If Not curDetails.selectedPolylines Is Nothing Then

            Dim pointStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(curDetails.defaultPointStyle)
            Dim codeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(curDetails.codeSet)
            ' An empty code becomes "_" so the codes built below are never empty;
            ' createDynamicCOGOPoint skips points with an empty code.
            If curDetails.code = "" Then curDetails.code = "_"
            Dim startingNumber As Integer = 1
            Dim dynamicElevation As BELVETECPosition = curDetails.dynamicElevation
            ' A non-numeric starting number falls back to 1. With code "LOT" and starting number
            ' 5, the first polyline's points are coded "LOT5" plus any marker and the second's
            ' "LOT6".
            If IsNumeric(curDetails.startingNumber) Then startingNumber = curDetails.startingNumber
            Dim curLotNumber As Integer = startingNumber

            Dim adoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = HostApplicationServices.WorkingDatabase
            curLotNumber = startingNumber
            Using lock As DocumentLock = adoc.LockDocument
                Using tr As Transaction = db.TransactionManager.StartTransaction()
                    ' tr only opens each selected object to test its type and read its handle;
                    ' vertex data is read through BELVETECPolylineUtils, which opens the polyline
                    ' again and is closed both on success and on an AutoCAD exception.
                    For Each objID As ObjectId In curDetails.selectedPolylines
                        ' is3DPolyLine stays True for a lightweight Polyline and becomes False for
                        ' a Polyline3d; createPolyPoint receives it as is2DPoly, and arc midpoints
                        ' are used only while it is True.
                        Dim is3DPolyLine As Boolean = True
                        Dim obj As DBObject = tr.GetObject(objID, OpenMode.ForRead, False, True)
                        Dim pointsToAdd As New List(Of BELVETECCogoPoint)
                        Dim polyHandle As String
                        Dim arcMidPointDict As Dictionary(Of Integer, ardLibraries.BELVETECGeom.point)
                        Dim numVertex As Integer
                        Dim isClosed As Boolean
                        If TypeOf obj Is Polyline Then
                            polyHandle = obj.Handle.ToString
                            Dim pLineUtils As New BELVETECPolylineUtils(False)
                            Dim polyFound As Boolean
                            Try
                                pLineUtils.returnPolyLineFromHandle(polyHandle, True, polyFound)

                                If polyFound Then
                                    numVertex = pLineUtils.returnVertexCount(Nothing)
                                    isClosed = pLineUtils.isPolyClosed(Nothing)
                                    arcMidPointDict = pLineUtils.returnArcMidPoints(Nothing)

                                    pLineUtils.closeTransaction(False)
                                End If
                            Catch ex As Autodesk.AutoCAD.Runtime.Exception
                                pLineUtils.closeTransaction(False)
                            End Try
                        End If
                        If TypeOf obj Is Polyline3d Then
                            is3DPolyLine = False
                            polyHandle = obj.Handle.ToString
                            Dim pLineUtils As New BELVETECPolylineUtils(False)
                            Dim polyFound As Boolean
                            Try
                                pLineUtils.returnPolyLine3DFromHandle(polyHandle, True, polyFound)

                                If polyFound Then
                                    numVertex = pLineUtils.returnVertexCount3DPoly(Nothing)
                                    isClosed = pLineUtils.isPoly3DClosed(Nothing)
                                    pLineUtils.closeTransaction(False)
                                End If
                            Catch ex As Autodesk.AutoCAD.Runtime.Exception
                                pLineUtils.closeTransaction(False)
                            End Try
                        End If
                        'at this point we need to create 1 or two COGO Points at the vertex location (1 for a standard vertex, 2 for on arcs)

                        ' dim a flag so we know whether the last point was on an arc
                        Dim createdArc As Boolean = False
                        ' createPolyPoint receives these two lists in swapped order and
                        ' setupRearagePoints swaps them again, so the points createPolyPoint marks
                        ' as rear points reach setupRearagePoints as its rearagePoints. Both lists
                        ' are new for each polyline, so frontage points of one polyline are never
                        ' used for another's rear points.
                        Dim colFrontagePoints As New List(Of BELVETECCogoPoint)
                        Dim colRearagePoints As New List(Of BELVETECCogoPoint)
                        For count As Integer = 0 To numVertex - 1

                            Dim addParameter As Boolean = False
                            Dim parameterString As String = ""
                            Dim arcMidPoint As ardLibraries.BELVETECGeom.point
                            If Not arcMidPointDict Is Nothing And is3DPolyLine Then
                                If arcMidPointDict.TryGetValue(count, arcMidPoint) Then
                                    addParameter = True
                                End If
                            End If
                            ' When the first vertex of a closed polyline also has an arc midpoint,
                            ' the arc marker below replaces the closed-string marker, since both
                            ' assign parameterString.
                            If count = 0 And isClosed Then
                                parameterString = pointParameters.Symbol & pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.closedString)
                            End If
                            If addParameter Then
                                parameterString = pointParameters.Symbol & pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.arc)
                            Else
                                ' createdArc carries over from the previous vertex, so the vertex
                                ' after an arc gets the line marker unless it has its own arc.
                                If createdArc Then
                                    parameterString = pointParameters.Symbol & pointParameters.returnParameterAsString(BELVETECEnums.cogoPointParameter.line)
                                End If
                            End If
                            createPolyPoint(False, parameterString, curDetails, count, curLotNumber, isClosed, is3DPolyLine, numVertex, polyHandle, codeSet, pointStyle, Nothing, colRearagePoints, colFrontagePoints)
                            If addParameter And is3DPolyLine Then
                                If Not arcMidPoint Is Nothing Then
                                    ' The midpoint point shares the vertex's lot number but gets
                                    ' no marker; createdArc is set only when a midpoint point is
                                    ' actually created.
                                    createPolyPoint(True, "", curDetails, count, curLotNumber, isClosed, is3DPolyLine, numVertex, polyHandle, codeSet, pointStyle, arcMidPoint, colRearagePoints, colFrontagePoints)
                                    createdArc = True
                                End If
                            Else
                                createdArc = False
                            End If


                        Next
                        ' The lot number advances once per selected object, after all of its
                        ' vertices.
                        curLotNumber += 1
                        If curDetails.projectFrontageToRear Then setupRearagePoints(colFrontagePoints, colRearagePoints, curDetails)
                    Next

                    tr.Commit()
                End Using
            End Using
            Try
                drawCOGOPoints()

                writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Gives each rear point a fromCOGOPoint vertical reference to its nearest frontage point, with
    ''' curDetails.additionalElevation and frontToRearGrade, and recomputes its reference. A rear
    ''' point no farther from that frontage point than frontToRearMinDistance keeps its own
    ''' elevation; with a minimum of 5, a rear point 4 away is left alone and one 12 away is linked.
    ''' </summary>
    Private Shared Sub setupRearagePoints(ByRef rearagePoints As List(Of BELVETECCogoPoint),
                                          ByRef frontagePoints As List(Of BELVETECCogoPoint),
                                          curDetails As BELVETECCogoPolyCreateDetails)
        For Each rearagePoint In rearagePoints
            Dim closestFrontagePoint As BELVETECCogoPoint = returnClosestPoint(rearagePoint, frontagePoints)
            If Not closestFrontagePoint Is Nothing Then
                Dim distBetweenPoints As Double = returnDistanceBetweenPoints(rearagePoint, closestFrontagePoint)
                If distBetweenPoints > curDetails.frontToRearMinDistance Then
                    rearagePoint.dynamicPosition.vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromCOGOPoint,
                                                                                      curDetails.additionalElevation,
                                                                                      closestFrontagePoint.GUID,
                                                                                      "",
                                                                                      curDetails.frontToRearGrade)
                    rearagePoint.dynamicPosition.updateReference()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Length of the segment between the two points' pointDetails, the same measure
    ''' returnClosestPoint uses.
    ''' </summary>
    Public Shared Function returnDistanceBetweenPoints(point1 As BELVETECCogoPoint,
                                                       point2 As BELVETECCogoPoint) As Double
        Dim newSegment As New ardLibraries.BELVETECGeom.segment(point1.pointDetails, point2.pointDetails)
        Return newSegment.getLength
    End Function

    ''' <summary>
    ''' Builds one vertex or arc-midpoint COGO point and passes it to createDynamicCOGOPoint with
    ''' dynamic flags on. An arc midpoint is fixed at its X and Y; a vertex follows polyline
    ''' polyHandle at vertex index, through one reference constructor when is2DPoly is True and
    ''' another otherwise. With calculateFrontage, the nearest alignment decides the elevation
    ''' source: within searchOffset the point becomes a frontage point referencing that alignment,
    ''' otherwise a rear point. Points that are not frontage points take a static elevation or a
    ''' surface elevation from curDetails.
    ''' </summary>
    Private Shared Sub createPolyPoint(isArcMidPoint As Boolean,
                                       addedParameter As String,
                                       curDetails As BELVETECCogoPolyCreateDetails,
                                       index As Integer,
                                       curLotNumber As Integer,
                                       isPolyClosed As Boolean,
                                       is2DPoly As Boolean,
                                       polyVertexCount As Integer,
                                       polyHandle As String,
                                       codeSet As BELVETECCodeSetTable,
                                       defaultStyle As BELVETECCogoPointStyle,
                                       Optional arcMidPoint As ardLibraries.BELVETECGeom.point = Nothing,
                                       Optional ByRef frontagePoints As List(Of BELVETECCogoPoint) = Nothing,
                                       Optional ByRef rearagePoints As List(Of BELVETECCogoPoint) = Nothing
                                       )
        Dim frontagePoint As Boolean = False
        Dim rearagePoint As Boolean = False
        Dim cogoPoint As New BELVETECCogoPoint
        cogoPoint.pointDetails = New ardLibraries.BELVETECGeom.point
        cogoPoint.pointDetails.code = curDetails.code & curLotNumber
        cogoPoint.pointDetails.code = cogoPoint.pointDetails.code & addedParameter
        ' dynamicElevation is cloned into the point, so each point carries its own vertical
        ' settings, including the referenceCode rewritten below.
        curDetails.dynamicElevation.clone(cogoPoint.dynamicPosition)
        If isArcMidPoint Then
            cogoPoint.dynamicPosition.horizontal = New BELVETECHorizontalReference(arcMidPoint.X, arcMidPoint.Y)
        Else
            If is2DPoly Then
                cogoPoint.dynamicPosition.horizontal = New BELVETECHorizontalReference(polyHandle, 0, 0, index.ToString, 0)
            Else
                cogoPoint.dynamicPosition.horizontal = New BELVETECHorizontalReference(polyHandle, 0, index.ToString, 0)
            End If
        End If
        Dim saveElevation As Boolean = True
        If curDetails.calculateFrontage Then
            ' The alignment search needs the vertex's actual location, read through
            ' BELVETECPolylineUtils; arc midpoints already have theirs.
            Dim pointInAlignment As ardLibraries.BELVETECGeom.point
            If Not isArcMidPoint Then
                If is2DPoly Then
                    Dim pLineUtils As New BELVETECPolylineUtils(False)
                    Dim polyFound As Boolean
                    Try
                        pLineUtils.returnPolyLineFromHandle(polyHandle, True, polyFound)
                        If polyFound Then
                            pointInAlignment = pLineUtils.returnPointAtVertex(Nothing, index)
                            pLineUtils.closeTransaction(False)
                        End If
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        pLineUtils.closeTransaction(False)
                    End Try
                Else
                    Dim pLineUtils As New BELVETECPolylineUtils(False)
                    Dim polyFound As Boolean
                    Try
                        pLineUtils.returnPolyLine3DFromHandle(polyHandle, True, polyFound)
                        If polyFound Then
                            pointInAlignment = pLineUtils.returnPointAtVertex3DPoly(Nothing, index, True)
                            pLineUtils.closeTransaction(False)
                        End If
                    Catch ex As Exception
                        pLineUtils.closeTransaction(False)
                    End Try
                End If
            End If
            Dim alignmentName As String = ""
            Dim offsetToAlignment As Double = 0
            If isArcMidPoint Then
                LANTERIXApi.Alignments.returnClosestAlignment(arcMidPoint.X, arcMidPoint.Y, True, alignmentName, offsetToAlignment)
            Else
                LANTERIXApi.Alignments.returnClosestAlignment(pointInAlignment.X, pointInAlignment.Y, True, alignmentName, offsetToAlignment)
            End If
            ' A point counts as frontage only when its offset is non-zero and within searchOffset;
            ' with searchOffset 20, offsets 12.4 and -3 qualify, while 25 and exactly 0 make it a
            ' rear point.
            If offsetToAlignment <> 0 And Math.Abs(offsetToAlignment) <= curDetails.searchOffset Then
                saveElevation = False
                frontagePoint = True
                cogoPoint.dynamicPosition.vertical.referenceString = alignmentName
                ' The first character of referenceCode is replaced by L for a negative offset and
                ' R otherwise, keeping the rest, so "R1.5" becomes "L1.5" at offset -3; "C.L." and
                ' an empty code are left as they are.
                If cogoPoint.dynamicPosition.vertical.referenceCode <> "" Then
                    If cogoPoint.dynamicPosition.vertical.referenceCode <> "C.L." Then
                        If offsetToAlignment < 0 Then
                            cogoPoint.dynamicPosition.vertical.referenceCode = "L" & cogoPoint.dynamicPosition.vertical.referenceCode.Substring(1, cogoPoint.dynamicPosition.vertical.referenceCode.Length - 1)
                        Else
                            cogoPoint.dynamicPosition.vertical.referenceCode = "R" & cogoPoint.dynamicPosition.vertical.referenceCode.Substring(1, cogoPoint.dynamicPosition.vertical.referenceCode.Length - 1)
                        End If
                    End If
                End If
            Else
                rearagePoint = True
            End If
        End If
        ' Frontage points keep the alignment reference set above; for all others the cloned
        ' vertical setting is replaced by a static elevation of curDetails.elevation when
        ' singleElevation is set, or by the surface named in curDetails.refereceSurface.
        If saveElevation Then
            If curDetails.singleElevation Then
                cogoPoint.dynamicPosition.vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.staticZ,
                                                                                  curDetails.elevation,
                                                                                  "",
                                                                                  "",
                                                                                  0)
            Else
                cogoPoint.dynamicPosition.vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromSurface,
                                                                                   0,
                                                                                   curDetails.refereceSurface,
                                                                                   "",
                                                                                   0)
            End If

        End If

        ' A point whose reference cannot be resolved is not created, but it is still added to the
        ' frontage or rear list below.
        If cogoPoint.dynamicPosition.updateReference() Then
            createDynamicCOGOPoint(cogoPoint, defaultStyle, codeSet, True)
        End If
        If frontagePoint Then
            frontagePoints.Add(cogoPoint)
        End If
        If rearagePoint Then
            rearagePoints.Add(cogoPoint)
        End If
    End Sub

    ''' <summary>
    ''' Rewrites point codes through a two-column conversion table read from the "Code Set
    ''' Conversion" folder under the common folder as conversionTableName.csv, falling back to
    ''' Default.csv; each row maps a From code to a To code. For each of a point's four codes the
    ''' point parameter is removed, a string number is split off when the code matches a non-default
    ''' entry of codeSetName, the remaining base is mapped From to To or, failing that, To to From,
    ''' and the mapped base with its number is written back.
    ''' </summary>
    Public Shared Sub replaceCodes(ByRef pointsList As List(Of BELVETECCogoPoint),
                                       conversionTableName As String,
                                   codeSetName As String)
        Try
            Dim stringNumber_Temp As Integer = 0
            Dim keyValuePairs As New Dictionary(Of String, String) 'From Code, To Code
            Dim codeSetKeyValuePairs As New Dictionary(Of String, String) 'From Code, To Code
            Dim conversionTable As String = zdat.filePaths.commonFolder & "Code Set Conversion\" & conversionTableName & ".csv"

            If System.IO.File.Exists(conversionTable) = False Then
                conversionTable = zdat.filePaths.commonFolder & "Code Set Conversion\" & "Default.csv"
            End If

            ' With neither file present no code is changed.
            If System.IO.File.Exists(conversionTable) = True Then
                Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(conversionTable)
                    MyReader.TextFieldType = FileIO.FieldType.Delimited
                    MyReader.SetDelimiters(",")
                    Dim currentRow As String()

                    'Read all lines in the file; malformed lines are skipped.
                    While Not MyReader.EndOfData
                        ' Only malformed CSV lines are skipped here. A row with fewer than two
                        ' fields, or a From or To code already in the table, raises another
                        ' exception that ends the whole method at the outer Catch before any point
                        ' is changed, so each From code and each To code must be unique.
                        Try
                            currentRow = MyReader.ReadFields()
                            ' Dictionary keys compare case-sensitively, unlike the = tests in this
                            ' file, so "fe" does not find a row keyed "FE".
                            keyValuePairs.Add(currentRow(0), currentRow(1))
                            codeSetKeyValuePairs.Add(currentRow(1), currentRow(0))
                        Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        End Try
                    End While
                End Using
                For Each cogoPoint As BELVETECCogoPoint In pointsList
                    Dim firstCodeHasConversion As Boolean = False
                    Dim secondCodeHasConversion As Boolean = False
                    Dim thirdCodeHasConversion As Boolean = False
                    Dim fourthCodeHasConversion As Boolean = False
                    Dim firstCodeArrangementNoStringNumber As String
                    Dim firstCodeStringNumber As String
                    Dim secondCodeArrangementNoStringNumber As String
                    Dim secondCodeStringNumber As String
                    Dim thirdCodeArrangementNoStringNumber As String
                    Dim thirdCodeStringNumber As String
                    Dim fourthCodeArrangementNoStringNumber As String
                    Dim fourthCodeStringNumber As String

                    Try
                        ' With table row "FE,FENCE" and entry "FE*", firstCode "FE12" splits into
                        ' base "FE" and number "12", "FE" maps forward to "FENCE", and the point
                        ' gets "FENCE12" with string number 12. With firstCode "FENCE3" and entry
                        ' "FENCE*", base "FENCE" is no From code but is a To code, so it maps back
                        ' and the point gets "FE3".
                        If cogoPoint.firstCode <> "" Then
                            firstCodeArrangementNoStringNumber = pointParameters.returnRemovedPointParameterFromCode(cogoPoint.firstCode)
                            Dim firstCodePointParameter As Object = pointParameters.returnPointParameterFromCode(cogoPoint.firstCode)
                            Dim firstCodeSetEntry As BELVETECPointCodeSetEntry = returnCodeSetEntry(cogoPoint.firstCode, codeSetName)
                            If firstCodeSetEntry IsNot Nothing Then
                                ' When the match is the "_Default" entry no string number is split
                                ' off, so the code without its parameter is looked up in the table
                                ' as a whole.
                                If firstCodeSetEntry.code <> "_Default" Then
                                    firstCodeStringNumber = returnStringNumber(firstCodeSetEntry.code, firstCodeArrangementNoStringNumber)
                                    ' returnStringNumber's Integer is held as text here; -9999
                                    ' means no number, and the text is then emptied so nothing is
                                    ' appended to the new code.
                                    If firstCodeStringNumber <> -9999 Then
                                        firstCodeArrangementNoStringNumber = returnRemovedStringNumber(firstCodeSetEntry.code, firstCodeArrangementNoStringNumber)
                                    Else
                                        firstCodeStringNumber = ""
                                    End If
                                End If
                            End If
                            Dim replacementCode As String = Nothing
                            If firstCodeArrangementNoStringNumber <> "" Then
                                If keyValuePairs.TryGetValue(firstCodeArrangementNoStringNumber, replacementCode) Then
                                    firstCodeArrangementNoStringNumber = replacementCode
                                    firstCodeHasConversion = True
                                Else
                                    If codeSetKeyValuePairs.TryGetValue(firstCodeArrangementNoStringNumber, replacementCode) Then
                                        firstCodeArrangementNoStringNumber = replacementCode
                                        firstCodeHasConversion = True
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If cogoPoint.secondCode <> "" Then
                            secondCodeArrangementNoStringNumber = pointParameters.returnRemovedPointParameterFromCode(cogoPoint.secondCode)
                            Dim secondCodePointParameter As Object = pointParameters.returnPointParameterFromCode(cogoPoint.secondCode)
                            Dim secondCodeSetEntry As BELVETECPointCodeSetEntry = returnCodeSetEntry(cogoPoint.secondCode, codeSetName)
                            If secondCodeSetEntry IsNot Nothing Then
                                If secondCodeSetEntry.code <> "_Default" Then
                                    secondCodeStringNumber = returnStringNumber(secondCodeSetEntry.code, secondCodeArrangementNoStringNumber)
                                    If secondCodeStringNumber <> -9999 Then
                                        secondCodeArrangementNoStringNumber = returnRemovedStringNumber(secondCodeSetEntry.code, secondCodeArrangementNoStringNumber)
                                    Else
                                        secondCodeStringNumber = ""
                                    End If
                                End If
                            End If
                            Dim replacementCode As String = Nothing
                            If secondCodeArrangementNoStringNumber <> "" Then
                                If keyValuePairs.TryGetValue(secondCodeArrangementNoStringNumber, replacementCode) Then
                                    secondCodeArrangementNoStringNumber = replacementCode
                                    secondCodeHasConversion = True
                                Else
                                    If codeSetKeyValuePairs.TryGetValue(secondCodeArrangementNoStringNumber, replacementCode) Then
                                        secondCodeArrangementNoStringNumber = replacementCode
                                        secondCodeHasConversion = True
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If cogoPoint.thirdCode <> "" Then
                            thirdCodeArrangementNoStringNumber = pointParameters.returnRemovedPointParameterFromCode(cogoPoint.thirdCode)
                            Dim thirdCodePointParameter As Object = pointParameters.returnPointParameterFromCode(cogoPoint.thirdCode)
                            Dim thirdCodeSetEntry As BELVETECPointCodeSetEntry = returnCodeSetEntry(cogoPoint.thirdCode, codeSetName)
                            If thirdCodeSetEntry IsNot Nothing Then
                                If thirdCodeSetEntry.code <> "_Default" Then
                                    thirdCodeStringNumber = returnStringNumber(thirdCodeSetEntry.code, thirdCodeArrangementNoStringNumber)
                                    If thirdCodeStringNumber <> -9999 Then
                                        thirdCodeArrangementNoStringNumber = returnRemovedStringNumber(thirdCodeSetEntry.code, thirdCodeArrangementNoStringNumber)
                                    Else
                                        thirdCodeStringNumber = ""
                                    End If
                                End If
                            End If
                            Dim replacementCode As String = Nothing
                            If thirdCodeArrangementNoStringNumber <> "" Then
                                If keyValuePairs.TryGetValue(thirdCodeArrangementNoStringNumber, replacementCode) Then
                                    thirdCodeArrangementNoStringNumber = replacementCode
                                    thirdCodeHasConversion = True
                                Else
                                    If codeSetKeyValuePairs.TryGetValue(thirdCodeArrangementNoStringNumber, replacementCode) Then
                                        thirdCodeArrangementNoStringNumber = replacementCode
                                        thirdCodeHasConversion = True
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If cogoPoint.fourthCode <> "" Then
                            fourthCodeArrangementNoStringNumber = pointParameters.returnRemovedPointParameterFromCode(cogoPoint.fourthCode)
                            Dim fourthCodePointParameter As Object = pointParameters.returnPointParameterFromCode(cogoPoint.fourthCode)
                            Dim fourthCodeSetEntry As BELVETECPointCodeSetEntry = returnCodeSetEntry(cogoPoint.fourthCode, codeSetName)
                            If fourthCodeSetEntry IsNot Nothing Then
                                If fourthCodeSetEntry.code <> "_Default" Then
                                    fourthCodeStringNumber = returnStringNumber(fourthCodeSetEntry.code, fourthCodeArrangementNoStringNumber)
                                    If fourthCodeStringNumber <> -9999 Then
                                        fourthCodeArrangementNoStringNumber = returnRemovedStringNumber(fourthCodeSetEntry.code, fourthCodeArrangementNoStringNumber)
                                    Else
                                        fourthCodeStringNumber = ""
                                    End If
                                End If
                            End If
                            Dim replacementCode As String = Nothing
                            If fourthCodeArrangementNoStringNumber <> "" Then
                                If keyValuePairs.TryGetValue(fourthCodeArrangementNoStringNumber, replacementCode) Then
                                    fourthCodeArrangementNoStringNumber = replacementCode
                                    fourthCodeHasConversion = True
                                Else
                                    If codeSetKeyValuePairs.TryGetValue(fourthCodeArrangementNoStringNumber, replacementCode) Then
                                        fourthCodeArrangementNoStringNumber = replacementCode
                                        fourthCodeHasConversion = True
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    ' A code is rewritten only when its base was found in the table; codes without
                    ' a conversion are left as they were.
                    If firstCodeHasConversion Then
                        CodeEdits.replaceFirstCode(cogoPoint, firstCodeArrangementNoStringNumber & firstCodeStringNumber)
                        If IsNumeric(firstCodeStringNumber) Then
                            cogoPoint.stringNumber = firstCodeStringNumber
                        End If
                        stringNumber_Temp += 1
                    End If
                    If secondCodeHasConversion Then
                        CodeEdits.replaceSecondCode(cogoPoint, secondCodeArrangementNoStringNumber & secondCodeStringNumber)
                        If IsNumeric(secondCodeStringNumber) Then
                            cogoPoint.secondCodeStringNumber = secondCodeStringNumber
                        End If
                        stringNumber_Temp += 1
                    End If
                    If thirdCodeHasConversion Then
                        CodeEdits.replaceSecondCode(cogoPoint, thirdCodeArrangementNoStringNumber & thirdCodeStringNumber)
                        If IsNumeric(thirdCodeStringNumber) Then
                            cogoPoint.thirdCodeStringNumber = thirdCodeStringNumber
                        End If
                        stringNumber_Temp += 1
                    End If
                    If fourthCodeHasConversion Then
                        CodeEdits.replaceSecondCode(cogoPoint, fourthCodeArrangementNoStringNumber & fourthCodeStringNumber)
                        If IsNumeric(fourthCodeStringNumber) Then
                            cogoPoint.fourthCodeStringNumber = fourthCodeStringNumber
                        End If
                        stringNumber_Temp += 1
                    End If
                Next
            End If
        Catch ex As Exception
            debugPrintException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a static COGO point for each geometry point, keeping the code each point already
    ''' carries, then draws the queued points and writes cogoPoints.dat. segmentList, when given, is
    ''' read in step with pointList, so it needs at least as many items. createStaticCOGOPoint skips
    ''' points whose code is empty. An AutoCAD exception stops the remaining points, but drawing and
    ''' writing still run for those already queued.
    ''' </summary>
    Public Shared Sub createPointsFromList(defaultStyle As BELVETECCogoPointStyle,
                                           codeSetTable As BELVETECCodeSetTable,
                                           pointList As List(Of ardLibraries.BELVETECGeom.point),
                                           surface As String,
                                           Optional segmentList As List(Of BELVETECSegmentLabelProperties) = Nothing)
        Try
            Dim count As Integer = 0
            For Each point As ardLibraries.BELVETECGeom.point In pointList
                Dim cogoPoint As New BELVETECCogoPoint
                cogoPoint.pointDetails = point
                If segmentList IsNot Nothing Then
                    createStaticCOGOPoint(cogoPoint, defaultStyle, codeSetTable, surface, segmentList.Item(count))
                Else
                    createStaticCOGOPoint(cogoPoint, defaultStyle, codeSetTable, surface)
                End If

                count += 1
            Next

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
        Try
            drawCOGOPoints()
            writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Same as the overload above, except that each point is given code before creation, so none is
    ''' skipped for an empty code unless code itself is empty.
    ''' </summary>
    Public Shared Sub createPointsFromList(code As String,
                                           defaultStyle As BELVETECCogoPointStyle,
                                           codeSetTable As BELVETECCodeSetTable,
                                           pointList As List(Of ardLibraries.BELVETECGeom.point),
                                           surface As String,
                                           Optional segmentList As List(Of BELVETECSegmentLabelProperties) = Nothing)
        Try
            Dim count As Integer = 0
            For Each point As ardLibraries.BELVETECGeom.point In pointList
                Dim cogoPoint As New BELVETECCogoPoint
                cogoPoint.pointDetails = point
                cogoPoint.pointDetails.code = code
                If segmentList IsNot Nothing Then
                    createStaticCOGOPoint(cogoPoint, defaultStyle, codeSetTable, surface, segmentList.Item(count))
                Else
                    createStaticCOGOPoint(cogoPoint, defaultStyle, codeSetTable, surface)
                End If

                count += 1
            Next

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
        Try
            drawCOGOPoints()
            writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Creates one dynamic point per chainage along the position described by curPosition, for
    ''' example three points for chainages 0, 10 and 20. Each point gets its own clone of
    ''' curPosition with only the chainage changed; a chainage whose reference cannot be resolved
    ''' produces no point. With useDynamicFlags False, createDynamicCOGOPoint clears the points'
    ''' dynamic flags after computing their positions.
    ''' </summary>
    Public Shared Sub createPointsLinearly(code As String,
                                           defaultStyle As BELVETECCogoPointStyle,
                                           codeSetTable As BELVETECCodeSetTable,
                                           curPosition As BELVETECPosition,
                                           chainageList As List(Of Double),
                                           useDynamicFlags As Boolean)
        Try

            For Each chainage As Double In chainageList
                Dim cogoPoint As New BELVETECCogoPoint
                cogoPoint.pointDetails = New ardLibraries.BELVETECGeom.point
                cogoPoint.pointDetails.code = code
                curPosition.clone(cogoPoint.dynamicPosition)
                cogoPoint.dynamicPosition.horizontal.chainage = chainage
                If cogoPoint.dynamicPosition.updateReference Then
                    createDynamicCOGOPoint(cogoPoint, defaultStyle, codeSetTable, useDynamicFlags)
                End If
            Next

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            debugPrintException(ex)
        End Try
        Try
            drawCOGOPoints()
            writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Creates dynamic points on a rectangular grid starting at bottomLeft and stepping by xSpacing
    ''' and ySpacing, each taking its elevation from surface1 and, when surface2 is given, a second
    ''' elevation from surface2. The queued points are then drawn.
    ''' </summary>
    Public Shared Sub createPointsOnGrid(code As String,
                                         surface1 As String,
                                         surface2 As String,
                                         defaultStyle As BELVETECCogoPointStyle,
                                         codeSetTable As BELVETECCodeSetTable,
                                         xSpacing As Double,
                                         ySpacing As Double,
                                         bottomLeft As ardLibraries.BELVETECGeom.point,
                                         topRight As ardLibraries.BELVETECGeom.point,
                                         useDynamicFlags As Boolean)

        ' Math.Abs only sizes the grid; points always step in +X and +Y from bottomLeft. The
        ' counts may be fractional and each loop runs while its index is at most count - 1, so a
        ' width of 100 with spacing 30 gives columns at 0, 30 and 60, and a width of 90 with
        ' spacing 30 also gives three columns, leaving the far edge at 90 without points.
        Dim columnCount As Double = Math.Abs(topRight.X - bottomLeft.X) / xSpacing
        Dim rowCount As Double = Math.Abs(topRight.Y - bottomLeft.Y) / ySpacing
        Dim x As Double
        Dim y As Double = bottomLeft.Y
        Try
            ' for each row
            For i = 0 To rowCount - 1
                x = bottomLeft.X
                For ii = 0 To columnCount - 1
                    Dim cogoPoint As New BELVETECCogoPoint
                    cogoPoint.pointDetails = New ardLibraries.BELVETECGeom.point
                    cogoPoint.pointDetails.code = code
                    cogoPoint.useDynamicPosition = True
                    cogoPoint.dynamicPosition.horizontal = New BELVETECHorizontalReference(x, y, "", 0, False)
                    cogoPoint.dynamicPosition.horizontal.dynamicReference = False
                    cogoPoint.dynamicPosition.vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromSurface, 0, surface1, "", 0)
                    cogoPoint.dynamicPosition.vertical.dynamicReference = True
                    ' The horizontal reference is updated first and its location copied into the
                    ' vertical reference, so the surface is sampled at this grid node.
                    cogoPoint.dynamicPosition.horizontal.update()
                    cogoPoint.dynamicPosition.vertical.pointLocation = cogoPoint.dynamicPosition.horizontal.pointLocation
                    cogoPoint.dynamicPosition.vertical.update()

                    ' The second elevation gets its own horizontal and vertical references built
                    ' the same way, so it is sampled at the same node from surface2.
                    If surface2 <> "" Then
                        cogoPoint.useDynamicPositionSecondElevation = True
                        cogoPoint.dynamicPositionSecondElevation.horizontal = New BELVETECHorizontalReference(x, y, "", 0, False)
                        cogoPoint.dynamicPositionSecondElevation.horizontal.dynamicReference = False
                        cogoPoint.dynamicPositionSecondElevation.vertical = New BELVETECVerticalReference(BELVETECEnums.elevationReferenceType.fromSurface, 0, surface2, "", 0)
                        cogoPoint.dynamicPositionSecondElevation.vertical.dynamicReference = True
                        cogoPoint.dynamicPositionSecondElevation.horizontal.update()
                        cogoPoint.dynamicPositionSecondElevation.vertical.pointLocation = cogoPoint.dynamicPositionSecondElevation.horizontal.pointLocation
                        cogoPoint.dynamicPositionSecondElevation.vertical.update()
                    Else
                        cogoPoint.useDynamicPositionSecondElevation = False
                    End If
                    createDynamicCOGOPoint(cogoPoint, defaultStyle, codeSetTable, useDynamicFlags)
                    x += xSpacing
                Next
                y += ySpacing
            Next

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            debugPrintException(ex)
        End Try
        Try
            drawCOGOPoints()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try

    End Sub

    ''' <summary>
    ''' Queues a static COGO point built from curPoint. The elevation comes from surface when one is
    ''' named, and an elevation below -4000 is replaced by 0 rather than rejecting the point, unlike
    ''' createDynamicCOGOPoint. A point with an empty code is not queued. Style, layer override,
    ''' format and multi-point symbol come from the entry found by returnCodeSetEntry, with
    ''' defaultStyle when the entry names no style or an unknown one; with no code set the default
    ''' description format is used.
    ''' </summary>
    Public Shared Sub createStaticCOGOPoint(ByRef curPoint As BELVETECCogoPoint,
                                            defaultStyle As BELVETECCogoPointStyle,
                                            codeSet As BELVETECCodeSetTable,
                                            surface As String,
                                            Optional segmentDetails As BELVETECSegmentLabelProperties = Nothing)

        Dim addPoint As Boolean = True

        Dim originalcode As String = curPoint.pointDetails.code

        If surface <> "" Then
            curPoint.pointDetails.Z = LANTERIXApi.Surfaces.returnElevation(surface, curPoint.pointDetails.X, curPoint.pointDetails.Y)
        End If

        If curPoint.pointDetails.Z < -4 * 1000 Then
            curPoint.pointDetails.Z = 0
        End If

        If addPoint Then

            If curPoint.pointDetails.code <> "" Then

                ' pointsToBeCreated is passed to the numbering call, and each point is queued
                ' before the next one is numbered, so the queue seen by later calls grows through
                ' a batch.
                Dim newPointNumber As Integer = returnNextAvailablePointNumber(-9999, pointsToBeCreated)

                Dim curStyle As BELVETECCogoPointStyle = defaultStyle
                Dim codeSetEntry As BELVETECPointCodeSetEntry
                If Not codeSet Is Nothing Then
                    codeSetEntry = returnCodeSetEntry(curPoint.pointDetails.code, codeSet.name)
                    If Not codeSetEntry Is Nothing Then
                        If codeSetEntry.pointStyle <> "" Then
                            curStyle = BELVETECCogoPointStyleManager.returnPointStyle(codeSetEntry.pointStyle)
                            If curStyle Is Nothing Then
                                curStyle = defaultStyle
                            End If
                        End If
                    End If
                Else
                    curPoint.codeFormat = BELVETECPointFileFormatManager.returnDefaultDescriptionFormat
                End If
                curPoint.pointNumber = newPointNumber
                curPoint.scale = 1
                curPoint.rotation = 0
                curPoint.useDynamicPosition = False
                curPoint.style = curStyle.clone
                curPoint.setupCoreProperties()
                ' For a segment label the point moves to the segment's midpoint and its code
                ' display is replaced by the label text.
                If Not segmentDetails Is Nothing Then
                    curPoint.style.replaceCodeDisplayWithCustomProp("SegmentLabel", segmentDetails.labelText)
                    curPoint.pointDetails.X = segmentDetails.segment.getMidPoint.X
                    curPoint.pointDetails.Y = segmentDetails.segment.getMidPoint.Y
                    curPoint.pointDetails.code = originalcode
                End If
                curPoint.setPropertyValue("Elevation", curPoint.pointDetails.Z)
                ' The point is queued before its code properties are filled; it is the same
                ' object, so the later assignments still reach the queued point.
                pointsToBeCreated.Add(curPoint)
                curPoint.codeString = curPoint.pointDetails.code
                If Not codeSetEntry Is Nothing Then
                    Dim fileFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(codeSetEntry.codeFormat)
                    ' The format is used without a Nothing check, so the entry's codeFormat must
                    ' name an existing format here.
                    fileFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
                    If codeSetEntry.overrideLayer = True Then
                        curPoint.overrideLayer = True
                        curPoint.overrideLayerName = codeSetEntry.layer
                    End If
                    ' Apply Multi-Point Symbol from codeset entry
                    curPoint.multiSymbolName = codeSetEntry.multiSymbolName
                    AJEBMultiPointSymbolManager.CreateOrUpdateForPoint(curPoint)
                Else
                    If curPoint.codeFormat IsNot Nothing Then
                        curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
                    End If
                End If

                If Not segmentDetails Is Nothing Then
                    Dim rotation_temp As Double = segmentDetails.returnRotation
                    ' Rotations strictly between 110 and 270 are turned by 180, so 200 becomes
                    ' 380, which points the same way as 20; 100 and 270 are kept.
                    If rotation_temp > 110 And rotation_temp < 270 Then
                        rotation_temp = Math.Abs(segmentDetails.returnRotation + 180)
                    End If
                    curPoint.rotation = rotation_temp
                    curPoint.rotateText = True
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Queues a COGO point whose position comes from its dynamic references: X and Y from the
    ''' horizontal reference and Z from the vertical one. Style and code handling follow
    ''' createStaticCOGOPoint, with a Nothing check on the entry's format. When the point has a
    ''' second dynamic elevation, an Elevation2 property is added to its style if missing and set
    ''' from that elevation. With setDynamicFlags False both dynamic flags are cleared before
    ''' updateDynamicPosProperties runs.
    ''' </summary>
    Public Shared Sub createDynamicCOGOPoint(curPoint As BELVETECCogoPoint,
                                             defaultStyle As BELVETECCogoPointStyle,
                                             codeSet As BELVETECCodeSetTable,
                                             setDynamicFlags As Boolean)


        Dim addPoint As Boolean = True
        curPoint.pointDetails.X = curPoint.dynamicPosition.horizontal.pointLocation.X
        curPoint.pointDetails.Y = curPoint.dynamicPosition.horizontal.pointLocation.Y
        curPoint.pointDetails.Z = curPoint.dynamicPosition.vertical.elevation
        ' check that the elevation is something sensible. If not then don't create the point.
        If curPoint.pointDetails.Z < -4 * 1000 Then
            ' A vertical reference giving -4500 therefore produces no point, while -3999 is
            ' accepted.
            addPoint = False
        End If
        If addPoint Then

            If curPoint.pointDetails.code <> "" Then

                Dim newPointNumber As Integer = returnNextAvailablePointNumber(-9999, pointsToBeCreated)

                Dim curStyle As BELVETECCogoPointStyle = defaultStyle
                Dim codeSetEntry As BELVETECPointCodeSetEntry
                If Not codeSet Is Nothing Then
                    codeSetEntry = returnCodeSetEntry(curPoint.pointDetails.code, codeSet.name)
                    If Not codeSetEntry Is Nothing Then
                        If codeSetEntry.pointStyle <> "" Then
                            curStyle = BELVETECCogoPointStyleManager.returnPointStyle(codeSetEntry.pointStyle)
                            If curStyle Is Nothing Then
                                curStyle = defaultStyle
                            End If
                        End If
                    End If
                Else
                    curPoint.codeFormat = BELVETECPointFileFormatManager.returnDefaultDescriptionFormat
                End If
                curPoint.pointNumber = newPointNumber
                curPoint.scale = 1
                curPoint.rotation = 0
                curPoint.useDynamicPosition = True
                curPoint.style = curStyle.clone
                curPoint.setupCoreProperties()
                curPoint.setPropertyValue("Elevation", curPoint.pointDetails.Z)
                If curPoint.useDynamicPositionSecondElevation Then
                    Dim elevation2Property As BELVETECCogoPointTypes.pointProperty
                    If curPoint.doesPropertyExists("Elevation2", elevation2Property) = False Then
                        elevation2Property = New BELVETECCogoPointTypes.pointProperty("Elevation2", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Elevation2")
                        curPoint.style.propertyList.Add(elevation2Property)
                    End If
                    elevation2Property.value = curPoint.dynamicPositionSecondElevation.vertical.elevation
                End If
                If setDynamicFlags = False Then
                    curPoint.useDynamicPosition = False
                    curPoint.useDynamicPositionSecondElevation = False
                End If
                curPoint.updateDynamicPosProperties()
                pointsToBeCreated.Add(curPoint)
                curPoint.codeString = curPoint.pointDetails.code
                ' firstCode is filled from the full code only when the caller left it empty.
                If curPoint.firstCode = "" Then curPoint.firstCode = curPoint.pointDetails.code

                If Not codeSetEntry Is Nothing Then
                    Dim fileFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(codeSetEntry.codeFormat)
                    If Not fileFormat Is Nothing Then
                        fileFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
                        If codeSetEntry.overrideLayer = True Then
                            curPoint.overrideLayer = True
                            curPoint.overrideLayerName = codeSetEntry.layer
                        End If
                    End If
                    ' Apply Multi-Point Symbol from codeset entry
                    curPoint.multiSymbolName = codeSetEntry.multiSymbolName
                    AJEBMultiPointSymbolManager.CreateOrUpdateForPoint(curPoint)
                Else
                    If curPoint.codeFormat IsNot Nothing Then
                        curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
                    End If
                End If


            End If

        End If

    End Sub

    ''' <summary>
    ''' Re-applies the current definition of each point's style, looked up by name in
    ''' cogoPointStyles, queues the points, removes their old entities with deletePoints, then draws
    ''' and writes cogoPoints.dat. The layer override name is reset to the style's layer and the
    ''' codes re-parsed with the point's own format. One Try wraps the loop and deletePoints, so a
    ''' point whose style name no longer exists or which has no codeFormat stops the loop and skips
    ''' deletePoints, while the points queued so far are still drawn.
    ''' </summary>
    Public Shared Sub redrawPoints(ByRef curPoints As List(Of BELVETECCogoPoint))
        Try
            For Each cogoPoint In curPoints
                Dim curStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(cogoPoint.style.styleName)
                cogoPoint.style = curStyle.clone
                cogoPoint.overrideLayerName = cogoPoint.style.layerName
                cogoPoint.scale = 0
                cogoPoint.codeString = cogoPoint.pointDetails.code
                cogoPoint.codeFormat.setPropertyValuesFromCode(cogoPoint.pointDetails.code, cogoPoint)
                cogoPoint.setupCoreProperties()
                If cogoPoint.useDynamicPosition Then
                    cogoPoint.setPropertyValue("Elevation", cogoPoint.pointDetails.Z)
                End If
                ' The second elevation is recomputed at the point's current X and Y before the
                ' Elevation2 property is set.
                If cogoPoint.useDynamicPositionSecondElevation Then
                    Dim elevation2Property As BELVETECCogoPointTypes.pointProperty
                    If cogoPoint.doesPropertyExists("Elevation2", elevation2Property) = False Then
                        elevation2Property = New BELVETECCogoPointTypes.pointProperty("Elevation2", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Elevation2")
                        cogoPoint.style.propertyList.Add(elevation2Property)
                    End If
                    cogoPoint.dynamicPositionSecondElevation.horizontal.pointLocation = New ardLibraries.BELVETECGeom.point(cogoPoint.pointDetails.X, cogoPoint.pointDetails.Y)
                    cogoPoint.dynamicPositionSecondElevation.updateReference()
                    elevation2Property.value = cogoPoint.dynamicPositionSecondElevation.vertical.elevation
                End If
                pointsToBeCreated.Add(cogoPoint)
            Next
            deletePoints(curPoints, True)

        Catch ex As Exception
        End Try
        Try
            drawCOGOPoints()
            writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' List version: deletes the points' entities first, then applies newStyleName and
    ''' newFileFormat to each point, keeping the current style or format when the matching argument
    ''' is empty, and queues, draws and writes them. Codes are re-parsed only when a new format is
    ''' given.
    ''' </summary>
    Public Shared Sub replaceStyle(curPoints As List(Of BELVETECCogoPoint), newStyleName As String, newFileFormat As String)

        deletePoints(curPoints, True)
        For Each cogoPoint In curPoints
            If newStyleName <> "" Then
                Dim curStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(newStyleName)
                cogoPoint.style = curStyle.clone
            End If
            cogoPoint.scale = 0
            If newFileFormat <> "" Then
                Dim fileFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(newFileFormat)
                If Not fileFormat Is Nothing Then
                    cogoPoint.codeFormat = fileFormat
                    cogoPoint.codeString = cogoPoint.pointDetails.code
                    cogoPoint.codeFormat.setPropertyValuesFromCode(cogoPoint.pointDetails.code, cogoPoint)
                End If
            End If
            cogoPoint.setupCoreProperties()
            If cogoPoint.useDynamicPosition Then
                cogoPoint.setPropertyValue("Elevation", cogoPoint.pointDetails.Z)
            End If
            If cogoPoint.useDynamicPositionSecondElevation Then
                Dim elevation2Property As BELVETECCogoPointTypes.pointProperty
                If cogoPoint.doesPropertyExists("Elevation2", elevation2Property) = False Then
                    elevation2Property = New BELVETECCogoPointTypes.pointProperty("Elevation2", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Elevation2")
                    cogoPoint.style.propertyList.Add(elevation2Property)
                End If
                cogoPoint.dynamicPositionSecondElevation.horizontal.pointLocation = New ardLibraries.BELVETECGeom.point(cogoPoint.pointDetails.X, cogoPoint.pointDetails.Y)
                cogoPoint.dynamicPositionSecondElevation.updateReference()
                elevation2Property.value = cogoPoint.dynamicPositionSecondElevation.vertical.elevation
            End If
            pointsToBeCreated.Add(cogoPoint)
        Next
        Try
            drawCOGOPoints()
            writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Single-point version with options. forceLayer overrides the layer after the style's layer is
    ''' applied. Points flagged isCivil3D are neither deleted, queued nor drawn, so for them only
    ''' the in-memory style, format and properties change; drawPoint False lets a caller restyle
    ''' many points and draw once.
    ''' </summary>
    Public Shared Sub replaceStyle(curPoint As BELVETECCogoPoint, newStyleName As String, newFileFormat As String, Optional drawPoint As Boolean = True, Optional deletePoint As Boolean = True, Optional forceLayer As String = "")

        If newStyleName <> "" Then
            Dim curStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(newStyleName)
            curPoint.style = curStyle.clone
            curPoint.overrideLayerName = curPoint.style.layerName

        End If
        If forceLayer <> "" Then
            curPoint.overrideLayerName = forceLayer
        End If
        If deletePoint And Not curPoint.isCivil3D Then BELVETECCogoPointManager.deletePoint(curPoint, False)
        curPoint.scale = 0
        If newFileFormat <> "" Then
            Dim fileFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(newFileFormat)
            If Not fileFormat Is Nothing Then
                curPoint.codeFormat = fileFormat
                curPoint.codeString = curPoint.pointDetails.code
                curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
            End If
        End If
        curPoint.setupCoreProperties()
        If curPoint.useDynamicPosition Then
            curPoint.setPropertyValue("Elevation", curPoint.pointDetails.Z)
        End If
        If curPoint.useDynamicPositionSecondElevation Then
            Dim elevation2Property As BELVETECCogoPointTypes.pointProperty
            If curPoint.doesPropertyExists("Elevation2", elevation2Property) = False Then
                elevation2Property = New BELVETECCogoPointTypes.pointProperty("Elevation2", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Elevation2")
                curPoint.style.propertyList.Add(elevation2Property)
            End If
            curPoint.dynamicPositionSecondElevation.horizontal.pointLocation = New ardLibraries.BELVETECGeom.point(curPoint.pointDetails.X, curPoint.pointDetails.Y)
            curPoint.dynamicPositionSecondElevation.updateReference()
            elevation2Property.value = curPoint.dynamicPositionSecondElevation.vertical.elevation
        End If
        If curPoint.isCivil3D = False Then
            pointsToBeCreated.Add(curPoint)
        End If
        Try
            If drawPoint And Not curPoint.isCivil3D Then
                drawCOGOPoints()
                writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Creates one COGO point either from its dynamic position or from a point the user picks, then
    ''' queues and optionally draws it. In the pick branch the elevation is the surface elevation
    ''' when useSurfaceElevation is set, else defaultElevation when it is non-zero, else the picked
    ''' Z. Code-set handling follows createStaticCOGOPoint, and afterwards each of the point's four
    ''' codes gets a string number worked out against the entry found for the main code.
    ''' </summary>
    Public Shared Sub createSinglePoint(curPoint As BELVETECCogoPoint, defaultStyle As BELVETECCogoPointStyle, codeSet As BELVETECCodeSetTable, useDynamicPosition As Boolean, defaultElevation As Double, useSurfaceElevation As Boolean, surfaceName As String, Optional addElevation2Property As Boolean = False, Optional drawCivilPoint As Boolean = True)

        Dim addPoint As Boolean = True

        If useDynamicPosition = True Then
            Try
                ' When the horizontal reference has no location yet, an empty one is created and
                ' pointDetails keeps its existing values.
                If Not curPoint.dynamicPosition.horizontal Is Nothing Then
                    If curPoint.pointDetails Is Nothing Then curPoint.pointDetails = New ardLibraries.BELVETECGeom.point()
                    If curPoint.dynamicPosition.horizontal.pointLocation Is Nothing Then
                        curPoint.dynamicPosition.horizontal.pointLocation = New ardLibraries.BELVETECGeom.point()
                    Else
                        curPoint.pointDetails.X = curPoint.dynamicPosition.horizontal.pointLocation.X
                        curPoint.pointDetails.Y = curPoint.dynamicPosition.horizontal.pointLocation.Y
                        curPoint.pointDetails.Z = curPoint.dynamicPosition.vertical.elevation
                    End If

                End If
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
            End Try

        Else
            Dim point As ardLibraries.BELVETECGeom.point = LANTERIXApi.onScreenPick.pick2dPoint("Specify point location: " & vbNewLine)
            If Not point Is Nothing Then
                curPoint.useDynamicPosition = False
                curPoint.pointDetails.X = point.X
                curPoint.pointDetails.Y = point.Y
                curPoint.pointDetails.Z = point.Z

                ' A pick exactly at (0, 0) ends the method without creating a point.
                If point.X = 0 And point.Y = 0 Then Exit Sub


                If useSurfaceElevation = True Then
                    curPoint.pointDetails.Z = LANTERIXApi.Surfaces.returnElevation(surfaceName, curPoint.pointDetails.X, curPoint.pointDetails.Y)
                Else
                    If defaultElevation <> 0 Then
                        curPoint.pointDetails.Z = defaultElevation
                    End If
                End If
            Else
                addPoint = False
            End If
        End If

        If addPoint Then

            If curPoint.pointDetails.code <> "" Then

                ' Nothing is passed as the queue to the numbering call here, unlike the batch
                ' creators.
                Dim newPointNumber As Integer = returnNextAvailablePointNumber(-9999, Nothing)

                Dim curStyle As BELVETECCogoPointStyle = defaultStyle
                Dim codeSetEntry As BELVETECPointCodeSetEntry
                If Not codeSet Is Nothing Then
                    codeSetEntry = returnCodeSetEntry(curPoint.pointDetails.code, codeSet.name)
                    If Not codeSetEntry Is Nothing Then
                        If codeSetEntry.pointStyle <> "" Then
                            curStyle = BELVETECCogoPointStyleManager.returnPointStyle(codeSetEntry.pointStyle)
                            If curStyle Is Nothing Then
                                curStyle = defaultStyle
                            End If
                        End If
                    Else
                        curStyle = defaultStyle
                    End If
                Else
                    curPoint.codeFormat = BELVETECPointFileFormatManager.returnDefaultDescriptionFormat
                End If
                curPoint.pointNumber = newPointNumber
                curPoint.scale = 1
                curPoint.rotation = 0
                curPoint.useDynamicPosition = useDynamicPosition
                curPoint.style = curStyle.clone
                curPoint.setupCoreProperties()
                If useDynamicPosition Then
                    curPoint.setPropertyValue("Elevation", curPoint.pointDetails.Z)
                End If
                If addElevation2Property Then
                    If curPoint.useDynamicPositionSecondElevation Then
                        Dim elevation2Property As BELVETECCogoPointTypes.pointProperty
                        If curPoint.doesPropertyExists("Elevation2", elevation2Property) = False Then
                            elevation2Property = New BELVETECCogoPointTypes.pointProperty("Elevation2", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Elevation2")
                            curPoint.style.propertyList.Add(elevation2Property)
                        End If
                        curPoint.dynamicPositionSecondElevation.horizontal.pointLocation = New ardLibraries.BELVETECGeom.point(curPoint.pointDetails.X, curPoint.pointDetails.Y)
                        curPoint.dynamicPositionSecondElevation.updateReference()
                        elevation2Property.value = curPoint.dynamicPositionSecondElevation.vertical.elevation
                    End If
                End If
                curPoint.updateDynamicPosProperties()
                pointsToBeCreated.Add(curPoint)
                curPoint.codeString = curPoint.pointDetails.code

                If Not codeSetEntry Is Nothing Then
                    Dim fileFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(codeSetEntry.codeFormat)
                    fileFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
                    If codeSetEntry.overrideLayer = True Then
                        curPoint.overrideLayer = True
                        curPoint.overrideLayerName = codeSetEntry.layer
                    End If
                    ' Apply Multi-Point Symbol from codeset entry
                    curPoint.multiSymbolName = codeSetEntry.multiSymbolName
                    AJEBMultiPointSymbolManager.CreateOrUpdateForPoint(curPoint)
                Else
                    If curPoint.codeFormat IsNot Nothing Then
                        curPoint.codeFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, curPoint)
                    End If
                End If
                If Not codeSetEntry Is Nothing Then

                    Try
                        ' String numbers come from returnStringNumber, so a code with no number
                        ' stores -9999.
                        curPoint.stringNumber = returnStringNumber(codeSetEntry.code, curPoint.pointDetails.code)
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    End Try
                    Try
                        If curPoint.secondCode <> "" Then curPoint.secondCodeStringNumber = returnStringNumber(codeSetEntry.code, curPoint.secondCode)
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    End Try
                    Try
                        If curPoint.thirdCode <> "" Then curPoint.thirdCodeStringNumber = returnStringNumber(codeSetEntry.code, curPoint.thirdCode)
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    End Try
                    Try
                        If curPoint.fourthCode <> "" Then curPoint.fourthCodeStringNumber = returnStringNumber(codeSetEntry.code, curPoint.fourthCode)
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                    End Try
                End If
            End If
            Try
                ' drawCivilPoint False leaves the point queued in pointsToBeCreated for a later
                ' drawCOGOPoints call.
                If drawCivilPoint Then
                    drawCOGOPoints()
                End If
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
            End Try
        End If


    End Sub


    ''' <summary>
    ''' Adds every pair of mergeDict to mainDict, sharing the same point lists; a key already in
    ''' mainDict raises ArgumentException, so the merged dictionaries must not share keys.
    ''' </summary>
    Private Shared Sub apppendDictionary(ByRef mainDict As Dictionary(Of String, List(Of BELVETECCogoPoint)),
                                         mergeDict As Dictionary(Of String, List(Of BELVETECCogoPoint)))
        For Each keyvaluepair As KeyValuePair(Of String, List(Of BELVETECCogoPoint)) In mergeDict
            mainDict.Add(keyvaluepair.Key, keyvaluepair.Value)
        Next
    End Sub

    ''' <summary>
    ''' Fills a code report grid from a plain list of codes. getCodes splits the codes into those
    ''' matched to a non-default entry of codeSet and the rest; the matched codes are shown when
    ''' showCodesThatExistInCodeSet is set, matched codes with a survey string style in stringSet
    ''' are added when showCodesThatExistInStringSet is set, and unmatched codes are always
    ''' appended. Each row's count is how often the code occurs in codesList, since getCodes stores
    ''' one Nothing placeholder per occurrence; unmatched codes are shaded light blue and the
    ''' statistics columns show "N/A".
    ''' </summary>
    Public Shared Sub updateCodeReport(codesList As List(Of String),
                                       codeSet As String,
                                       stringSet As String,
                                       defaultDescFormat As String,
                                       showCodesThatExistInCodeSet As Boolean,
                                       showCodesThatExistInStringSet As Boolean,
                                       ByRef curDGV As DataGridView)
        curDGV.Rows.Clear()
        Dim pointsFromCodes As New Dictionary(Of String, List(Of BELVETECCogoPoint))
        Dim pointsFromCodesNotInCodeSet As New Dictionary(Of String, List(Of BELVETECCogoPoint))
        Dim stringSetTable As BELVETECSurveyStringSetTable = BELVETECSurveyStringSetTableManager.returnStringSet(stringSet)
        pointsFromCodes = getCodes(codesList, codeSet, defaultDescFormat, pointsFromCodesNotInCodeSet)
        Dim mainCodeDict As New Dictionary(Of String, List(Of BELVETECCogoPoint))
        If showCodesThatExistInCodeSet Then
            apppendDictionary(mainCodeDict, pointsFromCodes)
        End If
        If showCodesThatExistInStringSet Then
            ' String-set codes are taken from the matched codes only, so with both flags on they
            ' are already present and the ContainsKey test skips them.
            Dim pointsFromCodesInStringSet As Dictionary(Of String, List(Of BELVETECCogoPoint)) = getCodesInStringSet(pointsFromCodes, stringSet)
            For Each kvpair As KeyValuePair(Of String, List(Of BELVETECCogoPoint)) In pointsFromCodesInStringSet
                If Not mainCodeDict.ContainsKey(kvpair.Key) Then
                    mainCodeDict.Add(kvpair.Key, kvpair.Value)
                End If
            Next
        End If

        apppendDictionary(mainCodeDict, pointsFromCodesNotInCodeSet)

        For Each kvPair As KeyValuePair(Of String, List(Of BELVETECCogoPoint)) In mainCodeDict
            If kvPair.Key <> "" Then
                ' Rows.Add with one value creates the row with the grid's own cell types; "Blank"
                ' fills the first cell only until it is overwritten below.
                curDGV.Rows.Add("Blank")
                Dim newRow As DataGridViewRow = curDGV.Rows(curDGV.RowCount - 1)
                Dim pointList As List(Of BELVETECCogoPoint) = kvPair.Value
                ' The lookup runs again per row; for an unmatched code it can return the
                ' "_Default" entry, whose format, style and layer are then shown.
                Dim matchingCodeSetEntry As BELVETECPointCodeSetEntry = returnCodeSetEntry(kvPair.Key, codeSet)
                newRow.Cells(0).Value = kvPair.Key
                newRow.Cells(1).Value = pointList.Count
                If pointsFromCodesNotInCodeSet.ContainsKey(kvPair.Key) Then
                    newRow.Cells(2).Value = "None"
                    newRow.DefaultCellStyle.BackColor = Color.LightBlue
                Else
                    newRow.Cells(2).Value = codeSet
                    newRow.DefaultCellStyle.BackColor = Color.White
                End If
                If Not matchingCodeSetEntry Is Nothing Then
                    newRow.Cells(3).Value = matchingCodeSetEntry.codeFormat
                    newRow.Cells(4).Value = matchingCodeSetEntry.pointStyle
                    newRow.Cells(5).Value = matchingCodeSetEntry.layer
                Else
                    newRow.Cells(3).Value = "None"
                    newRow.Cells(4).Value = "Default"
                    newRow.Cells(5).Value = "Default"
                End If
                newRow.Cells(6).Value = "N/A"
                newRow.Cells(7).Value = "N/A"
                newRow.Cells(8).Value = "N/A"
                newRow.Cells(10).Value = "N/A"
                newRow.Cells(9).Value = "N/A"
                newRow.Cells(11).Value = "N/A"
                newRow.Cells(12).Value = "N/A"
                newRow.Cells(13).Value = "N/A"
                newRow.Cells(14).Value = "N/A"
                newRow.Cells(15).Value = "N/A"
                newRow.Cells(16).Value = "N/A"

            End If
        Next


    End Sub

    ''' <summary>
    ''' Pushes points to the drawing's COGO points through AJEBC3DCogoPointUtils: each point is sent
    ''' with its coordinates, point number and its code joined to its GUID by "|", and if any point
    ''' group uses the point name as its number the update does the same. When applyUDPS is set and
    ''' there are points, the UDP class is created from the first point's property list if missing
    ''' and each point's values are synchronised. dynamicTimerOn is True while the update runs.
    ''' </summary>
    Public Shared Sub updatePointsToCivil3D(pointsToUpdate As List(Of BELVETECCogoPoint))
        ardLibraries.AJEBC3DCogoPointUtils.dynamicTimerOn = True
        Dim newPointList As New List(Of ardLibraries.BELVETECGeom.point)
        For Each cogoPoint In pointsToUpdate
            If Not cogoPoint Is Nothing Then
                Dim newPoint As New ardLibraries.BELVETECGeom.point(cogoPoint.pointDetails.X, cogoPoint.pointDetails.Y, cogoPoint.pointDetails.Z, cogoPoint.pointDetails.code & "|" & cogoPoint.GUID)
                newPoint.pointNumber = cogoPoint.pointNumber
                newPointList.Add(newPoint)
            End If
        Next
        Dim useCivil3DNumberAsPN As Boolean = False
        For Each cogoPointGroup As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
            If cogoPointGroup.useC3DCogoPointNameAsPN = True Then
                useCivil3DNumberAsPN = True
                Exit For
            End If
        Next
        ardLibraries.AJEBC3DCogoPointUtils.setCogoPointDetails(newPointList, True, useCivil3DNumberAsPN)
        If pointsToUpdate.Count > 0 And ardLibraries.AJEBC3DCogoPointUtils.applyUDPS Then
            If ardLibraries.AJEBC3DCogoPointUtils.doesUDPClassExist = False Then
                ardLibraries.AJEBC3DCogoPointUtils.createUpdateUDPClass(pointsToUpdate.First.getPropertiesList)
            End If
            ardLibraries.AJEBC3DCogoPointUtils.syncUDP(getUDPLists(pointsToUpdate))
        End If
        ardLibraries.AJEBC3DCogoPointUtils.dynamicTimerOn = False
    End Sub

    ''' <summary>
    ''' Returns each point's getUDPList in the same order as pointList, one entry per point.
    ''' </summary>
    Public Shared Function getUDPLists(pointList As List(Of BELVETECCogoPoint)) As List(Of ardLibraries.AJEBCSDUDPList)
        Dim returnList As New List(Of ardLibraries.AJEBCSDUDPList)
        For Each cogoPoint In pointList
            returnList.Add(cogoPoint.getUDPList)
        Next
        Return returnList
    End Function

    ''' <summary>
    ''' Fills a code report grid from the points of one point group, with point and survey string
    ''' statistics per code. Codes are gathered as in the list-based overload but with real points
    ''' and sorted by code, and each code's survey string style in stringSet supplies the string
    ''' layers, breakline flag and the group's strings of that style. Columns 11 to 13 hold the
    ''' average, minimum and maximum point elevation and 14 to 16 the average, maximum and minimum
    ''' string length, to three decimals. An unknown point group leaves the grid cleared.
    ''' </summary>
    Public Shared Sub updateCodeReport(pointGroup As String,
                                       codeSet As String,
                                       stringSet As String,
                                       defaultDescFormat As String,
                                       showCodesThatExistInCodeSet As Boolean,
                                       showCodesThatExistInStringSet As Boolean,
                                       ByRef curDGV As DataGridView)
        Dim codeSetEntry As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(codeSet)
        Dim defaultFormatEntry As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(defaultDescFormat)
        curDGV.Rows.Clear()
        Dim pointsFromCodes As New Dictionary(Of String, List(Of BELVETECCogoPoint))
        Dim pointsFromCodesNotInCodeSet As New Dictionary(Of String, List(Of BELVETECCogoPoint))
        Dim surveyPointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(pointGroup)
        Dim stringSetTable As BELVETECSurveyStringSetTable = BELVETECSurveyStringSetTableManager.returnStringSet(stringSet)
        If Not surveyPointGroup Is Nothing Then
            ' AllCodes False groups the group's actual points by code; codes resolved to the
            ' "_Default" entry land in pointsFromCodesNotInCodeSet under their own text.
            pointsFromCodes = getCodes(pointGroup, codeSetEntry, defaultFormatEntry, pointsFromCodesNotInCodeSet, False)
            Dim mainCodeDict As New Dictionary(Of String, List(Of BELVETECCogoPoint))
            If showCodesThatExistInCodeSet Then
                apppendDictionary(mainCodeDict, pointsFromCodes)
            End If
            If showCodesThatExistInStringSet Then
                Dim pointsFromCodesInStringSet As Dictionary(Of String, List(Of BELVETECCogoPoint)) = getCodesInStringSet(pointsFromCodes, stringSet)
                For Each kvpair As KeyValuePair(Of String, List(Of BELVETECCogoPoint)) In pointsFromCodesInStringSet
                    If Not mainCodeDict.ContainsKey(kvpair.Key) Then
                        mainCodeDict.Add(kvpair.Key, kvpair.Value)
                    End If
                Next
            End If

            apppendDictionary(mainCodeDict, pointsFromCodesNotInCodeSet)

            Dim newDGVRows As New List(Of DataGridViewRow)
            Dim curRowSortOrder As Integer = 0
            ' The merged dictionary is rebuilt from a query ordered by key so the rows are added
            ' in code order.
            mainCodeDict = (From entry In mainCodeDict Order By entry.Key Select entry).ToDictionary(Function(pair) pair.Key, Function(pair) pair.Value)
            For Each kvPair As KeyValuePair(Of String, List(Of BELVETECCogoPoint)) In mainCodeDict
                If kvPair.Key <> "" Then
                    curDGV.Rows.Add("Blank")
                    Dim newRow As DataGridViewRow = curDGV.Rows(curDGV.RowCount - 1)
                    Dim pointList As List(Of BELVETECCogoPoint) = kvPair.Value
                    Dim matchingCodeSetEntry As BELVETECPointCodeSetEntry = returnCodeSetEntry(kvPair.Key, codeSet)
                    Dim allStrings As New List(Of BELVETECSurveyString)
                    Dim stringStyleEntry As BELVETECSurveyStringStyle
                    If stringSetTable IsNot Nothing Then
                        stringStyleEntry = returnSurveyStringStyleEntry(kvPair.Key, stringSetTable)
                        If Not stringStyleEntry Is Nothing Then
                            allStrings = getStringsOfCode(stringStyleEntry.GUID, surveyPointGroup)
                        End If
                    End If

                    newRow.Cells(0).Value = kvPair.Key
                    newRow.Cells(1).Value = pointList.Count
                    If pointsFromCodesNotInCodeSet.ContainsKey(kvPair.Key) Then
                        newRow.Cells(2).Value = "None"
                        newRow.DefaultCellStyle.BackColor = Color.LightBlue
                    Else
                        newRow.Cells(2).Value = codeSet
                        newRow.DefaultCellStyle.BackColor = Color.White
                    End If
                    If Not matchingCodeSetEntry Is Nothing Then
                        newRow.Cells(3).Value = matchingCodeSetEntry.codeFormat
                        newRow.Cells(4).Value = matchingCodeSetEntry.pointStyle
                        newRow.Cells(5).Value = matchingCodeSetEntry.layer
                    Else
                        newRow.Cells(3).Value = "None"
                        newRow.Cells(4).Value = "Default"
                        newRow.Cells(5).Value = "Default"
                    End If
                    If Not stringStyleEntry Is Nothing Then
                        newRow.Cells(6).Value = stringSet
                        newRow.Cells(7).Value = stringStyleEntry.Layer2D
                        newRow.Cells(8).Value = stringStyleEntry.Layer3D
                        If stringStyleEntry.AddAsBreakline Then
                            newRow.Cells(10).Value = "Yes"
                        Else
                            newRow.Cells(10).Value = "No"
                        End If
                    Else
                        newRow.Cells(6).Value = "None"
                        newRow.Cells(7).Value = "None"
                        newRow.Cells(8).Value = "None"
                        newRow.Cells(10).Value = "No"
                    End If
                    newRow.Cells(9).Value = allStrings.Count
                    Dim AveragePointElevation As Double = 0
                    Dim MinPointElevation As Double = 0
                    Dim MaxPointElevation As Double = 0
                    Dim AverageStringLength As Double = 0
                    Dim MinStringLength As Double = 0
                    Dim MaxStringLength As Double = 0

                    ' pointData and stringData leave the zero defaults in place for empty lists,
                    ' so a code with no strings shows 0.000 string lengths.
                    pointData(pointList, AveragePointElevation, MinPointElevation, MaxPointElevation)
                    stringData(allStrings, AverageStringLength, MinStringLength, MaxStringLength)

                    newRow.Cells(11).Value = FormatNumber(AveragePointElevation, 3)
                    newRow.Cells(12).Value = FormatNumber(MinPointElevation, 3)
                    newRow.Cells(13).Value = FormatNumber(MaxPointElevation, 3)
                    newRow.Cells(14).Value = FormatNumber(AverageStringLength, 3)
                    newRow.Cells(15).Value = FormatNumber(MaxStringLength, 3)
                    newRow.Cells(16).Value = FormatNumber(MinStringLength, 3)
                    curRowSortOrder += 1
                    ' Each row is first added so its cells exist, filled, then removed and
                    ' collected; AddRange puts all rows back at once in the same sorted order.
                    curDGV.Rows.Remove(newRow)
                    newDGVRows.Add(newRow)
                End If
            Next
            curDGV.Rows.AddRange(newDGVRows.ToArray)
        End If


    End Sub

    ''' <summary>
    ''' Sets the average, minimum and maximum length of the given survey strings; lengths 10, 20 and
    ''' 30 give 20, 10 and 30. For an empty list the ByRef outputs are not touched, so callers see
    ''' what they passed in. A string whose getLength raises an AutoCAD exception is left out of the
    ''' sum and extremes but still counts in the divisor.
    ''' </summary>
    Public Shared Sub stringData(stringList As List(Of BELVETECSurveyString), ByRef averageStringLength As Double, ByRef minStringLength As Double, ByRef maxStringLength As Double)

        Dim averageStringLength_Temp As Double = 0
        Dim maxStringLength_Temp As Double = -1 * 10 ^ 7
        Dim minStringLength_Temp As Double = 1 * 10 ^ 7
        If stringList.Count > 0 Then
            For Each curString In stringList
                Try
                    Dim stringLength As Double = curString.getLength()
                    averageStringLength_Temp += stringLength
                    If stringLength > maxStringLength_Temp Then maxStringLength_Temp = stringLength
                    If stringLength < minStringLength_Temp Then minStringLength_Temp = stringLength
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                End Try
            Next
            averageStringLength = averageStringLength_Temp / stringList.Count
            minStringLength = minStringLength_Temp
            maxStringLength = maxStringLength_Temp
        End If

    End Sub

    ''' <summary>
    ''' Same statistics for point elevations: Z values 1, 2 and 6 give an average of 3, a minimum of
    ''' 1 and a maximum of 6. An empty list leaves the outputs untouched; every point must be
    ''' non-Nothing, since pointDetails is read from each.
    ''' </summary>
    Public Shared Sub pointData(pointList As List(Of BELVETECCogoPoint), ByRef averageZ As Double, ByRef minZ As Double, ByRef maxZ As Double)
        Dim averageZ_Temp As Double = 0
        Dim maxZ_Temp As Double = -1 * 10 ^ 7
        Dim minZ_Temp As Double = 1 * 10 ^ 7
        If pointList.Count > 0 Then
            For Each point In pointList
                If point.pointDetails.Z > maxZ_Temp Then maxZ_Temp = point.pointDetails.Z
                If point.pointDetails.Z < minZ_Temp Then minZ_Temp = point.pointDetails.Z
                averageZ_Temp += point.pointDetails.Z
            Next
            averageZ = averageZ_Temp / pointList.Count
            maxZ = maxZ_Temp
            minZ = minZ_Temp
        End If
    End Sub

    ''' <summary>
    ''' Keeps the entries of codesInCodeSet whose code has a survey string style in stringSet by
    ''' returnSurveyStringStyleEntry's exact-or-longest-prefix rule; the point lists are the same
    ''' objects as in the input dictionary. An unknown string set gives an empty dictionary.
    ''' </summary>
    Public Shared Function getCodesInStringSet(codesInCodeSet As Dictionary(Of String, List(Of BELVETECCogoPoint)), stringSet As String) As Dictionary(Of String, List(Of BELVETECCogoPoint))
        Dim returnDictionary As New Dictionary(Of String, List(Of BELVETECCogoPoint))
        Dim curSurveyPoinStringStyleSet As BELVETECSurveyStringSetTable = BELVETECSurveyStringSetTableManager.returnStringSet(stringSet)

        If Not curSurveyPoinStringStyleSet Is Nothing Then
            For Each kvpair As KeyValuePair(Of String, List(Of BELVETECCogoPoint)) In codesInCodeSet
                Dim newSurveyStringStyle As BELVETECSurveyStringStyle = returnSurveyStringStyleEntry(kvpair.Key, curSurveyPoinStringStyleSet)
                If Not newSurveyStringStyle Is Nothing Then
                    returnDictionary.Add(kvpair.Key, kvpair.Value)
                End If
            Next
        End If

        Return returnDictionary
    End Function

    ''' <summary>
    ''' Sorts a list of codes into those matched to a non-default entry of codeSet, keyed by the
    ''' entry code with "*" removed, and the rest, written to codesNotInCodeSet. Since
    ''' returnCodeSetEntry falls back to "_Default", an unmatched code usually arrives with that
    ''' entry and keeps its own text; only a set without "_Default" goes through getFormattedCode.
    ''' Each occurrence adds a Nothing placeholder: with entries "_Default" and "TR*", codes "TR4",
    ''' "TR5" and "XX" give "TR" with two items and "XX" with one. An unknown code set leaves both
    ''' empty.
    ''' </summary>
    Public Shared Function getCodes(codesList As List(Of String),
                                    codeSet As String,
                                    defaultDescFormat As String,
                                    ByRef codesNotInCodeSet As Dictionary(Of String, List(Of BELVETECCogoPoint))) As Dictionary(Of String, List(Of BELVETECCogoPoint))
        Dim codeDictionary As New Dictionary(Of String, List(Of BELVETECCogoPoint))
        codesNotInCodeSet = New Dictionary(Of String, List(Of BELVETECCogoPoint))
        Dim curCodeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(codeSet)

        If Not curCodeSet Is Nothing Then
            For Each code As String In codesList
                Dim matchingCodeSetEntry As BELVETECPointCodeSetEntry = returnCodeSetEntry(code, curCodeSet.name)
                Dim defaultFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(defaultDescFormat)
                If matchingCodeSetEntry Is Nothing Then
                    If Not defaultFormat Is Nothing Then
                        Dim codeFromFormat As String = defaultFormat.getFormattedCode(code)
                        ' A formatted result of "_Default" is filed under the original code
                        ' instead.
                        If codeFromFormat = "_Default" Then
                            appendToCodeDictionary(code, Nothing, codesNotInCodeSet)
                        Else
                            appendToCodeDictionary(codeFromFormat, Nothing, codesNotInCodeSet)
                        End If
                    Else
                        appendToCodeDictionary(code, Nothing, codesNotInCodeSet)
                    End If
                Else
                    If matchingCodeSetEntry.code = "_Default" Then
                        appendToCodeDictionary(code, Nothing, codesNotInCodeSet)
                    Else
                        Dim newCode As String = matchingCodeSetEntry.code.Replace("*", "")
                        appendToCodeDictionary(newCode, Nothing, codeDictionary)
                    End If
                End If
            Next
        End If

        Return codeDictionary
    End Function

    ''' <summary>
    ''' Appends curPoint, which may be Nothing, to the list for curCode, creating the list on first
    ''' use; an empty code adds nothing.
    ''' </summary>
    Private Shared Sub appendToCodeDictionary(curCode As String, curPoint As BELVETECCogoPoint, ByRef curDict As Dictionary(Of String, List(Of BELVETECCogoPoint)))
        Dim tempList As List(Of BELVETECCogoPoint)
        If curCode <> "" Then
            If curDict.TryGetValue(curCode, tempList) Then
                tempList.Add(curPoint)
            Else
                tempList = New List(Of BELVETECCogoPoint)
                tempList.Add(curPoint)
                curDict.Add(curCode, tempList)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Point-group version of getCodes. With AllCodes True it ignores the group and returns every
    ''' non-default entry code of curCodeSet with "*" removed and a Nothing list, leaving
    ''' codesNotInCodeSet empty; two entries differing only by "*", such as "TR" and "TR*", then
    ''' raise ArgumentException. Otherwise each point of the group is filed under its entry code or,
    ''' for unmatched and "_Default" codes, under its own or formatted code, as in the list version;
    ''' a missing code set or group returns empty dictionaries.
    ''' </summary>
    Public Shared Function getCodes(pointGroup As String,
                                    curCodeSet As BELVETECCodeSetTable,
                                    defaultFormat As BELVETECPointFileFormat,
                                    ByRef codesNotInCodeSet As Dictionary(Of String, List(Of BELVETECCogoPoint)),
                                    Optional AllCodes As Boolean = False) As Dictionary(Of String, List(Of BELVETECCogoPoint))
        Dim codeDictionary As New Dictionary(Of String, List(Of BELVETECCogoPoint))
        codesNotInCodeSet = New Dictionary(Of String, List(Of BELVETECCogoPoint))
        Dim surveyPointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(pointGroup)

        If AllCodes = True Then
            If Not curCodeSet Is Nothing Then
                For Each curCodeSetEntry As BELVETECPointCodeSetEntry In curCodeSet.codeList
                    Dim newCode As String = curCodeSetEntry.code
                    If newCode <> "_Default" Then
                        newCode = newCode.Replace("*", "")
                        codeDictionary.Add(newCode, Nothing)
                    End If
                Next
            End If
            Return codeDictionary
        Else
            If Not curCodeSet Is Nothing And Not surveyPointGroup Is Nothing Then
                For Each curPoint As BELVETECCogoPoint In surveyPointGroup.pointList
                    Dim matchingCodeSetEntry As BELVETECPointCodeSetEntry = returnCodeSetEntry(curPoint.pointDetails.code, curCodeSet.name)
                    If matchingCodeSetEntry Is Nothing Then
                        If Not defaultFormat Is Nothing Then
                            Dim codeFromFormat As String = defaultFormat.getFormattedCode(curPoint.pointDetails.code)
                            If codeFromFormat = "_Default" Then
                                appendToCodeDictionary(curPoint.pointDetails.code, curPoint, codesNotInCodeSet)
                            Else
                                appendToCodeDictionary(codeFromFormat, curPoint, codesNotInCodeSet)
                            End If

                        Else
                            appendToCodeDictionary(curPoint.pointDetails.code, curPoint, codesNotInCodeSet)
                        End If
                    Else
                        If matchingCodeSetEntry.code = "_Default" Then
                            appendToCodeDictionary(curPoint.pointDetails.code, curPoint, codesNotInCodeSet)
                        Else
                            Dim newCode As String = matchingCodeSetEntry.code.Replace("*", "")
                            appendToCodeDictionary(newCode, curPoint, codeDictionary)
                        End If
                    End If

                Next
            End If
            Return codeDictionary
        End If

    End Function

    ''' <summary>
    ''' Returns the code a single point is reported under, following getCodes: the entry code
    ''' without "*" for a non-default match, the point's own code for a "_Default" match, and with
    ''' no match the default format's formatted code or, without a format, the point's own code.
    ''' Unlike getCodes, a formatted result of "_Default" is returned as it is. curCodeSet must be
    ''' non-Nothing, since its name is read directly.
    ''' </summary>
    Public Shared Function getCodeFromPoint(curPoint As BELVETECCogoPoint, curCodeSet As BELVETECCodeSetTable, defaultFormat As BELVETECPointFileFormat) As String
        Dim matchingCodeSetEntry As BELVETECPointCodeSetEntry = returnCodeSetEntry(curPoint.pointDetails.code, curCodeSet.name)
        If matchingCodeSetEntry Is Nothing Then
            If Not defaultFormat Is Nothing Then
                Dim codeFromFormat As String = defaultFormat.getFormattedCode(curPoint.pointDetails.code)
                Return codeFromFormat
            Else
                Return curPoint.pointDetails.code
            End If
        Else
            If matchingCodeSetEntry.code = "_Default" Then
                Return curPoint.pointDetails.code
            Else
                Dim newCode As String = matchingCodeSetEntry.code.Replace("*", "")
                Return newCode
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the entries of codeList equal to curCode, in list order and as written in the list;
    ''' under Option Compare Text "fe" and "FE" both match "FE".
    ''' </summary>
    Public Shared Function getPointsOfCode(curCode As String, codeList As List(Of String)) As List(Of String)
        Dim returnList As New List(Of String)
        For Each code In codeList
            If curCode = code Then returnList.Add(code)
        Next
        Return returnList
    End Function

    ''' <summary>
    ''' Returns the points whose reported code from getCodeFromPoint equals curCode, so "TR4" and
    ''' "TR5" both belong to "TR" when the set has "TR*".
    ''' </summary>
    Public Shared Function getPointsOfCode(curCode As String, pointList As List(Of BELVETECCogoPoint), curCodeSet As BELVETECCodeSetTable, defaultFormat As BELVETECPointFileFormat) As List(Of BELVETECCogoPoint)
        Dim returnList As New List(Of BELVETECCogoPoint)
        For Each curPoint As BELVETECCogoPoint In pointList
            Dim newCode As String = getCodeFromPoint(curPoint, curCodeSet, defaultFormat)
            If curCode = newCode Then returnList.Add(curPoint)
        Next
        Return returnList
    End Function

    ''' <summary>
    ''' Returns the group's survey strings whose style GUID equals styleGUID, in the order of the
    ''' group's surveyStringsList.
    ''' </summary>
    Public Shared Function getStringsOfCode(styleGUID As String, curPointGroup As BELVETECCogoPointGroup) As List(Of BELVETECSurveyString)
        Dim returnList As New List(Of BELVETECSurveyString)
        For Each curSurveyString In curPointGroup.surveyStringsList
            If curSurveyString._surveyStringStyleGUID = styleGUID Then returnList.Add(curSurveyString)
        Next
        Return returnList
    End Function

End Class
