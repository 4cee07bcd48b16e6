' Shows one sub-breakline's points in a grid, one row per point, with its string name and code as
' the caption. The breakline given at construction is read again on each refresh, so later changes
' to it appear after Refresh. The export buttons pass the filled grid on to table or CSV output.
Imports ardLibraries

Public Class AJEBfrmSubBreaklineDataView
    Private curSubBreakline As BELVETECSubBreakline

    Public Sub New(ByVal curSubBreakline As BELVETECSubBreakline)
        ' This call is required by the designer.
        InitializeComponent()
        Me.curSubBreakline = curSubBreakline
    End Sub
    Private Sub AJEBfrmSubBreaklineDataView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        RefreshDisplay()
        belvetecTrans.evaluateForm(Me, True)
    End Sub
    Public Sub RefreshDisplay()
        ' Clearing first stops repeated refreshes from duplicating rows. A null breakline leaves
        ' the grid empty and the caption unchanged.
        dgvSubBreaklineData.Rows.Clear()
        Dim curDGVRow As DataGridViewRow
        If curSubBreakline IsNot Nothing Then
            lblInformation.Text = curSubBreakline.StringName & " - " & curSubBreakline.Code
            For Each pt In curSubBreakline.PointsList
                dgvSubBreaklineData.Rows.Add("Blank")
                curDGVRow = dgvSubBreaklineData.Rows(dgvSubBreaklineData.RowCount - 1)
                ' X and Y add the viewer manager's offsets back before rounding to three places,
                ' so X 12.34567 with offset 1000 shows 1012.346. Z is shown without any shift.
                curDGVRow.Cells(0).Value = System.Math.Round(pt.X + BELVETECViewerSession.curViewerManager.XTransform, 3)
                curDGVRow.Cells(1).Value = System.Math.Round(pt.Y + BELVETECViewerSession.curViewerManager.YTransform, 3)
                curDGVRow.Cells(2).Value = System.Math.Round(pt.Z, 3)
                curDGVRow.Cells(3).Value = curSubBreakline.Code
            Next
        End If


    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        RefreshDisplay()
    End Sub

    Private Sub btnOutputTable1_Click(sender As Object, e As EventArgs) Handles btnOutputTable1.Click
        DataViewtoTable(Me.dgvSubBreaklineData, lblInformation.Text, Me)
    End Sub

    Private Sub btnExportCSV1_Click(sender As Object, e As EventArgs) Handles btnExportCSV1.Click
        DataViewtoCSV(dgvSubBreaklineData)
    End Sub
End Class
