' Holds one water-drop path traced over a triangulated surface and renders it either in an Eyeshot
' design control or as AutoCAD entities. calculate makes sure a surface is available, building and
' indexing one from the stored surface name when none is passed, and then hands this instance to
' that surface to trace. draw turns SegmentList into a path with start and end markers, and in the
' CAD branches it records the entity handles. doesWaterDropCADEntitiesExists later uses those
' handles to check for the entities or erase them, so it depends on draw having run first.
Imports ardLibraries.modPublics
Imports ardLibraries.BELVETECGeom
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices

Public Class waterDrop
    ''' <summary>
    ''' Shared by every instance. The jig overwrites it with the cursor position on each update
    ''' before building a new waterDrop from it.
    ''' </summary>
    Public Shared curPoint As ardLibraries.BELVETECGeom.point
    Private _polyID As String
    Private _markerID As String
    ''' <summary>
    ''' Decides which polyline type doesWaterDropCADEntitiesExists opens through PolyID. draw resets
    ''' it to match the style it actually drew, so the default only holds before the first draw.
    ''' </summary>
    Private _is3dPoly As Boolean = True
    Private _startPoint As ardLibraries.BELVETECGeom.point
    Private _surfaceName As String
    Private _inModelViewer As Boolean = False
    ''' <summary>
    ''' A value of -1 means no triangle has been assigned. clone is the only shown code that sets a
    ''' real index.
    ''' </summary>
    Private _triIndex As Integer = -1
    Private _segmentList As New List(Of segment)
    ''' <summary>
    ''' With the default none, draw's CAD path takes the 3D polyline branch, because only poly2d
    ''' selects the 2D one.
    ''' </summary>
    Private _waterDropStyle As jalvotecEnums.waterDropStyle = jalvotecEnums.waterDropStyle.none
    Private _layerName As String
    Private _length As Double = 0


    ''' <summary>
    ''' Iteration cap used during interactive dragging. The jig converts it with CInt before passing
    ''' it to calculate.
    ''' </summary>
    Public Shared maxIterationsForJig As Double = 5000

    ''' <summary>
    ''' Stores settings only and traces nothing, so SegmentList stays empty until calculate runs.
    ''' draw does nothing while the list is empty.
    ''' </summary>
    Public Sub New(startPoint As ardLibraries.BELVETECGeom.point, surfaceName As String, Optional ByVal layerName As String = "0", Optional waterDropStyle As jalvotecEnums.waterDropStyle = jalvotecEnums.waterDropStyle.none, Optional inModelViewer As Boolean = False)
        Me.InModelViewer = inModelViewer
        Me.SurfaceName = surfaceName
        Me.StartPoint = startPoint
        Me._waterDropStyle = waterDropStyle
        Me._layerName = layerName
    End Sub

    ''' <summary>
    ''' Copies the start point, surface name, layer, style and viewer flag, and sets the given
    ''' triangle index. Segments, handles, Is3dPoly and Length are not copied, so the clone starts
    ''' with an empty path and its default flags.
    ''' </summary>
    Public Function clone(triIndex As Integer) As waterDrop
        Dim curWD = New waterDrop(Me.StartPoint, Me.SurfaceName, Me._layerName, Me._waterDropStyle, Me.InModelViewer)
        curWD.TriIndex = triIndex
        Return curWD
    End Function

    Public Property SegmentList As List(Of segment)
        Get
            Return _segmentList
        End Get
        Set(value As List(Of segment))
            _segmentList = value
        End Set
    End Property

    Public Property WaterDropStyle As jalvotecEnums.waterDropStyle
        Get
            Return _waterDropStyle
        End Get
        Set(value As jalvotecEnums.waterDropStyle)
            _waterDropStyle = value
        End Set
    End Property

    Public Property Length As Double
        Get
            Return _length
        End Get
        Set(value As Double)
            _length = value
        End Set
    End Property

    Public Property LayerName As String
        Get
            Return _layerName
        End Get
        Set(value As String)
            _layerName = value
        End Set
    End Property

    Public Property StartPoint As ardLibraries.BELVETECGeom.point
        Get
            Return _startPoint
        End Get
        Set(value As ardLibraries.BELVETECGeom.point)
            _startPoint = value
        End Set
    End Property

    Public Property TriIndex As Integer
        Get
            Return _triIndex
        End Get
        Set(value As Integer)
            _triIndex = value
        End Set
    End Property

    Public Property SurfaceName As String
        Get
            Return _surfaceName
        End Get
        Set(value As String)
            _surfaceName = value
        End Set
    End Property


    Public Property InModelViewer As Boolean
        Get
            Return _inModelViewer
        End Get
        Set(value As Boolean)
            _inModelViewer = value
        End Set
    End Property

    Public Property PolyID As String
        Get
            Return _polyID
        End Get
        Set(value As String)
            _polyID = value
        End Set
    End Property

    Public Property MarkerID As String
        Get
            Return _markerID
        End Get
        Set(value As String)
            Me._markerID = value
        End Set
    End Property

    Public Property Is3dPoly As Boolean
        Get
            Return _is3dPoly
        End Get
        Set(value As Boolean)
            Me._is3dPoly = value
        End Set
    End Property

    ''' <summary>
    ''' curSurface is ByRef, so a surface built here is written back to the caller's variable. Later
    ''' calls can then reuse it instead of converting the named surface again.
    ''' </summary>
    Public Sub calculate(ByRef curSurface As katoSurface, Optional maxIterations As Integer = 5000)
        ' The stored surface name decides which converter runs: names that iscivil3d recognises
        ' use the Civil 3D converter, and any other name uses the LANTERIX one.
        If curSurface Is Nothing Then
            If zdat.mysurface.iscivil3d(Me.SurfaceName) Then '<----it is a civil3d surface
                curSurface = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(Me.SurfaceName, False, True, False, False)
            Else '<----it is a LANTERIX surface
                curSurface = BELVETECSurfaceUtilities.convertLANTERIXSurfaceToKato(Me.SurfaceName, False, True, False, False)
            End If

            ' The spatial trees over triangles and then over edges are built before tracing,
            ' because calculateWaterDrop runs against this freshly converted surface.
            curSurface.updateSTRTree(curSurface.OriginalTriangleList, curSurface.OriginalPointList, Nothing)
            curSurface.updateSTRTreeEdges()
        End If

        ' The surface receives this whole object together with maxIterations as its cap. If no
        ' surface was obtained, the method returns without tracing.
        If curSurface IsNot Nothing Then curSurface.calculateWaterDrop(Me, maxIterations)
    End Sub

    ''' <summary>
    ''' The result depends only on the marker circle. The polyline lookups can erase the polyline,
    ''' but they never change overAllExists.
    ''' </summary>
    Public Function doesWaterDropCADEntitiesExists(Optional deleteEntities As Boolean = False) As Boolean
        Dim overAllExists = True
        Dim exists1 As Boolean
        Dim exists2 As Boolean
        Dim exists3 As Boolean

        Try
            Dim doc As Document = Application.DocumentManager.MdiActiveDocument
            Dim db As Database = doc.Database
            Using doc.LockDocument
                Using trans As Transaction = db.TransactionManager.StartTransaction
                    ' Is3dPoly picks the entity type the handle is cast to, so it must match what
                    ' draw created. A mismatched cast throws, and the empty Catch turns that into
                    ' no deletion.
                    If Me.Is3dPoly Then
                        Try
                            ' The handle string in PolyID is resolved to an ObjectId. The exists
                            ' flag paired with the lookup decides whether Erase runs when
                            ' deleteEntities is True.
                            Dim curpoly3d As Autodesk.AutoCAD.DatabaseServices.Polyline3d = trans.GetObject(AJEBCADUtilities.returnObjectID(Me.PolyID, exists1), OpenMode.ForWrite)
                            If deleteEntities And exists1 Then
                                curpoly3d.Erase()
                            End If
                        Catch ex As Exception
                        End Try
                    Else
                        Try
                            Dim curpoly As Autodesk.AutoCAD.DatabaseServices.Polyline = trans.GetObject(AJEBCADUtilities.returnObjectID(Me.PolyID, exists2), OpenMode.ForWrite)
                            If deleteEntities And exists2 Then
                                curpoly.Erase()
                            End If
                        Catch ex As Exception
                        End Try
                    End If

                    ' An exception here, for example from a handle that no longer resolves, also
                    ' counts as the marker not existing.
                    Try
                        Dim curCircle As Autodesk.AutoCAD.DatabaseServices.Circle = trans.GetObject(AJEBCADUtilities.returnObjectID(Me.MarkerID, exists3), OpenMode.ForWrite)
                        If deleteEntities And exists3 Then
                            curCircle.Erase()
                        End If
                        If Not exists3 Then overAllExists = False
                    Catch ex As Exception
                        overAllExists = False
                    End Try

                    ' The commit makes any erasures permanent. When only checking existence, it
                    ' closes a transaction that changed nothing.
                    trans.Commit()
                End Using
            End Using

            Return overAllExists
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
    End Function

    ''' <summary>
    ''' updateIOList is False when an already registered drop is redrawn, which avoids adding it to
    ''' waterDropManager.waterDropIOList twice. When model is Nothing, the shared visualisation
    ''' form's control is the target.
    ''' </summary>
    Public Sub draw(Optional ByVal updateIOList As Boolean = True, Optional ByVal model As devDept.Eyeshot.Control.Design = Nothing)
        Dim sphereScaleForWaterDrop As Double = 0.1
        Dim coneBottomRadius As Double = 0.15
        Dim circleRadius As Double = 0.25

        ' For "U.S.A." every marker size is tripled: a sphere radius of 0.1 becomes 0.3, a cone
        ' base of 0.15 becomes 0.45, and a circle of 0.25 becomes 0.75.
        Dim curCountry = country.returnCOuntry
        If curCountry = "U.S.A." Then
            sphereScaleForWaterDrop = 0.3
            coneBottomRadius = 0.45
            circleRadius = 0.75
        End If

        ' This guard also protects the later SegmentList.Last and SegmentList(0) calls, which
        ' would throw on an empty list.
        If SegmentList.Count > 0 Then
            If InModelViewer Then


                Dim ptLst As New List(Of Point3D)
                For Each curSeg In SegmentList
                    ' X and Y are shifted by the viewer's local transform, and Z goes through the
                    ' viewer's exaggeration, so the path lines up with the surface as it is
                    ' displayed there.
                    ptLst.Add(New Point3D(curSeg.P0.X - BELVETECVisLocalMVSettings.XTransform, curSeg.P0.Y - BELVETECVisLocalMVSettings.YTransform, BELVETECVisualisation.returnExaggeratedZ(curSeg.P0.Z)))
                Next
                ' The closing point is the last segment's end point P1, as in the CAD branches,
                ' raised by 0.01 before exaggeration.
                ptLst.Add(New Point3D(SegmentList.Last.P1.X - BELVETECVisLocalMVSettings.XTransform, SegmentList.Last.P1.Y - BELVETECVisLocalMVSettings.YTransform, BELVETECVisualisation.returnExaggeratedZ(SegmentList.Last.P1.Z + 0.01)))
                Dim curLP As New LinearPath(ptLst)
                curLP.ColorMethod = colorMethodType.byEntity
                curLP.Color = System.Drawing.Color.Cyan
                curLP.LineWeightMethod = colorMethodType.byEntity
                curLP.LineWeight = 4
                ' The same target choice is repeated for every entity, so the path, sphere and
                ' cone all end up in one control.
                If model Is Nothing Then
                    BELVETECVisualisation.visform.eyeVisualisation.Entities.Add(curLP)
                Else
                    model.Entities.Add(curLP)
                End If
                Dim radius = sphereScaleForWaterDrop
                Dim curSphere As Mesh = Mesh.CreateSphere(radius, 25, 25, Mesh.natureType.Smooth)
                curSphere.ColorMethod = colorMethodType.byEntity
                curSphere.Color = System.Drawing.Color.Cyan

                ' X and Y come from the first path point. Lifting Z by the radius makes the sphere
                ' sit on top of the start point instead of being centred in the surface.
                Dim pntFrom As New Point3D(CType(ptLst(0), Point2D).X, CType(ptLst(0), Point2D).Y, ptLst(0).Z + radius)
                Dim pntTo As New Point3D(0, 0, 0)
                Dim vecTrans As Vector3D = Vector3D.Subtract(pntFrom, pntTo)
                curSphere.Translate(vecTrans)
                If model Is Nothing Then
                    BELVETECVisualisation.visform.eyeVisualisation.Entities.Add(curSphere)
                Else
                    model.Entities.Add(curSphere)
                End If

                ' The cone uses the sphere scale as its top radius, coneBottomRadius as its base
                ' and radius as its height. It is placed at the path's last point as the end
                ' marker.
                Dim curCone As Mesh = Mesh.CreateCone(sphereScaleForWaterDrop, coneBottomRadius, radius, 25)
                curCone.ColorMethod = colorMethodType.byEntity
                curCone.Color = System.Drawing.Color.Yellow
                pntFrom = New Point3D(CType(ptLst.Last, Point2D).X, CType(ptLst.Last, Point2D).Y, ptLst.Last.Z + radius - 0.1)
                pntTo = New Point3D(0, 0, 0)
                vecTrans = Vector3D.Subtract(pntFrom, pntTo)
                curCone.Translate(vecTrans)
                ' Regen, Refresh and Update run only after the cone is added, so all three new
                ' entities appear in one redraw.
                If model Is Nothing Then
                    BELVETECVisualisation.visform.eyeVisualisation.Entities.Add(curCone)
                    BELVETECVisualisation.visform.eyeVisualisation.Entities.Regen(Nothing)
                    BELVETECVisualisation.visform.eyeVisualisation.Refresh()
                    BELVETECVisualisation.visform.eyeVisualisation.Update()
                Else
                    model.Entities.Add(curCone)
                    model.Entities.Regen(Nothing)
                    model.Refresh()
                    model.Update()
                End If
            Else
                ' Any style other than poly2d, including none, falls through to the 3D polyline
                ' branch.
                If Me.WaterDropStyle = jalvotecEnums.waterDropStyle.poly2d Then
                    ' Set before drawing so that later existence checks open PolyID as a
                    ' lightweight Polyline.
                    Me.Is3dPoly = False
                    Dim doc As Document = Application.DocumentManager.MdiActiveDocument
                    Dim db As Database = doc.Database

                    Using doc.LockDocument
                        Using tr As Transaction = db.TransactionManager.StartTransaction
                            ' Get the BlockTable for the database
                            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)

                            ' Get the BlockTableRecord for model space
                            Dim btr As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)

                            Dim NumVerts As Integer = 0
                            Using curPoly As New Autodesk.AutoCAD.DatabaseServices.Polyline

                                'add the vertices of the water drop path
                                For Each curPath In Me.SegmentList
                                    ' NumVerts never changes, so each vertex is inserted at index
                                    ' 0 ahead of the previous ones. For segments A→B and B→C the
                                    ' loop builds [B, A], and the end point C then becomes vertex
                                    ' 0, giving [C, B, A].
                                    curPoly.AddVertexAt(NumVerts, New Autodesk.AutoCAD.Geometry.Point2d(curPath.P0.X, curPath.P0.Y), 0.0, 0.0, 0.0)
                                Next

                                curPoly.AddVertexAt(NumVerts, New Autodesk.AutoCAD.Geometry.Point2d(SegmentList.Last.P1.X, SegmentList.Last.P1.Y), 0.0, 0.0, 0.0)
                                curPoly.Layer = LayerName

                                'add in the xdata here

                                Dim reg As RegAppTable = tr.GetObject(db.RegAppTableId, OpenMode.ForRead)
                                ' The application name has to be registered in the RegAppTable
                                ' before XData that names it is attached. The table is upgraded to
                                ' write only when the name is missing.
                                If Not reg.Has("AJEBCSDWATERDROP") Then
                                    reg.UpgradeOpen()
                                    Dim newReg As New RegAppTableRecord
                                    newReg.Name = "AJEBCSDWATERDROP"
                                    reg.Add(newReg)
                                    tr.AddNewlyCreatedDBObject(newReg, True)
                                End If
                                ' Group code 1001 names the registered application, and 1070
                                ' stores the 16-bit integer 100. The circle receives the same tag.
                                curPoly.XData = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer( _
                                        New Autodesk.AutoCAD.DatabaseServices.TypedValue(1001, "AJEBCSDWATERDROP"), _
                                            New Autodesk.AutoCAD.DatabaseServices.TypedValue(1070, 100))


                                ' The marker circle sits at the start of the first segment, with Z
                                ' 0 in this 2D branch.
                                Dim curCircle As New Autodesk.AutoCAD.DatabaseServices.Circle
                                curCircle.SetDatabaseDefaults()
                                curCircle.Center = New Autodesk.AutoCAD.Geometry.Point3d(SegmentList(0).P0.X, SegmentList(0).P0.Y, 0)
                                curCircle.Radius = circleRadius
                                curCircle.Layer = LayerName
                                curCircle.XData = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer( _
                                        New Autodesk.AutoCAD.DatabaseServices.TypedValue(1001, "AJEBCSDWATERDROP"), _
                                            New Autodesk.AutoCAD.DatabaseServices.TypedValue(1070, 100))

                                btr.AppendEntity(curCircle)
                                tr.AddNewlyCreatedDBObject(curCircle, True)
                                btr.AppendEntity(curPoly)
                                tr.AddNewlyCreatedDBObject(curPoly, True)

                                ' Handles are read after the entities are appended and added to
                                ' the transaction, because an entity only gets its database handle
                                ' once it is in the database.
                                Me.PolyID = curPoly.Handle.ToString
                                Me.MarkerID = curCircle.Handle.ToString

                                ' The object is registered before the commit, so the list already
                                ' holds it while the transaction is still open.
                                If updateIOList Then waterDropManager.waterDropIOList.Add(Me)
                            End Using

                            tr.Commit()
                        End Using
                    End Using
                Else
                    ' Set so that doesWaterDropCADEntitiesExists later casts PolyID to Polyline3d.
                    Me.Is3dPoly = True
                    Dim doc As Document = Application.DocumentManager.MdiActiveDocument
                    Dim db As Database = doc.Database

                    Using doc.LockDocument
                        Using tr As Transaction = db.TransactionManager.StartTransaction
                            ' Get the BlockTable for the database
                            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)

                            ' Get the BlockTableRecord for model space
                            Dim btr As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)

                            Dim NumVerts As Integer = 0
                            Dim pointCollection As New Autodesk.AutoCAD.Geometry.Point3dCollection
                            ' Unlike the 2D branch, points are appended in path order with their Z
                            ' values, so the 3D polyline runs from the first segment's start to
                            ' the last segment's end.
                            For Each curPath In Me.SegmentList
                                pointCollection.Add(New Autodesk.AutoCAD.Geometry.Point3d(curPath.P0.X, curPath.P0.Y, curPath.P0.Z))
                            Next
                            pointCollection.Add(New Autodesk.AutoCAD.Geometry.Point3d(SegmentList.Last.P1.X, SegmentList.Last.P1.Y, SegmentList.Last.P1.Z))

                            ' A simple, open 3D polyline with no curve fitting, built straight
                            ' from the collected points.
                            Dim poly As New Autodesk.AutoCAD.DatabaseServices.Polyline3d(Poly3dType.SimplePoly, pointCollection, False)

                            'add in the xdata here

                            Dim reg As RegAppTable = tr.GetObject(db.RegAppTableId, OpenMode.ForRead)
                            If Not reg.Has("AJEBCSDWATERDROP") Then
                                reg.UpgradeOpen()
                                Dim newReg As New RegAppTableRecord
                                newReg.Name = "AJEBCSDWATERDROP"
                                reg.Add(newReg)
                                tr.AddNewlyCreatedDBObject(newReg, True)
                            End If
                            poly.XData = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer( _
                                    New Autodesk.AutoCAD.DatabaseServices.TypedValue(1001, "AJEBCSDWATERDROP"), _
                                        New Autodesk.AutoCAD.DatabaseServices.TypedValue(1070, 100))

                            poly.Layer = LayerName

                            Dim curCircle As New Autodesk.AutoCAD.DatabaseServices.Circle
                            curCircle.SetDatabaseDefaults()
                            ' In this branch the marker keeps the start point's elevation instead
                            ' of being placed at Z 0.
                            curCircle.Center = New Autodesk.AutoCAD.Geometry.Point3d(SegmentList(0).P0.X, SegmentList(0).P0.Y, SegmentList(0).P0.Z)
                            curCircle.Radius = circleRadius
                            curCircle.Layer = LayerName
                            curCircle.XData = New Autodesk.AutoCAD.DatabaseServices.ResultBuffer( _
                                    New Autodesk.AutoCAD.DatabaseServices.TypedValue(1001, "AJEBCSDWATERDROP"), _
                                        New Autodesk.AutoCAD.DatabaseServices.TypedValue(1070, 100))

                            btr.AppendEntity(curCircle)
                            tr.AddNewlyCreatedDBObject(curCircle, True)
                            btr.AppendEntity(poly)
                            tr.AddNewlyCreatedDBObject(poly, True)

                            Me.PolyID = poly.Handle.ToString
                            Me.MarkerID = curCircle.Handle.ToString

                            If updateIOList Then waterDropManager.waterDropIOList.Add(Me)

                            tr.Commit()
                        End Using
                    End Using
                End If

            End If
        End If

    End Sub
End Class
