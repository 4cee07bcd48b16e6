Imports devDept

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmObjectFileSelect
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
    components = New ComponentModel.Container()
    Dim CancelToolBarButton1 As Eyeshot.Control.CancelToolBarButton = New Eyeshot.Control.CancelToolBarButton("Cancel", Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
    Dim ProgressBar1 As Eyeshot.Control.ProgressBar = New Eyeshot.Control.ProgressBar(Eyeshot.Control.ProgressBar.styleType.Circular, 0, "Idle", Color.Black, Color.Transparent, Color.Green, 1.0R, True, CancelToolBarButton1, False, 0.1R, True)
    Dim DisplayModeSettingsRendered1 As Eyeshot.Control.DisplayModeSettingsRendered = New Eyeshot.Control.DisplayModeSettingsRendered(False, Eyeshot.edgeColorMethodType.SingleColor, Color.Black, 1.0F, 1.0F, Eyeshot.silhouettesDrawingType.Always, False, devDept.Graphics.shadowType.None, Nothing, False, True, 0.3F, devDept.Graphics.realisticShadowQualityType.High)
    Dim BackgroundSettings1 As Eyeshot.Control.BackgroundSettings = New Eyeshot.Control.BackgroundSettings(devDept.Graphics.backgroundStyleType.BottomToTopGradient, Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer)), Color.DodgerBlue, Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(163, Byte), Integer), CType(CType(210, Byte), Integer)), 0.75R, Nothing, Eyeshot.colorThemeType.Auto, 0.33R)
    Dim Camera1 As Eyeshot.Camera = New Eyeshot.Camera(New Geometry.Point3D(0.0R, 0.0R, 45.0R), 380.0R, New Geometry.Quaternion(0.018434349666532526R, 0.039532590434972077R, 0.42221602280006192R, 0.90544518284475427R), Eyeshot.projectionType.Orthographic, 40.0R, 5.6875009779932949R, False, 0.001R)
    Dim HomeToolBarButton1 As Eyeshot.Control.HomeToolBarButton = New Eyeshot.Control.HomeToolBarButton("Home", Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
    Dim MagnifyingGlassToolBarButton1 As Eyeshot.Control.MagnifyingGlassToolBarButton = New Eyeshot.Control.MagnifyingGlassToolBarButton("Magnifying Glass", Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
    Dim ZoomWindowToolBarButton1 As Eyeshot.Control.ZoomWindowToolBarButton = New Eyeshot.Control.ZoomWindowToolBarButton("Zoom Window", Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
    Dim ZoomToolBarButton1 As Eyeshot.Control.ZoomToolBarButton = New Eyeshot.Control.ZoomToolBarButton("Zoom", Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
    Dim PanToolBarButton1 As Eyeshot.Control.PanToolBarButton = New Eyeshot.Control.PanToolBarButton("Pan", Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
    Dim RotateToolBarButton1 As Eyeshot.Control.RotateToolBarButton = New Eyeshot.Control.RotateToolBarButton("Rotate", Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
    Dim ZoomFitToolBarButton1 As Eyeshot.Control.ZoomFitToolBarButton = New Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
    Dim ToolBar1 As Eyeshot.Control.ToolBar = New Eyeshot.Control.ToolBar(Eyeshot.Control.ToolBar.positionType.HorizontalTopCenter, True, New Eyeshot.Control.ToolBarButton() {HomeToolBarButton1, MagnifyingGlassToolBarButton1, ZoomWindowToolBarButton1, ZoomToolBarButton1, PanToolBarButton1, RotateToolBarButton1, ZoomFitToolBarButton1})
    Dim Grid1 As Eyeshot.Control.Grid = New Eyeshot.Control.Grid(New Geometry.Point3D(-100.0R, -100.0R, 0.0R), New Geometry.Point3D(100.0R, 100.0R, 0.0R), 10.0R, New Geometry.Plane(New Geometry.Point3D(0.0R, 0.0R, 0.0R), New Geometry.Vector3D(0.0R, 0.0R, 1.0R)), Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), False, True, False, False, 10, 100, 10, Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), Color.Transparent, False, Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
    Dim OriginSymbol1 As Eyeshot.Control.OriginSymbol = New Eyeshot.Control.OriginSymbol(10, Eyeshot.Control.originSymbolStyleType.Ball, Color.Black, Color.Red, Color.Green, Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
    Dim RotateSettings1 As Eyeshot.Control.RotateSettings = New Eyeshot.Control.RotateSettings(New Eyeshot.Control.MouseButton(Eyeshot.Control.mouseButtonsZPR.Middle, Eyeshot.Control.modifierKeys.None), 10.0R, True, 1.0R, Eyeshot.rotationType.Trackball, Eyeshot.rotationCenterType.Target, New Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
    Dim ZoomSettings1 As Eyeshot.Control.ZoomSettings = New Eyeshot.Control.ZoomSettings(New Eyeshot.Control.MouseButton(Eyeshot.Control.mouseButtonsZPR.Middle, Eyeshot.Control.modifierKeys.Shift), 25, True, Eyeshot.zoomStyleType.ScaleCamera, False, 1.0R, Color.Empty, Eyeshot.Camera.perspectiveFitType.Accurate, False, 10, True)
    Dim PanSettings1 As Eyeshot.Control.PanSettings = New Eyeshot.Control.PanSettings(New Eyeshot.Control.MouseButton(Eyeshot.Control.mouseButtonsZPR.Middle, Eyeshot.Control.modifierKeys.Ctrl), 25, True)
    Dim NavigationSettings1 As Eyeshot.Control.NavigationSettings = New Eyeshot.Control.NavigationSettings(Eyeshot.Camera.navigationType.Examine, New Eyeshot.Control.MouseButton(Eyeshot.Control.mouseButtonsZPR.Left, Eyeshot.Control.modifierKeys.None), New Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
    Dim savedViewsManager1 As Eyeshot.Control.Viewport.SavedViewsManager = New Eyeshot.Control.Viewport.SavedViewsManager(8)
    Dim Viewport1 As Eyeshot.Control.Viewport = New Eyeshot.Control.Viewport(New Point(0, 0), New Size(588, 364), BackgroundSettings1, Camera1, New Eyeshot.Control.ToolBar() {ToolBar1}, Eyeshot.displayType.Rendered, True, False, False, False, New Eyeshot.Control.Grid() {Grid1}, New Eyeshot.Control.OriginSymbol() {OriginSymbol1}, False, RotateSettings1, ZoomSettings1, PanSettings1, NavigationSettings1, Eyeshot.viewType.Trimetric)
    Dim CoordinateSystemIcon1 As Eyeshot.Control.CoordinateSystemIcon = New Eyeshot.Control.CoordinateSystemIcon(Color.Black, Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), Color.OrangeRed, "Origin", "X", "Y", "Z", True, Eyeshot.Control.coordinateSystemPositionType.BottomLeft, 37, False)
    Dim ViewCubeIcon1 As Eyeshot.Control.ViewCubeIcon = New Eyeshot.Control.ViewCubeIcon(Eyeshot.Control.coordinateSystemPositionType.TopRight, True, Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, True, Color.White, Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False)
    Me.GroupBox1 = New GroupBox()
    Me.btnDir = New Button()
    Me.lblDirectory = New Label()
    Me.GroupBox2 = New GroupBox()
    Me.Model1 = New Eyeshot.Control.Design()
    Me.FolderBrowserDialog1 = New FolderBrowserDialog()
    Me.NotifyIcon1 = New NotifyIcon(Me.components)
    Me.GroupBox3 = New GroupBox()
    Me.lstFiles = New ListBox()
    Me.btnOpen = New Button()
    Me.btnCancel = New Button()
    Me.GroupBox4 = New GroupBox()
    Me.txtScaleZ = New TextBox()
    Me.Label9 = New Label()
    Me.txtScaleY = New TextBox()
    Me.Label6 = New Label()
    Me.txtScaleX = New TextBox()
    Me.Label8 = New Label()
    Me.GroupBox1.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    CType(Me.Model1, ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox3.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    Me.SuspendLayout()
    '
    'GroupBox1
    '
    Me.GroupBox1.Anchor = CType(((AnchorStyles.Top Or AnchorStyles.Left) _
            Or AnchorStyles.Right), AnchorStyles)
    Me.GroupBox1.Controls.Add(Me.btnDir)
    Me.GroupBox1.Controls.Add(Me.lblDirectory)
    Me.GroupBox1.Location = New Point(12, 12)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New Size(897, 55)
    Me.GroupBox1.TabIndex = 0
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Directory"
    '
    'btnDir
    '
    Me.btnDir.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
    Me.btnDir.Location = New Point(851, 17)
    Me.btnDir.Name = "btnDir"
    Me.btnDir.Size = New Size(40, 31)
    Me.btnDir.TabIndex = 1
    Me.btnDir.Text = "..."
    Me.btnDir.UseVisualStyleBackColor = True
    '
    'lblDirectory
    '
    Me.lblDirectory.AutoSize = True
    Me.lblDirectory.Font = New Font("Segoe UI", 9.0!, FontStyle.Italic, GraphicsUnit.Point, CType(0, Byte))
    Me.lblDirectory.Location = New Point(27, 25)
    Me.lblDirectory.Name = "lblDirectory"
    Me.lblDirectory.Size = New Size(267, 15)
    Me.lblDirectory.TabIndex = 0
    Me.lblDirectory.Text = "C:\ProgramData\DORMELIA\ARD\Common\common-10"
    '
    'GroupBox2
    '
    Me.GroupBox2.Anchor = CType((((AnchorStyles.Top Or AnchorStyles.Bottom) _
            Or AnchorStyles.Left) _
            Or AnchorStyles.Right), AnchorStyles)
    Me.GroupBox2.Controls.Add(Me.Model1)
    Me.GroupBox2.Location = New Point(321, 73)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New Size(594, 386)
    Me.GroupBox2.TabIndex = 1
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Preview"
    '
    'Model1
    '
    Me.Model1.AnimateCamera = True
    Me.Model1.AntiAliasing = True
    Me.Model1.AntiAliasingSamples = devDept.Graphics.antialiasingSamplesNumberType.x16
    Me.Model1.AskForAntiAliasing = True
    Me.Model1.Cursor = Cursors.Default
    Me.Model1.Dock = DockStyle.Fill
    Me.Model1.Location = New Point(3, 19)
    Me.Model1.Name = "Model1"
    Me.Model1.ProgressBar = ProgressBar1
    Me.Model1.Rendered = DisplayModeSettingsRendered1
    Me.Model1.Size = New Size(588, 364)
    Me.Model1.TabIndex = 0
    Me.Model1.Text = "Model1"
    OriginSymbol1.LabelFont = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    CoordinateSystemIcon1.LabelFont = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    Viewport1.CoordinateSystemIcon = CoordinateSystemIcon1
    Viewport1.Legends = New Eyeshot.Control.Legend(-1) {}
    ViewCubeIcon1.Font = Nothing
    ViewCubeIcon1.InitialRotation = New Geometry.Quaternion(0.0R, 0.0R, 0.0R, 1.0R)
    Viewport1.ViewCubeIcon = ViewCubeIcon1
    Me.Model1.Viewports.Add(Viewport1)
    '
    'NotifyIcon1
    '
    Me.NotifyIcon1.Text = "NotifyIcon1"
    Me.NotifyIcon1.Visible = True
    '
    'GroupBox3
    '
    Me.GroupBox3.Anchor = CType(((AnchorStyles.Top Or AnchorStyles.Bottom) _
            Or AnchorStyles.Left), AnchorStyles)
    Me.GroupBox3.Controls.Add(Me.lstFiles)
    Me.GroupBox3.Location = New Point(12, 73)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New Size(304, 386)
    Me.GroupBox3.TabIndex = 2
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Files"
    '
    'lstFiles
    '
    Me.lstFiles.BorderStyle = BorderStyle.FixedSingle
    Me.lstFiles.Dock = DockStyle.Fill
    Me.lstFiles.FormattingEnabled = True
    Me.lstFiles.ItemHeight = 15
    Me.lstFiles.Location = New Point(3, 19)
    Me.lstFiles.Name = "lstFiles"
    Me.lstFiles.Size = New Size(298, 364)
    Me.lstFiles.TabIndex = 0
    '
    'btnOpen
    '
    Me.btnOpen.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
    Me.btnOpen.Font = New Font("Segoe UI Semibold", 9.0!)
    Me.btnOpen.Location = New Point(744, 492)
    Me.btnOpen.Name = "btnOpen"
    Me.btnOpen.Size = New Size(81, 31)
    Me.btnOpen.TabIndex = 3
    Me.btnOpen.Text = "Open"
    Me.btnOpen.UseVisualStyleBackColor = True
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
    Me.btnCancel.Location = New Point(831, 492)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New Size(81, 31)
    Me.btnCancel.TabIndex = 4
    Me.btnCancel.Text = "Cancel"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'GroupBox4
    '
    Me.GroupBox4.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), AnchorStyles)
    Me.GroupBox4.Controls.Add(Me.txtScaleZ)
    Me.GroupBox4.Controls.Add(Me.Label9)
    Me.GroupBox4.Controls.Add(Me.txtScaleY)
    Me.GroupBox4.Controls.Add(Me.Label6)
    Me.GroupBox4.Controls.Add(Me.txtScaleX)
    Me.GroupBox4.Controls.Add(Me.Label8)
    Me.GroupBox4.Location = New Point(15, 462)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New Size(462, 61)
    Me.GroupBox4.TabIndex = 18
    Me.GroupBox4.TabStop = False
    Me.GroupBox4.Text = "Scale"
    '
    'txtScaleZ
    '
    Me.txtScaleZ.Location = New Point(387, 22)
    Me.txtScaleZ.Name = "txtScaleZ"
    Me.txtScaleZ.Size = New Size(39, 23)
    Me.txtScaleZ.TabIndex = 25
    Me.txtScaleZ.Text = "1"
    Me.txtScaleZ.TextAlign = HorizontalAlignment.Center
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Location = New Point(329, 25)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New Size(47, 15)
    Me.Label9.TabIndex = 26
    Me.Label9.Text = "Scale Z:"
    '
    'txtScaleY
    '
    Me.txtScaleY.Location = New Point(235, 22)
    Me.txtScaleY.Name = "txtScaleY"
    Me.txtScaleY.Size = New Size(39, 23)
    Me.txtScaleY.TabIndex = 23
    Me.txtScaleY.Text = "1"
    Me.txtScaleY.TextAlign = HorizontalAlignment.Center
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New Point(177, 25)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New Size(47, 15)
    Me.Label6.TabIndex = 24
    Me.Label6.Text = "Scale Y:"
    '
    'txtScaleX
    '
    Me.txtScaleX.Location = New Point(85, 22)
    Me.txtScaleX.Name = "txtScaleX"
    Me.txtScaleX.Size = New Size(39, 23)
    Me.txtScaleX.TabIndex = 21
    Me.txtScaleX.Text = "1"
    Me.txtScaleX.TextAlign = HorizontalAlignment.Center
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Location = New Point(27, 25)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New Size(47, 15)
    Me.Label8.TabIndex = 22
    Me.Label8.Text = "Scale X:"
    '
    'AJEBfrmObjectFileSelect
    '
    Me.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    Me.AutoScaleDimensions = New SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = AutoScaleMode.Dpi
    Me.ClientSize = New Size(921, 529)
    Me.Controls.Add(Me.GroupBox4)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnOpen)
    Me.Controls.Add(Me.GroupBox3)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.GroupBox1)
    Me.Name = "AJEBfrmObjectFileSelect"
    Me.Text = "Select 3d Model"
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    CType(Me.Model1, ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox4.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents GroupBox1 As GroupBox
  Friend WithEvents GroupBox2 As GroupBox
  Friend WithEvents Model1 As Eyeshot.Control.Design
  Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
  Friend WithEvents NotifyIcon1 As NotifyIcon
  Friend WithEvents GroupBox3 As GroupBox
  Friend WithEvents btnDir As Button
  Friend WithEvents lblDirectory As Label
  Friend WithEvents lstFiles As ListBox
  Friend WithEvents btnOpen As Button
  Friend WithEvents btnCancel As Button
  Friend WithEvents GroupBox4 As GroupBox
  Friend WithEvents txtScaleZ As TextBox
  Friend WithEvents Label9 As Label
  Friend WithEvents txtScaleY As TextBox
  Friend WithEvents Label6 As Label
  Friend WithEvents txtScaleX As TextBox
  Friend WithEvents Label8 As Label
End Class
