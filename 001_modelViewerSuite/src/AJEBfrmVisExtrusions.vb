''' <summary>
''' Edits the extrusion groups kept in BELVETECVisPolylineExtrudeManager.extrudeGroupList. On load
''' the manager reads its groups and the list box shows their names. Choosing a name writes the
''' manager, looks the group up by that name, and fills the detail controls with setToForm. Changes
''' to the controls are copied back into curGroup through setFromForm. The loading flag stops
''' handlers from writing back while code fills the controls, and closing the form writes the
''' manager once more.
''' </summary>
Public Class AJEBfrmVisExtrusions

    ''' <summary>
    ''' The group bound to the detail controls; every change handler writes into this object, so it
    ''' should be an item of the manager's list.
    ''' </summary>
    Public curGroup As New BELVETECVisPolylineExtrudeGroup
    ''' <summary>
    ''' Starts as True so that change events raised while the form is built and filled are ignored.
    ''' </summary>
    Public loading As Boolean = True
    Private Sub AJEBfrmVisExtrusions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lstExtrusionGroups.Height = ardLibraries.AJEBDPIScaling.ScaleValue(287)
        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)
        PopulateCADLayersCombo(cboLayerList)
        AJEBclsModelStyle.PopulateMaterialGroupList(cboMaterial, False, False)
        AJEBclsModelStyle.PopulateMaterialGroupList(cboTopMaterial, False, True)
        loading = True
        BELVETECVisPolylineExtrudeManager.read()
        refreshList()
        Try
            ' Setting the index raises SelectedIndexChanged, which loads the first group. On an
            ' empty list it throws ArgumentOutOfRangeException, which is swallowed.
            lstExtrusionGroups.SelectedIndex = 0
        Catch ex As Exception

        End Try
        ardLibraries.modPublics.belvetecTrans.evaluateForm(Me, True)
        ' Cleared last so that only the user's own edits from here on reach curGroup.
        loading = False
    End Sub
    Private Sub clearDetails()
        txtName.Text = ""
    End Sub
    Private Sub btnAddGroup_Click(sender As Object, e As EventArgs) Handles btnAddGroup.Click


        ' Keeps txtName_TextChanged from renaming the group while its default name is shown.
        loading = True
        clearDetails()

        curGroup = New BELVETECVisPolylineExtrudeGroup

        BELVETECVisPolylineExtrudeManager.extrudeGroupList.Add(curGroup)

        grpDetails.Enabled = True
        curGroup.name = BELVETECVisPolylineExtrudeManager.setUniqueName("Unnamed Extrusion Group", curGroup.guid)
        txtName.Text = curGroup.name

        ' A new group takes the layer and material currently shown in the combos.
        curGroup.layerName = cboLayerList.Text


        curGroup.materialName = cboMaterial.Text

        ' refreshList clears loading itself and leaves no item selected, so the new group is not
        ' reloaded through setToForm.
        refreshList()
        loading = False

    End Sub
    Private Sub refreshList()
        loading = True
        lstExtrusionGroups.Items.Clear()
        For Each extrudeGroup In BELVETECVisPolylineExtrudeManager.extrudeGroupList
            lstExtrusionGroups.Items.Add(extrudeGroup.name)
        Next

        ' With no groups left, the details are disabled so no handler acts on a group that is no
        ' longer listed.
        If lstExtrusionGroups.Items.Count = 0 Then
            grpDetails.Enabled = False
            clearDetails()
        End If

        loading = False
    End Sub
    Private Sub btnDeleteGroup_Click(sender As Object, e As EventArgs) Handles btnDeleteGroup.Click
        Try
            ' With nothing selected, SelectedItem is Nothing and ToString throws; the outer catch
            ' turns the click into a no-op.
            Dim result As Integer = MessageBox.Show("Are you sure you want to delete " & lstExtrusionGroups.SelectedItem.ToString & "?", "Delete Extrusion Group", MessageBoxButtons.YesNo)
            If result = DialogResult.Yes Then
                ' Groups are found by their displayed name, and names assigned through
                ' setUniqueName tell them apart.
                Dim eg = BELVETECVisPolylineExtrudeManager.returnExtrusionGroup(lstExtrusionGroups.SelectedItem.ToString)
                BELVETECVisPolylineExtrudeManager.extrudeGroupList.Remove(eg)
                refreshList()
                Try
                    ' Reselecting the first item writes the manager and loads that group; an empty
                    ' list throws and is ignored.
                    lstExtrusionGroups.SelectedIndex = 0
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnBasePosition_Click(sender As Object, e As EventArgs) Handles btnBasePosition.Click
        ' Edits curGroup's elevation position object directly, without calling setFromForm.
        curGroup.elevationPosition.showDialog(False, True, False, False, True)
    End Sub
    Private Sub lstExtrusionGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstExtrusionGroups.SelectedIndexChanged

        loading = True
        Try
            If curGroup IsNot Nothing Then
                ' Saves the whole manager before switching, so edits to the previous group are
                ' kept.
                BELVETECVisPolylineExtrudeManager.write()
            End If


            ' When the selection is empty, ToString throws here, curGroup keeps its old value, and
            ' the catch resets loading.
            curGroup = BELVETECVisPolylineExtrudeManager.returnExtrusionGroup(lstExtrusionGroups.SelectedItem.ToString)
            ' Runs while loading is True, so filling the controls does not call setFromForm with a
            ' half-filled form.
            curGroup.setToForm(Me)

            If curGroup IsNot Nothing Then
                grpDetails.Enabled = True
            End If

        Catch ex As Exception
            loading = False
        End Try

        loading = False
    End Sub

    Private Sub cboLayerList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLayerList.SelectedIndexChanged
        If Not loading Then
            curGroup.setFromForm(Me)
        End If
    End Sub

    Private Sub cboMaterial_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMaterial.SelectedIndexChanged
        If Not loading Then
            curGroup.setFromForm(Me)
        End If
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        If Not loading Then
            ' An empty name is ignored and the group keeps its last name. setUniqueName may return
            ' a name that differs from the typed text.
            If Not txtName.Text = "" Then
                curGroup.name = BELVETECVisPolylineExtrudeManager.setUniqueName(txtName.Text, curGroup.guid)
                refreshList()
            End If
        End If
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Copies the controls into curGroup once more before the final write.
        curGroup.setFromForm(Me)
        BELVETECVisPolylineExtrudeManager.write()
        Me.Close()
    End Sub
    Private Sub btnEditBaseStyle_Click(sender As Object, e As EventArgs) Handles btnEditBaseStyle.Click
        Dim curval As String = cboMaterial.Text
        Dim wf As New AJEBfrmVisMaterialGroup
        wf.Init()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(wf)

        ' Refills the list after the dialog so that groups added there appear, then restores the
        ' previous choice by text.
        AJEBclsModelStyle.PopulateMaterialGroupList(cboMaterial, False, False)

        cboMaterial.Text = curval
    End Sub

    Private Sub btnEditBaseStyle2_Click(sender As Object, e As EventArgs) Handles btnEditBaseStyle2.Click
        Dim curval As String = cboTopMaterial.Text
        Dim wf As New AJEBfrmVisMaterialGroup
        wf.Init()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(wf)

        AJEBclsModelStyle.PopulateMaterialGroupList(cboTopMaterial, False, False)

        cboTopMaterial.Text = curval
    End Sub

    Private Sub cboTopMaterial_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTopMaterial.SelectedIndexChanged
        If Not loading Then
            curGroup.setFromForm(Me)
        End If
    End Sub
    Private Sub rdoDynamicPosition_CheckedChanged(sender As Object, e As EventArgs) Handles rdoDynamicPosition.CheckedChanged
        ' The top position can only be edited when dynamic positioning is chosen.
        If rdoDynamicPosition.Checked Then

            btnTopPosition.Enabled = True
        Else

            btnTopPosition.Enabled = False
        End If

        If Not loading Then
            curGroup.setFromForm(Me)
        End If
    End Sub

    Private Sub btnTopPosition_Click(sender As Object, e As EventArgs) Handles btnTopPosition.Click
        curGroup.topPosition.showDialog(False, True, False, False, True)
    End Sub

    Private Sub chkMaxiumHeight_CheckedChanged(sender As Object, e As EventArgs) Handles chkMaxiumHeight.CheckedChanged
        If Not loading Then
            curGroup.setFromForm(Me)
        End If

    End Sub

    Private Sub rdoPolylineElevation_CheckedChanged(sender As Object, e As EventArgs) Handles rdoPolylineElevation.CheckedChanged
        If Not loading Then
            curGroup.setFromForm(Me)
        End If
    End Sub

    Private Sub AJEBfrmVisExtrusions_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        displayHelp("ModelViewerHelp/Commands/Extrusions/Extrusions.htm")
    End Sub
End Class
