' Holds the settings for one point group legend table and draws that table into model space of the
' active AutoCAD drawing as lines, single-line text and block references. setFromForm copies the
' manager form's controls into the object, and setToForm fills them back, with one grid row for
' each code found in the point group. drawTable finds the point group by GUID and draws a heading
' box, then a row of column headings through addRowHeadings, then one row per code through addRow.
' Every entity goes through drawLine, drawText or drawBlock, which tag it with this table's Guid
' as XData and record its handle in ObjectHandles. deleteTable later walks ObjectHandles to erase
' what was drawn.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

''' <summary>
''' Marked Serializable, so binary serialization of a table also needs the type of every field,
''' including the style and point types, to be serializable.
''' </summary>
<Serializable()>
Public Class BELVETECPointGroupTable
    Private _name As String
    Private _headingName As String
    ''' <summary>
    ''' Identifies this table's drawn entities. drawLine, drawText and drawBlock write this value as
    ''' XData on each entity they create.
    ''' </summary>
    Private _guid As String
    ''' <summary>
    ''' Links the table to its point group by GUID rather than by name. setFromForm fills it from
    ''' the group chosen on the form, and drawTable and setToForm look the group up by it.
    ''' </summary>
    Private _pointGroupGUID As String
    ''' <summary>
    ''' Supplies scale, column list, widths, headings and text and line settings. drawTable and its
    ''' helpers dereference it without checking, so it must be set before drawing.
    ''' </summary>
    Private _style As BELVETECPointGroupTableStyle
    ''' <summary>
    ''' The code set, string set and description format are stored by name and resolved through
    ''' their managers each time the table is set to the form or drawn.
    ''' </summary>
    Private _codeSet As String
    Private _stringSet As String
    Private _descFormat As String
    Private _position As ardLibraries.BELVETECGeom.point
    ''' <summary>
    ''' Per-code description text keyed by code name, filled from grid column 2 and drawn in
    ''' description columns.
    ''' </summary>
    Private _descriptions As New Dictionary(Of String, String)
    ''' <summary>
    ''' Per-code visibility keyed by code name, filled from the grid's check column. A code with no
    ''' entry counts as visible both in setToForm and in drawTable.
    ''' </summary>
    Private _display As New Dictionary(Of String, Boolean)
    ''' <summary>
    ''' Handles of every entity drawn for this table, kept as the hexadecimal strings that
    ''' Handle.ToString gives so that deleteTable can parse them back.
    ''' </summary>
    Private _objectHandles As New List(Of String)

    ''' <summary>
    ''' Sets only the name and a new GUID. Style, point group and position stay Nothing until set,
    ''' and drawTable needs all of them.
    ''' </summary>
    Public Sub New(ByVal name As String)
        Me.Name = name
        Me.Guid = BELVETECUtilities.GenerateGUID
    End Sub

    ''' <summary>
    ''' Sets every setting at once and gives the table a new GUID, so two tables built from the same
    ''' arguments still tag their entities differently.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal headingName As String, ByVal position As ardLibraries.BELVETECGeom.point, ByVal style As BELVETECPointGroupTableStyle, ByVal pointGroupGUID As String, ByVal codeSet As String, ByVal stringSet As String, ByVal descFormat As String)
        Me.Name = name
        Me.HeadingName = headingName
        Me.Position = position
        Me.PointGroupGUID = pointGroupGUID
        Me.CodeSet = codeSet
        Me.StringSet = stringSet
        Me.DescFormat = descFormat
        Me.Style = style
        Me.Guid = BELVETECUtilities.GenerateGUID
    End Sub

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    ''' <summary>
    ''' Changing the Guid after drawing leaves already drawn entities tagged with the old value,
    ''' though their handles stay in ObjectHandles.
    ''' </summary>
    Public Property Guid() As String
        Get
            Return _guid
        End Get
        Set(ByVal value As String)
            _guid = value
        End Set
    End Property

    Public Property PointGroupGUID() As String
        Get
            Return _pointGroupGUID
        End Get
        Set(ByVal value As String)
            _pointGroupGUID = value
        End Set
    End Property

    Public Property Style() As BELVETECPointGroupTableStyle
        Get
            Return _style
        End Get
        Set(ByVal value As BELVETECPointGroupTableStyle)
            _style = value
        End Set
    End Property

    Public Property Position() As ardLibraries.BELVETECGeom.point
        Get
            Return _position
        End Get
        Set(ByVal value As ardLibraries.BELVETECGeom.point)
            _position = value
        End Set
    End Property

    Public Property HeadingName() As String
        Get
            Return _headingName
        End Get
        Set(ByVal value As String)
            _headingName = value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the whole list. deleteTable erases only what the list holds at the time
    ''' it runs.
    ''' </summary>
    Public Property ObjectHandles() As List(Of String)
        Get
            Return _objectHandles
        End Get
        Set(ByVal value As List(Of String))
            _objectHandles = value
        End Set
    End Property

    Public Property CodeSet() As String
        Get
            Return _codeSet
        End Get
        Set(ByVal value As String)
            _codeSet = value
        End Set
    End Property

    Public Property DescFormat() As String
        Get
            Return _descFormat
        End Get
        Set(ByVal value As String)
            _descFormat = value
        End Set
    End Property

    Public Property StringSet() As String
        Get
            Return _stringSet
        End Get
        Set(ByVal value As String)
            _stringSet = value
        End Set
    End Property

    ''' <summary>
    ''' The setter swaps in the caller's dictionary. setFromForm clears and refills whichever
    ''' dictionary is current at that moment.
    ''' </summary>
    Public Property Descriptions() As Dictionary(Of String, String)
        Get
            Return _descriptions
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            _descriptions = value
        End Set
    End Property

    Public Property Display() As Dictionary(Of String, Boolean)
        Get
            Return _display
        End Get
        Set(ByVal value As Dictionary(Of String, Boolean))
            _display = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the form's controls into this table. The point group name is turned into a GUID, the
    ''' style name into a style object, and the grid rows rebuild Descriptions and Display.
    ''' </summary>
    Public Sub setFromForm(ByVal curForm As AJEBfrmPGTableManager)
        Me.HeadingName = curForm.txtHeadingName.Text

        '-------------------------------Get Point Group GUID-----------------------------------------
        Dim curPointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(curForm.cboPointGroup.Text)
        ' If no group matches the combo text, PointGroupGUID keeps its previous value instead of
        ' being cleared.
        If curPointGroup IsNot Nothing Then
            Me.PointGroupGUID = curPointGroup.GUID
        End If

        '-------------------------------Get Table Style-----------------------------------------------
        Try
            ' An unknown style name falls back to the first style in the manager's list. With
            ' no styles at all, Style stays Nothing until one is chosen.
            Me.Style = BELVETECPointGroupTableManager.getTableStyle(curForm.cboTableStyle.Text)
            If Me.Style Is Nothing Then
                Me.Style = BELVETECPointGroupTableManager.tableStyles(0)
            End If
        Catch ex As Exception
        End Try

        '-------------------------Code Set-------------------------------
        Me.CodeSet = curForm.cboCodeSet.Text

        '-------------------------String Set-------------------------
        Me.StringSet = curForm.cboStringSet.Text

        '----------------------------- Desc Format--------------------------------------------
        Me.DescFormat = curForm.cboDescFormat.Text

        '--------Clear Descriptions and Display------------
        Me.Descriptions.Clear()
        ' Both dictionaries are rebuilt from scratch, so codes removed from the grid also lose
        ' their stored description and visibility.
        Me.Display.Clear()
        ' Grid columns are read by index: cell 0 is the display check, cell 1 the code name and
        ' cell 2 the description, the same layout setToForm writes.
        For Each curRow As DataGridViewRow In curForm.dgvCols.Rows
            ' Dictionary.Add throws if two rows carry the same code name, and nothing here catches
            ' it, so a duplicate stops the refill partway through.
            Me.Display.Add(curRow.Cells(1).Value, curRow.Cells(0).Value)
            Me.Descriptions.Add(curRow.Cells(1).Value, curRow.Cells(2).Value)
        Next

    End Sub

    ''' <summary>
    ''' Turns the keys of the code-to-points dictionary into a plain list of code names, in the
    ''' dictionary's enumeration order. setToForm sorts the result afterwards.
    ''' </summary>
    Private Shared Function getCodeListFromDict(ByVal curDict As Dictionary(Of String, List(Of BELVETECCogoPoint))) As List(Of String)
        Dim retList As New List(Of String)
        For Each entry As KeyValuePair(Of String, List(Of BELVETECCogoPoint)) In curDict
            retList.Add(entry.Key)
        Next

        Return retList
    End Function

    ''' <summary>
    ''' Fills the form from this table. It looks up the code set, description format and point
    ''' group, then rebuilds the grid with one row per code that getCodes reports for the group.
    ''' </summary>
    Public Sub setToForm(ByRef curForm As AJEBfrmPGTableManager)
        ' Both lookups are by stored name. Their results go straight into getCodes, which decides
        ' what an unresolved code set or format means.
        Dim workingCodeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(Me.CodeSet)
        Dim workingFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(Me.DescFormat)

        ' Raised while the controls are filled and lowered at the end. An exception in between
        ' leaves it raised.
        curForm.loading = True

        '---------Set Heading-------------
        curForm.txtHeadingName.Text = Me.HeadingName

        '----------------------------------Set Combo Box Values-----------------------------------------
        '----------------------Set cboPointGroup-------------------------
        Dim curPointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroupGUID(Me.PointGroupGUID)
        ' Both stay Nothing unless a point group is found and a style is set. In that case the
        ' grid below is left empty.
        Dim pointsDict As Dictionary(Of String, List(Of BELVETECCogoPoint)) = Nothing
        Dim codeSetList As List(Of String) = Nothing
        If curPointGroup IsNot Nothing Then
            curForm.cboPointGroup.Text = curPointGroup.name
            ' The style's ShowAllCodesInCodeSet flag is passed to getCodes, so no code list can be
            ' built without a style.
            If Me.Style IsNot Nothing Then
                Dim descDict As New Dictionary(Of String, List(Of BELVETECCogoPoint))
                ' getCodes also receives an empty dictionary, descDict, that nothing here reads
                ' afterwards. Only the returned code-to-points dictionary is used.
                pointsDict = BELVETECCogoPointUtilities.getCodes(curPointGroup.name, workingCodeSet, workingFormat, descDict, Me.Style.ShowAllCodesInCodeSet)
                ' Sorted by name so that grid rows appear in the same alphabetical order drawTable
                ' uses for table rows.
                codeSetList = getCodeListFromDict(pointsDict)
                codeSetList.Sort()
            End If
        End If

        '-------------------------cboTableStyle------------------------------
        If Me.Style IsNot Nothing Then
            curForm.cboTableStyle.Text = Me.Style.Name
        End If

        '-------------------------cboCodeSet-------------------------
        curForm.cboCodeSet.Text = Me.CodeSet

        '-------------------------String Set-----------------------------
        curForm.cboStringSet.Text = Me.StringSet

        '-------------------------Desc Format--------------------------------
        curForm.cboDescFormat.Text = Me.DescFormat

        '-----------------dgvCols-------------------
        curForm.dgvCols.Rows.Clear()
        ' Each code gets one row. Its stored description and display flag are restored if present,
        ' and a code seen for the first time shows with a blank description and a ticked check.
        If codeSetList IsNot Nothing Then
            For i As Integer = 0 To codeSetList.Count - 1
                ' The placeholder text goes into cell 0 and is overwritten with a Boolean just
                ' below. The row just added is then reached as the last row of the grid.
                curForm.dgvCols.Rows.Add("Blank")
                Dim curRow As DataGridViewRow = curForm.dgvCols.Rows(curForm.dgvCols.RowCount - 1)
                curRow.Cells(1).Value = codeSetList(i)
                Dim descHld As String
                ' On a miss, TryGetValue sets descHld to Nothing, so the description cell shows
                ' blank.
                Me.Descriptions.TryGetValue(codeSetList(i), descHld)
                curRow.Cells(2).Value = descHld
                Dim checkHld As Boolean
                ' Defaulting to True matches drawTable, which draws any code that has no Display
                ' entry.
                If Me.Display.TryGetValue(codeSetList(i), checkHld) Then
                    curRow.Cells(0).Value = checkHld
                Else
                    curRow.Cells(0).Value = True
                End If
            Next
        End If

        ' Lowered only after every control and grid row has been filled.
        curForm.loading = False
    End Sub

    ''' <summary>
    ''' Total drawn width: the sum of the style's column widths times its Scale. For example, widths
    ''' 20, 40 and 10 at Scale 2 give (20 + 40 + 10) × 2 = 140 drawing units.
    ''' </summary>
    Private Function getTableWidth()
        Dim retWidth As Double = 0
        For Each curColWidth As Double In Me.Style.ColumnWidths
            retWidth = retWidth + curColWidth
        Next

        Return Me.Style.Scale * retWidth
    End Function

    ''' <summary>
    ''' Draws the whole table at Position inside one locked transaction. First comes the heading box
    ''' and title, then the column heading row, then one row per visible code in name order, each
    ''' row one ColumnStyle.Height × Scale below the last. Nothing is drawn when the point group
    ''' GUID does not resolve.
    ''' </summary>
    Public Sub drawTable()
        Dim curPointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroupGUID(Me.PointGroupGUID)
        ' If the stored GUID matches no point group, the method returns without touching the
        ' drawing.
        If curPointGroup IsNot Nothing Then
            Dim workingCodeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(Me.CodeSet)
            Dim workingFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(Me.DescFormat)
            Dim blockListNames As New Dictionary(Of String, String)

            ' Always draws into the active document's database, whichever drawing the table
            ' settings came from.
            Dim acDoc As Document = Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Database = acDoc.Database

            ' Locking the document lets the database be changed from outside a command, such as
            ' from a form. If an exception escapes before Commit, disposing the transaction
            ' discards every entity it added.
            Using acLckDoc As DocumentLock = acDoc.LockDocument
                ' Every entity from drawLine, drawText and drawBlock is added through this single
                ' transaction.
                Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction
                    Dim acBlkTbl As BlockTable = acTrans.GetObject(acCurDb.BlockTableId, OpenMode.ForRead)
                    Dim acBlkTblRec As BlockTableRecord = acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    ' Left unassigned here. Each drawing helper receives it ByRef and reopens the
                    ' registered application table into it.
                    Dim acRegAppTbl As RegAppTable

                    '-----------------------------Number Of Columns---------------------------------
                    Dim numberOfColumns As Integer = Me.Style.Columns.Count

                    '----------------------------------Get Table Width------------------------------------------
                    Dim tableWidth As Double = getTableWidth()

                    '------------------------Get Heading And Column Text Heights---------------
                    Dim headingTextHeight As Double = Me.Style.Scale * Me.Style.HeadingStyle.Height
                    Dim colTextHeight As Double = Me.Style.Scale * Me.Style.ColumnStyle.Height

                    Dim colWidth As Double = Me.Style.Scale * Me.Style.ColumnStyle.Width

                    ' tempPos is the moving cursor for the layout. Its Y steps down row by row and
                    ' its X is reset for each row.
                    Dim tempPos As ardLibraries.BELVETECGeom.point = Position.clone

                    '--------------------Draw square to contain table------------------------
                    Dim topLeft As ardLibraries.BELVETECGeom.point = tempPos
                    ' The heading box spans the full table width and one heading height downward.
                    ' With Y = 100, heading Height 5 and Scale 2, its bottom edge lies at Y = 90.
                    Dim topRight As ardLibraries.BELVETECGeom.point = New ardLibraries.BELVETECGeom.point(tempPos.X + tableWidth, tempPos.Y)
                    Dim bottomLeft As ardLibraries.BELVETECGeom.point = New ardLibraries.BELVETECGeom.point(tempPos.X, tempPos.Y - headingTextHeight)
                    Dim bottomRight As ardLibraries.BELVETECGeom.point = New ardLibraries.BELVETECGeom.point(tempPos.X + tableWidth, tempPos.Y - headingTextHeight)
                    Dim topLine As New ardLibraries.BELVETECGeom.segment(topLeft, topRight)
                    ' The four edges are separate Line entities, each tagged and recorded by
                    ' drawLine, so deleteTable can erase them one by one.
                    drawLine(topLine, Me.Style.HeadingStyle.LineWorkLayer, acTrans, acRegAppTbl, acCurDb, acBlkTblRec)
                    Dim leftLine As New ardLibraries.BELVETECGeom.segment(topLeft, bottomLeft)
                    drawLine(leftLine, Me.Style.HeadingStyle.LineWorkLayer, acTrans, acRegAppTbl, acCurDb, acBlkTblRec)
                    Dim rightLine As New ardLibraries.BELVETECGeom.segment(topRight, bottomRight)
                    drawLine(rightLine, Me.Style.HeadingStyle.LineWorkLayer, acTrans, acRegAppTbl, acCurDb, acBlkTblRec)
                    Dim bottomLine As New ardLibraries.BELVETECGeom.segment(bottomLeft, bottomRight)
                    drawLine(bottomLine, Me.Style.HeadingStyle.LineWorkLayer, acTrans, acRegAppTbl, acCurDb, acBlkTblRec)

                    '------------------Draw Heading Text--------------------
                    Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                    ' The left-aligned heading is inset by HeadingMargin as a fraction of
                    ' tableWidth, multiplied by Scale, and placed at the box's vertical centre.
                    Dim headingMargin As Double = Me.Style.Scale * (Me.Style.HeadingStyle.HeadingMargin * tableWidth)
                    Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + headingMargin, center.Y)
                    ' A center-aligned heading is anchored at the box centre with alignment index
                    ' 1. Any other alignment uses index 0 at the inset point.
                    If Me.Style.HeadingStyle.HeadingAlign = BELVETECTextAlign.center Then
                        drawText(center, 1, Me.HeadingName, Me.Style.HeadingStyle.TextStyle, Me.Style.HeadingStyle.TextHeight * Me.Style.Scale, Me.Style.HeadingStyle.TextLayer, acTrans, acRegAppTbl, acCurDb, acBlkTblRec)
                    Else
                        drawText(leftPos, 0, Me.HeadingName, Me.Style.HeadingStyle.TextStyle, Me.Style.HeadingStyle.TextHeight * Me.Style.Scale, Me.Style.HeadingStyle.TextLayer, acTrans, acRegAppTbl, acCurDb, acBlkTblRec)
                    End If

                    '--------------Get Code Set------------------------
                    Dim copy As New Dictionary(Of String, List(Of BELVETECCogoPoint))
                    ' getCodes yields code name to point list for the group. The style's
                    ' ShowAllCodesInCodeSet flag is passed through, and the extra dictionary,
                    ' copy, is not read afterwards.
                    Dim pointsDict As Dictionary(Of String, List(Of BELVETECCogoPoint)) = BELVETECCogoPointUtilities.getCodes(curPointGroup.name, workingCodeSet, workingFormat, copy, Me.Style.ShowAllCodesInCodeSet)
                    ' Reordered by code name so rows are drawn alphabetically under the default
                    ' string comparison, the same order setToForm uses for the grid.
                    pointsDict = pointsDict.OrderBy(Function(entry) entry.Key).ToDictionary(Function(pair) pair.Key, Function(pair) pair.Value)

                    '------------Heading Positions--------------------------------
                    tempPos.Y = tempPos.Y - (Me.Style.Scale * Me.Style.HeadingStyle.Height)
                    ' The left edge is saved here because the heading and row helpers step the X
                    ' of the point they are given across the columns.
                    Dim colHeadLeft As Double = tempPos.X
                    ' The column heading row begins directly under the heading box and is one
                    ' ColumnStyle.Height × Scale tall.
                    addRowHeadings(Me.Style.ColHeadings, tempPos, acTrans, acRegAppTbl, acCurDb, acBlkTblRec)
                    ' Moves the cursor below the heading row, to the top of the first data row.
                    tempPos.Y = tempPos.Y - (Me.Style.Scale * Me.Style.ColumnStyle.Height)

                    '----------------Get Code List--------------------------------
                    Dim codes As New List(Of String)
                    For Each entry As KeyValuePair(Of String, List(Of BELVETECCogoPoint)) In pointsDict
                        codes.Add(entry.Key)
                    Next

                    '----------------------Get Block Names From Dictionary----------------------
                    If curPointGroup.isCivil3D Then
                        ' Only Civil 3D point groups get block names, keyed by code. For other
                        ' groups the dictionary stays empty and addRow uses point styles instead.
                        blockListNames = ardLibraries.AJEBC3DCogoPointUtils.getCodeBlockNameFromDKS(codes)
                    End If

                    '-----------------------------Draw Columns-------------------------------------
                    For Each entry As KeyValuePair(Of String, List(Of BELVETECCogoPoint)) In pointsDict
                        ' Code rows are filtered twice. A Display flag of False hides the code,
                        ' and with ShowOnlyStrings set, codes without drawable strings are also
                        ' skipped. Skipped codes take up no vertical space.
                        Dim drawLine As Boolean = True
                        Dim displayFlag As Boolean = True
                        ' TryGetValue leaves the flag as it is on a miss, so codes missing from
                        ' Display stay drawn.
                        If Me.Display.TryGetValue(entry.Key, displayFlag) Then
                            If displayFlag = False Then drawLine = False
                        End If
                        If drawLine Then
                            Dim checkStringsExist As Boolean = True
                            ' With ShowOnlyStrings, a code is kept only if the string set has a
                            ' style for it and at least one string of that style exists in the
                            ' point group.
                            If Me.Style.ShowOnlyStrings Then
                                Dim curStringSet As BELVETECSurveyStringSetTable = BELVETECSurveyStringSetTableManager.returnStringSet(Me.StringSet)
                                Dim curStringStyle As BELVETECSurveyStringStyle = BELVETECCogoPointUtilities.returnSurveyStringStyleEntry(entry.Key, curStringSet)
                                If curStringStyle IsNot Nothing Then
                                    Dim stringList As List(Of BELVETECSurveyString) = BELVETECCogoPointUtilities.getStringsOfCode(curStringStyle.GUID, curPointGroup)
                                    If stringList.Count = 0 Then checkStringsExist = False
                                Else
                                    checkStringsExist = False
                                End If
                            End If
                            ' Each drawn row resets X to the saved left edge, draws all columns
                            ' through addRow, then steps Y down one row height.
                            If checkStringsExist Then
                                ' Without this reset, each row would begin where the previous
                                ' row's last column ended.
                                tempPos.X = colHeadLeft
                                addRow(entry.Key, blockListNames, entry.Value, curPointGroup, tempPos, acTrans, acRegAppTbl, acCurDb, acBlkTblRec, workingCodeSet, workingFormat)
                                tempPos.Y = tempPos.Y - (Me.Style.Scale * Me.Style.ColumnStyle.Height)
                            End If
                        End If
                    Next

                    ' Committed only after every row has been drawn, so the table appears in the
                    ' drawing all at once.
                    acTrans.Commit()
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Erases every entity whose handle is in ObjectHandles, within one locked transaction on the
    ''' active document. Handles that no longer resolve are skipped, and any one entity that fails
    ''' to erase is passed over.
    ''' </summary>
    Public Sub deleteTable()
        Dim acCurDb As Database = Core.Application.DocumentManager.MdiActiveDocument.Database
        ' The outer Try swallows every failure. If, for example, a stored handle is not valid
        ' hexadecimal, Convert.ToInt64 throws before Commit, and none of the erasures take effect.
        Using acLckDoc As DocumentLock = Core.Application.DocumentManager.MdiActiveDocument.LockDocument
            Try
                Using acTrans As Transaction = Core.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
                    ' The list is read here but not changed, so it still holds the same handles
                    ' after the erase.
                    For Each curHandleString As String In Me.ObjectHandles
                        Dim curObjectID As ObjectId
                        ' Handles are stored as hexadecimal text, so base 16 parsing turns "1A3"
                        ' into 419 before it becomes a Handle.
                        Dim longValue As Long = Convert.ToInt64(curHandleString, 16)
                        Dim curHandle As Handle = New Handle(longValue)
                        ' TryGetObjectId fails for handles that are not in the current database,
                        ' which happens when the table was drawn into a different drawing.
                        If acCurDb.TryGetObjectId(curHandle, curObjectID) Then
                            ' This per-object catch lets one entity that cannot be opened for
                            ' write or erased be skipped without dropping the rest of the batch.
                            Try
                                Dim obj As DBObject = acTrans.GetObject(curObjectID, OpenMode.ForWrite)
                                obj.Erase()
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                    ' Reached only when every handle parsed, so the erasures are applied together.
                    acTrans.Commit()
                End Using
            Catch ex As Exception
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Returns the midpoint of the two corners with Z forced to 0. For example, (10, 50) and (30,
    ''' 44) give (20, 47, 0), the anchor for centred text and symbols.
    ''' </summary>
    Private Function getCenter(ByVal topLeft As ardLibraries.BELVETECGeom.point, ByVal bottomRight As ardLibraries.BELVETECGeom.point) As ardLibraries.BELVETECGeom.point
        Dim midX As Double = (topLeft.X + bottomRight.X) / 2
        Dim midY As Double = (topLeft.Y + bottomRight.Y) / 2
        Dim center As New ardLibraries.BELVETECGeom.point(midX, midY, 0)
        Return center
    End Function

    ''' <summary>
    ''' Draws one cell per entry in Style.Columns, starting at curPosition and moving right by each
    ''' column's width × Scale. ColHeadings and ColumnWidths are read by the same index, so each
    ''' must have at least as many entries as Columns.
    ''' </summary>
    Private Sub addRowHeadings(ByVal headings As List(Of String), ByVal curPosition As ardLibraries.BELVETECGeom.point, ByRef acTrans As Transaction, ByRef regTable As RegAppTable, ByRef acCurDb As Database, ByRef acBlkTblRec As BlockTableRecord)
        '-----------------Set Current Heading Index-------------------
        Dim curHeadingIndex As Integer = 0

        '--------------------------Cycle Through Each Column Type----------------------------------
        For Each colType As BELVETECTableColType In Me.Style.Columns
            ' The width comes from ColumnWidths at the running index rather than from colType, so
            ' widths follow column order.
            Dim colWidth As Double = Me.Style.ColumnWidths(curHeadingIndex)

            '-----------------------Draw Line--------------------------
            Dim topLeft As ardLibraries.BELVETECGeom.point = curPosition
            ' The cell is width × Scale wide and ColumnStyle.Height × Scale tall, measured down
            ' and right from its top-left corner.
            Dim topRight As New ardLibraries.BELVETECGeom.point(curPosition.X + colWidth * Me.Style.Scale, curPosition.Y)
            Dim bottomLeft As New ardLibraries.BELVETECGeom.point(curPosition.X, curPosition.Y - (Me.Style.ColumnStyle.Height * Me.Style.Scale))
            Dim bottomRight As New ardLibraries.BELVETECGeom.point(curPosition.X + colWidth * Me.Style.Scale, curPosition.Y - (Me.Style.ColumnStyle.Height * Me.Style.Scale))

            Dim topLine As New ardLibraries.BELVETECGeom.segment(topLeft, topRight)
            drawLine(topLine, Me.Style.HeadingStyle.LineWorkLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            Dim leftLine As New ardLibraries.BELVETECGeom.segment(topLeft, bottomLeft)
            drawLine(leftLine, Me.Style.HeadingStyle.LineWorkLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            Dim rightLine As New ardLibraries.BELVETECGeom.segment(topRight, bottomRight)
            drawLine(rightLine, Me.Style.HeadingStyle.LineWorkLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            Dim bottomLine As New ardLibraries.BELVETECGeom.segment(bottomLeft, bottomRight)
            drawLine(bottomLine, Me.Style.HeadingStyle.LineWorkLayer, acTrans, regTable, acCurDb, acBlkTblRec)

            '--------------------Draw Heading Text------------------------------
            Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
            ' Heading text alignment follows ColumnStyle.HeadingAlign. The left-aligned inset is
            ' taken from HeadingStyle.HeadingMargin as a fraction of the unscaled column width,
            ' times Scale.
            If Me.Style.ColumnStyle.HeadingAlign = BELVETECTextAlign.center Then
                drawText(center, BELVETECTextAlign.center, headings(curHeadingIndex), Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            Else
                Dim headingMargin As Double = Me.Style.Scale * (Me.Style.HeadingStyle.HeadingMargin * colWidth)
                Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + headingMargin, center.Y)
                drawText(leftPos, BELVETECTextAlign.left, headings(curHeadingIndex), Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            End If

            '-------------------------------Increment Current Heading Index-----------------------------
            curPosition.X = curPosition.X + (Me.Style.Scale * colWidth)
            ' Keeps the width and heading lookups in step with the column being drawn.
            curHeadingIndex = curHeadingIndex + 1
        Next
    End Sub

    ''' <summary>
    ''' Draws one table row for a code by walking Style.Columns like addRowHeadings. It draws each
    ''' cell's border, then fills the cell according to its column type: text, statistics, a
    ''' linework sample or a block symbol. Lookups and statistics are done once per row before the
    ''' loop.
    ''' </summary>
    Private Sub addRow(ByVal curCode As String, ByVal blockListNames As Dictionary(Of String, String), ByVal pointList As List(Of BELVETECCogoPoint), ByVal curPointGroup As BELVETECCogoPointGroup, ByVal curPosition As ardLibraries.BELVETECGeom.point, ByRef acTrans As Transaction, ByRef regTable As RegAppTable, ByRef acCurDb As Database, ByRef acBlkTblRec As BlockTableRecord, ByVal curCodeSet As BELVETECCodeSetTable, ByVal defaultFormat As BELVETECPointFileFormat)
        '----------------Get String Data------------------------------
        Dim curStringSet As BELVETECSurveyStringSetTable = BELVETECSurveyStringSetTableManager.returnStringSet(Me.StringSet)
        ' The code set entry and point style are looked up by the code name and the table's stored
        ' code set name. Several column types check these results against Nothing before using
        ' them.
        Dim curCodeEntry As BELVETECPointCodeSetEntry = BELVETECCogoPointUtilities.returnCodeSetEntry(curCode, Me.CodeSet)
        Dim curPointStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(curCodeEntry.pointStyle)
        Dim curStringStyle As BELVETECSurveyStringStyle = BELVETECCogoPointUtilities.returnSurveyStringStyleEntry(curCode, curStringSet)
        Dim stringList As List(Of BELVETECSurveyString) = Nothing
        ' Without a string style for this code, stringList stays Nothing. The string statistics
        ' then stay 0 and the string count shows 0.
        If curStringStyle IsNot Nothing Then
            stringList = BELVETECCogoPointUtilities.getStringsOfCode(curStringStyle.GUID, curPointGroup)
        End If

        '------------------------------------Calculate Current Data--------------------------------------
        Dim averagePointElevation As Double
        Dim maxPointElevation As Double
        Dim minPointElevation As Double
        Dim averageStringLength As Double
        Dim maxStringLength As Double
        Dim minStringLength As Double
        ' stringData and pointData return their results through the ByRef arguments. Any that are
        ' not filled keep their Double default of 0, which then prints as 0.000.
        If stringList IsNot Nothing Then
            BELVETECCogoPointUtilities.stringData(stringList, averageStringLength, minStringLength, maxStringLength)
        End If
        ' Elevation statistics come from the code's point list as getCodes returned it.
        If pointList IsNot Nothing Then
            BELVETECCogoPointUtilities.pointData(pointList, averagePointElevation, minPointElevation, maxPointElevation)
        End If

        '-----------------Set Current Heading Index-------------------
        Dim curHeadingIndex As Integer = 0

        '--------------------------Cycle Through Each Column Type----------------------------------
        For Each colType As BELVETECTableColType In Me.Style.Columns
            ' Each iteration handles one cell. Several If blocks follow, and the one matching
            ' colType draws the contents before X moves right by width × Scale.
            Dim colWidth As Double = Me.Style.ColumnWidths(curHeadingIndex)

            '-----------------------Draw Line--------------------------
            Dim topLeft As ardLibraries.BELVETECGeom.point = curPosition
            Dim topRight As New ardLibraries.BELVETECGeom.point(curPosition.X + colWidth * Me.Style.Scale, curPosition.Y)
            Dim bottomLeft As New ardLibraries.BELVETECGeom.point(curPosition.X, curPosition.Y - (Me.Style.ColumnStyle.Height * Me.Style.Scale))
            Dim bottomRight As New ardLibraries.BELVETECGeom.point(curPosition.X + colWidth * Me.Style.Scale, curPosition.Y - (Me.Style.ColumnStyle.Height * Me.Style.Scale))

            Dim topLine As New ardLibraries.BELVETECGeom.segment(topLeft, topRight)
            drawLine(topLine, Me.Style.HeadingStyle.LineWorkLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            Dim leftLine As New ardLibraries.BELVETECGeom.segment(topLeft, bottomLeft)
            drawLine(leftLine, Me.Style.HeadingStyle.LineWorkLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            Dim rightLine As New ardLibraries.BELVETECGeom.segment(topRight, bottomRight)
            drawLine(rightLine, Me.Style.HeadingStyle.LineWorkLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            Dim bottomLine As New ardLibraries.BELVETECGeom.segment(bottomLeft, bottomRight)
            drawLine(bottomLine, Me.Style.HeadingStyle.LineWorkLayer, acTrans, regTable, acCurDb, acBlkTblRec)

            '--------------------Draw Text------------------------------
            If colType = BELVETECTableColType.codeName Then
                ' Left-aligned cell text is inset by TextMargin × column width × Scale. For
                ' example, width 40, margin 0.05 and Scale 2 put the text 4 units right of the
                ' cell's left edge, at mid height.
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                drawText(leftPos, BELVETECTextAlign.left, curCode, Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            End If

            If colType = BELVETECTableColType.description Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                Dim description As String
                ' Descriptions that are missing or empty leave the cell blank.
                If Me.Descriptions.TryGetValue(curCode, description) Then
                    If description <> "" Then drawText(leftPos, BELVETECTextAlign.left, description, Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
                End If
            End If

            ' A combined column: it shows a sample line when the code's string style makes 2D or
            ' 3D linework, and otherwise falls back to the point symbol used by blockSymbol.
            If colType = BELVETECTableColType.symbolLinework Then
                Dim drawSymbol As Boolean = True

                '-----------------------Draw Linework----------------------------------
                If curStringSet IsNot Nothing Then
                    ' Linework needs both a resolved string set and a string style for this code.
                    ' Failing either, the cell shows the symbol instead.
                    If curStringStyle IsNot Nothing Then
                        Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                        ' The sample line is centred in the cell and spans LineStyleMargin of its
                        ' width. For width 30, margin 0.6 and Scale 1, hLength is 9, so the line
                        ' runs from centre X − 9 to centre X + 9.
                        Dim hLength As Double = Me.Style.Scale * (colWidth * Me.Style.ColumnStyle.LineStyleMargin) / 2
                        Dim leftPos As New ardLibraries.BELVETECGeom.point(center.X - hLength, center.Y)
                        Dim rightPos As New ardLibraries.BELVETECGeom.point(center.X + hLength, center.Y)
                        Dim lineStyleLine As New ardLibraries.BELVETECGeom.segment(leftPos, rightPos)
                        ' 2D linework wins when both flags are set. The sample is drawn on the
                        ' string style's 2D or 3D layer with ColumnStyle.LineStyleScale as the
                        ' linetype scale.
                        If curStringStyle.Create2DLinework Then
                            drawLine(lineStyleLine, curStringStyle.Layer2D, acTrans, regTable, acCurDb, acBlkTblRec, Me.Style.ColumnStyle.LineStyleScale)
                            drawSymbol = False
                        Else
                            If curStringStyle.Create3DLinework Then
                                drawLine(lineStyleLine, curStringStyle.Layer3D, acTrans, regTable, acCurDb, acBlkTblRec, Me.Style.ColumnStyle.LineStyleScale)
                                drawSymbol = False
                            End If
                        End If
                    End If
                End If

                '-----------------------Draw Point-------------------------------------
                If drawSymbol Then
                    ' Civil 3D groups take the block name from blockListNames and the layer from
                    ' the point style when there is one. Other groups need a point style for both
                    ' block and layer.
                    If curCodeEntry IsNot Nothing Then
                        Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                        If curPointGroup.isCivil3D Then
                            Dim blockName As String = "DERP"
                            ' On a miss, TryGetValue overwrites blockName with Nothing, and VB
                            ' treats Nothing as equal to "" in the check below. So codes without
                            ' an entry draw no block, and the initial value is never used.
                            blockListNames.TryGetValue(curCode, blockName)
                            If blockName <> "" Then
                                ' The integer 0 is converted to the string "0", AutoCAD's default
                                ' layer. It is used when no point style is found.
                                Dim layerName As String = 0
                                If curPointStyle IsNot Nothing Then layerName = curPointStyle.layerName
                                drawBlock(center, Me.Style.SymbolScale, blockName, layerName, acTrans, regTable, acCurDb, acBlkTblRec)
                            End If
                        Else
                            If curPointStyle IsNot Nothing Then
                                drawBlock(center, Me.Style.SymbolScale, curPointStyle.blockName, curPointStyle.layerName, acTrans, regTable, acCurDb, acBlkTblRec)
                            End If
                        End If
                    End If
                End If

            End If

            ' Draws only the code's block symbol at the cell centre, chosen the same way as the
            ' fallback in symbolLinework.
            If colType = BELVETECTableColType.blockSymbol Then
                If curCodeEntry IsNot Nothing Then
                    Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                    If curPointGroup.isCivil3D Then
                        Dim blockName As String = "DERP"
                        blockListNames.TryGetValue(curCode, blockName)
                        If blockName <> "" Then
                            Dim layerName As String = 0
                            If curPointStyle IsNot Nothing Then layerName = curPointStyle.layerName
                            drawBlock(center, Me.Style.SymbolScale, blockName, layerName, acTrans, regTable, acCurDb, acBlkTblRec)
                        End If
                    Else
                        If curPointStyle IsNot Nothing Then
                            drawBlock(center, Me.Style.SymbolScale, curPointStyle.blockName, curPointStyle.layerName, acTrans, regTable, acCurDb, acBlkTblRec)
                        End If
                    End If
                End If
            End If

            ' Draws only the linework sample and never falls back to a symbol. Without a string
            ' style the cell stays empty.
            If colType = BELVETECTableColType.lineStyle Then
                '-----------------------Draw Linework----------------------------------
                If curStringSet IsNot Nothing Then
                    If curStringStyle IsNot Nothing Then
                        Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                        Dim hLength As Double = Me.Style.Scale * (colWidth * Me.Style.ColumnStyle.LineStyleMargin) / 2
                        Dim leftPos As New ardLibraries.BELVETECGeom.point(center.X - hLength, center.Y)
                        Dim rightPos As New ardLibraries.BELVETECGeom.point(center.X + hLength, center.Y)
                        Dim lineStyleLine As New ardLibraries.BELVETECGeom.segment(leftPos, rightPos)
                        ' As in symbolLinework, 2D linework takes precedence, and a style that
                        ' makes neither 2D nor 3D linework leaves the cell empty.
                        If curStringStyle.Create2DLinework Then
                            drawLine(lineStyleLine, curStringStyle.Layer2D, acTrans, regTable, acCurDb, acBlkTblRec, Me.Style.ColumnStyle.LineStyleScale)
                        Else
                            If curStringStyle.Create3DLinework Then
                                drawLine(lineStyleLine, curStringStyle.Layer3D, acTrans, regTable, acCurDb, acBlkTblRec, Me.Style.ColumnStyle.LineStyleScale)
                            End If
                        End If
                    End If
                End If
            End If

            ' The count is passed where drawText expects a String, so VB converts it. For example,
            ' 12 points print as "12".
            If colType = BELVETECTableColType.pointCount Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                ' pointList.Count is read without a Nothing check, unlike the statistics above.
                drawText(leftPos, BELVETECTextAlign.left, pointList.Count, Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            End If

            ' numStrings stays 0 when the code has no string style.
            If colType = BELVETECTableColType.stringCount Then
                Dim numStrings As Integer = 0
                If stringList IsNot Nothing Then numStrings = stringList.Count
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                drawText(leftPos, BELVETECTextAlign.left, numStrings, Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            End If

            ' Each statistic is printed with FormatNumber to three decimals. For example, 12.3456
            ' prints as "12.346".
            If colType = BELVETECTableColType.minPointElevation Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                ' When pointData was not called, minPointElevation is still 0 and prints as 0.000.
                drawText(leftPos, BELVETECTextAlign.left, FormatNumber(minPointElevation, 3), Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            End If

            If colType = BELVETECTableColType.maxPointElevation Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                drawText(leftPos, BELVETECTextAlign.left, FormatNumber(maxPointElevation, 3), Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            End If

            If colType = BELVETECTableColType.averagePointElevation Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                drawText(leftPos, BELVETECTextAlign.left, FormatNumber(averagePointElevation, 3), Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            End If

            If colType = BELVETECTableColType.minStringLength Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                drawText(leftPos, BELVETECTextAlign.left, FormatNumber(minStringLength, 3), Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            End If

            If colType = BELVETECTableColType.maxStringLength Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                drawText(leftPos, BELVETECTextAlign.left, FormatNumber(maxStringLength, 3), Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            End If

            If colType = BELVETECTableColType.averageStringLength Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                drawText(leftPos, BELVETECTextAlign.left, FormatNumber(averageStringLength, 3), Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            End If

            ' The point style and point layer cells stay blank when the code's point style cannot
            ' be found.
            If colType = BELVETECTableColType.pointStyle Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                If curPointStyle IsNot Nothing Then
                    Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                    Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                    drawText(leftPos, BELVETECTextAlign.left, curPointStyle.styleName, Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
                End If
            End If

            If colType = BELVETECTableColType.pointLayer Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                If curPointStyle IsNot Nothing Then
                    Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                    Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                    drawText(leftPos, BELVETECTextAlign.left, curPointStyle.layerName, Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
                End If
            End If

            ' Prints the table's string set name, but only for codes that have a string style in
            ' that set.
            If colType = BELVETECTableColType.stringSet Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                If curStringStyle IsNot Nothing Then
                    Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                    Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                    drawText(leftPos, BELVETECTextAlign.left, Me.StringSet, Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
                End If
            End If

            If colType = BELVETECTableColType.string2dLayer Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                If curStringStyle IsNot Nothing Then
                    Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                    Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                    drawText(leftPos, BELVETECTextAlign.left, curStringStyle.Layer2D, Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
                End If
            End If

            If colType = BELVETECTableColType.string3dLayer Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                If curStringStyle IsNot Nothing Then
                    Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                    Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                    drawText(leftPos, BELVETECTextAlign.left, curStringStyle.Layer3D, Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
                End If
            End If

            ' The Boolean AddAsBreakline is converted to text for drawText, so the cell reads
            ' "True" or "False", or upper case when AllTextUpperCase is set.
            If colType = BELVETECTableColType.isBreakline Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                If curStringStyle IsNot Nothing Then
                    Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                    Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                    ' As with the layer columns, nothing is drawn when the code has no string
                    ' style.
                    drawText(leftPos, BELVETECTextAlign.left, curStringStyle.AddAsBreakline, Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
                End If
            End If

            ' Prints the table's code set name in every row, whether or not the code has an entry
            ' in it.
            If colType = BELVETECTableColType.codeSet Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                drawText(leftPos, BELVETECTextAlign.left, Me.CodeSet, Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
            End If

            ' Prints the entry's codeFormat, and stays blank when the code set has no entry for
            ' this code.
            If colType = BELVETECTableColType.descFormat Then
                Dim center As ardLibraries.BELVETECGeom.point = getCenter(topLeft, bottomRight)
                If curCodeEntry IsNot Nothing Then
                    Dim colMargin As Double = Me.Style.Scale * (Me.Style.ColumnStyle.TextMargin * colWidth)
                    Dim leftPos As New ardLibraries.BELVETECGeom.point(topLeft.X + colMargin, center.Y)
                    drawText(leftPos, BELVETECTextAlign.left, curCodeEntry.codeFormat, Me.Style.ColumnStyle.TextStyle, Me.Style.ColumnStyle.TextHeight * Me.Style.Scale, Me.Style.ColumnStyle.TextLayer, acTrans, regTable, acCurDb, acBlkTblRec)
                End If
            End If

            '-------------------------------Increment Current Heading Index-----------------------------
            curPosition.X = curPosition.X + (Me.Style.Scale * colWidth)
            curHeadingIndex = curHeadingIndex + 1
        Next
    End Sub

    ''' <summary>
    ''' Adds one Line from the segment's P0 to P1 on the given layer to model space. It tags the
    ''' line with the table Guid and records its handle.
    ''' </summary>
    Private Sub drawLine(ByVal curLine As ardLibraries.BELVETECGeom.segment, ByVal layerName As String, ByRef acTrans As Transaction, ByRef regTable As RegAppTable, ByRef acCurDb As Database, ByRef acBlkTblRec As BlockTableRecord, Optional ByVal lineTypeScale As Double = 1)
        Dim startPoint As Point3d = New Point3d(curLine.P0.X, curLine.P0.Y, curLine.P0.Z)
        Dim endPoint As Point3d = New Point3d(curLine.P1.X, curLine.P1.Y, curLine.P1.Z)
        Dim acLine As Line = New Line(startPoint, endPoint)
        acLine.Layer = layerName
        ' Defaults to 1. Only the linework samples pass ColumnStyle.LineStyleScale so dashed
        ' patterns show across a short sample.
        acLine.LinetypeScale = lineTypeScale

        ' Reopened on every call through the ByRef argument. The application name is registered
        ' only the first time a drawing lacks it.
        regTable = acTrans.GetObject(acCurDb.RegAppTableId, OpenMode.ForRead)
        ' AutoCAD rejects XData whose 1001 application name is not in the RegAppTable, so the name
        ' is registered before XData is set.
        If regTable.Has("AJEBPOINTLEGENDTABLE") = False Then
            regTable.UpgradeOpen()
            Dim curRegTableRecord As RegAppTableRecord = New RegAppTableRecord
            curRegTableRecord.Name = "AJEBPOINTLEGENDTABLE"
            regTable.Add(curRegTableRecord)
            acTrans.AddNewlyCreatedDBObject(curRegTableRecord, True)
        End If

        ' XData group 1001 carries the registered application name and 1000 a string value. Here
        ' that value is this table's Guid, which marks the entity as part of this table.
        Dim resBuf As ResultBuffer = New ResultBuffer(New TypedValue(1001, "AJEBPOINTLEGENDTABLE"), New TypedValue(1000, Me.Guid))
        acLine.XData = resBuf

        ' The handle exists only once the entity is in the database, so it is recorded after
        ' AppendEntity and AddNewlyCreatedDBObject.
        acBlkTblRec.AppendEntity(acLine)
        acTrans.AddNewlyCreatedDBObject(acLine, True)
        ' ObjectHandles grows with every call and is not cleared before drawing, so drawing twice
        ' keeps both sets of handles.
        Me.ObjectHandles.Add(acLine.ObjectId.Handle.ToString())
    End Sub

    ''' <summary>
    ''' Inserts the named block at the given point on the given layer. It scales the block by
    ''' symbolScale about its insertion point, hides its attribute references, and tags and records
    ''' the block like the other entities.
    ''' </summary>
    Private Sub drawBlock(ByVal curPosition As ardLibraries.BELVETECGeom.point, ByVal symbolScale As Double, ByVal blockName As String, ByVal layerName As String, ByRef acTrans As Transaction, ByRef regTable As RegAppTable, ByRef acCurDb As Database, ByRef acBlkTblRec As BlockTableRecord)
        ' Only AutoCAD runtime exceptions are caught. When one occurs, the block is neither
        ' appended nor recorded in ObjectHandles, and the row goes on without its symbol.
        Try
            Dim insPoint As Point3d = New Point3d(curPosition.X, curPosition.Y, curPosition.Z)

            Dim acBlkTbl As BlockTable = acTrans.GetObject(acCurDb.BlockTableId, OpenMode.ForWrite)
            ' The block definition is looked up by name in the drawing's BlockTable, and the
            ' reference points at that definition.
            Dim acBlkRef As BlockReference = New BlockReference(insPoint, acBlkTbl(blockName))
            acBlkRef.Layer = layerName
            regTable = acTrans.GetObject(acCurDb.RegAppTableId, OpenMode.ForRead)
            If regTable.Has("AJEBPOINTLEGENDTABLE") = False Then
                regTable.UpgradeOpen()
                Dim curRegTableRecord As RegAppTableRecord = New RegAppTableRecord
                curRegTableRecord.Name = "AJEBPOINTLEGENDTABLE"
                regTable.Add(curRegTableRecord)
                acTrans.AddNewlyCreatedDBObject(curRegTableRecord, True)
            End If

            Dim resBuf As ResultBuffer = New ResultBuffer(New TypedValue(1001, "AJEBPOINTLEGENDTABLE"), New TypedValue(1000, Me.Guid))
            acBlkRef.XData = resBuf

            ' Uniform scaling about the block's own position keeps the symbol centred in its cell.
            ' A symbolScale of 0.5 halves it in place.
            acBlkRef.TransformBy(Matrix3d.Scaling(symbolScale, acBlkRef.Position))

            ' The attribute references of a block reference created in code are read here and each
            ' one found is made invisible, so only the symbol geometry shows in the legend.
            Dim idArr As AttributeCollection = acBlkRef.AttributeCollection
            For Each objID As ObjectId In idArr
                Dim acAttRef As AttributeReference = TryCast(acTrans.GetObject(objID, OpenMode.ForWrite, False), AttributeReference)
                If acAttRef IsNot Nothing Then acAttRef.Visible = False
                acAttRef.Dispose()
            Next

            '----------------------------Append New Block To Drawing---------------------------
            acBlkTblRec.AppendEntity(acBlkRef)
            ' Adding the reference to the transaction must follow AppendEntity so that it gets a
            ' handle to record.
            acTrans.AddNewlyCreatedDBObject(acBlkRef, True)
            Me.ObjectHandles.Add(acBlkRef.ObjectId.Handle.ToString())
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try

    End Sub

    ''' <summary>
    ''' Adds a single-line text at the given point on the given layer and height. It is upper-cased
    ''' when the style asks, and tagged and recorded like the other entities.
    ''' </summary>
    Private Sub drawText(ByVal curPosition As ardLibraries.BELVETECGeom.point, ByVal align As BELVETECTextAlign, ByVal textString As String, ByVal textStyle As String, ByVal textHeight As Double, ByVal layerName As String, ByRef acTrans As Transaction, ByRef regTable As RegAppTable, ByRef acCurDb As Database, ByRef acBlkTblRec As BlockTableRecord)
        Dim acTxtStlTbl As TextStyleTable = acTrans.GetObject(acCurDb.TextStyleTableId, OpenMode.ForRead)
        ' If the named text style resolves to a null id, nothing is drawn and nothing is recorded.
        If acTxtStlTbl(textStyle).IsNull Then Return

        ' The alignment value indexes this array: 0 is left, 1 is centre, 2 is right. An alignment
        ' value outside 0 to 2 throws IndexOutOfRangeException.
        Dim horizModes() As Integer = {TextHorizontalMode.TextLeft, TextHorizontalMode.TextCenter, TextHorizontalMode.TextRight}
        Dim pointPos As Point3d = New Point3d(curPosition.X, curPosition.Y, curPosition.Z)
        Dim ptAlign1 As Point3d = pointPos
        Dim acText As DBText = New DBText()
        ' The enum value is used directly as the array index, and drawTable's literal 0 and 1
        ' select left and centre the same way.
        Dim alignIndex As Integer = align
        acText.Layer = layerName
        acText.Height = textHeight
        If Me.Style.AllTextUpperCase Then
            acText.TextString = textString.ToUpper
        Else
            acText.TextString = textString
        End If

        acText.Position = pointPos
        acText.HorizontalMode = horizModes(alignIndex)
        ' Text that is not left-aligned is placed by AlignmentPoint, so it is set to the same
        ' point as Position. Centred text then sits centred on the given point.
        If acText.HorizontalMode <> TextHorizontalMode.TextLeft Then acText.AlignmentPoint = ptAlign1

        ' Reopened through the ByRef argument, with the same one-time registration of the
        ' application name as drawLine and drawBlock.
        regTable = acTrans.GetObject(acCurDb.RegAppTableId, OpenMode.ForRead)
        If regTable.Has("AJEBPOINTLEGENDTABLE") = False Then
            regTable.UpgradeOpen()
            Dim curRegTableRecord As RegAppTableRecord = New RegAppTableRecord
            curRegTableRecord.Name = "AJEBPOINTLEGENDTABLE"
            regTable.Add(curRegTableRecord)
            acTrans.AddNewlyCreatedDBObject(curRegTableRecord, True)
        End If

        ' Same Guid tag as the lines and blocks, so every kind of entity in the table carries this
        ' marker.
        Dim resBuf As ResultBuffer = New ResultBuffer(New TypedValue(1001, "AJEBPOINTLEGENDTABLE"), New TypedValue(1000, Me.Guid))
        acText.XData = resBuf

        ' The text is appended to model space before its handle is read and recorded for
        ' deleteTable.
        acBlkTblRec.AppendEntity(acText)
        acTrans.AddNewlyCreatedDBObject(acText, True)
        Me.ObjectHandles.Add(acText.ObjectId.Handle.ToString())
    End Sub
End Class
