''' <summary>
''' Chooses the point file format that a control point file is read with. cancelled stays True
''' unless the dialog is closed with OK.
''' </summary>
Public Class AJEBfrmSelectPointGroup
    Inherits Form

    Public cancelled As Boolean = True
    Friend cboFileFormats As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}

    Public Sub New()
        Dim table = dialogTable(Me, "Select Point File Format")
        dialogRow(table, "File format", cboFileFormats)
        dialogButtons(Me, table)
        For Each curFormat As BELVETECPointFileFormat In BELVETECPointFileFormatManager.fileFormats
            cboFileFormats.Items.Add(curFormat.name)
        Next
        If cboFileFormats.Items.Count > 0 Then cboFileFormats.SelectedIndex = 0
    End Sub

    Private Sub AJEBfrmSelectPointGroup_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cancelled = DialogResult <> DialogResult.OK
    End Sub
End Class
