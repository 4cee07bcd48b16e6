' Places AutoCAD block references at the points of one COGO point group, choosing blocks and scale
' factors by parsing each point's code through per-entry description formats. createUpdate redraws
' the whole group. It first erases the references listed in BlockRefHandles through delete, then
' loads the block definitions, then draws in one transaction. CreateOrUpdateForPoint redraws one
' point and records the new handles on that point as well as in BlockRefHandles. The symbol
' settings move between this object and a dialog grid whose six columns are count, block, layer,
' format, XY property and Z property. LoadFromMsf builds an instance from a plain-text file in
' either the headerless or the headed layout.
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports ardLibraries

<Serializable()>
Public Class BELVETECMultiPointSymbol
    Private _name As String
    Private _type As String
    Private _guid As String
    ''' <summary>
    ''' Starts as an empty string, but LoadFromMsf can leave it Nothing when the group name in the
    ''' file matches no group.
    ''' </summary>
    Private _pointGroupGUID As String = ""
    Private _layerName As String
    ''' <summary>
    ''' Each entry carries a parameter count, block name, layer, description format name, and the XY
    ''' and Z scale property names.
    ''' </summary>
    Private _symbolList As New List(Of BELVETECMultiSymbolBlockEntry)
    ''' <summary>
    ''' When True, the draw methods multiply the XY scale, but not Z, by the reciprocal of the
    ''' drawing's annotation scale.
    ''' </summary>
    Private _useDrawingScale As Boolean = False
    ''' <summary>
    ''' Hex handle strings appended by both draw methods. delete reads them to find what to erase.
    ''' </summary>
    Private _blockRefHandles As New List(Of String)

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property
    Public Property Guid() As String
        Get
            Return _guid
        End Get
        Set(value As String)
            _guid = value
        End Set
    End Property
    Public Property PointGroupGUID() As String
        Get
            Return _pointGroupGUID
        End Get
        Set(value As String)
            _pointGroupGUID = value
        End Set
    End Property
    Public Property SymbolList() As List(Of BELVETECMultiSymbolBlockEntry)
        Get
            Return _symbolList
        End Get
        Set(value As List(Of BELVETECMultiSymbolBlockEntry))
            _symbolList = value
        End Set
    End Property
    Public Property Type() As String
        Get
            Return _type
        End Get
        Set(value As String)
            _type = value
        End Set
    End Property
    Public Property BlockRefHandles() As List(Of String)
        Get
            ' Recreated when the field is Nothing, for example after the setter was given Nothing,
            ' so callers can always Add to the result.
            If _blockRefHandles Is Nothing Then
                _blockRefHandles = New List(Of String)
            End If
            Return _blockRefHandles
        End Get
        Set(value As List(Of String))
            _blockRefHandles = value
        End Set
    End Property

    Public Property LayerName() As String
        Get
            Return _layerName
        End Get
        Set(value As String)
            _layerName = value
        End Set
    End Property
    Public Property UseDrawingScale() As Boolean
        Get
            Return _useDrawingScale
        End Get
        Set(value As Boolean)
            _useDrawingScale = value
        End Set
    End Property


    ''' <summary>
    ''' Leaves Guid and the other strings unset. LoadFromMsf uses this constructor and never assigns
    ''' a Guid.
    ''' </summary>
    Public Sub New()

    End Sub

    ' constructor that sets GUID automatically
    Public Sub New(name As String)
        Me.Name = name
        ' A named symbol set gets a fresh identifier here, unlike one built by the parameterless
        ' constructor.
        Me.Guid = BELVETECUtilities.GenerateGUID()
    End Sub

    ''' <summary>
    ''' The order matters. The old references are erased before anything is drawn, and the blocks
    ''' are loaded before BlockReference looks up their names. If the group lookup fails, the old
    ''' references are still gone and nothing replaces them.
    ''' </summary>
    Public Sub createUpdate()
        Me.delete()

        Me.ensureBlocksAddedToDrawing()

        Dim curGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroupGUID(Me.PointGroupGUID)
        If Not curGroup Is Nothing Then
            ' The group's update runs before its pointList is read, inside neither the lock nor
            ' the transaction opened below.
            curGroup.update(Nothing, True)
            Dim acCurDoc As Document = Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Database = acCurDoc.Database
            Using acDocLck As DocumentLock = acCurDoc.LockDocument()
                Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                    Dim acBlkTbl As BlockTable
                    acBlkTbl = acTrans.GetObject(acCurDb.BlockTableId, OpenMode.ForRead)
                    Dim acBlkTblRec As BlockTableRecord
                    acBlkTblRec = acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite)

                    Dim regTable As RegAppTable

                    For Each curPoint As BELVETECCogoPoint In curGroup.pointList
                        If Not curPoint Is Nothing Then
                            Dim drawPoint As Boolean = True
                            ' An empty Type draws every point. Otherwise the point style's "Type"
                            ' value must equal it exactly, case included, which differs from the
                            ' case-insensitive check in CreateOrUpdateForPoint.
                            If Not Me.Type = "" Then
                                Dim pointType = curPoint.style.returnPropertyValue("Type")
                                If Not pointType = Me.Type Then
                                    drawPoint = False
                                End If
                            End If
                            If drawPoint = True Then
                                If Not curPoint.codeFormat Is Nothing Then
                                    ' An entry applies only when its ParamCount plus one equals
                                    ' this count. For example, an entry with ParamCount 2 is tried
                                    ' only when getPropertyCount returns 3 for the point's code.
                                    Dim formatCnt As Integer = curPoint.codeFormat.getPropertyCount(curPoint.pointDetails.code)
                                    For cnt = 0 To Me.SymbolList.Count - 1
                                        ' Any exception inside one entry is swallowed, so that
                                        ' entry is skipped for this point and the loop moves to
                                        ' the next entry.
                                        Try
                                            If Me.SymbolList(cnt).ParamCount + 1 = formatCnt Then
                                                'Check Scale Prop Values
                                                Dim X = 0
                                                Dim drawBlock As Boolean = True
                                                Dim blockName As String = Me.SymbolList(cnt).BlockName
                                                Dim scale As Double = 1
                                                Dim scaleZ As Double = 1

                                                'create copy of file format
                                                Dim fileFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(Me.SymbolList(cnt).DescFormat)
                                                If Not fileFormat Is Nothing Then
                                                    ' The code is parsed into a throwaway point whose
                                                    ' style properties are clones of the entry's format
                                                    ' properties. The scale properties named by the
                                                    ' entry can then be read back by name without using
                                                    ' the point's own format.
                                                    Dim tempPoint As BELVETECCogoPoint = curPoint.clone
                                                    tempPoint.GUID = BELVETECUtilities.GenerateGUID
                                                    tempPoint.style = curPoint.style.clone
                                                    tempPoint.style.propertyList.Clear()
                                                    tempPoint.codeFormat = fileFormat.clone
                                                    For Each curProp As BELVETECCogoPointTypes.pointProperty In fileFormat.propertyList
                                                        Dim aProp As BELVETECCogoPointTypes.pointProperty = curProp.clone
                                                        tempPoint.style.propertyList.Add(aProp)
                                                    Next
                                                    fileFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, tempPoint)
                                                    'Check XY Scale Prop
                                                    If Not Me.SymbolList(cnt).XyScaleProp = "None" Then
                                                        Dim vScale As String = tempPoint.style.returnPropertyValue(Me.SymbolList(cnt).XyScaleProp)
                                                        If IsNumeric(vScale) Then
                                                            scale = CDbl(vScale)
                                                        Else
                                                            X = X + 1
                                                        End If
                                                    Else
                                                        X = X + 1
                                                    End If
                                                    'check Z Scale Prop
                                                    If Not Me.SymbolList(cnt).ZScaleProp = "None" Then
                                                        Dim vScale As String = tempPoint.style.returnPropertyValue(Me.SymbolList(cnt).ZScaleProp)
                                                        If IsNumeric(vScale) Then
                                                            scaleZ = CDbl(vScale)
                                                        Else
                                                            X = X + 1
                                                        End If
                                                    Else
                                                        X = X + 1
                                                    End If
                                                    'If Both Z & Y Prop dont exist, then ignore.
                                                    If X = 2 Then
                                                        drawBlock = False
                                                    End If
                                                    'Draw Block
                                                    'check cannoscale
                                                    If drawBlock Then Me.drawBlock(curPoint, blockName, scale, scaleZ, acTrans, regTable, acCurDb, acBlkTblRec)
                                                End If
                                            End If
                                        Catch ex As Exception
                                        End Try
                                    Next
                                End If
                            End If
                        End If
                    Next
                    ' One commit covers every point and entry in the group.
                    acTrans.Commit()
                End Using
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Redraws the symbols for a single point. The handles this point recorded earlier are erased
    ''' first, and handles kept for other points are left alone.
    ''' </summary>
    Public Sub CreateOrUpdateForPoint(curPoint As BELVETECCogoPoint)
        If curPoint Is Nothing OrElse curPoint.pointDetails Is Nothing Then Exit Sub

        ' Erase any previously-created block references for this specific point,
        ' without clearing handles stored for other points.
        Try
            Dim earlyDoc = Core.Application.DocumentManager.MdiActiveDocument
            Dim earlyDb = earlyDoc.Database
            Using doclock = earlyDoc.LockDocument()
                Using tr = earlyDb.TransactionManager.StartTransaction()
                    ' Handle.ToString gives hexadecimal text, so each stored handle is parsed back
                    ' in base 16 before lookup.
                    For Each h As String In curPoint.multiSymbolHandles
                        Try
                            Dim lngVal As Long = Convert.ToInt64(h, 16)
                            Dim ahdl = New Handle(lngVal)
                            Dim objId As ObjectId
                            ' A handle that no longer resolves, or resolves to a null id, is
                            ' skipped. Erased objects are not reopened because openErased is
                            ' False.
                            If earlyDb.TryGetObjectId(ahdl, objId) AndAlso Not objId.IsNull Then
                                Dim ent = tr.GetObject(objId, OpenMode.ForWrite, False)
                                If Not ent Is Nothing Then ent.Erase()
                            End If
                        Catch
                            ' ignore individual handle errors
                        End Try
                    Next
                    ' This erase transaction commits on its own, before the drawing transaction
                    ' below starts.
                    tr.Commit()
                End Using
            End Using
        Catch
            ' ignore document/transaction errors
        End Try

        ' Clear handles list for this point only
        curPoint.multiSymbolHandles.Clear()

        ' ensure blocks are added to drawing
        Me.ensureBlocksAddedToDrawing()

        ' if Type filter present, ensure point matches
        If Not String.IsNullOrWhiteSpace(Me.Type) Then
            ' A blank or whitespace-only Type means no filter. Otherwise the comparison ignores
            ' case, so "tree" matches "Tree".
            Dim pointType As String = curPoint.style.returnPropertyValue("Type")
            If Not String.Equals(pointType, Me.Type, StringComparison.OrdinalIgnoreCase) Then Exit Sub
        End If

        ' ensure code format exists
        If curPoint.codeFormat Is Nothing Then Exit Sub

        ' Compared against ParamCount + 1 for each entry, as in createUpdate.
        Dim formatCnt As Integer = curPoint.codeFormat.getPropertyCount(curPoint.pointDetails.code)

        Dim acCurDoc As Document = Core.Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Database = acCurDoc.Database

        Using doclock = acCurDoc.LockDocument()
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                Dim acBlkTbl As BlockTable = DirectCast(acTrans.GetObject(acCurDb.BlockTableId, OpenMode.ForRead), BlockTable)
                Dim acBlkTblRec As BlockTableRecord = DirectCast(acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)

                ' iterate over symbol definitions
                For cnt As Integer = 0 To Me.SymbolList.Count - 1
                    Dim entry = Me.SymbolList(cnt)
                    ' Entries whose parameter count does not fit this point's code are skipped
                    ' before any parsing is done.
                    If entry.ParamCount + 1 <> formatCnt Then Continue For

                    Try
                        Dim blockName As String = entry.BlockName
                        Dim scale As Double = 1.0
                        Dim scaleZ As Double = 1.0
                        Dim drawBlock As Boolean = True
                        Dim matchCheck As Integer = 0

                        Dim fileFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(entry.DescFormat)
                        If fileFormat Is Nothing Then Continue For

                        Dim tempPoint As BELVETECCogoPoint = curPoint.clone
                        tempPoint.GUID = BELVETECUtilities.GenerateGUID
                        tempPoint.style = curPoint.style.clone
                        tempPoint.style.propertyList.Clear()
                        tempPoint.codeFormat = fileFormat.clone
                        For Each curProp As BELVETECCogoPointTypes.pointProperty In fileFormat.propertyList
                            Dim aProp As BELVETECCogoPointTypes.pointProperty = curProp.clone
                            tempPoint.style.propertyList.Add(aProp)
                        Next

                        fileFormat.setPropertyValuesFromCode(curPoint.pointDetails.code, tempPoint)

                        ' XY scale
                        If Not String.Equals(entry.XyScaleProp, "None", StringComparison.OrdinalIgnoreCase) AndAlso Not String.IsNullOrWhiteSpace(entry.XyScaleProp) Then
                            Dim vScale As String = tempPoint.style.returnPropertyValue(entry.XyScaleProp)
                            If IsNumeric(vScale) Then
                                scale = CDbl(vScale)
                            Else
                                matchCheck += 1
                            End If
                        Else
                            matchCheck += 1
                        End If

                        ' Z scale
                        If Not String.Equals(entry.ZScaleProp, "None", StringComparison.OrdinalIgnoreCase) AndAlso Not String.IsNullOrWhiteSpace(entry.ZScaleProp) Then
                            Dim vScale As String = tempPoint.style.returnPropertyValue(entry.ZScaleProp)
                            If IsNumeric(vScale) Then
                                scaleZ = CDbl(vScale)
                            Else
                                matchCheck += 1
                            End If
                        Else
                            matchCheck += 1
                        End If

                        ' Skipped only when both axes failed. A single usable axis still draws,
                        ' with the other axis at 1.
                        If matchCheck = 2 Then drawBlock = False
                        If Not drawBlock Then Continue For

                        ' determine layer: use entry layer if present, otherwise symbol group's LayerName
                        Dim layerToUse As String = If(String.IsNullOrWhiteSpace(entry.Layer), Me.LayerName, entry.Layer)

                        ' draw and add handle (pass explicit layer override)
                        Dim handleStr As String = drawBlockReturnHandle(curPoint, blockName, scale, scaleZ, acTrans, acCurDb, acBlkTblRec, layerToUse)
                        ' An empty string means nothing was drawn, because the XY scale was zero
                        ' or an error occurred, so nothing is recorded for the point.
                        If Not String.IsNullOrWhiteSpace(handleStr) Then curPoint.multiSymbolHandles.Add(handleStr)
                    Catch
                        ' ignore per-entry exceptions
                    End Try
                Next

                acTrans.Commit()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Block files are taken from the working folder when it is enabled and exists, otherwise from
    ''' the common folder's "Point Styles". Each block is loaded from
    ''' "&lt;folder&gt;\&lt;BlockName&gt;.dwg". A failure on one entry does not stop the others.
    ''' </summary>
    Private Sub ensureBlocksAddedToDrawing()
        Dim folderPath As String
        If BELVETECCogoPointStyleManager.useWorkingFolder = True AndAlso Directory.Exists(BELVETECCogoPointStyleManager.workingFolderPath) Then
            folderPath = BELVETECCogoPointStyleManager.workingFolderPath
        Else
            folderPath = zdat.filePaths.commonFolder & "Point Styles"
        End If
        For Each curBlockEntry As BELVETECMultiSymbolBlockEntry In Me.SymbolList
            Try
                AJEBCADUtilities.addBlocktoDrawing(folderPath & "\" & curBlockEntry.BlockName & ".dwg", curBlockEntry.BlockName)
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Draws nothing when the XY scale is zero. Any exception is swallowed, so a failed reference
    ''' adds no handle. regTable is not read.
    ''' </summary>
    Private Sub drawBlock(curPoint As BELVETECCogoPoint, blockName As String, scale As Double, scaleZ As Double, ByRef acTrans As Transaction, ByRef regTable As RegAppTable, ByRef acCurDb As Database, ByRef acBlkTblRec As BlockTableRecord)
        Try
            If Not scale = 0 Then
                Dim CannoScale As Double
                ' Annotation scale 1:50 has Scale 0.02, which gives a factor of 50. An XY scale of
                ' 2 then becomes 100 when UseDrawingScale is set.
                CannoScale = 1 / acCurDb.Cannoscale.Scale
                Dim oLoc As New Point3d(curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z)
                Dim acBlkTbl As BlockTable
                acBlkTbl = acTrans.GetObject(acCurDb.BlockTableId, OpenMode.ForWrite)
                Dim acBlockRef As New BlockReference(oLoc, acBlkTbl(blockName))
                ' Falls back to layer "0" when LayerName is not an existing layer.
                If AJEBCADUtilities.layerExist(Me.LayerName) = False Then
                    acBlockRef.Layer = "0"
                Else
                    acBlockRef.Layer = Me.LayerName
                End If
                If Me.UseDrawingScale = True Then
                    Dim curScale As New Scale3d(scale * CannoScale, scale * CannoScale, scaleZ)
                    acBlockRef.ScaleFactors = curScale
                Else
                    Dim curScale As New Scale3d(scale, scale, scaleZ)
                    acBlockRef.ScaleFactors = curScale
                End If
                acBlkTblRec.AppendEntity(acBlockRef)
                acTrans.AddNewlyCreatedDBObject(acBlockRef, True)
                ' Recorded so that a later delete, including the one at the start of createUpdate,
                ' can erase this reference.
                Me.BlockRefHandles.Add(acBlockRef.ObjectId.Handle.ToString)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Works like drawBlock, but the layer can be overridden and the new handle is returned as hex
    ''' text. The handle also goes into BlockRefHandles. The result is "" when the XY scale is zero
    ''' or any step throws.
    ''' </summary>
    Private Function drawBlockReturnHandle(curPoint As BELVETECCogoPoint, blockName As String, scaleXY As Double, scaleZ As Double, ByRef acTrans As Transaction, ByRef acCurDb As Database, ByRef acBlkTblRec As BlockTableRecord, layerOverride As String) As String
        Try
            If scaleXY = 0 Then Return ""
            Dim CannoScale As Double = 1 / acCurDb.Cannoscale.Scale
            Dim acBlkTbl As BlockTable = acTrans.GetObject(acCurDb.BlockTableId, OpenMode.ForWrite)
            Dim oLoc As New Point3d(curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z)
            Dim acBlockRef As New BlockReference(oLoc, acBlkTbl(blockName))
            ' A blank override falls back to LayerName. A layer that does not exist falls back to
            ' "0" below.
            Dim effectiveLayer As String = If(String.IsNullOrWhiteSpace(layerOverride), Me.LayerName, layerOverride)
            If AJEBCADUtilities.layerExist(effectiveLayer) = False Then
                acBlockRef.Layer = "0"
            Else
                acBlockRef.Layer = effectiveLayer
            End If
            If Me.UseDrawingScale = True Then
                Dim curScale As New Scale3d(scaleXY * CannoScale, scaleXY * CannoScale, scaleZ)
                acBlockRef.ScaleFactors = curScale
            Else
                Dim curScale As New Scale3d(scaleXY, scaleXY, scaleZ)
                acBlockRef.ScaleFactors = curScale
            End If
            acBlkTblRec.AppendEntity(acBlockRef)
            acTrans.AddNewlyCreatedDBObject(acBlockRef, True)
            Me.BlockRefHandles.Add(acBlockRef.ObjectId.Handle.ToString)
            Return acBlockRef.ObjectId.Handle.ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Erases every stored reference that still resolves, all in one transaction. A handle that
    ''' fails hex parsing throws to the outer Catch before Commit. The transaction then ends
    ''' uncommitted, so no erasures from that call are kept. BlockRefHandles is not cleared.
    ''' </summary>
    Public Sub delete()
        Dim acCurDb As Database
        acCurDb = Core.Application.DocumentManager.MdiActiveDocument.Database
        Dim doc = Core.Application.DocumentManager.MdiActiveDocument
        Dim doclock As DocumentLock = doc.LockDocument()
        Try
            Using acTrans As Transaction = Core.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction()
                For Each aHandleStr As String In Me.BlockRefHandles
                    Dim acObjId As ObjectId
                    Dim lngValue As Long
                    lngValue = Convert.ToInt64(aHandleStr, 16)
                    Dim ahdl = New Handle(lngValue)
                    If acCurDb.TryGetObjectId(ahdl, acObjId) Then
                        Try
                            ' A reference that cannot be opened or erased is skipped, and the loop
                            ' continues with the rest.
                            Dim acEnt As DBObject = acTrans.GetObject(acObjId, OpenMode.ForWrite)
                            acEnt.Erase()
                        Catch ex As Exception

                        End Try
                    End If
                Next
                acTrans.Commit()
            End Using
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Overwrites the settings from the dialog. PointGroupGUID keeps its old value when the
    ''' selected group name is not found. SymbolList is rebuilt from scratch, one entry per filled
    ''' grid row.
    ''' </summary>
    Public Sub setFromForm(curForm As AJEBfrmMultiPointSymbol)
        Me.Name = curForm.txtName.Text
        Me.Type = curForm.txtType.Text
        Me.LayerName = curForm.cboLayer.Text
        Me.UseDrawingScale = curForm.chkScale.Checked
        Dim curGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(curForm.cboPointGroups.Text)
        If Not curGroup Is Nothing Then
            Me.PointGroupGUID = curGroup.GUID
        End If
        Me.SymbolList.Clear()
        For Each curRow As DataGridViewRow In curForm.dgvMultiSymbols.Rows
            If curRow.IsNewRow Then
                'do nothing - blank row
            Else
                Dim paramCnt As Integer = 0
                ' An empty count cell is read as "0", and text that is not an integer leaves
                ' paramCnt at 0.
                Integer.TryParse((If(curRow.Cells(0).Value, "0")).ToString, paramCnt)

                Dim blockName As String = ""
                ' Each empty cell from column 1 to 5 becomes an empty string rather than Nothing.
                If Not curRow.Cells(1).Value Is Nothing Then blockName = curRow.Cells(1).Value.ToString()

                Dim layer As String = ""
                If Not curRow.Cells(2).Value Is Nothing Then layer = curRow.Cells(2).Value.ToString()

                Dim descFormat As String = ""
                If Not curRow.Cells(3).Value Is Nothing Then descFormat = curRow.Cells(3).Value.ToString()

                Dim scaleXyProp As String = ""
                If Not curRow.Cells(4).Value Is Nothing Then scaleXyProp = curRow.Cells(4).Value.ToString()

                Dim scaleZProp As String = ""
                If Not curRow.Cells(5).Value Is Nothing Then scaleZProp = curRow.Cells(5).Value.ToString()

                Dim newSymbol As New BELVETECMultiSymbolBlockEntry(blockName, layer, descFormat, scaleXyProp, scaleZProp, paramCnt)
                Me.SymbolList.Add(newSymbol)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fills the dialog from this object. Each grid row is created through setupRowForDGV so its
    ''' combo lists exist before values are set. The group combo is left untouched when the GUID
    ''' matches no group.
    ''' </summary>
    Public Sub setToForm(ByRef curForm As AJEBfrmMultiPointSymbol)
        curForm.txtName.Text = Me.Name
        curForm.txtType.Text = Me.Type
        curForm.cboLayer.Text = Me.LayerName
        curForm.chkScale.Checked = Me.UseDrawingScale
        Dim curGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroupGUID(Me.PointGroupGUID)
        If Not curGroup Is Nothing Then
            curForm.cboPointGroups.Text = curGroup.name
        End If

        curForm.dgvMultiSymbols.Rows.Clear()
        For Each curSymbol As BELVETECMultiSymbolBlockEntry In Me.SymbolList
            Dim curRow As DataGridViewRow = Me.setupRowForDGV(curForm.dgvMultiSymbols)
            If curRow Is Nothing Then
                'Do nothing
            Else
                curRow.Cells(0).Value = curSymbol.ParamCount
                curRow.Cells(1).Value = curSymbol.BlockName
                curRow.Cells(2).Value = curSymbol.Layer
                curRow.Cells(3).Value = curSymbol.DescFormat
                ' The scale combos are filled from the entry's format before cells 4 and 5 receive
                ' their values, so those values are among the cell's items.
                Me.setupScaleCombos(curSymbol.DescFormat, curRow)
                ' An empty scale property name is shown as "None", which the draw logic also
                ' treats as having no property.
                curRow.Cells(4).Value = If(String.IsNullOrEmpty(curSymbol.XyScaleProp), "None", curSymbol.XyScaleProp)
                curRow.Cells(5).Value = If(String.IsNullOrEmpty(curSymbol.ZScaleProp), "None", curSymbol.ZScaleProp)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Appends a row and returns the last row. The first cell starts as "Blank" and is then reset
    ''' to 0. Cells 1 to 5 must be combo box cells, because the casts throw otherwise.
    ''' </summary>
    Public Function setupRowForDGV(ByRef curDGV As DataGridView) As DataGridViewRow
        curDGV.Rows.Add("Blank")
        Dim curRow As DataGridViewRow = curDGV.Rows(curDGV.RowCount - 1)
        curRow.Cells(0).Value = 0
        Dim curBlockColumn As DataGridViewComboBoxCell = curRow.Cells(1)
        Dim curLayerColumn As DataGridViewComboBoxCell = curRow.Cells(2)
        Dim curFormatColumn As DataGridViewComboBoxCell = curRow.Cells(3)
        Dim xyScaleColumn As DataGridViewComboBoxCell = curRow.Cells(4)
        Dim ZSCaleColumn As DataGridViewComboBoxCell = curRow.Cells(5)
        Me.setupBlockandFormatCombos(curRow)
        Return curRow
    End Function
    ''' <summary>
    ''' Block names come from the same folder choice as ensureBlocksAddedToDrawing. The format list
    ''' is refilled only when at least one block file was found, and then only with formats whose
    ''' pointDescriptionType is True.
    ''' </summary>
    Public Sub setupBlockandFormatCombos(ByRef curRow As DataGridViewRow)
        Dim blockFolder As String
        If BELVETECCogoPointStyleManager.useWorkingFolder = True AndAlso Directory.Exists(BELVETECCogoPointStyleManager.workingFolderPath) Then
            blockFolder = BELVETECCogoPointStyleManager.workingFolderPath
        Else
            blockFolder = zdat.filePaths.commonFolder & "Point Styles"
        End If

        Dim curBlockColumn As DataGridViewComboBoxCell = curRow.Cells(1)
        Dim curLayerColumn As DataGridViewComboBoxCell = curRow.Cells(2)
        Dim curFormatColumn As DataGridViewComboBoxCell = curRow.Cells(3)
        ' Layer choices are loaded into cell 2 by PopulateCADLayersDGV.
        BELVETECUtilities.PopulateCADLayersDGV(curLayerColumn)
        Dim blocks As List(Of String) = Me.getBlocks(blockFolder)
        curBlockColumn.Items.Clear()
        For Each aBlockname In blocks
            Try
                curBlockColumn.Items.Add(aBlockname)
            Catch ex As Exception

            End Try
        Next
        If blocks.Count > 0 Then
            curFormatColumn.Items.Clear()
            For Each curFile As BELVETECPointFileFormat In BELVETECPointFileFormatManager.fileFormats
                If curFile.pointDescriptionType Then
                    Try
                        curFormatColumn.Items.Add(curFile.name)
                        ' In VB an unset (Nothing) cell value compares equal to "", so the first
                        ' listed description format becomes the default selection.
                        If curFormatColumn.Value = "" Then curFormatColumn.Value = curFile.name
                    Catch ex As Exception

                    End Try
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Lists only the top-level files of dirPath. The extension check ignores case.
    ''' DirectoryInfo.GetFiles throws when the folder does not exist.
    ''' </summary>
    Public Function getBlocks(dirPath As String) As List(Of String)
        Dim result As New List(Of String)
        Dim acDir As New System.IO.DirectoryInfo(dirPath)
        Dim acFiles() As FileInfo
        acFiles = acDir.GetFiles
        Dim acFile As FileInfo
        For Each acFile In acFiles
            ' The length test excludes a file named only ".dwg". Removing the last four characters
            ' turns "Tree.DWG" into "Tree".
            If acFile.Name.Length > 4 Then
                If acFile.Extension.ToUpper = ".DWG" Then
                    result.Add(acFile.Name.ToString.Substring(0, acFile.Name.ToString.Length - 4))
                End If
            End If
        Next
        Return result
    End Function
    ''' <summary>
    ''' Leaves both scale cells unchanged when the format name is unknown. Otherwise both lists are
    ''' rebuilt as "None" followed by each column's propertyName, and both selections start at
    ''' "None".
    ''' </summary>
    Public Sub setupScaleCombos(descFormat As String, ByRef curRow As DataGridViewRow)
        Dim curFileFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(descFormat)
        If curFileFormat Is Nothing Then
            Exit Sub
        End If
        Dim xyScaleColumn As DataGridViewComboBoxCell = curRow.Cells(4)
        Dim zscaleColumn As DataGridViewComboBoxCell = curRow.Cells(5)
        xyScaleColumn.Items.Clear()
        zscaleColumn.Items.Clear()
        xyScaleColumn.Items.Add("None")
        zscaleColumn.Items.Add("None")
        xyScaleColumn.Value = "None"
        zscaleColumn.Value = "None"
        For Each curColumn As BELVETECCogoPointTypes.fileColumnProperty In curFileFormat.ColumnList
            Try
                xyScaleColumn.Items.Add(curColumn.propertyName)
                zscaleColumn.Items.Add(curColumn.propertyName)
                If String.IsNullOrEmpty(CStr(xyScaleColumn.Value)) Then xyScaleColumn.Value = curColumn.propertyName
                If String.IsNullOrEmpty(CStr(zscaleColumn.Value)) Then zscaleColumn.Value = curColumn.propertyName
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' An .msf file is plain lines. A V2 file starts with "MSF|&lt;version&gt;", then name,
    ''' group name, layer, type and entry count. Each entry then has six lines: count, block,
    ''' layer, format, XY property, Z property.
    ''' </summary>
    Public Shared MSF_HEADER_PREFIX As String = "MSF|"
    ''' <summary>
    ''' A version 1 file has no header line, and its first line is the name.
    ''' </summary>
    Public Shared MSF_VERSION_V1 As Integer = 1
    Public Shared MSF_VERSION_V2 As Integer = 2
    Public Shared MSF_VERSION As Integer = MSF_VERSION_V2

    ' Load from .msf file
    Public Shared Function LoadFromMsf(path As String) As BELVETECMultiPointSymbol
        If String.IsNullOrWhiteSpace(path) OrElse Not File.Exists(path) Then Return Nothing

        Dim result As New BELVETECMultiPointSymbol()

        Using sr As New StreamReader(path)
            ' Read possible header
            Dim firstLine As String = sr.ReadLine()
            Dim detectedVersion As Integer = 1
            Dim nameLine As String
            Dim symbolCount As Integer

            ' The prefix match ignores case. "MSF|2" gives version 2, and "msf|x" also gives 2
            ' because unparsable versions default to V2. A first line such as "Trees" makes the
            ' file version 1, with "Trees" as the name.
            If firstLine IsNot Nothing AndAlso firstLine.StartsWith(MSF_HEADER_PREFIX, StringComparison.OrdinalIgnoreCase) Then
                ' versioned file
                Dim verPart As String = firstLine.Substring(MSF_HEADER_PREFIX.Length).Trim()
                If Not Integer.TryParse(verPart, detectedVersion) Then detectedVersion = MSF_VERSION_V2
                nameLine = sr.ReadLine()
            Else
                ' legacy file: firstLine is actually the name
                detectedVersion = 1
                nameLine = firstLine
            End If

            ' populate properties in legacy order
            result._name = nameLine
            ' The file stores a group name, which is turned into that group's GUID. An unknown
            ' name leaves the GUID as Nothing.
            result._pointGroupGUID = BELVETECCogoPointManager.returnPointGroup(sr.ReadLine())?.GUID
            result._layerName = sr.ReadLine()
            result._type = sr.ReadLine()

            symbolCount = 0
            ' A missing or non-numeric count leaves symbolCount at 0, so no entries are read.
            Integer.TryParse(sr.ReadLine(), symbolCount)

            For cnt As Integer = 0 To symbolCount - 1
                ' Any version of 2 or higher is read with the six-line V2 entry layout.
                If detectedVersion >= MSF_VERSION_V2 Then
                    ' Past the end of the file ReadLine returns Nothing, so later fields are
                    ' Nothing and counts read through SafeInt become 0.
                    Dim paramCnt As Integer = SafeInt(sr.ReadLine())
                    Dim blockName As String = sr.ReadLine()
                    Dim layer As String = sr.ReadLine()
                    Dim descFormat As String = sr.ReadLine()
                    Dim xyScaleProp As String = sr.ReadLine()
                    Dim zScaleProp As String = sr.ReadLine()

                    Dim entry As New BELVETECMultiSymbolBlockEntry(blockName, layer, descFormat, xyScaleProp, zScaleProp, paramCnt)
                    result._symbolList.Add(entry)
                Else
                    ' legacy entry: Count, Block, Format, XYScale, ZScale
                    Dim paramCnt As Integer = SafeInt(sr.ReadLine())
                    Dim blockName As String = sr.ReadLine()
                    Dim descFormat As String = sr.ReadLine()
                    Dim xyScaleProp As String = sr.ReadLine()
                    Dim zScaleProp As String = sr.ReadLine()
                    ' Version 1 entries have no layer line, so the layer is empty and the draw
                    ' methods fall back to LayerName.
                    Dim entry As New BELVETECMultiSymbolBlockEntry(blockName, "", descFormat, xyScaleProp, zScaleProp, paramCnt)
                    result._symbolList.Add(entry)
                End If
            Next
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Returns 0 for Nothing or for text that is not an integer, since TryParse leaves v at 0 when
    ''' parsing fails.
    ''' </summary>
    Private Shared Function SafeInt(s As String) As Integer
        Dim v As Integer = 0
        Integer.TryParse(s, v)
        Return v
    End Function

End Class
