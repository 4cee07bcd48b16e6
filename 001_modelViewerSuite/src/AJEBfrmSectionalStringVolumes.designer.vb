Partial Class AJEBfrmSectionalStringVolumes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmSectionalStringVolumes))
        Dim CancelToolBarButton1 As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", devDept.Eyeshot.Control.ToolBarButton.styleType.Button, True, True)
        Dim ProgressBar1 As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(devDept.Eyeshot.Control.ProgressBar.styleType.ProgressBarWithValue, 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CancelToolBarButton1, False, 0.1R, 0.333R, True)
        Dim BackgroundSettings1 As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(devDept.Graphics.backgroundStyleType.GradientVertical, System.Drawing.Color.DeepSkyBlue, System.Drawing.Color.DodgerBlue, System.Drawing.Color.Black, 0.75R, Nothing, devDept.Eyeshot.colorThemeType.Default, 0.33R)
        Dim Camera1 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(-1.5363961191532033E-14R, 2.043464660644574R, 47.5965649485588R), 97.2579046487809R, New devDept.Geometry.Quaternion(0.5000000000000001R, 0.5000000000000001R, 0.5000000000000001R, 0.5000000000000001R), devDept.Eyeshot.projectionType.Perspective, 40.0R, 1.4721382197567532R, False, 0.001R)
        Dim MagnifyingGlassToolBarButton1 As devDept.Eyeshot.Control.MagnifyingGlassToolBarButton = New devDept.Eyeshot.Control.MagnifyingGlassToolBarButton("Magnifying Glass", devDept.Eyeshot.Control.ToolBarButton.styleType.Button, True, True)
        Dim ZoomWindowToolBarButton1 As devDept.Eyeshot.Control.ZoomWindowToolBarButton = New devDept.Eyeshot.Control.ZoomWindowToolBarButton("Zoom Window", devDept.Eyeshot.Control.ToolBarButton.styleType.Button, True, True)
        Dim ZoomToolBarButton1 As devDept.Eyeshot.Control.ZoomToolBarButton = New devDept.Eyeshot.Control.ZoomToolBarButton("Zoom", devDept.Eyeshot.Control.ToolBarButton.styleType.Button, True, True)
        Dim PanToolBarButton1 As devDept.Eyeshot.Control.PanToolBarButton = New devDept.Eyeshot.Control.PanToolBarButton("Pan", devDept.Eyeshot.Control.ToolBarButton.styleType.Button, True, True)
        Dim ZoomFitToolBarButton1 As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", devDept.Eyeshot.Control.ToolBarButton.styleType.SplitToggle, True, True)
        Dim ToolBar1 As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(devDept.Eyeshot.Control.ToolBar.positionType.HorizontalTopCenter, True, New devDept.Eyeshot.Control.ToolBarButton() {MagnifyingGlassToolBarButton1, ZoomWindowToolBarButton1, ZoomToolBarButton1, PanToolBarButton1, ZoomFitToolBarButton1}, 5, 0, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R)
        Dim Legend1 As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0.0R, 100.0R, "Title", "Subtitle", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", System.Drawing.Color.Transparent, System.Drawing.Color.Black, System.Drawing.Color.Black, Nothing, Nothing, New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}, True, False)
        Dim Histogram1 As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", System.Drawing.Color.Blue, System.Drawing.Color.Gray, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid1 As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(New devDept.Geometry.Point2D(-100.0R, -100.0R), New devDept.Geometry.Point2D(100.0R, 100.0R), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 0.0R, 1.0R)), System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), False, False, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
        Dim OriginSymbol1 As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, devDept.Eyeshot.Control.originSymbolStyleType.Ball, New System.Drawing.Font("Segoe UI", 9.0!), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings1 As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.None), 10.0R, False, 1.0R, devDept.Eyeshot.rotationType.Trackball, devDept.Eyeshot.rotationCenterType.SceneBarycenter, New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings1 As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Shift), 25, True, devDept.Eyeshot.zoomStyleType.Fill, False, 1.0R, System.Drawing.Color.Empty, devDept.Eyeshot.Camera.perspectiveFitType.Horizontal, False, 10, True)
        Dim PanSettings1 As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Control), 25, True)
        Dim NavigationSettings1 As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(devDept.Eyeshot.Camera.navigationType.Examine, New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Left, devDept.Eyeshot.Control.modifierKeys.None), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon1 As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("Segoe UI", 9.0!), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, devDept.Eyeshot.Control.coordinateSystemPositionType.BottomLeft, 37, Nothing, False)
        Dim ViewCubeIcon1 As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(devDept.Eyeshot.Control.coordinateSystemPositionType.TopRight, False, System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(60, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), CChar("S"), CChar("N"), CChar("W"), CChar("E"), True, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, New devDept.Geometry.Quaternion(0.0R, 0.0R, 0.0R, 1.0R), True)
        Dim ScaleBar1 As devDept.Eyeshot.Control.ScaleBar = New devDept.Eyeshot.Control.ScaleBar(False, System.Drawing.Color.Black, System.Drawing.Color.White, System.Drawing.Color.Black, "{0:+0.###;-0.###;0}", False)
        Dim Viewport1 As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(1209, 354), BackgroundSettings1, Camera1, New devDept.Eyeshot.Control.ToolBar() {ToolBar1}, New devDept.Eyeshot.Control.Legend() {Legend1}, Histogram1, devDept.Eyeshot.displayType.Flat, True, False, False, New devDept.Eyeshot.Control.Grid() {Grid1}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol1}, False, RotateSettings1, ZoomSettings1, PanSettings1, NavigationSettings1, CoordinateSystemIcon1, ViewCubeIcon1, devDept.Eyeshot.viewType.Dimetric, ScaleBar1)
        SplitContainer1 = New SplitContainer()
        SplitContainer3 = New SplitContainer()
        btnSetIncludesUsingModel = New Button()
        cboModels = New ComboBox()
        btnOpenState = New Button()
        btnSaveState = New Button()
        TreeView1 = New TreeView()
        txtModelTotals = New TextBox()
        SplitContainer2 = New SplitContainer()
        TabControl1 = New TabControl()
        TabPage1 = New TabPage()
        SplitContainer4 = New SplitContainer()
        dgvSectionResults = New DataGridView()
        Column1 = New DataGridViewTextBoxColumn()
        Column3 = New DataGridViewTextBoxColumn()
        Column4 = New DataGridViewTextBoxColumn()
        Column5 = New DataGridViewTextBoxColumn()
        Column6 = New DataGridViewTextBoxColumn()
        Column11 = New DataGridViewTextBoxColumn()
        Column12 = New DataGridViewTextBoxColumn()
        Column7 = New DataGridViewTextBoxColumn()
        txtTotalStripping = New TextBox()
        Label10 = New Label()
        btnSectionViewer1 = New Button()
        chkAutoUpdate = New CheckBox()
        btnPickChainage = New Button()
        btnRecalculateAll = New Button()
        txtNetVolume = New TextBox()
        Label7 = New Label()
        txtTotalFill = New TextBox()
        Label6 = New Label()
        txtTotalCut = New TextBox()
        Label5 = New Label()
        btnRecalculate = New Button()
        TabPage2 = New TabPage()
        dgvMaterialSectionResults = New DataGridView()
        TabPage7 = New TabPage()
        dgvMaterialTotals = New DataGridView()
        TabPage6 = New TabPage()
        chkClipSubgradeAtExtents = New CheckBox()
        btnLoadSectionExtents = New Button()
        btnSaveSectionExtents = New Button()
        btnRecalc3 = New Button()
        btnDeleteExtentRange = New Button()
        btnAddExtentRange = New Button()
        dgvExtents = New DataGridView()
        DataGridViewTextBoxColumn6 = New DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn7 = New DataGridViewTextBoxColumn()
        Column10 = New DataGridViewComboBoxColumn()
        DataGridViewComboBoxColumn3 = New DataGridViewComboBoxColumn()
        DataGridViewComboBoxColumn4 = New DataGridViewComboBoxColumn()
        Column2 = New DataGridViewComboBoxColumn()
        Column8 = New DataGridViewComboBoxColumn()
        Column9 = New DataGridViewTextBoxColumn()
        TabPage3 = New TabPage()
        btnAddDefaults = New Button()
        btnRecalc2 = New Button()
        btnOpen = New Button()
        btnSave = New Button()
        btnDelete = New Button()
        btnAdd = New Button()
        dgvExtensionAndResolveOptions = New DataGridView()
        DataGridViewTextBoxColumn1 = New DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn2 = New DataGridViewTextBoxColumn()
        Column13 = New DataGridViewComboBoxColumn()
        DataGridViewComboBoxColumn1 = New DataGridViewComboBoxColumn()
        DataGridViewComboBoxColumn2 = New DataGridViewComboBoxColumn()
        DataGridViewTextBoxColumn3 = New DataGridViewTextBoxColumn()
        DataGridViewCheckBoxColumn1 = New DataGridViewCheckBoxColumn()
        DataGridViewTextBoxColumn4 = New DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn5 = New DataGridViewTextBoxColumn()
        TabPage5 = New TabPage()
        GroupBox9 = New GroupBox()
        btnSectionViewer = New Button()
        GroupBox8 = New GroupBox()
        btnCADTableMaterialTotals = New Button()
        btnCADTableMaterials = New Button()
        btnCADTableSections = New Button()
        GroupBox7 = New GroupBox()
        txtTriangleLength = New TextBox()
        Label8 = New Label()
        chkBoundaryRetraction = New CheckBox()
        btnOutputSurface = New Button()
        GroupBox3 = New GroupBox()
        btnOutput3dPolylinesDesignPoints = New Button()
        btnOutput3dPolylines = New Button()
        GroupBox2 = New GroupBox()
        btnOutput2dPolylinesDesignPoints = New Button()
        btnOutput2dPolylines = New Button()
        GroupBox6 = New GroupBox()
        btnExportDesignPointsCogo = New Button()
        btnExportSubbaseCogoPoints = New Button()
        GroupBox5 = New GroupBox()
        btnExportMaterialTotals = New Button()
        btnExportMaterials = New Button()
        btnExportSections = New Button()
        TabPage4 = New TabPage()
        GroupBox4 = New GroupBox()
        chkShowDesignFillLine = New CheckBox()
        chkShowDesignCodes = New CheckBox()
        chkShowSubgradeLine = New CheckBox()
        cboVE = New ComboBox()
        Label27 = New Label()
        chkShowSubgrade = New CheckBox()
        chkShowPolygons = New CheckBox()
        GroupBox1 = New GroupBox()
        chkLevelOffsetStripping = New CheckBox()
        chkUseSecondaryBaseSurface = New CheckBox()
        cboBaseSurfaceFillSituations = New ComboBox()
        Label9 = New Label()
        btnEditSectionList = New Button()
        cboSectionsList = New ComboBox()
        Label4 = New Label()
        chkTrimAtIntersections = New CheckBox()
        chkApplyCurvatureCorrection = New CheckBox()
        cboBaseSurface = New ComboBox()
        Label3 = New Label()
        txtEndChainage = New TextBox()
        Label2 = New Label()
        txtStartChainage = New TextBox()
        Label1 = New Label()
        Design1 = New devDept.Eyeshot.Control.Design()
        CType(SplitContainer1, ComponentModel.ISupportInitialize).BeginInit()
        SplitContainer1.Panel1.SuspendLayout()
        SplitContainer1.Panel2.SuspendLayout()
        SplitContainer1.SuspendLayout()
        CType(SplitContainer3, ComponentModel.ISupportInitialize).BeginInit()
        SplitContainer3.Panel1.SuspendLayout()
        SplitContainer3.Panel2.SuspendLayout()
        SplitContainer3.SuspendLayout()
        CType(SplitContainer2, ComponentModel.ISupportInitialize).BeginInit()
        SplitContainer2.Panel1.SuspendLayout()
        SplitContainer2.Panel2.SuspendLayout()
        SplitContainer2.SuspendLayout()
        TabControl1.SuspendLayout()
        TabPage1.SuspendLayout()
        CType(SplitContainer4, ComponentModel.ISupportInitialize).BeginInit()
        SplitContainer4.Panel1.SuspendLayout()
        SplitContainer4.Panel2.SuspendLayout()
        SplitContainer4.SuspendLayout()
        CType(dgvSectionResults, ComponentModel.ISupportInitialize).BeginInit()
        TabPage2.SuspendLayout()
        CType(dgvMaterialSectionResults, ComponentModel.ISupportInitialize).BeginInit()
        TabPage7.SuspendLayout()
        CType(dgvMaterialTotals, ComponentModel.ISupportInitialize).BeginInit()
        TabPage6.SuspendLayout()
        CType(dgvExtents, ComponentModel.ISupportInitialize).BeginInit()
        TabPage3.SuspendLayout()
        CType(dgvExtensionAndResolveOptions, ComponentModel.ISupportInitialize).BeginInit()
        TabPage5.SuspendLayout()
        GroupBox9.SuspendLayout()
        GroupBox8.SuspendLayout()
        GroupBox7.SuspendLayout()
        GroupBox3.SuspendLayout()
        GroupBox2.SuspendLayout()
        GroupBox6.SuspendLayout()
        GroupBox5.SuspendLayout()
        TabPage4.SuspendLayout()
        GroupBox4.SuspendLayout()
        GroupBox1.SuspendLayout()
        CType(Design1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' SplitContainer1
        SplitContainer1.Dock = DockStyle.Fill
        SplitContainer1.FixedPanel = FixedPanel.Panel1
        SplitContainer1.Location = New Point(0, 0)
        SplitContainer1.Name = "SplitContainer1"
        ' SplitContainer1.Panel1
        SplitContainer1.Panel1.Controls.Add(SplitContainer3)
        ' SplitContainer1.Panel2
        SplitContainer1.Panel2.Controls.Add(SplitContainer2)
        SplitContainer1.Size = New Size(1503, 842)
        SplitContainer1.SplitterDistance = 290
        SplitContainer1.TabIndex = 0
        ' SplitContainer3
        SplitContainer3.Dock = DockStyle.Fill
        SplitContainer3.FixedPanel = FixedPanel.Panel2
        SplitContainer3.Location = New Point(0, 0)
        SplitContainer3.Name = "SplitContainer3"
        SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        ' SplitContainer3.Panel1
        SplitContainer3.Panel1.Controls.Add(btnSetIncludesUsingModel)
        SplitContainer3.Panel1.Controls.Add(cboModels)
        SplitContainer3.Panel1.Controls.Add(btnOpenState)
        SplitContainer3.Panel1.Controls.Add(btnSaveState)
        SplitContainer3.Panel1.Controls.Add(TreeView1)
        ' SplitContainer3.Panel2
        SplitContainer3.Panel2.Controls.Add(txtModelTotals)
        SplitContainer3.Size = New Size(290, 842)
        SplitContainer3.SplitterDistance = 697
        SplitContainer3.TabIndex = 1
        ' btnSetIncludesUsingModel
        btnSetIncludesUsingModel.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        btnSetIncludesUsingModel.Location = New Point(14, 39)
        btnSetIncludesUsingModel.Name = "btnSetIncludesUsingModel"
        btnSetIncludesUsingModel.Size = New Size(263, 29)
        btnSetIncludesUsingModel.TabIndex = 17
        btnSetIncludesUsingModel.Text = "Apply Model Includes"
        btnSetIncludesUsingModel.UseVisualStyleBackColor = True
        ' cboModels
        cboModels.DropDownStyle = ComboBoxStyle.DropDownList
        cboModels.Font = New Font("Segoe UI Semibold", 9F)
        cboModels.FormattingEnabled = True
        cboModels.Location = New Point(12, 11)
        cboModels.Name = "cboModels"
        cboModels.Size = New Size(193, 23)
        cboModels.TabIndex = 16
        ' btnOpenState
        btnOpenState.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnOpenState.Image = CType(resources.GetObject("btnOpenState.Image"), Image)
        btnOpenState.Location = New Point(211, 8)
        btnOpenState.Name = "btnOpenState"
        btnOpenState.Size = New Size(34, 27)
        btnOpenState.TabIndex = 15
        btnOpenState.UseVisualStyleBackColor = True
        ' btnSaveState
        btnSaveState.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnSaveState.Image = CType(resources.GetObject("btnSaveState.Image"), Image)
        btnSaveState.Location = New Point(247, 8)
        btnSaveState.Name = "btnSaveState"
        btnSaveState.Size = New Size(34, 27)
        btnSaveState.TabIndex = 14
        btnSaveState.UseVisualStyleBackColor = True
        ' TreeView1
        TreeView1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        TreeView1.CheckBoxes = True
        TreeView1.Location = New Point(0, 74)
        TreeView1.Name = "TreeView1"
        TreeView1.Size = New Size(290, 623)
        TreeView1.TabIndex = 0
        ' txtModelTotals
        txtModelTotals.Dock = DockStyle.Fill
        txtModelTotals.Font = New Font("Segoe UI Semibold", 9.75F)
        txtModelTotals.Location = New Point(0, 0)
        txtModelTotals.Multiline = True
        txtModelTotals.Name = "txtModelTotals"
        txtModelTotals.ReadOnly = True
        txtModelTotals.Size = New Size(290, 141)
        txtModelTotals.TabIndex = 0
        ' SplitContainer2
        SplitContainer2.Dock = DockStyle.Fill
        SplitContainer2.Location = New Point(0, 0)
        SplitContainer2.Name = "SplitContainer2"
        SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        ' SplitContainer2.Panel1
        SplitContainer2.Panel1.Controls.Add(TabControl1)
        ' SplitContainer2.Panel2
        SplitContainer2.Panel2.Controls.Add(Design1)
        SplitContainer2.Size = New Size(1209, 842)
        SplitContainer2.SplitterDistance = 484
        SplitContainer2.TabIndex = 0
        ' TabControl1
        TabControl1.Controls.Add(TabPage1)
        TabControl1.Controls.Add(TabPage2)
        TabControl1.Controls.Add(TabPage7)
        TabControl1.Controls.Add(TabPage6)
        TabControl1.Controls.Add(TabPage3)
        TabControl1.Controls.Add(TabPage5)
        TabControl1.Controls.Add(TabPage4)
        TabControl1.Dock = DockStyle.Fill
        TabControl1.Location = New Point(0, 0)
        TabControl1.Name = "TabControl1"
        TabControl1.SelectedIndex = 0
        TabControl1.Size = New Size(1209, 484)
        TabControl1.TabIndex = 0
        ' TabPage1
        TabPage1.Controls.Add(SplitContainer4)
        TabPage1.Location = New Point(4, 24)
        TabPage1.Name = "TabPage1"
        TabPage1.Padding = New Padding(3)
        TabPage1.Size = New Size(1201, 456)
        TabPage1.TabIndex = 0
        TabPage1.Text = "Sections"
        TabPage1.UseVisualStyleBackColor = True
        ' SplitContainer4
        SplitContainer4.Dock = DockStyle.Fill
        SplitContainer4.FixedPanel = FixedPanel.Panel2
        SplitContainer4.Location = New Point(3, 3)
        SplitContainer4.Name = "SplitContainer4"
        SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        ' SplitContainer4.Panel1
        SplitContainer4.Panel1.Controls.Add(dgvSectionResults)
        ' SplitContainer4.Panel2
        SplitContainer4.Panel2.Controls.Add(txtTotalStripping)
        SplitContainer4.Panel2.Controls.Add(Label10)
        SplitContainer4.Panel2.Controls.Add(btnSectionViewer1)
        SplitContainer4.Panel2.Controls.Add(chkAutoUpdate)
        SplitContainer4.Panel2.Controls.Add(btnPickChainage)
        SplitContainer4.Panel2.Controls.Add(btnRecalculateAll)
        SplitContainer4.Panel2.Controls.Add(txtNetVolume)
        SplitContainer4.Panel2.Controls.Add(Label7)
        SplitContainer4.Panel2.Controls.Add(txtTotalFill)
        SplitContainer4.Panel2.Controls.Add(Label6)
        SplitContainer4.Panel2.Controls.Add(txtTotalCut)
        SplitContainer4.Panel2.Controls.Add(Label5)
        SplitContainer4.Panel2.Controls.Add(btnRecalculate)
        SplitContainer4.Size = New Size(1195, 450)
        SplitContainer4.SplitterDistance = 375
        SplitContainer4.TabIndex = 0
        ' dgvSectionResults
        dgvSectionResults.AllowUserToAddRows = False
        dgvSectionResults.AllowUserToDeleteRows = False
        dgvSectionResults.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        dgvSectionResults.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvSectionResults.Columns.AddRange(New DataGridViewColumn() {Column1, Column3, Column4, Column5, Column6, Column11, Column12, Column7})
        dgvSectionResults.Dock = DockStyle.Fill
        dgvSectionResults.Location = New Point(0, 0)
        dgvSectionResults.MultiSelect = False
        dgvSectionResults.Name = "dgvSectionResults"
        dgvSectionResults.RowHeadersVisible = False
        dgvSectionResults.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvSectionResults.Size = New Size(1195, 375)
        dgvSectionResults.TabIndex = 0
        ' Column1
        Column1.FillWeight = 60.913704F
        Column1.HeaderText = "Section"
        Column1.Name = "Column1"
        Column1.ReadOnly = True
        Column1.SortMode = DataGridViewColumnSortMode.NotSortable
        ' Column3
        Column3.FillWeight = 107.817245F
        Column3.HeaderText = "Cut Area"
        Column3.Name = "Column3"
        Column3.ReadOnly = True
        Column3.SortMode = DataGridViewColumnSortMode.NotSortable
        ' Column4
        Column4.FillWeight = 107.817245F
        Column4.HeaderText = "Cut Volume"
        Column4.Name = "Column4"
        Column4.ReadOnly = True
        Column4.SortMode = DataGridViewColumnSortMode.NotSortable
        ' Column5
        Column5.FillWeight = 107.817245F
        Column5.HeaderText = "Fill Area"
        Column5.Name = "Column5"
        Column5.ReadOnly = True
        Column5.SortMode = DataGridViewColumnSortMode.NotSortable
        ' Column6
        Column6.FillWeight = 107.817245F
        Column6.HeaderText = "Fill Volume"
        Column6.Name = "Column6"
        Column6.ReadOnly = True
        Column6.SortMode = DataGridViewColumnSortMode.NotSortable
        ' Column11
        Column11.HeaderText = "Stripping Area"
        Column11.Name = "Column11"
        Column11.ReadOnly = True
        ' Column12
        Column12.HeaderText = "Stripping Volume"
        Column12.Name = "Column12"
        Column12.ReadOnly = True
        ' Column7
        Column7.FillWeight = 107.817245F
        Column7.HeaderText = "Cumulative Volume"
        Column7.Name = "Column7"
        Column7.ReadOnly = True
        Column7.SortMode = DataGridViewColumnSortMode.NotSortable
        ' txtTotalStripping
        txtTotalStripping.BackColor = SystemColors.ButtonFace
        txtTotalStripping.Font = New Font("Segoe UI", 9F, FontStyle.Italic)
        txtTotalStripping.Location = New Point(283, 9)
        txtTotalStripping.Name = "txtTotalStripping"
        txtTotalStripping.ReadOnly = True
        txtTotalStripping.Size = New Size(118, 23)
        txtTotalStripping.TabIndex = 13
        txtTotalStripping.TextAlign = HorizontalAlignment.Center
        ' Label10
        Label10.AutoSize = True
        Label10.Font = New Font("Segoe UI", 9F, FontStyle.Italic)
        Label10.Location = New Point(211, 12)
        Label10.Name = "Label10"
        Label10.Size = New Size(58, 15)
        Label10.TabIndex = 12
        Label10.Text = "Stripping:"
        ' btnSectionViewer1
        btnSectionViewer1.Anchor = AnchorStyles.Right
        btnSectionViewer1.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        btnSectionViewer1.Image = CType(resources.GetObject("btnSectionViewer1.Image"), Image)
        btnSectionViewer1.ImageAlign = ContentAlignment.MiddleLeft
        btnSectionViewer1.Location = New Point(927, 34)
        btnSectionViewer1.Name = "btnSectionViewer1"
        btnSectionViewer1.Size = New Size(111, 27)
        btnSectionViewer1.TabIndex = 11
        btnSectionViewer1.Text = "Viewer"
        btnSectionViewer1.UseVisualStyleBackColor = True
        ' chkAutoUpdate
        chkAutoUpdate.Anchor = AnchorStyles.Right
        chkAutoUpdate.AutoSize = True
        chkAutoUpdate.Checked = True
        chkAutoUpdate.CheckState = CheckState.Checked
        chkAutoUpdate.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        chkAutoUpdate.Location = New Point(958, 12)
        chkAutoUpdate.Name = "chkAutoUpdate"
        chkAutoUpdate.Size = New Size(80, 19)
        chkAutoUpdate.TabIndex = 10
        chkAutoUpdate.Text = "Automatic"
        chkAutoUpdate.UseVisualStyleBackColor = True
        ' btnPickChainage
        btnPickChainage.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        btnPickChainage.Image = My.Resources.Resources.PickFromDrawing
        btnPickChainage.ImageAlign = ContentAlignment.MiddleLeft
        btnPickChainage.Location = New Point(407, 21)
        btnPickChainage.Name = "btnPickChainage"
        btnPickChainage.Size = New Size(29, 25)
        btnPickChainage.TabIndex = 9
        btnPickChainage.TextAlign = ContentAlignment.MiddleRight
        btnPickChainage.UseVisualStyleBackColor = True
        ' btnRecalculateAll
        btnRecalculateAll.Anchor = AnchorStyles.Right
        btnRecalculateAll.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        btnRecalculateAll.Image = My.Resources.Resources.l_VGE_RefreshScreen
        btnRecalculateAll.ImageAlign = ContentAlignment.MiddleLeft
        btnRecalculateAll.Location = New Point(1044, 34)
        btnRecalculateAll.Name = "btnRecalculateAll"
        btnRecalculateAll.Size = New Size(146, 29)
        btnRecalculateAll.TabIndex = 8
        btnRecalculateAll.Text = "Calculate All"
        btnRecalculateAll.UseVisualStyleBackColor = True
        ' txtNetVolume
        txtNetVolume.BackColor = SystemColors.ButtonFace
        txtNetVolume.Font = New Font("Segoe UI Semibold", 9F)
        txtNetVolume.Location = New Point(283, 38)
        txtNetVolume.Name = "txtNetVolume"
        txtNetVolume.ReadOnly = True
        txtNetVolume.Size = New Size(118, 23)
        txtNetVolume.TabIndex = 7
        txtNetVolume.TextAlign = HorizontalAlignment.Center
        ' Label7
        Label7.AutoSize = True
        Label7.Font = New Font("Segoe UI Semibold", 9F)
        Label7.Location = New Point(211, 41)
        Label7.Name = "Label7"
        Label7.Size = New Size(29, 15)
        Label7.TabIndex = 6
        Label7.Text = "Net:"
        ' txtTotalFill
        txtTotalFill.BackColor = SystemColors.ButtonFace
        txtTotalFill.Font = New Font("Segoe UI Semibold", 9F)
        txtTotalFill.Location = New Point(84, 38)
        txtTotalFill.Name = "txtTotalFill"
        txtTotalFill.ReadOnly = True
        txtTotalFill.Size = New Size(118, 23)
        txtTotalFill.TabIndex = 5
        txtTotalFill.TextAlign = HorizontalAlignment.Center
        ' Label6
        Label6.AutoSize = True
        Label6.Font = New Font("Segoe UI Semibold", 9F)
        Label6.Location = New Point(12, 41)
        Label6.Name = "Label6"
        Label6.Size = New Size(54, 15)
        Label6.TabIndex = 4
        Label6.Text = "Total Fill:"
        ' txtTotalCut
        txtTotalCut.BackColor = SystemColors.ButtonFace
        txtTotalCut.Font = New Font("Segoe UI Semibold", 9F)
        txtTotalCut.Location = New Point(84, 9)
        txtTotalCut.Name = "txtTotalCut"
        txtTotalCut.ReadOnly = True
        txtTotalCut.Size = New Size(118, 23)
        txtTotalCut.TabIndex = 3
        txtTotalCut.TextAlign = HorizontalAlignment.Center
        ' Label5
        Label5.AutoSize = True
        Label5.Font = New Font("Segoe UI Semibold", 9F)
        Label5.Location = New Point(12, 12)
        Label5.Name = "Label5"
        Label5.Size = New Size(57, 15)
        Label5.TabIndex = 1
        Label5.Text = "Total Cut:"
        ' btnRecalculate
        btnRecalculate.Anchor = AnchorStyles.Right
        btnRecalculate.Font = New Font("Segoe UI Semibold", 9F)
        btnRecalculate.Image = My.Resources.Resources.l_VGE_RefreshScreen
        btnRecalculate.ImageAlign = ContentAlignment.MiddleLeft
        btnRecalculate.Location = New Point(1044, 6)
        btnRecalculate.Name = "btnRecalculate"
        btnRecalculate.Size = New Size(146, 29)
        btnRecalculate.TabIndex = 0
        btnRecalculate.Text = "Calculate String"
        btnRecalculate.UseVisualStyleBackColor = True
        ' TabPage2
        TabPage2.Controls.Add(dgvMaterialSectionResults)
        TabPage2.Location = New Point(4, 24)
        TabPage2.Name = "TabPage2"
        TabPage2.Padding = New Padding(3)
        TabPage2.Size = New Size(1201, 456)
        TabPage2.TabIndex = 1
        TabPage2.Text = "Materials"
        TabPage2.UseVisualStyleBackColor = True
        ' dgvMaterialSectionResults
        dgvMaterialSectionResults.AllowUserToAddRows = False
        dgvMaterialSectionResults.AllowUserToDeleteRows = False
        dgvMaterialSectionResults.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
        dgvMaterialSectionResults.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvMaterialSectionResults.Dock = DockStyle.Fill
        dgvMaterialSectionResults.Location = New Point(3, 3)
        dgvMaterialSectionResults.MultiSelect = False
        dgvMaterialSectionResults.Name = "dgvMaterialSectionResults"
        dgvMaterialSectionResults.RowHeadersVisible = False
        dgvMaterialSectionResults.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvMaterialSectionResults.Size = New Size(1195, 450)
        dgvMaterialSectionResults.TabIndex = 1
        ' TabPage7
        TabPage7.Controls.Add(dgvMaterialTotals)
        TabPage7.Location = New Point(4, 24)
        TabPage7.Name = "TabPage7"
        TabPage7.Size = New Size(1201, 456)
        TabPage7.TabIndex = 6
        TabPage7.Text = "Material Totals"
        TabPage7.UseVisualStyleBackColor = True
        ' dgvMaterialTotals
        dgvMaterialTotals.AllowUserToAddRows = False
        dgvMaterialTotals.AllowUserToDeleteRows = False
        dgvMaterialTotals.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
        dgvMaterialTotals.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvMaterialTotals.Dock = DockStyle.Fill
        dgvMaterialTotals.Location = New Point(0, 0)
        dgvMaterialTotals.MultiSelect = False
        dgvMaterialTotals.Name = "dgvMaterialTotals"
        dgvMaterialTotals.RowHeadersVisible = False
        dgvMaterialTotals.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvMaterialTotals.Size = New Size(1201, 456)
        dgvMaterialTotals.TabIndex = 2
        ' TabPage6
        TabPage6.Controls.Add(chkClipSubgradeAtExtents)
        TabPage6.Controls.Add(btnLoadSectionExtents)
        TabPage6.Controls.Add(btnSaveSectionExtents)
        TabPage6.Controls.Add(btnRecalc3)
        TabPage6.Controls.Add(btnDeleteExtentRange)
        TabPage6.Controls.Add(btnAddExtentRange)
        TabPage6.Controls.Add(dgvExtents)
        TabPage6.Location = New Point(4, 24)
        TabPage6.Name = "TabPage6"
        TabPage6.Size = New Size(1201, 456)
        TabPage6.TabIndex = 5
        TabPage6.Text = "Section Extents"
        TabPage6.UseVisualStyleBackColor = True
        ' chkClipSubgradeAtExtents
        chkClipSubgradeAtExtents.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        chkClipSubgradeAtExtents.AutoSize = True
        chkClipSubgradeAtExtents.Checked = True
        chkClipSubgradeAtExtents.CheckState = CheckState.Checked
        chkClipSubgradeAtExtents.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        chkClipSubgradeAtExtents.Location = New Point(244, 425)
        chkClipSubgradeAtExtents.Name = "chkClipSubgradeAtExtents"
        chkClipSubgradeAtExtents.Size = New Size(154, 19)
        chkClipSubgradeAtExtents.TabIndex = 20
        chkClipSubgradeAtExtents.Text = "Clip subgrade at extents"
        chkClipSubgradeAtExtents.UseVisualStyleBackColor = True
        ' btnLoadSectionExtents
        btnLoadSectionExtents.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnLoadSectionExtents.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnLoadSectionExtents.Image = CType(resources.GetObject("btnLoadSectionExtents.Image"), Image)
        btnLoadSectionExtents.ImageAlign = ContentAlignment.MiddleLeft
        btnLoadSectionExtents.Location = New Point(948, 418)
        btnLoadSectionExtents.Name = "btnLoadSectionExtents"
        btnLoadSectionExtents.Size = New Size(93, 32)
        btnLoadSectionExtents.TabIndex = 19
        btnLoadSectionExtents.Text = "Open"
        btnLoadSectionExtents.UseVisualStyleBackColor = True
        ' btnSaveSectionExtents
        btnSaveSectionExtents.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnSaveSectionExtents.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnSaveSectionExtents.Image = CType(resources.GetObject("btnSaveSectionExtents.Image"), Image)
        btnSaveSectionExtents.ImageAlign = ContentAlignment.MiddleLeft
        btnSaveSectionExtents.Location = New Point(854, 419)
        btnSaveSectionExtents.Name = "btnSaveSectionExtents"
        btnSaveSectionExtents.Size = New Size(93, 32)
        btnSaveSectionExtents.TabIndex = 18
        btnSaveSectionExtents.Text = "Save"
        btnSaveSectionExtents.UseVisualStyleBackColor = True
        ' btnRecalc3
        btnRecalc3.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnRecalc3.Font = New Font("Segoe UI Semibold", 9F)
        btnRecalc3.Image = My.Resources.Resources.l_VGE_RefreshScreen
        btnRecalc3.ImageAlign = ContentAlignment.MiddleLeft
        btnRecalc3.Location = New Point(1047, 419)
        btnRecalc3.Name = "btnRecalc3"
        btnRecalc3.Size = New Size(146, 30)
        btnRecalc3.TabIndex = 17
        btnRecalc3.Text = "Calculate String"
        btnRecalc3.UseVisualStyleBackColor = True
        ' btnDeleteExtentRange
        btnDeleteExtentRange.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnDeleteExtentRange.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnDeleteExtentRange.Image = My.Resources.Resources.Delete_16x16
        btnDeleteExtentRange.ImageAlign = ContentAlignment.MiddleLeft
        btnDeleteExtentRange.Location = New Point(121, 416)
        btnDeleteExtentRange.Name = "btnDeleteExtentRange"
        btnDeleteExtentRange.Size = New Size(117, 32)
        btnDeleteExtentRange.TabIndex = 16
        btnDeleteExtentRange.Text = "Delete"
        btnDeleteExtentRange.UseVisualStyleBackColor = True
        ' btnAddExtentRange
        btnAddExtentRange.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnAddExtentRange.Font = New Font("Segoe UI Semibold", 9F)
        btnAddExtentRange.Image = My.Resources.Resources.Add_16x16
        btnAddExtentRange.ImageAlign = ContentAlignment.MiddleLeft
        btnAddExtentRange.Location = New Point(10, 417)
        btnAddExtentRange.Name = "btnAddExtentRange"
        btnAddExtentRange.Size = New Size(105, 32)
        btnAddExtentRange.TabIndex = 15
        btnAddExtentRange.Text = "Add"
        btnAddExtentRange.UseVisualStyleBackColor = True
        ' dgvExtents
        dgvExtents.AllowUserToAddRows = False
        dgvExtents.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        dgvExtents.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        dgvExtents.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvExtents.Columns.AddRange(New DataGridViewColumn() {DataGridViewTextBoxColumn6, DataGridViewTextBoxColumn7, Column10, DataGridViewComboBoxColumn3, DataGridViewComboBoxColumn4, Column2, Column8, Column9})
        dgvExtents.Location = New Point(3, 7)
        dgvExtents.Name = "dgvExtents"
        dgvExtents.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvExtents.Size = New Size(1195, 403)
        dgvExtents.TabIndex = 14
        ' DataGridViewTextBoxColumn6
        DataGridViewTextBoxColumn6.FillWeight = 105.58376F
        DataGridViewTextBoxColumn6.HeaderText = "Start Chainage"
        DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        ' DataGridViewTextBoxColumn7
        DataGridViewTextBoxColumn7.FillWeight = 105.58376F
        DataGridViewTextBoxColumn7.HeaderText = "End Chainage"
        DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        ' Column10
        Column10.HeaderText = "Side"
        Column10.Name = "Column10"
        ' DataGridViewComboBoxColumn3
        DataGridViewComboBoxColumn3.FillWeight = 105.58376F
        DataGridViewComboBoxColumn3.HeaderText = "Condition"
        DataGridViewComboBoxColumn3.Name = "DataGridViewComboBoxColumn3"
        ' DataGridViewComboBoxColumn4
        DataGridViewComboBoxColumn4.FillWeight = 105.58376F
        DataGridViewComboBoxColumn4.HeaderText = "Type"
        DataGridViewComboBoxColumn4.Name = "DataGridViewComboBoxColumn4"
        ' Column2
        Column2.HeaderText = "Code"
        Column2.Name = "Column2"
        ' Column8
        Column8.HeaderText = "Alignment"
        Column8.Name = "Column8"
        ' Column9
        Column9.HeaderText = "Width"
        Column9.Name = "Column9"
        ' TabPage3
        TabPage3.Controls.Add(btnAddDefaults)
        TabPage3.Controls.Add(btnRecalc2)
        TabPage3.Controls.Add(btnOpen)
        TabPage3.Controls.Add(btnSave)
        TabPage3.Controls.Add(btnDelete)
        TabPage3.Controls.Add(btnAdd)
        TabPage3.Controls.Add(dgvExtensionAndResolveOptions)
        TabPage3.Location = New Point(4, 24)
        TabPage3.Name = "TabPage3"
        TabPage3.Size = New Size(1201, 456)
        TabPage3.TabIndex = 2
        TabPage3.Text = "Extension & Resolve"
        TabPage3.UseVisualStyleBackColor = True
        ' btnAddDefaults
        btnAddDefaults.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnAddDefaults.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        btnAddDefaults.Image = My.Resources.Resources.Add_16x16
        btnAddDefaults.ImageAlign = ContentAlignment.MiddleLeft
        btnAddDefaults.Location = New Point(121, 413)
        btnAddDefaults.Name = "btnAddDefaults"
        btnAddDefaults.Size = New Size(119, 32)
        btnAddDefaults.TabIndex = 17
        btnAddDefaults.Text = "Add Defaults"
        btnAddDefaults.UseVisualStyleBackColor = True
        ' btnRecalc2
        btnRecalc2.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnRecalc2.Font = New Font("Segoe UI Semibold", 9F)
        btnRecalc2.Image = My.Resources.Resources.l_VGE_RefreshScreen
        btnRecalc2.ImageAlign = ContentAlignment.MiddleLeft
        btnRecalc2.Location = New Point(1047, 415)
        btnRecalc2.Name = "btnRecalc2"
        btnRecalc2.Size = New Size(146, 30)
        btnRecalc2.TabIndex = 16
        btnRecalc2.Text = "Calculate String"
        btnRecalc2.UseVisualStyleBackColor = True
        ' btnOpen
        btnOpen.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnOpen.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnOpen.Image = CType(resources.GetObject("btnOpen.Image"), Image)
        btnOpen.ImageAlign = ContentAlignment.MiddleLeft
        btnOpen.Location = New Point(948, 414)
        btnOpen.Name = "btnOpen"
        btnOpen.Size = New Size(93, 32)
        btnOpen.TabIndex = 15
        btnOpen.Text = "Open"
        btnOpen.UseVisualStyleBackColor = True
        ' btnSave
        btnSave.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnSave.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnSave.Image = CType(resources.GetObject("btnSave.Image"), Image)
        btnSave.ImageAlign = ContentAlignment.MiddleLeft
        btnSave.Location = New Point(854, 415)
        btnSave.Name = "btnSave"
        btnSave.Size = New Size(93, 32)
        btnSave.TabIndex = 14
        btnSave.Text = "Save"
        btnSave.UseVisualStyleBackColor = True
        ' btnDelete
        btnDelete.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnDelete.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnDelete.Image = My.Resources.Resources.Delete_16x16
        btnDelete.ImageAlign = ContentAlignment.MiddleLeft
        btnDelete.Location = New Point(246, 413)
        btnDelete.Name = "btnDelete"
        btnDelete.Size = New Size(117, 32)
        btnDelete.TabIndex = 13
        btnDelete.Text = "Delete"
        btnDelete.UseVisualStyleBackColor = True
        ' btnAdd
        btnAdd.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnAdd.Font = New Font("Segoe UI Semibold", 9F)
        btnAdd.Image = My.Resources.Resources.Add_16x16
        btnAdd.ImageAlign = ContentAlignment.MiddleLeft
        btnAdd.Location = New Point(10, 413)
        btnAdd.Name = "btnAdd"
        btnAdd.Size = New Size(105, 32)
        btnAdd.TabIndex = 12
        btnAdd.Text = "Add"
        btnAdd.UseVisualStyleBackColor = True
        ' dgvExtensionAndResolveOptions
        dgvExtensionAndResolveOptions.AllowUserToAddRows = False
        dgvExtensionAndResolveOptions.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        dgvExtensionAndResolveOptions.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        dgvExtensionAndResolveOptions.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvExtensionAndResolveOptions.Columns.AddRange(New DataGridViewColumn() {DataGridViewTextBoxColumn1, DataGridViewTextBoxColumn2, Column13, DataGridViewComboBoxColumn1, DataGridViewComboBoxColumn2, DataGridViewTextBoxColumn3, DataGridViewCheckBoxColumn1, DataGridViewTextBoxColumn4, DataGridViewTextBoxColumn5})
        dgvExtensionAndResolveOptions.Location = New Point(3, 3)
        dgvExtensionAndResolveOptions.Name = "dgvExtensionAndResolveOptions"
        dgvExtensionAndResolveOptions.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvExtensionAndResolveOptions.Size = New Size(1195, 403)
        dgvExtensionAndResolveOptions.TabIndex = 1
        ' DataGridViewTextBoxColumn1
        DataGridViewTextBoxColumn1.FillWeight = 105.58376F
        DataGridViewTextBoxColumn1.HeaderText = "Start Chainage"
        DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        ' DataGridViewTextBoxColumn2
        DataGridViewTextBoxColumn2.FillWeight = 105.58376F
        DataGridViewTextBoxColumn2.HeaderText = "End Chainage"
        DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        ' Column13
        Column13.HeaderText = "Type"
        Column13.Name = "Column13"
        ' DataGridViewComboBoxColumn1
        DataGridViewComboBoxColumn1.FillWeight = 105.58376F
        DataGridViewComboBoxColumn1.HeaderText = "Condition"
        DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        ' DataGridViewComboBoxColumn2
        DataGridViewComboBoxColumn2.FillWeight = 105.58376F
        DataGridViewComboBoxColumn2.HeaderText = "Side"
        DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        ' DataGridViewTextBoxColumn3
        DataGridViewTextBoxColumn3.FillWeight = 105.58376F
        DataGridViewTextBoxColumn3.HeaderText = "Resolve Slope (%)"
        DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        ' DataGridViewCheckBoxColumn1
        DataGridViewCheckBoxColumn1.FillWeight = 60.9137F
        DataGridViewCheckBoxColumn1.HeaderText = "Use Current Slope"
        DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        ' DataGridViewTextBoxColumn4
        DataGridViewTextBoxColumn4.FillWeight = 105.58376F
        DataGridViewTextBoxColumn4.HeaderText = "Extension Distance"
        DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        ' DataGridViewTextBoxColumn5
        DataGridViewTextBoxColumn5.FillWeight = 105.58376F
        DataGridViewTextBoxColumn5.HeaderText = "Extension Slope (%)"
        DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        ' TabPage5
        TabPage5.Controls.Add(GroupBox9)
        TabPage5.Controls.Add(GroupBox8)
        TabPage5.Controls.Add(GroupBox7)
        TabPage5.Controls.Add(GroupBox3)
        TabPage5.Controls.Add(GroupBox2)
        TabPage5.Controls.Add(GroupBox6)
        TabPage5.Controls.Add(GroupBox5)
        TabPage5.Location = New Point(4, 24)
        TabPage5.Name = "TabPage5"
        TabPage5.Size = New Size(1201, 456)
        TabPage5.TabIndex = 4
        TabPage5.Text = "Outputs"
        TabPage5.UseVisualStyleBackColor = True
        ' GroupBox9
        GroupBox9.Controls.Add(btnSectionViewer)
        GroupBox9.Location = New Point(531, 126)
        GroupBox9.Name = "GroupBox9"
        GroupBox9.Size = New Size(514, 118)
        GroupBox9.TabIndex = 6
        GroupBox9.TabStop = False
        GroupBox9.Text = "Section Display"
        ' btnSectionViewer
        btnSectionViewer.Location = New Point(16, 27)
        btnSectionViewer.Name = "btnSectionViewer"
        btnSectionViewer.Size = New Size(116, 32)
        btnSectionViewer.TabIndex = 1
        btnSectionViewer.Text = "Section Viewer"
        btnSectionViewer.UseVisualStyleBackColor = True
        ' GroupBox8
        GroupBox8.Controls.Add(btnCADTableMaterialTotals)
        GroupBox8.Controls.Add(btnCADTableMaterials)
        GroupBox8.Controls.Add(btnCADTableSections)
        GroupBox8.Location = New Point(531, 250)
        GroupBox8.Name = "GroupBox8"
        GroupBox8.Size = New Size(514, 118)
        GroupBox8.TabIndex = 5
        GroupBox8.TabStop = False
        GroupBox8.Text = "CAD Tables"
        ' btnCADTableMaterialTotals
        btnCADTableMaterialTotals.Location = New Point(138, 70)
        btnCADTableMaterialTotals.Name = "btnCADTableMaterialTotals"
        btnCADTableMaterialTotals.Size = New Size(116, 32)
        btnCADTableMaterialTotals.TabIndex = 2
        btnCADTableMaterialTotals.Text = "Material Totals"
        btnCADTableMaterialTotals.UseVisualStyleBackColor = True
        ' btnCADTableMaterials
        btnCADTableMaterials.Location = New Point(16, 70)
        btnCADTableMaterials.Name = "btnCADTableMaterials"
        btnCADTableMaterials.Size = New Size(116, 32)
        btnCADTableMaterials.TabIndex = 1
        btnCADTableMaterials.Text = "Materials"
        btnCADTableMaterials.UseVisualStyleBackColor = True
        ' btnCADTableSections
        btnCADTableSections.Location = New Point(16, 32)
        btnCADTableSections.Name = "btnCADTableSections"
        btnCADTableSections.Size = New Size(116, 32)
        btnCADTableSections.TabIndex = 0
        btnCADTableSections.Text = "Sections"
        btnCADTableSections.UseVisualStyleBackColor = True
        ' GroupBox7
        GroupBox7.Controls.Add(txtTriangleLength)
        GroupBox7.Controls.Add(Label8)
        GroupBox7.Controls.Add(chkBoundaryRetraction)
        GroupBox7.Controls.Add(btnOutputSurface)
        GroupBox7.Location = New Point(531, 10)
        GroupBox7.Name = "GroupBox7"
        GroupBox7.Size = New Size(514, 110)
        GroupBox7.TabIndex = 4
        GroupBox7.TabStop = False
        GroupBox7.Text = "Surface"
        ' txtTriangleLength
        txtTriangleLength.Location = New Point(261, 50)
        txtTriangleLength.Name = "txtTriangleLength"
        txtTriangleLength.Size = New Size(61, 23)
        txtTriangleLength.TabIndex = 3
        txtTriangleLength.Text = "15"
        ' Label8
        Label8.AutoSize = True
        Label8.Location = New Point(154, 53)
        Label8.Name = "Label8"
        Label8.Size = New Size(92, 15)
        Label8.TabIndex = 2
        Label8.Text = "Triangle Length:"
        ' chkBoundaryRetraction
        chkBoundaryRetraction.AutoSize = True
        chkBoundaryRetraction.Checked = True
        chkBoundaryRetraction.CheckState = CheckState.Checked
        chkBoundaryRetraction.Location = New Point(154, 28)
        chkBoundaryRetraction.Name = "chkBoundaryRetraction"
        chkBoundaryRetraction.Size = New Size(168, 19)
        chkBoundaryRetraction.TabIndex = 1
        chkBoundaryRetraction.Text = "Apply Boundary Retraction"
        chkBoundaryRetraction.UseVisualStyleBackColor = True
        ' btnOutputSurface
        btnOutputSurface.Location = New Point(16, 32)
        btnOutputSurface.Name = "btnOutputSurface"
        btnOutputSurface.Size = New Size(116, 32)
        btnOutputSurface.TabIndex = 0
        btnOutputSurface.Text = "Build Surface"
        btnOutputSurface.UseVisualStyleBackColor = True
        ' GroupBox3
        GroupBox3.Controls.Add(btnOutput3dPolylinesDesignPoints)
        GroupBox3.Controls.Add(btnOutput3dPolylines)
        GroupBox3.Location = New Point(279, 250)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(246, 118)
        GroupBox3.TabIndex = 3
        GroupBox3.TabStop = False
        GroupBox3.Text = "3D Polylines"
        ' btnOutput3dPolylinesDesignPoints
        btnOutput3dPolylinesDesignPoints.Location = New Point(16, 70)
        btnOutput3dPolylinesDesignPoints.Name = "btnOutput3dPolylinesDesignPoints"
        btnOutput3dPolylinesDesignPoints.Size = New Size(116, 32)
        btnOutput3dPolylinesDesignPoints.TabIndex = 1
        btnOutput3dPolylinesDesignPoints.Text = "Design Points"
        btnOutput3dPolylinesDesignPoints.UseVisualStyleBackColor = True
        ' btnOutput3dPolylines
        btnOutput3dPolylines.Location = New Point(16, 32)
        btnOutput3dPolylines.Name = "btnOutput3dPolylines"
        btnOutput3dPolylines.Size = New Size(116, 32)
        btnOutput3dPolylines.TabIndex = 0
        btnOutput3dPolylines.Text = "Subbase Points"
        btnOutput3dPolylines.UseVisualStyleBackColor = True
        ' GroupBox2
        GroupBox2.Controls.Add(btnOutput2dPolylinesDesignPoints)
        GroupBox2.Controls.Add(btnOutput2dPolylines)
        GroupBox2.Location = New Point(11, 250)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(262, 118)
        GroupBox2.TabIndex = 2
        GroupBox2.TabStop = False
        GroupBox2.Text = "2D Polylines"
        ' btnOutput2dPolylinesDesignPoints
        btnOutput2dPolylinesDesignPoints.Location = New Point(16, 70)
        btnOutput2dPolylinesDesignPoints.Name = "btnOutput2dPolylinesDesignPoints"
        btnOutput2dPolylinesDesignPoints.Size = New Size(116, 32)
        btnOutput2dPolylinesDesignPoints.TabIndex = 1
        btnOutput2dPolylinesDesignPoints.Text = "Design Points"
        btnOutput2dPolylinesDesignPoints.UseVisualStyleBackColor = True
        ' btnOutput2dPolylines
        btnOutput2dPolylines.Location = New Point(16, 32)
        btnOutput2dPolylines.Name = "btnOutput2dPolylines"
        btnOutput2dPolylines.Size = New Size(116, 32)
        btnOutput2dPolylines.TabIndex = 0
        btnOutput2dPolylines.Text = "Subbase Points"
        btnOutput2dPolylines.UseVisualStyleBackColor = True
        ' GroupBox6
        GroupBox6.Controls.Add(btnExportDesignPointsCogo)
        GroupBox6.Controls.Add(btnExportSubbaseCogoPoints)
        GroupBox6.Location = New Point(11, 126)
        GroupBox6.Name = "GroupBox6"
        GroupBox6.Size = New Size(514, 118)
        GroupBox6.TabIndex = 1
        GroupBox6.TabStop = False
        GroupBox6.Text = "Cogo Points"
        ' btnExportDesignPointsCogo
        btnExportDesignPointsCogo.Location = New Point(16, 70)
        btnExportDesignPointsCogo.Name = "btnExportDesignPointsCogo"
        btnExportDesignPointsCogo.Size = New Size(116, 32)
        btnExportDesignPointsCogo.TabIndex = 1
        btnExportDesignPointsCogo.Text = "Design Points"
        btnExportDesignPointsCogo.UseVisualStyleBackColor = True
        ' btnExportSubbaseCogoPoints
        btnExportSubbaseCogoPoints.Location = New Point(16, 32)
        btnExportSubbaseCogoPoints.Name = "btnExportSubbaseCogoPoints"
        btnExportSubbaseCogoPoints.Size = New Size(116, 32)
        btnExportSubbaseCogoPoints.TabIndex = 0
        btnExportSubbaseCogoPoints.Text = "Subbase Points"
        btnExportSubbaseCogoPoints.UseVisualStyleBackColor = True
        ' GroupBox5
        GroupBox5.Controls.Add(btnExportMaterialTotals)
        GroupBox5.Controls.Add(btnExportMaterials)
        GroupBox5.Controls.Add(btnExportSections)
        GroupBox5.Location = New Point(11, 10)
        GroupBox5.Name = "GroupBox5"
        GroupBox5.Size = New Size(514, 110)
        GroupBox5.TabIndex = 0
        GroupBox5.TabStop = False
        GroupBox5.Text = "Excel"
        ' btnExportMaterialTotals
        btnExportMaterialTotals.Location = New Point(138, 66)
        btnExportMaterialTotals.Name = "btnExportMaterialTotals"
        btnExportMaterialTotals.Size = New Size(116, 32)
        btnExportMaterialTotals.TabIndex = 2
        btnExportMaterialTotals.Text = "Material Totals"
        btnExportMaterialTotals.UseVisualStyleBackColor = True
        ' btnExportMaterials
        btnExportMaterials.Location = New Point(16, 66)
        btnExportMaterials.Name = "btnExportMaterials"
        btnExportMaterials.Size = New Size(116, 32)
        btnExportMaterials.TabIndex = 1
        btnExportMaterials.Text = "Materials"
        btnExportMaterials.UseVisualStyleBackColor = True
        ' btnExportSections
        btnExportSections.Location = New Point(16, 28)
        btnExportSections.Name = "btnExportSections"
        btnExportSections.Size = New Size(116, 32)
        btnExportSections.TabIndex = 0
        btnExportSections.Text = "Sections"
        btnExportSections.UseVisualStyleBackColor = True
        ' TabPage4
        TabPage4.Controls.Add(GroupBox4)
        TabPage4.Controls.Add(GroupBox1)
        TabPage4.Location = New Point(4, 24)
        TabPage4.Name = "TabPage4"
        TabPage4.Size = New Size(1201, 456)
        TabPage4.TabIndex = 3
        TabPage4.Text = "Settings"
        TabPage4.UseVisualStyleBackColor = True
        ' GroupBox4
        GroupBox4.Controls.Add(chkShowDesignFillLine)
        GroupBox4.Controls.Add(chkShowDesignCodes)
        GroupBox4.Controls.Add(chkShowSubgradeLine)
        GroupBox4.Controls.Add(cboVE)
        GroupBox4.Controls.Add(Label27)
        GroupBox4.Controls.Add(chkShowSubgrade)
        GroupBox4.Controls.Add(chkShowPolygons)
        GroupBox4.Location = New Point(12, 248)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New Size(592, 154)
        GroupBox4.TabIndex = 3
        GroupBox4.TabStop = False
        GroupBox4.Text = "Display"
        ' chkShowDesignFillLine
        chkShowDesignFillLine.AutoSize = True
        chkShowDesignFillLine.Font = New Font("Segoe UI Emoji", 9F)
        chkShowDesignFillLine.Location = New Point(361, 64)
        chkShowDesignFillLine.Name = "chkShowDesignFillLine"
        chkShowDesignFillLine.Size = New Size(139, 20)
        chkShowDesignFillLine.TabIndex = 23
        chkShowDesignFillLine.Text = "Show Design/Fill Line"
        chkShowDesignFillLine.UseVisualStyleBackColor = True
        ' chkShowDesignCodes
        chkShowDesignCodes.AutoSize = True
        chkShowDesignCodes.Checked = True
        chkShowDesignCodes.CheckState = CheckState.Checked
        chkShowDesignCodes.Font = New Font("Segoe UI Emoji", 9F)
        chkShowDesignCodes.Location = New Point(153, 116)
        chkShowDesignCodes.Name = "chkShowDesignCodes"
        chkShowDesignCodes.Size = New Size(130, 20)
        chkShowDesignCodes.TabIndex = 22
        chkShowDesignCodes.Text = "Show Design Codes"
        chkShowDesignCodes.UseVisualStyleBackColor = True
        ' chkShowSubgradeLine
        chkShowSubgradeLine.AutoSize = True
        chkShowSubgradeLine.Font = New Font("Segoe UI Emoji", 9F)
        chkShowSubgradeLine.Location = New Point(361, 90)
        chkShowSubgradeLine.Name = "chkShowSubgradeLine"
        chkShowSubgradeLine.Size = New Size(133, 20)
        chkShowSubgradeLine.TabIndex = 21
        chkShowSubgradeLine.Text = "Show Subgrade Line"
        chkShowSubgradeLine.UseVisualStyleBackColor = True
        ' cboVE
        cboVE.DropDownStyle = ComboBoxStyle.DropDownList
        cboVE.Font = New Font("Segoe UI Emoji", 9F)
        cboVE.FormattingEnabled = True
        cboVE.Items.AddRange(New Object() {"1", "2", "5", "10", "15", "20", "50", "100"})
        cboVE.Location = New Point(153, 27)
        cboVE.Name = "cboVE"
        cboVE.Size = New Size(60, 24)
        cboVE.TabIndex = 20
        ' Label27
        Label27.AutoSize = True
        Label27.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label27.Location = New Point(16, 32)
        Label27.Name = "Label27"
        Label27.Size = New Size(119, 15)
        Label27.TabIndex = 19
        Label27.Text = "Vertical Exaggeration:"
        ' chkShowSubgrade
        chkShowSubgrade.AutoSize = True
        chkShowSubgrade.Checked = True
        chkShowSubgrade.CheckState = CheckState.Checked
        chkShowSubgrade.Font = New Font("Segoe UI Emoji", 9F)
        chkShowSubgrade.Location = New Point(153, 90)
        chkShowSubgrade.Name = "chkShowSubgrade"
        chkShowSubgrade.Size = New Size(160, 20)
        chkShowSubgrade.TabIndex = 18
        chkShowSubgrade.Text = "Show Subgrade Polygons"
        chkShowSubgrade.UseVisualStyleBackColor = True
        ' chkShowPolygons
        chkShowPolygons.AutoSize = True
        chkShowPolygons.Checked = True
        chkShowPolygons.CheckState = CheckState.Checked
        chkShowPolygons.Font = New Font("Segoe UI Emoji", 9F)
        chkShowPolygons.Location = New Point(153, 64)
        chkShowPolygons.Name = "chkShowPolygons"
        chkShowPolygons.Size = New Size(149, 20)
        chkShowPolygons.TabIndex = 17
        chkShowPolygons.Text = "Show Cut/Fill Polygons"
        chkShowPolygons.UseVisualStyleBackColor = True
        ' GroupBox1
        GroupBox1.Controls.Add(chkLevelOffsetStripping)
        GroupBox1.Controls.Add(chkUseSecondaryBaseSurface)
        GroupBox1.Controls.Add(cboBaseSurfaceFillSituations)
        GroupBox1.Controls.Add(Label9)
        GroupBox1.Controls.Add(btnEditSectionList)
        GroupBox1.Controls.Add(cboSectionsList)
        GroupBox1.Controls.Add(Label4)
        GroupBox1.Controls.Add(chkTrimAtIntersections)
        GroupBox1.Controls.Add(chkApplyCurvatureCorrection)
        GroupBox1.Controls.Add(cboBaseSurface)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(txtEndChainage)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(txtStartChainage)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Location = New Point(12, 11)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(590, 231)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        GroupBox1.Text = "Calculation Options"
        ' chkLevelOffsetStripping
        chkLevelOffsetStripping.AutoSize = True
        chkLevelOffsetStripping.Location = New Point(346, 175)
        chkLevelOffsetStripping.Name = "chkLevelOffsetStripping"
        chkLevelOffsetStripping.Size = New Size(139, 19)
        chkLevelOffsetStripping.TabIndex = 14
        chkLevelOffsetStripping.Text = "Level Offset Stripping"
        chkLevelOffsetStripping.UseVisualStyleBackColor = True
        ' chkUseSecondaryBaseSurface
        chkUseSecondaryBaseSurface.AutoSize = True
        chkUseSecondaryBaseSurface.Location = New Point(437, 90)
        chkUseSecondaryBaseSurface.Name = "chkUseSecondaryBaseSurface"
        chkUseSecondaryBaseSurface.Size = New Size(45, 19)
        chkUseSecondaryBaseSurface.TabIndex = 13
        chkUseSecondaryBaseSurface.Text = "Use"
        chkUseSecondaryBaseSurface.UseVisualStyleBackColor = True
        ' cboBaseSurfaceFillSituations
        cboBaseSurfaceFillSituations.FormattingEnabled = True
        cboBaseSurfaceFillSituations.Location = New Point(153, 88)
        cboBaseSurfaceFillSituations.Name = "cboBaseSurfaceFillSituations"
        cboBaseSurfaceFillSituations.Size = New Size(278, 23)
        cboBaseSurfaceFillSituations.TabIndex = 12
        ' Label9
        Label9.AutoSize = True
        Label9.Location = New Point(16, 91)
        Label9.Name = "Label9"
        Label9.Size = New Size(120, 15)
        Label9.TabIndex = 11
        Label9.Text = "Surface (For Resolve):"
        ' btnEditSectionList
        btnEditSectionList.Image = My.Resources.Resources.Edit_16x16
        btnEditSectionList.Location = New Point(434, 30)
        btnEditSectionList.Name = "btnEditSectionList"
        btnEditSectionList.Size = New Size(27, 23)
        btnEditSectionList.TabIndex = 10
        btnEditSectionList.UseVisualStyleBackColor = True
        btnEditSectionList.Visible = False
        ' cboSectionsList
        cboSectionsList.FormattingEnabled = True
        cboSectionsList.Location = New Point(153, 30)
        cboSectionsList.Name = "cboSectionsList"
        cboSectionsList.Size = New Size(278, 23)
        cboSectionsList.TabIndex = 9
        ' Label4
        Label4.AutoSize = True
        Label4.Location = New Point(16, 33)
        Label4.Name = "Label4"
        Label4.Size = New Size(75, 15)
        Label4.TabIndex = 8
        Label4.Text = "Sections List:"
        ' chkTrimAtIntersections
        chkTrimAtIntersections.AutoSize = True
        chkTrimAtIntersections.Checked = True
        chkTrimAtIntersections.CheckState = CheckState.Checked
        chkTrimAtIntersections.Location = New Point(153, 200)
        chkTrimAtIntersections.Name = "chkTrimAtIntersections"
        chkTrimAtIntersections.Size = New Size(137, 19)
        chkTrimAtIntersections.TabIndex = 7
        chkTrimAtIntersections.Text = "Trim Network Strings"
        chkTrimAtIntersections.UseVisualStyleBackColor = True
        ' chkApplyCurvatureCorrection
        chkApplyCurvatureCorrection.AutoSize = True
        chkApplyCurvatureCorrection.Checked = True
        chkApplyCurvatureCorrection.CheckState = CheckState.Checked
        chkApplyCurvatureCorrection.Location = New Point(153, 175)
        chkApplyCurvatureCorrection.Name = "chkApplyCurvatureCorrection"
        chkApplyCurvatureCorrection.Size = New Size(171, 19)
        chkApplyCurvatureCorrection.TabIndex = 6
        chkApplyCurvatureCorrection.Text = "Apply Curvature Correction"
        chkApplyCurvatureCorrection.UseVisualStyleBackColor = True
        ' cboBaseSurface
        cboBaseSurface.FormattingEnabled = True
        cboBaseSurface.Location = New Point(153, 59)
        cboBaseSurface.Name = "cboBaseSurface"
        cboBaseSurface.Size = New Size(278, 23)
        cboBaseSurface.TabIndex = 5
        ' Label3
        Label3.AutoSize = True
        Label3.Location = New Point(16, 62)
        Label3.Name = "Label3"
        Label3.Size = New Size(76, 15)
        Label3.TabIndex = 4
        Label3.Text = "Base Surface:"
        ' txtEndChainage
        txtEndChainage.Location = New Point(153, 146)
        txtEndChainage.Name = "txtEndChainage"
        txtEndChainage.Size = New Size(120, 23)
        txtEndChainage.TabIndex = 3
        txtEndChainage.Text = "10000000"
        ' Label2
        Label2.AutoSize = True
        Label2.Location = New Point(16, 149)
        Label2.Name = "Label2"
        Label2.Size = New Size(83, 15)
        Label2.TabIndex = 2
        Label2.Text = "End Chainage:"
        ' txtStartChainage
        txtStartChainage.Location = New Point(153, 117)
        txtStartChainage.Name = "txtStartChainage"
        txtStartChainage.Size = New Size(120, 23)
        txtStartChainage.TabIndex = 1
        txtStartChainage.Text = "-100000"
        ' Label1
        Label1.AutoSize = True
        Label1.Location = New Point(16, 120)
        Label1.Name = "Label1"
        Label1.Size = New Size(87, 15)
        Label1.TabIndex = 0
        Label1.Text = "Start Chainage:"
        ' Design1
        Design1.AntiAliasing = True
        Design1.AntiAliasingSamples = devDept.Graphics.antialiasingSamplesNumberType.x16
        Design1.Dock = DockStyle.Fill
        Design1.Font = New Font("Segoe UI", 9F)
        Design1.Location = New Point(0, 0)
        Design1.Margin = New Padding(41, 19, 41, 19)
        Design1.Name = "Design1"
        Design1.ProgressBar = ProgressBar1
        Design1.Size = New Size(1209, 354)
        Design1.TabIndex = 6
        Design1.Text = "Design1"
        Design1.Viewports.Add(Viewport1)
        ' AJEBfrmSectionalStringVolumes
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(1503, 842)
        Controls.Add(SplitContainer1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Margin = New Padding(41, 19, 41, 19)
        Name = "AJEBfrmSectionalStringVolumes"
        Text = "Sectional Volumes"
        SplitContainer1.Panel1.ResumeLayout(False)
        SplitContainer1.Panel2.ResumeLayout(False)
        CType(SplitContainer1, ComponentModel.ISupportInitialize).EndInit()
        SplitContainer1.ResumeLayout(False)
        SplitContainer3.Panel1.ResumeLayout(False)
        SplitContainer3.Panel2.ResumeLayout(False)
        SplitContainer3.Panel2.PerformLayout()
        CType(SplitContainer3, ComponentModel.ISupportInitialize).EndInit()
        SplitContainer3.ResumeLayout(False)
        SplitContainer2.Panel1.ResumeLayout(False)
        SplitContainer2.Panel2.ResumeLayout(False)
        CType(SplitContainer2, ComponentModel.ISupportInitialize).EndInit()
        SplitContainer2.ResumeLayout(False)
        TabControl1.ResumeLayout(False)
        TabPage1.ResumeLayout(False)
        SplitContainer4.Panel1.ResumeLayout(False)
        SplitContainer4.Panel2.ResumeLayout(False)
        SplitContainer4.Panel2.PerformLayout()
        CType(SplitContainer4, ComponentModel.ISupportInitialize).EndInit()
        SplitContainer4.ResumeLayout(False)
        CType(dgvSectionResults, ComponentModel.ISupportInitialize).EndInit()
        TabPage2.ResumeLayout(False)
        CType(dgvMaterialSectionResults, ComponentModel.ISupportInitialize).EndInit()
        TabPage7.ResumeLayout(False)
        CType(dgvMaterialTotals, ComponentModel.ISupportInitialize).EndInit()
        TabPage6.ResumeLayout(False)
        TabPage6.PerformLayout()
        CType(dgvExtents, ComponentModel.ISupportInitialize).EndInit()
        TabPage3.ResumeLayout(False)
        CType(dgvExtensionAndResolveOptions, ComponentModel.ISupportInitialize).EndInit()
        TabPage5.ResumeLayout(False)
        GroupBox9.ResumeLayout(False)
        GroupBox8.ResumeLayout(False)
        GroupBox7.ResumeLayout(False)
        GroupBox7.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox2.ResumeLayout(False)
        GroupBox6.ResumeLayout(False)
        GroupBox5.ResumeLayout(False)
        TabPage4.ResumeLayout(False)
        GroupBox4.ResumeLayout(False)
        GroupBox4.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        CType(Design1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

End Class
