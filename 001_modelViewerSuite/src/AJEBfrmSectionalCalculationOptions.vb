' Options form whose Apply click handler only closes the form.
Imports System.Windows.Forms

Public Class AJEBfrmSectionalCalculationOptions
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Me.Close()

    End Sub
End Class
