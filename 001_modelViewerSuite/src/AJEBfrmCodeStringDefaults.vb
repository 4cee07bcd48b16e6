''' <summary>
''' The project's default code sets, string sets, styles, point group and projection, read and
''' written by mellavikProjectStylesDefault.SetToForm and SetFromForm.
''' </summary>
Public Class AJEBfrmCodeStringDefaults
    Inherits Form

    Friend cboAlphaCodeSet As New ComboBox
    Friend cboAlphaStringSet As New ComboBox
    Friend cboAlphaDefaultStyle As New ComboBox
    Friend cboNumericCodeSet As New ComboBox
    Friend cboNumericStringSet As New ComboBox
    Friend cboNumericDefaultStyle As New ComboBox
    Friend cboDefaultPointGroup As New ComboBox
    Friend cboDefaultProjectionCategory As New ComboBox
    Friend cboDefaultProjectionSystem As New ComboBox

    Public Sub New()
        Dim table = dialogTable(Me, "Code and String Defaults")
        dialogRow(table, "Alphanumeric code set", cboAlphaCodeSet)
        dialogRow(table, "Alphanumeric string set", cboAlphaStringSet)
        dialogRow(table, "Alphanumeric default style", cboAlphaDefaultStyle)
        dialogRow(table, "Numeric code set", cboNumericCodeSet)
        dialogRow(table, "Numeric string set", cboNumericStringSet)
        dialogRow(table, "Numeric default style", cboNumericDefaultStyle)
        dialogRow(table, "Default point group", cboDefaultPointGroup)
        dialogRow(table, "Projection category", cboDefaultProjectionCategory)
        dialogRow(table, "Projection system", cboDefaultProjectionSystem)
        dialogButtons(Me, table)
    End Sub
End Class
