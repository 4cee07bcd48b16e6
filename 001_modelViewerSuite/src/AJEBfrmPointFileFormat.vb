' Provides a dialog for creating, renaming, deleting and editing the point file formats held by
' BELVETECPointFileFormatManager. On load it sets up the core properties, reads the stored
' formats, lists them by name and selects the first one, and selecting a name loads that format
' into the controls through setToForm. Edits to the controls are pushed back into curFileFormat
' through setFromForm, while the loading flag suppresses those write-backs whenever the form is
' filling its own controls. Closing the dialog writes every format back through the manager.
Imports ardLibraries

Public Class AJEBfrmPointFileFormat
    ''' <summary>
    ''' The format the controls currently show. It is set on selection or add and cleared to Nothing
    ''' on delete until another format is selected.
    ''' </summary>
    Public curFileFormat As BELVETECPointFileFormat
    ''' <summary>
    ''' While True, the change handlers skip setFromForm. Starting True means control events raised
    ''' before Load finishes cannot overwrite a format.
    ''' </summary>
    Dim loading As Boolean = True

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If curFileFormat IsNot Nothing Then
            ' Commits the current control values before saving. The check covers the state after a
            ' delete, when no format is loaded.
            curFileFormat.setFromForm(Me)
        End If
        ' Persists the manager's whole format collection, not only the format shown.
        BELVETECPointFileFormatManager.write()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the column-1 combo of every row as "None" plus the names in the current property
    ''' list. Each cell's value is saved first and put back afterwards, so a choice survives when
    ''' its name is still listed.
    ''' </summary>
    Public Sub updatePropertyCombos()
        'loop through the columns
        For Each row As DataGridViewRow In dgvColumns.Rows
            Dim dgvCombo As DataGridViewComboBoxCell
            Dim propertyIn As String
            dgvCombo = row.Cells(1)
            propertyIn = row.Cells(1).Value
            dgvCombo.Items.Clear()
            dgvCombo.Items.Add("None")

            For Each item As BELVETECCogoPointTypes.pointProperty In curFileFormat.propertyList
                dgvCombo.Items.Add(item.propertyName)
            Next

            row.Cells(1).Value = propertyIn
        Next
    End Sub

    Private Sub AJEBfrmPointFileFormat_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The list height is a fixed design value scaled for the screen DPI.
        lstFileFormats.Height = AJEBDPIScaling.ScaleValue(467)
        'Scale buttons
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        'translate it
        modPublics.belvetecTrans.evaluateForm(Me, True)
        loading = True
        BELVETECCogoPointUtilities.setupCoreProperties()
        BELVETECPointFileFormatManager.read()


        refreshList()
        ' Cleared before selecting index 0 so that the SelectedIndexChanged handler runs and loads
        ' the first format. On an empty list the assignment throws, and the Try ignores it.
        loading = False
        Try
            lstFileFormats.SelectedIndex = 0
        Catch ex As Exception

        End Try

        ' The label flags a single-space delimiter, which would otherwise look blank in the text
        ' box.
        If txtDelimitedBy.Text = " " Then
            lblSpace.Visible = True
        Else
            lblSpace.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Clearing the items can raise SelectedIndexChanged, so callers set loading to True around
    ''' this call. With no formats, the details group is disabled and emptied.
    ''' </summary>
    Private Sub refreshList()
        lstFileFormats.Items.Clear()
        For Each item As BELVETECPointFileFormat In BELVETECPointFileFormatManager.fileFormats
            lstFileFormats.Items.Add(item.name)
        Next

        If lstFileFormats.Items.Count = 0 Then
            grpDetails.Enabled = False
            clearForm()
        End If
    End Sub

    Private Sub clearForm()
        txtName.Text = ""
        lblPropertyListFileName.Text = "No Property List loaded."
        dgvColumns.Rows.Clear()
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' Keeps txtName_TextChanged from renaming the new format when txtName.Text is set below.
        loading = True
        clearForm()
        curFileFormat = New BELVETECPointFileFormat
        ' The format joins the manager's collection before it is named, and its GUID is passed to
        ' setUniqueName together with the base name.
        BELVETECPointFileFormatManager.fileFormats.Add(curFileFormat)
        grpDetails.Enabled = True 'should be enabled when they create one to work with it!
        curFileFormat.name = BELVETECPointFileFormatManager.setUniqueName("Unnamed File Format", curFileFormat.GUID)
        txtName.Text = curFileFormat.name
        refreshList()
        loading = False
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            Dim response As Integer
            ' With nothing selected, SelectedItem.ToString throws and the outer Try ends the
            ' delete silently.
            response = MessageBox.Show("Are you sure you want to delete " & lstFileFormats.SelectedItem.ToString & "?", "Delete File Format", MessageBoxButtons.YesNo)
            If response = vbYes Then
                Dim toRemove As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(lstFileFormats.SelectedItem.ToString)
                BELVETECPointFileFormatManager.fileFormats.Remove(toRemove)
                curFileFormat = Nothing
                loading = True
                refreshList()
                loading = False
                Try
                    ' loading is False here, so selecting index 0 loads that format through the
                    ' selection handler.
                    lstFileFormats.SelectedIndex = 0
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAddColumn_Click(sender As Object, e As EventArgs) Handles btnAddColumn.Click

        ' Without a property list, the combos would offer only "None".
        If curFileFormat.propertyList.Count = 0 Then
            MsgBox("Please setup a Property List first before adding columns.")
            Exit Sub
        End If
        Dim columnName As String = InputBox("Please specify a name for the new Column: ")
        ' An empty string comes from a blank entry or a cancelled InputBox, and no row is added.
        ' The form is still committed afterwards.
        If columnName <> "" And curFileFormat.propertyList.Count > 0 Then

            dgvColumns.Rows.Add({columnName})
            'add combo
            Dim row As DataGridViewRow
            ' The row's value is set to "None" only after updatePropertyCombos has filled its
            ' combo, so the value is one of the combo's items.
            row = dgvColumns.Rows(dgvColumns.RowCount - 1)
            updatePropertyCombos()
            row.Cells(1).Value = "None"
        End If
        curFileFormat.setFromForm(Me)
    End Sub

    Private Sub btnDeleteColumn_Click(sender As Object, e As EventArgs) Handles btnDeleteColumn.Click
        For Each row As DataGridViewRow In dgvColumns.SelectedRows
            Dim response As String
            ' A confirmation is asked once for each selected row.
            response = MessageBox.Show("Are you sure you want to delete selected column?", "Delete Column", MessageBoxButtons.YesNo)
            If response = vbYes Then
                dgvColumns.Rows.Remove(row)
            End If
        Next
        curFileFormat.setFromForm(Me)
    End Sub

    Private Sub lstFileFormats_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFileFormats.SelectedIndexChanged
        If loading = False Then
            Try
                ' The format is loaded with loading set to True, so the change events raised by
                ' setToForm do not write half-loaded values back. The Catch resets the flag when
                ' the lookup fails.
                loading = True
                clearForm()
                curFileFormat = BELVETECPointFileFormatManager.returnFileFormat(lstFileFormats.SelectedItem.ToString)
                curFileFormat.setToForm(Me)
                If curFileFormat IsNot Nothing Then
                    grpDetails.Enabled = True 'should be enabled when they create one to work with it!

                    If txtDelimitedBy.Text = " " Then
                        lblSpace.Visible = True
                    Else
                        lblSpace.Visible = False
                    End If
                End If
                loading = False
            Catch ex As Exception
                loading = False
            End Try
        End If
    End Sub

    Private Sub rdoDelimitedBy_CheckedChanged(sender As Object, e As EventArgs) Handles rdoDelimitedBy.CheckedChanged
        If loading = False Then
            ' Every control change commits the whole form to curFileFormat, not only the changed
            ' field.
            curFileFormat.setFromForm(Me)
        End If
    End Sub

    Private Sub txtDelimitedBy_TextChanged(sender As Object, e As EventArgs) Handles txtDelimitedBy.TextChanged
        If loading = False Then
            curFileFormat.setFromForm(Me)
            If txtDelimitedBy.Text = " " Then
                lblSpace.Visible = True
            Else
                lblSpace.Visible = False
            End If
        End If
    End Sub

    Private Sub rdoTabDelimited_CheckedChanged(sender As Object, e As EventArgs) Handles rdoTabDelimited.CheckedChanged
        If loading = False Then
            curFileFormat.setFromForm(Me)
        End If
    End Sub

    Private Sub txtMaxPoints_TextChanged(sender As Object, e As EventArgs) Handles txtMaxPoints.TextChanged
        If loading = False Then
            curFileFormat.setFromForm(Me)
        End If
    End Sub

    Private Sub txtSkipEvery_TextChanged(sender As Object, e As EventArgs) Handles txtSkipEvery.TextChanged
        If loading = False Then
            curFileFormat.setFromForm(Me)
        End If
    End Sub

    Private Sub dgvColumns_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvColumns.CellEndEdit

    End Sub

    Private Sub btnOpenPropertyList_Click(sender As Object, e As EventArgs) Handles btnOpenPropertyList.Click
        ' The name is blanked first, so a cancelled dialog leaves an empty path that File.Exists
        ' rejects.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Point Property List Files|*.ppl"
        OpenFileDialog1.ShowDialog()

        If curFileFormat IsNot Nothing Then
            If IO.File.Exists(OpenFileDialog1.FileName) Then
                ' The format's list and list name are passed in, and the label then shows the list
                ' name the load left in the format.
                BELVETECCogoPointUtilities.loadPointPropertyList(OpenFileDialog1.FileName, curFileFormat.propertyList, curFileFormat.properyListName)
                lblPropertyListFileName.Text = curFileFormat.properyListName
            End If
        End If
        updatePropertyCombos()

    End Sub

    Private Sub btnEditPropertyList_Click(sender As Object, e As EventArgs) Handles btnEditPropertyList.Click
        'create structure
        Try
            If curFileFormat IsNot Nothing Then
                ' The list editor works on a point style, so a temporary style wraps the format's
                ' list and name. Both are copied back once the modal dialog closes, and then the
                ' combos are rebuilt.
                Dim pointStyle As New BELVETECCogoPointStyle
                pointStyle.propertyList = curFileFormat.propertyList
                pointStyle.propertyListName = curFileFormat.properyListName
                Dim form As New AJEBfrmPointPropertyList(pointStyle)
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(form)
                curFileFormat.propertyList = form.curPointStyle.propertyList
                curFileFormat.properyListName = form.curPointStyle.propertyListName
                lblPropertyListFileName.Text = curFileFormat.properyListName
                updatePropertyCombos()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        If loading = False Then
            If txtName.Text <> "" Then
                ' setUniqueName may return a name that differs from the typed text. The list is
                ' then refreshed under loading so that clearing it does not reload the form.
                curFileFormat.name = BELVETECPointFileFormatManager.setUniqueName(txtName.Text, curFileFormat.GUID)
                loading = True
                refreshList()
                loading = False
            End If
        End If

    End Sub

    Private Sub dgvColumns_MouseClick(sender As Object, e As MouseEventArgs) Handles dgvColumns.MouseClick

    End Sub

    Private Sub dgvColumns_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvColumns.DataError
        ' Keeps the grid from raising an exception when a combo cell's value is not among its
        ' items, for example after a property list change removes a name.
        e.ThrowException = False
    End Sub

    Private Sub dgvColumns_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvColumns.CellContentClick

    End Sub

    Private Sub dgvColumns_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvColumns.CellValueChanged
        If loading = False Then
            ' Edits in a cell, including a changed combo choice, are committed to the format.
            curFileFormat.setFromForm(Me)
        End If
    End Sub

    Private Sub txtFileExtension_TextChanged(sender As Object, e As EventArgs) Handles txtFileExtension.TextChanged
        If loading = False Then
            curFileFormat.setFromForm(Me)
        End If
    End Sub

    Private Sub chkPointDescriptionType_CheckedChanged(sender As Object, e As EventArgs) Handles chkPointDescriptionType.CheckedChanged
        If loading = False Then
            curFileFormat.setFromForm(Me)
        End If
    End Sub
End Class
