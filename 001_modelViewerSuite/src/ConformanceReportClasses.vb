' Builds four conformance reports, each comparing the cogo points of a named point group against
' something else: a second point group, a line, an alignment or a polygon. Every report class
' creates its own instance of the panels form, fills that form's combo boxes in the constructor,
' and exposes one panel from it as its input panel, while results go to a grid handed in by the
' caller. calculate reads the current control values, resets the grid, adds the columns for the
' chosen options, asks BELVETECConformanceReportUtils for the comparison and writes one row per
' result. All numbers are formatted with the shared BELVETECConformanceReportManager.decimalPlaces
' setting, with commas stripped.
Imports devDept.Eyeshot.Entities
Imports Microsoft.VisualBasic.ApplicationServices
Imports LANTERIXApi
Imports LANTERIXCommon
Imports devDept.Eyeshot.Translators
Imports NetTopologySuite.IO.GML2


'''Point to POint object intended to compare Cogo Points/Alignments against the points within another
Public Class BELVETECPointToPointCompare
    Implements iBELVETECConformanceReport

    Private _name As String
    Private _displayPanel As Panel
    Private _displayDGV As DataGridView
    ''' <summary>
    ''' Private form instance whose controls hold this report's inputs. Because each report object
    ''' makes its own form, two reports of the same kind do not share combo selections or tolerance
    ''' text.
    ''' </summary>
    Private mainForm As AJEBfrmConfReportPanels

    ''' <summary>
    ''' The grid reference is kept, not copied, so calculate rewrites the caller's grid in place;
    ''' the panel shown to the user must be the one taken from this object's own form, or its inputs
    ''' will not be the ones read.
    ''' </summary>
    Public Sub New(ByVal name As String, ByRef curDGV As DataGridView)
        mainForm = New AJEBfrmConfReportPanels
        BELVETECCogoPointUtilities.populatePointGroups(mainForm.cboP2P_PGList1, False)
        BELVETECCogoPointUtilities.populatePointGroups(mainForm.cboP2P_PGList2, False)
        PopulateControls.PopulateAlignmentListCombo(mainForm.cboP2P_AlignmentList)
        ' An empty entry is appended and selected so that by default no alignment is chosen;
        ' calculate treats empty text as "skip the chainage and offset columns".
        mainForm.cboP2P_AlignmentList.Items.Add("")
        mainForm.cboP2P_AlignmentList.Text = ""
        _displayPanel = mainForm.pnlPointToPoint
        _name = name
        _displayDGV = curDGV
    End Sub

    Public Property name As String Implements iBELVETECConformanceReport.name
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public Property heading As String Implements iBELVETECConformanceReport.heading
        Get
            Throw New NotImplementedException
        End Get
        Set(value As String)
            Throw New NotImplementedException

        End Set
    End Property

    Public Property displayPanel As Panel Implements iBELVETECConformanceReport.displayPanel
        Get
            Return _displayPanel
        End Get
        Set(value As Panel)
            _displayPanel = value
        End Set
    End Property

    Public Property displayDGV As DataGridView Implements iBELVETECConformanceReport.displayDGV
        Get
            Return _displayDGV
        End Get
        Set(value As DataGridView)
            _displayDGV = value
        End Set
    End Property

    ''' <summary>
    ''' Runs the point-to-point comparison from the form's current selections and fills the grid. If
    ''' either point group name is not found the grid is left with headers only.
    ''' </summary>
    Public Sub calculate() Implements iBELVETECConformanceReport.calculate

        ' Both rows and columns are reset because the column set changes with the alignment
        ' option, so a previous layout must not linger.
        displayDGV.Rows.Clear()
        displayDGV.Columns.Clear()

        ' Column keys run "1" to "19" while cells are filled by zero-based index, so a cell index
        ' is always key minus one; for example "Distance 3d" has key "13" and is written to
        ' Cells(12).
        displayDGV.Columns.Add("1", "Number (p1)")
        displayDGV.Columns.Add("2", "Number (p2)")

        displayDGV.Columns.Add("3", "Easting (p1)")
        displayDGV.Columns.Add("4", "Northing (p1)")
        displayDGV.Columns.Add("5", "Elevation (p1)")

        displayDGV.Columns.Add("6", "Easting (p2)")
        displayDGV.Columns.Add("7", "Northing (p2)")
        displayDGV.Columns.Add("8", "Elevation (p2)")

        displayDGV.Columns.Add("9", "Delta Easting")
        displayDGV.Columns.Add("10", "Delta Northing")
        displayDGV.Columns.Add("11", "Delta Elevation")
        displayDGV.Columns.Add("12", "Distance 2d")
        displayDGV.Columns.Add("13", "Distance 3d")
        displayDGV.Columns.Add("14", "Equals 2d")
        displayDGV.Columns.Add("15", "Equals 3d")
        ' This condition is checked again when filling rows; the two checks must stay identical,
        ' or Cells(15) to Cells(18) would be written to columns that do not exist.
        If mainForm.cboP2P_AlignmentList.Text <> "" Then
            displayDGV.Columns.Add("16", "Alignment Chainage (p1)")
            displayDGV.Columns.Add("17", "Alignment Offset (p1)")

            displayDGV.Columns.Add("18", "Alignment Chainage (p2)")
            displayDGV.Columns.Add("19", "Alignment Offset (p2)")
        End If

        ' Both groups are looked up by the text of their combo boxes, so the selected item names
        ' must match the names returnPointGroup recognises.
        Dim p1Group = BELVETECCogoPointManager.returnPointGroup(mainForm.cboP2P_PGList1.Text)
        Dim p2Group = BELVETECCogoPointManager.returnPointGroup(mainForm.cboP2P_PGList2.Text)

        ' And evaluates both sides; the comparison only runs when both lookups returned a group.
        If p1Group IsNot Nothing And p2Group IsNot Nothing Then

            ' The tolerance text is converted with CDbl, so non-numeric text raises an exception
            ' here before any rows are added. The alignment name is passed even when empty.
            Dim returnResults = BELVETECConformanceReportUtils.comparePointGroups(p1Group, p2Group, CDbl(mainForm.txtP2P_Tolerance.Text), mainForm.cboP2P_AlignmentList.Text)

            If returnResults IsNot Nothing Then
                For Each item In returnResults
                    ' A row is added with a placeholder first cell, then the grid's last row is
                    ' taken and every cell overwritten, including the placeholder in Cells(0).
                    displayDGV.Rows.Add("Blank")
                    Dim newRow As DataGridViewRow = displayDGV.Rows(displayDGV.RowCount - 1)
                    newRow.Cells(0).Value = item.p1Number
                    newRow.Cells(1).Value = item.p2Number
                    ' FormatNumber rounds to the configured places and inserts group separators,
                    ' which Replace then strips; with three places, 12345.6789 becomes
                    ' "12,345.679" and is stored as "12345.679".
                    newRow.Cells(2).Value = FormatNumber(item.p1X, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(3).Value = FormatNumber(item.p1Y, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(4).Value = FormatNumber(item.P1Z, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(5).Value = FormatNumber(item.p2X, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(6).Value = FormatNumber(item.p2Y, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(7).Value = FormatNumber(item.P2Z, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(8).Value = FormatNumber(item.deltaEasting, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(9).Value = FormatNumber(item.deltaNorthing, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(10).Value = FormatNumber(item.deltaElevation, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(11).Value = FormatNumber(item.distance2d, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(12).Value = FormatNumber(item.distance3d, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    ' The two equality flags are written as returned, without number formatting.
                    newRow.Cells(13).Value = item.equals2D
                    newRow.Cells(14).Value = item.equals3D
                    ' Chainage and offset for both points are only written when an alignment was
                    ' chosen, matching the four extra columns added above.
                    If mainForm.cboP2P_AlignmentList.Text <> "" Then
                        newRow.Cells(15).Value = FormatNumber(item.p1AlignmentChainage, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                        newRow.Cells(16).Value = FormatNumber(item.p1AlignmentOffset, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                        newRow.Cells(17).Value = FormatNumber(item.p2AlignmentChainage, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                        newRow.Cells(18).Value = FormatNumber(item.p2AlignmentOffset, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    End If

                Next
            End If
        End If

    End Sub

    Public Sub getPanelData() Implements iBELVETECConformanceReport.getPanelData
        Throw New NotImplementedException()
    End Sub
End Class

''' <summary>
''' Compares each point of one point group against a line identified by the text of a label on the
''' panels form, reporting distances and the projection onto the line.
''' </summary>
Public Class BELVETECPointToLineCompare
    Implements iBELVETECConformanceReport
    Private _name As String
    Private _displayPanel As Panel
    Private _displayDGV As DataGridView
    Private mainForm As AJEBfrmConfReportPanels

    ''' <summary>
    ''' Only the single point group combo is filled here; the line is read later from lblLine1, so
    ''' that label must already hold a line identifier when calculate runs.
    ''' </summary>
    Public Sub New(ByVal name As String, ByRef curDGV As DataGridView)
        mainForm = New AJEBfrmConfReportPanels
        BELVETECCogoPointUtilities.populatePointGroups(mainForm.cboP2Line_PGList1, False)
        _displayPanel = mainForm.pnlPointToLine
        _name = name
        _displayDGV = curDGV
    End Sub


    Public Property name As String Implements iBELVETECConformanceReport.name
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public Property heading As String Implements iBELVETECConformanceReport.heading
        Get
            Throw New NotImplementedException
        End Get
        Set(value As String)
            Throw New NotImplementedException

        End Set
    End Property

    Public Property displayPanel As Panel Implements iBELVETECConformanceReport.displayPanel
        Get
            Return _displayPanel
        End Get
        Set(value As Panel)
            _displayPanel = value
        End Set
    End Property

    Public Property displayDGV As DataGridView Implements iBELVETECConformanceReport.displayDGV
        Get
            Return _displayDGV
        End Get
        Set(value As DataGridView)
            _displayDGV = value
        End Set
    End Property

    ''' <summary>
    ''' Fills eight columns per point. If the group is not found or the comparison returns Nothing,
    ''' the grid keeps only its headers.
    ''' </summary>
    Public Sub calculate() Implements iBELVETECConformanceReport.calculate

        displayDGV.Rows.Clear()
        displayDGV.Columns.Clear()

        displayDGV.Columns.Add("1", "Point Number")

        displayDGV.Columns.Add("2", "Easting")
        displayDGV.Columns.Add("3", "Northing")
        displayDGV.Columns.Add("4", "Elevation")
        displayDGV.Columns.Add("5", "Closest Point")
        displayDGV.Columns.Add("6", "Distance")
        displayDGV.Columns.Add("7", "Distance Perpendicular")
        displayDGV.Columns.Add("8", "Fraction Projection")


        Dim pGroup = BELVETECCogoPointManager.returnPointGroup(mainForm.cboP2Line_PGList1.Text)

        If pGroup IsNot Nothing Then
            ' The line is passed by the label's text, not by a selected item, so whatever text the
            ' label shows at this moment decides which line is used.
            Dim returnResults = BELVETECConformanceReportUtils.comparePointToLine(pGroup, mainForm.lblLine1.Text)
            If returnResults IsNot Nothing Then
                For Each item In returnResults

                    displayDGV.Rows.Add("Blank")
                    Dim newRow As DataGridViewRow = displayDGV.Rows(displayDGV.RowCount - 1)
                    newRow.Cells(0).Value = item.p1Number
                    newRow.Cells(1).Value = FormatNumber(item.p1X, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(2).Value = FormatNumber(item.p1Y, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(3).Value = FormatNumber(item.P1Z, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    ' The closest point is packed into one cell as easting and northing joined by
                    ' a bar; with two places, (500.125, 200.5) gives "500.13|200.50".
                    newRow.Cells(4).Value = FormatNumber(item.closestPoint.X, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "") & "|" & FormatNumber(item.closestPoint.Y, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(5).Value = FormatNumber(item.distanceToPoint, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(6).Value = FormatNumber(item.distancePerpToPoint, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    ' The fraction of the projection is formatted with the same decimal places as
                    ' distances, so with two places 0.4567 shows as 0.46.
                    newRow.Cells(7).Value = FormatNumber(item.fractionProjection, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                Next
            End If
        End If

    End Sub

    Public Sub getPanelData() Implements iBELVETECConformanceReport.getPanelData
        Throw New NotImplementedException()
    End Sub
End Class

''' <summary>
''' Reports each point's chainage, offset and bearing against a chosen alignment, and optionally the
''' nearest alignment with its own chainage and offset.
''' </summary>
Public Class BELVETECPointToAlignmentCompare
    Implements iBELVETECConformanceReport

    Private _name As String
    Private _displayPanel As Panel
    Private _displayDGV As DataGridView
    Private mainForm As AJEBfrmConfReportPanels

    ''' <summary>
    ''' Both the point group combo and the alignment combo are filled here; unlike the
    ''' point-to-point report, no empty alignment entry is added, so the alignment text is whatever
    ''' the combo shows.
    ''' </summary>
    Public Sub New(ByVal name As String, ByRef curDGV As DataGridView)
        mainForm = New AJEBfrmConfReportPanels
        BELVETECCogoPointUtilities.populatePointGroups(mainForm.cboP2A_PGList1, False)
        PopulateControls.PopulateAlignmentListCombo(mainForm.cboP2A_AlignmentList1)

        _displayPanel = mainForm.pnlPointToAlignment
        _name = name
        _displayDGV = curDGV
    End Sub

    Public Property name As String Implements iBELVETECConformanceReport.name
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public Property heading As String Implements iBELVETECConformanceReport.heading
        Get
            Throw New NotImplementedException
        End Get
        Set(value As String)
            Throw New NotImplementedException

        End Set
    End Property

    Public Property displayPanel As Panel Implements iBELVETECConformanceReport.displayPanel
        Get
            Return _displayPanel
        End Get
        Set(value As Panel)
            _displayPanel = value
        End Set
    End Property

    Public Property displayDGV As DataGridView Implements iBELVETECConformanceReport.displayDGV
        Get
            Return _displayDGV
        End Get
        Set(value As DataGridView)
            _displayDGV = value
        End Set
    End Property

    ''' <summary>
    ''' Seven fixed columns are always added; three more follow only when the closest-alignment box
    ''' is ticked.
    ''' </summary>
    Public Sub calculate() Implements iBELVETECConformanceReport.calculate
        displayDGV.Rows.Clear()
        displayDGV.Columns.Clear()

        displayDGV.Columns.Add("1", "Point Number")
        displayDGV.Columns.Add("2", "Easting")
        displayDGV.Columns.Add("3", "Northing")
        displayDGV.Columns.Add("4", "Elevation")
        displayDGV.Columns.Add("5", "Chainage")
        displayDGV.Columns.Add("6", "Offset")
        displayDGV.Columns.Add("7", "Bearing")
        ' The checkbox is read again in the row loop; both reads happen during one call, so the
        ' columns added and the cells filled agree.
        If mainForm.chkP2A_closestAlignment.Checked Then
            displayDGV.Columns.Add("8", "Closest Alignment")
            displayDGV.Columns.Add("9", "Closest Chainage")
            displayDGV.Columns.Add("10", "Closest Offset")
        End If

        Dim pGroup = BELVETECCogoPointManager.returnPointGroup(mainForm.cboP2A_PGList1.Text)
        If pGroup IsNot Nothing Then
            ' The alignment is identified by the combo text, passed without checking that it is
            ' non-empty.
            Dim returnResults = BELVETECConformanceReportUtils.comparePointsToAlignment(pGroup, mainForm.cboP2A_AlignmentList1.Text)
            If returnResults IsNot Nothing Then
                For Each item In returnResults
                    displayDGV.Rows.Add("Blank")
                    Dim newRow As DataGridViewRow = displayDGV.Rows(displayDGV.RowCount - 1)
                    newRow.Cells(0).Value = item.p1Number
                    newRow.Cells(1).Value = FormatNumber(item.p1X, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(2).Value = FormatNumber(item.p1Y, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(3).Value = FormatNumber(item.P1Z, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(4).Value = FormatNumber(item.alignmentChainage, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(5).Value = FormatNumber(item.alignmentOffset, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    ' The bearing cell is only filled when the value is numeric; otherwise
                    ' Cells(6) stays empty for that row.
                    If IsNumeric(item.alignmentBearing) Then
                        ' Converts radians to degrees; a bearing of Math.PI / 2 gives 90, and
                        ' Math.PI gives 180.
                        Dim bearingDeg = item.alignmentBearing * (180 / Math.PI)
                        newRow.Cells(6).Value = FormatNumber(bearingDeg, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    End If
                    If mainForm.chkP2A_closestAlignment.Checked Then
                        ' The closest alignment is written as returned, while its chainage and
                        ' offset get the usual rounding and comma removal.
                        newRow.Cells(7).Value = item.closestAlignment
                        newRow.Cells(8).Value = FormatNumber(item.closestAlignmentChainage, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                        newRow.Cells(9).Value = FormatNumber(item.closestAlignmentOffset, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    End If

                Next
            End If
        End If

    End Sub

    Public Sub getPanelData() Implements iBELVETECConformanceReport.getPanelData
        Throw New NotImplementedException()
    End Sub
End Class

''' <summary>
''' Tests each point of a point group against a polygon named by a label on the panels form,
''' reporting whether the point lies inside and its distance to the polygon.
''' </summary>
Public Class BELVETECPointToPolygonCompare
    Implements iBELVETECConformanceReport

    Private _name As String
    Private _displayPanel As Panel
    Private _displayDGV As DataGridView
    Private mainForm As AJEBfrmConfReportPanels

    ''' <summary>
    ''' Only the point group combo is populated; the polygon comes from lblPolygon1 at calculate
    ''' time.
    ''' </summary>
    Public Sub New(ByVal name As String, ByRef curDGV As DataGridView)
        mainForm = New AJEBfrmConfReportPanels
        BELVETECCogoPointUtilities.populatePointGroups(mainForm.cboP2Polygon_PGList1, False)
        _displayPanel = mainForm.pnlPointToPolygon
        _name = name
        _displayDGV = curDGV
    End Sub


    Public Property name As String Implements iBELVETECConformanceReport.name
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public Property heading As String Implements iBELVETECConformanceReport.heading
        Get
            Throw New NotImplementedException
        End Get
        Set(value As String)
            Throw New NotImplementedException

        End Set
    End Property

    Public Property displayPanel As Panel Implements iBELVETECConformanceReport.displayPanel
        Get
            Return _displayPanel
        End Get
        Set(value As Panel)
            _displayPanel = value
        End Set
    End Property

    Public Property displayDGV As DataGridView Implements iBELVETECConformanceReport.displayDGV
        Get
            Return _displayDGV
        End Get
        Set(value As DataGridView)
            _displayDGV = value
        End Set
    End Property

    ''' <summary>
    ''' Produces six columns per point; a missing group or a Nothing result leaves only the headers.
    ''' </summary>
    Public Sub calculate() Implements iBELVETECConformanceReport.calculate
        displayDGV.Rows.Clear()
        displayDGV.Columns.Clear()

        displayDGV.Columns.Add("1", "Point Number")
        displayDGV.Columns.Add("2", "Easting")
        displayDGV.Columns.Add("3", "Northing")
        displayDGV.Columns.Add("4", "Elevation")
        displayDGV.Columns.Add("5", "Is Inside?")
        displayDGV.Columns.Add("6", "Distance")

        Dim pGroup = BELVETECCogoPointManager.returnPointGroup(mainForm.cboP2Polygon_PGList1.Text)
        If pGroup IsNot Nothing Then
            ' As with the line report, the polygon is chosen by the label's current text.
            Dim returnResults = BELVETECConformanceReportUtils.comparePointsToPolygon(pGroup, mainForm.lblPolygon1.Text)
            If returnResults IsNot Nothing Then
                For Each item In returnResults
                    displayDGV.Rows.Add("Blank")
                    Dim newRow As DataGridViewRow = displayDGV.Rows(displayDGV.RowCount - 1)
                    newRow.Cells(0).Value = item.p1Number
                    newRow.Cells(1).Value = FormatNumber(item.p1X, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(2).Value = FormatNumber(item.p1Y, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    newRow.Cells(3).Value = FormatNumber(item.P1Z, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    ' The inside flag is written as returned, without number formatting.
                    newRow.Cells(4).Value = item.isInsidePolygon
                    ' The distance gets the same rounding and comma stripping as the coordinates.
                    newRow.Cells(5).Value = FormatNumber(item.distanceToPolygon, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                Next
            End If
        End If
    End Sub

    Public Sub getPanelData() Implements iBELVETECConformanceReport.getPanelData
        Throw New NotImplementedException()
    End Sub
End Class
