''' <summary>
''' Displays a report of all objects
''' </summary>
Public Class AJEBfrmVisObjectReport
    ''' <summary>
    ''' Close the form
    ''' </summary>
    Private Sub btnSaveTable_Click(sender As Object, e As EventArgs) Handles btnSaveTable.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads the form and fills the reports
    ''' </summary>
    Private Sub AJEBfrmVisObjectReport_Load(sender As Object, e As EventArgs) Handles Me.Load

        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)
        ardLibraries.AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)

        ardLibraries.modPublics.belvetecTrans.evaluateForm(Me, True)

        ' The alignment list is filled before the first report so that the combo's text already
        ' names an alignment when the chainage report reads it.
        PopulateAlignmentListCombo(cboAlignmentList, False)
        UpdateReports()

    End Sub

    ''' <summary>
    ''' Updates the report
    ''' </summary>
    Public Sub UpdateReports()

        ' Any exception from either report is swallowed, and if the chainage report throws, the
        ' count report is not refreshed on that call.
        Try
            ' Chainage and offset are reported against whichever alignment the combo's current
            ' text names.
            AJEBclsVisObjects.ReportObjectChainageOffset(dgvChainageOffsetReport, cboAlignmentList.Text)
            AJEBclsVisObjects.ReportObjectCount(dgvObjectCountReport)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Clicking on the alignment triggers report update
    ''' </summary>
    Private Sub cboAlignmentList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAlignmentList.SelectedIndexChanged
        ' Both grids are rebuilt on each selection change, although only the chainage report uses
        ' the alignment.
        UpdateReports()
    End Sub

    Private Sub btnOutputTable1_Click(sender As Object, e As EventArgs) Handles btnOutputTable1.Click
        ' The table title joins the alignment name to a fixed suffix, so an alignment named "Main"
        ' gives "Main - Object Report".
        DataViewtoTable(dgvChainageOffsetReport, cboAlignmentList.Text & " - Object Report", Me)
    End Sub

    Private Sub btnExportCSV1_Click(sender As Object, e As EventArgs) Handles btnExportCSV1.Click
        DataViewtoCSV(dgvChainageOffsetReport)
    End Sub

    ''' <summary>
    ''' Button1 and Button2 mirror the chainage grid's table and CSV buttons but act on the object
    ''' count grid.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DataViewtoTable(dgvObjectCountReport, "Object Count", Me)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        DataViewtoCSV(dgvObjectCountReport)
    End Sub
End Class
