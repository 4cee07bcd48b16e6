''' <summary>
''' Implements one conformance report that compares two lines. The constructor creates a panel form,
''' takes its line-to-line panel for display and keeps the form. calculate then reads the two line
''' labels and the sample-rate text from that form. calculate rebuilds the caller's grid with eleven
''' columns and fills at most one row from BELVETECConformanceReportUtils.compareLineToLine. heading
''' always returns Nothing and ignores any value set, and getPanelData does nothing.
''' </summary>
Public Class BELVETECLineToLineCompare
    Implements iBELVETECConformanceReport
    ''' <summary>
    ''' Owns the panel handed out as displayPanel. Its labels and text box are read at the time
    ''' calculate runs, not when the object is built.
    ''' </summary>
    Private mainForm As AJEBfrmConfReportPanels

    ''' <summary>
    ''' The grid is not copied; results are written into the caller's own DataGridView.
    ''' </summary>
    Public Sub New(ByVal name As String, ByRef curDGV As DataGridView)
        Dim tmpForm As New AJEBfrmConfReportPanels
        _displayPanel = tmpForm.pnlLineToLine
        _name = name
        _displayDGV = curDGV
        mainForm = tmpForm
    End Sub
    Private _name As String
    Property name As String Implements iBELVETECConformanceReport.name
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public Property heading As String Implements iBELVETECConformanceReport.heading
        Get
            Return Nothing
        End Get
        Set(value As String)
        End Set
    End Property

    Private _displayPanel As Panel
    Property displayPanel As Panel Implements iBELVETECConformanceReport.displayPanel
        Get
            Return _displayPanel
        End Get
        Set(value As Panel)
            _displayPanel = value
        End Set
    End Property

    Private _displayDGV As DataGridView
    Public Property displayDGV As DataGridView Implements iBELVETECConformanceReport.displayDGV
        Get
            Return _displayDGV
        End Get
        Set(value As DataGridView)
            _displayDGV = value
        End Set
    End Property

    Public Sub calculate() Implements iBELVETECConformanceReport.calculate
        'Clear dgVReport.rows
        displayDGV.Rows.Clear()
        ' Clearing columns as well as rows means each run starts from an empty grid, so repeated
        ' runs do not stack duplicate columns.
        displayDGV.Columns.Clear()

        displayDGV.Columns.Add("1", "Line 1 Length")
        displayDGV.Columns.Add("2", "Line 2 Length")
        displayDGV.Columns.Add("3", "Line 1 Angle")
        displayDGV.Columns.Add("4", "Line 2 Angle")
        displayDGV.Columns.Add("5", "Distance Between")
        displayDGV.Columns.Add("6", "Equals Topologically")
        displayDGV.Columns.Add("7", "Min. Offset")
        displayDGV.Columns.Add("8", "Max. Offset")
        displayDGV.Columns.Add("9", "Closest Pt 1")
        displayDGV.Columns.Add("10", "Closest Pt 2")
        displayDGV.Columns.Add("11", "Intersection Point")

        ' Inputs are passed as raw control text. If the result is Nothing, the grid keeps only its
        ' headers.
        Dim curCFResults As AJEBCFResults_LineToLine = BELVETECConformanceReportUtils.compareLineToLine(mainForm.lblLine2.Text, mainForm.lblLine3.Text, mainForm.txtLineLineSampleRate.Text)
        If Not curCFResults Is Nothing Then
            'create datagrid view row
            displayDGV.Rows.Add("Blank")
            Dim curRow As DataGridViewRow = displayDGV.Rows(displayDGV.RowCount - 1)

            'Populate the row
            curRow.Cells(0).Value = FormatNumber(curCFResults.line1Length, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'line1Length
            curRow.Cells(1).Value = FormatNumber(curCFResults.line2Length, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'line2Length
            curRow.Cells(2).Value = FormatNumber(curCFResults.line1Angle, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'line1Angle
            curRow.Cells(3).Value = FormatNumber(curCFResults.line2Angle, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'line2Angle
            curRow.Cells(4).Value = FormatNumber(curCFResults.distanceBetween, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'distanceBetween
            ' The Boolean is stored unformatted.
            curRow.Cells(5).Value = curCFResults.EqualsTopologically 'EqualsTopologically
            curRow.Cells(6).Value = FormatNumber(curCFResults.minOffset, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'MinOffset
            curRow.Cells(7).Value = FormatNumber(curCFResults.maxOffset, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'MaxOffset
            ' Points are shown as "X|Y". For example, X 10.5 and Y 20.25 at 2 places give
            ' "10.50|20.25".
            curRow.Cells(8).Value = FormatNumber(curCFResults.closestPoint1.X, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") & "|" & FormatNumber(curCFResults.closestPoint1.Y, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'closestPoint1
            curRow.Cells(9).Value = FormatNumber(curCFResults.closestPoint2.X, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") & "|" & FormatNumber(curCFResults.closestPoint2.Y, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'closestPoint2
            ' When the lines have no intersection point the cell shows "N/A" instead of
            ' coordinates.
            If Not curCFResults.intersectionPoint Is Nothing Then
                curRow.Cells(10).Value = FormatNumber(curCFResults.intersectionPoint.X, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") & "|" & FormatNumber(curCFResults.intersectionPoint.Y, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'intersectionPoint
            Else
                curRow.Cells(10).Value = "N/A"
            End If
        End If
    End Sub

    Public Sub getPanelData() Implements iBELVETECConformanceReport.getPanelData
    End Sub

End Class
