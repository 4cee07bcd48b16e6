Partial Class AJEBfrmCogoPointGroups
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblTotalPoints As Label
    Friend WithEvents btnDeleteAllPoints As Button
    Friend WithEvents lblTotalPointsPG As Label
    Friend WithEvents txtPointZoom As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboFileFormat As ComboBox
    Public WithEvents btnRenumber As Button
    Friend WithEvents btnEditFileFormats As Button
    Public WithEvents btnEditPosition As Button
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents ToolTip1 As ToolTip
    Public WithEvents btnChangeStyle As Button
    Friend WithEvents chkShowPoints As CheckBox
    Friend WithEvents grpPointVisibility As GroupBox
    Public WithEvents btnPointOptions As Button
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RenumberToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditDynamicPositionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ReplaceStyleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents StyleFromCodeSetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AppendPropertyListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents DeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditCodeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SetToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents IncrementToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ElevationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IncrementToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents chkSymbolOnly As CheckBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents FromSurfaceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConvertCodesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chkZoom As CheckBox
    Friend WithEvents HorizontalOnlyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VerticalOnlyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BothToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HorizontalPositionOnlyKeepReferencesToolStripMenuItem As ToolStripMenuItem
    Public WithEvents btnSearch As Button
    Public WithEvents Button1 As Button
    Friend WithEvents DeleteSelectedToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DuplicatesKeepLowestElevationToolStripMenuItem As ToolStripMenuItem
End Class
