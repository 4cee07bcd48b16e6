' Two conformance reports share one pattern: each builds a private AJEBfrmConfReportPanels form,
' fills that form's combo boxes in its constructor, and hands out one of the form's panels as its
' display panel. When calculate runs, it reads the user's choices from those same combo boxes and
' asks BELVETECConformanceReportUtils for comparison results. It then rebuilds the DataGridView
' passed in at construction, columns first and then one row per result. Numbers are formatted to
' BELVETECConformanceReportManager.decimalPlaces. BELVETECTextOutput is a separate holder for a
' position, a text string and a colour, with no behaviour of its own.
Imports System.Drawing.Text
Imports LANTERIXApi.ModelViewer

Partial Public Class BELVETECPointToStringCompare
    Implements iBELVETECConformanceReport

    Private _name As String
    Private _displayPanel As Panel
    Private _displayDGV As DataGridView

    ''' <summary>
    ''' The form is never shown by this class. It holds the panel given out as displayPanel and the
    ''' combo boxes that calculate reads, so both refer to the same controls.
    ''' </summary>
    Private mainForm As AJEBfrmConfReportPanels

    ''' <summary>
    ''' The grid reference is stored, not copied, so every later calculate clears and refills the
    ''' caller's grid. Nothing here reassigns curDGV, so passing it ByRef has no effect on the
    ''' caller.
    ''' </summary>
    Public Sub New(name As String, ByRef curDGV As DataGridView)
        mainForm = New AJEBfrmConfReportPanels

        'populate drop down comboboxes
        BELVETECCogoPointUtilities.populatePointGroups(mainForm.cboP2String_PGList1, False)
        LANTERIXApi.PopulateControls.PopulateStringListCombo(mainForm.cboP2String_StringList1, False)
        LANTERIXApi.PopulateControls.PopulateCodeListCombo(mainForm.cboP2String_CodeList1)

        ' Only the panel is exposed, which is how the report's combo boxes reach the screen.
        _displayPanel = mainForm.pnlPointToString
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

    ''' <summary>
    ''' This is auto-implemented and nothing in this class assigns it, so it stays Nothing unless a
    ''' caller sets it.
    ''' </summary>
    Public Property heading As String Implements iBELVETECConformanceReport.heading

    ''' <summary>
    ''' calculate reads the panel's selections itself, so there is nothing to gather first.
    ''' </summary>
    Public Sub getPanelData() Implements iBELVETECConformanceReport.getPanelData
    End Sub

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
    ''' Rows and columns are both cleared first, because the grid is shared and another report may
    ''' have left a different column layout. Without the column clear, the eleven columns below
    ''' would be appended after the old ones.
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
        displayDGV.Columns.Add("7", "String Elevation")
        displayDGV.Columns.Add("8", "Elevation Difference")
        displayDGV.Columns.Add("9", "VC Grade")
        displayDGV.Columns.Add("10", "Closest Code")
        ' The header carries the selected code text, so choosing a code "EB" gives the heading
        ' "XSect Crossfall (EB)".
        displayDGV.Columns.Add("11", "XSect Crossfall (" + mainForm.cboP2String_CodeList1.Text + ")")

        ' The point group is looked up by the name shown in the combo. If no group matches, the
        ' method ends with headers and no rows.
        Dim currentPG As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(mainForm.cboP2String_PGList1.Text)

        If currentPG IsNot Nothing Then
            ' The string and code are passed as plain combo text, and the utility does the name
            ' lookup for them.
            Dim resultsList As List(Of AJEBCFResults_PointToString) = BELVETECConformanceReportUtils.comparePointsToString(currentPG, mainForm.cboP2String_StringList1.Text, mainForm.cboP2String_CodeList1.Text)

            If resultsList IsNot Nothing Then
                For Each aRes As AJEBCFResults_PointToString In resultsList
                    ' The "Blank" value only creates the row. Cell 0 is overwritten with the point
                    ' number just below.
                    displayDGV.Rows.Add("Blank")

                    ' The row just added is taken as the last one in the grid, and its cells are
                    ' filled by index in the order of the columns above.
                    Dim curRow As DataGridViewRow = displayDGV.Rows(displayDGV.RowCount - 1)

                    curRow.Cells(0).Value = aRes.p1Number
                    ' FormatNumber groups thousands, and Replace removes the group separators. For
                    ' example, 12345.678 with 2 decimal places becomes "12,345.68" and then
                    ' "12345.68".
                    curRow.Cells(1).Value = FormatNumber(aRes.p1X, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    curRow.Cells(2).Value = FormatNumber(aRes.p1Y, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    curRow.Cells(3).Value = FormatNumber(aRes.P1Z, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    curRow.Cells(4).Value = FormatNumber(aRes.Chainage, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    curRow.Cells(5).Value = FormatNumber(aRes.Offset, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    curRow.Cells(6).Value = FormatNumber(aRes.stringElevation, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    curRow.Cells(7).Value = FormatNumber(aRes.elevationDifference, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    curRow.Cells(8).Value = FormatNumber(aRes.vcGrade, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    curRow.Cells(9).Value = aRes.nearestCode
                    ' Crossfall values below -9000 are shown as "N/A" instead of a number. For
                    ' example, -9500 gives "N/A", while -2.5 is formatted like the other columns.
                    If aRes.xsectCrossfall < -9000 Then
                        curRow.Cells(10).Value = "N/A"
                    Else
                        curRow.Cells(10).Value = FormatNumber(aRes.xsectCrossfall, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    End If

                Next
            End If
        End If

    End Sub

End Class


Partial Public Class BELVETECPointToSurfaceCompare
    Implements iBELVETECConformanceReport

    Private _name As String
    Private _displayPanel As Panel
    Private _displayDGV As DataGridView

    ''' <summary>
    ''' As in the point-to-string report, the panel and the combo boxes that calculate reads live on
    ''' this private form.
    ''' </summary>
    Private mainForm As AJEBfrmConfReportPanels

    Public Sub New(name As String, ByRef curDGV As DataGridView)
        mainForm = New AJEBfrmConfReportPanels

        'populate drop down comboboxes
        BELVETECCogoPointUtilities.populatePointGroups(mainForm.cboP2S_PGList1, False)
        LANTERIXApi.PopulateControls.PopulateAlignmentListCombo(mainForm.cboP2S_AlignmentList1)
        LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(mainForm.cboP2S_SurfaceList1, False)

        ' Adding an empty item and selecting it makes "no alignment" the default choice. That
        ' keeps the two alignment columns out of calculate unless the user picks an alignment.
        mainForm.cboP2S_AlignmentList1.Items.Add("")
        mainForm.cboP2S_AlignmentList1.Text = ""

        _displayPanel = mainForm.pnlPointToSurface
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

    ''' <summary>
    ''' This is auto-implemented and unset within this class.
    ''' </summary>
    Public Property heading As String Implements iBELVETECConformanceReport.heading

    ''' <summary>
    ''' calculate reads the panel's selections itself, so there is nothing to gather first.
    ''' </summary>
    Public Sub getPanelData() Implements iBELVETECConformanceReport.getPanelData
    End Sub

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
    ''' The column set depends on the alignment combo: six columns with no alignment, eight with
    ''' one.
    ''' </summary>
    Public Sub calculate() Implements iBELVETECConformanceReport.calculate
        displayDGV.Rows.Clear()
        displayDGV.Columns.Clear()

        displayDGV.Columns.Add("1", "Point Number")
        displayDGV.Columns.Add("2", "Easting")
        displayDGV.Columns.Add("3", "Northing")
        displayDGV.Columns.Add("4", "Elevation")
        displayDGV.Columns.Add("5", "Surface Elevation")
        displayDGV.Columns.Add("6", "Elevation Difference")

        ' The chainage and offset columns exist only when an alignment is selected. The cell
        ' writes further down test the same condition so that indexes 6 and 7 are valid.
        If mainForm.cboP2S_AlignmentList1.Text <> "" Then
            displayDGV.Columns.Add("7", "Alignment Chainage")
            displayDGV.Columns.Add("8", "Alignment Offset")
        End If

        Dim currentPG As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(mainForm.cboP2S_PGList1.Text)

        If currentPG IsNot Nothing Then
            ' The alignment name is passed even when it is empty, and the utility receives "" in
            ' that case.
            Dim resultsList As List(Of AJEBCFResults_PointToSurface) = BELVETECConformanceReportUtils.comparePointsToSurface(currentPG, mainForm.cboP2S_SurfaceList1.Text, mainForm.cboP2S_AlignmentList1.Text)

            If resultsList IsNot Nothing Then
                For Each aRes As AJEBCFResults_PointToSurface In resultsList

                    ' As above, "Blank" only creates the row before its cells are overwritten by
                    ' index.
                    displayDGV.Rows.Add("Blank")

                    Dim curRow As DataGridViewRow = displayDGV.Rows(displayDGV.RowCount - 1)

                    curRow.Cells(0).Value = aRes.p1Number
                    curRow.Cells(1).Value = FormatNumber(aRes.p1X, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    curRow.Cells(2).Value = FormatNumber(aRes.p1Y, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    curRow.Cells(3).Value = FormatNumber(aRes.P1Z, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    curRow.Cells(4).Value = FormatNumber(aRes.surfaceElevation, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    curRow.Cells(5).Value = FormatNumber(aRes.elevationDiff, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")

                    ' This check must match the column check above. Writing Cells(6) or Cells(7)
                    ' when those columns were not added would index past the row's cells.
                    If mainForm.cboP2S_AlignmentList1.Text <> "" Then
                        curRow.Cells(6).Value = FormatNumber(aRes.alignmentChainage, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                        curRow.Cells(7).Value = FormatNumber(aRes.alignmentOffset, CInt(BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                    End If

                Next
            End If
        End If

    End Sub

End Class

''' <summary>
''' This class is a plain container pairing a geometry point with a text string and a colour, and it
''' performs no drawing itself.
''' </summary>
Public Class BELVETECTextOutput

    Private _position As ardLibraries.BELVETECGeom.point
    Private _textString As String = ""
    Private _colour As Color


    ''' <summary>
    ''' The constructor assigns through the public properties, so every field is set from the
    ''' arguments.
    ''' </summary>
    Public Sub New(position As ardLibraries.BELVETECGeom.point, textString As String, colour As Color)
        Me.Position = position
        Me.TextString = textString
        Me.Colour = colour
    End Sub

    Public Property Position As ardLibraries.BELVETECGeom.point
        Get
            Return _position
        End Get
        Set(value As ardLibraries.BELVETECGeom.point)
            _position = value
        End Set
    End Property

    Public Property TextString As String
        Get
            Return _textString
        End Get
        Set(value As String)
            _textString = value
        End Set
    End Property

    Public Property Colour As Color
        Get
            Return _colour
        End Get
        Set(value As Color)
            _colour = value
        End Set
    End Property

End Class
