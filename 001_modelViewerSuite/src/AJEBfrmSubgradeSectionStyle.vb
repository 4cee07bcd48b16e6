' Edits subgrade section styles: each named style, picked in the combo, has option flags and a
' grid of code-pair rows. On load the manager reads the stored styles and fills the form, then the
' style named in the combo fills its own controls. The shared loading flag stops the change
' handlers from writing into curStyle while code refills the form, so it is set True before any
' refill and cleared after. Grid edits are copied into curStyle after every cell edit and again on
' Save, which writes all styles and closes the form. Rows can be added by hand, from a model's
' subgrade data, or as one DEFAULT row, each filling cells 0 to 12 with the same defaults.
Imports ardLibraries
Imports TermReplacer
Imports AcadApp = Autodesk.AutoCAD.ApplicationServices.Application

Public Class AJEBfrmSubgradeSectionStyle

    ''' <summary>
    ''' Starts True so that checkbox events raised while Load fills the controls are ignored. Load
    ''' clears it only once filling has finished.
    ''' </summary>
    Public loading As Boolean = True
    ''' <summary>
    ''' The style the controls currently edit. It stays Nothing until a style is selected or
    ''' created, and every writing handler checks for that.
    ''' </summary>
    Dim curStyle As BELVETECSubgradeSectionStyle

    Private Sub AJEBfrmSubgradeSectionStyle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The rescaling calls run first. Read must come before the manager's SetToForm so the
        ' combo lists the stored styles. Any SelectedIndexChanged raised during this is ignored
        ' because loading is still True.
        rescaleDataGridViewColumsInForm(Me)
        FixWrongScalingInGroupBoxes(Me)
        RescaleButtonImages(Me)
        BELVETECSubgradeSectionStylesManager.Read()
        BELVETECSubgradeSectionStylesManager.SetToForm(Me)
        ardLibraries.modPublics.belvetecTrans.evaluateForm(Me)
        loading = False

        ' With no stored styles, curStyle stays Nothing, so checkbox changes and grid edits have
        ' nothing to write into.
        If cboSubgradeSectionStyle.Items.Count > 0 Then
            curStyle = BELVETECSubgradeSectionStylesManager.GetSubgradeSectionStyle(cboSubgradeSectionStyle.Text)
            If curStyle IsNot Nothing Then
                curStyle.SetToForm(Me)
            End If
        End If
    End Sub

    Private Sub btnAddStyle_Click(sender As Object, e As EventArgs) Handles btnAddStyle.Click
        Dim resp = InputBox("Enter name for new Subgrade Section Style:", "New Subgrade Section Style")
        ' Raised before the combo and controls are refilled, so their change events don't write
        ' the old values into the new style.
        loading = True
        cboSubgradeSectionStyle.Text = resp
        curStyle = New BELVETECSubgradeSectionStyle(cboSubgradeSectionStyle.Text)
        BELVETECSubgradeSectionStylesManager.SectionStyles.Add(curStyle)
        BELVETECSubgradeSectionStylesManager.SetToForm(Me)
        curStyle.SetToForm(Me)
        ' The manager's SetToForm repopulates the combo, which can change its text, so the new
        ' name is set again after the style has filled the form.
        cboSubgradeSectionStyle.Text = resp
        loading = False
    End Sub

    Private Sub btnAddSection_Click(sender As Object, e As EventArgs) Handles btnAddSection.Click
        ' Each prompt aborts on an empty answer, which is also what InputBox returns on Cancel. In
        ' that case no row is added.
        Dim resp1 = InputBox("Enter Code 1:", "Enter Code", "C.L.")
        If resp1 = "" Then
            Exit Sub
        End If

        Dim resp2 = InputBox("Enter Code 2:", "Enter Code", "LEB")
        If resp2 = "" Then
            Exit Sub
        End If

        ' The layer index is stored in the cell as the typed string and is not parsed.
        Dim resp3 = InputBox("Enter Layer Index:", "Enter Layer Index", "1")
        If resp3 = "" Then
            Exit Sub
        End If

        Dim respAns As Integer
        Dim defBottomOmit As Boolean = False
        Dim defTopOmit As Boolean = False
        respAns = MessageBox.Show("Would you like to toggle on 'Default Bottom Omit'?", "Bottom Omit", MessageBoxButtons.YesNo)
        If respAns = DialogResult.Yes Then
            defBottomOmit = True
        End If
        respAns = MessageBox.Show("Would you like to toggle on 'Default Top Omit'?", "Top Omit", MessageBoxButtons.YesNo)
        If respAns = DialogResult.Yes Then
            defTopOmit = True
        End If

        ' The new row is taken as the last row, and its placeholder "Blank" is overwritten at
        ' once. Adding a row doesn't call UpdateSectionStyles, so the row reaches curStyle only
        ' after the next cell edit or on Save.
        dgvSectionStyles.Rows.Add("Blank")
        Dim dgvRow As DataGridViewRow = dgvSectionStyles.Rows(dgvSectionStyles.RowCount - 1)
        dgvRow.Cells(0).Value = resp1
        dgvRow.Cells(1).Value = resp2
        dgvRow.Cells(2).Value = resp3
        ' Cells 3 and 4 are the included and excluded line-style combos. Each is filled from the
        ' session's line styles before "Default" and "Default_Omitted" are assigned, so those
        ' values can appear among the items.
        Dim incStyleCBX As DataGridViewComboBoxCell = dgvRow.Cells(3)
        Dim excStyleCBX As DataGridViewComboBoxCell = dgvRow.Cells(4)
        BELVETECViewerSession.curSubStyles.popLineStylesDGVCombo(incStyleCBX)
        BELVETECViewerSession.curSubStyles.popLineStylesDGVCombo(excStyleCBX)
        dgvRow.Cells(3).Value = "Default"
        dgvRow.Cells(4).Value = "Default_Omitted"

        ' Cell 5 lists the drawing's layers, and "0" is chosen as the default layer.
        Dim clLayers As DataGridViewComboBoxCell = dgvRow.Cells(5)
        BELVETECUtilities.PopulateCADLayersDGV(clLayers)

        dgvRow.Cells(5).Value = "0"
        dgvRow.Cells(6).Value = False


        ' The combo items are set per cell: cell 7 picks the surface (Sampled or Design) and cell
        ' 8 the side (Inner, Outer or Both).
        Dim resolveSurfaceCBX As DataGridViewComboBoxCell = dgvRow.Cells(7)
        resolveSurfaceCBX.Items.Clear()
        resolveSurfaceCBX.Items.Add("Sampled")
        resolveSurfaceCBX.Items.Add("Design")


        Dim resolveCBX As DataGridViewComboBoxCell = dgvRow.Cells(8)
        resolveCBX.Items.Clear()
        resolveCBX.Items.Add("Inner")
        resolveCBX.Items.Add("Outer")
        resolveCBX.Items.Add("Both")

        dgvRow.Cells(7).Value = "Sampled"
        dgvRow.Cells(8).Value = "Outer"
        ' Cell 9 defaults to 500, cells 10 and 11 take the omit answers above, and cell 12
        ' defaults to True.
        dgvRow.Cells(9).Value = 500
        dgvRow.Cells(10).Value = defBottomOmit
        dgvRow.Cells(11).Value = defTopOmit
        dgvRow.Cells(12).Value = True


    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' The grid is copied into curStyle once more before Write, which saves every style the
        ' manager holds, including ones edited earlier in this session.
        If curStyle IsNot Nothing Then
            curStyle.UpdateSectionStyles(dgvSectionStyles)
        End If
        BELVETECSubgradeSectionStylesManager.Write()
        Me.Close()
    End Sub

    Private Sub cboSubgradeSectionStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSubgradeSectionStyle.SelectedIndexChanged
        ' Ignored during refills done by code. The flag is raised while the newly selected style
        ' fills the controls, so their change events don't write its values back.
        If loading = False Then
            loading = True
            curStyle = BELVETECSubgradeSectionStylesManager.GetSubgradeSectionStyle(cboSubgradeSectionStyle.Text)
            If curStyle IsNot Nothing Then
                curStyle.SetToForm(Me)
            End If
            loading = False
        End If

    End Sub

    Private Sub chkIncludeBottomLayerOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeBottomLayerOnly.CheckedChanged
        ' Updates the style in memory only; nothing reaches storage until Save calls Write.
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.IncludeBottomOnlyOnFirstLoad = chkIncludeBottomLayerOnly.Checked
            End If
        End If
    End Sub

    Private Sub chkCheckSectionIntersects_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckSectionIntersects.CheckedChanged
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.CheckSectionIntersects = chkCheckSectionIntersects.Checked
            End If
        End If
    End Sub

    Private Sub dgvSectionStyles_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSectionStyles.CellEndEdit
        ' Not guarded by loading. The whole grid replaces curStyle's section list after every
        ' completed edit.
        If curStyle IsNot Nothing Then
            curStyle.UpdateSectionStyles(dgvSectionStyles)
        End If
    End Sub

    Private Sub btnDeleteStyle_Click(sender As Object, e As EventArgs) Handles btnDeleteStyle.Click
        ' Refuses to delete while any sub model refers to the selected style's GUID. The style is
        ' looked up again for each model.
        For Each model In BELVETECSubModelManager.subModelList
            Dim ss = BELVETECSubgradeSectionStylesManager.GetSubgradeSectionStyle(cboSubgradeSectionStyle.Text)
            If model.SectionStyleGUID = ss.GUID Then
                MessageBox.Show(cboSubgradeSectionStyle.Text & " is currently used by " & model.ModelName & ". Unable to delete style.", "Delete Style",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        Next
        Dim respAns As Integer
        ' The delete happens only after a Yes answer. loading is cleared on either answer.
        respAns = MessageBox.Show("Are you sure you want to delete " & cboSubgradeSectionStyle.Text & "?", "Delete Subgrade Section Style", MessageBoxButtons.YesNo)
        If respAns = DialogResult.Yes Then
            loading = True
            BELVETECSubgradeSectionStylesManager.DeleteSectionStyle(cboSubgradeSectionStyle.Text)
            ' The combo is refilled and curStyle switches to whatever style it now shows. If no
            ' styles remain, the style group is disabled.
            BELVETECSubgradeSectionStylesManager.SetToForm(Me)
            If cboSubgradeSectionStyle.Items.Count > 0 Then
                curStyle = BELVETECSubgradeSectionStylesManager.GetSubgradeSectionStyle(cboSubgradeSectionStyle.Text)
                If curStyle IsNot Nothing Then
                    curStyle.SetToForm(Me)
                End If
            Else
                grpStyle.Enabled = False
            End If
        End If
        loading = False

    End Sub

    ''' <summary>
    ''' Builds one region per subgrade layer at every chainage of every included string, so the same
    ''' region can repeat many times; the caller removes repeats.
    ''' </summary>
    Private Function GetRegionsFromModel(modelName As String) As List(Of BELVETECSubRegion)
        Dim regions As New List(Of BELVETECSubRegion)

        Dim modelLayerOnly As Boolean
        ' The name "TOTALMODEL", compared without regard to case, sets modelLayerOnly to False.
        ' Any other model name sets it to True, and the flag is passed to the string filter below.
        If modelName.ToUpper = "TOTALMODEL" Then
            modelLayerOnly = False
        Else
            modelLayerOnly = True
        End If

        ' Subgrade data is set up before the model's strings are read.
        LANTERIXApi.Model.setupSubgradeData(True, False)

        Dim featureLines = LANTERIXApi.Model.returnModelStringsAsFeatureLines(modelName, False)
        Dim includedStrings As List(Of String) = BELVETECSubUtils.GetIncludedLANTERIXStrings(featureLines, modelLayerOnly)

        For Each curString In includedStrings
            Dim chainages = LANTERIXApi.Strings.returnChainageListAll(curString)
            For Each chain In chainages
                'Retrieve subgrade data for current string/chainage
                Dim modelLayers As List(Of ardLibraries.BELVETECSectionLayer) = LANTERIXApi.Strings.returnSubgradeData(curString, chain)
                ' Chainages that return no subgrade data are skipped.
                If modelLayers Is Nothing Then
                    Continue For
                End If

                For Each modelLayer In modelLayers
                    Dim regionID As String = BELVETECSubUtils.GetRegionID(modelLayer)
                    Dim region As New BELVETECSubRegion(regionID, modelLayer, Nothing)
                    regions.Add(region)
                Next

            Next
        Next


        Return regions

    End Function

    Private Sub btnAddFromModel_Click(sender As Object, e As EventArgs) Handles btnAddFromModel.Click
        Dim frm As New AJEBfrmSelectCSDModel()
        ' The model is picked in a modal dialog. Cancelling it or picking an empty name adds
        ' nothing.
        AcadApp.ShowModalDialog(frm)
        If frm.cancelled = False Then
            Dim modelName = frm.cboModels.Text
            If modelName = "" Then
                Exit Sub
            End If

            Dim curKeys As New List(Of String)
            ' Each existing row's key is cells 0, 1 and 2 joined by "|"; for example "C.L.",
            ' "LEB", "1" gives "C.L.|LEB|1". These keys are compared with each region's key so
            ' existing pairs aren't added twice.
            For Each row As DataGridViewRow In dgvSectionStyles.Rows
                curKeys.Add(row.Cells(0).Value & "|" & row.Cells(1).Value & "|" & row.Cells(2).Value)
            Next

            Dim defBottomOmit As Boolean = False
            Dim defTopOmit As Boolean = False
            Dim respAns As Integer
            respAns = MessageBox.Show("Would you like to toggle on 'Default Bottom Omit'?", "Bottom Omit", MessageBoxButtons.YesNo)
            If respAns = DialogResult.Yes Then
                defBottomOmit = True
            End If
            respAns = MessageBox.Show("Would you like to toggle on 'Default Top Omit'?", "Top Omit", MessageBoxButtons.YesNo)
            If respAns = DialogResult.Yes Then
                defTopOmit = True
            End If


            For Each region As BELVETECSubRegion In GetRegionsFromModel(modelName)

                Dim curKey = region.GetRegionKey()
                If curKeys.Contains(curKey) = False Then

                    ' The third part of the region key fills the layer index cell, while both
                    ' codes come from the region's own properties.
                    Dim comps = curKey.Split("|")

                    dgvSectionStyles.Rows.Add("Blank")
                    Dim dgvRow As DataGridViewRow = dgvSectionStyles.Rows(dgvSectionStyles.RowCount - 1)
                    dgvRow.Cells(0).Value = region.Code1
                    dgvRow.Cells(1).Value = region.Code2
                    dgvRow.Cells(2).Value = comps(2)
                    Dim incStyleCBX As DataGridViewComboBoxCell = dgvRow.Cells(3)
                    Dim excStyleCBX As DataGridViewComboBoxCell = dgvRow.Cells(4)
                    BELVETECViewerSession.curSubStyles.popLineStylesDGVCombo(incStyleCBX)
                    BELVETECViewerSession.curSubStyles.popLineStylesDGVCombo(excStyleCBX)
                    dgvRow.Cells(3).Value = "Default"
                    dgvRow.Cells(4).Value = "Default_Omitted"

                    Dim clLayers As DataGridViewComboBoxCell = dgvRow.Cells(5)
                    BELVETECUtilities.PopulateCADLayersDGV(clLayers)
                    dgvRow.Cells(5).Value = "0"


                    dgvRow.Cells(6).Value = False


                    Dim resolveSurfaceCBX As DataGridViewComboBoxCell = dgvRow.Cells(7)
                    resolveSurfaceCBX.Items.Clear()
                    resolveSurfaceCBX.Items.Add("Sampled")
                    resolveSurfaceCBX.Items.Add("Design")


                    Dim resolveCBX As DataGridViewComboBoxCell = dgvRow.Cells(8)
                    resolveCBX.Items.Clear()
                    resolveCBX.Items.Add("Inner")
                    resolveCBX.Items.Add("Outer")
                    resolveCBX.Items.Add("Both")

                    dgvRow.Cells(7).Value = "Sampled"
                    dgvRow.Cells(8).Value = "Outer"
                    dgvRow.Cells(9).Value = 500
                    dgvRow.Cells(10).Value = defBottomOmit
                    dgvRow.Cells(11).Value = defTopOmit
                    dgvRow.Cells(12).Value = True

                    ' Adding the key here means that later regions with the same key in this pass
                    ' are skipped. Repeats across chainages therefore collapse to one row.
                    curKeys.Add(curKey)
                End If
            Next
        End If
    End Sub

    Private Sub chkOnlyProcessListed_CheckedChanged(sender As Object, e As EventArgs) Handles chkOnlyProcessListed.CheckedChanged
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.OnlyProcessListedCodePairs = chkOnlyProcessListed.Checked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds at most one DEFAULT row. It checks code 1 against "DEFAULT" exactly as written, across
    ''' every row.
    ''' </summary>
    Private Sub btnAddDef_Click(sender As Object, e As EventArgs) Handles btnAddDef.Click

        Dim defExists As Boolean = False
        For Each row As DataGridViewRow In dgvSectionStyles.Rows
            If row.Cells(0).Value = "DEFAULT" Then
                defExists = True
            End If
        Next

        If defExists = False Then
            Dim resp1 = "DEFAULT"
            Dim resp2 = "DEFAULT"
            ' Unlike the other add paths, the default row uses layer index "0" and turns both omit
            ' flags on without asking.
            Dim resp3 = "0"

            dgvSectionStyles.Rows.Add("Blank")
            Dim dgvRow As DataGridViewRow = dgvSectionStyles.Rows(dgvSectionStyles.RowCount - 1)
            dgvRow.Cells(0).Value = resp1
            dgvRow.Cells(1).Value = resp2
            dgvRow.Cells(2).Value = resp3
            Dim incStyleCBX As DataGridViewComboBoxCell = dgvRow.Cells(3)
            Dim excStyleCBX As DataGridViewComboBoxCell = dgvRow.Cells(4)
            BELVETECViewerSession.curSubStyles.popLineStylesDGVCombo(incStyleCBX)
            BELVETECViewerSession.curSubStyles.popLineStylesDGVCombo(excStyleCBX)
            dgvRow.Cells(3).Value = "Default"
            dgvRow.Cells(4).Value = "Default_Omitted"

            Dim clLayers As DataGridViewComboBoxCell = dgvRow.Cells(5)
            BELVETECUtilities.PopulateCADLayersDGV(clLayers)

            dgvRow.Cells(5).Value = "0"
            dgvRow.Cells(6).Value = False


            Dim resolveSurfaceCBX As DataGridViewComboBoxCell = dgvRow.Cells(7)
            resolveSurfaceCBX.Items.Clear()
            resolveSurfaceCBX.Items.Add("Sampled")
            resolveSurfaceCBX.Items.Add("Design")


            Dim resolveCBX As DataGridViewComboBoxCell = dgvRow.Cells(8)
            resolveCBX.Items.Clear()
            resolveCBX.Items.Add("Inner")
            resolveCBX.Items.Add("Outer")
            resolveCBX.Items.Add("Both")

            dgvRow.Cells(7).Value = "Sampled"
            dgvRow.Cells(8).Value = "Outer"
            dgvRow.Cells(9).Value = 500
            dgvRow.Cells(10).Value = True
            dgvRow.Cells(11).Value = True
            dgvRow.Cells(12).Value = True
        End If

    End Sub

    Private Sub chkAddTopBreaklinesForDisconnected_CheckedChanged(sender As Object, e As EventArgs) Handles chkAddTopBreaklinesForDisconnected.CheckedChanged
        ' Follows the same guard as the other option checkboxes: it writes only on user changes
        ' and only when a style is selected.
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.AddTopBreaklinesForDisconnectedSections = chkAddTopBreaklinesForDisconnected.Checked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handling DataError with an empty body stops the grid from showing its default error dialog,
    ''' for example when a combo cell's value is not among its items.
    ''' </summary>
    Private Sub dgvSectionStyles_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvSectionStyles.DataError

    End Sub
End Class
