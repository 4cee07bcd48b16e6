' Helpers for a triangulated surface held as index triangles over a point list, together with a
' spatial tree of triangle polygons whose UserData carries the triangle index. Point lookups query
' that tree with a small box around an XY position, then test each candidate by point-in-triangle
' containment or by matching a vertex. The water-drop routine combines the vertex match with the
' elevation helper to spawn clone drops on neighbouring triangles. Edge keys built as "min|max"
' vertex pairs let triangles sharing an edge meet on one entry, and the remaining methods grid an
' envelope, intersect a segment with edges and test collinearity.
Imports devDept.Geometry
Imports NetTopologySuite.Geometries
Partial Public Class jalvotecSurfaceUtilities
    ''' <summary>
    ''' Builds three 2D edges per polygon from the triangle its UserData indexes, dropping Z. Edges
    ''' are named sequentially, so the k-th polygon yields names 3k, 3k+1 and 3k+2 (the second
    ''' polygon gives 3, 4, 5). An edge shared by two triangles is emitted once for each of them.
    ''' </summary>
    Public Shared Function returnEdgeList(polygonList As IList(Of Polygon), triangleList As List(Of IndexTriangle), pointListCalc As List(Of Point3D)) As List(Of NetTopologySuite.GeometriesGraph.Edge)
        Dim edgeList As New List(Of NetTopologySuite.GeometriesGraph.Edge)
        Dim edgeC As Integer = 0
        For Each tPoly As Polygon In polygonList
            ' UserData must hold an Integer index into triangleList, or the cast or the lookup
            ' fails.
            Dim curTri As IndexTriangle = triangleList.Item(CType(tPoly.UserData, Integer))
            Dim pt1 As Point3D = pointListCalc.Item(curTri.V1)
            Dim pt2 As Point3D = pointListCalc.Item(curTri.V2)
            Dim pt3 As Point3D = pointListCalc.Item(curTri.V3)
            Dim curEdgeArr1 As New List(Of Coordinate)
            Dim curEdgeArr2 As New List(Of Coordinate)
            Dim curEdgeArr3 As New List(Of Coordinate)
            curEdgeArr1.Add(New Coordinate(pt1.X, pt1.Y))
            curEdgeArr1.Add(New Coordinate(pt2.X, pt2.Y))
            Dim curEdge1 As New NetTopologySuite.GeometriesGraph.Edge(curEdgeArr1.ToArray)
            curEdge1.Name = edgeC
            edgeList.Add(curEdge1)

            curEdgeArr2.Add(New Coordinate(pt1.X, pt1.Y))
            curEdgeArr2.Add(New Coordinate(pt3.X, pt3.Y))
            Dim curEdge2 As New NetTopologySuite.GeometriesGraph.Edge(curEdgeArr2.ToArray)
            curEdge2.Name = edgeC + 1
            edgeList.Add(curEdge2)

            curEdgeArr3.Add(New Coordinate(pt2.X, pt2.Y))
            curEdgeArr3.Add(New Coordinate(pt3.X, pt3.Y))
            Dim curEdge3 As New NetTopologySuite.GeometriesGraph.Edge(curEdgeArr3.ToArray)
            curEdge3.Name = edgeC + 2
            edgeList.Add(curEdge3)
            edgeC = edgeC + 3
        Next
        Return edgeList
    End Function
    ''' <summary>
    ''' Splits an envelope into cells of Width/subdivide by Height/subdivide. Both loops run 0 To
    ''' subdivide inclusive, so subdivide = 2 over a 0..10 square gives dx = 5 and 9 cells, with the
    ''' last column and row spanning 10..15. Cells are added with i (X) outer and j (Y) inner, so
    ''' cell (i, j) sits at list index i*(subdivide+1)+j.
    ''' </summary>
    Public Shared Function returnGriddedEnvelopes(surroundingEnvelope As Envelope, subdivide As Integer) As List(Of Envelope)
        Dim envelopeList As New List(Of Envelope)
        ' Minimum corner derived from the centre minus half the extent.
        Dim lowerLeftpt As New Point2D(surroundingEnvelope.Centre.X - surroundingEnvelope.Width / 2, surroundingEnvelope.Centre.Y - surroundingEnvelope.Height / 2)

        Dim incrementX As Double = surroundingEnvelope.Width / subdivide
        Dim incrementY As Double = surroundingEnvelope.Height / subdivide
        For i = 0 To subdivide
            For j = 0 To subdivide
                Dim curEnvPointList As New List(Of devDept.Geometry.Point2D)
                Dim pt1 As New Point2D(lowerLeftpt.X + incrementX * i, lowerLeftpt.Y + incrementY * j)
                Dim pt2 As New Point2D(lowerLeftpt.X + incrementX * i, lowerLeftpt.Y + incrementY * j + incrementY)
                Dim pt3 As New Point2D(lowerLeftpt.X + incrementX * i + incrementX, lowerLeftpt.Y + incrementY * j + incrementY)
                Dim pt4 As New Point2D(lowerLeftpt.X + incrementX * i + incrementX, lowerLeftpt.Y + incrementY * j)
                curEnvPointList.Add(pt2)
                curEnvPointList.Add(pt3)
                curEnvPointList.Add(pt1)
                curEnvPointList.Add(pt4)
                ' Item(0) is pt2 (left X, top Y) and Item(3) is pt4 (right X, bottom Y), which are
                ' opposite corners. The NTS Envelope constructor orders each pair itself, so the
                ' cell spans exactly one increment on each axis.
                Dim curEnvelope As New Envelope(curEnvPointList.Item(0).X, curEnvPointList.Item(3).X, curEnvPointList.Item(0).Y, curEnvPointList.Item(3).Y)
                envelopeList.Add(curEnvelope)
            Next
        Next
        Return envelopeList
    End Function
    ''' <summary>
    ''' Collects the four corners of every input envelope and hands them to returnBoundingofPoints.
    ''' Items 1 and 2 of the list it fills are read as the opposite corners of the result. Any
    ''' exception raised inside the Try is swallowed, and the function then returns Nothing.
    ''' </summary>
    Public Shared Function returnBoundingEnvelope(envelopeList As List(Of Envelope)) As Envelope
        Dim testPtList As New List(Of Point2D)
        Dim boundingPointList As New List(Of Point2D)
        Dim envelopePointList As New List(Of Point2D)
        Try
            For Each tEnv As Envelope In envelopeList
                envelopePointList.Add(New Point2D(tEnv.Centre.X - tEnv.Width / 2, tEnv.Centre.Y + tEnv.Height / 2))
                envelopePointList.Add(New Point2D(tEnv.Centre.X - tEnv.Width / 2, tEnv.Centre.Y - tEnv.Height / 2))
                envelopePointList.Add(New Point2D(tEnv.Centre.X + tEnv.Width / 2, tEnv.Centre.Y + tEnv.Height / 2))
                envelopePointList.Add(New Point2D(tEnv.Centre.X + tEnv.Width / 2, tEnv.Centre.Y - tEnv.Height / 2))

            Next
            returnBoundingofPoints(envelopePointList, boundingPointList)
            Dim retEnvelope As New Envelope(boundingPointList.Item(1).X, boundingPointList.Item(2).X, boundingPointList.Item(1).Y, boundingPointList.Item(2).Y)
            Return retEnvelope
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Finds the first edge in list order whose XY projection crosses checkSeg and reports it
    ''' through the ByRef arguments. Once found is True, every later edge is skipped. If the caller
    ''' passes found already True, nothing is written at all.
    ''' </summary>
    Public Shared Sub returnIntersectingEdge(pointList As List(Of Point3D), edgeList As List(Of ardLibraries.BELVETECGeom.edge), checkSeg As Segment2D, ByRef found As Boolean, ByRef intEdge As ardLibraries.BELVETECGeom.edge, ByRef retPoint As Point3D)

        For Each tEdge As ardLibraries.BELVETECGeom.edge In edgeList
            If Not found Then
                Dim pt1 As New Point2D(pointList.Item(tEdge.V1).X, pointList.Item(tEdge.V1).Y)
                Dim pt2 As New Point2D(pointList.Item(tEdge.V2).X, pointList.Item(tEdge.V2).Y)
                Dim checkSeg2 As New Segment2D(pt1, pt2)
                Dim intPoint As Point2D = Nothing
                Dim isIntersecting As Boolean = Segment2D.Intersection(checkSeg2, checkSeg, intPoint)
                If isIntersecting Then
                    found = True
                    intEdge = tEdge
                    Dim tseg As New Segment3D(New Point3D(pointList.Item(tEdge.V1).X, pointList.Item(tEdge.V1).Y, pointList.Item(tEdge.V1).Z), New Point3D(pointList.Item(tEdge.V2).X, pointList.Item(tEdge.V2).Y, pointList.Item(tEdge.V2).Z))
                    ' The parameter obtained by projecting the 2D hit onto the 2D edge picks the
                    ' matching spot on the 3D edge. That spot supplies only Z; X and Y are taken
                    ' from the exact 2D intersection on the next line.
                    Dim totalDistance As Double = checkSeg2.Project(intPoint)
                    retPoint = tseg.PointAt(totalDistance)
                    retPoint = New Point3D(intPoint.X, intPoint.Y, retPoint.Z)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns "min|max" keys for the three edges in the order V1-V2, V2-V3, V1-V3, so a shared
    ''' edge gets the same key whatever the winding. For example, triangle (7, 3, 5) gives "3|7",
    ''' "3|5" and "5|7".
    ''' </summary>
    Public Shared Function returnEdgeNames(curTriangle As IndexTriangle) As List(Of String)
        Dim strList As New List(Of String)
        If curTriangle.V1 < curTriangle.V2 Then
            strList.Add(curTriangle.V1 & "|" & curTriangle.V2)
        Else
            strList.Add(curTriangle.V2 & "|" & curTriangle.V1)
        End If
        If curTriangle.V2 < curTriangle.V3 Then
            strList.Add(curTriangle.V2 & "|" & curTriangle.V3)
        Else
            strList.Add(curTriangle.V3 & "|" & curTriangle.V2)
        End If
        If curTriangle.V1 < curTriangle.V3 Then
            strList.Add(curTriangle.V1 & "|" & curTriangle.V3)
        Else
            strList.Add(curTriangle.V3 & "|" & curTriangle.V1)
        End If
        Return strList
    End Function
    ''' <summary>
    ''' Registers clone drops on triangles that touch the start point P0 of the last drop segment
    ''' and offer a vertex no higher than P0.Z. Its return value is always -1; the effect is the
    ''' calls to waterDropManager.addWaterDropFromClone.
    ''' </summary>
    Public Shared Function returnWaterDropPathTriangleFromVertex(curWaterDrop As waterDrop, curSurface As katoSurface, lastWDSegment As ardLibraries.BELVETECGeom.segment, usedTrianglesList As List(Of Integer)) As Integer

        Dim polyCoords As New List(Of Coordinate)
        ' Only the envelope of this ring is used: the 2-by-2 box centred on P0, which selects
        ' candidate cells from the tree.
        polyCoords.Add(New Coordinate(lastWDSegment.P0.X - 1, lastWDSegment.P0.Y - 1))
        polyCoords.Add(New Coordinate(lastWDSegment.P0.X - 1, lastWDSegment.P0.Y + 1))
        polyCoords.Add(New Coordinate(lastWDSegment.P0.X + 1, lastWDSegment.P0.Y + 1))
        polyCoords.Add(New Coordinate(lastWDSegment.P0.X + 1, lastWDSegment.P0.Y + 1))
        polyCoords.Add(New Coordinate(lastWDSegment.P0.X - 1, lastWDSegment.P0.Y - 1))
        Dim tLinearRing As New LinearRing(polyCoords.ToArray)
        Dim tPoly As New Polygon(tLinearRing)
        Dim tEnv As Envelope = tPoly.EnvelopeInternal
        Dim transectCellList As IList(Of Polygon) = curSurface.surfaceSTRTree.Query(tEnv)
        Dim retTransectIndex As Integer = -1
        Dim zElev As Double = 50000
        For Each tCell As Polygon In transectCellList
            Dim queryPoint As New Point2D(lastWDSegment.P0.X, lastWDSegment.P0.Y)
            Dim queryPoint1 As New Point2D(lastWDSegment.P1.X, lastWDSegment.P1.Y)
            Dim ptA As New Point2D(tCell.Coordinates(0).X, tCell.Coordinates(0).Y)
            Dim ptB As New Point2D(tCell.Coordinates(1).X, tCell.Coordinates(1).Y)
            Dim ptC As New Point2D(tCell.Coordinates(2).X, tCell.Coordinates(2).Y)
            If Not usedTrianglesList.Contains(tCell.UserData) Then
                Dim tmatchVertex As String
                ' A triangle qualifies only if one of its first three coordinates lies within 0.01
                ' of P0 on both axes; the matched vertex is then excluded from the elevation
                ' minimum.
                If doesTriangleVertexMatchPoint(queryPoint, ptA, ptB, ptC, tmatchVertex) Then
                    Dim elevA As Double
                    Dim elevB As Double
                    Dim elevC As Double
                    setTriangleElevations(curSurface, ptA, ptB, ptC, tmatchVertex, elevA, elevB, elevC, tCell.UserData)
                    ' zElev ends as the lowest of the two non-matched vertex elevations. For
                    ' example, a match on "b" with A at 102.5 and C at 98.0 gives zElev = 98.0.
                    ' The 10000 sentinel drops out only while the real elevations are below it.
                    If elevA < zElev Then
                        zElev = elevA
                        retTransectIndex = tCell.UserData
                    End If
                    If elevB < zElev Then
                        zElev = elevB
                        retTransectIndex = tCell.UserData
                    End If
                    If elevC < zElev Then
                        zElev = elevC
                        retTransectIndex = tCell.UserData
                    End If


                End If
            End If
            ' With P0.Z = 100 and zElev = 98.0, a clone is added for this cell, so one call can
            ' spawn several clones, one per qualifying triangle.
            If zElev <= lastWDSegment.P0.Z Then
                waterDropManager.addWaterDropFromClone(curWaterDrop, tCell.UserData)
            End If
            ' Reset per cell, so each candidate is judged on its own vertices and not on a minimum
            ' carried over from earlier cells.
            retTransectIndex = -1
            zElev = 50000
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Tests a, b and c in that order, each axis separately against 0.01, so the tolerance region
    ''' is a square, not a circle. The first match wins. On False, matchVertex is left untouched.
    ''' </summary>
    Private Shared Function doesTriangleVertexMatchPoint(curPoint As Point2D, a As Point2D, b As Point2D, c As Point2D, ByRef matchVertex As String) As Boolean
        Dim compAccuracy As Double = 0.01
        If Math.Abs(a.X - curPoint.X) < compAccuracy And Math.Abs(a.Y - curPoint.Y) < compAccuracy Then
            matchVertex = "a"
            Return True
        End If
        If Math.Abs(b.X - curPoint.X) < compAccuracy And Math.Abs(b.Y - curPoint.Y) < compAccuracy Then
            matchVertex = "b"
            Return True
        End If
        If Math.Abs(c.X - curPoint.X) < compAccuracy And Math.Abs(c.Y - curPoint.Y) < compAccuracy Then
            matchVertex = "c"
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Fills the elevations of the triangle's vertices and sets the excluded one to 10000 so a
    ''' minimum search passes over it. A triIndex other than -1 uses the class's returnElevation for
    ''' that triangle; -1 falls back to the surface-wide lookup. An excludeVertex of Nothing
    ''' compares equal to "" in VB and computes all three. Any other string leaves the outputs as
    ''' they were.
    ''' </summary>
    Private Shared Sub setTriangleElevations(curSurface As katoSurface, a As Point2D, b As Point2D, c As Point2D, ByRef excludeVertex As String, ByRef elevA As Double, ByRef elevB As Double, ByRef elevC As Double, Optional triIndex As Integer = -1)

        If triIndex <> -1 Then
            If excludeVertex = "a" Then
                elevB = returnElevation(curSurface, triIndex, b.X, b.Y, True, False)
                elevC = returnElevation(curSurface, triIndex, c.X, c.Y, True, False)
                elevA = 10000
            End If
            If excludeVertex = "b" Then
                elevA = returnElevation(curSurface, triIndex, a.X, a.Y, True, False)
                elevC = returnElevation(curSurface, triIndex, c.X, c.Y, True, False)
                elevB = 10000
            End If
            If excludeVertex = "c" Then
                elevB = returnElevation(curSurface, triIndex, b.X, b.Y, True, False)
                elevA = returnElevation(curSurface, triIndex, a.X, a.Y, True, False)
                elevC = 10000
            End If
            If excludeVertex = "" Then
                elevB = returnElevation(curSurface, triIndex, b.X, b.Y, True, False)
                elevA = returnElevation(curSurface, triIndex, a.X, a.Y, True, False)
                elevC = returnElevation(curSurface, triIndex, c.X, c.Y, True, False)
            End If
        Else
            If excludeVertex = "a" Then
                elevB = curSurface.returnElevation(b.X, b.Y, False)
                elevC = curSurface.returnElevation(c.X, c.Y, False)
                elevA = 10000
            End If
            If excludeVertex = "b" Then
                elevA = curSurface.returnElevation(a.X, a.Y, False)
                elevC = curSurface.returnElevation(c.X, c.Y, False)
                elevB = 10000
            End If
            If excludeVertex = "c" Then
                elevB = curSurface.returnElevation(b.X, b.Y, False)
                elevA = curSurface.returnElevation(a.X, a.Y, False)
                elevC = 10000
            End If
            If excludeVertex = "" Then
                elevB = curSurface.returnElevation(b.X, b.Y, False)
                elevA = curSurface.returnElevation(a.X, a.Y, False)
                elevC = curSurface.returnElevation(c.X, c.Y, False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the UserData of the first candidate in tree-query order that contains (X, Y) and is
    ''' not in usedTrianglesList. It returns -1 when none qualifies, so a point on a shared edge can
    ''' fall through to the neighbouring triangle once the first is marked used.
    ''' </summary>
    Public Shared Function returnTriangleIndexWithFilter(curSurface As katoSurface, X As Double, Y As Double, usedTrianglesList As List(Of Integer)) As Integer
        Dim retIndex As Integer = -1
        Dim polyCoords As New List(Of Coordinate)
        polyCoords.Add(New Coordinate(X - 1, Y - 1))
        polyCoords.Add(New Coordinate(X - 1, Y + 1))
        polyCoords.Add(New Coordinate(X + 1, Y + 1))
        polyCoords.Add(New Coordinate(X + 1, Y + 1))
        polyCoords.Add(New Coordinate(X - 1, Y - 1))
        Dim tLinearRing As New LinearRing(polyCoords.ToArray)
        Dim tPoly As New Polygon(tLinearRing)
        ' Only the envelope matters here: a box of ±1 around (X, Y) that limits which polygons get
        ' the exact containment test.
        Dim tEnv As Envelope = tPoly.EnvelopeInternal
        Dim transectCellList As IList(Of Polygon) = curSurface.surfaceSTRTree.Query(tEnv)
        Dim i As Integer = 0
        Dim retTransectIndex As Integer = -1
        Dim lowerElev As Double = 50000
        For Each tCell As Polygon In transectCellList
            Dim queryPoint As New Point2D(X, Y)
            Dim ptA As New Point2D(tCell.Coordinates(0).X, tCell.Coordinates(0).Y)
            Dim ptB As New Point2D(tCell.Coordinates(1).X, tCell.Coordinates(1).Y)
            Dim ptC As New Point2D(tCell.Coordinates(2).X, tCell.Coordinates(2).Y)
            ' These vectors are built from X and Y only, so the containment test is purely planar.
            Dim v0 = New Vector3D(ptA.X, ptA.Y)
            Dim v1 = New Vector3D(ptB.X, ptB.Y)
            Dim v2 = New Vector3D(ptC.X, ptC.Y)
            Dim p As New Vector3D(queryPoint.X, queryPoint.Y)
            If PointInTriangle2(v0, v1, v2, p) Then
                If Not usedTrianglesList.Contains(tCell.UserData) Then
                    Return tCell.UserData
                End If
            End If
        Next
        Return retIndex
    End Function
    ''' <summary>
    ''' Tests only whether curPoint lies on the infinite line through point1 and point2, using an
    ''' exact zero cross product. With point1 (0,0), point2 (2,2) and curPoint (5,5), the cross
    ''' product is 5*2 - 5*2 = 0, so it returns True even past point2. When point1 equals point2,
    ''' both deltas are 0 and every point returns True.
    ''' </summary>
    Public Shared Function isPointOnSegment(curPoint As Point2D, point1 As Point2D, point2 As Point2D) As Boolean

        Dim dxc As Double = curPoint.X - point1.X
        Dim dyc As Double = curPoint.Y - point1.Y

        Dim dxl As Double = point2.X - point1.X
        Dim dyl As Double = point2.Y - point1.Y

        Dim cross As Double = dxc * dyl - dyc * dxl

        If cross = 0 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Returns the UserData of the first tree candidate containing (X, Y) within a ±0.1 search box,
    ''' or -9999 if none does. That is a different not-found value from the -1 of
    ''' returnTriangleIndexWithFilter.
    ''' </summary>
    Public Shared Function returnTriangleIndex(curSurface As katoSurface, X As Double, Y As Double, Optional isTransformed As Boolean = False) As Integer
        Dim vertLimit As Double = 0.1
        Dim retIndex As Integer = -1
        ' Transformed input is shifted back by the local model-view offsets, so the query runs in
        ' the same coordinates as the tree.
        If isTransformed Then
            X = X - BELVETECVisLocalMVSettings.XTransform
            Y = Y - BELVETECVisLocalMVSettings.YTransform
        End If

        Dim polyCoords As New List(Of Coordinate)
        polyCoords.Add(New Coordinate(X - vertLimit, Y - vertLimit))
        polyCoords.Add(New Coordinate(X - vertLimit, Y + vertLimit))
        polyCoords.Add(New Coordinate(X + vertLimit, Y + vertLimit))
        polyCoords.Add(New Coordinate(X + vertLimit, Y + vertLimit))
        polyCoords.Add(New Coordinate(X - vertLimit, Y - vertLimit))
        Dim tLinearRing As New LinearRing(polyCoords.ToArray)
        Dim tPoly As New Polygon(tLinearRing)
        Dim tEnv As Envelope = tPoly.EnvelopeInternal
        Dim transectCellList As IList(Of Polygon) = curSurface.surfaceSTRTree.Query(tEnv)
        Dim i As Integer = 0
        Dim retTransectIndex As Integer = -9999
        For Each tCell As Polygon In transectCellList
            Dim queryPoint As New Point2D(X, Y)
            Dim ptA As New Point2D(tCell.Coordinates(0).X, tCell.Coordinates(0).Y)
            Dim ptB As New Point2D(tCell.Coordinates(1).X, tCell.Coordinates(1).Y)
            Dim ptC As New Point2D(tCell.Coordinates(2).X, tCell.Coordinates(2).Y)
            Dim v0 = New Vector3D(ptA.X, ptA.Y)
            Dim v1 = New Vector3D(ptB.X, ptB.Y)
            Dim v2 = New Vector3D(ptC.X, ptC.Y)
            Dim p As New Vector3D(queryPoint.X, queryPoint.Y)
            If PointInTriangle2(v0, v1, v2, p) Then
                Return tCell.UserData
            End If
        Next
        Return retTransectIndex
    End Function

    ''' <summary>
    ''' Walks the triangles in order and gives each edge key "min|max" a dictionary entry. The first
    ''' triangle to use a key is recorded as Tri1; each later one writes Tri2, so with three
    ''' triangles on one edge the last one wins. For example, triangles 0 = (1,2,3) and 1 = (3,2,4)
    ''' share "2|3" with Tri1 = 0 and Tri2 = 1. Entries already in the dictionary before the call
    ''' count as seen, and indices restart at 0 on each call.
    ''' </summary>
    Public Shared Sub createEdgeDictionary(ByRef edgeDictionary As Dictionary(Of String, ardLibraries.BELVETECGeom.edge), triangleList As List(Of IndexTriangle))
        Dim i As Integer = 0
        For Each tTri As IndexTriangle In triangleList
            Dim v1 As Integer = tTri.V1
            Dim v2 As Integer = tTri.V2
            Dim v3 As Integer = tTri.V3
            Dim curTriangle As New ardLibraries.BELVETECGeom.triangle(v1, v2, v3)
            curTriangle.index = i
            ' Keys are checked in the order V1-V2, V1-V3, V2-V3, which differs from
            ' returnEdgeNames, but the "min|max" form matches, so keys from both methods agree.
            Dim edgeKey1 As String
            If v1 < v2 Then
                edgeKey1 = v1 & "|" & v2
            Else
                edgeKey1 = v2 & "|" & v1
            End If
            Dim edgeKey2 As String
            If v1 < v3 Then
                edgeKey2 = v1 & "|" & v3
            Else
                edgeKey2 = v3 & "|" & v1
            End If
            Dim edgeKey3 As String
            If v2 < v3 Then
                edgeKey3 = v2 & "|" & v3
            Else
                edgeKey3 = v3 & "|" & v2
            End If
            ' The existing edge is fetched for the key, given this triangle as Tri2, and also
            ' attached to the new triangle's edgeList.
            If edgeDictionary.ContainsKey(edgeKey1) Then
                Dim curEdge1 As ardLibraries.BELVETECGeom.edge
                edgeDictionary.TryGetValue(edgeKey1, curEdge1)
                curEdge1.Tri2 = i
                curTriangle.edgeList.Add(curEdge1)
            Else
                Dim newEdge1 As New ardLibraries.BELVETECGeom.edge(edgeKey1)
                newEdge1.Tri1 = i
                edgeDictionary.Add(edgeKey1, newEdge1)
                curTriangle.edgeList.Add(newEdge1)
            End If
            If edgeDictionary.ContainsKey(edgeKey2) Then
                Dim curEdge2 As ardLibraries.BELVETECGeom.edge
                edgeDictionary.TryGetValue(edgeKey2, curEdge2)
                curEdge2.Tri2 = i
                curTriangle.edgeList.Add(curEdge2)
            Else
                Dim newEdge2 As New ardLibraries.BELVETECGeom.edge(edgeKey2)
                newEdge2.Tri1 = i
                edgeDictionary.Add(edgeKey2, newEdge2)
                curTriangle.edgeList.Add(newEdge2)
            End If
            If edgeDictionary.ContainsKey(edgeKey3) Then
                Dim curEdge3 As ardLibraries.BELVETECGeom.edge
                edgeDictionary.TryGetValue(edgeKey3, curEdge3)
                curEdge3.Tri2 = i
                curTriangle.edgeList.Add(curEdge3)
            Else
                Dim newEdge3 As New ardLibraries.BELVETECGeom.edge(edgeKey3)
                newEdge3.Tri1 = i
                edgeDictionary.Add(edgeKey3, newEdge3)
                curTriangle.edgeList.Add(newEdge3)
            End If
            i = i + 1
        Next
    End Sub

End Class
