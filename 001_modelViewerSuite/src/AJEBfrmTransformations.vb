' Lets the user fit a Helmert or affine plane transformation from control point pairs and apply it
' to every point in the chosen COGO point group, or shift all heights by a fixed datum value. The
' grid holds one row per point in group order: column 0 marks a control pair, 1 to 4 hold number,
' code, X and Y, 5 and 6 hold the target X and Y, and 7 and 8 show the computed shift. Targets
' come from an imported file or a point picked in the drawing, and each route ends in calculate,
' which fills results. applyResults then writes the new coordinates and updatePoints pushes them
' back to the drawing and the points file.
Imports ardLibraries.BELVETECGeom
Imports ardLibraries

Public Class AJEBfrmTransformations

    ''' <summary>
    ''' Coefficients from the last fit. The layout depends on resultsAreHelmert: five values (A, B,
    ''' C, D, then the value labelled RSS) for Helmert, or seven (A to F, then RSS) for affine.
    ''' </summary>
    Public results() As Double
    Public resultsAreHelmert As Boolean = True
    ''' <summary>
    ''' The point group file is read, synced with Civil 3D groups and written back before the combo
    ''' is filled, so the list includes groups created in Civil 3D. The loading flag is cleared only
    ''' at the end, which stops the combo and grid handlers from firing while the form is still
    ''' being built.
    ''' </summary>
    Private Sub AJEBfrmTransformations_Load(sender As Object, e As EventArgs) Handles Me.Load
        rescaleDataGridViewColumsInForm(Me)
        FixWrongScalingInGroupBoxes(Me)
        belvetecTrans.evaluateForm(Me, True)

        readPointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", True)
        createUpdateCivil3DPointGroups(False)
        LANTERIXApi.Utilities.updateToolspaces()
        writePointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", False) 'added 011219 to update new civil3D Points.

        populatePointGroups(cboPointGroup, False)
        cboPointGroup.Text = GetDefaultPointGroup()
        loading = False
        updateDisplay()
    End Sub

    Private curPointGroup As BELVETECCogoPointGroup
    Private curControlPointFile As String
    ''' <summary>
    ''' Rebuilding the grid clears every row, so changing group discards any control pairs and
    ''' targets already entered.
    ''' </summary>
    Private Sub updateDisplay()
        If cboPointGroup.Text <> "" Then
            curPointGroup = returnPointGroup(cboPointGroup.Text)
            If curPointGroup IsNot Nothing Then
                ' Civil 3D groups not used for stringing have their points refreshed from Civil 3D
                ' first, so the grid shows current coordinates.
                If curPointGroup.isCivil3D And curPointGroup.isUsedForCivil3DStringing = False Then
                    curPointGroup.updatePointsFromCivil3DTemporary()
                End If

                lblResults.Text = curPointGroup.name & " loaded."
                dgvTransformation.Rows.Clear()

                curPointGroup.update(Nothing, True)

                ' Rows are added in pointList order. displayResults relies on this when it uses a
                ' running index as the row number.
                For Each cgp As BELVETECCogoPoint In curPointGroup.pointList
                    dgvTransformation.Rows.Add()
                    With dgvTransformation.Rows(dgvTransformation.RowCount - 1)
                        .Cells(0).Value = False
                        .Cells(1).Value = cgp.pointNumber
                        .Cells(2).Value = cgp.pointDetails.code
                        .Cells(3).Value = cgp.pointDetails.X
                        .Cells(4).Value = cgp.pointDetails.Y
                    End With
                Next
    
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts the checked rows, which is the number of control pairs the fit will use.
    ''' </summary>
    Private Function returnSelPointsCount() As Integer
        Dim selectedPoints As Integer = 0
        For Each dgvr As DataGridViewRow In dgvTransformation.Rows
            If dgvr.Cells(0).Value = True Then selectedPoints = selectedPoints + 1
        Next
        returnSelPointsCount = selectedPoints
    End Function
    ''' <summary>
    ''' Finds a point number only among checked rows and returns its row through rowIndex. Unchecked
    ''' rows with the same number are ignored.
    ''' </summary>
    Private Function getPNIsUsed(pn As Int64, Optional ByRef rowIndex As Integer = Nothing) As Boolean
        For Each dgvr As DataGridViewRow In dgvTransformation.Rows
            If dgvr.Cells(0).Value = True Then
                If dgvr.Cells(1).Value = pn Then
                    rowIndex = dgvr.Index
                    Return True
                End If
            End If
        Next
        getPNIsUsed = False
    End Function

    ''' <summary>
    ''' Writes the shift each non-control point would receive into columns 7 and 8. Control rows
    ''' keep blank shift cells because they will be moved straight to their targets.
    ''' </summary>
    Private Sub displayResults()

        If results.Count > 0 Then
            Dim id As Integer = 0

            If resultsAreHelmert Then


                lblResults.Text = "A = " & FormatNumber(results(0), 3) & " B = " & FormatNumber(results(1), 3) & " C = " & FormatNumber(results(2), 3) & _
                    " D = " & FormatNumber(results(3), 3) & " RSS = " & FormatNumber(results(4), 3)

                For Each cgp As BELVETECCogoPoint In curPointGroup.pointList

                    Dim pn As Int64 = cgp.pointNumber
                    Dim rowIndex As Integer = 0

                    If Not getPNIsUsed(pn, rowIndex) Then


                        Dim xOrig As Double = cgp.pointDetails.X
                        Dim yOrig As Double = cgp.pointDetails.Y

                        ' Helmert form x' = C + A·x − B·y and y' = D + B·x + A·y. For example,
                        ' A=1, B=0, C=10, D=−5 moves (100, 200) to (110, 195), which shows as a
                        ' shift of 10.0000 and −5.0000.
                        Dim xRot As Double = results(2) + results(0) * xOrig - results(1) * yOrig
                        Dim yRot As Double = results(3) + results(1) * xOrig + results(0) * yOrig

                        dgvTransformation.Rows(id).Cells(7).Value = FormatNumber(xRot - xOrig, 4)
                        dgvTransformation.Rows(id).Cells(8).Value = FormatNumber(yRot - yOrig, 4)

                        dgvTransformation.Rows(id).Cells(7).Style.BackColor = Color.LightGray
                        dgvTransformation.Rows(id).Cells(8).Style.BackColor = Color.LightGray
                    End If
                    ' The counter advances for every point, control or not, so that it stays
                    ' aligned with the grid row of the current point.
                    id = id + 1
                Next
            Else

                lblResults.Text = "A = " & FormatNumber(results(0), 3) & " B = " & FormatNumber(results(1), 3) & " C = " & FormatNumber(results(2), 3) & _
                    " D = " & FormatNumber(results(3), 3) & " E = " & FormatNumber(results(4), 3) & " F = " & FormatNumber(results(5), 3) & " RSS = " & FormatNumber(results(6), 3)


                For Each cgp As BELVETECCogoPoint In curPointGroup.pointList
                    Dim pn As Int64 = cgp.pointNumber
                    Dim rowIndex As Integer = 0

                    If Not getPNIsUsed(pn, rowIndex) Then


                        Dim xOrig As Double = cgp.pointDetails.X
                        Dim yOrig As Double = cgp.pointDetails.Y

                        ' Affine form x' = A·x + B·y + C and y' = D·x + E·y + F. For example,
                        ' A=E=1, B=D=0, C=2, F=3 is a pure shift of (2, 3).
                        Dim xRot As Double = results(0) * xOrig + results(1) * yOrig + results(2)
                        Dim yRot As Double = results(3) * xOrig + results(4) * yOrig + results(5)

                        dgvTransformation.Rows(id).Cells(7).Value = FormatNumber(xRot - xOrig, 4)
                        dgvTransformation.Rows(id).Cells(8).Value = FormatNumber(yRot - yOrig, 4)

                        dgvTransformation.Rows(id).Cells(7).Style.BackColor = Color.LightGray
                        dgvTransformation.Rows(id).Cells(8).Style.BackColor = Color.LightGray


                    End If
                    id = id + 1

                Next


            End If

        End If
    End Sub

    ''' <summary>
    ''' Control points are moved exactly to their entered targets, and every other point is moved by
    ''' the fitted equations. The form closes afterwards whether or not the user confirmed and
    ''' whether or not results exist.
    ''' </summary>
    Private Sub applyResults()
        If results IsNot Nothing AndAlso results.Count > 0 Then
            'Are you sure
            Dim ans As Integer = MessageBox.Show("Are you sure you would like to apply transformation to Cogo Points in " & cboPointGroup.Text & "?", _
                                                 "Transformation", MessageBoxButtons.YesNo)
            If ans = vbYes Then
                'perform transformation
                If resultsAreHelmert Then
                    For Each cgp As BELVETECCogoPoint In curPointGroup.pointList

                        Dim xOrig As Double = cgp.pointDetails.X
                        Dim yOrig As Double = cgp.pointDetails.Y
                        Dim xRot As Double
                        Dim yRot As Double
                        Dim rowId As Integer

                        If getPNIsUsed(cgp.pointNumber, rowId) Then
                            xRot = dgvTransformation.Rows(rowId).Cells(5).Value
                            yRot = dgvTransformation.Rows(rowId).Cells(6).Value

                        Else

                            xRot = results(2) + results(0) * xOrig - results(1) * yOrig
                            yRot = results(3) + results(1) * xOrig + results(0) * yOrig

                        End If

                        cgp.pointDetails.X = xRot
                        cgp.pointDetails.Y = yRot
                        ' Any exception from rebuilding a point is caught here, so the loop still
                        ' moves the remaining points.
                        Try
                            cgp.setupCoreProperties()
                        Catch ex As Exception

                        End Try


                    Next
                Else
                    For Each cgp As BELVETECCogoPoint In curPointGroup.pointList
                        Dim xOrig As Double = cgp.pointDetails.X
                        Dim yOrig As Double = cgp.pointDetails.Y
                        Dim xRot As Double
                        Dim yRot As Double
                        Dim rowId As Integer

                        If getPNIsUsed(cgp.pointNumber, rowId) Then

                            xRot = dgvTransformation.Rows(rowId).Cells(5).Value
                            yRot = dgvTransformation.Rows(rowId).Cells(6).Value
                        Else

                            xRot = results(0) * xOrig + results(1) * yOrig + results(2)
                            yRot = results(3) * xOrig + results(4) * yOrig + results(5)

                        End If

                        cgp.pointDetails.X = xRot
                        cgp.pointDetails.Y = yRot
                        Try
                            cgp.setupCoreProperties()
                        Catch ex As Exception

                        End Try

                    Next

                End If
                updatePoints()

            End If

        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' All checked rows feed the least-squares builder as pairs, with source from columns 3 and 4
    ''' and target from columns 5 and 6. The minimum number of pairs is then checked for the chosen
    ''' method. If the count is too low, results keep their previous values and only the label
    ''' changes.
    ''' </summary>
    Private Sub calculate()

        Dim ltf As New AffineTransformBuilderUsage.LeastSquaresTransform

        For Each dgvr As DataGridViewRow In dgvTransformation.Rows
            If dgvr.Cells(0).Value = True Then
                Dim co As New NetTopologySuite.Geometries.Coordinate(CDbl(dgvr.Cells(3).Value), CDbl(dgvr.Cells(4).Value))
                Dim ct As New NetTopologySuite.Geometries.Coordinate(CDbl(dgvr.Cells(5).Value), CDbl(dgvr.Cells(6).Value))
                ltf.AddInputOutputPoint(co, ct)
            End If
        Next
        ' A Helmert fit (scale, rotation and two shifts) needs at least two pairs. The affine fit
        ' below has six unknowns and needs three.
        If rdoHelmert.Checked Then
            If returnSelPointsCount() >= 2 Then
                If curPointGroup IsNot Nothing Then
                    results = ltf.GetHelmertTransformation
                    resultsAreHelmert = True
                    Call displayResults()
                End If
            Else
                Me.lblResults.Text = "2 or more point pairs required to perform Helmert Transformation."
            End If
        End If
        If rdoAffine.Checked Then
            If returnSelPointsCount() >= 3 Then
                If curPointGroup IsNot Nothing Then
                    results = ltf.GetAffineTransformation
                    resultsAreHelmert = False
                    Call displayResults()

                End If
            Else
                Me.lblResults.Text = "3 or more point pairs required to perform Affine Transformation."
            End If

        End If

    End Sub

    ''' <summary>
    ''' This button only fits and previews the transformation. The coordinates change only through
    ''' btnApply.
    ''' </summary>
    Private Sub btnApplyTransformation_Click(sender As Object, e As EventArgs) Handles btnApplyTransformation.Click

        calculate()

    End Sub

    ''' <summary>
    ''' Non-Civil 3D points are rebuilt and their scale, position and attributes refreshed. The
    ''' group is then written to Civil 3D. After that, every group and the survey strings are
    ''' updated and the points file is saved, so the stored data matches the drawing.
    ''' </summary>
    Private Sub updatePoints()

        If curPointGroup IsNot Nothing Then
            For Each cgp As BELVETECCogoPoint In curPointGroup.pointList
                If cgp.isCivil3D = False Then
                    cgp.setupCoreProperties()
                End If
            Next
        End If

        If curPointGroup IsNot Nothing Then
            If curPointGroup.isCivil3D = False Then
                Call updateCOGOPointScaleAndPosition()
                Call updatePointAttributes()
            End If
        End If

        If curPointGroup IsNot Nothing Then
            'write back to civil3d.
            curPointGroup.updateLocationOfPointsToCivil3D()
            curPointGroup.updatePointsToCivil3D(Nothing)
        End If


        For Each cpg As BELVETECCogoPointGroup In pointGroupList
            cpg.update(Nothing, True)
        Next
        updateSurveyStrings(Nothing, True)
        writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Starts as True so that handlers triggered while the form loads do nothing until Load
    ''' finishes.
    ''' </summary>
    Private loading As Boolean = True

    Private Sub cboPointGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPointGroup.SelectedIndexChanged
        If loading = False Then

            updateDisplay()
            updateColours()

        End If
    End Sub

    ''' <summary>
    ''' Checked control rows are shaded light blue and all other rows white.
    ''' </summary>
    Private Sub updateColours()

        For Each dgvr As DataGridViewRow In dgvTransformation.Rows
            If dgvr.Cells(0).Value = True Then
                dgvr.DefaultCellStyle.BackColor = Color.LightBlue
            Else
                dgvr.DefaultCellStyle.BackColor = Color.White
            End If
        Next

    End Sub
    ''' <summary>
    ''' If the dialog is cancelled, the last chosen file path is kept, and that file is imported
    ''' again if it still exists.
    ''' </summary>
    Private Sub btnImportPairs_Click(sender As Object, e As EventArgs) Handles btnImportPairs.Click

        OpenFileDialog1.Title = "Select Point File"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "All Files|*.*"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                curControlPointFile = OpenFileDialog1.FileName

            Catch ex As Exception
            End Try
        End If
        Dim importedPoints As Integer = 0
        Dim selectedFileFormat As BELVETECPointFileFormat

        If IO.File.Exists(curControlPointFile) Then

            Dim selectPointGroup As New AJEBfrmSelectPointGroup
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(selectPointGroup)

            If selectPointGroup.cancelled = False Then
                selectedFileFormat = returnFileFormat(selectPointGroup.cboFileFormats.Text)

                If selectedFileFormat IsNot Nothing Then
                    ' Imported points are matched to grid rows by point number only. Imported
                    ' points with no matching row are skipped, and the count reports matched rows,
                    ' not lines read.
                    Dim imported As List(Of point) = selectedFileFormat.importPoints(curControlPointFile)
                    If imported IsNot Nothing Then
                        For Each ip As point In imported
                            'check if in dgvTransformation
                            For Each dgvr As DataGridViewRow In dgvTransformation.Rows
                                If dgvr.Cells(1).Value = ip.pointNumber Then
                                    dgvr.Cells(0).Value = True
                                    dgvr.Cells(5).Value = ip.X
                                    dgvr.Cells(6).Value = ip.Y
                                    importedPoints = importedPoints + 1
                                End If
                            Next
                        Next
                    End If
                End If
                ' The fit is recomputed right after import, so the shift preview reflects the new
                ' pairs.
                calculate()
            End If
        End If
        updateColours()
        lblResults.Text = importedPoints & " control points loaded."

    End Sub


    Private Sub dgvTransformation_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTransformation.CellValueChanged
        If loading = False Then
            updateColours()
        End If

    End Sub

    ''' <summary>
    ''' Only Z changes. The text box value is added to every point's height in the current group,
    ''' and the form stays open afterwards.
    ''' </summary>
    Private Sub btnDatumShift_Click(sender As Object, e As EventArgs) Handles btnDatumShift.Click
        Dim ans As Integer = MessageBox.Show("Are you sure you would like to apply a datum shift of " & txtDatumShift.Text & " to Cogo Points in " & cboPointGroup.Text & "?", _
                                    "Datum Shift", MessageBoxButtons.YesNo)
        If ans = vbYes Then
            For Each cgp As BELVETECCogoPoint In curPointGroup.pointList
                cgp.pointDetails.Z = cgp.pointDetails.Z + CDbl(txtDatumShift.Text)
            Next
            updatePoints()
            MessageBox.Show("Datum shift applied.", "Datum Shift", MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        applyResults()
    End Sub

    ''' <summary>
    ''' A change to either radio button reruns the fit using whichever method is now checked.
    ''' </summary>
    Private Sub rdoAffine_CheckedChanged(sender As Object, e As EventArgs) Handles rdoAffine.CheckedChanged
        calculate()
    End Sub

    Private Sub rdoHelmert_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHelmert.CheckedChanged
        calculate()
    End Sub

    ''' <summary>
    ''' The form is hidden so the user can pick a point in the drawing. The picked X and Y become
    ''' the target of every selected grid row, and each of those rows is marked as a control pair.
    ''' </summary>
    Private Sub btnSelectPoint_Click(sender As Object, e As EventArgs) Handles btnSelectPoint.Click
        Me.Hide()
        Dim selPoint As BELVETECCogoPoint = BELVETECCogoPointUtilities.selectCOGOPoint()
        If selPoint IsNot Nothing Then
            For Each dgvr As DataGridViewRow In dgvTransformation.Rows
                If dgvr.Selected = True Then
                    dgvr.Cells(0).Value = True
                    dgvr.Cells(5).Value = selPoint.pointDetails.X
                    dgvr.Cells(6).Value = selPoint.pointDetails.Y
                End If
            Next
        End If
        Me.Show()
    End Sub
End Class
