''' <summary>
''' A form that takes a list of text items and lets the user set style, layer, height, rotation,
''' prefix/suffix and colour handling; closing it turns every item into a CAD text entity and
''' creates them all in one batch.
''' </summary>
Public Class AJEBfrmTextOutput
    Sub New(textList As List(Of BELVETECTextOutput))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.textList = textList
    End Sub
    Public textList As List(Of BELVETECTextOutput)

    Private Sub AJEBfrmTextOutput_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBCADUtilities.populateTextStyles(cboStyle)
        BELVETECUtilities.PopulateCADLayersCombo(cboLayer)
        cboLayer.Text = "0"
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Clicking Close always creates the text before the form shuts.
        createText()
        Me.Close()
    End Sub

    Private Sub createText()
        Dim thisEntityList As New List(Of ardLibraries.iAJEBCADEntity)
        Dim entityCreator As New ardLibraries.AJEBCADEntityCreator

        For Each t In textList
            ' Only position, string and colour come from each item; rotation, height and layer are
            ' shared.
            Dim thisText As New ardLibraries.AJEBCADEntity_Text(t.Position, t.TextString, txtRotation.Text, False, txtHeight.Text, cboLayer.Text, "")
            thisText.textString = txtPrefix.Text & thisText.textString & txtSuffix.Text
            thisText.Style = cboStyle.Text
            ' When unchecked, the item's own colour is not applied.
            If chkOverrideColour.Checked Then
                thisText.SetColor = True
                thisText.Colour = t.Colour
            End If

            thisEntityList.Add(thisText)
        Next

        entityCreator.create(thisEntityList)
        ' Commit only after all entities are created.
        entityCreator.closeAndCommit()
    End Sub
End Class
