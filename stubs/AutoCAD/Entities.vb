' Stand-in of the CAD host's entities (Autodesk.AutoCAD.DatabaseServices): real geometry, properties and curve functions.
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Enum LineWeight
        ByLayer = -1
        ByBlock = -2
        ByLineWeightDefault = -3
        LineWeight000 = 0
        LineWeight025 = 25
        LineWeight050 = 50
    End Enum

    Public Enum Intersect
        OnBothOperands = 0
        ExtendThis = 1
        ExtendArgument = 2
        ExtendBoth = 3
    End Enum


    Public MustInherit Class Entity
        Inherits DBObject
        Private _layer As String = "0"
        Private _color As Colors.Color = Colors.Color.FromColorIndex(Colors.ColorMethod.ByLayer, 256)
        Public Property LinetypeScale As Double = 1
        Public Property LineWeight As LineWeight = LineWeight.ByLayer
        Public Property Visible As Boolean = True

        Public Property Layer As String
            Get
                Return _layer
            End Get
            Set(value As String)
                If db IsNot Nothing AndAlso Not SymbolTable.Lookup(db.LayerTableId, value).IsValid Then Throw New Runtime.Exception(Runtime.ErrorStatus.KeyNotFound)
                _layer = value
            End Set
        End Property
        Public ReadOnly Property LayerId As ObjectId
            Get
                Return If(db Is Nothing, ObjectId.Null, SymbolTable.Lookup(db.LayerTableId, _layer))
            End Get
        End Property
        Public Property Color As Colors.Color
            Get
                Return _color
            End Get
            Set(value As Colors.Color)
                _color = value
            End Set
        End Property
        ''' <summary>The owning block definition (model space for most entities).</summary>
        Public ReadOnly Property BlockId As ObjectId
            Get
                Return OwnerId
            End Get
        End Property
        Public ReadOnly Property BlockName As String
            Get
                Dim b = TryCast(OwnerId.Obj, BlockTableRecord)
                Return If(b Is Nothing, "", b.Name)
            End Get
        End Property
        ''' <summary>Takes the current layer of the drawing (the working one when none is given).</summary>
        Public Sub SetDatabaseDefaults(Optional database As Database = Nothing)
            Dim d = If(database, If(db, HostApplicationServices.WorkingDatabase))
            Dim l = TryCast(d.Clayer.Obj, LayerTableRecord)
            If l IsNot Nothing Then _layer = l.Name
            ' Colour and lineweight are always reset to ByLayer and the linetype scale to 1 here.
            ' AutoCAD instead takes them, and the linetype, from the drawing's current settings.
            _color = Colors.Color.FromColorIndex(Colors.ColorMethod.ByLayer, 256)
            LineWeight = LineWeight.ByLayer : LinetypeScale = 1
        End Sub
        ''' <summary>
        ''' An empty body in this stub, so any entity that does not override it does not move. This
        ''' includes Hatch, Viewport and the base of any other subclass. AutoCAD transforms such
        ''' entities.
        ''' </summary>
        Public Overridable Sub TransformBy(m As Matrix3d)
        End Sub
        ''' <summary>The points that bound the entity.</summary>
        Friend Overridable Function Bounds() As IEnumerable(Of Point3d)
            Return New Point3d() {}
        End Function
        ''' <summary>Intersections in plan (XY) between two curves; Z is taken from this entity.</summary>
        Public Sub IntersectWith(other As Entity, intType As Intersect, points As Point3dCollection, thisGsMarker As IntPtr, otherGsMarker As IntPtr)
            Dim a = TryCast(Me, Curve), b = TryCast(other, Curve)
            If a Is Nothing OrElse b Is Nothing Then Return
            Dim extA = intType = Intersect.ExtendThis OrElse intType = Intersect.ExtendBoth
            Dim extB = intType = Intersect.ExtendArgument OrElse intType = Intersect.ExtendBoth
            ' Each curve is flattened to chords, 32 per arc, and chord pairs are crossed in plan.
            ' Points on arcs and circles are therefore only approximate, and only a Line is ever
            ' extended. Any entity that is not a Curve yields no points at all. AutoCAD computes
            ' exact intersections, including for non-curve entities such as block references.
            Dim sa = a.Chords(), sb = b.Chords()
            For i = 0 To sa.Count - 2
                For j = 0 To sb.Count - 2
                    Dim p1 = sa(i), p2 = sa(i + 1), q1 = sb(j), q2 = sb(j + 1)
                    Dim d = (p2.X - p1.X) * (q2.Y - q1.Y) - (p2.Y - p1.Y) * (q2.X - q1.X)
                    If Math.Abs(d) < 1.0E-300 Then Continue For
                    Dim t = ((q1.X - p1.X) * (q2.Y - q1.Y) - (q1.Y - p1.Y) * (q2.X - q1.X)) / d
                    Dim u = ((q1.X - p1.X) * (p2.Y - p1.Y) - (q1.Y - p1.Y) * (p2.X - p1.X)) / d
                    Dim e = 0.000000001
                    Dim okT = (t >= -e AndAlso t <= 1 + e) OrElse (extA AndAlso TypeOf a Is Line)
                    Dim okU = (u >= -e AndAlso u <= 1 + e) OrElse (extB AndAlso TypeOf b Is Line)
                    If okT AndAlso okU Then
                        Dim p = p1 + (p2 - p1) * t
                        If Not points.Any(Function(x) x.IsEqualTo(p, New Tolerance(0.000001, 0.000001))) Then points.Add(p)
                    End If
                Next
            Next
        End Sub
        Public Overrides Function WorldDraw(wd As GraphicsInterface.WorldDraw) As Boolean
            wd.Geometry.Draw(Me)
            Return True
        End Function
    End Class

    ''' <summary>One piece of a curve: a straight line from A to B, or a plan arc (centre C, radius R, start angle A0, signed sweep SW) with Z linear.</summary>
    Friend Structure Seg
        Public A, B, C As Point3d
        Public IsArc As Boolean
        Public R, A0, SW As Double
        Public Shared Function Line(a As Point3d, b As Point3d) As Seg
            Return New Seg With {.A = a, .B = b}
        End Function
        Public Shared Function FromBulge(a As Point3d, b As Point3d, bulge As Double) As Seg
            If Math.Abs(bulge) < 0.000000000001 OrElse a.IsEqualTo(b) Then Return Line(a, b)
            Dim arc As New CircularArc2d(New Point2d(a.X, a.Y), New Point2d(b.X, b.Y), bulge, False)
            Dim sweep = 4 * Math.Atan(bulge)
            Return New Seg With {.A = a, .B = b, .IsArc = True, .C = New Point3d(arc.Center.X, arc.Center.Y, a.Z), .R = arc.Radius,
                .A0 = Math.Atan2(a.Y - arc.Center.Y, a.X - arc.Center.X), .SW = sweep}
        End Function
        Public Function Bulge() As Double
            Return If(IsArc, Math.Tan(SW / 4), 0)
        End Function
        Public ReadOnly Property Length As Double
            Get
                If IsArc Then Return Math.Sqrt((R * SW) ^ 2 + (B.Z - A.Z) ^ 2)
                Return A.DistanceTo(B)
            End Get
        End Property
        Public Function At(t As Double) As Point3d
            If Not IsArc Then Return A + (B - A) * t
            Dim ang = A0 + SW * t
            Return New Point3d(C.X + R * Math.Cos(ang), C.Y + R * Math.Sin(ang), A.Z + (B.Z - A.Z) * t)
        End Function
        ''' <summary>Derivative per unit of t.</summary>
        Public Function Deriv(t As Double) As Vector3d
            If Not IsArc Then Return B - A
            Dim ang = A0 + SW * t
            Return New Vector3d(-R * Math.Sin(ang) * SW, R * Math.Cos(ang) * SW, B.Z - A.Z)
        End Function
        ''' <summary>The t (clamped to 0..1 unless extend) of the point nearest p (in plan for arcs).</summary>
        Public Function Closest(p As Point3d, extend As Boolean) As Double
            Dim t As Double
            If IsArc Then
                Dim ang = Math.Atan2(p.Y - C.Y, p.X - C.X) - A0
                If SW < 0 Then ang = -ang
                While ang < 0 : ang += 2 * Math.PI : End While
                While ang >= 2 * Math.PI : ang -= 2 * Math.PI : End While
                t = ang / Math.Abs(SW)
                If t > 1 Then t = If(At(0).DistanceTo(p) < At(1).DistanceTo(p), 0, 1)
                Return t
            End If
            Dim v = B - A, l2 = v.DotProduct(v)
            t = If(l2 = 0, 0, (p - A).DotProduct(v) / l2)
            Return If(extend, t, Math.Max(0, Math.Min(1, t)))
        End Function
        Public Function Transformed(m As Matrix3d) As Seg
            If Not IsArc Then Return Line(A.TransformBy(m), B.TransformBy(m))
            Dim a2 = A.TransformBy(m), b2 = B.TransformBy(m), mid = At(0.5).TransformBy(m)
            Dim arc As New CircularArc2d(New Point2d(a2.X, a2.Y), New Point2d(mid.X, mid.Y), New Point2d(b2.X, b2.Y))
            Dim sw2 = 4 * Math.Atan(Math.Tan(Math.Abs(SW) / 4)) * If(arc.IsClockWise, -1, 1)
            Return FromBulge(a2, b2, Math.Tan(sw2 / 4))
        End Function
    End Structure

    ''' <summary>Curves measured by parameter: vertex i is at parameter i; arcs go by angle.</summary>
    Public MustInherit Class Curve
        Inherits Entity
        Friend MustOverride Function Segs() As List(Of Seg)
        Friend Overrides Function Bounds() As IEnumerable(Of Point3d)
            Return Chords()
        End Function
        ''' <summary>The curve as a chain of points, arcs split in 32 chords.</summary>
        Friend Function Chords() As List(Of Point3d)
            Dim r As New List(Of Point3d)
            For Each s In Segs()
                If r.Count = 0 Then r.Add(s.A)
                If s.IsArc Then
                    For k = 1 To 32
                        r.Add(s.At(k / 32))
                    Next
                Else
                    r.Add(s.B)
                End If
            Next
            Return r
        End Function
        Public Overridable ReadOnly Property StartParam As Double
            Get
                Return 0
            End Get
        End Property
        ''' <summary>
        ''' This counts pieces, so a Line or a single Arc or Circle runs from parameter 0 to 1. In
        ''' AutoCAD, a line's parameter runs from 0 to its length, and arcs and circles are
        ''' parameterised by angle (a circle from 0 to 2π). Derivatives and parameter results differ
        ''' accordingly.
        ''' </summary>
        Public Overridable ReadOnly Property EndParam As Double
            Get
                Return Segs().Count
            End Get
        End Property
        Public Overridable Property StartPoint As Point3d
            Get
                Return GetPointAtParameter(StartParam)
            End Get
            Set(value As Point3d)
                Throw New Runtime.Exception(Runtime.ErrorStatus.NotApplicable)
            End Set
        End Property
        Public Overridable Property EndPoint As Point3d
            Get
                Return GetPointAtParameter(EndParam)
            End Get
            Set(value As Point3d)
                Throw New Runtime.Exception(Runtime.ErrorStatus.NotApplicable)
            End Set
        End Property
        Friend closedFlag As Boolean
        Public Property Closed As Boolean
            Get
                Return closedFlag OrElse TypeOf Me Is Circle
            End Get
            Set(value As Boolean)
                closedFlag = value
            End Set
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return Segs().Sum(Function(s) s.Length)
            End Get
        End Property
        Private Sub Locate(param As Double, ByRef i As Integer, ByRef t As Double)
            Dim ss = Segs()
            If ss.Count = 0 Then Throw New Runtime.Exception(Runtime.ErrorStatus.DegenerateGeometry)
            If param < -0.000000001 OrElse param > ss.Count + 0.000000001 Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidInput)
            i = CInt(Math.Floor(param))
            If i >= ss.Count Then i = ss.Count - 1
            If i < 0 Then i = 0
            t = param - i
        End Sub
        Public Function GetPointAtParameter(param As Double) As Point3d
            Dim i As Integer, t As Double
            Locate(param, i, t)
            Return Segs()(i).At(t)
        End Function
        Public Function GetFirstDerivative(param As Double) As Vector3d
            Dim i As Integer, t As Double
            Locate(param, i, t)
            Return Segs()(i).Deriv(t)
        End Function
        Public Function GetFirstDerivative(p As Point3d) As Vector3d
            Return GetFirstDerivative(GetParameterAtPoint(p))
        End Function
        ''' <summary>
        ''' The stub always returns the parameter of the nearest point, even when p is far from the
        ''' curve. AutoCAD throws an exception when the point does not lie on the curve.
        ''' GetDistAtPoint and GetFirstDerivative(Point3d) inherit this difference.
        ''' </summary>
        Public Function GetParameterAtPoint(p As Point3d) As Double
            Dim ss = Segs(), best = Double.MaxValue, bp As Double = 0
            For i = 0 To ss.Count - 1
                Dim t = ss(i).Closest(p, False), d = ss(i).At(t).DistanceTo(p)
                If d < best - 0.000000001 Then best = d : bp = i + t
            Next
            Return bp
        End Function
        Public Function GetDistanceAtParameter(param As Double) As Double
            Dim i As Integer, t As Double
            Locate(param, i, t)
            Dim ss = Segs(), d As Double = 0
            For k = 0 To i - 1
                d += ss(k).Length
            Next
            Return d + ss(i).Length * t
        End Function
        Public Function GetParameterAtDistance(dist As Double) As Double
            Dim ss = Segs(), total = ss.Sum(Function(s) s.Length)
            If dist < -0.000000001 OrElse dist > total + 0.000000001 Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidInput)
            For i = 0 To ss.Count - 1
                Dim l = ss(i).Length
                If dist <= l OrElse i = ss.Count - 1 Then Return i + If(l = 0, 0, Math.Min(1, Math.Max(0, dist / l)))
                dist -= l
            Next
            Return 0
        End Function
        Public Function GetPointAtDist(dist As Double) As Point3d
            Return GetPointAtParameter(GetParameterAtDistance(dist))
        End Function
        Public Function GetDistAtPoint(p As Point3d) As Double
            Return GetDistanceAtParameter(GetParameterAtPoint(p))
        End Function
        Public Function GetClosestPointTo(p As Point3d, extend As Boolean) As Point3d
            Dim ss = Segs(), best = Double.MaxValue, bp As Point3d = p
            For i = 0 To ss.Count - 1
                ' Only the first or last straight piece of an open curve is extended; arcs are
                ' never extended past their ends.
                Dim ext = extend AndAlso Not ss(i).IsArc AndAlso ((i = 0 AndAlso Not Closed) OrElse (i = ss.Count - 1 AndAlso Not Closed))
                Dim t = ss(i).Closest(p, ext)
                If ext AndAlso ss.Count > 1 Then t = If(i = 0, Math.Min(1, t), Math.Max(0, t))
                Dim q = ss(i).At(t), d = q.DistanceTo(p)
                If d < best Then best = d : bp = q
            Next
            Return bp
        End Function
        ''' <summary>The point of the curve nearest p when both are seen along dir.</summary>
        Public Function GetClosestPointTo(p As Point3d, dir As Vector3d, extend As Boolean) As Point3d
            Dim n = dir.GetNormal()
            Dim ss = Segs(), best = Double.MaxValue, bp As Point3d = p
            For Each s In ss
                ' Each piece is sampled at 257 points, and only straight pieces are refined
                ' exactly afterwards. The result on arcs is therefore approximate, and extend is
                ' not used at all. AutoCAD finds the exact apparent-nearest point.
                For k = 0 To 256
                    Dim q = s.At(k / 256.0), v = q - p
                    Dim d = (v - n * v.DotProduct(n)).Length
                    If d < best Then best = d : bp = q
                Next
            Next
            ' refine on straight pieces exactly
            For Each s In ss
                If s.IsArc Then Continue For
                Dim a = s.A - p, b = s.B - p
                a = a - n * a.DotProduct(n) : b = b - n * b.DotProduct(n)
                Dim v = b - a, l2 = v.DotProduct(v)
                If l2 = 0 Then Continue For
                Dim t = Math.Max(0, Math.Min(1, -a.DotProduct(v) / l2))
                Dim d = (a + v * t).Length
                If d <= best Then best = d : bp = s.At(t)
            Next
            Return bp
        End Function
        ''' <summary>The curve seen along dir and laid onto the plane.</summary>
        Public Overridable Function GetProjectedCurve(pl As Plane, dir As Vector3d) As Curve
            ' Every curve comes back as a simple Polyline3d through its chord points, with arcs
            ' replaced by 32 chords each. AutoCAD returns the exact projected curve, such as a
            ' line for a line.
            Dim pts = Chords().Select(Function(p) p.Project(pl, dir)).ToList()
            Dim c As New Point3dCollection()
            For Each p In pts : c.Add(p) : Next
            Return New Polyline3d(Poly3dType.SimplePoly, c, Closed)
        End Function
        Public Overridable Function GetOffsetCurves(offsetDist As Double) As DBObjectCollection
            Throw New Runtime.Exception(Runtime.ErrorStatus.NotApplicable)
        End Function
    End Class

    Public Class Line
        Inherits Curve
        Private p0, p1 As Point3d
        Public Overrides Property StartPoint As Point3d
            Get
                Return p0
            End Get
            Set(value As Point3d)
                p0 = value
            End Set
        End Property
        Public Overrides Property EndPoint As Point3d
            Get
                Return p1
            End Get
            Set(value As Point3d)
                p1 = value
            End Set
        End Property
        Public Sub New()
        End Sub
        Public Sub New(pointer1 As Point3d, pointer2 As Point3d)
            StartPoint = pointer1 : EndPoint = pointer2
        End Sub
        Friend Overrides Function Segs() As List(Of Seg)
            Return New List(Of Seg) From {Seg.Line(StartPoint, EndPoint)}
        End Function
        Private ReadOnly Property Delta As Vector3d
            Get
                Return EndPoint - StartPoint
            End Get
        End Property
        ''' <summary>Plan angle from the X axis, 0 to 2 pi.</summary>
        Public ReadOnly Property Angle As Double
            Get
                Return New Vector2d(Delta.X, Delta.Y).Angle
            End Get
        End Property
        Public Overrides Sub TransformBy(m As Matrix3d)
            StartPoint = StartPoint.TransformBy(m) : EndPoint = EndPoint.TransformBy(m)
        End Sub
        Public Overrides Function GetOffsetCurves(offsetDist As Double) As DBObjectCollection
            Dim d = Delta, n = New Vector3d(d.Y, -d.X, 0).GetNormal() * offsetDist
            Dim r As New DBObjectCollection()
            ' Only the layer is copied to the new line. AutoCAD's offset curve keeps the source
            ' entity's other properties as well, such as colour and linetype.
            r.Add(New Line(StartPoint + n, EndPoint + n) With {.Layer = Layer})
            Return r
        End Function
    End Class

    Public Class Circle
        Inherits Curve
        Public Property Center As Point3d
        Public Property Radius As Double
        ''' <summary>
        ''' Normal is stored but ignored by the geometry. Segs always lays the circle in a plane
        ''' parallel to XY, and TransformBy never changes Normal. AutoCAD places the circle in the
        ''' plane perpendicular to its normal.
        ''' </summary>
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public Sub New()
        End Sub
        Public Sub New(center As Point3d, normal As Vector3d, radius As Double)
            Me.Center = center : Me.Normal = normal : Me.Radius = radius
        End Sub
        Friend Overrides Function Segs() As List(Of Seg)
            Return New List(Of Seg) From {New Seg With {.A = Center + New Vector3d(Radius, 0, 0), .B = Center + New Vector3d(Radius, 0, 0), .IsArc = True, .C = Center, .R = Radius, .A0 = 0, .SW = 2 * Math.PI}}
        End Function
        Public Overrides Sub TransformBy(m As Matrix3d)
            Dim e = (Center + New Vector3d(Radius, 0, 0)).TransformBy(m)
            Center = Center.TransformBy(m)
            Radius = Center.DistanceTo(e)
        End Sub
        Public Overrides Function GetOffsetCurves(offsetDist As Double) As DBObjectCollection
            If Radius + offsetDist <= 0 Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidInput)
            Return New DBObjectCollection() From {New Circle(Center, Normal, Radius + offsetDist) With {.Layer = Layer}}
        End Function
    End Class

    Public Class Arc
        Inherits Curve
        Public Property Center As Point3d
        Public Property Radius As Double
        Public Property StartAngle As Double
        Public Property EndAngle As Double
        Public Sub New()
        End Sub
        Public Sub New(center As Point3d, radius As Double, startAngle As Double, endAngle As Double)
            Me.Center = center : Me.Radius = radius : Me.StartAngle = startAngle : Me.EndAngle = endAngle
        End Sub
        Private ReadOnly Property Sweep As Double
            Get
                Dim s = EndAngle - StartAngle
                While s <= 0 : s += 2 * Math.PI : End While
                Return s
            End Get
        End Property
        Friend Overrides Function Segs() As List(Of Seg)
            Dim a = Center + New Vector3d(Radius * Math.Cos(StartAngle), Radius * Math.Sin(StartAngle), 0)
            Dim b = Center + New Vector3d(Radius * Math.Cos(EndAngle), Radius * Math.Sin(EndAngle), 0)
            Return New List(Of Seg) From {New Seg With {.A = a, .B = b, .IsArc = True, .C = Center, .R = Radius, .A0 = StartAngle, .SW = Sweep}}
        End Function
        Public Overrides Sub TransformBy(m As Matrix3d)
            Dim s = Segs()(0).Transformed(m)
            ' An arc runs counter-clockwise: a mirrored one swaps its ends.
            Center = s.C : Radius = s.R
            StartAngle = If(s.SW < 0, s.A0 + s.SW, s.A0) : EndAngle = If(s.SW < 0, s.A0, s.A0 + s.SW)
        End Sub
        Public Overrides Function GetOffsetCurves(offsetDist As Double) As DBObjectCollection
            Return New DBObjectCollection() From {New Arc(Center, Radius + offsetDist, StartAngle, EndAngle) With {.Layer = Layer}}
        End Function
    End Class

    Public Enum SegmentType
        Line = 0
        Arc = 1
        Coincident = 2
        Point = 3
        Empty = 4
    End Enum

    Public Structure PolylineVertex
        Public Pt As Point2d
        Public Bulge, StartWidth, EndWidth As Double
    End Structure

    ''' <summary>The light polyline: 2D vertices with bulges at one elevation.</summary>
    Public Class Polyline
        Inherits Curve
        Private verts As New List(Of PolylineVertex)
        Public Property Elevation As Double
        ''' <summary>
        ''' Normal is ignored by the geometry: vertices are read as world XY at Elevation. AutoCAD
        ''' interprets lightweight polyline vertices in the object coordinate system given by the
        ''' normal.
        ''' </summary>
        Public Property Normal As Vector3d = Vector3d.ZAxis
        Public Sub New()
        End Sub
        Public Overrides ReadOnly Property EndParam As Double
            Get
                Return If(closedFlag, verts.Count, Math.Max(0, verts.Count - 1))
            End Get
        End Property
        Public ReadOnly Property NumberOfVertices As Integer
            Get
                Return verts.Count
            End Get
        End Property
        Private Sub Check(index As Integer)
            If index < 0 OrElse index >= verts.Count Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidIndex)
        End Sub
        Public Sub AddVertexAt(index As Integer, pt As Point2d, bulge As Double, startWidth As Double, endWidth As Double)
            If index < 0 OrElse index > verts.Count Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidIndex)
            verts.Insert(index, New PolylineVertex With {.Pt = pt, .Bulge = bulge, .StartWidth = startWidth, .EndWidth = endWidth})
        End Sub
        ''' <summary>Keeps the first numVerts vertices when reuse is True, none otherwise.</summary>
        Public Sub Reset(reuse As Boolean, numVerts As Integer)
            If Not reuse Then
                verts.Clear()
            ElseIf numVerts < verts.Count Then
                verts.RemoveRange(numVerts, verts.Count - numVerts)
            End If
        End Sub
        Public Function GetPoint2dAt(index As Integer) As Point2d
            Check(index)
            Return verts(index).Pt
        End Function
        Public Function GetPoint3dAt(index As Integer) As Point3d
            Check(index)
            Return New Point3d(verts(index).Pt.X, verts(index).Pt.Y, Elevation)
        End Function
        Friend Overrides Function Segs() As List(Of Seg)
            Dim r As New List(Of Seg)
            Dim n = verts.Count
            Dim last = If(closedFlag, n - 1, n - 2)
            For i = 0 To last
                Dim a = verts(i), b = verts((i + 1) Mod n)
                r.Add(Seg.FromBulge(New Point3d(a.Pt.X, a.Pt.Y, Elevation), New Point3d(b.Pt.X, b.Pt.Y, Elevation), a.Bulge))
            Next
            If r.Count = 0 AndAlso n = 1 Then r.Add(Seg.Line(GetPoint3dAt(0), GetPoint3dAt(0)))
            Return r
        End Function
        Public Function GetSegmentType(index As Integer) As SegmentType
            Check(index)
            If index = verts.Count - 1 AndAlso Not closedFlag Then Return SegmentType.Point
            Dim a = verts(index).Pt, b = verts((index + 1) Mod verts.Count).Pt
            If a.IsEqualTo(b) Then Return SegmentType.Coincident
            Return If(Math.Abs(verts(index).Bulge) < 0.000000000001, SegmentType.Line, SegmentType.Arc)
        End Function
        Public Function GetLineSegment2dAt(index As Integer) As LineSegment2d
            If GetSegmentType(index) <> SegmentType.Line Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidInput)
            Return New LineSegment2d(verts(index).Pt, verts((index + 1) Mod verts.Count).Pt)
        End Function
        Public Function GetArcSegment2dAt(index As Integer) As CircularArc2d
            If GetSegmentType(index) <> SegmentType.Arc Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidInput)
            Return New CircularArc2d(verts(index).Pt, verts((index + 1) Mod verts.Count).Pt, verts(index).Bulge, False)
        End Function
        Public ReadOnly Property IsPlanar As Boolean
            Get
                Return True
            End Get
        End Property
        Public Function GetPlane() As Plane
            Return New Plane(New Point3d(0, 0, Elevation), Normal)
        End Function
        Public Overrides Sub TransformBy(m As Matrix3d)
            Dim ss = Segs()
            For i = 0 To verts.Count - 1
                Dim p = New Point3d(verts(i).Pt.X, verts(i).Pt.Y, Elevation).TransformBy(m)
                Dim v = verts(i) : v.Pt = New Point2d(p.X, p.Y)
                If i < ss.Count AndAlso ss(i).IsArc Then v.Bulge = ss(i).Transformed(m).Bulge()
                verts(i) = v
            Next
            If verts.Count > 0 Then Elevation = New Point3d(0, 0, Elevation).TransformBy(m).Z
        End Sub
        ''' <summary>Takes the vertices of a Polyline2d; with transferId it takes the old entity's place (id, handle) in the drawing.</summary>
        Public Sub ConvertFrom(source As Entity, transferId As Boolean)
            Dim p2 = TryCast(source, Polyline2d)
            If p2 Is Nothing Then Throw New Runtime.Exception(Runtime.ErrorStatus.WrongObjectType)
            verts.Clear()
            For Each v In p2.Vertices()
                verts.Add(New PolylineVertex With {.Pt = New Point2d(v.Position.X, v.Position.Y), .Bulge = v.Bulge, .StartWidth = v.StartWidth, .EndWidth = v.EndWidth})
            Next
            closedFlag = p2.Closed : Elevation = p2.Elevation
            Layer = p2.Layer : Color = p2.Color
            xd = p2.xd.ToList()
            If transferId AndAlso p2.db IsNot Nothing Then
                Dim d = p2.db
                For Each v In p2.Vertices().ToList()
                    d.objs.Remove(v.h)
                Next
                db = d : h = p2.h : ownerH = p2.ownerH
                d.objs(h) = Me
                p2.db = Nothing
                openedBy = p2.openedBy
                openedBy?.AddNew(Me)
            End If
        End Sub
        Public Overrides Function GetOffsetCurves(offsetDist As Double) As DBObjectCollection
            Dim ss = Segs()
            If ss.Count = 0 Then Throw New Runtime.Exception(Runtime.ErrorStatus.DegenerateGeometry)
            ' Each piece moves to its right by offsetDist; straight neighbours meet at the crossing of their offset lines.
            Dim offs = ss.Select(Function(s) OffsetSeg(s, offsetDist)).ToList()
            ' The stub always returns exactly one polyline and never trims self-intersections.
            ' Vertex widths are dropped, and only layer, elevation and closure are copied. AutoCAD
            ' can return several curves, or none, for an offset.
            Dim r As New Polyline() With {.Elevation = Elevation, .Layer = Layer, .closedFlag = closedFlag}
            Dim n = verts.Count
            For i = 0 To n - 1
                Dim inS = If(i > 0, i - 1, If(closedFlag, offs.Count - 1, -1))
                Dim outS = If(i < offs.Count, i, -1)
                Dim p As Point3d
                If inS >= 0 AndAlso outS >= 0 Then
                    p = Meet(offs(inS), offs(outS))
                ElseIf outS >= 0 Then
                    p = offs(outS).A
                Else
                    p = offs(inS).B
                End If
                r.verts.Add(New PolylineVertex With {.Pt = New Point2d(p.X, p.Y), .Bulge = verts(i).Bulge})
            Next
            Return New DBObjectCollection() From {r}
        End Function
        Private Shared Function OffsetSeg(s As Seg, d As Double) As Seg
            If s.IsArc Then
                Dim r2 = s.R + If(s.SW > 0, d, -d)
                Dim a = New Point3d(s.C.X + r2 * Math.Cos(s.A0), s.C.Y + r2 * Math.Sin(s.A0), s.A.Z)
                Dim b = New Point3d(s.C.X + r2 * Math.Cos(s.A0 + s.SW), s.C.Y + r2 * Math.Sin(s.A0 + s.SW), s.B.Z)
                Return New Seg With {.A = a, .B = b, .IsArc = True, .C = s.C, .R = r2, .A0 = s.A0, .SW = s.SW}
            End If
            Dim v = s.B - s.A, n = New Vector3d(v.Y, -v.X, 0).GetNormal() * d
            Return Seg.Line(s.A + n, s.B + n)
        End Function
        Private Shared Function Meet(a As Seg, b As Seg) As Point3d
            If a.IsArc OrElse b.IsArc Then Return If(a.IsArc, a.B, b.A)
            Dim p1 = a.A, p2 = a.B, q1 = b.A, q2 = b.B
            Dim d = (p2.X - p1.X) * (q2.Y - q1.Y) - (p2.Y - p1.Y) * (q2.X - q1.X)
            If Math.Abs(d) < 0.000000000001 Then Return a.B
            Dim t = ((q1.X - p1.X) * (q2.Y - q1.Y) - (q1.Y - p1.Y) * (q2.X - q1.X)) / d
            Return p1 + (p2 - p1) * t
        End Function
        Public Overrides Function GetProjectedCurve(pl As Plane, dir As Vector3d) As Curve
            ' Only the elevation moves, to the height at which the plane is reached from (0, 0,
            ' Elevation) along dir. The XY vertices stay as they are, so a tilted plane or a
            ' slanted direction is not followed as in AutoCAD.
            Dim c = DirectCast(Drawing.CloneObject(Me), Polyline)
            c.Elevation = New Point3d(0, 0, Elevation).Project(pl, dir).Z
            Return c
        End Function
    End Class

    Public Enum Poly3dType
        SimplePoly = 0
        QuadSplinePoly = 1
        CubicSplinePoly = 2
    End Enum

    Public Class PolylineVertex3d
        Inherits Entity
        Public Property Position As Point3d
        Public Sub New()
        End Sub
        Public Sub New(position As Point3d)
            Me.Position = position
        End Sub
        Public Overrides Sub TransformBy(m As Matrix3d)
            Position = Position.TransformBy(m)
        End Sub
        Friend Overrides Function Bounds() As IEnumerable(Of Point3d)
            Return {Position}
        End Function
    End Class

    Public Class Vertex2d
        Inherits Entity
        Public Property Position As Point3d
        Public Property Bulge As Double
        Public Property StartWidth As Double
        Public Property EndWidth As Double
        Public Sub New()
        End Sub
        ''' <summary>
        ''' The tangent argument is ignored in this stub. AutoCAD stores it as the vertex's
        ''' curve-fit tangent.
        ''' </summary>
        Public Sub New(position As Point3d, bulge As Double, startWidth As Double, endWidth As Double, tangent As Double)
            Me.Position = position : Me.Bulge = bulge : Me.StartWidth = startWidth : Me.EndWidth = endWidth
        End Sub
        Public Overrides Sub TransformBy(m As Matrix3d)
            Position = Position.TransformBy(m)
        End Sub
    End Class

    ''' <summary>A polyline whose vertices are objects of their own; they join the drawing with it.</summary>
    Public MustInherit Class VertexPolyline(Of TV As Entity)
        Inherits Curve
        Implements IEnumerable
        Friend vertIds As New List(Of Long)
        Friend pending As New List(Of TV)
        Friend Function Vertices() As IEnumerable(Of TV)
            If db Is Nothing Then Return pending
            Return vertIds.Select(Function(x) TryCast(New ObjectId(db, x).Obj, TV)).Where(Function(v) v IsNot Nothing AndAlso Not v.IsErased)
        End Function
        Friend Overrides Sub OnAdded()
            For Each v In pending
                db.AddObject(v, ObjectId)
                vertIds.Add(v.h)
            Next
            pending.Clear()
        End Sub
        Friend Overrides Sub DropChild(id As ObjectId)
            vertIds.Remove(id.h)
        End Sub
        Friend Overrides Sub AfterClone(src As DBObject)
            pending = DirectCast(src, VertexPolyline(Of TV)).Vertices().Select(Function(v) DirectCast(Drawing.CloneObject(v), TV)).ToList()
            vertIds.Clear()
        End Sub
        Public Function AppendVertex(v As TV) As ObjectId
            If db Is Nothing Then
                pending.Add(v)
                Return ObjectId.Null
            End If
            openedBy?.Snap(Me)
            db.AddObject(v, ObjectId)
            vertIds.Add(v.h)
            Return v.ObjectId
        End Function
        Public Overrides ReadOnly Property EndParam As Double
            Get
                Dim n = Vertices().Count()
                Return If(closedFlag, n, Math.Max(0, n - 1))
            End Get
        End Property
        Public Overrides Sub TransformBy(m As Matrix3d)
            For Each v In Vertices()
                v.TransformBy(m)
            Next
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            If db Is Nothing Then Throw New Runtime.Exception(Runtime.ErrorStatus.NotInDatabase)
            Return Vertices().Select(Function(v) v.ObjectId).ToList().GetEnumerator()
        End Function
    End Class

    Public Class Polyline3d
        Inherits VertexPolyline(Of PolylineVertex3d)
        Public Sub New()
        End Sub
        ''' <summary>
        ''' The type argument is ignored, so every polyline built here is a simple one. AutoCAD
        ''' builds a spline-fit polyline for QuadSplinePoly and CubicSplinePoly.
        ''' </summary>
        Public Sub New(type As Poly3dType, vertices As Point3dCollection, closed As Boolean)
            Me.Closed = closed
            For Each p In vertices
                pending.Add(New PolylineVertex3d(p))
            Next
        End Sub
        Friend Overrides Function Segs() As List(Of Seg)
            Dim ps = Vertices().Select(Function(v) v.Position).ToList()
            Dim r As New List(Of Seg)
            For i = 0 To ps.Count - 2
                r.Add(Seg.Line(ps(i), ps(i + 1)))
            Next
            If Closed AndAlso ps.Count > 1 Then r.Add(Seg.Line(ps(ps.Count - 1), ps(0)))
            If r.Count = 0 AndAlso ps.Count = 1 Then r.Add(Seg.Line(ps(0), ps(0)))
            Return r
        End Function
    End Class

    Public Class Polyline2d
        Inherits VertexPolyline(Of Vertex2d)
        Public Property Elevation As Double
        Public Sub New()
        End Sub
        Friend Overrides Function Segs() As List(Of Seg)
            Dim vs = Vertices().ToList()
            Dim r As New List(Of Seg)
            Dim last = If(Closed, vs.Count - 1, vs.Count - 2)
            For i = 0 To last
                Dim a = vs(i), b = vs((i + 1) Mod vs.Count)
                r.Add(Seg.FromBulge(New Point3d(a.Position.X, a.Position.Y, Elevation), New Point3d(b.Position.X, b.Position.Y, Elevation), a.Bulge))
            Next
            Return r
        End Function
    End Class

    Public Class DBPoint
        Inherits Entity
        Public Property Position As Point3d
        Public Sub New()
        End Sub
        Public Sub New(position As Point3d)
            Me.Position = position
        End Sub
        Public Overrides Sub TransformBy(m As Matrix3d)
            Position = Position.TransformBy(m)
        End Sub
        Friend Overrides Function Bounds() As IEnumerable(Of Point3d)
            Return {Position}
        End Function
    End Class

    Public Enum TextHorizontalMode
        TextLeft = 0
        TextCenter = 1
        TextRight = 2
        TextAlign = 3
        TextMid = 4
        TextFit = 5
    End Enum

    Public Enum TextVerticalMode
        TextBase = 0
        TextBottom = 1
        TextVerticalMid = 2
        TextTop = 3
    End Enum

    Public Class DBText
        Inherits Entity
        Public Property Position As Point3d
        Public Property AlignmentPoint As Point3d
        Public Property TextString As String = ""
        Public Property Height As Double = 0.2
        Public Property Rotation As Double
        Public Property WidthFactor As Double = 1
        Public Property HorizontalMode As TextHorizontalMode
        Public Property VerticalMode As TextVerticalMode
        Public Property TextStyleName As String = "Standard"
        Public Property TextStyleId As ObjectId
        Public Overrides Sub TransformBy(m As Matrix3d)
            Dim x = Vector3d.XAxis.TransformBy(m)
            Position = Position.TransformBy(m) : AlignmentPoint = AlignmentPoint.TransformBy(m)
            Height *= New Vector3d(0, 1, 0).TransformBy(m).Length
            Rotation += Math.Atan2(x.Y, x.X)
        End Sub
        Friend Overrides Function Bounds() As IEnumerable(Of Point3d)
            Return {Position, Position + New Vector3d(Math.Cos(Rotation), Math.Sin(Rotation), 0) * (Height * WidthFactor * TextString.Length)}
        End Function
    End Class

    Public Class MText
        Inherits Entity
        Public Property Location As Point3d
        Public Property Contents As String = ""
        Public Property TextHeight As Double = 0.2
        Public Property Rotation As Double
        Public Property TextStyleId As ObjectId
        Public Overrides Sub TransformBy(m As Matrix3d)
            Dim x = Vector3d.XAxis.TransformBy(m)
            Location = Location.TransformBy(m)
            TextHeight *= New Vector3d(0, 1, 0).TransformBy(m).Length
            Rotation += Math.Atan2(x.Y, x.X)
        End Sub
        Friend Overrides Function Bounds() As IEnumerable(Of Point3d)
            Return {Location}
        End Function
    End Class

    Public Class AttributeDefinition
        Inherits DBText
        Public Property Tag As String = ""
        Public Property Prompt As String = ""
        Public Property Constant As Boolean
        Public Property Invisible As Boolean
        Public Sub New()
        End Sub
        Public Sub New(position As Point3d, text As String, tag As String, prompt As String, style As ObjectId)
            Me.Position = position : TextString = text : Me.Tag = tag : Me.Prompt = prompt : TextStyleId = style
        End Sub
    End Class

    Public Class AttributeReference
        Inherits DBText
        Public Property Tag As String = ""
        Public Property Invisible As Boolean
        Public Sub New()
        End Sub
        ''' <summary>Takes tag, text and style of the definition, placed by the block's transform.</summary>
        Public Sub SetAttributeFromBlock(def As AttributeDefinition, blockTransform As Matrix3d)
            Tag = def.Tag : TextString = def.TextString : Height = def.Height : Rotation = def.Rotation
            WidthFactor = def.WidthFactor : HorizontalMode = def.HorizontalMode : VerticalMode = def.VerticalMode
            TextStyleId = def.TextStyleId : Invisible = def.Invisible
            Layer = def.Layer : Color = def.Color
            Position = def.Position : AlignmentPoint = def.AlignmentPoint
            TransformBy(blockTransform)
        End Sub
    End Class

    ''' <summary>The attribute ids of a block reference.</summary>
    Public Class AttributeCollection
        Implements IEnumerable
        Private ReadOnly owner As BlockReference
        Friend Sub New(owner As BlockReference)
            Me.owner = owner
        End Sub
        Private Function Live() As List(Of ObjectId)
            If owner.db Is Nothing Then Return New List(Of ObjectId)
            Return owner.atts.Select(Function(x) New ObjectId(owner.db, x)).Where(Function(i) i.IsLive).ToList()
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return Live().Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As ObjectId
            Get
                Return Live()(index)
            End Get
        End Property
        ''' <summary>The attribute joins the drawing, owned by the block reference (which must be in the drawing).</summary>
        Public Function AppendAttribute(att As AttributeReference) As ObjectId
            If owner.db Is Nothing Then Throw New Runtime.Exception(Runtime.ErrorStatus.NotInDatabase)
            owner.openedBy?.Snap(owner)
            owner.db.AddObject(att, owner.ObjectId)
            owner.atts.Add(att.h)
            Return att.ObjectId
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Live().GetEnumerator()
        End Function
    End Class

    Public Class BlockReference
        Inherits Entity
        Friend btrH As Long
        Friend atts As New List(Of Long)
        Public Property Position As Point3d
        Public Property Rotation As Double
        Public Property ScaleFactors As New Scale3d(1, 1, 1)
        Public Sub New()
        End Sub
        Public Sub New(position As Point3d, blockTableRecord As ObjectId)
            Me.Position = position : btrH = blockTableRecord.h
        End Sub
        Public Property BlockTableRecord As ObjectId
            Get
                Return If(btrH = 0, ObjectId.Null, New ObjectId(If(db, HostApplicationServices.WorkingDatabase), btrH))
            End Get
            Set(value As ObjectId)
                btrH = value.h
            End Set
        End Property
        ''' <summary>The name of the inserted block.</summary>
        Public ReadOnly Property Name As String
            Get
                Dim b = TryCast(BlockTableRecord.Obj, BlockTableRecord)
                Return If(b Is Nothing, "", b.Name)
            End Get
        End Property
        Public ReadOnly Property AttributeCollection As AttributeCollection
            Get
                Return New AttributeCollection(Me)
            End Get
        End Property
        ''' <summary>Position, then rotation about Z, then scale.</summary>
        Public ReadOnly Property BlockTransform As Matrix3d
            Get
                Dim s As New Matrix3d(New Double() {ScaleFactors.X, 0, 0, 0, 0, ScaleFactors.Y, 0, 0, 0, 0, ScaleFactors.Z, 0, 0, 0, 0, 1})
                Return Matrix3d.Displacement(Position.GetAsVector()) * Matrix3d.Rotation(Rotation, Vector3d.ZAxis, Point3d.Origin) * s
            End Get
        End Property
        ''' <summary>Moves, turns and scales the reference and its attributes.</summary>
        Public Overrides Sub TransformBy(m As Matrix3d)
            Dim x = Vector3d.XAxis.TransformBy(m), y = Vector3d.YAxis.TransformBy(m), z = Vector3d.ZAxis.TransformBy(m)
            Position = Position.TransformBy(m)
            Rotation += Math.Atan2(x.Y, x.X)
            ScaleFactors = New Scale3d(ScaleFactors.X * x.Length, ScaleFactors.Y * y.Length, ScaleFactors.Z * z.Length)
            If db IsNot Nothing Then
                For Each a As ObjectId In AttributeCollection
                    Dim ar = TryCast(a.Obj, AttributeReference)
                    If ar IsNot Nothing Then
                        openedBy?.Snap(ar)
                        ar.TransformBy(m)
                    End If
                Next
            End If
        End Sub
        Public Sub RecordGraphicsModified(setModified As Boolean)
            If setModified AndAlso db IsNot Nothing Then GraphicsInterface.Display.DrawEntity(Me, ObjectId.Null)
        End Sub
        Friend Overrides Sub DropChild(id As ObjectId)
            atts.Remove(id.h)
        End Sub
        Friend Overrides Sub AfterClone(src As DBObject)
            atts.Clear()
        End Sub
        Public Overrides Sub [Erase](doErase As Boolean)
            MyBase.Erase(doErase)
            For Each a In atts
                Dim o = New ObjectId(db, a).Obj
                If o IsNot Nothing Then
                    openedBy?.Snap(o)
                    o.erasedFlag = doErase
                End If
            Next
        End Sub
        Friend Overrides Function Bounds() As IEnumerable(Of Point3d)
            Dim b = TryCast(BlockTableRecord.Obj, BlockTableRecord)
            Dim m = BlockTransform
            Dim r As New List(Of Point3d) From {Position}
            If b IsNot Nothing Then r.AddRange(b.Entities().SelectMany(Function(e) e.Bounds()).Select(Function(p) p.TransformBy(m)))
            Return r
        End Function
    End Class

    Public Enum HatchPatternType
        UserDefined = 0
        PreDefined = 1
        CustomDefined = 2
    End Enum
    <Flags> Public Enum HatchLoopTypes
        [Default] = 0
        External = 1
        Polyline = 2
        Derived = 4
        Textbox = 8
        Outermost = 16
    End Enum

    ''' <summary>A fill bounded by loops of curve ids.</summary>
    Public Class Hatch
        Inherits Entity
        Public Property PatternType As HatchPatternType
        Public Property PatternName As String = ""
        Public Property Associative As Boolean
        Private loops As New List(Of List(Of Long))
        Public Sub SetHatchPattern(type As HatchPatternType, name As String)
            PatternType = type : PatternName = name
        End Sub
        ''' <summary>
        ''' The loop type is ignored and only the boundary ids are kept. The hatch's extent
        ''' therefore follows whatever those curves currently are. AutoCAD copies the loop geometry
        ''' into the hatch itself.
        ''' </summary>
        Public Sub AppendLoop(loopType As HatchLoopTypes, ids As ObjectIdCollection)
            loops.Add(ids.Select(Function(i) i.h).ToList())
        End Sub
        Friend Overrides Function Bounds() As IEnumerable(Of Point3d)
            Return loops.SelectMany(Function(l) l).Select(Function(x) TryCast(New ObjectId(db, x).Obj, Entity)).Where(Function(e) e IsNot Nothing).SelectMany(Function(e) e.Bounds())
        End Function
    End Class

    ''' <summary>An image file known to the drawing; Load reads its size in pixels.</summary>
    Public Class RasterImageDef
        Inherits DBObject
        Public Property SourceFileName As String = ""
        Private loadedW, loadedH As Integer
        Public ReadOnly Property ActiveFileName As String
            Get
                Dim f = HostApplicationServices.Current.FindFile(SourceFileName, db, FindFileHint.Default)
                Return If(f = "", SourceFileName, f)
            End Get
        End Property
        Public Sub Load()
            Using img = System.Drawing.Image.FromFile(ActiveFileName)
                loadedW = img.Width : loadedH = img.Height
            End Using
        End Sub
        Public ReadOnly Property Size As Vector2d
            Get
                Return New Vector2d(loadedW, loadedH)
            End Get
        End Property
        Public Shared Function GetImageDictionary(db As Database) As ObjectId
            Dim nod = db.Find(Of DBDictionary)(db.NamedObjectsDictionaryId)
            Return If(nod.Contains("ACAD_IMAGE_DICT"), nod.GetAt("ACAD_IMAGE_DICT"), ObjectId.Null)
        End Function
        Public Shared Function CreateImageDictionary(db As Database) As ObjectId
            Dim id = GetImageDictionary(db)
            If Not id.IsNull Then Return id
            Return db.Find(Of DBDictionary)(db.NamedObjectsDictionaryId).SetAt("ACAD_IMAGE_DICT", New DBDictionary())
        End Function
    End Class

    ''' <summary>An image placed by a corner (Orientation.Origin) and two edge vectors (width along X axis, height along Y axis).</summary>
    Public Class RasterImage
        Inherits Entity
        Public Property ImageDefId As ObjectId
        Public Property Orientation As New CoordinateSystem3d(Point3d.Origin, Vector3d.XAxis, Vector3d.YAxis)
        Private Shared reactors As Boolean
        ''' <summary>
        ''' The stub only records the flag, and nothing links images to their definitions. In
        ''' AutoCAD, enabling reactors keeps a raster image and its image definition tied together.
        ''' </summary>
        Public Shared Sub EnableReactors(enable As Boolean)
            reactors = enable
        End Sub
        ''' <summary>Sizes the image one unit wide, its height by the picture's aspect.</summary>
        Public Sub AssociateRasterDef(def As RasterImageDef)
            ImageDefId = def.ObjectId
            Dim s = def.Size
            Dim aspect = If(s.X > 0, s.Y / s.X, 1)
            Orientation = New CoordinateSystem3d(Orientation.Origin, Vector3d.XAxis, Vector3d.YAxis * aspect)
        End Sub
        Public ReadOnly Property Position As Point3d
            Get
                Return Orientation.Origin
            End Get
        End Property
        Public ReadOnly Property Width As Double
            Get
                Return Orientation.Xaxis.Length
            End Get
        End Property
        Public ReadOnly Property Height As Double
            Get
                Return Orientation.Yaxis.Length
            End Get
        End Property
        ''' <summary>Angle of the width edge; setting it turns the image about its corner.</summary>
        Public Property Rotation As Double
            Get
                Return Math.Atan2(Orientation.Xaxis.Y, Orientation.Xaxis.X)
            End Get
            Set(value As Double)
                Dim m = Matrix3d.Rotation(value - Rotation, Vector3d.ZAxis, Position)
                TransformBy(m)
            End Set
        End Property
        Public Overrides Sub TransformBy(m As Matrix3d)
            Orientation = New CoordinateSystem3d(Orientation.Origin.TransformBy(m), Orientation.Xaxis.TransformBy(m), Orientation.Yaxis.TransformBy(m))
        End Sub
        Friend Overrides Function Bounds() As IEnumerable(Of Point3d)
            Dim o = Orientation
            Return {o.Origin, o.Origin + o.Xaxis, o.Origin + o.Yaxis, o.Origin + o.Xaxis + o.Yaxis}
        End Function
    End Class

    ''' <summary>A paper space viewport: its scale and twist.</summary>
    Public Class Viewport
        Inherits Entity
        Public Property CustomScale As Double = 1
        Public Property TwistAngle As Double
    End Class

    ''' <summary>A table of text cells.</summary>
    Public Class Table
        Inherits Entity
        Public Property Position As Point3d
        Private cells As New List(Of List(Of String))
        Public Sub SetSize(rows As Integer, columns As Integer)
            cells = Enumerable.Range(0, rows).Select(Function(r) Enumerable.Repeat("", columns).ToList()).ToList()
        End Sub
        Public Sub SetTextString(row As Integer, col As Integer, text As String)
            cells(row)(col) = text
        End Sub
        Public Overrides Sub TransformBy(m As Matrix3d)
            Position = Position.TransformBy(m)
        End Sub
    End Class

End Namespace
