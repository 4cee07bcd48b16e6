' Dialog that shows a segment-length report for one survey string and lets the user pick a split
' distance. Load and the refresh paths rebuild the grid through updateSegmentLengthReport and show
' maxDistance in the label. The loading flag keeps grid events from starting another rebuild while
' one is running. The caller reads cancelled after the form closes.
Imports ardLibraries
Imports LANTERIXCommon.Utilities
Public Class frmSplitByDistance
    ''' <summary>
    ''' Stays True on every close except one through btnSplit, so a caller can treat any other close
    ''' as a cancel.
    ''' </summary>
    Public cancelled As Boolean = True
    Public curString As BELVETECSurveyString
    Private maxDistance As Double
    ''' <summary>
    ''' While True, the edit, refresh and selection handlers skip their work so the grid is not
    ''' rebuilt while a rebuild is in progress.
    ''' </summary>
    Private loading As Boolean = False
    Public Sub New(ByVal surveyString As BELVETECSurveyString)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        curString = surveyString
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmSplitByDistance_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me, True)
        setupSegmentLengthReport(dgvSegmentReport)
        updateSegmentLengthReport(dgvSegmentReport, curString, maxDistance)
        lblMaxDistance.Text = "Longest segment: " & FormatNumber(maxDistance, 2)
        loading = False
    End Sub

    Private Sub dgvSegmentReport_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSegmentReport.CellEndEdit
        If Not loading Then
            loading = True
            updateSegmentLengthReport(dgvSegmentReport, curString, maxDistance)
            lblMaxDistance.Text = "Longest segment: " & FormatNumber(maxDistance, 2)
            loading = False
        End If
    End Sub

    Private Sub dgvSegmentReport_SelectionChanged(sender As Object, e As EventArgs) Handles dgvSegmentReport.SelectionChanged
        ' Copies column 1 from the row above the selected one, so selecting row 3 takes its value
        ' from row 2. Row 0 has no row above, so it uses its own value.
        If Not loading And dgvSegmentReport.SelectedRows.Count > 0 Then
            If dgvSegmentReport.SelectedRows(0).Index > 0 Then
                With dgvSegmentReport.Rows(dgvSegmentReport.SelectedRows(0).Index - 1)
                    txtSplitDistance.Text = CStr(.Cells(1).Value)
                End With
            Else
                With dgvSegmentReport.Rows(dgvSegmentReport.SelectedRows(0).Index)
                    txtSplitDistance.Text = CStr(.Cells(1).Value)
                End With
            End If
            ' An empty cell falls back to a split distance of 50.
            If txtSplitDistance.Text = "" Then txtSplitDistance.Text = CStr(50)
        End If
    End Sub

    Private Sub btnSplit_Click(sender As Object, e As EventArgs) Handles btnSplit.Click
        cancelled = False
        Me.Close()
    End Sub

    Private Sub lblMaxDistance_Click(sender As Object, e As EventArgs) Handles lblMaxDistance.Click
        ' Proposes a value just under the longest segment, so a maxDistance of 120.5 gives
        ' "119.50".
        txtSplitDistance.Text = FormatNumber(maxDistance - 1, 2)
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        If Not loading Then
            loading = True
            updateSegmentLengthReport(dgvSegmentReport, curString, maxDistance)
            lblMaxDistance.Text = "Longest segment: " & FormatNumber(maxDistance, 2)
            loading = False
        End If
    End Sub
End Class
