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
End Class
