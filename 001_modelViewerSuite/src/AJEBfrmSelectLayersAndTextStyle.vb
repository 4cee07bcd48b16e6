''' <summary>
''' Chooses the layers, text style, text height and label offset a traverse is drawn with in CAD.
''' </summary>
Public Class AJEBfrmSelectLayersAndTextStyle
    Inherits Form

    Friend cboTraverseLayer As New ComboBox
    Friend cboTextLayer As New ComboBox
    Friend cboTextStyle As New ComboBox
    Friend txtTextHeight As New TextBox With {.Text = "2.5"}
    Friend txtLabelOffset As New TextBox With {.Text = "2"}

    Public Sub New()
        Dim table = dialogTable(Me, "Traverse Drawing Options")
        dialogRow(table, "Traverse layer", cboTraverseLayer)
        dialogRow(table, "Text layer", cboTextLayer)
        dialogRow(table, "Text style", cboTextStyle)
        dialogRow(table, "Text height", txtTextHeight)
        dialogRow(table, "Label offset", txtLabelOffset)
        dialogButtons(Me, table, "Draw")
        BELVETECUtilities.PopulateCADLayersCombo(cboTraverseLayer)
        BELVETECUtilities.PopulateCADLayersCombo(cboTextLayer)
        AJEBCADUtilities.populateTextStyles(cboTextStyle)
    End Sub
End Class
