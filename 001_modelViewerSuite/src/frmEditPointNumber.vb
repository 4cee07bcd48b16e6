Imports ardLibraries

Public Class frmEditPointNumber
    ''' <summary>
    ''' The Long is converted to text implicitly; callers read the edited number back from
    ''' txtPointNumber.
    ''' </summary>
    Public Sub New(ByVal pointNumber As Long)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        txtPointNumber.Text = pointNumber
    End Sub

    Private Sub frmEditPointNumber_Load(sender As Object, e As EventArgs) Handles Me.Load
        ajebTrans.evaluateForm(Me, True)
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Me.Close()
    End Sub
End Class
