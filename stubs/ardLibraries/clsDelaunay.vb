' Stand-in of the maker's library ardLibraries: clsDelaunay, a triangulated surface (a TIN) of the design model.
' The triangulation hands on to NetTopologySuite (Delaunay, or conforming Delaunay when there are breaklines).
' The arrays it returns are 1-based, as the callers read them: X(1..n), triangles(1..3, 1..m).
Imports DelaunayTriangulationBuilder = NetTopologySuite.Triangulate.DelaunayTriangulationBuilder
Imports ConformingDelaunayTriangulationBuilder = NetTopologySuite.Triangulate.ConformingDelaunayTriangulationBuilder
Imports Coordinate = NetTopologySuite.Geometries.Coordinate
Imports Envelope = NetTopologySuite.Geometries.Envelope
Imports NetTopologySuite.Index.Strtree
Imports GeometryFactory = NetTopologySuite.Geometries.GeometryFactory
Imports Geometry = NetTopologySuite.Geometries.Geometry
Imports ardLibraries.BELVETECGeom

Namespace ardLibraries

    <Serializable> Public Class clsDelaunay
        Public name As String = ""
        Public points As New List(Of point)
        Public breaklines As New List(Of breakline)
        ''' <summary>Triangles as 0-based indices into points, worked out by triangulate.</summary>
        Public triangles As New List(Of triangle)

        Public Sub New()
        End Sub
        Public Sub New(pts As IEnumerable(Of point), Optional lines As IEnumerable(Of breakline) = Nothing)
            points.AddRange(pts)
            If lines IsNot Nothing Then breaklines.AddRange(lines)
            triangulate()
        End Sub

        ''' <summary>Triangulates points (one vertex per X,Y; breaklines kept as triangle edges). Vertices that
        ''' the conforming triangulation adds on a breakline take their Z along that breakline.</summary>
        Public Sub triangulate()
            triangles.Clear()
            Dim index As New Dictionary(Of String, Integer)
            For i = 0 To points.Count - 1
                If Not index.ContainsKey(key(points(i).X, points(i).Y)) Then index.Add(key(points(i).X, points(i).Y), i)
            Next
            If index.Count < 3 Then Return
            Dim gf As New GeometryFactory()
            Dim sites = index.Values.Select(Function(i) New Coordinate(points(i).X, points(i).Y)).ToArray()
            Dim result As Geometry
            Dim lines = breaklines.Where(Function(b) b.V1 <> b.V2 AndAlso b.V1 < points.Count AndAlso b.V2 < points.Count).ToList()
            If lines.Count = 0 Then
                Dim b As New DelaunayTriangulationBuilder()
                b.SetSites(sites)
                result = b.GetTriangles(gf)
            Else
                Dim b As New ConformingDelaunayTriangulationBuilder()
                b.SetSites(gf.CreateMultiPointFromCoords(sites))
                b.Constraints = gf.CreateMultiLineString(lines.Select(Function(l) gf.CreateLineString({New Coordinate(points(l.V1).X, points(l.V1).Y), New Coordinate(points(l.V2).X, points(l.V2).Y)})).ToArray()).Union() ' noded: crossing breaklines meet at a vertex
                result = b.GetTriangles(gf)
            End If
            For g = 0 To result.NumGeometries - 1
                Dim c = result.GetGeometryN(g).Coordinates
                Dim v(2) As Integer
                For k = 0 To 2
                    If Not index.TryGetValue(key(c(k).X, c(k).Y), v(k)) Then
                        points.Add(New point(c(k).X, c(k).Y, breaklineZ(c(k).X, c(k).Y)))
                        v(k) = points.Count - 1
                        index.Add(key(c(k).X, c(k).Y), v(k))
                    End If
                Next
                ' counter-clockwise order
                If (points(v(1)).X - points(v(0)).X) * (points(v(2)).Y - points(v(0)).Y) - (points(v(1)).Y - points(v(0)).Y) * (points(v(2)).X - points(v(0)).X) < 0 Then
                    Dim t = v(1) : v(1) = v(2) : v(2) = t
                End If
                triangles.Add(New triangle(v(0), v(1), v(2)) With {.index = triangles.Count})
            Next
        End Sub

        Private Shared Function key(x As Double, y As Double) As String
            Return Math.Round(x, 6).ToString("R") & "|" & Math.Round(y, 6).ToString("R")
        End Function

        Private Function breaklineZ(x As Double, y As Double) As Double
            Dim best = Double.MaxValue, z = 0.0
            For Each l In breaklines
                Dim a = points(l.V1), b = points(l.V2), len2 = (b.X - a.X) ^ 2 + (b.Y - a.Y) ^ 2
                If len2 = 0 Then Continue For
                Dim t = Math.Max(0, Math.Min(1, ((x - a.X) * (b.X - a.X) + (y - a.Y) * (b.Y - a.Y)) / len2))
                Dim d = (x - a.X - t * (b.X - a.X)) ^ 2 + (y - a.Y - t * (b.Y - a.Y)) ^ 2
                If d < best Then best = d : z = a.Z + t * (b.Z - a.Z)
            Next
            Return z
        End Function

        ''' <summary>The vertices as 1-based arrays; labels are the points' codes.</summary>
        Public Sub returnPoints(ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, ByRef labels() As String)
            ReDim X(points.Count), Y(points.Count), Z(points.Count), labels(points.Count)
            For i = 0 To points.Count - 1
                X(i + 1) = points(i).X : Y(i + 1) = points(i).Y : Z(i + 1) = points(i).Z : labels(i + 1) = points(i).code
            Next
        End Sub

        ''' <summary>triangleList(1..3, k) holds the 1-based vertex numbers of triangle k (1..count);
        ''' displayIndex(k) is the number the triangle is shown under (every triangle is shown, so k).</summary>
        Public Sub returnTriangles(ByRef triangleList(,) As Integer, ByRef displayIndex() As Integer, Optional onlyVisible As Boolean = False, Optional keepOrder As Boolean = False)
            ReDim triangleList(3, triangles.Count), displayIndex(triangles.Count)
            For k = 1 To triangles.Count
                triangleList(1, k) = triangles(k - 1).V1 + 1 : triangleList(2, k) = triangles(k - 1).V2 + 1 : triangleList(3, k) = triangles(k - 1).V3 + 1
                displayIndex(k) = k
            Next
        End Sub

        <NonSerialized> Private index As STRtree(Of Integer)
        <NonSerialized> Private indexed As Integer = -1

        ''' <summary>0-based numbers of the triangles whose extents hold (x, y) (an R-tree, rebuilt when the lists change).</summary>
        Private Function candidates(x As Double, y As Double) As IList(Of Integer)
            If index Is Nothing OrElse indexed <> triangles.Count * 7919 + points.Count Then
                index = New STRtree(Of Integer)()
                For k = 0 To triangles.Count - 1
                    Dim t = triangles(k), a = points(t.V1), b = points(t.V2), c = points(t.V3)
                    index.Insert(New Envelope(Math.Min(a.X, Math.Min(b.X, c.X)), Math.Max(a.X, Math.Max(b.X, c.X)), Math.Min(a.Y, Math.Min(b.Y, c.Y)), Math.Max(a.Y, Math.Max(b.Y, c.Y))), k)
                Next
                If triangles.Count > 0 Then index.Build()
                indexed = triangles.Count * 7919 + points.Count
            End If
            If triangles.Count = 0 Then Return New List(Of Integer)
            Return index.Query(New Envelope(x, x, y, y)).OrderBy(Function(k) k).ToList()
        End Function

        ''' <summary>1-based number of the triangle holding (x, y), 0 when the point is off the surface.</summary>
        Public Function findStartingTriangle(x As Double, y As Double) As Integer
            For Each k In candidates(x, y)
                Dim w = weights(triangles(k), x, y)
                If w IsNot Nothing Then Return k + 1
            Next
            Return 0
        End Function

        Public Function returnDisplayTriangleIndex(triangleNumber As Integer) As Integer
            Return triangleNumber
        End Function

        Private Function weights(t As triangle, x As Double, y As Double) As Double()
            Dim a = points(t.V1), b = points(t.V2), c = points(t.V3)
            Dim den = (b.Y - c.Y) * (a.X - c.X) + (c.X - b.X) * (a.Y - c.Y)
            If den = 0 Then Return Nothing
            Dim w1 = ((b.Y - c.Y) * (x - c.X) + (c.X - b.X) * (y - c.Y)) / den
            Dim w2 = ((c.Y - a.Y) * (x - c.X) + (a.X - c.X) * (y - c.Y)) / den
            Dim w3 = 1 - w1 - w2
            Const eps As Double = -0.000000001
            If w1 < eps OrElse w2 < eps OrElse w3 < eps Then Return Nothing
            Return {w1, w2, w3}
        End Function

        ''' <summary>The surface's level at (x, y) on the plane of its triangle; -9999 with outside True off the surface.</summary>
        Public Function FindElevationAtXY(x As Double, y As Double, Optional ByRef outside As Boolean = False) As Double
            For Each k In candidates(x, y)
                Dim t = triangles(k), w = weights(t, x, y)
                If w IsNot Nothing Then
                    outside = False
                    Return w(0) * points(t.V1).Z + w(1) * points(t.V2).Z + w(2) * points(t.V3).Z
                End If
            Next
            outside = True
            Return -9999
        End Function

        Public Function isXYinSurface(x As Double, y As Double) As Boolean
            Return findStartingTriangle(x, y) > 0
        End Function

        ''' <summary>The outer edges (edges of one triangle only), moved by -xTransform/-yTransform and with Z
        ''' exaggerated about exaggerationBase.</summary>
        Public Sub returnBoundaries(ByRef segments As List(Of segment), Optional xTransform As Double = 0, Optional yTransform As Double = 0, Optional exaggeration As Double = 1, Optional exaggerationBase As Double = 0)
            If segments Is Nothing Then segments = New List(Of segment)
            Dim uses As New Dictionary(Of String, Integer)
            Dim order As New List(Of Integer())
            For Each t In triangles
                For Each e In {({t.V1, t.V2}), ({t.V2, t.V3}), ({t.V3, t.V1})}
                    Dim k = Math.Min(e(0), e(1)) & "|" & Math.Max(e(0), e(1))
                    If uses.ContainsKey(k) Then uses(k) += 1 Else uses.Add(k, 1) : order.Add(e)
                Next
            Next
            For Each e In order
                If uses(Math.Min(e(0), e(1)) & "|" & Math.Max(e(0), e(1))) = 1 Then segments.Add(New segment(moved(points(e(0)), xTransform, yTransform, exaggeration, exaggerationBase), moved(points(e(1)), xTransform, yTransform, exaggeration, exaggerationBase)))
            Next
        End Sub

        Friend Shared Function moved(p As point, xT As Double, yT As Double, exaggeration As Double, exaggerationBase As Double) As point
            Return New point(p.X - xT, p.Y - yT, exaggerationBase + (p.Z - exaggerationBase) * exaggeration, p.code)
        End Function
    End Class

End Namespace
