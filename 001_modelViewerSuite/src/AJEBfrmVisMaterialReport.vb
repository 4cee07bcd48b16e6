' Lists each material group's plain and 3D area in a grid, recalculated by forcing a visualisation
' redraw, with export to a table or CSV.
Imports ardLibraries

Public Class AJEBfrmVisMaterialReport

    Private Sub updateAreas()
        Try
            dgvMaterialsReport.Rows.Clear()
            ' The flag stays on only while Refresh runs; each group's Area and Area3D are then
            ' read, and any exception silently ends the fill, keeping rows added so far.
            BELVETECVisualisation.CalculateAreas = True
            BELVETECVisualisation.visform.Refresh(True)
            BELVETECVisualisation.CalculateAreas = False

            For Each ajmg In AJEBclsModelStyle.MaterialGroups
                ' FormatNumber rounds to two decimals as text, converted back to Double, e.g.
                ' 12.345 becomes 12.35.
                Dim nArea As Double = FormatNumber(ajmg.Area, 2)
                Dim n3DArea As Double = FormatNumber(ajmg.Area3D, 2)
                ' The placeholder row is overwritten through the last row's cells.
                dgvMaterialsReport.Rows.Add("Blank")
                Dim thisrow As DataGridViewRow = dgvMaterialsReport.Rows(dgvMaterialsReport.RowCount - 1)
                thisrow.Cells(0).Value = ajmg.Name
                thisrow.Cells(1).Value = nArea
                thisrow.Cells(2).Value = n3DArea
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AJEBfrmVisMaterialReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RescaleButtonImages(Me)
        rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me, True)
        ' Fills the grid once on opening.
        updateAreas()
    End Sub

    Private Sub btnSaveTable_Click(sender As Object, e As EventArgs) Handles btnSaveTable.Click
        ' Only closes the form; nothing is saved here.
        Close()
    End Sub

    Private Sub btnOutputTable1_Click(sender As Object, e As EventArgs) Handles btnOutputTable1.Click
        BELVETECUtilities.DataViewtoTable(dgvMaterialsReport, "Material Areas Report", Me)
    End Sub

    Private Sub btnExportCSV1_Click(sender As Object, e As EventArgs) Handles btnExportCSV1.Click
        BELVETECUtilities.DataViewtoCSV(dgvMaterialsReport)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Rebuilds the grid from a fresh area calculation.
        updateAreas()
    End Sub
End Class
