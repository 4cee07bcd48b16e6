' Builds 3D extrusion meshes from polyline groups and saves and loads those groups to a text file.
' createAllExtrusions walks every group and item and calls createMesh for each item; for closed
' items it also calls createMeshTop. Each mesh builder samples ground elevations along the
' polyline, offsets it slightly in the XY plane, and lets setHeights give the offset copy its top
' heights. It then triangulates both outlines inside a large square frame and turns the triangles
' into an Eyeshot Mesh shifted by the shared XTransform/YTransform. The shared extrudeGroupList is
' the one store that setUniqueName, returnExtrusionGroup, write, read and the mesh builders all
' use.
Imports LANTERIX.Core
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports Accord.Math.Distance
Imports TriangleNet.Topology
Imports TriangleNet.Meshing.Algorithm
Imports Accord.Math
Imports Accord.Statistics.Links
Imports GMap.NET.Projections
Imports System.Runtime
Imports ardLibraries.modStandardRoutines
Imports ardLibraries.modPublics


Public Class BELVETECVisPolylineExtrudeManager
    ''' <summary>
    ''' Shared store of every extrusion group. read replaces its contents, and the other members
    ''' iterate it in list order.
    ''' </summary>
    Public Shared extrudeGroupList As New List(Of BELVETECVisPolylineExtrudeGroup)
    ''' <summary>
    ''' Meshes from the latest createAllExtrusions run. It is cleared at the start of each run and
    ''' handed to the viewport in one AddRange.
    ''' </summary>
    Public Shared meshList As New List(Of Mesh)
    ''' <summary>
    ''' Round-tripped as the first line of the groups file by write and read.
    ''' </summary>
    Public Shared displayed As Boolean = True

    ''' <summary>
    ''' Returns name unchanged unless another group with a different guid already uses it, so a
    ''' group never clashes with itself. On each clash it appends an increasing counter and rescans
    ''' from the start. Setting counter to -1 makes Next resume at 0. Example: if "Wall" and "Wall
    ''' (1)" belong to other groups, "Wall" becomes "Wall (1)", the rescan finds that too, and the
    ''' result is "Wall (2)".
    ''' </summary>
    Public Shared Function setUniqueName(name As String, guid As String) As String
        Dim runString = name
        Dim foundmatch = False
        Dim incrementVar As Integer = 0
        For counter = 0 To extrudeGroupList.Count - 1
            ' The suffix is always built from the original text in runString, so a second clash
            ' yields "Wall (2)" rather than "Wall (1) (2)".
            If extrudeGroupList(counter).name = name And extrudeGroupList(counter).guid <> guid Then
                foundmatch = True
                incrementVar = incrementVar + 1
                name = runString & " (" & incrementVar & ")"
                counter = -1
            End If
        Next
        Return name
    End Function

    ''' <summary>
    ''' Rebuilds meshList from every group and adds the result to myVP. A failure in one item is
    ''' only debug-printed and the loop moves to the next item. A failure in a whole group is
    ''' recorded in the refresh log and sets errorsFound, then the next group is tried.
    ''' </summary>
    Public Shared Sub createAllExtrusions(myVP As Design)
        meshList.Clear()
        For Each curEGItem In extrudeGroupList

            Try
                ' Runs before curEGItem.extrudeItems is read; if it throws, the whole group is
                ' skipped and logged.
                AJEBCADUtilities.setupPolyLineExtrusions(curEGItem)

                For Each curItem In curEGItem.extrudeItems
                    Try
                        Dim curMesh As Mesh
                        Dim extrudeMesh As Mesh = Nothing
                        ' A closed item yields two meshes, a top surface and a narrow side band
                        ' with a 0.01 offset. An open item yields only the band, with a wider 0.1
                        ' offset.
                        If curItem.closed = True Then
                            extrudeMesh = createMeshTop(curItem, curEGItem, myVP)

                            curMesh = createMesh(curItem, curEGItem, -0.01)
                        Else
                            curMesh = createMesh(curItem, curEGItem, -0.1)
                        End If
                        ' Either builder returns Nothing when it hits an exception, and those
                        ' results are left out.
                        If Not IsNothing(curMesh) Then meshList.Add(curMesh)
                        If Not IsNothing(extrudeMesh) Then meshList.Add(extrudeMesh)
                    Catch ex As Exception
                        debugPrintException(ex)
                    End Try
                Next
            Catch ex As Exception
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error creating extrusion: " & ex.Message)
            End Try
        Next

        Try
            ' The single AddRange happens after all groups are processed. The log line is only
            ' written when at least one mesh was built.
            myVP.Entities.AddRange(meshList)
            If meshList.Count > 0 Then BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": " & meshList.Count & " extrusion objects added.")
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading extrusions: " & ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Builds the top face for a closed item. The region triangulated lies between the polyline,
    ''' raised to top height, and its slightly offset copy, lifted a further 0.025. The result is
    ''' coloured either by draping the aerial image or by applying materialTopName. Any exception
    ''' makes the function return Nothing.
    ''' </summary>
    Public Shared Function createMeshTop(curItem As AJEVisPolylineExtrudeItem, curGroup As BELVETECVisPolylineExtrudeGroup, myVP As Design) As Mesh
        Try
            Dim geometryPolygon1 = New TriangleNet.Geometry.Polygon


            Dim verticalOffset = 0.0
            Dim offsetAmount As Double = -0.01
            ' The offset sign depends on winding: -0.01 for anticlockwise, +0.01 otherwise.
            If curItem.winding = Winding.AntiClockwise Then
                offsetAmount = -0.01
            Else
                offsetAmount = 0.01
            End If

            Dim pList = New List(Of Point3D)
            ' For each segment the elevation source is moved to the start point and then the end
            ' point. The sampled ground height is written back into both P0.Z and P1.Z, which
            ' changes the item's own segments. Only start points go into pList here.
            For Each curseg In curItem.segmentsList
                curGroup.elevationPosition.vertical.pointLocation.X = curseg.P0.X
                curGroup.elevationPosition.vertical.pointLocation.Y = curseg.P0.Y
                curGroup.elevationPosition.vertical.update()
                curseg.P0.Z = curGroup.elevationPosition.vertical.elevation
                Dim pt As New Point3D(curseg.P0.x, curseg.P0.y, curseg.P0.Z)
                pList.Add(pt)

                curGroup.elevationPosition.vertical.pointLocation.X = curseg.P1.X
                curGroup.elevationPosition.vertical.pointLocation.Y = curseg.P1.Y
                curGroup.elevationPosition.vertical.update()
                curseg.P1.Z = curGroup.elevationPosition.vertical.elevation
            Next

            ' Appends the end point of the last segment, so n segments give n+1 points in pList.
            ' An empty segmentsList throws here and the function returns Nothing.
            curGroup.elevationPosition.vertical.pointLocation.X = curItem.segmentsList(curItem.segmentsList.Count - 1).P1.X
            curGroup.elevationPosition.vertical.pointLocation.Y = curItem.segmentsList(curItem.segmentsList.Count - 1).P1.Y
            curGroup.elevationPosition.vertical.update()
            pList.Add(New Point3D(curItem.segmentsList(curItem.segmentsList.Count - 1).P1.x, curItem.segmentsList(curItem.segmentsList.Count - 1).P1.y, curGroup.elevationPosition.vertical.elevation))

            Dim polyline = New LinearPath(pList.ToArray)
            ' Only the first curve that QuickOffset returns is used. Its vertices become the
            ' points that setHeights raises.
            Dim offsetMesh = polyline.QuickOffset(offsetAmount, devDept.Geometry.Plane.XY)(0)

            Dim pointList As New List(Of Point3D)
            pointList.AddRange(CType(offsetMesh, Entity).Vertices)

            ' Must run before the segment loop below, because with useMaximumHeight that loop
            ' reads curItem.maxHeight, which setHeights sets.
            setHeights(pointList, curGroup, curItem)

            ' Four corner points at ±1000001 form an outer frame. The segments carry boundary
            ' marker 4, and the hole seed at 9000,9000 tells the triangulator which region to
            ' remove.
            geometryPolygon1.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(-1000001.0, -1000001.0), 0))
            geometryPolygon1.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(-1000001.0, 1000001.0), 0))
            geometryPolygon1.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(1000001.0, 1000001.0), 0))
            geometryPolygon1.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(1000001.0, -1000001.0), 0))

            geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(geometryPolygon1.Points(0), geometryPolygon1.Points(1), 4))
            geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(geometryPolygon1.Points(1), geometryPolygon1.Points(2), 4))
            geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(geometryPolygon1.Points(2), geometryPolygon1.Points(3), 4))
            geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(geometryPolygon1.Points(3), geometryPolygon1.Points(1), 4))

            geometryPolygon1.Holes.Add(New TriangleNet.Geometry.Point(9000, 9000))

            For counter = 0 To curItem.segmentsList.Count - 1
                Dim curSeg = curItem.segmentsList(counter)
                Dim pointA = New TriangleNet.Geometry.Vertex(curSeg.P0.X, curSeg.P0.Y)
                Dim pointB = New TriangleNet.Geometry.Vertex(curSeg.P1.X, curSeg.P1.Y)

                ' Each segment end takes its top-surface elevation from topPosition. It is then
                ' raised by extrudeHeight, replaced by the item's maximum height, or lifted by
                ' 0.01, depending on the group flags and checked in that order.
                curGroup.topPosition.vertical.pointLocation.X = pointA.X
                curGroup.topPosition.vertical.pointLocation.Y = pointA.Y
                curGroup.topPosition.vertical.update()
                pointA.Z = curGroup.topPosition.vertical.elevation

                If curGroup.usePolylineElevation = True Then
                    pointA.Z += curItem.extrudeHeight
                ElseIf curGroup.useMaximumHeight = True Then
                    pointA.Z = curItem.maxHeight
                Else

                    pointA.Z += 0.01
                End If

                curGroup.topPosition.vertical.pointLocation.X = pointB.X
                curGroup.topPosition.vertical.pointLocation.Y = pointB.Y
                curGroup.topPosition.vertical.update()
                pointB.Z = curGroup.topPosition.vertical.elevation

                If curGroup.usePolylineElevation = True Then
                    pointB.Z += curItem.extrudeHeight
                ElseIf curGroup.useMaximumHeight = True Then
                    pointB.Z = curItem.maxHeight
                Else
                    pointB.Z += 0.01
                End If

                geometryPolygon1.Points.Add(pointA)
                geometryPolygon1.Points.Add(pointB)

                ' The segment joins the two points just added, so each polyline segment becomes
                ' its own constraint edge.
                geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(geometryPolygon1.Points(geometryPolygon1.Points.Count - 2), geometryPolygon1.Points.Last))

            Next

            ' Offset points sit 0.025 above their setHeights value. Consecutive points are chained
            ' into constraint edges, and the last point adds no edge of its own.
            For counter = 0 To pointList.Count - 1

                Dim pointB = New TriangleNet.Geometry.Vertex(pointList(counter).X, pointList(counter).Y)
                pointB.Z = pointList(counter).Z + 0.025
                geometryPolygon1.Points.Add(pointB)

                If counter < pointList.Count - 1 Then
                    Dim pointC = New TriangleNet.Geometry.Vertex(pointList(counter + 1).X, pointList(counter + 1).Y)
                    pointC.Z = pointList(counter + 1).Z + 0.025
                    geometryPolygon1.Points.Add(pointC)
                    geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(pointB, pointC))
                End If
            Next

            ' Dwyer is Triangle.NET's divide-and-conquer Delaunay algorithm.
            Dim generalMesher = New TriangleNet.Meshing.GenericMesher(New Dwyer())
            Dim trimesh = generalMesher.Triangulate(geometryPolygon1)

            Dim pList3d = New List(Of Point3D)
            Dim indexT As New List(Of IndexTriangle)

            Dim counters = 0
            For Each tri As TriangleNet.Topology.Triangle In trimesh.Triangles
                Dim pointA = tri.GetVertex(0)
                Dim pointB = tri.GetVertex(1)
                Dim pointC = tri.GetVertex(2)

                ' Triangles with any vertex more than 99999 in X from XTransform are skipped; only
                ' X is tested. When XTransform lies well inside the ±1000001 frame, this drops
                ' triangles that touch the frame corners.
                If Math.Abs(pointA.X - BELVETECVisLocalMVSettings.XTransform) > 99999 Or Math.Abs(pointB.X - BELVETECVisLocalMVSettings.XTransform) > Math.Abs(99999) Or Math.Abs(pointC.X - BELVETECVisLocalMVSettings.XTransform) > 99999 Then
                    Continue For
                End If


                Dim skip As Boolean = False

                If skip = False Then
                    ' Each kept triangle gets three fresh vertices, so no vertices are shared.
                    ' Index triangles therefore run 0-1-2, 3-4-5 and so on, with counters
                    ' advancing by 3. XY are shifted by the shared transform and Z is kept.
                    pList3d.Add(New Point3D(pointA.X - BELVETECVisLocalMVSettings.XTransform, pointA.Y - BELVETECVisLocalMVSettings.YTransform, pointA.Z))
                    pList3d.Add(New Point3D(pointB.X - BELVETECVisLocalMVSettings.XTransform, pointB.Y - BELVETECVisLocalMVSettings.YTransform, pointB.Z))
                    pList3d.Add(New Point3D(pointC.X - BELVETECVisLocalMVSettings.XTransform, pointC.Y - BELVETECVisLocalMVSettings.YTransform, pointC.Z))
                    indexT.Add(New IndexTriangle(counters, counters + 1, counters + 2))
                    counters = counters + 3
                End If

            Next

            Dim newM = New Mesh(pList3d.ToArray, indexT.ToArray)
            newM.EntityData = New MVSBase("", "", MVSType.Extrusions, "", "", "")

            ' The exact text "Aerial Imagery" selects image draping. Any other name is applied as
            ' a material.
            If curGroup.materialTopName = "Aerial Imagery" Then
                BELVETECVisualisation.DrapeImage(newM, myVP, newM)
            Else
                BELVETECVisualisation.ApplyMaterial(newM, curGroup.materialTopName, False)
            End If



            Return newM

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Builds the side band for an item. The polyline is kept at sampled ground elevation and its
    ''' offset copy is raised to top height by setHeights. Triangulating the strip between them
    ''' gives a thin, near-vertical wall, coloured with materialName. Any exception returns Nothing.
    ''' </summary>
    Public Shared Function createMesh(curItem As AJEVisPolylineExtrudeItem, curGroup As BELVETECVisPolylineExtrudeGroup, Optional offsetAmount As Double = -0.01) As Mesh
        Try
            Dim geometryPolygon1 = New TriangleNet.Geometry.Polygon


            Dim pList = New List(Of Point3D)
            ' Same ground sampling as in createMeshTop; it also writes the sampled heights back
            ' into the segment endpoints.
            For Each curseg In curItem.segmentsList
                curGroup.elevationPosition.vertical.pointLocation.X = curseg.P0.X
                curGroup.elevationPosition.vertical.pointLocation.Y = curseg.P0.Y
                curGroup.elevationPosition.vertical.update()
                curseg.P0.Z = curGroup.elevationPosition.vertical.elevation
                Dim pt As New Point3D(curseg.P0.x, curseg.P0.y, curseg.P0.Z)
                pList.Add(pt)

                curGroup.elevationPosition.vertical.pointLocation.X = curseg.P1.X
                curGroup.elevationPosition.vertical.pointLocation.Y = curseg.P1.Y
                curGroup.elevationPosition.vertical.update()
                curseg.P1.Z = curGroup.elevationPosition.vertical.elevation
            Next

            curGroup.elevationPosition.vertical.pointLocation.X = curItem.segmentsList(curItem.segmentsList.Count - 1).P1.X
            curGroup.elevationPosition.vertical.pointLocation.Y = curItem.segmentsList(curItem.segmentsList.Count - 1).P1.Y
            curGroup.elevationPosition.vertical.update()
            pList.Add(New Point3D(curItem.segmentsList(curItem.segmentsList.Count - 1).P1.x, curItem.segmentsList(curItem.segmentsList.Count - 1).P1.y, curGroup.elevationPosition.vertical.elevation))



            Dim polyline = New LinearPath(pList.ToArray)
            ' The caller's amount is used as given for anticlockwise items and made positive
            ' otherwise. With the default -0.01, a clockwise item is offset by +0.01.
            If curItem.winding <> Winding.AntiClockwise Then offsetAmount = Math.Abs(offsetAmount)
            Dim offsetMesh = polyline.QuickOffset(offsetAmount, devDept.Geometry.Plane.XY)(0)

            Dim pointList As New List(Of Point3D)
            pointList.AddRange(CType(offsetMesh, Entity).Vertices)


            setHeights(pointList, curGroup, curItem)


            geometryPolygon1.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(-1000001.0, -1000001.0), 0))
            geometryPolygon1.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(-1000001.0, 1000001.0), 0))
            geometryPolygon1.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(1000001.0, 1000001.0), 0))
            geometryPolygon1.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(1000001.0, -1000001.0), 0))

            geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(geometryPolygon1.Points(0), geometryPolygon1.Points(1), 4))
            geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(geometryPolygon1.Points(1), geometryPolygon1.Points(2), 4))
            geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(geometryPolygon1.Points(2), geometryPolygon1.Points(3), 4))
            geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(geometryPolygon1.Points(3), geometryPolygon1.Points(1), 4))


            geometryPolygon1.Holes.Add(New TriangleNet.Geometry.Point(9000, 9000))

            Dim vertIntList As New List(Of TriangleNet.Geometry.Vertex)

            ' Ground-level outline points, with Z taken from the heights just written into the
            ' segments. vertIntList ends up holding the first start point followed by every end
            ' point, so it has n+1 entries for n segments.
            For counter = 0 To curItem.segmentsList.Count - 1
                Dim curSeg = curItem.segmentsList(counter)
                Dim pointA = New TriangleNet.Geometry.Vertex(curSeg.P0.X, curSeg.P0.Y)
                pointA.Z = curSeg.P0.Z
                Dim pointB = New TriangleNet.Geometry.Vertex(curSeg.P1.X, curSeg.P1.Y)
                pointB.Z = curSeg.P1.Z

                geometryPolygon1.Points.Add(pointA)
                If counter = 0 Then vertIntList.Add(pointA)
                geometryPolygon1.Points.Add(pointB)
                vertIntList.Add(pointB)
                geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(pointA, pointB))
            Next
            ''close the shape . exterior to  interior

            Dim firstPoint = vertIntList.Last
            Dim vertIntList2 As New List(Of TriangleNet.Geometry.Vertex)
            ' Offset points keep the top heights from setHeights and are chained into edges in
            ' order.
            For counter = 0 To pointList.Count - 1
                Dim pointB = New TriangleNet.Geometry.Vertex(pointList(counter).X, pointList(counter).Y)
                pointB.Z = pointList(counter).Z
                geometryPolygon1.Points.Add(pointB)
                vertIntList2.Add(pointB)
                If counter > 0 Then
                    geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(vertIntList2(counter - 1), pointB))
                End If
                ' For open polylines, one edge joins the first original vertex to the first offset
                ' vertex, closing the strip at its start.
                If curItem.closed = False Then
                    If counter = 0 Then
                        geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(vertIntList.First, pointB))
                    End If


                End If
            Next
            ' For open polylines, a second edge joins the last original vertex to the last offset
            ' vertex, closing the strip at its end. Closed items get no connectors, so the two
            ' loops bound a ring.
            If curItem.closed = False Then
                If vertIntList2.Any Then
                    geometryPolygon1.Segments.Add(New TriangleNet.Geometry.Segment(firstPoint, vertIntList2.Last))
                End If
            End If

            Dim generalMesher = New TriangleNet.Meshing.GenericMesher(New Dwyer())
            Dim trimesh = generalMesher.Triangulate(geometryPolygon1)

            Dim pList3d = New List(Of Point3D)
            Dim indexT As New List(Of IndexTriangle)

            Dim counters = 0


            For Each tri As TriangleNet.Topology.Triangle In trimesh.Triangles
                Dim pointA = tri.GetVertex(0)
                Dim pointB = tri.GetVertex(1)
                Dim pointC = tri.GetVertex(2)

                ' Same frame-corner filter and transform shift as in createMeshTop.
                If Math.Abs(pointA.X - BELVETECVisLocalMVSettings.XTransform) > 99999 Or Math.Abs(pointB.X - BELVETECVisLocalMVSettings.XTransform) > Math.Abs(99999) Or Math.Abs(pointC.X - BELVETECVisLocalMVSettings.XTransform) > 99999 Then
                    Continue For
                End If

                pList3d.Add(New Point3D(pointA.X - BELVETECVisLocalMVSettings.XTransform, pointA.Y - BELVETECVisLocalMVSettings.YTransform, pointA.Z))
                pList3d.Add(New Point3D(pointB.X - BELVETECVisLocalMVSettings.XTransform, pointB.Y - BELVETECVisLocalMVSettings.YTransform, pointB.Z))
                pList3d.Add(New Point3D(pointC.X - BELVETECVisLocalMVSettings.XTransform, pointC.Y - BELVETECVisLocalMVSettings.YTransform, pointC.Z))
                indexT.Add(New IndexTriangle(counters, counters + 1, counters + 2))
                counters = counters + 3

            Next

            Dim newM = New Mesh(pList3d.ToArray, indexT.ToArray)
            newM.EntityData = New MVSBase("", "", MVSType.Extrusions, "", "", "")

            ''Apply material to mesh
            BELVETECVisualisation.ApplyMaterial(newM, curGroup.materialName, False)

            Return newM
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Gives every offset point its top height and changes the points in place. With
    ''' usePolylineElevation the height is extrudeHeight. Otherwise it is sampled from topPosition
    ''' at the point's XY.
    ''' </summary>
    Private Shared Sub setHeights(ByRef pointList As List(Of Point3D), ByRef curGroup As BELVETECVisPolylineExtrudeGroup, ByRef curItem As AJEVisPolylineExtrudeItem)
        Dim maxHeight As Double = 0
        For Each curPoint In pointList
            If curGroup.usePolylineElevation = True Then
                curPoint.Z = curItem.extrudeHeight
            Else
                curGroup.topPosition.vertical.pointLocation.X = curPoint.X
                curGroup.topPosition.vertical.pointLocation.Y = curPoint.Y
                curGroup.topPosition.vertical.update()
                curPoint.Z = curGroup.topPosition.vertical.elevation
            End If
        Next


        ' With useMaximumHeight, every point is flattened to the largest height and
        ' curItem.maxHeight is stored for createMeshTop. Example: heights 3.2, 4.1 and 3.8 all
        ' become 4.1. maxHeight starts at 0, so if every height is negative the points are set to
        ' 0.
        If curGroup.useMaximumHeight = True Then
            For Each curPoint In pointList
                If curPoint.Z > maxHeight Then
                    maxHeight = curPoint.Z
                End If
            Next
            For Each curPoint In pointList

                curPoint.Z = maxHeight
            Next
            curItem.maxHeight = maxHeight
        End If
    End Sub

    ''' <summary>
    ''' Returns the first group whose name matches exactly, or Nothing when none matches.
    ''' </summary>
    Public Shared Function returnExtrusionGroup(name As String) As BELVETECVisPolylineExtrudeGroup
        For Each curGroup In extrudeGroupList
            If curGroup.name = name Then Return curGroup
        Next
    End Function

    ''' <summary>
    ''' Overwrites VisExtrusionGroups.txt in the data folder, writing one value per line. Errors are
    ''' silently ignored. The field order must match read exactly.
    ''' </summary>
    Public Shared Sub write()

        Dim exportFile As String = zdat.filePaths.datafolder & "VisExtrusionGroups.txt"

        Try
            ''open the file
            Dim outSeg As New IO.StreamWriter(exportFile)
            outSeg.WriteLine(displayed)
            ' Writes the last index rather than the count, and read loops 0 To that value. An
            ' empty list writes -1, and read then adds no groups.
            Dim objCount = extrudeGroupList.Count - 1
            outSeg.WriteLine(objCount)

            For Each curGroup In extrudeGroupList
                outSeg.WriteLine(curGroup.name)
                outSeg.WriteLine(curGroup.layerName)
                outSeg.WriteLine(curGroup.materialName)
                ' Each position object writes its own lines at this point in the record, between
                ' materialName and materialTopName.
                curGroup.elevationPosition.write(outSeg)
                outSeg.WriteLine(curGroup.materialTopName)
                outSeg.WriteLine(curGroup.usePolylineElevation)
                curGroup.topPosition.write(outSeg)
                outSeg.WriteLine(curGroup.useMaximumHeight)
            Next
            outSeg.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clears extrudeGroupList, then rebuilds it from VisExtrusionGroups.txt in the order write
    ''' produces. If the file is missing, the list stays empty. A parse failure logs an error and
    ''' sets errorsFound, and keeps any groups already added.
    ''' </summary>
    Public Shared Sub read()


        Dim importFolder As String = zdat.filePaths.datafolder & "VisExtrusionGroups.txt"

        extrudeGroupList.Clear()

        If IO.File.Exists(importFolder) Then
            Try
                ''open the file

                Dim readFile As New IO.StreamReader(importFolder)
                ' Convert.ToBoolean accepts "True" or "False" in any letter case and throws on
                ' other text.
                displayed = Convert.ToBoolean(readFile.ReadLine())

                Dim objCount As Integer = CInt(readFile.ReadLine())

                ' Runs objCount+1 times, because objCount holds the last index written by write.
                For counter = 0 To objCount
                    Dim curGroup As New BELVETECVisPolylineExtrudeGroup

                    curGroup.name = readFile.ReadLine()
                    curGroup.layerName = readFile.ReadLine()
                    curGroup.materialName = readFile.ReadLine()
                    curGroup.elevationPosition.read(readFile)

                    Try
                        curGroup.materialTopName = readFile.ReadLine()
                    Catch ex As Exception

                    End Try
                    curGroup.usePolylineElevation = Convert.ToBoolean(readFile.ReadLine())
                    curGroup.topPosition.read(readFile)

                    Dim usemax As Boolean = False
                    Dim useMaxString As String
                    ' The line is consumed in every case. Only exact "True" or "False" is parsed.
                    ' Any other text, including Nothing at end of file, leaves useMaximumHeight
                    ' True.
                    Try
                        useMaxString = readFile.ReadLine()
                        If useMaxString = "True" Or useMaxString = "False" Then
                            usemax = True
                        End If
                    Catch ex As Exception
                        usemax = False
                    End Try


                    If usemax = True Then
                        curGroup.useMaximumHeight = Convert.ToBoolean(useMaxString)
                    Else
                        curGroup.useMaximumHeight = True
                    End If

                    extrudeGroupList.Add(curGroup)

                Next
                readFile.Close()


            Catch ex As Exception
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading extrusions: " & ex.Message)

            End Try

        End If

    End Sub

End Class
