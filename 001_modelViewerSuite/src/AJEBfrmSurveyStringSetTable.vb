' A Windows Forms dialog for editing the survey string set tables that
' BELVETECSurveyStringSetTableManager holds, each table being a named grid of codes with layer and
' template settings. On load it updates the Civil 3D point groups, reads the tables from the data
' folder file and lists their names. Selecting a name copies the grid back into the outgoing table
' with setFromForm, writes the file, and then shows the chosen table with setToForm. Closing saves
' the same way, reloads survey line styles on each point group, updates it, and writes the point
' group file.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports ardLibraries

Public Class AJEBfrmSurveyStringSetTable
    ''' <summary>
    ''' The table the details group is showing and that setFromForm writes into; it is Nothing until
    ''' a table is selected or added.
    ''' </summary>
    Public curSurveyStringSet As BELVETECSurveyStringSetTable
    ''' <summary>
    ''' True while the code itself refills the list or name box, so the selection and text handlers
    ''' do not save or rename on changes the code made.
    ''' </summary>
    Dim loading As Boolean = True
    ''' <summary>
    ''' Clears only the controls; curSurveyStringSet keeps pointing at its table.
    ''' </summary>
    Private Sub clearForm()
        Me.dgvStringList.Rows.Clear()
        Me.txtName.Clear()
    End Sub

    Private Sub AJEBfrmSurveyStringSetTable_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.lstTables.Height = AJEBDPIScaling.ScaleValue(332)
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)

        belvetecTrans.evaluateForm(Me, True)

        loading = True
        'make sure point groups are updated to obtain updated point codes before populating values
        For Each pg As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
            ' Only Civil 3D point groups are updated here; the rest keep their current state.
            If pg.isCivil3D Then
                pg.update(Nothing, False)
            End If
        Next
        ' The tables are read before refreshList so the list shows what is stored in the file.
        BELVETECSurveyStringSetTableManager.read(zdat.filePaths.datafolder + "surveyStringsSets.dat")
        If Not BELVETECCogoPointManager.layersChecked Then
            BELVETECCogoPointUtilities.checkLayersExist(True)
        End If

        refreshList()
        ' Selecting index 0 raises SelectedIndexChanged, which loads the first table; on an empty
        ' list the assignment throws and the exception is swallowed.
        Try
            Me.lstTables.SelectedIndex = 0
        Catch ex As Exception
        End Try
        loading = False
    End Sub
    ''' <summary>
    ''' Rebuilds the names from the manager's list and always leaves loading False on exit, even
    ''' when the caller had set it True.
    ''' </summary>
    Private Sub refreshList()
        loading = True
        lstTables.Items.Clear()
        For Each table As BELVETECSurveyStringSetTable In BELVETECSurveyStringSetTableManager.surveyStringSetTableList
            lstTables.Items.Add(table.Name)
        Next
        ' With no tables left, the details group is disabled so nothing can be edited without a
        ' current table.
        If lstTables.Items.Count = 0 Then
            grpDetails.Enabled = False
            Me.clearForm()
        End If
        loading = False
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Copies pending grid edits into the current table before the write, or they would be
        ' missing from the file.
        If curSurveyStringSet IsNot Nothing Then curSurveyStringSet.setFromForm(Me)
        BELVETECSurveyStringSetTableManager.write(zdat.filePaths.datafolder + "surveyStringsSets.dat")
        For Each pointGroup As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
            ' AutoCAD runtime errors are caught per group so one failing group does not stop the
            ' rest from updating.
            Try
                pointGroup.reloadSurveyLineStyles()
                pointGroup.update(Nothing, True)
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
            End Try
        Next
        LANTERIXApi.Utilities.updateToolspaces()
        BELVETECCogoPointManager.writePointGroups(zdat.filePaths.datafolder + "cogoPointGroups.dat", False)
        Me.Close()
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        loading = True
        lstTables.Items.Clear()
        Me.clearForm()
        ' The new table goes into the manager's list at once, so the next write saves it even if
        ' it is never edited.
        curSurveyStringSet = New BELVETECSurveyStringSetTable()
        BELVETECSurveyStringSetTableManager.surveyStringSetTableList.Add(curSurveyStringSet)
        grpDetails.Enabled = True
        ' Passing the table's own GUID lets the unique-name check skip this table when it looks
        ' for clashes.
        curSurveyStringSet.Name = BELVETECSurveyStringSetTableManager.setUniqueNameCodeSet("Unnamed String Set", curSurveyStringSet.GUID)
        ' loading is still True here, so this assignment does not trigger a rename through
        ' txtName_TextChanged.
        Me.txtName.Text = curSurveyStringSet.Name
        refreshList()
        loading = False
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            Dim msgBoxResult As Integer = MessageBox.Show("Are you sure you want to delete " & lstTables.SelectedItem.ToString & "?", "Delete String Set", MessageBoxButtons.YesNo)
            If msgBoxResult = vbYes Then
                ' Tables are found by their displayed name, which setUniqueNameCodeSet keeps
                ' distinct.
                Dim curCodeSet As BELVETECSurveyStringSetTable = BELVETECSurveyStringSetTableManager.returnStringSet(lstTables.SelectedItem.ToString)
                ' The table is removed only from memory; the file changes on the next write, at
                ' close or on a selection change.
                BELVETECSurveyStringSetTableManager.surveyStringSetTableList.Remove(curCodeSet)
                refreshList()
                Try
                    Me.lstTables.SelectedIndex = 0
                Catch e1 As Exception
                End Try
            End If
        Catch e1 As Autodesk.AutoCAD.Runtime.Exception
        End Try
    End Sub
    Private Sub lstTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTables.SelectedIndexChanged
        ' Only a change made by the user saves the outgoing table, and it rewrites the whole data
        ' file each time.
        If Not loading Then
            If curSurveyStringSet IsNot Nothing Then
                curSurveyStringSet.setFromForm(Me)
                BELVETECSurveyStringSetTableManager.write(zdat.filePaths.datafolder + "surveyStringsSets.dat")
            End If
        End If
        ' Kept True while setToForm fills the controls, so filling txtName does not rename the
        ' table.
        loading = True
        Try
            If lstTables.SelectedItem.ToString <> "" Then
                clearForm()
                curSurveyStringSet = BELVETECSurveyStringSetTableManager.returnStringSet(lstTables.SelectedItem.ToString)
                If curSurveyStringSet IsNot Nothing Then
                    Me.grpDetails.Enabled = True
                    curSurveyStringSet.setToForm(Me)
                End If
            End If
        Catch e1 As Autodesk.AutoCAD.Runtime.Exception
            loading = False
            debugPrintException(e1)
        End Try
        loading = False
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        If Not loading Then
            ' Every keystroke renames the current table, and an emptied box is ignored, so a name
            ' is never blanked by typing.
            If txtName.Text <> "" Then
                ' The name stored may differ from the typed text when setUniqueNameCodeSet adjusts
                ' it for uniqueness.
                curSurveyStringSet.Name = BELVETECSurveyStringSetTableManager.setUniqueNameCodeSet(txtName.Text, curSurveyStringSet.GUID)
                refreshList()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the manager's tables to the common folder rather than the data folder; No and Cancel
    ''' both leave without writing.
    ''' </summary>
    Private Sub btnSetGlobal_Click(sender As Object, e As EventArgs) Handles btnSetGlobal.Click
        Dim msgBoxResult As Integer = MessageBox.Show("Are you sure you want to set these tables as global/default?", "Set String Tables As Global", MessageBoxButtons.YesNoCancel)
        If msgBoxResult = vbNo Then
            Exit Sub
        ElseIf msgBoxResult = vbCancel Then
            Exit Sub
        ElseIf msgBoxResult = vbYes Then
            BELVETECSurveyStringSetTableManager.write(zdat.filePaths.commonFolder + "surveyStringsSets.dat")
        End If
    End Sub

    ''' <summary>
    ''' Handling the event, even with an empty body, stops the grid from showing its default error
    ''' dialog, for instance when a combo cell holds a layer that is not in its item list.
    ''' </summary>
    Private Sub dgvStringList_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvStringList.DataError

    End Sub

    ''' <summary>
    ''' Columns: 0 code, 1 and 2 flags set True, 3 2D layer, 4 flag set False, 5 3D layer, 6
    ''' template.
    ''' </summary>
    Private Sub btnAddStringEntry_Click(sender As Object, e As EventArgs) Handles btnAddStringEntry.Click
        dgvStringList.Rows.Add()
        Dim row As DataGridViewRow = dgvStringList.Rows(dgvStringList.RowCount - 1)

        Dim layerCell2d As DataGridViewComboBoxCell = row.Cells(3)
        Dim layerCell3d As DataGridViewComboBoxCell = row.Cells(5)
        Dim templateCell As DataGridViewComboBoxCell = row.Cells(6)
        ' The combo cells are filled before any value is set, so an assigned layer or template can
        ' match an item.
        BELVETECUtilities.PopulateCADLayersDGV(layerCell2d)
        BELVETECUtilities.PopulateCADLayersDGV(layerCell3d)
        BELVETECUtilities.PopulateLANTERIXTemplatesDGV(templateCell)

        ' The row already exists, so cancelling the prompt leaves a row with an empty code.
        Dim newCodeName As String = InputBox("Enter Code name: ", "Code", "")
        row.Cells(0).Value = newCodeName
        row.Cells(1).Value = True
        row.Cells(2).Value = True
        row.Cells(4).Value = False

        ' Copies the grid into the current table at once, so the new row is kept when the
        ' selection changes or the form closes.
        curSurveyStringSet.setFromForm(Me)
    End Sub

    Private Sub btnDeleteStringEntry_Click(sender As Object, e As EventArgs) Handles btnDeleteStringEntry.Click
        Dim msgBoxResult As String = MessageBox.Show("Are you sure you want to delete selected items?", "Delete Selected", MessageBoxButtons.YesNo)
        If msgBoxResult = vbYes Then
            For Each row As DataGridViewRow In dgvStringList.SelectedRows
                dgvStringList.Rows.Remove(row)
            Next
        End If
        ' Runs whether or not rows were removed, so the table matches the grid in either case.
        curSurveyStringSet.setFromForm(Me)
    End Sub

    ''' <summary>
    ''' A code counts as present if a row holds it alone or with a trailing asterisk: "EP" matches
    ''' "EP" or "EP*" but not "EP1".
    ''' </summary>
    Private Function doesCodeExist(code As String) As Boolean
        Try
            For Each row As DataGridViewRow In dgvStringList.Rows
                If row.Cells(0).Value = code Or row.Cells(0).Value = code & "*" Then
                    Return True
                End If
            Next
        Catch e1 As Autodesk.AutoCAD.Runtime.Exception
        End Try
        Return False
    End Function
    Private Sub btnAddFromCodeSet_Click(sender As Object, e As EventArgs) Handles btnAddFromCodeSet.Click
        Dim msgBoxResult As String = MessageBox.Show("Are you sure you want to populate entries by referencing a Code Set?", "Code Set", MessageBoxButtons.YesNo)
        If msgBoxResult = vbYes Then
            Dim selectCodeSet As New AJEBfrmSelectCodeSetTable
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(selectCodeSet)
            ' The dialog is modal, so its combo text can be read here; empty text means no code
            ' set was chosen.
            If selectCodeSet.cboCodeSets.Text <> "" Then
                Dim selectedCodeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(selectCodeSet.cboCodeSets.Text)
                If selectedCodeSet IsNot Nothing Then
                    For Each entry As BELVETECPointCodeSetEntry In selectedCodeSet.codeList
                        ' Codes already in the grid are skipped, so running the import twice adds
                        ' no duplicates.
                        If Not doesCodeExist(entry.code) Then
                            dgvStringList.Rows.Add()
                            Dim row As DataGridViewRow = dgvStringList.Rows(dgvStringList.RowCount - 1)
                            Dim layerCell2d As DataGridViewComboBoxCell = row.Cells(3)
                            Dim layerCell3d As DataGridViewComboBoxCell = row.Cells(5)
                            Dim templateCell As DataGridViewComboBoxCell = row.Cells(6)
                            BELVETECUtilities.PopulateCADLayersDGV(layerCell2d)
                            BELVETECUtilities.PopulateCADLayersDGV(layerCell3d)
                            BELVETECUtilities.PopulateLANTERIXTemplatesDGV(templateCell)

                            row.Cells(0).Value = entry.code
                            row.Cells(1).Value = True
                            row.Cells(2).Value = True
                            ' The entry's one layer fills both the 2D and the 3D layer columns.
                            row.Cells(3).Value = entry.layer
                            row.Cells(4).Value = False
                            row.Cells(5).Value = entry.layer
                        End If
                    Next
                    curSurveyStringSet.setFromForm(Me)
                End If
            End If
        End If
    End Sub

    Private Sub btnPasteFromC3D_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub btnStringerSTBImport_Click(sender As Object, e As EventArgs) Handles btnStringerSTBImport.Click
        OpenFileDialog1.Filter = "Stringer SDB (*.sdb*)|*.sdb"
        ' Cleared so the dialog does not open with the previous file name already filled in.
        OpenFileDialog1.FileName = ""
        Dim disRes As DialogResult = OpenFileDialog1.ShowDialog
        If disRes = DialogResult.OK Then
            ' The import writes straight into the grid; setFromForm then copies the result into
            ' the current table.
            BELVETECCogoPointUtilities.importSTBStringerStringTable(dgvStringList, OpenFileDialog1.FileName)
            curSurveyStringSet.setFromForm(Me)
        End If
    End Sub

    Private Sub btnOverrideSelected_Click(sender As Object, e As EventArgs) Handles btnOverrideSelected.Click
        ' The entry editor is given this form and opens modelessly, so this dialog stays usable
        ' while it is open.
        Dim stringEditForm As New AJEBfrmStringSetEntry(Me)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(stringEditForm)
    End Sub

    Private Sub btnAddRemoveAsterisk_Click(sender As Object, e As EventArgs) Handles btnAddRemoveAsterisk.Click
        For Each row As DataGridViewRow In dgvStringList.SelectedRows
            Dim newText As String = row.Cells(0).Value
            ' Toggles the asterisk: any asterisk is removed from the code, otherwise one is
            ' appended, e.g. "EP" becomes "EP*" and "E*P" becomes "EP". No setFromForm follows, so
            ' the change reaches the table at the next save.
            If newText.Contains("*") Then
                newText = newText.Replace("*", "")
                row.Cells(0).Value = newText
            Else
                row.Cells(0).Value = row.Cells(0).Value & "*"
            End If
        Next
    End Sub
End Class
