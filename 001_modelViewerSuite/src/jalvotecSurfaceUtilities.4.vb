' Merges child surfaces into a base surface by triangulating again rather than layering one mesh
' over another. The base surface's original triangles are copied aside. The merging surfaces'
' boundary segments and selected base edges become constrained input inside a large square frame,
' and TriangleNet rebuilds the mesh. Triangles whose centroids fall inside the merge boundaries
' are then dropped, and the kept original triangles are appended with their point indices shifted
' past the new points. State travels through curSurface: its STR trees, edgeDictionary,
' checkTriangleList and the found/breakline edge flags are set early and read later, so the steps
' must run in the order written.
Option Strict On
Imports LANTERIXCommon
Imports netDxf
Imports netDxf.Entities
Imports ardLibraries.modStandardRoutines
Imports ardLibraries.BELVETECGeom
Imports netDxf.Blocks
Imports ardLibraries.AJEBCSDEXPORT
Imports NetTopologySuite.Geometries
Imports STRtree = NetTopologySuite.Index.Strtree
Imports TriangleNet.Geometry
Imports netDxf.Tables
Imports devDept.Graphics
Imports netDxf.Collections
Imports netDxf.Objects
Imports devDept.Geometry
Imports ardLibraries
Imports NetTopologySuite
Imports NetTopologySuite.Geometries.Implementation
Imports NetTopologySuite.GeometriesGraph

Partial Public Class jalvotecSurfaceUtilities

    ''' <summary>
    ''' curSurface is changed in place: its searchPolygons, triangleList and pointList are extended
    ''' or replaced. Exceptions are not rethrown; each stage logs a numbered message to refreshLog
    ''' and sets errorsFound instead.
    ''' </summary>
    Shared Sub addBoundaryToSurfaceNoStacking(ByRef curSurface As katoSurface, ByVal mergingSurfaces As List(Of katoSurface), ByVal baseSurfacePolygon As List(Of Polygon2D))

        Try

            Dim pSet As New TriangleNet.Geometry.Polygon

            '2D Triangulation
            Dim newTriangleList As New List(Of devDept.Geometry.IndexTriangle)
            Dim allBoundarySegments As New List(Of Integer)
            Dim newTriangles2D As New List(Of devDept.Geometry.IndexTriangle)
            Dim newPoints2D As New List(Of Point3D)
            Dim pointCountVertexSet As Integer = 0
            Dim startCount As Integer = 0
            Dim allSurfaceSegments As New List(Of BELVETECGeom.segment)
            Dim allSurfacePolygons As New List(Of Point2D)
            Dim mergeBoundarySegments As New List(Of BELVETECGeom.segment)
            Dim pt0Index As Integer = 0
            Dim pt1Index As Integer = 1
            Dim pt2Index As Integer = 2
            Dim pt3Index As Integer = 3

            ' The four corners at ±100001 and the segments with marker 4 close a square frame
            ' around the data. This gives TriangleNet a bounded domain that encloses every
            ' boundary and edge point added later.
            pSet.Points.Add(vert.createPoint(New Vertex(-100001, -100001), 0))
            pSet.Points.Add(vert.createPoint(New Vertex(-100001, 100001), 0))
            pSet.Points.Add(vert.createPoint(New Vertex(100001, 100001), 0))
            pSet.Points.Add(vert.createPoint(New Vertex(100001, -100001), 0))

            pSet.Segments.Add(New TriangleNet.Geometry.Segment(pSet.Points(pt0Index), pSet.Points(pt1Index), 4))
            pSet.Segments.Add(New TriangleNet.Geometry.Segment(pSet.Points(pt1Index), pSet.Points(pt2Index), 4))
            pSet.Segments.Add(New TriangleNet.Geometry.Segment(pSet.Points(pt2Index), pSet.Points(pt3Index), 4))
            pSet.Segments.Add(New TriangleNet.Geometry.Segment(pSet.Points(pt3Index), pSet.Points(pt0Index), 4))

            Dim subSurfaceTriangles2D As New List(Of devDept.Geometry.IndexTriangle)
            Dim subSurfacePoints2D As New List(Of devDept.Geometry.Point3D)

            ' The original triangles and points are copied into separate lists. The triangulation
            ' below then replaces curSurface's lists, and the triangles kept from these copies are
            ' added back at the end.
            For Each boundaryTriangle In curSurface.OriginalTriangleList
                subSurfaceTriangles2D.Add(New devDept.Geometry.IndexTriangle(
                      boundaryTriangle.V1,
                      boundaryTriangle.V2,
                      boundaryTriangle.V3))
            Next
            For Each boundaryPoint In curSurface.OriginalPointList
                subSurfacePoints2D.Add(New devDept.Geometry.Point3D(
                      boundaryPoint.X,
                      boundaryPoint.Y,
                      boundaryPoint.Z))
            Next


            Dim updatedBDY2DList As New List(Of BELVETECBoundary)

            For Each childSurface In mergingSurfaces
                ' Boundary polygons come from each child's boundary segments. An inner polygon is
                ' flagged alwaysShow when any show point lies inside it. Show points are first
                ' moved into local coordinates by subtracting XTransform and YTransform.
                Dim searchBDYList As List(Of BELVETECBoundary) = returnBoundaryPolygons(childSurface.boundarySegments, 0, False, 1)
                If curSurface.showPoints IsNot Nothing Then
                    For Each curPoint In curSurface.showPoints
                        For Each curBDY In searchBDYList
                            If curBDY.outerBDY = False Then
                                Dim tPointInPolygon As Boolean = isPointInBoundary(curPoint.X - BELVETECVisLocalMVSettings.XTransform, curPoint.Y - BELVETECVisLocalMVSettings.YTransform, curBDY)
                                If tPointInPolygon = True Then
                                    curBDY.alwaysShow = True
                                End If
                            End If
                        Next
                    Next
                End If
                updatedBDY2DList.AddRange(searchBDYList)
            Next
            ' searchPolygons is what the centroid test further down checks each new triangle
            ' against.
            curSurface.searchPolygons.AddRange(updatedBDY2DList)

            Dim searchEnv As Envelope
            Dim searchEnvList As New List(Of Envelope)
            For Each childSurface In mergingSurfaces
                For Each curPolygon In childSurface.surfaceBoundaries
                    Dim startIndex As Integer = 0
                    searchEnv = curPolygon.EnvelopeInternal
                    searchEnvList.Add(searchEnv)
                Next
            Next
            ' The child boundary envelopes are combined, and ExpandBy(10) widens each side by 10.
            ' For example, X 0..50 becomes -10..60.
            searchEnv = returnBoundingEnvelope(searchEnvList)
            searchEnv.ExpandBy(10)

            ' With the ±1000000 envelope, both the STR trees and the edge query below cover every
            ' edge of the base surface, not just the area near the merge boundaries.
            If curSurface.edgeCalculationMethod = False Or curSurface.mergeSurfaceExtendsBeyond = True Then
                searchEnv = New Envelope(-1000000, 1000000, -1000000, 1000000)
            End If

            Dim curSTREdgeResult As IList(Of LineString)
            ' Both trees are built from the copied triangles and points within searchEnv. The edge
            ' tree is queried below, and its results are looked up in edgeDictionary by edge name.
            curSurface.updateSTRTree(subSurfaceTriangles2D, subSurfacePoints2D, searchEnv)
            curSurface.updateSTRTreeEdges(subSurfaceTriangles2D, subSurfacePoints2D, searchEnv)


            If curSurface.edgeCalculationMethod = True Then
                curSurface.computeEdgeBdyIntersections(subSurfaceTriangles2D, subSurfacePoints2D, updatedBDY2DList)
            End If


            Dim triEdge As BELVETECGeom.segment
            For Each childSurface In mergingSurfaces
                ' Every entry in mergeBoundarySegments adds two fresh points, even where segment
                ' ends coincide. The code assumes these points land at startCount and startCount +
                ' 1, so startCount must advance by exactly two per segment.
                startCount = returnPointIndex(pSet.Points)
                mergeBoundarySegments.AddRange(childSurface.boundarySegments)
                For i = 0 To mergeBoundarySegments.Count - 1
                    triEdge = mergeBoundarySegments(i)
                    Dim vertIndx As Integer = startCount
                    Dim vertIndx1 As Integer = vertIndx + 1
                    pSet.Points.Add(vert.createPoint(New Vertex(triEdge.P0.X, triEdge.P0.Y), triEdge.P0.Z))
                    pSet.Points.Add(vert.createPoint(New Vertex(triEdge.P1.X, triEdge.P1.Y), triEdge.P1.Z))

                    pSet.Segments.Add(New TriangleNet.Geometry.Segment(pSet.Points(vertIndx), pSet.Points(vertIndx1), 0))
                    startCount += 2
                Next
            Next


            Dim pIndex As Integer
            Try
                Dim targetEnvelope As Envelope
                pIndex = 0

                targetEnvelope = searchEnv

                ' The edges returned here are the base edges that may become breaklines or drive
                ' the removal of the original triangles they bound.
                curSTREdgeResult = curSurface.surfaceSTRTreeEdges.Query(targetEnvelope)
                Dim checkEdges As List(Of NetTopologySuite.GeometriesGraph.Edge)

                checkEdges = convertToGraphEdge(curSTREdgeResult)

                Dim curPolyEdge As BELVETECGeom.edge

                For Each curEdge In checkEdges

                    curPolyEdge = curSurface.edgeDictionary.Item(curEdge.Name)

                    ' The found flag stops an edge returned more than once from adding duplicate
                    ' points. The same flag is read by the triangle test below. The point indices
                    ' are recorded only for edges allowed as breaklines, because only those are
                    ' later turned into segments.
                    If curPolyEdge.found = False Then

                        curPolyEdge.found = True

                        Dim newIndex1 As Integer = startCount
                        Dim newIndex2 As Integer = newIndex1 + 1

                        pSet.Points.Add(vert.createPoint(New Vertex(subSurfacePoints2D(curPolyEdge.v1).X, subSurfacePoints2D(curPolyEdge.v1).Y), subSurfacePoints2D(curPolyEdge.v1).Z))
                        pSet.Points.Add(vert.createPoint(New Vertex(subSurfacePoints2D(curPolyEdge.v2).X, subSurfacePoints2D(curPolyEdge.v2).Y), subSurfacePoints2D(curPolyEdge.v2).Z))
                        startCount += 2

                        If curPolyEdge.dontAddAsBreakline = False Then
                            curPolyEdge.triNetIndex1 = newIndex1
                            curPolyEdge.triNetIndex2 = newIndex2
                        End If

                    End If

                Next

                For Each curTriangle In curSurface.checkTriangleList

                    Dim new2DTriangle As IndexTriangle
                    Dim addTriDupEdge2 As Boolean = False

                    ' A triangle whose three edges were all found lies wholly in the queried area.
                    ' It goes into newTriangleList so it is removed from the copied triangles, and
                    ' its allowed edges are marked as breaklines so the new mesh follows its
                    ' outline.
                    If curTriangle.edgeList(0).found = True And curTriangle.edgeList(1).found = True And curTriangle.edgeList(2).found = True Then
                        new2DTriangle = subSurfaceTriangles2D(curTriangle.index)
                        newTriangleList.Add(new2DTriangle)
                        If curTriangle.edgeList(0).dontAddAsBreakline = False Then
                            curTriangle.edgeList(0).addAsBreakline = True
                        End If
                        If curTriangle.edgeList(1).dontAddAsBreakline = False Then
                            curTriangle.edgeList(1).addAsBreakline = True

                        End If
                        If curTriangle.edgeList(2).dontAddAsBreakline = False Then
                            curTriangle.edgeList(2).addAsBreakline = True
                        End If
                    End If
                Next


                ' Segments are added only under the edge calculation method. Otherwise the edge
                ' points enter the triangulation without constraints.
                For Each curEdgeEntry In curSurface.edgeDictionary

                    If curEdgeEntry.Value.addAsBreakline = True Then
                        If curSurface.edgeCalculationMethod = True Then
                            pSet.Segments.Add(New TriangleNet.Geometry.Segment(pSet.Points(curEdgeEntry.Value.triNetIndex1), pSet.Points(curEdgeEntry.Value.triNetIndex2), 0))
                        End If
                    End If
                Next

            Catch ex As Exception
                ' A failure here is logged as stage 3. Triangulation still runs with whatever pSet
                ' holds so far.
                BELVETECVisLocalMVSettings.errorsFound = True

                BELVETECVisLocalMVSettings.refreshLog.Add("Error building surface (3) " & curSurface.surfaceName & ": " & ex.Message())
                debugPrintException(ex)

            End Try

            If curSurface.mergeSurfaceExtendsBeyond = True Then
                BELVETECVisLocalMVSettings.refreshLog.Add("A merging surface extends beyond the base surface.")

            End If
            If curSurface.edgeCalculationMethod = True And curSurface.mergeSurfaceExtendsBeyond = False Then
                ' The hole seed (90000, 90000) lies inside the frame. TriangleNet removes the
                ' triangles reachable from the seed without crossing a segment, which clears the
                ' region between the frame and the boundary segments. The seed is skipped when a
                ' merging surface extends beyond the base, so that outer region is kept.
                pSet.Holes.Add(vert.createPoint(New Vertex(90000, 90000), 0))
            End If

            Dim extendBDY As List(Of BELVETECBoundary) = Nothing

            If curSurface.mergeSurfaceExtendsBeyond = True Then
                ' The boundary is refreshed and turned into extendBDY. The centroid test uses it
                ' to drop triangles that fall outside the surface.
                curSurface.updateSurfaceBoundary()
                extendBDY = returnBoundaryPolygons(curSurface.boundarySegments, 0, False, 1)
            End If

            ' Except removes the triangles already replaced by breaklines from the copied list. It
            ' also collapses duplicate entries.
            Dim updatedNewTriangleList1 = subSurfaceTriangles2D.Except(newTriangleList)

            subSurfaceTriangles2D = updatedNewTriangleList1.ToList
            ' The code after this call reads curSurface.triangleList and curSurface.pointList as
            ' the newly triangulated mesh.
            triangulateTriangleNETData(pSet, True, curSurface, False, False, Nothing, baseSurfacePolygon, 99999)


            Try

                newTriangleList.Clear()

                Dim pointCountTri As Integer = 0
                For Each curEdge In curSurface.triangleList
                    Dim elgX1 As Double = curSurface.pointList(curEdge.V1).X
                    Dim elgY1 As Double = curSurface.pointList(curEdge.V1).Y

                    Dim elgX2 As Double = curSurface.pointList(curEdge.V2).X
                    Dim elgY2 As Double = curSurface.pointList(curEdge.V2).Y

                    Dim elgX3 As Double = curSurface.pointList(curEdge.V3).X
                    Dim elgY3 As Double = curSurface.pointList(curEdge.V3).Y

                    ' The centroid stands for the whole triangle in the polygon tests. For
                    ' example, corners (0,0), (3,0) and (0,3) give (1,1).
                    Dim elgX As Double = (elgX1 + elgX2 + elgX3) / 3
                    Dim elgY As Double = (elgY1 + elgY2 + elgY3) / 3
                    Dim pointNotFound As Boolean = False

                    ' allBoundariesHide only changes the last argument passed to
                    ' isPointInPolygons. In both branches, a centroid found inside searchPolygons
                    ' marks the triangle for removal.
                    If curSurface.allBoundariesHide = True Then

                        If isPointInPolygons(elgX, elgY, curSurface.searchPolygons, False) = True Then
                            newTriangleList.Add(curEdge)
                            pointCountTri += 1
                            pointNotFound = True
                        End If
                    Else

                        If isPointInPolygons(elgX, elgY, curSurface.searchPolygons, True) = True Then
                            newTriangleList.Add(curEdge)
                            pointCountTri += 1
                            pointNotFound = True
                        End If
                    End If


                    ' When a merging surface extends beyond the base, triangles not already
                    ' removed are also dropped if their centroid lies outside the refreshed
                    ' boundary.
                    If pointNotFound = False And curSurface.mergeSurfaceExtendsBeyond = True Then
                        If extendBDY IsNot Nothing Then
                            If isPointInPolygons(elgX, elgY, extendBDY, False) = False Then
                                newTriangleList.Add(curEdge)
                                pointCountTri += 1
                            End If
                        End If
                    End If

                Next


                ' The triangles collected in newTriangleList are removed from the triangulated
                ' mesh.
                Dim updatedNewTriangleList = curSurface.triangleList.Except(newTriangleList)

                curSurface.triangleList = updatedNewTriangleList.ToList

                'Need to add new points first.  Then adjust index.

                startCount = curSurface.pointList.Count
                ' The copied points are appended after the triangulated ones, so the kept original
                ' triangles must be shifted by the old count. For example, with 500 points already
                ' present, (0,1,2) becomes (500,501,502). The loop changes each IndexTriangle in
                ' place, so the list must hold the triangle objects themselves.
                curSurface.pointList.AddRange(subSurfacePoints2D)

                For Each curTri In subSurfaceTriangles2D
                    curTri.V1 += startCount
                    curTri.V2 += startCount
                    curTri.V3 += startCount
                Next

                curSurface.triangleList.AddRange(subSurfaceTriangles2D)

            Catch ex As Exception
                BELVETECVisLocalMVSettings.errorsFound = True
                ' Stage 4 can fail after triangleList has already been filtered, which leaves the
                ' surface partly updated.
                BELVETECVisLocalMVSettings.refreshLog.Add("Error building surface (4) " & curSurface.surfaceName & ": " & ex.Message())

            End Try
            ' boundaryMergeMethod chooses how the mesh is finalised. When it is false, the merging
            ' surfaces are combined into one mesh. Otherwise a mesh is computed from the updated
            ' point and triangle lists alone.
            If curSurface.boundaryMergeMethod = False Then

                combinedSurfacesToSingleMESH(curSurface, mergingSurfaces)
            Else
                computeMesh(curSurface.pointList, curSurface.triangleList, curSurface, False, Nothing)
            End If
        Catch ex As Exception
            ' This outer handler catches failures outside the inner stages, such as the setup
            ' steps or mesh finalisation, and logs them as stage 5.
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Error building surface (5) " & curSurface.surfaceName & ": " & ex.Message())

        End Try
    End Sub

End Class
