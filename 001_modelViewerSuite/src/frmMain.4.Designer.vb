Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ribBtnPointNumber As RibbonButton
    Friend WithEvents btnBtnMatchCode As RibbonButton
    Friend WithEvents ribbtnSwapNumbers As RibbonButton
    Friend WithEvents ribBtnArc As RibbonButton
    Friend WithEvents ribBtnLine As RibbonButton
    Friend WithEvents ribBtnRectangle As RibbonButton
    Friend WithEvents ribBtnClose As RibbonButton
    Friend WithEvents ribBtnSurfaceExclude As RibbonButton
    Friend WithEvents Number As DataGridViewTextBoxColumn
    Friend WithEvents RibbonPanel11 As RibbonPanel
    Friend WithEvents ribBtnDeleteAllStrings As RibbonButton
    Friend WithEvents ribBtnRemoveParam As RibbonButton
    Friend WithEvents ribPanel1 As RibbonPanel
    Friend WithEvents ribBtnStringIntersect As RibbonButton
    Friend WithEvents btnStringReNumber As Button
    Friend WithEvents ribBtnStringProp As RibbonButton
    Friend WithEvents ReverseStringToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ribBtnReverse As RibbonButton
    Friend WithEvents RibbonButton4 As RibbonButton
    Friend WithEvents ribBtnArcTan As RibbonButton
    Friend WithEvents RibbonPanel10 As RibbonPanel
    Friend WithEvents Arc2ptToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RenameStringToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ribBtnSplitString As RibbonButton
    Friend WithEvents RibbonButton5 As RibbonButton
    Friend WithEvents RibbonButton6 As RibbonButton
    Friend WithEvents SplitStringToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ribCodeEditor As RibbonButton
    Friend WithEvents ribBtnSplitByParameter As RibbonButton
    Friend WithEvents ribBtnReplaceCodes As RibbonButton
    Friend WithEvents RibbonSeparator2 As RibbonSeparator
    Friend WithEvents ribBtnAISolve As RibbonButton
    Friend WithEvents RibbonSeparator4 As RibbonSeparator
    Friend WithEvents RibbonSeparator3 As RibbonSeparator
    Friend WithEvents ribBtnCodeConvertEditor As RibbonButton
    Friend WithEvents btnEmbedNewCode As RibbonButton
    Friend WithEvents EmbedNewCodeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ribAddImage As RibbonButton
    Friend WithEvents RibbonSeparator5 As RibbonSeparator
    Friend WithEvents rinBtnSplitAllCodes As RibbonButton
    Friend WithEvents EditCodesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditCodesToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ribBtnAppendCodes As RibbonButton
End Class
