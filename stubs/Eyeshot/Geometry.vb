' Stand-in of devDept Eyeshot: devDept.Geometry, real vector math (points, vectors, segments, planes, transformations).
Imports System.Drawing

Namespace devDept.Geometry

    Public Enum textureMappingType
        Plane
        Planar
        Cubic
        Cylindrical
        Spherical
    End Enum

    Public Class Point2D
        Implements ICloneable
        Public Property X As Double
        Public Property Y As Double
        Public Sub New()
        End Sub
        Public Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
        Public Shared ReadOnly Property Origin As Point2D
            Get
                Return New Point2D(0, 0)
            End Get
        End Property
        Public Function DistanceTo(p As Point2D) As Double
            Return Math.Sqrt((p.X - X) ^ 2 + (p.Y - Y) ^ 2)
        End Function
        Public Overridable Function Clone() As Object Implements ICloneable.Clone
            Return New Point2D(X, Y)
        End Function
        Public Overloads Shared Operator +(a As Point2D, b As Point2D) As Point2D
            Return New Point2D(a.X + b.X, a.Y + b.Y)
        End Operator
        Public Overloads Shared Operator -(a As Point2D, b As Point2D) As Point2D
            Return New Point2D(a.X - b.X, a.Y - b.Y)
        End Operator
        Public Overloads Shared Operator *(a As Point2D, s As Double) As Point2D
            Return New Point2D(a.X * s, a.Y * s)
        End Operator
        Public Overloads Shared Operator /(a As Point2D, s As Double) As Point2D
            Return New Point2D(a.X / s, a.Y / s)
        End Operator
        Public Overrides Function ToString() As String
            Return String.Format("{0}, {1}", X, Y)
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim p = TryCast(obj, Point2D)
            Return p IsNot Nothing AndAlso p.X = X AndAlso p.Y = Y AndAlso Z0(p) = Z0(Me)
        End Function
        Private Shared Function Z0(p As Point2D) As Double
            Dim q = TryCast(p, Point3D)
            Return If(q Is Nothing, 0, q.Z)
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return X.GetHashCode() Xor (Y.GetHashCode() << 1)
        End Function
    End Class

    Public Class Vector2D
        Inherits Point2D
        Public Sub New()
        End Sub
        Public Sub New(x As Double, y As Double)
            MyBase.New(x, y)
        End Sub
        Public Sub New(p0 As Point2D, p1 As Point2D)
            MyBase.New(p1.X - p0.X, p1.Y - p0.Y)
        End Sub
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(X * X + Y * Y)
            End Get
        End Property
        Public Sub Normalize()
            Dim l = Length
            If l > 0 Then X /= l : Y /= l
        End Sub
    End Class

    Public Class Point3D
        Inherits Point2D
        Public Property Z As Double
        Public Sub New()
        End Sub
        Public Sub New(x As Double, y As Double)
            MyBase.New(x, y)
        End Sub
        Public Sub New(x As Double, y As Double, z As Double)
            MyBase.New(x, y) : Me.Z = z
        End Sub
        Public Sub New(xyz As Double())
            Me.New(xyz(0), xyz(1), If(xyz.Length > 2, xyz(2), 0))
        End Sub
        Public Shared Shadows ReadOnly Property Origin As Point3D
            Get
                Return New Point3D(0, 0, 0)
            End Get
        End Property
        Default Public Property Item(i As Integer) As Double
            Get
                Return If(i = 0, X, If(i = 1, Y, Z))
            End Get
            Set(v As Double)
                If i = 0 Then X = v Else If i = 1 Then Y = v Else Z = v
            End Set
        End Property
        Public Overloads Function DistanceTo(p As Point3D) As Double
            Return Math.Sqrt((p.X - X) ^ 2 + (p.Y - Y) ^ 2 + (p.Z - Z) ^ 2)
        End Function
        Public Function AsVector() As Vector3D
            Return New Vector3D(X, Y, Z)
        End Function
        Public Overrides Function Clone() As Object
            Return New Point3D(X, Y, Z)
        End Function
        Public Sub TransformBy(t As Transformation)
            Dim r = t.Apply(Me)
            X = r.X : Y = r.Y : Z = r.Z
        End Sub
        Public Function EqualTo(p As Point3D, Optional tol As Double = 0.000000001) As Boolean
            Return p IsNot Nothing AndAlso DistanceTo(p) <= tol
        End Function
        Public Shared Function Distance(a As Point3D, b As Point3D) As Double
            Return a.DistanceTo(b)
        End Function
        Public Shared Function MidPoint(a As Point3D, b As Point3D) As Point3D
            Return New Point3D((a.X + b.X) / 2, (a.Y + b.Y) / 2, (a.Z + b.Z) / 2)
        End Function
        Public Overloads Shared Operator +(a As Point3D, b As Point3D) As Point3D
            Return New Point3D(a.X + b.X, a.Y + b.Y, a.Z + b.Z)
        End Operator
        Public Overloads Shared Operator -(a As Point3D, b As Point3D) As Point3D
            Return New Point3D(a.X - b.X, a.Y - b.Y, a.Z - b.Z)
        End Operator
        Public Overloads Shared Operator -(a As Point3D) As Point3D
            Return New Point3D(-a.X, -a.Y, -a.Z)
        End Operator
        Public Overloads Shared Operator *(a As Point3D, s As Double) As Point3D
            Return New Point3D(a.X * s, a.Y * s, a.Z * s)
        End Operator
        Public Overloads Shared Operator *(s As Double, a As Point3D) As Point3D
            Return a * s
        End Operator
        Public Overloads Shared Operator /(a As Point3D, s As Double) As Point3D
            Return New Point3D(a.X / s, a.Y / s, a.Z / s)
        End Operator
        Public Overrides Function ToString() As String
            Return String.Format("{0}, {1}, {2}", X, Y, Z)
        End Function
    End Class

    Public Class PointRGB
        Inherits Point3D
        Public Property R As Byte
        Public Property G As Byte
        Public Property B As Byte
        Public Sub New()
        End Sub
        Public Sub New(x As Double, y As Double, z As Double, r As Byte, g As Byte, b As Byte)
            MyBase.New(x, y, z) : Me.R = r : Me.G = g : Me.B = b
        End Sub
        Public ReadOnly Property Color As Color
            Get
                Return Color.FromArgb(R, G, B)
            End Get
        End Property
    End Class

    Public Class Vector3D
        Inherits Point3D
        Public Sub New()
        End Sub
        Public Sub New(x As Double, y As Double)
            MyBase.New(x, y, 0)
        End Sub
        Public Sub New(x As Double, y As Double, z As Double)
            MyBase.New(x, y, z)
        End Sub
        Public Sub New(p As Point3D)
            MyBase.New(p.X, p.Y, p.Z)
        End Sub
        Public Sub New(p0 As Point3D, p1 As Point3D)
            MyBase.New(p1.X - p0.X, p1.Y - p0.Y, p1.Z - p0.Z)
        End Sub
        Public Shared ReadOnly Property AxisX As Vector3D
            Get
                Return New Vector3D(1, 0, 0)
            End Get
        End Property
        Public Shared ReadOnly Property AxisY As Vector3D
            Get
                Return New Vector3D(0, 1, 0)
            End Get
        End Property
        Public Shared ReadOnly Property AxisZ As Vector3D
            Get
                Return New Vector3D(0, 0, 1)
            End Get
        End Property
        Public Shared ReadOnly Property AxisMinusZ As Vector3D
            Get
                Return New Vector3D(0, 0, -1)
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(X * X + Y * Y + Z * Z)
            End Get
        End Property
        Public Function Normalize() As Boolean
            Dim l = Length
            If l = 0 Then Return False
            X /= l : Y /= l : Z /= l
            Return True
        End Function
        Public Sub Negate()
            X = -X : Y = -Y : Z = -Z
        End Sub
        Public ReadOnly Property IsZero As Boolean
            Get
                Return Length < 0.000000000001
            End Get
        End Property
        Public Overrides Function Clone() As Object
            Return New Vector3D(X, Y, Z)
        End Function
        Public Shared Function Subtract(a As Point3D, b As Point3D) As Vector3D
            Return New Vector3D(a.X - b.X, a.Y - b.Y, a.Z - b.Z)
        End Function
        Public Shared Function Cross(a As Point3D, b As Point3D) As Vector3D
            Return New Vector3D(a.Y * b.Z - a.Z * b.Y, a.Z * b.X - a.X * b.Z, a.X * b.Y - a.Y * b.X)
        End Function
        Public Shared Function Dot(a As Point3D, b As Point3D) As Double
            Return a.X * b.X + a.Y * b.Y + a.Z * b.Z
        End Function
        Public Shared Function AngleBetween(a As Vector3D, b As Vector3D) As Double
            Dim d = a.Length * b.Length
            If d = 0 Then Return 0
            Return Math.Acos(Math.Max(-1, Math.Min(1, Dot(a, b) / d)))
        End Function
        ''' <summary>A unit vector perpendicular to this one.</summary>
        Public Function GetNormal() As Vector3D
            Dim n = If(Math.Abs(Z) < 0.9 * Length, Cross(AxisZ, Me), Cross(AxisX, Me))
            n.Normalize()
            Return n
        End Function
        Public Overloads Shared Operator +(a As Vector3D, b As Vector3D) As Vector3D
            Return New Vector3D(a.X + b.X, a.Y + b.Y, a.Z + b.Z)
        End Operator
        Public Overloads Shared Operator -(a As Vector3D, b As Vector3D) As Vector3D
            Return New Vector3D(a.X - b.X, a.Y - b.Y, a.Z - b.Z)
        End Operator
        Public Overloads Shared Operator -(a As Vector3D) As Vector3D
            Return New Vector3D(-a.X, -a.Y, -a.Z)
        End Operator
        Public Overloads Shared Operator *(a As Vector3D, s As Double) As Vector3D
            Return New Vector3D(a.X * s, a.Y * s, a.Z * s)
        End Operator
        Public Overloads Shared Operator *(s As Double, a As Vector3D) As Vector3D
            Return a * s
        End Operator
        Public Overloads Shared Operator /(a As Vector3D, s As Double) As Vector3D
            Return New Vector3D(a.X / s, a.Y / s, a.Z / s)
        End Operator
    End Class

    Public Class Segment2D
        Public Property P0 As Point2D
        Public Property P1 As Point2D
        Public Sub New(p0 As Point2D, p1 As Point2D)
            Me.P0 = p0 : Me.P1 = p1
        End Sub
        Public ReadOnly Property Length As Double
            Get
                Return P0.DistanceTo(P1)
            End Get
        End Property
        Public ReadOnly Property MidPoint As Point2D
            Get
                Return PointAt(0.5)
            End Get
        End Property
        Public Function PointAt(t As Double) As Point2D
            Return New Point2D(P0.X + (P1.X - P0.X) * t, P0.Y + (P1.Y - P0.Y) * t)
        End Function
        ''' <summary>Parameter (0 at P0, 1 at P1) of the point's perpendicular foot on the segment's line.</summary>
        Public Function Project(p As Point2D) As Double
            Dim dx = P1.X - P0.X, dy = P1.Y - P0.Y, l2 = dx * dx + dy * dy
            If l2 = 0 Then Return 0
            Return ((p.X - P0.X) * dx + (p.Y - P0.Y) * dy) / l2
        End Function
        ''' <summary>Copy moved sideways by d (positive to the left).</summary>
        Public Function Offset(d As Double) As Segment2D
            Dim l = Length
            If l = 0 Then Return New Segment2D(P0, P1)
            Dim nx = -(P1.Y - P0.Y) / l * d, ny = (P1.X - P0.X) / l * d
            Return New Segment2D(New Point2D(P0.X + nx, P0.Y + ny), New Point2D(P1.X + nx, P1.Y + ny))
        End Function
        Public Function DistanceTo(p As Point2D) As Double
            Dim t = Math.Max(0, Math.Min(1, Project(p)))
            Return PointAt(t).DistanceTo(p)
        End Function
        ''' <summary>True when the two segments cross; pt gets the crossing point.</summary>
        Public Shared Function Intersection(a As Segment2D, b As Segment2D, ByRef pt As Point2D) As Boolean
            Dim rx = a.P1.X - a.P0.X, ry = a.P1.Y - a.P0.Y, sx = b.P1.X - b.P0.X, sy = b.P1.Y - b.P0.Y
            Dim den = rx * sy - ry * sx
            If Math.Abs(den) < 1.0E-15 Then Return False
            Dim qx = b.P0.X - a.P0.X, qy = b.P0.Y - a.P0.Y
            Dim t = (qx * sy - qy * sx) / den, u = (qx * ry - qy * rx) / den
            Const eps = 0.000000001
            If t < -eps OrElse t > 1 + eps OrElse u < -eps OrElse u > 1 + eps Then Return False
            pt = a.PointAt(t)
            Return True
        End Function
        Public Overrides Function ToString() As String
            Return P0.ToString() & " - " & P1.ToString()
        End Function
    End Class

    Public Class Segment3D
        Public Property P0 As Point3D
        Public Property P1 As Point3D
        Public Sub New()
            Me.New(New Point3D(), New Point3D())
        End Sub
        Public Sub New(p0 As Point3D, p1 As Point3D)
            Me.P0 = p0 : Me.P1 = p1
        End Sub
        Public ReadOnly Property Length As Double
            Get
                Return P0.DistanceTo(P1)
            End Get
        End Property
        Public ReadOnly Property MidPoint As Point3D
            Get
                Return PointAt(0.5)
            End Get
        End Property
        Public Function PointAt(t As Double) As Point3D
            Return New Point3D(P0.X + (P1.X - P0.X) * t, P0.Y + (P1.Y - P0.Y) * t, P0.Z + (P1.Z - P0.Z) * t)
        End Function
        Public Function Project(p As Point3D) As Double
            Dim d = Vector3D.Subtract(P1, P0), l2 = Vector3D.Dot(d, d)
            If l2 = 0 Then Return 0
            Return Vector3D.Dot(Vector3D.Subtract(p, P0), d) / l2
        End Function
        Public Function DistanceTo(p As Point3D) As Double
            Return PointAt(Math.Max(0, Math.Min(1, Project(p)))).DistanceTo(p)
        End Function
    End Class

    Public Class Plane
        Public Property Origin As Point3D
        Public Property AxisX As Vector3D
        Public Property AxisY As Vector3D
        Public ReadOnly Property AxisZ As Vector3D
            Get
                Dim n = Vector3D.Cross(AxisX, AxisY)
                n.Normalize()
                Return n
            End Get
        End Property
        Public ReadOnly Property Normal As Vector3D
            Get
                Return AxisZ
            End Get
        End Property
        Public Sub New()
            Me.New(Point3D.Origin, Vector3D.AxisX, Vector3D.AxisY)
        End Sub
        Public Sub New(origin As Point3D, xAxis As Vector3D, yAxis As Vector3D)
            Me.Origin = origin : AxisX = CType(xAxis.Clone(), Vector3D) : AxisY = CType(yAxis.Clone(), Vector3D)
            AxisX.Normalize() : AxisY.Normalize()
        End Sub
        ''' <summary>Plane through the origin with the given normal.</summary>
        Public Sub New(normal As Vector3D)
            Me.New(Point3D.Origin, normal)
        End Sub
        ''' <summary>Plane through origin with the given normal; its X axis is world X projected on it (world Y for a vertical X normal).</summary>
        Public Sub New(origin As Point3D, normal As Vector3D)
            Dim z = CType(normal.Clone(), Vector3D)
            z.Normalize()
            Dim ref = If(Math.Abs(z.X) > 0.999999, Vector3D.AxisY, Vector3D.AxisX)
            Dim x = ref - z * Vector3D.Dot(ref, z)
            x.Normalize()
            Me.Origin = origin : AxisX = x : AxisY = Vector3D.Cross(z, x)
        End Sub
        Public Sub New(p0 As Point3D, p1 As Point3D, p2 As Point3D)
            Me.New(p0, Vector3D.Cross(Vector3D.Subtract(p1, p0), Vector3D.Subtract(p2, p0)))
        End Sub
        Public Shared ReadOnly Property XY As Plane
            Get
                Return New Plane(Point3D.Origin, Vector3D.AxisX, Vector3D.AxisY)
            End Get
        End Property
        Public Shared ReadOnly Property XZ As Plane
            Get
                Return New Plane(Point3D.Origin, Vector3D.AxisX, Vector3D.AxisZ)
            End Get
        End Property
        Public Shared ReadOnly Property ZX As Plane
            Get
                Return New Plane(Point3D.Origin, Vector3D.AxisZ, Vector3D.AxisX)
            End Get
        End Property
        Public Shared ReadOnly Property YZ As Plane
            Get
                Return New Plane(Point3D.Origin, Vector3D.AxisY, Vector3D.AxisZ)
            End Get
        End Property
        Public Shared ReadOnly Property ZY As Plane
            Get
                Return New Plane(Point3D.Origin, Vector3D.AxisZ, Vector3D.AxisY)
            End Get
        End Property
        Public Function Clone() As Object
            Return New Plane(CType(Origin.Clone(), Point3D), AxisX, AxisY)
        End Function
        Public Sub Rotate(angle As Double, axis As Vector3D, center As Point3D)
            TransformBy(New Rotation(angle, axis, center))
        End Sub
        Public Sub Rotate(angle As Double, axis As Vector3D)
            Rotate(angle, axis, Origin)
        End Sub
        Public Sub Translate(dx As Double, dy As Double, Optional dz As Double = 0)
            Origin = New Point3D(Origin.X + dx, Origin.Y + dy, Origin.Z + dz)
        End Sub
        Public Sub TransformBy(t As Transformation)
            Origin = t.Apply(Origin) : AxisX = t.ApplyVector(AxisX) : AxisY = t.ApplyVector(AxisY)
            AxisX.Normalize() : AxisY.Normalize()
        End Sub
        Public Function PointAt(u As Double, v As Double) As Point3D
            Return Origin + AxisX * u + AxisY * v
        End Function
        ''' <summary>Plane coordinates (u, v) of a world point.</summary>
        Public Function Project(p As Point3D) As Point2D
            Dim d = Vector3D.Subtract(p, Origin)
            Return New Point2D(Vector3D.Dot(d, AxisX), Vector3D.Dot(d, AxisY))
        End Function
        Public Function DistanceTo(p As Point3D) As Double
            Return Vector3D.Dot(Vector3D.Subtract(p, Origin), AxisZ)
        End Function
    End Class

    ''' <summary>A 4x4 row-major matrix acting on column points.</summary>
    Public Class Transformation
        Public Matrix As Double(,)
        Public Sub New()
            Matrix = New Double(3, 3) {}
            Identity()
        End Sub
        Public Sub New(m As Double(,))
            Matrix = CType(m.Clone(), Double(,))
        End Sub
        Public Sub New(scale As Double)
            Me.New()
            For i = 0 To 2 : Matrix(i, i) = scale : Next
        End Sub
        Default Public Property Item(r As Integer, c As Integer) As Double
            Get
                Return Matrix(r, c)
            End Get
            Set(v As Double)
                Matrix(r, c) = v
            End Set
        End Property
        Public Sub Identity()
            For r = 0 To 3 : For c = 0 To 3 : Matrix(r, c) = If(r = c, 1, 0) : Next : Next
        End Sub
        Public ReadOnly Property IsIdentity As Boolean
            Get
                For r = 0 To 3 : For c = 0 To 3
                        If Math.Abs(Matrix(r, c) - If(r = c, 1, 0)) > 0.000000000001 Then Return False
                    Next : Next
                Return True
            End Get
        End Property
        Public Function Apply(p As Point3D) As Point3D
            Dim m = Matrix
            Dim w = m(3, 0) * p.X + m(3, 1) * p.Y + m(3, 2) * p.Z + m(3, 3)
            If w = 0 Then w = 1
            Return New Point3D((m(0, 0) * p.X + m(0, 1) * p.Y + m(0, 2) * p.Z + m(0, 3)) / w,
                               (m(1, 0) * p.X + m(1, 1) * p.Y + m(1, 2) * p.Z + m(1, 3)) / w,
                               (m(2, 0) * p.X + m(2, 1) * p.Y + m(2, 2) * p.Z + m(2, 3)) / w)
        End Function
        Public Function ApplyVector(v As Point3D) As Vector3D
            Dim m = Matrix
            Return New Vector3D(m(0, 0) * v.X + m(0, 1) * v.Y + m(0, 2) * v.Z, m(1, 0) * v.X + m(1, 1) * v.Y + m(1, 2) * v.Z,
                                m(2, 0) * v.X + m(2, 1) * v.Y + m(2, 2) * v.Z)
        End Function
        Public Function Multiply(p As Point3D) As Point3D
            Return Apply(p)
        End Function
        Public Overloads Shared Operator *(a As Transformation, b As Transformation) As Transformation
            Dim r As New Transformation()
            For i = 0 To 3 : For j = 0 To 3
                    Dim s = 0.0
                    For k = 0 To 3 : s += a.Matrix(i, k) * b.Matrix(k, j) : Next
                    r.Matrix(i, j) = s
                Next : Next
            Return r
        End Operator
        Public Overloads Shared Operator *(a As Transformation, p As Point3D) As Point3D
            Return a.Apply(p)
        End Operator
        Public Function Clone() As Object
            Return New Transformation(Matrix)
        End Function
        ''' <summary>Inverts in place (Gauss-Jordan); leaves a singular matrix unchanged.</summary>
        Public Sub Invert()
            Dim a = CType(Matrix.Clone(), Double(,)), inv As New Transformation()
            For c = 0 To 3
                Dim piv = c
                For r = c + 1 To 3
                    If Math.Abs(a(r, c)) > Math.Abs(a(piv, c)) Then piv = r
                Next
                If Math.Abs(a(piv, c)) < 1.0E-15 Then Return
                For k = 0 To 3
                    Dim t = a(c, k) : a(c, k) = a(piv, k) : a(piv, k) = t
                    t = inv.Matrix(c, k) : inv.Matrix(c, k) = inv.Matrix(piv, k) : inv.Matrix(piv, k) = t
                Next
                Dim d = a(c, c)
                For k = 0 To 3 : a(c, k) /= d : inv.Matrix(c, k) /= d : Next
                For r = 0 To 3
                    If r <> c Then
                        Dim f = a(r, c)
                        For k = 0 To 3 : a(r, k) -= f * a(c, k) : inv.Matrix(r, k) -= f * inv.Matrix(c, k) : Next
                    End If
                Next
            Next
            Matrix = inv.Matrix
        End Sub
        Public Sub Scaling(sx As Double, sy As Double, sz As Double)
            Matrix = New Scaling(sx, sy, sz).Matrix
        End Sub
        Public Sub Translation(dx As Double, dy As Double, Optional dz As Double = 0)
            Matrix = New Translation(dx, dy, dz).Matrix
        End Sub
        Public Sub Rotation(angle As Double, axis As Vector3D, Optional center As Point3D = Nothing)
            Matrix = New Rotation(angle, axis, If(center, Point3D.Origin)).Matrix
        End Sub
        Public Sub Transpose()
            Dim t = CType(Matrix.Clone(), Double(,))
            For r = 0 To 3 : For c = 0 To 3 : Matrix(r, c) = t(c, r) : Next : Next
        End Sub
        Public Function MatrixAsVectorByColumn() As Double()
            Dim v(15) As Double
            For c = 0 To 3 : For r = 0 To 3 : v(c * 4 + r) = Matrix(r, c) : Next : Next
            Return v
        End Function
        Public Function MatrixAsVectorByRow() As Double()
            Dim v(15) As Double
            For r = 0 To 3 : For c = 0 To 3 : v(r * 4 + c) = Matrix(r, c) : Next : Next
            Return v
        End Function
    End Class

    Public Class Translation
        Inherits Transformation
        Public Sub New(dx As Double, dy As Double, Optional dz As Double = 0)
            Matrix(0, 3) = dx : Matrix(1, 3) = dy : Matrix(2, 3) = dz
        End Sub
        Public Sub New(v As Point3D)
            Me.New(v.X, v.Y, v.Z)
        End Sub
    End Class

    Public Class Scaling
        Inherits Transformation
        Public Sub New(sx As Double, sy As Double, sz As Double)
            Matrix(0, 0) = sx : Matrix(1, 1) = sy : Matrix(2, 2) = sz
        End Sub
        Public Sub New(center As Point3D, sx As Double, sy As Double, sz As Double)
            Me.New(sx, sy, sz)
            Matrix(0, 3) = center.X * (1 - sx) : Matrix(1, 3) = center.Y * (1 - sy) : Matrix(2, 3) = center.Z * (1 - sz)
        End Sub
        Public Sub New(center As Point3D, s As Double)
            Me.New(center, s, s, s)
        End Sub
    End Class

    Public Class Identity
        Inherits Transformation
    End Class

    ''' <summary>Rotation by an angle in radians about an axis through a centre (Rodrigues).</summary>
    Public Class Rotation
        Inherits Transformation
        Public Sub New(angle As Double, axis As Vector3D)
            Me.New(angle, axis, Point3D.Origin)
        End Sub
        Public Sub New(angle As Double, axis As Vector3D, center As Point3D)
            Dim u = CType(axis.Clone(), Vector3D)
            u.Normalize()
            Dim c = Math.Cos(angle), s = Math.Sin(angle), t = 1 - c
            Dim x = u.X, y = u.Y, z = u.Z
            Dim r(,) As Double = {{t * x * x + c, t * x * y - s * z, t * x * z + s * y},
                                  {t * x * y + s * z, t * y * y + c, t * y * z - s * x},
                                  {t * x * z - s * y, t * y * z + s * x, t * z * z + c}}
            For i = 0 To 2
                For j = 0 To 2 : Matrix(i, j) = r(i, j) : Next
                Matrix(i, 3) = (If(i = 0, center.X, If(i = 1, center.Y, center.Z))) -
                               (r(i, 0) * center.X + r(i, 1) * center.Y + r(i, 2) * center.Z)
            Next
        End Sub
        Public Sub New(q As Quaternion)
            Dim m = q.ToMatrix()
            For i = 0 To 2 : For j = 0 To 2 : Matrix(i, j) = m(i, j) : Next : Next
        End Sub
    End Class

    ''' <summary>Transformation that maps one plane's frame onto another's.</summary>
    Public Class Align3D
        Inherits Transformation
        Public Sub New(fromPlane As Plane, toPlane As Plane)
            Dim a = Frame(fromPlane), b = Frame(toPlane)
            a.Invert()
            Matrix = (b * a).Matrix
        End Sub
        Private Shared Function Frame(p As Plane) As Transformation
            Dim t As New Transformation(), z = p.AxisZ
            Dim cols = {p.AxisX, p.AxisY, z}
            For c = 0 To 2
                t.Matrix(0, c) = cols(c).X : t.Matrix(1, c) = cols(c).Y : t.Matrix(2, c) = cols(c).Z
            Next
            t.Matrix(0, 3) = p.Origin.X : t.Matrix(1, 3) = p.Origin.Y : t.Matrix(2, 3) = p.Origin.Z
            Return t
        End Function
    End Class

    ''' <summary>Unit quaternion (X, Y, Z vector part, W scalar part).</summary>
    Public Class Quaternion
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
        Public Property W As Double
        Public Sub New()
            W = 1
        End Sub
        Public Sub New(x As Double, y As Double, z As Double, w As Double)
            Me.X = x : Me.Y = y : Me.Z = z : Me.W = w
        End Sub
        ''' <summary>Rotation of angle (degrees) about an axis.</summary>
        Public Sub New(axis As Vector3D, angleDeg As Double)
            Dim u = CType(axis.Clone(), Vector3D)
            u.Normalize()
            Dim h = angleDeg * Math.PI / 360
            X = u.X * Math.Sin(h) : Y = u.Y * Math.Sin(h) : Z = u.Z * Math.Sin(h) : W = Math.Cos(h)
        End Sub
        Public Sub Normalize()
            Dim l = Math.Sqrt(X * X + Y * Y + Z * Z + W * W)
            If l > 0 Then X /= l : Y /= l : Z /= l : W /= l
        End Sub
        Public Overloads Shared Operator *(a As Quaternion, b As Quaternion) As Quaternion
            Return New Quaternion(a.W * b.X + a.X * b.W + a.Y * b.Z - a.Z * b.Y, a.W * b.Y - a.X * b.Z + a.Y * b.W + a.Z * b.X,
                                  a.W * b.Z + a.X * b.Y - a.Y * b.X + a.Z * b.W, a.W * b.W - a.X * b.X - a.Y * b.Y - a.Z * b.Z)
        End Operator
        Public Function ToMatrix() As Double(,)
            Dim q As New Quaternion(X, Y, Z, W)
            q.Normalize()
            Dim xx = q.X * q.X, yy = q.Y * q.Y, zz = q.Z * q.Z, xy = q.X * q.Y, xz = q.X * q.Z, yz = q.Y * q.Z
            Dim wx = q.W * q.X, wy = q.W * q.Y, wz = q.W * q.Z
            Return New Double(,) {{1 - 2 * (yy + zz), 2 * (xy - wz), 2 * (xz + wy)},
                                  {2 * (xy + wz), 1 - 2 * (xx + zz), 2 * (yz - wx)},
                                  {2 * (xz - wy), 2 * (yz + wx), 1 - 2 * (xx + yy)}}
        End Function
        Public Function Rotate(v As Point3D) As Vector3D
            Dim m = ToMatrix()
            Return New Vector3D(m(0, 0) * v.X + m(0, 1) * v.Y + m(0, 2) * v.Z, m(1, 0) * v.X + m(1, 1) * v.Y + m(1, 2) * v.Z,
                                m(2, 0) * v.X + m(2, 1) * v.Y + m(2, 2) * v.Z)
        End Function
    End Class

    Public Class IndexTriangle
        Public Property V1 As Integer
        Public Property V2 As Integer
        Public Property V3 As Integer
        Public Sub New()
        End Sub
        Public Sub New(v1 As Integer, v2 As Integer, v3 As Integer)
            Me.V1 = v1 : Me.V2 = v2 : Me.V3 = v3
        End Sub
        Public Overridable Function Clone() As Object
            Return New IndexTriangle(V1, V2, V3)
        End Function
        Public Overrides Function ToString() As String
            Return String.Format("{0}, {1}, {2}", V1, V2, V3)
        End Function
    End Class

    Public Class ColorSmoothTriangle
        Inherits IndexTriangle
        Public Property Color As Color = Color.Black
        Public Sub New()
        End Sub
        Public Sub New(v1 As Integer, v2 As Integer, v3 As Integer, color As Color)
            MyBase.New(v1, v2, v3) : Me.Color = color
        End Sub
        Public Sub New(v1 As Integer, v2 As Integer, v3 As Integer, r As Byte, g As Byte, b As Byte)
            Me.New(v1, v2, v3, Color.FromArgb(r, g, b))
        End Sub
        Public Overrides Function Clone() As Object
            Return New ColorSmoothTriangle(V1, V2, V3, Color)
        End Function
        Public Property R As Byte
            Get
                Return Color.R
            End Get
            Set(v As Byte)
                Color = Color.FromArgb(Color.A, v, Color.G, Color.B)
            End Set
        End Property
        Public Property G As Byte
            Get
                Return Color.G
            End Get
            Set(v As Byte)
                Color = Color.FromArgb(Color.A, Color.R, v, Color.B)
            End Set
        End Property
        Public Property B As Byte
            Get
                Return Color.B
            End Get
            Set(v As Byte)
                Color = Color.FromArgb(Color.A, Color.R, Color.G, v)
            End Set
        End Property
    End Class

    Public Class Polygon2D
        Public Property Points As Point2D()
        Public Property Min As Point2D
        Public Property Max As Point2D
        Public Sub New(points As IEnumerable(Of Point2D))
            Me.Points = points.ToArray()
            UpdateBoundingRect()
        End Sub
        Public ReadOnly Property VertexCount As Integer
            Get
                Return Points.Length
            End Get
        End Property
        Public Sub UpdateBoundingRect()
            If Points.Length = 0 Then Min = New Point2D() : Max = New Point2D() : Return
            Min = New Point2D(Points.Min(Function(p) p.X), Points.Min(Function(p) p.Y))
            Max = New Point2D(Points.Max(Function(p) p.X), Points.Max(Function(p) p.Y))
        End Sub
        ''' <summary>Even-odd ray casting.</summary>
        Public Function IsPointInside(p As Point2D) As Boolean
            Dim inside = False, n = Points.Length
            Dim j = n - 1
            For i = 0 To n - 1
                Dim a = Points(i), b = Points(j)
                If (a.Y > p.Y) <> (b.Y > p.Y) AndAlso p.X < (b.X - a.X) * (p.Y - a.Y) / (b.Y - a.Y) + a.X Then inside = Not inside
                j = i
            Next
            Return inside
        End Function
        Public Function IsPolygonInside(other As Polygon2D) As Boolean
            Return other.Points.All(Function(p) IsPointInside(p)) AndAlso Not Intersect(other)
        End Function
        ''' <summary>True when any edge of this polygon crosses an edge of the other.</summary>
        Public Function Intersect(other As Polygon2D) As Boolean
            Dim pt As Point2D = Nothing
            For Each a In Edges()
                For Each b In other.Edges()
                    If Segment2D.Intersection(a, b, pt) Then Return True
                Next
            Next
            Return False
        End Function
        ''' <summary>True when the segment crosses an edge of this polygon.</summary>
        Public Function Intersect(seg As Segment2D) As Boolean
            Dim pt As Point2D = Nothing
            Return Edges().Any(Function(e) Segment2D.Intersection(e, seg, pt))
        End Function
        Public Function Edges() As IEnumerable(Of Segment2D)
            Return Enumerable.Range(0, Points.Length).Select(Function(i) New Segment2D(Points(i), Points((i + 1) Mod Points.Length)))
        End Function
        Public ReadOnly Property Area As Double
            Get
                Dim s = 0.0
                For i = 0 To Points.Length - 1
                    Dim a = Points(i), b = Points((i + 1) Mod Points.Length)
                    s += a.X * b.Y - b.X * a.Y
                Next
                Return s / 2
            End Get
        End Property
    End Class

    Public Class Utility
        Public Shared Function DegToRad(deg As Double) As Double
            Return deg * Math.PI / 180
        End Function
        Public Shared Function RadToDeg(rad As Double) As Double
            Return rad * 180 / Math.PI
        End Function
        ''' <summary>Drops degenerate triangles and unused vertices; the kept vertices are renumbered.</summary>
        Public Shared Sub CleanTriangles(triangles As IList(Of IndexTriangle), vertices As IList(Of Point3D),
                                        ByRef newTriangles As IndexTriangle(), ByRef newVertices As Point3D())
            Dim map As New Dictionary(Of Integer, Integer), verts As New List(Of Point3D), tris As New List(Of IndexTriangle)
            Dim idx = Function(i As Integer) As Integer
                          Dim n As Integer
                          If Not map.TryGetValue(i, n) Then n = verts.Count : map(i) = n : verts.Add(vertices(i))
                          Return n
                      End Function
            For Each t In triangles
                If t.V1 = t.V2 OrElse t.V2 = t.V3 OrElse t.V1 = t.V3 Then Continue For
                Dim a = vertices(t.V1), b = vertices(t.V2), c = vertices(t.V3)
                If Vector3D.Cross(Vector3D.Subtract(b, a), Vector3D.Subtract(c, a)).Length < 1.0E-15 Then Continue For
                tris.Add(New IndexTriangle(idx(t.V1), idx(t.V2), idx(t.V3)))
            Next
            newTriangles = tris.ToArray() : newVertices = verts.ToArray()
        End Sub
        ''' <summary>Andrew's monotone chain; counter-clockwise hull.</summary>
        Public Shared Function ConvexHull2D(points As IList(Of Point2D)) As IList(Of Point2D)
            Dim pts = points.OrderBy(Function(p) p.X).ThenBy(Function(p) p.Y).ToList()
            If pts.Count < 3 Then Return pts
            Dim cross = Function(o As Point2D, a As Point2D, b As Point2D) (a.X - o.X) * (b.Y - o.Y) - (a.Y - o.Y) * (b.X - o.X)
            Dim hull As New List(Of Point2D)
            For pass = 0 To 1
                Dim start = hull.Count
                For Each p In If(pass = 0, pts, Enumerable.Reverse(pts).ToList())
                    While hull.Count >= start + 2 AndAlso cross(hull(hull.Count - 2), hull(hull.Count - 1), p) <= 0
                        hull.RemoveAt(hull.Count - 1)
                    End While
                    hull.Add(p)
                Next
                hull.RemoveAt(hull.Count - 1)
            Next
            Return hull
        End Function
        Public Shared Function ConvexHull(points As IList(Of Point2D)) As IList(Of Point2D)
            Return ConvexHull2D(points)
        End Function
        Public Shared Function IsOrientedClockwise(points As IList(Of Point2D)) As Boolean
            Return New Polygon2D(points).Area < 0
        End Function
    End Class

End Namespace
