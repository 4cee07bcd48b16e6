' Compares two alignments chosen by the user and writes one summary row of start and end
' chainages, lengths, minimum and maximum offset, and intersection point into a shared grid. The
' constructor builds a panel form, fills its two alignment combos and keeps the form. Later,
' calculate reads the two combo selections and the sample-rate text from that form. It passes them
' to BELVETECConformanceReportUtils.compareAlignmentToAlignment and formats the returned result
' object into the grid. Every number is formatted with
' BELVETECConformanceReportManager.decimalPlaces.
Imports devDept.Eyeshot.Entities
Imports LANTERIXApi

Public Class BELVETECAlignmentToAlignmentCompare

    Implements iBELVETECConformanceReport

    'Contains functions to compare two alignments and output the following results:
    'x Start Chainage(A1)
    'x Start Chainage(A2)
    'x End Chainage(A1)
    'x End Chainage(A2)
    'x Length(A1)
    'x Length(A2)
    'x Min.Offset
    'x Max.Offset
    'x Intersection Point

    Private _name As String
    ''' <summary>
    ''' Only the alignment-to-alignment panel of the form is exposed, through displayPanel, for the
    ''' host to show.
    ''' </summary>
    Private _displayPanel As Panel
    Private _displayDGV As DataGridView

    ''' <summary>
    ''' Kept so that calculate can read the user's current selections from the same form instance
    ''' whose panel is on screen.
    ''' </summary>
    Private mainForm As AJEBfrmConfReportPanels

    ' Constructor
    Public Sub New(name As String, ByRef curDGV As DataGridView)
        ' A fresh form per report keeps this report's combo and text box state apart from other
        ' reports.
        Dim tempForm As New AJEBfrmConfReportPanels

        ' Both combos get the same alignment list, so either alignment can be chosen as A1 or A2.
        PopulateControls.PopulateAlignmentListCombo(tempForm.cboA2A_Align1)
        PopulateControls.PopulateAlignmentListCombo(tempForm.cboA2A_Align2)

        Me._displayPanel = tempForm.pnlAlignToAlign
        Me._name = name
        Me._displayDGV = curDGV

        mainForm = tempForm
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
            Throw New System.NotImplementedException()
        End Get
        Set(value As String)
            Throw New System.NotImplementedException()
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
    ''' The sample rate text goes through CDbl, so text that is not numeric throws before any
    ''' comparison runs.
    ''' </summary>
    Public Sub calculate() Implements iBELVETECConformanceReport.calculate
        'setup the alignment to alignment DGV
        displayDGV.Rows.Clear()
        ' Columns are cleared and rebuilt on every run because the grid is passed in from outside
        ' and may hold another report's layout.
        displayDGV.Columns.Clear()
        displayDGV.Columns.Add("1", "Start Chainage (A1)")
        displayDGV.Columns.Add("2", "Start Chainage (A2)")
        displayDGV.Columns.Add("3", "End Chainage (A1)")
        displayDGV.Columns.Add("4", "End Chainage (A2)")
        displayDGV.Columns.Add("5", "Length (A1)")
        displayDGV.Columns.Add("6", "Length (A2)")
        displayDGV.Columns.Add("13", "Min. Offset")
        displayDGV.Columns.Add("14", "Max. Offset")
        displayDGV.Columns.Add("15", "Intersection Point")

        'Return value
        Dim result As AJEBCFResults_AlignmentToAlignment

        'perform the test
        result = BELVETECConformanceReportUtils.compareAlignmentToAlignment(mainForm.cboA2A_Align1.Text, mainForm.cboA2A_Align2.Text, CDbl(mainForm.txtAlignAlignSampleRate.Text))

        ' A Nothing result leaves the grid with headers only and no data row.
        If result IsNot Nothing Then
            'Add the alignment result to the current row on the DGV
            displayDGV.Rows.Add("Blank")

            'Insert the alignment to alignment compare result object
            Dim currentRow = displayDGV.Rows(displayDGV.RowCount - 1)
            ' FormatNumber rounds to the configured places and adds grouping separators, which
            ' Replace strips; for example, 12345.678 at 2 places becomes "12,345.68" and then
            ' "12345.68".
            currentRow.Cells(0).Value = (FormatNumber(result.align1StartChainage, BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
            currentRow.Cells(1).Value = (FormatNumber(result.align2StartChainage, BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
            currentRow.Cells(2).Value = (FormatNumber(result.align1EndChainage, BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
            currentRow.Cells(3).Value = (FormatNumber(result.align2EndChainage, BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
            currentRow.Cells(4).Value = (FormatNumber(result.align1Length, BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
            currentRow.Cells(5).Value = (FormatNumber(result.align2Length, BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
            currentRow.Cells(6).Value = (FormatNumber(result.minOffset, BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
            currentRow.Cells(7).Value = (FormatNumber(result.maxOffset, BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")

            ' With no intersection the cell shows "N/A"; otherwise X and Y are joined by "|", for
            ' example "512.30|1044.75".
            If result.alignmentIntersection Is Nothing Then
                currentRow.Cells(8).Value = "N/A"
            Else
                currentRow.Cells(8).Value = FormatNumber(result.alignmentIntersection.X, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "") & "|" & FormatNumber(result.alignmentIntersection.Y, BELVETECConformanceReportManager.decimalPlaces).Replace(",", "")

            End If
        End If


    End Sub


    Public Sub getPanelData() Implements iBELVETECConformanceReport.getPanelData
        Throw New NotImplementedException
    End Sub

End Class
