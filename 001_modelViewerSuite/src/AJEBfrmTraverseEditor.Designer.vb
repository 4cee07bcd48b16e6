<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmTraverseEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim CancelToolBarButton1 As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", devDept.Eyeshot.Control.ToolBarButton.styleType.ImageAndText, True, True)
        Dim ProgressBar1 As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(devDept.Eyeshot.Control.ProgressBar.styleType.ImageAndLabel, 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CType(CancelToolBarButton1, devDept.Eyeshot.Control.ToolBarButton), False, 0.1R, 0.33299999999999996R, True)
        Dim BackgroundSettings1 As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(devDept.Graphics.backgroundStyleType.Gradient_LeftRight, System.Drawing.Color.DeepSkyBlue, System.Drawing.Color.DodgerBlue, System.Drawing.Color.Black, 0.75R, Nothing, devDept.Eyeshot.colorThemeType.Dark, 0.33R)
        Dim Camera1 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(-1.536396119153185E-14R, 2.0434646606445878R, 47.5965649485588R), 97.25790464878088R, New devDept.Geometry.Quaternion(0.50000000000000011R, 0.50000000000000011R, 0.50000000000000011R, 0.50000000000000011R), devDept.Eyeshot.projectionType.Perspective, 40.0R, 2.1861440024280911R, False, 0.001R)
        Dim MagnifyingGlassToolBarButton1 As devDept.Eyeshot.Control.MagnifyingGlassToolBarButton = New devDept.Eyeshot.Control.MagnifyingGlassToolBarButton("Magnifying Glass", devDept.Eyeshot.Control.ToolBarButton.styleType.ImageAndText, True, True)
        Dim ZoomWindowToolBarButton1 As devDept.Eyeshot.Control.ZoomWindowToolBarButton = New devDept.Eyeshot.Control.ZoomWindowToolBarButton("Zoom Window", devDept.Eyeshot.Control.ToolBarButton.styleType.ImageAndText, True, True)
        Dim ZoomToolBarButton1 As devDept.Eyeshot.Control.ZoomToolBarButton = New devDept.Eyeshot.Control.ZoomToolBarButton("Zoom", devDept.Eyeshot.Control.ToolBarButton.styleType.ImageAndText, True, True)
        Dim PanToolBarButton1 As devDept.Eyeshot.Control.PanToolBarButton = New devDept.Eyeshot.Control.PanToolBarButton("Pan", devDept.Eyeshot.Control.ToolBarButton.styleType.ImageAndText, True, True)
        Dim ZoomFitToolBarButton1 As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", devDept.Eyeshot.Control.ToolBarButton.styleType.ImageOnly, True, True)
        Dim ToolBar1 As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(devDept.Eyeshot.Control.ToolBar.positionType.TopLeft, True, New devDept.Eyeshot.Control.ToolBarButton() {MagnifyingGlassToolBarButton1, ZoomWindowToolBarButton1, ZoomToolBarButton1, PanToolBarButton1, ZoomFitToolBarButton1}, 5, 0, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R)
        Dim Legend1 As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0.0R, 100.0R, "Title", "Subtitle", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", System.Drawing.Color.Transparent, System.Drawing.Color.Black, System.Drawing.Color.Black, Nothing, Nothing, New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}, True, False)
        Dim Histogram1 As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", System.Drawing.Color.Blue, System.Drawing.Color.Gray, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid1 As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(New devDept.Geometry.Point2D(-100.0R, -100.0R), New devDept.Geometry.Point2D(100.0R, 100.0R), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 0.0R, 1.0R)), System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), False, False, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
        Dim OriginSymbol1 As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, devDept.Eyeshot.Control.originSymbolStyleType.ThreeDimensional, New System.Drawing.Font("Segoe UI", 9.0!), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings1 As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(CType(CType(4194304, System.UInt32), devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), 10.0R, False, 1.0R, devDept.Eyeshot.rotationType.Standard, devDept.Eyeshot.rotationCenterType.OriginOfWorld, New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings1 As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(CType(CType(4194304, System.UInt32), devDept.Eyeshot.Control.mouseButtonsZPR), CType(65536, devDept.Eyeshot.Control.modifierKeys)), 25, True, devDept.Eyeshot.zoomStyleType.CursorPosition, False, 1.0R, System.Drawing.Color.Empty, devDept.Eyeshot.Camera.perspectiveFitType.HalfBoundingBox, False, 10, True)
        Dim PanSettings1 As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(CType(CType(4194304, System.UInt32), devDept.Eyeshot.Control.mouseButtonsZPR), CType(131072, devDept.Eyeshot.Control.modifierKeys)), 25, True)
        Dim NavigationSettings1 As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(devDept.Eyeshot.Camera.navigationType.FirstPerson, New devDept.Eyeshot.Control.MouseButton(CType(CType(1048576, System.UInt32), devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon1 As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("Segoe UI", 9.0!), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, devDept.Eyeshot.Control.coordinateSystemPositionType.TopRight, 37, Nothing, False)
        Dim ViewCubeIcon1 As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(devDept.Eyeshot.Control.coordinateSystemPositionType.TopLeft, False, System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(60, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, True, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, New devDept.Geometry.Quaternion(0.0R, 0.0R, 0.0R, 1.0R), True)
        Dim Viewport1 As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(1162, 634), BackgroundSettings1, Camera1, New devDept.Eyeshot.Control.ToolBar() {ToolBar1}, New devDept.Eyeshot.Control.Legend() {Legend1}, Histogram1, devDept.Eyeshot.displayType.Wireframe, True, False, False, New devDept.Eyeshot.Control.Grid() {Grid1}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol1}, False, RotateSettings1, ZoomSettings1, PanSettings1, NavigationSettings1, CoordinateSystemIcon1, ViewCubeIcon1, devDept.Eyeshot.viewType.Isometric)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmTraverseEditor))
        SplitContainer1 = New SplitContainer()
        Design1 = New devDept.Eyeshot.Control.Design()
        txtDistanceDP = New TextBox()
        Label5 = New Label()
        txtBearingDP = New TextBox()
        Label4 = New Label()
        cboBearingType = New ComboBox()
        Label3 = New Label()
        btnExcelConnect = New Button()
        btnCreatePoints = New Button()
        grpGrantLine = New GroupBox()
        btnDefineEndPoint = New Button()
        Label2 = New Label()
        cboAdjustmentMethod = New ComboBox()
        Label1 = New Label()
        btnAddTraverseLeg = New Button()
        MenuStrip1 = New MenuStrip()
        FIleToolStripMenuItem = New ToolStripMenuItem()
        NewToolStripMenuItem = New ToolStripMenuItem()
        ToolStripSeparator1 = New ToolStripSeparator()
        SaveToolStripMenuItem = New ToolStripMenuItem()
        OpenToolStripMenuItem = New ToolStripMenuItem()
        TToolStripMenuItem = New ToolStripMenuItem()
        AddTraverseToolStripMenuItem = New ToolStripMenuItem()
        OutputToolStripMenuItem = New ToolStripMenuItem()
        CreateCogoPointsToolStripMenuItem = New ToolStripMenuItem()
        DrawTraverseCADToolStripMenuItem = New ToolStripMenuItem()
        TraverseReportExcelToolStripMenuItem = New ToolStripMenuItem()
        CType(SplitContainer1, ComponentModel.ISupportInitialize).BeginInit()
        SplitContainer1.Panel1.SuspendLayout()
        SplitContainer1.Panel2.SuspendLayout()
        SplitContainer1.SuspendLayout()
        CType(Design1, ComponentModel.ISupportInitialize).BeginInit()
        grpGrantLine.SuspendLayout()
        MenuStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' SplitContainer1
        ' 
        SplitContainer1.Dock = DockStyle.Fill
        SplitContainer1.Location = New Point(0, 0)
        SplitContainer1.Name = "SplitContainer1"
        SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        ' 
        ' SplitContainer1.Panel1
        ' 
        SplitContainer1.Panel1.Controls.Add(Design1)
        ' 
        ' SplitContainer1.Panel2
        ' 
        SplitContainer1.Panel2.Controls.Add(txtDistanceDP)
        SplitContainer1.Panel2.Controls.Add(Label5)
        SplitContainer1.Panel2.Controls.Add(txtBearingDP)
        SplitContainer1.Panel2.Controls.Add(Label4)
        SplitContainer1.Panel2.Controls.Add(cboBearingType)
        SplitContainer1.Panel2.Controls.Add(Label3)
        SplitContainer1.Panel2.Controls.Add(btnExcelConnect)
        SplitContainer1.Panel2.Controls.Add(btnCreatePoints)
        SplitContainer1.Panel2.Controls.Add(grpGrantLine)
        SplitContainer1.Panel2.Controls.Add(cboAdjustmentMethod)
        SplitContainer1.Panel2.Controls.Add(Label1)
        SplitContainer1.Panel2.Controls.Add(btnAddTraverseLeg)
        SplitContainer1.Panel2.Controls.Add(MenuStrip1)
        SplitContainer1.Panel2.Font = New Font("Segoe UI", 9F)
        SplitContainer1.Size = New Size(1162, 746)
        SplitContainer1.SplitterDistance = 634
        SplitContainer1.TabIndex = 0
        ' 
        ' Design1
        ' 
        Design1.AntiAliasing = True
        Design1.AntiAliasingSamples = devDept.Graphics.antialiasingSamplesNumberType.X16
        Design1.AskForAntiAliasing = True
        Design1.Dock = DockStyle.Fill
        Design1.Location = New Point(0, 0)
        Design1.Name = "Design1"
        Design1.ProgressBar = ProgressBar1
        Design1.Size = New Size(1162, 634)
        Design1.TabIndex = 0
        Design1.Text = "Design1"
        Design1.Viewports.Add(Viewport1)
        ' 
        ' txtDistanceDP
        ' 
        txtDistanceDP.Location = New Point(747, 67)
        txtDistanceDP.Name = "txtDistanceDP"
        txtDistanceDP.Size = New Size(33, 23)
        txtDistanceDP.TabIndex = 72
        txtDistanceDP.Text = "2"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Font = New Font("Segoe UI", 9F)
        Label5.Location = New Point(634, 70)
        Label5.Name = "Label5"
        Label5.Size = New Size(106, 15)
        Label5.TabIndex = 71
        Label5.Text = "Distance Decimals:"
        ' 
        ' txtBearingDP
        ' 
        txtBearingDP.Location = New Point(590, 67)
        txtBearingDP.Name = "txtBearingDP"
        txtBearingDP.Size = New Size(33, 23)
        txtBearingDP.TabIndex = 70
        txtBearingDP.Text = "2"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Font = New Font("Segoe UI", 9F)
        Label4.Location = New Point(477, 70)
        Label4.Name = "Label4"
        Label4.Size = New Size(101, 15)
        Label4.TabIndex = 69
        Label4.Text = "Bearing Decimals:"
        ' 
        ' cboBearingType
        ' 
        cboBearingType.DropDownStyle = ComboBoxStyle.DropDownList
        cboBearingType.Font = New Font("Segoe UI", 9F)
        cboBearingType.FormattingEnabled = True
        cboBearingType.Items.AddRange(New Object() {"DMS", "Quadrant"})
        cboBearingType.Location = New Point(590, 38)
        cboBearingType.Name = "cboBearingType"
        cboBearingType.Size = New Size(190, 23)
        cboBearingType.TabIndex = 68
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Font = New Font("Segoe UI", 9F)
        Label3.Location = New Point(477, 42)
        Label3.Name = "Label3"
        Label3.Size = New Size(91, 15)
        Label3.TabIndex = 67
        Label3.Text = "Bearing Format:"
        ' 
        ' btnExcelConnect
        ' 
        btnExcelConnect.Font = New Font("Segoe UI", 9F, FontStyle.Italic)
        btnExcelConnect.Image = CType(resources.GetObject("btnExcelConnect.Image"), Image)
        btnExcelConnect.ImageAlign = ContentAlignment.MiddleLeft
        btnExcelConnect.Location = New Point(324, 46)
        btnExcelConnect.Name = "btnExcelConnect"
        btnExcelConnect.Size = New Size(110, 39)
        btnExcelConnect.TabIndex = 65
        btnExcelConnect.Text = "Report"
        btnExcelConnect.UseVisualStyleBackColor = True
        ' 
        ' btnCreatePoints
        ' 
        btnCreatePoints.Font = New Font("Segoe UI", 9F, FontStyle.Italic)
        btnCreatePoints.Image = My.Resources.Resources.PointGroup16x16
        btnCreatePoints.ImageAlign = ContentAlignment.MiddleLeft
        btnCreatePoints.Location = New Point(180, 46)
        btnCreatePoints.Name = "btnCreatePoints"
        btnCreatePoints.Size = New Size(138, 39)
        btnCreatePoints.TabIndex = 7
        btnCreatePoints.Text = "Create Points"
        btnCreatePoints.UseVisualStyleBackColor = True
        ' 
        ' grpGrantLine
        ' 
        grpGrantLine.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        grpGrantLine.Controls.Add(btnDefineEndPoint)
        grpGrantLine.Controls.Add(Label2)
        grpGrantLine.Location = New Point(908, 54)
        grpGrantLine.Name = "grpGrantLine"
        grpGrantLine.Size = New Size(242, 42)
        grpGrantLine.TabIndex = 6
        grpGrantLine.TabStop = False
        grpGrantLine.Visible = False
        ' 
        ' btnDefineEndPoint
        ' 
        btnDefineEndPoint.Font = New Font("Segoe UI", 9F)
        btnDefineEndPoint.Image = My.Resources.Resources.PickFromDrawing1
        btnDefineEndPoint.Location = New Point(212, 12)
        btnDefineEndPoint.Name = "btnDefineEndPoint"
        btnDefineEndPoint.Size = New Size(24, 24)
        btnDefineEndPoint.TabIndex = 4
        btnDefineEndPoint.UseVisualStyleBackColor = True
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        Label2.Location = New Point(15, 18)
        Label2.Name = "Label2"
        Label2.Size = New Size(79, 15)
        Label2.TabIndex = 5
        Label2.Text = "Set End Point:"
        ' 
        ' cboAdjustmentMethod
        ' 
        cboAdjustmentMethod.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        cboAdjustmentMethod.DropDownStyle = ComboBoxStyle.DropDownList
        cboAdjustmentMethod.Font = New Font("Segoe UI Semibold", 9F)
        cboAdjustmentMethod.FormattingEnabled = True
        cboAdjustmentMethod.Items.AddRange(New Object() {"Bowditch", "Transit", "Crandall", "Grant Line", "None"})
        cboAdjustmentMethod.Location = New Point(907, 31)
        cboAdjustmentMethod.Name = "cboAdjustmentMethod"
        cboAdjustmentMethod.Size = New Size(242, 23)
        cboAdjustmentMethod.TabIndex = 3
        ' 
        ' Label1
        ' 
        Label1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Label1.AutoSize = True
        Label1.Font = New Font("Segoe UI Semibold", 9F)
        Label1.Location = New Point(849, 34)
        Label1.Name = "Label1"
        Label1.Size = New Size(52, 15)
        Label1.TabIndex = 2
        Label1.Text = "Method:"
        ' 
        ' btnAddTraverseLeg
        ' 
        btnAddTraverseLeg.Font = New Font("Segoe UI Semibold", 9F)
        btnAddTraverseLeg.Image = My.Resources.Resources.TraverseEditor32x32
        btnAddTraverseLeg.ImageAlign = ContentAlignment.MiddleLeft
        btnAddTraverseLeg.Location = New Point(9, 46)
        btnAddTraverseLeg.Name = "btnAddTraverseLeg"
        btnAddTraverseLeg.Size = New Size(165, 39)
        btnAddTraverseLeg.TabIndex = 0
        btnAddTraverseLeg.Text = "    Add Traverse"
        btnAddTraverseLeg.UseVisualStyleBackColor = True
        ' 
        ' MenuStrip1
        ' 
        MenuStrip1.Items.AddRange(New ToolStripItem() {FIleToolStripMenuItem, TToolStripMenuItem, OutputToolStripMenuItem})
        MenuStrip1.Location = New Point(0, 0)
        MenuStrip1.Name = "MenuStrip1"
        MenuStrip1.Size = New Size(1162, 24)
        MenuStrip1.TabIndex = 66
        MenuStrip1.Text = "MenuStrip1"
        ' 
        ' FIleToolStripMenuItem
        ' 
        FIleToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {NewToolStripMenuItem, ToolStripSeparator1, SaveToolStripMenuItem, OpenToolStripMenuItem})
        FIleToolStripMenuItem.Name = "FIleToolStripMenuItem"
        FIleToolStripMenuItem.Size = New Size(37, 20)
        FIleToolStripMenuItem.Text = "File"
        ' 
        ' NewToolStripMenuItem
        ' 
        NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        NewToolStripMenuItem.Size = New Size(146, 22)
        NewToolStripMenuItem.Text = "New"
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(143, 6)
        ' 
        ' SaveToolStripMenuItem
        ' 
        SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        SaveToolStripMenuItem.ShortcutKeys = CType(Keys.Control Or Keys.S, Keys)
        SaveToolStripMenuItem.Size = New Size(146, 22)
        SaveToolStripMenuItem.Text = "Save"
        ' 
        ' OpenToolStripMenuItem
        ' 
        OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        OpenToolStripMenuItem.ShortcutKeys = CType(Keys.Control Or Keys.O, Keys)
        OpenToolStripMenuItem.Size = New Size(146, 22)
        OpenToolStripMenuItem.Text = "Open"
        ' 
        ' TToolStripMenuItem
        ' 
        TToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {AddTraverseToolStripMenuItem})
        TToolStripMenuItem.Name = "TToolStripMenuItem"
        TToolStripMenuItem.Size = New Size(61, 20)
        TToolStripMenuItem.Text = "Traverse"
        ' 
        ' AddTraverseToolStripMenuItem
        ' 
        AddTraverseToolStripMenuItem.Name = "AddTraverseToolStripMenuItem"
        AddTraverseToolStripMenuItem.Size = New Size(141, 22)
        AddTraverseToolStripMenuItem.Text = "Add Traverse"
        ' 
        ' OutputToolStripMenuItem
        ' 
        OutputToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {CreateCogoPointsToolStripMenuItem, DrawTraverseCADToolStripMenuItem, TraverseReportExcelToolStripMenuItem})
        OutputToolStripMenuItem.Name = "OutputToolStripMenuItem"
        OutputToolStripMenuItem.Size = New Size(57, 20)
        OutputToolStripMenuItem.Text = "Output"
        ' 
        ' CreateCogoPointsToolStripMenuItem
        ' 
        CreateCogoPointsToolStripMenuItem.Name = "CreateCogoPointsToolStripMenuItem"
        CreateCogoPointsToolStripMenuItem.Size = New Size(192, 22)
        CreateCogoPointsToolStripMenuItem.Text = "Create Cogo Points"
        ' 
        ' DrawTraverseCADToolStripMenuItem
        ' 
        DrawTraverseCADToolStripMenuItem.Name = "DrawTraverseCADToolStripMenuItem"
        DrawTraverseCADToolStripMenuItem.Size = New Size(192, 22)
        DrawTraverseCADToolStripMenuItem.Text = "Draw Traverse (CAD)"
        ' 
        ' TraverseReportExcelToolStripMenuItem
        ' 
        TraverseReportExcelToolStripMenuItem.Name = "TraverseReportExcelToolStripMenuItem"
        TraverseReportExcelToolStripMenuItem.Size = New Size(192, 22)
        TraverseReportExcelToolStripMenuItem.Text = "Traverse Report (Excel)"
        ' 
        ' AJEBfrmTraverseEditor
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(1162, 746)
        Controls.Add(SplitContainer1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        MainMenuStrip = MenuStrip1
        Name = "AJEBfrmTraverseEditor"
        Text = "Traverse Editor"
        SplitContainer1.Panel1.ResumeLayout(False)
        SplitContainer1.Panel2.ResumeLayout(False)
        SplitContainer1.Panel2.PerformLayout()
        CType(SplitContainer1, ComponentModel.ISupportInitialize).EndInit()
        SplitContainer1.ResumeLayout(False)
        CType(Design1, ComponentModel.ISupportInitialize).EndInit()
        grpGrantLine.ResumeLayout(False)
        grpGrantLine.PerformLayout()
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents Design1 As devDept.Eyeshot.Control.Design
    Friend WithEvents btnAddTraverseLeg As Button
    Friend WithEvents cboAdjustmentMethod As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnDefineEndPoint As Button
    Friend WithEvents grpGrantLine As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnCreatePoints As Button
    Friend WithEvents btnExcelConnect As Button
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FIleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OutputToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AddTraverseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreateCogoPointsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DrawTraverseCADToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TraverseReportExcelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cboBearingType As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDistanceDP As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtBearingDP As TextBox
    Friend WithEvents Label4 As Label
End Class
