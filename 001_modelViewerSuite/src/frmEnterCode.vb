' Dialog that passes itself with True to ajebTrans.evaluateForm on load and simply closes when
' Apply is clicked.
Imports ardLibraries

Public Class frmEnterCode
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Me.Close()
    End Sub

    Private Sub frmEnterCode_Load(sender As Object, e As EventArgs) Handles Me.Load
        ajebTrans.evaluateForm(Me, True)
    End Sub
End Class
