' Lets the user pick an AutoCAD polyline, splits it into straight segments, arcs and vertices, and
' lists the segments and arcs in two grids rounded to the decimal places typed in txtDP. On load
' it reads cogo point styles, code sets, points and point groups from the data folder and fills
' the combo boxes. updateCalculator refills the three shared lists and both grids. It runs after
' selection, on Update, and when txtDP changes to a number. The grids can be exported to an
' AutoCAD table or CSV. btnCreatePoint then places cogo points from the grid rows or the vertices
' and writes all points back to cogoPoints.dat.
Imports Autodesk.AutoCAD.ApplicationServices
Imports ardLibraries

Public Class AJEBfrmLineArcCalculator
    ''' <summary>
    ''' Set by btnSelectPolyline_Click together with polyFound, which updateCalculator checks before
    ''' reading the polyline.
    ''' </summary>
    Private curPolyline As Autodesk.AutoCAD.DatabaseServices.ObjectId
    Private polyFound As Boolean = False
    ''' <summary>
    ''' These three lists are filled by updateCalculator and read later by btnCreatePoint, which
    ''' pairs curve grid rows with arcList by position.
    ''' </summary>
    Private segmentList As New List(Of BELVETECGeom.segment)
    Private arcList As New List(Of BELVETECGeom.arc)
    Private vertexList As New List(Of BELVETECGeom.point)
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub AJEBfrmLineArcCalculator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)
        belvetecTrans.evaluateForm(Me, True)
        'populate cogo controls
        BELVETECPointFileFormatManager.read()
        BELVETECCogoPointStyleManager.read(False)
        BELVETECCogoPointManager.pointParameters = pointParamIO.read()
        BELVETECSurveyStringSetTableManager.read(zdat.filePaths.datafolder & "surveyStringsSets.dat")
        BELVETECCogoPointManager.readCodeList(zdat.filePaths.datafolder & "cogoCodeSets.dat")
        BELVETECCogoPointManager.readPoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        BELVETECCogoPointManager.readPointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", True)
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        ' The blank entry is appended and selected, so no code set is chosen until the user picks
        ' one.
        cboCodeStyleTables.Items.Add("")
        cboCodeStyleTables.Text = ""
        LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(cboSurfaceList, False)

        ' The order and wording of these items must match the branches of
        ' returnCellIndexPropertyLine, which map them to grid columns 0 to 3.
        cboSegmentLabelsLine.Items.Add("Tag")
        cboSegmentLabelsLine.Items.Add("Bearing")
        cboSegmentLabelsLine.Items.Add("Quadrant Bearing")
        cboSegmentLabelsLine.Items.Add("Distance")

        ' These must match returnCellIndexPropertyCurve, which maps them to curve grid columns 0
        ' to 7.
        cboSegmentLabelsCurve.Items.Add("Tag")
        cboSegmentLabelsCurve.Items.Add("Radius")
        cboSegmentLabelsCurve.Items.Add("Length")
        cboSegmentLabelsCurve.Items.Add("Delta")
        cboSegmentLabelsCurve.Items.Add("Tangent")
        cboSegmentLabelsCurve.Items.Add("Chord")
        cboSegmentLabelsCurve.Items.Add("Bearing")
        cboSegmentLabelsCurve.Items.Add("Quadrant Bearing")


        ' A blank first entry is inserted and selected, so no surface is chosen by default.
        cboSurfaceList.Items.Insert(0, "")
        cboSurfaceList.Text = ""

    End Sub

    Private Sub updateCalculator()
        ' The lists are emptied before the polyFound check, so without a selected polyline the
        ' vertex branch of btnCreatePoint finds no points.
        segmentList.Clear()
        arcList.Clear()
        vertexList.Clear()
        If Not polyFound Then
            MsgBox("Please select a valid polyline.")
            Exit Sub
        End If
        AJEBCADUtilities.returnPolylineEntities(curPolyline, segmentList, arcList, vertexList)
        dgvLineSegments.Rows.Clear()
        dgvCurveSegments.Rows.Clear()
        ' n numbers the rows as tags L1, L2 and so on; it is reset at the curve loop to give C1,
        ' C2.
        Dim n As Integer = 1
        For Each cSeg As BELVETECGeom.segment In segmentList
            dgvLineSegments.Rows.Add()
            Dim curRow As DataGridViewRow = dgvLineSegments.Rows(dgvLineSegments.RowCount - 1)
            curRow.Cells(0).Value = "L" & n
            ' RadToDeg shows that calcbearing returns radians. The bearing runs from P0 to P1, so
            ' it follows the drawn direction of the segment.
            Dim bear As Double = devDept.Geometry.Utility.RadToDeg(myutility.calcbearing(cSeg.P0.X, cSeg.P0.Y, cSeg.P1.X, cSeg.P1.Y))
            ' txtDP.Text is passed as the number of decimal places; FormatNumber converts it to an
            ' integer.
            Dim qBear As String = BELVETECUtilities.returnBearingToQuadBearing(bear, txtDP.Text)
            curRow.Cells(1).Value = BELVETECUtilities.ReturnDegreesMinutesSecondsFromDecimalDegrees(bear, txtDP.Text)
            curRow.Cells(2).Value = qBear
            curRow.Cells(3).Value = FormatNumber(BELVETECUtilities.returnSegmentLength(cSeg), txtDP.Text)
            ' Columns 4 to 7 store Northing (Y) before Easting (X) for each end. btnCreatePoint
            ' reads them back in this same order.
            curRow.Cells(4).Value = FormatNumber(cSeg.P0.Y, txtDP.Text)
            curRow.Cells(5).Value = FormatNumber(cSeg.P0.X, txtDP.Text)
            curRow.Cells(6).Value = FormatNumber(cSeg.P1.Y, txtDP.Text)
            curRow.Cells(7).Value = FormatNumber(cSeg.P1.X, txtDP.Text)
            n += 1
        Next
        n = 1
        For Each cCurve As BELVETECGeom.arc In arcList
            dgvCurveSegments.Rows.Add()
            Dim curRow As DataGridViewRow = dgvCurveSegments.Rows(dgvCurveSegments.RowCount - 1)
            curRow.Cells(0).Value = "C" & n
            curRow.Cells(1).Value = FormatNumber(cCurve.radius, txtDP.Text)
            curRow.Cells(2).Value = FormatNumber(cCurve.length, txtDP.Text)
            curRow.Cells(3).Value = BELVETECUtilities.ReturnDegreesMinutesSecondsFromDecimalDegrees(BELVETECUtilities.returnDeltaAngle(cCurve), txtDP.Text)
            curRow.Cells(4).Value = FormatNumber(BELVETECUtilities.returnTangentLength(cCurve), txtDP.Text)
            curRow.Cells(5).Value = FormatNumber(BELVETECUtilities.returnChordLength(cCurve), txtDP.Text)

            ' For an arc this is the bearing of the chord from start to end, not a tangent
            ' bearing.
            Dim bear As Double = devDept.Geometry.Utility.RadToDeg(myutility.calcbearing(cCurve.P0.X, cCurve.P0.Y, cCurve.P1.X, cCurve.P1.Y))
            Dim qBear As String = BELVETECUtilities.returnBearingToQuadBearing(bear, txtDP.Text)
            curRow.Cells(6).Value = BELVETECUtilities.ReturnDegreesMinutesSecondsFromDecimalDegrees(bear, txtDP.Text)
            curRow.Cells(7).Value = qBear
            curRow.Cells(8).Value = FormatNumber(cCurve.P0.Y, txtDP.Text)
            curRow.Cells(9).Value = FormatNumber(cCurve.P0.X, txtDP.Text)
            curRow.Cells(10).Value = FormatNumber(cCurve.P1.Y, txtDP.Text)
            curRow.Cells(11).Value = FormatNumber(cCurve.P1.X, txtDP.Text)
            n += 1
        Next
    End Sub

    Private Sub btnSelectPolyline_Click(sender As Object, e As EventArgs) Handles btnSelectPolyline.Click
        ' The form is hidden so the user can pick in the drawing, then shown again before the
        ' grids are rebuilt.
        Me.Hide()
        curPolyline = AJEBCADUtilities.selectPolyline(polyFound)
        Me.Show()
        updateCalculator()
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        updateCalculator()
    End Sub

    Private Sub btnOutputTable1_Click(sender As Object, e As EventArgs) Handles btnOutputTable1.Click
        ' The typed heading follows a fixed "Line Table: " prefix; the curve export uses "Curve
        ' Table: ".
        LANTERIXApi.Utilities.DataViewtoACADTable(dgvLineSegments, "Line Table: " & txtHeading.Text, Me)
    End Sub

    Private Sub btnExportCSV1_Click(sender As Object, e As EventArgs) Handles btnExportCSV1.Click
        LANTERIXApi.Utilities.DataViewtoCSV(dgvLineSegments)
    End Sub

    Private Sub btnOutputTable2_Click(sender As Object, e As EventArgs) Handles btnOutputTable2.Click
        LANTERIXApi.Utilities.DataViewtoACADTable(dgvCurveSegments, "Curve Table: " & txtHeading.Text, Me)
    End Sub

    Private Sub btnExportCSV2_Click(sender As Object, e As EventArgs) Handles btnExportCSV2.Click
        LANTERIXApi.Utilities.DataViewtoCSV(dgvCurveSegments)
    End Sub

    ''' <summary>
    ''' Returns the grid cell text for the chosen line label, for example "Distance" gives column 3.
    ''' If the combo text matches no item, no branch runs and the function returns Nothing.
    ''' </summary>
    Private Function returnCellIndexPropertyLine(ByVal curRow As DataGridViewRow) As String
        If cboSegmentLabelsLine.Text = "Tag" Then
            Return curRow.Cells(0).Value
        ElseIf cboSegmentLabelsLine.Text = "Bearing" Then
            Return curRow.Cells(1).Value
        ElseIf cboSegmentLabelsLine.Text = "Quadrant Bearing" Then
            Return curRow.Cells(2).Value
        ElseIf cboSegmentLabelsLine.Text = "Distance" Then
            Return curRow.Cells(3).Value
        End If
    End Function

    ''' <summary>
    ''' Same mapping for curves across columns 0 to 7, for example "Chord" gives column 5. Unmatched
    ''' text returns Nothing.
    ''' </summary>
    Private Function returnCellIndexPropertyCurve(ByVal curRow As DataGridViewRow) As String
        If cboSegmentLabelsCurve.Text = "Tag" Then
            Return curRow.Cells(0).Value
        ElseIf cboSegmentLabelsCurve.Text = "Radius" Then
            Return curRow.Cells(1).Value
        ElseIf cboSegmentLabelsCurve.Text = "Length" Then
            Return curRow.Cells(2).Value
        ElseIf cboSegmentLabelsCurve.Text = "Delta" Then
            Return curRow.Cells(3).Value
        ElseIf cboSegmentLabelsCurve.Text = "Tangent" Then
            Return curRow.Cells(4).Value
        ElseIf cboSegmentLabelsCurve.Text = "Chord" Then
            Return curRow.Cells(5).Value
        ElseIf cboSegmentLabelsCurve.Text = "Bearing" Then
            Return curRow.Cells(6).Value
        ElseIf cboSegmentLabelsCurve.Text = "Quadrant Bearing" Then
            Return curRow.Cells(7).Value
        End If
    End Function

    Private Sub btnCreatePoint_Click(sender As Object, e As EventArgs) Handles btnCreatePoint.Click
        Dim curPointStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(cboDefaultPointStyle.Text)
        Dim curCodeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(cboCodeStyleTables.Text)
        Dim segmentLabelProps As New List(Of BELVETECSegmentLabelProperties)
        Dim midPoints As New List(Of BELVETECGeom.point)
        ' Segment mode builds one label per grid row and places a point for each. The other mode
        ' places points only at the polyline vertices.
        If rdoSegment.Checked Then
            ' Create from dgvLineSegments
            For Each row As DataGridViewRow In dgvLineSegments.Rows
                ' The coordinates come back from the formatted cell text, so they carry only the
                ' precision set by txtDP.
                Dim startPoint As New BELVETECGeom.point(row.Cells(5).Value, row.Cells(4).Value) ' Easting, Northing
                Dim endPoint As New BELVETECGeom.point(row.Cells(7).Value, row.Cells(6).Value)

                Dim curSeg As New devDept.Geometry.Segment2D(New devDept.Geometry.Point2D(startPoint.X, startPoint.Y), New devDept.Geometry.Point2D(endPoint.X, endPoint.Y))

                ' Offset the segment
                Dim offsetSeg As devDept.Geometry.Segment2D = curSeg.Offset(-CDbl(txtSegmentLabelOffset.Text))

                ' Convert back to BELVETECGeom.segment
                Dim newSegment As New BELVETECGeom.segment(New BELVETECGeom.point(offsetSeg.P0.X, offsetSeg.P0.Y), New BELVETECGeom.point(offsetSeg.P1.X, offsetSeg.P1.Y))
                Dim curSegmentLabelProps As New BELVETECSegmentLabelProperties(returnCellIndexPropertyLine(row), newSegment)
                segmentLabelProps.Add(curSegmentLabelProps)

                ' Calculate mid-point of the new segment
                midPoints.Add(newSegment.getMidPoint())
            Next

            'create from dgvCurveSegments
            Dim i As Integer = 0
            For Each row As DataGridViewRow In dgvCurveSegments.Rows
                ' Build the chord segment from the start and end coordinates in the DataGridView
                Dim startPoint As New BELVETECGeom.point(row.Cells(9).Value, row.Cells(8).Value) ' Easting (X), Northing (Y)
                Dim endPoint As New BELVETECGeom.point(row.Cells(11).Value, row.Cells(10).Value)
                Dim segment As New devDept.Geometry.Segment2D(New devDept.Geometry.Point2D(startPoint.X, startPoint.Y), New devDept.Geometry.Point2D(endPoint.X, endPoint.Y))

                ' Half the chord is read from the rounded chord cell.
                Dim offSetDistace As Double = row.Cells(5).Value / 2 ' chordLength / 2
                Dim radiusSquared As Double = arcList(i).radius * arcList(i).radius
                Dim offSetDistanceSquared As Double = offSetDistace * offSetDistace
                ' distr is the sagitta, the gap between the chord midpoint and the arc. For radius
                ' 10 and chord 12: half is 6, sqrt(100 - 36) = 8, so distr = 2.
                Dim distr As Double = arcList(i).radius - Math.Sqrt(radiusSquared - offSetDistanceSquared)
                ' Determine the offset direction and distance based on clockwise attribute
                Dim offsetSegment As devDept.Geometry.Segment2D
                ' The arc bulges to opposite sides of its chord depending on direction, so the
                ' sagitta is subtracted from or added to the offset. With offset 5 and distr 2, a
                ' counterclockwise arc shifts by -3 and a clockwise arc by -7.
                If arcList(i).isClockWise = False Then
                    distr = arcList(i).radius - Math.Sqrt(radiusSquared - offSetDistanceSquared)
                    offsetSegment = segment.Offset(-(CDbl(txtSegmentLabelOffset.Text) - distr))
                Else
                    distr = arcList(i).radius - Math.Sqrt(radiusSquared - offSetDistanceSquared)
                    offsetSegment = segment.Offset(-(CDbl(txtSegmentLabelOffset.Text) + distr))
                End If

                ' Convert the offset devDept.Geometry.Segment2D to BELVETECGeom.segment
                Dim newSegment As New BELVETECGeom.segment(New BELVETECGeom.point(offsetSegment.P0.X, offsetSegment.P0.Y),
                                                       New BELVETECGeom.point(offsetSegment.P1.X, offsetSegment.P1.Y))

                Dim curSegmentLabelProps As New BELVETECSegmentLabelProperties(returnCellIndexPropertyCurve(row), newSegment)

                ' For arcs the created point goes at the arc centre, not at the label line
                ' midpoint. The line is still stored with the label properties.
                Dim centerPoint As BELVETECGeom.point = arcList(i).center

                ' Add new segment to the list
                segmentLabelProps.Add(curSegmentLabelProps)
                midPoints.Add(centerPoint)
                ' Increment index
                i += 1
            Next
            If midPoints.Count > 0 Then
                ' The midPoints list and the label properties are built in the same order, one
                ' entry per grid row.
                BELVETECCogoPointUtilities.createPointsFromList(txtPointCode.Text, curPointStyle, curCodeSet, midPoints, cboSurfaceList.Text, segmentLabelProps)
            End If
        Else
            If vertexList.Count > 0 Then
                ' Vertex points get no segment labels, so Nothing is passed for the label
                ' properties.
                BELVETECCogoPointUtilities.createPointsFromList(txtPointCode.Text, curPointStyle, curCodeSet, vertexList, cboSurfaceList.Text, Nothing)
            End If
        End If

        ' Every point group is refreshed after the new points are added. The points are then saved
        ' to the same cogoPoints.dat that the form reads on load.
        For Each pointGroup As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
            pointGroup.update(Nothing, True)
        Next
        BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)

    End Sub

    Private Sub btnEditPointStyles_Click(sender As Object, e As EventArgs) Handles btnEditPointStyles.Click
        ' The current choice is kept, so it can be restored after the style editor may have
        ' renamed or removed styles.
        Dim curText As String = cboDefaultPointStyle.Text
        Dim newfrm As New AJEBfrmPointStyle()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(newfrm)

        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)
        ' If the old style is gone, the first listed style is chosen. Only AutoCAD runtime
        ' exceptions are caught and ignored here.
        Try
            If cboDefaultPointStyle.Items.Contains(curText) Then
                cboDefaultPointStyle.Text = curText
            Else
                cboDefaultPointStyle.Text = cboDefaultPointStyle.Items(0).text
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
    End Sub

    Private Sub btnEditCodeStyleTables_Click(sender As Object, e As EventArgs) Handles btnEditCodeStyleTables.Click
        ' Mirrors the point style editor: reopen the list, then restore the previous code set or
        ' fall back to the first entry.
        Dim curText As String = cboCodeStyleTables.Text
        Dim newFrm As New AJEBfrmCodeSetTable
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(newFrm)

        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        Try
            If cboCodeStyleTables.Items.Contains(curText) Then
                cboCodeStyleTables.Text = curText
            Else
                cboCodeStyleTables.Text = cboCodeStyleTables.Items(0).text
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
    End Sub

    Private Sub txtDP_TextChanged(sender As Object, e As EventArgs) Handles txtDP.TextChanged
        ' The grids are rebuilt only when a polyline is held and the text is numeric. An empty or
        ' partly typed value therefore never reaches FormatNumber from this handler.
        If polyFound = False Then Exit Sub
        If IsNumeric(txtDP.Text) = True Then
            updateCalculator()
        End If
    End Sub

    Private Sub grp1_Enter(sender As Object, e As EventArgs) Handles grp1.Enter

    End Sub
End Class
