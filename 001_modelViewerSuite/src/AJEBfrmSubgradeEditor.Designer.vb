Partial Class AJEBfrmSubgradeEditor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmSubgradeEditor))
        Dim LightSettings5 As devDept.Eyeshot.LightSettings = New devDept.Eyeshot.LightSettings(New devDept.Geometry.Vector3D(1.0R, 0.8R, -0.5R), System.Drawing.Color.White, System.Drawing.Color.White, True, True, True, CType(devDept.Graphics.lightType.point, devDept.Graphics.lightType), New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), 0.78539816339744828R, 0.0R, 1.0R, 0.0R, 0.0R)
        Dim LightSettings6 As devDept.Eyeshot.LightSettings = New devDept.Eyeshot.LightSettings(New devDept.Geometry.Vector3D(-1.0R, -0.5R, 0.0R), System.Drawing.Color.White, System.Drawing.Color.White, True, True, False, CType(devDept.Graphics.lightType.point, devDept.Graphics.lightType), New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), 0.78539816339744828R, 0.0R, 1.0R, 0.0R, 0.0R)
        Dim LightSettings7 As devDept.Eyeshot.LightSettings = New devDept.Eyeshot.LightSettings(New devDept.Geometry.Vector3D(-1.0R, -0.8R, 0.5R), System.Drawing.Color.White, System.Drawing.Color.White, True, True, False, CType(devDept.Graphics.lightType.point, devDept.Graphics.lightType), New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), 0.78539816339744828R, 0.0R, 1.0R, 0.0R, 0.0R)
        Dim CancelToolBarButton2 As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel")
        Dim ProgressBar7 As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(CType(devDept.Eyeshot.Control.ToolBarButton.styleType.TextOnly, devDept.Eyeshot.Control.ToolBarButton.styleType), 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CType(CancelToolBarButton2, devDept.Eyeshot.Control.ToolBarButton), False, 0.1R, True)
        Dim RenderedDisplayMode1 As devDept.Eyeshot.Control.DisplayModeSettingsRendered = New devDept.Eyeshot.Control.DisplayModeSettingsRendered(False, devDept.Eyeshot.edgeColorMethodType.BlackOrWhiteBasedOnBackground, System.Drawing.Color.Black, 1.0!, 1.0!, devDept.Eyeshot.silhouettesDrawingType.None, False, devDept.Graphics.shadowType.SimpleShadow, Nothing, False, False, 0.3!, devDept.Graphics.realisticShadowQualityType.Low)
        Dim BackgroundSettings5 As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(devDept.Graphics.backgroundStyleType.Gradient, System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer)), System.Drawing.Color.DodgerBlue, System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer)), 0.75R, Nothing, devDept.Eyeshot.colorThemeType.Dark, 0.33R)
        Dim Camera11 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(0.0R, 0.0R, 45.0R), 380.0R, New devDept.Geometry.Quaternion(0.018434349666532526R, 0.039532590434972078R, 0.42221602280006187R, 0.90544518284475425R), devDept.Eyeshot.projectionType.Perspective, 40.0R, 2.0144663736760533R, False, 0.001R)
        Dim HomeToolBarButton2 As devDept.Eyeshot.Control.HomeToolBarButton = New devDept.Eyeshot.Control.HomeToolBarButton("Home")
        Dim MagnifyingGlassToolBarButton2 As devDept.Eyeshot.Control.MagnifyingGlassToolBarButton = New devDept.Eyeshot.Control.MagnifyingGlassToolBarButton("Magnifying Glass")
        Dim ZoomWindowToolBarButton2 As devDept.Eyeshot.Control.ZoomWindowToolBarButton = New devDept.Eyeshot.Control.ZoomWindowToolBarButton("Zoom Window")
        Dim ZoomToolBarButton2 As devDept.Eyeshot.Control.ZoomToolBarButton = New devDept.Eyeshot.Control.ZoomToolBarButton("Zoom")
        Dim PanToolBarButton2 As devDept.Eyeshot.Control.PanToolBarButton = New devDept.Eyeshot.Control.PanToolBarButton("Pan")
        Dim RotateToolBarButton2 As devDept.Eyeshot.Control.RotateToolBarButton = New devDept.Eyeshot.Control.RotateToolBarButton("Rotate")
        Dim ZoomFitToolBarButton2 As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit")
        Dim ToolBar4 As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(devDept.Eyeshot.Control.ToolBar.positionType.TopRight, True, New devDept.Eyeshot.Control.ToolBarButton() {HomeToolBarButton2, MagnifyingGlassToolBarButton2, ZoomWindowToolBarButton2, ZoomToolBarButton2, PanToolBarButton2, RotateToolBarButton2, ZoomFitToolBarButton2})
        Dim Grid2 As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(CType(New devDept.Geometry.Point3D(-100.0R, -100.0R, 0.0R), devDept.Geometry.Point2D), CType(New devDept.Geometry.Point3D(100.0R, 100.0R, 0.0R), devDept.Geometry.Point2D), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 0.0R, 1.0R)), System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), False, True, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
        Dim OriginSymbol2 As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, devDept.Eyeshot.Control.originSymbolStyleType.ColoredCube, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings4 As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.None), 10.0R, True, 1.0R, devDept.Eyeshot.rotationType.AroundScreenCenter, devDept.Eyeshot.rotationCenterType.CameraTarget, New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings4 As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Control), 25, True, devDept.Eyeshot.zoomStyleType.CursorPosition, False, 1.0R, System.Drawing.Color.Empty, devDept.Eyeshot.Camera.perspectiveFitType.FitHeight, False, 10, True)
        Dim PanSettings4 As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Shift), 25, True)
        Dim NavigationSettings4 As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(devDept.Eyeshot.Camera.navigationType.MouseDrivenFirstPerson, New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Zoom, devDept.Eyeshot.Control.modifierKeys.None), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim SavedViewsManager6 As devDept.Eyeshot.Control.Viewport.SavedViewsManager = New devDept.Eyeshot.Control.Viewport.SavedViewsManager(8)
        Dim Viewport9 As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(1383, 557), BackgroundSettings5, Camera11, New devDept.Eyeshot.Control.ToolBar() {ToolBar4}, devDept.Eyeshot.displayType.Rendered, True, False, False, False, New devDept.Eyeshot.Control.Grid() {Grid2}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol2}, False, RotateSettings4, ZoomSettings4, PanSettings4, NavigationSettings4, devDept.Eyeshot.viewType.Axonometric)
        Dim CoordinateSystemIcon4 As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, devDept.Eyeshot.Control.coordinateSystemPositionType.TopRight, 37, False)
        Dim ViewCubeIcon7 As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(devDept.Eyeshot.Control.coordinateSystemPositionType.TopLeft, True, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(147, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, True, System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Ribbon1 = New System.Windows.Forms.Ribbon()
        Me.RibbonTab1 = New System.Windows.Forms.RibbonTab()
        Me.RibbonPanel2 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnRefresh = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel3 = New System.Windows.Forms.RibbonPanel()
        Me.ribCboSubModelList = New System.Windows.Forms.RibbonComboBox()
        Me.ribChkDynamicUpdate = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkBuildSurface = New System.Windows.Forms.RibbonCheckBox()
        Me.RibbonSeparator1 = New System.Windows.Forms.RibbonSeparator()
        Me.ribBtnAddSubModel = New System.Windows.Forms.RibbonButton()
        Me.ribBtnModelProperties = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel4 = New System.Windows.Forms.RibbonPanel()
        Me.ribCboVisualStyle = New System.Windows.Forms.RibbonComboBox()
        Me.RibbonButton1 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton2 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton6 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton7 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton8 = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator2 = New System.Windows.Forms.RibbonSeparator()
        Me.ribChkShowRegions = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkShowOmittedRegions = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkShowSectionalBreaklines = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkShowLinearBreaklines = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkShowOmittedBreaklines = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkShowExistingSurface = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkShowDesignSurface = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkShowSubgradeSurface = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkShowChainageLabels = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkShowSectionLabels = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkShowStringLabels = New System.Windows.Forms.RibbonCheckBox()
        Me.RibbonPanel12 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnHomeReset = New System.Windows.Forms.RibbonButton()
        Me.RibbonTab6 = New System.Windows.Forms.RibbonTab()
        Me.RibbonPanel5 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnSubBreaklineEditor = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator5 = New System.Windows.Forms.RibbonSeparator()
        Me.ribBtnResetStringsToSectionStyle = New System.Windows.Forms.RibbonButton()
        Me.ribBtnResetAllStringsBottomDatum = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator4 = New System.Windows.Forms.RibbonSeparator()
        Me.ribBtnResetSurfaceResolve = New System.Windows.Forms.RibbonButton()
        Me.RibbonTab2 = New System.Windows.Forms.RibbonTab()
        Me.RibbonPanel11 = New System.Windows.Forms.RibbonPanel()
        Me.ribCboStringList = New System.Windows.Forms.RibbonComboBox()
        Me.ribCboChainage = New System.Windows.Forms.RibbonComboBox()
        Me.RibbonSeparator6 = New System.Windows.Forms.RibbonSeparator()
        Me.ribTextCameraLength = New System.Windows.Forms.RibbonTextBox()
        Me.ribTxtCameraHeight = New System.Windows.Forms.RibbonTextBox()
        Me.RibbonSeparator3 = New System.Windows.Forms.RibbonSeparator()
        Me.ribBtnPreviousChainage = New System.Windows.Forms.RibbonButton()
        Me.ribBtnNext = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton5 = New System.Windows.Forms.RibbonButton()
        Me.RibbonTab4 = New System.Windows.Forms.RibbonTab()
        Me.RibbonPanel9 = New System.Windows.Forms.RibbonPanel()
        Me.ribChkShowPipeNetworks = New System.Windows.Forms.RibbonCheckBox()
        Me.ribBtnPipeNetworks = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel10 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnImportFile = New System.Windows.Forms.RibbonButton()
        Me.ribBtnLoad = New System.Windows.Forms.RibbonButton()
        Me.ribBtnManageCAD = New System.Windows.Forms.RibbonButton()
        Me.ribBtnUnloadCAD = New System.Windows.Forms.RibbonButton()
        Me.RibbonTab5 = New System.Windows.Forms.RibbonTab()
        Me.RibbonPanel8 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnExport = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel7 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnOutputPolylines = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton4 = New System.Windows.Forms.RibbonButton()
        Me.ribBtnExportCogoPoints = New System.Windows.Forms.RibbonButton()
        Me.ribBtnOutputFeatureLines = New System.Windows.Forms.RibbonButton()
        Me.ribBtnExportC3DSurface = New System.Windows.Forms.RibbonButton()
        Me.RibbonTab3 = New System.Windows.Forms.RibbonTab()
        Me.RibbonPanel1 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnStyleManager = New System.Windows.Forms.RibbonButton()
        Me.ribBtnSubgradeSectionStyles = New System.Windows.Forms.RibbonButton()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.VerticalGradingEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayCrossSectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubgradeVariationEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.WaterDropToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RibbonButton3 = New System.Windows.Forms.RibbonButton()
        Me.Model1 = New modelViewerSuite.BELVETECModel()
        Me.RibbonButton9 = New System.Windows.Forms.RibbonButton()
        Me.btnDisplayManager = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator7 = New System.Windows.Forms.RibbonSeparator()
        Me.RibbonPanel13 = New System.Windows.Forms.RibbonPanel()
        Me.btnEditSectionStyles = New System.Windows.Forms.RibbonButton()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        CType(Me.Model1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(1)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Ribbon1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1383, 690)
        Me.SplitContainer1.SplitterDistance = 132
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 0
        '
        'Ribbon1
        '
        Me.Ribbon1.CaptionBarVisible = False
        Me.Ribbon1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ribbon1.Location = New System.Drawing.Point(0, 0)
        Me.Ribbon1.Minimized = False
        Me.Ribbon1.Name = "Ribbon1"
        Me.Ribbon1.OrbDropDown.BorderRoundness = 2
        Me.Ribbon1.OrbDropDown.Location = New System.Drawing.Point(0, 0)
        Me.Ribbon1.OrbDropDown.Name = ""
        Me.Ribbon1.OrbDropDown.Size = New System.Drawing.Size(527, 447)
        Me.Ribbon1.OrbDropDown.TabIndex = 0
        Me.Ribbon1.OrbDropDown.Visible = False
        Me.Ribbon1.OrbStyle = System.Windows.Forms.RibbonOrbStyle.Office_2013
        Me.Ribbon1.OrbVisible = False
        Me.Ribbon1.QuickAccessToolbar.Visible = False
        Me.Ribbon1.RibbonTabFont = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ribbon1.Size = New System.Drawing.Size(1383, 130)
        Me.Ribbon1.TabIndex = 1
        Me.Ribbon1.Tabs.Add(Me.RibbonTab1)
        Me.Ribbon1.Tabs.Add(Me.RibbonTab6)
        Me.Ribbon1.Tabs.Add(Me.RibbonTab2)
        Me.Ribbon1.Tabs.Add(Me.RibbonTab4)
        Me.Ribbon1.Tabs.Add(Me.RibbonTab5)
        Me.Ribbon1.Tabs.Add(Me.RibbonTab3)
        Me.Ribbon1.TabSpacing = 4
        Me.Ribbon1.Text = "Ribbon1"
        Me.Ribbon1.ThemeColor = System.Windows.Forms.RibbonTheme.Office2010Black
        '
        'RibbonTab1
        '
        Me.RibbonTab1.Name = "RibbonTab1"
        Me.RibbonTab1.Panels.Add(Me.RibbonPanel2)
        Me.RibbonTab1.Panels.Add(Me.RibbonPanel3)
        Me.RibbonTab1.Panels.Add(Me.RibbonPanel4)
        Me.RibbonTab1.Panels.Add(Me.RibbonPanel12)
        Me.RibbonTab1.Text = "Home"
        '
        'RibbonPanel2
        '
        Me.RibbonPanel2.ButtonMoreVisible = False
        Me.RibbonPanel2.Items.Add(Me.ribBtnRefresh)
        Me.RibbonPanel2.Name = "RibbonPanel2"
        Me.RibbonPanel2.Text = ""
        '
        'ribBtnRefresh
        '
        Me.ribBtnRefresh.Image = CType(resources.GetObject("ribBtnRefresh.Image"), System.Drawing.Image)
        Me.ribBtnRefresh.LargeImage = CType(resources.GetObject("ribBtnRefresh.LargeImage"), System.Drawing.Image)
        Me.ribBtnRefresh.MaximumSize = New System.Drawing.Size(65, 65)
        Me.ribBtnRefresh.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Large
        Me.ribBtnRefresh.MinimumSize = New System.Drawing.Size(60, 60)
        Me.ribBtnRefresh.Name = "ribBtnRefresh"
        Me.ribBtnRefresh.SmallImage = CType(resources.GetObject("ribBtnRefresh.SmallImage"), System.Drawing.Image)
        Me.ribBtnRefresh.Text = "Refresh"
        Me.ribBtnRefresh.ToolTip = "Recalculate and refresh the display of the current sub model."
        '
        'RibbonPanel3
        '
        Me.RibbonPanel3.ButtonMoreVisible = False
        Me.RibbonPanel3.Items.Add(Me.ribCboSubModelList)
        Me.RibbonPanel3.Items.Add(Me.ribChkDynamicUpdate)
        Me.RibbonPanel3.Items.Add(Me.ribChkBuildSurface)
        Me.RibbonPanel3.Items.Add(Me.RibbonSeparator1)
        Me.RibbonPanel3.Items.Add(Me.ribBtnAddSubModel)
        Me.RibbonPanel3.Items.Add(Me.ribBtnModelProperties)
        Me.RibbonPanel3.Name = "RibbonPanel3"
        Me.RibbonPanel3.Text = "Manage Models"
        '
        'ribCboSubModelList
        '
        Me.ribCboSubModelList.DrawIconsBar = False
        Me.ribCboSubModelList.Name = "ribCboSubModelList"
        Me.ribCboSubModelList.SelectedIndex = -1
        Me.ribCboSubModelList.Text = "Sub Model:"
        Me.ribCboSubModelList.TextBoxText = ""
        Me.ribCboSubModelList.TextBoxWidth = 150
        '
        'ribChkDynamicUpdate
        '
        Me.ribChkDynamicUpdate.Checked = True
        Me.ribChkDynamicUpdate.Name = "ribChkDynamicUpdate"
        Me.ribChkDynamicUpdate.Text = "Dynamic Update"
        Me.ribChkDynamicUpdate.ToolTip = "Specify whether or not the Sub Model will automatically update when design change" &
    "s are made."
        '
        'ribChkBuildSurface
        '
        Me.ribChkBuildSurface.Checked = True
        Me.ribChkBuildSurface.Name = "ribChkBuildSurface"
        Me.ribChkBuildSurface.Text = "Build Surface"
        Me.ribChkBuildSurface.ToolTip = "Toggle on/off the updating of the subgrade surface when edits are performed"
        '
        'RibbonSeparator1
        '
        Me.RibbonSeparator1.Name = "RibbonSeparator1"
        Me.RibbonSeparator1.Visible = False
        '
        'ribBtnAddSubModel
        '
        Me.ribBtnAddSubModel.Image = CType(resources.GetObject("ribBtnAddSubModel.Image"), System.Drawing.Image)
        Me.ribBtnAddSubModel.LargeImage = CType(resources.GetObject("ribBtnAddSubModel.LargeImage"), System.Drawing.Image)
        Me.ribBtnAddSubModel.MaximumSize = New System.Drawing.Size(120, 75)
        Me.ribBtnAddSubModel.MinimumSize = New System.Drawing.Size(75, 65)
        Me.ribBtnAddSubModel.Name = "ribBtnAddSubModel"
        Me.ribBtnAddSubModel.SmallImage = CType(resources.GetObject("ribBtnAddSubModel.SmallImage"), System.Drawing.Image)
        Me.ribBtnAddSubModel.Text = "Create Sub Model"
        Me.ribBtnAddSubModel.TextAlignment = System.Windows.Forms.RibbonItem.RibbonItemTextAlignment.Manual
        Me.ribBtnAddSubModel.ToolTip = "Create a new sub model."
        '
        'ribBtnModelProperties
        '
        Me.ribBtnModelProperties.Image = CType(resources.GetObject("ribBtnModelProperties.Image"), System.Drawing.Image)
        Me.ribBtnModelProperties.LargeImage = CType(resources.GetObject("ribBtnModelProperties.LargeImage"), System.Drawing.Image)
        Me.ribBtnModelProperties.MaximumSize = New System.Drawing.Size(120, 65)
        Me.ribBtnModelProperties.Name = "ribBtnModelProperties"
        Me.ribBtnModelProperties.SmallImage = CType(resources.GetObject("ribBtnModelProperties.SmallImage"), System.Drawing.Image)
        Me.ribBtnModelProperties.Text = "Model Properties"
        Me.ribBtnModelProperties.ToolTip = "View and edit sub model properties"
        '
        'RibbonPanel4
        '
        Me.RibbonPanel4.ButtonMoreVisible = False
        Me.RibbonPanel4.Items.Add(Me.ribCboVisualStyle)
        Me.RibbonPanel4.Items.Add(Me.RibbonSeparator2)
        Me.RibbonPanel4.Items.Add(Me.ribChkShowRegions)
        Me.RibbonPanel4.Items.Add(Me.ribChkShowOmittedRegions)
        Me.RibbonPanel4.Items.Add(Me.ribChkShowSectionalBreaklines)
        Me.RibbonPanel4.Items.Add(Me.ribChkShowLinearBreaklines)
        Me.RibbonPanel4.Items.Add(Me.ribChkShowOmittedBreaklines)
        Me.RibbonPanel4.Items.Add(Me.ribChkShowExistingSurface)
        Me.RibbonPanel4.Items.Add(Me.ribChkShowDesignSurface)
        Me.RibbonPanel4.Items.Add(Me.ribChkShowSubgradeSurface)
        Me.RibbonPanel4.Items.Add(Me.ribChkShowChainageLabels)
        Me.RibbonPanel4.Items.Add(Me.ribChkShowSectionLabels)
        Me.RibbonPanel4.Items.Add(Me.ribChkShowStringLabels)
        Me.RibbonPanel4.Items.Add(Me.RibbonSeparator7)
        Me.RibbonPanel4.Items.Add(Me.btnDisplayManager)
        Me.RibbonPanel4.Name = "RibbonPanel4"
        Me.RibbonPanel4.Text = "Display"
        '
        'ribCboVisualStyle
        '
        Me.ribCboVisualStyle.DropDownItems.Add(Me.RibbonButton1)
        Me.ribCboVisualStyle.DropDownItems.Add(Me.RibbonButton2)
        Me.ribCboVisualStyle.DropDownItems.Add(Me.RibbonButton6)
        Me.ribCboVisualStyle.DropDownItems.Add(Me.RibbonButton7)
        Me.ribCboVisualStyle.DropDownItems.Add(Me.RibbonButton8)
        Me.ribCboVisualStyle.Name = "ribCboVisualStyle"
        Me.ribCboVisualStyle.SelectedIndex = 0
        Me.ribCboVisualStyle.Text = "Style:"
        Me.ribCboVisualStyle.TextBoxText = "Rendered"
        Me.ribCboVisualStyle.TextBoxWidth = 150
        '
        'RibbonButton1
        '
        Me.RibbonButton1.Image = CType(resources.GetObject("RibbonButton1.Image"), System.Drawing.Image)
        Me.RibbonButton1.LargeImage = CType(resources.GetObject("RibbonButton1.LargeImage"), System.Drawing.Image)
        Me.RibbonButton1.Name = "RibbonButton1"
        Me.RibbonButton1.SmallImage = CType(resources.GetObject("RibbonButton1.SmallImage"), System.Drawing.Image)
        Me.RibbonButton1.Text = "Rendered"
        '
        'RibbonButton2
        '
        Me.RibbonButton2.Image = CType(resources.GetObject("RibbonButton2.Image"), System.Drawing.Image)
        Me.RibbonButton2.LargeImage = CType(resources.GetObject("RibbonButton2.LargeImage"), System.Drawing.Image)
        Me.RibbonButton2.Name = "RibbonButton2"
        Me.RibbonButton2.SmallImage = CType(resources.GetObject("RibbonButton2.SmallImage"), System.Drawing.Image)
        Me.RibbonButton2.Text = "Shaded"
        '
        'RibbonButton6
        '
        Me.RibbonButton6.Image = CType(resources.GetObject("RibbonButton6.Image"), System.Drawing.Image)
        Me.RibbonButton6.LargeImage = CType(resources.GetObject("RibbonButton6.LargeImage"), System.Drawing.Image)
        Me.RibbonButton6.Name = "RibbonButton6"
        Me.RibbonButton6.SmallImage = CType(resources.GetObject("RibbonButton6.SmallImage"), System.Drawing.Image)
        Me.RibbonButton6.Text = "Rendered With Edges"
        '
        'RibbonButton7
        '
        Me.RibbonButton7.Image = CType(resources.GetObject("RibbonButton7.Image"), System.Drawing.Image)
        Me.RibbonButton7.LargeImage = CType(resources.GetObject("RibbonButton7.LargeImage"), System.Drawing.Image)
        Me.RibbonButton7.Name = "RibbonButton7"
        Me.RibbonButton7.SmallImage = CType(resources.GetObject("RibbonButton7.SmallImage"), System.Drawing.Image)
        Me.RibbonButton7.Text = "Shaded With Edges"
        '
        'RibbonButton8
        '
        Me.RibbonButton8.Image = CType(resources.GetObject("RibbonButton8.Image"), System.Drawing.Image)
        Me.RibbonButton8.LargeImage = CType(resources.GetObject("RibbonButton8.LargeImage"), System.Drawing.Image)
        Me.RibbonButton8.Name = "RibbonButton8"
        Me.RibbonButton8.SmallImage = CType(resources.GetObject("RibbonButton8.SmallImage"), System.Drawing.Image)
        Me.RibbonButton8.Text = "Wireframe"
        '
        'RibbonSeparator2
        '
        Me.RibbonSeparator2.Name = "RibbonSeparator2"
        '
        'ribChkShowRegions
        '
        Me.ribChkShowRegions.Checked = True
        Me.ribChkShowRegions.Name = "ribChkShowRegions"
        Me.ribChkShowRegions.Text = "Regions"
        '
        'ribChkShowOmittedRegions
        '
        Me.ribChkShowOmittedRegions.Checked = True
        Me.ribChkShowOmittedRegions.Name = "ribChkShowOmittedRegions"
        Me.ribChkShowOmittedRegions.Text = "Omitted Regions"
        '
        'ribChkShowSectionalBreaklines
        '
        Me.ribChkShowSectionalBreaklines.Checked = True
        Me.ribChkShowSectionalBreaklines.Name = "ribChkShowSectionalBreaklines"
        Me.ribChkShowSectionalBreaklines.Text = "Sectional Breaklines"
        '
        'ribChkShowLinearBreaklines
        '
        Me.ribChkShowLinearBreaklines.Checked = True
        Me.ribChkShowLinearBreaklines.Name = "ribChkShowLinearBreaklines"
        Me.ribChkShowLinearBreaklines.Text = "Linear Breaklines"
        '
        'ribChkShowOmittedBreaklines
        '
        Me.ribChkShowOmittedBreaklines.Checked = True
        Me.ribChkShowOmittedBreaklines.Name = "ribChkShowOmittedBreaklines"
        Me.ribChkShowOmittedBreaklines.Text = "Omitted Breaklines"
        '
        'ribChkShowExistingSurface
        '
        Me.ribChkShowExistingSurface.Checked = True
        Me.ribChkShowExistingSurface.Name = "ribChkShowExistingSurface"
        Me.ribChkShowExistingSurface.Text = "Existing Surface"
        '
        'ribChkShowDesignSurface
        '
        Me.ribChkShowDesignSurface.Checked = True
        Me.ribChkShowDesignSurface.Name = "ribChkShowDesignSurface"
        Me.ribChkShowDesignSurface.Text = "Design Surface"
        '
        'ribChkShowSubgradeSurface
        '
        Me.ribChkShowSubgradeSurface.Checked = True
        Me.ribChkShowSubgradeSurface.Name = "ribChkShowSubgradeSurface"
        Me.ribChkShowSubgradeSurface.Text = "Subgrade Surface"
        '
        'ribChkShowChainageLabels
        '
        Me.ribChkShowChainageLabels.Checked = True
        Me.ribChkShowChainageLabels.Name = "ribChkShowChainageLabels"
        Me.ribChkShowChainageLabels.Text = "Chainage Labels"
        Me.ribChkShowChainageLabels.ToolTip = "Note: The display of Chainage Labels can affect performance. It is not recommend" &
    "ed to turn this ON for large projects."
        '
        'ribChkShowSectionLabels
        '
        Me.ribChkShowSectionLabels.Checked = True
        Me.ribChkShowSectionLabels.Name = "ribChkShowSectionLabels"
        Me.ribChkShowSectionLabels.Text = "Section Labels"
        '
        'ribChkShowStringLabels
        '
        Me.ribChkShowStringLabels.Checked = True
        Me.ribChkShowStringLabels.Name = "ribChkShowStringLabels"
        Me.ribChkShowStringLabels.Text = "String Labels"
        '
        'RibbonPanel12
        '
        Me.RibbonPanel12.ButtonMoreEnabled = False
        Me.RibbonPanel12.ButtonMoreVisible = False
        Me.RibbonPanel12.Items.Add(Me.ribBtnHomeReset)
        Me.RibbonPanel12.Name = "RibbonPanel12"
        Me.RibbonPanel12.Text = "Reset"
        Me.RibbonPanel12.Visible = False
        '
        'ribBtnHomeReset
        '
        Me.ribBtnHomeReset.Image = CType(resources.GetObject("ribBtnHomeReset.Image"), System.Drawing.Image)
        Me.ribBtnHomeReset.LargeImage = CType(resources.GetObject("ribBtnHomeReset.LargeImage"), System.Drawing.Image)
        Me.ribBtnHomeReset.MinimumSize = New System.Drawing.Size(120, 0)
        Me.ribBtnHomeReset.Name = "ribBtnHomeReset"
        Me.ribBtnHomeReset.SmallImage = CType(resources.GetObject("ribBtnHomeReset.SmallImage"), System.Drawing.Image)
        Me.ribBtnHomeReset.Text = "Compute Section Style"
        Me.ribBtnHomeReset.ToolTip = "Note: Should be used to process new sections that have been added"
        '
        'RibbonTab6
        '
        Me.RibbonTab6.Name = "RibbonTab6"
        Me.RibbonTab6.Panels.Add(Me.RibbonPanel5)
        Me.RibbonTab6.Panels.Add(Me.RibbonPanel13)
        Me.RibbonTab6.Text = "Tools"
        '
        'RibbonPanel5
        '
        Me.RibbonPanel5.ButtonMoreVisible = False
        Me.RibbonPanel5.Items.Add(Me.ribBtnSubBreaklineEditor)
        Me.RibbonPanel5.Items.Add(Me.RibbonSeparator5)
        Me.RibbonPanel5.Items.Add(Me.ribBtnResetStringsToSectionStyle)
        Me.RibbonPanel5.Items.Add(Me.ribBtnResetAllStringsBottomDatum)
        Me.RibbonPanel5.Items.Add(Me.RibbonSeparator4)
        Me.RibbonPanel5.Items.Add(Me.ribBtnResetSurfaceResolve)
        Me.RibbonPanel5.Name = "RibbonPanel5"
        Me.RibbonPanel5.Text = "Tools"
        '
        'ribBtnSubBreaklineEditor
        '
        Me.ribBtnSubBreaklineEditor.Image = CType(resources.GetObject("ribBtnSubBreaklineEditor.Image"), System.Drawing.Image)
        Me.ribBtnSubBreaklineEditor.LargeImage = CType(resources.GetObject("ribBtnSubBreaklineEditor.LargeImage"), System.Drawing.Image)
        Me.ribBtnSubBreaklineEditor.MaximumSize = New System.Drawing.Size(100, 70)
        Me.ribBtnSubBreaklineEditor.MinimumSize = New System.Drawing.Size(120, 0)
        Me.ribBtnSubBreaklineEditor.Name = "ribBtnSubBreaklineEditor"
        Me.ribBtnSubBreaklineEditor.SmallImage = CType(resources.GetObject("ribBtnSubBreaklineEditor.SmallImage"), System.Drawing.Image)
        Me.ribBtnSubBreaklineEditor.Text = "Linear Breakline Editor"
        Me.ribBtnSubBreaklineEditor.ToolTipTitle = "Display and edit selected sub-breaklines."
        '
        'RibbonSeparator5
        '
        Me.RibbonSeparator5.Name = "RibbonSeparator5"
        '
        'ribBtnResetStringsToSectionStyle
        '
        Me.ribBtnResetStringsToSectionStyle.Image = CType(resources.GetObject("ribBtnResetStringsToSectionStyle.Image"), System.Drawing.Image)
        Me.ribBtnResetStringsToSectionStyle.LargeImage = CType(resources.GetObject("ribBtnResetStringsToSectionStyle.LargeImage"), System.Drawing.Image)
        Me.ribBtnResetStringsToSectionStyle.MaximumSize = New System.Drawing.Size(100, 70)
        Me.ribBtnResetStringsToSectionStyle.MinimumSize = New System.Drawing.Size(120, 0)
        Me.ribBtnResetStringsToSectionStyle.Name = "ribBtnResetStringsToSectionStyle"
        Me.ribBtnResetStringsToSectionStyle.SmallImage = CType(resources.GetObject("ribBtnResetStringsToSectionStyle.SmallImage"), System.Drawing.Image)
        Me.ribBtnResetStringsToSectionStyle.Text = "Compute Section Style"
        '
        'ribBtnResetAllStringsBottomDatum
        '
        Me.ribBtnResetAllStringsBottomDatum.Image = CType(resources.GetObject("ribBtnResetAllStringsBottomDatum.Image"), System.Drawing.Image)
        Me.ribBtnResetAllStringsBottomDatum.LargeImage = CType(resources.GetObject("ribBtnResetAllStringsBottomDatum.LargeImage"), System.Drawing.Image)
        Me.ribBtnResetAllStringsBottomDatum.MaximumSize = New System.Drawing.Size(100, 70)
        Me.ribBtnResetAllStringsBottomDatum.MinimumSize = New System.Drawing.Size(120, 0)
        Me.ribBtnResetAllStringsBottomDatum.Name = "ribBtnResetAllStringsBottomDatum"
        Me.ribBtnResetAllStringsBottomDatum.SmallImage = CType(resources.GetObject("ribBtnResetAllStringsBottomDatum.SmallImage"), System.Drawing.Image)
        Me.ribBtnResetAllStringsBottomDatum.Text = "Reset All (Bottom Datum)"
        '
        'RibbonSeparator4
        '
        Me.RibbonSeparator4.Name = "RibbonSeparator4"
        '
        'ribBtnResetSurfaceResolve
        '
        Me.ribBtnResetSurfaceResolve.Image = CType(resources.GetObject("ribBtnResetSurfaceResolve.Image"), System.Drawing.Image)
        Me.ribBtnResetSurfaceResolve.LargeImage = CType(resources.GetObject("ribBtnResetSurfaceResolve.LargeImage"), System.Drawing.Image)
        Me.ribBtnResetSurfaceResolve.MaximumSize = New System.Drawing.Size(100, 70)
        Me.ribBtnResetSurfaceResolve.MinimumSize = New System.Drawing.Size(100, 70)
        Me.ribBtnResetSurfaceResolve.Name = "ribBtnResetSurfaceResolve"
        Me.ribBtnResetSurfaceResolve.SmallImage = CType(resources.GetObject("ribBtnResetSurfaceResolve.SmallImage"), System.Drawing.Image)
        Me.ribBtnResetSurfaceResolve.Text = "Reset Surface Resolve"
        '
        'RibbonTab2
        '
        Me.RibbonTab2.Name = "RibbonTab2"
        Me.RibbonTab2.Panels.Add(Me.RibbonPanel11)
        Me.RibbonTab2.Text = "View"
        '
        'RibbonPanel11
        '
        Me.RibbonPanel11.ButtonMoreEnabled = False
        Me.RibbonPanel11.ButtonMoreVisible = False
        Me.RibbonPanel11.Items.Add(Me.ribCboStringList)
        Me.RibbonPanel11.Items.Add(Me.ribCboChainage)
        Me.RibbonPanel11.Items.Add(Me.RibbonSeparator6)
        Me.RibbonPanel11.Items.Add(Me.ribTextCameraLength)
        Me.RibbonPanel11.Items.Add(Me.ribTxtCameraHeight)
        Me.RibbonPanel11.Items.Add(Me.RibbonSeparator3)
        Me.RibbonPanel11.Items.Add(Me.ribBtnPreviousChainage)
        Me.RibbonPanel11.Items.Add(Me.ribBtnNext)
        Me.RibbonPanel11.Name = "RibbonPanel11"
        Me.RibbonPanel11.Text = "Section View"
        '
        'ribCboStringList
        '
        Me.ribCboStringList.LabelWidth = 100
        Me.ribCboStringList.Name = "ribCboStringList"
        Me.ribCboStringList.SelectedIndex = -1
        Me.ribCboStringList.Text = "String Name:"
        Me.ribCboStringList.TextBoxText = ""
        Me.ribCboStringList.TextBoxWidth = 150
        '
        'ribCboChainage
        '
        Me.ribCboChainage.LabelWidth = 100
        Me.ribCboChainage.Name = "ribCboChainage"
        Me.ribCboChainage.SelectedIndex = -1
        Me.ribCboChainage.Text = "Chainage:"
        Me.ribCboChainage.TextBoxText = "0"
        '
        'RibbonSeparator6
        '
        Me.RibbonSeparator6.Name = "RibbonSeparator6"
        '
        'ribTextCameraLength
        '
        Me.ribTextCameraLength.LabelWidth = 100
        Me.ribTextCameraLength.Name = "ribTextCameraLength"
        Me.ribTextCameraLength.Text = "Camera Length:"
        Me.ribTextCameraLength.TextBoxText = "5"
        Me.ribTextCameraLength.TextBoxWidth = 35
        '
        'ribTxtCameraHeight
        '
        Me.ribTxtCameraHeight.LabelWidth = 100
        Me.ribTxtCameraHeight.Name = "ribTxtCameraHeight"
        Me.ribTxtCameraHeight.Text = "Camera Height:"
        Me.ribTxtCameraHeight.TextBoxText = "2"
        Me.ribTxtCameraHeight.TextBoxWidth = 35
        '
        'RibbonSeparator3
        '
        Me.RibbonSeparator3.Name = "RibbonSeparator3"
        '
        'ribBtnPreviousChainage
        '
        Me.ribBtnPreviousChainage.Image = My.Resources.Resources.gen_Previous
        Me.ribBtnPreviousChainage.LargeImage = My.Resources.Resources.gen_Previous
        Me.ribBtnPreviousChainage.MaximumSize = New System.Drawing.Size(80, 40)
        Me.ribBtnPreviousChainage.MinimumSize = New System.Drawing.Size(110, 60)
        Me.ribBtnPreviousChainage.Name = "ribBtnPreviousChainage"
        Me.ribBtnPreviousChainage.SmallImage = CType(resources.GetObject("ribBtnPreviousChainage.SmallImage"), System.Drawing.Image)
        Me.ribBtnPreviousChainage.Text = "Previous"
        Me.ribBtnPreviousChainage.ToolTip = "Note: Use the mouse scroll wheel over this tab to scroll between sections."
        '
        'ribBtnNext
        '
        Me.ribBtnNext.DropDownItems.Add(Me.RibbonButton5)
        Me.ribBtnNext.Image = My.Resources.Resources.gen_Next1
        Me.ribBtnNext.LargeImage = My.Resources.Resources.gen_Next1
        Me.ribBtnNext.MaximumSize = New System.Drawing.Size(80, 40)
        Me.ribBtnNext.MinimumSize = New System.Drawing.Size(70, 70)
        Me.ribBtnNext.Name = "ribBtnNext"
        Me.ribBtnNext.SmallImage = CType(resources.GetObject("ribBtnNext.SmallImage"), System.Drawing.Image)
        Me.ribBtnNext.Text = "Next"
        Me.ribBtnNext.ToolTip = "Note: Use the mouse scroll wheel over this tab to scroll between sections."
        '
        'RibbonButton5
        '
        Me.RibbonButton5.Image = CType(resources.GetObject("RibbonButton5.Image"), System.Drawing.Image)
        Me.RibbonButton5.LargeImage = CType(resources.GetObject("RibbonButton5.LargeImage"), System.Drawing.Image)
        Me.RibbonButton5.Name = "RibbonButton5"
        Me.RibbonButton5.SmallImage = CType(resources.GetObject("RibbonButton5.SmallImage"), System.Drawing.Image)
        Me.RibbonButton5.Text = "RibbonButton5"
        '
        'RibbonTab4
        '
        Me.RibbonTab4.Name = "RibbonTab4"
        Me.RibbonTab4.Panels.Add(Me.RibbonPanel9)
        Me.RibbonTab4.Panels.Add(Me.RibbonPanel10)
        Me.RibbonTab4.Text = "Import"
        '
        'RibbonPanel9
        '
        Me.RibbonPanel9.ButtonMoreEnabled = False
        Me.RibbonPanel9.ButtonMoreVisible = False
        Me.RibbonPanel9.Items.Add(Me.ribChkShowPipeNetworks)
        Me.RibbonPanel9.Items.Add(Me.ribBtnPipeNetworks)
        Me.RibbonPanel9.Name = "RibbonPanel9"
        Me.RibbonPanel9.Text = "Pipe Networks"
        '
        'ribChkShowPipeNetworks
        '
        Me.ribChkShowPipeNetworks.Name = "ribChkShowPipeNetworks"
        Me.ribChkShowPipeNetworks.Text = "Show Pipe Networks"
        '
        'ribBtnPipeNetworks
        '
        Me.ribBtnPipeNetworks.Image = CType(resources.GetObject("ribBtnPipeNetworks.Image"), System.Drawing.Image)
        Me.ribBtnPipeNetworks.LargeImage = CType(resources.GetObject("ribBtnPipeNetworks.LargeImage"), System.Drawing.Image)
        Me.ribBtnPipeNetworks.MinimumSize = New System.Drawing.Size(80, 70)
        Me.ribBtnPipeNetworks.Name = "ribBtnPipeNetworks"
        Me.ribBtnPipeNetworks.SmallImage = CType(resources.GetObject("ribBtnPipeNetworks.SmallImage"), System.Drawing.Image)
        Me.ribBtnPipeNetworks.Text = "Setup Pipe Networks"
        '
        'RibbonPanel10
        '
        Me.RibbonPanel10.ButtonMoreEnabled = False
        Me.RibbonPanel10.ButtonMoreVisible = False
        Me.RibbonPanel10.Items.Add(Me.ribBtnImportFile)
        Me.RibbonPanel10.Items.Add(Me.ribBtnLoad)
        Me.RibbonPanel10.Items.Add(Me.ribBtnManageCAD)
        Me.RibbonPanel10.Items.Add(Me.ribBtnUnloadCAD)
        Me.RibbonPanel10.Name = "RibbonPanel10"
        Me.RibbonPanel10.Text = "External Files"
        '
        'ribBtnImportFile
        '
        Me.ribBtnImportFile.Image = CType(resources.GetObject("ribBtnImportFile.Image"), System.Drawing.Image)
        Me.ribBtnImportFile.LargeImage = CType(resources.GetObject("ribBtnImportFile.LargeImage"), System.Drawing.Image)
        Me.ribBtnImportFile.MinimumSize = New System.Drawing.Size(50, 70)
        Me.ribBtnImportFile.Name = "ribBtnImportFile"
        Me.ribBtnImportFile.SmallImage = CType(resources.GetObject("ribBtnImportFile.SmallImage"), System.Drawing.Image)
        Me.ribBtnImportFile.Text = "Import CAD"
        '
        'ribBtnLoad
        '
        Me.ribBtnLoad.Image = CType(resources.GetObject("ribBtnLoad.Image"), System.Drawing.Image)
        Me.ribBtnLoad.LargeImage = CType(resources.GetObject("ribBtnLoad.LargeImage"), System.Drawing.Image)
        Me.ribBtnLoad.MinimumSize = New System.Drawing.Size(50, 70)
        Me.ribBtnLoad.Name = "ribBtnLoad"
        Me.ribBtnLoad.SmallImage = CType(resources.GetObject("ribBtnLoad.SmallImage"), System.Drawing.Image)
        Me.ribBtnLoad.Text = "Load CAD"
        '
        'ribBtnManageCAD
        '
        Me.ribBtnManageCAD.Image = CType(resources.GetObject("ribBtnManageCAD.Image"), System.Drawing.Image)
        Me.ribBtnManageCAD.LargeImage = CType(resources.GetObject("ribBtnManageCAD.LargeImage"), System.Drawing.Image)
        Me.ribBtnManageCAD.MinimumSize = New System.Drawing.Size(50, 70)
        Me.ribBtnManageCAD.Name = "ribBtnManageCAD"
        Me.ribBtnManageCAD.SmallImage = CType(resources.GetObject("ribBtnManageCAD.SmallImage"), System.Drawing.Image)
        Me.ribBtnManageCAD.Text = "Manage CAD"
        '
        'ribBtnUnloadCAD
        '
        Me.ribBtnUnloadCAD.Image = CType(resources.GetObject("ribBtnUnloadCAD.Image"), System.Drawing.Image)
        Me.ribBtnUnloadCAD.LargeImage = CType(resources.GetObject("ribBtnUnloadCAD.LargeImage"), System.Drawing.Image)
        Me.ribBtnUnloadCAD.MinimumSize = New System.Drawing.Size(50, 70)
        Me.ribBtnUnloadCAD.Name = "ribBtnUnloadCAD"
        Me.ribBtnUnloadCAD.SmallImage = CType(resources.GetObject("ribBtnUnloadCAD.SmallImage"), System.Drawing.Image)
        Me.ribBtnUnloadCAD.Text = "Unload CAD"
        '
        'RibbonTab5
        '
        Me.RibbonTab5.Name = "RibbonTab5"
        Me.RibbonTab5.Panels.Add(Me.RibbonPanel8)
        Me.RibbonTab5.Panels.Add(Me.RibbonPanel7)
        Me.RibbonTab5.Text = "Export"
        '
        'RibbonPanel8
        '
        Me.RibbonPanel8.ButtonMoreVisible = False
        Me.RibbonPanel8.Items.Add(Me.ribBtnExport)
        Me.RibbonPanel8.Name = "RibbonPanel8"
        Me.RibbonPanel8.Text = "General"
        '
        'ribBtnExport
        '
        Me.ribBtnExport.Image = CType(resources.GetObject("ribBtnExport.Image"), System.Drawing.Image)
        Me.ribBtnExport.LargeImage = CType(resources.GetObject("ribBtnExport.LargeImage"), System.Drawing.Image)
        Me.ribBtnExport.Name = "ribBtnExport"
        Me.ribBtnExport.SmallImage = CType(resources.GetObject("ribBtnExport.SmallImage"), System.Drawing.Image)
        Me.ribBtnExport.Text = "Export"
        Me.ribBtnExport.ToolTip = "Export the current model to OBJ, STL, LAS, or HTML (webGL) files."
        '
        'RibbonPanel7
        '
        Me.RibbonPanel7.ButtonMoreVisible = False
        Me.RibbonPanel7.Items.Add(Me.ribBtnOutputPolylines)
        Me.RibbonPanel7.Items.Add(Me.ribBtnExportCogoPoints)
        Me.RibbonPanel7.Items.Add(Me.ribBtnOutputFeatureLines)
        Me.RibbonPanel7.Items.Add(Me.ribBtnExportC3DSurface)
        Me.RibbonPanel7.Name = "RibbonPanel7"
        Me.RibbonPanel7.Text = "CAD"
        '
        'ribBtnOutputPolylines
        '
        Me.ribBtnOutputPolylines.DropDownItems.Add(Me.RibbonButton4)
        Me.ribBtnOutputPolylines.Image = CType(resources.GetObject("ribBtnOutputPolylines.Image"), System.Drawing.Image)
        Me.ribBtnOutputPolylines.LargeImage = CType(resources.GetObject("ribBtnOutputPolylines.LargeImage"), System.Drawing.Image)
        Me.ribBtnOutputPolylines.MaximumSize = New System.Drawing.Size(120, 70)
        Me.ribBtnOutputPolylines.Name = "ribBtnOutputPolylines"
        Me.ribBtnOutputPolylines.SmallImage = CType(resources.GetObject("ribBtnOutputPolylines.SmallImage"), System.Drawing.Image)
        Me.ribBtnOutputPolylines.Text = "Output Polylines"
        Me.ribBtnOutputPolylines.ToolTip = "Export 3d polylines to CAD (of included sub breaklines)."
        '
        'RibbonButton4
        '
        Me.RibbonButton4.Image = CType(resources.GetObject("RibbonButton4.Image"), System.Drawing.Image)
        Me.RibbonButton4.LargeImage = CType(resources.GetObject("RibbonButton4.LargeImage"), System.Drawing.Image)
        Me.RibbonButton4.Name = "RibbonButton4"
        Me.RibbonButton4.SmallImage = CType(resources.GetObject("RibbonButton4.SmallImage"), System.Drawing.Image)
        Me.RibbonButton4.Text = "RibbonButton4"
        '
        'ribBtnExportCogoPoints
        '
        Me.ribBtnExportCogoPoints.Image = CType(resources.GetObject("ribBtnExportCogoPoints.Image"), System.Drawing.Image)
        Me.ribBtnExportCogoPoints.LargeImage = CType(resources.GetObject("ribBtnExportCogoPoints.LargeImage"), System.Drawing.Image)
        Me.ribBtnExportCogoPoints.MaximumSize = New System.Drawing.Size(120, 70)
        Me.ribBtnExportCogoPoints.MinimumSize = New System.Drawing.Size(80, 0)
        Me.ribBtnExportCogoPoints.Name = "ribBtnExportCogoPoints"
        Me.ribBtnExportCogoPoints.SmallImage = CType(resources.GetObject("ribBtnExportCogoPoints.SmallImage"), System.Drawing.Image)
        Me.ribBtnExportCogoPoints.Text = "COGO Point Setout"
        Me.ribBtnExportCogoPoints.ToolTip = "Create Cogo Points for included sub breaklines."
        '
        'ribBtnOutputFeatureLines
        '
        Me.ribBtnOutputFeatureLines.Image = CType(resources.GetObject("ribBtnOutputFeatureLines.Image"), System.Drawing.Image)
        Me.ribBtnOutputFeatureLines.LargeImage = CType(resources.GetObject("ribBtnOutputFeatureLines.LargeImage"), System.Drawing.Image)
        Me.ribBtnOutputFeatureLines.MaximumSize = New System.Drawing.Size(120, 70)
        Me.ribBtnOutputFeatureLines.MinimumSize = New System.Drawing.Size(90, 70)
        Me.ribBtnOutputFeatureLines.Name = "ribBtnOutputFeatureLines"
        Me.ribBtnOutputFeatureLines.SmallImage = CType(resources.GetObject("ribBtnOutputFeatureLines.SmallImage"), System.Drawing.Image)
        Me.ribBtnOutputFeatureLines.Text = "Export Feature Lines"
        Me.ribBtnOutputFeatureLines.Visible = False
        '
        'ribBtnExportC3DSurface
        '
        Me.ribBtnExportC3DSurface.Image = CType(resources.GetObject("ribBtnExportC3DSurface.Image"), System.Drawing.Image)
        Me.ribBtnExportC3DSurface.LargeImage = CType(resources.GetObject("ribBtnExportC3DSurface.LargeImage"), System.Drawing.Image)
        Me.ribBtnExportC3DSurface.MinimumSize = New System.Drawing.Size(100, 0)
        Me.ribBtnExportC3DSurface.Name = "ribBtnExportC3DSurface"
        Me.ribBtnExportC3DSurface.SmallImage = CType(resources.GetObject("ribBtnExportC3DSurface.SmallImage"), System.Drawing.Image)
        Me.ribBtnExportC3DSurface.Text = "Export Civil 3D Surface"
        Me.ribBtnExportC3DSurface.Visible = False
        '
        'RibbonTab3
        '
        Me.RibbonTab3.Name = "RibbonTab3"
        Me.RibbonTab3.Panels.Add(Me.RibbonPanel1)
        Me.RibbonTab3.Text = "Settings"
        Me.RibbonTab3.Visible = False
        '
        'RibbonPanel1
        '
        Me.RibbonPanel1.ButtonMoreVisible = False
        Me.RibbonPanel1.Items.Add(Me.ribBtnStyleManager)
        Me.RibbonPanel1.Items.Add(Me.ribBtnSubgradeSectionStyles)
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Text = "Styles"
        '
        'ribBtnStyleManager
        '
        Me.ribBtnStyleManager.Image = CType(resources.GetObject("ribBtnStyleManager.Image"), System.Drawing.Image)
        Me.ribBtnStyleManager.LargeImage = CType(resources.GetObject("ribBtnStyleManager.LargeImage"), System.Drawing.Image)
        Me.ribBtnStyleManager.MaximumSize = New System.Drawing.Size(100, 70)
        Me.ribBtnStyleManager.MinimumSize = New System.Drawing.Size(70, 0)
        Me.ribBtnStyleManager.Name = "ribBtnStyleManager"
        Me.ribBtnStyleManager.SmallImage = CType(resources.GetObject("ribBtnStyleManager.SmallImage"), System.Drawing.Image)
        Me.ribBtnStyleManager.Text = "Display Manager"
        '
        'ribBtnSubgradeSectionStyles
        '
        Me.ribBtnSubgradeSectionStyles.Image = CType(resources.GetObject("ribBtnSubgradeSectionStyles.Image"), System.Drawing.Image)
        Me.ribBtnSubgradeSectionStyles.LargeImage = CType(resources.GetObject("ribBtnSubgradeSectionStyles.LargeImage"), System.Drawing.Image)
        Me.ribBtnSubgradeSectionStyles.MaximumSize = New System.Drawing.Size(70, 70)
        Me.ribBtnSubgradeSectionStyles.Name = "ribBtnSubgradeSectionStyles"
        Me.ribBtnSubgradeSectionStyles.SmallImage = CType(resources.GetObject("ribBtnSubgradeSectionStyles.SmallImage"), System.Drawing.Image)
        Me.ribBtnSubgradeSectionStyles.Text = "Section Styles"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Panel1Collapsed = True
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Model1)
        Me.SplitContainer2.Size = New System.Drawing.Size(1383, 557)
        Me.SplitContainer2.SplitterDistance = 235
        Me.SplitContainer2.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerticalGradingEditorToolStripMenuItem, Me.DisplayCrossSectionToolStripMenuItem, Me.ToolStripSeparator1, Me.ToolStripMenuItem8, Me.SubgradeVariationEditorToolStripMenuItem, Me.ToolStripSeparator2, Me.ToolStripMenuItem4})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(212, 126)
        '
        'VerticalGradingEditorToolStripMenuItem
        '
        Me.VerticalGradingEditorToolStripMenuItem.Image = My.Resources.Resources.OpenVerticalGradingWindow16x16
        Me.VerticalGradingEditorToolStripMenuItem.Name = "VerticalGradingEditorToolStripMenuItem"
        Me.VerticalGradingEditorToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.VerticalGradingEditorToolStripMenuItem.Text = "Vertical Grading Editor"
        '
        'DisplayCrossSectionToolStripMenuItem
        '
        Me.DisplayCrossSectionToolStripMenuItem.Image = My.Resources.Resources.Open_Cross_Section_Window16x161
        Me.DisplayCrossSectionToolStripMenuItem.Name = "DisplayCrossSectionToolStripMenuItem"
        Me.DisplayCrossSectionToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.DisplayCrossSectionToolStripMenuItem.Text = "Display Cross Section"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(208, 6)
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Image = CType(resources.GetObject("ToolStripMenuItem8.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(211, 22)
        Me.ToolStripMenuItem8.Text = "Open Section Design Data"
        '
        'SubgradeVariationEditorToolStripMenuItem
        '
        Me.SubgradeVariationEditorToolStripMenuItem.Image = CType(resources.GetObject("SubgradeVariationEditorToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SubgradeVariationEditorToolStripMenuItem.Name = "SubgradeVariationEditorToolStripMenuItem"
        Me.SubgradeVariationEditorToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.SubgradeVariationEditorToolStripMenuItem.Text = "Subgrade Variation Editor"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(208, 6)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = My.Resources.Resources.Volume16x16
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(211, 22)
        Me.ToolStripMenuItem4.Text = "Display Volumes"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WaterDropToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(160, 26)
        '
        'WaterDropToolStripMenuItem
        '
        Me.WaterDropToolStripMenuItem.Image = My.Resources.Resources.Waterdrop16x16
        Me.WaterDropToolStripMenuItem.Name = "WaterDropToolStripMenuItem"
        Me.WaterDropToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.WaterDropToolStripMenuItem.Text = "Add Water Drop"
        '
        'RibbonButton3
        '
        Me.RibbonButton3.Image = My.Resources.Resources.gen_Next1
        Me.RibbonButton3.LargeImage = My.Resources.Resources.gen_Next1
        Me.RibbonButton3.MaximumSize = New System.Drawing.Size(70, 50)
        Me.RibbonButton3.MinimumSize = New System.Drawing.Size(70, 70)
        Me.RibbonButton3.Name = "RibbonButton3"
        Me.RibbonButton3.SmallImage = CType(resources.GetObject("RibbonButton3.SmallImage"), System.Drawing.Image)
        Me.RibbonButton3.Text = "Next Chainage"
        '
        'Model1
        '
        Me.Model1.AmbientLight = System.Drawing.Color.White
        Me.Model1.AntiAliasing = True
        Me.Model1.AskForAntiAliasing = True
        Me.Model1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Model1.DefaultColor = System.Drawing.Color.LightGray
        Me.Model1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Model1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Model1.KeepSceneUpright = False
        LightSettings5.LinearAttenuation = 0R
        Me.Model1.Light1 = LightSettings5
        LightSettings6.LinearAttenuation = 0R
        Me.Model1.Light2 = LightSettings6
        LightSettings7.LinearAttenuation = 0R
        Me.Model1.Light3 = LightSettings7
        Me.Model1.Location = New System.Drawing.Point(0, 0)
        Me.Model1.Name = "Model1"
        Me.Model1.ProgressBar = ProgressBar7
        Me.Model1.Rendered = RenderedDisplayMode1
        Me.Model1.SelectionColor = System.Drawing.Color.OrangeRed
        Me.Model1.SelectionLineWeightScaleFactor = 5.0!
        Me.Model1.Size = New System.Drawing.Size(1383, 557)
        Me.Model1.TabIndex = 6
        Me.Model1.Text = "model1"
        OriginSymbol2.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CoordinateSystemIcon4.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Viewport9.CoordinateSystemIcon = CoordinateSystemIcon4
        Viewport9.Legends = New devDept.Eyeshot.Control.Legend(-1) {}
        ViewCubeIcon7.Font = Nothing
        ViewCubeIcon7.InitialRotation = New devDept.Geometry.Quaternion(0R, 0R, 0R, 1R)
        Viewport9.ViewCubeIcon = ViewCubeIcon7
        Me.Model1.Viewports.Add(Viewport9)
        '
        'RibbonButton9
        '
        Me.RibbonButton9.Image = CType(resources.GetObject("RibbonButton9.Image"), System.Drawing.Image)
        Me.RibbonButton9.LargeImage = CType(resources.GetObject("RibbonButton9.LargeImage"), System.Drawing.Image)
        Me.RibbonButton9.MaximumSize = New System.Drawing.Size(70, 70)
        Me.RibbonButton9.Name = "RibbonButton9"
        Me.RibbonButton9.SmallImage = CType(resources.GetObject("RibbonButton9.SmallImage"), System.Drawing.Image)
        Me.RibbonButton9.Text = "Section Styles"
        '
        'btnDisplayManager
        '
        Me.btnDisplayManager.Image = CType(resources.GetObject("btnDisplayManager.Image"), System.Drawing.Image)
        Me.btnDisplayManager.LargeImage = CType(resources.GetObject("btnDisplayManager.LargeImage"), System.Drawing.Image)
        Me.btnDisplayManager.MaximumSize = New System.Drawing.Size(100, 70)
        Me.btnDisplayManager.MinimumSize = New System.Drawing.Size(70, 0)
        Me.btnDisplayManager.Name = "btnDisplayManager"
        Me.btnDisplayManager.SmallImage = CType(resources.GetObject("btnDisplayManager.SmallImage"), System.Drawing.Image)
        Me.btnDisplayManager.Text = "Display Manager"
        '
        'RibbonSeparator7
        '
        Me.RibbonSeparator7.Name = "RibbonSeparator7"
        '
        'RibbonPanel13
        '
        Me.RibbonPanel13.ButtonMoreEnabled = False
        Me.RibbonPanel13.ButtonMoreVisible = False
        Me.RibbonPanel13.Items.Add(Me.btnEditSectionStyles)
        Me.RibbonPanel13.Name = "RibbonPanel13"
        Me.RibbonPanel13.Text = "Styles"
        '
        'btnEditSectionStyles
        '
        Me.btnEditSectionStyles.Image = CType(resources.GetObject("btnEditSectionStyles.Image"), System.Drawing.Image)
        Me.btnEditSectionStyles.LargeImage = CType(resources.GetObject("btnEditSectionStyles.LargeImage"), System.Drawing.Image)
        Me.btnEditSectionStyles.MaximumSize = New System.Drawing.Size(70, 70)
        Me.btnEditSectionStyles.MinimumSize = New System.Drawing.Size(70, 0)
        Me.btnEditSectionStyles.Name = "btnEditSectionStyles"
        Me.btnEditSectionStyles.SmallImage = CType(resources.GetObject("btnEditSectionStyles.SmallImage"), System.Drawing.Image)
        Me.btnEditSectionStyles.Text = "Section Styles"
        '
        'AJEBfrmSubgradeEditor
        '
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1383, 690)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "AJEBfrmSubgradeEditor"
        Me.Text = "Subgrade Model Manager"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        CType(Me.Model1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
