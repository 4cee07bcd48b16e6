' Stand-in of devDept Eyeshot: devDept.Eyeshot.Entities, entities that hold their geometry, colour, layer and data.
Imports System.Drawing
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot

Namespace devDept.Eyeshot.Entities

    Public Enum colorMethodType
        byLayer
        byEntity
        byParent
        byMaterial
    End Enum

    Public Enum regenType
        RegenAndCompile
        CompileOnly
        None
    End Enum

    Public Enum sweepMethodType
        FrenetSerret
        RotationMinimizingFrames
    End Enum

    Public Class Entity
        Implements ICloneable
        Public Property Color As Color = Color.Black
        Public Property ColorMethod As colorMethodType = colorMethodType.byLayer
        Public Property LayerName As String = "0"
        Public Property EntityData As Object
        Public Property Visible As Boolean = True
        Public Property Selected As Boolean
        Public Property Selectable As Boolean = True
        Public Property MaterialName As String
        Public Property LineWeight As Single = 1
        Public Property LineWeightMethod As colorMethodType = colorMethodType.byLayer
        Public Property LineTypeName As String
        Public Property LineTypeMethod As colorMethodType = colorMethodType.byLayer
        Public Property RegenMode As regenType = regenType.RegenAndCompile
        Public Property GroupIndex As Integer = -1
        Public Property XData As Object
        Public Overridable Property Vertices As Point3D() = New Point3D() {}
        Public Property BoxMin As Point3D
        Public Property BoxMax As Point3D
        Public Sub New()
        End Sub
        ''' <summary>Copies the common attributes of another entity.</summary>
        Protected Sub New(another As Entity)
            CopyAttributes(another, Me)
            Vertices = another.Vertices.Select(Function(p) CType(p.Clone(), Point3D)).ToArray()
        End Sub
        Friend Shared Sub CopyAttributes(a As Entity, b As Entity)
            b.Color = a.Color : b.ColorMethod = a.ColorMethod : b.LayerName = a.LayerName : b.EntityData = a.EntityData
            b.Visible = a.Visible : b.Selectable = a.Selectable : b.MaterialName = a.MaterialName
            b.LineWeight = a.LineWeight : b.LineWeightMethod = a.LineWeightMethod : b.LineTypeName = a.LineTypeName
            b.LineTypeMethod = a.LineTypeMethod : b.GroupIndex = a.GroupIndex
        End Sub
        Public Overridable ReadOnly Property IsValid As Boolean
            Get
                Return Vertices IsNot Nothing AndAlso Vertices.Length > 0 AndAlso
                       Vertices.All(Function(p) p IsNot Nothing AndAlso Not Double.IsNaN(p.X + p.Y + p.Z))
            End Get
        End Property
        ''' <summary>Recomputes the bounding box from the vertices.</summary>
        Public Overridable Sub Regen(data As RegenParams)
            UpdateBoundingBox()
        End Sub
        Public Sub Regen(chordalErr As Double)
            Regen(New RegenParams(chordalErr))
        End Sub
        Public Sub Regen()
            Regen(CType(Nothing, RegenParams))
        End Sub
        Public Overridable Sub UpdateBoundingBox()
            Dim v = If(Vertices, New Point3D() {}).Where(Function(p) p IsNot Nothing).ToArray()
            If v.Length = 0 Then BoxMin = Nothing : BoxMax = Nothing : Return
            BoxMin = New Point3D(v.Min(Function(p) p.X), v.Min(Function(p) p.Y), v.Min(Function(p) p.Z))
            BoxMax = New Point3D(v.Max(Function(p) p.X), v.Max(Function(p) p.Y), v.Max(Function(p) p.Z))
        End Sub
        Public Overridable Sub TransformBy(t As Transformation)
            For Each p In Vertices
                p.TransformBy(t)
            Next
            UpdateBoundingBox()
        End Sub
        Public Sub Translate(dx As Double, dy As Double, Optional dz As Double = 0)
            TransformBy(New Translation(dx, dy, dz))
        End Sub
        Public Sub Translate(v As Vector3D)
            TransformBy(New Translation(v))
        End Sub
        Public Sub Rotate(angle As Double, axis As Vector3D)
            TransformBy(New Rotation(angle, axis))
        End Sub
        Public Sub Rotate(angle As Double, axis As Vector3D, center As Point3D)
            TransformBy(New Rotation(angle, axis, center))
        End Sub
        Public Sub Scale(sx As Double, sy As Double, sz As Double)
            TransformBy(New Scaling(sx, sy, sz))
        End Sub
        Public Sub Scale(factor As Double)
            TransformBy(New Scaling(factor, factor, factor))
        End Sub
        Public Sub Scale(center As Point3D, factor As Double)
            TransformBy(New Scaling(center, factor))
        End Sub
        ''' <summary>A deep copy made through MemberwiseClone plus copied vertices.</summary>
        Public Overridable Function Clone() As Object Implements ICloneable.Clone
            Dim e = CType(MemberwiseClone(), Entity)
            e.Vertices = Vertices.Select(Function(p) CType(p.Clone(), Point3D)).ToArray()
            Return e
        End Function
        Public Function Copy() As Entity
            Return CType(Clone(), Entity)
        End Function
        ''' <summary>The colour the entity is shown with, resolved through its layer.</summary>
        Public Function GetColor(layers As LayerKeyedCollection) As Color
            If ColorMethod = colorMethodType.byLayer AndAlso layers IsNot Nothing AndAlso layers.Contains(LayerName) Then Return layers(LayerName).Color
            Return Color
        End Function
        ' Drawing hooks: the plain renderer draws wireframes itself; these are the points subclasses override.
        Protected Overridable Sub Draw(data As DrawParams)
        End Sub
        Protected Overridable Sub DrawWireframe(data As DrawParams)
        End Sub
        Protected Overridable Sub DrawHiddenLines(data As DrawParams)
        End Sub
        Protected Overridable Sub DrawFlat(data As DrawParams)
        End Sub
        Protected Overridable Sub Render(data As RenderParams)
        End Sub
        Protected Overridable Sub Animate(frameNumber As Integer)
        End Sub
        Public Overridable Sub MoveTo(data As DrawParams)
        End Sub
        ''' <summary>The drawing hook the display mode uses.</summary>
        Friend Sub CallDraw(mode As displayType, data As DrawParams)
            Select Case mode
                Case displayType.Rendered : Render(CType(data, RenderParams))
                Case displayType.Wireframe : DrawWireframe(data)
                Case displayType.Flat : DrawFlat(data)
                Case displayType.HiddenLines : DrawHiddenLines(data)
                Case Else : Draw(data)
            End Select
        End Sub
        Friend Sub CallAnimate(frame As Integer)
            Animate(frame)
        End Sub
        ''' <summary>A number that changes when the entity's look or coordinates change (for the control's drawing cache).</summary>
        Friend Overridable Function Signature() As Double
            Dim s = If(Visible, 1.0, 2.0) + If(Selected, 4.0, 0.0) + Color.ToArgb() / 1000.0 + CInt(ColorMethod) * 8 + LineWeight * 16 + If(LayerName, "").GetHashCode() Mod 1000
            For Each p In Vertices
                If p IsNot Nothing Then s += p.X * 1.1 + p.Y * 1.3 + p.Z * 1.7
            Next
            Return s
        End Function
        ''' <summary>Line segments of the plain wireframe (pairs of points).</summary>
        Friend Overridable Function WireSegments() As IEnumerable(Of Point3D())
            Dim v = Vertices
            Return Enumerable.Range(0, Math.Max(0, v.Length - 1)).Select(Function(i) New Point3D() {v(i), v(i + 1)})
        End Function
        ''' <summary>Whether polygon selection takes the entity: a vertex of it inside the polygon drawn on the screen.</summary>
        Protected Friend Overridable Function InsideOrCrossingScreenPolygon(data As devDept.Eyeshot.Control.ScreenPolygonParams) As Boolean
            Return Vertices.Any(Function(p) p IsNot Nothing AndAlso data.Contains(p))
        End Function
    End Class

    Public Class Point
        Inherits Entity
        Public Property Position As Point3D
            Get
                Return Vertices(0)
            End Get
            Set(v As Point3D)
                Vertices = {v}
            End Set
        End Property
        Public Sub New(p As Point3D)
            Vertices = {p}
        End Sub
        Public Sub New(x As Double, y As Double, Optional z As Double = 0)
            Me.New(New Point3D(x, y, z))
        End Sub
        Public Sub New(p As Point3D, size As Single)
            Me.New(p) : LineWeight = size
        End Sub
        Friend Overrides Function WireSegments() As IEnumerable(Of Point3D())
            Return {New Point3D() {Vertices(0), Vertices(0)}}
        End Function
    End Class

    Public Class EyePoint
        Inherits Point
        Public Sub New(p As Point3D)
            MyBase.New(p)
        End Sub
    End Class


    Public Class Line
        Inherits Entity
        Implements ICurve
        Public Sub New(p0 As Point3D, p1 As Point3D)
            Vertices = {p0, p1}
        End Sub
        Public Sub New(x1 As Double, y1 As Double, x2 As Double, y2 As Double)
            Me.New(New Point3D(x1, y1, 0), New Point3D(x2, y2, 0))
        End Sub
        Public Sub New(x1 As Double, y1 As Double, z1 As Double, x2 As Double, y2 As Double, z2 As Double)
            Me.New(New Point3D(x1, y1, z1), New Point3D(x2, y2, z2))
        End Sub
        Public Sub New(s As Segment3D)
            Me.New(s.P0, s.P1)
        End Sub
        Protected Sub New(another As Line)
            MyBase.New(another)
        End Sub
        Public Property StartPoint As Point3D
            Get
                Return Vertices(0)
            End Get
            Set(v As Point3D)
                Vertices(0) = v
            End Set
        End Property
        Public Property EndPoint As Point3D
            Get
                Return Vertices(1)
            End Get
            Set(v As Point3D)
                Vertices(1) = v
            End Set
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return StartPoint.DistanceTo(EndPoint)
            End Get
        End Property
        Public ReadOnly Property Direction As Vector3D
            Get
                Dim d = Vector3D.Subtract(EndPoint, StartPoint)
                d.Normalize()
                Return d
            End Get
        End Property
        Public ReadOnly Property MidPoint As Point3D
            Get
                Return PointAt(0.5)
            End Get
        End Property
        ''' <summary>Point at distance t from the start (the line's domain is 0 to Length).</summary>
        Public Function PointAt(t As Double) As Point3D
            Return StartPoint + Vector3D.Subtract(EndPoint, StartPoint) * If(Length = 0, 0, t / Length)
        End Function
        ''' <summary>Copy moved sideways by amount in the plane (positive to the left).</summary>
        ''' <summary>The copy moved sideways by amount (positive to the left of the direction, seen along normal).</summary>
        Public Function Offset(amount As Double, normal As Vector3D) As Line()
            Dim side = Vector3D.Cross(normal, Direction)
            side.Normalize()
            Dim l = CType(Clone(), Line)
            l.Translate(side * amount)
            Return {l}
        End Function
        Public Function QuickOffset(amount As Double, pl As Plane) As ICurve()
            Return New LinearPath({StartPoint, EndPoint}).QuickOffset(amount, pl)
        End Function
        ''' <summary>Points every interval along the line, start and end included.</summary>
        Public Function GetPointsByLength(interval As Double) As Point3D()
            Dim n = Math.Max(1, CInt(Math.Ceiling(Length / interval)))
            Return Enumerable.Range(0, n + 1).Select(Function(i) PointAt(Math.Min(Length, i * interval))).ToArray()
        End Function
    End Class

    Public Class LinearPath
        Inherits Entity
        Implements ICurve
        Public Sub New()
        End Sub
        Public Sub New(points As IEnumerable(Of Point3D))
            Vertices = points.ToArray()
        End Sub
        Public Sub New(points As IEnumerable(Of Point2D))
            Vertices = points.Select(Function(p) New Point3D(p.X, p.Y, If(TypeOf p Is Point3D, CType(p, Point3D).Z, 0))).ToArray()
        End Sub
        Public Sub New(another As LinearPath)
            MyBase.New(another)
        End Sub
        Public Sub New(nPoints As Integer)
            Vertices = Enumerable.Range(0, nPoints).Select(Function(i) New Point3D()).ToArray()
        End Sub
        Public ReadOnly Property IsClosed As Boolean
            Get
                Return Vertices.Length > 2 AndAlso Vertices(0).DistanceTo(Vertices(Vertices.Length - 1)) < 0.000000001
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return Enumerable.Range(0, Math.Max(0, Vertices.Length - 1)).Sum(Function(i) Vertices(i).DistanceTo(Vertices(i + 1)))
            End Get
        End Property
        ''' <summary>Point at distance t along the path (the domain is 0 to Length; beyond it the end segments extend).</summary>
        Public Function PointAt(t As Double) As Point3D
            If Vertices.Length = 1 Then Return Vertices(0)
            Dim acc = 0.0
            For i = 0 To Vertices.Length - 2
                Dim l = Vertices(i).DistanceTo(Vertices(i + 1))
                If t <= acc + l OrElse i = Vertices.Length - 2 Then
                    Return Vertices(i) + Vector3D.Subtract(Vertices(i + 1), Vertices(i)) * If(l = 0, 0, (t - acc) / l)
                End If
                acc += l
            Next
            Return Vertices(0)
        End Function
        ''' <summary>Closest point on the path; t gets its distance along the path.</summary>
        Public Function ClosestPointTo(p As Point3D, ByRef t As Double) As Boolean
            If Vertices.Length < 2 Then Return False
            Dim best = Double.MaxValue, acc = 0.0
            For i = 0 To Vertices.Length - 2
                Dim s As New Segment3D(Vertices(i), Vertices(i + 1))
                Dim u = Math.Max(0, Math.Min(1, s.Project(p))), d = s.PointAt(u).DistanceTo(p)
                If d < best Then best = d : t = acc + u * s.Length
                acc += s.Length
            Next
            Return True
        End Function
        Public Function Project(p As Point3D, ByRef t As Double) As Boolean
            Return ClosestPointTo(p, t)
        End Function
        Public Function IsOrientedClockwise(pl As Plane) As Boolean
            Return Utility.IsOrientedClockwise(Vertices.Select(Function(p) pl.Project(p)).ToList())
        End Function
        ''' <summary>Offset of the path in the plane by amount (positive to the right, as the callers' left codes and
        ''' outward surface outlines take it), joining segments at their line crossings.</summary>
        Public Function QuickOffset(amount As Double, pl As Plane) As ICurve()
            Dim pts = Vertices.Select(Function(p) pl.Project(p)).ToList()
            Dim segs As New List(Of Segment2D)
            For i = 0 To pts.Count - 2
                If pts(i).DistanceTo(pts(i + 1)) > 0 Then segs.Add(New Segment2D(pts(i), pts(i + 1)).Offset(-amount))
            Next
            If segs.Count = 0 Then Return New ICurve() {}
            Dim res As New List(Of Point2D) From {segs(0).P0}
            For i = 0 To segs.Count - 2
                res.Add(LineCross(segs(i), segs(i + 1)))
            Next
            res.Add(segs(segs.Count - 1).P1)
            If IsClosed AndAlso segs.Count > 1 Then
                Dim c = LineCross(segs(segs.Count - 1), segs(0))
                res(0) = c : res(res.Count - 1) = c
            End If
            Dim lp = New LinearPath(res.Select(Function(p) pl.PointAt(p.X, p.Y)))
            CopyAttributes(Me, lp)
            Return {lp}
        End Function
        Private Shared Function LineCross(a As Segment2D, b As Segment2D) As Point2D
            Dim rx = a.P1.X - a.P0.X, ry = a.P1.Y - a.P0.Y, sx = b.P1.X - b.P0.X, sy = b.P1.Y - b.P0.Y
            Dim den = rx * sy - ry * sx
            If Math.Abs(den) < 1.0E-12 Then Return a.P1
            Dim t = ((b.P0.X - a.P0.X) * sy - (b.P0.Y - a.P0.Y) * sx) / den
            Return a.PointAt(t)
        End Function
    End Class

    Public Class Text
        Inherits Entity
        Public Enum alignmentType
            TopLeft
            TopCenter
            TopRight
            MiddleLeft
            MiddleCenter
            MiddleRight
            BottomLeft
            BottomCenter
            BottomRight
            BaselineLeft
            BaselineCenter
            BaselineRight
        End Enum
        Public Property TextString As String
        Public Property Height As Double
        Public Property Alignment As alignmentType = alignmentType.BaselineLeft
        Public Property StyleName As String
        Public Property Plane As Plane
        Public Sub New(insertionPoint As Point3D, textString As String, height As Double)
            Vertices = {insertionPoint} : Me.TextString = textString : Me.Height = height
            Plane = New Plane(insertionPoint, Vector3D.AxisX, Vector3D.AxisY)
        End Sub
        Public Sub New(insertionPoint As Point3D, textString As String, height As Double, alignment As alignmentType)
            Me.New(insertionPoint, textString, height) : Me.Alignment = alignment
        End Sub
        Public Property InsertionPoint As Point3D
            Get
                Return Vertices(0)
            End Get
            Set(v As Point3D)
                Vertices(0) = v
            End Set
        End Property
        Public Overrides Sub TransformBy(t As Transformation)
            MyBase.TransformBy(t)
            Plane.TransformBy(t)
        End Sub
        Friend Overrides Function WireSegments() As IEnumerable(Of Point3D())
            Dim w = Height * 0.6 * If(TextString, "").Length
            Dim p = InsertionPoint
            Return {New Point3D() {p, p + Plane.AxisX * w}}
        End Function
    End Class

    ''' <summary>An image placed on a plane: the four corners are its vertices, worked out from the plane (its origin is the
    ''' first corner), so the picture stands where its plane is when the plane's origin is moved.</summary>
    Public Class Picture
        Inherits Entity
        Public Property Plane As Plane
        Public Property Width As Double
        Public Property Height As Double
        Public Property Image As Bitmap
        Public Property DrawEdge As Boolean = True
        Public Property Lighted As Boolean = True
        Public Property Accelerated As Boolean
        Public Property AnisotropicFiltering As Boolean
        Public Property MinifyingFunction As textureFilteringFunctionType
        ''' <summary>The image on the plane's axes with its first corner at the world point origin.</summary>
        Public Sub New(pl As Plane, origin As Point3D, width As Double, height As Double, image As Object)
            Me.Width = width : Me.Height = height
            If TypeOf image Is Bitmap Then
                Me.Image = CType(image, Bitmap)
            ElseIf TypeOf image Is Byte() Then
                Using ms As New IO.MemoryStream(CType(image, Byte()))
                    Me.Image = New Bitmap(ms)
                End Using
            End If
            Plane = New Plane(CType(origin.Clone(), Point3D), pl.AxisX, pl.AxisY)
        End Sub
        Public Overrides Property Vertices As Point3D()
            Get
                If Plane Is Nothing Then Return New Point3D() {}
                Return {Plane.PointAt(0, 0), Plane.PointAt(Width, 0), Plane.PointAt(Width, Height), Plane.PointAt(0, Height)}
            End Get
            Set(value As Point3D())
            End Set
        End Property
        Public Sub New(pl As Plane, width As Double, height As Double, image As Object)
            Me.New(pl, pl.Origin, width, height, image)
        End Sub
        Public Sub New(another As Picture)
            MyBase.New(another)
            Plane = CType(another.Plane.Clone(), Plane) : Width = another.Width : Height = another.Height : Image = another.Image
            DrawEdge = another.DrawEdge : Lighted = another.Lighted
        End Sub
        Public Overrides Sub TransformBy(t As Transformation)
            Width *= t.ApplyVector(Plane.AxisX).Length : Height *= t.ApplyVector(Plane.AxisY).Length
            Plane.TransformBy(t)
            UpdateBoundingBox()
        End Sub
        Public Overrides Function Clone() As Object
            Dim p = CType(MyBase.Clone(), Picture)
            p.Plane = CType(Plane.Clone(), Plane)
            Return p
        End Function
        Friend Overrides Function WireSegments() As IEnumerable(Of Point3D())
            Return ClosedLoop(Vertices)
        End Function
        Friend Shared Function ClosedLoop(v As Point3D()) As IEnumerable(Of Point3D())
            Return Enumerable.Range(0, v.Length).Select(Function(i) New Point3D() {v(i), v((i + 1) Mod v.Length)})
        End Function
    End Class

    Public Class Circle
        Inherits Entity
        Implements ICurve
        Public Property Center As Point3D
        Public Property Radius As Double
        Public Property Plane As Plane
        Public Sub New(center As Point3D, radius As Double)
            Me.New(New Plane(center, Vector3D.AxisX, Vector3D.AxisY), center, radius)
        End Sub
        Public Sub New(pl As Plane, center As Point3D, radius As Double)
            Plane = New Plane(center, pl.AxisX, pl.AxisY) : Me.Center = center : Me.Radius = radius
            Regen()
        End Sub
        Public Sub New(pl As Plane, radius As Double)
            Me.New(pl, pl.Origin, radius)
        End Sub
        Public Sub New(x As Double, y As Double, z As Double, radius As Double)
            Me.New(New Point3D(x, y, z), radius)
        End Sub
        ''' <summary>The circle as 64 points (closed).</summary>
        Public Overrides Sub Regen(data As RegenParams)
            ' The stub always builds 64 equal segments and ignores data, so its chordal error does
            ' not change the vertex count. Eyeshot instead tessellates a circle according to the
            ' regen tolerance.
            Vertices = Enumerable.Range(0, 65).Select(Function(i) Plane.PointAt(Radius * Math.Cos(i * Math.PI / 32), Radius * Math.Sin(i * Math.PI / 32))).ToArray()
            UpdateBoundingBox()
        End Sub
        Public Overrides Sub TransformBy(t As Transformation)
            Plane.TransformBy(t) : Center = Plane.Origin
            MyBase.TransformBy(t)
        End Sub
        ''' <summary>Sweeps this circle (as a profile) along a path into a tube mesh.</summary>
        Public Function SweepAsMesh(rail As LinearPath, tol As Double, method As sweepMethodType, nature As Mesh.natureType) As Mesh
            ' The tube always gets 16 sides, whatever the circle's own vertex count. The stub
            ' ignores tol, method and nature, so Frenet-Serret and rotation-minimizing frames give
            ' the same mesh, and the result keeps the nature Mesh's constructor picks. Eyeshot's
            ' sweep follows the chosen frame method and the tolerance.
            Dim n = 16, ring = Vertices.Length - 1
            Dim pts As New List(Of Point3D), tris As New List(Of IndexTriangle)
            For i = 0 To rail.Vertices.Length - 1
                Dim a = rail.Vertices(Math.Max(0, i - 1)), b = rail.Vertices(Math.Min(rail.Vertices.Length - 1, i + 1))
                Dim dir = Vector3D.Subtract(b, a)
                If dir.IsZero Then dir = Vector3D.AxisX
                Dim pl As New Plane(rail.Vertices(i), dir)
                For k = 0 To n - 1
                    pts.Add(pl.PointAt(Radius * Math.Cos(k * 2 * Math.PI / n), Radius * Math.Sin(k * 2 * Math.PI / n)))
                Next
                If i > 0 Then
                    For k = 0 To n - 1
                        Dim p0 = (i - 1) * n + k, p1 = (i - 1) * n + (k + 1) Mod n
                        tris.Add(New IndexTriangle(p0, p1, p1 + n)) : tris.Add(New IndexTriangle(p0, p1 + n, p0 + n))
                    Next
                End If
            Next
            Dim m As New Mesh(pts, tris)
            CopyAttributes(Me, m)
            Return m
        End Function
    End Class

    Public Class Triangle
        Inherits Entity
        Public Sub New(p1 As Point3D, p2 As Point3D, p3 As Point3D)
            Vertices = {p1, p2, p3}
        End Sub
        Public Function GetVertex(i As Integer) As Point3D
            Return Vertices(i)
        End Function
        Friend Overrides Function WireSegments() As IEnumerable(Of Point3D())
            Return Picture.ClosedLoop(Vertices)
        End Function
    End Class

    Public Class HitTriangle
        Public Property IntersectionPoint As Point3D
        Public Property TriangleIndex As Integer
        Public Property Distance As Double
        Public Sub New(p As Point3D, index As Integer, distance As Double)
            IntersectionPoint = p : TriangleIndex = index : Me.Distance = distance
        End Sub
    End Class

    Public Class Mesh
        Inherits Entity
        Public Enum natureType
            Plain
            Smooth
            RichPlain
            RichSmooth
            ColorPlain
            ColorSmooth
            MulticolorPlain
            MulticolorSmooth
            RichColor
        End Enum
        Public Enum normalAveragingType
            None
            Averaged
            AveragedByAngle
        End Enum
        Public Enum edgeStyleType
            None
            Free
            Sharp
            All
        End Enum
        Public Property Triangles As IndexTriangle() = New IndexTriangle() {}
        Public Property Normals As Vector3D()
        Public Property TextureCoords As PointF()
        Public Property NormalAveragingMode As normalAveragingType = normalAveragingType.Averaged
        Public Property EdgeStyle As edgeStyleType = edgeStyleType.Free
        Public Property LightWeight As Boolean
        Public Property MeshNature As natureType = natureType.Smooth
        Public Sub New()
        End Sub
        Public Sub New(nature As natureType)
            MeshNature = nature
        End Sub
        Public Sub New(vertices As IEnumerable(Of Point3D), triangles As IEnumerable(Of IndexTriangle))
            Me.Vertices = vertices.ToArray() : Me.Triangles = triangles.ToArray()
            If Me.Triangles.Length > 0 AndAlso TypeOf Me.Triangles(0) Is ColorSmoothTriangle Then MeshNature = natureType.ColorSmooth
            UpdateBoundingBox()
        End Sub
        Public Sub New(vertices As IEnumerable(Of Point3D), triangles As IEnumerable(Of ColorSmoothTriangle))
            Me.New(vertices, triangles.Cast(Of IndexTriangle)())
        End Sub
        Public Sub New(nVertices As Integer, nTriangles As Integer, nature As natureType)
            Vertices = Enumerable.Range(0, nVertices).Select(Function(i) New Point3D()).ToArray()
            Triangles = Enumerable.Range(0, nTriangles).Select(Function(i) New IndexTriangle()).ToArray()
            MeshNature = nature
        End Sub
        Public Overrides ReadOnly Property IsValid As Boolean
            Get
                Return MyBase.IsValid AndAlso Triangles.Length > 0 AndAlso
                       Triangles.All(Function(t) t.V1 >= 0 AndAlso t.V2 >= 0 AndAlso t.V3 >= 0 AndAlso Math.Max(t.V1, Math.Max(t.V2, t.V3)) < Vertices.Length)
            End Get
        End Property
        Public Overrides Function Clone() As Object
            Dim m = CType(MyBase.Clone(), Mesh)
            m.Triangles = Triangles.Select(Function(t) CType(t.Clone(), IndexTriangle)).ToArray()
            Return m
        End Function
        Friend Overrides Function Signature() As Double
            Return MyBase.Signature() + Triangles.Length * 0.5 + Runtime.CompilerServices.RuntimeHelpers.GetHashCode(Triangles) Mod 997
        End Function
        Public Function TriangleVertices(i As Integer) As Point3D()
            Dim t = Triangles(i)
            Return {Vertices(t.V1), Vertices(t.V2), Vertices(t.V3)}
        End Function
        Public Sub ApplyMaterial(materialName As String, mapping As textureMappingType, scaleU As Double, scaleV As Double)
            Me.MaterialName = materialName
            ApplyTextureMapping(mapping, scaleU, scaleV)
        End Sub
        ''' <summary>Planar texture coordinates from X/Y, over the min-max box when given (other mappings use the same projection).</summary>
        Public Sub ApplyTextureMapping(mapping As textureMappingType, scaleU As Double, scaleV As Double, Optional min As Point3D = Nothing, Optional max As Point3D = Nothing)
            If min Is Nothing Then UpdateBoundingBox() : min = BoxMin
            If min Is Nothing Then Return
            Dim w = If(max Is Nothing OrElse max.X = min.X, 1, max.X - min.X), h = If(max Is Nothing OrElse max.Y = min.Y, 1, max.Y - min.Y)
            TextureCoords = Vertices.Select(Function(p) New PointF(CSng((p.X - min.X) / w * scaleU), CSng((p.Y - min.Y) / h * scaleV))).ToArray()
        End Sub
        ''' <summary>Per-vertex normals averaged from the triangle normals.</summary>
        Public Sub FixNormals()
            Dim n = Vertices.Select(Function(p) New Vector3D()).ToArray()
            For Each t In Triangles
                Dim fn = Vector3D.Cross(Vector3D.Subtract(Vertices(t.V2), Vertices(t.V1)), Vector3D.Subtract(Vertices(t.V3), Vertices(t.V1)))
                For Each i In {t.V1, t.V2, t.V3} : n(i) = n(i) + fn : Next
            Next
            For Each v In n : v.Normalize() : Next
            Normals = n
        End Sub
        ''' <summary>Merges coincident vertices and drops the triangles that collapse.</summary>
        Public Sub Weld()
            Dim map As New Dictionary(Of String, Integer), idx(Vertices.Length - 1) As Integer, verts As New List(Of Point3D)
            For i = 0 To Vertices.Length - 1
                Dim k = Math.Round(Vertices(i).X, 9) & "|" & Math.Round(Vertices(i).Y, 9) & "|" & Math.Round(Vertices(i).Z, 9)
                If Not map.TryGetValue(k, idx(i)) Then idx(i) = verts.Count : map(k) = idx(i) : verts.Add(Vertices(i))
            Next
            For Each t In Triangles : t.V1 = idx(t.V1) : t.V2 = idx(t.V2) : t.V3 = idx(t.V3) : Next
            Triangles = Triangles.Where(Function(t) t.V1 <> t.V2 AndAlso t.V2 <> t.V3 AndAlso t.V1 <> t.V3).ToArray()
            Vertices = verts.ToArray()
        End Sub
        Public Sub BuildOctree()
            ' In this stub the call only refreshes the bounding box. Eyeshot builds a spatial
            ' index here to speed up hit tests. FindClosestTriangle here tests every triangle
            ' either way.
            UpdateBoundingBox()
        End Sub
        ''' <summary>The triangles the segment crosses (Moller-Trumbore), nearest to P0 first.</summary>
        Public Function FindClosestTriangle(data As Object, seg As Segment3D) As IList(Of HitTriangle)
            Dim hits As New List(Of HitTriangle), d = Vector3D.Subtract(seg.P1, seg.P0)
            ' A hit on a triangle's edge or at the segment's end counts (within round-off), as for Segment2D.Intersection.
            Const eps = 0.000000001
            For i = 0 To Triangles.Length - 1
                Dim v = TriangleVertices(i)
                Dim e1 = Vector3D.Subtract(v(1), v(0)), e2 = Vector3D.Subtract(v(2), v(0))
                Dim p = Vector3D.Cross(d, e2), det = Vector3D.Dot(e1, p)
                If Math.Abs(det) < 1.0E-15 Then Continue For
                Dim s = Vector3D.Subtract(seg.P0, v(0)), u = Vector3D.Dot(s, p) / det
                If u < -eps OrElse u > 1 + eps Then Continue For
                Dim q = Vector3D.Cross(s, e1), w = Vector3D.Dot(d, q) / det
                If w < -eps OrElse u + w > 1 + eps Then Continue For
                Dim t = Vector3D.Dot(e2, q) / det
                If t < -eps OrElse t > 1 + eps Then Continue For
                hits.Add(New HitTriangle(seg.PointAt(t), i, t * d.Length))
            Next
            Return hits.OrderBy(Function(h) h.Distance).ToList()
        End Function
        ''' <summary>Point on triangle i straight above/below p (plan view), Nothing when p is outside.</summary>
        Public Function HitPlan(i As Integer, p As Point2D) As Point3D
            Dim v = TriangleVertices(i)
            Dim d = (v(1).Y - v(2).Y) * (v(0).X - v(2).X) + (v(2).X - v(1).X) * (v(0).Y - v(2).Y)
            If Math.Abs(d) < 1.0E-15 Then Return Nothing
            Dim a = ((v(1).Y - v(2).Y) * (p.X - v(2).X) + (v(2).X - v(1).X) * (p.Y - v(2).Y)) / d
            Dim b = ((v(2).Y - v(0).Y) * (p.X - v(2).X) + (v(0).X - v(2).X) * (p.Y - v(2).Y)) / d
            Dim c = 1 - a - b
            Const e = -0.000000001
            If a < e OrElse b < e OrElse c < e Then Return Nothing
            Return New Point3D(p.X, p.Y, a * v(0).Z + b * v(1).Z + c * v(2).Z)
        End Function
        Friend Overrides Function WireSegments() As IEnumerable(Of Point3D())
            Return Triangles.SelectMany(Function(t) {New Point3D() {Vertices(t.V1), Vertices(t.V2)}, New Point3D() {Vertices(t.V2), Vertices(t.V3)}, New Point3D() {Vertices(t.V3), Vertices(t.V1)}})
        End Function

        Public Shared Function CreateBox(w As Double, d As Double, h As Double) As Mesh
            Dim v = Enumerable.Range(0, 8).Select(Function(i) New Point3D(If((i And 1) = 0, 0, w), If((i And 2) = 0, 0, d), If((i And 4) = 0, 0, h))).ToList()
            Dim f = New Integer()() {New Integer() {0, 2, 3, 1}, New Integer() {4, 5, 7, 6}, New Integer() {0, 1, 5, 4}, New Integer() {2, 6, 7, 3}, New Integer() {0, 4, 6, 2}, New Integer() {1, 3, 7, 5}}
            Dim t As New List(Of IndexTriangle)
            For Each q In f
                t.Add(New IndexTriangle(q(0), q(1), q(2))) : t.Add(New IndexTriangle(q(0), q(2), q(3)))
            Next
            Return New Mesh(v, t)
        End Function
        ''' <summary>A surface of revolution about Z from a profile of (radius, z) pairs.</summary>
        Private Shared Function Revolve(profile As IList(Of Point2D), slices As Integer, nature As natureType) As Mesh
            Dim v As New List(Of Point3D), t As New List(Of IndexTriangle)
            For Each pr In profile
                For s = 0 To slices - 1
                    Dim a = s * 2 * Math.PI / slices
                    v.Add(New Point3D(pr.X * Math.Cos(a), pr.X * Math.Sin(a), pr.Y))
                Next
            Next
            For r = 0 To profile.Count - 2
                For s = 0 To slices - 1
                    Dim p0 = r * slices + s, p1 = r * slices + (s + 1) Mod slices
                    t.Add(New IndexTriangle(p0, p1, p1 + slices)) : t.Add(New IndexTriangle(p0, p1 + slices, p0 + slices))
                Next
            Next
            Dim m As New Mesh(v, t)
            m.MeshNature = nature
            Return m
        End Function
        Public Shared Function CreateSphere(radius As Double, slices As Integer, stacks As Integer, Optional nature As natureType = natureType.Smooth) As Mesh
            Dim prof = Enumerable.Range(0, stacks + 1).Select(Function(i) New Point2D(radius * Math.Sin(i * Math.PI / stacks), -radius * Math.Cos(i * Math.PI / stacks))).ToList()
            Return Revolve(prof, slices, nature)
        End Function
        Public Shared Function CreateCylinder(radius As Double, height As Double, slices As Integer, Optional nature As natureType = natureType.Smooth) As Mesh
            Return Revolve({New Point2D(0, 0), New Point2D(radius, 0), New Point2D(radius, height), New Point2D(0, height)}, slices, nature)
        End Function
        Public Shared Function CreateCone(bottomRadius As Double, topRadius As Double, height As Double, slices As Integer, Optional nature As natureType = natureType.Smooth) As Mesh
            Return Revolve({New Point2D(0, 0), New Point2D(bottomRadius, 0), New Point2D(topRadius, height), New Point2D(0, height)}, slices, nature)
        End Function
    End Class

    ''' <summary>A closed planar boundary (from a closed path).</summary>
    Public Class Region
        Inherits Entity
        Public Property ContourVertices As Point3D()
        Public Sub New(contour As Entity)
            Vertices = contour.Vertices.Select(Function(p) CType(p.Clone(), Point3D)).ToArray()
            CopyAttributes(contour, Me)
        End Sub
        Public Sub New(points As IEnumerable(Of Point3D))
            Vertices = points.ToArray()
        End Sub
        Public ReadOnly Property Plane As Plane
            Get
                Return If(Vertices.Length >= 3, New Plane(Vertices(0), Vertices(1), Vertices(2)), Plane.XY)
            End Get
        End Property
        Public Overrides ReadOnly Property IsValid As Boolean
            Get
                Return MyBase.IsValid AndAlso Vertices.Length >= 3
            End Get
        End Property
        ''' <summary>Key of the region's shape (its vertices rounded to millimetres).</summary>
        Public Function GetRegionKey() As String
            Return String.Join(";", Vertices.Select(Function(p) String.Format("{0:F3},{1:F3},{2:F3}", p.X, p.Y, p.Z)))
        End Function
        ''' <summary>Ear-clipping triangulation in the region's plan (X/Y).</summary>
        Public Function ConvertToMesh(Optional tol As Double = 0, Optional angle As Double = 0, Optional nature As Mesh.natureType = Mesh.natureType.Smooth, Optional weld As Boolean = False) As Mesh
            ' The stub ignores tol, angle, nature and weld. Triangulation works on X and Y only,
            ' so a region in a vertical plane gives degenerate results, whereas Eyeshot
            ' triangulates in the region's own plane. The mesh's nature comes only from Mesh's
            ' constructor.
            Dim pts = Vertices.ToList()
            If pts.Count > 3 AndAlso pts(0).DistanceTo(pts(pts.Count - 1)) < 0.000000001 Then pts.RemoveAt(pts.Count - 1)
            Dim idx = Enumerable.Range(0, pts.Count).ToList(), tris As New List(Of IndexTriangle)
            Dim ccw = Not Utility.IsOrientedClockwise(pts.Cast(Of Point2D).ToList())
            Dim guard = 0
            While idx.Count > 3 AndAlso guard < 10000
                guard += 1
                For k = 0 To idx.Count - 1
                    Dim a = pts(idx((k + idx.Count - 1) Mod idx.Count)), b = pts(idx(k)), c = pts(idx((k + 1) Mod idx.Count))
                    Dim cr = (b.X - a.X) * (c.Y - a.Y) - (b.Y - a.Y) * (c.X - a.X)
                    If (cr > 0) <> ccw Then Continue For
                    Dim tri As New Polygon2D({a, b, c})
                    If idx.Any(Function(j) pts(j) IsNot a AndAlso pts(j) IsNot b AndAlso pts(j) IsNot c AndAlso tri.IsPointInside(pts(j))) Then Continue For
                    tris.Add(New IndexTriangle(idx((k + idx.Count - 1) Mod idx.Count), idx(k), idx((k + 1) Mod idx.Count)))
                    idx.RemoveAt(k)
                    Exit For
                Next
            End While
            If idx.Count = 3 Then tris.Add(New IndexTriangle(idx(0), idx(1), idx(2)))
            Dim m As New Mesh(pts, tris)
            CopyAttributes(Me, m)
            Return m
        End Function
        Public Function ConvertToMesh(tol As Double, nature As Mesh.natureType) As Mesh
            Return ConvertToMesh(tol, 0, nature)
        End Function
        ''' <summary>Extrudes the region along Z by amount into a closed solid.</summary>
        Public Function ExtrudeAsBrep(amount As Double, Optional draft As Double = 0, Optional tol As Double = 0) As Brep
            ' The stub always extrudes along world Z and ignores draft and tol, so the side walls
            ' never taper. Eyeshot applies the draft angle to the side faces.
            Dim bottom = ConvertToMesh()
            Dim n = bottom.Vertices.Length
            Dim v = bottom.Vertices.Concat(bottom.Vertices.Select(Function(p) New Point3D(p.X, p.Y, p.Z + amount))).ToList()
            Dim t = bottom.Triangles.Select(Function(x) New IndexTriangle(x.V1, x.V3, x.V2)).ToList()
            t.AddRange(bottom.Triangles.Select(Function(x) New IndexTriangle(x.V1 + n, x.V2 + n, x.V3 + n)))
            For i = 0 To n - 1
                Dim j = (i + 1) Mod n
                t.Add(New IndexTriangle(i, j, j + n)) : t.Add(New IndexTriangle(i, j + n, i + n))
            Next
            Dim b As New Brep(v, t)
            CopyAttributes(Me, b)
            Return b
        End Function
        Friend Overrides Function WireSegments() As IEnumerable(Of Point3D())
            Return Picture.ClosedLoop(Vertices)
        End Function
    End Class

    ''' <summary>A boundary representation held as its closed triangle shell.</summary>
    Public Class Brep
        Inherits Mesh
        Public Sub New()
        End Sub
        Public Sub New(vertices As IEnumerable(Of Point3D), triangles As IEnumerable(Of IndexTriangle))
            MyBase.New(vertices, triangles)
        End Sub
        ''' <summary>Skins a list of closed sections (each with the same vertex count) into one shell.</summary>
        Public Shared Function Loft(sections As IList(Of ICurve), ParamArray options As Object()) As Brep
            ' The stub ignores options. When sections have different vertex counts, each is cut to
            ' the shortest. No caps are added, so the shell is open at both ends.
            Dim secs = sections.Select(Function(s) CType(s, Entity).Vertices).ToList()
            Dim n = secs.Min(Function(s) s.Length)
            Dim v = secs.SelectMany(Function(s) s.Take(n)).ToList(), t As New List(Of IndexTriangle)
            For r = 0 To secs.Count - 2
                For i = 0 To n - 2
                    Dim p0 = r * n + i
                    t.Add(New IndexTriangle(p0, p0 + 1, p0 + 1 + n)) : t.Add(New IndexTriangle(p0, p0 + 1 + n, p0 + n))
                Next
            Next
            Return New Brep(v, t)
        End Function
        Public Function ConvertToMesh(Optional tol As Double = 0, Optional nature As Mesh.natureType = Mesh.natureType.Smooth) As Mesh
            ' The stub ignores tol and nature and copies the shell triangles unchanged. Eyeshot
            ' tessellates the exact surfaces to the given tolerance.
            Dim m As New Mesh(Vertices.Select(Function(p) CType(p.Clone(), Point3D)), Triangles.Select(Function(x) CType(x.Clone(), IndexTriangle)))
            CopyAttributes(Me, m)
            Return m
        End Function
        Public Function ConvertToMesh(tol As Double, angle As Double, nature As Mesh.natureType, Optional weld As Boolean = False) As Mesh
            Return ConvertToMesh(tol, nature)
        End Function
        Public Function ConvertToSolid(Optional tol As Double = 0, Optional angle As Double = 0) As Solid
            ' The stub ignores tol and angle and copies the vertices and triangles into the solid
            ' as they are.
            Dim s As New Solid(Vertices.Select(Function(p) CType(p.Clone(), Point3D)), Triangles.Select(Function(x) CType(x.Clone(), IndexTriangle)))
            CopyAttributes(Me, s)
            Return s
        End Function
    End Class

    Public Class Solid
        Inherits Mesh
        Public Sub New()
        End Sub
        Public Sub New(vertices As IEnumerable(Of Point3D), triangles As IEnumerable(Of IndexTriangle))
            MyBase.New(vertices, triangles)
        End Sub
    End Class

    ''' <summary>Marker for entities that are curves (paths, lines, circles).</summary>
    Public Interface ICurve
    End Interface

    Public Class PointCloud
        Inherits Entity
        Public Enum natureType
            Plain
            Multicolor
            ColorizeByColorArray
        End Enum
        Public Property Nature As natureType
        Public Property PointSize As Single = 1
        Public Property Colors As Color()
        Public Sub New(points As IEnumerable(Of Point3D))
            Vertices = points.ToArray()
        End Sub
        Public Sub New(count As Integer, size As Single, nature As natureType)
            Vertices = Enumerable.Range(0, count).Select(Function(i) New Point3D()).ToArray()
            PointSize = size : Me.Nature = nature
        End Sub
        Public Function ConvertToFastPointCloud() As FastPointCloud
            Dim f As New FastPointCloud(Vertices.SelectMany(Function(p) {CSng(p.X), CSng(p.Y), CSng(p.Z)}).ToArray())
            If Vertices.Length > 0 AndAlso TypeOf Vertices(0) Is PointRGB Then
                f.ColorArray = Vertices.SelectMany(Function(p) {CType(p, PointRGB).R, CType(p, PointRGB).G, CType(p, PointRGB).B}).ToArray()
            End If
            CopyAttributes(Me, f)
            Return f
        End Function
        Friend Overrides Function WireSegments() As IEnumerable(Of Point3D())
            Return Vertices.Select(Function(p) New Point3D() {p, p})
        End Function
    End Class

    ''' <summary>A point cloud held as flat arrays: X,Y,Z per point (singles) and R,G,B per point (bytes).</summary>
    Public Class FastPointCloud
        Inherits Entity
        Public Property PointArray As Single() = New Single() {}
        Public Property ColorArray As Byte()
        Public Property PointSize As Single = 1
        Public Sub New()
        End Sub
        Public Sub New(points As Single(), Optional colors As Byte() = Nothing)
            PointArray = points : ColorArray = colors
        End Sub
        Public Sub New(another As FastPointCloud)
            MyBase.New(another)
            PointArray = CType(another.PointArray.Clone(), Single())
            If another.ColorArray IsNot Nothing Then ColorArray = CType(another.ColorArray.Clone(), Byte())
        End Sub
        Public Overrides Property Vertices As Point3D()
            Get
                Return Enumerable.Range(0, PointArray.Length \ 3).Select(Function(i) New Point3D(PointArray(3 * i), PointArray(3 * i + 1), PointArray(3 * i + 2))).ToArray()
            End Get
            Set(v As Point3D())
                If v IsNot Nothing Then PointArray = v.SelectMany(Function(p) {CSng(p.X), CSng(p.Y), CSng(p.Z)}).ToArray()
            End Set
        End Property
        Public Overrides Sub TransformBy(t As Transformation)
            Vertices = Vertices.Select(Function(p) t.Apply(p)).ToArray()
            UpdateBoundingBox()
        End Sub
        Public Overrides Function Clone() As Object
            Return New FastPointCloud(Me)
        End Function
        Friend Overrides Function Signature() As Double
            Dim s = If(Visible, 1.0, 2.0) + If(Selected, 4.0, 0.0) + Color.ToArgb() / 1000.0 + PointArray.Length
            For i = 0 To PointArray.Length - 1 : s += PointArray(i) * (1 + (i Mod 3) * 0.3) : Next
            Return s
        End Function
        Friend Overrides Function WireSegments() As IEnumerable(Of Point3D())
            Return Vertices.Select(Function(p) New Point3D() {p, p})
        End Function
    End Class

    ''' <summary>An insertion of a named block, placed by a transformation.</summary>
    Public Class BlockReference
        Inherits Entity
        Public Property BlockName As String
        Public Property Transformation As Transformation
        Public Sub New(t As Transformation, blockName As String)
            Transformation = t : Me.BlockName = blockName
        End Sub
        Public Sub New(insPoint As Point3D, blockName As String, rotation As Double)
            Me.New(New Translation(insPoint) * New Rotation(rotation, Vector3D.AxisZ), blockName)
        End Sub
        Public Sub New(insPoint As Point3D, blockName As String, sx As Double, sy As Double, sz As Double, rotation As Double)
            Me.New(New Translation(insPoint) * New Rotation(rotation, Vector3D.AxisZ) * New Scaling(sx, sy, sz), blockName)
        End Sub
        Public Property InsertionPoint As Point3D
            Get
                Return Transformation.Apply(Point3D.Origin)
            End Get
            Set(p As Point3D)
                Dim o = InsertionPoint
                Transformation = New Translation(p.X - o.X, p.Y - o.Y, p.Z - o.Z) * Transformation
            End Set
        End Property
        Public Overrides Sub TransformBy(t As Transformation)
            Transformation = t * Transformation
        End Sub
        Public Overrides Function Clone() As Object
            Dim b = CType(MyBase.Clone(), BlockReference)
            b.Transformation = CType(Transformation.Clone(), Transformation)
            Return b
        End Function
        ''' <summary>The block's entities placed by this reference (for drawing and bounding boxes).</summary>
        Public Function GetEntities(blocks As BlockKeyedCollection) As IEnumerable(Of Entity)
            If blocks Is Nothing OrElse Not blocks.Contains(BlockName) Then Return {}
            Return blocks(BlockName).Entities.Select(Function(e)
                                                         Dim c = e.Copy()
                                                         c.TransformBy(Transformation)
                                                         Return c
                                                     End Function).ToList()
        End Function
        Public Overrides Property Vertices As Point3D()
            Get
                Return {InsertionPoint}
            End Get
            Set(value As Point3D())
            End Set
        End Property
    End Class

End Namespace
