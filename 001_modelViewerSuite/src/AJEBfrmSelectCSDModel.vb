''' <summary>
''' Chooses one of the host's models (TotalModel first). cancelled stays True unless the dialog
''' is closed with OK.
''' </summary>
Public Class AJEBfrmSelectCSDModel
    Inherits Form

    Public cancelled As Boolean = True
    Friend cboModels As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}

    Public Sub New()
        Dim table = dialogTable(Me, "Select Model")
        dialogRow(table, "Model", cboModels)
        dialogButtons(Me, table)
        Dim models As New List(Of String)
        LANTERIXApi.Lists.returnModelList(models, False)
        cboModels.Items.Add("TotalModel")
        cboModels.Items.AddRange(models.ToArray)
        cboModels.SelectedIndex = 0
    End Sub

    Private Sub AJEBfrmSelectCSDModel_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cancelled = DialogResult <> DialogResult.OK
    End Sub
End Class
