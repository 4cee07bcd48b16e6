''' <summary>
''' Creates a sub model (given Nothing) or edits one: name, description, base model, sampled
''' surface, section style and whether it builds a surface and follows its strings live. With
''' OK a new sub model joins BELVETECSubModelManager and becomes the session's current one;
''' CurSubModel holds it (Nothing when cancelled).
''' </summary>
Public Class AJEBfrmSubModelProperties
    Inherits Form

    ''' <summary>
    ''' Stays Nothing unless OK passes the name check in FormClosing. editedModel is Nothing when a
    ''' sub model is being created.
    ''' </summary>
    Public CurSubModel As BELVETECSubModel
    Private ReadOnly editedModel As BELVETECSubModel
    Friend txtModelName As New TextBox
    Friend txtDescription As New TextBox
    Friend cboBaseModel As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend cboSampledSurface As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend cboSectionStyle As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend chkBuildsSurface As New CheckBox With {.Checked = True}
    Friend chkDynamic As New CheckBox

    Public Sub New(subModel As BELVETECSubModel, isModelBuilderModel As Boolean)
        editedModel = subModel
        Dim table = dialogTable(Me, If(subModel Is Nothing, "Create Sub Model", "Model Properties"))
        dialogRow(table, "Name", txtModelName)
        dialogRow(table, "Description", txtDescription)
        dialogRow(table, "Base model", cboBaseModel)
        dialogRow(table, "Sampled surface", cboSampledSurface)
        dialogRow(table, "Section style", cboSectionStyle)
        dialogRow(table, "Builds surface", chkBuildsSurface)
        dialogRow(table, "Dynamic", chkDynamic)
        dialogButtons(Me, table)

        ' The base-model list is TotalModel followed by the host's model names, so index 0 is
        ' TotalModel.
        Dim models As New List(Of String)
        LANTERIXApi.Lists.returnModelList(models, False)
        cboBaseModel.Items.Add("TotalModel")
        cboBaseModel.Items.AddRange(models.ToArray)
        BELVETECUtilities.PopulateSurfaceListCombo(cboSampledSurface, False)
        For Each curStyle In BELVETECSubgradeSectionStylesManager.SectionStyles
            cboSectionStyle.Items.Add(curStyle.StyleName)
        Next
        If subModel Is Nothing Then
            ' The default name is the sub model count plus one, so with 2 sub models it is "Sub
            ' Model 3". The name check on OK still rejects it if that name is taken.
            txtModelName.Text = "Sub Model " & (BELVETECSubModelManager.subModelList.Count + 1)
            cboBaseModel.SelectedIndex = 0
        Else
            txtModelName.Text = subModel.ModelName
            txtDescription.Text = subModel.Description
            ' Setting Text on a DropDownList combo can only select a listed item. The base model
            ' is then locked, because an edit never changes it.
            cboBaseModel.Text = subModel.BaseLANTERIXModel
            cboBaseModel.Enabled = False
            cboSampledSurface.Text = subModel.SampledSurface
            chkBuildsSurface.Checked = subModel.IsBuildsSurface
            chkDynamic.Checked = subModel.IsDynamic
        End If
    End Sub

    ''' <summary>
    ''' The check runs in FormClosing so that setting e.Cancel keeps the dialog open with the inputs
    ''' intact. Any close other than OK leaves CurSubModel as Nothing.
    ''' </summary>
    Private Sub AJEBfrmSubModelProperties_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If DialogResult <> DialogResult.OK Then Exit Sub
        Dim existing As BELVETECSubModel = BELVETECSubModelManager.GetSubModel(txtModelName.Text)
        ' Rejects a blank name or a name held by a different sub model. The reference comparison
        ' with editedModel lets an edit keep its own name.
        If txtModelName.Text.Trim = "" OrElse (existing IsNot Nothing AndAlso existing IsNot editedModel) Then
            MsgBox("Enter a name that no other sub model uses.", MsgBoxStyle.Exclamation, Text)
            e.Cancel = True
            Exit Sub
        End If
        CurSubModel = editedModel
        If CurSubModel Is Nothing Then
            ' A new sub model is built with the section style given by name. It is added to the
            ' manager's list, made the session's current one, and its GUID is handed to the viewer
            ' manager when one exists.
            CurSubModel = New BELVETECSubModel(txtModelName.Text, cboBaseModel.Text, cboSampledSurface.Text, cboSectionStyle.Text)
            BELVETECSubModelManager.subModelList.Add(CurSubModel)
            BELVETECViewerSession.curSubModel = CurSubModel
            If BELVETECViewerSession.curViewerManager IsNot Nothing Then BELVETECViewerSession.curViewerManager.LoadedSubModelGUID = CurSubModel.GUID
        Else
            CurSubModel.ModelName = txtModelName.Text
            CurSubModel.SampledSurface = cboSampledSurface.Text
            ' The style is looked up by name and its GUID stored. If no style matches, the earlier
            ' GUID is kept.
            Dim curStyle = BELVETECSubgradeSectionStylesManager.GetSubgradeSectionStyle(cboSectionStyle.Text)
            If curStyle IsNot Nothing Then CurSubModel.SectionStyleGUID = curStyle.GUID
        End If
        ' Description and both flags are applied in both the create and the edit case.
        CurSubModel.Description = txtDescription.Text
        CurSubModel.IsBuildsSurface = chkBuildsSurface.Checked
        CurSubModel.IsDynamic = chkDynamic.Checked
        ' The open viewer's "Sub Model" list shows the new or renamed sub model at once.
        If BELVETECViewerSession.curViewer IsNot Nothing Then BELVETECViewerSession.curViewerManager.LoadSubModelListIntoRibbon()
    End Sub
End Class
