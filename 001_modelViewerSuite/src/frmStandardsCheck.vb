''' <summary>
''' Windows form that, when loading, passes itself to
''' ardLibraries.AJEBDPIScaling.rescaleDataGridViewColumsInForm before it is first displayed.
''' </summary>
Public Class frmStandardsCheck
    Private Sub cmdSpeed_Click(sender As Object, e As EventArgs) Handles cmdSpeed.Click
         
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

    End Sub

    Private Sub frmStandardsCheck_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Load fires before the form first appears, so whatever this helper changes on the form is
        ' already in place when the user first sees it.
        ardLibraries.AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)

    End Sub

    Private Sub lstChainages_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstChainages.SelectedIndexChanged

    End Sub

End Class
