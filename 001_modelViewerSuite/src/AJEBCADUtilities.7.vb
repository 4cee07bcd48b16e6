' Turns tracked AJEBCADEntity records into drawing objects in the active AutoCAD document, saves
' the plugin's settings and entity list to a text file, and removes tagged drawing objects that
' the list no longer tracks. Each created polyline, hatch and block reference gets "AJEBCSD"
' XData, and it is by that tag that deleteNotFoundCADEnts finds objects. Handles are kept as
' hexadecimal strings: Handle.ToString output is written by saveCAD and turned back into an
' ObjectId by returnObjectID. The shared CADEntities list links creation, saving, layer listing
' and deletion, and returnCADLayers can refill it through loadCAD.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Application = Autodesk.AutoCAD.ApplicationServices.Core.Application

Partial Public Class AJEBCADUtilities

    ''' <summary>
    ''' Builds drawing objects for one entity in two independent passes, one for polyline types and
    ''' one for "3dObject". ByRef is needed because the new ObjectIds, and for offset polygons the
    ''' sign-adjusted _Offset, are written back onto curEntity.
    ''' </summary>
    Private Shared Sub createEntity(ByRef curEntity As AJEBCADEntity)
        Dim acBlkTbl As BlockTable
        Dim acBlkTblRec As BlockTableRecord
        Dim acHatch As Hatch
        Dim acRegAppTbl As RegAppTable
        Dim acObjBlkTbl As BlockTable
        Dim acObjBlkTblRec As BlockTableRecord

        ' An empty _Type is treated like the polyline types, so an untyped entity is drawn as a
        ' polyline too.
        If curEntity._Type = "LineMarking" Or curEntity._Type = "SightDistance" Or curEntity._Type = "MeshExtents" Or curEntity._Type = "" Or curEntity._Type = "MeshAreas" Then
            Dim doc As Document = Application.DocumentManager.MdiActiveDocument
            Dim db As Database = doc.Database


            ' The document is locked because the code writes to model space from outside a command
            ' context.
            Using doc.LockDocument
                Using trans As Transaction = db.TransactionManager.StartTransaction
                    acBlkTbl = trans.GetObject(db.BlockTableId, OpenMode.ForRead)
                    ' Model space is opened ForWrite because every new entity is appended to it.
                    acBlkTblRec = trans.GetObject(acBlkTbl.Item(BlockTableRecord.ModelSpace), OpenMode.ForWrite)

                    ' count is the vertex index, so vertices keep the order of _PointList and each
                    ' new one is appended at the end.
                    Dim count As Integer = 0
                    Using plView_Extent As New Polyline
                        For Each curPoint As ardLibraries.BELVETECGeom.point In curEntity._PointList
                            plView_Extent.AddVertexAt(count, New Point2d(curPoint.X, curPoint.Y), 0, 0, 0)
                            count += 1
                        Next

                        ' When _isClosed is set, AutoCAD adds the closing segment from the last
                        ' vertex back to the first.
                        If curEntity._isClosed Then
                            plView_Extent.Closed = True
                        End If
                        plView_Extent.Layer = curEntity._Layer
                        acRegAppTbl = trans.GetObject(db.RegAppTableId, OpenMode.ForRead)
                        ' The XData application name must be registered in the RegApp table before
                        ' XData can use it, so it is created on first use inside this transaction.
                        If acRegAppTbl.Has("AJEBCSD") = False Then
                            acRegAppTbl.UpgradeOpen()

                            Dim acRegAppTblRec As New RegAppTableRecord
                            acRegAppTblRec.Name = "AJEBCSD"
                            acRegAppTbl.Add(acRegAppTblRec)
                            trans.AddNewlyCreatedDBObject(acRegAppTblRec, True)
                        End If
                        ' Code 1001 holds the registered application name and code 1070 holds a
                        ' 16-bit integer, so this tags the polyline for later lookup by
                        ' GetXDataForApplication.
                        plView_Extent.XData = New ResultBuffer(New TypedValue() {New TypedValue(1001, "AJEBCSD"), New TypedValue(1070, 100)})

                        acBlkTblRec.AppendEntity(plView_Extent)
                        trans.AddNewlyCreatedDBObject(plView_Extent, True)
                        ' _ObjectID always refers to the original polyline, even when the offset
                        ' branch below erases it.
                        curEntity._ObjectID = plView_Extent.ObjectId
                        ' The handle string starts as the original polyline's handle and is
                        ' replaced only if an offset curve is actually added.
                        Dim createdPolyinewHandle As String = plView_Extent.Handle.ToString
                        ' In offset mode the original outline is replaced: only its handle (or the
                        ' offset curve's) is recorded in createdPolylineHandles, and the source
                        ' polyline is erased.
                        If curEntity._OffsetPoly Then
                            Dim windingNumber As Integer 'determine if the polygone is winding clockwise or anticlockwise. so that offset is correct size
                            polyWindingNumber(plView_Extent, windingNumber)

                            ' The sign of _Offset is set from the winding so the result lands on
                            ' the intended side. Winding 1 keeps the sign (offset -2 stays -2, 3
                            ' stays 3), and any other winding flips it (-2 becomes 2, 3 becomes
                            ' -3).
                            If curEntity._Offset < 0 Then
                                curEntity._Offset = Math.Abs(curEntity._Offset)
                                If windingNumber = 1 Then
                                    curEntity._Offset = -curEntity._Offset
                                Else
                                    curEntity._Offset = curEntity._Offset
                                End If

                            Else
                                curEntity._Offset = Math.Abs(curEntity._Offset)
                                If windingNumber = 1 Then
                                    curEntity._Offset = curEntity._Offset
                                Else
                                    curEntity._Offset = -curEntity._Offset
                                End If
                            End If
                            ' A zero offset skips GetOffsetCurves, so the erased original's handle
                            ' is the one recorded.
                            If curEntity._Offset <> 0 Then
                                Dim offsetCurves As DBObjectCollection = plView_Extent.GetOffsetCurves(curEntity._Offset)
                                Dim firstLine As Boolean = True 'so we know if we are creating the first outside edge of the polygon which is kept at its original location.
                                ' GetOffsetCurves can return several curves, but only the first is
                                ' appended to model space; the rest are never added to the
                                ' database.
                                For Each offsetEntity As Entity In offsetCurves
                                    If firstLine Then
                                        acBlkTblRec.AppendEntity(offsetEntity)
                                        trans.AddNewlyCreatedDBObject(offsetEntity, True)
                                        createdPolyinewHandle = offsetEntity.Handle.ToString
                                        firstLine = False
                                    End If
                                Next
                            End If

                            ' The source polyline is erased only inside offset mode; without an
                            ' offset it stays in the drawing.
                            plView_Extent.Erase()
                            createdPolylineHandles.Add(createdPolyinewHandle)
                        End If

                        Try
                            ' Any exception during hatch creation is caught here, so the polyline
                            ' is still committed without a hatch.
                            If curEntity._isHatched Then
                                Dim ids As New ObjectIdCollection
                                ids.Add(plView_Extent.ObjectId)
                                acHatch = New Hatch
                                ' The hatch is appended and registered in the transaction before
                                ' Associative and AppendLoop are set. An associative boundary link
                                ' needs a hatch that is already in the database.
                                acBlkTblRec.AppendEntity(acHatch)
                                trans.AddNewlyCreatedDBObject(acHatch, True)

                                acHatch.SetDatabaseDefaults()
                                acHatch.SetHatchPattern(HatchPatternType.PreDefined, "solid")
                                acHatch.Associative = True
                                ' The external loop is the polyline's ObjectId, so the hatch
                                ' follows the polyline's outline and closure.
                                acHatch.AppendLoop(HatchLoopTypes.External, ids)
                                acHatch.Layer = curEntity._Layer

                                acRegAppTbl = trans.GetObject(db.RegAppTableId, OpenMode.ForRead)
                                If acRegAppTbl.Has("AJEBCSD") = False Then
                                    acRegAppTbl.UpgradeOpen()

                                    Dim acHatchRegAppTblRec As New RegAppTableRecord
                                    acHatchRegAppTblRec.Name = "AJEBCSD"
                                    acRegAppTbl.Add(acHatchRegAppTblRec)
                                    trans.AddNewlyCreatedDBObject(acHatchRegAppTblRec, True)
                                End If
                                ' The hatch gets the same application tag, and its id is stored in
                                ' _ObjectIDHatch, so deleteNotFoundCADEnts treats it as a tracked
                                ' object.
                                acHatch.XData = New ResultBuffer(New TypedValue() {New TypedValue(1001, "AJEBCSD"), New TypedValue(1070, 100)})
                                curEntity._ObjectIDHatch = acHatch.ObjectId

                            End If
                        Catch ex As Exception

                        End Try

                    End Using
                    ' Commit happens only after the inner Using has disposed the in-memory
                    ' Polyline wrapper; the database-resident object stays.
                    trans.Commit()
                End Using
            End Using

        End If


        ' If the first branch did not run, these variables are still Nothing and Dispose throws,
        ' which the empty Catch absorbs.
        Try
            acBlkTbl.Dispose()
            acBlkTblRec.Dispose()
            acHatch.Dispose()
            acRegAppTbl.Dispose()
        Catch ex As Exception

        End Try

        ' Places one block reference for a "3dObject" entity. Any failure, such as a block name
        ' missing from the block table, skips the whole insertion because the transaction is not
        ' committed.
        If curEntity._Type = "3dObject" Then
            Try
                Dim doc As Document = Application.DocumentManager.MdiActiveDocument
                Dim db As Database = doc.Database
                Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor
                Using doc.LockDocument
                    Using trans As Transaction = db.TransactionManager.StartTransaction
                        ' Only the first point of _PointList is used, as the insertion point with
                        ' Z set to 0. An empty list throws, and the Catch below absorbs it.
                        acObjBlkTbl = trans.GetObject(db.BlockTableId, OpenMode.ForWrite)

                        Dim Origin As Point3d  'create point datatype to use as orgin, bottom left

                        Origin = New Point3d(curEntity._PointList(0).X, curEntity._PointList(0).Y, 0)

                        Dim BlkRef As BlockReference  '(BlockTableId, Point3d)
                        ' The block table indexer resolves _BlockName to its BlockTableRecord id.
                        ' The block definition must already exist in this drawing.
                        BlkRef = New BlockReference(Origin, acObjBlkTbl(curEntity._BlockName))
                        BlkRef.Layer = curEntity._Layer

                        acRegAppTbl = trans.GetObject(db.RegAppTableId, OpenMode.ForRead)


                        If acRegAppTbl.Has("AJEBCSD") = False Then
                            acRegAppTbl.UpgradeOpen()

                            Dim acRegAppTblRec As New RegAppTableRecord
                            acRegAppTblRec.Name = "AJEBCSD"
                            acRegAppTbl.Add(acRegAppTblRec)
                            trans.AddNewlyCreatedDBObject(acRegAppTblRec, True)
                        End If
                        BlkRef.XData = New ResultBuffer(New TypedValue() {New TypedValue(1001, "AJEBCSD"), New TypedValue(1070, 100)})

                        ' _Rotation is held in degrees and the block reference needs radians, so
                        ' 90 becomes about 1.5708.
                        BlkRef.Rotation = devDept.Geometry.Utility.DegToRad(curEntity._Rotation)

                        ' The reference is added to model space only after its layer, XData and
                        ' rotation are set.
                        acObjBlkTblRec = trans.GetObject(acObjBlkTbl.Item(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                        acObjBlkTblRec.AppendEntity(BlkRef)
                        trans.AddNewlyCreatedDBObject(BlkRef, True)
                        curEntity._ObjectID = BlkRef.ObjectId
                        trans.Commit()
                    End Using
                End Using
            Catch ex As Exception

            End Try

        End If

        ' Same cleanup as above: variables left as Nothing when this branch did not run make
        ' Dispose throw, and the exception is absorbed.
        Try
            acObjBlkTbl.Dispose()
            acRegAppTbl.Dispose()
            acObjBlkTblRec.Dispose()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Adds every text style name in the active drawing to the combo box, in symbol-table order,
    ''' and shows the first name as the current text. Existing items are not cleared, so repeated
    ''' calls add duplicates.
    ''' </summary>
    Public Shared Sub populateTextStyles(ByRef curCombo As ComboBox)
        Dim first As Boolean = True
        Dim doc As Document = Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor

        'Open the Transaction Manager
        Using tr As Transaction = db.TransactionManager.StartTransaction
            Dim acTt As SymbolTable = tr.GetObject(db.TextStyleTableId, OpenMode.ForRead)

            For Each acObjectId As ObjectId In acTt
                ' Records are only read, so no lock or commit is needed for these read-only opens.
                Dim acTtr As TextStyleTableRecord = tr.GetObject(acObjectId, OpenMode.ForRead)

                curCombo.Items.Add(acTtr.Name)
                If first Then
                    curCombo.Text = acTtr.Name
                    first = False
                End If


            Next

        End Using

    End Sub

    ''' <summary>
    ''' Forces every "_ARD_Drawing" block reference in the drawing to redraw.
    ''' </summary>
    Public Shared Sub updateScreen()
        ' Get the current document and database
        Dim doc As Document = Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim ed As Editor = doc.Editor
        Using doc.LockDocument
            ' Start a transaction
            Using tr As Transaction = db.TransactionManager.StartTransaction
                ' Get the block table
                Dim acBlkTbl As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)

                ' Create a filter for blocks named '_ARD_Drawing'
                Dim filter() As TypedValue = New TypedValue() {New TypedValue(DxfCode.Start, "INSERT"), New TypedValue(DxfCode.BlockName, "_ARD_Drawing")}
                ' The filter matches only INSERT entities (block references) whose block name is
                ' "_ARD_Drawing"; SelectAll searches the whole drawing without user input.
                Dim selFilter As New SelectionFilter(filter)

                ' Select the objects
                Dim acSSPrompt As PromptSelectionResult = ed.SelectAll(selFilter)

                ' Process the selected block references
                If acSSPrompt.Status = PromptStatus.OK Then
                    Dim acSSet As SelectionSet = acSSPrompt.Value
                    For Each SelectedObject As SelectedObject In acSSet
                        Dim blkRef As BlockReference = tr.GetObject(SelectedObject.ObjectId, OpenMode.ForWrite)

                        ' RecordGraphicsModified flags the reference's graphics as changed, so it
                        ' is regenerated once the transaction commits.
                        blkRef.RecordGraphicsModified(True)
                    Next
                Else
                    ed.WriteMessage(vbLf & "No instances of '_ARD_Drawing' found.")
                End If

                ' Commit the transaction
                tr.Commit()
            End Using
            ' The graphics flush and screen update run after the commit so the redraw shows the
            ' committed changes.
            db.TransactionManager.QueueForGraphicsFlush()
            Application.UpdateScreen()
        End Using
    End Sub

    ''' <summary>
    ''' Writes one value per line in a fixed order. With SettingsOnly False the fileName argument is
    ''' replaced by the data folder's "VisCAD2.txt" and the entity list is appended; with
    ''' SettingsOnly True only the settings go to the given fileName.
    ''' </summary>
    Public Shared Sub saveCAD(ByVal SettingsOnly As Boolean, Optional fileName As String = "")
        If SettingsOnly = False Then fileName = ardLibraries.modPublics.zdat.filePaths.datafolder + "VisCAD2.txt"

        Dim sw_OutputFile As New IO.StreamWriter(fileName)
        Try
            sw_OutputFile.WriteLine(AutoUpdate)
            sw_OutputFile.WriteLine(OutputLinemarking)
            sw_OutputFile.WriteLine(OutputSightDistance)
            sw_OutputFile.WriteLine(OutputObjects)
            sw_OutputFile.WriteLine(SightDistanceOutput._VisibleLayer)
            sw_OutputFile.WriteLine(SightDistanceOutput._ObstructedLayer)
            ' The sight table count is written minus one, so three tables write 2. Each table then
            ' writes a name line and an output line.
            sw_OutputFile.WriteLine(SightDistanceOutput.sightTableList.Count - 1)
            For Each table As BELVETECSightTableCADEntry In SightDistanceOutput.sightTableList
                sw_OutputFile.WriteLine(table.name)
                sw_OutputFile.WriteLine(table.outputCAD)
            Next

            ' Line marking and object sections write the full Count before their records, with
            ' three and five lines per record.
            sw_OutputFile.WriteLine(LineMarkingOutput.Count)
            For Each OutputCAD As AJEBLMOutput In LineMarkingOutput
                sw_OutputFile.WriteLine(OutputCAD._Layer)
                sw_OutputFile.WriteLine(OutputCAD._Output)
                sw_OutputFile.WriteLine(OutputCAD._Style)
            Next

            sw_OutputFile.WriteLine(ObjectOutput.Count)
            For Each OutputCAD As BELVETECObjectOutput In ObjectOutput
                sw_OutputFile.WriteLine(OutputCAD._BlockName)
                sw_OutputFile.WriteLine(OutputCAD._Layer)
                sw_OutputFile.WriteLine(OutputCAD._ObjectName)
                sw_OutputFile.WriteLine(OutputCAD._Output)
                sw_OutputFile.WriteLine(OutputCAD._Rotate)
            Next

            ' Each entity takes twelve lines: ten property and handle lines followed by one X and
            ' one Y.
            If SettingsOnly = False Then
                sw_OutputFile.WriteLine(CADEntities.Count)

                For Each acCADEnt As AJEBCADEntity In CADEntities
                    sw_OutputFile.WriteLine(acCADEnt._BlockName)
                    sw_OutputFile.WriteLine(acCADEnt._Created)
                    sw_OutputFile.WriteLine(acCADEnt._ID)
                    sw_OutputFile.WriteLine(acCADEnt._isClosed)
                    sw_OutputFile.WriteLine(acCADEnt._isHatched)
                    sw_OutputFile.WriteLine(acCADEnt._Layer)
                    sw_OutputFile.WriteLine(acCADEnt._NotFound)

                    ' Handles are written through Handle.ToString, which gives hexadecimal text;
                    ' returnObjectID parses that text back with base 16.
                    sw_OutputFile.WriteLine(acCADEnt._ObjectID.Handle)
                    sw_OutputFile.WriteLine(acCADEnt._ObjectIDHatch.Handle)

                    sw_OutputFile.WriteLine(acCADEnt._Type)
                    ' Only the first point of each point list is saved; an entity with no points
                    ' writes "0" for both X and Y.
                    If acCADEnt._PointList.Count > 0 Then
                        sw_OutputFile.WriteLine(acCADEnt._PointList.Item(0).X)
                        sw_OutputFile.WriteLine(acCADEnt._PointList.Item(0).Y)
                    Else
                        sw_OutputFile.WriteLine("0")
                        sw_OutputFile.WriteLine("0")
                    End If
                Next
            End If

        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            sw_OutputFile.Close()
        End Try

        ' The writer is closed here on the normal path. Any other exception type leaves the method
        ' before this point.
        Try 'make sure swOUtput file is closed
            sw_OutputFile.Close()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try

    End Sub

    ''' <summary>
    ''' Erases objects tagged with "AJEBCSD" XData that match no tracked entity, looking only on
    ''' layers used by CADEntities.
    ''' </summary>
    Public Shared Sub deleteNotFoundCADEnts()
        Dim DeletedEnts As Integer
        Dim doc As Document = Application.DocumentManager.MdiActiveDocument
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor

        Dim layerList As New List(Of String)
        ' False means the layer list comes from CADEntities as it is in memory, without reloading
        ' from file.
        layerList = returnCADLayers(False)

        For Each layer As String In layerList
            Dim ids As ObjectIdCollection = BELVETECUtilities.GetEntitiesOnLayer(layer)
            For Each idBoxed In ids
                Dim id As ObjectId = idBoxed
                Try


                    ' Each object gets its own transaction, so a failure on one object is caught
                    ' and the loop moves on to the next.
                    Dim objTransaction As Transaction = db.TransactionManager.StartTransaction()
                    Using (objTransaction)
                        Dim obj As DBObject = objTransaction.GetObject(id, OpenMode.ForWrite)
                        ' A Nothing result means the object has no "AJEBCSD" XData. Such objects
                        ' are left alone even when they sit on a tracked layer.
                        Dim rb As ResultBuffer = obj.GetXDataForApplication("AJEBCSD")
                        If Not IsNothing(rb) Then

                            Dim entExists As Boolean = False
                            ' An object is kept if its handle equals either the _ObjectID or the
                            ' _ObjectIDHatch of any tracked entity, so both the outline and its
                            ' hatch survive.
                            For Each ent As AJEBCADEntity In CADEntities
                                If obj.ObjectId.Handle.Value = ent._ObjectID.Handle.Value Then
                                    entExists = True
                                End If
                                If obj.ObjectId.Handle.Value = ent._ObjectIDHatch.Handle.Value Then
                                    entExists = True
                                End If


                            Next
                            ' DeletedEnts counts the erased objects. It is not returned or shown.
                            If Not entExists Then
                                DeletedEnts += 1
                                obj.Erase(True)
                            End If

                        End If
                        objTransaction.Commit()
                    End Using

                Catch ex As Exception

                End Try
            Next

        Next

    End Sub
    ''' <summary>
    ''' Returns each distinct layer name from CADEntities in order of first appearance. For example,
    ''' entities on A, B, A give A, B. If an exception occurs, the function ends without a list and
    ''' returns Nothing.
    ''' </summary>
    Public Shared Function returnCADLayers(ReLoadCADFile As Boolean) As List(Of String)
        ' Passing True reloads CADEntities through loadCAD first, so the layers reflect the saved
        ' file.
        If ReLoadCADFile Then loadCAD(False, "")
        Try
            Dim CadLayerList As New List(Of String)
            For Each cadEnt As AJEBCADEntity In CADEntities
                Dim curlayer As String = cadEnt._Layer
                If Not CadLayerList.Contains(curlayer) Then CadLayerList.Add(curlayer)

            Next
            Return CadLayerList
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Turns a hexadecimal handle string, as written by saveCAD, into an ObjectId in the active
    ''' drawing. objectExists reports whether the lookup succeeded.
    ''' </summary>
    Public Shared Function returnObjectID(handleAsString As String, ByRef objectExists As Boolean) As ObjectId
        objectExists = True
        Try
            Dim doc As Document = Application.DocumentManager.MdiActiveDocument
            Dim db As Database = doc.Database
            Dim objectID As ObjectId
            ' The string is parsed in base 16, so "2A" becomes the handle value 42.
            Dim longHandle As Long = Convert.ToInt64(handleAsString, 16)
            Dim AsHandle As Handle = New Handle(longHandle)
            ' TryGetObjectId fails instead of throwing when no object has this handle. Return
            ' Nothing then gives the default (null) ObjectId.
            If db.TryGetObjectId(AsHandle, objectID) Then
                objectExists = True
                Return objectID
            Else
                objectExists = False
                Return Nothing
            End If

        Catch ex As Exception
            objectExists = False
            Exit Function
        End Try

    End Function

End Class
