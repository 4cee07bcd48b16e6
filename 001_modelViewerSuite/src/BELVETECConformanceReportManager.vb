''' <summary>
''' Holds one shared list of conformance report objects and lets a form find and show one by name.
''' initReports must run first: it rebuilds the list with eleven comparison reports, all bound to
''' the same dgvReport grid of the form. populateReports fills a ListBox with their names.
''' loadReport looks up a name through getReport, places that report's panel in the form's grpData
''' box and titles the form after it.
''' </summary>
Public Class BELVETECConformanceReportManager
    Public Shared reports As New List(Of iBELVETECConformanceReport)
    Public Shared decimalPlaces As Double = 3

    Sub New()

    End Sub
    ''' <summary>
    ''' The list is cleared first so that repeated calls do not add duplicates. The order of the Add
    ''' calls sets the order of names shown by populateReports.
    ''' </summary>
    Shared Sub initReports(ByRef curForm As AJEBfrmConformanceReport)
        reports.Clear()

        Dim report1 As New BELVETECPointToPointCompare("Point to Point", curForm.dgvReport)
        Dim report2 As New BELVETECPointToSurfaceCompare("Point to Surface", curForm.dgvReport)
        Dim report3 As New BELVETECPointToAlignmentCompare("Point to Alignment", curForm.dgvReport)
        Dim report4 As New BELVETECPointToStringCompare("Point to String", curForm.dgvReport)
        Dim report5 As New BELVETECPointTo2dPolyCompare("Point to 2d Polyline", curForm.dgvReport)
        Dim report6 As New BELVETECPointTo3dPolyCompare("Point to 3d Polyline", curForm.dgvReport)
        Dim report7 As New BELVETECPointToLineCompare("Point to Line", curForm.dgvReport)
        Dim report8 As New BELVETECLineToLineCompare("Line to Line", curForm.dgvReport)
        Dim report9 As New BELVETECPointToPolygonCompare("Point to Polygon", curForm.dgvReport)
        Dim report10 As New BELVETECAlignmentToAlignmentCompare("Alignment to Alignment", curForm.dgvReport)
        Dim report11 As New BELVETECAlignmentToAlignmentSectionCompare("Alignment to Alignment (Section)", curForm.dgvReport)

        reports.Add(report1)
        reports.Add(report2)
        reports.Add(report3)
        reports.Add(report4)
        reports.Add(report5)
        reports.Add(report6)
        reports.Add(report7)
        reports.Add(report8)
        reports.Add(report9)
        reports.Add(report10)
        reports.Add(report11)
    End Sub
    ''' <summary>
    ''' Linear search by exact name that returns the first match. It returns Nothing if the name is
    ''' unknown or initReports has not run.
    ''' </summary>
    Shared Function getReport(name As String) As iBELVETECConformanceReport
        For Each report In reports
            If report.name = name Then
                Return report
            End If
        Next
        Return Nothing
    End Function
    Shared Function loadReport(name As String, ByRef curForm As AJEBfrmConformanceReport) As iBELVETECConformanceReport
        Dim report As iBELVETECConformanceReport = getReport(name)

        If Not report Is Nothing Then
            ' Any exception from adding the panel is ignored, and the panel is still shown and
            ' positioned below.
            Try
                curForm.grpData.Controls.Add(report.displayPanel)
            Catch ex As Exception

            End Try


            report.displayPanel.Visible = True
            ' Fixed offset of the panel inside grpData.
            report.displayPanel.Location = New Point(6, 17)
            curForm.Text = report.name
        End If
        ' Nothing for an unknown name, with the form left unchanged.
        Return report
    End Function
    ''' <summary>
    ''' The listed strings are the same names that loadReport accepts.
    ''' </summary>
    Shared Sub populateReports(view As ListBox)
        view.Items.Clear()
        For Each report In reports
            view.Items.Add(report.name)
        Next
    End Sub
End Class
