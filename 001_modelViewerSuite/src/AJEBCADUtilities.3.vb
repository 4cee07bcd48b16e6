' Connects the active AutoCAD drawing to the program's own geometry types. Selection helpers
' prompt the user and return object ids or a layer name. Layer readers walk every entity that
' BELVETECUtilities.GetEntitiesOnLayer returns for a named layer, and turn lightweight polyline or
' line geometry into devDept segments, BELVETECGeom points, segments and arcs, or extrusion items.
' Each method opens and ends its own transaction, so callers need no open transaction. insertImage
' is the only method that opens objects for write: it adds a raster image definition and a raster
' image to model space.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports System.Windows
Imports Microsoft.VisualBasic
Imports ardLibraries
Imports devDept.Graphics
Imports devDept.Geometry

Partial Public Class AJEBCADUtilities

    ''' <summary>
    ''' Prompts for a selection and keeps the ids of objects that open as a lightweight Polyline or
    ''' a Polyline3d. Other types, including Polyline2d and Line, are dropped. If the user cancels
    ''' or the prompt fails, the status is not OK and an empty list is returned.
    ''' </summary>
    Public Shared Function selectPolylines() As List(Of ObjectId)

        Dim returnList As New List(Of ObjectId)
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim ed As Editor = doc.Editor
        Using acTrans As Transaction = db.TransactionManager.StartTransaction()
            Dim selectionResult As PromptSelectionResult = ed.GetSelection
            If selectionResult.Status = PromptStatus.OK Then
                Dim selectionSet As SelectionSet = selectionResult.Value
                For Each objectSE As SelectedObject In selectionSet
                    If (Not IsDBNull(objectSE)) Then


                        ' Objects are opened for read only, so the commit below changes nothing in
                        ' the drawing.
                        Dim curObject As DBObject = acTrans.GetObject(objectSE.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                        If (TypeOf curObject Is Autodesk.AutoCAD.DatabaseServices.Polyline) Or (TypeOf curObject Is Autodesk.AutoCAD.DatabaseServices.Polyline3d) Then
                            returnList.Add(objectSE.ObjectId)
                        End If


                    End If


                Next
                acTrans.Commit()
            End If
        End Using

        Return returnList

    End Function

    ''' <summary>
    ''' Returns the layer of the first non-null object in the user's selection. The Return inside
    ''' the loop ignores every later object. If the prompt is cancelled, returnLayerName is never
    ''' assigned and the String default, Nothing, comes back.
    ''' </summary>
    Public Shared Function selectLayer() As String
        Dim returnLayerName As String
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim ed As Editor = doc.Editor
        Dim selectedObjectID As ObjectId
        Using acTrans As Transaction = db.TransactionManager.StartTransaction()
            Dim selectionResult As PromptSelectionResult = ed.GetSelection
            If selectionResult.Status = PromptStatus.OK Then
                Dim selectionSet As SelectionSet = selectionResult.Value
                For Each objectSE As SelectedObject In selectionSet
                    If (Not IsDBNull(objectSE)) Then

                        selectedObjectID = objectSE.ObjectId

                        ' GetObject returns a DBObject, and it is narrowed to Entity here to read
                        ' Layer. Selected objects are entities, so the cast holds for anything
                        ' picked in the editor.
                        Dim curObject As Entity = acTrans.GetObject(objectSE.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                        returnLayerName = curObject.Layer

                        Return returnLayerName

                    End If


                Next
                acTrans.Commit()
            End If
        End Using

        Return returnLayerName
    End Function

    ''' <summary>
    ''' No type check is made. The id of the first selected object of any kind is returned and found
    ''' is set True. When nothing is selected, the default ObjectId comes back with found False, so
    ''' callers must test found before using the id.
    ''' </summary>
    Public Shared Function selectPolyline(ByRef found As Boolean) As ObjectId
        found = False
        Dim selectedObjectID As ObjectId
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Dim ed As Editor = doc.Editor
        Using acTrans As Transaction = db.TransactionManager.StartTransaction()
            Dim selectionResult As PromptSelectionResult = ed.GetSelection
            If selectionResult.Status = PromptStatus.OK Then
                Dim selectionSet As SelectionSet = selectionResult.Value
                For Each objectSE As SelectedObject In selectionSet
                    If (Not IsDBNull(objectSE)) Then

                        selectedObjectID = objectSE.ObjectId
                        found = True
                        Exit For

                    End If


                Next
                acTrans.Commit()
            End If
        End Using

        Return selectedObjectID

    End Function


    ''' <summary>
    ''' Appends, without clearing, the vertices, straight segments and arc segments of a lightweight
    ''' polyline to the caller's three lists. A Polyline3d id, which selectPolylines can return,
    ''' fails the TryCast and adds nothing. Polylines with fewer than two vertices are skipped.
    ''' </summary>
    Public Shared Sub returnPolylineEntities(ByVal polylineObjectID As ObjectId, ByRef lineEntities As List(Of BELVETECGeom.segment), ByRef arcEntities As List(Of BELVETECGeom.arc), ByRef pointList As List(Of BELVETECGeom.point))

        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim acTrans As Transaction = db.TransactionManager.StartTransaction()
        Dim curObjectPOL As DBObject
        Using (acTrans)
            ' The single Try covers the whole loop. A failure part way leaves the lists holding
            ' only what was added before it.
            Try
                curObjectPOL = acTrans.GetObject(polylineObjectID, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                Dim pline As Autodesk.AutoCAD.DatabaseServices.Polyline = TryCast(curObjectPOL, Autodesk.AutoCAD.DatabaseServices.Polyline)
                If pline IsNot Nothing Then
                    If pline.NumberOfVertices > 1 Then
                        ' Each index adds one point. The segment type at an index describes how
                        ' that vertex joins the next, and only Line and Arc types add an entity.
                        ' Example: a closed rectangle of 4 vertices gives 4 points and 4 segments,
                        ' including the closing edge back to vertex 0.
                        For segIndex As Short = 0 To pline.NumberOfVertices - 1
                            Dim p2d As Autodesk.AutoCAD.Geometry.Point2d = pline.GetPoint2dAt(segIndex)
                            pointList.Add(New BELVETECGeom.point(p2d.X, p2d.Y))
                            If (pline.GetSegmentType(segIndex) = SegmentType.Line) Then
                                Dim curSeg As Autodesk.AutoCAD.Geometry.LineSegment2d = pline.GetLineSegment2dAt(segIndex)
                                Dim StartPoint As New BELVETECGeom.point(curSeg.StartPoint.X, curSeg.StartPoint.Y)
                                Dim endPoint As New BELVETECGeom.point(curSeg.EndPoint.X, curSeg.EndPoint.Y)
                                Dim curSegTwo As New BELVETECGeom.segment(StartPoint, endPoint)
                                lineEntities.Add(curSegTwo)
                            End If
                            If (pline.GetSegmentType(segIndex) = SegmentType.Arc) Then
                                Dim curSeg As Autodesk.AutoCAD.Geometry.CircularArc2d = pline.GetArcSegment2dAt(segIndex)
                                Dim StartPoint As New BELVETECGeom.point(curSeg.StartPoint.X, curSeg.StartPoint.Y)
                                Dim endPoint As New BELVETECGeom.point(curSeg.EndPoint.X, curSeg.EndPoint.Y)
                                Dim radius As Double = curSeg.Radius
                                ' The arc length is measured between the parameters of its own
                                ' start and end points. Example: a quarter circle of radius 2
                                ' gives about 3.1416 (pi times 2 divided by 2).
                                Dim curLength As Double = curSeg.GetLength(curSeg.GetParameterOf(curSeg.StartPoint), curSeg.GetParameterOf(curSeg.EndPoint))
                                Dim centerPoint As New BELVETECGeom.point(curSeg.Center.X, curSeg.Center.Y)
                                ' The constructor receives start, end, radius, length, the
                                ' clockwise flag and the centre, in that order. The direction
                                ' comes from the CircularArc2d as the polyline produced it.
                                Dim curArc As New BELVETECGeom.arc(StartPoint, endPoint, radius, curLength, curSeg.IsClockWise, centerPoint)
                                arcEntities.Add(curArc)
                            End If

                        Next

                    End If
                End If


            Catch ex As System.Exception

            End Try
        End Using

        ' Disposal errors are ignored here. This includes the case where GetObject threw and
        ' curObjectPOL was never assigned.
        Try
            curObjectPOL.Dispose()
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Computes the length as the absolute difference of the distances at the end and start
    ''' parameters. This works for any Curve subtype. Example: a line from (0,0) to (3,4) gives 5.
    ''' Any exception returns PositiveInfinity, so a failed curve compares as longer than every real
    ''' one.
    ''' </summary>
    Public Shared Function GetLength(curve As Curve) As Double

        Try
            Return Math.Abs(curve.GetDistanceAtParameter(curve.EndParam) -
                   curve.GetDistanceAtParameter(curve.StartParam))
        Catch
            Return Double.PositiveInfinity
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds curGroup.extrudeItems from the lightweight polylines on curGroup.layerName. The
    ''' list is cleared first, so entities that fail are simply absent from the result. Each
    ''' polyline with at least two vertices becomes one item carrying its winding, closed flag,
    ''' extrusion height and straight segments at Z = 0. Arc segments are not converted. Unlike
    ''' returnSegmentsfromLayer, no XTransform or YTransform shift is applied.
    ''' </summary>
    Public Shared Sub setupPolyLineExtrusions(ByRef curGroup As BELVETECVisPolylineExtrudeGroup)
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        ' The entity ids are gathered before the transaction starts, and each id is opened inside
        ' it.
        Dim ObjectIDs As ObjectIdCollection = BELVETECUtilities.GetEntitiesOnLayer(curGroup.layerName)
        Dim tr As Transaction = db.TransactionManager.StartTransaction()

        curGroup.extrudeItems.Clear()

        Dim curObject As DBObject
        Using tr
            For Each Item In ObjectIDs
                Dim objID As ObjectId
                objID = Item

                Try

                    curObject = tr.GetObject(objID, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                    Dim pline As Autodesk.AutoCAD.DatabaseServices.Polyline = TryCast(curObject, Autodesk.AutoCAD.DatabaseServices.Polyline)

                    Dim newExtrudeItem As New AJEVisPolylineExtrudeItem
                    If pline IsNot Nothing Then
                        If pline.NumberOfVertices > 1 Then
                            ' The winding is computed from the whole polyline by polyWindingNumber
                            ' and stored on the item before its segments are read.
                            polyWindingNumber(pline, newExtrudeItem.winding)
                            newExtrudeItem.closed = pline.Closed
                            For segIndex As Short = 0 To pline.NumberOfVertices - 1
                                If (pline.GetSegmentType(segIndex) = SegmentType.Line) Then
                                    Dim curSeg As Autodesk.AutoCAD.Geometry.LineSegment2d = pline.GetLineSegment2dAt(segIndex)
                                    Dim startPoint As New devDept.Geometry.Point3D(curSeg.StartPoint.X, curSeg.StartPoint.Y, 0)
                                    Dim endPoint As New devDept.Geometry.Point3D(curSeg.EndPoint.X, curSeg.EndPoint.Y, 0)
                                    startPoint.X = startPoint.X
                                    startPoint.Y = startPoint.Y
                                    endPoint.X = endPoint.X
                                    endPoint.Y = endPoint.Y
                                    ' The height is the same for every segment of one polyline,
                                    ' because it derives only from the polyline's Elevation. If
                                    ' the polyline has no straight segments, this line never runs
                                    ' and the item keeps its initial height.
                                    newExtrudeItem.extrudeHeight = BELVETECVisualisation.returnExaggeratedZ(pline.Elevation)
                                    newExtrudeItem.segmentsList.Add(New devDept.Geometry.Segment3D(startPoint, endPoint))
                                End If
                            Next

                            ' The item is added even when it collected no segments, for example a
                            ' polyline made only of arcs.
                            curGroup.extrudeItems.Add(newExtrudeItem)
                        End If
                    End If

                Catch ex As System.Exception

                End Try

            Next
        End Using


        Try
            curObject.Dispose()
        Catch ex As System.Exception

        End Try
    End Sub


    ''' <summary>
    ''' Appends straight segments from the lightweight polylines on a layer, as 3D segments at Z =
    ''' 0. Each segment is shifted by the viewer's XTransform and YTransform. Arcs are skipped, and
    ''' a failing entity is skipped without stopping the loop.
    ''' </summary>
    Public Shared Sub returnSegmentsfromLayer(ByVal Layer As String, ByRef segmentList As List(Of devDept.Geometry.Segment3D))

        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        Dim ObjectIDs As ObjectIdCollection = BELVETECUtilities.GetEntitiesOnLayer(Layer)
        Dim tr As Transaction = db.TransactionManager.StartTransaction()

        Dim curObject As DBObject
        Using tr
            For Each Item In ObjectIDs
                Dim objID As ObjectId
                objID = Item

                Try

                    curObject = tr.GetObject(objID, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                    Dim pline As Autodesk.AutoCAD.DatabaseServices.Polyline = TryCast(curObject, Autodesk.AutoCAD.DatabaseServices.Polyline)
                    If Not pline Is Nothing Then
                        For segIndex As Short = 0 To pline.NumberOfVertices - 1
                            If (pline.GetSegmentType(segIndex) = SegmentType.Line) Then
                                Dim curSeg As Autodesk.AutoCAD.Geometry.LineSegment2d = pline.GetLineSegment2dAt(segIndex)
                                Dim newStartPoint As New devDept.Geometry.Point3D(curSeg.StartPoint.X, curSeg.StartPoint.Y, 0)
                                Dim newEndPoint As New devDept.Geometry.Point3D(curSeg.EndPoint.X, curSeg.EndPoint.Y, 0)
                                ' Subtracting the transform moves drawing coordinates into the
                                ' viewer's local frame. Example: point (1000, 2000) with
                                ' XTransform 1000 and YTransform 1500 becomes (0, 500, 0).
                                newStartPoint.X = newStartPoint.X - BELVETECVisLocalMVSettings.XTransform
                                newStartPoint.Y = newStartPoint.Y - BELVETECVisLocalMVSettings.YTransform
                                newEndPoint.X = newEndPoint.X - BELVETECVisLocalMVSettings.XTransform
                                newEndPoint.Y = newEndPoint.Y - BELVETECVisLocalMVSettings.YTransform
                                segmentList.Add(New devDept.Geometry.Segment3D(newStartPoint, newEndPoint))
                            End If
                        Next
                    End If

                Catch ex As System.Exception

                End Try

            Next
        End Using


        Try
            curObject.Dispose()
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Collects the ids of every Polyline or Polyline3d on the layer. The transaction is only used
    ''' for reading, so it ends without a commit. Entities that fail to open are skipped.
    ''' </summary>
    Public Shared Function returnPolylinesFromLayer(layerName As String) As List(Of ObjectId)
        Dim results As New List(Of ObjectId)
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        Dim ObjectIDs As ObjectIdCollection = BELVETECUtilities.GetEntitiesOnLayer(layerName)
        Dim tr As Transaction = db.TransactionManager.StartTransaction()

        Dim curObject As DBObject
        Using tr
            For Each Item In ObjectIDs
                Dim objID As ObjectId
                objID = Item

                Try

                    curObject = tr.GetObject(objID, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                    If (TypeOf curObject Is Autodesk.AutoCAD.DatabaseServices.Polyline) Or (TypeOf curObject Is Autodesk.AutoCAD.DatabaseServices.Polyline3d) Then
                        ' curObject.ObjectId is the same id that was just opened.
                        results.Add(curObject.ObjectId)
                    End If

                Catch ex As System.Exception

                End Try

            Next
        End Using
        Return results
    End Function

    ''' <summary>
    ''' This overload is chosen when the caller passes a Segment2D list. Unlike the Segment3D
    ''' version, it reads Line entities rather than polylines, and it applies no XTransform or
    ''' YTransform shift. Results are appended without clearing the list.
    ''' </summary>
    Public Shared Sub returnSegmentsfromLayer(ByVal Layer As String, ByRef segmentList As List(Of devDept.Geometry.Segment2D))

        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
        Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        Dim ObjectIDs As ObjectIdCollection = BELVETECUtilities.GetEntitiesOnLayer(Layer)
        Dim tr As Transaction = db.TransactionManager.StartTransaction()

        Dim curObject As DBObject
        Using tr
            For Each Item In ObjectIDs
                Dim objID As ObjectId
                objID = Item

                Try

                    curObject = tr.GetObject(objID, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                    Dim curLine As Autodesk.AutoCAD.DatabaseServices.Line = TryCast(curObject, Autodesk.AutoCAD.DatabaseServices.Line)
                    If Not curLine Is Nothing Then

                        Dim startPoint As New devDept.Geometry.Point2D(curLine.StartPoint.X, curLine.StartPoint.Y)
                        Dim endPoint As New devDept.Geometry.Point2D(curLine.EndPoint.X, curLine.EndPoint.Y)
                        segmentList.Add(New devDept.Geometry.Segment2D(startPoint, endPoint))
                    End If

                Catch ex As System.Exception

                End Try

            Next
        End Using


        Try
            curObject.Dispose()
        Catch ex As System.Exception

        End Try
    End Sub



    ''' <summary>
    ''' Adds the image file as a new raster image in model space. It scales the image to Width by
    ''' Height drawing units, moves its position to Location at Z = 0, optionally rotates it by
    ''' rotationAngle degrees, and sends it to the bottom of the draw order. Only AutoCAD runtime
    ''' exceptions are caught and shown. Other exception types leave the method.
    ''' </summary>
    Public Shared Sub insertImage(ByVal Location As devDept.Geometry.Point2D, ByVal Width As Double, ByVal Height As Double, ByVal FileName As String, Optional ByVal rotationAngle As Double = 0)

        Try
            Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Database = acDoc.Database
            Dim oApp As Object = Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication
            ' The document is locked because the method writes to the database. A write made
            ' outside a command context needs this lock.
            Dim docLock As DocumentLock = acDoc.LockDocument

            ' Start a transaction
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()

                'Set the image name
                Dim ImageName As String = "AerialImage" & "_" & BELVETECUtilities.GenerateGUID
                ' The image name includes a freshly generated GUID. Each call therefore finds no
                ' existing entry under that name and creates a new definition, even for a file
                ' that was inserted before.
                Dim ImagePath As String = FileName

                'Image variables
                Dim imgDef As RasterImageDef
                ' bNeedsLoad is set only when this call creates the definition. It later decides
                ' whether that definition object is disposed after association.
                Dim bNeedsLoad As Boolean = False

                'Get the Imagedefinition dictionary 
                Dim imgDictID As ObjectId = RasterImageDef.GetImageDictionary(acCurDb)
                ' A drawing that has never held an image has no image dictionary, so one is
                ' created before it is opened.
                If imgDictID.IsNull Then
                    imgDictID = RasterImageDef.CreateImageDictionary(acCurDb) 'Create if not there
                End If

                'Open the Image Definition Dictionary for write
                Dim imgDict As DBDictionary = DirectCast(acTrans.GetObject(imgDictID, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite), DBDictionary)
                Dim acBlkTbl As BlockTable
                Dim acBlkTblRec As BlockTableRecord

                Dim imgDefId As ObjectId
                'If the image already exists in the drawing
                If imgDict.Contains(ImageName) Then

                    'Get the objectID's of the image
                    imgDefId = imgDict.GetAt(ImageName)

                    'Open the image 
                    imgDef = DirectCast(acTrans.GetObject(imgDefId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite), RasterImageDef)
                Else

                    'Create the image and add it to the drawing
                    Dim _ImgDef = New RasterImageDef()
                    _ImgDef.SourceFileName = ImagePath

                    imgDict.UpgradeOpen()

                    'Add to the dictionary
                    imgDefId = imgDict.SetAt(ImageName, _ImgDef)

                    'Load the newly added image
                    _ImgDef.Load()

                    'Add this to the transaction manager so that it can be accessed if need be
                    acTrans.AddNewlyCreatedDBObject(_ImgDef, True)

                    imgDef = _ImgDef
                    bNeedsLoad = True
                End If


                'Open the Blocktable for read
                acBlkTbl = DirectCast(acTrans.GetObject(acCurDb.BlockTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), BlockTable)

                'Open the model space in WRITE mode
                acBlkTblRec = DirectCast(acTrans.GetObject(acBlkTbl(BlockTableRecord.ModelSpace), Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite), BlockTableRecord)


                Using acRaster As New RasterImage()
                    'Associate the image to the _ImgDef
                    acRaster.ImageDefId = imgDefId

                    ' The raster must be appended and registered with the transaction before
                    ' reactors are enabled and it is associated with its definition.
                    acBlkTblRec.AppendEntity(acRaster)

                    acTrans.AddNewlyCreatedDBObject(acRaster, True)

                    ' We can only use the reactor after the raster is stored in the database
                    RasterImage.EnableReactors(True)

                    ' This association is what the enabled reactors rely on, so it follows the
                    ' database registration above.
                    acRaster.AssociateRasterDef(imgDef)

                    If bNeedsLoad Then
                        imgDef.Dispose()
                    End If


                    Dim InitialPosition As Autodesk.AutoCAD.Geometry.Point3d = acRaster.Orientation.Origin
                    ' Each factor is the requested size divided by the raster's current size.
                    ' Example: a requested Width of 500 over a current width of 250 gives a factor
                    ' of 2.
                    Dim ScaleFactorX = Width / acRaster.Width
                    Dim ScaleFactorY = Height / acRaster.Height

                    'Scale the object using the InitialPosition
                    Dim matrixValues = New Double() {ScaleFactorX, 0.0, 0.0, 0.0,
                                                    0.0, ScaleFactorY, 0.0, 0.0,
                                                    0.0, 0.0, 1.0, 0.0,
                                                    0.0, 0.0, 0.0, 1.0}

                    ' The matrix scales about the world origin, which also moves the image origin.
                    ' The next step restores the origin saved before scaling and keeps the scaled
                    ' axes.
                    Dim scalingMatrix = New Matrix3d(matrixValues)

                    'Set the orientation and transform the bound object accordingly
                    acRaster.TransformBy(scalingMatrix)

                    acRaster.Orientation = New CoordinateSystem3d(InitialPosition, acRaster.Orientation.Xaxis, acRaster.Orientation.Yaxis)


                    'Get the vector and the displacement
                    Dim imgPoint = New Autodesk.AutoCAD.Geometry.Point3d(acRaster.Position.X, acRaster.Position.Y, 0)
                    ' The vector runs from the image's current position to Location, with Z
                    ' dropped. Example: position (10, 5) and Location (100, 50) give the vector
                    ' (90, 45).
                    Dim displacementVector = imgPoint.GetVectorTo(New Autodesk.AutoCAD.Geometry.Point3d(Location.X, Location.Y, 0))

                    acRaster.TransformBy(Matrix3d.Displacement(displacementVector))


                    'Rotate if required
                    If rotationAngle <> 0 Then

                        ' The angle is converted from degrees to radians, so 90 becomes pi/2.
                        ' Changing Rotation can shift Position, so the displacement is measured
                        ' again and the image is moved back onto Location.
                        acRaster.Rotation = rotationAngle * (Math.PI / 180)

                        imgPoint = New Autodesk.AutoCAD.Geometry.Point3d(acRaster.Position.X, acRaster.Position.Y, 0)
                        displacementVector = imgPoint.GetVectorTo(New Autodesk.AutoCAD.Geometry.Point3d(Location.X, Location.Y, 0))

                        acRaster.TransformBy(Matrix3d.Displacement(displacementVector))
                    End If


                    'Push to the bottom of the draw order
                    Dim acEnt As Entity = TryCast(acTrans.GetObject(acRaster.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), Entity)
                    ' The draw order table belongs to the block that owns the raster, which is
                    ' model space here. The image is placed beneath the other entities in that
                    ' block.
                    Dim acBlockTR As BlockTableRecord = TryCast(acTrans.GetObject(acEnt.BlockId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), BlockTableRecord)
                    Dim drawOrderTable As DrawOrderTable = TryCast(acTrans.GetObject(acBlockTR.DrawOrderTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite), DrawOrderTable)
                    Dim objIDs As ObjectIdCollection = New ObjectIdCollection()

                    objIDs.Add(acRaster.ObjectId)

                    drawOrderTable.MoveToBottom(objIDs)



                End Using

                'Commit the changes
                acTrans.Commit()

            End Using


        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' The runtime exception is shown to the user and the method returns. Changes in the
            ' uncommitted transaction are not kept.
            MsgBox(ex.Message)
        End Try

    End Sub


End Class
