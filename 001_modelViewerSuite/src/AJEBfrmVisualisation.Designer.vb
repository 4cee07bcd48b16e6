Partial Class AJEBfrmVisualisation
    Inherits System.Windows.Forms.Form

    Friend WithEvents eyeVisualisation As BELVETECModel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ModelBuilderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents lblEyeshotText As System.Windows.Forms.Label
    Friend WithEvents tooltipTimer As System.Windows.Forms.Timer
    Friend WithEvents lblCoordinates As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem9 As ToolStripMenuItem
    Friend WithEvents InsertSectionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteSectionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ModifySectionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InsertSectionToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents InsertSectionAndInterpolateLevelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InsertSectionAndMatchToSurfaceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteSectionToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents DeleteSectionsBehindCodeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteSectionsConditionallyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MatchCodeToAlignmentToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MatchCodeToStringToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MatchCodeToSurfaceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MatchSectionSlopeToSurfaceToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' The Model Viewer window: the ribbon (filled by InitRibbon) above the 3D view in a split
    ''' container, the view's context menu for the picked string and section, and the status
    ''' bar with its toggles.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Ribbon1 = New Ribbon()
        Me.eyeVisualisation = New BELVETECModel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lblEyeshotText = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New ToolStripMenuItem("Vertical Geometry Editor")
        Me.ToolStripMenuItem2 = New ToolStripMenuItem("Design Data")
        Me.ToolStripMenuItem3 = New ToolStripMenuItem("Cross Section Viewer")
        Me.ToolStripSeparator1 = New ToolStripSeparator()
        Me.ToolStripMenuItem4 = New ToolStripMenuItem("Volume Report")
        Me.ToolStripMenuItem5 = New ToolStripMenuItem("Long Section Plot")
        Me.ToolStripMenuItem6 = New ToolStripMenuItem("Cross Section Plot")
        Me.ToolStripSeparator2 = New ToolStripSeparator()
        Me.ToolStripMenuItem7 = New ToolStripMenuItem("Assign Material Group")
        Me.ToolStripMenuItem8 = New ToolStripMenuItem("Cross Section Design")
        Me.ModelBuilderToolStripMenuItem = New ToolStripMenuItem("Model Builder")
        Me.WaterDropToolStripMenuItem = New ToolStripMenuItem("Water Drop")
        Me.ToolStripSeparator3 = New ToolStripSeparator()
        Me.ToolStripMenuItem9 = New ToolStripMenuItem("Sections")
        Me.InsertSectionToolStripMenuItem = New ToolStripMenuItem("Insert Section")
        Me.InsertSectionToolStripMenuItem1 = New ToolStripMenuItem("Insert Section")
        Me.InsertSectionAndInterpolateLevelToolStripMenuItem = New ToolStripMenuItem("Insert Section and Interpolate Level")
        Me.InsertSectionAndMatchToSurfaceToolStripMenuItem = New ToolStripMenuItem("Insert Section and Match to Surface")
        Me.DeleteSectionToolStripMenuItem = New ToolStripMenuItem("Delete Section")
        Me.DeleteSectionToolStripMenuItem1 = New ToolStripMenuItem("Delete Section")
        Me.DeleteSectionsBehindCodeToolStripMenuItem = New ToolStripMenuItem("Delete Sections Behind Code")
        Me.DeleteSectionsConditionallyToolStripMenuItem = New ToolStripMenuItem("Delete Sections Conditionally")
        Me.ModifySectionToolStripMenuItem = New ToolStripMenuItem("Modify Section")
        Me.MatchCodeToAlignmentToolStripMenuItem = New ToolStripMenuItem("Match Code to Alignment")
        Me.MatchCodeToStringToolStripMenuItem = New ToolStripMenuItem("Match Code to String")
        Me.MatchCodeToSurfaceToolStripMenuItem = New ToolStripMenuItem("Match Code to Surface")
        Me.MatchSectionSlopeToSurfaceToolStripMenuItem = New ToolStripMenuItem("Match Section Slope to Surface")
        Me.VarySectionSlopeAndWidthToolStripMenuItem = New ToolStripMenuItem("Vary Section Slope and Width")
        Me.CopyCodesToolStripMenuItem = New ToolStripMenuItem("Copy Codes")
        Me.ToolStripMenuItem10 = New ToolStripMenuItem("Insert Batter")
        Me.InsertSlopeBatterToolStripMenuItem = New ToolStripMenuItem("Insert Slope Batter")
        Me.InsertFixedWidthBatterToolStripMenuItem = New ToolStripMenuItem("Insert Fixed Width Batter")
        Me.ToolStripSeparator4 = New ToolStripSeparator()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New ToolStripStatusLabel() With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        Me.lblCoordinates = New ToolStripStatusLabel()
        Me.tsErrorsFound = New ToolStripStatusLabel("Errors found") With {.ForeColor = Color.Red, .Visible = False}
        Me.ToolStripStatusLabel2 = New ToolStripStatusLabel()
        Me.btnAnimate = New ToolStripDropDownButton("Animate") With {.ShowDropDownArrow = False}
        Me.btnCameraMode = New ToolStripDropDownButton("Camera") With {.ShowDropDownArrow = False}
        Me.btnNavigationMode = New ToolStripDropDownButton("Navigation") With {.ShowDropDownArrow = False}
        Me.btnTransparency = New ToolStripDropDownButton("Transparency") With {.ShowDropDownArrow = False}
        Me.btnFastRefresh = New ToolStripDropDownButton("Fast Refresh") With {.ShowDropDownArrow = False}
        Me.btnToggleRibbon = New ToolStripDropDownButton("Ribbon") With {.ShowDropDownArrow = False}
        Me.btnTogglePrimary = New ToolStripDropDownButton("Primary Surface") With {.ShowDropDownArrow = False}
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.tooltipTimer = New System.Windows.Forms.Timer(Me.components)
        Me.animationTimer = New System.Windows.Forms.Timer(Me.components)
        Me.tmrJump = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()

        Me.InsertSectionToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.InsertSectionToolStripMenuItem1, Me.InsertSectionAndInterpolateLevelToolStripMenuItem, Me.InsertSectionAndMatchToSurfaceToolStripMenuItem})
        Me.DeleteSectionToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.DeleteSectionToolStripMenuItem1, Me.DeleteSectionsBehindCodeToolStripMenuItem, Me.DeleteSectionsConditionallyToolStripMenuItem})
        Me.ToolStripMenuItem10.DropDownItems.AddRange(New ToolStripItem() {Me.InsertSlopeBatterToolStripMenuItem, Me.InsertFixedWidthBatterToolStripMenuItem})
        Me.ModifySectionToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.MatchCodeToAlignmentToolStripMenuItem, Me.MatchCodeToStringToolStripMenuItem, Me.MatchCodeToSurfaceToolStripMenuItem, Me.MatchSectionSlopeToSurfaceToolStripMenuItem, Me.VarySectionSlopeAndWidthToolStripMenuItem, Me.CopyCodesToolStripMenuItem, Me.ToolStripSeparator4, Me.ToolStripMenuItem10})
        Me.ToolStripMenuItem9.DropDownItems.AddRange(New ToolStripItem() {Me.InsertSectionToolStripMenuItem, Me.DeleteSectionToolStripMenuItem, Me.ModifySectionToolStripMenuItem})
        Me.ContextMenuStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem8, Me.ToolStripSeparator1, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripSeparator2, Me.ToolStripMenuItem7, Me.ModelBuilderToolStripMenuItem, Me.WaterDropToolStripMenuItem, Me.ToolStripSeparator3, Me.ToolStripMenuItem9})

        Me.StatusStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripStatusLabel1, Me.tsErrorsFound, Me.lblCoordinates, Me.ToolStripStatusLabel2, Me.btnAnimate, Me.btnCameraMode, Me.btnNavigationMode, Me.btnTransparency, Me.btnFastRefresh, Me.btnToggleRibbon, Me.btnTogglePrimary})

        Me.Ribbon1.Dock = DockStyle.Fill
        Me.eyeVisualisation.Dock = DockStyle.Fill
        Me.eyeVisualisation.Name = "eyeVisualisation"
        Me.lblEyeshotText.AutoSize = True
        Me.lblEyeshotText.BackColor = Color.Transparent
        Me.lblEyeshotText.Location = New System.Drawing.Point(10, 10)
        Me.SplitContainer1.Dock = DockStyle.Fill
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer1.FixedPanel = FixedPanel.Panel1
        Me.SplitContainer1.Panel1.Controls.Add(Me.Ribbon1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblEyeshotText)
        Me.SplitContainer1.Panel2.Controls.Add(Me.eyeVisualisation)
        Me.Timer1.Interval = 100
        Me.Timer2.Interval = 100
        Me.tooltipTimer.Interval = 500
        Me.animationTimer.Interval = 40
        Me.tmrJump.Interval = 40

        Me.ClientSize = New System.Drawing.Size(1280, 800)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.KeyPreview = True
        Me.Name = "AJEBfrmVisualisation"
        Me.Text = "Model Viewer"
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer1.SplitterDistance = 132
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
