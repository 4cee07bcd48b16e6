' Rebuilds a TriangleNet triangulation from an existing Eyeshot mesh, and supplies geometric
' helpers for surface work: centroids, point-in-triangle, point-to-segment distance, edge keys,
' grid sizing and filter fractions. Edges are keyed everywhere as "smaller|larger" vertex index,
' so an edge gets the same key from either triangle that uses it. The flow-path routines walk a
' surface one triangle at a time. returnTriangleExitSlopePoint takes the triangle's direction and
' casts a long segment from the start point to find where the path leaves. When no exit is found
' it falls back to a vertex, and the caller carries lastEdgeKey and the SetByPoint values from one
' call to the next.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics

Imports TriangleNet
Imports TriangleNet.Geometry
Imports TriangleNet.Meshing

Imports ardLibraries
Imports System.Collections.Concurrent

Partial Public Class jalvotecSurfaceUtilities

    ''' <summary>
    ''' Rebuilds cursurface's triangulation from its current Eyeshot mesh. Each distinct mesh vertex
    ''' becomes one TriangleNet point, and each mesh edge is collected once under an
    ''' order-independent key. The qualifying edges are added as constraint segments inside a large
    ''' square frame, and the polygon is then passed to triangulateTriangleNETData.
    ''' </summary>
    Public Shared Sub reTriangulateSurfaceUsingCurrentTri(ByRef cursurface As katoSurface)
        ' Keyed by the smaller then the larger original mesh vertex index, so a shared edge found
        ' from either neighbouring triangle hits the same entry; the stored edge holds the new
        ' polygon point indexes, not mesh indexes.
        Dim curedgeList As New Dictionary(Of String, ardLibraries.BELVETECGeom.edge)
        ' Maps an Eyeshot vertex index to its index in triPolygon.Points, so a vertex shared by
        ' several triangles is added only once.
        Dim pointIndexList As New Dictionary(Of Integer, Integer)
        Dim triPolygon As New Polygon
        ' pointIndex always equals triPolygon.Points.Count, because each new point is appended and
        ' the counter is advanced together; the mapping above relies on this.
        Dim pointIndex As Integer = 4    '0,1,2,3 reserved for supercircle points

        Dim SCP0 As Integer = 0
        Dim SCP1 As Integer = 1
        Dim SCP2 As Integer = 2
        Dim SCP3 As Integer = 3

        ' The four frame corners form a square of side 200002 centred on the origin and take
        ' indexes 0 to 3, so mesh points start at 4. Each side of the frame is added as a segment
        ' with marker 4.
        triPolygon.Points.Add(vert.createPoint(New Vertex(-100001, -100001), 0))
        triPolygon.Points.Add(vert.createPoint(New Vertex(-100001, 100001), 0))
        triPolygon.Points.Add(vert.createPoint(New Vertex(100001, 100001), 0))
        triPolygon.Points.Add(vert.createPoint(New Vertex(100001, -100001), 0))

        triPolygon.Segments.Add(New Segment(triPolygon.Points(SCP0), triPolygon.Points(SCP1), 4))
        triPolygon.Segments.Add(New Segment(triPolygon.Points(SCP1), triPolygon.Points(SCP2), 4))
        triPolygon.Segments.Add(New Segment(triPolygon.Points(SCP2), triPolygon.Points(SCP3), 4))
        triPolygon.Segments.Add(New Segment(triPolygon.Points(SCP3), triPolygon.Points(SCP0), 4))

        For Each tri In cursurface.eyeShotMesh.Triangles
            Dim curPoint1 As Point3D = cursurface.eyeShotMesh.Vertices(tri.V1)
            Dim curPoint2 As Point3D = cursurface.eyeShotMesh.Vertices(tri.V2)
            Dim curPoint3 As Point3D = cursurface.eyeShotMesh.Vertices(tri.V3)
            Dim vertPoint1Index As Integer
            Dim vertPoint2Index As Integer
            Dim vertPoint3Index As Integer

            ' On the first sighting of mesh vertex V1, its new index is recorded, its XY is
            ' appended with Z as the second argument, and the counter advances; later sightings
            ' only read the stored index. V2 and V3 below follow the same pattern.
            If pointIndexList.ContainsKey(tri.V1) = False Then
                pointIndexList.Add(tri.V1, pointIndex)

                triPolygon.Points.Add(vert.createPoint(New Vertex(CDbl(curPoint1.X), CDbl(curPoint1.Y)), curPoint1.Z))
                vertPoint1Index = pointIndex
                pointIndex += 1
            Else
                pointIndexList.TryGetValue(tri.V1, vertPoint1Index)
            End If

            If pointIndexList.ContainsKey(tri.V2) = False Then
                pointIndexList.Add(tri.V2, pointIndex)

                triPolygon.Points.Add(vert.createPoint(New Vertex(CDbl(curPoint2.X), CDbl(curPoint2.Y)), curPoint2.Z))
                vertPoint2Index = pointIndex
                pointIndex += 1
            Else
                pointIndexList.TryGetValue(tri.V2, vertPoint2Index)
            End If

            If pointIndexList.ContainsKey(tri.V3) = False Then
                pointIndexList.Add(tri.V3, pointIndex)

                triPolygon.Points.Add(vert.createPoint(New Vertex(CDbl(curPoint3.X), CDbl(curPoint3.Y)), curPoint3.Z))
                vertPoint3Index = pointIndex
                pointIndex += 1
            Else
                pointIndexList.TryGetValue(tri.V3, vertPoint3Index)
            End If

            Dim V1V2 As String
            Dim V2V3 As String
            Dim V1V3 As String

            ' The smaller index goes first. For example, V1=7 and V2=3 give "3|7", the same key
            ' the neighbouring triangle builds when it lists that edge as 3 then 7.
            If tri.V1 < tri.V2 Then
                V1V2 = CStr(tri.V1) & "|" & CStr(tri.V2)
            Else
                V1V2 = CStr(tri.V2) & "|" & CStr(tri.V1)
            End If

            If tri.V1 < tri.V3 Then
                V1V3 = CStr(tri.V1) & "|" & CStr(tri.V3)
            Else
                V1V3 = CStr(tri.V3) & "|" & CStr(tri.V1)
            End If

            If tri.V2 < tri.V3 Then
                V2V3 = CStr(tri.V2) & "|" & CStr(tri.V3)
            Else
                V2V3 = CStr(tri.V3) & "|" & CStr(tri.V2)
            End If

            ' The first triangle to use an edge creates it from the mapped point indexes, with
            ' Tri1 set to 0; a later triangle sharing the edge finds the existing entry and sets
            ' its Tri2 to 0.
            If curedgeList.ContainsKey(V1V2) = False Then
                Dim curedge1 As New ardLibraries.BELVETECGeom.edge(vertPoint1Index, vertPoint2Index)
                curedge1.Tri1 = 0
                curedgeList.Add(V1V2, curedge1)
            Else
                Dim curedge1 As ardLibraries.BELVETECGeom.edge
                curedgeList.TryGetValue(V1V2, curedge1)
                curedge1.Tri2 = 0
            End If

            If curedgeList.ContainsKey(V1V3) = False Then
                Dim curedge2 As New ardLibraries.BELVETECGeom.edge(vertPoint1Index, vertPoint3Index)
                curedge2.Tri1 = 0
                curedgeList.Add(V1V3, curedge2)
            Else
                Dim curedge2 As ardLibraries.BELVETECGeom.edge
                curedgeList.TryGetValue(V1V3, curedge2)
                curedge2.Tri2 = 0
            End If

            If curedgeList.ContainsKey(V2V3) = False Then
                Dim curedge3 As New ardLibraries.BELVETECGeom.edge(vertPoint2Index, vertPoint3Index)
                curedge3.Tri1 = 0
                curedgeList.Add(V2V3, curedge3)
            Else
                Dim curedge3 As ardLibraries.BELVETECGeom.edge
                curedgeList.TryGetValue(V2V3, curedge3)
                curedge3.Tri2 = 0
            End If

        Next
        ' Each collected edge whose Tri2 is 0 becomes a segment with marker 4; the edge's V1 and
        ' V2 are polygon indexes, so they index triPolygon.Points directly.
        For Each edgePair In curedgeList
            If edgePair.Value.Tri2 = 0 Then
                triPolygon.Segments.Add(New Segment(triPolygon.Points(edgePair.Value.V1), triPolygon.Points(edgePair.Value.V2), 4))
            End If
        Next

        Call triangulateTriangleNETData(triPolygon, True, cursurface, False, False, Nothing, Nothing, 99999)

    End Sub
    ''' <summary>
    ''' Turns each boundary's point chain into consecutive 2D segments and drops Z. A boundary of n
    ''' points gives n-1 segments, and the last point is not joined back to the first here. A
    ''' boundary with fewer than two points adds nothing.
    ''' </summary>
    Public Shared Function convertBoundaryToSegments(bdyList As List(Of BELVETECBoundary)) As List(Of ardLibraries.BELVETECGeom.segment)
        Dim listOfSegs As New List(Of ardLibraries.BELVETECGeom.segment)
        For Each bdy In bdyList

            For bdypointIndex = 0 To bdy.boundary.Points.Count - 2
                Dim curseg As New ardLibraries.BELVETECGeom.segment(New ardLibraries.BELVETECGeom.point(bdy.boundary.Points(bdypointIndex).X, bdy.boundary.Points(bdypointIndex).Y), New ardLibraries.BELVETECGeom.point(bdy.boundary.Points(bdypointIndex + 1).X, bdy.boundary.Points(bdypointIndex + 1).Y))
                listOfSegs.Add(curseg)
            Next
        Next
        Return listOfSegs
    End Function

    ''' <summary>
    ''' Returns the arithmetic mean of the points' X and Y, ignoring Z. With Transform set,
    ''' XTransform and YTransform are subtracted from every point, which shifts the mean by exactly
    ''' those amounts. Example: (0,0), (2,0), (2,2) without a transform give (4/3, 2/3). An empty
    ''' list divides 0 by 0, so the coordinates are NaN.
    ''' </summary>
    Public Shared Function returnCentroid(ByVal myPoints As List(Of Point3D), ByVal Transform As Boolean) As Point2D
        Dim CentroidX As Double
        Dim CentroidY As Double
        Dim numpoints As Integer
        Dim myPoint As Point3D
        For Each myPoint In myPoints
            If Transform Then
                CentroidX = CentroidX + myPoint.X - BELVETECVisLocalMVSettings.XTransform
                CentroidY = CentroidY + myPoint.Y - BELVETECVisLocalMVSettings.YTransform
            Else
                CentroidX = CentroidX + myPoint.X
                CentroidY = CentroidY + myPoint.Y

            End If
            numpoints += 1
        Next
        Dim lastpointX As Double
        Dim lastpointY As Double
        lastpointX = (CentroidX / numpoints)
        lastpointY = (CentroidY / numpoints)
        Dim centroidPoint As New Point2D(lastpointX, lastpointY)
        Return centroidPoint

    End Function
    ''' <summary>
    ''' Same averaging as the Point3D overload, applied to 2D points.
    ''' </summary>
    Public Shared Function returnCentroid(ByVal myPoints As List(Of Point2D), ByVal Transform As Boolean) As Point2D
        Dim CentroidX As Double
        Dim CentroidY As Double
        Dim numpoints As Integer
        Dim myPoint As Point2D
        For Each myPoint In myPoints
            If Transform Then
                CentroidX = CentroidX + myPoint.X - BELVETECVisLocalMVSettings.XTransform
                CentroidY = CentroidY + myPoint.Y - BELVETECVisLocalMVSettings.YTransform
            Else
                CentroidX = CentroidX + myPoint.X
                CentroidY = CentroidY + myPoint.Y

            End If
            numpoints += 1
        Next
        Dim lastpointX As Double
        Dim lastpointY As Double
        lastpointX = (CentroidX / numpoints)
        lastpointY = (CentroidY / numpoints)
        Dim centroidPoint As New Point2D(lastpointX, lastpointY)
        Return centroidPoint

    End Function

    ''' <summary>
    ''' Counts the points by enumerating them once; for a list that only grows by appending, this
    ''' equals the index the next appended point will take.
    ''' </summary>
    Public Shared Function returnPointIndex(aPoints As IEnumerable(Of TriangleNet.Geometry.Point)) As Integer
        Dim counter As Integer = 0
        For Each aPoint In aPoints

            counter = counter + 1
        Next
        Return counter
    End Function

#Disable Warning IDE0051 ' Remove unused private members
    ''' <summary>
    ''' Tests whether the triangle's XY footprint overlaps ntsPolygon, using NetTopologySuite. The
    ''' ring repeats V1 at the end because a LinearRing must be closed. If building the ring or
    ''' running the test throws, the exception is caught and the function returns False, the Boolean
    ''' default.
    ''' </summary>
    Private Shared Function TriSegmentsInterceptBDY(ByVal V1 As Point3D, ByVal V2 As Point3D, ByVal V3 As Point3D, ByVal TriX As Double, ByVal TriY As Double, ByRef MinDistancetoBoundary As Double,
                                            ByVal boundarySegments As List(Of Segment3D), ntsPolygon As NetTopologySuite.Geometries.Polygon) As Boolean
        Try
            Dim coords As New List(Of NetTopologySuite.Geometries.Coordinate)
            coords.Add(New NetTopologySuite.Geometries.Coordinate(V1.X, V1.Y))
            coords.Add(New NetTopologySuite.Geometries.Coordinate(V2.X, V2.Y))
            coords.Add(New NetTopologySuite.Geometries.Coordinate(V3.X, V3.Y))
            coords.Add(New NetTopologySuite.Geometries.Coordinate(V1.X, V1.Y))
            Dim lRing As New NetTopologySuite.Geometries.LinearRing(coords.ToArray)
            Dim poly As New NetTopologySuite.Geometries.Polygon(lRing)
            Dim Conclusion As Boolean
            Conclusion = ntsPolygon.Intersects(poly)
            Return Conclusion
        Catch ex As Exception

        End Try
    End Function
#Enable Warning IDE0051 ' Remove unused private members

    ''' <summary>
    ''' Returns the shortest distance from (px, py) to the segment X1,Y1–X2,Y2, and writes the
    ''' nearest point on the segment to near_x and near_y. The point is projected onto the segment's
    ''' line and t is clamped: below 0 it snaps to the first end, above 1 to the second. Example:
    ''' point (1,1) and segment (0,0)-(2,0) give t = 2/4 = 0.5, nearest point (1,0), distance 1.
    ''' </summary>
    Private Shared Function DistToSegment(ByVal px As Single, ByVal py As Single,
       ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single,
       ByRef near_x As Single, ByRef near_y As Single) As Single
        Dim dx, dy, t As Single

        dx = X2 - X1
        dy = Y2 - Y1
        ' This check runs first because the t formula below divides by dx² + dy², which is zero
        ' here.
        If dx = 0 And dy = 0 Then
            ' It's a point not a line segment.
            dx = px - X1
            dy = py - Y1
            near_x = X1
            near_y = Y1
            Return Math.Sqrt(dx * dx + dy * dy)
        End If

        ' Calculate the t that minimizes the distance.
        t = ((px - X1) * dx + (py - Y1) * dy) / (dx * dx + dy * dy)

        If t < 0 Then
            dx = px - X1
            dy = py - Y1
            near_x = X1
            near_y = Y1
        ElseIf t > 1 Then
            dx = px - X2
            dy = py - Y2
            near_x = X2
            near_y = Y2
        Else
            near_x = X1 + t * dx
            near_y = Y1 + t * dy
            dx = px - near_x
            dy = py - near_y
        End If

        Return Math.Sqrt(dx * dx + dy * dy)
    End Function

    ''' <summary>
    ''' Returns True when segments X1,Y1–X2,Y2 and A1,B1–A2,B2 cross, by solving both parametric
    ''' equations. Touching endpoints count as crossing, since the range checks are inclusive.
    ''' </summary>
    Private Shared Function SegmentsIntersect(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single,
        ByVal A1 As Single, ByVal B1 As Single, ByVal A2 As Single, ByVal B2 As Single) As Boolean
        ' The segments are parallel if the denominators
        ' in the parametric equations are zero.
        Dim denominator As Single = (CSng(A2 - A1) * (Y2 - Y1) - CSng(B2 - B1) * (X2 - X1))
        ' Parallel and collinear segments both give a zero denominator, so overlapping collinear
        ' segments also return False.
        If denominator = 0 Then Return False

        ' Find the parameters for the intersection.
        Dim s As Single = (CSng(X2 - X1) * (B1 - Y1) + CSng(Y2 - Y1) * (X1 - A1)) / denominator
        Dim t As Single = (CSng(A2 - A1) * (Y1 - B1) + CSng(B2 - B1) * (A1 - X1)) / -denominator

        ' The segments intersect if and only if both parameters are in [0, 1].
        Return (s >= 0 And s <= 1 And t >= 0 And t <= 1)
    End Function

    Public Shared Sub HecRasOutput(ByVal curSurface As katoSurface, ByVal minPoint As Point2D, ByVal maxPoint As Point2D, ByVal Spacing As Double, TIF_Filename As String)
    End Sub

    ''' <summary>
    ''' Scales a grid spacing so the point count drops toward a target. Above 850000 points the
    ''' target comes from density. The spacing grows by the square root of the count ratio, because
    ''' the number of grid points varies with the inverse square of the spacing. Example: 1,000,000
    ''' points at medium (target 250000) gives 1000/500 = 2, so spacing 1.5 becomes 3.00.
    ''' FormatNumber rounds to two decimals, and the text is converted back to Double.
    ''' </summary>
    Public Shared Function returnNewGridSize(ByVal currentPointCount As Integer, ByVal currentGridSize As Double, density As jalvotecEnums.surfaceFilterType) As Double
        Dim maxPoints As Integer
        If currentPointCount > 850000 Then
            Select Case density
                Case jalvotecEnums.surfaceFilterType.low
                    maxPoints = 500000
                Case jalvotecEnums.surfaceFilterType.medium
                    maxPoints = 250000
                Case jalvotecEnums.surfaceFilterType.high
                    maxPoints = 100000
                Case jalvotecEnums.surfaceFilterType.veryHigh
                    maxPoints = 50000
            End Select

        End If

        Dim pycnt = Math.Sqrt(CDbl(currentPointCount))
        Dim pymax = Math.Sqrt(CDbl(maxPoints))
        Dim ps = pycnt / pymax
        returnNewGridSize = FormatNumber(ps * currentGridSize, 2)

    End Function
    ''' <summary>
    ''' Maps a filter level to a multiplier: none gives 1, and the value falls through low, medium,
    ''' high and very high. A level matching none of these checks reaches End Function and returns
    ''' 0.
    ''' </summary>
    Public Shared Function returnPointFilterAmount(ByVal filterType As jalvotecEnums.surfaceFilterType) As Double
        If filterType = jalvotecEnums.surfaceFilterType.none Then
            Return 1
        End If
        If filterType = jalvotecEnums.surfaceFilterType.low Then
            Return 0.8
        End If

        If filterType = jalvotecEnums.surfaceFilterType.medium Then
            Return 0.6
        End If

        If filterType = jalvotecEnums.surfaceFilterType.high Then
            Return 0.30000000000000004
        End If

        If filterType = jalvotecEnums.surfaceFilterType.veryHigh Then
            Return 0.09999999999999998
        End If

    End Function
    ''' <summary>
    ''' Tests whether P lies in triangle A, B, C. The first cross-product check confirms that P is
    ''' on the same side of AC as B, and the second that P is on the same side of AB as C. The
    ''' lengths of cp2 and cp1 over cp3 are then the barycentric weights toward C and B, and P is
    ''' inside when they sum to at most 1. Points on an edge count as inside, because rejection
    ''' needs a strictly negative dot product and acceptance allows a sum equal to 1.
    ''' </summary>
    Public Shared Function PointInTriangle2(ByRef A As Vector3D, ByRef B As Vector3D, ByRef C As Vector3D, ByRef P As Vector3D) As Boolean
        ' Compute vectors
        Dim v0 As Vector3D = C - A
        Dim v1 As Vector3D = B - A
        Dim v2 As Vector3D = P - A

        Dim cp0 As Vector3D = Vector3D.Cross(v0, v1)
        Dim cp1 As Vector3D = Vector3D.Cross(v0, v2)

        If Vector3D.Dot(cp0, cp1) < 0 Then Return False

        Dim cp2 As Vector3D = Vector3D.Cross(v1, v2)
        Dim cp3 As Vector3D = Vector3D.Cross(v1, v0)

        If Vector3D.Dot(cp2, cp3) < 0 Then Return False

        ' Compute barycentric coordinates
        Dim sum As Single = cp3.Length
        Dim u As Single = cp2.Length / sum
        Dim v As Single = cp1.Length / sum
        Return (u + v <= 1)

    End Function
    ''' <summary>
    ''' Builds the order-independent edge key, so (9, 4) and (4, 9) both give "4|9". It matches the
    ''' keys written inline by reTriangulateSurfaceUsingCurrentTri and is the form lastEdgeKey
    ''' holds, apart from the "SetByPoint" marker.
    ''' </summary>
    Public Shared Function returnEdgeKey(ByVal p1 As Integer, ByVal p2 As Integer) As String
        Dim edgeString As String
        If p1 < p2 Then
            edgeString = CStr(p1) & "|" & CStr(p2)
        Else
            edgeString = CStr(p2) & "|" & CStr(p1)
        End If
        Return edgeString
    End Function
    ''' <summary>
    ''' Returns the length of the longest side of triangle p1, p2, p3 in the plane; when sides are
    ''' equal the earlier one is kept, which gives the same value.
    ''' </summary>
    Public Shared Function returnLongestTriEdge(ByVal p1 As Point2D, ByVal p2 As Point2D, ByVal p3 As Point2D) As Double
        Dim Line1 As New Segment2D(p1, p2)
        Dim Line2 As New Segment2D(p1, p3)
        Dim Line3 As New Segment2D(p2, p3)
        Dim longestSeg As Double
        longestSeg = Line1.Length
        If Line2.Length > longestSeg Then
            longestSeg = Line2.Length
        End If
        If Line3.Length > longestSeg Then
            longestSeg = Line3.Length
        End If
        Return longestSeg
    End Function
    ''' <summary>
    ''' Finds where a path starting at startPoint leaves triangle triIndex of curSurface. The
    ''' direction from triangleDirection is written back to direction, and a segment is built from
    ''' startPoint along it with length 1000. returnTriangleEdgeIntersect is then asked for the
    ''' crossing against the three sides. When that returns Nothing, the path moves to a vertex
    ''' instead and lastEdgeKey becomes "SetByPoint". Nothing is returned only when the vertex
    ''' fallback also yields nothing.
    ''' </summary>
    Public Shared Function returnTriangleExitSlopePoint(lastPointWasSetByPoint As Boolean, ByVal curSurface As katoSurface, ByVal startPoint As ardLibraries.BELVETECGeom.point, triIndex As Integer, ByRef direction As Double, ByRef lastEdgeKey As String,
                                                        Optional ByRef SetByPointIndex As Integer = -1, Optional ByRef SetByPointLastEdgeKey As String = "") As ardLibraries.BELVETECGeom.point
        Dim curslope As Double
        ' lastEdgeKey is passed to returnTriangleEdgeIntersect and reassigned on the fallback
        ' paths; the edge fallback restores this copy so it uses the key the call started with.
        Dim originalEdgeKey As String = lastEdgeKey
        Dim returnPoint As New ardLibraries.BELVETECGeom.point() 'don't need on this

        curslope = triangleDirection(curSurface, triIndex)
        direction = curslope
        ' The corners are read through triangleList and pointList and flattened to XY. edge1,
        ' edge2 and edge3 below join V1-V2, V2-V3 and V1-V3, the order that the key checks in
        ' returnTriangleEdgeIntersectInfinite assume.
        Dim trip0 As New Point2D(curSurface.pointList.Item(curSurface.triangleList.Item(triIndex).V1).X, curSurface.pointList.Item(curSurface.triangleList.Item(triIndex).V1).Y)
        Dim trip1 As New Point2D(curSurface.pointList.Item(curSurface.triangleList.Item(triIndex).V2).X, curSurface.pointList.Item(curSurface.triangleList.Item(triIndex).V2).Y)
        Dim trip2 As New Point2D(curSurface.pointList.Item(curSurface.triangleList.Item(triIndex).V3).X, curSurface.pointList.Item(curSurface.triangleList.Item(triIndex).V3).Y)

        Dim ExtendedLineLength As Double
        ExtendedLineLength = 1000
        Dim curseg As ardLibraries.BELVETECGeom.segment = returnExtendedSegment(startPoint, curslope, ExtendedLineLength)

        Dim PathSegment As New Segment2D(New Point2D(curseg.P0.X, curseg.P0.Y), New Point2D(curseg.P1.X, curseg.P1.Y))

        Dim edge1 As Segment2D = New Segment2D(trip0, trip1)
        Dim edge2 As Segment2D = New Segment2D(trip1, trip2)
        Dim edge3 As Segment2D = New Segment2D(trip0, trip2)

        returnPoint = returnTriangleEdgeIntersect(curSurface, PathSegment, edge1, edge2, edge3, triIndex, startPoint, lastEdgeKey)

        Dim lowestPoint As ardLibraries.BELVETECGeom.point = Nothing
        Dim lowestPointIndex As Integer
        If returnPoint Is Nothing Then
            ' Here the previous step already landed on a vertex. returnLowestEdgeFromPoint
            ' receives that vertex index and the edge it arrived by, and fills lowestPoint and
            ' lowestPointIndex; these, with the returned edge's key, become the new SetByPoint
            ' state.
            If lastPointWasSetByPoint Then
                Dim curSetByLastEdge As ardLibraries.BELVETECGeom.edge = curSurface.returnEdge(SetByPointLastEdgeKey)
                Dim lowestEdge As ardLibraries.BELVETECGeom.edge = curSurface.returnLowestEdgeFromPoint(curSurface, SetByPointIndex, curSetByLastEdge, lowestPoint, lowestPointIndex)

                SetByPointLastEdgeKey = returnEdgeKey(lowestEdge.V1, lowestEdge.V2)
                returnPoint = lowestPoint
                SetByPointIndex = lowestPointIndex
                lastEdgeKey = SetByPointLastEdgeKey
            Else
                ' Otherwise the path moves to the lower end of the edge named by the incoming
                ' lastEdgeKey. That point is nudged by 1e-11 in X and Y, and its vertex index
                ' becomes SetByPointIndex. direction is recomputed by returnAngleBetweenPoints,
                ' with the higher end first and the lower end second. When both ends have equal Z,
                ' the V2 end is chosen.
                lastEdgeKey = originalEdgeKey

                Dim curLine = curSurface.returnEdge(lastEdgeKey)
                Dim currentLinePoint0 = curSurface.pointList.Item(curLine.V1)
                Dim currentLinePoint1 = curSurface.pointList.Item(curLine.V2)
                SetByPointLastEdgeKey = returnEdgeKey(curLine.V1, curLine.V2)
                If currentLinePoint0.Z < currentLinePoint1.Z Then
                    returnPoint = New ardLibraries.BELVETECGeom.point(currentLinePoint0.X + 0.00000000001, currentLinePoint0.Y + 0.00000000001, currentLinePoint0.Z)
                    SetByPointIndex = curLine.V1
                    direction = BELVETECUtilities.returnAngleBetweenPoints(currentLinePoint1, currentLinePoint0)
                Else
                    returnPoint = New ardLibraries.BELVETECGeom.point(currentLinePoint1.X + 0.00000000001, currentLinePoint1.Y + 0.00000000001, currentLinePoint1.Z)
                    SetByPointIndex = curLine.V2
                    direction = BELVETECUtilities.returnAngleBetweenPoints(currentLinePoint0, currentLinePoint1)
                End If

            End If

            If returnPoint IsNot Nothing Then
                lastEdgeKey = "SetByPoint"
                Return returnPoint
            Else
                Return Nothing
            End If
        Else
            Return returnPoint
        End If

    End Function
    ''' <summary>
    ''' Stretches triEdge's line into a segment of length 2 × extendDist centred on P1, along the
    ''' unit direction from P0 to P1; P0 does not appear in the result. Example: P0 (0,0), P1 (1,0)
    ''' and extendDist 1000 give (1001,0) to (-999,0). A zero-length edge divides by zero and yields
    ''' NaN coordinates.
    ''' </summary>
    Public Shared Function returnExtendedSegment(ByVal triEdge As Segment2D, ByVal extendDist As Double) As Segment2D
        Dim startPoint As New ardLibraries.BELVETECGeom.point
        Dim endPoint As New ardLibraries.BELVETECGeom.point
        Dim lineDist As Double = Math.Sqrt(((triEdge.P0.X - triEdge.P1.X) ^ 2) + ((triEdge.P0.Y - triEdge.P1.Y) ^ 2))
        startPoint.X = triEdge.P1.X + ((triEdge.P1.X - triEdge.P0.X) / lineDist * extendDist)
        startPoint.Y = triEdge.P1.Y + ((triEdge.P1.Y - triEdge.P0.Y) / lineDist * extendDist)

        endPoint.X = triEdge.P1.X + ((triEdge.P1.X - triEdge.P0.X) / lineDist * -extendDist)
        endPoint.Y = triEdge.P1.Y + ((triEdge.P1.Y - triEdge.P0.Y) / lineDist * -extendDist)
        Dim extendedSeg As New Segment2D(New Point2D(startPoint.X, startPoint.Y), New Point2D(endPoint.X, endPoint.Y))
        Return extendedSeg
    End Function
    ''' <summary>
    ''' Returns whichever of a and b is nearer to testPoint and writes that distance to distance; on
    ''' a tie, b is returned.
    ''' </summary>
    Public Shared Function returnClosestPoint(ByVal a As Point2D, ByVal b As Point2D, ByVal testPoint As Point2D, ByRef distance As Double) As Point2D
        Dim cur1 As New Segment2D(a, testPoint)
        Dim cur2 As New Segment2D(b, testPoint)
        If cur1.Length < cur2.Length Then
            distance = cur1.Length
            returnClosestPoint = a
        Else
            distance = cur2.Length
            Return b
        End If
    End Function
    ''' <summary>
    ''' Compares X and Y with exact floating-point equality and no tolerance.
    ''' </summary>
    Public Shared Function doPointsEqual(ByVal point1 As Point2D, ByVal point2 As Point2D) As Boolean
        If point1.X = point2.X And point1.Y = point2.Y Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Finds the exit vertex of path segment triSeg in triangle triIndex. Each side is extended to
    ''' a 2000-unit line centred on its second point, and each crossing with triSeg is snapped to
    ''' the nearer end of that side. The snapped corner with the smallest snap distance wins, so the
    ''' result is a triangle corner rather than the raw crossing point, and it carries no Z.
    ''' </summary>
    Public Shared Function returnTriangleEdgeIntersectInfinite(ByVal curSurface As katoSurface, ByVal triSeg As Segment2D, ByVal triEdge1 As Segment2D, ByVal triEdge2 As Segment2D, ByVal triEdge3 As Segment2D, triIndex As Integer, ByVal startPoint As ardLibraries.BELVETECGeom.point, ByRef lastEdgeKey As String) As ardLibraries.BELVETECGeom.point
        Dim distToPoint As Double
        ' Any real snap distance below 10,000,000 replaces this starting value.
        Dim shortestDistToPoint As Double = 10000000
        Dim cuspoint As ardLibraries.BELVETECGeom.point = Nothing
        Dim curEdgeKey As String
        Dim anyLinesMissed As Boolean = False
        Dim curIntersect As Point2D
        Dim ExtendedLineLength As Double
        ExtendedLineLength = 1000
        Dim triEdgeExtended1 As Segment2D = returnExtendedSegment(triEdge1, ExtendedLineLength)
        Dim triEdgeExtended2 As Segment2D = returnExtendedSegment(triEdge2, ExtendedLineLength)
        Dim triEdgeExtended3 As Segment2D = returnExtendedSegment(triEdge3, ExtendedLineLength)
        curIntersect = Nothing
        If Segment2D.Intersection(triSeg, triEdgeExtended1, curIntersect) Then
            If Not curIntersect Is Nothing Then
                ' A crossing is kept only if both its X and its Y differ from startPoint by more
                ' than 1e-8; one coordinate that close is enough to skip it.
                If Math.Abs(curIntersect.X - startPoint.X) > 0.00000001 And Math.Abs(curIntersect.Y - startPoint.Y) > 0.00000001 Then
                    curEdgeKey = returnEdgeKey(curSurface.triangleList.Item(triIndex).V1, curSurface.triangleList.Item(triIndex).V2)
                    ' The side whose key equals lastEdgeKey is passed over, so the entry edge is
                    ' never chosen; side 1 is V1-V2, side 2 is V2-V3 and side 3 is V1-V3.
                    If Not lastEdgeKey = curEdgeKey Then
                        Dim intersectPoint = returnClosestPoint(triEdge1.P0, triEdge1.P1, curIntersect, distToPoint)
                        If distToPoint < shortestDistToPoint Then
                            shortestDistToPoint = distToPoint
                            cuspoint = New ardLibraries.BELVETECGeom.point(intersectPoint.X, intersectPoint.Y)
                        End If
                    End If
                End If
            End If
        Else
            anyLinesMissed = True
        End If
        curIntersect = Nothing
        If Segment2D.Intersection(triSeg, triEdgeExtended2, curIntersect) Then
            If Not curIntersect Is Nothing Then
                If Math.Abs(curIntersect.X - startPoint.X) > 0.00000001 And Math.Abs(curIntersect.Y - startPoint.Y) > 0.00000001 Then

                    curEdgeKey = returnEdgeKey(curSurface.triangleList.Item(triIndex).V2, curSurface.triangleList.Item(triIndex).V3)
                    If Not lastEdgeKey = curEdgeKey Then

                        Dim intersectPoint = returnClosestPoint(triEdge2.P0, triEdge2.P1, curIntersect, distToPoint)
                        If distToPoint < shortestDistToPoint Then
                            shortestDistToPoint = distToPoint
                            cuspoint = New ardLibraries.BELVETECGeom.point(intersectPoint.X, intersectPoint.Y)
                        End If
                    End If
                End If
            End If
        Else
            anyLinesMissed = True
        End If
        curIntersect = Nothing
        If Segment2D.Intersection(triSeg, triEdgeExtended3, curIntersect) Then
            If Not curIntersect Is Nothing Then
                If Math.Abs(curIntersect.X - startPoint.X) > 0.00000001 And Math.Abs(curIntersect.Y - startPoint.Y) > 0.00000001 Then
                    curEdgeKey = returnEdgeKey(curSurface.triangleList.Item(triIndex).V1, curSurface.triangleList.Item(triIndex).V3)
                    If Not lastEdgeKey = curEdgeKey Then
                        Dim intersectPoint = returnClosestPoint(triEdge3.P0, triEdge3.P1, curIntersect, distToPoint)
                        If distToPoint < shortestDistToPoint Then
                            shortestDistToPoint = distToPoint
                            cuspoint = New ardLibraries.BELVETECGeom.point(intersectPoint.X, intersectPoint.Y)
                        End If
                    End If
                End If
            End If
        Else
            anyLinesMissed = True
        End If
        ' With no usable crossing, the code falls back to the lowest corner. setTriangleElevations
        ' receives the corners in the order triEdge1.P0, triEdge1.P1, triEdge2.P1 and returns
        ' their elevations in the three Lowest variables. The checks run in sequence and each may
        ' overwrite the last, so on a tie the later corner wins; three equal elevations give the
        ' third corner.
        If cuspoint Is Nothing Then
            Dim lowestPointKey As String
            Dim triEleV1Lowest As Double
            Dim triEleV2Lowest As Double
            Dim triEleV3Lowest As Double
            setTriangleElevations(curSurface, triEdge1.P0, triEdge1.P1, triEdge2.P1, lowestPointKey, triEleV1Lowest, triEleV2Lowest, triEleV3Lowest, triIndex)

            If triEleV1Lowest <= triEleV2Lowest And triEleV1Lowest <= triEleV3Lowest Then
                cuspoint = New ardLibraries.BELVETECGeom.point(triEdge1.P0.X, triEdge1.P0.Y)
            End If
            If triEleV2Lowest <= triEleV1Lowest And triEleV2Lowest <= triEleV3Lowest Then
                cuspoint = New ardLibraries.BELVETECGeom.point(triEdge1.P1.X, triEdge1.P1.Y)
            End If
            If triEleV3Lowest <= triEleV1Lowest And triEleV3Lowest <= triEleV2Lowest Then
                cuspoint = New ardLibraries.BELVETECGeom.point(triEdge2.P1.X, triEdge2.P1.Y)
            End If
        End If
        Return cuspoint
    End Function
End Class
