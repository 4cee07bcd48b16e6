' Edits named tables of point codes, held as a shared list of code sets that is read from and
' written back to a data file. The form keeps one code set as current. Every edit copies the
' form's state into that set through setFromForm, and selecting a set in the list pushes it onto
' the form through setToForm. The loading flag stays true while the form is being filled, so that
' change handlers do not write half-built form state back into the current set. The list is saved
' to the data folder on selection change and on close; the Set Global button also saves it to the
' common folder.
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports ardLibraries
Imports cadEyeshotStandardRoutines
Imports LANTERIXCommon
Imports devDept.Graphics

Public Class AJEBfrmCodeSetTable

    ''' <summary>
    ''' The code set whose values the form shows and edits; it stays Nothing until a set is selected
    ''' or added.
    ''' </summary>
    Public curCodeSet As BELVETECCodeSetTable
    ''' <summary>
    ''' While true, the change handlers skip setFromForm and saving; it starts true so that events
    ''' raised during form setup are ignored.
    ''' </summary>
    Private loading As Boolean = True

    Private Sub clearForm()
        dgvCodeList.Rows.Clear()
        txtName.Clear()

    End Sub

    Private Sub AJEBfrmCodeSetTable_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' The list height and the button images and grid column widths are scaled for the screen
        ' DPI before the data is loaded.
        lstTables.Height = AJEBDPIScaling.ScaleValue(332)
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me, True)

        loading = True
        ' Formats, styles and point groups are read before the code list, because the combos
        ' filled below list their entries.
        BELVETECPointFileFormatManager.read()
        BELVETECCogoPointStyleManager.read(False)
        BELVETECCogoPointManager.readPointGroups((zdat.filePaths.datafolder & "cogoPointGroups.dat"), True)

        BELVETECCogoPointManager.readCodeList((zdat.filePaths.datafolder & "cogoCodeSets.dat"))

        Debug.Print("Num code sets:" & BELVETECCogoPointManager.codeSetTableList.Count)
        ' The layer check runs only while the manager's layersChecked flag is still False.
        If BELVETECCogoPointManager.layersChecked = False Then
            BELVETECCogoPointUtilities.checkLayersExist(True)
        End If
        BELVETECUtilities.PopulateCADLayersCombo(cboDefaultLayer)
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultStyle)
        BELVETECCogoPointUtilities.populateFileFormats(cboDefaultFormat, True)
        PopulateDefaultMultiSymbolComboIfPresent()

        ' refreshList ends with loading = False, so setting SelectedIndex below raises the
        ' selection handler. That handler saves nothing while curCodeSet is Nothing and then loads
        ' the first set onto the form.
        refreshList()
        Try
            lstTables.SelectedIndex = 0
        Catch ex As System.Exception
            'presumably list is empty, do nothing
        End Try
        loading = False
    End Sub


    ''' <summary>
    ''' Rebuilds the list box from the manager's list in list order, and disables the details group
    ''' when there are no sets. It always leaves loading False, whatever the caller had set.
    ''' </summary>
    Private Sub refreshList()
        loading = True
        lstTables.Items.Clear()
        For Each codeset As BELVETECCodeSetTable In BELVETECCogoPointManager.codeSetTableList
            lstTables.Items.Add(codeset.name)
        Next
        If lstTables.Items.Count = 0 Then
            grpDetails.Enabled = False
            clearForm()
        End If
        loading = False
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        If curCodeSet IsNot Nothing Then
            curCodeSet.setFromForm(Me)
        End If

        ' The current set is copied from the form first, so the file written here holds the latest
        ' edits.
        BELVETECCogoPointManager.writeCodeList((zdat.filePaths.datafolder & "cogoCodeSets.dat"))
        Me.Close()
    End Sub


    Private Sub btnAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnAdd.Click
        loading = True
        lstTables.Items.Clear()
        clearForm()
        ' The new set joins the shared list at once, so refreshList shows it and any later save
        ' includes it.
        curCodeSet = New BELVETECCodeSetTable
        BELVETECCogoPointManager.codeSetTableList.Add(curCodeSet)

        grpDetails.Enabled = True
        ' setUniqueNameCodeSet is passed the set's own GUID, presumably so the set is not counted
        ' as clashing with itself.
        curCodeSet.name = BELVETECCogoPointManager.setUniqueNameCodeSet("Unnamed Code Set", curCodeSet.GUID) 'this will make it unique for sorting
        txtName.Text = curCodeSet.name
        refreshList()
        loading = False
    End Sub

    Private Sub btnAddCodeEntry_Click(sender As System.Object, e As System.EventArgs) Handles btnAddCodeEntry.Click
        Dim row As DataGridViewRow
        Dim cmbLayer As DataGridViewComboBoxCell
        Dim cmbStyle As DataGridViewComboBoxCell
        Dim cmbFormat As DataGridViewComboBoxCell
        Dim strName As String

        ' Column layout used throughout: 0 code name, 1 and 5 check flags, 2 layer, 3 style, 4
        ' format, and an optional 6 multi-symbol combo.
        dgvCodeList.Rows.Add()
        row = dgvCodeList.Rows(dgvCodeList.RowCount - 1)
        cmbLayer = row.Cells(2)
        cmbStyle = row.Cells(3)
        cmbFormat = row.Cells(4)

        ' Each new row's combo cells are filled on their own before any value is set, since a
        ' combo cell only takes values from its item list.
        BELVETECCogoPointUtilities.populatePointStyles(cmbStyle)
        BELVETECUtilities.PopulateCADLayersDGV(cmbLayer)
        BELVETECCogoPointUtilities.populateFileFormats(cmbFormat, True)
        Try
            cmbStyle.Value = cboDefaultStyle.Text
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            'do nothing.
        End Try

        ' If the InputBox is cancelled, it returns an empty string and the row is still added with
        ' an empty name.
        strName = InputBox("Enter Code name: ", "Code")
        row.Cells(0).Value = strName
        row.Cells(1).Value = False 'this isn't seeming to be set and getting the default values for the row (False, "Unspecified Layer","X","Unnamed Format")
        row.Cells(5).Value = False
        PopulateMultiSymbolForRow(row)

        curCodeSet.setFromForm(Me)
    End Sub

    Private Sub btnDeleteCodeEntry_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteCodeEntry.Click
        Dim Result As DataGridViewRow
        Dim response As String

        ' Every selected row is removed, and the set is then re-read from the grid so that it no
        ' longer holds those rows.
        response = MessageBox.Show("Are you sure you want to delete selected entries?", "Delete Entries", MessageBoxButtons.YesNo)
        If response = vbYes Then
            For Each Result In dgvCodeList.SelectedRows
                dgvCodeList.Rows.Remove(Result)
            Next
        End If

        curCodeSet.setFromForm(Me)
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        Dim code As BELVETECCodeSetTable
        Dim response As Integer

        Try
            response = MessageBox.Show("Are you sure you want to delete " & lstTables.SelectedItem.ToString() & "?", "Delete Code Set", MessageBoxButtons.YesNo)
            If response = vbYes Then
                ' The set is looked up by the text shown in the list, and removed from the shared
                ' list before the list box is rebuilt.
                code = BELVETECCogoPointManager.returnCodeSet(lstTables.SelectedItem.ToString)
                BELVETECCogoPointManager.codeSetTableList.Remove(code)
                refreshList()
                Try
                    ' Selecting index 0 raises the selection handler, which writes the list to the
                    ' data file; by then the list no longer holds the removed set. If no sets
                    ' remain, the exception is caught.
                    lstTables.SelectedIndex = 0
                Catch ex As System.Exception
                    'do nothing.
                End Try
            End If
        Catch ex As System.Exception
            'do nothing
        End Try
    End Sub

    Private Sub lstTables_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstTables.SelectedIndexChanged
        Try
            ' The outgoing set is saved to the file before the newly selected set replaces
            ' curCodeSet.
            If loading = False Then
                If curCodeSet IsNot Nothing Then
                    curCodeSet.setFromForm(Me)
                    BELVETECCogoPointManager.writeCodeList((zdat.filePaths.datafolder & "cogoCodeSets.dat"))
                End If
            End If
            ' loading stays true while setToForm fills the controls, so their change handlers do
            ' not write back into the set being loaded.
            loading = True

            Try
                If lstTables.SelectedItem.ToString <> "" Then
                    clearForm()
                    curCodeSet = BELVETECCogoPointManager.returnCodeSet(lstTables.SelectedItem.ToString)
                    If curCodeSet IsNot Nothing Then
                        grpDetails.Enabled = True

                        curCodeSet.setToForm(Me)

                    End If
                End If
            Catch ex As System.Exception
                loading = False
                debugPrintException(ex)
                'do nothing.
            End Try

            loading = False

        Catch ex As System.Exception
            loading = False
            'do nothing.
        End Try

    End Sub

    Private Sub txtName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtName.TextChanged
        If loading = False Then

            ' An empty name is ignored. Otherwise the name is made unique against the other sets,
            ' for example a second "Trees" may be changed, and the list is rebuilt to show it.
            If txtName.Text <> "" Then
                curCodeSet.name = BELVETECCogoPointManager.setUniqueNameCodeSet(txtName.Text, curCodeSet.GUID)
                refreshList()
            End If

        End If
    End Sub

    Private Sub btnSetGlobal_Click(sender As System.Object, e As System.EventArgs) Handles btnSetGlobal.Click
        Dim response As Integer
        If curCodeSet IsNot Nothing Then
            ' The local data file is saved before the question is asked, so Cancel and No still
            ' keep the edits locally.
            curCodeSet.setFromForm(Me)
            BELVETECCogoPointManager.writeCodeList((zdat.filePaths.datafolder & "cogoCodeSets.dat"))
        End If
        response = MessageBox.Show("Are you sure you want to set these tables as global/default?", "Set Code Tables As Global", MessageBoxButtons.YesNoCancel)
        If response = vbCancel Then
            Return
        End If
        If response = vbNo Then
            Return
        End If
        If response = vbYes Then
            ' Only the Yes answer copies the list to the common folder.
            BELVETECCogoPointManager.writeCodeList((zdat.filePaths.commonFolder & "cogoCodeSets.dat"))
        End If

    End Sub

    Private Sub PopulateMultiSymbolForRow(ByVal row As DataGridViewRow, Optional ByVal preselect As String = "")
        If row Is Nothing Then Return
        ' The multi-symbol column is optional; rows are left alone unless the grid has a seventh
        ' column and that cell is a combo.
        If dgvCodeList.Columns.Count <= 6 Then Return
        Dim multiCell As DataGridViewComboBoxCell = TryCast(row.Cells(6), DataGridViewComboBoxCell)
        If multiCell Is Nothing Then Return
        BELVETECCodeSetTable.PopulateMultiSymbolCombo(multiCell, preselect)
    End Sub

    Private Sub PopulateMultiSymbolForAllRows()
        For Each r As DataGridViewRow In dgvCodeList.Rows
            If r.IsNewRow Then Continue For
            Dim pre As String = ""
            ' The cell's current value is passed as the preselection, so filling the items again
            ' keeps the choice.
            If r.Cells.Count > 6 AndAlso r.Cells(6).Value IsNot Nothing Then pre = CStr(r.Cells(6).Value)
            PopulateMultiSymbolForRow(r, pre)
        Next
    End Sub

    Private Sub PopulateDefaultMultiSymbolComboIfPresent()
        ' The control is searched for by name through all nested containers, and nothing is done
        ' if it is not found.
        Dim ctl = TryCast(Me.Controls.Find("cboDefaultMultiSymbol", True).FirstOrDefault(), ComboBox)
        If ctl Is Nothing Then Return
        Dim pre As String = ""
        BELVETECCodeSetTable.PopulateMultiSymbolComboBox(ctl, pre)
    End Sub

    ''' <summary>
    ''' Handling this event, even with an empty body, stops the grid from showing its default error
    ''' dialog, for example when a combo value is not in the cell's list.
    ''' </summary>
    Private Sub dgvCodeList_DataError(sender As System.Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvCodeList.DataError

    End Sub

    Private Sub btnPasteFromC3D_Click(sender As System.Object, e As System.EventArgs) Handles btnPasteFromC3D.Click
        BELVETECCogoPointUtilities.pasteDKS(dgvCodeList)
        ' The pasted rows go into the grid first and are then copied into the current set.
        curCodeSet.setFromForm(Me)
    End Sub

    Private Sub btnStringerSTBImport_Click(sender As System.Object, e As System.EventArgs) Handles btnStringerSTBImport.Click
        ' The dialog is limited to .sdb files and its file name is cleared so that no earlier pick
        ' is offered.
        OpenFileDialog1.Filter = "Stringer SDB (*.sdb*)|*.sdb"
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            BELVETECCogoPointUtilities.importSTBStringer(dgvCodeList, OpenFileDialog1.FileName)
            curCodeSet.setFromForm(Me)
        End If
    End Sub

    Private Sub lstTables_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles lstTables.MouseClick

    End Sub

    Private Sub chkDefaultOverrideLayer_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDefaultOverrideLayer.CheckedChanged
        If loading = False Then
            curCodeSet.setFromForm(Me)
        End If
    End Sub

    Private Sub cboDefaultLayer_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboDefaultLayer.SelectedIndexChanged
        If loading = False Then
            curCodeSet.setFromForm(Me)
        End If
    End Sub

    Private Sub cboDefaultStyle_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboDefaultStyle.SelectedIndexChanged
        If loading = False Then
            curCodeSet.setFromForm(Me)
        End If
    End Sub

    Private Sub cboDefaultFormat_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboDefaultFormat.SelectedIndexChanged
        If loading = False Then
            curCodeSet.setFromForm(Me)
        End If
    End Sub

    ''' <summary>
    ''' Each finished cell edit is copied into the current set at once.
    ''' </summary>
    Private Sub dgvCodeList_CellEndEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCodeList.CellEndEdit
        Try
            If curCodeSet IsNot Nothing Then
                curCodeSet.setFromForm(Me)
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            'do nothing
        End Try

    End Sub

    Private Sub btnOverrideSelected_Click(sender As System.Object, e As System.EventArgs) Handles btnOverrideSelected.Click
        ' The entry form is shown modeless through AutoCAD and is given this form, so it can work
        ' on this form's grid while both stay open.
        Dim frm As New AJEBfrmCodeSetEntry(Me)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm)
    End Sub

    Private Sub btnAddRemoveAsterisk_Click(sender As System.Object, e As System.EventArgs) Handles btnAddRemoveAsterisk.Click
        Dim Result As DataGridViewRow

        For Each Result In dgvCodeList.SelectedRows
            Dim strCode As String = CStr(Result.Cells(0).Value)
            ' This toggles a trailing asterisk on each selected code: "TREE" becomes "TREE*", and
            ' a code holding any asterisk, such as "TR*EE*", loses all of them and becomes "TREE".
            ' No setFromForm follows, so the set picks up the change at its next save.
            If strCode.Contains("*") Then
                strCode = strCode.Replace("*", "")
                Result.Cells(0).Value = strCode
            Else
                Result.Cells(0).Value = Result.Cells(0).Value & "*"
            End If
        Next

    End Sub
End Class
