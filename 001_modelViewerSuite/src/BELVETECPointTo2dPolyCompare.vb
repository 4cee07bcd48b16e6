''' <summary>
''' Lists, for the point group picked on its panel, each point's number, coordinates, and chainage
''' and offset against the 2D polyline named by a panel label. The constructor fills the panel
''' form's point-group combo box, takes its point-to-2D-polyline panel and keeps the form for
''' reading later. calculate resets the caller's grid to six columns and adds one row per comparison
''' result. heading always returns Nothing.
''' </summary>
Public Class BELVETECPointTo2dPolyCompare
    Implements iBELVETECConformanceReport
    Private mainForm As AJEBfrmConfReportPanels

    Public Sub New(ByVal name As String, ByRef curDGV As DataGridView)

        Dim tmpForm As New AJEBfrmConfReportPanels
        ' The combo box is filled when the object is built, so the group list reflects the groups
        ' that exist at that moment.
        BELVETECCogoPointUtilities.populatePointGroups(tmpForm.cboP22dPoly_PGList1, False)
        _displayPanel = tmpForm.pnlPointTo2dPoly
        _name = name
        _displayDGV = curDGV
        ' The form is kept so that calculate can read the user's current combo selection and
        ' polyline label.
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
        ' Columns are cleared too, so that running again does not duplicate them.
        displayDGV.Columns.Clear()

        displayDGV.Columns.Add("1", "Point Number")
        displayDGV.Columns.Add("2", "Easting")
        displayDGV.Columns.Add("3", "Northing")
        displayDGV.Columns.Add("4", "Elevation")
        displayDGV.Columns.Add("5", "Chainage")
        displayDGV.Columns.Add("6", "Offset")

        ' The group is found by the combo box text. An unknown or empty name gives Nothing, and
        ' the grid then keeps only its headers.
        Dim curPointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(mainForm.cboP22dPoly_PGList1.Text)
        If Not curPointGroup Is Nothing Then
            ' A Nothing result set also leaves only the headers.
            Dim curCFResultsSet As List(Of AJEBCFResults_PointTo2DPoly) = BELVETECConformanceReportUtils.comparePointsTo2dPolyline(curPointGroup, mainForm.lbl2dPoly1.Text)
            If Not curCFResultsSet Is Nothing Then
                For Each curCFResults In curCFResultsSet
                    'create datagrid view row
                    displayDGV.Rows.Add("Blank")
                    Dim curRow As DataGridViewRow = displayDGV.Rows(displayDGV.RowCount - 1)

                    'Populate the row
                    curRow.Cells(0).Value = curCFResults.p1Number 'P1Number
                    curRow.Cells(1).Value = FormatNumber(curCFResults.p1X, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'P1X 
                    curRow.Cells(2).Value = FormatNumber(curCFResults.p1Y, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'P1Y
                    curRow.Cells(3).Value = FormatNumber(curCFResults.P1Z, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'P1Z

                    'TRACK CHAINAGE AND OFFSET
                    curRow.Cells(4).Value = FormatNumber(curCFResults.Chainage, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'P1Chainage
                    curRow.Cells(5).Value = FormatNumber(curCFResults.Offset, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") 'P1Offset

                Next
            End If
        End If

    End Sub

    Public Sub getPanelData() Implements iBELVETECConformanceReport.getPanelData
    End Sub
End Class
