' Shows a conformance report in a grid, lets the user switch report type, recalculate, shade cells
' by value ranges, zoom the drawing to the point on the selected row, and send the grid to a
' drawing table, CSV, Excel or text labels. On load it prepares the form and opens the "Point to
' Point" report. compute runs the current report's calculate, and computeAnalysis then colours
' cells using the ranges, column and whole-row choice taken from the analysis dialog. The loading
' flag is held True during load and calculation so that the list, grid-selection and decimal-place
' handlers do nothing meanwhile.
Imports TermReplacer
Imports Autodesk.AutoCAD.ApplicationServices
Imports ardLibraries.modPublics
Imports ardLibraries

Public Class AJEBfrmConformanceReport
    Private curReport As iBELVETECConformanceReport
    ''' <summary>
    ''' Starts empty and is set to Nothing when another report is chosen; computeAnalysis checks for
    ''' both before colouring.
    ''' </summary>
    Private analysisList As List(Of jalvotecAnalysisRange) = New List(Of jalvotecAnalysisRange)
    Private colAnalysisName As String
    ''' <summary>
    ''' When True every cell of a row gets the range colour; otherwise only the analysed column
    ''' does.
    ''' </summary>
    Private fullRowAnalysis As Boolean = False
    Private loading As Boolean = True

    Private Sub AJEBfrmConformanceReport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me)
        myalign.createAlignmentList()

        initReports(Me)
        populateReports(lstReports)

        ' Runs while loading is still True, so selection events raised while the list is filled
        ' are ignored.
        curReport = loadReport("Point to Point", Me)
        If curReport IsNot Nothing Then
            txtreportheading.Text = curReport.name
        End If
        loading = False
    End Sub

    ''' <summary>
    ''' Any exception from calculate is swallowed, so the data group is always re-enabled and the
    ''' title reset to the report name even when calculation fails.
    ''' </summary>
    Private Sub compute()
        loading = True
        If curReport IsNot Nothing Then

            Me.Text = "Processing..."
            Me.grpData.Enabled = False
            Try
                curReport.calculate()
            Catch ex As Exception

            End Try
            Me.grpData.Enabled = True

            Me.Text = curReport.name

        End If
        ' Runs even when no report is loaded.
        belvetecTrans.evaluateForm(Me)
        loading = False
    End Sub

    Private Sub btnCompute_Click(sender As Object, e As EventArgs) Handles btnCompute.Click
        compute()
        ' Reapplies the last chosen ranges to the recalculated grid, so shading survives a
        ' recompute.
        computeAnalysis()
    End Sub

    Private Sub btnOutputTable_Click(sender As Object, e As EventArgs) Handles btnOutputTable.Click
        If curReport IsNot Nothing Then
            LANTERIXApi.Utilities.DataViewtoACADTable(dgvReport, txtreportheading.Text, Me)
        End If
    End Sub

    Private Sub btnExportCSV_Click(sender As Object, e As EventArgs) Handles btnExportCSV.Click
        LANTERIXApi.Utilities.DataViewtoCSV(dgvReport)
    End Sub

    Private Sub lstReports_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstReports.SelectedIndexChanged
        If loading Then Return
        Try
            ' Errors here, including having no selected item, are caught and ignored by the empty
            ' Catch below.
            If lstReports.SelectedItem.ToString <> "" Then
                If curReport IsNot Nothing Then
                    curReport.displayPanel.Visible = False
                    dgvReport.Rows.Clear()
                    dgvReport.Columns.Clear()

                    grpData.Refresh()
                End If

                curReport = loadReport(lstReports.SelectedItem.ToString, Me)
                ' Drops the previous report's ranges, since its column names need not exist in the
                ' new report.
                analysisList = Nothing
                If curReport IsNot Nothing Then
                    txtreportheading.Text = curReport.name
                End If

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAnalysis_Click(sender As Object, e As EventArgs) Handles btnAnalysis.Click
        compute()


        ' The analysis dialog is only offered when the grid has at least two rows.
        If dgvReport.Rows.Count > 1 Then
            Dim frmAnalysis As AJEBfrmConformanceAnalysis = New AJEBfrmConformanceAnalysis(dgvReport)
            Application.ShowModalDialog(frmAnalysis)
            analysisList = frmAnalysis.analysisList
            fullRowAnalysis = frmAnalysis.chkApplyFullRow.Checked
            colAnalysisName = frmAnalysis.cboColumnsNames.Text
            computeAnalysis()
        End If
    End Sub

    Private Sub computeAnalysis()
        If dgvReport.Rows.Count > 1 Then
            If analysisList IsNot Nothing Then
                If analysisList.Count > 0 Then
                    ' Falls back to column 0 when the chosen header is not found.
                    Dim colIndex As Integer = getColIndex(colAnalysisName)
                    For Each row As DataGridViewRow In dgvReport.Rows
                        Dim val As Single = row.Cells(colIndex).Value
                        Dim rangeColour As Color = returnColorFromRange(val, analysisList)
                        For i = 0 To dgvReport.ColumnCount - 1
                            Dim doIt As Boolean = False
                            If fullRowAnalysis Then
                                doIt = True
                            End If
                            ' The analysed column is always coloured, whatever fullRowAnalysis
                            ' says.
                            If i = colIndex Then doIt = True

                            If doIt = True Then
                                row.Cells(i).Style.BackColor = rangeColour
                            End If
                        Next
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the index of the first column whose header text equals colName, or 0 when none
    ''' matches.
    ''' </summary>
    Private Function getColIndex(ByVal colName) As Integer
        Dim listColNames As List(Of String) = New List(Of String)
        For Each dc As DataGridViewColumn In dgvReport.Columns
            If colName = dc.HeaderText Then Return dc.Index
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Ranges are tested in list order and the first match wins; the upper bound gets a 0.000001
    ''' tolerance. Example: ranges [0,1] red and [1,2] green give red for 1.0, and with
    ''' useAbsoluteValue set on the first range, -1.5 becomes 1.5 and gives green. No match returns
    ''' White. Callers here only pass a non-empty list, which First requires.
    ''' </summary>
    Public Shared Function returnColorFromRange(ByVal value As Single, ByVal analysisList As List(Of jalvotecAnalysisRange)) As System.Drawing.Color
        If analysisList.First.useAbsoluteValue Then value = Math.Abs(value)


        For Each rng In analysisList
            If value >= rng.min And value <= rng.max + 0.000001 Then
                Return rng.rangeColour
            End If
        Next
        Return Color.White
    End Function

    ''' <summary>
    ''' Needs a numeric, positive zoom value and a selected row; the point number is read from any
    ''' column headed "Point Number" or "Number (p1)", and the zoom value is passed on as the zoom
    ''' argument.
    ''' </summary>
    Private Sub zoomPoint()
        If IsNumeric(txtPointZoom.Text) = False Then Return
        If txtPointZoom.Text <= 0 Then Return
        If dgvReport.SelectedRows.Count <= 0 Then Return
        For Each dc As DataGridViewColumn In dgvReport.Columns

            If dc.HeaderText = "Point Number" Or dc.HeaderText = "Number (p1)" Then
                Dim point As BELVETECCogoPoint = BELVETECCogoPointManager.returnPoint(dgvReport.SelectedRows(0).Cells(dc.Index).Value)
                If point IsNot Nothing Then
                    BELVETECCogoPointUtilities.zoomToPoint(point, txtPointZoom.Text)
                End If

            End If
        Next


    End Sub

    Private Sub dgvReport_SelectionChanged(sender As Object, e As EventArgs) Handles dgvReport.SelectionChanged
        If loading Then Return
        zoomPoint()
    End Sub

    Private Sub grpData_Enter(sender As Object, e As EventArgs) Handles grpData.Enter

    End Sub

    ''' <summary>
    ''' Only numeric text updates decimalPlaces; other edits keep the previous value.
    ''' </summary>
    Private Sub txtDecimalPlaces_TextChanged(sender As Object, e As EventArgs) Handles txtDecimalPlaces.TextChanged
        If loading Then Return
        If IsNumeric(txtDecimalPlaces.Text) Then
            decimalPlaces = txtDecimalPlaces.Text
        End If
    End Sub
    Private Sub cmdARDHelpSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdARDHelpSystem.Click

        BELVETECUtilities.runFormVideoLink("Compare Report")

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnExcelConnect.Click

        Dim frmExcel As AJEBfrmExcelConnect = New AJEBfrmExcelConnect(dgvReport)
        Application.ShowModalDialog(frmExcel)
    End Sub

    ''' <summary>
    ''' Returns the cell value under the first column with this header, or Nothing when no header
    ''' matches.
    ''' </summary>
    Private Function getData(ByVal curRow As DataGridViewRow, ByVal colName As String) As String
        For Each dc As DataGridViewColumn In dgvReport.Columns
            If dc.HeaderText = colName Then

                Return curRow.Cells(dc.Index).Value
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns the cell's background, so any analysis shading carries into output; an empty Color
    ''' is returned when no header matches.
    ''' </summary>
    Private Function getColour(ByVal curRow As DataGridViewRow, ByVal colName As String) As System.Drawing.Color
        For Each dc As DataGridViewColumn In dgvReport.Columns
            If dc.HeaderText = colName Then
                Return curRow.Cells(dc.Index).Style.BackColor
            End If
        Next
    End Function

    ''' <summary>
    ''' The user picks a column in the dialog; each row that resolves to a point yields one text
    ''' entry holding that column's value and colour, and rows without a point are skipped.
    ''' </summary>
    Private Sub btnTextOutput_Click(sender As Object, e As EventArgs) Handles btnTextOutput.Click
        Dim frmdgvSelect As AJEBfrmDGVColSelect = New AJEBfrmDGVColSelect(dgvReport)
        Application.ShowModalDialog(frmdgvSelect)

        'Build List
        Dim listTextOutput As List(Of BELVETECTextOutput) = New List(Of BELVETECTextOutput)
        For Each curRow In dgvReport.Rows
            Dim point As BELVETECCogoPoint
            For Each dc As DataGridViewColumn In dgvReport.Columns

                If dc.HeaderText = "Point Number" Or dc.HeaderText = "Number (p1)" Then
                    point = BELVETECCogoPointManager.returnPoint(curRow.Cells(dc.Index).Value)


                End If
            Next

            If point IsNot Nothing Then
                Dim sampleData As String = getData(curRow, frmdgvSelect.cboCol.Text)
                Dim rangeColour As Color = getColour(curRow, frmdgvSelect.cboCol.Text)
                Dim textOutput As BELVETECTextOutput = New BELVETECTextOutput(point.pointDetails, sampleData, rangeColour)
                listTextOutput.Add(textOutput)

            End If
        Next
        ' The text output dialog opens only when at least one row produced an entry.
        If listTextOutput.Count > 0 Then
            Dim frm As AJEBfrmTextOutput = New AJEBfrmTextOutput(listTextOutput)
            Application.ShowModalDialog(frm)
        End If
    End Sub
End Class
