' Lets the user pick a column of the passed grid that has no non-numeric cell, then shows that
' column's min, max, total, mean and population standard deviation, and builds colour ranges from
' a min/max span and either a range count or a value step. The constructor fills the column combo
' and computes the first column's figures while the loading flag holds back the change handlers.
' Compute ranges fills dgvAnalysis through jalvotecCalculateColourRanges. Apply turns each
' dgvAnalysis row into an entry of analysisList and closes the form. returnColorFromRange then
' maps values to colours using such a list.
Imports ardLibraries

Public Class AJEBfrmConformanceAnalysis
    ''' <summary>
    ''' Apply appends one entry per dgvAnalysis row, so the list is empty until Apply is pressed.
    ''' </summary>
    Public analysisList As List(Of jalvotecAnalysisRange) = New List(Of jalvotecAnalysisRange)()
    Dim _curDGV As DataGridView
    ''' <summary>
    ''' Stays True through the constructor so that setting the combo text does not make the change
    ''' handlers recompute before setup ends.
    ''' </summary>
    Dim loading As Boolean = True

    Public Sub New(ByRef curDGV As DataGridView)

        MyBase.New()
        InitializeComponent()
        _curDGV = curDGV

        Dim colList As List(Of String) = getNumericColsList()

        For Each col As String In colList
            cboColumnsNames.Items.Add(col)
        Next

        ' With no numeric columns the combo stays empty and no figures are computed.
        If colList.Count > 0 Then
            cboColumnsNames.Text = colList.First()

            setMinMaxValues()

        End If

        loading = False

    End Sub

    Private Function getNumericColsList() As List(Of String)
        Dim colsReturns As New List(Of String)()
        For Each col As DataGridViewColumn In _curDGV.Columns
            If isColumnNumeric(col.HeaderText) Then
                colsReturns.Add(col.HeaderText)
            End If
        Next

        Return colsReturns
    End Function

    ''' <summary>
    ''' Returns 0 when no header matches, which cannot be told apart from a match on the first
    ''' column.
    ''' </summary>
    Private Function getColIndex(colName) As Integer

        Dim colsReturns As New List(Of String)()

        For Each col As DataGridViewColumn In _curDGV.Columns
            If colName = col.HeaderText Then Return col.Index
        Next

        Return 0

    End Function

    Private Sub setMinMaxValues()

        Dim total As Double
        Dim rowCount As Integer = 0

        Dim data As New List(Of Double)()

        ' Starting bounds; if the column has no numeric cells these values are shown as they are.
        Dim min As Double = 1000000
        Dim max As Double = -1000000

        For Each col As DataGridViewColumn In _curDGV.Columns
            If col.HeaderText = cboColumnsNames.Text Then
                For Each row As DataGridViewRow In _curDGV.Rows
                    If IsNumeric(row.Cells(col.Index).Value) Then

                        Dim curVal As Double = row.Cells(col.Index).Value

                        total += curVal

                        data.Add(curVal)

                        rowCount += 1

                        ' Only min and max use absolute values; total, average and deviation keep
                        ' the sign, so -5 and 3 give min 3, max 5 and total -2.
                        If chkUseABS.Checked Then
                            curVal = Math.Abs(curVal)
                        End If

                        If curVal < min Then min = curVal
                        If curVal > max Then max = curVal

                    End If
                Next
            End If
        Next

        txtRangeMin.Text = FormatNumber(min, 3)
        txtRangeMax.Text = FormatNumber(max, 3)

        txtTotal.Text = FormatNumber(total, 4)
        txtAverage.Text = FormatNumber((total / rowCount), 4)

        txtStdDeviation.Text = FormatNumber(StandardDeviation(data), 4)

    End Sub

    ''' <summary>
    ''' Population deviation, dividing by n: for 2,4,4,4,5,5,7,9 the mean is 5, the squared
    ''' deviations sum to 32, 32/8 = 4, and the result is 2.
    ''' </summary>
    Public Shared Function StandardDeviation(ByVal data As List(Of Double)) As Double
        Dim variance As Double = 0.0

        Dim Average As Double = 0.0

        Dim datasize As Integer = data.Count

        For i As Integer = 0 To datasize - 1
            Average = Average + data(i)
        Next
        Average = Average / datasize
        For i As Integer = 0 To datasize - 1
            variance = variance + (data(i) - Average) * (data(i) - Average)
        Next
        Return System.Math.Sqrt(variance / datasize)
    End Function

    ''' <summary>
    ''' Returns at the first column whose header matches; if no header matches, the function ends
    ''' without a Return and yields False.
    ''' </summary>
    Private Function isColumnNumeric(colName As String) As Boolean
        For Each col As DataGridViewColumn In _curDGV.Columns
            If col.HeaderText = colName Then

                Dim isNum As Boolean = True

                For Each row As DataGridViewRow In _curDGV.Rows
                    If Not IsNumeric(row.Cells(col.Index).Value) Then
                        isNum = False
                        Exit For
                    End If
                Next

                If Not isNum Then Return False

                Return True
            End If
        Next
    End Function

    Private Sub btnComputeRanges_Click(sender As Object, e As EventArgs) Handles btnComputeRanges.Click
        ' The text boxes are compared to 0 through VB's implicit conversion; the message shows
        ' only when both read zero.
        If (txtRangeMax.Text = 0 And txtRangeMin.Text = 0) Then
            Dim msgRes As String = MessageBox.Show("Please specify range for analysis.", _
                                               "Surface Analysis", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else

            ' Any conversion or range-building failure is caught and ignored with no message.
            Try
                Dim Ranges As jalvotecCalculateColourRanges
                Dim vRangeNum As Integer = CInt(txtNumberOfRanges.Text)

                ' In value-increment mode the typed range count is replaced by the number of steps
                ' from min that stay below max: min 0, max 10 and step 3 visit 0, 3, 6 and 9,
                ' giving 4.
                If rdoValueIncrement.Checked Then
                    vRangeNum = 0
                    Dim i As Double = txtRangeMin.Text
                    Do While (i < CDbl(txtRangeMax.Text))
                        vRangeNum += 1
                        i += CDbl(txtValueIncrement.Text)
                    Loop

                End If

                Ranges = New jalvotecCalculateColourRanges(cboColourScheme.Text, vRangeNum, CDbl(txtRangeMin.Text), _
                                                   CDbl(txtRangeMax.Text), rdoValueIncrement.Checked, CDbl(txtValueIncrement.Text))

                ' The gradient is drawn into picAnalysis1 before the ranges read both picture
                ' boxes, and the rows are added to dgvAnalysis last.
                Ranges.createColorGradient(picAnalysis1)
                Ranges.createRanges(picAnalysis1, picAnalysis2)
                Ranges.addRangestoDGV(dgvAnalysis)

            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub btnEditColourSchemes_Click(sender As Object, e As EventArgs) Handles btnEditColourSchemes.Click
        ' The editor opens modally through AutoCAD, and the combo is reloaded afterwards, passing
        ' the current scheme name.
        Dim frmColourSchemesRef As New frmColourSchemes(zdat.filePaths.commonFolder & "Connect\", cboColourScheme.Text)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmColourSchemesRef)

        jalvotecColourSchemeContainer.addListtoCombo(cboColourScheme, zdat.filePaths.commonFolder & "Connect\", cboColourScheme.Text)
    End Sub

    Private Sub AJEBfrmConformanceAnalysis_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)

        jalvotecColourSchemeContainer.addListtoCombo(cboColourScheme, zdat.filePaths.commonFolder & "Connect\", "")

    End Sub

    Private Sub btnRangeFromSurface_Click(sender As Object, e As EventArgs)


    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        For Each row As DataGridViewRow In dgvAnalysis.Rows
            ' Cell 0 holds the min, cell 1 the max and cell 2's back colour the range colour; the
            ' same ABS flag is copied into every entry.
            analysisList.Add(New jalvotecAnalysisRange(CDbl(row.Cells(0).Value), CDbl(row.Cells(1).Value), row.Cells(2).Style.BackColor, chkUseABS.Checked))
        Next

        Me.Close()
    End Sub

    ''' <summary>
    ''' Needs a non-empty list. Ranges are half-open [min, max), and the ABS flag is read from the
    ''' first entry only. With ranges [0,5) and [5,10), 12 gets the last colour, -3 gets the first
    ''' colour, and a value in a gap between ranges gets white.
    ''' </summary>
    Public Shared Function returnColorFromRange(value As Single, analysisList As List(Of jalvotecAnalysisRange)) As System.Drawing.Color

        If analysisList.First().useAbsoluteValue Then
            value = Math.Abs(value)
        End If

        For Each range As jalvotecAnalysisRange In analysisList
            If (value >= range.min) And (value < range.max) Then
                Return range.rangeColour
            End If
        Next

        If value >= analysisList.Last().max Then
            Return analysisList.Last().rangeColour
        Else
            If value <= analysisList.First().max Then
                Return analysisList.First().rangeColour
            End If
        End If

        Return System.Drawing.Color.White

    End Function

    Private Sub cboColumnsNames_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboColumnsNames.SelectedIndexChanged
        ' Ignores events raised while the constructor is still filling the form.
        If loading Then Return
        setMinMaxValues()
    End Sub

    Private Sub chkUseABS_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseABS.CheckedChanged
        If loading Then Return
        setMinMaxValues()
    End Sub

    Private Sub cboColourScheme_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboColourScheme.SelectedIndexChanged

    End Sub
End Class
