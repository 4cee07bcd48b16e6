' Lets the user define the colour ranges for an analysis. Ranges are either loaded from an
' existing list or computed from a colour scheme, a min/max and a count or increment. The
' constructor fills the grid and the default scheme, and Load then fills the scheme combo and
' selects that scheme. Compute rewrites the grid, and Apply turns each grid row into a range in
' analysisList, clears cancelled and closes the form, so callers read both fields afterwards.
Imports ardLibraries

Public Class BELVETECAnalysisSetup

    ''' <summary>
    ''' Stays True unless Apply is clicked, so closing the form any other way reports a cancel.
    ''' </summary>
    Public cancelled As Boolean = True
    Public analysisList As List(Of jalvotecAnalysisRange) = New List(Of jalvotecAnalysisRange)
    Dim _defaultColourScheme As String

#Region "Form Loads"

    Sub New(Optional ByVal analysisList As List(Of jalvotecAnalysisRange) = Nothing, Optional ByVal colourScheme As String = "")

        ' This call is required by the designer.
        InitializeComponent()

        If Not analysisList Is Nothing Then
            dgvAnalysis.Rows.Clear()
            For Each rng As jalvotecAnalysisRange In analysisList

                ' Each range gets a new row that is then read back as the last row; its colour is
                ' held only as the back colour of cell 2, which Apply reads again.
                dgvAnalysis.Rows.Add("Blank")
                Dim row As DataGridViewRow = dgvAnalysis.Rows(dgvAnalysis.RowCount - 1)

                row.Cells(0).Value = rng.min
                row.Cells(1).Value = rng.max
                row.Cells(2).Style.BackColor = rng.rangeColour

            Next

        End If

        ' An empty string leaves no default, so Load keeps whatever selection addListtoCombo
        ' makes.
        If colourScheme <> "" Then _defaultColourScheme = colourScheme

    End Sub

    Private Sub BELVETECAnalysisSetup_Load(sender As Object, e As EventArgs) Handles Me.Load

        AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)

        jalvotecColourSchemeContainer.addListtoCombo(cboColourScheme, zdat.filePaths.commonFolder, "")
        If _defaultColourScheme <> "" Then cboColourScheme.Text = _defaultColourScheme

        belvetecTrans.evaluateForm(Me, True)

    End Sub

#End Region

    Private Sub btnEditColourSchemes_Click(sender As Object, e As EventArgs) Handles btnEditColourSchemes.Click

        Dim csForm As frmColourSchemes = New frmColourSchemes(zdat.filePaths.commonFolder, cboColourScheme.Text)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(csForm)

        ' Reloads the combo so that schemes changed in the editor appear.
        jalvotecColourSchemeContainer.addListtoCombo(cboColourScheme, zdat.filePaths.commonFolder, cboColourScheme.Text)

    End Sub

    Private Sub btnComputeRanges_Click(sender As Object, e As EventArgs) Handles btnComputeRanges.Click

        If CDbl(txtRangeMax.Text) = 0 And CDbl(txtRangeMin.Text) = 0 Then
            Dim msg As String = MessageBox.Show("Please specify range for analysis.", "Surface Analysis", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try

            Dim numRanges As Integer = CInt(txtNumberOfRanges.Text)

            If rdoValueIncrement.Checked Then

                ' In increment mode the count box is ignored and the count is worked out from the
                ' increment. For example, min 0, max 10 and increment 3 step through i = 0, 3, 6
                ' and 9, which gives 4 ranges; an increment of zero or less gives 0.
                numRanges = 0
                Dim rmin As Double = CDbl(txtRangeMin.Text)
                Dim rmax As Double = CDbl(txtRangeMax.Text)
                Dim rinc As Double = CDbl(txtValueIncrement.Text)

                Dim i As Double = rmin
                Do While i < rmax AndAlso rinc > 0

                    numRanges += 1
                    i += rinc

                Loop

            End If

            Dim KCCR As New jalvotecCalculateColourRanges(cboColourScheme.Text, numRanges, CDbl(txtRangeMin.Text), CDbl(txtRangeMax.Text), rdoValueIncrement.Checked, CDbl(txtValueIncrement.Text))
            KCCR.createColorGradient(picAnalysis1)
            KCCR.createRanges(picAnalysis1, picAnalysis2)    'draw gradient on picture boxes (need to be 'empty')
            KCCR.addRangestoDGV(dgvAnalysis)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click

        For Each rw As DataGridViewRow In dgvAnalysis.Rows

            ' Column 0 is the minimum and column 1 the maximum, and one ABS setting applies to
            ' every range.
            analysisList.Add(New jalvotecAnalysisRange(CDbl(rw.Cells(0).Value), CDbl(rw.Cells(1).Value), rw.Cells(2).Style.BackColor, chkUseABS.Checked))

        Next

        cancelled = False
        Me.Close()

    End Sub

End Class
