' Stand-in of the maker's library ardLibraries: the geometry records BELVETECGeom (also named AJEBGeom):
' point, segment, arc, edge, triangle, featureLine, breakline, square and the PointHelper routines.
' Angles: "bearing" is clockwise from +Y (north, sin drives X); "Angle" is counter-clockwise from +X.
Namespace ardLibraries

    ''' <summary>The second name of the same geometry classes: AJEBGeom.point is BELVETECGeom.point.</summary>
    Public Class AJEBGeom
        Inherits BELVETECGeom
    End Class

    Public Class BELVETECGeom

        <Serializable> Public Class point
            Public X, Y, Z As Double
            Public code As String = ""
            Public pointNumber As Long
            Public parentguid As String = ""
            Public data As Object
            Public chainage As Double
            Public color As String = ""
            Public id As String = ""
            ''' <summary>False for a point made empty (New point), True once it has coordinates.</summary>
            Public isValid As Boolean
            Public Sub New()
            End Sub
            Public Sub New(x As Double, y As Double)
                Me.New(x, y, 0)
            End Sub
            Public Sub New(x As Double, y As Double, z As Double)
                Me.X = x : Me.Y = y : Me.Z = z : isValid = True
            End Sub
            Public Sub New(x As Double, y As Double, z As Double, code As String)
                Me.New(x, y, z)
                Me.code = code
            End Sub
            Public Function clone() As point
                Return DirectCast(MemberwiseClone(), point)
            End Function
            Public Overrides Function ToString() As String
                Return X & "," & Y & "," & Z
            End Function
        End Class

        <Serializable> Public Class segment
            Public P0, P1 As point
            Public Sub New()
                P0 = New point : P1 = New point
            End Sub
            Public Sub New(p0 As point, p1 As point)
                Me.P0 = p0 : Me.P1 = p1
            End Sub
            Public Function getLength() As Double
                Return PointHelper.Distance2D(P0, P1)
            End Function
            Public Function get3DLength() As Double
                Return PointHelper.Distance3D(P0, P1)
            End Function
            Public Function getMidPoint() As point
                Return PointHelper.Midpoint(P0, P1)
            End Function
            ''' <summary>The point where this segment crosses the other (Z interpolated along this
            ''' segment), or Nothing when they do not meet (parallel, or the crossing lies off either).</summary>
            Public Function IntersectsWith(other As segment) As point
                Dim dx1 = P1.X - P0.X, dy1 = P1.Y - P0.Y, dx2 = other.P1.X - other.P0.X, dy2 = other.P1.Y - other.P0.Y
                Dim den = dx1 * dy2 - dy1 * dx2
                If Math.Abs(den) < 0.000000000001 Then Return Nothing
                Dim t = ((other.P0.X - P0.X) * dy2 - (other.P0.Y - P0.Y) * dx2) / den
                Dim u = ((other.P0.X - P0.X) * dy1 - (other.P0.Y - P0.Y) * dx1) / den
                Const eps As Double = 0.000000001
                If t < -eps OrElse t > 1 + eps OrElse u < -eps OrElse u > 1 + eps Then Return Nothing
                Return New point(P0.X + t * dx1, P0.Y + t * dy1, P0.Z + t * (P1.Z - P0.Z))
            End Function
            ''' <summary>A segment from startPoint running distance along the bearing direction (radians).</summary>
            Public Shared Function returnExtendedSegment(startPoint As point, direction As Double, distance As Double) As segment
                Return New segment(startPoint, New point(startPoint.X + distance * Math.Sin(direction), startPoint.Y + distance * Math.Cos(direction), startPoint.Z))
            End Function
        End Class

        ''' <summary>A circular arc from P0 to P1 about center; length is the arc length.</summary>
        <Serializable> Public Class arc
            Public P0, P1, center As point
            Public radius, length As Double
            Public isClockWise As Boolean
            Public Sub New()
            End Sub
            Public Sub New(startPoint As point, endPoint As point, radius As Double, length As Double, isClockWise As Boolean, centerPoint As point)
                P0 = startPoint : P1 = endPoint : Me.radius = radius : Me.length = length : Me.isClockWise = isClockWise : center = centerPoint
            End Sub
        End Class

        ''' <summary>A triangle edge between vertex indices V1 and V2 and its one or two triangles (-1 = none). It is
        ''' also a NetTopologySuite graph edge, for the segment-intersection sweeps made on edges given by coordinates.</summary>
        Public Class edge
            Inherits NetTopologySuite.GeometriesGraph.Edge
            Public V1, V2 As Integer
            Public Tri1 As Integer = -1, Tri2 As Integer = -1
            Public triNetIndex1, triNetIndex2 As Integer
            Public triInsideEnv, found, addAsBreakline, dontAddAsBreakline As Boolean
            ''' <summary>From an edge key "V1|V2".</summary>
            Public Sub New(edgeKey As String)
                MyBase.New(New NetTopologySuite.Geometries.Coordinate() {})
                Dim parts = edgeKey.Split("|"c)
                V1 = CInt(parts(0)) : V2 = CInt(parts(1)) : Name = edgeKey
            End Sub
            Public Sub New(v1 As Integer, v2 As Integer)
                MyBase.New(New NetTopologySuite.Geometries.Coordinate() {})
                Me.V1 = v1 : Me.V2 = v2 : Name = v1 & "|" & v2
            End Sub
            Public Sub New(coordinates As NetTopologySuite.Geometries.Coordinate())
                MyBase.New(coordinates)
            End Sub
        End Class

        ''' <summary>A triangle by its three vertex indices, with its edges once they are worked out.</summary>
        <Serializable> Public Class triangle
            Public V1, V2, V3 As Integer
            Public index As Integer
            Public edgeList As New List(Of edge)
            Public Sub New()
            End Sub
            Public Sub New(v1 As Integer, v2 As Integer, v3 As Integer)
                Me.V1 = v1 : Me.V2 = v2 : Me.V3 = v3
            End Sub
            Public Function GetVertex(i As Integer) As Integer
                Return If(i = 0, V1, If(i = 1, V2, V3))
            End Function
        End Class

        ''' <summary>A constraint line between two vertex indices of a triangulation.</summary>
        <Serializable> Public Class breakline
            Public V1, V2 As Integer
            Public Sub New()
            End Sub
            Public Sub New(v1 As Integer, v2 As Integer)
                Me.V1 = v1 : Me.V2 = v2
            End Sub
        End Class

        <Serializable> Public Class featureLine
            Public name As String = ""
            Public stringName As String = ""
            Public code As String = ""
            Public pointList As New List(Of point)
            Public Sub New()
            End Sub
            Public Sub New(name As String)
                Me.name = name
            End Sub
        End Class

        <Serializable> Public Class square
            Public TopLeft, TopRight, BottomLeft, BottomRight As point
            Public Sub New(topLeft As point, topRight As point, bottomLeft As point, bottomRight As point)
                Me.TopLeft = topLeft : Me.TopRight = topRight : Me.BottomLeft = bottomLeft : Me.BottomRight = bottomRight
            End Sub
        End Class

        Public Class PointHelper
            Public Shared Function Distance2D(a As point, b As point) As Double
                Return Math.Sqrt((b.X - a.X) ^ 2 + (b.Y - a.Y) ^ 2)
            End Function
            Public Shared Function Distance3D(a As point, b As point) As Double
                Return Math.Sqrt((b.X - a.X) ^ 2 + (b.Y - a.Y) ^ 2 + (b.Z - a.Z) ^ 2)
            End Function
            Public Shared Function HeightDifference(a As point, b As point) As Double
                Return b.Z - a.Z
            End Function
            ''' <summary>Grade from a to b: rise over horizontal run (0 when the points share X and Y).</summary>
            Public Shared Function Slope(a As point, b As point) As Double
                Dim d = Distance2D(a, b)
                Return If(d = 0, 0, (b.Z - a.Z) / d)
            End Function
            ''' <summary>Degrees counter-clockwise from +X, from a towards b.</summary>
            Public Shared Function Angle(a As point, b As point) As Double
                Return Math.Atan2(b.Y - a.Y, b.X - a.X) * 180 / Math.PI
            End Function
            ''' <summary>Degrees clockwise from north (+Y), 0 to 360, from a towards b.</summary>
            Public Shared Function Bearing(a As point, b As point) As Double
                Dim d = Math.Atan2(b.X - a.X, b.Y - a.Y) * 180 / Math.PI
                Return If(d < 0, d + 360, d)
            End Function
            Public Shared Function Azimuth(a As point, b As point) As Double
                Return Bearing(a, b)
            End Function
            Public Shared Function Midpoint(a As point, b As point) As point
                Return New point((a.X + b.X) / 2, (a.Y + b.Y) / 2, (a.Z + b.Z) / 2)
            End Function
            Public Shared Function ProjectedDifference(a As point, b As point) As point
                Return New point(b.X - a.X, b.Y - a.Y, b.Z - a.Z)
            End Function
            ''' <summary>Moves every point distance along the bearing angle (degrees clockwise from north).</summary>
            Public Shared Sub OffsetPoints(points As List(Of point), distance As Double, angle As Double)
                Dim r = angle * Math.PI / 180
                For Each p In points
                    p.X += distance * Math.Sin(r) : p.Y += distance * Math.Cos(r)
                Next
            End Sub
            ''' <summary>Rotates every point about basePoint by angle degrees counter-clockwise.</summary>
            Public Shared Sub RotatePoints(points As List(Of point), basePoint As point, angle As Double)
                Dim r = angle * Math.PI / 180, c = Math.Cos(r), s = Math.Sin(r)
                For Each p In points
                    Dim dx = p.X - basePoint.X, dy = p.Y - basePoint.Y
                    p.X = basePoint.X + dx * c - dy * s : p.Y = basePoint.Y + dx * s + dy * c
                Next
            End Sub
            ''' <summary>Moves every point by newPoint - basePoint (X, Y and Z).</summary>
            Public Shared Sub MovePoints(points As List(Of point), basePoint As point, newPoint As point)
                For Each p In points
                    p.X += newPoint.X - basePoint.X : p.Y += newPoint.Y - basePoint.Y : p.Z += newPoint.Z - basePoint.Z
                Next
            End Sub
            ''' <summary>Scales the plan distance of every point from basePoint by factor.</summary>
            Public Shared Sub ScalePoints(points As List(Of point), basePoint As point, factor As Double)
                For Each p In points
                    p.X = basePoint.X + (p.X - basePoint.X) * factor : p.Y = basePoint.Y + (p.Y - basePoint.Y) * factor
                Next
            End Sub
        End Class
    End Class
End Namespace

Namespace ardLibraries
    ''' <summary>Vertices for the triangulator: a plan vertex given its level.</summary>
    Public Module vert
        Public Function createPoint(v As TriangleNet.Geometry.Vertex, Optional z As Double = 0) As TriangleNet.Geometry.Vertex
            v.Z = z
            Return v
        End Function
    End Module
End Namespace
