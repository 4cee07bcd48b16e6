' Provides a dialog for editing the shared list of marking overrides held by
' BELVETECVisMarkingOverrideManager. On load it reads that list and shows the override names in
' lstOverrides. Selecting a name looks up that override and copies its values into the detail
' controls with setToForm, and each later edit is pushed straight back into it with setFromForm.
' The loading flag stops those change handlers from writing while code is filling the controls.
' Nothing is stored until Close, which saves the on/off choice and calls write.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports ardLibraries

Public Class AJEBfrmVisMarkingOverride
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The override shown in the detail controls; every change handler writes into this object, so
    ''' it has to be set before loading is cleared.
    ''' </summary>
    Public curOverride As BELVETECVisMarkingOverride
    ''' <summary>
    ''' True while code fills controls; each detail handler checks it and skips setFromForm, so
    ''' programmatic updates are not copied back into curOverride.
    ''' </summary>
    Dim loading As Boolean = True

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Only this button persists anything; edits made earlier live only in the in-memory
        ' override objects until write runs.
        BELVETECVisMarkingOverrideManager.applyOverrides = rdoOn.Checked
        BELVETECVisMarkingOverrideManager.write()
        Me.Close()
    End Sub

    Private Sub AJEBfrmVisMarkingOverride_Load(sender As Object, e As EventArgs) Handles Me.Load
        lstOverrides.Height = AJEBDPIScaling.ScaleValue(347)
        AJEBDPIScaling.RescaleButtonImages(Me)

        BELVETECUtilities.PopulateAlignmentListCombo(cboSearchAlignment, False)
        BELVETECUtilities.PopulateLineMarkingStylesCombo(cboStyle1, False)
        BELVETECUtilities.PopulateLineMarkingStylesCombo(cboStyle2, False)

        ' Reset so the list rebuild and first selection below do not write the controls back into
        ' an override.
        loading = True

        BELVETECVisMarkingOverrideManager.read()
        refreshList()

        Try
            ' Setting the index fires lstOverrides_SelectedIndexChanged, which loads the first
            ' override into the controls; with an empty list the assignment throws and is ignored,
            ' leaving grpDetails disabled by refreshList.
            lstOverrides.SelectedIndex = 0
        Catch ex As Exception

        End Try


        rdoOn.Checked = BELVETECVisMarkingOverrideManager.applyOverrides

        'apply translations
        belvetecTrans.evaluateForm(Me, True)

        ' Cleared last so translated control text is not treated as a user edit.
        loading = False
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        loading = True

        ' The override joins the manager list before it is named, and curOverride points at it so
        ' later edits reach it even though it is not selected in the list box.
        curOverride = New BELVETECVisMarkingOverride
        BELVETECVisMarkingOverrideManager.markingOverridesList.Add(curOverride)
        grpDetails.Enabled = True

        curOverride.name = BELVETECVisMarkingOverrideManager.setUniqueName("Unnamed Override", curOverride.guid)
        ' Set while loading is True, so txtName_TextChanged does not rename it a second time.
        txtName.Text = curOverride.name

        refreshList()

        loading = False
    End Sub

    ''' <summary>
    ''' Rebuilds the list box from the manager list in order, showing names only; it disables the
    ''' details when empty but never re-enables them, which callers do.
    ''' </summary>
    Private Sub refreshList()
        loading = True
        lstOverrides.Items.Clear()

        For Each overrideItem As BELVETECVisMarkingOverride In BELVETECVisMarkingOverrideManager.markingOverridesList
            lstOverrides.Items.Add(overrideItem.name)
        Next

        If lstOverrides.Items.Count = 0 Then
            grpDetails.Enabled = False
        End If

        loading = False
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            ' Any failure, such as no selected item, ends the handler silently through the outer
            ' Catch.
            Dim res As Integer = MessageBox.Show("Are you sure you want to delete " & lstOverrides.SelectedItem.ToString & "?", "Delete Marking Override",
                                              MessageBoxButtons.YesNo)
            If res = vbYes Then
                ' Overrides are found by their displayed name, which relies on setUniqueName
                ' keeping names distinct; this local shadows the form's curOverride field.
                Dim curOverride As BELVETECVisMarkingOverride = BELVETECVisMarkingOverrideManager.returnOverride(lstOverrides.SelectedItem.ToString)

                BELVETECVisMarkingOverrideManager.markingOverridesList.Remove(curOverride)

                refreshList()
                Try
                    lstOverrides.SelectedIndex = 0
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        If loading = False Then
            ' Runs on each keystroke; setUniqueName returns the name actually stored, and the list
            ' is rebuilt to show it.
            curOverride.name = BELVETECVisMarkingOverrideManager.setUniqueName(txtName.Text, curOverride.guid)
            refreshList()
        End If
    End Sub

    Private Sub cboSearchAlignment_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSearchAlignment.SelectedIndexChanged
        If loading = False Then
            curOverride.setFromForm(Me)
        End If
    End Sub

    Private Sub txtSearchLeft_TextChanged(sender As Object, e As EventArgs) Handles txtSearchLeft.TextChanged
        If loading = False Then
            curOverride.setFromForm(Me)
        End If
    End Sub

    Private Sub txtSearchRight_TextChanged(sender As Object, e As EventArgs) Handles txtSearchRight.TextChanged
        If loading = False Then
            curOverride.setFromForm(Me)
        End If
    End Sub

    Private Sub txtStartChainage_TextChanged(sender As Object, e As EventArgs) Handles txtStartChainage.TextChanged
        If loading = False Then
            ' Non-numeric input, e.g. "a", becomes "0"; that assignment raises this handler again,
            ' which passes the check and stores the value before this call also stores it.
            If Not IsNumeric(txtStartChainage.Text) Then txtStartChainage.Text = 0

            curOverride.setFromForm(Me)
        End If
    End Sub

    Private Sub txtEndChainage_TextChanged(sender As Object, e As EventArgs) Handles txtEndChainage.TextChanged
        If loading = False Then
            ' Same handling as the start chainage, but invalid text falls back to 1000.
            If Not IsNumeric(txtEndChainage.Text) Then txtEndChainage.Text = 1000

            curOverride.setFromForm(Me)
        End If
    End Sub

    Private Sub chkOverride1_CheckedChanged(sender As Object, e As EventArgs) Handles chkOverride1.CheckedChanged
        If loading = False Then
            curOverride.setFromForm(Me)
        End If
    End Sub

    Private Sub cboStyle1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStyle1.SelectedIndexChanged
        If loading = False Then
            curOverride.setFromForm(Me)
        End If
    End Sub

    Private Sub txtOffset1_TextChanged(sender As Object, e As EventArgs) Handles txtOffset1.TextChanged
        If loading = False Then
            curOverride.setFromForm(Me)
        End If
    End Sub

    Private Sub chkOverride2_CheckedChanged(sender As Object, e As EventArgs) Handles chkOverride2.CheckedChanged
        If loading = False Then
            curOverride.setFromForm(Me)
        End If
    End Sub

    Private Sub cboStyle2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStyle2.SelectedIndexChanged
        If loading = False Then
            curOverride.setFromForm(Me)
        End If
    End Sub

    Private Sub txtOffset2_TextChanged(sender As Object, e As EventArgs) Handles txtOffset2.TextChanged
        If loading = False Then
            curOverride.setFromForm(Me)
        End If
    End Sub

    Private Sub btnPickPoint_Click(sender As Object, e As EventArgs) Handles btnPickPoint.Click
        ' Assigning Text raises txtStartChainage_TextChanged, which validates the picked value and
        ' stores it when not loading.
        txtStartChainage.Text = BELVETECUtilities.pickChainage(cboSearchAlignment.Text)

    End Sub

    Private Sub btnPickPoint2_Click(sender As Object, e As EventArgs) Handles btnPickPoint2.Click
        txtEndChainage.Text = BELVETECUtilities.pickChainage(cboSearchAlignment.Text)
    End Sub

    Private Sub lstOverrides_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstOverrides.SelectedIndexChanged
        loading = True

        Try
            ' An error here, such as no selection, lands in the Catch, which clears loading.
            curOverride = BELVETECVisMarkingOverrideManager.returnOverride(lstOverrides.SelectedItem.ToString)
            curOverride.setToForm(Me)

            If Not curOverride Is Nothing Then
                grpDetails.Enabled = True
            End If
        Catch ex As Exception
            loading = False
        End Try

        loading = False
    End Sub

    ''' <summary>
    ''' Keeps the two radio buttons opposite; the choice is saved only on Close.
    ''' </summary>
    Private Sub rdoOn_CheckedChanged(sender As Object, e As EventArgs) Handles rdoOn.CheckedChanged
        If rdoOn.Checked Then
            rdoOff.Checked = False
        Else
            rdoOff.Checked = True
        End If
    End Sub

    Private Sub btnShowSightTables1_Click(sender As Object, e As EventArgs) Handles btnShowSightTables1.Click
        Dim curStyle As String = cboStyle1.Text
        ' The style editor may change the style list, so the combo is refilled afterwards and the
        ' earlier style text is put back, which can raise cboStyle1_SelectedIndexChanged.
        Dim vfrm As New AJEbfrmVisLMStyle
        vfrm.Init(curStyle)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(vfrm)

        ARDLineMarkingStyle.PopulateLMStyles(cboStyle1)

        cboStyle1.Text = curStyle
    End Sub

    Private Sub btnShowSightTables2_Click(sender As Object, e As EventArgs) Handles btnShowSightTables2.Click
        ' Same flow as the first style button, for the second override style.
        Dim curStyle As String = cboStyle2.Text
        Dim vfrm As New AJEbfrmVisLMStyle
        vfrm.Init(curStyle)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(vfrm)

        ARDLineMarkingStyle.PopulateLMStyles(cboStyle2)

        cboStyle2.Text = curStyle
    End Sub

    ''' <summary>
    ''' Opens the help page for this dialog when the title-bar help button is pressed.
    ''' </summary>
    Private Sub AJEBfrmVisMarkingOverride_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/MarkingOverrides/MarkingOverrides.htm")
    End Sub
End Class
