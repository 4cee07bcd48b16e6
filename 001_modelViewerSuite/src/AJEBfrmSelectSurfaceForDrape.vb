''' <summary>
''' Chooses the surface that COGO point elevations are taken from. _cancelled stays True unless
''' the dialog is closed with OK.
''' </summary>
Public Class AJEBfrmSelectSurfaceForDrape
    Inherits Form

    Public _cancelled As Boolean = True
    Friend cboSurfaces As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend txtIncrement As New TextBox With {.Text = "0"}

    Public Sub New()
        Dim table = dialogTable(Me, "Select Surface")
        dialogRow(table, "Surface", cboSurfaces)
        dialogRow(table, "Added elevation", txtIncrement)
        dialogButtons(Me, table)
        BELVETECUtilities.PopulateSurfaceListCombo(cboSurfaces, False)
    End Sub

    Private Sub AJEBfrmSelectSurfaceForDrape_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        _cancelled = DialogResult <> DialogResult.OK
    End Sub
End Class
