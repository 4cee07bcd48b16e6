''' <summary>
''' Chooses a COGO point group; with onlyGroupsWithPoints, empty groups are not listed.
''' cancelled stays True unless the dialog is closed with OK.
''' </summary>
Public Class AJEBfrmSelectPG
    Inherits Form

    Public cancelled As Boolean = True
    Friend cboPointGroups As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}

    Public Sub New(onlyGroupsWithPoints As Boolean)
        Dim table = dialogTable(Me, "Select Point Group")
        dialogRow(table, "Point group", cboPointGroups)
        dialogButtons(Me, table)
        BELVETECCogoPointUtilities.populatePointGroups(cboPointGroups, onlyGroupsWithPoints)
    End Sub

    Private Sub AJEBfrmSelectPG_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cancelled = DialogResult <> DialogResult.OK
    End Sub
End Class
