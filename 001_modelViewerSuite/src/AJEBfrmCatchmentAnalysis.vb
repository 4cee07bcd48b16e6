' Runs terrain analyses on a grid elevation model built from a chosen surface, and draws the
' results in the Eyeshot viewer held by visform. Process Surface has to run first. It builds
' demSurface, which the Calculate handler and the CAD output read, and it enables the analysis
' group. Calculate then runs one mode, chosen by radio button: ponding cells from a picked start
' point, discharge low points, or a single catchment. Each result cell or point becomes a mesh
' tagged as catchment-analysis data. The output button reuses the results kept on demSurface to
' write cogo points or a boundary polyline to the drawing, adding XTransform and YTransform back.
Imports devDept
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports ardLibraries
Imports LANTERIXApi

Public Class AJEBfrmCatchmentAnalysis
    'Catchment analysis process

    Private demSurface As AJEBDEMSurface

    ''' <summary>
    ''' Adjusts button images and group boxes for DPI scaling, then fills the surface combo, and
    ''' only then passes the populated form to belvetecTrans.evaluateForm.
    ''' </summary>
    Private Sub AJEBfrmCatchmentAnalysis_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call AJEBDPIScaling.RescaleButtonImages(Me)
        Call AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)

        Call PopulateControls.PopulateSurfaceListCombo(cboSurfaces, False)

        belvetecTrans.evaluateForm(Me, True)

    End Sub

    Private Sub btnProcessPondingAreas_Click(sender As Object, e As EventArgs) Handles btnProcessPondingAreas.Click
        Try

            ' Low-point mode alone works on the whole grid. Ponding and single catchment both
            ' start from startRow/startCol, so they need a picked point.
            Dim useSelectedStartPoint As Boolean = True

            If rdoLowPoints.Checked Then
                useSelectedStartPoint = False
            Else

            End If

            Dim stringMessage As String
            Dim startPoint As BELVETECGeom.point
            Dim startRow As Integer
            Dim startCol As Integer

            Dim entities As New List(Of Eyeshot.Entities.Entity)

            If useSelectedStartPoint Then

                stringMessage = MessageBox.Show("Select start point from CAD (Model Space):", "Start Point", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' The picked point is in drawing coordinates. Subtracting XTransform/YTransform
                ' moves it into the grid's frame, and ConvertXYZToRowCol returns a tuple with the
                ' row in Item1 and the column in Item2.
                startPoint = onScreenPick.pick2dPoint("Select Start Point: ")

                Dim rowCol = demSurface.ConvertXYZToRowCol(startPoint.X - XTransform, startPoint.Y - YTransform)

                startRow = rowCol.Item1
                startCol = rowCol.Item2

            End If

            ' Without a viewer on visform, the handler ends after the pick and no analysis runs.
            If Not visform.eyeVisualisation Is Nothing Then
                visform.UpdateStatusBar(60, "Calculating...")

                btnProcessPondingAreas.Text = "Calculating..."
                ' Lets the new button caption paint before the calculation blocks the UI thread.
                Application.DoEvents()

                ' Clears the catchment-analysis entities of an earlier run so that results do not
                ' pile up in the view.
                Call BELVETECVisualisation.RemoveCatchmentAnalysisEntities(visform.eyeVisualisation)
                Dim pondingMesh As Mesh

                If useSelectedStartPoint Then
                    ' Start-point marker. The sphere is created with radius 1 and then moved by
                    ' the vector from (0,0,0) to the target point.
                    pondingMesh = Eyeshot.Entities.Mesh.CreateSphere(1, 25, 25)
                    pondingMesh.ColorMethod = colorMethodType.byEntity
                    pondingMesh.Color = btnStartPointColour.BackColor

                    ' The elevation is read from the named surface at the same shifted XY, then
                    ' passed through returnExaggeratedZ to match the displayed terrain. It is
                    ' raised by 1 so the marker sits above the ground.
                    Dim startElevation As Double = Surfaces.returnElevation(cboSurfaces.Text, startPoint.X - XTransform, startPoint.Y - YTransform)

                    Dim targetPoint As New devDept.Geometry.Point3D((startPoint.X - XTransform), (startPoint.Y - YTransform), BELVETECVisualisation.returnExaggeratedZ(startElevation) + 1)
                    Dim originPoint As devDept.Geometry.Point3D = New devDept.Geometry.Point3D(0, 0, 0)
                    Dim translation As Vector3D = Vector3D.Subtract(targetPoint, originPoint)
                    pondingMesh.Translate(translation)
                    pondingMesh.EntityData = New MVSBase("", "", MVSType.CatchmentAnalysis, "", "", "")

                    entities.Add(pondingMesh)

                End If

                If rdoPondingAnalysis.Checked Then
                    'pondible analysis

                    demSurface.HighlightPondingCells(startCol, startRow, 0)

                    Dim countCells As Integer
                    Dim totalArea As Double


                    countCells = 0
                    ' totalArea holds the area of one cell. The reported total is this times the
                    ' number of drawn cells. For example, spacing 2 gives 4 per cell, and 150
                    ' drawn cells show "Total Area: 600".
                    totalArea = demSurface.Spacing * demSurface.Spacing

                    Dim i As Integer
                    Dim i2 As Integer

                    ' Each entry of SelectedCells is a string with two indices separated by "|".
                    ' The first (i) picks the Elevations row and sets Y. The second (i2) picks the
                    ' column and sets X. For example, "12|7" gives X = MinX + 7*Spacing and Y =
                    ' MinY + 12*Spacing.
                    For Each item In demSurface.SelectedCells

                        Dim splititem As String()
                        splititem = item.Split("|")

                        i = CInt(splititem(0))
                        i2 = CInt(splititem(1))

                        Try

                            Dim points As New List(Of Point3D)

                            Dim xx As Double = demSurface.MinX + (i2 * demSurface.Spacing)
                            Dim yy As Double = demSurface.MinY + (i * demSurface.Spacing)
                            Dim elev As Double = demSurface.Elevations(i, i2)

                            ' Cells with an elevation of -1000 or lower are skipped. They are
                            ' neither drawn nor counted in the area.
                            If elev > -1000 Then

                                ' The four corners lie half a spacing from the cell centre, in
                                ' order around the square. They are lifted 0.05 above the
                                ' exaggerated elevation so the patch draws over the terrain mesh.
                                points.Add(New Point3D(xx - (demSurface.Spacing / 2), yy - (demSurface.Spacing / 2), BELVETECVisualisation.returnExaggeratedZ(elev) + 0.05))
                                points.Add(New Point3D(xx - (demSurface.Spacing / 2), yy + (demSurface.Spacing / 2), BELVETECVisualisation.returnExaggeratedZ(elev) + 0.05))
                                points.Add(New Point3D(xx + (demSurface.Spacing / 2), yy + (demSurface.Spacing / 2), BELVETECVisualisation.returnExaggeratedZ(elev) + 0.05))
                                points.Add(New Point3D(xx + (demSurface.Spacing / 2), yy - (demSurface.Spacing / 2), BELVETECVisualisation.returnExaggeratedZ(elev) + 0.05))

                                ' The outline becomes a Region and then a mesh. Only valid meshes
                                ' are counted, so countCells can be lower than the number of
                                ' selected cells. An exception in one cell is swallowed, and the
                                ' loop moves on to the next.
                                Dim lp As New LinearPath(points)
                                Dim poly As New Region(lp)
                                Dim sqr = poly.ConvertToMesh(1.0, Mesh.natureType.Smooth)
                                sqr.ColorMethod = colorMethodType.byEntity
                                sqr.Color = btnPondingColour.BackColor

                                If sqr.IsValid Then
                                    sqr.EntityData = New MVSBase("", "", MVSType.CatchmentAnalysis, "", "", "")
                                    countCells += 1
                                    entities.Add(sqr)
                                End If

                            End If
                        Catch ex As Exception

                        End Try

                    Next

                    ' The figure is count times cell area, not a sum of the mesh areas.
                    lblResults.Text = "Total Area: " & totalArea * countCells

                    visform.UpdateStatusBar(75, "Adding Entities...")

                    ' entities also holds the start-point sphere added above, so the marker and
                    ' the cells appear together.
                    visform.eyeVisualisation.Entities.AddRange(entities)

                    'Turn off progress indicator
                    'Show entity changes
                    visform.eyeVisualisation.myProgr.Visible = False
                    ' The new entities are regenerated before Refresh so that they actually
                    ' display.
                    visform.eyeVisualisation.Entities.Regen()
                    visform.eyeVisualisation.Refresh()
                    btnProcessPondingAreas.Text = "Calculate"
                    Application.DoEvents()

                End If


                If rdoLowPoints.Checked Then

                    ' Enabled as soon as low points are computed. The output handler still checks
                    ' that DischargePoints is not empty.
                    btnOutputCAD.Enabled = True

                    demSurface.DischargePoints.Clear()
                    ' The buffer text is passed on unparsed, and the returned list replaces the
                    ' previous discharge points.
                    demSurface.DischargePoints = demSurface.FindDischargePoints(txtBufferSize.Text)

                    For Each lowPoint In demSurface.DischargePoints

                        Try

                            Dim lowPointMesh As Mesh

                            lowPointMesh = Eyeshot.Entities.Mesh.CreateSphere(1, 25, 25)
                            lowPointMesh.ColorMethod = colorMethodType.byEntity
                            lowPointMesh.Color = btnLowPointColour.BackColor

                            ' X and Y of each discharge point are grid row and column indices,
                            ' converted here to model XY. Z is its elevation, exaggerated below
                            ' and raised by 1 like the start marker.
                            Dim lowPointXY As BELVETECGeom.point = demSurface.ConvertRowColToXYZ(lowPoint.X, lowPoint.Y)


                            Dim targetPoint As New devDept.Geometry.Point3D(lowPointXY.X, lowPointXY.Y, BELVETECVisualisation.returnExaggeratedZ(lowPoint.Z) + 1)
                            Dim originPoint As devDept.Geometry.Point3D = New devDept.Geometry.Point3D(0, 0, 0)
                            Dim translation As Vector3D = Vector3D.Subtract(targetPoint, originPoint)

                            lowPointMesh.Translate(translation)
                            lowPointMesh.EntityData = New MVSBase("", "", MVSType.CatchmentAnalysis, "", "", "")

                            entities.Add(lowPointMesh)

                        Catch ex As Exception

                        End Try

                    Next


                    ' Reports every discharge point found, including any whose marker failed to
                    ' build.
                    lblResults.Text = "Detected Low Points: " & demSurface.DischargePoints.Count

                    visform.UpdateStatusBar(75, "Adding Entities...")

                    visform.eyeVisualisation.Entities.AddRange(entities)

                    'Turn off progress indicator
                    'Show entity changes
                    visform.eyeVisualisation.myProgr.Visible = False
                    visform.eyeVisualisation.Entities.Regen()
                    visform.eyeVisualisation.Refresh()
                    btnProcessPondingAreas.Text = "Calculate"
                    Application.DoEvents()

                End If


                If rdoSingleCatchment.Checked Then

                    Dim catchmentCells As New List(Of BELVETECGeom.point)

                    ' The start cell is passed as (row, column) in X and Y, the same convention
                    ' ConvertRowColToXYZ uses for the returned cells, whose Z is the cell
                    ' elevation.
                    catchmentCells = demSurface.HighlightCatchment(New BELVETECGeom.point(startRow, startCol))

                    Dim countCells As Integer
                    Dim totalArea As Double


                    countCells = 0
                    totalArea = demSurface.Spacing * demSurface.Spacing

                    Dim squares As New List(Of BELVETECGeom.square)

                    For Each lowPoint In catchmentCells

                        Try

                            Dim cellXY As BELVETECGeom.point
                            ' Unlike the ponding loop, the cell centre comes from
                            ' ConvertRowColToXYZ. The patch corners follow the same half-spacing
                            ' layout and 0.05 lift.
                            cellXY = demSurface.ConvertRowColToXYZ(lowPoint.X, lowPoint.Y)

                            Dim points As New List(Of Point3D)

                            points.Add(New Point3D(cellXY.X - (demSurface.Spacing / 2), cellXY.Y - (demSurface.Spacing / 2), BELVETECVisualisation.returnExaggeratedZ(lowPoint.Z) + 0.05))
                            points.Add(New Point3D(cellXY.X - (demSurface.Spacing / 2), cellXY.Y + (demSurface.Spacing / 2), BELVETECVisualisation.returnExaggeratedZ(lowPoint.Z) + 0.05))
                            points.Add(New Point3D(cellXY.X + (demSurface.Spacing / 2), cellXY.Y + (demSurface.Spacing / 2), BELVETECVisualisation.returnExaggeratedZ(lowPoint.Z) + 0.05))
                            points.Add(New Point3D(cellXY.X + (demSurface.Spacing / 2), cellXY.Y - (demSurface.Spacing / 2), BELVETECVisualisation.returnExaggeratedZ(lowPoint.Z) + 0.05))

                            Dim point1 As New BELVETECGeom.point(cellXY.X - (demSurface.Spacing / 2), cellXY.Y + (demSurface.Spacing / 2), BELVETECVisualisation.returnExaggeratedZ(lowPoint.Z))
                            Dim point2 As New BELVETECGeom.point(cellXY.X + (demSurface.Spacing / 2), cellXY.Y + (demSurface.Spacing / 2), BELVETECVisualisation.returnExaggeratedZ(lowPoint.Z))
                            Dim point3 As New BELVETECGeom.point(cellXY.X - (demSurface.Spacing / 2), cellXY.Y - (demSurface.Spacing / 2), BELVETECVisualisation.returnExaggeratedZ(lowPoint.Z))
                            Dim point4 As New BELVETECGeom.point(cellXY.X + (demSurface.Spacing / 2), cellXY.Y - (demSurface.Spacing / 2), BELVETECVisualisation.returnExaggeratedZ(lowPoint.Z))

                            Dim squre As New BELVETECGeom.square(point1, point2, point3, point4)

                            squares.Add(squre)

                            Dim lp As New LinearPath(points)
                            Dim poly As New Region(lp)
                            Dim sqr = poly.ConvertToMesh(1.0, Mesh.natureType.Smooth)
                            sqr.ColorMethod = colorMethodType.byEntity
                            sqr.Color = btnPondingColour.BackColor

                            ' As in ponding mode, the area counts only the valid meshes.
                            If sqr.IsValid Then
                                sqr.EntityData = New MVSBase("", "", MVSType.CatchmentAnalysis, "", "", "")
                                countCells += 1
                                entities.Add(sqr)
                            End If

                        Catch ex As Exception

                        End Try

                    Next


                    lblResults.Text = "Total Area: " & totalArea * countCells

                    ' Catchment output traces its boundary from demSurface's stored catchment, so
                    ' it is offered only after this calculation.
                    btnOutputCAD.Enabled = True

                    visform.UpdateStatusBar(75, "Adding Entities...")

                    visform.eyeVisualisation.Entities.AddRange(entities)

                    'Turn off progress indicator
                    'Show entity changes
                    visform.eyeVisualisation.myProgr.Visible = False
                    visform.eyeVisualisation.Entities.Regen()
                    visform.eyeVisualisation.Refresh()
                    btnProcessPondingAreas.Text = "Calculate"
                    Application.DoEvents()

                End If

            End If

        Catch ex As Exception
            ' Hides the progress indicator after any failure. The exception itself is not shown.
            visform.eyeVisualisation.myProgr.Visible = False
        End Try


    End Sub

    ''' <summary>
    ''' Converts the chosen surface with one of two converters, picked by IsCivil3DSurface, and
    ''' builds the grid at the spacing typed in txtCellSpacing. The previous grid and its results
    ''' are replaced.
    ''' </summary>
    Private Sub btnProcessSurface_Click(sender As Object, e As EventArgs) Handles btnProcessSurface.Click

        btnProcessSurface.Text = "Processing..."
        Application.DoEvents()

        Dim surface As katoSurface

        If Surfaces.IsCivil3DSurface(cboSurfaces.Text) Then
            surface = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(cboSurfaces.Text, False, False, False, True)
        Else
            surface = BELVETECSurfaceUtilities.convertLANTERIXSurfaceToKato(cboSurfaces.Text, False, False, False, True)
        End If

        ' Replacing demSurface discards the results of any earlier calculation.
        demSurface = New AJEBDEMSurface(cboSurfaces.Text, surface, txtCellSpacing.Text)

        lblSurfaceInfo.Text = "Rows: " & demSurface.Rows & " Columns: " & demSurface.Columns

        grpPondingAnalysis.Enabled = True
        btnProcessSurface.Text = "Process Surface"

        ' Disabled until a calculation produces results for the new grid.
        btnOutputCAD.Enabled = False

    End Sub

    ''' <summary>
    ''' Each colour button keeps its colour in BackColor, and the Calculate handler reads it when
    ''' colouring meshes. A change therefore affects the next calculation only.
    ''' </summary>
    Private Sub btnPondingColour_Click(sender As Object, e As EventArgs) Handles btnPondingColour.Click
        Try
            'Get Colour
            If ColorDialog1.ShowDialog() <> DialogResult.Cancel Then
                btnPondingColour.BackColor = ColorDialog1.Color
            Else
                'User hit cancel. No action required

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnStartPointColour_Click(sender As Object, e As EventArgs) Handles btnStartPointColour.Click
        Try
            'Get Colour
            If ColorDialog1.ShowDialog() <> DialogResult.Cancel Then
                btnStartPointColour.BackColor = ColorDialog1.Color
            Else
                'User hit cancel. No action required

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnLowPointColour_Click(sender As Object, e As EventArgs) Handles btnLowPointColour.Click
        Try
            'Get Colour
            If ColorDialog1.ShowDialog() <> DialogResult.Cancel Then
                btnLowPointColour.BackColor = ColorDialog1.Color
            Else
                'User hit cancel. No action required

            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The buffer size is used only by the low-point search, so its box and label follow this radio
    ''' button.
    ''' </summary>
    Private Sub rdoLowPoints_CheckedChanged(sender As Object, e As EventArgs) Handles rdoLowPoints.CheckedChanged
        If rdoLowPoints.Checked Then
            txtBufferSize.Enabled = True
            Label5.Enabled = True
        Else
            txtBufferSize.Enabled = False
            Label5.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Two independent branches, keyed on the selected mode. Ponding mode has no output here.
    ''' </summary>
    Private Sub btnOutputCAD_Click(sender As Object, e As EventArgs) Handles btnOutputCAD.Click
        If rdoLowPoints.Checked And demSurface.DischargePoints.Count > 0 Then
            Dim pointStyle As BELVETECCogoPointStyle
            pointStyle = BELVETECCogoPointStyleManager.returnDefaultPointStyle()

            Dim selectCodeSetTableDialog As AJEBfrmSelectCodeSetTable
            selectCodeSetTableDialog = New AJEBfrmSelectCodeSetTable
            ' Shown modally through the AutoCAD application. Its cancelled flag decides whether to
            ' go on.
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(selectCodeSetTableDialog)

            If selectCodeSetTableDialog.cancelled = False Then

                Dim codeSet As BELVETECCodeSetTable

                ' If the selected name returns no code set, nothing is created.
                codeSet = BELVETECCogoPointManager.returnCodeSet(selectCodeSetTableDialog.cboCodeSets.Text)

                If Not codeSet Is Nothing Then
                    Dim input As String

                    input = InputBox("Enter Cogo Point code: ", "Create Cogo Points", "SO")

                    'CODE - use 'SO' which corresponds to surface point and will cause 3d points to be drawn at crossovers.
                    Dim pointList As New List(Of BELVETECGeom.point)

                    For Each lowPoint In demSurface.DischargePoints
                        Dim lowPointXY As BELVETECGeom.point = demSurface.ConvertRowColToXYZ(lowPoint.X, lowPoint.Y)
                        ' Adding XTransform/YTransform undoes the shift made at the pick, putting
                        ' the points back in drawing coordinates. Z is the raw, unexaggerated
                        ' elevation.
                        pointList.Add(New BELVETECGeom.point(lowPointXY.X + XTransform, lowPointXY.Y + YTransform, lowPoint.Z))
                    Next

                    Call BELVETECCogoPointUtilities.createPointsFromList(input, pointStyle, codeSet, pointList, "", Nothing)

                End If

            End If

        End If

        If rdoSingleCatchment.Checked Then
            'output catchment boundary to CAD

            Dim frmSelectLayer As frmSelectFromCombo

            frmSelectLayer = New frmSelectFromCombo("Select Layer", BELVETECUtilities.GetLayers)
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmSelectLayer)

            ' Goes on only when the dialog was not cancelled and a layer name was chosen.
            If frmSelectLayer.Cancelled = False And frmSelectLayer.ComboBox1.Text <> "" Then

                Dim catchmentBoundary As List(Of String)

                ' TraceBoundary returns grid positions as strings. The string overload of
                ' ConvertRowColToXYZ turns each one into a model point.
                catchmentBoundary = demSurface.TraceBoundary

                Dim pointsXYZ As New List(Of BELVETECGeom.point)
                Dim pointsList As New List(Of Point3D)

                For Each boundaryPonit In catchmentBoundary
                    pointsXYZ.Add(demSurface.ConvertRowColToXYZ(boundaryPonit))
                Next

                For Each xyzPoint In pointsXYZ
                    pointsList.Add(New Point3D(xyzPoint.X, xyzPoint.Y, xyzPoint.Z + 0.05))
                Next

                ' The first point is appended again to close the loop. Unlike the others, this
                ' copy is not lifted by 0.05.
                pointsList.Add(New Point3D(pointsXYZ.First.X, pointsXYZ.First.Y, pointsXYZ.First.Z))

                Dim catchmentLinearPath As New LinearPath(pointsList)

                Dim pline As Eyeshot.Entities.ICurve()
                ' The boundary is offset by 1 unit in the XY plane with sign -1, and only the
                ' first curve returned is used for the vertices.
                pline = catchmentLinearPath.QuickOffset(-1, Plane.XY)

                Dim points As New List(Of Point3D)
                points.AddRange(CType(pline(0), Entity).Vertices)

                demSurface.CatchmentBoundary.Clear()

                ' Each vertex is shifted back to drawing coordinates. Its Z is not passed on.
                For Each pt In points
                    demSurface.CatchmentBoundary.Add(New BELVETECGeom.point(pt.X + XTransform, pt.Y + YTransform))
                Next

                'write catchment boundary to CAD

                If demSurface.CatchmentBoundary.Count > 1 Then

                    ' Only a boundary of more than one point is written. The polyline goes on the
                    ' chosen layer.
                    Dim polylineCreator As New AJEBCADEntityCreator
                    Dim entitiesForCreation As New List(Of iAJEBCADEntity)

                    Dim polyline As New AJEBCADEntity_Polyline(demSurface.CatchmentBoundary, frmSelectLayer.ComboBox1.Text, "")
                    entitiesForCreation.Add(polyline)

                    polylineCreator.create(entitiesForCreation)
                    ' Creation is committed only after every queued entity has been created.
                    polylineCreator.closeAndCommit()

                End If


            End If

        End If

    End Sub

    ''' <summary>
    ''' Ponding mode has no output branch in btnOutputCAD_Click, so the button is disabled there.
    ''' Any other mode turns it back on.
    ''' </summary>
    Private Sub rdoPondingAnalysis_CheckedChanged(sender As Object, e As EventArgs) Handles rdoPondingAnalysis.CheckedChanged

        If rdoPondingAnalysis.Checked Then
            btnOutputCAD.Enabled = False
        Else
            btnOutputCAD.Enabled = True
        End If

    End Sub
End Class
