' Edits table schemas kept in a LiteDB file, where each table is one TableDefinition in the
' "Tables" collection, keyed by its table name. On load the form opens the project's own schema
' database if it exists, and otherwise the shared DefaultSchema.db. Choosing a table in the list
' loads its columns into the grid. Edits set a dirty flag, and switching tables or files with
' unsaved edits asks to save first. SaveCurrentTable turns the grid into a TableDefinition,
' upserts it and reloads the list. The .fvf validator files in the Connect folder fill the
' table-level validator dropdown, and the field names of the chosen file fill each column's
' validator dropdown, so those lists must be built before the grid.
Imports Autodesk.AutoCAD.ApplicationServices
Imports LiteDB
Imports TermReplacer
Imports ardLibraries
Imports System.IO
Public Class frmStringerSchemaEditor
	''' <summary>
	''' True only when the form opened on the project's existing database; LoadSchemaList then
	''' titles the form with the bare file name and "(Current Database)" instead of the full path.
	''' </summary>
	Private localMode As Boolean = False
	''' <summary>
	''' Name the record being edited is stored under, or empty when there is none; SaveCurrentTable
	''' compares it with the typed name to detect renames and name clashes.
	''' </summary>
	Private originalTableName As String = ""
	''' <summary>
	''' Always of the form "Filename=&lt;path&gt;;Connection=shared"; several methods recover the
	''' path by taking the text before the first ';' and removing "Filename=".
	''' </summary>
	Private connectionString As String
	''' <summary>
	''' Dirty flag, set by typing in the name box or editing a grid cell while isLoadingTable is
	''' False, and cleared by every load and save.
	''' </summary>
	Private unsavedChanges As Boolean = False
	''' <summary>
	''' List index whose columns were last loaded, used to put the selection back when a switch is
	''' cancelled or its save fails.
	''' </summary>
	Private previousSelectedIndex As Integer = -1
	''' <summary>
	''' Raised around programmatic changes to the name box and grid so their change events do not
	''' set unsavedChanges.
	''' </summary>
	Private isLoadingTable As Boolean = False
	''' <summary>
	''' Names of the .fvf files found in the Connect folder, without extension.
	''' </summary>
	Private availableTableValidators As List(Of String)
	''' <summary>
	''' "None" followed by the field names of the selected .fvf file; the grid's validator column
	''' gets a fresh copy of this list as its DataSource.
	''' </summary>
	Private availableColumnValidatorNames As List(Of String)

	Private Sub frmStringerSchemaEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		' Scales the list height through the DPI helper so it fits the form at non-default display
		' scaling.
		lstTables.Height = ardLibraries.AJEBDPIScaling.ScaleValue(364)

		' Load available field validators
		LoadAvailableFieldValidators()

		' Check if the current project DB exists
		Dim localDBExists As Boolean = False
		Dim dbLocation As String

		' Without project settings localDBExists stays False, so the default schema is used.
		If StringerAttributeManager.ProjectSettings IsNot Nothing Then
			dbLocation = Path.Combine(zdat.filePaths.datafolder, StringerAttributeManager.ProjectSettings.SchemaFileName & ".db")
			' An explicit other location replaces the data-folder path entirely rather than being
			' combined with it.
			If StringerAttributeManager.ProjectSettings.UseOtherDatabaseLocation Then
				dbLocation = StringerAttributeManager.ProjectSettings.OtherDatabaseLocation
			End If

			If File.Exists(dbLocation) Then
				localDBExists = True
			End If
		End If

		' Shared connection mode lets this form open a fresh LiteDatabase for each operation,
		' including one nested inside another during a save.
		If localDBExists Then
			connectionString = "Filename=" & dbLocation & ";Connection=shared"
			localMode = True
		Else
			' Fallback file, which Save As Default overwrites with a copy of the current schema.
			dbLocation = zdat.filePaths.commonFolder & "Connect\DefaultSchema.db"
			connectionString = "Filename=" & dbLocation & ";Connection=shared"
			localMode = False
		End If

		InitializeDataGridView()
		LoadSchemaList()
		' Runs after the grid and list are filled, so it sees the finished form.
		belvetecTrans.evaluateForm(Me, True)
	End Sub

	''' <summary>
	''' Rescans the Connect folder for .fvf files, fills the table validator dropdown with their
	''' names, and rebuilds the per-column field list from the first file.
	''' </summary>
	Private Sub LoadAvailableFieldValidators()
		' Path to the Connect directory
		Dim fieldValidatorPath As String = zdat.filePaths.commonFolder & "Connect" & Path.DirectorySeparatorChar
		' Creating the folder first keeps Directory.GetFiles from throwing on a fresh install.
		If Not Directory.Exists(fieldValidatorPath) Then
			Directory.CreateDirectory(fieldValidatorPath)
		End If

		' Get all .fvf files
		Dim validatorFiles As List(Of String) = Directory.GetFiles(fieldValidatorPath, "*.fvf").ToList()

		' Extract validator names (without .fvf extension) and store in availableTableValidators
		availableTableValidators = New List(Of String)()
		' Clearing the items also clears the selection, so the SelectedIndex assignment below
		' raises the change handler.
		cboFieldValidator.Items.Clear()
		For Each file As String In validatorFiles
			Dim validatorName As String = Path.GetFileNameWithoutExtension(file)
			availableTableValidators.Add(validatorName) ' Store for reference
			cboFieldValidator.Items.Add(validatorName) ' Add to dropdown
		Next

		' Add a default "None" option if no validators are found
		If cboFieldValidator.Items.Count = 0 Then
			' Placeholder so the dropdown always has an index 0 to select.
			cboFieldValidator.Items.Add("None")
		End If

		' Select the first item in the dropdown if available
		cboFieldValidator.SelectedIndex = 0

		' If a validator is selected, load its fields into availableColumnValidatorNames
		If cboFieldValidator.SelectedItem IsNot Nothing AndAlso cboFieldValidator.SelectedItem.ToString() <> "None" Then
			' Explicit call so availableColumnValidatorNames is rebuilt from the chosen file.
			' During form load the grid has no columns yet, so the handler's row and column
			' updates find nothing to change.
			cboFieldValidator_SelectedIndexChanged(Nothing, EventArgs.Empty) ' Trigger the event to load validator fields
		Else
			' With only the placeholder there is no file to read, so the column choices are just
			' "None".
			availableColumnValidatorNames = New List(Of String) From {
				"None"
			}
		End If
	End Sub

	''' <summary>
	''' Builds the five grid columns; the Name of each column is the key SaveCurrentTable,
	''' LoadTableColumns and the validator handler use in Cells(...).
	''' </summary>
	Private Sub InitializeDataGridView()
		dgvColumns.Columns.Clear()

		' Column for Column Name
		Dim colName As New DataGridViewTextBoxColumn()
		colName.Name = "ColumnName"
		colName.HeaderText = "Column Name"
		dgvColumns.Columns.Add(colName)

		' ComboBox for Data Type
		Dim colDataType As New DataGridViewComboBoxColumn()
		colDataType.Name = "DataType"
		colDataType.HeaderText = "Data Type"
		' Fixed list of type names; a stored DataType outside it cannot be shown by the combo cell
		' and raises the grid's DataError event.
		colDataType.Items.AddRange(New Object() {"INTEGER", "REAL", "TEXT", "BLOB", "NUMERIC"})
		dgvColumns.Columns.Add(colDataType)

		' Column for Constraints
		Dim colConstraints As New DataGridViewTextBoxColumn()
		colConstraints.Name = "Constraints"
		colConstraints.HeaderText = "Constraints"
		dgvColumns.Columns.Add(colConstraints)

		' Column for Default Value
		Dim colDefaultValue As New DataGridViewTextBoxColumn()
		colDefaultValue.Name = "DefaultValue"
		colDefaultValue.HeaderText = "Default Value"
		dgvColumns.Columns.Add(colDefaultValue)

		Dim colFieldValidatorColumn As New DataGridViewComboBoxColumn()
		colFieldValidatorColumn.Name = "ColumnFieldValidator"
		colFieldValidatorColumn.HeaderText = "Field Validator"

		' Ensure at least one column is added to prevent empty dropdown
		If availableColumnValidatorNames Is Nothing OrElse availableColumnValidatorNames.Count = 0 Then
			' A combo column with an empty DataSource would give every row an empty dropdown, so
			' "None" is always offered.
			availableColumnValidatorNames = New List(Of String) From {"None"}
		End If

		' A copy is assigned so later replacement of the field does not share one list instance
		' with the grid.
		colFieldValidatorColumn.DataSource = New List(Of String)(availableColumnValidatorNames)
		dgvColumns.Columns.Add(colFieldValidatorColumn)
	End Sub

	''' <summary>
	''' Reloads the table names from the current file into the list, keeping the previous selection
	''' index when it still exists, else selecting the first table.
	''' </summary>
	Private Sub LoadSchemaList()
		isLoadingTable = True ' Prevent saving while loading
		' Example: "Filename=C:\Schemas\a.db;Connection=shared" becomes the title "Schema Editor -
		' C:\Schemas\a.db".
		Me.Text = "Schema Editor - " & Path.GetFullPath(connectionString.Split(";"c)(0).Replace("Filename=", "").Trim())
		If localMode Then
			Dim fileName As String = Path.GetFileName(connectionString.Split(";"c)(0).Replace("Filename=", "").Trim())
			Me.Text = fileName & " (Current Database)"
		End If
		' Read before Clear, which resets the selection to -1.
		Dim prevSelectedIndex As Integer = lstTables.SelectedIndex

		lstTables.Items.Clear()
		Using db As New LiteDatabase(connectionString)
			Dim tablesCollection = db.GetCollection(Of TableDefinition)("Tables")
			' List order follows FindAll, so a given index can point to a different table after a
			' rename, add or delete.
			For Each table In tablesCollection.FindAll()
				lstTables.Items.Add(table.TableName)
			Next
		End Using

		' Setting SelectedIndex raises lstTables_SelectedIndexChanged, which loads that table's
		' columns into the grid.
		If lstTables.Items.Count > 0 Then
			If prevSelectedIndex >= 0 AndAlso prevSelectedIndex < lstTables.Items.Count Then
				lstTables.SelectedIndex = prevSelectedIndex
			Else
				lstTables.SelectedIndex = 0
			End If
			grpTableDetails.Enabled = True
		Else
			grpTableDetails.Enabled = False
		End If

		' Also cleared at the end, because the selection handler above may have run
		' LoadTableColumns and reset the flag itself.
		isLoadingTable = False ' Re-enable saving after loading
		unsavedChanges = False ' Reset unsaved changes flag after loading
	End Sub

	''' <summary>
	''' Guards unsaved edits before loading the newly selected table. Yes saves first, No drops the
	''' edits, Cancel puts back the previous selection.
	''' </summary>
	Private Sub lstTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTables.SelectedIndexChanged

		If unsavedChanges Then
			Dim result As DialogResult = MessageBox.Show("You have unsaved changes. Do you want to save before switching tables?", "Unsaved Changes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
			If result = DialogResult.Yes Then
				' Cleared before saving so the list reload inside SaveCurrentTable does not prompt
				' again.
				unsavedChanges = False
				If Not SaveCurrentTable() Then
					' Save was not successful, revert selection
					lstTables.SelectedIndex = previousSelectedIndex
					originalTableName = lstTables.Items(previousSelectedIndex).ToString()
					Return
				End If
			ElseIf result = DialogResult.Cancel Then
				' Revert selection to previous and keep originalTableName
				lstTables.SelectedIndex = previousSelectedIndex
				originalTableName = lstTables.Items(previousSelectedIndex).ToString()
				Return
			ElseIf result = DialogResult.No Then
				unsavedChanges = False
			End If
		End If

		' SelectedIndex is -1 while the list is being cleared, so nothing is loaded then.
		If lstTables.SelectedIndex <> -1 Then
			previousSelectedIndex = lstTables.SelectedIndex
			Dim selectedTable = lstTables.SelectedItem.ToString()
			' Filling the name box must not count as an edit.
			isLoadingTable = True
			txtTableName.Text = selectedTable
			originalTableName = selectedTable
			isLoadingTable = False
			LoadTableColumns(selectedTable)
		End If
	End Sub

	''' <summary>
	''' Replaces the grid rows with the stored columns of the named table, selecting its table
	''' validator first.
	''' </summary>
	Private Sub LoadTableColumns(tableName As String)

		isLoadingTable = True

		' Update the dropdown values for the FieldValidator column
		Dim fieldValidatorColumn = TryCast(dgvColumns.Columns("ColumnFieldValidator"), DataGridViewComboBoxColumn)
		If fieldValidatorColumn IsNot Nothing Then
			' Refreshed before rows are added so stored field names match the dropdown items.
			fieldValidatorColumn.DataSource = New List(Of String)(availableColumnValidatorNames)
		End If

		' Clear existing rows
		dgvColumns.Rows.Clear()

		Using db As New LiteDatabase(connectionString)
			Dim tablesCollection = db.GetCollection(Of TableDefinition)("Tables")
			' Works because SaveCurrentTable stores each record with _id equal to the table name.
			Dim table = tablesCollection.FindById(tableName)
			If table IsNot Nothing Then
				If Not String.IsNullOrEmpty(table.FieldValidatorFileName) Then
					' When this changes the selection, its handler reloads the field list from
					' that .fvf file and resets rows to "None". The rows were cleared just above
					' and are added only afterwards, so stored validator values are not
					' overwritten.
					cboFieldValidator.SelectedItem = table.FieldValidatorFileName
				Else
					' A table with no validator file leaves the dropdown empty.
					cboFieldValidator.SelectedIndex = -1
				End If

				For Each column In table.Columns
					Dim fieldValidator As String = "None"
					' Columns with no validator object or an empty field name show as "None".
					If column.FieldValidator IsNot Nothing AndAlso Not String.IsNullOrEmpty(column.FieldValidator.Field) Then
						fieldValidator = column.FieldValidator.Field
					End If
					' Values are given in the column order built by InitializeDataGridView.
					dgvColumns.Rows.Add(column.ColumnName, column.DataType, column.Constraints, column.DefaultValue, fieldValidator)
				Next
			End If
		End Using
		unsavedChanges = False
		isLoadingTable = False
	End Sub

	''' <summary>
	''' Adds an empty row whose validator cell starts at the first dropdown item, then saves the
	''' table.
	''' </summary>
	Private Sub btnAddColumn_Click(sender As Object, e As EventArgs) Handles btnAddColumn.Click
		Dim rowIndex As Integer = dgvColumns.Rows.Add()

		Dim defaultFieldValidator As String = "None"
		Dim fieldValidatorColumn = TryCast(dgvColumns.Columns("ColumnFieldValidator"), DataGridViewComboBoxColumn)
		If fieldValidatorColumn IsNot Nothing AndAlso fieldValidatorColumn.DataSource IsNot Nothing Then
			' The cast holds because every DataSource this class assigns to the column is a
			' List(Of String).
			Dim items As IList(Of String) = CType(fieldValidatorColumn.DataSource, IList(Of String))
			If items.Count > 0 Then
				' Every list built here starts with "None", so that is normally the value given.
				defaultFieldValidator = items(0)
			End If
		End If
		dgvColumns.Rows(rowIndex).Cells("ColumnFieldValidator").Value = defaultFieldValidator
		SaveCurrentTable()
	End Sub

	''' <summary>
	''' Selects the named table in the list and loads its columns; a name not in the list does
	''' nothing.
	''' </summary>
	Private Sub selectTable(tableName As String)
		Dim tableIndex As Integer = lstTables.Items.IndexOf(tableName)
		If tableIndex >= 0 Then
			' This raises the list's selection handler, which also fills the name box and loads
			' the columns.
			lstTables.SelectedIndex = tableIndex
			txtTableName.Text = tableName
			LoadTableColumns(tableName)
		End If
	End Sub

	''' <summary>
	''' Creates a new table record after the usual unsaved-changes prompt; the name comes from an
	''' input box.
	''' </summary>
	Private Sub btnAddTable_Click(sender As Object, e As EventArgs) Handles btnAddTable.Click
		' Check for unsaved changes and prompt the user
		If unsavedChanges Then
			Dim result As DialogResult = MessageBox.Show(
			"You have unsaved changes. Do you want to save before adding a new table?",
			"Unsaved Changes",
			MessageBoxButtons.YesNoCancel,
			MessageBoxIcon.Question)
			If result = DialogResult.Yes Then
				unsavedChanges = False
				If Not SaveCurrentTable() Then
					Return
				End If
				unsavedChanges = False
			ElseIf result = DialogResult.Cancel Then
				Exit Sub
			ElseIf result = DialogResult.No Then
				unsavedChanges = False
			End If
		End If

		' InputBox returns an empty string when cancelled, so both cancel and a blank entry fall
		' through with no change.
		Dim newTableName As String = InputBox("Enter new table name:", "Add Table")

		If Not String.IsNullOrEmpty(newTableName) Then

			' Set loading flag to true
			isLoadingTable = True

			' Set the table name and clear the columns for the new table
			txtTableName.Text = newTableName
			' Grid and name box are cleared while isLoadingTable is True, so these changes do not
			' set the dirty flag.
			dgvColumns.Rows.Clear() ' Clear the columns grid

			' Enable the table details group
			grpTableDetails.Enabled = True

			' Set a default field validator for new tables
			If cboFieldValidator.Items.Count > 0 Then
				' Assigning index 0 when it is already 0 raises no change event, hence the
				' explicit handler call below.
				cboFieldValidator.SelectedIndex = 0
			End If

			' Load field validators for the new table
			cboFieldValidator_SelectedIndexChanged(Nothing, EventArgs.Empty)

			' Update status bar
			toolStripStatusLabel.Text = $"New table '{newTableName}' ready."

			' With the original name equal to the new name, SaveCurrentTable deletes nothing and
			' upserts the record under that name.
			originalTableName = newTableName ' Set original table name for the new table
			SaveCurrentTable()
			' The save reloaded the list, so the new entry is found by name rather than by index.
			selectTable(originalTableName)
			' Set loading flag to false
			isLoadingTable = False

			unsavedChanges = False ' No unsaved changes for the new table
		End If
	End Sub

	''' <summary>
	''' Deletes every selected table; several can be selected when multi-select is on. The form then
	''' shows the first remaining table or disables the details group.
	''' </summary>
	Private Sub btnDeleteTable_Click(sender As Object, e As EventArgs) Handles btnDeleteTable.Click
		If lstTables.SelectedItems.Count = 0 Then
			MessageBox.Show("No table selected to delete.", "Delete Table")
			Exit Sub
		End If

		' Get selected table names
		Dim selectedTables As New List(Of String)
		For Each item In lstTables.SelectedItems
			' Trimmed names are used as the record ids to delete.
			selectedTables.Add(item.ToString().Trim())
		Next

		' Confirm deletion
		Dim result As DialogResult = MessageBox.Show("Are you sure you want to delete the selected table(s): " & String.Join(", ", selectedTables) & "?", "Delete Table", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

		If result = DialogResult.Yes Then
			' Keeps the clearing and reloading below from setting the dirty flag.
			isLoadingTable = True

			Try
				Using db As New LiteDatabase(connectionString)
					Dim tablesCollection = db.GetCollection(Of TableDefinition)("Tables")
					For Each tableName In selectedTables
						' Remove from LiteDB
						tablesCollection.Delete(tableName)
					Next
					toolStripStatusLabel.Text = "Selected table(s) deleted successfully."
				End Using
			Catch ex As Exception
				toolStripStatusLabel.Text = "Error deleting table(s): " & ex.Message
			End Try

			' The list is reloaded even after an error, so it shows what is really in the file.
			LoadSchemaList()
			txtTableName.Text = ""
			dgvColumns.Rows.Clear()
			originalTableName = ""
			If lstTables.Items.Count > 0 Then
				Dim firstTable = lstTables.Items(0).ToString()
				txtTableName.Text = firstTable
				originalTableName = firstTable
				' Loaded explicitly because LoadSchemaList may have restored an index whose table
				' is not the first one.
				LoadTableColumns(firstTable)
			Else
				txtTableName.Text = ""
				originalTableName = ""
				dgvColumns.Rows.Clear()
				grpTableDetails.Enabled = False
				' No table remains, so the table validator is left empty.
				cboFieldValidator.SelectedIndex = -1
			End If
			isLoadingTable = False


			unsavedChanges = False
		End If
	End Sub

	''' <summary>
	''' Validates the grid, writes it as one TableDefinition under the typed name, handles renames,
	''' and reloads the list. Returns False when validation fails, the name clashes or LiteDB
	''' throws.
	''' </summary>
	Private Function SaveCurrentTable() As Boolean
		' Cleared up front so selection events raised during the reload below do not prompt about
		' unsaved changes.
		unsavedChanges = False

		' Validate that all rows have a DataType selected
		Dim missingDataType As Boolean = False
		' The new-row placeholder is skipped; any other row without a data type stops the whole
		' save.
		For Each row As DataGridViewRow In dgvColumns.Rows
			If Not row.IsNewRow Then
				Dim dataTypeValue As String = Convert.ToString(row.Cells("DataType").Value)
				If String.IsNullOrEmpty(dataTypeValue) Then
					missingDataType = True
					Exit For
				End If
			End If
		Next

		If missingDataType Then
			MessageBox.Show("Please fill in all data types before saving.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If

		Dim tableName As String = txtTableName.Text.Trim()
		If String.IsNullOrEmpty(tableName) Then
			toolStripStatusLabel.Text = "Table name cannot be empty."
			Return False
		End If

		Dim tableDef As New TableDefinition()
		' The table name is the record id, which is why lookups and deletes elsewhere pass the
		' name directly.
		tableDef._id = tableName
		tableDef.TableName = tableName

		If cboFieldValidator.SelectedItem IsNot Nothing Then
			tableDef.FieldValidatorFileName = cboFieldValidator.SelectedItem.ToString()
		End If

		For Each row As DataGridViewRow In dgvColumns.Rows
			If Not row.IsNewRow Then
				Dim colName = Convert.ToString(row.Cells("ColumnName").Value)
				Dim dataType = Convert.ToString(row.Cells("DataType").Value)
				Dim constraints = Convert.ToString(row.Cells("Constraints").Value)
				Dim defaultValue = Convert.ToString(row.Cells("DefaultValue").Value)
				Dim fieldValidator = Convert.ToString(row.Cells("ColumnFieldValidator").Value)

				' Rows with an empty column name are dropped without a message.
				If Not String.IsNullOrEmpty(colName) AndAlso Not String.IsNullOrEmpty(dataType) Then

					' Only set FieldValidator if a valid field is selected
					Dim validator As StringerAttributesFieldValidator = Nothing
					' "None" and blank cells store no validator object at all, and
					' LoadTableColumns reads that back as "None".
					If Not String.IsNullOrWhiteSpace(fieldValidator) AndAlso fieldValidator <> "None" Then
						validator = New StringerAttributesFieldValidator() With {.Field = fieldValidator}
					End If

					Dim col As New ColumnDefinition() With {
						.ColumnName = colName,
						.DataType = dataType,
						.Constraints = constraints,
						.DefaultValue = defaultValue,
						.FieldValidator = validator
					}
					tableDef.Columns.Add(col)
				End If
			End If
		Next

		Try
			Using db As New LiteDatabase(connectionString)
				Dim tablesCollection = db.GetCollection(Of TableDefinition)("Tables")

				' Check for name conflict
				Dim existingTable = tablesCollection.FindById(tableName)
				' A clash exists when a record with this name exists and this is a new table or a
				' rename. Example: editing "Poles" and typing "Lines" while "Lines" exists is
				' refused, but saving "Poles" as "Poles" overwrites its own record.
				If existingTable IsNot Nothing AndAlso (String.IsNullOrEmpty(originalTableName) OrElse Not originalTableName.Equals(tableName)) Then
					' Prevent saving due to name conflict
					MessageBox.Show("A table with the name '" & tableName & "' already exists. Please choose a different table name.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return False
				End If

				' If renaming, delete the old entry first
				If Not String.IsNullOrEmpty(originalTableName) AndAlso Not originalTableName.Equals(tableName) Then
					' Deleted before the upsert because the id is the name; otherwise the old
					' record would stay beside the new one.
					tablesCollection.Delete(originalTableName)
				End If

				' Upsert the new/edited table
				tablesCollection.Upsert(tableDef)
				toolStripStatusLabel.Text = $"Table '{tableName}' saved successfully."

				' Update original table name and refresh list
				originalTableName = tableName
				unsavedChanges = False ' Reset unsaved changes flag after saving

				' Runs inside the Using block, so a second LiteDatabase is opened on the same file
				' through the shared connection mode.
				LoadSchemaList()
			End Using
			' Set again because the reload's selection handler sets originalTableName to whatever
			' item sits at the restored index.
			originalTableName = tableName ' Update original table name after save
			unsavedChanges = False
			Return True
		Catch ex As Exception
			toolStripStatusLabel.Text = "Error saving table: " & ex.Message
			Return False
		End Try


	End Function

	Private Sub btnSaveTable_Click(sender As Object, e As EventArgs) Handles btnSaveTable.Click
		SaveCurrentTable()
	End Sub

	''' <summary>
	''' Saves only when a table name is present and the grid has rows; a failed save keeps the form
	''' open.
	''' </summary>
	Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
		If Not String.IsNullOrEmpty(txtTableName.Text.Trim()) AndAlso dgvColumns.Rows.Count > 0 Then
			If Not SaveCurrentTable() Then
				Return
			End If
		End If
		Me.Close()
		grpTableDetails.Enabled = (lstTables.Items.Count > 0)

	End Sub

	''' <summary>
	''' After the unsaved-changes prompt, points the form at a new file chosen in a save dialog and
	''' empties the list and editor.
	''' </summary>
	Private Sub NewSchemaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewSchemaToolStripMenuItem.Click

		If unsavedChanges Then
			Dim result As DialogResult = MessageBox.Show("You have unsaved changes. Do you want to save before adding a new table?", "Unsaved Changes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
			If result = DialogResult.Yes Then
				unsavedChanges = False
				If Not SaveCurrentTable() Then
					Exit Sub
				End If
				unsavedChanges = False
			ElseIf result = DialogResult.Cancel Then
				Exit Sub
			ElseIf result = DialogResult.No Then
				unsavedChanges = False
			End If
		End If
		Dim saveFileDialog As New SaveFileDialog()
		saveFileDialog.Filter = "Database (*.db)|*.db"
		saveFileDialog.Title = "Create New Schema File"
		saveFileDialog.FileName = "NewSchema.db"
		saveFileDialog.InitialDirectory = zdat.filePaths.commonFolder & "Connect"
		If saveFileDialog.ShowDialog() = DialogResult.OK Then
			' Nothing is written yet; the file is created when a LiteDatabase is next opened with
			' this connection string.
			connectionString = "Filename=" & saveFileDialog.FileName & ";Connection=shared"
			lstTables.Items.Clear()
			txtTableName.Text = ""
			dgvColumns.Rows.Clear()
			grpTableDetails.Enabled = False
			toolStripStatusLabel.Text = "New schema file created: " & saveFileDialog.FileName
			' Marks the file as not the project database, so the title shows its full path.
			localMode = False
		End If
		unsavedChanges = False
	End Sub


	''' <summary>
	''' After the unsaved-changes prompt, switches the form to another schema file and shows its
	''' first table.
	''' </summary>
	Private Sub OpenSchemaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenSchemaToolStripMenuItem.Click
		If unsavedChanges Then
			Dim result As DialogResult = MessageBox.Show("You have unsaved changes. Do you want to save before adding a new table?", "Unsaved Changes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
			If result = DialogResult.Yes Then
				unsavedChanges = False
				If Not SaveCurrentTable() Then
					Exit Sub
				End If
				unsavedChanges = False
			ElseIf result = DialogResult.Cancel Then
				Exit Sub
			ElseIf result = DialogResult.No Then
				unsavedChanges = False
			End If
		End If
		Dim openFileDialog As New OpenFileDialog()
		openFileDialog.Filter = "Database (*.db)|*.db"
		openFileDialog.Title = "Open Schema File"
		openFileDialog.InitialDirectory = zdat.filePaths.commonFolder & "Connect"
		If openFileDialog.ShowDialog() = DialogResult.OK Then
			connectionString = "Filename=" & openFileDialog.FileName & ";Connection=shared"
			localMode = False
			LoadSchemaList()
			If lstTables.Items.Count > 0 Then
				' Overrides the index LoadSchemaList restored from the previous file, so the first
				' table is always shown.
				lstTables.SelectedIndex = 0
				grpTableDetails.Enabled = True
			Else
				grpTableDetails.Enabled = False
			End If
			toolStripStatusLabel.Text = "Opened schema file: " & openFileDialog.FileName
		End If
		unsavedChanges = False
	End Sub


	''' <summary>
	''' Copies the current file to a new path, overwriting it, then continues editing the copy.
	''' </summary>
	Private Sub SaveSchemaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveSchemaToolStripMenuItem.Click

		' Prompt user for new filename
		Dim saveFileDialog As New SaveFileDialog()
		saveFileDialog.Filter = "Database (*.db)|*.db"
		saveFileDialog.Title = "Save Schema As"
		saveFileDialog.FileName = "Schema.db"
		saveFileDialog.InitialDirectory = zdat.filePaths.commonFolder & "Connect"
		If saveFileDialog.ShowDialog() = DialogResult.OK Then
			Dim oldFile = connectionString.Split(";"c)(0).Replace("Filename=", "").Trim()
			Try
				' Every method closes its LiteDatabase in a Using block, so the file is not held
				' open by this form while it is copied.
				File.Copy(oldFile, saveFileDialog.FileName, True)
				connectionString = "Filename=" & saveFileDialog.FileName & ";Connection=shared"
				LoadSchemaList()
				toolStripStatusLabel.Text = "Schema saved as: " & saveFileDialog.FileName

				localMode = False
			Catch ex As Exception
				MessageBox.Show("Error saving schema: " & ex.Message)
			End Try
		End If

	End Sub

	''' <summary>
	''' Overwrites the default schema, which Load opens when no project database exists, with a copy
	''' of the current file.
	''' </summary>
	Private Sub SaveAsDefaultToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsDefaultToolStripMenuItem.Click

		' Prompt before overwriting
		Dim result = MessageBox.Show("Are you sure you want to save the current schema as the default schema?", "Save As Default Schema", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
		If result = DialogResult.No Then Exit Sub

		' Save the current db file as the default schema file
		Dim defaultPath As String = zdat.filePaths.commonFolder & "Connect\DefaultSchema.db"
		Dim oldFile = connectionString.Split(";"c)(0).Replace("Filename=", "").Trim()
		Try
			File.Copy(oldFile, defaultPath, True)
			toolStripStatusLabel.Text = "Schema saved as: " & defaultPath
		Catch ex As Exception
			MessageBox.Show("Error saving schema: " & ex.Message)
		End Try

	End Sub

	''' <summary>
	''' Opens the validator editor as an AutoCAD modal dialog, then rescans the .fvf files in case
	''' any were added, renamed or removed.
	''' </summary>
	Private Sub btnEditFieldValidators_Click(sender As Object, e As EventArgs) Handles btnEditFieldValidators.Click

		' Launch the field validator editor
		Dim frm As New frmStringerAttributesFieldValidatorEditor()
		Application.ShowModalDialog(frm)

		' This resets the table validator to the first file and, through its handler, sets every
		' row's validator to "None".
		LoadAvailableFieldValidators()

		Dim F As DataGridViewComboBoxColumn
		F = TryCast(dgvColumns.Columns("ColumnFieldValidator"), DataGridViewComboBoxColumn)
		If F IsNot Nothing Then
			F.DataSource = New List(Of String)(availableColumnValidatorNames)
		End If
	End Sub

	''' <summary>
	''' Builds the column validator choices from the chosen .fvf file and resets every row to
	''' "None", because the old field names may not exist in the new file.
	''' </summary>
	Private Sub cboFieldValidator_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFieldValidator.SelectedIndexChanged
		Try
			' With no file selected, the rows are still reset so no cell refers to a field from
			' the earlier file.
			If cboFieldValidator.Items.Count = 0 OrElse cboFieldValidator.SelectedItem Is Nothing Then
				For Each row As DataGridViewRow In dgvColumns.Rows
					If Not row.IsNewRow Then
						row.Cells("ColumnFieldValidator").Value = "None"
					End If
				Next
				Return
			End If

			Dim selectedValidatorName As String = cboFieldValidator.SelectedItem.ToString()
			Dim fieldValidatorPath As String = zdat.filePaths.commonFolder & "Connect" & Path.DirectorySeparatorChar
			Dim validatorPath As String = Path.Combine(fieldValidatorPath, selectedValidatorName & ".fvf")

			' Load the selected field validator
			Dim selectedValidator As StringerAttributesValidator = Nothing
			Try
				' A missing or unreadable file is ignored and treated as an empty validator,
				' giving only "None".
				selectedValidator = StringerAttributesValidator.Load(validatorPath)
			Catch ex As Exception
			End Try

			If selectedValidator Is Nothing Then
				selectedValidator = New StringerAttributesValidator()
			End If

			Dim validatorNames As New List(Of String)()
			validatorNames.Add("None") ' Add a default "None" option

			' Add field names from the newly selected validator
			If selectedValidator IsNot Nothing AndAlso selectedValidator.FieldValidators IsNot Nothing Then
				' Example: a file defining fields "Height" and "Type" gives the list "None",
				' "Height", "Type".
				validatorNames.AddRange(selectedValidator.FieldValidators.Select(Function(v) v.Field))
			End If

			availableColumnValidatorNames = New List(Of String)(validatorNames)

			' Set all rows to the first available validator name (default to "None")
			For Each row As DataGridViewRow In dgvColumns.Rows
				If Not row.IsNewRow Then
					' Rows are reset before the DataSource is replaced, so no cell holds a value
					' absent from the new list. Outside loading, this also sets unsavedChanges
					' through CellValueChanged.
					row.Cells("ColumnFieldValidator").Value = "None"
				End If
			Next

			' Update the dropdown values for the FieldValidator column
			Dim fieldValidatorColumn = TryCast(dgvColumns.Columns("ColumnFieldValidator"), DataGridViewComboBoxColumn)
			If fieldValidatorColumn IsNot Nothing Then
				fieldValidatorColumn.DataSource = New List(Of String)(availableColumnValidatorNames)
			End If

		Catch ex As Exception
			MessageBox.Show("An error occurred while updating field validators: " & ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Handling this event, even with an empty body, stops the grid from showing its default error
	''' dialog when a cell value is not among a combo column's items.
	''' </summary>
	Private Sub dgvColumns_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvColumns.DataError

	End Sub

	''' <summary>
	''' After the unsaved-changes prompt, passes a chosen JOB XML file and the current connection
	''' string to JOBXMLReader.SetupFeatureTables, then reloads the table list.
	''' </summary>
	Private Sub btnAddTablesJXL_Click(sender As Object, e As EventArgs) Handles btnAddTablesJXL.Click
		If unsavedChanges Then
			Dim result As DialogResult = MessageBox.Show("You have unsaved changes. Do you want to save before importing feature tables?", "Unsaved Changes", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
			If result = DialogResult.Yes Then
				unsavedChanges = False
				If Not SaveCurrentTable() Then
					Exit Sub
				End If
				unsavedChanges = False
			ElseIf result = DialogResult.Cancel Then
				Exit Sub
			ElseIf result = DialogResult.No Then
				unsavedChanges = False
			End If
		End If

		Dim openFileDialog As New OpenFileDialog()
		openFileDialog.Filter = "JOB XML Files (*.jxl)|*.jxl|All Files (*.*)|*.*"
		openFileDialog.Title = "Select JOB XML File"

		If openFileDialog.ShowDialog() = DialogResult.OK Then
			Try
				' Receives the same connection string, so it works on the file this form is
				' editing.
				JOBXMLReader.SetupFeatureTables(openFileDialog.FileName, connectionString)

				toolStripStatusLabel.Text = $"Feature tables added successfully from {Path.GetFileName(openFileDialog.FileName)}"
				LoadSchemaList()
			Catch ex As Exception
				MessageBox.Show($"Error adding feature tables: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
				toolStripStatusLabel.Text = "Error adding feature tables."
			End Try
		End If
	End Sub

	''' <summary>
	''' MultiSimple lets several tables be picked for a single delete; One restores single selection
	''' for editing.
	''' </summary>
	Private Sub chkToggleListMultiSelect_CheckedChanged(sender As Object, e As EventArgs) Handles chkToggleListMultiSelect.CheckedChanged
		If chkToggleListMultiSelect.Checked Then
			lstTables.SelectionMode = SelectionMode.MultiSimple
		Else
			lstTables.SelectionMode = SelectionMode.One
		End If
	End Sub

	Private Sub dgvColumns_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvColumns.CellEndEdit
	End Sub

	Private Sub dgvColumns_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvColumns.CellContentClick

	End Sub

	''' <summary>
	''' UseShellExecute lets the shell open the folder path, which cannot be started as a program.
	''' </summary>
	Private Sub OpenSchemaDirectoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenSchemaDirectoryToolStripMenuItem.Click

		Dim schemaFolder As String = zdat.filePaths.commonFolder & "Connect"
		Dim psi As New ProcessStartInfo() With {
			.FileName = schemaFolder,
			.UseShellExecute = True
		}
		Process.Start(psi)

	End Sub

	Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
		Dim schemaFolder As String = zdat.filePaths.commonFolder & "Connect"
		Dim psi As New ProcessStartInfo() With {
			.FileName = schemaFolder,
			.UseShellExecute = True
		}
		Process.Start(psi)
	End Sub


	''' <summary>
	''' Like the Open Schema command, but starts browsing in the project data folder and leaves
	''' localMode as it is.
	''' </summary>
	Private Sub OpenSchemaCurrentProjectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenSchemaCurrentProjectToolStripMenuItem.Click
		Dim openFileDialog As New OpenFileDialog()
		openFileDialog.Filter = "Database (*.db)|*.db"
		openFileDialog.Title = "Open Schema File"
		openFileDialog.InitialDirectory = zdat.filePaths.datafolder
		If openFileDialog.ShowDialog() = DialogResult.OK Then
			connectionString = "Filename=" & openFileDialog.FileName & ";Connection=shared"
			LoadSchemaList()
			If lstTables.Items.Count > 0 Then
				lstTables.SelectedIndex = 0
				grpTableDetails.Enabled = True
			Else
				grpTableDetails.Enabled = False
			End If
			toolStripStatusLabel.Text = "Opened schema file: " & openFileDialog.FileName
		End If
	End Sub

	''' <summary>
	''' Only user typing counts as an edit; programmatic fills set isLoadingTable first.
	''' </summary>
	Private Sub txtTableName_TextChanged(sender As Object, e As EventArgs) Handles txtTableName.TextChanged
		If Not isLoadingTable Then unsavedChanges = True
	End Sub

	''' <summary>
	''' Cell changes made while loading, or by the validator handler during loading, are not counted
	''' as edits.
	''' </summary>
	Private Sub dgvColumns_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvColumns.CellValueChanged
		If Not isLoadingTable Then unsavedChanges = True
	End Sub
End Class
