Imports ardLibraries
Imports ardLibraries.ardDatatypes

Imports ardLibraries.modStandardRoutines
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities

Imports System.Collections.Concurrent

Imports System.Threading.Tasks.Parallel

Imports TriangleNet.Geometry

Imports TriangleNet.Topology.DCEL

Imports org.kabeja.dxf

Imports org.kabeja.dxf.helpers

Imports org.kabeja.parser

Imports System.Xml.Schema

Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Index.Strtree
Imports Accord.Statistics
Imports Accord.Genetic.FitnessFunction
Imports System.Net.Security


Imports System.Xml.Serialization

Imports Microsoft.VisualBasic.FileIO

Imports ESRI.ArcGIS.ArcCatalog
Imports System.Drawing.Design
Imports nsDXFLibrary

Partial Public Class jalvotecSurfaceUtilities
    ''' <summary>
    ''' Merges mergingSurface into curSurface. Boundary segments and surviving edges become
    ''' Triangle.NET breaklines inside a large square, triangles inside the merge boundaries are
    ''' dropped, unverified original triangles are appended back, and the mesh is rebuilt. Errors go
    ''' to the refresh log instead of propagating.
    ''' </summary>
    Public Shared Sub addBoundaryToSurface(ByRef curSurface As katoSurface, mergingSurface As katoSurface, useOriginalTriangles As Boolean, ByRef mergingSurfaceBDYSegments As List(Of BELVETECGeom.segment), ByRef aHolePoints As List(Of Point2D), ByRef bdyIndex As Integer, lastSurface As Boolean, baseSurfacePolygon As List(Of Polygon2D), Optional fromPasteSurfaceCommand As Boolean = False)
        Dim mergeSurfaceExtendsBase As Boolean = False
        ' Once a merging surface has extended beyond the base, a later paste is refused and only
        ' logged.
        If (curSurface.mergeSurfaceExtendsBeyond = True And fromPasteSurfaceCommand = True) Then 'Exit if you have already found a merging surface that mergers outisde the base surface.
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Error building surface " & curSurface.surfaceName & ": Unable to paste last surface because a previous surface extended outside the base surface. Only the last surface added can extend outside of the base surface.")

        Else
            Try
                Dim tnPolygon2 As TriangleNet.Geometry.Polygon = New TriangleNet.Geometry.Polygon()
                Dim verified2 As New List(Of IndexTriangle)
                Dim nonValidTri2 As New List(Of Integer)
                Dim nonValidTri2Tri As New List(Of IndexTriangle)

                Dim curTIN2 As New List(Of Point3D)

                Dim curIndex As Integer = 0
                Dim newTriIndex As Integer = 0

                ' Otherwise the ByRef segment and hole lists keep accumulating across successive
                ' merges.
                If curSurface.boundaryMergeMethod = False Or curSurface.edgeCalculationMethod = True Then ' this should be only do on the first surface
                    mergingSurfaceBDYSegments.Clear()
                    aHolePoints.Clear()
                End If


                Dim pt1 As Integer = 0
                Dim pt2 As Integer = 1
                Dim pt3 As Integer = 2
                Dim pt4 As Integer = 3

                'Here I am creating an external polygon that will cover the entire surface. However, I do not need this because I am going to remove the triangles that
                'don't belong afterwards.
                tnPolygon2.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(-100001, -100001), 0))
                ' Outer square of ±100001 with segment marker 4. Triangles it creates outside the
                ' boundaries are removed after triangulation.
                tnPolygon2.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(-100001, 100001), 0))
                tnPolygon2.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(100001, 100001), 0))
                tnPolygon2.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(100001, -100001), 0))

                ' pt1 to pt4 index the four corner points, which must stay at positions 0 to 3.
                tnPolygon2.Segments.Add(New TriangleNet.Geometry.Segment(tnPolygon2.Points(pt1), tnPolygon2.Points(pt2), 4))

                tnPolygon2.Segments.Add(New TriangleNet.Geometry.Segment(tnPolygon2.Points(pt2), tnPolygon2.Points(pt3), 4))

                tnPolygon2.Segments.Add(New TriangleNet.Geometry.Segment(tnPolygon2.Points(pt3), tnPolygon2.Points(pt4), 4))

                tnPolygon2.Segments.Add(New TriangleNet.Geometry.Segment(tnPolygon2.Points(pt4), tnPolygon2.Points(pt1), 4))
                Dim useList As New List(Of IndexTriangle)
                Dim usePointList As New List(Of Point3D)

                If useOriginalTriangles = True Then 'When true base triangles and original input triangle and points are not used. When false then curSurface triangle and pt list are sued.
                    ' The simplified lists are used only when the surface is simplified and
                    ' actually has simplified triangles.
                    If (curSurface.isSimplified = True And curSurface.simplifiedTriangleList.Count > 0) Then
                        'This section only applies for base surface after a surface is inserted, there are no simplified triangles
                        For Each pt In curSurface.simplifiedPointList
                            usePointList.Add(New Point3D(pt.X, pt.Y, pt.Z))
                        Next
                        For Each tri In curSurface.simplifiedTriangleList
                            useList.Add(New IndexTriangle(tri.V1, tri.V2, tri.V3))
                        Next
                    Else
                        For Each tri In curSurface.OriginalTriangleList
                            useList.Add(New IndexTriangle(tri.V1, tri.V2, tri.V3))
                        Next
                        For Each pt In curSurface.OriginalPointList
                            usePointList.Add(New Point3D(pt.X, pt.Y, pt.Z))
                        Next

                    End If
                Else 'not used
                    For Each pt In curSurface.eyeShotMesh.Vertices.ToList
                        usePointList.Add(New Point3D(pt.X, pt.Y, pt.Z))
                    Next
                    For Each tri In curSurface.eyeShotMesh.Triangles.ToList
                        useList.Add(New IndexTriangle(tri.V1, tri.V2, tri.V3))
                    Next
                End If
                Dim mergingSurfacePolys As List(Of BELVETECBoundary) = returnBoundaryPolygons(mergingSurface.boundarySegments, 0, False, 1)

                'Verify hide flags in case a show point is inside a hide boundary.
                If (curSurface.showPoints IsNot Nothing) Then
                    For Each pt In curSurface.showPoints
                        For Each bdy In mergingSurfacePolys
                            ' A hide boundary (outerBDY False) that contains any show point is
                            ' flagged alwaysShow.
                            If (bdy.outerBDY = False) Then
                                If (isPointInBoundary(pt.X - BELVETECVisLocalMVSettings.XTransform, pt.Y - BELVETECVisLocalMVSettings.YTransform, bdy)) Then
                                    bdy.alwaysShow = True
                                End If
                            End If
                        Next
                    Next
                End If

                curSurface.searchPolygons.AddRange(mergingSurfacePolys)
                'Now I need to find all of the triangles in the original surface and the new surface that do not match and can potentially be part of the final surface
                Dim surfaceEnvelopes As New List(Of Envelope)


                For Each poly In mergingSurface.surfaceBoundaries
                    Dim count As Integer = 0
                    Dim env As Envelope
                    env = poly.EnvelopeInternal()
                    surfaceEnvelopes.Add(env)

                Next

                Dim searchEnvelope As Envelope = returnBoundingEnvelope(surfaceEnvelopes)
                ' Adds 10 units on every side. An X range of 0..100 becomes -10..110.
                searchEnvelope.ExpandBy(10)

                If (curSurface.edgeCalculationMethod = False Or curSurface.mergeSurfaceExtendsBeyond = True) Then 'Doing this because some of the input triangles are not working.
                    ' Replaced by a ±1,000,000 box, so the trees cover the whole surface when edge
                    ' calculation is off or a merging surface already extends beyond.
                    searchEnvelope = New Envelope(-1000000, 1000000, -1000000, 1000000)
                End If

                ' Both trees must be built before computeEdgeBdyIntersections and before the edge
                ' query below.
                curSurface.updateSTRTree(useList, usePointList, searchEnvelope)

                curSurface.updateSTRTreeEdges(useList, usePointList, searchEnvelope)

                If (curSurface.edgeCalculationMethod = True) Then
                    curSurface.computeEdgeBdyIntersections(useList, usePointList, mergingSurfacePolys)
                End If


                mergeSurfaceExtendsBase = doesMergingSurfaceExtendBaseSurface(curSurface, mergingSurface)

                If (mergeSurfaceExtendsBase = True) Then
                    Dim aCentroid As New BELVETECGeom.point
                    aCentroid.X = ((searchEnvelope.MaxX - searchEnvelope.MinX) / 2)
                    aCentroid.Y = ((searchEnvelope.MaxY - searchEnvelope.MinY) / 2)
                    ' Boundary segments are offset by 0.0001 about aCentroid before being used as
                    ' breaklines.
                    mergingSurfaceBDYSegments.AddRange(offsetBoundarySegments(mergingSurface.boundarySegments, 0.0001, aCentroid))
                Else
                    mergingSurfaceBDYSegments.AddRange(mergingSurface.boundarySegments)
                End If


                newTriIndex = returnPointIndex(tnPolygon2.Points)

                For i = 0 To mergingSurfaceBDYSegments.Count - 1
                    Dim bdySeg As BELVETECGeom.segment
                    bdySeg = mergingSurfaceBDYSegments(i)

                    Dim startingPoint As Integer = newTriIndex

                    Dim endingPoint As Integer = startingPoint + 1

                    tnPolygon2.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(bdySeg.P0.X, bdySeg.P0.Y), bdySeg.P0.Z))
                    tnPolygon2.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(bdySeg.P1.X, bdySeg.P1.Y), bdySeg.P1.Z))
                    ' Each boundary segment gets two fresh vertices, so shared endpoints are
                    ' duplicated. After the four corners, segment i uses indices 4+2i and 5+2i.
                    ' This holds only while newTriIndex equals the current point count.
                    tnPolygon2.Segments.Add(New TriangleNet.Geometry.Segment(tnPolygon2.Points(startingPoint), tnPolygon2.Points(endingPoint), 0))

                    newTriIndex = newTriIndex + 2 ' skip to x + 2

                Next
                'Now the edge boundary crossing in phase five is already being used. We just need to add these edges as breakline to the trinet poitn list and edge dictionary

                Try
                    Dim edgeCount As Integer = 0 ' Not doing this, if you intend to do this you need to add it to the loop below.
                    Dim searchEnvelope2 As New Envelope(searchEnvelope)
                    ' Edges within 1.1 times the longest edge of the search area are also
                    ' returned, so triangles straddling its border keep all three edges.
                    searchEnvelope2.ExpandBy(curSurface.longestEdge * 1.1)

                    Dim nearbyEdges1 As IList(Of LineString) = curSurface.surfaceSTRTreeEdges.Query(searchEnvelope2)
                    Dim nearbyEdgesGraph1 As List(Of NetTopologySuite.GeometriesGraph.Edge) = convertToGraphEdge(nearbyEdges1)

                    For Each ej In nearbyEdgesGraph1
                        ' A name missing from edgeDictionary throws. The catch below logs error
                        ' (6) and continues with whatever points and segments were already added.
                        Dim edge1 As BELVETECGeom.edge = curSurface.edgeDictionary(ej.Name)

                        'add these nodes to the triangle from the current surface.
                        If (edge1.found = False) Then
                            edge1.found = True

                            Dim indexpt1 As Integer = newTriIndex
                            Dim indexpt2 As Integer = indexpt1 + 1

                            tnPolygon2.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(usePointList(edge1.V1).X, usePointList(edge1.V1).Y), usePointList(edge1.V1).Z))
                            tnPolygon2.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(usePointList(edge1.V2).X, usePointList(edge1.V2).Y), usePointList(edge1.V2).Z))

                            newTriIndex = newTriIndex + 2

                            ' Only breakline-eligible edges record their Triangle.NET indices. The
                            ' segment loop below reads these indices for edges with addAsBreakline
                            ' set, which is set only when dontAddAsBreakline is False.
                            If (edge1.dontAddAsBreakline = False) Then 'Only add this point if it is a breakline.
                                edge1.triNetIndex1 = indexpt1
                                edge1.triNetIndex2 = indexpt2
                            End If

                        End If

                    Next

                    For Each ctri In curSurface.checkTriangleList
                        Dim visualize2 As Boolean = False
                        If (ctri.edgeList(0).found = True And ctri.edgeList(1).found = True And ctri.edgeList(2).found = True) Then
                            verified2.Add(useList(ctri.index))

                            If (ctri.edgeList(0).dontAddAsBreakline = False) Then
                                'this section is used when a set of cluster points does not make a triangle and only edges are used.
                                ctri.edgeList(0).addAsBreakline = True
                            End If
                            If (ctri.edgeList(1).dontAddAsBreakline = False) Then
                                ctri.edgeList(1).addAsBreakline = True
                            End If
                            If (ctri.edgeList(2).dontAddAsBreakline = False) Then
                                ctri.edgeList(2).addAsBreakline = True
                            End If

                        End If
                    Next

                    'builiding new tinindex
                    For Each item2 In curSurface.edgeDictionary

                        If (item2.Value.addAsBreakline = True) Then
                            If (curSurface.edgeCalculationMethod = True) Then
                                ' Breakline segments are added only when edge calculation is on.
                                tnPolygon2.Segments.Add(New TriangleNet.Geometry.Segment(tnPolygon2.Points(item2.Value.triNetIndex1), tnPolygon2.Points(item2.Value.triNetIndex2), 0))
                            End If
                        End If
                    Next
                Catch ex As Exception
                    BELVETECVisLocalMVSettings.errorsFound = True
                    BELVETECVisLocalMVSettings.refreshLog.Add("Error building surface (6) " & curSurface.surfaceName & ": " & ex.Message)
                    debugPrintException(ex)
                End Try

                If (curSurface.mergeSurfaceExtendsBeyond = True) Then
                    BELVETECVisLocalMVSettings.refreshLog.Add("A merging surface extends beyond the base surface.")
                End If

                If (curSurface.edgeCalculationMethod = True And curSurface.mergeSurfaceExtendsBeyond = False) Then
                    ' Triangle.NET clears the region around a hole point out to the nearest
                    ' enclosing segments. This seed is added only when edge calculation is on and
                    ' no merging surface extends beyond the base.
                    tnPolygon2.Holes.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(9000, 9000), 0))
                End If

                ' Triangles whose three edges were all found were handed to Triangle.NET as
                ' breaklines, so they are excluded here. Except also collapses duplicate triangles
                ' into one.
                Dim TriListToRemove As IEnumerable(Of IndexTriangle) = useList.Except(verified2) 'This is a list of all the triangles in the second triangulaiton that have not been verified.
                useList = TriListToRemove.ToList 'This is all of the triangles of the current mesh that have not been verified.

                '===========================
                'Adding merging surface to current surface

                'Compute the new triangle net information
                Dim triangulationResult As Boolean = False
                ' Everything below reads curSurface.triangleList and pointList after this call.
                triangulateTriangleNETData(tnPolygon2, True, curSurface, False, triangulationResult, Nothing, baseSurfacePolygon, 99999)

                Try
                    verified2.Clear()
                    Dim visualTriCount As Integer = 0

                    For Each nt1 In curSurface.triangleList
                        Dim X1 As Double = curSurface.pointList(nt1.V1).X
                        Dim Y1 As Double = curSurface.pointList(nt1.V1).Y
                        Dim X2 As Double = curSurface.pointList(nt1.V2).X
                        Dim Y2 As Double = curSurface.pointList(nt1.V2).Y
                        Dim X3 As Double = curSurface.pointList(nt1.V3).X
                        Dim Y3 As Double = curSurface.pointList(nt1.V3).Y
                        ' Centroid of the triangle. For (0,0), (3,0), (0,3) it is (1,1).
                        Dim xAverage As Double = (X1 + X2 + X3) / 3
                        Dim yAverage As Double = (Y1 + Y2 + Y3) / 3
                        Dim visualizeInside As Boolean = False

                        ' The last argument to isPointInPolygons depends on whether every boundary
                        ' is a hide boundary.
                        If (curSurface.allBoundariesHide = True) Then
                            If (isPointInPolygons(xAverage, yAverage, curSurface.searchPolygons, False) = True) Then
                                verified2.Add(nt1)
                                visualTriCount = visualTriCount + 1
                                visualizeInside = True
                            End If
                        Else

                            If (isPointInPolygons(xAverage, yAverage, curSurface.searchPolygons, True) = True) Then
                                verified2.Add(nt1)
                                visualTriCount = visualTriCount + 1
                                visualizeInside = True
                            End If
                        End If
                    Next

                    ' In this block verified2 holds the triangles to drop: those whose centroid
                    ' falls inside the search polygons.
                    Dim TriListToRemove1 As IEnumerable(Of IndexTriangle) = curSurface.triangleList.Except(verified2) 'This is a list of all the triangles that are not inside the search polygons.
                    curSurface.triangleList = TriListToRemove1.ToList

                    newTriIndex = curSurface.pointList.Count

                    curSurface.pointList.AddRange(usePointList)

                    ' Kept original triangles are shifted past the new points. With 500 points
                    ' already in the list, V1 = 2 becomes 502. All of usePointList is appended,
                    ' including points used only by dropped triangles.
                    For Each tri In useList
                        tri.V1 += newTriIndex
                        tri.V2 += newTriIndex
                        tri.V3 += newTriIndex
                    Next

                    curSurface.triangleList.AddRange(useList)

                Catch ex As Exception
                    BELVETECVisLocalMVSettings.errorsFound = True
                    BELVETECVisLocalMVSettings.refreshLog.Add("Error building surface " & curSurface.surfaceName & ": " & ex.Message)

                End Try

                If (curSurface.boundaryMergeMethod = False) Then
                    combinedSurfacesToSingleMESH(curSurface, mergingSurface)
                Else
                    computeMesh(curSurface.pointList, curSurface.triangleList, curSurface, False, Nothing)
                End If
                '--------------------------------------
                'In this method, I need to fill am empty triangle gap between the two polygons.
                If (mergeSurfaceExtendsBase = True) Then
                    'This function works fine but will not close gaps between breaklines.
                    reTriangulateSurfaceUsingCurrentTri(curSurface)

                    ' finalCleanPolys accumulates the search polygons of every merge on this
                    ' surface.
                    curSurface.finalCleanPolys.AddRange(curSurface.searchPolygons)

                    ' Clipping to the boundaries runs when the surface has an automatic boundary
                    ' or this is not the last surface.
                    If (curSurface.autoBoundary = True) Then
                        removeUnwantedTrianglesFromMergeOutsideSurface(curSurface, curSurface.finalCleanPolys)
                    Else

                        If (lastSurface = False) Then
                            removeUnwantedTrianglesFromMergeOutsideSurface(curSurface, curSurface.finalCleanPolys)
                        End If
                    End If
                    ''Do not remove unwanted triangles to the final surface because you could be pasting anywhere on the surface. Correct to remove them only if this is the last insert and you have a boundary.
                    If (lastSurface = True) Then
                        Dim tempMesh As New Mesh(curSurface.pointList, curSurface.triangleList)
                        ' Weld merges coincident vertices, so both lists are rebuilt from the
                        ' welded mesh and old indices no longer apply.
                        tempMesh.Weld()
                        curSurface.pointList = tempMesh.Vertices.ToList
                        curSurface.triangleList = tempMesh.Triangles.ToList

                    End If

                    'Now I need to rebuild the mesh
                    computeMesh(curSurface.pointList, curSurface.triangleList, curSurface, False, Nothing)
                End If
            Catch ex As Exception
                ' The surface may already be partly modified when this is reached.
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add("Error building surface " & curSurface.surfaceName & ": " & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Keeps only triangles whose centroid lies inside one of the given boundaries. With Nothing,
    ''' nothing is removed. Exceptions are swallowed, and the list is unchanged unless the filter
    ''' completes.
    ''' </summary>
    Public Shared Sub removeUnwantedTrianglesFromMergeOutsideSurface(ByRef curSurface As katoSurface, curSurfaceBDyCheck As List(Of BELVETECBoundary))
        Dim trisToRemove As New List(Of IndexTriangle)

        Try
            trisToRemove.Clear()
            Dim visualTriCount As Integer = 0

            For Each nt1 In curSurface.triangleList
                Dim X1 As Double = curSurface.pointList(nt1.V1).X
                Dim Y1 As Double = curSurface.pointList(nt1.V1).Y
                Dim X2 As Double = curSurface.pointList(nt1.V2).X
                Dim Y2 As Double = curSurface.pointList(nt1.V2).Y
                Dim X3 As Double = curSurface.pointList(nt1.V3).X
                Dim Y3 As Double = curSurface.pointList(nt1.V3).Y
                Dim xAverage As Double = (X1 + X2 + X3) / 3
                Dim yAverage As Double = (Y1 + Y2 + Y3) / 3
                Dim visualizeInside As Boolean = False
                If (curSurfaceBDyCheck IsNot Nothing) Then

                    If (isPointInPolygons(xAverage, yAverage, curSurfaceBDyCheck, False)) Then 'do not use the partail polygons as they were already added under the post search

                    Else
                        trisToRemove.Add(nt1)

                        visualTriCount = visualTriCount + 1

                    End If
                End If
            Next

            Dim TriListToRemove1 As IEnumerable(Of IndexTriangle) = curSurface.triangleList.Except(trisToRemove) 'This is a list of all the triangles that are inside the boundaries.
            curSurface.triangleList = TriListToRemove1.ToList
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Compares only the first boundary envelope of each surface. Returns False when either surface
    ''' has no boundary. Contains counts a shared edge as inside.
    ''' </summary>
    Public Shared Function doesMergingSurfaceExtendBaseSurface(curSurface As katoSurface, mergingSurface As katoSurface) As Boolean
        'This function returns true, if the mergingSurface envelope extends beyond the the base surface.
        Dim baseSurfaceEnvelope As Envelope = Nothing
        If (curSurface.surfaceBoundaries.Count > 0) Then
            baseSurfaceEnvelope = curSurface.surfaceBoundaries(0).EnvelopeInternal
        End If

        Dim mergingSurfaceEnvelope As Envelope = Nothing
        If (mergingSurface.surfaceBoundaries.Count > 0) Then
            mergingSurfaceEnvelope = mergingSurface.surfaceBoundaries(0).EnvelopeInternal
        End If

        If (Not baseSurfaceEnvelope Is Nothing And Not mergingSurfaceEnvelope Is Nothing) Then

            ' True only when the merging envelope is not fully within the base envelope.
            If (baseSurfaceEnvelope.Contains(mergingSurfaceEnvelope) = False) Then
                Return True
            End If
        End If

        Return False
    End Function
End Class
