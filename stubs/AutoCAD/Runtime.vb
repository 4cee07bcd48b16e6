' Stand-in of the CAD host's Autodesk.AutoCAD.Runtime, Colors and GraphicsInterface: classes, overrules, colours and a recording (not rendering) draw context.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.Runtime

    Public Enum ErrorStatus
        OK = 0
        NotApplicable = 3
        InvalidInput = 5
        InvalidIndex = 11
        KeyNotFound = 52
        DuplicateRecordName = 72
        NullObjectId = 80
        WasErased = 84
        NotInDatabase = 86
        NotOpenForWrite = 89
        WrongObjectType = 103
        UnknownHandle = 109
        AlreadyInDb = 110
        InvalidExtents = 139
        DegenerateGeometry = 184
        NoActiveTransactions = 293
        NotTopTransaction = 294
        UserBreak = 419
    End Enum

    Public Class Exception
        Inherits System.Exception
        Public ReadOnly Property ErrorStatus As ErrorStatus
        Public Sub New(status As ErrorStatus)
            MyBase.New("e" & status.ToString())
            _ErrorStatus = status
        End Sub
        Public Sub New(status As ErrorStatus, message As String)
            MyBase.New(message)
            _ErrorStatus = status
        End Sub
    End Class

    ''' <summary>The run-time class of a type, with its protocol extensions.</summary>
    Public Class RXClass
        Public ReadOnly Property Type As Type
        Friend ReadOnly xs As New Dictionary(Of RXClass, Object)
        Friend Sub New(t As Type)
            _Type = t
        End Sub
        Public Sub AddX(peClass As RXClass, pe As Object)
            xs(peClass) = pe
        End Sub
    End Class

    Public MustInherit Class RXObject
        Private Shared ReadOnly classes As New Dictionary(Of Type, RXClass)
        Public Shared Function GetClass(t As Type) As RXClass
            Dim c As RXClass = Nothing
            If Not classes.TryGetValue(t, c) Then
                c = New RXClass(t)
                classes(t) = c
            End If
            Return c
        End Function
    End Class

    ''' <summary>Overrules registered for a class act on the objects of that class and its subclasses while Overruling is on.</summary>
    Public MustInherit Class Overrule
        Inherits RXObject
        Friend Shared ReadOnly registry As New List(Of KeyValuePair(Of RXClass, Overrule))
        Public Shared Property Overruling As Boolean
        Public Shared Sub AddOverrule(targetClass As RXClass, overrule As Overrule, addAtHead As Boolean)
            Dim kv = New KeyValuePair(Of RXClass, Overrule)(targetClass, overrule)
            If addAtHead Then registry.Insert(0, kv) Else registry.Add(kv)
        End Sub
        Private xdataApp As String
        ''' <summary>The overrule then acts only on objects with XData of that application.</summary>
        Public Sub SetXDataFilter(appName As String)
            xdataApp = appName
        End Sub
        Public Overridable Function IsApplicable(overruledSubject As RXObject) As Boolean
            Dim o = TryCast(overruledSubject, DBObject)
            Return xdataApp Is Nothing OrElse (o IsNot Nothing AndAlso o.GetXDataForApplication(xdataApp) IsNot Nothing)
        End Function
        ''' <summary>The overrules of type T that apply to the object.</summary>
        Friend Shared Function Applying(Of T As Overrule)(o As RXObject) As List(Of T)
            If Not Overruling Then Return New List(Of T)
            Return registry.Where(Function(kv) kv.Key.Type.IsInstanceOfType(o) AndAlso TypeOf kv.Value Is T AndAlso kv.Value.IsApplicable(o)).Select(Function(kv) DirectCast(kv.Value, T)).ToList()
        End Function
    End Class


End Namespace

Namespace Autodesk.AutoCAD.Colors

    Public Enum ColorMethod
        ByBlock = 192
        ByLayer = 193
        ByColor = 194
        ByAci = 195
        ByPen = 196
        Foreground = 197
        None = 200
    End Enum

    ''' <summary>The 256 colours of the index palette.</summary>
    Public Class EntityColor
        ''' <summary>The RGB (0xRRGGBB) of a colour index: 1-9 the named ones, 10-249 hue rings, 250-255 greys.</summary>
        Public Shared Function LookUpRgb(colorIndex As Byte) As Integer
            Dim basic = New Integer() {&H0, &HFF0000, &HFFFF00, &HFF00, &HFFFF, &HFF, &HFF00FF, &HFFFFFF, &H808080, &HC0C0C0}
            If colorIndex < 10 Then Return basic(colorIndex)
            If colorIndex >= 250 Then
                Dim g = New Integer() {51, 91, 132, 173, 214, 255}(colorIndex - 250)
                Return (g << 16) Or (g << 8) Or g
            End If
            ' Ring colours are computed here from 15-degree hue steps, a lightness per index pair
            ' and half saturation on odd indices, instead of being read from AutoCAD's fixed
            ' palette table, so they can differ from the host's values.
            Dim hue = ((colorIndex - 10) \ 10) * 15.0
            Dim shade = (colorIndex Mod 10) \ 2
            Dim light = New Double() {1.0, 0.8, 0.6, 0.5, 0.3}(shade)
            Dim sat = If(colorIndex Mod 2 = 0, 1.0, 0.5)
            Dim c = System.Drawing.Color.Black
            Dim hh = hue / 60, x = 1 - Math.Abs(hh Mod 2 - 1)
            Dim r, g2, b As Double
            Select Case CInt(Math.Floor(hh))
                Case 0 : r = 1 : g2 = x
                Case 1 : r = x : g2 = 1
                Case 2 : g2 = 1 : b = x
                Case 3 : g2 = x : b = 1
                Case 4 : r = x : b = 1
                Case Else : r = 1 : b = x
            End Select
            Dim f = Function(v As Double) CInt(Math.Round(255 * light * (1 - sat * (1 - v))))
            Return (f(r) << 16) Or (f(g2) << 8) Or f(b)
        End Function
    End Class

    Public Class Color
        Public Property ColorMethod As ColorMethod
        Public Property ColorIndex As Short
        Private rgb As Integer
        Public Shared Function FromRgb(red As Byte, green As Byte, blue As Byte) As Color
            Return New Color With {.ColorMethod = ColorMethod.ByColor, .rgb = (CInt(red) << 16) Or (CInt(green) << 8) Or blue, .ColorIndex = Nearest(red, green, blue)}
        End Function
        Public Shared Function FromColorIndex(method As ColorMethod, index As Short) As Color
            Return New Color With {.ColorMethod = method, .ColorIndex = index}
        End Function
        Public Shared Function FromColor(c As System.Drawing.Color) As Color
            Return FromRgb(c.R, c.G, c.B)
        End Function
        Private Shared Function Nearest(r As Byte, g As Byte, b As Byte) As Short
            Dim best As Short = 7, bd = Double.MaxValue
            For i As Short = 1 To 255
                Dim v = EntityColor.LookUpRgb(CByte(i))
                Dim d = ((v >> 16 And 255) - r) ^ 2 + ((v >> 8 And 255) - g) ^ 2 + ((v And 255) - b) ^ 2
                If d < bd Then bd = d : best = i
            Next
            Return best
        End Function
        Public ReadOnly Property IsByLayer As Boolean
            Get
                Return ColorMethod = ColorMethod.ByLayer
            End Get
        End Property
        Public ReadOnly Property IsByBlock As Boolean
            Get
                Return ColorMethod = ColorMethod.ByBlock
            End Get
        End Property
        Public ReadOnly Property IsByAci As Boolean
            Get
                Return ColorMethod = ColorMethod.ByAci
            End Get
        End Property
        Public ReadOnly Property ColorValue As System.Drawing.Color
            Get
                Dim v = If(ColorMethod = ColorMethod.ByColor, rgb, EntityColor.LookUpRgb(CByte(Math.Max(0, Math.Min(255, CInt(ColorIndex))))))
                Return System.Drawing.Color.FromArgb(v >> 16 And 255, v >> 8 And 255, v And 255)
            End Get
        End Property
    End Class

    Public Structure Transparency
        Public ReadOnly Property Alpha As Byte
        Public Sub New(alpha As Byte)
            _Alpha = alpha
        End Sub
    End Structure

End Namespace

Namespace Autodesk.AutoCAD.GraphicsInterface

    ''' <summary>Anything that can be drawn; the drawing's objects derive from it.</summary>
    Public MustInherit Class Drawable
        Inherits Runtime.RXObject
        Public Overridable ReadOnly Property Id As ObjectId
            Get
                Return ObjectId.Null
            End Get
        End Property
        Public Overridable Function WorldDraw(wd As WorldDraw) As Boolean
            Return True
        End Function
        Public Overridable Sub ViewportDraw(vd As ViewportDraw)
            vd.Geometry.Draw(Me)
        End Sub
        Public Overridable Function SetAttributes(traits As DrawableTraits) As Integer
            Return 0
        End Function
        Public Overridable Function ViewportDrawLogicalFlags(vd As ViewportDraw) As Integer
            Return 0
        End Function
    End Class

    ''' <summary>
    ''' Carries no traits here, unlike AutoCAD's DrawableTraits, which holds the colour, layer,
    ''' linetype and other settings that a SetAttributes call can change.
    ''' </summary>
    Public Class DrawableTraits
    End Class

    ''' <summary>Records what is drawn (no pixels): drawables, circles and polylines under the current model transform.</summary>
    Public Class Geometry
        Private ReadOnly transforms As New Stack(Of Matrix3d)
        Public ReadOnly Property Drawn As New List(Of Object)
        Public ReadOnly Property ModelTransform As Matrix3d
            Get
                Return If(transforms.Count = 0, Matrix3d.Identity, transforms.Peek())
            End Get
        End Property
        ''' <summary>
        ''' Only records the drawable and returns True; AutoCAD's Geometry.Draw instead draws the
        ''' nested drawable by running its own world and viewport draw.
        ''' </summary>
        Public Function Draw(d As Drawable) As Boolean
            Drawn.Add(d)
            Return True
        End Function
        Public Function Circle(center As Point3d, radius As Double, normal As Vector3d) As Boolean
            ' Only the centre and radius follow the model transform here, the radius by its scale
            ' factor; the normal is recorded as given, whereas AutoCAD applies the model transform
            ' to the whole circle.
            Drawn.Add(New Circle(center.TransformBy(ModelTransform), normal, radius * ModelTransform.GetScale()))
            Return True
        End Function
        Public Function PushModelTransform(m As Matrix3d) As Boolean
            transforms.Push(ModelTransform * m)
            Return True
        End Function
        Public Function PopModelTransform() As Boolean
            If transforms.Count > 0 Then transforms.Pop()
            Return True
        End Function
        ''' <summary>
        ''' Empty here; in AutoCAD it starts a new attributes segment, so that trait changes apply
        ''' only to geometry drawn after it.
        ''' </summary>
        Public Sub StartAttributesSegment()
        End Sub
    End Class

    Public Class WorldGeometry
        Inherits Geometry
    End Class
    Public Class ViewportGeometry
        Inherits Geometry
    End Class

    Public Class WorldDrawContext
        Public ReadOnly Property Database As Database
        Public Property IsNesting As Boolean
        Friend Sub New(db As Database)
            _Database = db
        End Sub
    End Class

    ''' <summary>The view a viewport draw is made for.</summary>
    Public Class Viewport
        Public Property AcadWindowId As Integer = 2
        Public Property LinetypeScaleMultiplier As Double = 1
        Public Property ViewDirection As Vector3d = Vector3d.ZAxis
        Public Property PixelsPerUnit As Double = 1
        ''' <summary>
        ''' Ignores the point and returns PixelsPerUnit in both axes; AutoCAD derives the count from
        ''' the actual view at that point.
        ''' </summary>
        Public Function GetNumPixelsInUnitSquare(p As Point3d) As Point2d
            Return New Point2d(PixelsPerUnit, PixelsPerUnit)
        End Function
    End Class

    Public Class WorldDraw
        Public ReadOnly Property Geometry As WorldGeometry = New WorldGeometry()
        Public ReadOnly Property Context As WorldDrawContext
        Friend Sub New(db As Database)
            _Context = New WorldDrawContext(db)
        End Sub
    End Class

    Public Class ViewportDraw
        Public ReadOnly Property Geometry As ViewportGeometry = New ViewportGeometry()
        Public ReadOnly Property Context As WorldDrawContext
        Public ReadOnly Property Viewport As New Viewport()
        Public ReadOnly Property ViewportObjectId As ObjectId
        Friend Sub New(db As Database, vpId As ObjectId)
            _Context = New WorldDrawContext(db) : _ViewportObjectId = vpId
        End Sub
    End Class

    ''' <summary>Changes how objects of a class are drawn; by default it hands on to the object.</summary>
    Public MustInherit Class DrawableOverrule
        Inherits Runtime.Overrule
        ''' <summary>
        ''' These defaults call the drawable directly, and DrawEntity calls only the first
        ''' applicable overrule, so a second overrule on the same class never runs; in AutoCAD a
        ''' base call passes on to the next overrule in the chain before it reaches the drawable.
        ''' </summary>
        Public Overridable Function WorldDraw(drawable As Drawable, wd As WorldDraw) As Boolean
            Return drawable.WorldDraw(wd)
        End Function
        Public Overridable Sub ViewportDraw(drawable As Drawable, vd As ViewportDraw)
            drawable.ViewportDraw(vd)
        End Sub
        Public Overridable Function SetAttributes(drawable As Drawable, traits As DrawableTraits) As Integer
            Return drawable.SetAttributes(traits)
        End Function
        Public Overridable Function ViewportDrawLogicalFlags(drawable As Drawable, vd As ViewportDraw) As Integer
            Return drawable.ViewportDrawLogicalFlags(vd)
        End Function
    End Class

    ''' <summary>Draws an entity as the host would on a regen: attributes, world draw, then viewport draw when world draw declines.</summary>
    Public Module Display
        ''' <summary>The last draw of each entity, for a viewer that wants to show it.</summary>
        Public ReadOnly Property LastDrawn As New Dictionary(Of ObjectId, List(Of Object))
        Public Function DrawEntity(e As Entity, viewportId As ObjectId) As List(Of Object)
            Dim drawn As New List(Of Object)
            Dim ovs = Runtime.Overrule.Applying(Of DrawableOverrule)(e)
            Dim traits As New DrawableTraits()
            Dim wd As New WorldDraw(e.Database)
            Dim vd As New ViewportDraw(e.Database, viewportId)
            If ovs.Count = 0 Then
                e.SetAttributes(traits)
                If Not e.WorldDraw(wd) Then e.ViewportDraw(vd)
            Else
                Dim ov = ovs(0)
                ov.SetAttributes(e, traits)
                If Not ov.WorldDraw(e, wd) Then
                    ov.ViewportDrawLogicalFlags(e, vd)
                    ov.ViewportDraw(e, vd)
                End If
            End If
            drawn.AddRange(wd.Geometry.Drawn) : drawn.AddRange(vd.Geometry.Drawn)
            If Not e.ObjectId.IsNull Then LastDrawn(e.ObjectId) = drawn
            Return drawn
        End Function
    End Module

End Namespace
