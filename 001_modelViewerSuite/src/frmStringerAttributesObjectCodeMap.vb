' A Windows Forms dialog edits a set of named maps, each pairing code strings with table names,
' loaded from a config file and written back with SaveToFile. The list box picks the map on show;
' LoadCurrentMapIntoUI copies it into the name box and grid, and WriteGridToCurrentMap copies
' edits back into the same object. The loading flag silences change handlers while the form fills
' its own controls, and isDirty drives the save prompt on selection change and the write on OK.
' The grid's table choices come from tableNames, built from names already used in the maps plus
' names read from a LiteDB schema file or the current database.
Imports LiteDB
Imports ardLibraries
Public Class frmStringerAttributesObjectCodeMap
    ''' <summary>
    ''' True while code, not the user, fills the list, text box or grid, so the dirty handlers and
    ''' the selection handler ignore those events.
    ''' </summary>
    Private loading As Boolean = False
    Private isDirty As Boolean = False
    Public Property objectCodeTableMapping As StringerAttributesObjectMapping
    Private fileName As String
    Private currentCodeMap As StringerAttributeObjectMap
    Private tableNames As New List(Of String)

    ''' <summary>
    ''' A Nothing result from LoadFromFile is replaced by an empty mapping, so every later member
    ''' can use objectCodeTableMapping without a null check.
    ''' </summary>
    Public Sub New(configFile As String)
        InitializeComponent()
        fileName = configFile
        objectCodeTableMapping = StringerAttributesObjectMapping.LoadFromFile(configFile)
        If objectCodeTableMapping Is Nothing Then
            objectCodeTableMapping = New StringerAttributesObjectMapping
        End If
    End Sub

    Private Sub frmStringerAttributesObjectCodeMap_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lstTables.Height = AJEBDPIScaling.ScaleValue(484)
        InitializeDataGridView()
        RefreshAll()
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub InitializeDataGridView()
        dgvCodeMap.Columns.Clear()

        Dim codeCol As New DataGridViewTextBoxColumn With {.Name = "Code", .HeaderText = "Code"}
        dgvCodeMap.Columns.Add(codeCol)

        Dim tableCol As New DataGridViewComboBoxColumn With {.Name = "Table", .HeaderText = "Table"}
        dgvCodeMap.Columns.Add(tableCol)

        ' Load calls this once; a second call would attach each handler again, which only sets the
        ' flag a second time.
        AddHandler dgvCodeMap.CellValueChanged, AddressOf MarkDirty
        AddHandler dgvCodeMap.RowsAdded, AddressOf MarkDirty
        AddHandler dgvCodeMap.RowsRemoved, AddressOf MarkDirty
    End Sub

    Private Sub MarkDirty(sender As Object, e As EventArgs)
        If loading Then Exit Sub
        isDirty = True
    End Sub

    Private Sub txtTableName_TextChanged(sender As Object, e As EventArgs) Handles txtTableName.TextChanged
        If loading Then Exit Sub
        isDirty = True
    End Sub

    ''' <summary>
    ''' tableNames is only ever added to here, so names from deleted maps stay as grid choices.
    ''' Resetting isDirty here drops unsaved grid edits, which is why the buttons save before
    ''' calling it.
    ''' </summary>
    Private Sub RefreshAll()
        loading = True

        ' Merging every value used in the maps first keeps each loaded cell value in the combo
        ' column's list.
        Dim uniqueTableNames = GetUniqueTableNamesFromMappings()
        For Each tn In uniqueTableNames
            If Not tableNames.Contains(tn) Then tableNames.Add(tn)
        Next

        lstTables.Items.Clear()
        For Each map As StringerAttributeObjectMap In objectCodeTableMapping.ObjectMaps
            lstTables.Items.Add(map.Name)
        Next
        grpTableDetails.Enabled = (lstTables.Items.Count > 0)
        If grpTableDetails.Enabled Then
            lstTables.SelectedIndex = 0
        End If

        ' Clearing before reassigning makes the column bind again to tableNames, which may be the
        ' same list instance with new items.
        Dim tableCol = CType(dgvCodeMap.Columns("Table"), DataGridViewComboBoxColumn)
        tableCol.DataSource = Nothing
        tableCol.DataSource = tableNames

        loading = False
        isDirty = False
        LoadCurrentMapIntoUI()
    End Sub

    Private Sub LoadCurrentMapIntoUI()
        If lstTables.SelectedItem Is Nothing Then
            currentCodeMap = Nothing
            txtTableName.Clear()
            dgvCodeMap.Rows.Clear()
            Exit Sub
        End If

        Dim selected = lstTables.SelectedItem.ToString()
        ' FirstOrDefault takes the first map whose name matches exactly.
        currentCodeMap = objectCodeTableMapping.ObjectMaps.FirstOrDefault(Function(m) m.Name = selected)
        If currentCodeMap Is Nothing Then Exit Sub

        loading = True
        txtTableName.Text = currentCodeMap.Name
        dgvCodeMap.Rows.Clear()
        For Each kvp In currentCodeMap.ObjectMap
            dgvCodeMap.Rows.Add(kvp.Key, kvp.Value)
        Next
        loading = False
        isDirty = False
    End Sub

    Private Sub WriteGridToCurrentMap()
        If currentCodeMap Is Nothing Then Exit Sub

        ' The dictionary is rebuilt from the rows: rows missing a code or a table are dropped, and
        ' for a repeated code the first row wins, so rows ("A","T1") and ("A","T2") give A→T1.
        currentCodeMap.Name = txtTableName.Text.Trim()
        currentCodeMap.ObjectMap.Clear()

        For Each row As DataGridViewRow In dgvCodeMap.Rows
            If row.IsNewRow Then Continue For
            Dim code As String = row.Cells("Code").Value?.ToString()
            Dim table As String = row.Cells("Table").Value?.ToString()
            If Not String.IsNullOrEmpty(code) AndAlso Not String.IsNullOrEmpty(table) Then
                If Not currentCodeMap.ObjectMap.ContainsKey(code) Then
                    currentCodeMap.ObjectMap.Add(code, table)
                End If
            End If
        Next
    End Sub

    Private Sub lstTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTables.SelectedIndexChanged
        If loading Then Exit Sub

        ' Yes writes and saves the old map before loading the new one; No falls through and
        ' reloads, discarding the edits; Cancel selects the old map again under loading so this
        ' handler does not run again.
        If isDirty AndAlso currentCodeMap IsNot Nothing Then
            Dim result = MessageBox.Show($"Save changes to '{currentCodeMap.Name}'?", "Save Changes?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Select Case result
                Case DialogResult.Yes
                    WriteGridToCurrentMap()
                    objectCodeTableMapping.SaveToFile(fileName)

                Case DialogResult.Cancel
                    loading = True
                    ' currentCodeMap.Name changes only in WriteGridToCurrentMap, so it still
                    ' matches the list entry even if the name box was edited.
                    lstTables.SelectedItem = currentCodeMap.Name
                    loading = False
                    Exit Sub

                Case DialogResult.No

            End Select
        End If

        LoadCurrentMapIntoUI()
    End Sub

    Private Sub btnAddTable_Click(sender As Object, e As EventArgs) Handles btnAddTable.Click
        ' InputBox returns an empty string on cancel, so cancel and a blank entry both exit.
        Dim newName As String = InputBox("Enter new mapping name:", "Add Table Map", "").Trim()
        If String.IsNullOrWhiteSpace(newName) Then Exit Sub

        ' Names are compared case-insensitively, so "Road" is refused when "ROAD" exists.
        If objectCodeTableMapping.ObjectMaps.Any(Function(m) m.Name.Equals(newName, StringComparison.OrdinalIgnoreCase)) Then
            MessageBox.Show($"A mapping named '{newName}' already exists.", "Duplicate Name", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim newMap As New StringerAttributeObjectMap(newName, New Dictionary(Of String, String))
        objectCodeTableMapping.ObjectMaps.Add(newMap)
        objectCodeTableMapping.SaveToFile(fileName)
        RefreshAll()
        ' RefreshAll already selected index 0 under loading; setting the item here raises the
        ' selection handler with isDirty False, which loads the new map.
        lstTables.SelectedItem = newName
    End Sub

    Private Sub btnDeleteTable_Click(sender As Object, e As EventArgs) Handles btnDeleteTable.Click
        If currentCodeMap Is Nothing Then Exit Sub

        Dim confirm = MessageBox.Show($"Delete mapping '{currentCodeMap.Name}'?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        If confirm <> DialogResult.Yes Then Exit Sub

        ' Removal is by reference, so the exact object shown in the grid is removed.
        objectCodeTableMapping.ObjectMaps.Remove(currentCodeMap)
        objectCodeTableMapping.SaveToFile(fileName)
        RefreshAll()
    End Sub

    Private Sub btnSaveTable_Click(sender As Object, e As EventArgs) Handles btnSaveTable.Click
        If currentCodeMap Is Nothing Then Exit Sub
        WriteGridToCurrentMap()
        objectCodeTableMapping.SaveToFile(fileName)
        isDirty = False
        ' The name is kept before RefreshAll, which selects the first map, so the saved map can be
        ' selected again.
        Dim savedName As String = currentCodeMap.Name
        RefreshAll()
        lstTables.SelectedItem = savedName
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Grid edits are written only when dirty, but the file is saved in every case.
        If isDirty AndAlso currentCodeMap IsNot Nothing Then
            WriteGridToCurrentMap()
        End If
        objectCodeTableMapping.SaveToFile(fileName)
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnOpenSchema_Click(sender As Object, e As EventArgs) Handles btnOpenSchema.Click
        Using openDialog As New OpenFileDialog With {.Filter = "Database (*.db)|*.db", .Title = "Open Schema File"}
            Dim connectFolder = IO.Path.Combine(zdat.filePaths.commonFolder, "Connect")
            If IO.Directory.Exists(connectFolder) Then
                openDialog.InitialDirectory = connectFolder
            End If

            If openDialog.ShowDialog() = DialogResult.OK Then
                LoadSchema(openDialog.FileName)
                objectCodeTableMapping.SaveToFile(fileName)
                RefreshAll()
            End If
        End Using
    End Sub

    Private Sub LoadSchema(schemaFilePath As String)
        Dim schemaTables As New List(Of String)
        ' Shared connection mode opens the file for shared access; every document in the Tables
        ' collection adds its TableName.
        Using db As New LiteDatabase($"Filename={schemaFilePath};Connection=shared")
            Dim tablesCollection = db.GetCollection(Of TableDefinition)("Tables")
            For Each tableDef In tablesCollection.FindAll
                schemaTables.Add(tableDef.TableName)
            Next
        End Using
        ' tableNames is replaced, not extended, so names added earlier from the database but
        ' unused in any map are dropped. The case-insensitive union keeps the first spelling it
        ' meets.
        tableNames = GetUniqueTableNamesFromMappings().Union(schemaTables, StringComparer.OrdinalIgnoreCase).ToList
    End Sub

    Private Function GetUniqueTableNamesFromMappings() As List(Of String)
        Dim tableSet As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each mapping In objectCodeTableMapping.ObjectMaps
            For Each kvp In mapping.ObjectMap
                If Not String.IsNullOrWhiteSpace(kvp.Value) Then
                    tableSet.Add(kvp.Value)
                End If
            Next
        Next
        Return tableSet.ToList()
    End Function

    Private Sub btnReadTablesFromCurrentSchema_Click(sender As Object, e As EventArgs) Handles btnReadTablesFromCurrentSchema.Click
        If loading Then Exit Sub
        Try
            Dim tables = StringerAttributeManager.GetTablesFromDatabase()
            For Each str As String In tables
                ' Names are compared case-insensitively before adding, and the list is sorted the
                ' same way.
                If Not tableNames.Contains(str, StringComparer.OrdinalIgnoreCase) Then
                    tableNames.Add(str)
                End If
            Next
            tableNames.Sort(StringComparer.OrdinalIgnoreCase)
            RefreshAll()
            ' Set after RefreshAll, which clears the flag and reloads the first map, so the prompt
            ' or OK still writes the grid.
            isDirty = True
        Catch
            MessageBox.Show("Unable to access the schema tables. Please make sure a database has been configured for this project.", "Load Schema", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnAppendPointCodeSet_Click(sender As Object, e As EventArgs) Handles btnAppendPointCodeSet.Click
        'open form to get code set
        'read codeset into list
        Dim F1 As New AJEBfrmSelectCodeSetTable
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(F1)
        ' A code set must be chosen and the dialog not cancelled before any rows are added.
        If CBool(F1.cboCodeSets.Text <> "") And (F1.cancelled = False) Then
            Dim CodeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(F1.cboCodeSets.Text)
            If CodeSet IsNot Nothing Then
                For Each element In CodeSet.codeList
                    ' Each appended row gets the first table name, or Nothing when tableNames is
                    ' empty; rows without a table are dropped by WriteGridToCurrentMap. The
                    ' RowsAdded handler marks the form dirty.
                    Dim defaultTable = tableNames.FirstOrDefault()
                    dgvCodeMap.Rows.Add(element.code, defaultTable)
                Next
            End If
        End If
        'append to end of list in dgv - do not check for duplicates
    End Sub
End Class
