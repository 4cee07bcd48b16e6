' Stand-in of the CAD host's Autodesk.AutoCAD.Geometry: points, vectors, matrices and curves as real math.
Namespace Autodesk.AutoCAD.Geometry

    Public Class Tolerance
        Public Property EqualPoint As Double
        Public Property EqualVector As Double
        Public Sub New(equalVector As Double, equalPoint As Double)
            Me.EqualVector = equalVector : Me.EqualPoint = equalPoint
        End Sub
        Public Shared Property [Global] As New Tolerance(0.000000000001, 0.0000000001)
    End Class

    Public Structure Point2d
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public Sub New(x As Double, y As Double)
            _X = x : _Y = y
        End Sub
        Public Shared ReadOnly Property Origin As Point2d
            Get
                Return New Point2d(0, 0)
            End Get
        End Property
        Public Function GetVectorTo(p As Point2d) As Vector2d
            Return New Vector2d(p.X - X, p.Y - Y)
        End Function
        Public Function GetDistanceTo(p As Point2d) As Double
            Return GetVectorTo(p).Length
        End Function
        Public Function GetAsVector() As Vector2d
            Return New Vector2d(X, Y)
        End Function
        Public Function IsEqualTo(p As Point2d, Optional tol As Tolerance = Nothing) As Boolean
            Return GetDistanceTo(p) <= If(tol, Tolerance.Global).EqualPoint
        End Function
        Public Function Add(v As Vector2d) As Point2d
            Return Me + v
        End Function
        Public Shared Operator +(p As Point2d, v As Vector2d) As Point2d
            Return New Point2d(p.X + v.X, p.Y + v.Y)
        End Operator
        Public Shared Operator -(p As Point2d, v As Vector2d) As Point2d
            Return New Point2d(p.X - v.X, p.Y - v.Y)
        End Operator
        Public Shared Operator -(a As Point2d, b As Point2d) As Vector2d
            Return New Vector2d(a.X - b.X, a.Y - b.Y)
        End Operator
        Public Shared Operator =(a As Point2d, b As Point2d) As Boolean
            Return a.IsEqualTo(b)
        End Operator
        Public Shared Operator <>(a As Point2d, b As Point2d) As Boolean
            Return Not a.IsEqualTo(b)
        End Operator
        Public Overrides Function ToString() As String
            Return "(" & X.ToString(Globalization.CultureInfo.InvariantCulture) & "," & Y.ToString(Globalization.CultureInfo.InvariantCulture) & ")"
        End Function
    End Structure

    Public Structure Vector2d
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public Sub New(x As Double, y As Double)
            _X = x : _Y = y
        End Sub
        Public Shared ReadOnly Property XAxis As Vector2d
            Get
                Return New Vector2d(1, 0)
            End Get
        End Property
        Public Shared ReadOnly Property YAxis As Vector2d
            Get
                Return New Vector2d(0, 1)
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(X * X + Y * Y)
            End Get
        End Property
        ''' <summary>Angle from the X axis, 0 to 2 pi.</summary>
        Public ReadOnly Property Angle As Double
            Get
                Dim a = Math.Atan2(Y, X)
                Return If(a < 0, a + 2 * Math.PI, a)
            End Get
        End Property
        Public Function GetNormal() As Vector2d
            Dim l = Length
            Return If(l = 0, Me, New Vector2d(X / l, Y / l))
        End Function
        Public Function GetAngleTo(v As Vector2d) As Double
            Dim d = (X * v.X + Y * v.Y) / (Length * v.Length)
            Return Math.Acos(Math.Max(-1, Math.Min(1, d)))
        End Function
        Public Function DotProduct(v As Vector2d) As Double
            Return X * v.X + Y * v.Y
        End Function
        Public Shared Operator +(a As Vector2d, b As Vector2d) As Vector2d
            Return New Vector2d(a.X + b.X, a.Y + b.Y)
        End Operator
        Public Shared Operator -(a As Vector2d, b As Vector2d) As Vector2d
            Return New Vector2d(a.X - b.X, a.Y - b.Y)
        End Operator
        Public Shared Operator -(a As Vector2d) As Vector2d
            Return New Vector2d(-a.X, -a.Y)
        End Operator
        Public Shared Operator *(a As Vector2d, s As Double) As Vector2d
            Return New Vector2d(a.X * s, a.Y * s)
        End Operator
        Public Shared Operator *(s As Double, a As Vector2d) As Vector2d
            Return New Vector2d(a.X * s, a.Y * s)
        End Operator
        Public Shared Operator /(a As Vector2d, s As Double) As Vector2d
            Return New Vector2d(a.X / s, a.Y / s)
        End Operator
    End Structure

    Public Structure Point3d
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property Z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            _X = x : _Y = y : _Z = z
        End Sub
        Public Sub New(xyz As Double())
            Me.New(xyz(0), xyz(1), xyz(2))
        End Sub
        Public Shared ReadOnly Property Origin As Point3d
            Get
                Return New Point3d(0, 0, 0)
            End Get
        End Property
        Public Function GetVectorTo(p As Point3d) As Vector3d
            Return New Vector3d(p.X - X, p.Y - Y, p.Z - Z)
        End Function
        Public Function DistanceTo(p As Point3d) As Double
            Return GetVectorTo(p).Length
        End Function
        Public Function GetAsVector() As Vector3d
            Return New Vector3d(X, Y, Z)
        End Function
        Public Function TransformBy(m As Matrix3d) As Point3d
            Return m.Apply(X, Y, Z, 1)
        End Function
        Public Function Add(v As Vector3d) As Point3d
            Return Me + v
        End Function
        Public Function IsEqualTo(p As Point3d, Optional tol As Tolerance = Nothing) As Boolean
            Return DistanceTo(p) <= If(tol, Tolerance.Global).EqualPoint
        End Function
        ''' <summary>Projects the point along a direction onto a plane.</summary>
        Public Function Project(pl As Plane, dir As Vector3d) As Point3d
            Dim n = pl.Normal
            Dim den = n.DotProduct(dir)
            If Math.Abs(den) < 0.000000000001 Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidInput)
            Dim t = n.DotProduct(GetVectorTo(pl.PointOnPlane)) / den
            Return Me + dir * t
        End Function
        Public Shared Operator +(p As Point3d, v As Vector3d) As Point3d
            Return New Point3d(p.X + v.X, p.Y + v.Y, p.Z + v.Z)
        End Operator
        Public Shared Operator -(p As Point3d, v As Vector3d) As Point3d
            Return New Point3d(p.X - v.X, p.Y - v.Y, p.Z - v.Z)
        End Operator
        Public Shared Operator -(a As Point3d, b As Point3d) As Vector3d
            Return New Vector3d(a.X - b.X, a.Y - b.Y, a.Z - b.Z)
        End Operator
        Public Shared Operator *(m As Matrix3d, p As Point3d) As Point3d
            Return p.TransformBy(m)
        End Operator
        Public Shared Operator =(a As Point3d, b As Point3d) As Boolean
            Return a.IsEqualTo(b)
        End Operator
        Public Shared Operator <>(a As Point3d, b As Point3d) As Boolean
            Return Not a.IsEqualTo(b)
        End Operator
        Public Function ToArray() As Double()
            Return {X, Y, Z}
        End Function
        Public Overrides Function ToString() As String
            Dim c = Globalization.CultureInfo.InvariantCulture
            Return "(" & X.ToString(c) & "," & Y.ToString(c) & "," & Z.ToString(c) & ")"
        End Function
    End Structure

    Public Structure Vector3d
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property Z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            _X = x : _Y = y : _Z = z
        End Sub
        Public Shared ReadOnly Property XAxis As Vector3d
            Get
                Return New Vector3d(1, 0, 0)
            End Get
        End Property
        Public Shared ReadOnly Property YAxis As Vector3d
            Get
                Return New Vector3d(0, 1, 0)
            End Get
        End Property
        Public Shared ReadOnly Property ZAxis As Vector3d
            Get
                Return New Vector3d(0, 0, 1)
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(X * X + Y * Y + Z * Z)
            End Get
        End Property
        Public Function GetNormal() As Vector3d
            Dim l = Length
            Return If(l = 0, Me, Me / l)
        End Function
        Public Function Normalize() As Vector3d
            Return GetNormal()
        End Function
        Public Function DotProduct(v As Vector3d) As Double
            Return X * v.X + Y * v.Y + Z * v.Z
        End Function
        Public Function CrossProduct(v As Vector3d) As Vector3d
            Return New Vector3d(Y * v.Z - Z * v.Y, Z * v.X - X * v.Z, X * v.Y - Y * v.X)
        End Function
        Public Function GetAngleTo(v As Vector3d) As Double
            Dim d = DotProduct(v) / (Length * v.Length)
            Return Math.Acos(Math.Max(-1, Math.Min(1, d)))
        End Function
        Public Function TransformBy(m As Matrix3d) As Vector3d
            Return m.Apply(X, Y, Z, 0).GetAsVector()
        End Function
        Public Shared Operator +(a As Vector3d, b As Vector3d) As Vector3d
            Return New Vector3d(a.X + b.X, a.Y + b.Y, a.Z + b.Z)
        End Operator
        Public Shared Operator -(a As Vector3d, b As Vector3d) As Vector3d
            Return New Vector3d(a.X - b.X, a.Y - b.Y, a.Z - b.Z)
        End Operator
        Public Shared Operator -(a As Vector3d) As Vector3d
            Return New Vector3d(-a.X, -a.Y, -a.Z)
        End Operator
        Public Shared Operator *(a As Vector3d, s As Double) As Vector3d
            Return New Vector3d(a.X * s, a.Y * s, a.Z * s)
        End Operator
        Public Shared Operator *(s As Double, a As Vector3d) As Vector3d
            Return New Vector3d(a.X * s, a.Y * s, a.Z * s)
        End Operator
        Public Shared Operator /(a As Vector3d, s As Double) As Vector3d
            Return New Vector3d(a.X / s, a.Y / s, a.Z / s)
        End Operator
        Public Shared Operator =(a As Vector3d, b As Vector3d) As Boolean
            Return (a - b).Length <= Tolerance.Global.EqualVector
        End Operator
        Public Shared Operator <>(a As Vector3d, b As Vector3d) As Boolean
            Return Not a = b
        End Operator
    End Structure

    Public Structure Scale3d
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property Z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            _X = x : _Y = y : _Z = z
        End Sub
        Public Sub New(s As Double)
            Me.New(s, s, s)
        End Sub
    End Structure

    Public Structure Plane
        Public ReadOnly Property PointOnPlane As Point3d
        Private ReadOnly n As Vector3d
        Public Sub New(origin As Point3d, normal As Vector3d)
            _PointOnPlane = origin : n = normal.GetNormal()
        End Sub
        Public ReadOnly Property Normal As Vector3d
            Get
                Return If(n.Length = 0, Vector3d.ZAxis, n)
            End Get
        End Property
    End Structure

    Public Structure CoordinateSystem3d
        Public ReadOnly Property Origin As Point3d
        Public ReadOnly Property Xaxis As Vector3d
        Public ReadOnly Property Yaxis As Vector3d
        Public Sub New(origin As Point3d, xAxis As Vector3d, yAxis As Vector3d)
            _Origin = origin : _Xaxis = xAxis : _Yaxis = yAxis
        End Sub
        Public ReadOnly Property Zaxis As Vector3d
            Get
                Return Xaxis.CrossProduct(Yaxis).GetNormal()
            End Get
        End Property
    End Structure

    ''' <summary>A 4x4 affine matrix acting on column vectors (row-major storage).</summary>
    Public Structure Matrix3d
        Private m As Double()
        Public Sub New(values As Double())
            If values Is Nothing OrElse values.Length <> 16 Then Throw New ArgumentException("16 values expected")
            m = CType(values.Clone(), Double())
        End Sub
        Private ReadOnly Property A As Double()
            Get
                ' A Matrix3d made with no values acts as the identity in this stub, so a default
                ' Matrix3d leaves points unmoved, whereas a default AutoCAD Matrix3d holds all
                ' zeros and maps every point to the origin.
                If m Is Nothing Then m = New Double() {1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1}
                Return m
            End Get
        End Property
        Default Public ReadOnly Property Item(row As Integer, col As Integer) As Double
            Get
                Return A(row * 4 + col)
            End Get
        End Property
        Public Function ToArray() As Double()
            Return CType(A.Clone(), Double())
        End Function
        Public Shared ReadOnly Property Identity As Matrix3d
            Get
                Return New Matrix3d(New Double() {1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1})
            End Get
        End Property
        Friend Function Apply(x As Double, y As Double, z As Double, w As Double) As Point3d
            Dim a = Me.A
            Return New Point3d(a(0) * x + a(1) * y + a(2) * z + a(3) * w, a(4) * x + a(5) * y + a(6) * z + a(7) * w, a(8) * x + a(9) * y + a(10) * z + a(11) * w)
        End Function
        Public Shared Function Displacement(v As Vector3d) As Matrix3d
            Return New Matrix3d(New Double() {1, 0, 0, v.X, 0, 1, 0, v.Y, 0, 0, 1, v.Z, 0, 0, 0, 1})
        End Function
        Public Shared Function Scaling(s As Double, center As Point3d) As Matrix3d
            Return New Matrix3d(New Double() {s, 0, 0, center.X * (1 - s), 0, s, 0, center.Y * (1 - s), 0, 0, s, center.Z * (1 - s), 0, 0, 0, 1})
        End Function
        ''' <summary>Rotation by angle (radians, right hand) about an axis through center.</summary>
        Public Shared Function Rotation(angle As Double, axis As Vector3d, center As Point3d) As Matrix3d
            Dim u = axis.GetNormal()
            Dim c = Math.Cos(angle), s = Math.Sin(angle), t = 1 - c
            Dim r = New Double() {
                t * u.X * u.X + c, t * u.X * u.Y - s * u.Z, t * u.X * u.Z + s * u.Y, 0,
                t * u.X * u.Y + s * u.Z, t * u.Y * u.Y + c, t * u.Y * u.Z - s * u.X, 0,
                t * u.X * u.Z - s * u.Y, t * u.Y * u.Z + s * u.X, t * u.Z * u.Z + c, 0,
                0, 0, 0, 1}
            Dim rot As New Matrix3d(r)
            Return Displacement(center.GetAsVector()) * rot * Displacement(-center.GetAsVector())
        End Function
        Public ReadOnly Property CoordinateSystem3d As CoordinateSystem3d
            Get
                Dim a = Me.A
                Return New CoordinateSystem3d(New Point3d(a(3), a(7), a(11)), New Vector3d(a(0), a(4), a(8)), New Vector3d(a(1), a(5), a(9)))
            End Get
        End Property
        Friend Function GetScale() As Double
            Return New Vector3d(A(0), A(4), A(8)).Length
        End Function
        Private Function Determinant() As Double
            Dim a = Me.A
            Return a(0) * (a(5) * a(10) - a(6) * a(9)) - a(1) * (a(4) * a(10) - a(6) * a(8)) + a(2) * (a(4) * a(9) - a(5) * a(8))
        End Function
        Public Function Inverse() As Matrix3d
            Dim a = Me.A, d = Determinant()
            If Math.Abs(d) < 1.0E-300 Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidInput)
            Dim r(15) As Double
            r(0) = (a(5) * a(10) - a(6) * a(9)) / d : r(1) = (a(2) * a(9) - a(1) * a(10)) / d : r(2) = (a(1) * a(6) - a(2) * a(5)) / d
            r(4) = (a(6) * a(8) - a(4) * a(10)) / d : r(5) = (a(0) * a(10) - a(2) * a(8)) / d : r(6) = (a(2) * a(4) - a(0) * a(6)) / d
            r(8) = (a(4) * a(9) - a(5) * a(8)) / d : r(9) = (a(1) * a(8) - a(0) * a(9)) / d : r(10) = (a(0) * a(5) - a(1) * a(4)) / d
            r(3) = -(r(0) * a(3) + r(1) * a(7) + r(2) * a(11))
            r(7) = -(r(4) * a(3) + r(5) * a(7) + r(6) * a(11))
            r(11) = -(r(8) * a(3) + r(9) * a(7) + r(10) * a(11))
            r(15) = 1
            Return New Matrix3d(r)
        End Function
        Public Shared Operator *(x As Matrix3d, y As Matrix3d) As Matrix3d
            Dim a = x.A, b = y.A, r(15) As Double
            For i = 0 To 3
                For j = 0 To 3
                    Dim s As Double = 0
                    For k = 0 To 3
                        s += a(i * 4 + k) * b(k * 4 + j)
                    Next
                    r(i * 4 + j) = s
                Next
            Next
            Return New Matrix3d(r)
        End Operator
    End Structure

    Public Class Point3dCollection
        Inherits ObjectModel.Collection(Of Point3d)
        Implements IDisposable
        Public Sub New()
        End Sub
        Public Sub New(points As Point3d())
            For Each p In points : Add(p) : Next
        End Sub
        ''' <summary>
        ''' Dispose does nothing in this stub, whereas the AutoCAD Point3dCollection releases the
        ''' unmanaged object it wraps when disposed; here the points live only in the managed list.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class


    Public Class Vector3dCollection
        Inherits ObjectModel.Collection(Of Vector3d)
    End Class

    Public Class Vector2dCollection
        Inherits ObjectModel.Collection(Of Vector2d)
    End Class

    Public Class PointOnCurve3d
        Public ReadOnly Property Point As Point3d
        Public ReadOnly Property Parameter As Double
        Public Sub New(p As Point3d, param As Double)
            _Point = p : _Parameter = param
        End Sub
    End Class

    ''' <summary>A parametric 2D curve: a line (parameter 0..1) or a circular arc (parameter = angle).</summary>
    Public MustInherit Class Curve2d
        Implements IDisposable
        Public MustOverride Function EvaluatePoint(param As Double) As Point2d
        Public MustOverride Function GetParameterOf(p As Point2d) As Double
        Public MustOverride ReadOnly Property StartPoint As Point2d
        Public MustOverride ReadOnly Property EndPoint As Point2d
        Protected MustOverride ReadOnly Property StartParam As Double
        Protected MustOverride ReadOnly Property EndParam As Double
        Protected MustOverride ReadOnly Property Speed As Double
        Public Function GetLength(fromParam As Double, toParam As Double, Optional tol As Double = 0) As Double
            Return Math.Abs(toParam - fromParam) * Speed
        End Function
        ''' <summary>numSample points spread evenly over the curve, both ends included.</summary>
        Public Function GetSamplePoints(numSample As Integer) As Point2d()
            Dim n = Math.Max(2, numSample), r(n - 1) As Point2d
            For i = 0 To n - 1
                r(i) = EvaluatePoint(StartParam + (EndParam - StartParam) * i / (n - 1))
            Next
            Return r
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class LineSegment2d
        Inherits Curve2d
        Private ReadOnly p0, p1 As Point2d
        Public Sub New(startPoint As Point2d, endPoint As Point2d)
            p0 = startPoint : p1 = endPoint
        End Sub
        Public Overrides ReadOnly Property StartPoint As Point2d
            Get
                Return p0
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point2d
            Get
                Return p1
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return p0.GetDistanceTo(p1)
            End Get
        End Property
        Protected Overrides ReadOnly Property StartParam As Double
            Get
                Return 0
            End Get
        End Property
        Protected Overrides ReadOnly Property EndParam As Double
            Get
                Return 1
            End Get
        End Property
        Protected Overrides ReadOnly Property Speed As Double
            Get
                Return Length
            End Get
        End Property
        Public Overrides Function EvaluatePoint(param As Double) As Point2d
            Return New Point2d(p0.X + (p1.X - p0.X) * param, p0.Y + (p1.Y - p0.Y) * param)
        End Function
        Public Overrides Function GetParameterOf(p As Point2d) As Double
            Dim v = p0.GetVectorTo(p1), l2 = v.X * v.X + v.Y * v.Y
            Return If(l2 = 0, 0, p0.GetVectorTo(p).DotProduct(v) / l2)
        End Function
    End Class

    ''' <summary>Center, radius and angles; the parameter is the angle, counted clockwise for a clockwise arc.</summary>
    Public Class CircularArc2d
        Inherits Curve2d
        Public ReadOnly Property Center As Point2d
        Public ReadOnly Property Radius As Double
        Public ReadOnly Property StartAngle As Double
        Public ReadOnly Property EndAngle As Double
        Public ReadOnly Property IsClockWise As Boolean
        Public Sub New(center As Point2d, radius As Double, startAngle As Double, endAngle As Double, Optional isClockWise As Boolean = False)
            _Center = center : _Radius = radius : _StartAngle = startAngle : _EndAngle = endAngle : _IsClockWise = isClockWise
            While _EndAngle < _StartAngle : _EndAngle += 2 * Math.PI : End While
        End Sub
        ''' <summary>An arc from startPoint to endPoint with a bulge (tan of a quarter of the sweep, negative = clockwise).</summary>
        Public Sub New(startPoint As Point2d, endPoint As Point2d, bulge As Double, bulgeFlag As Boolean)
            ' This stub ignores bulgeFlag and always reads bulge as the tangent of a quarter of
            ' the sweep, whereas in AutoCAD the flag chooses between that reading and reading
            ' bulge as the greatest distance from the chord to the arc.
            Dim chord = startPoint.GetVectorTo(endPoint), c = chord.Length
            Dim sweep = 4 * Math.Atan(Math.Abs(bulge))
            Dim r = c / (2 * Math.Sin(sweep / 2))
            Dim h = r * Math.Cos(sweep / 2)
            Dim mid = New Point2d((startPoint.X + endPoint.X) / 2, (startPoint.Y + endPoint.Y) / 2)
            Dim left = New Vector2d(-chord.Y, chord.X).GetNormal()
            _IsClockWise = bulge < 0
            _Center = mid + left * If(_IsClockWise, -h, h)
            _Radius = Math.Abs(r)
            _StartAngle = AngleOf(startPoint)
            _EndAngle = _StartAngle + sweep
        End Sub
        ''' <summary>The arc through three points.</summary>
        Public Sub New(startPoint As Point2d, midPoint As Point2d, endPoint As Point2d)
            Dim ax = startPoint.X, ay = startPoint.Y, bx = midPoint.X, by = midPoint.Y, cx = endPoint.X, cy = endPoint.Y
            Dim d = 2 * (ax * (by - cy) + bx * (cy - ay) + cx * (ay - by))
            If Math.Abs(d) < 1.0E-300 Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidInput)
            Dim ux = ((ax * ax + ay * ay) * (by - cy) + (bx * bx + by * by) * (cy - ay) + (cx * cx + cy * cy) * (ay - by)) / d
            Dim uy = ((ax * ax + ay * ay) * (cx - bx) + (bx * bx + by * by) * (ax - cx) + (cx * cx + cy * cy) * (bx - ax)) / d
            _Center = New Point2d(ux, uy)
            _Radius = _Center.GetDistanceTo(startPoint)
            _IsClockWise = (bx - ax) * (cy - ay) - (by - ay) * (cx - ax) < 0
            _StartAngle = AngleOf(startPoint)
            _EndAngle = _StartAngle
            _EndAngle = _StartAngle + Norm(AngleOf(endPoint) - _StartAngle)
        End Sub
        Private Shared Function Norm(a As Double) As Double
            While a < 0 : a += 2 * Math.PI : End While
            While a >= 2 * Math.PI : a -= 2 * Math.PI : End While
            Return a
        End Function
        Private Function AngleOf(p As Point2d) As Double
            Dim a = Math.Atan2(If(IsClockWise, -1, 1) * (p.Y - Center.Y), p.X - Center.X)
            Return Norm(a)
        End Function
        Public Overrides Function EvaluatePoint(param As Double) As Point2d
            Return New Point2d(Center.X + Radius * Math.Cos(param), Center.Y + If(IsClockWise, -1, 1) * Radius * Math.Sin(param))
        End Function
        Public Overrides Function GetParameterOf(p As Point2d) As Double
            Dim d = Norm(AngleOf(p) - StartAngle)
            If d > 2 * Math.PI - 0.000000001 Then d = 0
            Return StartAngle + d
        End Function
        Public Overrides ReadOnly Property StartPoint As Point2d
            Get
                Return EvaluatePoint(StartAngle)
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point2d
            Get
                Return EvaluatePoint(EndAngle)
            End Get
        End Property
        Protected Overrides ReadOnly Property StartParam As Double
            Get
                Return StartAngle
            End Get
        End Property
        Protected Overrides ReadOnly Property EndParam As Double
            Get
                Return EndAngle
            End Get
        End Property
        Protected Overrides ReadOnly Property Speed As Double
            Get
                Return Radius
            End Get
        End Property
    End Class

    Public MustInherit Class Curve3d
        Implements IDisposable
        Public MustOverride Function EvaluatePoint(param As Double) As Point3d
        Public MustOverride ReadOnly Property StartPoint As Point3d
        Public MustOverride ReadOnly Property EndPoint As Point3d
        Protected MustOverride ReadOnly Property StartParam As Double
        Protected MustOverride ReadOnly Property EndParam As Double
        Protected MustOverride ReadOnly Property Speed As Double
        Public MustOverride Function GetParameterOf(p As Point3d) As Double
        Public Function GetLength(fromParam As Double, toParam As Double, Optional tol As Double = 0) As Double
            Return Math.Abs(toParam - fromParam) * Speed
        End Function
        Public Function GetSamplePoints(numSample As Integer) As PointOnCurve3d()
            Dim n = Math.Max(2, numSample), r(n - 1) As PointOnCurve3d
            For i = 0 To n - 1
                Dim t = StartParam + (EndParam - StartParam) * i / (n - 1)
                r(i) = New PointOnCurve3d(EvaluatePoint(t), t)
            Next
            Return r
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class LineSegment3d
        Inherits Curve3d
        Private ReadOnly p0, p1 As Point3d
        Public Sub New(startPoint As Point3d, endPoint As Point3d)
            p0 = startPoint : p1 = endPoint
        End Sub
        Public Overrides ReadOnly Property StartPoint As Point3d
            Get
                Return p0
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point3d
            Get
                Return p1
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return p0.DistanceTo(p1)
            End Get
        End Property
        Protected Overrides ReadOnly Property StartParam As Double
            Get
                Return 0
            End Get
        End Property
        Protected Overrides ReadOnly Property EndParam As Double
            Get
                Return 1
            End Get
        End Property
        Protected Overrides ReadOnly Property Speed As Double
            Get
                Return Length
            End Get
        End Property
        Public Overrides Function EvaluatePoint(param As Double) As Point3d
            Return p0 + p0.GetVectorTo(p1) * param
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Double
            Dim v = p0.GetVectorTo(p1), l2 = v.DotProduct(v)
            Return If(l2 = 0, 0, p0.GetVectorTo(p).DotProduct(v) / l2)
        End Function
    End Class

    ''' <summary>A circular arc in space through three points; the parameter is the angle from the start.</summary>
    Public Class CircularArc3d
        Inherits Curve3d
        Public ReadOnly Property Center As Point3d
        Public ReadOnly Property Normal As Vector3d
        Public ReadOnly Property Radius As Double
        Private ReadOnly refVec As Vector3d, sweep As Double
        Public Sub New(startPoint As Point3d, midPoint As Point3d, endPoint As Point3d)
            Dim a = midPoint - startPoint, b = endPoint - startPoint
            Dim n = a.CrossProduct(b)
            If n.Length < 1.0E-300 Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidInput)
            Dim c = startPoint + (n.CrossProduct(a) * b.DotProduct(b) + b.CrossProduct(n) * a.DotProduct(a)) / (2 * n.DotProduct(n))
            _Center = c : _Normal = n.GetNormal() : _Radius = c.DistanceTo(startPoint)
            refVec = (startPoint - c).GetNormal()
            sweep = AngleOf(endPoint)
        End Sub
        Private Function AngleOf(p As Point3d) As Double
            Dim v = p - Center, y = Normal.CrossProduct(refVec)
            Dim ang = Math.Atan2(v.DotProduct(y), v.DotProduct(refVec))
            If ang < 0 Then ang += 2 * Math.PI
            Return If(ang > 2 * Math.PI - 0.000000001, 0, ang)
        End Function
        Public Overrides Function EvaluatePoint(param As Double) As Point3d
            Dim y = Normal.CrossProduct(refVec)
            Return Center + refVec * (Radius * Math.Cos(param)) + y * (Radius * Math.Sin(param))
        End Function
        Public Overrides Function GetParameterOf(p As Point3d) As Double
            Return AngleOf(p)
        End Function
        Public Overrides ReadOnly Property StartPoint As Point3d
            Get
                Return EvaluatePoint(0)
            End Get
        End Property
        Public Overrides ReadOnly Property EndPoint As Point3d
            Get
                Return EvaluatePoint(sweep)
            End Get
        End Property
        Protected Overrides ReadOnly Property StartParam As Double
            Get
                Return 0
            End Get
        End Property
        Protected Overrides ReadOnly Property EndParam As Double
            Get
                Return sweep
            End Get
        End Property
        Protected Overrides ReadOnly Property Speed As Double
            Get
                Return Radius
            End Get
        End Property
    End Class

End Namespace
