' Shows four line-marking reports in data grids and lets the user export each one. On load, the
' form rescales its buttons and layout for DPI, passes itself to belvetecTrans.evaluateForm, and
' then fills every grid. Each grid has a pair of buttons: one opens a titled table view of that
' grid, and the other exports it to CSV.
Imports System.Windows.Forms
Imports ardLibraries
Public Class AJEBfrmVisLMReport
    Private Sub btnOutputTable1_Click(sender As Object, e As EventArgs) Handles btnOutputTable1.Click
        BELVETECUtilities.DataViewtoTable(dgvLinearAlignmentReport, "Linear Line Marking Report (Alignment)", Me)
    End Sub

    ''' <summary>
    ''' The grids are filled only here, after scaling and evaluateForm, so they are not refreshed
    ''' while the form stays open.
    ''' </summary>
    Private Sub AJEBfrmVisLMReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        Call AJEBresizeForDPI(Me)

        belvetecTrans.evaluateForm(Me)

        Call UpdateReports()

    End Sub

    ''' <summary>
    ''' Each grid is filled by its own report routine, so a grid shows only what
    ''' BELVETECVisLinemarking writes into it.
    ''' </summary>
    Private Sub UpdateReports()

        Call BELVETECVisLinemarking.ReportLinearAlignment(dgvLinearAlignmentReport)
        Call BELVETECVisLinemarking.ReportLinearPolyline(dgvLinearPolylineReport)
        Call BELVETECVisLinemarking.ReportLinearTotals(dgvLinearTotalsReport)
        Call BELVETECVisLinemarking.ReportCoverageTotals(dgvCoverageTotalsReport)

    End Sub

    ''' <summary>
    ''' Buttons 1, 3 and 5 open titled tables, and buttons 2, 4 and 6 export the same grids to CSV.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        BELVETECUtilities.DataViewtoTable(dgvLinearPolylineReport, "Linear Line Marking Report (Polyline)", Me)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BELVETECUtilities.DataViewtoCSV(dgvLinearPolylineReport)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        BELVETECUtilities.DataViewtoTable(dgvLinearTotalsReport, "Linear Line Marking Report (Total Lengths)", Me)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        BELVETECUtilities.DataViewtoCSV(dgvLinearTotalsReport)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        BELVETECUtilities.DataViewtoTable(dgvCoverageTotalsReport, "Coverage Areas Report", Me)
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        BELVETECUtilities.DataViewtoCSV(dgvCoverageTotalsReport)
    End Sub

    ''' <summary>
    ''' This handler only closes the form and saves nothing.
    ''' </summary>
    Private Sub btnSaveTable_Click(sender As Object, e As EventArgs) Handles btnSaveTable.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The CSV export takes only the grid and no title, unlike the table view.
    ''' </summary>
    Private Sub btnExportCSV1_Click(sender As Object, e As EventArgs) Handles btnExportCSV1.Click
        BELVETECUtilities.DataViewtoCSV(dgvLinearAlignmentReport)
    End Sub
End Class
