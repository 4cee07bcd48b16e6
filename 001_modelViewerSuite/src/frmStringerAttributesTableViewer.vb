' Shows the records of a stringer attribute table, picked from a list, in an editable grid and
' writes cell changes back to the LiteDB store through StringerAttributeManager. The loading flag
' mutes the selection and cell-change handlers while combo boxes and the grid are refilled by
' code, so refreshes and database writes follow user actions. Cells that fail their column's
' validator are tinted, and columns with option lists get one floating ComboBox laid over the
' entered cell, whose text is copied back into the cell, which in turn reaches the database write.
' The grid can also be bulk-overridden or exported to a CAD table, Excel or CSV.
Imports ardLibraries.AJEBDPIScaling
Imports ardLibraries.modPublics
Imports LiteDB
Imports System.Runtime.InteropServices

Public Class frmStringerAttributesTableViewer
    <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> '  Important, SetLastError
    Private Shared Function SendMessage(hWnd As IntPtr, msg As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr
    End Function
    ''' <summary>
    ''' Sent through SendMessage with wParam 0 to stop the grid painting and with 1 to let it paint
    ''' again; RefreshTable brackets the refill with this pair.
    ''' </summary>
    Const WM_SETREDRAW As Integer = &HB

    ''' <summary>
    ''' True while code fills controls; cboTables, cboObject and CellValueChanged handlers return
    ''' early, so programmatic refills neither reload the grid repeatedly nor write to the database.
    ''' </summary>
    Private loading As Boolean = False
    ''' <summary>
    ''' One drop-down reused for every cell whose column has validation options; CellEnter reparents
    ''' it onto the grid and moves it over the entered cell.
    ''' </summary>
    Private WithEvents overlayComboBox As New ComboBox
    ''' <summary>
    ''' Mirrors the check box; it chooses between the full table list and the tables with invalid
    ''' records, and is passed to ShowTableRecords for the row filter.
    ''' </summary>
    Private showOnlyInvalid As Boolean = False

    Private Sub frmStringerAttributesTableViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Setting SelectedIndex inside PopulateTablesComboBox raises SelectedIndexChanged, which
        ' must not refresh before the filter defaults below are set.
        loading = True

        'adjust grid for resolution
        RescaleDataGridViewColumns(dgvTable)

        'populate fields
        PopulateTablesComboBox()
        cboOperator.Text = "="
        cboObject.Text = "Cogo Point"
        txtTableFilterValue.Text = ""

        loading = False

        'select first entry to display basic table info
        Try
            ' The explicit PopulateTableFilterColumns and RefreshTable calls at the end load the
            ' first table whether or not this selection raises a change event.
            If cboTables.Items.Count > 0 Then
                cboTables.SelectedIndex = 0
            End If
        Catch ex As Exception
        End Try

        'Setup custom combo box
        overlayComboBox.Visible = False
        ' Matching the grid font keeps the overlay text the same size as the cell text it covers.
        overlayComboBox.Font = dgvTable.Font
        overlayComboBox.FlatStyle = FlatStyle.Flat
        ' Added to the form here so it exists; CellEnter later makes the grid its parent for
        ' positioning.
        Me.Controls.Add(overlayComboBox)

        'deselect the cell
        dgvTable.ClearSelection()
        overlayComboBox.Visible = False

        'Translate form
        belvetecTrans.evaluateForm(Me, True)

        'populate filter
        PopulateTableFilterColumns(cboTables.Text)

        'Refresh the table
        RefreshTable()
    End Sub

    ''' <summary>
    ''' Rebuilds the filter column list for one table: a blank first entry, then each column of its
    ''' definition; an unknown table leaves only the blank entry. The value box is cleared so a
    ''' value typed for the old column is not applied to the new one.
    ''' </summary>
    Private Sub PopulateTableFilterColumns(tableName As String)
        cboTableFilterColumn.Items.Clear()
        cboTableFilterColumn.Items.Add("")
        Dim tableDef As TableDefinition = StringerAttributeManager.GetTableDefinition(tableName)

        If tableDef IsNot Nothing Then
            For Each col As ColumnDefinition In tableDef.Columns
                cboTableFilterColumn.Items.Add(col.ColumnName)
            Next
            ' The blank entry makes the count at least one, so the selection always resets to the
            ' blank column.
            If cboTableFilterColumn.Items.Count > 0 Then
                cboTableFilterColumn.SelectedIndex = 0
            End If
        End If

        txtTableFilterValue.Text = ""
    End Sub

    ''' <summary>
    ''' Fills the table list either from every table in the database or only those with invalid
    ''' records, then selects the first; callers set loading first so that selection does not
    ''' trigger a refresh.
    ''' </summary>
    Private Sub PopulateTablesComboBox()
        cboTables.Items.Clear()

        'set tables
        If Not showOnlyInvalid Then
            For Each tableName As String In StringerAttributeManager.GetTablesFromDatabase
                cboTables.Items.Add(tableName)
            Next
        Else
            Dim list As New List(Of String)
            list = StringerAttributeManager.GetTablesWithInvalidRecords()

            For Each tableType As String In list
                cboTables.Items.Add(tableType)
            Next
        End If

        If cboTables.Items.Count > 0 Then
            cboTables.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Opens its own database connection and scans every document and every field except _id,
    ''' returning True at the first value its field validator rejects; fields without a validator
    ''' are ignored and any exception yields False.
    ''' </summary>
    Private Function TableHasInvalidRecord(tableName As String) As Boolean
        Try
            Using db As New LiteDatabase(StringerAttributeManager.GetConnectionString())
                Dim col = db.GetCollection(Of BsonDocument)(tableName, BsonAutoId.ObjectId)

                For Each doc As BsonDocument In col.FindAll()
                    For Each key As String In doc.Keys
                        If key = "_id" Then Continue For

                        ' Values are checked as trimmed text, the same form CellFormatting
                        ' validates, so this scan and the grid tint judge a value alike.
                        Dim fieldValue As String = If(doc(key) IsNot Nothing, doc(key).ToString().Trim(), "")
                        Dim validator = StringerAttributeManager.GetFieldValidator(tableName, key)

                        If validator IsNot Nothing AndAlso Not StringerAttributeManager.IsValidValue(validator, fieldValue) Then
                            'Found an invalid value, return True immediately
                            Return True
                        End If
                    Next
                Next
            End Using
        Catch ex As Exception
        End Try

        'Return False if no invalid value is found
        Return False
    End Function

    Private Sub cboTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTables.SelectedIndexChanged
        If loading Then Exit Sub
        ' The filter columns are rebuilt before the refresh so the TableFilter built there refers
        ' to the new table's columns.
        PopulateTableFilterColumns(cboTables.Text)
        RefreshTable()
    End Sub

    ''' <summary>
    ''' Reloads the grid for the selected table: sizing and painting are switched off,
    ''' ShowTableRecords fills dgvTable for the chosen object type and filter, link columns are
    ''' locked, painting resumes, sorting is disabled and Fill sizing returns. Nothing happens when
    ''' no table is selected.
    ''' </summary>
    Private Sub RefreshTable()
        If cboTables.SelectedItem Is Nothing Then
            Exit Sub
        Else
            ' Disable automatic sizing before making any modifications
            dgvTable.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            dgvTable.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            dgvTable.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            dgvTable.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing

            'suspend the main DGV form to speed up UI when populating table with many records
            SendMessage(dgvTable.Handle, WM_SETREDRAW, 0, 0)

            dgvTable.SuspendLayout()

            Dim selectedTable = cboTables.SelectedItem.ToString()
            ' Built from the filter controls as they stand at this moment.
            Dim tableFilter As New TableFilter(cboTableFilterColumn.Text, cboOperator.Text, txtTableFilterValue.Text)

            ' The object text must match these exact strings; it picks the TableType passed to
            ' ShowTableRecords and which link columns are locked.
            If cboObject.Text = "Cogo Point" Then
                StringerAttributeManager.ShowTableRecords(selectedTable, StringerAttributesProjectSettings.TableType.CogoPoints, tableFilter, dgvTable, showOnlyInvalid)

                'The point number and code columns should be read-only as the DB link uses these values. If changed then the link would be broken
                If dgvTable.Columns.Contains("PointNumber") Then
                    dgvTable.Columns("PointNumber").ReadOnly = True
                End If
                If dgvTable.Columns.Contains("Code") Then
                    dgvTable.Columns("Code").ReadOnly = True
                End If

            ElseIf cboObject.Text = "Survey String" Then
                StringerAttributeManager.ShowTableRecords(selectedTable, StringerAttributesProjectSettings.TableType.SurveyStrings, tableFilter, dgvTable, showOnlyInvalid)

                'The code column should be read-only as the DB link uses this value. If changed then the link would be broken
                If dgvTable.Columns.Contains("Code") Then
                    dgvTable.Columns("Code").ReadOnly = True
                End If
            End If

            'deselect the cell
            dgvTable.ClearSelection()
            ' The overlay is hidden because the cell it covered may hold other data or sit
            ' elsewhere after the refill.
            overlayComboBox.Visible = False

            dgvTable.ResumeLayout()

            'resume the main form
            SendMessage(dgvTable.Handle, WM_SETREDRAW, 1, 0)
            ' Re-enabling redraw does not repaint by itself, so an explicit Refresh is needed to
            ' show the new rows.
            dgvTable.Refresh()

            'Disable sorting!
            For Each col As DataGridViewColumn In dgvTable.Columns
                ' Applied after each refill so every column present at this point is unsortable.
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Re-enable automatic sizing after modifications
            dgvTable.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        End If
    End Sub

    Private Sub cboObject_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboObject.SelectedIndexChanged
        If loading Then Exit Sub
        RefreshTable()
    End Sub

    Private Sub txtFilter_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            RefreshTable()
        End If
    End Sub

    ''' <summary>
    ''' Switches between all tables and tables with invalid records. When none are invalid the user
    ''' is told and the box is unchecked; that raises this handler again, which reloads the full
    ''' list and, when any tables exist, refreshes the grid before this call reloads the list once
    ''' more.
    ''' </summary>
    Private Sub chkShowOnlyInvalid_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowOnlyInvalid.CheckedChanged
        loading = True

        showOnlyInvalid = chkShowOnlyInvalid.Checked
        PopulateTablesComboBox()

        If cboTables.Items.Count = 0 Then
            MessageBox.Show("No invalid table entries found.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            chkShowOnlyInvalid.Checked = False
            showOnlyInvalid = False
            PopulateTablesComboBox()
        Else
            If cboTables.SelectedItem Is Nothing Then
            Else
                RefreshTable()
            End If
        End If

        loading = False
    End Sub

    ''' <summary>
    ''' Writes the changed cell to the database, keyed by the row's _id. Header indices (-1) and
    ''' rows without an id are skipped. Values assigned by the overlay handlers and by the override
    ''' loop reach this handler too.
    ''' </summary>
    Private Sub dgvTable_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTable.CellValueChanged
        If loading Then Exit Sub

        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            Dim row As DataGridViewRow = dgvTable.Rows(e.RowIndex)
            Dim recordID As String = Convert.ToString(GetRowRecordID(row))
            If String.IsNullOrEmpty(recordID) Then
                Exit Sub
            End If

            Dim tableName As String = cboTables.SelectedItem.ToString()
            Dim fieldName As String = dgvTable.Columns(e.ColumnIndex).Name
            Dim newValue As String = If(row.Cells(e.ColumnIndex).Value IsNot Nothing, row.Cells(e.ColumnIndex).Value.ToString(), "")

            ' Update the LiteDB database                                      
            StringerAttributeManager.UpdateAttributeField(recordID, tableName, fieldName, newValue)
        End If
    End Sub

    ''' <summary>
    ''' Committing as soon as the cell becomes dirty makes CellValueChanged fire and write to the
    ''' database immediately, not only when the cell is left.
    ''' </summary>
    Private Sub dgvTable_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvTable.CurrentCellDirtyStateChanged
        If dgvTable.IsCurrentCellDirty Then
            ' Commit the edit to trigger validation and reset dataGridView background
            dgvTable.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Runs for each cell as it is painted and looks up the column's validator every time, so tints
    ''' follow the current value without a reload.
    ''' </summary>
    Private Sub dgvTable_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvTable.CellFormatting
        Dim columnName As String = dgvTable.Columns(e.ColumnIndex).Name

        ' Skip coloring for the _id column
        If columnName = "_id" Then Exit Sub

        Dim value As String = If(e.Value IsNot Nothing, e.Value.ToString().Trim(), "")

        ' Retrieve validator
        If cboTables.SelectedItem Is Nothing Then
            Exit Sub
        End If
        Dim validator = StringerAttributeManager.GetFieldValidator(cboTables.SelectedItem.ToString(), columnName)

        ' Check validity and apply style
        If validator IsNot Nothing Then
            If Not StringerAttributeManager.IsValidValue(validator, value) Then
                e.CellStyle.BackColor = Color.LightSalmon ' Highlight invalid cells
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the overlay drop-down for columns with options. A multi-cell selection hides it so
    ''' range selection for the override is not interrupted.
    ''' </summary>
    Private Sub dgvTable_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTable.CellEnter
        If dgvTable.SelectedCells.Count > 1 Then
            overlayComboBox.Visible = False
            Exit Sub
        End If

        Dim columnName As String = dgvTable.Columns(e.ColumnIndex).Name
        Dim options As List(Of String) = StringerAttributeManager.GetFieldValidationOptions(cboTables.SelectedItem.ToString, columnName)

        If options IsNot Nothing AndAlso options.Count > 0 Then
            ' Get the cell rectangle
            Dim cellRect As Rectangle = dgvTable.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)

            ' Update the position and size of the overlay ComboBox
            overlayComboBox.Visible = True
            ' With the grid as parent, the overlay Location uses grid client coordinates, the same
            ' ones GetCellDisplayRectangle returns.
            overlayComboBox.Parent = dgvTable
            overlayComboBox.Location = cellRect.Location
            overlayComboBox.Size = cellRect.Size

            ' Configure the overlay ComboBox
            overlayComboBox.DropDownStyle = ComboBoxStyle.DropDown
            ' DropDown style with autocomplete off lets a value be typed that is not in the option
            ' list.
            overlayComboBox.AutoCompleteMode = AutoCompleteMode.None
            overlayComboBox.AutoCompleteSource = AutoCompleteSource.None
            overlayComboBox.Items.Clear()
            overlayComboBox.Items.AddRange(options.ToArray())

            ' Set the current value
            overlayComboBox.Text = If(dgvTable.Rows(e.RowIndex).Cells(e.ColumnIndex).Value?.ToString(), "")

            ' Bring the overlay ComboBox to the front and focus it
            overlayComboBox.BringToFront()
            overlayComboBox.Focus()
            ' The list opens at once so the options are visible as soon as the cell is entered.
            overlayComboBox.DroppedDown = True
        Else
            overlayComboBox.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the overlay text into the cell being left, using the event indices rather than
    ''' CurrentCell; the assignment reaches CellValueChanged and so the database.
    ''' </summary>
    Private Sub dgvTable_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTable.CellLeave
        If overlayComboBox.Visible Then
            Dim columnIndex As Integer = e.ColumnIndex
            Dim rowIndex As Integer = e.RowIndex

            ' Update the DataGridView cell value with the overlay ComboBox value
            dgvTable.Rows(rowIndex).Cells(columnIndex).Value = overlayComboBox.Text

            ' Hide the overlay ComboBox
            overlayComboBox.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Covers focus leaving the overlay without a cell change; the text goes into whichever cell is
    ''' current at that moment.
    ''' </summary>
    Private Sub overlayComboBox_LostFocus(sender As Object, e As EventArgs) Handles overlayComboBox.LostFocus
        If overlayComboBox.Visible AndAlso dgvTable.CurrentCell IsNot Nothing Then
            dgvTable.CurrentCell.Value = overlayComboBox.Text
            overlayComboBox.Visible = False
        End If
    End Sub

    Private Sub dgvTable_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvTable.DataError
        ' Values the grid cannot convert or format are ignored instead of raising the default
        ' error dialog.
        e.ThrowException = False
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ' Keeps CellValueChanged from writing while the grid is refilled on demand.
        loading = True
        RefreshTable()
        loading = False
    End Sub

    Private Sub CADTableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CADTableToolStripMenuItem.Click
        ' The exported table is titled from the table and object names, e.g. "Trees - Cogo Point".
        BELVETECUtilities.DataViewtoTable(dgvTable, cboTables.Text & " - " & cboObject.Text, Me)
    End Sub

    ''' <summary>
    ''' Writes one value into every selected editable cell after a confirmation. InputBox returns an
    ''' empty string on cancel, so cancelling and entering nothing both stop here.
    ''' </summary>
    Private Sub btnOverrideSelected_Click(sender As Object, e As EventArgs) Handles btnOverrideSelected.Click
        If dgvTable.SelectedCells.Count = 0 Then
            MessageBox.Show("No cells selected.", "Override Selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim overrideValue As String = InputBox("Enter override value:", "Override Selected")
        If overrideValue = "" Then
            Exit Sub
        End If

        Dim result As DialogResult = MessageBox.Show($"Are you sure you want to override the selected cells with the value '{overrideValue}'?", "Confirm Override", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result <> DialogResult.Yes Then
            Exit Sub
        End If

        ' Apply the override to selected cells
        Dim tableName As String = cboTables.SelectedItem.ToString()
        For Each cell As DataGridViewCell In dgvTable.SelectedCells
            Dim fieldName As String = dgvTable.Columns(cell.ColumnIndex).Name
            Dim row As DataGridViewRow = dgvTable.Rows(cell.RowIndex)

            ' Skip read-only cells
            If dgvTable.Columns(cell.ColumnIndex).ReadOnly Then
                Continue For
            End If

            ' Update the cell value
            cell.Value = overrideValue

            ' Update the LiteDB database
            Dim recordID As String = Convert.ToString(GetRowRecordID(row))
            ' Rows without an id still show the new value in the grid but get no database write.
            If String.IsNullOrEmpty(recordID) Then Continue For

            StringerAttributeManager.UpdateAttributeField(recordID, tableName, fieldName, overrideValue)
        Next
    End Sub

    ''' <summary>
    ''' Convert.ToString turns a Nothing or DBNull id into an empty string, which callers treat as a
    ''' row without a record.
    ''' </summary>
    Private Function GetRowRecordID(row As DataGridViewRow) As String
        Dim id As String = ""
        id = Convert.ToString(row.Cells("_id").Value)
        Return id
    End Function

    Private Sub ExcelSpreadsheetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExcelSpreadsheetToolStripMenuItem.Click
        Dim sfd As New SaveFileDialog
        sfd.Filter = "Excel Files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        sfd.Title = "Export Export"

        ' Cancelling the dialog only shows a message; nothing is written.
        If sfd.ShowDialog = DialogResult.OK Then
            'Get path
            Dim dPath As String = sfd.FileName

            'Update df to DGV
            Dim xlConnector As AJEBDGVExcelConnector = New AJEBDGVExcelConnector(dPath, dgvTable, False, False)
            xlConnector.update()
            MsgBox(sfd.FileName & " created.")
        Else
            MsgBox("No file selected!")
        End If
    End Sub

    ''' <summary>
    ''' Writes a header line of column header texts, then one line per data row with every cell,
    ''' including _id, passed through QuoteCSV; the text is built in memory and written in one call,
    ''' and any error is shown in a message box.
    ''' </summary>
    Private Sub CSVFIleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CSVFIleToolStripMenuItem.Click
        Dim sfd As New SaveFileDialog
        sfd.Filter = "CSV Files (*.csv)|*.csv|All files (*.*)|*.*"
        sfd.Title = "Export to CSV"

        If sfd.ShowDialog = DialogResult.OK Then
            Dim csvPath As String = sfd.FileName

            Try
                Dim sb As New System.Text.StringBuilder()

                ' Add headers
                Dim headerNames As New List(Of String)
                For Each column As DataGridViewColumn In dgvTable.Columns
                    headerNames.Add(QuoteCSV(column.HeaderText))
                Next
                sb.AppendLine(String.Join(",", headerNames))

                ' Add rows
                For Each row As DataGridViewRow In dgvTable.Rows
                    ' The grid's placeholder row for new entries is not data and is left out.
                    If row.IsNewRow Then Continue For

                    Dim rowValues As New List(Of String)
                    For Each cell As DataGridViewCell In row.Cells
                        Dim cellValue As String = If(cell.Value Is Nothing, "", cell.Value.ToString())
                        rowValues.Add(QuoteCSV(cellValue))
                    Next
                    sb.AppendLine(String.Join(",", rowValues))
                Next

                ' Write to file
                IO.File.WriteAllText(csvPath, sb.ToString())

                MessageBox.Show("CSV export completed successfully.", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show("An error occurred while exporting: " & ex.Message, "Export Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            MsgBox("No file selected!")
        End If
    End Sub

    ''' <summary>
    ''' Quotes a field only when it holds a comma, quote or line break, doubling inner quotes: a,b"c
    ''' becomes "a,b""c", while plain text such as abc is returned unchanged.
    ''' </summary>
    Private Function QuoteCSV([field] As String) As String
        If [field].Contains(",") OrElse [field].Contains("""") OrElse [field].Contains(vbCr) OrElse [field].Contains(vbLf) Then
            [field] = [field].Replace("""", """""")
            Return $"""{[field]}"""
        End If
        Return [field]
    End Function

    Private Sub dgvTable_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTable.CellContentClick

    End Sub
End Class
