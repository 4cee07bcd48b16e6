' Lets the user apply chosen settings to the selected rows of the code grid on the
' AJEBfrmCodeSetTable passed to the constructor. On load it fills the layer, point style,
' description format and multi-symbol boxes. On the override click, each checkbox chkO1 to chkO5
' decides whether its value is written to cells 1, 2, 3, 4 or 6 of each selected row. The owning
' form's code set is then refreshed from its grid.
Imports LANTERIXCommon

Public Class AJEBfrmCodeSetEntry

    Public curForm As AJEBfrmCodeSetTable


    ''' <summary>
    ''' The override click writes into the grid of the form kept in curForm, so it must be set here.
    ''' </summary>
    Public Sub New(ByRef curForm As AJEBfrmCodeSetTable)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.curForm = curForm
    End Sub

    Private Sub AJEBfrmCodeSetEntry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BELVETECUtilities.PopulateCADLayersCombo(cboLayer)
        BELVETECCogoPointUtilities.populatePointStyles(cboPointStyle)
        BELVETECCogoPointUtilities.populateFileFormats(cboDescriptionFormat, True)
        BELVETECCodeSetTable.PopulateMultiSymbolComboBox(cboMultiSymbol, "")
        If cboPointStyle.Items.Count > 0 Then
            cboPointStyle.Text = cboPointStyle.Items(0)
        End If
        If cboDescriptionFormat.Items.Count > 0 Then
            cboDescriptionFormat.Text = cboDescriptionFormat.Items(0)
        End If
        If cboLayer.Items.Count > 0 Then
            cboLayer.Text = cboLayer.Items(0)
        End If
        ' Unlike the other boxes, the multi-symbol box keeps any existing selection.
        If cboMultiSymbol.Items.Count > 0 AndAlso cboMultiSymbol.SelectedIndex < 0 Then
            cboMultiSymbol.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnOverrideSelected_Click(sender As Object, e As EventArgs) Handles btnOverrideSelected.Click


        Try

            For Each row As DataGridViewRow In curForm.dgvCodeList.SelectedRows
                ' This skips the grid's blank entry row, which holds no code.
                If row.IsNewRow Then Continue For


                If chkO1.Checked Then
                    ' Cell 1 receives a Boolean, not text.
                    row.Cells(1).Value = chkOverrideLayer.Checked
                End If

                If chkO2.Checked Then
                    row.Cells(2).Value = cboLayer.Text
                End If

                If chkO3.Checked Then
                    row.Cells(3).Value = cboPointStyle.Text
                End If

                If chkO4.Checked Then
                    row.Cells(4).Value = cboDescriptionFormat.Text
                End If

                If chkO5.Checked Then
                    ' The cell's item list is prepared with the chosen text before its value is
                    ' set. Grids with six or fewer columns are left unchanged.
                    If curForm.dgvCodeList.Columns.Count > 6 AndAlso TypeOf row.Cells(6) Is DataGridViewComboBoxCell Then
                        Dim cbc As DataGridViewComboBoxCell = CType(row.Cells(6), DataGridViewComboBoxCell)
                        BELVETECCodeSetTable.PopulateMultiSymbolCombo(cbc, cboMultiSymbol.Text)
                        row.Cells(6).Value = cboMultiSymbol.Text
                    ElseIf curForm.dgvCodeList.Columns.Count > 6 Then
                        row.Cells(6).Value = cboMultiSymbol.Text
                    End If
                End If
            Next
            ' This runs once, after all selected rows are edited, so the code set picks up every
            ' change together.
            curForm.curCodeSet.setFromForm(curForm)
        Catch ex As Exception

        End Try

    End Sub
End Class
