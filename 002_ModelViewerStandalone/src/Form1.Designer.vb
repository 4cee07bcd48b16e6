Imports devDept.Graphics
Imports System.Windows.Forms
Imports modelViewerSuite

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim CancelToolBarButton2 As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ProgressBar1 As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(devDept.Eyeshot.Control.ProgressBar.styleType.Circular, 0, "Idle", Color.Black, Color.Transparent, Color.Green, 1.0R, True, CancelToolBarButton2, False, 0.1R, 0.333R, True)
        Dim DisplayModeSettingsRendered1 As devDept.Eyeshot.Control.DisplayModeSettingsRendered = New devDept.Eyeshot.Control.DisplayModeSettingsRendered(False, devDept.Eyeshot.edgeColorMethodType.SingleColor, Color.Black, 1.0!, 2.0!, devDept.Eyeshot.silhouettesDrawingType.LastFrame, False, devDept.Graphics.shadowType.Playground, Nothing, False, False, 0.3!, devDept.Graphics.realisticShadowQualityType.High)
        Dim BackgroundSettings1 As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(devDept.Graphics.backgroundStyleType.BottomHalf, Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer)), Color.DodgerBlue, Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(163, Byte), Integer), CType(CType(210, Byte), Integer)), 0.75R, Nothing, devDept.Eyeshot.colorThemeType.Auto, 0.33R)
        Dim Camera1 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(0.0R, 0.0R, 45.0R), 380.0R, New devDept.Geometry.Quaternion(0.12940952255126034R, 0.22414386804201338R, 0.48296291314453413R, 0.8365163037378079R), devDept.Eyeshot.projectionType.Perspective, 40.0R, 5.2499987925476148R, False, 0.001R)
        Dim HomeToolBarButton1 As devDept.Eyeshot.Control.HomeToolBarButton = New devDept.Eyeshot.Control.HomeToolBarButton("Home", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim ObjectListMVS As devDept.Eyeshot.Control.ToolBarButton = New devDept.Eyeshot.Control.ToolBarButton(Drawing.Image.FromFile(Settings.RESOURCE_PATH & "MVObjectListViewer32x32.png"), "Object List", "Toggle ON/OFF the object list.", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True, Nothing, Nothing)
        Dim ObjectSelectMVS As devDept.Eyeshot.Control.ToolBarButton = New devDept.Eyeshot.Control.ToolBarButton(Drawing.Image.FromFile(Settings.RESOURCE_PATH & "ObjectSelectMVS32x32.png"), "Select Objects", "Select objects by dragging the rectangle.", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True, Nothing, Nothing)
        Dim ObjectHideMVS As devDept.Eyeshot.Control.ToolBarButton = New devDept.Eyeshot.Control.ToolBarButton(Drawing.Image.FromFile(Settings.RESOURCE_PATH & "ObjectHide32x32.png"), "Hide Selected Objects", "Hide selected objects.", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True, Nothing, Nothing)
        Dim PanToolBarButton1 As devDept.Eyeshot.Control.PanToolBarButton = New devDept.Eyeshot.Control.PanToolBarButton("Pan", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
        Dim RotateToolBarButton1 As devDept.Eyeshot.Control.RotateToolBarButton = New devDept.Eyeshot.Control.RotateToolBarButton("Rotate", devDept.Eyeshot.Control.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ZoomFitToolBarButton1 As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim ToolBar1 As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(devDept.Eyeshot.Control.ToolBar.positionType.HorizontalTopCenter, True, New devDept.Eyeshot.Control.ToolBarButton() {HomeToolBarButton1, ObjectListMVS, ObjectSelectMVS, ObjectHideMVS, PanToolBarButton1, RotateToolBarButton1, ZoomFitToolBarButton1}, 5, 0, Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R, Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R)
        Dim Legend1 As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0.0R, 100.0R, "Title", "Subtitle", New Point(24, 24), New Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", Color.Transparent, Color.Black, Color.Black, Nothing, Nothing, New System.Drawing.Color() {Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer)), Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer)), Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer)), Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}, True, False)
        Dim Histogram1 As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", Color.Blue, Color.Gray, Color.Black, Color.Red, Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid1 As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(New devDept.Geometry.Point2D(-100.0R, -100.0R), New devDept.Geometry.Point2D(100.0R, 100.0R), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 0.0R, 1.0R)), Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), False, True, False, False, 10, 100, 10, Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), Color.Transparent, False, Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
        Dim OriginSymbol1 As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, devDept.Eyeshot.Control.originSymbolStyleType.Dot, New System.Drawing.Font("Segoe UI", 9.0!), Color.Black, Color.Black, Color.Black, Color.Black, Color.Red, Color.Green, Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings1 As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.None), 10.0R, True, 1.0R, devDept.Eyeshot.rotationType.Trackball, devDept.Eyeshot.rotationCenterType.ViewportCenter, New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings1 As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Shift), 25, True, devDept.Eyeshot.zoomStyleType.MouseDistance, False, 1.0R, Color.Empty, devDept.Eyeshot.Camera.perspectiveFitType.Target, False, 10, True)
        Dim PanSettings1 As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Control), 25, True)
        Dim NavigationSettings1 As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(devDept.Eyeshot.Camera.navigationType.Examine, New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Left, devDept.Eyeshot.Control.modifierKeys.None), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon1 As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("Segoe UI", 9.0!), Color.Black, Color.Black, Color.Black, Color.Black, Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), Color.OrangeRed, "Origin", "X", "Y", "Z", True, devDept.Eyeshot.Control.coordinateSystemPositionType.BottomLeft, 37, Nothing, False)
        Dim ViewCubeIcon1 As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(devDept.Eyeshot.Control.coordinateSystemPositionType.TopRight, True, Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(60, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, True, Nothing, Color.White, Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, New devDept.Geometry.Quaternion(0.0R, 0.0R, 0.0R, 1.0R), True)
        Dim ScaleBar1 As devDept.Eyeshot.Control.ScaleBar = New devDept.Eyeshot.Control.ScaleBar(False, Color.Black, Color.White, Color.Black, "{0:+0.###;-0.###;0}", False)
        Dim Viewport1 As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New Point(0, 0), New Size(923, 525), BackgroundSettings1, Camera1, New devDept.Eyeshot.Control.ToolBar() {ToolBar1}, New devDept.Eyeshot.Control.Legend() {Legend1}, Histogram1, devDept.Eyeshot.displayType.Rendered, True, False, False, New devDept.Eyeshot.Control.Grid() {Grid1}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol1}, False, RotateSettings1, ZoomSettings1, PanSettings1, NavigationSettings1, CoordinateSystemIcon1, ViewCubeIcon1, devDept.Eyeshot.viewType.Trimetric, ScaleBar1)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ribbon1 = New System.Windows.Forms.Ribbon()
        Me.defaultTab = New System.Windows.Forms.RibbonTab()
        Me.defaultPanel = New System.Windows.Forms.RibbonPanel()
        Me.splitContainerLR = New System.Windows.Forms.SplitContainer()
        Me.treeObjectGroup = New System.Windows.Forms.TreeView()
        Me.stripBottomStrip = New System.Windows.Forms.StatusStrip()
        Me.lblMeasureLabelInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnHideSelected = New System.Windows.Forms.Button()
        Me.btnSelectMode = New System.Windows.Forms.Button()
        Me.btnRefreshObj = New System.Windows.Forms.Button()
        Me.btnGroup = New System.Windows.Forms.Button()
        Me.MainDesign = New ModelViewerStandalone.MVSDesign()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.splitContainerLR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContainerLR.Panel1.SuspendLayout()
        Me.splitContainerLR.Panel2.SuspendLayout()
        Me.splitContainerLR.SuspendLayout()
        Me.stripBottomStrip.SuspendLayout()
        CType(Me.MainDesign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ribbon1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.splitContainerLR)
        Me.SplitContainer1.Size = New System.Drawing.Size(923, 662)
        Me.SplitContainer1.SplitterDistance = 133
        Me.SplitContainer1.TabIndex = 2
        '
        'ribbon1
        '
        Me.ribbon1.CaptionBarVisible = False
        Me.ribbon1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ribbon1.Location = New System.Drawing.Point(0, 0)
        Me.ribbon1.Minimized = False
        Me.ribbon1.Name = "ribbon1"
        '
        '
        '
        Me.ribbon1.OrbDropDown.BorderRoundness = 2
        Me.ribbon1.OrbDropDown.Location = New System.Drawing.Point(0, 0)
        Me.ribbon1.OrbDropDown.Name = ""
        Me.ribbon1.OrbDropDown.TabIndex = 0
        Me.ribbon1.OrbStyle = System.Windows.Forms.RibbonOrbStyle.Office_2010
        Me.ribbon1.OrbVisible = False
        Me.ribbon1.RibbonTabFont = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ribbon1.Size = New System.Drawing.Size(923, 130)
        Me.ribbon1.TabIndex = 0
        Me.ribbon1.Tabs.Add(Me.defaultTab)
        Me.ribbon1.TabSpacing = 4
        '
        'defaultTab
        '
        Me.defaultTab.Name = "defaultTab"
        Me.defaultTab.Panels.Add(Me.defaultPanel)
        Me.defaultTab.Text = "Default"
        Me.defaultTab.Visible = False
        '
        'defaultPanel
        '
        Me.defaultPanel.Name = "defaultPanel"
        Me.defaultPanel.Text = "Actions"
        '
        'splitContainerLR
        '
        Me.splitContainerLR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainerLR.Location = New System.Drawing.Point(0, 0)
        Me.splitContainerLR.Name = "splitContainerLR"
        '
        'splitContainerLR.Panel1
        '
        Me.splitContainerLR.Panel1.Controls.Add(Me.treeObjectGroup)
        Me.splitContainerLR.Panel1Collapsed = True
        '
        'splitContainerLR.Panel2
        '
        Me.splitContainerLR.Panel2.Controls.Add(Me.stripBottomStrip)
        Me.splitContainerLR.Panel2.Controls.Add(Me.btnHideSelected)
        Me.splitContainerLR.Panel2.Controls.Add(Me.btnSelectMode)
        Me.splitContainerLR.Panel2.Controls.Add(Me.btnRefreshObj)
        Me.splitContainerLR.Panel2.Controls.Add(Me.btnGroup)
        Me.splitContainerLR.Panel2.Controls.Add(Me.MainDesign)
        Me.splitContainerLR.Size = New System.Drawing.Size(923, 525)
        Me.splitContainerLR.SplitterDistance = 260
        Me.splitContainerLR.TabIndex = 2
        '
        'treeObjectGroup
        '
        Me.treeObjectGroup.CheckBoxes = False
        Me.treeObjectGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeObjectGroup.Location = New System.Drawing.Point(0, 0)
        Me.treeObjectGroup.Name = "treeObjectGroup"
        Me.treeObjectGroup.Size = New System.Drawing.Size(260, 100)
        Me.treeObjectGroup.TabIndex = 0
        '
        'stripBottomStrip
        '
        Me.stripBottomStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMeasureLabelInfo})
        Me.stripBottomStrip.Location = New System.Drawing.Point(0, 503)
        Me.stripBottomStrip.Name = "stripBottomStrip"
        Me.stripBottomStrip.Size = New System.Drawing.Size(923, 22)
        Me.stripBottomStrip.TabIndex = 5
        Me.stripBottomStrip.Text = "StatusStrip1"
        '
        'lblMeasureLabelInfo
        '
        Me.lblMeasureLabelInfo.Name = "lblMeasureLabelInfo"
        Me.lblMeasureLabelInfo.Size = New System.Drawing.Size(0, 17)
        '
        'btnHideSelected
        '
        Me.btnHideSelected.Location = New System.Drawing.Point(3, 137)
        Me.btnHideSelected.Name = "btnHideSelected"
        Me.btnHideSelected.Size = New System.Drawing.Size(79, 38)
        Me.btnHideSelected.TabIndex = 1
        Me.btnHideSelected.Text = "Hide Selected"
        Me.btnHideSelected.UseVisualStyleBackColor = True
        '
        'btnSelectMode
        '
        Me.btnSelectMode.Location = New System.Drawing.Point(3, 93)
        Me.btnSelectMode.Name = "btnSelectMode"
        Me.btnSelectMode.Size = New System.Drawing.Size(79, 38)
        Me.btnSelectMode.TabIndex = 1
        Me.btnSelectMode.Text = "Select ON/OFF"
        Me.btnSelectMode.UseVisualStyleBackColor = True
        '
        'btnRefreshObj
        '
        Me.btnRefreshObj.Location = New System.Drawing.Point(3, 49)
        Me.btnRefreshObj.Name = "btnRefreshObj"
        Me.btnRefreshObj.Size = New System.Drawing.Size(79, 38)
        Me.btnRefreshObj.TabIndex = 1
        Me.btnRefreshObj.Text = "Refresh Object"
        Me.btnRefreshObj.UseVisualStyleBackColor = True
        '
        'btnGroup
        '
        Me.btnGroup.Location = New System.Drawing.Point(3, 5)
        Me.btnGroup.Name = "btnGroup"
        Me.btnGroup.Size = New System.Drawing.Size(79, 38)
        Me.btnGroup.TabIndex = 1
        Me.btnGroup.Text = "Group"
        Me.btnGroup.UseVisualStyleBackColor = True
        '
        'MainDesign
        '
        Me.MainDesign.AntiAliasing = True
        Me.MainDesign.AntiAliasingSamples = devDept.Graphics.antialiasingSamplesNumberType.x16
        Me.MainDesign.AskForAntiAliasing = True
        Me.MainDesign.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainDesign.Location = New System.Drawing.Point(0, 0)
        Me.MainDesign.Name = "MainDesign"
        Me.MainDesign.ProgressBar = ProgressBar1
        Me.MainDesign.Rendered = DisplayModeSettingsRendered1
        Me.MainDesign.Size = New System.Drawing.Size(923, 525)
        Me.MainDesign.TabIndex = 0
        Me.MainDesign.Text = "Design1"
        '
        'MainDesign.Viewports
        '
        Me.MainDesign.Viewports.Add(Viewport1)
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(923, 662)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Model Viewer Review For Civil Site Design"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.splitContainerLR.Panel1.ResumeLayout(False)
        Me.splitContainerLR.Panel2.ResumeLayout(False)
        Me.splitContainerLR.Panel2.PerformLayout()
        CType(Me.splitContainerLR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainerLR.ResumeLayout(False)
        Me.stripBottomStrip.ResumeLayout(False)
        Me.stripBottomStrip.PerformLayout()
        CType(Me.MainDesign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents btnRefreshObj As Button
    Friend WithEvents btnGroup As Button
    Friend WithEvents ribbon1 As System.Windows.Forms.Ribbon
    Friend WithEvents defaultTab As RibbonTab
    Friend WithEvents defaultPanel As RibbonPanel
    Friend WithEvents splitContainerLR As SplitContainer
    Friend WithEvents treeObjectGroup As TreeView
    Friend WithEvents btnSelectMode As Button
    Friend WithEvents btnHideSelected As Button
    Friend WithEvents stripBottomStrip As StatusStrip
    Friend WithEvents lblMeasureLabelInfo As ToolStripStatusLabel
    Friend WithEvents MainDesign As MVSDesign
End Class
