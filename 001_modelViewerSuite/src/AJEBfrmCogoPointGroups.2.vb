' Edits the shared list of COGO point groups through one form. Picking a name in lstPointGroups
' loads that group into the controls with setToForm. Each edit to a name, condition, checkbox or
' surface field goes back through setFromForm. Closing the form saves every group to
' cogoPointGroups.dat. The handlers share pointGroupList, curPointGroup, pointList, tmpPoint and
' the loading flag. Code that changes controls itself must set loading to True first, or the
' change handlers would write a half-loaded form back into the group.
Imports ardLibraries.modPublics
Imports ardLibraries.TaggingManager
Imports ardLibraries.BELVETECPointGroupTagging.PGVars
Partial Public Class AJEBfrmCogoPointGroups
    Inherits System.Windows.Forms.Form

    Public WithEvents btnExportSHP As System.Windows.Forms.Button

    ''' <summary>
    ''' Toolspaces are updated first, then the groups are written, then the form closes. Every
    ''' close, not only one after edits, rewrites cogoPointGroups.dat in the data folder.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Call LANTERIXApi.Utilities.updateToolspaces()
        Call writePointGroups(zdat.filePaths.datafolder + "cogoPointGroups.dat")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Resets only the editor controls; curPointGroup and the list box are left alone. Resetting
    ''' text and checkboxes raises their TextChanged and CheckedChanged handlers, so callers set
    ''' loading first to stop those handlers from calling setFromForm on the group being replaced.
    ''' </summary>
    Private Sub clearForm()
        txtName.Text = ""
        dgvExcludeConditions.Rows.Clear()
        dgvIncludeConditions.Rows.Clear()
        dgvPointList.Rows.Clear()
        txtSurfaceName.Text = ""
        chkCreateSurface.Checked = False
        chkIncludeAllPoints.Checked = False
        chkUsePropertyList.Checked = False
    End Sub

    ''' <summary>
    ''' Rebuilds the list box from pointGroupList and skips groups whose name is empty. When nothing
    ''' is listed, the detail panels are disabled and the form is cleared. Clearing Items can raise
    ''' SelectedIndexChanged, which is why callers wrap this in loading = True.
    ''' </summary>
    Private Sub refreshList()
        Dim pointGroup As BELVETECCogoPointGroup
        lstPointGroups.Items.Clear()

        For Each pointGroup In pointGroupList
            If pointGroup.name <> "" Then
                lstPointGroups.Items.Add(pointGroup.name)
            End If
        Next

        If lstPointGroups.Items.Count = 0 Then
            grpDetails1.Enabled = False
            grpDetails2.Enabled = False
            grpTabs.Enabled = False
            grpPointVisibility.Enabled = False
            Call clearForm()
        End If
    End Sub

    ''' <summary>
    ''' Adds an include-condition row. The first combo cell lists property names, limited to the
    ''' group's own propertyList when chkUsePropertyList is checked. The second combo cell lists the
    ''' comparison types. The defaults "Number" and "Equals" must be values those lists contain.
    ''' setFromForm then stores the new row in the group at once. Any exception is swallowed.
    ''' </summary>
    Private Sub btnAddInclude_Click(sender As Object, e As EventArgs) Handles btnAddInclude.Click
        Try
            Dim r As DataGridViewRow
            Dim c1, c2 As DataGridViewComboBoxCell
            dgvIncludeConditions.Rows.Add()
            r = dgvIncludeConditions.Rows(dgvIncludeConditions.RowCount - 1)
            c1 = r.Cells(0)
            c2 = r.Cells(1)

            If chkUsePropertyList.Checked = True Then
                Call populateProperty(c1, curPointGroup.propertyList)
            Else
                Call populateProperty(c1)
            End If

            Call populateTypes(c2)

            r.Cells(0).Value = "Number"
            r.Cells(1).Value = "Equals"

            Call curPointGroup.setFromForm(Me)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The question is asked once, and each selected row is removed only on Yes. setFromForm runs
    ''' whatever the answer, so the group always matches the grid.
    ''' </summary>
    Private Sub btnDeleteInclude_Click(sender As Object, e As EventArgs) Handles btnDeleteInclude.Click
        Dim r As DataGridViewRow
        Dim d As String
        d = MessageBox.Show("Are you sure you want to delete selected entry?", "Delete Entry", MessageBoxButtons.YesNo)
        For Each r In dgvIncludeConditions.SelectedRows
            If d = DialogResult.Yes Then
                dgvIncludeConditions.Rows.Remove(r)
            End If
        Next
        Call curPointGroup.setFromForm(Me)
    End Sub

    'change code
    Private Sub overrideCode()
        ' Prompts for one new code and writes it to each selected point's pointDetails.code and
        ' codeString. Points that have a codeFormat then get their property values derived from
        ' that code. The collected points are passed to the group's update call. When
        ' IsStringTheoryLoaded() is False, the grid and survey strings are refreshed. The points
        ' file and point attributes are rewritten in all cases.
        If curPointGroup IsNot Nothing Then
            Try
                Dim a As Integer
                Dim r As DataGridViewRow
                Dim g As BELVETECCogoPoint
                Dim d, s As String
                Dim toUpdate As List(Of BELVETECCogoPoint) = New List(Of BELVETECCogoPoint)

                d = MessageBox.Show("Are you sure you want to override the code for selected COGO Points in this Point Group?", "Override Code COGO Points", MessageBoxButtons.YesNo)
                If d = DialogResult.Yes Then
                    s = InputBox("Enter new code:", "COGO Points")
                    If dgvPointList.SelectedRows.Count > 1 Then

                        ' Walks every grid row by index and tests Selected, rather than using
                        ' SelectedRows, so points are gathered in grid order. returnCOGOPoint maps
                        ' each row back to its point object.
                        For a = 0 To dgvPointList.Rows.Count - 1
                            r = dgvPointList.Rows.Item(a)
                            If r.Selected = True Then
                                g = curPointGroup.returnCOGOPoint(r)
                                g.pointDetails.code = s
                                g.codeString = s
                                ' Skipped when the point has no codeFormat, in which case only the
                                ' code strings change.
                                If g.codeFormat IsNot Nothing Then
                                    g.codeFormat.setPropertyValuesFromCode(g.pointDetails.code, g)
                                End If
                                toUpdate.Add(g)
                            End If
                        Next

                    End If

                    curPointGroup.updatePointsToCivil3D(toUpdate)

                    If IsStringTheoryLoaded() = False Then
                        Call curPointGroup.update(dgvPointList)
                        Call updateSurveyStrings()
                    End If
                    Call writePoints(zdat.filePaths.datafolder + "cogoPoints.dat")

                    Call updatePointAttributes()

                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' For a group whose flag is set, the name, surface, visibility, tabs 1 and 2, both extra group
    ''' boxes and the delete menu are locked. Otherwise all of them are enabled. Nothing happens
    ''' when no group is current. The tab indexes require at least three tab pages.
    ''' </summary>
    Private Sub setupInterface()
        If curPointGroup Is Nothing = False Then
            If curPointGroup.isCivil3D = True Then
                grpDetails2.Enabled = False
                chkCreateSurface.Enabled = False
                grpPointVisibility.Enabled = False
                grpTabs.TabPages(1).Enabled = False
                grpTabs.TabPages(2).Enabled = False
                GroupBox3.Enabled = False
                GroupBox4.Enabled = False
                DeleteToolStripMenuItem.Enabled = False
                txtName.Enabled = False
            Else
                grpDetails2.Enabled = True
                chkCreateSurface.Enabled = True
                grpPointVisibility.Enabled = True
                grpTabs.TabPages(1).Enabled = True
                grpTabs.TabPages(2).Enabled = True
                GroupBox3.Enabled = True
                GroupBox4.Enabled = True
                txtName.Enabled = True
                DeleteToolStripMenuItem.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Load runs in a set order. DPI scaling comes first, then translation and core properties
    ''' under loading = True. Only when IsStringTheoryLoaded() is False are the groups read from
    ''' file and the file formats filled in. loading is cleared before SelectedIndex is set, so the
    ''' selection handler does the first real load into the form.
    ''' </summary>
    Private Sub AJEBfrmCogoPointGroups_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lstPointGroups.Height = ardLibraries.AJEBDPIScaling.ScaleValue(482)
        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)
        ardLibraries.AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)
        loading = True
        Call belvetecTrans.evaluateForm(Me)
        Call BELVETECCogoPointUtilities.setupCoreProperties()
        If IsStringTheoryLoaded() = False Then
            Call readPointGroups(zdat.filePaths.datafolder + "cogoPointGroups.dat")

            Call BELVETECCogoPointUtilities.populateFileFormats(cboFileFormat)

            ' Groups are recalculated only below 10000 points: 9999 points refreshes every group,
            ' 10000 skips them all.
            If pointList.Count < 10000 Then
                Dim pointGroup As BELVETECCogoPointGroup
                For Each pointGroup In pointGroupList
                    pointGroup.update()
                Next
            End If
        End If


        Try
            ' An empty fileFormats list throws here, and the exception is swallowed, leaving the
            ' combo text unchanged.
            cboFileFormat.Text = fileFormats(0).name
        Catch ex As Exception

        End Try

        Call refreshList()
        loading = False
        Try
            ' With an empty list, setting index 0 throws and is ignored. With at least one group,
            ' this selection fires lstPointGroups_SelectedIndexChanged.
            lstPointGroups.SelectedIndex = 0
        Catch ex As Exception

        End Try
        ' tmpPoint gets a clone of the first point style. Its property list is then replaced by
        ' the current group's list and named after the group. A missing style or a null
        ' curPointGroup ends this block silently.
        Dim style As BELVETECCogoPointStyle
        Try
            style = cogoPointStyles.Item(0)
            tmpPoint.style = style.clone
            tmpPoint.style.propertyList.Clear()
            tmpPoint.style.propertyList = curPointGroup.propertyList
            tmpPoint.style.propertyListName = txtName.Text
        Catch ex As Exception

        End Try

        ' For example, 12 grid rows in group "Kerbs" that holds 3 survey strings give "12 points
        ' in Kerbs (Contains 3 Survey Strings)".
        lblTotalPoints.Text = "Total points: " & pointList.Count
        If dgvPointList.Rows.Count > 0 Then
            lblTotalPointsPG.Text = dgvPointList.Rows.Count & " points in " & txtName.Text
        Else
            lblTotalPointsPG.Text = ""
        End If
        If curPointGroup Is Nothing = False Then
            If curPointGroup.surveyStringsList.Count > 0 Then
                lblTotalPointsPG.Text &= " (Contains " & curPointGroup.surveyStringsList.Count & " Survey Strings)"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Renames the current group to a name made unique by the manager, which excludes the group
    ''' itself through its GUID. The list is rebuilt under loading so the rebuild does not reload
    ''' the form. The text box keeps what was typed, even when the stored name differs.
    ''' </summary>
    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        If loading = True Then Exit Sub
        If txtName.Text <> "" Then
            curPointGroup.name = BELVETECCogoPointManager.setUniqueNamePointGroup(txtName.Text, curPointGroup.GUID)
            loading = True
            Call refreshList()
            loading = False
        End If
    End Sub

    ''' <summary>
    ''' Creates a group, appends it to pointGroupList, and names it uniquely starting from "Unnamed
    ''' Point Group". The whole step runs under loading, so clearing and rebuilding the list and
    ''' calling setToForm do not fire the edit handlers. The list does not select the new entry.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        loading = True
        Call clearForm()
        lstPointGroups.Items.Clear()
        curPointGroup = New BELVETECCogoPointGroup
        pointGroupList.Add(curPointGroup)
        grpDetails1.Enabled = True
        grpTabs.Enabled = True
        grpDetails2.Enabled = True
        grpPointVisibility.Enabled = True
        curPointGroup.name = BELVETECCogoPointManager.setUniqueNamePointGroup("Unnamed Point Group", curPointGroup.GUID)
        txtName.Text = curPointGroup.name
        txtSurfaceName.Text = "Unnamed Surface"

        Dim style As BELVETECCogoPointStyle
        Try
            style = cogoPointStyles.Item(0)
            ' Repeats the tmpPoint style setup from Load so tmpPoint follows the new group's
            ' property list.
            tmpPoint.style = style.clone
            tmpPoint.style.propertyList.Clear()
            tmpPoint.style.propertyList = curPointGroup.propertyList
            tmpPoint.style.propertyListName = txtName.Text
        Catch ex As Exception

        End Try

        Call refreshList()
        Call curPointGroup.setToForm(Me)
        Call setupInterface()
        loading = False
    End Sub

    ''' <summary>
    ''' The group to delete is found by the text of the selected item. curPointGroup is cleared
    ''' before the list is rebuilt, and then index 0 is selected with loading off, so the first
    ''' remaining group is loaded. With nothing selected, SelectedItem is Nothing and the exception
    ''' is swallowed.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim a As Integer
        Dim g2 As BELVETECCogoPointGroup
        Try
            a = MessageBox.Show("Are you sure you want to delete " & lstPointGroups.SelectedItem.ToString() & "?", "Delete Point Group", MessageBoxButtons.YesNo)
            If a = DialogResult.Yes Then
                g2 = BELVETECCogoPointManager.returnPointGroup(lstPointGroups.SelectedItem.ToString())
                pointGroupList.Remove(g2)
                curPointGroup = Nothing
                loading = True
                Call refreshList()
                loading = False
                Try
                    lstPointGroups.SelectedIndex = 0
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Loads the chosen group. The steps are: clear the form, look the group up by name, enable the
    ''' panels, push its values with setToForm, apply the lock rules, rebuild tmpPoint's style, fill
    ''' the point grid with update, then refresh survey strings and the labels. loading is reset in
    ''' both the success and catch paths, so a failure does not leave every handler muted.
    ''' </summary>
    Private Sub lstPointGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPointGroups.SelectedIndexChanged
        If loading = True Then Exit Sub

        Try
            loading = True
            Call clearForm()
            curPointGroup = returnPointGroup(lstPointGroups.SelectedItem.ToString())
            If curPointGroup Is Nothing = False Then
                grpDetails1.Enabled = True
                grpTabs.Enabled = True
                grpDetails2.Enabled = True
                grpPointVisibility.Enabled = True
                Call curPointGroup.setToForm(Me)
                Call setupInterface()

                Dim style As BELVETECCogoPointStyle
                Try
                    style = cogoPointStyles.Item(0)
                    tmpPoint.style = style.clone
                    tmpPoint.style.propertyList.Clear()
                    tmpPoint.style.propertyList = curPointGroup.propertyList
                    tmpPoint.style.propertyListName = txtName.Text
                Catch ex As Exception

                End Try
                ' Fills dgvPointList with the group's points; the point counts in the labels below
                ' are read from this grid.
                Call curPointGroup.update(dgvPointList)

                If IsStringTheoryLoaded() = False Then
                    If curPointGroup.surveyStringsList.Count > 0 Then

                        Call updateSurveyStrings()
                    End If
                End If
                lblTotalPoints.Text = "Total points: " & pointList.Count
                If dgvPointList.Rows.Count > 0 Then
                    lblTotalPointsPG.Text = dgvPointList.Rows.Count & " points in " & txtName.Text
                Else
                    lblTotalPointsPG.Text = ""
                End If

                If curPointGroup.surveyStringsList.Count > 0 Then
                    lblTotalPointsPG.Text &= " (Contains " & curPointGroup.surveyStringsList.Count & " Survey Strings)"
                End If
            End If
            loading = False
        Catch ex As Exception
            loading = False
        End Try
    End Sub

    ''' <summary>
    ''' Each finished cell edit writes the whole form back into the group. Edits made while loading
    ''' are ignored.
    ''' </summary>
    Private Sub dgvIncludeConditions_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvIncludeConditions.CellEndEdit
        If loading = True Then Exit Sub
        If curPointGroup IsNot Nothing Then
            Call curPointGroup.setFromForm(Me)

        End If
    End Sub

    Private Sub dgvExcludeConditions_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvExcludeConditions.CellEndEdit
        If loading = True Then Exit Sub
        If curPointGroup IsNot Nothing Then
            Call curPointGroup.setFromForm(Me)
        End If
    End Sub

    ''' <summary>
    ''' Same as the include case but for exclude conditions. This one has no exception handling, so
    ''' a null curPointGroup raises an error.
    ''' </summary>
    Private Sub btnAddExclude_Click(sender As Object, e As EventArgs) Handles btnAddExclude.Click
        Dim r As DataGridViewRow
        Dim c1, c2 As DataGridViewComboBoxCell
        dgvExcludeConditions.Rows.Add()
        r = dgvExcludeConditions.Rows(dgvExcludeConditions.RowCount - 1)
        c1 = r.Cells(0)
        c2 = r.Cells(1)

        If chkUsePropertyList.Checked = True Then
            Call populateProperty(c1, curPointGroup.propertyList)
        Else
            Call populateProperty(c1)
        End If

        Call populateTypes(c2)

        r.Cells(0).Value = "Number"
        r.Cells(1).Value = "Equals"
        Call curPointGroup.setFromForm(Me)

    End Sub

    ''' <summary>
    ''' As with include deletion, setFromForm runs even when the user answers No.
    ''' </summary>
    Private Sub btnDeleteExclude_Click(sender As Object, e As EventArgs) Handles btnDeleteExclude.Click
        Dim r As DataGridViewRow
        Dim d As String
        d = MessageBox.Show("Are you sure you want to delete selected entry?", "Delete Entry", MessageBoxButtons.YesNo)
        For Each r In dgvExcludeConditions.SelectedRows
            If d = DialogResult.Yes Then
                dgvExcludeConditions.Rows.Remove(r)
            End If
        Next

        Call curPointGroup.setFromForm(Me)
    End Sub


    Private Sub dgvIncludeConditions_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvIncludeConditions.CellContentClick

    End Sub

    Private Sub dgvIncludeConditions_CellErrorTextChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvIncludeConditions.CellErrorTextChanged

    End Sub

    Private Sub dgvIncludeConditions_CellErrorTextNeeded(sender As Object, e As DataGridViewCellErrorTextNeededEventArgs) Handles dgvIncludeConditions.CellErrorTextNeeded

    End Sub

    ''' <summary>
    ''' These handlers all sync the whole form into the current group, are muted while loading, and
    ''' do nothing when no group is current.
    ''' </summary>
    Private Sub chkCreateSurface_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateSurface.CheckedChanged
        If loading = True Then Exit Sub
        If curPointGroup IsNot Nothing Then
            Call curPointGroup.setFromForm(Me)
        End If
    End Sub

    Private Sub txtSurfaceName_TextChanged(sender As Object, e As EventArgs) Handles txtSurfaceName.TextChanged
        If loading = True Then Exit Sub
        If curPointGroup IsNot Nothing Then
            Call curPointGroup.setFromForm(Me)
        End If
    End Sub

    Private Sub chkIncludeAllPoints_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeAllPoints.CheckedChanged
        If loading = True Then Exit Sub
        If curPointGroup IsNot Nothing Then
            Call curPointGroup.setFromForm(Me)
        End If
    End Sub


End Class
