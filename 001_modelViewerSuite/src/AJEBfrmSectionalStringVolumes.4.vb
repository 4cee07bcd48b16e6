' Lets the user edit two grids of ranges (extent ranges in dgvExtents and surface resolve options
' in dgvExtensionAndResolveOptions) for the current sectional string calculation, then reruns that
' calculation and exports its results. Edits and button clicks first rebuild
' curStringCalculation's ExtentRanges and SurfaceResolveRanges from every grid row, and only then
' call RecalculateString, so the grids must be synced before each recalculation or it uses stale
' ranges. RecalculateString sets the shared loading flag, which keeps the checkbox redraw handlers
' from firing while the display updates. The resolve grid can also be saved to and reloaded from a
' comma-separated file. Results go out as Excel files, cogo points, polylines or a surface.
Imports System.IO
Imports System.Text
Imports BIM
Imports devDept.Eyeshot.Entities
Imports LANTERIXObjectTreeView
Imports LANTERIX.DesignCenter
Partial Public Class AJEBfrmSectionalStringVolumes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears and rebuilds the eight extent columns, then gives each combo column a list as its
    ''' DataSource. Row values are later supplied positionally in this column order: start, end,
    ''' side, condition, type, code, alignment, width.
    ''' </summary>
    Private Sub InitialiseExtentRangesDataGridView()
        With dgvExtents
            .Columns.Clear()
            .Columns.Add(New DataGridViewTextBoxColumn() With {.Name = "StartChainageColumn", .HeaderText = "Start Chainage"})
            .Columns.Add(New DataGridViewTextBoxColumn() With {.Name = "EndChainageColumn", .HeaderText = "End Chainage"})
            .Columns.Add(New DataGridViewComboBoxColumn With {.Name = "Side", .HeaderText = "Side"})
            .Columns.Add(New DataGridViewComboBoxColumn With {.Name = "Condition", .HeaderText = "Condition"})
            .Columns.Add(New DataGridViewComboBoxColumn With {.Name = "Type", .HeaderText = "Type"})
            .Columns.Add(New DataGridViewComboBoxColumn With {.Name = "Code", .HeaderText = "Code"})
            .Columns.Add(New DataGridViewComboBoxColumn With {.Name = "Alignment", .HeaderText = "Alignment"})
            .Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Width", .HeaderText = "Width"})


            ' Get the lists
            Dim codeList As New List(Of String)
            ' codeList is filled by the library call below and then extended, so the Code combo
            ' shows both the raw codes and their suffixed variants.
            Dim alignmentList As New List(Of String)
            LANTERIXApi.Lists.returnCodeList(codeList, True)
            ' "------" heads the extra entries. Each non-blank code is then added twice: every
            ' Outer variant first, then every Inner variant.
            Dim nonBlankCodeList As New List(Of String)
            nonBlankCodeList.Add("------")

            'First add code outer
            For Each code As String In codeList
                ' For codes "A" and "B", this loop adds "A (Outer)" and "B (Outer)", and the next
                ' adds "A (Inner)" and "B (Inner)".
                If Not code = "" Then nonBlankCodeList.Add(code & " (Outer)")
            Next
            'Then add code inner
            For Each code As String In codeList
                If Not code = "" Then nonBlankCodeList.Add(code & " (Inner)")
            Next
            ' The extras are appended after the original codes, which keep any blank entry. ["",
            ' "A"] becomes ["", "A", "------", "A (Outer)", "A (Inner)"].
            codeList.AddRange(nonBlankCodeList)


            LANTERIXApi.Lists.returnAlignmentList(alignmentList, True)

            'Add in combo lists
            Dim sides As New List(Of String) From {"Left", "Right"}
            ' A cell value that is not an item of its combo column's DataSource raises DataError,
            ' which dgvExtents_DataError absorbs.
            DirectCast(dgvExtents.Columns("Side"), DataGridViewComboBoxColumn).DataSource = sides

            Dim condiitons As New List(Of String) From {"Cut", "Fill"}
            DirectCast(dgvExtents.Columns("Condition"), DataGridViewComboBoxColumn).DataSource = condiitons

            ' These are the extent types a row can choose from. The Code, Alignment and Width
            ' columns sit alongside Type in each row.
            Dim types As New List(Of String) From {"Full", "Code", "Alignment", "Width"}
            DirectCast(dgvExtents.Columns("Type"), DataGridViewComboBoxColumn).DataSource = types

            DirectCast(dgvExtents.Columns("Code"), DataGridViewComboBoxColumn).DataSource = codeList
            DirectCast(dgvExtents.Columns("Alignment"), DataGridViewComboBoxColumn).DataSource = alignmentList
        End With
    End Sub

    ''' <summary>
    ''' Writes dgvExtensionAndResolveOptions, not dgvExtents, as comma-separated text: one header
    ''' line of column header texts, then one line per grid row of cell values in column order.
    ''' </summary>
    Private Sub SaveDataGridViewData()
        Using sfd As New SaveFileDialog()
            sfd.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
            sfd.Title = "Save Datum Design Data"

            If sfd.ShowDialog() = DialogResult.OK Then
                Try
                    ' False overwrites any existing file. UTF-8 matches the encoding
                    ' LoadDataGridViewData reads with.
                    Using writer As New StreamWriter(sfd.FileName, False, Encoding.UTF8)
                        'Write the header row
                        For i As Integer = 0 To dgvExtensionAndResolveOptions.Columns.Count - 1
                            writer.Write(dgvExtensionAndResolveOptions.Columns(i).HeaderText)
                            ' A separator goes only between fields, so three columns give "A,B,C"
                            ' with no trailing comma.
                            If i < dgvExtensionAndResolveOptions.Columns.Count - 1 Then writer.Write(",")
                        Next
                        writer.WriteLine()

                        'Write the data rows
                        For Each row As DataGridViewRow In dgvExtensionAndResolveOptions.Rows
                            For i As Integer = 0 To row.Cells.Count - 1
                                ' Each value is written in its string form, and an empty cell
                                ' (Nothing) writes nothing between the commas.
                                writer.Write(row.Cells(i).Value)
                                If i < row.Cells.Count - 1 Then writer.Write(",")
                            Next
                            writer.WriteLine()
                        Next
                    End Using
                    ' Runs only after the Using block has closed and flushed the writer. Any IO
                    ' error skips this and shows the Catch message instead.
                    MessageBox.Show("Data saved successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    MessageBox.Show("Error saving data: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Reloads the resolve grid from a file written by SaveDataGridViewData. Only the number of
    ''' header fields is checked, not their text, and the grid is cleared only after that check
    ''' passes.
    ''' </summary>
    Private Sub LoadDataGridViewData()
        Using ofd As New OpenFileDialog()
            ofd.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
            ofd.Title = "Open Datum Design Data"

            If ofd.ShowDialog() = DialogResult.OK Then
                Try
                    Using reader As New StreamReader(ofd.FileName, Encoding.UTF8)
                        'Read the header row
                        Dim headers As String() = reader.ReadLine.Split(","c)
                        If headers.Length <> dgvExtensionAndResolveOptions.ColumnCount Then
                            MessageBox.Show("The selected file does not match the required format. Please select a file with the correct number of columns.", "Column Mismatch", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            ' Returning inside Using still disposes the reader. The grid keeps its
                            ' existing rows and no success message appears.
                            Return
                        End If

                        dgvExtensionAndResolveOptions.Rows.Clear()

                        'Read the data rows
                        While Not reader.EndOfStream
                            Dim fields As String() = reader.ReadLine.Split(","c)
                            ' Each line's fields become the new row's cell values, positionally in
                            ' column order.
                            dgvExtensionAndResolveOptions.Rows.Add(fields)
                        End While
                    End Using

                    ' Loading only fills the grid. btnOpen_Click then pushes the rows into the
                    ' calculation.
                    MessageBox.Show("Data loaded successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Catch ex As Exception
                    MessageBox.Show("Error loading data: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Replaces SurfaceResolveRanges wholesale, one range per grid row in grid order, so list order
    ''' follows row order. Does nothing when no calculation is current.
    ''' </summary>
    Private Sub UpdateSurfaceResolveRangesfromDGV()
        If curStringCalculation Is Nothing Then Exit Sub
        curStringCalculation.SurfaceResolveRanges.Clear()
        With dgvExtensionAndResolveOptions
            For Each row As DataGridViewRow In .Rows
                curStringCalculation.SurfaceResolveRanges.Add(New BELVETECSurfaceResolveRange(row, False))
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same wholesale rebuild for ExtentRanges from dgvExtents, with one
    ''' BELVETECSectionalStringExtents per row.
    ''' </summary>
    Private Sub UpdateExtentRangesfromDGV()
        If curStringCalculation Is Nothing Then Exit Sub
        curStringCalculation.ExtentRanges.Clear()
        With dgvExtents
            For Each row As DataGridViewRow In .Rows
                curStringCalculation.ExtentRanges.Add(New BELVETECSectionalStringExtents(row))
            Next
        End With
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SaveDataGridViewData()
    End Sub

    ''' <summary>
    ''' The grid is loaded, both range lists are rebuilt, and then a full recalculation runs. If the
    ''' dialog is cancelled or loading fails, the recalculation still runs on the existing rows.
    ''' </summary>
    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        LoadDataGridViewData()
        UpdateExtentRangesfromDGV()
        UpdateSurfaceResolveRangesfromDGV()
        RecalculateString(True)
    End Sub

    ''' <summary>
    ''' Syncs both grids before a full recalculation. btnRecalc2 and btnRecalc3 follow the same
    ''' sequence.
    ''' </summary>
    Private Sub btnRecalculate_Click(sender As Object, e As EventArgs) Handles btnRecalculate.Click
        UpdateExtentRangesfromDGV()
        UpdateSurfaceResolveRangesfromDGV()
        RecalculateString(True)
    End Sub


    ''' <summary>
    ''' Recalculates every calculation in stringCalculator that is marked as included in the total,
    ''' trimming strings first when the current calculation's options request it. The display is
    ''' then refreshed once for all of them.
    ''' </summary>
    Private Sub RecalculateAll()
        Dim trimRoadStrings As Boolean = False
        ' loading stays True while the display updates, so the checkbox handlers skip redraws. It
        ' is reset on both the success and the exception path.
        loading = True
        Try
            'Trim surfaces and strings
            If Not curStringCalculation.StringCalculationOptions Is Nothing Then
                If curStringCalculation.StringCalculationOptions.IsTrimNetworkStrings Then
                    ' The name "TotalModel" selects trimming of the total model. Any other model
                    ' name is passed to the model-builder trim.
                    If cboModels.Text = "TotalModel" Then
                        LANTERIXApi.Strings.TrimRoadStringsTotalModel()
                    Else
                        LANTERIXApi.Model.TrimStringsToModelBuilderModel(cboModels.Text)
                    End If
                End If
            End If
            ' Per entry, ProcessSections runs first because the substring update consumes its
            ' SectionsList, and Calculate runs last. Entries not included in the total are skipped
            ' entirely.
            For Each mystringCalcPair As KeyValuePair(Of String, BELVETECStringSectionalVolumes) In stringCalculator
                If mystringCalcPair.Value.IsIncludedInTotal Then
                    mystringCalcPair.Value.ProcessSections()
                    mystringCalcPair.Value.curSubString.Update(False, mystringCalcPair.Value.SectionsList)
                    mystringCalcPair.Value.Calculate(False)
                End If
            Next
            UpdateDisplay(True, True, False)
            loading = False
        Catch ex As Exception
            loading = False
        End Try

        If trimRoadStrings Then
            LANTERIXApi.Strings.TrimRoadStringsTotalModel()
        End If
    End Sub

    ''' <summary>
    ''' fullRecalc True trims strings for the chosen model and updates the substring from the new
    ''' sections. False only reprocesses sections and recalculates, which is the lighter path used
    ''' by auto-update on cell edits.
    ''' </summary>
    Private Sub RecalculateString(fullRecalc As Boolean)
        Dim trimRoadStrings As Boolean = False
        loading = True
        Try
            If Not curStringCalculation Is Nothing Then
                'Trim surfaces and strings
                If fullRecalc Then
                    If cboModels.Text = "TotalModel" Then
                        LANTERIXApi.Strings.TrimRoadStringsTotalModel()
                    Else
                        LANTERIXApi.Model.TrimStringsToModelBuilderModel(cboModels.Text)
                    End If
                End If

                ' Must precede the Update call below, which reads SectionsList.
                curStringCalculation.ProcessSections()
                If fullRecalc Then curStringCalculation.curSubString.Update(False, curStringCalculation.SectionsList)
                curStringCalculation.Calculate(False)
                ' fullRecalc is passed through as the display update's third argument.
                UpdateDisplay(False, False, fullRecalc)

                'output metadata
                curStringCalculation.SaveToFile()

            End If
        Catch ex As Exception
            ' Any failure is only printed for debugging. The metadata save above is skipped
            ' because it comes after the failing step.
            ardLibraries.modStandardRoutines.debugPrintException(ex)
            loading = False
        End Try

        If trimRoadStrings Then
            LANTERIXApi.Strings.TrimRoadStringsTotalModel()
        End If
        ' Cleared again after the Try, so loading ends False whether or not an exception occurred.
        loading = False
    End Sub

    ''' <summary>
    ''' Scans the first column of dgvSectionResults for an exact string match. The row position i
    ''' indexes chainageList, so that list's order must match the grid's row order. With no match,
    ''' SelectFirstRowOnly runs instead.
    ''' </summary>
    Private Sub selectChainageInDGV(chainage As String)
        Dim found As Boolean = False
        Dim i As Integer = 0
        For Each dgvRow In dgvSectionResults.Rows
            ' The comparison is textual, so "150.000" does not match a cell showing "150".
            Dim curVal As String = dgvRow.Cells(0).Value
            If curVal = chainage Then
                curChainage = chainageList(i)
                dgvRow.Selected = True
                found = True
                Exit For
            End If
            i += 1
        Next
        If Not found Then SelectFirstRowOnly()
    End Sub

    Private Sub dgvExtensionAndResolveOptions_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvExtensionAndResolveOptions.CellEndEdit
        UpdateSurfaceResolveRangesfromDGV()
        ' The range list is always synced, but recalculation (the light path) runs only when
        ' auto-update is checked and the results grid has fewer rows than maxRowsForAutoUpdate.
        If dgvSectionResults.Rows.Count < maxRowsForAutoUpdate And chkAutoUpdate.Checked = True Then RecalculateString(False)
    End Sub

    ''' <summary>
    ''' A checkbox edit is otherwise not committed until the cell loses focus. Committing here makes
    ''' a toggle raise CellValueChanged immediately.
    ''' </summary>
    Private Sub dgvExtensionAndResolveOptions_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvExtensionAndResolveOptions.CurrentCellDirtyStateChanged
        If TypeOf dgvExtensionAndResolveOptions.CurrentCell Is DataGridViewCheckBoxCell Then
            dgvExtensionAndResolveOptions.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub dgvExtensionAndResolveOptions_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvExtensionAndResolveOptions.CellValueChanged
        ' Negative indices are header cells and are ignored.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            'Check if the edited cell is the checkbox cell
            Dim cell As DataGridViewCell = dgvExtensionAndResolveOptions(e.ColumnIndex, e.RowIndex)
            ' Only checkbox toggles trigger a full recalculation here, regardless of
            ' chkAutoUpdate, though still subject to the row limit. Other cells are handled by
            ' CellEndEdit.
            If TypeOf cell Is DataGridViewCheckBoxCell Then
                If dgvSectionResults.Rows.Count < maxRowsForAutoUpdate Then
                    UpdateSurfaceResolveRangesfromDGV()
                    RecalculateString(True)
                End If
            End If
        End If
    End Sub

    Private Sub cboSectionsList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSectionsList.SelectedIndexChanged
        ' Every settings control funnels into UpdateSettingsUI(True).
        UpdateSettingsUI(True)
    End Sub

    Private Sub cboBaseSurface_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBaseSurface.SelectedIndexChanged
        UpdateSettingsUI(True)
    End Sub

    Private Sub chkApplyCurvatureCorrection_CheckedChanged(sender As Object, e As EventArgs) Handles chkApplyCurvatureCorrection.CheckedChanged
        UpdateSettingsUI(True)
    End Sub

    Private Sub chkTrimAtIntersections_CheckedChanged(sender As Object, e As EventArgs) Handles chkTrimAtIntersections.CheckedChanged
        UpdateSettingsUI(True)
    End Sub

    ''' <summary>
    ''' This handler and the other left/right extent handlers below carry no Handles clause, so they
    ''' fire only when attached with AddHandler.
    ''' </summary>
    Private Sub rdoLeftFullExtents_CheckedChanged(sender As Object, e As EventArgs)
        UpdateSettingsUI(True)
    End Sub

    Private Sub rdoLeftCodeExtents_CheckedChanged(sender As Object, e As EventArgs)
        UpdateSettingsUI(True)
    End Sub

    Private Sub rdoLeftAlignmentExtents_CheckedChanged(sender As Object, e As EventArgs)
        UpdateSettingsUI(True)
    End Sub

    Private Sub rdoLeftWidthExtents_CheckedChanged(sender As Object, e As EventArgs)
        UpdateSettingsUI(True)
    End Sub

    Private Sub cboLeftCode_SelectedIndexChanged(sender As Object, e As EventArgs)
        UpdateSettingsUI(True)
    End Sub

    Private Sub cboLeftAlignment_SelectedIndexChanged(sender As Object, e As EventArgs)
        UpdateSettingsUI(True)
    End Sub

    Private Sub txtLeftWidth_TextChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub rdoRightFullExtents_CheckedChanged(sender As Object, e As EventArgs)
        UpdateSettingsUI(True)
    End Sub

    Private Sub rdoRightCodeExtents_CheckedChanged(sender As Object, e As EventArgs)
        UpdateSettingsUI(True)
    End Sub

    Private Sub rdoRightAlignmentExtents_CheckedChanged(sender As Object, e As EventArgs)
        UpdateSettingsUI(True)
    End Sub

    Private Sub rdoRightWidthExtents_CheckedChanged(sender As Object, e As EventArgs)
        UpdateSettingsUI(True)
    End Sub

    Private Sub cboRightCode_SelectedIndexChanged(sender As Object, e As EventArgs)
        UpdateSettingsUI(True)
    End Sub

    Private Sub cboRightAlignment_SelectedIndexChanged(sender As Object, e As EventArgs)
        UpdateSettingsUI(True)
    End Sub

    Private Sub txtLeftWidth_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Enter (character 13) applies the width. Handled suppresses the key's default processing,
        ' and ordinary typing does not refresh the settings.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            UpdateSettingsUI(True)
        End If
    End Sub

    Private Sub txtRightWidth_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            UpdateSettingsUI(True)
        End If
    End Sub

    Private Sub txtStartChainage_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtStartChainage.KeyPress
        ' Chainage boxes likewise apply only on Enter, not on each keystroke.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            UpdateSettingsUI(True)
        End If
    End Sub

    Private Sub txtEndChainage_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEndChainage.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            UpdateSettingsUI(True)
        End If
    End Sub

    ''' <summary>
    ''' Exports dgvSectionResults to the chosen .xlsx file through AJEBDGVExcelConnector, then opens
    ''' the file.
    ''' </summary>
    Private Sub btnExportSections_Click(sender As Object, e As EventArgs) Handles btnExportSections.Click
        Dim saveFileDialogController As New SaveFileDialog
        saveFileDialogController.Filter = "Excel Files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        saveFileDialogController.Title = "Export Export"

        'process if a file has been selected
        If saveFileDialogController.ShowDialog() = DialogResult.OK Then
            Dim filePath As String = saveFileDialogController.FileName
            Dim connector As New AJEBDGVExcelConnector(filePath, dgvSectionResults, True, True)
            connector.update()
            MsgBox(saveFileDialogController.FileName & " created.")
            Dim startInfo As New System.Diagnostics.ProcessStartInfo With {
                .FileName = saveFileDialogController.FileName,
                .UseShellExecute = True
            }
            ' UseShellExecute lets the operating system open the file with its associated
            ' application.
            System.Diagnostics.Process.Start(startInfo)
        Else
            'no file selected
            MsgBox("No file selected!")
        End If
    End Sub

    ''' <summary>
    ''' Same export flow for dgvMaterialSectionResults.
    ''' </summary>
    Private Sub btnExportMaterials_Click(sender As Object, e As EventArgs) Handles btnExportMaterials.Click
        Dim saveFileDialogController As New SaveFileDialog
        saveFileDialogController.Filter = "Excel Files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        saveFileDialogController.Title = "Export Export"

        'process if a file has been selected
        If saveFileDialogController.ShowDialog() = DialogResult.OK Then
            Dim filePath As String = saveFileDialogController.FileName
            Dim connector As New AJEBDGVExcelConnector(filePath, dgvMaterialSectionResults, True, True)
            connector.update()
            MsgBox(saveFileDialogController.FileName & " created.")
            Dim startInfo As New System.Diagnostics.ProcessStartInfo With {
                .FileName = saveFileDialogController.FileName,
                .UseShellExecute = True
            }
            System.Diagnostics.Process.Start(startInfo)
        Else
            'no file selected
            MsgBox("No file selected!")
        End If
    End Sub

    ''' <summary>
    ''' Outputs subbase-type section points. The design button below differs only in point type.
    ''' </summary>
    Private Sub btnExportSubbaseCogoPoints_Click(sender As Object, e As EventArgs) Handles btnExportSubbaseCogoPoints.Click
        If curStringCalculation IsNot Nothing Then
            'Output cogo points to civil 3d model
            curStringCalculation.OutputCogoPoints(BELVETECSectionPointType.subbase)
        End If
    End Sub

    Private Sub btnExportDesignPointsCogo_Click(sender As Object, e As EventArgs) Handles btnExportDesignPointsCogo.Click
        If curStringCalculation IsNot Nothing Then
            'Output cogo points to civil 3d model
            curStringCalculation.OutputCogoPoints(BELVETECSectionPointType.design)
        End If
    End Sub

    Private Sub chkShowSubgradeLine_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowSubgradeLine.CheckedChanged
        ' Redraws the first selected results row, but not during a recalculation (loading) and not
        ' when no row is selected.
        If Not loading AndAlso dgvSectionResults.SelectedRows.Count > 0 Then RedrawSection(dgvSectionResults.SelectedRows(0).Index)
    End Sub

    Private Sub chkShowDesignCodes_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowDesignCodes.CheckedChanged
        If Not loading AndAlso dgvSectionResults.SelectedRows.Count > 0 Then RedrawSection(dgvSectionResults.SelectedRows(0).Index)
    End Sub

    Private Sub btnAddExtentRange_Click(sender As Object, e As EventArgs) Handles btnAddExtentRange.Click
        With dgvExtents
            ' Values follow the column order from InitialiseExtentRangesDataGridView: chainages
            ' -1000000 to 1000000, Left, Cut, Full, blank code, blank alignment, width "-15". A
            ' blank that is not in a combo list raises DataError.
            .Rows.Add("-1000000", "1000000", "Left", "Cut", "Full", "", "", "-15")
        End With
    End Sub

    ''' <summary>
    ''' The empty body keeps the grid from showing its default error dialog for values missing from
    ''' a combo DataSource.
    ''' </summary>
    Private Sub dgvExtents_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvExtents.DataError
    End Sub

    Private Sub btnDeleteExtentRange_Click(sender As Object, e As EventArgs) Handles btnDeleteExtentRange.Click
        With dgvExtents
            ' The ranges are re-synced and recalculated only when rows were actually removed.
            ' Otherwise the user gets a warning.
            If .SelectedRows.Count > 0 Then
                'Remove selected rows
                For Each row As DataGridViewRow In .SelectedRows
                    .Rows.Remove(row)
                Next
                UpdateExtentRangesfromDGV()
                RecalculateString(True)
            Else
                ' Notify the user to select a row
                MessageBox.Show("Please select a row to delete.", "No Row Selected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End With
    End Sub

    Private Sub dgvExtents_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvExtents.CellEndEdit
        UpdateExtentRangesfromDGV()
        ' Same guarded light recalculation as the resolve grid's CellEndEdit.
        If dgvSectionResults.Rows.Count < maxRowsForAutoUpdate And chkAutoUpdate.Checked = True Then RecalculateString(False)
    End Sub

    Private Sub btnRecalc2_Click(sender As Object, e As EventArgs) Handles btnRecalc2.Click
        UpdateExtentRangesfromDGV()
        UpdateSurfaceResolveRangesfromDGV()
        RecalculateString(True)
    End Sub

    Private Sub btnRecalc3_Click(sender As Object, e As EventArgs) Handles btnRecalc3.Click
        UpdateExtentRangesfromDGV()
        UpdateSurfaceResolveRangesfromDGV()
        RecalculateString(True)
    End Sub

    Private Sub btnOutput2dPolylines_Click(sender As Object, e As EventArgs) Handles btnOutput2dPolylines.Click
        If Not curStringCalculation Is Nothing Then
            ' The boolean is True for the 2D buttons and False for the 3D ones. The point type and
            ' the "Sub" or "Des" argument are paired consistently across the four buttons.
            curStringCalculation.OutputPolylines(BELVETECSectionPointType.subbase, True, "Sub")
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handles the 2D design-points button.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btnOutput2dPolylinesDesignPoints.Click
        If Not curStringCalculation Is Nothing Then
            curStringCalculation.OutputPolylines(BELVETECSectionPointType.design, True, "Des")
        End If
    End Sub

    Private Sub btnOutput3dPolylines_Click(sender As Object, e As EventArgs) Handles btnOutput3dPolylines.Click
        If Not curStringCalculation Is Nothing Then
            curStringCalculation.OutputPolylines(BELVETECSectionPointType.subbase, False, "Sub")
        End If
    End Sub

    Private Sub btnOutput3dPolylinesDesignPoints_Click(sender As Object, e As EventArgs) Handles btnOutput3dPolylinesDesignPoints.Click
        If Not curStringCalculation Is Nothing Then
            curStringCalculation.OutputPolylines(BELVETECSectionPointType.design, False, "Des")
        End If
    End Sub

    Private Sub btnOutputSurface_Click(sender As Object, e As EventArgs) Handles btnOutputSurface.Click
        If Not curStringCalculation Is Nothing Then
            ' txtTriangleLength must hold numeric text, because CDbl converts it directly with no
            ' check.
            curStringCalculation.OutputSurface(chkBoundaryRetraction.Checked, CDbl(txtTriangleLength.Text))
        End If
    End Sub

    Private Sub chkShowDesignFillLine_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowDesignFillLine.CheckedChanged
        If Not loading AndAlso dgvSectionResults.SelectedRows.Count > 0 Then RedrawSection(dgvSectionResults.SelectedRows(0).Index)
    End Sub

    Private Sub Design1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Design1.MouseDoubleClick
        ' A middle-button double-click fits the whole view.
        If e.Button = MouseButtons.Middle Then
            Design1.ZoomFit()
        End If
    End Sub

    Private Sub btnPickChainage_Click(sender As Object, e As EventArgs) Handles btnPickChainage.Click
        If curStringCalculation IsNot Nothing Then
            ' The form is hidden so the user can pick on screen, and it is shown again after the
            ' selection.
            Me.Hide()
            Dim chainageVal As Double = LANTERIXApi.onScreenPick.pickChainage(curStringCalculation.StringName, "Select Chainage: ")
            ' Snaps the pick to the nearest chainage by absolute difference and formats it to
            ' three decimals to match the grid text. For a pick of 152.3 with chainages 150 and
            ' 160, this gives "150.000".
            Dim chainageString As String = chainageList.OrderBy(Function(x) Math.Abs(x - chainageVal)).First.ToString("0.000")
            selectChainageInDGV(chainageString)
            Me.Show()
        End If
    End Sub

    ''' <summary>
    ''' Replaces every resolve row with eight defaults, one for each combination of Datum/Design,
    ''' Cut/Fill and Left/Right. Each row supplies nine positional values. Nothing is synced or
    ''' recalculated until a recalculate action or an edit runs.
    ''' </summary>
    Private Sub btnAddDefaults_Click(sender As Object, e As EventArgs) Handles btnAddDefaults.Click
        With dgvExtensionAndResolveOptions
            .Rows.Clear()
            .Rows.Add("-1000000", "1000000", "Datum", "Cut", "Left", "100000", True, "0", "-3")
            .Rows.Add("-1000000", "1000000", "Datum", "Cut", "Right", "100000", True, "0", "-3")
            .Rows.Add("-1000000", "1000000", "Datum", "Fill", "Right", "100000", True, "0", "-3")
            .Rows.Add("-1000000", "1000000", "Datum", "Fill", "Left", "100000", True, "0", "-3")
            .Rows.Add("-1000000", "1000000", "Design", "Cut", "Left", "100000", True, "0", "-3")
            .Rows.Add("-1000000", "1000000", "Design", "Cut", "Right", "100000", True, "0", "-3")
            .Rows.Add("-1000000", "1000000", "Design", "Fill", "Right", "100000", True, "0", "-3")
            .Rows.Add("-1000000", "1000000", "Design", "Fill", "Left", "100000", True, "0", "-3")
        End With
    End Sub
End Class
