<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmVisSatelliteSurface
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmVisSatelliteSurface))
        GMapControl1 = New GMap.NET.WindowsForms.GMapControl()
        ToolStrip1 = New ToolStrip()
        ToolStripButton1 = New ToolStripButton()
        ToolStripSeparator3 = New ToolStripSeparator()
        ToolStripButton3 = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        ToolStripcboMapProvidor = New ToolStripComboBox()
        ToolStripTextBox1 = New ToolStripTextBox()
        ToolStripButton4 = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        ToolStripButton2 = New ToolStripButton()
        ToolStripSeparator5 = New ToolStripSeparator()
        ToolStripButton5 = New ToolStripButton()
        ToolStripSeparator4 = New ToolStripSeparator()
        ToolStripLabel2 = New ToolStripLabel()
        txtSurfaceInterval = New ToolStripTextBox()
        ToolStripSeparator6 = New ToolStripSeparator()
        ToolStripProgressBar1 = New ToolStripProgressBar()
        ToolStripLabel1 = New ToolStripLabel()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' GMapControl1
        ' 
        GMapControl1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
        GMapControl1.Bearing = 0F
        GMapControl1.CanDragMap = False
        GMapControl1.EmptyTileColor = Color.Navy
        GMapControl1.GrayScaleMode = False
        GMapControl1.HelperLineOption = GMap.NET.WindowsForms.HelperLineOptions.DontShow
        GMapControl1.LevelsKeepInMemory = 5
        GMapControl1.Location = New Point(2, 3)
        GMapControl1.MarkersEnabled = True
        GMapControl1.MaxZoom = 100
        GMapControl1.MinZoom = 1
        GMapControl1.MouseWheelZoomEnabled = True
        GMapControl1.MouseWheelZoomType = GMap.NET.MouseWheelZoomType.MousePositionAndCenter
        GMapControl1.Name = "GMapControl1"
        GMapControl1.NegativeMode = False
        GMapControl1.PolygonsEnabled = True
        GMapControl1.RetryLoadTile = 0
        GMapControl1.RoutesEnabled = True
        GMapControl1.ScaleMode = GMap.NET.WindowsForms.ScaleModes.[Integer]
        GMapControl1.SelectedAreaFillColor = Color.FromArgb(CByte(33), CByte(65), CByte(105), CByte(225))
        GMapControl1.ShowTileGridLines = False
        GMapControl1.Size = New Size(1298, 578)
        GMapControl1.TabIndex = 1
        GMapControl1.Zoom = 1R
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {ToolStripButton1, ToolStripSeparator3, ToolStripButton3, ToolStripSeparator1, ToolStripcboMapProvidor, ToolStripTextBox1, ToolStripButton4, ToolStripSeparator2, ToolStripButton2, ToolStripSeparator5, ToolStripButton5, ToolStripSeparator4, ToolStripLabel2, txtSurfaceInterval, ToolStripSeparator6, ToolStripProgressBar1, ToolStripLabel1})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(1298, 25)
        ToolStrip1.TabIndex = 7
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' ToolStripButton1
        ' 
        ToolStripButton1.DisplayStyle = ToolStripItemDisplayStyle.Text
        ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), Image)
        ToolStripButton1.ImageTransparentColor = Color.Magenta
        ToolStripButton1.Name = "ToolStripButton1"
        ToolStripButton1.Size = New Size(48, 22)
        ToolStripButton1.Text = "Accept"
        ' 
        ' ToolStripSeparator3
        ' 
        ToolStripSeparator3.Name = "ToolStripSeparator3"
        ToolStripSeparator3.Size = New Size(6, 25)
        ' 
        ' ToolStripButton3
        ' 
        ToolStripButton3.DisplayStyle = ToolStripItemDisplayStyle.Text
        ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), Image)
        ToolStripButton3.ImageTransparentColor = Color.Magenta
        ToolStripButton3.Name = "ToolStripButton3"
        ToolStripButton3.Size = New Size(47, 22)
        ToolStripButton3.Text = "Cancel"
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(6, 25)
        ' 
        ' ToolStripcboMapProvidor
        ' 
        ToolStripcboMapProvidor.Name = "ToolStripcboMapProvidor"
        ToolStripcboMapProvidor.Size = New Size(200, 25)
        ToolStripcboMapProvidor.Text = "Bing Satellite"
        ' 
        ' ToolStripTextBox1
        ' 
        ToolStripTextBox1.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        ToolStripTextBox1.Name = "ToolStripTextBox1"
        ToolStripTextBox1.Size = New Size(200, 25)
        ToolStripTextBox1.Text = "Melbourne"
        ToolStripTextBox1.TextBoxTextAlign = HorizontalAlignment.Center
        ' 
        ' ToolStripButton4
        ' 
        ToolStripButton4.DisplayStyle = ToolStripItemDisplayStyle.Text
        ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), Image)
        ToolStripButton4.ImageTransparentColor = Color.Magenta
        ToolStripButton4.Name = "ToolStripButton4"
        ToolStripButton4.Size = New Size(46, 22)
        ToolStripButton4.Text = "Search"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 25)
        ' 
        ' ToolStripButton2
        ' 
        ToolStripButton2.DisplayStyle = ToolStripItemDisplayStyle.Text
        ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), Image)
        ToolStripButton2.ImageTransparentColor = Color.Magenta
        ToolStripButton2.Name = "ToolStripButton2"
        ToolStripButton2.Size = New Size(72, 22)
        ToolStripButton2.Text = "Define Area"
        ' 
        ' ToolStripSeparator5
        ' 
        ToolStripSeparator5.Name = "ToolStripSeparator5"
        ToolStripSeparator5.Size = New Size(6, 25)
        ' 
        ' ToolStripButton5
        ' 
        ToolStripButton5.DisplayStyle = ToolStripItemDisplayStyle.Text
        ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), Image)
        ToolStripButton5.ImageTransparentColor = Color.Magenta
        ToolStripButton5.Name = "ToolStripButton5"
        ToolStripButton5.Size = New Size(65, 22)
        ToolStripButton5.Text = "Clear Area"
        ' 
        ' ToolStripSeparator4
        ' 
        ToolStripSeparator4.Name = "ToolStripSeparator4"
        ToolStripSeparator4.Size = New Size(6, 25)
        ' 
        ' ToolStripLabel2
        ' 
        ToolStripLabel2.Name = "ToolStripLabel2"
        ToolStripLabel2.Size = New Size(74, 22)
        ToolStripLabel2.Text = "Grid Interval:"
        ' 
        ' txtSurfaceInterval
        ' 
        txtSurfaceInterval.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        txtSurfaceInterval.Name = "txtSurfaceInterval"
        txtSurfaceInterval.Size = New Size(50, 25)
        txtSurfaceInterval.Text = "10"
        txtSurfaceInterval.TextBoxTextAlign = HorizontalAlignment.Center
        ' 
        ' ToolStripSeparator6
        ' 
        ToolStripSeparator6.Name = "ToolStripSeparator6"
        ToolStripSeparator6.Size = New Size(6, 25)
        ' 
        ' ToolStripProgressBar1
        ' 
        ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        ToolStripProgressBar1.Size = New Size(100, 22)
        ToolStripProgressBar1.Visible = False
        ' 
        ' ToolStripLabel1
        ' 
        ToolStripLabel1.Font = New Font("Segoe UI Semibold", 9F, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        ToolStripLabel1.Name = "ToolStripLabel1"
        ToolStripLabel1.Size = New Size(0, 22)
        ' 
        ' AJEBfrmVisSatelliteSurface
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(1298, 582)
        Controls.Add(ToolStrip1)
        Controls.Add(GMapControl1)
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmVisSatelliteSurface"
        Text = "Satellite Surface"
        WindowState = FormWindowState.Maximized
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents GMapControl1 As GMap.NET.WindowsForms.GMapControl
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As ToolStripTextBox
    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents ToolStripButton4 As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripButton5 As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripProgressBar1 As ToolStripProgressBar
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents txtSurfaceInterval As ToolStripTextBox
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripcboMapProvidor As ToolStripComboBox
End Class
