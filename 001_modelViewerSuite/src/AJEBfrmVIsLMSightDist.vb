' A dialog for picking a surface and two line-marking styles, one broken and one unbroken, with a
' button beside each style to edit it in a modal style dialog. Init fills all three combo boxes,
' and the Load handler does not.
Imports Autodesk.AutoCAD.ApplicationServices
Imports ardLibraries

Public Class AJEBfrmVIsLMSightDist
    Public Sub Init()
        BELVETECUtilities.PopulateSurfaceListCombo(cboSurfaceList, False)
        ARDLineMarkingStyle.PopulateLMStyles(cboBrokenStyle)
        ARDLineMarkingStyle.PopulateLMStyles(cboUnBrokenStyle)
    End Sub

    Private Sub AJEBfrmVIsLMSightDist_Load(sender As Object, e As EventArgs) Handles Me.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub btnEditStyle_Click(sender As Object, e As EventArgs) Handles btnEditStyle.Click
        Dim vis As New AJEbfrmVisLMStyle
        vis.Init(cboBrokenStyle.Text)
        Application.ShowModalDialog(vis)
        ' Both combos are refilled after the dialog closes, so each shows any style changes made
        ' there.
        ARDLineMarkingStyle.PopulateLMStyles(cboBrokenStyle)
        ARDLineMarkingStyle.PopulateLMStyles(cboUnBrokenStyle)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim vis As New AJEbfrmVisLMStyle
        ' Opens the style dialog on the unbroken style and otherwise mirrors the broken-style
        ' edit.
        vis.Init(cboUnBrokenStyle.Text)
        Application.ShowModalDialog(vis)
        ARDLineMarkingStyle.PopulateLMStyles(cboBrokenStyle)
        ARDLineMarkingStyle.PopulateLMStyles(cboUnBrokenStyle)
    End Sub

    Private Sub btnSaveTable_Click(sender As Object, e As EventArgs) Handles btnSaveTable.Click
        ' Only closes the form.
        Me.Close()
    End Sub

End Class
