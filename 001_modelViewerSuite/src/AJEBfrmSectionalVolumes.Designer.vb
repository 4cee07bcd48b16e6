<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmSectionalVolumes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim CancelToolBarButton1 As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ProgressBar1 As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(devDept.Eyeshot.Control.ProgressBar.styleType.Circular, 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CType(CancelToolBarButton1, devDept.Eyeshot.Control.ToolBarButton), False, 0.1R, 0.333R, True)
        Dim BackgroundSettings1 As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(devDept.Graphics.backgroundStyleType.LinearGradient, System.Drawing.Color.DeepSkyBlue, System.Drawing.Color.DodgerBlue, System.Drawing.Color.Black, 0.75R, Nothing, devDept.Eyeshot.colorThemeType.Auto, 0.33R)
        Dim Camera1 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(-1.5363961191532033E-14R, 2.043464660644574R, 47.596564948558798R), 97.257904648780904R, New devDept.Geometry.Quaternion(0.50000000000000011R, 0.50000000000000011R, 0.50000000000000011R, 0.50000000000000011R), devDept.Eyeshot.projectionType.Perspective, 40.0R, 1.6135303014815092R, False, 0.001R)
        Dim MagnifyingGlassToolBarButton1 As devDept.Eyeshot.Control.MagnifyingGlassToolBarButton = New devDept.Eyeshot.Control.MagnifyingGlassToolBarButton("Magnifying Glass", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ZoomWindowToolBarButton1 As devDept.Eyeshot.Control.ZoomWindowToolBarButton = New devDept.Eyeshot.Control.ZoomWindowToolBarButton("Zoom Window", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ZoomToolBarButton1 As devDept.Eyeshot.Control.ZoomToolBarButton = New devDept.Eyeshot.Control.ZoomToolBarButton("Zoom", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
        Dim PanToolBarButton1 As devDept.Eyeshot.Control.PanToolBarButton = New devDept.Eyeshot.Control.PanToolBarButton("Pan", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ZoomFitToolBarButton1 As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim ToolBar1 As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(devDept.Eyeshot.Control.ToolBar.positionType.HorizontalTopCenter, True, New devDept.Eyeshot.Control.ToolBarButton() {MagnifyingGlassToolBarButton1, ZoomWindowToolBarButton1, ZoomToolBarButton1, PanToolBarButton1, ZoomFitToolBarButton1}, 5, 0, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R)
        Dim Legend1 As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0.0R, 100.0R, "Title", "Subtitle", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", System.Drawing.Color.Transparent, System.Drawing.Color.Black, System.Drawing.Color.Black, Nothing, Nothing, New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}, True, False)
        Dim Histogram1 As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", System.Drawing.Color.Blue, System.Drawing.Color.Gray, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid1 As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(New devDept.Geometry.Point2D(-100.0R, -100.0R), New devDept.Geometry.Point2D(100.0R, 100.0R), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 0.0R, 1.0R)), System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), False, False, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
        Dim OriginSymbol1 As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, devDept.Eyeshot.Control.originSymbolStyleType.Ball, New System.Drawing.Font("Segoe UI", 9.0!), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings1 As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.None), 10.0R, False, 1.0R, devDept.Eyeshot.rotationType.Trackball, devDept.Eyeshot.rotationCenterType.CursorLocation, New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings1 As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Shift), 25, True, devDept.Eyeshot.zoomStyleType.AtCursorLocation, False, 1.0R, System.Drawing.Color.Empty, devDept.Eyeshot.Camera.perspectiveFitType.Accurate, False, 10, True)
        Dim PanSettings1 As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Control), 25, True)
        Dim NavigationSettings1 As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(devDept.Eyeshot.Camera.navigationType.Examine, New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Left, devDept.Eyeshot.Control.modifierKeys.None), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon1 As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("Segoe UI", 9.0!), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, devDept.Eyeshot.Control.coordinateSystemPositionType.BottomLeft, 37, Nothing, False)
        Dim ViewCubeIcon1 As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(devDept.Eyeshot.Control.coordinateSystemPositionType.TopRight, False, System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(60, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, True, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, New devDept.Geometry.Quaternion(0.0R, 0.0R, 0.0R, 1.0R), True)
        Dim ScaleBar1 As devDept.Eyeshot.Control.ScaleBar = New devDept.Eyeshot.Control.ScaleBar(False, System.Drawing.Color.Black, System.Drawing.Color.White, System.Drawing.Color.Black, "{0:+0.###;-0.###;0}", False)
        Dim Viewport1 As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(1187, 388), BackgroundSettings1, Camera1, New devDept.Eyeshot.Control.ToolBar() {ToolBar1}, New devDept.Eyeshot.Control.Legend() {Legend1}, Histogram1, devDept.Eyeshot.displayType.Wireframe, True, False, False, New devDept.Eyeshot.Control.Grid() {Grid1}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol1}, False, RotateSettings1, ZoomSettings1, PanSettings1, NavigationSettings1, CoordinateSystemIcon1, ViewCubeIcon1, devDept.Eyeshot.viewType.Right, ScaleBar1)
        Me.Design1 = New devDept.Eyeshot.Control.Design()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDesignCalculationOptions = New System.Windows.Forms.Button()
        Me.cboSectionalCalculationMethod = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cboBaseSurface = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboDesign = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboStringName = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkUseCurrentSlopeLeft = New System.Windows.Forms.CheckBox()
        Me.btnApplyRangeLeftCut = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLeftExtensionSlope = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtLeftExtensionDistance = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtLeftResolveSlope = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkUseCurrentSlopeRight = New System.Windows.Forms.CheckBox()
        Me.btnApplyRangeRightCut = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRightExtensionSlope = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtRightExtensionDistance = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtRightResolveSlope = New System.Windows.Forms.TextBox()
        Me.cboChainage = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtSectionFillVolume = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtSectionCutVolume = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTotalFill = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtTotalCut = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSectionFillArea = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSectionCutArea = New System.Windows.Forms.TextBox()
        Me.btnRecalculate = New System.Windows.Forms.Button()
        Me.chkShowPolygons = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkUseCurrentSlopeLeftFill = New System.Windows.Forms.CheckBox()
        Me.btnApplyRangeLeftFill = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtLeftExtensionSlopeFill = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtLeftExtensionDistanceFill = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtLeftResolveSlopeFill = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.chkUseCurrentSlopeRightFill = New System.Windows.Forms.CheckBox()
        Me.btnApplyRangeRightFill = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtRightExtensionSlopeFill = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtRightExtensionDistanceFill = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtRightResolveSlopeFill = New System.Windows.Forms.TextBox()
        Me.chkShowSubgrade = New System.Windows.Forms.CheckBox()
        Me.cboVE = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.chkApplyCurvatureCorrection = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtFillFactor = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtCutFactor = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboCalculationMethod = New System.Windows.Forms.ComboBox()
        CType(Me.Design1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Design1
        '
        Me.Design1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Design1.AntiAliasing = True
        Me.Design1.AntiAliasingSamples = devDept.Graphics.antialiasingSamplesNumberType.x16
        Me.Design1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Design1.Location = New System.Drawing.Point(12, 132)
        Me.Design1.Margin = New System.Windows.Forms.Padding(41, 19, 41, 19)
        Me.Design1.Name = "Design1"
        Me.Design1.ProgressBar = ProgressBar1
        Me.Design1.Size = New System.Drawing.Size(1187, 388)
        Me.Design1.TabIndex = 0
        Me.Design1.Text = "Design1"
        Me.Design1.Viewports.Add(Viewport1)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDesignCalculationOptions)
        Me.GroupBox1.Controls.Add(Me.cboSectionalCalculationMethod)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.cboBaseSurface)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboDesign)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboStringName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(930, 86)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'btnDesignCalculationOptions
        '
        Me.btnDesignCalculationOptions.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDesignCalculationOptions.Location = New System.Drawing.Point(358, 49)
        Me.btnDesignCalculationOptions.Name = "btnDesignCalculationOptions"
        Me.btnDesignCalculationOptions.Size = New System.Drawing.Size(226, 22)
        Me.btnDesignCalculationOptions.TabIndex = 8
        Me.btnDesignCalculationOptions.Text = "Calculation Options"
        Me.btnDesignCalculationOptions.UseVisualStyleBackColor = True
        '
        'cboSectionalCalculationMethod
        '
        Me.cboSectionalCalculationMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSectionalCalculationMethod.FormattingEnabled = True
        Me.cboSectionalCalculationMethod.Items.AddRange(New Object() {"String (Subgrade Inclusive)", "Surface Comparison"})
        Me.cboSectionalCalculationMethod.Location = New System.Drawing.Point(76, 48)
        Me.cboSectionalCalculationMethod.Name = "cboSectionalCalculationMethod"
        Me.cboSectionalCalculationMethod.Size = New System.Drawing.Size(210, 23)
        Me.cboSectionalCalculationMethod.TabIndex = 7
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label26.Location = New System.Drawing.Point(13, 51)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(52, 15)
        Me.Label26.TabIndex = 6
        Me.Label26.Text = "Method:"
        '
        'cboBaseSurface
        '
        Me.cboBaseSurface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseSurface.FormattingEnabled = True
        Me.cboBaseSurface.Location = New System.Drawing.Point(688, 19)
        Me.cboBaseSurface.Name = "cboBaseSurface"
        Me.cboBaseSurface.Size = New System.Drawing.Size(226, 23)
        Me.cboBaseSurface.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label3.Location = New System.Drawing.Point(606, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Base Surface:"
        '
        'cboDesign
        '
        Me.cboDesign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDesign.FormattingEnabled = True
        Me.cboDesign.Location = New System.Drawing.Point(358, 19)
        Me.cboDesign.Name = "cboDesign"
        Me.cboDesign.Size = New System.Drawing.Size(226, 23)
        Me.cboDesign.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label2.Location = New System.Drawing.Point(306, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Design:"
        '
        'cboStringName
        '
        Me.cboStringName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStringName.FormattingEnabled = True
        Me.cboStringName.Location = New System.Drawing.Point(76, 19)
        Me.cboStringName.Name = "cboStringName"
        Me.cboStringName.Size = New System.Drawing.Size(210, 23)
        Me.cboStringName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label1.Location = New System.Drawing.Point(13, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "String:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkUseCurrentSlopeLeft)
        Me.GroupBox2.Controls.Add(Me.btnApplyRangeLeftCut)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtLeftExtensionSlope)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtLeftExtensionDistance)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtLeftResolveSlope)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(10, 14)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(259, 187)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Left Side Resolve"
        '
        'chkUseCurrentSlopeLeft
        '
        Me.chkUseCurrentSlopeLeft.AutoSize = True
        Me.chkUseCurrentSlopeLeft.Checked = True
        Me.chkUseCurrentSlopeLeft.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseCurrentSlopeLeft.Location = New System.Drawing.Point(136, 119)
        Me.chkUseCurrentSlopeLeft.Name = "chkUseCurrentSlopeLeft"
        Me.chkUseCurrentSlopeLeft.Size = New System.Drawing.Size(91, 19)
        Me.chkUseCurrentSlopeLeft.TabIndex = 11
        Me.chkUseCurrentSlopeLeft.Text = "Use Current "
        Me.chkUseCurrentSlopeLeft.UseVisualStyleBackColor = True
        '
        'btnApplyRangeLeftCut
        '
        Me.btnApplyRangeLeftCut.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.btnApplyRangeLeftCut.Location = New System.Drawing.Point(14, 144)
        Me.btnApplyRangeLeftCut.Name = "btnApplyRangeLeftCut"
        Me.btnApplyRangeLeftCut.Size = New System.Drawing.Size(229, 32)
        Me.btnApplyRangeLeftCut.TabIndex = 6
        Me.btnApplyRangeLeftCut.Text = "Apply Range"
        Me.btnApplyRangeLeftCut.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label6.Location = New System.Drawing.Point(13, 93)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 15)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Extension Slope (%):"
        '
        'txtLeftExtensionSlope
        '
        Me.txtLeftExtensionSlope.Enabled = False
        Me.txtLeftExtensionSlope.Location = New System.Drawing.Point(136, 90)
        Me.txtLeftExtensionSlope.Name = "txtLeftExtensionSlope"
        Me.txtLeftExtensionSlope.Size = New System.Drawing.Size(99, 23)
        Me.txtLeftExtensionSlope.TabIndex = 8
        Me.txtLeftExtensionSlope.Text = "-3"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label4.Location = New System.Drawing.Point(13, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 15)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Extension Distance:"
        '
        'txtLeftExtensionDistance
        '
        Me.txtLeftExtensionDistance.Location = New System.Drawing.Point(136, 61)
        Me.txtLeftExtensionDistance.Name = "txtLeftExtensionDistance"
        Me.txtLeftExtensionDistance.Size = New System.Drawing.Size(99, 23)
        Me.txtLeftExtensionDistance.TabIndex = 6
        Me.txtLeftExtensionDistance.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label5.Location = New System.Drawing.Point(13, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 15)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Resolve Slope (%):"
        '
        'txtLeftResolveSlope
        '
        Me.txtLeftResolveSlope.Location = New System.Drawing.Point(136, 32)
        Me.txtLeftResolveSlope.Name = "txtLeftResolveSlope"
        Me.txtLeftResolveSlope.Size = New System.Drawing.Size(99, 23)
        Me.txtLeftResolveSlope.TabIndex = 4
        Me.txtLeftResolveSlope.Text = "10000"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkUseCurrentSlopeRight)
        Me.GroupBox3.Controls.Add(Me.btnApplyRangeRightCut)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtRightExtensionSlope)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txtRightExtensionDistance)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.txtRightResolveSlope)
        Me.GroupBox3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(275, 14)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(259, 187)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Right Side Resolve"
        '
        'chkUseCurrentSlopeRight
        '
        Me.chkUseCurrentSlopeRight.AutoSize = True
        Me.chkUseCurrentSlopeRight.Checked = True
        Me.chkUseCurrentSlopeRight.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseCurrentSlopeRight.Location = New System.Drawing.Point(136, 118)
        Me.chkUseCurrentSlopeRight.Name = "chkUseCurrentSlopeRight"
        Me.chkUseCurrentSlopeRight.Size = New System.Drawing.Size(91, 19)
        Me.chkUseCurrentSlopeRight.TabIndex = 10
        Me.chkUseCurrentSlopeRight.Text = "Use Current "
        Me.chkUseCurrentSlopeRight.UseVisualStyleBackColor = True
        '
        'btnApplyRangeRightCut
        '
        Me.btnApplyRangeRightCut.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.btnApplyRangeRightCut.Location = New System.Drawing.Point(14, 143)
        Me.btnApplyRangeRightCut.Name = "btnApplyRangeRightCut"
        Me.btnApplyRangeRightCut.Size = New System.Drawing.Size(229, 32)
        Me.btnApplyRangeRightCut.TabIndex = 6
        Me.btnApplyRangeRightCut.Text = "Apply Range"
        Me.btnApplyRangeRightCut.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label7.Location = New System.Drawing.Point(13, 93)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(114, 15)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Extension Slope (%):"
        '
        'txtRightExtensionSlope
        '
        Me.txtRightExtensionSlope.Enabled = False
        Me.txtRightExtensionSlope.Location = New System.Drawing.Point(136, 90)
        Me.txtRightExtensionSlope.Name = "txtRightExtensionSlope"
        Me.txtRightExtensionSlope.Size = New System.Drawing.Size(99, 23)
        Me.txtRightExtensionSlope.TabIndex = 8
        Me.txtRightExtensionSlope.Text = "-3"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label8.Location = New System.Drawing.Point(13, 64)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(109, 15)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Extension Distance:"
        '
        'txtRightExtensionDistance
        '
        Me.txtRightExtensionDistance.Location = New System.Drawing.Point(136, 61)
        Me.txtRightExtensionDistance.Name = "txtRightExtensionDistance"
        Me.txtRightExtensionDistance.Size = New System.Drawing.Size(99, 23)
        Me.txtRightExtensionDistance.TabIndex = 6
        Me.txtRightExtensionDistance.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label9.Location = New System.Drawing.Point(13, 35)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 15)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Resolve Slope (%):"
        '
        'txtRightResolveSlope
        '
        Me.txtRightResolveSlope.Location = New System.Drawing.Point(136, 32)
        Me.txtRightResolveSlope.Name = "txtRightResolveSlope"
        Me.txtRightResolveSlope.Size = New System.Drawing.Size(99, 23)
        Me.txtRightResolveSlope.TabIndex = 4
        Me.txtRightResolveSlope.Text = "10000"
        '
        'cboChainage
        '
        Me.cboChainage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChainage.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboChainage.FormattingEnabled = True
        Me.cboChainage.Location = New System.Drawing.Point(88, 95)
        Me.cboChainage.Name = "cboChainage"
        Me.cboChainage.Size = New System.Drawing.Size(110, 23)
        Me.cboChainage.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label10.Location = New System.Drawing.Point(22, 98)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 15)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Chainage:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.chkApplyCurvatureCorrection)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.txtSectionFillVolume)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.txtSectionCutVolume)
        Me.GroupBox4.Controls.Add(Me.cboCalculationMethod)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.txtFillFactor)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.txtCutFactor)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.txtTotalFill)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.txtTotalCut)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.txtSectionFillArea)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.txtSectionCutArea)
        Me.GroupBox4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(649, 532)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(550, 238)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Volumes:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label18.Location = New System.Drawing.Point(13, 122)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(110, 15)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "Section Fill Volume:"
        '
        'txtSectionFillVolume
        '
        Me.txtSectionFillVolume.Location = New System.Drawing.Point(135, 119)
        Me.txtSectionFillVolume.Name = "txtSectionFillVolume"
        Me.txtSectionFillVolume.ReadOnly = True
        Me.txtSectionFillVolume.Size = New System.Drawing.Size(97, 23)
        Me.txtSectionFillVolume.TabIndex = 20
        Me.txtSectionFillVolume.Text = "10000"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label19.Location = New System.Drawing.Point(13, 93)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(114, 15)
        Me.Label19.TabIndex = 19
        Me.Label19.Text = "Section Cut Volume:"
        '
        'txtSectionCutVolume
        '
        Me.txtSectionCutVolume.Location = New System.Drawing.Point(135, 90)
        Me.txtSectionCutVolume.Name = "txtSectionCutVolume"
        Me.txtSectionCutVolume.ReadOnly = True
        Me.txtSectionCutVolume.Size = New System.Drawing.Size(97, 23)
        Me.txtSectionCutVolume.TabIndex = 18
        Me.txtSectionCutVolume.Text = "10000"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label12.Location = New System.Drawing.Point(328, 209)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(98, 15)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Total Fill Volume:"
        '
        'txtTotalFill
        '
        Me.txtTotalFill.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.txtTotalFill.Location = New System.Drawing.Point(438, 206)
        Me.txtTotalFill.Name = "txtTotalFill"
        Me.txtTotalFill.ReadOnly = True
        Me.txtTotalFill.Size = New System.Drawing.Size(99, 23)
        Me.txtTotalFill.TabIndex = 10
        Me.txtTotalFill.Text = "10000"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label14.Location = New System.Drawing.Point(328, 180)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(101, 15)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "Total Cut Volume:"
        '
        'txtTotalCut
        '
        Me.txtTotalCut.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.txtTotalCut.Location = New System.Drawing.Point(438, 177)
        Me.txtTotalCut.Name = "txtTotalCut"
        Me.txtTotalCut.ReadOnly = True
        Me.txtTotalCut.Size = New System.Drawing.Size(99, 23)
        Me.txtTotalCut.TabIndex = 8
        Me.txtTotalCut.Text = "10000"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label11.Location = New System.Drawing.Point(13, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(94, 15)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Section Fill Area:"
        '
        'txtSectionFillArea
        '
        Me.txtSectionFillArea.Location = New System.Drawing.Point(135, 61)
        Me.txtSectionFillArea.Name = "txtSectionFillArea"
        Me.txtSectionFillArea.ReadOnly = True
        Me.txtSectionFillArea.Size = New System.Drawing.Size(97, 23)
        Me.txtSectionFillArea.TabIndex = 6
        Me.txtSectionFillArea.Text = "10000"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label13.Location = New System.Drawing.Point(13, 35)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 15)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "Section Cut Area:"
        '
        'txtSectionCutArea
        '
        Me.txtSectionCutArea.Location = New System.Drawing.Point(135, 32)
        Me.txtSectionCutArea.Name = "txtSectionCutArea"
        Me.txtSectionCutArea.ReadOnly = True
        Me.txtSectionCutArea.Size = New System.Drawing.Size(97, 23)
        Me.txtSectionCutArea.TabIndex = 4
        Me.txtSectionCutArea.Text = "10000"
        '
        'btnRecalculate
        '
        Me.btnRecalculate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRecalculate.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.btnRecalculate.Image = My.Resources.Resources.l_VGE_RefreshScreen
        Me.btnRecalculate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRecalculate.Location = New System.Drawing.Point(1051, 95)
        Me.btnRecalculate.Name = "btnRecalculate"
        Me.btnRecalculate.Size = New System.Drawing.Size(143, 27)
        Me.btnRecalculate.TabIndex = 11
        Me.btnRecalculate.Text = "Recalculate"
        Me.btnRecalculate.UseVisualStyleBackColor = True
        '
        'chkShowPolygons
        '
        Me.chkShowPolygons.AutoSize = True
        Me.chkShowPolygons.Checked = True
        Me.chkShowPolygons.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowPolygons.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.chkShowPolygons.Location = New System.Drawing.Point(309, 97)
        Me.chkShowPolygons.Name = "chkShowPolygons"
        Me.chkShowPolygons.Size = New System.Drawing.Size(104, 19)
        Me.chkShowPolygons.TabIndex = 12
        Me.chkShowPolygons.Text = "Show Polygons"
        Me.chkShowPolygons.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(12, 532)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(557, 242)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(549, 214)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Cut"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(549, 214)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Fill"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkUseCurrentSlopeLeftFill)
        Me.GroupBox5.Controls.Add(Me.btnApplyRangeLeftFill)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.txtLeftExtensionSlopeFill)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.txtLeftExtensionDistanceFill)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.txtLeftResolveSlopeFill)
        Me.GroupBox5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(10, 14)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(259, 187)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Left Side Resolve"
        '
        'chkUseCurrentSlopeLeftFill
        '
        Me.chkUseCurrentSlopeLeftFill.AutoSize = True
        Me.chkUseCurrentSlopeLeftFill.Checked = True
        Me.chkUseCurrentSlopeLeftFill.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseCurrentSlopeLeftFill.Location = New System.Drawing.Point(136, 119)
        Me.chkUseCurrentSlopeLeftFill.Name = "chkUseCurrentSlopeLeftFill"
        Me.chkUseCurrentSlopeLeftFill.Size = New System.Drawing.Size(91, 19)
        Me.chkUseCurrentSlopeLeftFill.TabIndex = 11
        Me.chkUseCurrentSlopeLeftFill.Text = "Use Current "
        Me.chkUseCurrentSlopeLeftFill.UseVisualStyleBackColor = True
        '
        'btnApplyRangeLeftFill
        '
        Me.btnApplyRangeLeftFill.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.btnApplyRangeLeftFill.Location = New System.Drawing.Point(14, 144)
        Me.btnApplyRangeLeftFill.Name = "btnApplyRangeLeftFill"
        Me.btnApplyRangeLeftFill.Size = New System.Drawing.Size(229, 32)
        Me.btnApplyRangeLeftFill.TabIndex = 6
        Me.btnApplyRangeLeftFill.Text = "Apply Range"
        Me.btnApplyRangeLeftFill.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label20.Location = New System.Drawing.Point(13, 93)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(114, 15)
        Me.Label20.TabIndex = 9
        Me.Label20.Text = "Extension Slope (%):"
        '
        'txtLeftExtensionSlopeFill
        '
        Me.txtLeftExtensionSlopeFill.Enabled = False
        Me.txtLeftExtensionSlopeFill.Location = New System.Drawing.Point(136, 90)
        Me.txtLeftExtensionSlopeFill.Name = "txtLeftExtensionSlopeFill"
        Me.txtLeftExtensionSlopeFill.Size = New System.Drawing.Size(99, 23)
        Me.txtLeftExtensionSlopeFill.TabIndex = 8
        Me.txtLeftExtensionSlopeFill.Text = "-3"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label21.Location = New System.Drawing.Point(13, 64)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(109, 15)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "Extension Distance:"
        '
        'txtLeftExtensionDistanceFill
        '
        Me.txtLeftExtensionDistanceFill.Location = New System.Drawing.Point(136, 61)
        Me.txtLeftExtensionDistanceFill.Name = "txtLeftExtensionDistanceFill"
        Me.txtLeftExtensionDistanceFill.Size = New System.Drawing.Size(99, 23)
        Me.txtLeftExtensionDistanceFill.TabIndex = 6
        Me.txtLeftExtensionDistanceFill.Text = "0"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label22.Location = New System.Drawing.Point(13, 35)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(103, 15)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "Resolve Slope (%):"
        '
        'txtLeftResolveSlopeFill
        '
        Me.txtLeftResolveSlopeFill.Location = New System.Drawing.Point(136, 32)
        Me.txtLeftResolveSlopeFill.Name = "txtLeftResolveSlopeFill"
        Me.txtLeftResolveSlopeFill.Size = New System.Drawing.Size(99, 23)
        Me.txtLeftResolveSlopeFill.TabIndex = 4
        Me.txtLeftResolveSlopeFill.Text = "10000"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkUseCurrentSlopeRightFill)
        Me.GroupBox6.Controls.Add(Me.btnApplyRangeRightFill)
        Me.GroupBox6.Controls.Add(Me.Label23)
        Me.GroupBox6.Controls.Add(Me.txtRightExtensionSlopeFill)
        Me.GroupBox6.Controls.Add(Me.Label24)
        Me.GroupBox6.Controls.Add(Me.txtRightExtensionDistanceFill)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Controls.Add(Me.txtRightResolveSlopeFill)
        Me.GroupBox6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(275, 14)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(259, 187)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Right Side Resolve"
        '
        'chkUseCurrentSlopeRightFill
        '
        Me.chkUseCurrentSlopeRightFill.AutoSize = True
        Me.chkUseCurrentSlopeRightFill.Checked = True
        Me.chkUseCurrentSlopeRightFill.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseCurrentSlopeRightFill.Location = New System.Drawing.Point(136, 118)
        Me.chkUseCurrentSlopeRightFill.Name = "chkUseCurrentSlopeRightFill"
        Me.chkUseCurrentSlopeRightFill.Size = New System.Drawing.Size(91, 19)
        Me.chkUseCurrentSlopeRightFill.TabIndex = 10
        Me.chkUseCurrentSlopeRightFill.Text = "Use Current "
        Me.chkUseCurrentSlopeRightFill.UseVisualStyleBackColor = True
        '
        'btnApplyRangeRightFill
        '
        Me.btnApplyRangeRightFill.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.btnApplyRangeRightFill.Location = New System.Drawing.Point(14, 143)
        Me.btnApplyRangeRightFill.Name = "btnApplyRangeRightFill"
        Me.btnApplyRangeRightFill.Size = New System.Drawing.Size(229, 32)
        Me.btnApplyRangeRightFill.TabIndex = 6
        Me.btnApplyRangeRightFill.Text = "Apply Range"
        Me.btnApplyRangeRightFill.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label23.Location = New System.Drawing.Point(13, 93)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(114, 15)
        Me.Label23.TabIndex = 9
        Me.Label23.Text = "Extension Slope (%):"
        '
        'txtRightExtensionSlopeFill
        '
        Me.txtRightExtensionSlopeFill.Enabled = False
        Me.txtRightExtensionSlopeFill.Location = New System.Drawing.Point(136, 90)
        Me.txtRightExtensionSlopeFill.Name = "txtRightExtensionSlopeFill"
        Me.txtRightExtensionSlopeFill.Size = New System.Drawing.Size(99, 23)
        Me.txtRightExtensionSlopeFill.TabIndex = 8
        Me.txtRightExtensionSlopeFill.Text = "-3"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label24.Location = New System.Drawing.Point(13, 64)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(109, 15)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "Extension Distance:"
        '
        'txtRightExtensionDistanceFill
        '
        Me.txtRightExtensionDistanceFill.Location = New System.Drawing.Point(136, 61)
        Me.txtRightExtensionDistanceFill.Name = "txtRightExtensionDistanceFill"
        Me.txtRightExtensionDistanceFill.Size = New System.Drawing.Size(99, 23)
        Me.txtRightExtensionDistanceFill.TabIndex = 6
        Me.txtRightExtensionDistanceFill.Text = "0"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label25.Location = New System.Drawing.Point(13, 35)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(103, 15)
        Me.Label25.TabIndex = 5
        Me.Label25.Text = "Resolve Slope (%):"
        '
        'txtRightResolveSlopeFill
        '
        Me.txtRightResolveSlopeFill.Location = New System.Drawing.Point(136, 32)
        Me.txtRightResolveSlopeFill.Name = "txtRightResolveSlopeFill"
        Me.txtRightResolveSlopeFill.Size = New System.Drawing.Size(99, 23)
        Me.txtRightResolveSlopeFill.TabIndex = 4
        Me.txtRightResolveSlopeFill.Text = "10000"
        '
        'chkShowSubgrade
        '
        Me.chkShowSubgrade.AutoSize = True
        Me.chkShowSubgrade.Checked = True
        Me.chkShowSubgrade.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowSubgrade.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.chkShowSubgrade.Location = New System.Drawing.Point(415, 97)
        Me.chkShowSubgrade.Name = "chkShowSubgrade"
        Me.chkShowSubgrade.Size = New System.Drawing.Size(108, 19)
        Me.chkShowSubgrade.TabIndex = 14
        Me.chkShowSubgrade.Text = "Show Subgrade"
        Me.chkShowSubgrade.UseVisualStyleBackColor = True
        '
        'cboVE
        '
        Me.cboVE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVE.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboVE.FormattingEnabled = True
        Me.cboVE.Items.AddRange(New Object() {"1", "2", "5", "10", "15", "20", "50", "100"})
        Me.cboVE.Location = New System.Drawing.Point(238, 95)
        Me.cboVE.Name = "cboVE"
        Me.cboVE.Size = New System.Drawing.Size(60, 23)
        Me.cboVE.TabIndex = 16
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(207, 98)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(23, 15)
        Me.Label27.TabIndex = 15
        Me.Label27.Text = "VE:"
        '
        'chkApplyCurvatureCorrection
        '
        Me.chkApplyCurvatureCorrection.AutoSize = True
        Me.chkApplyCurvatureCorrection.Checked = True
        Me.chkApplyCurvatureCorrection.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkApplyCurvatureCorrection.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkApplyCurvatureCorrection.Location = New System.Drawing.Point(290, 82)
        Me.chkApplyCurvatureCorrection.Name = "chkApplyCurvatureCorrection"
        Me.chkApplyCurvatureCorrection.Size = New System.Drawing.Size(169, 19)
        Me.chkApplyCurvatureCorrection.TabIndex = 22
        Me.chkApplyCurvatureCorrection.Text = "Apply Curvature Correction"
        Me.chkApplyCurvatureCorrection.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label17.Location = New System.Drawing.Point(290, 27)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(52, 15)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "Method:"
        '
        'txtFillFactor
        '
        Me.txtFillFactor.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.txtFillFactor.Location = New System.Drawing.Point(496, 53)
        Me.txtFillFactor.Name = "txtFillFactor"
        Me.txtFillFactor.Size = New System.Drawing.Size(41, 23)
        Me.txtFillFactor.TabIndex = 15
        Me.txtFillFactor.Text = "1"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.Label16.Location = New System.Drawing.Point(425, 56)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 15)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Fill Factor:"
        '
        'txtCutFactor
        '
        Me.txtCutFactor.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.txtCutFactor.Location = New System.Drawing.Point(360, 53)
        Me.txtCutFactor.Name = "txtCutFactor"
        Me.txtCutFactor.Size = New System.Drawing.Size(41, 23)
        Me.txtCutFactor.TabIndex = 13
        Me.txtCutFactor.Text = "1"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.Label15.Location = New System.Drawing.Point(289, 56)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(64, 15)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Cut Factor:"
        '
        'cboCalculationMethod
        '
        Me.cboCalculationMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCalculationMethod.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCalculationMethod.FormattingEnabled = True
        Me.cboCalculationMethod.Items.AddRange(New Object() {"Average-End-Area", "Prismoidal"})
        Me.cboCalculationMethod.Location = New System.Drawing.Point(360, 24)
        Me.cboCalculationMethod.Name = "cboCalculationMethod"
        Me.cboCalculationMethod.Size = New System.Drawing.Size(177, 23)
        Me.cboCalculationMethod.TabIndex = 17
        '
        'AJEBfrmSectionalVolumes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1206, 777)
        Me.Controls.Add(Me.cboVE)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.chkShowSubgrade)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.chkShowPolygons)
        Me.Controls.Add(Me.btnRecalculate)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.cboChainage)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Design1)
        Me.Margin = New System.Windows.Forms.Padding(41, 19, 41, 19)
        Me.Name = "AJEBfrmSectionalVolumes"
        Me.Text = "Sectional Volumes"
        CType(Me.Design1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Design1 As devDept.Eyeshot.Control.Design
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboBaseSurface As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboDesign As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboStringName As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtLeftExtensionSlope As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtLeftExtensionDistance As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtLeftResolveSlope As System.Windows.Forms.TextBox
    Friend WithEvents btnApplyRangeLeftCut As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnApplyRangeRightCut As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRightExtensionSlope As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtRightExtensionDistance As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtRightResolveSlope As System.Windows.Forms.TextBox
    Friend WithEvents cboChainage As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSectionCutArea As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTotalFill As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtTotalCut As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSectionFillArea As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtSectionFillVolume As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtSectionCutVolume As System.Windows.Forms.TextBox
    Friend WithEvents btnRecalculate As System.Windows.Forms.Button
    Friend WithEvents chkUseCurrentSlopeLeft As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseCurrentSlopeRight As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowPolygons As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseCurrentSlopeLeftFill As System.Windows.Forms.CheckBox
    Friend WithEvents btnApplyRangeLeftFill As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtLeftExtensionSlopeFill As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtLeftExtensionDistanceFill As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtLeftResolveSlopeFill As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseCurrentSlopeRightFill As System.Windows.Forms.CheckBox
    Friend WithEvents btnApplyRangeRightFill As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtRightExtensionSlopeFill As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtRightExtensionDistanceFill As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtRightResolveSlopeFill As System.Windows.Forms.TextBox
    Friend WithEvents chkShowSubgrade As System.Windows.Forms.CheckBox
    Friend WithEvents btnDesignCalculationOptions As System.Windows.Forms.Button
    Friend WithEvents cboSectionalCalculationMethod As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cboVE As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents chkApplyCurvatureCorrection As System.Windows.Forms.CheckBox
    Friend WithEvents cboCalculationMethod As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtFillFactor As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtCutFactor As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
End Class
