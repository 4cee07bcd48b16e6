''' <summary>
''' Modeless busy window shown while the solver runs, evaluated by belvetecTrans on load.
''' </summary>
Public Class frmComputing

    Private Sub frmComputing_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me)
    End Sub
End Class
