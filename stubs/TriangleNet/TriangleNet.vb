' Replacement of Triangle.NET handing on to NetTopologySuite's (conforming) Delaunay triangulation: the
' input polygon's points and segments go in, holes and the unprotected hull are carved as Triangle.NET does.
Imports NTS = NetTopologySuite.Geometries
Imports NetTopologySuite.Triangulate
Imports NetTopologySuite.Index.Strtree

Namespace TriangleNet.Geometry

    Public Class Point
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
        Public Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
    End Class

    Public Class Vertex
        Inherits Point
        Public Sub New(x As Double, y As Double)
            MyBase.New(x, y)
        End Sub
    End Class

    Public Class Segment
        Friend ReadOnly V0, V1 As Vertex
        Public ReadOnly Property Label As Integer
        Public Sub New(v0 As Vertex, v1 As Vertex, Optional label As Integer = 0)
            Me.V0 = v0 : Me.V1 = v1 : Me.Label = label
        End Sub
    End Class

    Public Class Polygon
        Public ReadOnly Property Points As New List(Of Vertex)
        Public ReadOnly Property Segments As New List(Of Segment)
        Public ReadOnly Property Holes As New List(Of Point)
    End Class

End Namespace

Namespace TriangleNet.Topology

    Public Class Triangle
        Friend ReadOnly V() As Geometry.Vertex
        Friend Sub New(a As Geometry.Vertex, b As Geometry.Vertex, c As Geometry.Vertex)
            V = {a, b, c}
        End Sub
        Public Function GetVertex(index As Integer) As Geometry.Vertex
            Return V(index)
        End Function
    End Class

End Namespace

Namespace TriangleNet

    Public Class Mesh
        Public ReadOnly Property Vertices As New List(Of Geometry.Vertex)
        Public ReadOnly Property Triangles As New List(Of Topology.Triangle)
    End Class

End Namespace

Namespace TriangleNet.Meshing.Algorithm
    ''' <summary>Names the algorithm only: NetTopologySuite triangulates.</summary>
    Public Class Dwyer
    End Class
End Namespace

Namespace TriangleNet.Meshing

    Public Class ConstraintOptions
        Public Property ConformingDelaunay As Boolean
        Public Property SegmentSplitting As Integer
    End Class

    Public Class QualityOptions
        Public Property SteinerPoints As Integer = -1
    End Class

    Public Class GenericMesher
        Public Sub New(Optional triangulator As Algorithm.Dwyer = Nothing)
        End Sub

        ''' <summary>
        ''' The quality argument and SegmentSplitting are never read here, so no refinement by
        ''' angle, area or Steiner count happens and segments are never held back from splitting;
        ''' Triangle.NET refines the mesh by these options.
        ''' </summary>
        Public Function Triangulate(input As Geometry.Polygon, Optional options As ConstraintOptions = Nothing, Optional quality As QualityOptions = Nothing) As Mesh
            Dim mesh As New Mesh()
            ' Duplicate points collapse onto the first one, as in Triangle.NET.
            Dim byXY As New Dictionary(Of (Double, Double), Geometry.Vertex)
            Dim unique = Function(v As Geometry.Vertex) As Geometry.Vertex
                             Dim u As Geometry.Vertex = Nothing
                             If byXY.TryGetValue((v.X, v.Y), u) Then Return u
                             byXY((v.X, v.Y)) = v : mesh.Vertices.Add(v)
                             Return v
                         End Function
            For Each v In input.Points : unique(v) : Next
            Dim segs = input.Segments.Select(Function(s) (A:=unique(s.V0), B:=unique(s.V1))).Where(Function(s) s.A IsNot s.B).ToList()
            If mesh.Vertices.Count < 3 Then Return mesh

            Dim gf As New NTS.GeometryFactory()
            Dim sites = gf.CreateMultiPointFromCoords(mesh.Vertices.Select(Function(v) New NTS.Coordinate(v.X, v.Y)).ToArray())
            Dim tris As NTS.Geometry = Nothing
            ' Without ConformingDelaunay Triangle.NET adds no points on the segments (a constrained triangulation):
            ' then the points' Delaunay triangulation is taken and its segments are put back by flipping below.
            If options IsNot Nothing AndAlso options.ConformingDelaunay Then
                ' When the conforming builder throws, the plain Delaunay path below is taken and
                ' no points are added on the segments, whereas Triangle.NET's conforming mode adds
                ' points on segments as needed.
                Try
                    Dim b As New ConformingDelaunayTriangulationBuilder()
                    b.SetSites(sites)
                    ' Crossing constraints are noded first; the conforming builder needs them apart.
                    If segs.Count > 0 Then b.Constraints = gf.CreateMultiLineString(segs.Select(Function(s) gf.CreateLineString({New NTS.Coordinate(s.A.X, s.A.Y), New NTS.Coordinate(s.B.X, s.B.Y)})).ToArray()).Union()
                    tris = b.GetTriangles(gf)
                Catch ex As Exception
                End Try
            End If
            If tris Is Nothing Then
                Dim d As New DelaunayTriangulationBuilder()
                d.SetSites(sites)
                tris = d.GetTriangles(gf)
            End If

            Dim index As New STRtree(Of (A As Geometry.Vertex, B As Geometry.Vertex))()
            For Each s In segs : index.Insert(New NTS.Envelope(s.A.X, s.B.X, s.A.Y, s.B.Y), s) : Next
            Dim onSegment = Function(c As NTS.Coordinate) index.Query(New NTS.Envelope(c)).FirstOrDefault(Function(s) New NTS.LineSegment(s.A.X, s.A.Y, s.B.X, s.B.Y).Distance(c) < 0.000001)
            ' Points the triangulation added on a constraint take their height from it.
            Dim toVertex = Function(c As NTS.Coordinate) As Geometry.Vertex
                               Dim v As Geometry.Vertex = Nothing
                               If byXY.TryGetValue((c.X, c.Y), v) Then Return v
                               v = New Geometry.Vertex(c.X, c.Y)
                               Dim s = onSegment(c)
                               If s.A IsNot Nothing Then
                                   Dim t = New NTS.LineSegment(s.A.X, s.A.Y, s.B.X, s.B.Y).ProjectionFactor(c)
                                   v.Z = s.A.Z + t * (s.B.Z - s.A.Z)
                               End If
                               byXY((c.X, c.Y)) = v : mesh.Vertices.Add(v)
                               Return v
                           End Function
            For i = 0 To tris.NumGeometries - 1
                Dim c = tris.GetGeometryN(i).Coordinates
                Dim a = toVertex(c(0)), b = toVertex(c(1)), d = toVertex(c(2))
                mesh.Triangles.Add(If(Orient(a, b, d) > 0, New Topology.Triangle(a, b, d), New Topology.Triangle(a, d, b)))
            Next
            If segs.Count = 0 Then Return mesh
            ' Segments missing from the triangulation (all of them without a conforming builder, cocircular pieces
            ' with it) are put back by flipping the edges that cross them.
            Dim vIndex As New STRtree(Of Geometry.Vertex)()
            For Each v In mesh.Vertices : vIndex.Insert(New NTS.Envelope(v.X, v.X, v.Y, v.Y), v) : Next
            Dim edgeSet As New HashSet(Of (Geometry.Vertex, Geometry.Vertex))
            For Each t In mesh.Triangles : For k = 0 To 2 : edgeSet.Add((t.V(k), t.V((k + 1) Mod 3))) : Next : Next
            For Each s In segs
                Dim ls As New NTS.LineSegment(s.A.X, s.A.Y, s.B.X, s.B.Y)
                Dim onIt = vIndex.Query(New NTS.Envelope(s.A.X, s.B.X, s.A.Y, s.B.Y)).Where(Function(v) ls.Distance(New NTS.Coordinate(v.X, v.Y)) < 0.000001).
                    OrderBy(Function(v) ls.ProjectionFactor(New NTS.Coordinate(v.X, v.Y))).ToList()
                For k = 0 To onIt.Count - 2
                    Recover(mesh, edgeSet, onIt(k), onIt(k + 1))
                Next
            Next
            Carve(mesh, input.Holes, Function(a, b) {New NTS.Coordinate(a.X, a.Y), New NTS.Coordinate(b.X, b.Y),
                New NTS.Coordinate((a.X + b.X) / 2, (a.Y + b.Y) / 2)}.All(Function(c) onSegment(c).A IsNot Nothing))
            Return mesh
        End Function

        Private Shared Function Orient(a As Geometry.Point, b As Geometry.Point, c As Geometry.Point) As Integer
            Return Math.Sign((b.X - a.X) * (c.Y - a.Y) - (b.Y - a.Y) * (c.X - a.X))
        End Function

        Private Shared Function Crosses(p As Geometry.Point, q As Geometry.Point, c As Geometry.Point, d As Geometry.Point) As Boolean
            Return Orient(p, q, c) * Orient(p, q, d) < 0 AndAlso Orient(c, d, p) * Orient(c, d, q) < 0
        End Function

        ''' <summary>Flips edges crossing a-b (triangles c,d,x and d,c,y become c,y,x and y,d,x) until a-b is an edge.</summary>
        Private Shared Sub Recover(mesh As Mesh, edgeSet As HashSet(Of (Geometry.Vertex, Geometry.Vertex)), a As Geometry.Vertex, b As Geometry.Vertex)
            For iter = 1 To 10000
                If edgeSet.Contains((a, b)) OrElse edgeSet.Contains((b, a)) Then Return
                Dim flipped = False
                For Each t In mesh.Triangles
                    For k = 0 To 2
                        Dim c = t.V(k), d = t.V((k + 1) Mod 3), x = t.V((k + 2) Mod 3)
                        If Not Crosses(a, b, c, d) Then Continue For
                        Dim t2 = mesh.Triangles.FirstOrDefault(Function(u) Enumerable.Range(0, 3).Any(Function(j) u.V(j) Is d AndAlso u.V((j + 1) Mod 3) Is c))
                        If t2 Is Nothing Then Continue For
                        Dim y = t2.V.First(Function(v) v IsNot c AndAlso v IsNot d)
                        If Not Crosses(x, y, c, d) Then Continue For
                        For Each tr In {t, t2} : For j = 0 To 2 : edgeSet.Remove((tr.V(j), tr.V((j + 1) Mod 3))) : Next : Next
                        t.V(0) = c : t.V(1) = y : t.V(2) = x
                        t2.V(0) = y : t2.V(1) = d : t2.V(2) = x
                        For Each tr In {t, t2} : For j = 0 To 2 : edgeSet.Add((tr.V(j), tr.V((j + 1) Mod 3))) : Next : Next
                        flipped = True : Exit For
                    Next
                    If flipped Then Exit For
                Next
                ' When no crossing edge can be flipped, or after 10000 flips, this piece of the
                ' segment is left out of the mesh here, whereas Triangle.NET puts every input
                ' segment into the mesh.
                If Not flipped Then Return
            Next
        End Sub

        ''' <summary>Removes the triangles reached from each hole point, and from each hull edge that is not a
        ''' segment, without crossing a segment (Triangle.NET without the Convex option).</summary>
        Private Shared Sub Carve(mesh As Mesh, holes As List(Of Geometry.Point), isSegment As Func(Of Geometry.Vertex, Geometry.Vertex, Boolean))
            Dim id As New Dictionary(Of Geometry.Vertex, Integer)
            For Each v In mesh.Vertices : id(v) = id.Count : Next
            Dim key = Function(a As Geometry.Vertex, b As Geometry.Vertex) (Math.Min(id(a), id(b)), Math.Max(id(a), id(b)))
            Dim edges As New Dictionary(Of (Integer, Integer), List(Of Topology.Triangle))
            For Each t In mesh.Triangles
                For k = 0 To 2
                    Dim e = key(t.V(k), t.V((k + 1) Mod 3))
                    If Not edges.ContainsKey(e) Then edges(e) = New List(Of Topology.Triangle)
                    edges(e).Add(t)
                Next
            Next
            Dim todo As New Stack(Of Topology.Triangle)
            For Each t In mesh.Triangles
                For k = 0 To 2
                    Dim a = t.V(k), b = t.V((k + 1) Mod 3)
                    If edges(key(a, b)).Count = 1 AndAlso Not isSegment(a, b) Then todo.Push(t)
                Next
                If holes.Any(Function(h) Contains(t, h.X, h.Y)) Then todo.Push(t)
            Next
            Dim dead As New HashSet(Of Topology.Triangle)
            While todo.Count > 0
                Dim t = todo.Pop()
                If Not dead.Add(t) Then Continue While
                For k = 0 To 2
                    Dim a = t.V(k), b = t.V((k + 1) Mod 3)
                    If Not isSegment(a, b) Then
                        For Each n In edges(key(a, b)).Where(Function(x) Not dead.Contains(x)) : todo.Push(n) : Next
                    End If
                Next
            End While
            mesh.Triangles.RemoveAll(Function(t) dead.Contains(t))
        End Sub

        Private Shared Function Contains(t As Topology.Triangle, x As Double, y As Double) As Boolean
            Dim p As New Geometry.Point(x, y)
            Return Orient(t.V(0), t.V(1), p) >= 0 AndAlso Orient(t.V(1), t.V(2), p) >= 0 AndAlso Orient(t.V(2), t.V(0), p) >= 0
        End Function
    End Class

End Namespace
