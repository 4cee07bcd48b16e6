' Stand-in of devDept Eyeshot: devDept.Eyeshot.Control, a plain UserControl holding the scene, drawn as a GDI+ plan-view wireframe
' with the same projection used for picking; navigation, selection, work units and the control's events.
Imports System.Drawing
Imports System.Windows.Forms
Imports devDept.Geometry
Imports devDept.Graphics
Imports devDept.Eyeshot.Entities
Imports Point = System.Drawing.Point

Namespace devDept.Eyeshot.Control

    Public Enum mouseButtonsZPR
        None
        Left
        Middle
        Right
        Zoom
    End Enum

    Public Enum modifierKeys
        None
        Shift
        Control
        Ctrl = Control
        Alt
    End Enum

    Public Enum originSymbolStyleType
        Ball
        ColoredCube
        Dot
        ThreeDimensional
    End Enum

    Public Enum coordinateSystemPositionType
        TopLeft
        TopRight
        BottomLeft
        BottomRight
    End Enum

    Public Class MouseButton
        Public Property Button As mouseButtonsZPR
        Public Property ModifierKey As modifierKeys
        Public Sub New(button As mouseButtonsZPR, Optional modifier As modifierKeys = modifierKeys.None)
            Me.Button = button : ModifierKey = modifier
        End Sub
    End Class

    ''' <summary>Designer-made settings whose many constructor values only style the real renderer.</summary>
    Public Class ViewportSettings
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Sub New(ParamArray values As Object())
        End Sub
    End Class

    Public Class RotateSettings
        Inherits ViewportSettings
        Public Property RotationMode As rotationType
        Public Property RotationCenter As rotationCenterType
        Public Property MouseButton As MouseButton
        Public Sub New(ParamArray v As Object())
            MouseButton = v.OfType(Of MouseButton).FirstOrDefault()
        End Sub
    End Class

    Public Class ZoomSettings
        Inherits ViewportSettings
        Public Property MouseButton As MouseButton
        Public Property Style As zoomStyleType
        Public Sub New(ParamArray v As Object())
            MouseButton = v.OfType(Of MouseButton).FirstOrDefault()
        End Sub
    End Class

    Public Class PanSettings
        Inherits ViewportSettings
        Public Property MouseButton As MouseButton
        Public Sub New(ParamArray v As Object())
            MouseButton = v.OfType(Of MouseButton).FirstOrDefault()
        End Sub
    End Class

    Public Class NavigationSettings
        Inherits ViewportSettings
        Public Property Mode As Camera.navigationType
        Public Property Speed As Double = 1
        Public Property Acceleration As Double = 1
        Public Property RotationSpeed As Double = 1
        Public Sub New(ParamArray v As Object())
        End Sub
    End Class

    Public Class BackgroundSettings
        Inherits ViewportSettings
        Public Property StyleMode As backgroundStyleType
        Public Property TopColor As Color = Color.White
        Public Property BottomColor As Color = Color.White
        Public Property IntermediateColor As Color
        Public Property Image As Image
        Public Property ColorTheme As colorThemeType
        Public Sub New(ParamArray v As Object())
            If v.Length > 0 AndAlso TypeOf v(0) Is backgroundStyleType Then StyleMode = CType(v(0), backgroundStyleType)
            Dim cols = v.OfType(Of Color).ToList()
            If cols.Count > 0 Then TopColor = cols(0)
            If cols.Count > 1 Then BottomColor = cols(1)
            If cols.Count > 2 Then IntermediateColor = cols(2)
        End Sub
    End Class

    Public Class DisplayModeSettings
        Inherits ViewportSettings
        Public Property ShowEdges As Boolean = True
        Public Property ShowInternalWires As Boolean
        Public Property SilhouettesDrawingMode As silhouettesDrawingType
        Public Property ShadowMode As shadowType
        Public Property RealisticShadowQuality As realisticShadowQualityType
        Public Property PlanarReflections As Boolean
        Public Property EnvironmentMapping As Boolean
        Public Property EdgeColorMethod As edgeColorMethodType
        Public Property EdgeColor As Color = Color.Black
        Public Property EdgeThickness As Single = 1
        Public Sub New(ParamArray v As Object())
            If v.Length > 0 AndAlso TypeOf v(0) Is Boolean Then ShowEdges = CBool(v(0))
        End Sub
    End Class
    Public Class DisplayModeSettingsRendered
        Inherits DisplayModeSettings
        Public Sub New(ParamArray v As Object())
            MyBase.New(v)
        End Sub
    End Class
    Public Class DisplayModeSettingsShaded
        Inherits DisplayModeSettings
        Public Sub New(ParamArray v As Object())
            MyBase.New(v)
        End Sub
    End Class
    Public Class DisplayModeSettingsWireframe
        Inherits DisplayModeSettings
        Public Sub New(ParamArray v As Object())
            MyBase.New(v)
        End Sub
    End Class
    Public Class DisplayModeSettingsFlat
        Inherits DisplayModeSettings
        Public Sub New(ParamArray v As Object())
            MyBase.New(v)
        End Sub
    End Class
    Public Class DisplayModeSettingsHiddenLines
        Inherits DisplayModeSettings
        Public Sub New(ParamArray v As Object())
            MyBase.New(v)
        End Sub
    End Class

    Public Class Grid
        Inherits ViewportSettings
        Public Property [Step] As Double = 10
        Public Property Min As Point2D
        Public Property Max As Point2D
        Public Sub New(ParamArray v As Object())
            Dim p = v.OfType(Of Point2D).ToList()
            If p.Count > 1 Then Min = p(0) : Max = p(1)
            If v.Length > 2 AndAlso TypeOf v(2) Is Double Then [Step] = CDbl(v(2))
            Visible = False
        End Sub
    End Class
    Public Class Legend
        Inherits ViewportSettings
        Public Property Title As String
        Public Property Min As Double
        Public Property Max As Double
        Public Property ColorTable As Color()
        Public Sub New(ParamArray v As Object())
            ColorTable = v.OfType(Of Color()).FirstOrDefault()
            Visible = False
        End Sub
    End Class
    Public Class Histogram
        Inherits ViewportSettings
        Public Sub New(ParamArray v As Object())
            Visible = False
        End Sub
    End Class
    Public Class ScaleBar
        Inherits ViewportSettings
        Public Sub New(ParamArray v As Object())
            Visible = False
        End Sub
    End Class
    Public Class OriginSymbol
        Inherits ViewportSettings
        Public Property LabelFont As Font
        Public Sub New(ParamArray v As Object())
            LabelFont = v.OfType(Of Font).FirstOrDefault()
        End Sub
    End Class
    Public Class CoordinateSystemIcon
        Inherits ViewportSettings
        Public Property LabelFont As Font
        Public Property Position As coordinateSystemPositionType = coordinateSystemPositionType.BottomLeft
        Public Sub New(ParamArray v As Object())
            LabelFont = v.OfType(Of Font).FirstOrDefault()
        End Sub
    End Class
    Public Class ViewCubeIcon
        Inherits ViewportSettings
        Public Property Font As Font
        Public Property InitialRotation As Quaternion
        Public Sub New(ParamArray v As Object())
            Font = v.OfType(Of Font).FirstOrDefault()
            InitialRotation = v.OfType(Of Quaternion).FirstOrDefault()
        End Sub
    End Class

    Public Class ToolBarButton
        Public Enum styleType
            PushButton
            ToggleButton
            Button
            ImageAndText
            ImageOnly
            TextOnly
            SplitToggle
            Separator
        End Enum
        Public Property Image As Image
        Public Property Name As String
        Public Property ToolTipText As String
        Public Property Style As styleType
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Property Pushed As Boolean
        Public Event Click As EventHandler
        Public Sub New(image As Image, name As String, toolTip As String, style As styleType, visible As Boolean, enabled As Boolean, ParamArray rest As Object())
            Me.Image = image : Me.Name = name : ToolTipText = toolTip : Me.Style = style : Me.Visible = visible : Me.Enabled = enabled
        End Sub
        Public Sub New(name As String, style As styleType, visible As Boolean, enabled As Boolean)
            Me.Name = name : Me.Style = style : Me.Visible = visible : Me.Enabled = enabled
        End Sub
        ''' <summary>Toggles a toggle button and raises Click.</summary>
        Public Overridable Sub PerformClick()
            If Not Enabled Then Return
            If Style = styleType.ToggleButton Then Pushed = Not Pushed
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
    End Class
    Public Class HomeToolBarButton
        Inherits ToolBarButton
        Public Sub New(Optional name As String = "Home", Optional style As styleType = styleType.PushButton, Optional visible As Boolean = True, Optional enabled As Boolean = True)
            MyBase.New(name, style, visible, enabled)
        End Sub
    End Class
    Public Class CancelToolBarButton
        Inherits ToolBarButton
        Public Sub New(Optional name As String = "Cancel", Optional style As styleType = styleType.PushButton, Optional visible As Boolean = True, Optional enabled As Boolean = True)
            MyBase.New(name, style, visible, enabled)
        End Sub
    End Class
    Public Class MagnifyingGlassToolBarButton
        Inherits ToolBarButton
        Public Sub New(Optional name As String = "Magnifying Glass", Optional style As styleType = styleType.ToggleButton, Optional visible As Boolean = True, Optional enabled As Boolean = True)
            MyBase.New(name, style, visible, enabled)
        End Sub
    End Class
    Public Class ZoomWindowToolBarButton
        Inherits ToolBarButton
        Public Sub New(Optional name As String = "Zoom Window", Optional style As styleType = styleType.ToggleButton, Optional visible As Boolean = True, Optional enabled As Boolean = True)
            MyBase.New(name, style, visible, enabled)
        End Sub
    End Class
    Public Class ZoomToolBarButton
        Inherits ToolBarButton
        Public Sub New(Optional name As String = "Zoom", Optional style As styleType = styleType.ToggleButton, Optional visible As Boolean = True, Optional enabled As Boolean = True)
            MyBase.New(name, style, visible, enabled)
        End Sub
    End Class
    Public Class PanToolBarButton
        Inherits ToolBarButton
        Public Sub New(Optional name As String = "Pan", Optional style As styleType = styleType.ToggleButton, Optional visible As Boolean = True, Optional enabled As Boolean = True)
            MyBase.New(name, style, visible, enabled)
        End Sub
    End Class
    Public Class RotateToolBarButton
        Inherits ToolBarButton
        Public Sub New(Optional name As String = "Rotate", Optional style As styleType = styleType.ToggleButton, Optional visible As Boolean = True, Optional enabled As Boolean = True)
            MyBase.New(name, style, visible, enabled)
        End Sub
    End Class
    Public Class ZoomFitToolBarButton
        Inherits ToolBarButton
        Public Sub New(Optional name As String = "Zoom Fit", Optional style As styleType = styleType.PushButton, Optional visible As Boolean = True, Optional enabled As Boolean = True)
            MyBase.New(name, style, visible, enabled)
        End Sub
    End Class

    Public Class ToolBar
        Public Enum positionType
            HorizontalTopCenter
            HorizontalTopLeft
            HorizontalTopRight
            TopLeft
            TopRight
            BottomLeft
            BottomRight
            VerticalMiddleLeft
            VerticalMiddleRight
        End Enum
        Public Property Position As positionType
        Public Property Visible As Boolean = True
        Public Property Buttons As New List(Of ToolBarButton)
        Public Sub New(position As positionType, visible As Boolean, buttons As ToolBarButton(), ParamArray rest As Object())
            Me.Position = position : Me.Visible = visible
            If buttons IsNot Nothing Then Me.Buttons.AddRange(buttons)
        End Sub
        Public Sub New(ParamArray v As Object())
            Me.New(positionType.HorizontalTopCenter, True, v.OfType(Of ToolBarButton()).FirstOrDefault())
        End Sub
        Friend Const ButtonSize = 32
        ''' <summary>Screen rectangles of the visible buttons for a control of the given size.</summary>
        Friend Function Layout(client As Size) As List(Of KeyValuePair(Of ToolBarButton, Rectangle))
            Dim vis = Buttons.Where(Function(b) b.Visible).ToList(), w = vis.Count * (ButtonSize + 2)
            ' Bottom and vertical positions still lay the buttons out in one row along the top
            ' edge in this stub, only shifted to the left, the centre or the right, whereas
            ' Eyeshot draws the toolbar at the edge and in the orientation its position names.
            Dim x0 = Select2(Position, 4, (client.Width - w) \ 2, client.Width - w - 4)
            Return vis.Select(Function(b, i) New KeyValuePair(Of ToolBarButton, Rectangle)(b, New Rectangle(x0 + i * (ButtonSize + 2), 4, ButtonSize, ButtonSize))).ToList()
        End Function
        Private Shared Function Select2(p As positionType, left As Integer, center As Integer, right As Integer) As Integer
            Select Case p
                Case positionType.TopLeft, positionType.HorizontalTopLeft, positionType.BottomLeft, positionType.VerticalMiddleLeft : Return left
                Case positionType.TopRight, positionType.HorizontalTopRight, positionType.BottomRight, positionType.VerticalMiddleRight : Return right
                Case Else : Return center
            End Select
        End Function
        Friend ClientSize As Size = New Size(800, 600)
        ''' <summary>True when the client point is over a visible button.</summary>
        Public Function Contains(pt As Point) As Boolean
            Return Visible AndAlso Layout(ClientSize).Any(Function(kv) kv.Value.Contains(pt))
        End Function
        Friend Function ButtonAt(pt As Point) As ToolBarButton
            If Not Visible Then Return Nothing
            Return Layout(ClientSize).Where(Function(kv) kv.Value.Contains(pt)).Select(Function(kv) kv.Key).FirstOrDefault()
        End Function
        Friend Sub Draw(g As System.Drawing.Graphics)
            If Not Visible Then Return
            For Each kv In Layout(ClientSize)
                Using bg As New SolidBrush(If(kv.Key.Pushed, Color.LightSteelBlue, Color.FromArgb(230, 230, 230)))
                    g.FillRectangle(bg, kv.Value)
                End Using
                g.DrawRectangle(Pens.Gray, kv.Value)
                If kv.Key.Image IsNot Nothing Then
                    g.DrawImage(kv.Key.Image, kv.Value)
                Else
                    g.DrawString(If(kv.Key.Name, "").Substring(0, Math.Min(4, If(kv.Key.Name, "").Length)), SystemFonts.DefaultFont, Brushes.Black, kv.Value.X + 1, kv.Value.Y + 10)
                End If
            Next
        End Sub
    End Class

    ''' <summary>The work-progress indicator; the plain renderer shows its text in a corner while work runs.</summary>
    Public Class ProgressBar
        Public Enum styleType
            Circular
            ImageAndLabel
            ProgressBarWithValue
            Linear
        End Enum
        Public Property Style As styleType
        Public Property Text As String = ""
        Public Property Value As Integer
        Public Property Visible As Boolean = True
        Public Property TextColor As Color = Color.Black
        Public Sub New()
        End Sub
        Public Sub New(style As styleType, ParamArray rest As Object())
            Me.Style = style
            If rest.Length > 1 AndAlso TypeOf rest(1) Is String Then Text = CStr(rest(1))
        End Sub
        Public Overridable Sub Draw(data As DrawParams)
            If Not Visible OrElse data Is Nothing OrElse data.RenderContext Is Nothing OrElse data.RenderContext.G Is Nothing Then Return
            Using b As New SolidBrush(TextColor)
                data.RenderContext.G.DrawString(String.Format("{0} {1}%", Text, Value), SystemFonts.DefaultFont, b, 4, 4)
            End Using
        End Sub
    End Class

    Public Class ShortcutKeySettings
        Public Property CopySelection As Keys = Keys.Control Or Keys.C
        Public Property PasteSelection As Keys = Keys.Control Or Keys.V
        Public Property DeleteSelection As Keys = Keys.Delete
        Public Property ZoomFit As Keys = Keys.F
    End Class

    ''' <summary>Moves entities interactively: Enable places it on the selected entities (or the given ones), a left drag in the view
    ''' translates them in plan (shown as a preview), Apply transforms them by the accumulated move, Cancel drops it.</summary>
    Public Class ObjectManipulator
        Friend Owner As Workspace
        Public Property Visible As Boolean
        Public Property ShowOriginalWhileEditing As Boolean
        Public Property RotationStep As Double
        Public Property TranslationStep As Double
        ''' <summary>Where the manipulator was placed.</summary>
        Public Property Placement As New Transformation()
        ''' <summary>The move made since Enable.</summary>
        Public Property Transformation As New Transformation()
        Friend Editing As IList(Of Entity) = New List(Of Entity)
        Public Sub Enable(t As Transformation, center As Boolean, Optional entities As IList(Of Entity) = Nothing)
            Placement = If(t, New Transformation()) : Transformation = New Transformation() : Visible = True
            Editing = If(entities, If(Owner Is Nothing, New List(Of Entity), Owner.Entities.Where(Function(e) e.Selected).ToList()))
        End Sub
        Public Sub Enable(t As Transformation, center As Boolean)
            Enable(t, center, Nothing)
        End Sub
        Friend Sub Drag(dx As Double, dy As Double)
            If TranslationStep > 0 Then dx = Math.Round(dx / TranslationStep) * TranslationStep : dy = Math.Round(dy / TranslationStep) * TranslationStep
            Transformation = New Translation(dx, dy, 0) * Transformation
        End Sub
        Public Sub Apply()
            For Each e In Editing : e.TransformBy(Transformation) : Next
            Cancel()
        End Sub
        Public Sub Cancel()
            Visible = False : Editing = New List(Of Entity) : Transformation = New Transformation()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    Public Class CameraMoveEventArgs
        Inherits EventArgs
        Public ReadOnly Property Viewport As Viewport
        Public Sub New(vp As Viewport)
            Viewport = vp
        End Sub
    End Class

    Public Class SelectionChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property AddedItems As IList(Of Entity)
        Public ReadOnly Property RemovedItems As IList(Of Entity)
        Public Sub New(added As IList(Of Entity), removed As IList(Of Entity))
            AddedItems = added : RemovedItems = removed
        End Sub
    End Class

    ''' <summary>A polygon drawn on the screen for polygon selection (client points), with the view that projects the scene.</summary>
    Public Class ScreenPolygonParams
        Public ReadOnly Property ScreenPolygon As Point()
        Public ReadOnly Property Viewport As Viewport
        Public Sub New(polygon As Point(), vp As Viewport)
            ScreenPolygon = polygon : Viewport = vp
        End Sub
        ''' <summary>Whether a world point shows inside the polygon (even-odd rule).</summary>
        Public Function Contains(p As Point3D) As Boolean
            Dim c = Viewport.ToClient(p), inside = False
            For i = 0 To ScreenPolygon.Length - 1
                Dim a = ScreenPolygon(i), b = ScreenPolygon((i + ScreenPolygon.Length - 1) Mod ScreenPolygon.Length)
                If (a.Y > c.Y) <> (b.Y > c.Y) AndAlso c.X < (b.X - a.X) * (c.Y - a.Y) / (b.Y - a.Y) + a.X Then inside = Not inside
            Next
            Return inside
        End Function
    End Class

    ''' <summary>One view of the scene: camera, display mode, labels and the plan-view projection (pixels per unit around the camera target).</summary>
    Public Class Viewport
        Friend Owner As Workspace
        Friend AutoCreated As Boolean
        ''' <summary>Named camera positions of a viewport.</summary>
        Public Class SavedViewsManager
            Friend Viewport As Viewport
            Private ReadOnly views As New List(Of Camera)
            Public Property MaxViews As Integer
            Public Sub New(Optional maxViews As Integer = 8)
                Me.MaxViews = maxViews
            End Sub
            Public ReadOnly Property Count As Integer
                Get
                    Return views.Count
                End Get
            End Property
            Public Sub Add(c As Camera)
                views.Add(CType(c.Clone(), Camera))
                If views.Count > MaxViews Then views.RemoveAt(0)
            End Sub
            Public Sub Restore(i As Integer)
                If Viewport IsNot Nothing Then Viewport.Camera = CType(views(i).Clone(), Camera) : Viewport.Invalidate()
            End Sub
        End Class
        Public Property Camera As Camera = New Camera()
        Public Property DisplayMode As displayType = displayType.Rendered
        Public Property Background As New BackgroundSettings()
        Public Property ToolBars As New List(Of ToolBar)
        Public Property Legends As Legend() = {}
        Public Property Grids As New List(Of Grid)
        Public Property OriginSymbols As New List(Of OriginSymbol)
        Public Property Histogram As Histogram
        Public Property Rotate As New RotateSettings()
        Public Property Zoom As New ZoomSettings()
        Public Property Pan As New PanSettings()
        Public Property Navigation As New NavigationSettings()
        Public Property CoordinateSystemIcon As New CoordinateSystemIcon()
        Public Property ViewCubeIcon As New ViewCubeIcon()
        Public Property ScaleBar As ScaleBar
        Public Property Labels As New Labels.LabelList()
        Public Property AutoHideLabels As Boolean
        Public Property Location As Point
        Public Property Size As Size
        Private svm As SavedViewsManager
        Public Property SavedViews As SavedViewsManager
            Get
                Return svm
            End Get
            Set(v As SavedViewsManager)
                svm = v
                If v IsNot Nothing Then v.Viewport = Me
            End Set
        End Property
        Private scale As Double = 1
        ''' <summary>Pixels per world unit of the plan view; each zoom reports it as the camera's zoom factor.</summary>
        Public Property PixelScale As Double
            Get
                Return scale
            End Get
            Set(value As Double)
                scale = value : Camera.ZoomFactor = value
            End Set
        End Property
        Public Sub New()
            SavedViews = New SavedViewsManager()
            Grids.Add(New Grid())
        End Sub
        Public Sub New(ParamArray v As Object())
            Me.New()
            For Each o In v
                If TypeOf o Is Camera Then Camera = CType(o, Camera)
                If TypeOf o Is BackgroundSettings Then Background = CType(o, BackgroundSettings)
                If TypeOf o Is ToolBar() Then ToolBars.AddRange(CType(o, ToolBar()))
                If TypeOf o Is Legend() Then Legends = CType(o, Legend())
                If TypeOf o Is Grid() Then Grids = New List(Of Grid)(CType(o, Grid()))
                If TypeOf o Is OriginSymbol() Then OriginSymbols.AddRange(CType(o, OriginSymbol()))
                If TypeOf o Is displayType Then DisplayMode = CType(o, displayType)
                If TypeOf o Is RotateSettings Then Rotate = CType(o, RotateSettings)
                If TypeOf o Is ZoomSettings Then Zoom = CType(o, ZoomSettings)
                If TypeOf o Is PanSettings Then Pan = CType(o, PanSettings)
                If TypeOf o Is NavigationSettings Then Navigation = CType(o, NavigationSettings)
                If TypeOf o Is CoordinateSystemIcon Then CoordinateSystemIcon = CType(o, CoordinateSystemIcon)
                If TypeOf o Is ViewCubeIcon Then ViewCubeIcon = CType(o, ViewCubeIcon)
                If TypeOf o Is Histogram Then Histogram = CType(o, Histogram)
                If TypeOf o Is ScaleBar Then ScaleBar = CType(o, ScaleBar)
                If TypeOf o Is SavedViewsManager Then SavedViews = CType(o, SavedViewsManager)
                If TypeOf o Is Point Then Location = CType(o, Point)
                If TypeOf o Is Size Then Size = CType(o, Size)
            Next
        End Sub
        Public ReadOnly Property ToolBar As ToolBar
            Get
                If ToolBars.Count = 0 Then ToolBars.Add(New ToolBar(ToolBar.positionType.HorizontalTopCenter, True, Nothing))
                Return ToolBars(0)
            End Get
        End Property
        Public ReadOnly Property Grid As Grid
            Get
                If Grids.Count = 0 Then Grids.Add(New Grid())
                Return Grids(0)
            End Get
        End Property
        Public ReadOnly Property OriginSymbol As OriginSymbol
            Get
                If OriginSymbols.Count = 0 Then OriginSymbols.Add(New OriginSymbol())
                Return OriginSymbols(0)
            End Get
        End Property
        Public ReadOnly Property Entities As EntityList
            Get
                Return If(Owner Is Nothing, New EntityList(), Owner.Entities)
            End Get
        End Property
        Friend ReadOnly Property ClientSize As Size
            Get
                If Owner IsNot Nothing AndAlso Owner.ClientSize.Width > 0 Then Return Owner.ClientSize
                Return If(Size.Width > 0, Size, New Size(800, 600))
            End Get
        End Property
        ''' <summary>Screen position (X right, Y up from the bottom edge) of a world point.</summary>
        Public Function WorldToScreen(p As Point3D) As Point3D
            Dim cs = ClientSize
            Return New Point3D(cs.Width / 2 + (p.X - Camera.Target.X) * PixelScale, cs.Height / 2 + (p.Y - Camera.Target.Y) * PixelScale, 0)
        End Function
        ''' <summary>Plan position (Z = camera target Z) under a client point (Y down from the top).</summary>
        Public Function ScreenToPlan(pt As Point) As Point3D
            Dim cs = ClientSize
            Return New Point3D(Camera.Target.X + (pt.X - cs.Width / 2) / PixelScale, Camera.Target.Y + (cs.Height / 2 - pt.Y) / PixelScale, Camera.Target.Z)
        End Function
        Friend Function ToClient(p As Point3D) As PointF
            Dim s = WorldToScreen(p)
            Return New PointF(CSng(s.X), CSng(ClientSize.Height - s.Y))
        End Function
        ''' <summary>Centres and scales the plan view on the entities' bounding box.</summary>
        Public Sub ZoomFit(entities As IList(Of Entity), Optional selectedOnly As Boolean = False, Optional marginPx As Integer = 10)
            Dim list As New EntityList(entities.Where(Function(e) Not selectedOnly OrElse e.Selected))
            Dim mn As Point3D = Nothing, mx As Point3D = Nothing
            If Not list.GetBoundingBox(mn, mx) Then Return
            Dim cs = ClientSize
            Dim w = Math.Max(mx.X - mn.X, 0.000001), h = Math.Max(mx.Y - mn.Y, 0.000001)
            PixelScale = Math.Max(0.000001, Math.Min((cs.Width - 2 * marginPx) / w, (cs.Height - 2 * marginPx) / h))
            If PixelScale <= 0 OrElse Double.IsInfinity(PixelScale) Then PixelScale = 1
            Camera.Target = Point3D.MidPoint(mn, mx)
            Camera.Distance = Math.Max(w, h) * 2
            Camera.UpdateLocation()
            Invalidate()
        End Sub
        Public Sub ZoomFit()
            If Owner IsNot Nothing Then ZoomFit(Owner.AllVisibleEntities())
        End Sub
        ''' <summary>Sets the camera rotation for a standard view (the plain renderer stays a plan view).</summary>
        Public Sub SetView(v As viewType)
            Select Case v
                Case viewType.Top : Camera.Rotation = New Quaternion()
                Case viewType.Isometric : Camera.Rotation = New Quaternion(0.1464466, 0.3535534, 0.8535534, 0.3535534)
                ' Every standard view other than Top and Isometric gets this one rotation in this
                ' stub, whereas Eyeshot gives each standard view its own orientation.
                Case Else : Camera.Rotation = New Quaternion(0.1294095, 0.2241439, 0.4829629, 0.8365163)
            End Select
            Camera.UpdateLocation()
            Invalidate()
        End Sub
        ''' <summary>Views from a direction (from the target towards the eye, as viewType.Top is +Z): keeps the target,
        ''' turns the camera's Z axis to the direction and puts the eye that way from the target.</summary>
        Public Sub SetView(direction As Vector3D, Optional animate As Boolean = False, Optional frames As Integer = 0, Optional zoomFit As Boolean = False)
            ' The animate, frames and zoomFit arguments are ignored in this stub: the view changes
            ' at once and is never refitted, unlike Eyeshot, where zoomFit also fits the scene to
            ' the new view.
            Dim d = CType(direction.Clone(), Vector3D)
            If Not d.Normalize() Then Return
            Dim axis = Vector3D.Cross(Vector3D.AxisZ, d)
            Camera.Rotation = If(axis.Length < 0.000000001, New Quaternion(Vector3D.AxisX, If(d.Z > 0, 0, 180)), New Quaternion(axis, Math.Acos(Math.Max(-1, Math.Min(1, d.Z))) * 180 / Math.PI))
            Camera.UpdateLocation()
            Invalidate()
        End Sub
        Public Sub Invalidate()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
        Public Function GetNumPixelsInUnitSquare() As Double
            Return PixelScale * PixelScale
        End Function
    End Class

    Public Class ViewportList
        Inherits List(Of Viewport)
        Private ReadOnly owner As Workspace
        Friend Sub New(owner As Workspace)
            Me.owner = owner
        End Sub
        ''' <summary>Adds a viewport; the default one made before the designer's viewports arrive gives way to the first of them.</summary>
        Public Overloads Sub Add(vp As Viewport)
            If Count = 1 AndAlso Me(0).AutoCreated Then RemoveAt(0)
            vp.Owner = owner
            MyBase.Add(vp)
        End Sub
    End Class

    ''' <summary>The scene control: holds the document and viewports, paints a plan-view wireframe with GDI+,
    ''' navigates (wheel zoom, middle/right-drag pan), selects by pick or box and runs work units.</summary>
    Public Class Workspace
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Public Class ErrorOccurredEventArgs
            Inherits EventArgs
            Public ReadOnly Property Exception As Exception
            Public Sub New(ex As Exception)
                Exception = ex
            End Sub
        End Class

        Public Event SelectionChanged As EventHandler(Of SelectionChangedEventArgs)
        Public Event WorkCompleted As EventHandler(Of devDept.WorkCompletedEventArgs)
        Public Event WorkFailed As EventHandler(Of devDept.WorkFailedEventArgs)
        Public Event CameraMoveBegin As EventHandler(Of CameraMoveEventArgs)
        Public Event CameraMoveEnd As EventHandler(Of CameraMoveEventArgs)
        Public Event CameraChanged As EventHandler(Of CameraMoveEventArgs)
        Public Event ErrorOccurred As EventHandler(Of ErrorOccurredEventArgs)
        Public Event ProgressChanged As EventHandler(Of devDept.ProgressChangedEventArgs)

        Public Property Document As New Document()
        Public ReadOnly Property Viewports As ViewportList
        Public Property TempEntities As New EntityList()
        Public Property ActionMode As actionType = actionType.None
        Public Property SelectionColor As Color = Color.Yellow
        Public Property DefaultColor As Color = Color.Black
        Public Property DefaultMaterial As New Material("Default")
        Public Property AntiAliasing As Boolean
        Public Property AntiAliasingSamples As antialiasingSamplesNumberType
        Public Property AskForAntiAliasing As Boolean
        Public Property AskForHardwareAcceleration As Boolean
        Public Property ForceHardwareAcceleration As Boolean
        Public Property Renderer As rendererType = rendererType.Native
        Public Property ProgressBar As ProgressBar = New ProgressBar()
        Public Property Rendered As New DisplayModeSettingsRendered()
        Public Property Shaded As New DisplayModeSettingsShaded()
        Public Property Wireframe As New DisplayModeSettingsWireframe()
        Public Property Flat As New DisplayModeSettingsFlat()
        Public Property HiddenLines As New DisplayModeSettingsHiddenLines()
        Public Property Light1 As New LightSettings()
        Public Property Light2 As New LightSettings()
        Public Property Light3 As New LightSettings()
        Public Property Light4 As New LightSettings()
        Public Property AmbientLight As Color = Color.FromArgb(50, 50, 50)
        Public Property ObjectManipulator As New ObjectManipulator()
        Public Property ShortcutKeys As New ShortcutKeySettings()
        Public Property KeepSceneUpright As Boolean
        Public Property SelectionLineWeightScaleFactor As Single = 1
        Public Property PickBoxSize As Integer = 5
        Public Property MinimumFramerate As Integer
        Public Property LinetypeScaleMultiplier As Double = 1
        Public Property WriteDepthForTransparents As Boolean
        Public Property CurrentBlockReference As BlockReference
        Public Property ActiveViewportIndex As Integer
        Public Property AnimationFrame As Integer
        Private paintCtx As RenderContextBase
        Private dragStart As Point?, dragNow As Point, panFrom As Point?, manipFrom As Point?
        Private WithEvents animTimer As Timer

        Public Sub New()
            Viewports = New ViewportList(Me)
            ObjectManipulator.Owner = Me
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property Entities As EntityList
            Get
                Return Document.Entities
            End Get
        End Property
        Public ReadOnly Property Layers As LayerKeyedCollection
            Get
                Return Document.Layers
            End Get
        End Property
        Public ReadOnly Property Blocks As BlockKeyedCollection
            Get
                Return Document.Blocks
            End Get
        End Property
        Public ReadOnly Property Materials As MaterialKeyedCollection
            Get
                Return Document.Materials
            End Get
        End Property
        Public ReadOnly Property TextStyles As TextStyleKeyedCollection
            Get
                Return Document.TextStyles
            End Get
        End Property
        Public ReadOnly Property LineTypes As LineTypeKeyedCollection
            Get
                Return Document.LineTypes
            End Get
        End Property
        Public ReadOnly Property ActiveViewport As Viewport
            Get
                If Viewports.Count = 0 Then Viewports.Add(New Viewport() With {.AutoCreated = True})
                Return Viewports(Math.Max(0, Math.Min(ActiveViewportIndex, Viewports.Count - 1)))
            End Get
        End Property
        Public ReadOnly Property Camera As Camera
            Get
                Return ActiveViewport.Camera
            End Get
        End Property
        Public ReadOnly Property Background As BackgroundSettings
            Get
                Return ActiveViewport.Background
            End Get
        End Property
        Public ReadOnly Property Rotate As RotateSettings
            Get
                Return ActiveViewport.Rotate
            End Get
        End Property
        Public ReadOnly Property Zoom As ZoomSettings
            Get
                Return ActiveViewport.Zoom
            End Get
        End Property
        Public ReadOnly Property Pan As PanSettings
            Get
                Return ActiveViewport.Pan
            End Get
        End Property
        Public ReadOnly Property ToolBar As ToolBar
            Get
                Return ActiveViewport.ToolBar
            End Get
        End Property
        Public ReadOnly Property OriginSymbol As OriginSymbol
            Get
                Return ActiveViewport.OriginSymbol
            End Get
        End Property
        Public ReadOnly Property CoordinateSystemIcon As CoordinateSystemIcon
            Get
                Return ActiveViewport.CoordinateSystemIcon
            End Get
        End Property
        ''' <summary>The drawing context of the paint in progress (a no-op context outside painting).</summary>
        Public ReadOnly Property RenderContext As RenderContextBase
            Get
                Return If(paintCtx, New RenderContextBase(Nothing, ClientSize.Height))
            End Get
        End Property

        ''' <summary>Visible entities on visible layers, block references expanded.</summary>
        Friend Function AllVisibleEntities(Optional expandBlocks As Boolean = True) As List(Of Entity)
            Dim res As New List(Of Entity)
            For Each e In Entities.ToList()
                If Not e.Visible Then Continue For
                Dim ly As Layer = Nothing
                If Layers.TryGetValue(e.LayerName, ly) AndAlso Not ly.Visible Then Continue For
                If TypeOf e Is BlockReference AndAlso expandBlocks Then res.AddRange(CType(e, BlockReference).GetEntities(Blocks)) Else res.Add(e)
            Next
            Return res
        End Function

        Public Overloads Sub ZoomFit()
            ActiveViewport.ZoomFit(AllVisibleEntities())
        End Sub
        Public Overloads Sub ZoomFit(selectedOnly As Boolean)
            ActiveViewport.ZoomFit(AllVisibleEntities(), selectedOnly)
        End Sub
        Public Overloads Sub ZoomFit(entities As IList(Of Entity), selectedOnly As Boolean, Optional marginPx As Integer = 10)
            ActiveViewport.ZoomFit(entities, selectedOnly, marginPx)
        End Sub
        Public Sub SetView(v As viewType)
            ActiveViewport.SetView(v)
        End Sub
        Public Sub SetView(direction As Vector3D, Optional animate As Boolean = False, Optional frames As Integer = 0, Optional zoomFit As Boolean = False)
            ActiveViewport.SetView(direction, animate, frames, zoomFit)
        End Sub
        ''' <summary>
        ''' Does nothing in this stub, whereas Eyeshot recomputes the camera's near and far clipping
        ''' planes from the scene here.
        ''' </summary>
        Public Sub AdjustNearAndFarPlanes()
        End Sub
        ''' <summary>
        ''' Does nothing in this stub, whereas Eyeshot rebuilds its toolbar, view cube and other
        ''' on-screen interface elements here after their settings change.
        ''' </summary>
        Public Sub CompileUserInterfaceElements()
        End Sub
        ''' <summary>Whether camera moves are animated (the plain renderer moves at once).</summary>
        Public Property AnimateCamera As Boolean
        ''' <summary>Runs a work unit, then raises WorkCompleted (or WorkFailed with the exception) once the caller's code has
        ''' returned to the message loop, as after background work; at once when the control has no window yet.</summary>
        Public Sub StartWork(w As devDept.WorkUnit)
            Dim failure As Exception = Nothing
            Try
                ' The work runs on the calling thread and blocks it until it ends, unlike Eyeshot,
                ' which runs DoWork on a background thread.
                w.DoWork()
            Catch ex As Exception
                failure = ex
            End Try
            If IsHandleCreated Then BeginInvoke(New Action(Sub() FinishWork(w, failure))) Else FinishWork(w, failure)
        End Sub
        Private Sub FinishWork(w As devDept.WorkUnit, failure As Exception)
            If failure Is Nothing Then
                w.WorkCompleted(Me)
                RaiseEvent WorkCompleted(Me, New devDept.WorkCompletedEventArgs(w))
            Else
                RaiseEvent WorkFailed(Me, New devDept.WorkFailedEventArgs(w, failure))
            End If
            Invalidate()
        End Sub
        Public Sub DoWork(w As devDept.WorkUnit)
            w.DoWork()
        End Sub

        Public Sub StartAnimation(Optional intervalMs As Integer = 40)
            If animTimer Is Nothing Then animTimer = New Timer()
            animTimer.Interval = Math.Max(1, intervalMs) : animTimer.Start()
        End Sub
        Public Sub StopAnimation()
            If animTimer IsNot Nothing Then animTimer.Stop()
        End Sub
        Private Sub animTimer_Tick(sender As Object, e As EventArgs) Handles animTimer.Tick
            AnimationFrame += 1
            For Each en In Entities.ToList() : en.CallAnimate(AnimationFrame) : Next
            Invalidate()
        End Sub

        ''' <summary>Removes everything from the scene.</summary>
        Public Sub Clear()
            Entities.Clear() : Blocks.Clear() : Materials.Clear() : TempEntities.Clear()
            Layers.Clear() : Layers.Add(New Layer("0"))
            ActiveViewport.Labels.Clear()
            Invalidate()
        End Sub

        ' ---- projection and picking ----
        Public Function WorldToScreen(p As Point3D) As Point3D
            Return ActiveViewport.WorldToScreen(p)
        End Function
        Public Function WorldToScreen(pts As IList(Of Point3D)) As Point3D()
            Return pts.Select(Function(p) WorldToScreen(p)).ToArray()
        End Function
        ''' <summary>World point under a client point: on the top-most mesh triangle, else at a vertex within the pick box; Nothing over empty space.</summary>
        Public Function ScreenToWorld(pt As Point) As Point3D
            Dim plan = ActiveViewport.ScreenToPlan(pt)
            Dim best As Point3D = Nothing
            For Each e In AllVisibleEntities()
                Dim m = TryCast(e, Mesh)
                If m Is Nothing Then Continue For
                For i = 0 To m.Triangles.Length - 1
                    Dim h = m.HitPlan(i, plan)
                    If h IsNot Nothing AndAlso (best Is Nothing OrElse h.Z > best.Z) Then best = h
                Next
            Next
            If best IsNot Nothing Then Return best
            Dim v = FindClosestVertex(pt, PickBoxSize)
            Return v
        End Function
        ''' <summary>World points under the client points; points over empty space are left out.</summary>
        Public Function ScreenToWorld(pts As IEnumerable(Of Point)) As Point3D()
            Return pts.Select(Function(p) ScreenToWorld(p)).Where(Function(p) p IsNot Nothing).ToArray()
        End Function
        ''' <summary>Point of a plane under a client point (plan view: straight down onto the plane).</summary>
        Public Function ScreenToPlane(pt As Point, pl As Plane, ByRef result As Point3D) As Boolean
            Dim p = ActiveViewport.ScreenToPlan(pt)
            Dim n = pl.AxisZ
            If Math.Abs(n.Z) < 0.000000001 Then Return False
            Dim z = pl.Origin.Z - (n.X * (p.X - pl.Origin.X) + n.Y * (p.Y - pl.Origin.Y)) / n.Z
            result = New Point3D(p.X, p.Y, z)
            Return True
        End Function
        ''' <summary>The entity vertex nearest to the client point within maxPx pixels.</summary>
        Public Function FindClosestVertex(pt As Point, Optional maxPx As Double = 25) As Point3D
            Dim best As Point3D = Nothing, bestD = maxPx
            For Each e In AllVisibleEntities()
                For Each p In e.Vertices
                    Dim s = ActiveViewport.ToClient(p), d = Math.Sqrt((s.X - pt.X) ^ 2 + (s.Y - pt.Y) ^ 2)
                    If d <= bestD Then bestD = d : best = p
                Next
            Next
            Return best
        End Function
        ''' <summary>Index in Entities of the entity drawn nearest the client point (within the pick box, or under it for meshes), -1 if none.</summary>
        Public Function GetEntityUnderMouseCursor(pt As Point, Optional selectableOnly As Boolean = True) As Integer
            Dim best = -1, bestD = CDbl(PickBoxSize)
            Dim plan = ActiveViewport.ScreenToPlan(pt)
            For i = 0 To Entities.Count - 1
                Dim e = Entities(i)
                If Not e.Visible OrElse (selectableOnly AndAlso Not e.Selectable) Then Continue For
                Dim d = ScreenDistance(e, pt)
                Dim m = TryCast(e, Mesh)
                If m IsNot Nothing AndAlso Enumerable.Range(0, m.Triangles.Length).Any(Function(k) m.HitPlan(k, plan) IsNot Nothing) Then d = 0
                If d <= bestD Then bestD = d : best = i
            Next
            Return best
        End Function
        Public Function GetAllEntitiesUnderMouseCursor(pt As Point, Optional selectableOnly As Boolean = True) As Integer()
            Return Enumerable.Range(0, Entities.Count).Where(Function(i) Entities(i).Visible AndAlso (Not selectableOnly OrElse Entities(i).Selectable) AndAlso ScreenDistance(Entities(i), pt) <= PickBoxSize).ToArray()
        End Function
        ''' <summary>Triangle of a mesh under the client point (plan view), Nothing if none.</summary>
        Public Function FindClosestTriangle(m As Mesh, pt As Point) As HitTriangle
            Dim plan = ActiveViewport.ScreenToPlan(pt)
            For i = 0 To m.Triangles.Length - 1
                Dim h = m.HitPlan(i, plan)
                If h IsNot Nothing Then Return New HitTriangle(h, i, 0)
            Next
            Return Nothing
        End Function
        Private Function ScreenDistance(e As Entity, pt As Point) As Double
            Dim best = Double.MaxValue
            For Each s In e.WireSegments()
                Dim a = ActiveViewport.ToClient(s(0)), b = ActiveViewport.ToClient(s(1))
                Dim seg As New Segment2D(New Point2D(a.X, a.Y), New Point2D(b.X, b.Y))
                best = Math.Min(best, seg.DistanceTo(New Point2D(pt.X, pt.Y)))
            Next
            Return best
        End Function
        Public Sub SelectEntities(indices As IEnumerable(Of Integer), Optional add As Boolean = False)
            Dim removed = If(add, New List(Of Entity), Entities.Where(Function(e) e.Selected).ToList())
            If Not add Then Entities.ClearSelection()
            Dim added = indices.Select(Function(i) Entities(i)).Where(Function(e) Not e.Selected).ToList()
            For Each e In added : e.Selected = True : Next
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(added, removed))
            Invalidate()
        End Sub
        Public Function GetLabelUnderMouseCursor(pt As Point, Optional selectableOnly As Boolean = False) As Integer
            Dim lbls = ActiveViewport.Labels
            For i = lbls.Count - 1 To 0 Step -1
                Dim s = ActiveViewport.ToClient(lbls(i).AnchorPoint)
                If lbls(i).Visible AndAlso (Not selectableOnly OrElse lbls(i).Selectable) AndAlso Math.Abs(s.X - pt.X) <= 10 AndAlso Math.Abs(s.Y - pt.Y) <= 10 Then Return i
            Next
            Return -1
        End Function
        Protected Sub RaiseCameraChanged()
            RaiseEvent CameraChanged(Me, New CameraMoveEventArgs(ActiveViewport))
            Invalidate()
        End Sub

        ' ---- mouse navigation and selection ----
        Private ReadOnly polygonPick As New List(Of Point)
        Private polygonClosed As Boolean
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            polygonClosed = e.Button = MouseButtons.Right AndAlso polygonPick.Count > 0
            If polygonClosed Then
                ' A right click closes the selection polygon: what lies in it is selected. The view keeps that click
                ' (OnMouseClick), so the form's own right-click handling does not also take it.
                Dim data As New ScreenPolygonParams(polygonPick.ToArray(), ActiveViewport)
                polygonPick.Clear()
                If data.ScreenPolygon.Length >= 3 Then SelectEntities(Enumerable.Range(0, Entities.Count).Where(Function(i) Entities(i).Visible AndAlso Entities(i).Selectable AndAlso Entities(i).InsideOrCrossingScreenPolygon(data)).ToList(), ModifierKeys = Keys.Control)
                Return
            End If
            ' Middle and right drags always pan in this stub, and no drag rotates, whatever the
            ' Pan and Rotate settings name as their mouse buttons; Eyeshot chooses the navigation
            ' for each button from those settings.
            If e.Button = MouseButtons.Middle OrElse e.Button = MouseButtons.Right Then
                panFrom = e.Location
                RaiseEvent CameraMoveBegin(Me, New CameraMoveEventArgs(ActiveViewport))
            ElseIf e.Button = MouseButtons.Left Then
                Dim tb = ActiveViewport.ToolBar
                tb.ClientSize = ClientSize
                Dim btn = tb.ButtonAt(e.Location)
                If btn IsNot Nothing Then ToolBarClick(btn) : Return
                If tb.Buttons.OfType(Of PanToolBarButton).Any(Function(b) b.Pushed) Then panFrom = e.Location : Return
                If ObjectManipulator.Visible Then manipFrom = e.Location : Return
                Select Case ActionMode
                    Case actionType.SelectByBox, actionType.SelectVisibleByBox, actionType.SelectByBoxSingle, actionType.RubberBandZoom
                        dragStart = e.Location : dragNow = e.Location
                    Case actionType.SelectByPick, actionType.SelectVisibleByPick, actionType.Selection
                        PickAt(e.Location)
                    Case actionType.SelectByPolygon, actionType.SelectVisibleByPolygon
                        polygonPick.Add(e.Location)
                End Select
            End If
        End Sub
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            If polygonClosed Then polygonClosed = False : Return
            MyBase.OnMouseClick(e)
        End Sub
        ''' <summary>A click's pick: a selectable label under the cursor is picked before the entities, so the selection
        ''' changes with no entity added (the caller asks GetLabelUnderMouseCursor for the label); else the entity under it.</summary>
        Private Sub PickAt(pt As Point)
            Dim i = If(GetLabelUnderMouseCursor(pt, True) >= 0, -1, GetEntityUnderMouseCursor(pt))
            SelectEntities(If(i >= 0, {i}, New Integer() {}), ModifierKeys = Keys.Control)
        End Sub
        ''' <summary>The wheel goes to the focused control: the view takes the focus when the mouse enters it, so the wheel over it zooms.</summary>
        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            MyBase.OnMouseEnter(e)
            If CanFocus Then Focus()
        End Sub
        ''' <summary>Runs a toolbar button: Home and Zoom Fit fit the scene, Pan toggles drag-panning; every button raises its Click.</summary>
        Private Sub ToolBarClick(btn As ToolBarButton)
            If TypeOf btn Is PanToolBarButton OrElse TypeOf btn Is RotateToolBarButton Then
                For Each b In ActiveViewport.ToolBar.Buttons
                    If b IsNot btn AndAlso (TypeOf b Is PanToolBarButton OrElse TypeOf b Is RotateToolBarButton) Then b.Pushed = False
                Next
            End If
            btn.PerformClick()
            If TypeOf btn Is HomeToolBarButton Then SetView(viewType.Top) : ZoomFit()
            If TypeOf btn Is ZoomFitToolBarButton Then ZoomFit()
            Invalidate()
        End Sub
        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If panFrom.HasValue Then
                Dim vp = ActiveViewport
                vp.Camera.Target = New Point3D(vp.Camera.Target.X - (e.X - panFrom.Value.X) / vp.PixelScale, vp.Camera.Target.Y + (e.Y - panFrom.Value.Y) / vp.PixelScale, vp.Camera.Target.Z)
                vp.Camera.UpdateLocation()
                panFrom = e.Location
                RaiseCameraChanged()
            ElseIf manipFrom.HasValue Then
                Dim a = ActiveViewport.ScreenToPlan(manipFrom.Value), b = ActiveViewport.ScreenToPlan(e.Location)
                ObjectManipulator.Drag(b.X - a.X, b.Y - a.Y)
                manipFrom = e.Location : Invalidate()
            ElseIf dragStart.HasValue Then
                dragNow = e.Location : Invalidate()
            End If
        End Sub
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            manipFrom = Nothing
            If panFrom.HasValue Then panFrom = Nothing : RaiseEvent CameraMoveEnd(Me, New CameraMoveEventArgs(ActiveViewport))
            If dragStart.HasValue Then
                Dim r = Rectangle.FromLTRB(Math.Min(dragStart.Value.X, e.X), Math.Min(dragStart.Value.Y, e.Y), Math.Max(dragStart.Value.X, e.X), Math.Max(dragStart.Value.Y, e.Y))
                dragStart = Nothing
                If ActionMode = actionType.RubberBandZoom AndAlso r.Width < 3 AndAlso r.Height < 3 Then
                    ' A click without a drag spans no area to zoom to: it picks what is under the cursor.
                    PickAt(e.Location)
                ElseIf ActionMode = actionType.RubberBandZoom Then
                    Dim a = ActiveViewport.ScreenToPlan(r.Location), b = ActiveViewport.ScreenToPlan(New Point(r.Right, r.Bottom))
                    ActiveViewport.ZoomFit(New List(Of Entity) From {New Line(a, b)})
                Else
                    Dim inside = Enumerable.Range(0, Entities.Count).Where(Function(i) Entities(i).Visible AndAlso Entities(i).Selectable AndAlso
                                 Entities(i).Vertices.Length > 0 AndAlso Entities(i).Vertices.All(Function(p) r.Contains(Point.Round(ActiveViewport.ToClient(p))))).ToList()
                    If ActionMode = actionType.SelectByBoxSingle Then inside = inside.Take(1).ToList()
                    SelectEntities(inside, ModifierKeys = Keys.Control)
                End If
            End If
        End Sub
        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Dim vp = ActiveViewport, before = vp.ScreenToPlan(e.Location)
            ' Each wheel notch zooms by a fixed factor of 1.2 here, whatever the Zoom settings
            ' hold, whereas Eyeshot takes its wheel zoom behaviour from those settings.
            vp.PixelScale *= If(e.Delta > 0, 1.2, 1 / 1.2)
            Dim after = vp.ScreenToPlan(e.Location)
            vp.Camera.Target = New Point3D(vp.Camera.Target.X + before.X - after.X, vp.Camera.Target.Y + before.Y - after.Y, vp.Camera.Target.Z)
            vp.Camera.UpdateLocation()
            RaiseCameraChanged()
        End Sub

        ' ---- drawing ----
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Try
                PaintScene(e.Graphics, ClientSize, True)
                If Not entityFailed Then lastError = Nothing
            Catch ex As Exception
                ReportError(ex)
            End Try
        End Sub
        Private sceneCache As Bitmap, sceneKey As String, lastError As String, entityFailed As Boolean
        ''' <summary>Raises ErrorOccurred, once for an error that repeats on the following paints.</summary>
        Private Sub ReportError(ex As Exception)
            If ex.Message = lastError Then Return
            lastError = ex.Message
            RaiseEvent ErrorOccurred(Me, New ErrorOccurredEventArgs(ex))
        End Sub
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso sceneCache IsNot Nothing Then sceneCache.Dispose() : sceneCache = Nothing
            MyBase.Dispose(disposing)
        End Sub
        ''' <summary>What the drawn scene depends on: view, size, display, layers and every entity's state and coordinates.</summary>
        Private Function SceneSignature(size As Size) As String
            Dim vp = ActiveViewport, h = 0.0
            For Each e In Entities.ToList()
                h = h * 1.000001 + e.Signature() + Runtime.CompilerServices.RuntimeHelpers.GetHashCode(e) Mod 9973
            Next
            Dim ly = String.Join(",", Layers.Select(Function(l) l.Name & l.Visible.ToString() & l.Color.ToArgb().ToString()))
            Return String.Join("|", size, vp.PixelScale, vp.Camera.Target, vp.DisplayMode, vp.Background.TopColor.ToArgb(), vp.Background.BottomColor.ToArgb(),
                               SelectionColor.ToArgb(), Entities.Count, h.ToString("R"), ly, Blocks.Count, ObjectManipulator.Visible, String.Join(",", ObjectManipulator.Transformation.Matrix.Cast(Of Double)))
        End Function
        ''' <summary>Paints background and entities (kept as a bitmap while nothing they depend on changes), then labels, the overlay,
        ''' the toolbar and the selection box.</summary>
        Friend Sub PaintScene(g As System.Drawing.Graphics, size As Size, overlays As Boolean)
            Dim vp = ActiveViewport
            Dim animating = animTimer IsNot Nothing AndAlso animTimer.Enabled
            Dim key = If(overlays AndAlso Not animating, SceneSignature(size), Nothing)
            If key Is Nothing OrElse key <> sceneKey OrElse sceneCache Is Nothing Then
                entityFailed = False
                Dim bmp As New Bitmap(Math.Max(1, size.Width), Math.Max(1, size.Height))
                Using cg = System.Drawing.Graphics.FromImage(bmp), bg As New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, bmp.Width, bmp.Height), vp.Background.TopColor, vp.Background.BottomColor, 90.0F)
                    cg.FillRectangle(bg, 0, 0, bmp.Width, bmp.Height)
                    paintCtx = New RenderContextBase(cg, size.Height)
                    Try
                        ' Pictures are the only filled entities: they go first, so the wireframe shows over them.
                        For Each en In AllVisibleEntities(False).OrderBy(Function(x) If(TypeOf x Is Picture, 0, 1))
                            Try
                                DrawEntity(cg, en)
                            Catch ex As Exception
                                ' An entity that cannot be drawn (indices outside its vertices...) is reported and skipped.
                                entityFailed = True
                                ReportError(ex)
                            End Try
                        Next
                    Finally
                        paintCtx = Nothing
                    End Try
                End Using
                If sceneCache IsNot Nothing Then sceneCache.Dispose()
                sceneCache = bmp : sceneKey = key
            End If
            g.DrawImageUnscaled(sceneCache, 0, 0)
            If Not overlays Then Return
            paintCtx = New RenderContextBase(g, size.Height)
            Try
                For Each lb In vp.Labels.ToList()
                    If lb.Visible Then lb.Draw(paintCtx, vp)
                Next
                Dim data As New DrawSceneParams() With {.RenderContext = paintCtx, .Viewport = vp}
                DrawOverlay(data)
                vp.ToolBar.ClientSize = size
                vp.ToolBar.Draw(g)
                If ProgressBar IsNot Nothing AndAlso ProgressBar.Visible AndAlso ProgressBar.Value > 0 AndAlso ProgressBar.Value < 100 Then ProgressBar.Draw(data)
                If dragStart.HasValue Then
                    Using p As New Pen(Color.DodgerBlue) With {.DashStyle = Drawing2D.DashStyle.Dash}
                        g.DrawRectangle(p, Rectangle.FromLTRB(Math.Min(dragStart.Value.X, dragNow.X), Math.Min(dragStart.Value.Y, dragNow.Y), Math.Max(dragStart.Value.X, dragNow.X), Math.Max(dragStart.Value.Y, dragNow.Y)))
                    End Using
                End If
            Finally
                paintCtx = Nothing
            End Try
        End Sub
        ''' <summary>Runs the entity's drawing hooks for the display mode (MoveTo while animating), then draws its plain wireframe,
        ''' text and picture through the model-view transformation the hooks left (block references draw their block's entities).
        ''' A temporary entity (temp) is drawn in its own colour alone: it takes none from a layer or parent.</summary>
        Private Sub DrawEntity(g As System.Drawing.Graphics, en As Entity, Optional temp As Boolean = False)
            Dim vp = ActiveViewport
            paintCtx.ModelView = New Transformation()
            Dim dp As DrawParams = If(vp.DisplayMode = displayType.Rendered, New RenderParams(), New DrawParams())
            dp.RenderContext = paintCtx : dp.Viewport = vp : dp.Selected = en.Selected
            If animTimer IsNot Nothing AndAlso animTimer.Enabled Then en.MoveTo(dp)
            If ObjectManipulator.Visible AndAlso ObjectManipulator.Editing.Contains(en) Then paintCtx.MultMatrixModelView(ObjectManipulator.Transformation)
            en.CallDraw(vp.DisplayMode, dp)
            Dim mv = paintCtx.ModelView, moved = Not mv.IsIdentity
            Dim parts As IEnumerable(Of Entity) = If(TypeOf en Is BlockReference, CType(en, BlockReference).GetEntities(Blocks), {en})
            Dim toClient = Function(p As Point3D) vp.ToClient(If(moved, mv.Apply(p), p))
            For Each part In parts
                Dim c = If(en.Selected, SelectionColor, If(temp, part.Color, If(part IsNot en AndAlso part.ColorMethod = colorMethodType.byParent, en.GetColor(Layers), part.GetColor(Layers))))
                Using pen As New Pen(c, Math.Max(1.0F, part.LineWeight))
                    For Each s In part.WireSegments()
                        Dim a = toClient(s(0)), b = toClient(s(1))
                        If Single.IsNaN(a.X + a.Y + b.X + b.Y) OrElse Math.Abs(a.X) + Math.Abs(a.Y) + Math.Abs(b.X) + Math.Abs(b.Y) > 1000000.0F Then Continue For
                        If a = b Then g.FillRectangle(pen.Brush, a.X - 1, a.Y - 1, 2, 2) Else g.DrawLine(pen, a, b)
                    Next
                End Using
                Dim t = TryCast(part, Text)
                If t IsNot Nothing AndAlso Not String.IsNullOrEmpty(t.TextString) Then
                    Dim px = CSng(Math.Max(6, Math.Min(200, t.Height * vp.PixelScale)))
                    Using f As New Font(FontFamily.GenericSansSerif, px, GraphicsUnit.Pixel), b As New SolidBrush(c)
                        Dim p = toClient(t.InsertionPoint)
                        g.DrawString(t.TextString, f, b, p.X, p.Y - px)
                    End Using
                End If
                Dim pic = TryCast(part, Picture)
                If pic IsNot Nothing AndAlso pic.Image IsNot Nothing Then
                    Dim pts = pic.Vertices.Select(Function(p) toClient(p)).ToArray()
                    ' An image seen edge-on has no area on screen: GDI+ would keep its singular transform for the next lines.
                    If Math.Abs((pts(2).X - pts(3).X) * (pts(0).Y - pts(3).Y) - (pts(2).Y - pts(3).Y) * (pts(0).X - pts(3).X)) >= 1 Then
                        Try
                            g.DrawImage(pic.Image, {pts(3), pts(2), pts(0)})
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Next
        End Sub
        ''' <summary>Called after the scene is painted; subclasses draw their own overlay here.</summary>
        Protected Overridable Sub DrawOverlay(data As DrawSceneParams)
            For Each en In TempEntities.ToList() : DrawEntity(data.RenderContext.G, en, True) : Next
        End Sub
        ''' <summary>Draws text at a screen position (Y up from the bottom), with a filled background.</summary>
        Public Sub DrawText(x As Integer, y As Integer, text As String, font As Font, textColor As Color, fillColor As Color, align As ContentAlignment)
            Dim g = RenderContext.G
            If g Is Nothing OrElse text Is Nothing Then Return
            Dim sz = g.MeasureString(text, font)
            Dim left As Single = x, top As Single = ClientSize.Height - y
            Select Case align
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter : left -= sz.Width / 2
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight : left -= sz.Width
            End Select
            Select Case align
                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight : top -= sz.Height / 2
                Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight : top -= sz.Height
            End Select
            Using fb As New SolidBrush(fillColor), tb As New SolidBrush(textColor)
                g.FillRectangle(fb, left, top, sz.Width, sz.Height)
                g.DrawString(text, font, tb, left, top)
            End Using
        End Sub
        Public Sub DrawText(x As Double, y As Double, text As String, font As Font, textColor As Color, fillColor As Color, align As ContentAlignment)
            DrawText(CInt(x), CInt(y), text, font, textColor, fillColor, align)
        End Sub
        Public Sub DrawText(x As Integer, y As Integer, text As String, font As Font, textColor As Color, align As ContentAlignment)
            DrawText(x, y, text, font, textColor, Color.Transparent, align)
        End Sub
        ''' <summary>A bitmap of the text on its fill colour, turned as asked.</summary>
        Public Function GetTextImage(text As String, font As Font, textColor As Color, fillColor As Color, align As ContentAlignment,
                                     Optional rotateFlip As RotateFlipType = RotateFlipType.RotateNoneFlipNone) As Bitmap
            Dim sz As SizeF
            Using tmp As New Bitmap(1, 1), g = System.Drawing.Graphics.FromImage(tmp)
                sz = g.MeasureString(If(text, ""), font)
            End Using
            Dim bmp As New Bitmap(Math.Max(1, CInt(Math.Ceiling(sz.Width))), Math.Max(1, CInt(Math.Ceiling(sz.Height))))
            Using g = System.Drawing.Graphics.FromImage(bmp), fb As New SolidBrush(fillColor), tb As New SolidBrush(textColor)
                g.FillRectangle(fb, 0, 0, bmp.Width, bmp.Height)
                g.DrawString(If(text, ""), font, tb, 0, 0)
            End Using
            bmp.RotateFlip(rotateFlip)
            Return bmp
        End Function
        ''' <summary>Draws a bitmap centred at a screen position (Y up from the bottom).</summary>
        Public Sub DrawImage(x As Double, y As Double, img As Image)
            Dim g = RenderContext.G
            If g Is Nothing OrElse img Is Nothing Then Return
            g.DrawImage(img, CSng(x - img.Width / 2), CSng(ClientSize.Height - y - img.Height / 2))
        End Sub
        ''' <summary>The font scaled back from the screen's DPI to 96 DPI.</summary>
        Public Function CreateDpiIndependentFont(f As Font) As Font
            Dim dpi = 96.0F
            Using g = CreateGraphics()
                dpi = g.DpiY
            End Using
            Return New Font(f.FontFamily, f.Size * 96.0F / dpi, f.Style, f.Unit)
        End Function

        ''' <summary>A bitmap of the plain view at the given size (no overlays), scaled from the control's view.</summary>
        Public Function RenderToBitmap(size As Size, Optional a As Boolean = False, Optional b As Boolean = False) As Bitmap
            Dim bmp As New Bitmap(Math.Max(1, size.Width), Math.Max(1, size.Height))
            Dim vp = ActiveViewport, oldScale = vp.PixelScale, cs = vp.ClientSize
            vp.PixelScale = oldScale * Math.Min(bmp.Width / Math.Max(1, cs.Width), bmp.Height / Math.Max(1, cs.Height))
            renderSize = bmp.Size
            Try
                Using g = System.Drawing.Graphics.FromImage(bmp)
                    PaintScene(g, bmp.Size, False)
                End Using
            Finally
                renderSize = Nothing : vp.PixelScale = oldScale
            End Try
            Return bmp
        End Function
        Private renderSize As Size?
        Public Overloads ReadOnly Property ClientSize As Size
            Get
                If renderSize.HasValue Then Return renderSize.Value
                Return MyBase.ClientSize
            End Get
        End Property
        ''' <summary>A bitmap of the plain view at scale times the control's size.</summary>
        Public Function RenderToBitmap(scale As Integer) As Bitmap
            Dim cs = MyBase.ClientSize
            Return RenderToBitmap(New Size(Math.Max(1, cs.Width) * Math.Max(1, scale), Math.Max(1, cs.Height) * Math.Max(1, scale)))
        End Function
    End Class

    Public Class Design
        Inherits Workspace
    End Class

    Public Class Model
        Inherits Design
    End Class

End Namespace

Namespace devDept.Eyeshot.Control.Labels

    ''' <summary>A screen-facing annotation anchored at a world point.</summary>
    Public Class Label
        Public Property AnchorPoint As Point3D
        Public Property LabelData As Object
        Public Property Visible As Boolean = True
        Public Property Selected As Boolean
        Public Property Selectable As Boolean
        Public Property Alignment As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property Color As Color = Color.Black
        Public Property FillColor As Color = Color.Transparent
        Public Property ColorForSelection As Color = Color.Yellow
        Public Sub New(anchor As Point3D)
            AnchorPoint = anchor
        End Sub
        Public Overridable Sub Draw(rc As RenderContextBase)
        End Sub
        Friend Sub Draw(rc As RenderContextBase, vp As Viewport)
            CurrentViewport = vp
            Draw(rc)
        End Sub
        Protected Friend CurrentViewport As Viewport
        Protected Function ScreenPosition() As PointF
            Return If(CurrentViewport Is Nothing, PointF.Empty, CurrentViewport.ToClient(AnchorPoint))
        End Function
    End Class

    Public Class TextOnly
        Inherits Label
        Public Property Text As String
        Public Property TextFont As Font
        Public Sub New(anchor As Point3D, text As String, font As Font, color As Color, Optional align As ContentAlignment = ContentAlignment.MiddleCenter)
            MyBase.New(anchor)
            Me.Text = text : TextFont = font : Me.Color = color : Alignment = align
        End Sub
        Public Overrides Sub Draw(rc As RenderContextBase)
            If rc.G Is Nothing OrElse Text Is Nothing Then Return
            Dim p = ScreenPosition()
            Using b As New SolidBrush(If(Selected, ColorForSelection, Color))
                ' The anchor is always the top-left corner of the text here, whatever Alignment
                ' says, whereas Eyeshot places the text around the anchor by its alignment.
                rc.G.DrawString(Text, If(TextFont, SystemFonts.DefaultFont), b, p)
            End Using
        End Sub
    End Class

    Public Class LeaderAndText
        Inherits TextOnly
        Public Property Offset As Vector2D
        Public Sub New(x As Double, y As Double, z As Double, text As String, font As Font, color As Color, offset As Vector2D)
            MyBase.New(New Point3D(x, y, z), text, font, color)
            Me.Offset = offset
        End Sub
        Public Sub New(anchor As Point3D, text As String, font As Font, color As Color, offset As Vector2D)
            Me.New(anchor.X, anchor.Y, anchor.Z, text, font, color, offset)
        End Sub
        ''' <summary>A leader from the anchor to the text placed at the pixel offset.</summary>
        Public Overrides Sub Draw(rc As RenderContextBase)
            If rc.G Is Nothing Then Return
            Dim p = ScreenPosition()
            Dim q = New PointF(p.X + CSng(If(Offset Is Nothing, 0, Offset.X)), p.Y - CSng(If(Offset Is Nothing, 0, Offset.Y)))
            Using pen As New Pen(If(Selected, ColorForSelection, Color)), b As New SolidBrush(If(Selected, ColorForSelection, Color)), fb As New SolidBrush(FillColor)
                rc.G.DrawLine(pen, p, q)
                Dim f = If(TextFont, SystemFonts.DefaultFont), sz = rc.G.MeasureString(If(Text, ""), f)
                rc.G.FillRectangle(fb, q.X, q.Y - sz.Height, sz.Width, sz.Height)
                rc.G.DrawString(If(Text, ""), f, b, q.X, q.Y - sz.Height)
            End Using
        End Sub
    End Class

    Public Class ImageOnly
        Inherits Label
        Public Property Image As Bitmap
        Public Sub New(anchor As Point3D, image As Bitmap)
            MyBase.New(anchor)
            Me.Image = image
        End Sub
        Public Sub New(anchor As Point3D, image As Bitmap, align As ContentAlignment)
            Me.New(anchor, image) : Alignment = align
        End Sub
        Public Overrides Sub Draw(rc As RenderContextBase)
            If rc.G Is Nothing OrElse Image Is Nothing Then Return
            Dim p = ScreenPosition()
            ' The image is always centred on the anchor in this stub, whatever Alignment says,
            ' whereas Eyeshot places it around the anchor by its alignment.
            rc.G.DrawImage(Image, p.X - Image.Width / 2.0F, p.Y - Image.Height / 2.0F)
        End Sub
    End Class

    Public Class LabelList
        Inherits List(Of Label)
        Public Sub ClearSelection()
            For Each l In Me : l.Selected = False : Next
        End Sub
    End Class

End Namespace
