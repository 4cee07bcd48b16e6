' Provides a form for editing the multi-point symbol collection that AJEBMultiPointSymbolManager
' reads from and writes to multiSymbols.dat in the data folder. One symbol at a time is current:
' setToForm pushes its data into the controls, and setFromForm pulls edits back before the form
' switches symbols, saves or creates in CAD. The loading flag makes the change handlers do nothing
' while the form itself rewrites controls, which avoids nested refreshes and capturing half-filled
' state. Separately, the header fields and grid can be exported to, or imported from, a line-based
' .msf text file that starts with a version header.
Imports System.IO
Imports ardLibraries.AJEBDPIScaling
Imports ardLibraries.modPublics


Public Class AJEBfrmMultiPointSymbol
    ''' <summary>
    ''' The symbol whose data is currently shown in the controls. It stays Nothing until a symbol is
    ''' selected, added or loaded, which is why most handlers test it before use.
    ''' </summary>
    Private curMultiSymbol As BELVETECMultiPointSymbol
    ''' <summary>
    ''' Starts True so that control events raised while Load fills the form are ignored. Load sets
    ''' it to False when it finishes.
    ''' </summary>
    Dim loading As Boolean = True
    Private Sub AJEBfrmMultiPointSymbol_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.lstMultiSymbols.Height = ScaleValue(272)
        Call RescaleButtonImages(Me)
        Dim mF As Form = Me
        rescaleDataGridViewColumsInForm(mF)
        ' The collection must be read before populateMultiSymbols, because the list is filled from
        ' it.
        AJEBMultiPointSymbolManager.read(zdat.filePaths.datafolder & "multiSymbols.dat")
        AJEBMultiPointSymbolManager.populateMultiSymbols(Me)
        Call BELVETECUtilities.PopulateCADLayersCombo(cboLayer)
        Me.cboLayer.Text = "0"
        BELVETECCogoPointUtilities.populatePointGroups(cboPointGroups, False)
        ' The first symbol becomes current only when the file produced at least one. Otherwise
        ' curMultiSymbol stays Nothing and grpDetails stays at its designer state.
        If AJEBMultiPointSymbolManager.mutliSymbols.Count > 0 Then
            curMultiSymbol = AJEBMultiPointSymbolManager.mutliSymbols.First
            curMultiSymbol.setToForm(Me)
            grpDetails.Enabled = True
        End If
        loading = False
    End Sub
    Private Sub refreshMultiSymbols()
        ' Emptied first so the list holds only what populateMultiSymbols adds from the current
        ' collection.
        lstMultiSymbols.Items.Clear()
        AJEBMultiPointSymbolManager.populateMultiSymbols(Me)
    End Sub
    ''' <summary>
    ''' Resets only the name and the grid. The layer, point group and type controls keep their
    ''' values until the next setToForm overwrites them.
    ''' </summary>
    Private Sub clear()
        txtName.Text = ""
        dgvMultiSymbols.Rows.Clear()
    End Sub

    Private Sub lstMultiSymbols_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstMultiSymbols.SelectedIndexChanged
        If loading = False Then
            loading = True
            ' Stores the outgoing symbol's edits before switching, otherwise they would be lost.
            ' Setting loading to True stops the TextChanged handlers that clear and setToForm
            ' trigger.
            If IsNothing(curMultiSymbol) = False Then curMultiSymbol.setFromForm(Me)
            ' If the list is emptied and SelectedIndex becomes -1, SelectedItem is Nothing and
            ' ToString throws. This Try absorbs that case.
            Try
                If lstMultiSymbols.SelectedItem.ToString <> "" Then
                    clear()
                    curMultiSymbol = AJEBMultiPointSymbolManager.getMultiSymbol(lstMultiSymbols.SelectedItem.ToString)
                    If Not IsNothing(curMultiSymbol) Then
                        curMultiSymbol.setToForm(Me)
                        grpDetails.Enabled = True
                    End If
                End If
            Catch ex As Exception
            End Try
            loading = False
        End If
    End Sub

    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click
        Dim name As String = InputBox("Enter name:")
        ' InputBox returns an empty string on Cancel, so cancelling adds nothing.
        If name <> "" Then
            loading = True
            clear()
            curMultiSymbol = New BELVETECMultiPointSymbol(name)
            AJEBMultiPointSymbolManager.mutliSymbols.Add(curMultiSymbol)
            ' The name goes into txtName before setFromForm so that the new symbol captures it,
            ' together with the cleared grid and the current combo values. setToForm then shows
            ' that state.
            txtName.Text = name
            curMultiSymbol.setFromForm(Me)
            curMultiSymbol.setToForm(Me)
            refreshMultiSymbols()
            ' Selects the last entry, relying on the new symbol being listed last. Because loading
            ' is True, SelectedIndexChanged does not replace curMultiSymbol here.
            lstMultiSymbols.SelectedIndex = lstMultiSymbols.Items.Count - 1
            grpDetails.Enabled = True
            loading = False
        End If
    End Sub

    Private Sub btnAddBlock_Click(sender As Object, e As EventArgs) Handles btnAddBlock.Click
        If IsNothing(curMultiSymbol) = False Then
            Dim row As DataGridViewRow = curMultiSymbol.setupRowForDGV(dgvMultiSymbols)
            ' A new block row gets 1 in its first column. Its scale combos are then built from
            ' column 2's value, and the symbol is refreshed from the grid.
            row.Cells(0).Value = 1
            curMultiSymbol.setupScaleCombos(row.Cells(2).Value, row)
            curMultiSymbol.setFromForm(Me)

        End If
    End Sub

    ''' <summary>
    ''' Handling DataError, even with an empty body, stops DataGridView from showing its default
    ''' error dialog, for example when a combo cell holds a value missing from its item list.
    ''' </summary>
    Private Sub dgvMultiSymbols_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvMultiSymbols.DataError

    End Sub

    Private Sub dgvMultiSymbols_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMultiSymbols.CellValueChanged
        If loading = False Then
            ' Only edits to column 3 rebuild that row's scale combos, using the new value.
            If e.ColumnIndex = 3 Then
                If IsNothing(curMultiSymbol) = False Then
                    Dim row As DataGridViewRow = dgvMultiSymbols.Rows(e.RowIndex)
                    curMultiSymbol.setupScaleCombos(row.Cells(3).Value, row)

                End If
            End If
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Commits pending edits first so that the written file includes them.
        If IsNothing(curMultiSymbol) = False Then curMultiSymbol.setFromForm(Me)
        AJEBMultiPointSymbolManager.write(zdat.filePaths.datafolder & "multiSymbols.dat")
        Me.Close()
    End Sub

    Private Sub cboPointGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPointGroups.SelectedIndexChanged
        If loading = False Then
            If IsNothing(curMultiSymbol) = False Then curMultiSymbol.setFromForm(Me)
        End If
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        If loading = False Then
            loading = True
            ' Refreshing the list resets the selection, so the index is remembered and restored
            ' afterwards. Keeping loading True stops the restore from running the selection-change
            ' logic.
            Dim lastIndex As Integer = lstMultiSymbols.SelectedIndex
            If IsNothing(curMultiSymbol) = False Then curMultiSymbol.setFromForm(Me)
            refreshMultiSymbols()
            lstMultiSymbols.SelectedIndex = lastIndex
            loading = False
        End If
    End Sub

    Private Sub txtType_TextChanged(sender As Object, e As EventArgs) Handles txtType.TextChanged
        If loading = False Then
            If IsNothing(curMultiSymbol) = False Then curMultiSymbol.setFromForm(Me)
        End If
    End Sub

    Private Sub btnUpdateAll_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub dgvMultiSymbols_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMultiSymbols.CellContentClick

    End Sub

    Private Sub btnCreateUpdate_Click(sender As Object, e As EventArgs) Handles btnCreateUpdate.Click
        If IsNothing(curMultiSymbol) = False Then curMultiSymbol.setFromForm(Me)
        ' Commits the visible symbol, then calls createUpdate on each symbol in the collection.
        ' The screen is redrawn and the collection is saved.
        For Each mp In AJEBMultiPointSymbolManager.mutliSymbols
            If IsNothing(curMultiSymbol) = False Then mp.createUpdate()
        Next
        AJEBCADUtilities.updateScreen()
        AJEBMultiPointSymbolManager.write(zdat.filePaths.datafolder & "multiSymbols.dat")
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SaveFileDialog1.Filter = "Multi Symbols|*.msf"
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.InitialDirectory = zdat.filePaths.commonFolder & "Connect"
        SaveFileDialog1.Title = "Save Multi Symbol"
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Leaves out the grid's uncommitted new-row placeholder so that it is not counted or
            ' written.
            Dim rows = dgvMultiSymbols.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).ToList()
            Using writer = New StreamWriter(SaveFileDialog1.FileName)
                ' Write header prefix with version number
                writer.WriteLine($"{BELVETECMultiPointSymbol.MSF_HEADER_PREFIX}{BELVETECMultiPointSymbol.MSF_VERSION}")
                ' Header fields
                writer.WriteLine(txtName.Text)
                writer.WriteLine(cboPointGroups.Text)
                writer.WriteLine(cboLayer.Text)
                writer.WriteLine(txtType.Text)
                writer.WriteLine(rows.Count)
                ' Write each block
                For Each row In rows
                    ' Empty cells are written as empty lines so that each row keeps exactly six
                    ' lines and the reader stays aligned.
                    writer.WriteLine(If(row.Cells(0).Value, ""))
                    writer.WriteLine(If(row.Cells(1).Value, ""))
                    writer.WriteLine(If(row.Cells(2).Value, ""))
                    writer.WriteLine(If(row.Cells(3).Value, ""))
                    writer.WriteLine(If(row.Cells(4).Value, ""))
                    writer.WriteLine(If(row.Cells(5).Value, ""))
                Next
            End Using

        End If
    End Sub

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        OpenFileDialog1.Filter = "Multi Symbols|*.msf"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = zdat.filePaths.commonFolder & "Connect"
        OpenFileDialog1.Title = "Open Multi Symbol"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Only the form and the current symbol are filled here; nothing is added to the
            ' manager's collection.
            If IO.File.Exists(OpenFileDialog1.FileName) = False Then Exit Sub
            Using reader = New StreamReader(OpenFileDialog1.FileName)
                Dim headerLine As String = reader.ReadLine()
                Dim version As Integer = 1
                Dim firstBodyLine As String
                ' The prefix is matched case-insensitively. If the version text after it does not
                ' parse, the file is treated as version 2. A file with no header is version 1, and
                ' its first line is already the name.
                If headerLine IsNot Nothing AndAlso headerLine.StartsWith(BELVETECMultiPointSymbol.MSF_HEADER_PREFIX, StringComparison.OrdinalIgnoreCase) Then
                    Dim vStr = headerLine.Substring(BELVETECMultiPointSymbol.MSF_HEADER_PREFIX.Length).Trim()
                    If Not Integer.TryParse(vStr, version) Then version = 2
                    firstBodyLine = reader.ReadLine()
                Else ' legacy v1 (no header)
                    version = 1
                    firstBodyLine = headerLine
                End If
                ' firstBodyLine is actually the name
                txtName.Text = firstBodyLine
                cboPointGroups.Text = reader.ReadLine()
                cboLayer.Text = reader.ReadLine()
                txtType.Text = reader.ReadLine()
                Dim blockCountStr As String = reader.ReadLine()
                Dim blockCount As Integer
                ' A missing or non-numeric count yields zero rows instead of failing.
                If Not Integer.TryParse(blockCountStr, blockCount) Then blockCount = 0
                dgvMultiSymbols.Rows.Clear()
                ' The grid is cleared and the symbol is synced before any rows are added, so it
                ' picks up the header fields just read.
                curMultiSymbol.setFromForm(Me)
                ' Version 1 rows are five lines and version 2 rows are six. For example, 3 blocks
                ' read 15 lines in version 1 and 18 in version 2.
                For bi = 0 To blockCount - 1
                    Dim row As DataGridViewRow = curMultiSymbol.setupRowForDGV(dgvMultiSymbols)
                    ' The scale combos are built from the new row's default column-2 value before
                    ' the file values are assigned.
                    curMultiSymbol.setupScaleCombos(row.Cells(2).Value, row)
                    Dim idx As String = reader.ReadLine()
                    Dim block As String = reader.ReadLine()
                    Dim scale As String = reader.ReadLine()
                    Dim zScale As String = reader.ReadLine()
                    Dim dim1 As String = reader.ReadLine()
                    row.Cells(0).Value = idx
                    row.Cells(1).Value = block
                    row.Cells(2).Value = scale
                    row.Cells(3).Value = zScale
                    row.Cells(4).Value = dim1
                    If version >= 2 Then
                        Dim dim2 As String = reader.ReadLine()
                        row.Cells(5).Value = dim2
                    Else
                        row.Cells(5).Value = "" ' placeholder for legacy
                    End If
                Next
            End Using
        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If IsNothing(curMultiSymbol) = False Then
            ' The symbol leaves the collection only after a Yes answer.
            Dim rv As Integer = MessageBox.Show("Are you sure you want to delete " & curMultiSymbol.Name & "?", "Delete Multi Symbol", MessageBoxButtons.YesNo)
            If rv = vbYes Then
                clear()
                curMultiSymbol.delete()
                AJEBMultiPointSymbolManager.mutliSymbols.Remove(curMultiSymbol)
                ' The refresh runs under loading so that it cannot trigger selection handling.
                loading = True
                refreshMultiSymbols()
                loading = False
                If lstMultiSymbols.Items.Count > 0 Then
                    ' Selecting index 0 with loading False lets SelectedIndexChanged show that
                    ' symbol. With no symbols left, the details group is disabled.
                    lstMultiSymbols.SelectedIndex = 0
                Else
                    grpDetails.Enabled = False
                End If

            End If
        End If
    End Sub

    Private Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click
        ' Allow user to load an existing .msf file
        OpenFileDialog1.Filter = "Multi Symbols|*.msf"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = zdat.filePaths.commonFolder & "Connect"
        OpenFileDialog1.Title = "Open Multi Symbol"
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        If IO.File.Exists(OpenFileDialog1.FileName) = False Then Exit Sub
        Try
            ' Parse file
            Dim newSym As BELVETECMultiPointSymbol = BELVETECMultiPointSymbol.LoadFromMsf(OpenFileDialog1.FileName)
            ' A result of Nothing or a blank name counts as a failed parse and changes nothing.
            If newSym Is Nothing OrElse String.IsNullOrWhiteSpace(newSym.Name) Then
                MessageBox.Show("Failed to load Multi Symbol file.", "Load MSF", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            loading = True
            clear()
            ' Replace existing collection entry or add new
            curMultiSymbol = newSym
            ' An existing entry with the same name is replaced rather than duplicated, so the
            ' collection keeps one symbol per name as getMultiSymbol resolves it.
            Dim existing = AJEBMultiPointSymbolManager.getMultiSymbol(curMultiSymbol.Name)
            If existing IsNot Nothing Then
                AJEBMultiPointSymbolManager.mutliSymbols.Remove(existing)
            End If
            AJEBMultiPointSymbolManager.mutliSymbols.Add(curMultiSymbol)
            ' Push to UI
            curMultiSymbol.setToForm(Me)
            ' Refresh list & select the newly loaded symbol
            refreshMultiSymbols()
            Dim selIndex = -1
            ' The list is searched case-insensitively for the loaded name. If it is not found, the
            ' last item is selected, and loading is still True so curMultiSymbol remains the
            ' loaded symbol.
            For i = 0 To lstMultiSymbols.Items.Count - 1
                If String.Equals(CStr(lstMultiSymbols.Items(i)), curMultiSymbol.Name, StringComparison.OrdinalIgnoreCase) Then
                    selIndex = i : Exit For
                End If
            Next
            If selIndex >= 0 Then
                lstMultiSymbols.SelectedIndex = selIndex
            ElseIf lstMultiSymbols.Items.Count > 0 Then
                lstMultiSymbols.SelectedIndex = lstMultiSymbols.Items.Count - 1
            End If
            grpDetails.Enabled = True
        Catch ex As Exception
            MessageBox.Show("Error loading Multi Symbol: " & ex.Message, "Load MSF", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Resets the flag on every path, including a parse exception, so that later edits are
            ' not silently ignored.
            loading = False
        End Try
    End Sub
End Class
