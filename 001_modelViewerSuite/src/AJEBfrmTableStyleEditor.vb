''' <summary>
''' Dialog for editing the table styles in BELVETECPointGroupTableManager.tableStyles. Each control
''' pushes its value into curStyle through setFromForm, and the list is written to
''' Connect\tableStyles.dat.
''' </summary>
Public Class AJEBfrmTableStyleEditor
    ''' <summary>
    ''' The style currently shown in the form. It stays Nothing until a style is chosen, created or
    ''' loaded, and every change handler below checks it before calling setFromForm.
    ''' </summary>
    Dim curStyle As BELVETECPointGroupTableStyle
    ''' <summary>
    ''' While True, the change handlers skip setFromForm. It is raised while code fills the controls
    ''' through setToForm or populate calls, so those programmatic changes are not written back into
    ''' curStyle. It starts True so that events raised while the form is built do nothing before
    ''' init finishes.
    ''' </summary>
    Public loading As Boolean = True
    Private Sub AJEBfrmTableStyleEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The rescaling runs before init fills the grid and combos, so the column widths are
        ' adjusted on the empty layout.
        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)
        ardLibraries.AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        init()
    End Sub
    ''' <summary>
    ''' Reloads the style list from disk and repopulates every combo. It is called on load and again
    ''' after a delete, so the form always returns to the first stored style.
    ''' </summary>
    Private Sub init()
        loading = True
        ' A Nothing result is replaced by an empty list below, so the Count test and the later Add
        ' calls always have a list to work on.
        BELVETECPointGroupTableManager.tableStyles = BELVETECPointGroupTablesIO.readTableStyles(ardLibraries.modPublics.zdat.filePaths.commonFolder & "Connect\tableStyles.dat")
        If BELVETECPointGroupTableManager.tableStyles Is Nothing Then
            BELVETECPointGroupTableManager.tableStyles = New List(Of BELVETECPointGroupTableStyle)
        End If
        BELVETECPointGroupTableManager.populateTableStyles(cboTableStyles)
        AJEBCADUtilities.populateTextStyles(cboHeightStyleTextStyle)
        AJEBCADUtilities.populateTextStyles(cboColStyleTextStyle)
        BELVETECUtilities.PopulateCADLayersCombo(cboHeightStyleTextLayer)
        BELVETECUtilities.PopulateCADLayersCombo(cboHeightStyleLineworkLayer)
        BELVETECUtilities.PopulateCADLayersCombo(cboColStyleTextLayer)
        BELVETECUtilities.PopulateCADLayersCombo(cboColStyleLineworkLayer)
        ' These defaults are set before setToForm, so a stored style can overwrite them, and with
        ' no styles stored they stay at "0".
        cboHeightStyleTextLayer.Text = "0"
        cboHeightStyleLineworkLayer.Text = "0"
        cboColStyleTextLayer.Text = "0"
        cboColStyleLineworkLayer.Text = "0"
        BELVETECPointGroupTableManager.populateAlignCombo(cboHeightStyleHeadingAlignment)
        BELVETECPointGroupTableManager.populateAlignCombo(cboColStyleHadingAlignment)
        ' The tabs are enabled only once a style exists to edit. With an empty list curStyle stays
        ' Nothing and the edit handlers do nothing.
        If BELVETECPointGroupTableManager.tableStyles.Count > 0 Then
            TabControl1.Enabled = True
            curStyle = BELVETECPointGroupTableManager.tableStyles.First
            curStyle.setToForm(Me)
        End If
        loading = False
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If curStyle IsNot Nothing Then
            ' Pulls the current control values into curStyle first, so the file gets the latest
            ' form state even for a field whose handler skipped it, such as a non-numeric box.
            curStyle.setFromForm(Me)
            BELVETECPointGroupTablesIO.writeTableStyles(ardLibraries.modPublics.zdat.filePaths.commonFolder & "Connect\tableStyles.dat", BELVETECPointGroupTableManager.tableStyles)
        End If
    End Sub

    Private Sub cboTableStyles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTableStyles.SelectedIndexChanged
        ' Programmatic changes to the combo, such as btnAddNew setting its Text, happen while
        ' loading is True, so they do not re-fetch the style here.
        If loading = False Then
            loading = True
            ' The style is looked up by the displayed name. If no match is found, curStyle becomes
            ' Nothing, the form keeps its previous values, and later edits are not stored.
            curStyle = BELVETECPointGroupTableManager.getTableStyle(cboTableStyles.Text)
            If curStyle IsNot Nothing Then
                curStyle.setToForm(Me)
            End If
            loading = False
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Writes the list as it stands without calling setFromForm, so it saves whatever the
        ' change handlers have already pushed into the styles.
        BELVETECPointGroupTablesIO.writeTableStyles(ardLibraries.modPublics.zdat.filePaths.commonFolder & "Connect\tableStyles.dat", BELVETECPointGroupTableManager.tableStyles)
        Me.Close()
    End Sub

    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click
        Dim sNewTable As String = InputBox("Enter Table Style Name: ", "Table Style", "")
        ' InputBox returns an empty string on Cancel as well as on a blank entry, so both add
        ' nothing. The name is not checked against existing styles.
        If sNewTable = "" Then Exit Sub
        loading = True
        ' The new style becomes curStyle and is appended to the shared list before setToForm fills
        ' the controls, so later edits go to it.
        curStyle = New BELVETECPointGroupTableStyle(sNewTable, Me)
        BELVETECPointGroupTableManager.tableStyles.Add(curStyle)
        curStyle.setToForm(Me)
        loading = True
        cboTableStyles.Items.Add(sNewTable)
        ' Setting Text selects the new entry while loading is True, so
        ' cboTableStyles_SelectedIndexChanged does not replace curStyle with a lookup.
        cboTableStyles.Text = sNewTable
        TabControl1.Enabled = True
        loading = False
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' The row is created with a placeholder and then filled in place. The heading cell is
        ' blanked, the width cell takes the current default width text, and the type cell gets its
        ' choices from populateTypeCombo.
        dgvCols.Rows.Add("Blank")
        With dgvCols.Rows(dgvCols.RowCount - 1)
            .Cells(0).Value = ""
            .Cells(2).Value = txtColStyleCellWidth.Text
            BELVETECPointGroupTableManager.populateTypeCombo(CType(.Cells(1), DataGridViewComboBoxCell))
        End With
        ' The new row is stored in curStyle only outside loading, so a row added while setToForm
        ' is running does not trigger a write-back.
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub txtScale_TextChanged(sender As Object, e As EventArgs) Handles txtScale.TextChanged
        If loading = False Then
            ' The push happens only while the text parses as a number, so an empty box or an entry
            ' such as "abc" leaves curStyle unchanged until a number is typed. The same rule
            ' applies to each numeric text box below. `And` evaluates both operands, but IsNumeric
            ' does not depend on curStyle.
            If curStyle IsNot Nothing And IsNumeric(txtScale.Text) Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub txtSymbolScale_TextChanged(sender As Object, e As EventArgs) Handles txtSymbolScale.TextChanged
        If loading = False Then
            If curStyle IsNot Nothing And IsNumeric(txtSymbolScale.Text) Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub chkShowOnlySurveyLines_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowOnlySurveyLines.CheckedChanged
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub chkAlltextUppercase_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlltextUppercase.CheckedChanged
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub txtHeightStyleCellHeight_TextChanged(sender As Object, e As EventArgs) Handles txtHeightStyleCellHeight.TextChanged
        If loading = False Then
            If curStyle IsNot Nothing And IsNumeric(txtHeightStyleCellHeight.Text) Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub cboHeightStyleTextStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboHeightStyleTextStyle.SelectedIndexChanged
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub cboHeightStyleTextLayer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboHeightStyleTextLayer.SelectedIndexChanged
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub txtHeightStyleTextHeight_TextChanged(sender As Object, e As EventArgs) Handles txtHeightStyleTextHeight.TextChanged
        If loading = False Then
            If curStyle IsNot Nothing And IsNumeric(txtHeightStyleTextHeight.Text) Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub cboHeightStyleLineworkLayer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboHeightStyleLineworkLayer.SelectedIndexChanged
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub cboHeightStyleHeadingAlignment_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboHeightStyleHeadingAlignment.SelectedIndexChanged
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub txtHeightStyleHeadingMargin_TextChanged(sender As Object, e As EventArgs) Handles txtHeightStyleHeadingMargin.TextChanged
        If loading = False Then
            If curStyle IsNot Nothing And IsNumeric(txtHeightStyleHeadingMargin.Text) Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub txtColStyleCellHeight_TextChanged(sender As Object, e As EventArgs) Handles txtColStyleCellHeight.TextChanged
        If loading = False Then
            If curStyle IsNot Nothing And IsNumeric(txtColStyleCellHeight.Text) Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub
    Private Sub txtColStyleCellWidth_TextChanged(sender As Object, e As EventArgs) Handles txtColStyleCellWidth.TextChanged
        If loading = False Then
            If curStyle IsNot Nothing And IsNumeric(txtColStyleCellWidth.Text) Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub cboColStyleTextStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboColStyleTextStyle.SelectedIndexChanged
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub cboColStyleTextLayer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboColStyleTextLayer.SelectedIndexChanged
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub txtColStyleTextHeight_TextChanged(sender As Object, e As EventArgs) Handles txtColStyleTextHeight.TextChanged
        If loading = False Then
            If curStyle IsNot Nothing And IsNumeric(txtColStyleTextHeight.Text) Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub cboColStyleLineworkLayer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboColStyleLineworkLayer.SelectedIndexChanged
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub cboColStyleHadingAlignment_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboColStyleHadingAlignment.SelectedIndexChanged
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub txtColStyleHeadingMargin_TextChanged(sender As Object, e As EventArgs) Handles txtColStyleHeadingMargin.TextChanged
        If loading = False Then
            If curStyle IsNot Nothing And IsNumeric(txtColStyleHeadingMargin.Text) Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub txtColStyleHeadingLineStyleMargin_TextChanged(sender As Object, e As EventArgs) Handles txtColStyleHeadingLineStyleMargin.TextChanged
        If loading = False Then
            If curStyle IsNot Nothing And IsNumeric(txtColStyleHeadingLineStyleMargin.Text) Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If cboTableStyles.Text = "" Then Exit Sub
        If curStyle IsNot Nothing Then
            ' MessageBox.Show returns a DialogResult, and 6 is DialogResult.Yes, so only a Yes
            ' answer deletes.
            Dim v As Integer = MessageBox.Show("Are you sure you want to delete " & cboTableStyles.Text & "?", "Delete Table Style", MessageBoxButtons.YesNo)
            If v = 6 Then
                ' The style is deleted by its displayed name and the file is rewritten at once.
                ' init then reloads that file, so the form shows the first remaining style.
                Call BELVETECPointGroupTableManager.deleteTableStyle(cboTableStyles.Text)
                BELVETECPointGroupTablesIO.writeTableStyles(ardLibraries.modPublics.zdat.filePaths.commonFolder & "Connect\tableStyles.dat", BELVETECPointGroupTableManager.tableStyles)
                init()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected column one place up by swapping entries in the three parallel lists
    ''' Columns, ColHeadings and ColumnWidths. They must stay the same length and order, because the
    ''' grid row index is used as the index into all three.
    ''' </summary>
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        Try
            loading = True
            If dgvCols.SelectedRows.Count > 0 Then
                Dim ind As Integer = dgvCols.SelectedRows(0).Index
                If ind > 0 Then
                    Dim cNewCode As BELVETECTableColType = curStyle.Columns(ind)
                    ' A copy is inserted one place above, and the original, now shifted to ind +
                    ' 1, is removed. For example, with [A,B,C] and ind = 2, inserting C at 1 gives
                    ' [A,C,B,C], and removing index 3 leaves [A,C,B].
                    curStyle.Columns.Insert(ind - 1, cNewCode)
                    curStyle.ColHeadings.Insert(ind - 1, curStyle.ColHeadings(ind))
                    curStyle.ColumnWidths.Insert(ind - 1, curStyle.ColumnWidths(ind))
                    curStyle.Columns.RemoveAt(ind + 1)
                    curStyle.ColHeadings.RemoveAt(ind + 1)
                    curStyle.ColumnWidths.RemoveAt(ind + 1)
                    ' The grid is rebuilt from the reordered lists, and the moved row is
                    ' reselected so repeated clicks keep moving the same column.
                    curStyle.setToForm(Me)
                    dgvCols.ClearSelection()
                    dgvCols.Rows(ind - 1).Selected = True
                End If
            End If
            loading = False
        Catch ex As Exception
            loading = False
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected column one place down using the same insert-then-remove method on the
    ''' three parallel lists, with the last row as the upper bound.
    ''' </summary>
    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        Try
            loading = True
            If dgvCols.SelectedRows.Count > 0 Then
                Dim ind As Integer = dgvCols.SelectedRows(0).Index
                If ind < dgvCols.Rows.Count - 1 Then
                    ' The copy goes to ind + 2 because the original still occupies ind, and the
                    ' original is then removed there. For example, with [A,B,C] and ind = 0,
                    ' inserting A at 2 gives [A,B,A,C], and removing index 0 leaves [B,A,C], so
                    ' row 1 is selected afterwards.
                    curStyle.Columns.Insert(ind + 2, curStyle.Columns(ind))
                    curStyle.ColHeadings.Insert(ind + 2, curStyle.ColHeadings(ind))
                    curStyle.ColumnWidths.Insert(ind + 2, curStyle.ColumnWidths(ind))
                    curStyle.Columns.RemoveAt(ind)
                    curStyle.ColHeadings.RemoveAt(ind)
                    curStyle.ColumnWidths.RemoveAt(ind)
                    curStyle.setToForm(Me)
                    dgvCols.ClearSelection()
                    dgvCols.Rows(ind + 1).Selected = True
                End If
            End If
            loading = False
        Catch ex As Exception
            ' Resets loading on any exception for the same reason as in btnUp_Click.
            loading = False
        End Try
    End Sub

    ''' <summary>
    ''' Grid edits are pushed only when a cell edit is committed, not on each keystroke, so curStyle
    ''' picks up the finished heading, type or width.
    ''' </summary>
    Private Sub dgvCols_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCols.CellEndEdit
        If loading = False Then
            If curStyle IsNot Nothing Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub

    Private Sub txtColStyleHeadingLineStyleScale_TextChanged(sender As Object, e As EventArgs) Handles txtColStyleHeadingLineStyleScale.TextChanged
        If loading = False Then
            ' Like the other numeric boxes, the line style scale is stored only when its text
            ' parses as a number.
            If curStyle IsNot Nothing And IsNumeric(txtColStyleHeadingLineStyleScale.Text) Then
                curStyle.setFromForm(Me)
            End If
        End If
    End Sub
End Class
