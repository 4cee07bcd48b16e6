Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim CancelToolBarButton1 As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ProgressBar1 As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(devDept.Eyeshot.Control.ProgressBar.styleType.Circular, 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CancelToolBarButton1, False, 0.1R, 0.333R, True)
        Dim BackgroundSettings1 As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(devDept.Graphics.backgroundStyleType.LinearGradient, System.Drawing.Color.DeepSkyBlue, System.Drawing.Color.DodgerBlue, System.Drawing.Color.Black, 0.75R, Nothing, devDept.Eyeshot.colorThemeType.[Auto], 0.33R)
        Dim Camera1 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(-4.537403032510813E-16R, 2.043464660644545R, 47.5965649485588R), 97.25790464878081R, New devDept.Geometry.Quaternion(0.4999999999999999R, 0.5R, 0.5R, 0.5000000000000001R), devDept.Eyeshot.projectionType.Perspective, 40.0R, 3.303103375724115R, False, 0.001R)
        Dim MagnifyingGlassToolBarButton1 As devDept.Eyeshot.Control.MagnifyingGlassToolBarButton = New devDept.Eyeshot.Control.MagnifyingGlassToolBarButton("Magnifying Glass", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ZoomWindowToolBarButton1 As devDept.Eyeshot.Control.ZoomWindowToolBarButton = New devDept.Eyeshot.Control.ZoomWindowToolBarButton("Zoom Window", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ZoomToolBarButton1 As devDept.Eyeshot.Control.ZoomToolBarButton = New devDept.Eyeshot.Control.ZoomToolBarButton("Zoom", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
        Dim PanToolBarButton1 As devDept.Eyeshot.Control.PanToolBarButton = New devDept.Eyeshot.Control.PanToolBarButton("Pan", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ZoomFitToolBarButton1 As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim ToolBar1 As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(devDept.Eyeshot.Control.ToolBar.positionType.HorizontalTopCenter, True, New devDept.Eyeshot.Control.ToolBarButton() {MagnifyingGlassToolBarButton1, ZoomWindowToolBarButton1, ZoomToolBarButton1, PanToolBarButton1, ZoomFitToolBarButton1}, 5, 0, System.Drawing.Color.FromArgb(0, 0, 0, 0), 0R, System.Drawing.Color.FromArgb(0, 0, 0, 0), 0R)
        Dim Legend1 As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0R, 100.0R, "Title", "Subtitle", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", System.Drawing.Color.Transparent, System.Drawing.Color.Black, System.Drawing.Color.Black, Nothing, Nothing, New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 0, 255), System.Drawing.Color.FromArgb(0, 127, 255), System.Drawing.Color.FromArgb(0, 255, 255), System.Drawing.Color.FromArgb(0, 255, 127), System.Drawing.Color.FromArgb(0, 255, 0), System.Drawing.Color.FromArgb(127, 255, 0), System.Drawing.Color.FromArgb(255, 255, 0), System.Drawing.Color.FromArgb(255, 127, 0), System.Drawing.Color.FromArgb(255, 0, 0)}, True, False)
        Dim Histogram1 As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", System.Drawing.Color.Blue, System.Drawing.Color.Gray, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid1 As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(New devDept.Geometry.Point3D(-100.0R, -100.0R, 0R), New devDept.Geometry.Point3D(100.0R, 100.0R, 0R), 1.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0R, 0R, 0R), New devDept.Geometry.Vector3D(0R, 0R, 1.0R)), System.Drawing.Color.FromArgb(63, 128, 128, 128), System.Drawing.Color.FromArgb(127, 255, 0, 0), System.Drawing.Color.FromArgb(127, 0, 128, 0), False, False, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(127, 90, 90, 90), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(12, 0, 0, 255))
        Dim OriginSymbol1 As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, devDept.Eyeshot.Control.originSymbolStyleType.Ball, New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings1 As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.None), 10.0R, False, 1.0R, devDept.Eyeshot.rotationType.Trackball, devDept.Eyeshot.rotationCenterType.CursorLocation, New devDept.Geometry.Point3D(0R, 0R, 0R), False)
        Dim ZoomSettings1 As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Shift), 25, True, devDept.Eyeshot.zoomStyleType.AtCursorLocation, False, 1.0R, System.Drawing.Color.Empty, devDept.Eyeshot.Camera.perspectiveFitType.Accurate, False, 10, True)
        Dim PanSettings1 As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Ctrl), 25, True)
        Dim NavigationSettings1 As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(devDept.Eyeshot.Camera.navigationType.Examine, New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Left, devDept.Eyeshot.Control.modifierKeys.None), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon1 As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(80, 80, 80), System.Drawing.Color.FromArgb(80, 80, 80), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, devDept.Eyeshot.Control.coordinateSystemPositionType.BottomLeft, 37, Nothing, False)
        Dim ViewCubeIcon1 As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(devDept.Eyeshot.Control.coordinateSystemPositionType.TopRight, False, System.Drawing.Color.FromArgb(30, 144, 255), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), "S"c, "N"c, "W"c, "E"c, True, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, New devDept.Geometry.Quaternion(0R, 0R, 0R, 1.0R), True)
        Dim Viewport1 As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(1600, 1112), BackgroundSettings1, Camera1, New devDept.Eyeshot.Control.ToolBar() {ToolBar1}, New devDept.Eyeshot.Control.Legend() {Legend1}, Histogram1, devDept.Eyeshot.displayType.Wireframe, True, False, False, New devDept.Eyeshot.Control.Grid() {Grid1}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol1}, False, RotateSettings1, ZoomSettings1, PanSettings1, NavigationSettings1, CoordinateSystemIcon1, ViewCubeIcon1, devDept.Eyeshot.viewType.Left)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnStringDisplay = New System.Windows.Forms.Button()
        Me.grpStringSetTable = New System.Windows.Forms.GroupBox()
        Me.btnSurveySetTable = New System.Windows.Forms.Button()
        Me.cboStringSetTable = New System.Windows.Forms.ComboBox()
        Me.grpPointGroups = New System.Windows.Forms.GroupBox()
        Me.btnShowPointGroup = New System.Windows.Forms.Button()
        Me.cboPointGroups = New System.Windows.Forms.ComboBox()
        Me.grpStrings = New System.Windows.Forms.GroupBox()
        Me.dgvStrings = New System.Windows.Forms.DataGridView()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grpPoints = New System.Windows.Forms.GroupBox()
        Me.btnStringReNumber = New System.Windows.Forms.Button()
        Me.btnMovePointDown = New System.Windows.Forms.Button()
        Me.btnMovePointUp = New System.Windows.Forms.Button()
        Me.dgvPoints = New System.Windows.Forms.DataGridView()
        Me.Number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdPrompt = New System.Windows.Forms.Label()
        Me.Model1 = New devDept.Eyeshot.Control.Model()
        Me.RibbonTab1 = New System.Windows.Forms.RibbonTab()
        Me.Ribbon1 = New System.Windows.Forms.Ribbon()
        Me.RibbonTab2 = New System.Windows.Forms.RibbonTab()
        Me.RibbonPanel1 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnRefresh = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator1 = New System.Windows.Forms.RibbonSeparator()
        Me.ribChkLiveOutput = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkUpdateSurface = New System.Windows.Forms.RibbonCheckBox()
        Me.ribBtnBuildSurface = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator7 = New System.Windows.Forms.RibbonSeparator()
        Me.ribBtnSettings = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel2 = New System.Windows.Forms.RibbonPanel()
        Me.ribChkShowPointNumber = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkShowElevation = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkShowCode = New System.Windows.Forms.RibbonCheckBox()
        Me.RibbonPanel3 = New System.Windows.Forms.RibbonPanel()
        Me.ribChkShowStrings = New System.Windows.Forms.RibbonCheckBox()
        Me.ribCboStringThickness = New System.Windows.Forms.RibbonComboBox()
        Me.RibbonButton7 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton8 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton9 = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel4 = New System.Windows.Forms.RibbonPanel()
        Me.ribChkShowContours = New System.Windows.Forms.RibbonCheckBox()
        Me.ribChkShowTriangles = New System.Windows.Forms.RibbonCheckBox()
        Me.RibbonPanel5 = New System.Windows.Forms.RibbonPanel()
        Me.ribStringUtils = New System.Windows.Forms.RibbonButton()
        Me.ribAddImage = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator5 = New System.Windows.Forms.RibbonSeparator()
        Me.ribBtnAISolve = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator4 = New System.Windows.Forms.RibbonSeparator()
        Me.ribBtnSplitByParameter = New System.Windows.Forms.RibbonButton()
        Me.rinBtnSplitAllCodes = New System.Windows.Forms.RibbonButton()
        Me.ribBtnAutoNumberPoints = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator3 = New System.Windows.Forms.RibbonSeparator()
        Me.ribBtnReplaceCodes = New System.Windows.Forms.RibbonButton()
        Me.ribBtnCodeConvertEditor = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator6 = New System.Windows.Forms.RibbonSeparator()
        Me.ribBtnSetParameters = New System.Windows.Forms.RibbonButton()
        Me.RibbonSeparator2 = New System.Windows.Forms.RibbonSeparator()
        Me.ribBtnCrossingBreaklinesReport = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel6 = New System.Windows.Forms.RibbonPanel()
        Me.ribCodeEditor = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel11 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnDeleteAllStrings = New System.Windows.Forms.RibbonButton()
        Me.ribPnlStringEdit = New System.Windows.Forms.RibbonTab()
        Me.RibbonPanel7 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnOrderByPointNumber = New System.Windows.Forms.RibbonButton()
        Me.ribBtnOrderByDistanceToNext = New System.Windows.Forms.RibbonButton()
        Me.ribBtnOrderByManualSelect = New System.Windows.Forms.RibbonButton()
        Me.ribBtnAISolver = New System.Windows.Forms.RibbonButton()
        Me.ribBtnReverse = New System.Windows.Forms.RibbonButton()
        Me.btnEmbedNewCode = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel8 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnDeleteSegment = New System.Windows.Forms.RibbonButton()
        Me.ribBtnSplitByDistance = New System.Windows.Forms.RibbonButton()
        Me.ribBtnSplitString = New System.Windows.Forms.RibbonButton()
        Me.ribBtnJoinStrings = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton5 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton6 = New System.Windows.Forms.RibbonButton()
        Me.ribBtnJoinStringsCreate = New System.Windows.Forms.RibbonButton()
        Me.ribBtnReset = New System.Windows.Forms.RibbonButton()
        Me.ribPanel1 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnStringIntersect = New System.Windows.Forms.RibbonButton()
        Me.ribBtnStringProp = New System.Windows.Forms.RibbonButton()
        Me.ribPnlPointEdit = New System.Windows.Forms.RibbonTab()
        Me.RibbonPanel9 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnEditCode = New System.Windows.Forms.RibbonButton()
        Me.ribBtnPointNumber = New System.Windows.Forms.RibbonButton()
        Me.btnBtnMatchCode = New System.Windows.Forms.RibbonButton()
        Me.ribbtnSwapNumbers = New System.Windows.Forms.RibbonButton()
        Me.ribBtnAppendCodes = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel10 = New System.Windows.Forms.RibbonPanel()
        Me.ribBtnArc = New System.Windows.Forms.RibbonButton()
        Me.ribBtnArcTan = New System.Windows.Forms.RibbonButton()
        Me.ribBtnLine = New System.Windows.Forms.RibbonButton()
        Me.ribBtnRectangle = New System.Windows.Forms.RibbonButton()
        Me.ribBtnClose = New System.Windows.Forms.RibbonButton()
        Me.ribBtnSurfaceExclude = New System.Windows.Forms.RibbonButton()
        Me.ribBtnRemoveParam = New System.Windows.Forms.RibbonButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblCoordinates = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ComputeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrderByPointNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrderByDistanceToNextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrderByManualSelectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.UseAIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteSegmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitBySegmentDistanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitStringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmbedNewCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitByIntersectionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JoinStringsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateStringBetweenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReverseStringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameStringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditCodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowStringIntersectsAllStringsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.StringProperitesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditCodesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenumberPointsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddArcToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Arc2ptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseStringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SurfaceExcludeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveParameterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MatchCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SwapPointNumbersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AppendCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditPointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.CADZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RibbonButton4 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton1 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton2 = New System.Windows.Forms.RibbonButton()
        Me.grpStringSetTable.SuspendLayout()
        Me.grpPointGroups.SuspendLayout()
        Me.grpStrings.SuspendLayout()
        CType(Me.dgvStrings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPoints.SuspendLayout()
        CType(Me.dgvPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Model1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnStringDisplay
        '
        Me.btnStringDisplay.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.btnStringDisplay.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStringDisplay.Image = My.Resources.Resources.reference_show_hide_16
        Me.btnStringDisplay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStringDisplay.Location = New System.Drawing.Point(6, 715)
        Me.btnStringDisplay.Name = "btnStringDisplay"
        Me.btnStringDisplay.Size = New System.Drawing.Size(191, 32)
        Me.btnStringDisplay.TabIndex = 6
        Me.btnStringDisplay.Text = "Show Single Survey String"
        Me.btnStringDisplay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnStringDisplay.UseVisualStyleBackColor = True
        '
        'grpStringSetTable
        '
        Me.grpStringSetTable.Controls.Add(Me.btnSurveySetTable)
        Me.grpStringSetTable.Controls.Add(Me.cboStringSetTable)
        Me.grpStringSetTable.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpStringSetTable.Location = New System.Drawing.Point(3, 63)
        Me.grpStringSetTable.Name = "grpStringSetTable"
        Me.grpStringSetTable.Size = New System.Drawing.Size(194, 54)
        Me.grpStringSetTable.TabIndex = 5
        Me.grpStringSetTable.TabStop = False
        Me.grpStringSetTable.Text = "Survey String Set"
        '
        'btnSurveySetTable
        '
        Me.btnSurveySetTable.Image = My.Resources.Resources.StringSetTable
        Me.btnSurveySetTable.Location = New System.Drawing.Point(166, 22)
        Me.btnSurveySetTable.Name = "btnSurveySetTable"
        Me.btnSurveySetTable.Size = New System.Drawing.Size(25, 24)
        Me.btnSurveySetTable.TabIndex = 1
        Me.btnSurveySetTable.UseVisualStyleBackColor = True
        '
        'cboStringSetTable
        '
        Me.cboStringSetTable.FormattingEnabled = True
        Me.cboStringSetTable.Location = New System.Drawing.Point(3, 22)
        Me.cboStringSetTable.Name = "cboStringSetTable"
        Me.cboStringSetTable.Size = New System.Drawing.Size(160, 23)
        Me.cboStringSetTable.TabIndex = 0
        '
        'grpPointGroups
        '
        Me.grpPointGroups.Controls.Add(Me.btnShowPointGroup)
        Me.grpPointGroups.Controls.Add(Me.cboPointGroups)
        Me.grpPointGroups.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPointGroups.Location = New System.Drawing.Point(3, 3)
        Me.grpPointGroups.Name = "grpPointGroups"
        Me.grpPointGroups.Size = New System.Drawing.Size(194, 54)
        Me.grpPointGroups.TabIndex = 0
        Me.grpPointGroups.TabStop = False
        Me.grpPointGroups.Text = "Point Group"
        '
        'btnShowPointGroup
        '
        Me.btnShowPointGroup.Image = My.Resources.Resources.PointGroup16x16
        Me.btnShowPointGroup.Location = New System.Drawing.Point(166, 22)
        Me.btnShowPointGroup.Name = "btnShowPointGroup"
        Me.btnShowPointGroup.Size = New System.Drawing.Size(25, 24)
        Me.btnShowPointGroup.TabIndex = 1
        Me.btnShowPointGroup.UseVisualStyleBackColor = True
        '
        'cboPointGroups
        '
        Me.cboPointGroups.FormattingEnabled = True
        Me.cboPointGroups.Location = New System.Drawing.Point(3, 22)
        Me.cboPointGroups.Name = "cboPointGroups"
        Me.cboPointGroups.Size = New System.Drawing.Size(160, 23)
        Me.cboPointGroups.TabIndex = 0
        '
        'grpStrings
        '
        Me.grpStrings.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.grpStrings.Controls.Add(Me.dgvStrings)
        Me.grpStrings.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpStrings.Location = New System.Drawing.Point(3, 123)
        Me.grpStrings.Name = "grpStrings"
        Me.grpStrings.Size = New System.Drawing.Size(197, 589)
        Me.grpStrings.TabIndex = 1
        Me.grpStrings.TabStop = False
        Me.grpStrings.Text = "Survey Strings"
        '
        'dgvStrings
        '
        Me.dgvStrings.AllowUserToAddRows = False
        Me.dgvStrings.AllowUserToDeleteRows = False
        Me.dgvStrings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvStrings.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2})
        Me.dgvStrings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvStrings.Location = New System.Drawing.Point(3, 19)
        Me.dgvStrings.MultiSelect = False
        Me.dgvStrings.Name = "dgvStrings"
        Me.dgvStrings.RowHeadersVisible = False
        Me.dgvStrings.RowHeadersWidth = 62
        Me.dgvStrings.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvStrings.Size = New System.Drawing.Size(191, 567)
        Me.dgvStrings.TabIndex = 0
        '
        'Column2
        '
        Me.Column2.HeaderText = "Name"
        Me.Column2.MinimumWidth = 8
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 150
        '
        'grpPoints
        '
        Me.grpPoints.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPoints.Controls.Add(Me.btnStringReNumber)
        Me.grpPoints.Controls.Add(Me.btnMovePointDown)
        Me.grpPoints.Controls.Add(Me.btnMovePointUp)
        Me.grpPoints.Controls.Add(Me.dgvPoints)
        Me.grpPoints.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPoints.Location = New System.Drawing.Point(1276, 4)
        Me.grpPoints.Name = "grpPoints"
        Me.grpPoints.Size = New System.Drawing.Size(102, 741)
        Me.grpPoints.TabIndex = 3
        Me.grpPoints.TabStop = False
        Me.grpPoints.Text = "Points"
        '
        'btnStringReNumber
        '
        Me.btnStringReNumber.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btnStringReNumber.Image = My.Resources.Resources.EditPointNumber16x161
        Me.btnStringReNumber.Location = New System.Drawing.Point(66, 702)
        Me.btnStringReNumber.Name = "btnStringReNumber"
        Me.btnStringReNumber.Size = New System.Drawing.Size(30, 30)
        Me.btnStringReNumber.TabIndex = 3
        Me.btnStringReNumber.UseVisualStyleBackColor = True
        '
        'btnMovePointDown
        '
        Me.btnMovePointDown.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btnMovePointDown.Image = My.Resources.Resources.gen_Down
        Me.btnMovePointDown.Location = New System.Drawing.Point(35, 702)
        Me.btnMovePointDown.Name = "btnMovePointDown"
        Me.btnMovePointDown.Size = New System.Drawing.Size(30, 30)
        Me.btnMovePointDown.TabIndex = 2
        Me.btnMovePointDown.UseVisualStyleBackColor = True
        '
        'btnMovePointUp
        '
        Me.btnMovePointUp.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btnMovePointUp.Image = My.Resources.Resources.gen_Up
        Me.btnMovePointUp.Location = New System.Drawing.Point(3, 702)
        Me.btnMovePointUp.Name = "btnMovePointUp"
        Me.btnMovePointUp.Size = New System.Drawing.Size(30, 30)
        Me.btnMovePointUp.TabIndex = 1
        Me.btnMovePointUp.UseVisualStyleBackColor = True
        '
        'dgvPoints
        '
        Me.dgvPoints.AllowUserToAddRows = False
        Me.dgvPoints.AllowUserToDeleteRows = False
        Me.dgvPoints.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPoints.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPoints.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Number})
        Me.dgvPoints.Location = New System.Drawing.Point(3, 19)
        Me.dgvPoints.MultiSelect = False
        Me.dgvPoints.Name = "dgvPoints"
        Me.dgvPoints.RowHeadersVisible = False
        Me.dgvPoints.RowHeadersWidth = 62
        Me.dgvPoints.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPoints.Size = New System.Drawing.Size(93, 676)
        Me.dgvPoints.TabIndex = 0
        '
        'Number
        '
        Me.Number.HeaderText = "Number"
        Me.Number.MinimumWidth = 8
        Me.Number.Name = "Number"
        Me.Number.Width = 80
        '
        'cmdPrompt
        '
        Me.cmdPrompt.AutoSize = True
        Me.cmdPrompt.BackColor = System.Drawing.Color.Black
        Me.cmdPrompt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cmdPrompt.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrompt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdPrompt.Location = New System.Drawing.Point(241, 63)
        Me.cmdPrompt.Name = "cmdPrompt"
        Me.cmdPrompt.Size = New System.Drawing.Size(2, 27)
        Me.cmdPrompt.TabIndex = 7
        '
        'Model1
        '
        Me.Model1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Model1.AnimateCamera = True
        Me.Model1.AntiAliasing = True
        Me.Model1.AntiAliasingSamples = devDept.Graphics.antialiasingSamplesNumberType.x8
        Me.Model1.AskForAntiAliasing = True
        Me.Model1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Model1.KeepSceneUpright = False
        Me.Model1.Location = New System.Drawing.Point(203, 4)
        Me.Model1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Model1.Name = "Model1"
        Me.Model1.PickBoxSize = 12
        Me.Model1.ProgressBar = ProgressBar1
        Me.Model1.Size = New System.Drawing.Size(1067, 741)
        Me.Model1.TabIndex = 0
        OriginSymbol1.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CoordinateSystemIcon1.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Viewport1.CoordinateSystemIcon = CoordinateSystemIcon1
        Viewport1.Legends = New devDept.Eyeshot.Control.Legend(-1) {}
        ViewCubeIcon1.Font = Nothing
        ViewCubeIcon1.InitialRotation = New devDept.Geometry.Quaternion(0R, 0R, 0R, 1.0R)
        Viewport1.ViewCubeIcon = ViewCubeIcon1
        Me.Model1.Viewports.Add(Viewport1)
        '
        'RibbonTab1
        '
        Me.RibbonTab1.Name = "RibbonTab1"
        Me.RibbonTab1.Text = "RibbonTab1"
        Me.RibbonTab1.Visible = False
        '
        'Ribbon1
        '
        Me.Ribbon1.CaptionBarVisible = False
        Me.Ribbon1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ribbon1.Location = New System.Drawing.Point(0, 0)
        Me.Ribbon1.Minimized = False
        Me.Ribbon1.Name = "Ribbon1"
        '
        '
        '
        Me.Ribbon1.OrbDropDown.BorderRoundness = 2
        Me.Ribbon1.OrbDropDown.Location = New System.Drawing.Point(0, 0)
        Me.Ribbon1.OrbDropDown.Name = ""
        Me.Ribbon1.OrbDropDown.Size = New System.Drawing.Size(527, 447)
        Me.Ribbon1.OrbDropDown.TabIndex = 0
        Me.Ribbon1.OrbDropDown.Visible = False
        Me.Ribbon1.OrbStyle = System.Windows.Forms.RibbonOrbStyle.Office_2010_Extended
        Me.Ribbon1.OrbVisible = False
        Me.Ribbon1.QuickAccessToolbar.Visible = False
        Me.Ribbon1.RibbonTabFont = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ribbon1.Size = New System.Drawing.Size(1384, 100)
        Me.Ribbon1.TabIndex = 6
        Me.Ribbon1.Tabs.Add(Me.RibbonTab2)
        Me.Ribbon1.Tabs.Add(Me.ribPnlStringEdit)
        Me.Ribbon1.Tabs.Add(Me.ribPnlPointEdit)
        Me.Ribbon1.TabSpacing = 4
        Me.Ribbon1.Text = "Ribbon1"
        Me.Ribbon1.ThemeColor = System.Windows.Forms.RibbonTheme.Blue
        '
        'RibbonTab2
        '
        Me.RibbonTab2.Name = "RibbonTab2"
        Me.RibbonTab2.Panels.Add(Me.RibbonPanel1)
        Me.RibbonTab2.Panels.Add(Me.RibbonPanel2)
        Me.RibbonTab2.Panels.Add(Me.RibbonPanel3)
        Me.RibbonTab2.Panels.Add(Me.RibbonPanel4)
        Me.RibbonTab2.Panels.Add(Me.RibbonPanel5)
        Me.RibbonTab2.Panels.Add(Me.RibbonPanel6)
        Me.RibbonTab2.Panels.Add(Me.RibbonPanel11)
        Me.RibbonTab2.Text = "Home"
        '
        'RibbonPanel1
        '
        Me.RibbonPanel1.ButtonMoreEnabled = False
        Me.RibbonPanel1.ButtonMoreVisible = False
        Me.RibbonPanel1.Items.Add(Me.ribBtnRefresh)
        Me.RibbonPanel1.Items.Add(Me.RibbonSeparator1)
        Me.RibbonPanel1.Items.Add(Me.ribChkLiveOutput)
        Me.RibbonPanel1.Items.Add(Me.ribChkUpdateSurface)
        Me.RibbonPanel1.Items.Add(Me.ribBtnBuildSurface)
        Me.RibbonPanel1.Items.Add(Me.RibbonSeparator7)
        Me.RibbonPanel1.Items.Add(Me.ribBtnSettings)
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Text = ""
        '
        'ribBtnRefresh
        '
        Me.ribBtnRefresh.Image = My.Resources.Resources.Refresh32x32_31
        Me.ribBtnRefresh.LargeImage = My.Resources.Resources.Refresh32x32_31
        Me.ribBtnRefresh.MaximumSize = New System.Drawing.Size(50, 50)
        Me.ribBtnRefresh.MinimumSize = New System.Drawing.Size(50, 50)
        Me.ribBtnRefresh.Name = "ribBtnRefresh"
        Me.ribBtnRefresh.SmallImage = My.Resources.Resources.Refresh32x32_3
        Me.ribBtnRefresh.Text = "Refresh"
        Me.ribBtnRefresh.ToolTip = "Refresh display and update CAD Output"
        '
        'RibbonSeparator1
        '
        Me.RibbonSeparator1.Name = "RibbonSeparator1"
        '
        'ribChkLiveOutput
        '
        Me.ribChkLiveOutput.Checked = True
        Me.ribChkLiveOutput.Name = "ribChkLiveOutput"
        Me.ribChkLiveOutput.Text = "Live Output"
        Me.ribChkLiveOutput.ToolTip = "Toggle On/Off dynamic CAD output"
        '
        'ribChkUpdateSurface
        '
        Me.ribChkUpdateSurface.Name = "ribChkUpdateSurface"
        Me.ribChkUpdateSurface.Text = "Update Surface"
        Me.ribChkUpdateSurface.ToolTip = "Set whether the DTM is rebuilt after each edit"
        '
        'ribBtnBuildSurface
        '
        Me.ribBtnBuildSurface.Image = CType(resources.GetObject("ribBtnBuildSurface.Image"), System.Drawing.Image)
        Me.ribBtnBuildSurface.LargeImage = CType(resources.GetObject("ribBtnBuildSurface.LargeImage"), System.Drawing.Image)
        Me.ribBtnBuildSurface.Name = "ribBtnBuildSurface"
        Me.ribBtnBuildSurface.SmallImage = CType(resources.GetObject("ribBtnBuildSurface.SmallImage"), System.Drawing.Image)
        Me.ribBtnBuildSurface.Text = "Build Surface"
        Me.ribBtnBuildSurface.ToolTip = "Triangulate the current DTM"
        '
        'RibbonSeparator7
        '
        Me.RibbonSeparator7.Name = "RibbonSeparator7"
        '
        'ribBtnSettings
        '
        Me.ribBtnSettings.Image = CType(resources.GetObject("ribBtnSettings.Image"), System.Drawing.Image)
        Me.ribBtnSettings.LargeImage = CType(resources.GetObject("ribBtnSettings.LargeImage"), System.Drawing.Image)
        Me.ribBtnSettings.Name = "ribBtnSettings"
        Me.ribBtnSettings.SmallImage = CType(resources.GetObject("ribBtnSettings.SmallImage"), System.Drawing.Image)
        Me.ribBtnSettings.Text = "Settings"
        Me.ribBtnSettings.ToolTip = "Manage application settings"
        '
        'RibbonPanel2
        '
        Me.RibbonPanel2.ButtonMoreEnabled = False
        Me.RibbonPanel2.ButtonMoreVisible = False
        Me.RibbonPanel2.Items.Add(Me.ribChkShowPointNumber)
        Me.RibbonPanel2.Items.Add(Me.ribChkShowElevation)
        Me.RibbonPanel2.Items.Add(Me.ribChkShowCode)
        Me.RibbonPanel2.Name = "RibbonPanel2"
        Me.RibbonPanel2.Text = "Point"
        '
        'ribChkShowPointNumber
        '
        Me.ribChkShowPointNumber.Checked = True
        Me.ribChkShowPointNumber.Name = "ribChkShowPointNumber"
        Me.ribChkShowPointNumber.Text = "Point Number"
        Me.ribChkShowPointNumber.ToolTipTitle = "Toggle On/Off Point Number on Point"
        '
        'ribChkShowElevation
        '
        Me.ribChkShowElevation.Checked = True
        Me.ribChkShowElevation.Name = "ribChkShowElevation"
        Me.ribChkShowElevation.Text = "Elevation"
        Me.ribChkShowElevation.ToolTip = "Toggle On/Off Elevation on Point"
        '
        'ribChkShowCode
        '
        Me.ribChkShowCode.Checked = True
        Me.ribChkShowCode.Name = "ribChkShowCode"
        Me.ribChkShowCode.Text = "Code"
        Me.ribChkShowCode.ToolTip = "Toggle On/Off Code on Point"
        '
        'RibbonPanel3
        '
        Me.RibbonPanel3.ButtonMoreEnabled = False
        Me.RibbonPanel3.ButtonMoreVisible = False
        Me.RibbonPanel3.Items.Add(Me.ribChkShowStrings)
        Me.RibbonPanel3.Items.Add(Me.ribCboStringThickness)
        Me.RibbonPanel3.Name = "RibbonPanel3"
        Me.RibbonPanel3.Text = "Survey Strings"
        '
        'ribChkShowStrings
        '
        Me.ribChkShowStrings.Checked = True
        Me.ribChkShowStrings.Name = "ribChkShowStrings"
        Me.ribChkShowStrings.Text = "Show Survey Strings"
        Me.ribChkShowStrings.ToolTip = "Toggle On/Off Survey Strings"
        '
        'ribCboStringThickness
        '
        Me.ribCboStringThickness.DropDownItems.Add(Me.RibbonButton7)
        Me.ribCboStringThickness.DropDownItems.Add(Me.RibbonButton8)
        Me.ribCboStringThickness.DropDownItems.Add(Me.RibbonButton9)
        Me.ribCboStringThickness.Name = "ribCboStringThickness"
        Me.ribCboStringThickness.SelectedIndex = 1
        Me.ribCboStringThickness.Text = "Thickness:"
        Me.ribCboStringThickness.TextBoxText = "Standard"
        '
        'RibbonButton7
        '
        Me.RibbonButton7.Image = CType(resources.GetObject("RibbonButton7.Image"), System.Drawing.Image)
        Me.RibbonButton7.LargeImage = CType(resources.GetObject("RibbonButton7.LargeImage"), System.Drawing.Image)
        Me.RibbonButton7.Name = "RibbonButton7"
        Me.RibbonButton7.SmallImage = CType(resources.GetObject("RibbonButton7.SmallImage"), System.Drawing.Image)
        Me.RibbonButton7.Text = "Thin"
        '
        'RibbonButton8
        '
        Me.RibbonButton8.Image = CType(resources.GetObject("RibbonButton8.Image"), System.Drawing.Image)
        Me.RibbonButton8.LargeImage = CType(resources.GetObject("RibbonButton8.LargeImage"), System.Drawing.Image)
        Me.RibbonButton8.Name = "RibbonButton8"
        Me.RibbonButton8.SmallImage = CType(resources.GetObject("RibbonButton8.SmallImage"), System.Drawing.Image)
        Me.RibbonButton8.Text = "Standard"
        '
        'RibbonButton9
        '
        Me.RibbonButton9.Image = CType(resources.GetObject("RibbonButton9.Image"), System.Drawing.Image)
        Me.RibbonButton9.LargeImage = CType(resources.GetObject("RibbonButton9.LargeImage"), System.Drawing.Image)
        Me.RibbonButton9.Name = "RibbonButton9"
        Me.RibbonButton9.SmallImage = CType(resources.GetObject("RibbonButton9.SmallImage"), System.Drawing.Image)
        Me.RibbonButton9.Text = "Thick"
        '
        'RibbonPanel4
        '
        Me.RibbonPanel4.ButtonMoreEnabled = False
        Me.RibbonPanel4.ButtonMoreVisible = False
        Me.RibbonPanel4.Items.Add(Me.ribChkShowContours)
        Me.RibbonPanel4.Items.Add(Me.ribChkShowTriangles)
        Me.RibbonPanel4.Name = "RibbonPanel4"
        Me.RibbonPanel4.Text = "Surface Display"
        '
        'ribChkShowContours
        '
        Me.ribChkShowContours.Name = "ribChkShowContours"
        Me.ribChkShowContours.Text = "Show Contours"
        Me.ribChkShowContours.ToolTip = "Toggle On/Off Contours (Point Group must include Surface output)"
        '
        'ribChkShowTriangles
        '
        Me.ribChkShowTriangles.Name = "ribChkShowTriangles"
        Me.ribChkShowTriangles.Text = "Show Triangles"
        Me.ribChkShowTriangles.ToolTip = "Toggle On/Off Triangles (Point Group must include Surface output"
        '
        'RibbonPanel5
        '
        Me.RibbonPanel5.ButtonMoreEnabled = False
        Me.RibbonPanel5.ButtonMoreVisible = False
        Me.RibbonPanel5.Items.Add(Me.ribStringUtils)
        Me.RibbonPanel5.Items.Add(Me.RibbonSeparator2)
        Me.RibbonPanel5.Items.Add(Me.ribBtnCrossingBreaklinesReport)
        Me.RibbonPanel5.Name = "RibbonPanel5"
        Me.RibbonPanel5.Text = ""
        '
        'ribStringUtils
        '
        Me.ribStringUtils.DropDownItems.Add(Me.ribAddImage)
        Me.ribStringUtils.DropDownItems.Add(Me.RibbonSeparator5)
        Me.ribStringUtils.DropDownItems.Add(Me.ribBtnAISolve)
        Me.ribStringUtils.DropDownItems.Add(Me.RibbonSeparator4)
        Me.ribStringUtils.DropDownItems.Add(Me.ribBtnSplitByParameter)
        Me.ribStringUtils.DropDownItems.Add(Me.rinBtnSplitAllCodes)
        Me.ribStringUtils.DropDownItems.Add(Me.ribBtnAutoNumberPoints)
        Me.ribStringUtils.DropDownItems.Add(Me.RibbonSeparator3)
        Me.ribStringUtils.DropDownItems.Add(Me.ribBtnReplaceCodes)
        Me.ribStringUtils.DropDownItems.Add(Me.ribBtnCodeConvertEditor)
        Me.ribStringUtils.DropDownItems.Add(Me.RibbonSeparator6)
        Me.ribStringUtils.DropDownItems.Add(Me.ribBtnSetParameters)
        Me.ribStringUtils.Image = CType(resources.GetObject("ribStringUtils.Image"), System.Drawing.Image)
        Me.ribStringUtils.LargeImage = CType(resources.GetObject("ribStringUtils.LargeImage"), System.Drawing.Image)
        Me.ribStringUtils.MinimumSize = New System.Drawing.Size(60, 55)
        Me.ribStringUtils.Name = "ribStringUtils"
        Me.ribStringUtils.SmallImage = CType(resources.GetObject("ribStringUtils.SmallImage"), System.Drawing.Image)
        Me.ribStringUtils.Style = System.Windows.Forms.RibbonButtonStyle.DropDown
        Me.ribStringUtils.Text = "Utilities"
        Me.ribStringUtils.TextAlignment = System.Windows.Forms.RibbonItem.RibbonItemTextAlignment.Right
        Me.ribStringUtils.ToolTip = ""
        '
        'ribAddImage
        '
        Me.ribAddImage.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribAddImage.Image = CType(resources.GetObject("ribAddImage.Image"), System.Drawing.Image)
        Me.ribAddImage.LargeImage = CType(resources.GetObject("ribAddImage.LargeImage"), System.Drawing.Image)
        Me.ribAddImage.Name = "ribAddImage"
        Me.ribAddImage.SmallImage = CType(resources.GetObject("ribAddImage.SmallImage"), System.Drawing.Image)
        Me.ribAddImage.Text = "Add Aerial Image"
        Me.ribAddImage.ToolTip = "Select an image from the drawing to add to the Survey Strings Manager"
        '
        'RibbonSeparator5
        '
        Me.RibbonSeparator5.Name = "RibbonSeparator5"
        '
        'ribBtnAISolve
        '
        Me.ribBtnAISolve.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribBtnAISolve.Image = My.Resources.Resources.ReorderAI32x322
        Me.ribBtnAISolve.LargeImage = My.Resources.Resources.ReorderAI32x322
        Me.ribBtnAISolve.Name = "ribBtnAISolve"
        Me.ribBtnAISolve.SmallImage = My.Resources.Resources.ReorderAI32x322
        Me.ribBtnAISolve.Text = "AI Solver"
        Me.ribBtnAISolve.ToolTip = "Use AI to solve all out of order strings that intersect themselves"
        '
        'RibbonSeparator4
        '
        Me.RibbonSeparator4.Name = "RibbonSeparator4"
        '
        'ribBtnSplitByParameter
        '
        Me.ribBtnSplitByParameter.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribBtnSplitByParameter.Image = CType(resources.GetObject("ribBtnSplitByParameter.Image"), System.Drawing.Image)
        Me.ribBtnSplitByParameter.LargeImage = CType(resources.GetObject("ribBtnSplitByParameter.LargeImage"), System.Drawing.Image)
        Me.ribBtnSplitByParameter.Name = "ribBtnSplitByParameter"
        Me.ribBtnSplitByParameter.SmallImage = CType(resources.GetObject("ribBtnSplitByParameter.SmallImage"), System.Drawing.Image)
        Me.ribBtnSplitByParameter.Text = "Split By Parameter"
        Me.ribBtnSplitByParameter.ToolTip = "Use this command to automatically split strings use ""dot-dot"" parameters"
        '
        'rinBtnSplitAllCodes
        '
        Me.rinBtnSplitAllCodes.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.rinBtnSplitAllCodes.Image = My.Resources.Resources.DeleteSegment32x32
        Me.rinBtnSplitAllCodes.LargeImage = My.Resources.Resources.DeleteSegment32x32
        Me.rinBtnSplitAllCodes.Name = "rinBtnSplitAllCodes"
        Me.rinBtnSplitAllCodes.SmallImage = My.Resources.Resources.DeleteSegment32x32
        Me.rinBtnSplitAllCodes.Text = "Delete All Segments (by Length)"
        Me.rinBtnSplitAllCodes.ToolTip = "Split all survey strings using a specified maximum segment length"
        '
        'ribBtnAutoNumberPoints
        '
        Me.ribBtnAutoNumberPoints.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribBtnAutoNumberPoints.Image = CType(resources.GetObject("ribBtnAutoNumberPoints.Image"), System.Drawing.Image)
        Me.ribBtnAutoNumberPoints.LargeImage = CType(resources.GetObject("ribBtnAutoNumberPoints.LargeImage"), System.Drawing.Image)
        Me.ribBtnAutoNumberPoints.Name = "ribBtnAutoNumberPoints"
        Me.ribBtnAutoNumberPoints.SmallImage = CType(resources.GetObject("ribBtnAutoNumberPoints.SmallImage"), System.Drawing.Image)
        Me.ribBtnAutoNumberPoints.Text = "Auto Number"
        Me.ribBtnAutoNumberPoints.ToolTip = "Automatically number all point numbers in Survey Strings"
        '
        'RibbonSeparator3
        '
        Me.RibbonSeparator3.Name = "RibbonSeparator3"
        '
        'ribBtnReplaceCodes
        '
        Me.ribBtnReplaceCodes.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribBtnReplaceCodes.Image = CType(resources.GetObject("ribBtnReplaceCodes.Image"), System.Drawing.Image)
        Me.ribBtnReplaceCodes.LargeImage = CType(resources.GetObject("ribBtnReplaceCodes.LargeImage"), System.Drawing.Image)
        Me.ribBtnReplaceCodes.Name = "ribBtnReplaceCodes"
        Me.ribBtnReplaceCodes.SmallImage = CType(resources.GetObject("ribBtnReplaceCodes.SmallImage"), System.Drawing.Image)
        Me.ribBtnReplaceCodes.Text = "Replace Codes"
        Me.ribBtnReplaceCodes.ToolTip = "Use this command to convert codes from Alpha to Numeric or visa-versa"
        '
        'ribBtnCodeConvertEditor
        '
        Me.ribBtnCodeConvertEditor.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribBtnCodeConvertEditor.Image = CType(resources.GetObject("ribBtnCodeConvertEditor.Image"), System.Drawing.Image)
        Me.ribBtnCodeConvertEditor.LargeImage = CType(resources.GetObject("ribBtnCodeConvertEditor.LargeImage"), System.Drawing.Image)
        Me.ribBtnCodeConvertEditor.Name = "ribBtnCodeConvertEditor"
        Me.ribBtnCodeConvertEditor.SmallImage = CType(resources.GetObject("ribBtnCodeConvertEditor.SmallImage"), System.Drawing.Image)
        Me.ribBtnCodeConvertEditor.Text = "Replace Codes Editor"
        Me.ribBtnCodeConvertEditor.ToolTip = "Create/Edit Code Conversion files"
        '
        'RibbonSeparator6
        '
        Me.RibbonSeparator6.Name = "RibbonSeparator6"
        '
        'ribBtnSetParameters
        '
        Me.ribBtnSetParameters.DropDownArrowDirection = System.Windows.Forms.RibbonArrowDirection.Left
        Me.ribBtnSetParameters.Image = CType(resources.GetObject("ribBtnSetParameters.Image"), System.Drawing.Image)
        Me.ribBtnSetParameters.LargeImage = CType(resources.GetObject("ribBtnSetParameters.LargeImage"), System.Drawing.Image)
        Me.ribBtnSetParameters.Name = "ribBtnSetParameters"
        Me.ribBtnSetParameters.SmallImage = CType(resources.GetObject("ribBtnSetParameters.SmallImage"), System.Drawing.Image)
        Me.ribBtnSetParameters.Text = "String Parameters"
        Me.ribBtnSetParameters.ToolTip = "Edit Point Parameters"
        '
        'RibbonSeparator2
        '
        Me.RibbonSeparator2.Name = "RibbonSeparator2"
        '
        'ribBtnCrossingBreaklinesReport
        '
        Me.ribBtnCrossingBreaklinesReport.Image = My.Resources.Resources.CrossingBreaklineTable
        Me.ribBtnCrossingBreaklinesReport.LargeImage = My.Resources.Resources.CrossingBreaklineTable
        Me.ribBtnCrossingBreaklinesReport.MinimumSize = New System.Drawing.Size(120, 55)
        Me.ribBtnCrossingBreaklinesReport.Name = "ribBtnCrossingBreaklinesReport"
        Me.ribBtnCrossingBreaklinesReport.SmallImage = CType(resources.GetObject("ribBtnCrossingBreaklinesReport.SmallImage"), System.Drawing.Image)
        Me.ribBtnCrossingBreaklinesReport.Text = "Crossing Breaklines"
        Me.ribBtnCrossingBreaklinesReport.ToolTip = "Calculate and view crossing breaklines report"
        '
        'RibbonPanel6
        '
        Me.RibbonPanel6.ButtonMoreEnabled = False
        Me.RibbonPanel6.ButtonMoreVisible = False
        Me.RibbonPanel6.Items.Add(Me.ribCodeEditor)
        Me.RibbonPanel6.Name = "RibbonPanel6"
        Me.RibbonPanel6.Text = ""
        '
        'ribCodeEditor
        '
        Me.ribCodeEditor.Image = CType(resources.GetObject("ribCodeEditor.Image"), System.Drawing.Image)
        Me.ribCodeEditor.LargeImage = CType(resources.GetObject("ribCodeEditor.LargeImage"), System.Drawing.Image)
        Me.ribCodeEditor.MinimumSize = New System.Drawing.Size(80, 55)
        Me.ribCodeEditor.Name = "ribCodeEditor"
        Me.ribCodeEditor.SmallImage = CType(resources.GetObject("ribCodeEditor.SmallImage"), System.Drawing.Image)
        Me.ribCodeEditor.Text = "Edit Codes"
        Me.ribCodeEditor.ToolTip = "Search, replace, and edit point code details"
        '
        'RibbonPanel11
        '
        Me.RibbonPanel11.ButtonMoreEnabled = False
        Me.RibbonPanel11.ButtonMoreVisible = False
        Me.RibbonPanel11.Items.Add(Me.ribBtnDeleteAllStrings)
        Me.RibbonPanel11.Name = "RibbonPanel11"
        Me.RibbonPanel11.Text = ""
        '
        'ribBtnDeleteAllStrings
        '
        Me.ribBtnDeleteAllStrings.Image = My.Resources.Resources.DeleteAllStrings2
        Me.ribBtnDeleteAllStrings.LargeImage = My.Resources.Resources.DeleteAllStrings2
        Me.ribBtnDeleteAllStrings.MinimumSize = New System.Drawing.Size(140, 55)
        Me.ribBtnDeleteAllStrings.Name = "ribBtnDeleteAllStrings"
        Me.ribBtnDeleteAllStrings.SmallImage = CType(resources.GetObject("ribBtnDeleteAllStrings.SmallImage"), System.Drawing.Image)
        Me.ribBtnDeleteAllStrings.Text = "Delete All Survey Strings"
        Me.ribBtnDeleteAllStrings.ToolTip = "Delete all Survey Strings from the current Point Group"
        '
        'ribPnlStringEdit
        '
        Me.ribPnlStringEdit.Name = "ribPnlStringEdit"
        Me.ribPnlStringEdit.Panels.Add(Me.RibbonPanel7)
        Me.ribPnlStringEdit.Panels.Add(Me.RibbonPanel8)
        Me.ribPnlStringEdit.Panels.Add(Me.ribPanel1)
        Me.ribPnlStringEdit.Text = "Survey Strings Edit"
        Me.ribPnlStringEdit.Visible = False
        '
        'RibbonPanel7
        '
        Me.RibbonPanel7.ButtonMoreEnabled = False
        Me.RibbonPanel7.ButtonMoreVisible = False
        Me.RibbonPanel7.Items.Add(Me.ribBtnOrderByPointNumber)
        Me.RibbonPanel7.Items.Add(Me.ribBtnOrderByDistanceToNext)
        Me.RibbonPanel7.Items.Add(Me.ribBtnOrderByManualSelect)
        Me.RibbonPanel7.Items.Add(Me.ribBtnAISolver)
        Me.RibbonPanel7.Items.Add(Me.ribBtnReverse)
        Me.RibbonPanel7.Items.Add(Me.btnEmbedNewCode)
        Me.RibbonPanel7.Name = "RibbonPanel7"
        Me.RibbonPanel7.Text = "Order"
        '
        'ribBtnOrderByPointNumber
        '
        Me.ribBtnOrderByPointNumber.Image = My.Resources.Resources.ReorderPointNumber32x32
        Me.ribBtnOrderByPointNumber.LargeImage = My.Resources.Resources.ReorderPointNumber32x32
        Me.ribBtnOrderByPointNumber.MinimumSize = New System.Drawing.Size(100, 55)
        Me.ribBtnOrderByPointNumber.Name = "ribBtnOrderByPointNumber"
        Me.ribBtnOrderByPointNumber.SmallImage = CType(resources.GetObject("ribBtnOrderByPointNumber.SmallImage"), System.Drawing.Image)
        Me.ribBtnOrderByPointNumber.Text = "Point Number"
        Me.ribBtnOrderByPointNumber.ToolTip = "Order the selected Survey String by point number"
        '
        'ribBtnOrderByDistanceToNext
        '
        Me.ribBtnOrderByDistanceToNext.Image = My.Resources.Resources.ReorderMinDistance32x32
        Me.ribBtnOrderByDistanceToNext.LargeImage = My.Resources.Resources.ReorderMinDistance32x32
        Me.ribBtnOrderByDistanceToNext.MinimumSize = New System.Drawing.Size(100, 55)
        Me.ribBtnOrderByDistanceToNext.MinSizeMode = System.Windows.Forms.RibbonElementSizeMode.DropDown
        Me.ribBtnOrderByDistanceToNext.Name = "ribBtnOrderByDistanceToNext"
        Me.ribBtnOrderByDistanceToNext.SmallImage = CType(resources.GetObject("ribBtnOrderByDistanceToNext.SmallImage"), System.Drawing.Image)
        Me.ribBtnOrderByDistanceToNext.Text = "Distance To Next"
        Me.ribBtnOrderByDistanceToNext.ToolTip = "Order the selected Survey String by calculating nearest distance to next"
        '
        'ribBtnOrderByManualSelect
        '
        Me.ribBtnOrderByManualSelect.Image = My.Resources.Resources.ReorderByPick32x32
        Me.ribBtnOrderByManualSelect.LargeImage = My.Resources.Resources.ReorderByPick32x32
        Me.ribBtnOrderByManualSelect.MinimumSize = New System.Drawing.Size(90, 55)
        Me.ribBtnOrderByManualSelect.Name = "ribBtnOrderByManualSelect"
        Me.ribBtnOrderByManualSelect.SmallImage = CType(resources.GetObject("ribBtnOrderByManualSelect.SmallImage"), System.Drawing.Image)
        Me.ribBtnOrderByManualSelect.Text = "Manual Select"
        Me.ribBtnOrderByManualSelect.ToolTip = "Order Survey Strings by manually selecting points"
        '
        'ribBtnAISolver
        '
        Me.ribBtnAISolver.Image = My.Resources.Resources.ReorderAI32x321
        Me.ribBtnAISolver.LargeImage = My.Resources.Resources.ReorderAI32x321
        Me.ribBtnAISolver.MinimumSize = New System.Drawing.Size(80, 55)
        Me.ribBtnAISolver.Name = "ribBtnAISolver"
        Me.ribBtnAISolver.SmallImage = CType(resources.GetObject("ribBtnAISolver.SmallImage"), System.Drawing.Image)
        Me.ribBtnAISolver.Text = "AI Solver"
        Me.ribBtnAISolver.ToolTip = "Use AI to automatically solve the order of the selected Survey String"
        '
        'ribBtnReverse
        '
        Me.ribBtnReverse.Image = CType(resources.GetObject("ribBtnReverse.Image"), System.Drawing.Image)
        Me.ribBtnReverse.LargeImage = CType(resources.GetObject("ribBtnReverse.LargeImage"), System.Drawing.Image)
        Me.ribBtnReverse.MinimumSize = New System.Drawing.Size(80, 55)
        Me.ribBtnReverse.Name = "ribBtnReverse"
        Me.ribBtnReverse.SmallImage = CType(resources.GetObject("ribBtnReverse.SmallImage"), System.Drawing.Image)
        Me.ribBtnReverse.Text = "Reverse"
        Me.ribBtnReverse.ToolTip = "Reverse survey string"
        '
        'btnEmbedNewCode
        '
        Me.btnEmbedNewCode.Image = CType(resources.GetObject("btnEmbedNewCode.Image"), System.Drawing.Image)
        Me.btnEmbedNewCode.LargeImage = CType(resources.GetObject("btnEmbedNewCode.LargeImage"), System.Drawing.Image)
        Me.btnEmbedNewCode.MinimumSize = New System.Drawing.Size(80, 55)
        Me.btnEmbedNewCode.Name = "btnEmbedNewCode"
        Me.btnEmbedNewCode.SmallImage = CType(resources.GetObject("btnEmbedNewCode.SmallImage"), System.Drawing.Image)
        Me.btnEmbedNewCode.Text = "Embed Code"
        '
        'RibbonPanel8
        '
        Me.RibbonPanel8.ButtonMoreEnabled = False
        Me.RibbonPanel8.ButtonMoreVisible = False
        Me.RibbonPanel8.Items.Add(Me.ribBtnDeleteSegment)
        Me.RibbonPanel8.Items.Add(Me.ribBtnSplitByDistance)
        Me.RibbonPanel8.Items.Add(Me.ribBtnSplitString)
        Me.RibbonPanel8.Items.Add(Me.ribBtnJoinStrings)
        Me.RibbonPanel8.Items.Add(Me.ribBtnJoinStringsCreate)
        Me.RibbonPanel8.Items.Add(Me.ribBtnReset)
        Me.RibbonPanel8.Name = "RibbonPanel8"
        Me.RibbonPanel8.Text = "Edit"
        '
        'ribBtnDeleteSegment
        '
        Me.ribBtnDeleteSegment.Image = My.Resources.Resources.DeleteSegment32x32
        Me.ribBtnDeleteSegment.LargeImage = My.Resources.Resources.DeleteSegment32x32
        Me.ribBtnDeleteSegment.MinimumSize = New System.Drawing.Size(100, 55)
        Me.ribBtnDeleteSegment.Name = "ribBtnDeleteSegment"
        Me.ribBtnDeleteSegment.SmallImage = CType(resources.GetObject("ribBtnDeleteSegment.SmallImage"), System.Drawing.Image)
        Me.ribBtnDeleteSegment.Text = "Delete Segment"
        Me.ribBtnDeleteSegment.ToolTip = "Delete a segment of the selected Survey Survey String to form a new Survey Line"
        '
        'ribBtnSplitByDistance
        '
        Me.ribBtnSplitByDistance.Image = My.Resources.Resources.SplitByDistance32x32
        Me.ribBtnSplitByDistance.LargeImage = My.Resources.Resources.SplitByDistance32x32
        Me.ribBtnSplitByDistance.MinimumSize = New System.Drawing.Size(110, 55)
        Me.ribBtnSplitByDistance.Name = "ribBtnSplitByDistance"
        Me.ribBtnSplitByDistance.SmallImage = CType(resources.GetObject("ribBtnSplitByDistance.SmallImage"), System.Drawing.Image)
        Me.ribBtnSplitByDistance.Text = "Delete By Distance"
        Me.ribBtnSplitByDistance.ToolTip = "Split the selected Survey Line in multiple Survey Strings by specifying maximum " &
    "segment lengths"
        '
        'ribBtnSplitString
        '
        Me.ribBtnSplitString.Image = CType(resources.GetObject("ribBtnSplitString.Image"), System.Drawing.Image)
        Me.ribBtnSplitString.LargeImage = CType(resources.GetObject("ribBtnSplitString.LargeImage"), System.Drawing.Image)
        Me.ribBtnSplitString.MinimumSize = New System.Drawing.Size(80, 55)
        Me.ribBtnSplitString.Name = "ribBtnSplitString"
        Me.ribBtnSplitString.SmallImage = CType(resources.GetObject("ribBtnSplitString.SmallImage"), System.Drawing.Image)
        Me.ribBtnSplitString.Text = "Split String"
        Me.ribBtnSplitString.ToolTip = "Splits a Survey String by dual-coding the selected point and assigning a new cod" &
    "e to subsequent points"
        '
        'ribBtnJoinStrings
        '
        Me.ribBtnJoinStrings.DropDownItems.Add(Me.RibbonButton5)
        Me.ribBtnJoinStrings.DropDownItems.Add(Me.RibbonButton6)
        Me.ribBtnJoinStrings.Image = My.Resources.Resources.JoinSegments32x32
        Me.ribBtnJoinStrings.LargeImage = My.Resources.Resources.JoinSegments32x32
        Me.ribBtnJoinStrings.MinimumSize = New System.Drawing.Size(80, 55)
        Me.ribBtnJoinStrings.Name = "ribBtnJoinStrings"
        Me.ribBtnJoinStrings.SmallImage = CType(resources.GetObject("ribBtnJoinStrings.SmallImage"), System.Drawing.Image)
        Me.ribBtnJoinStrings.Text = "Join Strings"
        Me.ribBtnJoinStrings.ToolTip = "Join selected Survey String with another Survey Line to form one single Survey L" &
    "ine"
        '
        'RibbonButton5
        '
        Me.RibbonButton5.Image = CType(resources.GetObject("RibbonButton5.Image"), System.Drawing.Image)
        Me.RibbonButton5.LargeImage = CType(resources.GetObject("RibbonButton5.LargeImage"), System.Drawing.Image)
        Me.RibbonButton5.Name = "RibbonButton5"
        Me.RibbonButton5.SmallImage = CType(resources.GetObject("RibbonButton5.SmallImage"), System.Drawing.Image)
        Me.RibbonButton5.Text = "RibbonButton5"
        '
        'RibbonButton6
        '
        Me.RibbonButton6.Image = CType(resources.GetObject("RibbonButton6.Image"), System.Drawing.Image)
        Me.RibbonButton6.LargeImage = CType(resources.GetObject("RibbonButton6.LargeImage"), System.Drawing.Image)
        Me.RibbonButton6.Name = "RibbonButton6"
        Me.RibbonButton6.SmallImage = CType(resources.GetObject("RibbonButton6.SmallImage"), System.Drawing.Image)
        Me.RibbonButton6.Text = "RibbonButton6"
        '
        'ribBtnJoinStringsCreate
        '
        Me.ribBtnJoinStringsCreate.Image = My.Resources.Resources.JoinSegmentNew32x32
        Me.ribBtnJoinStringsCreate.LargeImage = My.Resources.Resources.JoinSegmentNew32x32
        Me.ribBtnJoinStringsCreate.MinimumSize = New System.Drawing.Size(120, 55)
        Me.ribBtnJoinStringsCreate.Name = "ribBtnJoinStringsCreate"
        Me.ribBtnJoinStringsCreate.SmallImage = CType(resources.GetObject("ribBtnJoinStringsCreate.SmallImage"), System.Drawing.Image)
        Me.ribBtnJoinStringsCreate.Text = "Join Strings (Create)"
        Me.ribBtnJoinStringsCreate.ToolTip = "Create a new Survey String between two selected Survey Strings"
        '
        'ribBtnReset
        '
        Me.ribBtnReset.Image = My.Resources.Resources.ResetString32x32
        Me.ribBtnReset.LargeImage = My.Resources.Resources.ResetString32x32
        Me.ribBtnReset.MinimumSize = New System.Drawing.Size(60, 0)
        Me.ribBtnReset.Name = "ribBtnReset"
        Me.ribBtnReset.SmallImage = CType(resources.GetObject("ribBtnReset.SmallImage"), System.Drawing.Image)
        Me.ribBtnReset.Text = "Reset"
        Me.ribBtnReset.ToolTip = "Reset the ordering of the selected Survey String"
        '
        'ribPanel1
        '
        Me.ribPanel1.ButtonMoreEnabled = False
        Me.ribPanel1.ButtonMoreVisible = False
        Me.ribPanel1.Items.Add(Me.ribBtnStringIntersect)
        Me.ribPanel1.Items.Add(Me.ribBtnStringProp)
        Me.ribPanel1.Name = "ribPanel1"
        Me.ribPanel1.Text = ""
        '
        'ribBtnStringIntersect
        '
        Me.ribBtnStringIntersect.Image = My.Resources.Resources.FindStringIntersects32x32
        Me.ribBtnStringIntersect.LargeImage = My.Resources.Resources.FindStringIntersects32x32
        Me.ribBtnStringIntersect.MinimumSize = New System.Drawing.Size(130, 55)
        Me.ribBtnStringIntersect.Name = "ribBtnStringIntersect"
        Me.ribBtnStringIntersect.SmallImage = CType(resources.GetObject("ribBtnStringIntersect.SmallImage"), System.Drawing.Image)
        Me.ribBtnStringIntersect.Text = "String Intersects"
        Me.ribBtnStringIntersect.ToolTip = "View intersects with other Survey Strings"
        '
        'ribBtnStringProp
        '
        Me.ribBtnStringProp.Image = My.Resources.Resources.EditStringProperties32x321
        Me.ribBtnStringProp.LargeImage = My.Resources.Resources.EditStringProperties32x321
        Me.ribBtnStringProp.MinimumSize = New System.Drawing.Size(60, 55)
        Me.ribBtnStringProp.Name = "ribBtnStringProp"
        Me.ribBtnStringProp.SmallImage = CType(resources.GetObject("ribBtnStringProp.SmallImage"), System.Drawing.Image)
        Me.ribBtnStringProp.Text = "Properties"
        Me.ribBtnStringProp.ToolTip = "View and edit Survey String properties"
        '
        'ribPnlPointEdit
        '
        Me.ribPnlPointEdit.Name = "ribPnlPointEdit"
        Me.ribPnlPointEdit.Panels.Add(Me.RibbonPanel9)
        Me.ribPnlPointEdit.Panels.Add(Me.RibbonPanel10)
        Me.ribPnlPointEdit.Text = "Point Edit"
        Me.ribPnlPointEdit.Visible = False
        '
        'RibbonPanel9
        '
        Me.RibbonPanel9.ButtonMoreEnabled = False
        Me.RibbonPanel9.ButtonMoreVisible = False
        Me.RibbonPanel9.Items.Add(Me.ribBtnEditCode)
        Me.RibbonPanel9.Items.Add(Me.ribBtnPointNumber)
        Me.RibbonPanel9.Items.Add(Me.btnBtnMatchCode)
        Me.RibbonPanel9.Items.Add(Me.ribbtnSwapNumbers)
        Me.RibbonPanel9.Items.Add(Me.ribBtnAppendCodes)
        Me.RibbonPanel9.Name = "RibbonPanel9"
        Me.RibbonPanel9.Text = "Edit"
        '
        'ribBtnEditCode
        '
        Me.ribBtnEditCode.Image = My.Resources.Resources.EditPointCode32x32
        Me.ribBtnEditCode.LargeImage = My.Resources.Resources.EditPointCode32x32
        Me.ribBtnEditCode.MinimumSize = New System.Drawing.Size(80, 55)
        Me.ribBtnEditCode.Name = "ribBtnEditCode"
        Me.ribBtnEditCode.SmallImage = CType(resources.GetObject("ribBtnEditCode.SmallImage"), System.Drawing.Image)
        Me.ribBtnEditCode.Text = "Code"
        Me.ribBtnEditCode.ToolTip = "Edit the current point's code"
        '
        'ribBtnPointNumber
        '
        Me.ribBtnPointNumber.Image = My.Resources.Resources.EditPointNumber32x32
        Me.ribBtnPointNumber.LargeImage = My.Resources.Resources.EditPointNumber32x32
        Me.ribBtnPointNumber.MaximumSize = New System.Drawing.Size(80, 55)
        Me.ribBtnPointNumber.Name = "ribBtnPointNumber"
        Me.ribBtnPointNumber.SmallImage = CType(resources.GetObject("ribBtnPointNumber.SmallImage"), System.Drawing.Image)
        Me.ribBtnPointNumber.Text = "Number"
        Me.ribBtnPointNumber.ToolTip = "Edit the current point's number"
        '
        'btnBtnMatchCode
        '
        Me.btnBtnMatchCode.Image = My.Resources.Resources.MatchCodes32x32
        Me.btnBtnMatchCode.LargeImage = My.Resources.Resources.MatchCodes32x32
        Me.btnBtnMatchCode.MaximumSize = New System.Drawing.Size(120, 55)
        Me.btnBtnMatchCode.MinimumSize = New System.Drawing.Size(80, 55)
        Me.btnBtnMatchCode.Name = "btnBtnMatchCode"
        Me.btnBtnMatchCode.SmallImage = CType(resources.GetObject("btnBtnMatchCode.SmallImage"), System.Drawing.Image)
        Me.btnBtnMatchCode.Text = "Match Code"
        Me.btnBtnMatchCode.ToolTip = "Edit the current point's code by referencing the code from another point"
        '
        'ribbtnSwapNumbers
        '
        Me.ribbtnSwapNumbers.Image = My.Resources.Resources.SwapPointNumbers32x32
        Me.ribbtnSwapNumbers.LargeImage = My.Resources.Resources.SwapPointNumbers32x32
        Me.ribbtnSwapNumbers.MinimumSize = New System.Drawing.Size(90, 55)
        Me.ribbtnSwapNumbers.Name = "ribbtnSwapNumbers"
        Me.ribbtnSwapNumbers.SmallImage = CType(resources.GetObject("ribbtnSwapNumbers.SmallImage"), System.Drawing.Image)
        Me.ribbtnSwapNumbers.Text = "Swap Numbers"
        Me.ribbtnSwapNumbers.ToolTip = "Swap point numbers with another point"
        Me.ribbtnSwapNumbers.Value = ""
        '
        'ribBtnAppendCodes
        '
        Me.ribBtnAppendCodes.Image = CType(resources.GetObject("ribBtnAppendCodes.Image"), System.Drawing.Image)
        Me.ribBtnAppendCodes.LargeImage = CType(resources.GetObject("ribBtnAppendCodes.LargeImage"), System.Drawing.Image)
        Me.ribBtnAppendCodes.MinimumSize = New System.Drawing.Size(90, 55)
        Me.ribBtnAppendCodes.Name = "ribBtnAppendCodes"
        Me.ribBtnAppendCodes.SmallImage = CType(resources.GetObject("ribBtnAppendCodes.SmallImage"), System.Drawing.Image)
        Me.ribBtnAppendCodes.Text = "Append Code"
        '
        'RibbonPanel10
        '
        Me.RibbonPanel10.ButtonMoreEnabled = False
        Me.RibbonPanel10.ButtonMoreVisible = False
        Me.RibbonPanel10.Items.Add(Me.ribBtnArc)
        Me.RibbonPanel10.Items.Add(Me.ribBtnArcTan)
        Me.RibbonPanel10.Items.Add(Me.ribBtnLine)
        Me.RibbonPanel10.Items.Add(Me.ribBtnRectangle)
        Me.RibbonPanel10.Items.Add(Me.ribBtnClose)
        Me.RibbonPanel10.Items.Add(Me.ribBtnSurfaceExclude)
        Me.RibbonPanel10.Items.Add(Me.ribBtnRemoveParam)
        Me.RibbonPanel10.Name = "RibbonPanel10"
        Me.RibbonPanel10.Text = "Parameters"
        '
        'ribBtnArc
        '
        Me.ribBtnArc.Image = My.Resources.Resources.ParamArc32x32
        Me.ribBtnArc.LargeImage = My.Resources.Resources.ParamArc32x32
        Me.ribBtnArc.MinimumSize = New System.Drawing.Size(60, 55)
        Me.ribBtnArc.Name = "ribBtnArc"
        Me.ribBtnArc.SmallImage = CType(resources.GetObject("ribBtnArc.SmallImage"), System.Drawing.Image)
        Me.ribBtnArc.Text = "Arc"
        Me.ribBtnArc.ToolTip = "Add arc parameter to the current point"
        '
        'ribBtnArcTan
        '
        Me.ribBtnArcTan.Image = CType(resources.GetObject("ribBtnArcTan.Image"), System.Drawing.Image)
        Me.ribBtnArcTan.LargeImage = CType(resources.GetObject("ribBtnArcTan.LargeImage"), System.Drawing.Image)
        Me.ribBtnArcTan.MinimumSize = New System.Drawing.Size(60, 55)
        Me.ribBtnArcTan.Name = "ribBtnArcTan"
        Me.ribBtnArcTan.SmallImage = CType(resources.GetObject("ribBtnArcTan.SmallImage"), System.Drawing.Image)
        Me.ribBtnArcTan.Text = "Arc 2pt"
        '
        'ribBtnLine
        '
        Me.ribBtnLine.Image = My.Resources.Resources.ParamLines32x321
        Me.ribBtnLine.LargeImage = My.Resources.Resources.ParamLines32x321
        Me.ribBtnLine.MinimumSize = New System.Drawing.Size(60, 55)
        Me.ribBtnLine.Name = "ribBtnLine"
        Me.ribBtnLine.SmallImage = CType(resources.GetObject("ribBtnLine.SmallImage"), System.Drawing.Image)
        Me.ribBtnLine.Text = "Line"
        Me.ribBtnLine.ToolTip = "Add line parameter to the current point"
        '
        'ribBtnRectangle
        '
        Me.ribBtnRectangle.Image = My.Resources.Resources.ParamRectangle32x32
        Me.ribBtnRectangle.LargeImage = My.Resources.Resources.ParamRectangle32x32
        Me.ribBtnRectangle.MinimumSize = New System.Drawing.Size(60, 55)
        Me.ribBtnRectangle.Name = "ribBtnRectangle"
        Me.ribBtnRectangle.SmallImage = CType(resources.GetObject("ribBtnRectangle.SmallImage"), System.Drawing.Image)
        Me.ribBtnRectangle.Text = "Rectangle"
        Me.ribBtnRectangle.ToolTip = "Add rectangle parameter to the current point"
        '
        'ribBtnClose
        '
        Me.ribBtnClose.Image = My.Resources.Resources.ParamClose32x32
        Me.ribBtnClose.LargeImage = My.Resources.Resources.ParamClose32x32
        Me.ribBtnClose.MinimumSize = New System.Drawing.Size(60, 55)
        Me.ribBtnClose.Name = "ribBtnClose"
        Me.ribBtnClose.SmallImage = CType(resources.GetObject("ribBtnClose.SmallImage"), System.Drawing.Image)
        Me.ribBtnClose.Text = "Close"
        Me.ribBtnClose.ToolTip = "Add close survey string parameter to the current point"
        '
        'ribBtnSurfaceExclude
        '
        Me.ribBtnSurfaceExclude.Image = My.Resources.Resources.ParamExcludePoint32x32
        Me.ribBtnSurfaceExclude.LargeImage = My.Resources.Resources.ParamExcludePoint32x32
        Me.ribBtnSurfaceExclude.MinimumSize = New System.Drawing.Size(60, 55)
        Me.ribBtnSurfaceExclude.Name = "ribBtnSurfaceExclude"
        Me.ribBtnSurfaceExclude.SmallImage = CType(resources.GetObject("ribBtnSurfaceExclude.SmallImage"), System.Drawing.Image)
        Me.ribBtnSurfaceExclude.Text = "Exclude"
        Me.ribBtnSurfaceExclude.ToolTip = "Add surface excude parameter to the current point"
        '
        'ribBtnRemoveParam
        '
        Me.ribBtnRemoveParam.Image = My.Resources.Resources.Delete_16x16
        Me.ribBtnRemoveParam.LargeImage = My.Resources.Resources.Delete_16x16
        Me.ribBtnRemoveParam.Name = "ribBtnRemoveParam"
        Me.ribBtnRemoveParam.SmallImage = CType(resources.GetObject("ribBtnRemoveParam.SmallImage"), System.Drawing.Image)
        Me.ribBtnRemoveParam.Text = "Remove Parameter"
        Me.ribBtnRemoveParam.ToolTip = "Remove paramater from point"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.grpPoints)
        Me.Panel1.Controls.Add(Me.StatusStrip1)
        Me.Panel1.Controls.Add(Me.cmdPrompt)
        Me.Panel1.Controls.Add(Me.btnStringDisplay)
        Me.Panel1.Controls.Add(Me.grpStrings)
        Me.Panel1.Controls.Add(Me.grpStringSetTable)
        Me.Panel1.Controls.Add(Me.grpPointGroups)
        Me.Panel1.Controls.Add(Me.Model1)
        Me.Panel1.Location = New System.Drawing.Point(0, 106)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1384, 774)
        Me.Panel1.TabIndex = 7
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.ToolStripStatusLabel1, Me.lblCoordinates})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 752)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1384, 22)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(47, 17)
        Me.lblStatus.Text = "--------"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(43, 17)
        Me.ToolStripStatusLabel1.Text = "            "
        '
        'lblCoordinates
        '
        Me.lblCoordinates.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoordinates.Name = "lblCoordinates"
        Me.lblCoordinates.Size = New System.Drawing.Size(0, 17)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComputeToolStripMenuItem, Me.EditsToolStripMenuItem, Me.ToolStripSeparator1, Me.ShowStringIntersectsAllStringsToolStripMenuItem, Me.ToolStripSeparator6, Me.StringProperitesToolStripMenuItem, Me.EditCodesToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(237, 166)
        '
        'ComputeToolStripMenuItem
        '
        Me.ComputeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OrderByPointNumberToolStripMenuItem, Me.OrderByDistanceToNextToolStripMenuItem, Me.OrderByManualSelectToolStripMenuItem, Me.ToolStripSeparator2, Me.ResetToolStripMenuItem, Me.ToolStripSeparator4, Me.UseAIToolStripMenuItem})
        Me.ComputeToolStripMenuItem.Name = "ComputeToolStripMenuItem"
        Me.ComputeToolStripMenuItem.Size = New System.Drawing.Size(236, 30)
        Me.ComputeToolStripMenuItem.Text = "Compute"
        '
        'OrderByPointNumberToolStripMenuItem
        '
        Me.OrderByPointNumberToolStripMenuItem.Image = My.Resources.Resources.ReorderPointNumber16x16
        Me.OrderByPointNumberToolStripMenuItem.Name = "OrderByPointNumberToolStripMenuItem"
        Me.OrderByPointNumberToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.OrderByPointNumberToolStripMenuItem.Text = "Order By Point Number"
        '
        'OrderByDistanceToNextToolStripMenuItem
        '
        Me.OrderByDistanceToNextToolStripMenuItem.Image = My.Resources.Resources.ReorderMinDistance16x16
        Me.OrderByDistanceToNextToolStripMenuItem.Name = "OrderByDistanceToNextToolStripMenuItem"
        Me.OrderByDistanceToNextToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.OrderByDistanceToNextToolStripMenuItem.Text = "Order By Distance To Next"
        '
        'OrderByManualSelectToolStripMenuItem
        '
        Me.OrderByManualSelectToolStripMenuItem.Image = My.Resources.Resources.ReorderByPick16x16
        Me.OrderByManualSelectToolStripMenuItem.Name = "OrderByManualSelectToolStripMenuItem"
        Me.OrderByManualSelectToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.OrderByManualSelectToolStripMenuItem.Text = "Order By Manual Select"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(208, 6)
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.Image = My.Resources.Resources.ResetString16x16
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ResetToolStripMenuItem.Text = "Reset"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(208, 6)
        '
        'UseAIToolStripMenuItem
        '
        Me.UseAIToolStripMenuItem.Image = My.Resources.Resources.ReorderAI16x16
        Me.UseAIToolStripMenuItem.Name = "UseAIToolStripMenuItem"
        Me.UseAIToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.UseAIToolStripMenuItem.Text = "AI Solver"
        '
        'EditsToolStripMenuItem
        '
        Me.EditsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteSegmentToolStripMenuItem, Me.SplitBySegmentDistanceToolStripMenuItem, Me.SplitStringToolStripMenuItem, Me.EmbedNewCodeToolStripMenuItem, Me.SplitByIntersectionsToolStripMenuItem, Me.ReverseStringToolStripMenuItem, Me.RenameStringToolStripMenuItem, Me.EditCodesToolStripMenuItem})
        Me.EditsToolStripMenuItem.Name = "EditsToolStripMenuItem"
        Me.EditsToolStripMenuItem.Size = New System.Drawing.Size(236, 30)
        Me.EditsToolStripMenuItem.Text = "Edits"
        '
        'DeleteSegmentToolStripMenuItem
        '
        Me.DeleteSegmentToolStripMenuItem.Image = My.Resources.Resources.DeleteSegment16x16
        Me.DeleteSegmentToolStripMenuItem.Name = "DeleteSegmentToolStripMenuItem"
        Me.DeleteSegmentToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.DeleteSegmentToolStripMenuItem.Text = "Delete Segment"
        '
        'SplitBySegmentDistanceToolStripMenuItem
        '
        Me.SplitBySegmentDistanceToolStripMenuItem.Image = My.Resources.Resources.SplitByDistance16x16
        Me.SplitBySegmentDistanceToolStripMenuItem.Name = "SplitBySegmentDistanceToolStripMenuItem"
        Me.SplitBySegmentDistanceToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.SplitBySegmentDistanceToolStripMenuItem.Text = "Delete Segment By Distance"
        '
        'SplitStringToolStripMenuItem
        '
        Me.SplitStringToolStripMenuItem.Image = CType(resources.GetObject("SplitStringToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SplitStringToolStripMenuItem.Name = "SplitStringToolStripMenuItem"
        Me.SplitStringToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.SplitStringToolStripMenuItem.Text = "Split String"
        '
        'EmbedNewCodeToolStripMenuItem
        '
        Me.EmbedNewCodeToolStripMenuItem.Image = CType(resources.GetObject("EmbedNewCodeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EmbedNewCodeToolStripMenuItem.Name = "EmbedNewCodeToolStripMenuItem"
        Me.EmbedNewCodeToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.EmbedNewCodeToolStripMenuItem.Text = "Embed Code"
        '
        'SplitByIntersectionsToolStripMenuItem
        '
        Me.SplitByIntersectionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.JoinStringsToolStripMenuItem, Me.CreateStringBetweenToolStripMenuItem})
        Me.SplitByIntersectionsToolStripMenuItem.Name = "SplitByIntersectionsToolStripMenuItem"
        Me.SplitByIntersectionsToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.SplitByIntersectionsToolStripMenuItem.Text = "Join"
        '
        'JoinStringsToolStripMenuItem
        '
        Me.JoinStringsToolStripMenuItem.Image = My.Resources.Resources.JoinSegment
        Me.JoinStringsToolStripMenuItem.Name = "JoinStringsToolStripMenuItem"
        Me.JoinStringsToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.JoinStringsToolStripMenuItem.Text = "Join Survey Strings"
        '
        'CreateStringBetweenToolStripMenuItem
        '
        Me.CreateStringBetweenToolStripMenuItem.Image = My.Resources.Resources.JoinSegmentNew16x16
        Me.CreateStringBetweenToolStripMenuItem.Name = "CreateStringBetweenToolStripMenuItem"
        Me.CreateStringBetweenToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.CreateStringBetweenToolStripMenuItem.Text = "Create Survey String Between"
        '
        'ReverseStringToolStripMenuItem
        '
        Me.ReverseStringToolStripMenuItem.Image = CType(resources.GetObject("ReverseStringToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ReverseStringToolStripMenuItem.Name = "ReverseStringToolStripMenuItem"
        Me.ReverseStringToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.ReverseStringToolStripMenuItem.Text = "Reverse Survey String"
        '
        'RenameStringToolStripMenuItem
        '
        Me.RenameStringToolStripMenuItem.Image = CType(resources.GetObject("RenameStringToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RenameStringToolStripMenuItem.Name = "RenameStringToolStripMenuItem"
        Me.RenameStringToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.RenameStringToolStripMenuItem.Text = "Rename String"
        '
        'EditCodesToolStripMenuItem
        '
        Me.EditCodesToolStripMenuItem.Image = My.Resources.Resources.EditPointCode16x16
        Me.EditCodesToolStripMenuItem.Name = "EditCodesToolStripMenuItem"
        Me.EditCodesToolStripMenuItem.Size = New System.Drawing.Size(221, 22)
        Me.EditCodesToolStripMenuItem.Text = "Edit Codes"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(233, 6)
        '
        'ShowStringIntersectsAllStringsToolStripMenuItem
        '
        Me.ShowStringIntersectsAllStringsToolStripMenuItem.Image = My.Resources.Resources.FindIntersects16x16
        Me.ShowStringIntersectsAllStringsToolStripMenuItem.Name = "ShowStringIntersectsAllStringsToolStripMenuItem"
        Me.ShowStringIntersectsAllStringsToolStripMenuItem.Size = New System.Drawing.Size(236, 30)
        Me.ShowStringIntersectsAllStringsToolStripMenuItem.Text = "Show Survey String Intersects"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(233, 6)
        '
        'StringProperitesToolStripMenuItem
        '
        Me.StringProperitesToolStripMenuItem.Image = My.Resources.Resources.EditStringProperties16x16
        Me.StringProperitesToolStripMenuItem.Name = "StringProperitesToolStripMenuItem"
        Me.StringProperitesToolStripMenuItem.Size = New System.Drawing.Size(236, 30)
        Me.StringProperitesToolStripMenuItem.Text = "String Properties"
        '
        'EditCodesToolStripMenuItem1
        '
        Me.EditCodesToolStripMenuItem1.Image = My.Resources.Resources.EditPointCode16x16
        Me.EditCodesToolStripMenuItem1.Name = "EditCodesToolStripMenuItem1"
        Me.EditCodesToolStripMenuItem1.Size = New System.Drawing.Size(236, 30)
        Me.EditCodesToolStripMenuItem1.Text = "Edit Codes"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditCodeToolStripMenuItem, Me.RenumberPointsToolStripMenuItem, Me.ToolStripSeparator3, Me.ParametersToolStripMenuItem, Me.ToolStripSeparator7, Me.MatchCodeToolStripMenuItem, Me.SwapPointNumbersToolStripMenuItem, Me.AppendCodeToolStripMenuItem, Me.ToolStripSeparator8, Me.EditPointToolStripMenuItem, Me.ToolStripSeparator9, Me.CADZoomToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(194, 268)
        '
        'EditCodeToolStripMenuItem
        '
        Me.EditCodeToolStripMenuItem.Image = My.Resources.Resources.EditPointCode16x16
        Me.EditCodeToolStripMenuItem.Name = "EditCodeToolStripMenuItem"
        Me.EditCodeToolStripMenuItem.Size = New System.Drawing.Size(193, 30)
        Me.EditCodeToolStripMenuItem.Text = "Edit Code"
        '
        'RenumberPointsToolStripMenuItem
        '
        Me.RenumberPointsToolStripMenuItem.Image = My.Resources.Resources.EditPointNumber16x16
        Me.RenumberPointsToolStripMenuItem.Name = "RenumberPointsToolStripMenuItem"
        Me.RenumberPointsToolStripMenuItem.Size = New System.Drawing.Size(193, 30)
        Me.RenumberPointsToolStripMenuItem.Text = "Edit Point Number"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(190, 6)
        '
        'ParametersToolStripMenuItem
        '
        Me.ParametersToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddArcToolStripMenuItem, Me.Arc2ptToolStripMenuItem, Me.AddLineToolStripMenuItem, Me.AddToolStripMenuItem, Me.CloseStringToolStripMenuItem, Me.SurfaceExcludeToolStripMenuItem, Me.ToolStripSeparator5, Me.RemoveParameterToolStripMenuItem})
        Me.ParametersToolStripMenuItem.Name = "ParametersToolStripMenuItem"
        Me.ParametersToolStripMenuItem.Size = New System.Drawing.Size(193, 30)
        Me.ParametersToolStripMenuItem.Text = "Parameters"
        '
        'AddArcToolStripMenuItem
        '
        Me.AddArcToolStripMenuItem.Image = My.Resources.Resources.ParamArc16x16
        Me.AddArcToolStripMenuItem.Name = "AddArcToolStripMenuItem"
        Me.AddArcToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.AddArcToolStripMenuItem.Text = "Arc"
        '
        'Arc2ptToolStripMenuItem
        '
        Me.Arc2ptToolStripMenuItem.Image = CType(resources.GetObject("Arc2ptToolStripMenuItem.Image"), System.Drawing.Image)
        Me.Arc2ptToolStripMenuItem.Name = "Arc2ptToolStripMenuItem"
        Me.Arc2ptToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.Arc2ptToolStripMenuItem.Text = "Arc 2pt"
        '
        'AddLineToolStripMenuItem
        '
        Me.AddLineToolStripMenuItem.Image = My.Resources.Resources.ParamLines16x16
        Me.AddLineToolStripMenuItem.Name = "AddLineToolStripMenuItem"
        Me.AddLineToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.AddLineToolStripMenuItem.Text = "Line"
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Image = My.Resources.Resources.ParamRectangle16x16
        Me.AddToolStripMenuItem.Name = "AddToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.AddToolStripMenuItem.Text = "Rectangle"
        '
        'CloseStringToolStripMenuItem
        '
        Me.CloseStringToolStripMenuItem.Image = My.Resources.Resources.ParamClose16x16
        Me.CloseStringToolStripMenuItem.Name = "CloseStringToolStripMenuItem"
        Me.CloseStringToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.CloseStringToolStripMenuItem.Text = "Close String"
        '
        'SurfaceExcludeToolStripMenuItem
        '
        Me.SurfaceExcludeToolStripMenuItem.Image = My.Resources.Resources.ParamNonContourable16x16
        Me.SurfaceExcludeToolStripMenuItem.Name = "SurfaceExcludeToolStripMenuItem"
        Me.SurfaceExcludeToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.SurfaceExcludeToolStripMenuItem.Text = "Surface Exclude"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(171, 6)
        '
        'RemoveParameterToolStripMenuItem
        '
        Me.RemoveParameterToolStripMenuItem.Image = My.Resources.Resources.Delete_16x161
        Me.RemoveParameterToolStripMenuItem.Name = "RemoveParameterToolStripMenuItem"
        Me.RemoveParameterToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.RemoveParameterToolStripMenuItem.Text = "Remove Parameter"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(190, 6)
        '
        'MatchCodeToolStripMenuItem
        '
        Me.MatchCodeToolStripMenuItem.Image = My.Resources.Resources.MatchCodes16x16
        Me.MatchCodeToolStripMenuItem.Name = "MatchCodeToolStripMenuItem"
        Me.MatchCodeToolStripMenuItem.Size = New System.Drawing.Size(193, 30)
        Me.MatchCodeToolStripMenuItem.Text = "Match Code"
        '
        'SwapPointNumbersToolStripMenuItem
        '
        Me.SwapPointNumbersToolStripMenuItem.Image = My.Resources.Resources.SwapPointNumbers16x16
        Me.SwapPointNumbersToolStripMenuItem.Name = "SwapPointNumbersToolStripMenuItem"
        Me.SwapPointNumbersToolStripMenuItem.Size = New System.Drawing.Size(193, 30)
        Me.SwapPointNumbersToolStripMenuItem.Text = "Swap Point Numbers"
        '
        'AppendCodeToolStripMenuItem
        '
        Me.AppendCodeToolStripMenuItem.Image = My.Resources.Resources.AppendCode16x16
        Me.AppendCodeToolStripMenuItem.Name = "AppendCodeToolStripMenuItem"
        Me.AppendCodeToolStripMenuItem.Size = New System.Drawing.Size(193, 30)
        Me.AppendCodeToolStripMenuItem.Text = "Append Code"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(190, 6)
        Me.ToolStripSeparator8.Visible = False
        '
        'EditPointToolStripMenuItem
        '
        Me.EditPointToolStripMenuItem.Image = My.Resources.Resources.EditPoints16x16
        Me.EditPointToolStripMenuItem.Name = "EditPointToolStripMenuItem"
        Me.EditPointToolStripMenuItem.Size = New System.Drawing.Size(193, 30)
        Me.EditPointToolStripMenuItem.Text = "Point Properties"
        Me.EditPointToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(190, 6)
        '
        'CADZoomToolStripMenuItem
        '
        Me.CADZoomToolStripMenuItem.Image = CType(resources.GetObject("CADZoomToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CADZoomToolStripMenuItem.Name = "CADZoomToolStripMenuItem"
        Me.CADZoomToolStripMenuItem.Size = New System.Drawing.Size(193, 30)
        Me.CADZoomToolStripMenuItem.Text = "CAD Zoom"
        '
        'RibbonButton4
        '
        Me.RibbonButton4.Image = CType(resources.GetObject("RibbonButton4.Image"), System.Drawing.Image)
        Me.RibbonButton4.LargeImage = CType(resources.GetObject("RibbonButton4.LargeImage"), System.Drawing.Image)
        Me.RibbonButton4.Name = "RibbonButton4"
        Me.RibbonButton4.SmallImage = CType(resources.GetObject("RibbonButton4.SmallImage"), System.Drawing.Image)
        Me.RibbonButton4.Text = "RibbonButton4"
        '
        'RibbonButton1
        '
        Me.RibbonButton1.Image = My.Resources.Resources.EditPointNumber32x321
        Me.RibbonButton1.LargeImage = My.Resources.Resources.EditPointNumber32x321
        Me.RibbonButton1.MinimumSize = New System.Drawing.Size(90, 0)
        Me.RibbonButton1.Name = "RibbonButton1"
        Me.RibbonButton1.SmallImage = CType(resources.GetObject("RibbonButton1.SmallImage"), System.Drawing.Image)
        Me.RibbonButton1.Text = "Auto Number"
        Me.RibbonButton1.ToolTip = "Automatically number all point numbers in Survey Strings"
        '
        'RibbonButton2
        '
        Me.RibbonButton2.Image = My.Resources.Resources.StringParameters1
        Me.RibbonButton2.LargeImage = My.Resources.Resources.StringParameters1
        Me.RibbonButton2.Name = "RibbonButton2"
        Me.RibbonButton2.SmallImage = CType(resources.GetObject("RibbonButton2.SmallImage"), System.Drawing.Image)
        Me.RibbonButton2.Text = "Parameters"
        Me.RibbonButton2.ToolTip = "Edit Point Parameters"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1384, 885)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Ribbon1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMain"
        Me.Text = "Survey Strings Manager"
        Me.grpStringSetTable.ResumeLayout(False)
        Me.grpPointGroups.ResumeLayout(False)
        Me.grpStrings.ResumeLayout(False)
        CType(Me.dgvStrings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPoints.ResumeLayout(False)
        CType(Me.dgvPoints, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Model1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
