' A dialog that lets the user edit a list of surface resolve ranges in a grid and hand the edited
' list back to the caller. The constructor keeps a reference to the caller's list. On load, the
' grid's columns are rebuilt, the two combo columns get their choices, and each range becomes one
' row. Buttons add a default row, delete selected rows, or save and load the grid as
' comma-separated text. Apply clears and refills that same list from every grid row, then closes,
' so the caller sees the result in its own list.
Imports System.IO
Imports System.Text
Imports TermReplacer.TermReplacer
Imports ardLibraries.modPublics

Public Class BELVETECSectionalVolumesResolveOptions
    ''' <summary>
    ''' The new list made here is replaced in the constructor by the caller's list.
    ''' </summary>
    Public SurfaceResolveRanges As New List(Of BELVETECSurfaceResolveRange)
    Public Sub New(resolveRanges As List(Of BELVETECSurfaceResolveRange))

        ' This call is required by the designer.
        InitializeComponent()

        ' This stores the caller's list object, not a copy, so the Clear and Add calls made on
        ' Apply change the list the caller holds.
        Me.SurfaceResolveRanges = resolveRanges
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub BELVETECSectionalVolumesResolveOptions_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The columns must exist before the lookups by name below. Otherwise Columns("Condition")
        ' returns Nothing and setting DataSource on it throws.
        InitializeDataGridView()

        Dim Conditions As New List(Of String) From {
                "Cut", "Fill"
            }
        ' Combo cells can show only values found in their DataSource, so stored or loaded
        ' Condition values are expected to be "Cut" or "Fill".
        CType(dgvExtensionAndResolveOptions.Columns("Condition"), DataGridViewComboBoxColumn).DataSource = Conditions
        Dim sides As New List(Of String) From {
                "Left", "Right"
            }
        CType(dgvExtensionAndResolveOptions.Columns("Side"), DataGridViewComboBoxColumn).DataSource = sides
        belvetecTrans.evaluateForm(Me, True)

        ' Rows are added only after the columns and combo sources are in place, because each row
        ' fills its cells by column position.
        loadSurfaceResolveRanges()
    End Sub
    Private Sub InitializeDataGridView()
        ' Clearing first fixes the column order to the eight added below. Rows.Add here, the CSV
        ' writer and the CSV reader all rely on that order.
        With dgvExtensionAndResolveOptions
            .Columns.Clear()

            ' Start chainage
            .Columns.Add(New DataGridViewTextBoxColumn With {
                    .Name = "StartChainageColumn",
                    .HeaderText = "Start Chainage"
                })

            ' End chainage
            .Columns.Add(New DataGridViewTextBoxColumn With {
                    .Name = "EndChainageColumn",
                    .HeaderText = "End Chainage"
                })

            ' Add Condition combobox column
            .Columns.Add(New DataGridViewComboBoxColumn With {
                    .Name = "Condition",
                    .HeaderText = "Condition"
                })

            ' Add Side combobox column
            .Columns.Add(New DataGridViewComboBoxColumn With {
                    .Name = "Side",
                    .HeaderText = "Side"
                })

            ' Resolve slope column
            .Columns.Add(New DataGridViewTextBoxColumn With {
                    .Name = "ResolveSlopeColumn",
                    .HeaderText = "Resolve Slope (%)"
                })

            ' Use current slope column
            .Columns.Add(New DataGridViewCheckBoxColumn With {
                    .Name = "UseCurrentColumn",
                    .HeaderText = "Use Current"
                })
            ' Extension chainage distance
            .Columns.Add(New DataGridViewTextBoxColumn With {
                    .Name = "ExtensionDistanceColumn",
                    .HeaderText = "Extension Distance"
                })
            ' Extension slope (%)
            .Columns.Add(New DataGridViewTextBoxColumn With {
                    .Name = "ExtensionSlopeColumn",
                    .HeaderText = "Extension Slope (%)"
                })
        End With
    End Sub

    Private Sub loadSurfaceResolveRanges()
        With dgvExtensionAndResolveOptions
            For Each range As BELVETECSurfaceResolveRange In SurfaceResolveRanges
                ' The values map by position to the columns: start, end, condition, side, resolve
                ' slope, use current, extension distance, extension slope.
                .Rows.Add(range.StartChainage, range.EndChainage, range.Condition, range.Side, range.ResolveSlope, range.UseCurrent, range.ExtensionDistance, range.ExtensionSlope)
            Next
        End With
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        With dgvExtensionAndResolveOptions
            ' A new row spans chainage -100000 to 100000, Cut on the Left, resolve slope 100000
            ' with Use Current ticked, extension distance 0 and extension slope -3. The numbers go
            ' in as text for the text-box columns.
            .Rows.Add("-100000", "100000", "Cut", "Left", "100000", True, "0", "-3")
        End With
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        With dgvExtensionAndResolveOptions
            ' SelectedRows holds only rows that are fully selected. If the user selects single
            ' cells, the count is 0 and the warning below is shown instead.
            If .SelectedRows.Count > 0 Then
                For Each row As DataGridViewRow In .SelectedRows
                    .Rows.Remove(row)
                Next
            Else
                MessageBox.Show("Please select a row to delete.", "No Row Selected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End With
    End Sub
    Private Sub updateSurfaceResolveRangesfromDGV()
        ' The list is emptied and rebuilt from every grid row in display order, so rows deleted in
        ' the grid drop out of the caller's list.
        SurfaceResolveRanges.Clear()
        With dgvExtensionAndResolveOptions
            For Each row As DataGridViewRow In .Rows
                SurfaceResolveRanges.Add(New BELVETECSurfaceResolveRange(row, True))
            Next
        End With
    End Sub
    Private Sub SaveDataGridViewData()
        Using saveFileDialog As New SaveFileDialog()
            saveFileDialog.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
            saveFileDialog.Title = "Save DataGridView Data"
            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                Try
                    ' Passing False for append overwrites any existing file at the chosen path.
                    Using writer As New StreamWriter(saveFileDialog.FileName, False, Encoding.UTF8)
                        ' Write headers
                        For i As Integer = 0 To dgvExtensionAndResolveOptions.Columns.Count - 1
                            ' The header line uses the visible header text, not the column names.
                            ' The loader reads that line and then ignores it.
                            writer.Write(dgvExtensionAndResolveOptions.Columns(i).HeaderText)
                            If i < dgvExtensionAndResolveOptions.Columns.Count - 1 Then
                                writer.Write(",")
                            End If
                        Next
                        writer.WriteLine()

                        ' Write rows
                        For Each row As DataGridViewRow In dgvExtensionAndResolveOptions.Rows
                            For i = 0 To row.Cells.Count - 1
                                ' Each cell's value is written as it is, without quoting, so a row
                                ' saved from the defaults reads
                                ' -100000,100000,Cut,Left,100000,True,0,-3.
                                writer.Write(row.Cells(i).Value)
                                If i < row.Cells.Count - 1 Then
                                    writer.Write(",")
                                End If
                            Next
                            writer.WriteLine()
                        Next
                    End Using
                    MessageBox.Show("Data saved successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    MessageBox.Show("Error saving data: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub

    Private Sub LoadDataGridViewData()
        Using openFileDialog As New OpenFileDialog()
            openFileDialog.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
            openFileDialog.Title = "Open DataGridView Data"
            If openFileDialog.ShowDialog() = DialogResult.OK Then
                Try
                    ' If the file is empty, ReadLine returns Nothing and Split throws. The catch
                    ' then reports the error and the grid is left as it was, because Clear comes
                    ' after that read.
                    Using reader As New StreamReader(openFileDialog.FileName, Encoding.UTF8)
                        ' Read headers
                        Dim headers As String() = reader.ReadLine().Split(","c)

                        ' Clear existing rows
                        dgvExtensionAndResolveOptions.Rows.Clear()

                        ' Read data rows
                        Dim line As String
                        While Not reader.EndOfStream
                            line = reader.ReadLine()
                            Dim values As String() = line.Split(","c)
                            ' The split fields fill the cells by position in the same column order
                            ' used when saving.
                            dgvExtensionAndResolveOptions.Rows.Add(values)
                        End While
                    End Using
                    MessageBox.Show("Data loaded successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    MessageBox.Show("Error loading data: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        ' The list is rebuilt before closing, so it is already updated when the dialog returns.
        ' Closing the dialog any other way leaves the caller's list untouched.
        updateSurfaceResolveRangesfromDGV()
        Me.Close()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Only the grid is written to the file. SurfaceResolveRanges stays unchanged until Apply.
        SaveDataGridViewData()
    End Sub

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        ' Loading replaces the grid rows only. The caller's list changes only if Apply is pressed
        ' afterwards.
        LoadDataGridViewData()
    End Sub
End Class
