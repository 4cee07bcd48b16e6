<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmSurfaceSectionalVolumes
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
        Dim CancelToolBarButton1 As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ProgressBar1 As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(CType(3, devDept.Eyeshot.Control.ProgressBar.styleType), 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CancelToolBarButton1, False, 0.1R, 0.33300000000000002R, True)
        Dim BackgroundSettings1 As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(CType(1, devDept.Graphics.backgroundStyleType), System.Drawing.Color.DeepSkyBlue, System.Drawing.Color.DodgerBlue, System.Drawing.Color.Black, 0.75R, Nothing, CType(0, devDept.Eyeshot.colorThemeType), 0.33000000000000002R)
        Dim Camera1 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(-1.5363961191532033E-14R, 2.043464660644574R, 47.5965649485588R), 97.257904648780899R, New devDept.Geometry.Quaternion(0.50000000000000011R, 0.50000000000000011R, 0.50000000000000011R, 0.50000000000000011R), devDept.Eyeshot.projectionType.Perspective, 40.0R, 1.2143061930906682R, False, 0.001R)
        Dim MagnifyingGlassToolBarButton1 As devDept.Eyeshot.Control.MagnifyingGlassToolBarButton = New devDept.Eyeshot.Control.MagnifyingGlassToolBarButton("Magnifying Glass", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomWindowToolBarButton1 As devDept.Eyeshot.Control.ZoomWindowToolBarButton = New devDept.Eyeshot.Control.ZoomWindowToolBarButton("Zoom Window", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomToolBarButton1 As devDept.Eyeshot.Control.ZoomToolBarButton = New devDept.Eyeshot.Control.ZoomToolBarButton("Zoom", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim PanToolBarButton1 As devDept.Eyeshot.Control.PanToolBarButton = New devDept.Eyeshot.Control.PanToolBarButton("Pan", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomFitToolBarButton1 As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", CType(1, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ToolBar1 As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(CType(1, devDept.Eyeshot.Control.ToolBar.positionType), True, New devDept.Eyeshot.Control.ToolBarButton() {MagnifyingGlassToolBarButton1, ZoomWindowToolBarButton1, ZoomToolBarButton1, PanToolBarButton1, ZoomFitToolBarButton1}, 5, 0, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R)
        Dim Legend1 As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0.0R, 100.0R, "Title", "Subtitle", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", System.Drawing.Color.Transparent, System.Drawing.Color.Black, System.Drawing.Color.Black, Nothing, Nothing, New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}, True, False)
        Dim Histogram1 As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", System.Drawing.Color.Blue, System.Drawing.Color.Gray, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid1 As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(New devDept.Geometry.Point2D(-100.0R, -100.0R), New devDept.Geometry.Point2D(100.0R, 100.0R), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 0.0R, 1.0R)), System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), False, False, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
        Dim OriginSymbol1 As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, CType(0, devDept.Eyeshot.Control.originSymbolStyleType), New System.Drawing.Font("Segoe UI", 9.0!), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings1 As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), 10.0R, False, 1.0R, CType(0, devDept.Eyeshot.rotationType), CType(1, devDept.Eyeshot.rotationCenterType), New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings1 As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(65536, devDept.Eyeshot.Control.modifierKeys)), 25, True, CType(1, devDept.Eyeshot.zoomStyleType), False, 1.0R, System.Drawing.Color.Empty, CType(1, devDept.Eyeshot.Camera.perspectiveFitType), False, 10, True)
        Dim PanSettings1 As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(131072, devDept.Eyeshot.Control.modifierKeys)), 25, True)
        Dim NavigationSettings1 As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(CType(0, devDept.Eyeshot.Camera.navigationType), New devDept.Eyeshot.Control.MouseButton(CType(1048576, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon1 As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("Segoe UI", 9.0!), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, devDept.Eyeshot.Control.coordinateSystemPositionType.BottomLeft, 37, Nothing, False)
        Dim ViewCubeIcon1 As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(devDept.Eyeshot.Control.coordinateSystemPositionType.TopRight, False, System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(60, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, True, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, New devDept.Geometry.Quaternion(0.0R, 0.0R, 0.0R, 1.0R), True)
        Dim ScaleBar1 As devDept.Eyeshot.Control.ScaleBar = New devDept.Eyeshot.Control.ScaleBar(False, System.Drawing.Color.Black, System.Drawing.Color.White, System.Drawing.Color.Black, "{0:+0.###;-0.###;0}", False)
        Dim Viewport1 As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(1305, 292), BackgroundSettings1, Camera1, New devDept.Eyeshot.Control.ToolBar() {ToolBar1}, New devDept.Eyeshot.Control.Legend() {Legend1}, Histogram1, CType(0, devDept.Eyeshot.displayType), True, False, False, New devDept.Eyeshot.Control.Grid() {Grid1}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol1}, False, RotateSettings1, ZoomSettings1, PanSettings1, NavigationSettings1, CoordinateSystemIcon1, ViewCubeIcon1, CType(4, devDept.Eyeshot.viewType), ScaleBar1)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmSurfaceSectionalVolumes))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDesignCalculationOptions = New System.Windows.Forms.Button()
        Me.btnExtensionAndResolveSlopeOptions = New System.Windows.Forms.Button()
        Me.cboSectionsList = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboBaseSurface = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboDesign = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboStringName = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvResults = New System.Windows.Forms.DataGridView()
        Me.Section = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CutArea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FillArea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CutVolume = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FillVolume = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Chainage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cboVE = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.chkShowPolygons = New System.Windows.Forms.CheckBox()
        Me.Design1 = New devDept.Eyeshot.Control.Design()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTotalFill = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtTotalCut = New System.Windows.Forms.TextBox()
        Me.lblCurrentChainage = New System.Windows.Forms.Label()
        Me.btnRecalculate = New System.Windows.Forms.Button()
        Me.btnExcelExport = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Design1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDesignCalculationOptions)
        Me.GroupBox1.Controls.Add(Me.btnExtensionAndResolveSlopeOptions)
        Me.GroupBox1.Controls.Add(Me.cboSectionsList)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cboBaseSurface)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboDesign)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboStringName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1131, 86)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'btnDesignCalculationOptions
        '
        Me.btnDesignCalculationOptions.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDesignCalculationOptions.Location = New System.Drawing.Point(846, 22)
        Me.btnDesignCalculationOptions.Name = "btnDesignCalculationOptions"
        Me.btnDesignCalculationOptions.Size = New System.Drawing.Size(279, 24)
        Me.btnDesignCalculationOptions.TabIndex = 9
        Me.btnDesignCalculationOptions.Text = "Calculation Options"
        Me.btnDesignCalculationOptions.UseVisualStyleBackColor = True
        '
        'btnExtensionAndResolveSlopeOptions
        '
        Me.btnExtensionAndResolveSlopeOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExtensionAndResolveSlopeOptions.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExtensionAndResolveSlopeOptions.Location = New System.Drawing.Point(846, 49)
        Me.btnExtensionAndResolveSlopeOptions.Name = "btnExtensionAndResolveSlopeOptions"
        Me.btnExtensionAndResolveSlopeOptions.Size = New System.Drawing.Size(279, 24)
        Me.btnExtensionAndResolveSlopeOptions.TabIndex = 23
        Me.btnExtensionAndResolveSlopeOptions.Text = "Extension and Resolve Options"
        Me.btnExtensionAndResolveSlopeOptions.UseVisualStyleBackColor = True
        '
        'cboSectionsList
        '
        Me.cboSectionsList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSectionsList.FormattingEnabled = True
        Me.cboSectionsList.Location = New System.Drawing.Point(76, 48)
        Me.cboSectionsList.Name = "cboSectionsList"
        Me.cboSectionsList.Size = New System.Drawing.Size(298, 23)
        Me.cboSectionsList.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label4.Location = New System.Drawing.Point(13, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Sections:"
        '
        'cboBaseSurface
        '
        Me.cboBaseSurface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaseSurface.FormattingEnabled = True
        Me.cboBaseSurface.Location = New System.Drawing.Point(477, 50)
        Me.cboBaseSurface.Name = "cboBaseSurface"
        Me.cboBaseSurface.Size = New System.Drawing.Size(363, 23)
        Me.cboBaseSurface.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label3.Location = New System.Drawing.Point(395, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Base Surface:"
        '
        'cboDesign
        '
        Me.cboDesign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDesign.FormattingEnabled = True
        Me.cboDesign.Location = New System.Drawing.Point(477, 19)
        Me.cboDesign.Name = "cboDesign"
        Me.cboDesign.Size = New System.Drawing.Size(363, 23)
        Me.cboDesign.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label2.Location = New System.Drawing.Point(395, 22)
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
        Me.cboStringName.Size = New System.Drawing.Size(298, 23)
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
        'dgvResults
        '
        Me.dgvResults.AllowUserToAddRows = False
        Me.dgvResults.AllowUserToDeleteRows = False
        Me.dgvResults.AllowUserToResizeRows = False
        Me.dgvResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvResults.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Section, Me.CutArea, Me.FillArea, Me.CutVolume, Me.FillVolume, Me.Chainage})
        Me.dgvResults.Location = New System.Drawing.Point(8, 96)
        Me.dgvResults.MultiSelect = False
        Me.dgvResults.Name = "dgvResults"
        Me.dgvResults.RowHeadersVisible = False
        Me.dgvResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvResults.Size = New System.Drawing.Size(1300, 390)
        Me.dgvResults.TabIndex = 4
        '
        'Section
        '
        Me.Section.HeaderText = "Section"
        Me.Section.Name = "Section"
        Me.Section.ReadOnly = True
        Me.Section.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CutArea
        '
        Me.CutArea.HeaderText = "Cut Area"
        Me.CutArea.Name = "CutArea"
        Me.CutArea.ReadOnly = True
        Me.CutArea.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'FillArea
        '
        Me.FillArea.HeaderText = "Fill Area"
        Me.FillArea.Name = "FillArea"
        Me.FillArea.ReadOnly = True
        Me.FillArea.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CutVolume
        '
        Me.CutVolume.HeaderText = "Cut Volume"
        Me.CutVolume.Name = "CutVolume"
        Me.CutVolume.ReadOnly = True
        Me.CutVolume.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'FillVolume
        '
        Me.FillVolume.HeaderText = "Fill Volume"
        Me.FillVolume.Name = "FillVolume"
        Me.FillVolume.ReadOnly = True
        Me.FillVolume.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Chainage
        '
        Me.Chainage.HeaderText = "Chainage"
        Me.Chainage.Name = "Chainage"
        Me.Chainage.Visible = False
        '
        'cboVE
        '
        Me.cboVE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboVE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVE.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboVE.FormattingEnabled = True
        Me.cboVE.Items.AddRange(New Object() {"1", "2", "5", "10", "15", "20", "50", "100"})
        Me.cboVE.Location = New System.Drawing.Point(1131, 872)
        Me.cboVE.Name = "cboVE"
        Me.cboVE.Size = New System.Drawing.Size(60, 23)
        Me.cboVE.TabIndex = 20
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(1102, 875)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(23, 15)
        Me.Label27.TabIndex = 19
        Me.Label27.Text = "VE:"
        '
        'chkShowPolygons
        '
        Me.chkShowPolygons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowPolygons.AutoSize = True
        Me.chkShowPolygons.Checked = True
        Me.chkShowPolygons.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowPolygons.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.chkShowPolygons.Location = New System.Drawing.Point(1204, 875)
        Me.chkShowPolygons.Name = "chkShowPolygons"
        Me.chkShowPolygons.Size = New System.Drawing.Size(104, 19)
        Me.chkShowPolygons.TabIndex = 17
        Me.chkShowPolygons.Text = "Show Polygons"
        Me.chkShowPolygons.UseVisualStyleBackColor = True
        '
        'Design1
        '
        Me.Design1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Design1.AntiAliasing = True
        Me.Design1.AntiAliasingSamples = CType(16, devDept.Graphics.antialiasingSamplesNumberType)
        Me.Design1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Design1.Location = New System.Drawing.Point(8, 564)
        Me.Design1.Margin = New System.Windows.Forms.Padding(41, 19, 41, 19)
        Me.Design1.Name = "Design1"
        Me.Design1.ProgressBar = ProgressBar1
        Me.Design1.Size = New System.Drawing.Size(1305, 292)
        Me.Design1.TabIndex = 5
        Me.Design1.Text = "Design1"
        Me.Design1.Viewports.Add(Viewport1)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txtTotalFill)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txtTotalCut)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 492)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(455, 59)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label12.Location = New System.Drawing.Point(232, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(98, 15)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Total Fill Volume:"
        '
        'txtTotalFill
        '
        Me.txtTotalFill.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.txtTotalFill.Location = New System.Drawing.Point(342, 22)
        Me.txtTotalFill.Name = "txtTotalFill"
        Me.txtTotalFill.ReadOnly = True
        Me.txtTotalFill.Size = New System.Drawing.Size(99, 23)
        Me.txtTotalFill.TabIndex = 12
        Me.txtTotalFill.Text = "10000"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label14.Location = New System.Drawing.Point(8, 25)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(101, 15)
        Me.Label14.TabIndex = 11
        Me.Label14.Text = "Total Cut Volume:"
        '
        'txtTotalCut
        '
        Me.txtTotalCut.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.txtTotalCut.Location = New System.Drawing.Point(118, 22)
        Me.txtTotalCut.Name = "txtTotalCut"
        Me.txtTotalCut.ReadOnly = True
        Me.txtTotalCut.Size = New System.Drawing.Size(99, 23)
        Me.txtTotalCut.TabIndex = 10
        Me.txtTotalCut.Text = "10000"
        '
        'lblCurrentChainage
        '
        Me.lblCurrentChainage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCurrentChainage.AutoSize = True
        Me.lblCurrentChainage.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.lblCurrentChainage.Location = New System.Drawing.Point(8, 875)
        Me.lblCurrentChainage.Name = "lblCurrentChainage"
        Me.lblCurrentChainage.Size = New System.Drawing.Size(50, 15)
        Me.lblCurrentChainage.TabIndex = 21
        Me.lblCurrentChainage.Text = "Section:"
        '
        'btnRecalculate
        '
        Me.btnRecalculate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRecalculate.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.btnRecalculate.Image = My.Resources.Resources.l_VGE_RefreshScreen
        Me.btnRecalculate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRecalculate.Location = New System.Drawing.Point(1196, 492)
        Me.btnRecalculate.Name = "btnRecalculate"
        Me.btnRecalculate.Size = New System.Drawing.Size(112, 27)
        Me.btnRecalculate.TabIndex = 22
        Me.btnRecalculate.Text = "Recalculate"
        Me.btnRecalculate.UseVisualStyleBackColor = True
        '
        'btnExcelExport
        '
        Me.btnExcelExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExcelExport.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExcelExport.Image = CType(resources.GetObject("btnExcelExport.Image"), System.Drawing.Image)
        Me.btnExcelExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExcelExport.Location = New System.Drawing.Point(1064, 492)
        Me.btnExcelExport.Name = "btnExcelExport"
        Me.btnExcelExport.Size = New System.Drawing.Size(126, 27)
        Me.btnExcelExport.TabIndex = 25
        Me.btnExcelExport.Text = "Export Excel"
        Me.btnExcelExport.UseVisualStyleBackColor = True
        '
        'AJEBfrmSurfaceSectionalVolumes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1320, 899)
        Me.Controls.Add(Me.btnExcelExport)
        Me.Controls.Add(Me.btnRecalculate)
        Me.Controls.Add(Me.lblCurrentChainage)
        Me.Controls.Add(Me.cboVE)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Design1)
        Me.Controls.Add(Me.chkShowPolygons)
        Me.Controls.Add(Me.dgvResults)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "AJEBfrmSurfaceSectionalVolumes"
        Me.Text = "Surface Sectional Volumes"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Design1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cboSectionsList As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cboBaseSurface As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboDesign As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboStringName As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents dgvResults As DataGridView
    Friend WithEvents cboVE As ComboBox
    Friend WithEvents Label27 As Label
    Friend WithEvents chkShowPolygons As CheckBox
    Friend WithEvents Design1 As devDept.Eyeshot.Control.Design
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnDesignCalculationOptions As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents txtTotalCut As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtTotalFill As TextBox
    Friend WithEvents lblCurrentChainage As Label
    Friend WithEvents btnRecalculate As Button
    Friend WithEvents Section As DataGridViewTextBoxColumn
    Friend WithEvents CutArea As DataGridViewTextBoxColumn
    Friend WithEvents FillArea As DataGridViewTextBoxColumn
    Friend WithEvents CutVolume As DataGridViewTextBoxColumn
    Friend WithEvents FillVolume As DataGridViewTextBoxColumn
    Friend WithEvents Chainage As DataGridViewTextBoxColumn
    Friend WithEvents btnExtensionAndResolveSlopeOptions As Button
    Friend WithEvents btnExportExcel As Button
    Friend WithEvents btnExcelExport As Button
End Class
