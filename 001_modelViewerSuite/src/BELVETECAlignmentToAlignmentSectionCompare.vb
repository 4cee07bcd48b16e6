' Compares two alignments section by section, writing one grid row per section chainage of the
' first alignment. It gives the matching chainage and offset on the second alignment and both
' bearings. The constructor builds a panel form, fills its two alignment combos and keeps the
' form. calculate first asks the form to refresh its section chainage list, then collects those
' chainages. It passes them with the two alignment names to
' BELVETECConformanceReportUtils.compareAlignmentToAlignmentSection and formats each returned
' result into a row.
Imports devDept.Eyeshot.Entities
Imports LANTERIXApi


Public Class BELVETECAlignmentToAlignmentSectionCompare

    Implements iBELVETECConformanceReport

    'Contains functions to compare two alignments and output the following results:
    'x Chainage
    'x Chainage(A2)
    'Chainage Diff.
    'Offset(A2)
    'Bearing(A1)
    'Bearing(A2)

    Private _name As String
    Private _displayPanel As Panel
    Private _displayDGV As DataGridView

    Private chainages As List(Of Double)

    ''' <summary>
    ''' Holds the form whose combos and section chainage list calculate reads, so the same instance
    ''' that supplies displayPanel must be the one the user edits.
    ''' </summary>
    Private mainForm As AJEBfrmConfReportPanels

    ' Constructor
    Public Sub New(name As String, ByRef curDGV As DataGridView)

        ' Each report gets its own form, so selections are not shared with other report objects.
        Dim tempForm As New AJEBfrmConfReportPanels

        PopulateControls.PopulateAlignmentListCombo(tempForm.cboA2AS_Align1)
        PopulateControls.PopulateAlignmentListCombo(tempForm.cboA2AS_Align2)

        ' Only the section-comparison panel is handed out through displayPanel.
        Me._displayPanel = tempForm.pnlAlignToAlignSection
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
    ''' Call order matters: the chainage list must be refreshed before it is read, or the rows would
    ''' use stale sections.
    ''' </summary>
    Public Sub calculate() Implements iBELVETECConformanceReport.calculate

        'Ensure the sections on the first alignment are loaded
        mainForm.updateSectionChainageList()

        'setup the alignment to alignment section DGV
        displayDGV.Rows.Clear()
        ' The grid is shared, so its columns are rebuilt here to replace any previous report's
        ' layout.
        displayDGV.Columns.Clear()
        displayDGV.Columns.Add("1", "Chainage")
        displayDGV.Columns.Add("2", "Chainage (A2)")
        displayDGV.Columns.Add("3", "Chainage Difference")
        displayDGV.Columns.Add("4", "Offset (A2)")
        displayDGV.Columns.Add("5", "Bearing (A1)")
        displayDGV.Columns.Add("6", "Bearing (A2)")

        'Return value
        Dim result As List(Of AJEBCFResults_AlignmentToAlignmentSection)

        'Extract the chainage numbers from the list box
        Dim sectionChainagesList As New List(Of Double)
        ' Combo items are converted to Double as they are added, so every item must hold a numeric
        ' value.
        For Each sectionChainage In mainForm.cboSectChainageList.Items
            sectionChainagesList.Add(sectionChainage)
        Next

        'perform the test
        result = BELVETECConformanceReportUtils.compareAlignmentToAlignmentSection(mainForm.cboA2AS_Align1.Text, mainForm.cboA2AS_Align2.Text, sectionChainagesList)
        ' A Nothing result leaves only the headers; an empty list also adds no rows.
        If result IsNot Nothing Then
            For Each res In result
                'Add the alignment result to the current row on the DGV
                displayDGV.Rows.Add("Blank")

                'Insert the alignment to alignment compare result object
                Dim currentRow = displayDGV.Rows(displayDGV.RowCount - 1)
                ' Values are rounded to the configured decimal places and grouping commas are
                ' removed, so 1234.5 at 3 places shows as "1234.500".
                currentRow.Cells(0).Value = (FormatNumber(res.align1Chainage, BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                currentRow.Cells(1).Value = (FormatNumber(res.align2Chainage, BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                ' The difference is A1 minus A2, so 100.0 and 98.5 give 1.5, and a negative value
                ' means A2's chainage is larger.
                currentRow.Cells(2).Value = (FormatNumber(res.align1Chainage - res.align2Chainage, BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                currentRow.Cells(3).Value = (FormatNumber(res.align2Offset, BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                ' Bearings are multiplied by 360/(2π) to turn radians into degrees, so π/2 shows
                ' as 90.
                currentRow.Cells(4).Value = (FormatNumber(res.align1Bearing * (360 / (2 * Math.PI)), BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")
                currentRow.Cells(5).Value = (FormatNumber(res.align2Bearing * (360 / (2 * Math.PI)), BELVETECConformanceReportManager.decimalPlaces)).Replace(",", "")


            Next
        End If


    End Sub


    Public Sub getPanelData() Implements iBELVETECConformanceReport.getPanelData
        Throw New NotImplementedException
    End Sub


End Class
