' Lists crossing breaklines in a grid that is filled on load and on refresh, and zooms the model
' on frmStringTheory to the point of the selected row. The loading flag stops that zoom while the
' grid is being filled.
Imports ardLibraries

Public Class frmCrossingBreaklines

    ''' <summary>
    ''' Starts True so selection events raised during the first fill in Load do not zoom.
    ''' </summary>
    Dim loading As Boolean = True
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ' Refilling the grid can change its selection, so zooming is paused until the report is
        ' rebuilt.
        loading = True
        SurveyStringUtilities.updateCrossingBreaklinesReport(dgvCrossingBreaklines)
        loading = False
    End Sub

    Private Sub frmCrossingBreaklines_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me, True)
        SurveyStringUtilities.updateCrossingBreaklinesReport(dgvCrossingBreaklines)
        loading = False
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub dgvCrossingBreaklines_SelectionChanged(sender As Object, e As EventArgs) Handles dgvCrossingBreaklines.SelectionChanged
        Try

            If dgvCrossingBreaklines.SelectedRows.Count > 0 And loading = False Then
                Dim workingRow As DataGridViewRow = dgvCrossingBreaklines.SelectedRows(0)
                Try
                    ' Cells 2 and 3 are taken as X and Y, each offset by xTransform and
                    ' yTransform. A value that cannot convert throws, and the empty catch leaves
                    ' the view unchanged.
                    viewerUtils.zoomToPoint(New BELVETECGeom.point(CDbl(workingRow.Cells(2).Value - xTransform), CDbl(workingRow.Cells(3).Value - yTransform)), formManager.frmStringTheory.Model1)
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgvCrossingBreaklines_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCrossingBreaklines.CellContentClick

    End Sub
End Class
