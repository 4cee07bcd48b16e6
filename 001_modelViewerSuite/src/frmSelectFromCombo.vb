''' <summary>
''' Chooses one of the given items. Cancelled stays True unless the dialog is closed with OK.
''' </summary>
Public Class frmSelectFromCombo
    Inherits Form

    Public Cancelled As Boolean = True
    Friend ComboBox1 As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}

    Public Sub New(title As String, items As List(Of String))
        Dim table = dialogTable(Me, title)
        dialogRow(table, "", ComboBox1)
        If items IsNot Nothing Then ComboBox1.Items.AddRange(items.ToArray)
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
        dialogButtons(Me, table)
    End Sub

    Private Sub frmSelectFromCombo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Cancelled = DialogResult <> DialogResult.OK
    End Sub
End Class
