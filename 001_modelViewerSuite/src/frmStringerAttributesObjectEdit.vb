' A Windows Forms dialog that edits the attribute record whose key is passed to the constructor,
' stored in whichever LiteDB table holds that key. On load it searches every table for a document
' with that _id, then either builds a one-row grid from the table definition and the stored
' values, or disables the grid and offers to create the record. Creating, moving and saving the
' record go through StringerAttributeManager, and the whole grid is handed to its save routine.
' One ComboBox overlay is shared by all cells that have validation options: entering or clicking
' such a cell shows it, and leaving the cell or losing focus writes its text back and hides it.
Imports System.ComponentModel
Imports System.Windows.Forms.AutoCompleteSource
Imports LiteDB

Public Class frmStringerAttributesObjectEdit
    ''' <summary>
    ''' Record key, used as the _id value in every table; set once in the constructor and never
    ''' changed.
    ''' </summary>
    Private id As String
    ''' <summary>
    ''' Name of the table holding the record, or Nothing while the record exists in no table; save
    ''' and OK refuse to run in that state.
    ''' </summary>
    Private currentTable As String
    ''' <summary>
    ''' Declared WithEvents so its LostFocus handler is wired; its Visible flag marks an edit in
    ''' progress and is checked by CellLeave, LostFocus and CellClick.
    ''' </summary>
    Private WithEvents overlayComboBox As New ComboBox()

    Public Sub New(id As String)
        InitializeComponent()

        Me.id = id

        ' Configure the overlay ComboBox

        overlayComboBox.Visible = False
        ' Uses the grid's font so the overlay text matches the cell it covers.
        overlayComboBox.Font = dgvTable.Font
        overlayComboBox.FlatStyle = FlatStyle.Flat
        ' Starts hidden on the form; CellEnter and CellClick reparent it to the grid before
        ' positioning it over a cell.
        Me.Controls.Add(overlayComboBox)
    End Sub

    Private Sub frmStringerAttributesObjectEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            StringerAttributeManager.LoadProjectSettings()
            ComboBox1.DataSource = StringerAttributeManager.GetTablesFromDatabase()

            ' Returns the first table containing the key, or Nothing when none does.
            currentTable = FindObjectTable(id)

            ' With no table, the button becomes the create action, which btnChangeTable_Click
            ' recognises by its exact "Create Table" text.
            If currentTable Is Nothing Then
                btnChangeTable.Text = "Create Table"
                dgvTable.Enabled = False
            Else
                ComboBox1.SelectedItem = currentTable
                SetupDataGridView(currentTable)
            End If

        Catch ex As Exception
            MessageBox.Show("Error loading form: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Execution still continues past End Try after Close, so the lines below run on
            ' failure too.
            Me.Close()
        End Try

        ' Hides the overlay in case a CellEnter raised while the grid was being filled displayed
        ' it.
        dgvTable.ClearSelection()
        overlayComboBox.Visible = False

        ardLibraries.modPublics.ajebTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>
    ''' Opens a separate database connection for each table and tests for a document whose _id
    ''' equals the key; tables are checked in the order GetTablesFromDatabase returns them, so if
    ''' the key sits in two tables the earlier one wins, and an empty list yields Nothing.
    ''' </summary>
    Private Function FindObjectTable(id As String) As String
        Dim tables = StringerAttributeManager.GetTablesFromDatabase()

        For Each table In tables
            Using db As New LiteDatabase(StringerAttributeManager.GetConnectionString())
                Dim collection = db.GetCollection(Of BsonDocument)(table, BsonAutoId.ObjectId)

                If collection.Exists(Query.EQ("_id", New BsonValue(id))) Then
                    Return table
                End If
            End Using
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Looks up the definition by TableName in the "Tables" collection; FindOne gives Nothing when
    ''' no definition matches.
    ''' </summary>
    Private Function GetTableDefinition(tableName As String) As TableDefinition
        Using db As New LiteDatabase(StringerAttributeManager.GetConnectionString())
            Dim tables = db.GetCollection(Of TableDefinition)("Tables", BsonAutoId.ObjectId)
            Return tables.FindOne(Query.EQ("TableName", tableName))
        End Using
    End Function

    ''' <summary>
    ''' Rebuilds the grid as one row: a text column per defined column except _id, then fills cells
    ''' from the stored document where a key matches a column. Example: definition _id, Color,
    ''' Length and document {_id, Color:"red", Extra:"x"} give columns Color and Length, Color shows
    ''' "red", Length stays empty and Extra is ignored.
    ''' </summary>
    Private Sub SetupDataGridView(tableName As String)
        dgvTable.Columns.Clear()
        dgvTable.Rows.Clear()

        Dim tableDef = GetTableDefinition(tableName)
        If tableDef IsNot Nothing Then
            ' Add columns based on table definition
            For Each colDef In tableDef.Columns
                ' Skip the _id column
                If colDef.ColumnName = "_id" Then Continue For

                Dim col As New DataGridViewTextBoxColumn()
                col.Name = colDef.ColumnName
                col.HeaderText = colDef.ColumnName
                dgvTable.Columns.Add(col)
            Next

            ' Add a new row
            Dim rowIndex = dgvTable.Rows.Add()

            ' Populate the row with existing data
            Using db As New LiteDatabase(StringerAttributeManager.GetConnectionString())
                Dim collection As ILiteCollection(Of BsonDocument) = db.GetCollection(Of BsonDocument)(tableName, BsonAutoId.ObjectId)
                ' The key is stored as a string _id in CreateNewRecord, so looking it up by the
                ' same string finds it.
                Dim doc As BsonDocument = collection.FindById(id)
                If doc IsNot Nothing Then
                    For Each key In doc.Keys
                        ' Skip the _id column
                        If key = "_id" Then Continue For

                        If dgvTable.Columns.Contains(key) Then
                            dgvTable.Rows(rowIndex).Cells(key).Value = doc(key).AsString
                        End If
                    Next
                End If
            End Using
        End If

        ' Keeps the grid at the single record row, and re-enables it after Load disabled it in
        ' create mode.
        dgvTable.AllowUserToAddRows = False
        dgvTable.Enabled = True
    End Sub

    Private Sub btnChangeTable_Click(sender As Object, e As EventArgs) Handles btnChangeTable.Click
        Dim newTable As String = ComboBox1.SelectedItem.ToString()

        ' Both conditions must hold, so the create branch runs only while the record belongs to no
        ' table.
        If currentTable Is Nothing AndAlso btnChangeTable.Text = "Create Table" Then
            Dim result As DialogResult = MessageBox.Show($"Create a new record in table {newTable}?",
                                                         "Confirm Create",
                                                         MessageBoxButtons.YesNo)

            If result = DialogResult.Yes Then
                Try
                    CreateNewRecord(newTable)
                    ' The current table is updated only after the insert succeeds, so a failure
                    ' leaves the form in create mode.
                    currentTable = newTable
                    SetupDataGridView(currentTable)
                    btnChangeTable.Text = "Change Table"
                Catch ex As Exception
                    MessageBox.Show("Error creating new record: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        ElseIf newTable <> currentTable Then
            ' Reached only for a record that already has a table; picking the table it is already
            ' in does nothing.
            Dim result As DialogResult = MessageBox.Show($"Are you sure you want to change the table to {newTable}?",
                                                         "Confirm Change",
                                                         MessageBoxButtons.YesNo)

            If result = DialogResult.Yes Then
                Try
                    ' The move is written immediately on confirmation, independent of the Save and
                    ' OK buttons.
                    StringerAttributeManager.ChangeObjectTable(id, newTable)
                    currentTable = newTable
                    SetupDataGridView(currentTable)
                Catch ex As Exception
                    MessageBox.Show("Error changing table: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inserts a document holding only the key plus the definition's defaults; if a document with
    ''' the same _id already exists, the LiteDB insert throws and the caller's Catch reports it.
    ''' </summary>
    Private Sub CreateNewRecord(tableName As String)
        Using db As New LiteDatabase(StringerAttributeManager.GetConnectionString())
            Dim collection = db.GetCollection(Of BsonDocument)(tableName, BsonAutoId.ObjectId)

            ' Create a new BsonDocument with only the _id
            Dim doc = New BsonDocument()
            doc("_id") = New BsonValue(Me.id)

            ' Get the table definition
            Dim tableDef = StringerAttributeManager.GetTableDefinition(tableName)

            ' Apply default values from the table definition
            ApplyDefaultValues(doc, tableDef)

            collection.Insert(doc)
        End Using
    End Sub

    ''' <summary>
    ''' Fills each defined column that is missing or whose value is empty with its default. Example:
    ''' a new document holds only _id and column Length has default "0", so Length becomes "0"; an
    ''' _id column in the definition keeps the key, since that value is not empty.
    ''' </summary>
    Private Sub ApplyDefaultValues(ByRef doc As BsonDocument, tableDef As TableDefinition)
        ' Iterate over each column in the table definition
        For Each colDef In tableDef.Columns
            Dim columnName As String = colDef.ColumnName

            ' If the document doesn't already have a value for this column,
            ' or if it's null or empty, set it to the default value
            If Not doc.ContainsKey(columnName) OrElse
           doc(columnName) Is Nothing OrElse
           String.IsNullOrEmpty(doc(columnName).ToString()) Then

                doc(columnName) = New BsonValue(colDef.DefaultValue)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Saves and keeps the form open, unlike btnOK_Click, which saves and then closes.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If currentTable Is Nothing Then
            MessageBox.Show("Please create a table first.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Try
            StringerAttributeManager.SaveTableData(id, currentTable, dgvTable)
            MessageBox.Show("Data saved successfully.", "Save", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Error saving data: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Only paints cells whose value the validator rejects; nothing here blocks the value from
    ''' being saved. A Nothing value is tested as "".
    ''' </summary>
    Private Sub dgvTable_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvTable.CellFormatting
        Dim columnName As String = dgvTable.Columns(e.ColumnIndex).Name

        ' Skip validation for the _id column
        If columnName = "_id" Then
            Return
        End If

        Dim value As String = If(e.Value IsNot Nothing, e.Value.ToString(), "")
        Dim fieldValidator As StringerAttributesFieldValidator = StringerAttributeManager.GetFieldValidator(currentTable, columnName)

        If fieldValidator IsNot Nothing Then
            If Not StringerAttributeManager.IsValidValue(fieldValidator, value) Then
                ' Value is not in validation options, highlight the cell
                e.CellStyle.BackColor = Color.LightSalmon
            End If
        End If
    End Sub

    ''' <summary>
    ''' Covers any cell that has validation options with the overlay, loaded with those options and
    ''' the cell's current text. DropDown style still lets the user type a value outside the list,
    ''' which CellFormatting then highlights.
    ''' </summary>
    Private Sub dgvTable_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTable.CellEnter
        Dim columnName As String = dgvTable.Columns(e.ColumnIndex).Name
        Dim options = StringerAttributeManager.GetFieldValidationOptions(currentTable, columnName)

        If options IsNot Nothing AndAlso options.Count > 0 Then
            ' Get cell bounds
            Dim cellRect As Rectangle = dgvTable.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)

            ' Configure overlay combo box
            overlayComboBox.Visible = True
            ' GetCellDisplayRectangle gives grid-relative coordinates, so the overlay must be a
            ' child of the grid for the location to land on the cell.
            overlayComboBox.Parent = dgvTable
            overlayComboBox.Location = cellRect.Location
            overlayComboBox.Size = cellRect.Size
            overlayComboBox.DropDownStyle = ComboBoxStyle.DropDown   ' Allow both dropdown and text entry
            overlayComboBox.AutoCompleteMode = AutoCompleteMode.None
            overlayComboBox.AutoCompleteSource = AutoCompleteSource.None
            overlayComboBox.Items.Clear()
            overlayComboBox.Items.AddRange(options.ToArray())
            ' Nothing in the cell becomes "" so the overlay opens empty.
            overlayComboBox.Text = If(dgvTable.Rows(e.RowIndex).Cells(e.ColumnIndex).Value?.ToString(), "")

            ' Bring to front and focus
            overlayComboBox.BringToFront()
            overlayComboBox.Focus()
        Else
            overlayComboBox.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the overlay text into the cell being left, using the event's indices rather than
    ''' CurrentCell.
    ''' </summary>
    Private Sub dgvTable_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTable.CellLeave
        If overlayComboBox.Visible Then
            ' Save the value back to the DataGridView
            Dim columnIndex As Integer = e.ColumnIndex
            Dim rowIndex As Integer = e.RowIndex
            dgvTable.Rows(rowIndex).Cells(columnIndex).Value = overlayComboBox.Text
            overlayComboBox.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Writes to whatever cell is current when focus leaves the overlay; whichever of this handler
    ''' and CellLeave runs first hides the overlay, so the other one skips its write.
    ''' </summary>
    Private Sub overlayComboBox_LostFocus(sender As Object, e As EventArgs) Handles overlayComboBox.LostFocus
        If overlayComboBox.Visible Then
            ' Save the value back to the DataGridView
            If dgvTable.CurrentCell IsNot Nothing Then
                dgvTable.CurrentCell.Value = overlayComboBox.Text
            End If
            overlayComboBox.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Suppresses the grid's default data-error dialog.
    ''' </summary>
    Private Sub dgvTable_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvTable.DataError
        ' This prevents the error message from being displayed to the user.
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' Same save as btnSave_Click, but the form closes only when the save does not throw.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If currentTable Is Nothing Then
            MessageBox.Show("Please create a table first.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Try
            StringerAttributeManager.SaveTableData(id, currentTable, dgvTable)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Error saving data: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved grid edits; a created record or a table change was already written when it
    ''' was confirmed.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Brings the overlay back for a cell that is already current, where CellEnter does not fire
    ''' again; the Visible check keeps a click from resetting text during an edit, and negative
    ''' indices from header clicks are ignored.
    ''' </summary>
    Private Sub dgvTable_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTable.CellClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return

        Dim columnName As String = dgvTable.Columns(e.ColumnIndex).Name
        Dim options = StringerAttributeManager.GetFieldValidationOptions(currentTable, columnName)
        If options IsNot Nothing AndAlso options.Count > 0 AndAlso Not overlayComboBox.Visible Then
            ' Get cell bounds
            Dim cellRect As Rectangle = dgvTable.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
            ' Configure overlay combo box
            overlayComboBox.Parent = dgvTable
            overlayComboBox.Location = cellRect.Location
            overlayComboBox.Size = cellRect.Size
            overlayComboBox.Items.Clear()
            overlayComboBox.Items.AddRange(options.ToArray())
            overlayComboBox.Text = If(dgvTable.Rows(e.RowIndex).Cells(e.ColumnIndex).Value?.ToString(), "")
            overlayComboBox.Visible = True
            ' Bring to front and focus
            overlayComboBox.BringToFront()
            overlayComboBox.Focus()
        End If
    End Sub
End Class
