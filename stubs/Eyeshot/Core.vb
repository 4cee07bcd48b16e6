' Stand-in of devDept Eyeshot: the scene's data (layers, materials, blocks, entity lists, camera), work units and enums.
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities

Namespace devDept

    ''' <summary>A unit of work run by a control's StartWork/DoWork (readers, writers).</summary>
    Public MustInherit Class WorkUnit
        Public Property Cancelled As Boolean
        Public Property Progress As Integer
        Public MustOverride Sub DoWork()
        Public Sub DoWork(worker As Object, e As Object)
            DoWork()
        End Sub
        ''' <summary>Runs the work and raises the control's WorkCompleted/WorkFailed.</summary>
        Public Sub DoWork(target As Object)
            ' In this stub, the target is ignored and only DoWork() runs. No WorkCompleted or
            ' WorkFailed is raised here, and an exception from DoWork goes straight to the caller.
            ' In Eyeshot, a unit started by the control runs on a background worker, and a failure
            ' is reported as WorkFailed.
            DoWork()
        End Sub
        Public Overridable Sub WorkCompleted(target As Object)
        End Sub
        Protected Sub UpdateProgress(value As Integer, max As Integer)
            ' In this stub, progress is only stored as a whole percentage that nobody is told
            ' about: value 3 of max 4 gives 75, and max 0 gives 100. Eyeshot's own
            ' WorkUnit.UpdateProgress reports the value through the background worker that runs
            ' the unit.
            Progress = If(max = 0, 100, CInt(100L * value \ max))
        End Sub
    End Class

    Public Class WorkCompletedEventArgs
        Inherits EventArgs
        Public ReadOnly Property WorkUnit As WorkUnit
        Public Sub New(w As WorkUnit)
            WorkUnit = w
        End Sub
    End Class

    Public Class WorkFailedEventArgs
        Inherits EventArgs
        Public ReadOnly Property WorkUnit As WorkUnit
        Public ReadOnly Property [Error] As String
        Public ReadOnly Property Exception As Exception
        Public Sub New(w As WorkUnit, ex As Exception)
            WorkUnit = w : Exception = ex : [Error] = ex.Message
        End Sub
    End Class

    Public Class EyeshotException
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ProgressChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Progress As Integer
        Public Sub New(p As Integer)
            Progress = p
        End Sub
    End Class

End Namespace

Namespace devDept.Graphics

    Public Enum lightType
        Directional
        Point
        Spot
    End Enum

    Public Enum antialiasingSamplesNumberType
        x2
        x4
        x8
        x16
    End Enum

    Public Enum textureFilteringFunctionType
        Nearest
        Linear
        NearestMipmapNearest
        LinearMipmapNearest
        NearestMipmapLinear
        LinearMipmapLinear
    End Enum

    Public Enum backgroundStyleType
        Solid
        BottomHalf
        LinearGradient
        BottomToTopGradient
        Gradient_LeftRight
        Gradient
        GradientVertical
        CubeMap
        Image
    End Enum

    Public Enum realisticShadowQualityType
        Low
        Medium
        High
    End Enum

    Public Enum shadowType
        None
        Playground
        Realistic
        SimpleShadow
    End Enum

    ''' <summary>Immediate-mode drawing used by overlays: draws onto the control's GDI+ surface in screen coordinates (Y up from the bottom).</summary>
    Public Class RenderContextBase
        Friend G As System.Drawing.Graphics
        Friend HeightPx As Integer
        Private ReadOnly states As New Stack(Of Tuple(Of Color, Single, Single))
        Public Property CurrentColor As Color = Color.Black
        Public Property PointSize As Single = 3
        Public Property LineWidth As Single = 1
        Public Property XorMode As Boolean
        Friend Sub New(g As System.Drawing.Graphics, height As Integer)
            Me.G = g : HeightPx = height
        End Sub
        Public Sub PushRasterizerState()
            states.Push(Tuple.Create(CurrentColor, PointSize, LineWidth))
        End Sub
        Public Sub PopRasterizerState()
            If states.Count = 0 Then Return
            Dim s = states.Pop()
            CurrentColor = s.Item1 : PointSize = s.Item2 : LineWidth = s.Item3
        End Sub
        Public Property ModelView As New devDept.Geometry.Transformation()
        Private ReadOnly mvStack As New Stack(Of devDept.Geometry.Transformation)
        Public Sub PushModelView()
            mvStack.Push(CType(ModelView.Clone(), devDept.Geometry.Transformation))
        End Sub
        Public Sub PopModelView()
            If mvStack.Count > 0 Then ModelView = mvStack.Pop()
        End Sub
        Public Sub MultMatrixModelView(t As devDept.Geometry.Transformation)
            ModelView = ModelView * t
        End Sub
        ''' <summary>Multiplies by a 4x4 matrix given column by column.</summary>
        Public Sub MultMatrixModelView(m As Double())
            Dim t As New devDept.Geometry.Transformation()
            For i = 0 To 15 : t.Matrix(i Mod 4, i \ 4) = m(i) : Next
            MultMatrixModelView(t)
        End Sub
        ''' <summary>
        ''' In this stub, XorMode is only a stored flag that no drawing method reads. Eyeshot's
        ''' render context switches drawing to an XOR raster operation.
        ''' </summary>
        Public Sub EnableXOR(value As Boolean)
            XorMode = value
        End Sub
        Public Sub SetColorMaterial(c As Color, Optional twoSided As Boolean = False)
            CurrentColor = c
        End Sub
        Public Sub SetColorWireframe(c As Color, Optional x As Boolean = False)
            CurrentColor = c
        End Sub
        Public Sub SetPointSize(size As Single, Optional smooth As Boolean = False, Optional x As Boolean = False)
            PointSize = size
        End Sub
        Public Sub SetLineSize(size As Single, Optional x As Boolean = False, Optional y As Boolean = False)
            LineWidth = size
        End Sub
        ''' <summary>
        ''' Points reach the screen only by taking X as is and flipping Y against the surface
        ''' height. Z, ModelView and XorMode play no part in any drawing here. Eyeshot's render
        ''' context instead draws every primitive through the current model-view and projection
        ''' transforms.
        ''' </summary>
        Private Function ToScreen(p As Point3D) As PointF
            Return New PointF(CSng(p.X), CSng(HeightPx - p.Y))
        End Function
        Public Sub DrawPoints(points As Point3D())
            If G Is Nothing Then Return
            Using b As New SolidBrush(CurrentColor)
                For Each p In points
                    Dim s = ToScreen(p)
                    G.FillEllipse(b, s.X - PointSize / 2, s.Y - PointSize / 2, PointSize, PointSize)
                Next
            End Using
        End Sub
        ''' <summary>Draws pairs of points as separate lines.</summary>
        Public Sub DrawLines(points As Point3D())
            If G Is Nothing Then Return
            Using pen As New Pen(CurrentColor, LineWidth)
                For i = 0 To points.Length - 2 Step 2
                    G.DrawLine(pen, ToScreen(points(i)), ToScreen(points(i + 1)))
                Next
            End Using
        End Sub
        Public Sub DrawLineStrip(points As Point3D())
            If G Is Nothing OrElse points.Length < 2 Then Return
            Using pen As New Pen(CurrentColor, LineWidth)
                G.DrawLines(pen, points.Select(Function(p) ToScreen(p)).ToArray())
            End Using
        End Sub
        Public Sub DrawLineLoop(points As Point3D())
            If G Is Nothing OrElse points.Length < 2 Then Return
            Using pen As New Pen(CurrentColor, LineWidth)
                G.DrawPolygon(pen, points.Select(Function(p) ToScreen(p)).ToArray())
            End Using
        End Sub
        Public Sub DrawQuads(points As Point3D())
            If G Is Nothing Then Return
            Using b As New SolidBrush(CurrentColor)
                For i = 0 To points.Length - 4 Step 4
                    G.FillPolygon(b, points.Skip(i).Take(4).Select(Function(p) ToScreen(p)).ToArray())
                Next
            End Using
        End Sub
    End Class

End Namespace

Namespace devDept.Eyeshot

    Public Enum rendererType
        OpenGL
        Direct3D
        Native
        Accelerated
    End Enum

    Public Enum displayType
        Wireframe
        Shaded
        Rendered
        Flat
        HiddenLines
    End Enum

    Public Enum actionType
        None
        SelectByPick
        SelectByBox
        SelectVisibleByPick
        SelectVisibleByBox
        SelectByBoxSingle
        SelectVisibleByPolygon
        SelectByPolygon
        RubberBandZoom
        SelectVertices
        Selection
        Zoom
        Pan
        Rotate
        ZoomWindow
    End Enum

    Public Enum viewType
        Top
        Bottom
        Front
        Rear
        Left
        Right
        Isometric
        Trimetric
        Dimetric
        Axonometric
        Other
    End Enum

    Public Enum silhouettesDrawingType
        None
        LastFrame
        Always
        Off
        AllEntities
    End Enum

    Public Enum rotationType
        Trackball
        Turntable
        FixedUpVector
        Standard
        AroundScreenCenter
    End Enum

    Public Enum rotationCenterType
        CursorLocation
        Target
        OriginOfWorld
        CameraTarget
        SceneBarycenter
        Point
        ViewportCenter
    End Enum

    Public Enum zoomStyleType
        AtCursorLocation
        CursorPosition
        ScaleCamera
        Fill
        AtScreenCenter
        MouseDistance
    End Enum

    Public Enum edgeColorMethodType
        SingleColor
        BlackOrWhiteBasedOnBackground
        EntityColor
    End Enum

    Public Enum colorThemeType
        Auto
        Dark
        [Default]
        Light
    End Enum

    Public Enum projectionType
        Perspective
        Orthographic
    End Enum

    Public Enum linearUnitsType
        Unitless
        Inches
        Feet
        Miles
        Millimeters
        Centimeters
        Meters
        Kilometers
    End Enum

    Public Enum lineTypePatternType
        Solid
        Dash
        Dot
    End Enum

    Public Class RegenParams
        Public Property Deviation As Double
        Public Property Document As Object
        Public Sub New(deviation As Double, Optional document As Object = Nothing)
            Me.Deviation = deviation : Me.Document = document
        End Sub
    End Class

    ''' <summary>What an entity's drawing hook gets: the render context and the viewport.</summary>
    Public Class DrawParams
        Public Property RenderContext As devDept.Graphics.RenderContextBase
        Public Property Viewport As Control.Viewport
        Public Property ShaderParams As Object
        Public Property Selected As Boolean
        Public Sub New()
        End Sub
        Public Sub New(rc As devDept.Graphics.RenderContextBase, vp As Control.Viewport)
            RenderContext = rc : Viewport = vp
        End Sub
    End Class

    Public Class RenderParams
        Inherits DrawParams
    End Class

    Public Class DrawSceneParams
        Inherits DrawParams
    End Class

    Public Class Layer
        Public Property Name As String
        Public Property Color As Color = Color.Black
        Public Property Visible As Boolean = True
        Public Property Locked As Boolean
        Public Property LineWeight As Single = 1
        Public Property LineTypeName As String
        Public Property MaterialName As String
        Public Property Description As String
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Sub New(name As String, color As Color)
            Me.New(name) : Me.Color = color
        End Sub
        Public Sub New(name As String, color As Color, lineType As String)
            Me.New(name, color) : LineTypeName = lineType
        End Sub
    End Class

    Public Class Material
        Public Property Name As String
        Public Property Description As String
        Public Property Diffuse As Color = Color.White
        Public Property Ambient As Color = Color.Gray
        Public Property Specular As Color = Color.Black
        Public Property Shininess As Single
        Public Property Transparency As Single
        ''' <summary>The texture as encoded image bytes (PNG, JPEG...).</summary>
        Public Property TextureImage As Byte()
        Public Property Environment As Single
        Public Sub New()
        End Sub
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Sub New(name As String, diffuse As Color)
            Me.Name = name : Me.Diffuse = diffuse
        End Sub
        Public Sub New(name As String, texture As Bitmap)
            Me.Name = name : TextureImage = devDept.Serialization.FileSerializer.ImageBytes(texture)
        End Sub
        Public Sub New(name As String, ambient As Color, diffuse As Color, specular As Color)
            Me.Name = name : Me.Ambient = ambient : Me.Diffuse = diffuse : Me.Specular = specular
        End Sub
        Public Sub New(name As String, ambient As Color, diffuse As Color, specular As Color, shininess As Single, transparency As Single)
            Me.New(name, ambient, diffuse, specular) : Me.Shininess = shininess : Me.Transparency = transparency
        End Sub
        ''' <summary>The plain renderer draws no textures; loading checks that the image is there.</summary>
        Public Function LoadTexture(rc As devDept.Graphics.RenderContextBase) As Boolean
            Return TextureImage IsNot Nothing
        End Function
        Public Function Clone() As Object
            Return MemberwiseClone()
        End Function
    End Class

    Public Class TextStyle
        Public Property Name As String
        Public Property FontFamilyName As String
        Public Property Style As FontStyle
        Public Sub New(name As String, fontFamilyName As String, Optional style As FontStyle = FontStyle.Regular)
            Me.Name = name : Me.FontFamilyName = fontFamilyName : Me.Style = style
        End Sub
    End Class

    Public Class LineType
        Public Property Name As String
        Public Property Pattern As Single()
        Public Property Description As String
        Public Sub New(name As String, pattern As Single(), Optional description As String = "")
            Me.Name = name : Me.Pattern = pattern : Me.Description = description
        End Sub
    End Class

    ''' <summary>A named group of entities that block references insert.</summary>
    Public Class Block
        Public Property Name As String
        Public Property BasePoint As Point3D
        Public Property Entities As New EntityList()
        Public Sub New(name As String)
            Me.Name = name : BasePoint = Point3D.Origin
        End Sub
        Public Sub New(basePoint As Point3D)
            Me.BasePoint = basePoint
        End Sub
        Public Sub New(name As String, basePoint As Point3D)
            Me.Name = name : Me.BasePoint = basePoint
        End Sub
    End Class

    ''' <summary>A collection keyed by name (case-insensitive) with the dictionary-like helpers the callers use.</summary>
    Public MustInherit Class NamedCollection(Of T)
        Inherits KeyedCollection(Of String, T)
        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub
        Public Function TryGetValue(key As String, ByRef value As T) As Boolean
            If key IsNot Nothing AndAlso Contains(key) Then value = Me(key) : Return True
            value = Nothing
            Return False
        End Function
        Public Sub AddOrReplace(item As T)
            Dim k = GetKeyForItem(item)
            If Contains(k) Then Remove(k)
            Add(item)
        End Sub
        Public Sub AddRange(items As IEnumerable(Of T))
            For Each i In items : AddOrReplace(i) : Next
        End Sub
        Public Function ContainsKey(key As String) As Boolean
            Return Contains(key)
        End Function
        Public ReadOnly Property Keys As IEnumerable(Of String)
            Get
                Return Me.Select(Function(i) GetKeyForItem(i)).ToList()
            End Get
        End Property
        Public ReadOnly Property Values As IEnumerable(Of T)
            Get
                Return Me.ToList()
            End Get
        End Property
    End Class

    Public Class LayerKeyedCollection
        Inherits NamedCollection(Of Layer)
        Public Sub New()
            Add(New Layer("0"))
        End Sub
        Protected Overrides Function GetKeyForItem(item As Layer) As String
            Return item.Name
        End Function
        Public Overloads Function Add(name As String, Optional color As Color = Nothing) As Integer
            AddOrReplace(New Layer(name, If(color.IsEmpty, Color.Black, color)))
            Return Count - 1
        End Function
        Public Sub TurnOff(name As String)
            If Contains(name) Then Me(name).Visible = False
        End Sub
        Public Sub TurnOn(name As String)
            If Contains(name) Then Me(name).Visible = True
        End Sub
    End Class

    Public Class MaterialKeyedCollection
        Inherits NamedCollection(Of Material)
        Protected Overrides Function GetKeyForItem(item As Material) As String
            Return item.Name
        End Function
    End Class

    Public Class BlockKeyedCollection
        Inherits NamedCollection(Of Block)
        Public Overloads Sub Add(name As String, b As Block)
            b.Name = name : AddOrReplace(b)
        End Sub
        Protected Overrides Function GetKeyForItem(item As Block) As String
            Return item.Name
        End Function
    End Class

    Public Class TextStyleKeyedCollection
        Inherits NamedCollection(Of TextStyle)
        ' The "Default" text style is always there, also after Clear.
        Public Sub New()
            Add(New TextStyle("Default", "Arial"))
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Add(New TextStyle("Default", "Arial"))
        End Sub
        Public Overloads Sub Add(name As String, fontFamily As String, Optional style As FontStyle = FontStyle.Regular, Optional widthFactor As Double = 1)
            AddOrReplace(New TextStyle(name, fontFamily, style))
        End Sub
        Protected Overrides Function GetKeyForItem(item As TextStyle) As String
            Return item.Name
        End Function
    End Class

    Public Class LineTypeKeyedCollection
        Inherits NamedCollection(Of LineType)
        Public Overloads Sub Add(name As String, pattern As Single(), Optional description As String = "")
            AddOrReplace(New LineType(name, pattern, description))
        End Sub
        Protected Overrides Function GetKeyForItem(item As LineType) As String
            Return item.Name
        End Function
    End Class

    Public Class EyeshotCollection(Of T)
        Inherits List(Of T)
        Public Sub New()
        End Sub
        Public Sub New(items As IEnumerable(Of T))
            MyBase.New(items)
        End Sub
    End Class

    Public Class EntityList
        Inherits EyeshotCollection(Of Entity)
        Public Sub New()
        End Sub
        Public Sub New(items As IEnumerable(Of Entity))
            MyBase.New(items)
        End Sub
        Public Overloads Sub Add(e As Entity, layerName As String)
            e.LayerName = layerName : Add(e)
        End Sub
        Public Overloads Sub Add(e As Entity, color As Color)
            e.Color = color : e.ColorMethod = colorMethodType.byEntity : Add(e)
        End Sub
        Public Overloads Sub Add(e As Entity, layerName As String, color As Color)
            e.LayerName = layerName : Add(e, color)
        End Sub
        Public Overloads Sub AddRange(items As IEnumerable(Of Entity), layerName As String)
            For Each e In items : Add(e, layerName) : Next
        End Sub
        ''' <summary>Regenerates every entity (bounding boxes).</summary>
        Public Sub Regen()
            For Each e In Me : e.Regen() : Next
        End Sub
        Public Sub Regen(data As RegenParams)
            For Each e In Me : e.Regen(data) : Next
        End Sub
        Public Sub ClearSelection()
            For Each e In Me : e.Selected = False : Next
        End Sub
        Friend Blocks As BlockKeyedCollection
        ''' <summary>The entities with block references replaced by their placed block entities.</summary>
        Public Function Explode(Optional a As Boolean = False, Optional b As Boolean = False) As EntityList
            Dim res As New EntityList()
            For Each e In Me
                If TypeOf e Is BlockReference Then res.AddRange(CType(e, BlockReference).GetEntities(Blocks)) Else res.Add(e)
            Next
            Return res
        End Function
        Public Sub SelectAll()
            For Each e In Me : e.Selected = e.Selectable AndAlso e.Visible : Next
        End Sub
        Public Function GetSelection() As Entity()
            Return Me.Where(Function(e) e.Selected).ToArray()
        End Function
        Public Sub DeleteSelected()
            RemoveAll(Function(e) e.Selected)
        End Sub
        ''' <summary>Bounding box of the visible entities; False when there is none.</summary>
        Public Function GetBoundingBox(ByRef min As Point3D, ByRef max As Point3D) As Boolean
            min = Nothing : max = Nothing
            For Each e In Me
                If Not e.Visible Then Continue For
                e.UpdateBoundingBox()
                If e.BoxMin Is Nothing Then Continue For
                If min Is Nothing Then min = CType(e.BoxMin.Clone(), Point3D) : max = CType(e.BoxMax.Clone(), Point3D) : Continue For
                min = New Point3D(Math.Min(min.X, e.BoxMin.X), Math.Min(min.Y, e.BoxMin.Y), Math.Min(min.Z, e.BoxMin.Z))
                max = New Point3D(Math.Max(max.X, e.BoxMax.X), Math.Max(max.Y, e.BoxMax.Y), Math.Max(max.Z, e.BoxMax.Z))
            Next
            Return min IsNot Nothing
        End Function
    End Class

    ''' <summary>The scene's content, shared by the control and the file readers/writers.</summary>
    Public Class Document
        Public Property Entities As EntityList
        Public Property Layers As LayerKeyedCollection
        Public Property Blocks As BlockKeyedCollection
        Public Property Materials As MaterialKeyedCollection
        Public Property TextStyles As TextStyleKeyedCollection
        Public Property LineTypes As LineTypeKeyedCollection
        Public Sub New()
            Me.New(New EntityList(), New LayerKeyedCollection(), New BlockKeyedCollection(), New MaterialKeyedCollection(), New TextStyleKeyedCollection(), New LineTypeKeyedCollection())
        End Sub
        Public Sub New(entities As EntityList, layers As LayerKeyedCollection, blocks As BlockKeyedCollection, materials As MaterialKeyedCollection,
                       textStyles As TextStyleKeyedCollection, lineTypes As LineTypeKeyedCollection)
            Me.Entities = entities : Me.Layers = layers : Me.Blocks = blocks : Me.Materials = materials : Me.TextStyles = textStyles : Me.LineTypes = lineTypes
            entities.Blocks = blocks
        End Sub
    End Class

    ''' <summary>The view: a target, a distance and a rotation (the plain renderer looks straight down on X/Y).</summary>
    Public Class Camera
        Public Enum navigationType
            Examine
            WalkThrough
            FirstPerson
            MouseDrivenFirstPerson
            Fly
        End Enum
        Public Enum perspectiveFitType
            Accurate
            HalfBoundingBox
            FitHeight
            Horizontal
            Quick
            Spherical
            Target
        End Enum
        Public Property Target As Point3D = Point3D.Origin
        Public Property Distance As Double = 100
        Public Property Rotation As Quaternion = New Quaternion()
        Public Property ProjectionMode As projectionType = projectionType.Orthographic
        Public Property FocalLength As Double = 40
        Public Property ZoomFactor As Double = 1
        Public Property NearPlaneDistanceFactor As Double = 0.001
        Public Property UpVector As Vector3D = Vector3D.AxisY
        Private loc As Point3D
        Public Sub New()
            UpdateLocation()
        End Sub
        Public Sub New(target As Point3D, distance As Double, rotation As Quaternion, projection As projectionType, focalLength As Double,
                       zoomFactor As Double, Optional lockVertical As Boolean = False, Optional nearFactor As Double = 0.001)
            Me.Target = target : Me.Distance = distance : Me.Rotation = rotation : ProjectionMode = projection
            Me.FocalLength = focalLength : Me.ZoomFactor = zoomFactor : NearPlaneDistanceFactor = nearFactor
            UpdateLocation()
        End Sub
        ''' <summary>The eye point: Distance away from the target along the rotated Z axis.</summary>
        Public Property Location As Point3D
            Get
                Return loc
            End Get
            Set(value As Point3D)
                loc = value
                If value IsNot Nothing AndAlso Target IsNot Nothing Then Distance = value.DistanceTo(Target)
            End Set
        End Property
        Public Sub UpdateLocation()
            loc = Target + Rotation.Rotate(Vector3D.AxisZ) * Distance
        End Sub
        ''' <summary>The eye point, the unit view direction, the up and the right vectors.</summary>
        Public Sub GetFrame(ByRef location As Point3D, ByRef direction As Vector3D, ByRef up As Vector3D, ByRef right As Vector3D)
            location = CType(Me.Location.Clone(), Point3D)
            direction = Rotation.Rotate(Vector3D.AxisZ) * -1 : up = Rotation.Rotate(Vector3D.AxisY) : right = Rotation.Rotate(Vector3D.AxisX)
        End Sub
        Public Function Clone() As Object
            Dim c = CType(MemberwiseClone(), Camera)
            c.Target = CType(Target.Clone(), Point3D)
            c.loc = CType(loc.Clone(), Point3D)
            Return c
        End Function
    End Class

    Public Class LightSettings
        Public Property Position As Point3D
        Public Property Direction As Vector3D
        Public Property Color As Color
        Public Property Specular As Color
        Public Property Type As devDept.Graphics.lightType
        Public Property Active As Boolean
        Public Property Stationary As Boolean
        Public Property CastShadow As Boolean
        Public Property LinearAttenuation As Double
        Public Property SpotExponent As Double
        Public Property SpotHalfAngle As Double
        Public Property Intensity As Double = 1
        Public Property Shadow As Boolean
        Public Sub New()
        End Sub
        ''' <summary>The designer's values: the first point is the position, the first vector the direction, then colour and specular, the type and whether it is on.</summary>
        Public Sub New(ParamArray v As Object())
            Direction = v.OfType(Of Vector3D).FirstOrDefault()
            Position = v.Where(Function(o) TypeOf o Is Point3D AndAlso Not TypeOf o Is Vector3D).Cast(Of Point3D).FirstOrDefault()
            Dim cols = v.OfType(Of Color).ToList()
            If cols.Count > 0 Then Color = cols(0)
            If cols.Count > 1 Then Specular = cols(1)
            Type = v.OfType(Of devDept.Graphics.lightType).FirstOrDefault()
            Active = v.OfType(Of Boolean).FirstOrDefault()
        End Sub
    End Class

End Namespace
