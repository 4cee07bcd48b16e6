' Runs a planar sight-distance check over a chosen sight table and lists, per chainage, how much
' of a target is visible from the viewpoint. Perform Check resets shared static state on
' BELVETECPlanarSightCheck, hides viewport overlays, analyses the table and starts a timer. Each
' tick handles one step: either a benchmark pass that records the target's full pixel area, or a
' measurement pass that snapshots the view and adds a result row. A benchmark is reused while the
' sight angle and distance stay the same. After the run, selecting a row moves the camera back to
' that chainage, and the filter rebuilds the grid from stored pixel counts.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Graphics
Imports devDept.Geometry
Imports ardLibraries

Public Class AJEBfrmVisPlanarSightCheck
    ''' <summary>
    ''' Created for each run; after the last tick it builds the range results grid.
    ''' </summary>
    Dim planarCheck As BELVETECPlanarSightCheck
    Public curSightTable As AJEBsightTable
    ''' <summary>
    ''' Index of the sight check being processed. It starts at -1 because each tick increments it
    ''' before use, and it is stepped back by one when the same check must run again on the next
    ''' tick.
    ''' </summary>
    Dim curIndex As Integer = -1
    ''' <summary>
    ''' True when the next tick must take a benchmark snapshot for the current index rather than a
    ''' measurement.
    ''' </summary>
    Dim calcTargetArea As Boolean = True
    Dim currentTargetArea As Double

    ''' <summary>
    ''' Check distance at which the current benchmark was taken; if a later check has a different
    ''' distance, a new benchmark is forced.
    ''' </summary>
    Dim currentSightDistance As Double
    Dim firstOne As Boolean = True

    ''' <summary>
    ''' Set during a run so dgvResults_SelectionChanged ignores the selection changes caused by
    ''' adding rows, and the camera is not moved mid-run.
    ''' </summary>
    Dim checkInProgress As Boolean = False
    Dim checkLength As Double = 0
    ''' <summary>
    ''' Sight angle at which the current benchmark was taken; it is also updated by every
    ''' setPosition call.
    ''' </summary>
    Dim checkAngle As Double = 0
    ''' <summary>
    ''' During a run this button reads "Cancel"; either way it removes the target, ends object
    ''' selection on the visualisation form and closes the form.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        BELVETECPlanarSightCheck.removeTarget(BELVETECVisualisation.visform.eyeVisualisation, True)
        BELVETECVisualisation.visform.SelectingObject = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Scales button images and grid columns for DPI, applies translations, sizes the form from a
    ''' 566 x 817 base, and fills the sight table list.
    ''' </summary>
    Private Sub AJEBfrmVisPlanarSightCheck_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        modPublics.belvetecTrans.evaluateForm(Me)

        Me.Width = AJEBDPIScaling.ScaleValue(566)
        Me.Height = AJEBDPIScaling.ScaleValue(817)

        AJEBsightTableManager.populateSightTableList(Me.cboSightTables)
    End Sub

    Private Sub btnPerformCheck_Click(sender As Object, e As EventArgs) Handles btnPerformCheck.Click
        Try
            BELVETECVisualisation.visform.SelectingObject = True
            ' Snapshots for the selected table go in their own subfolder under the data folder,
            ' and old images there are removed below.
            Dim outDir As String = zdat.filePaths.datafolder & "Sight Distance Analysis/" & Me.cboSightTables.Text & "/"
            Me.Label4.Visible = False
            checkInProgress = False
            curIndex = -1
            calcTargetArea = True
            firstOne = True
            BELVETECPlanarSightCheck.calculatedPixelArea = 0
            BELVETECPlanarSightCheck.bitmapWidth = BELVETECVisualisation.visform.eyeVisualisation.Width
            BELVETECPlanarSightCheck.bitmapHeight = BELVETECVisualisation.visform.eyeVisualisation.Height
            Me.chkFilter.Checked = False
            Me.chkFilter.Visible = False
            Me.txtFilterAmount.Visible = False

            ' setPosition appends a chainage here on every call, so the list is cleared before a
            ' new run.
            BELVETECPlanarSightCheck.writeData.Clear()

            BELVETECPlanarSightCheck.range1.Clear()
            BELVETECPlanarSightCheck.range2.Clear()
            BELVETECPlanarSightCheck.range3.Clear()
            BELVETECPlanarSightCheck.range4.Clear()
            BELVETECPlanarSightCheck.range5.Clear()
            BELVETECPlanarSightCheck.range6.Clear()
            BELVETECPlanarSightCheck.range7.Clear()

            ' Wrapped separately so that failing to delete old images does not stop the run.
            Try
                BELVETECPlanarSightCheck.removeImages(outDir)
            Catch ex As Exception

            End Try
            ' Labels, coordinate icon, toolbar, view cube and status strip are hidden so they are
            ' not in the viewport while snapshots are taken; the catch below and the final tick
            ' restore them from BELVETECVisSettings.
            BELVETECPlanarSightCheck.setLabelVisibility(BELVETECVisualisation.visform.eyeVisualisation, False)
            BELVETECVisualisation.visform.eyeVisualisation.ActiveViewport.CoordinateSystemIcon.Visible = False
            BELVETECVisualisation.visform.eyeVisualisation.ActiveViewport.ToolBar.Visible = False
            BELVETECVisualisation.visform.eyeVisualisation.ActiveViewport.ViewCubeIcon.Visible = False
            BELVETECVisualisation.visform.StatusStrip1.Visible = False
            BELVETECPlanarSightCheck.bitmapWidth = BELVETECVisualisation.visform.eyeVisualisation.Width()
            BELVETECPlanarSightCheck.bitmapHeight = BELVETECVisualisation.visform.eyeVisualisation.Height()

            lblStatus.Text = "Updating sight distance analysis..."

            Me.btnPerformCheck.Enabled = False

            Me.btnClose.Text = "Cancel"
            ' The table is looked up by the combo text and analysed before its sightCheck list is
            ' tested. The timer only starts if that list has entries.
            curSightTable = AJEBsightTableManager.returnSightTable(Me.cboSightTables.Text)
            curSightTable.analyse(BELVETECVisualisation.visform.eyeVisualisation, False)

            If curSightTable.sightCheck.Count > 0 Then
                checkInProgress = True
                BELVETECPlanarSightCheck.removeTarget(BELVETECVisualisation.visform.eyeVisualisation, True)
                lblStatus.Text = "Starting planar analysis..."
                Me.dgvRangeResults.Rows.Clear()
                Me.dgvResults.Rows.Clear()
                BELVETECPlanarSightCheck.outputDirectory = outDir
                If IO.Directory.Exists(outDir) = False Then Call IO.Directory.CreateDirectory(outDir)
                ' The target colour is rebuilt from the ARGB parts of the colour button, and width
                ' and height are passed as entered text.
                planarCheck = New BELVETECPlanarSightCheck(curSightTable, Color.FromArgb(btnColour.BackColor.A, btnColour.BackColor.R, btnColour.BackColor.G, btnColour.BackColor.B), txtWidth.Text, txtHeight.Text, BELVETECVisualisation.visform.eyeVisualisation)

                AJEBclsVisTrees.RegenTrees(BELVETECVisualisation.visform.eyeVisualisation, True)

                ' Recording mode is set and animation stopped before the timer starts, and both
                ' are reversed on the last tick.
                BELVETECVisualisation.visform.recordingVideo = True
                BELVETECVisualisation.visform.stopAnimation()
                checkTimer.Enabled = True
                checkTimer.Start()
            End If
        Catch ex As Exception
            ' On any failure, overlays and labels hidden above are restored so the viewport is not
            ' left stripped.
            BELVETECVisualisation.visform.SelectingObject = False
            BELVETECPlanarSightCheck.setLabelVisibility(BELVETECVisualisation.visform.eyeVisualisation, True)
            BELVETECVisualisation.visform.eyeVisualisation.ActiveViewport.CoordinateSystemIcon.Visible = BELVETECVisSettings.ShowCoordIcon
            BELVETECVisualisation.visform.eyeVisualisation.ActiveViewport.ToolBar.Visible = BELVETECVisSettings.ShowToolbar
            BELVETECVisualisation.visform.eyeVisualisation.ActiveViewport.ViewCubeIcon.Visible = BELVETECVisSettings.ShowViewCube
            BELVETECVisualisation.visform.StatusStrip1.Visible = True
        End Try
    End Sub
    ''' <summary>
    ''' Handles one step per tick. Any exception is swallowed, and because curIndex was already
    ''' advanced, the next tick moves on to the following check.
    ''' </summary>
    Private Sub checkTimer_Tick(sender As Object, e As EventArgs) Handles checkTimer.Tick
        Try
            BELVETECPlanarSightCheck.curWriteData = ""

            Me.curIndex = curIndex + 1
            ' Past the last check: stop recording and the timer, restore overlays, build the range
            ' grid and enable the export and filter controls.
            If curIndex > curSightTable.sightCheck.Count - 1 Then
                BELVETECVisualisation.visform.recordingVideo = False
                BELVETECVisualisation.visform.stopAnimation()
                checkTimer.Stop()
                BELVETECPlanarSightCheck.setLabelVisibility(BELVETECVisualisation.visform.eyeVisualisation, True)
                BELVETECVisualisation.visform.eyeVisualisation.ActiveViewport.CoordinateSystemIcon.Visible = BELVETECVisSettings.ShowCoordIcon
                BELVETECVisualisation.visform.eyeVisualisation.ActiveViewport.ToolBar.Visible = BELVETECVisSettings.ShowToolbar
                BELVETECVisualisation.visform.eyeVisualisation.ActiveViewport.ViewCubeIcon.Visible = BELVETECVisSettings.ShowViewCube
                BELVETECVisualisation.visform.StatusStrip1.Visible = True
                Me.planarCheck.createRanges(Me.dgvRangeResults)
                Me.btnPerformCheck.Enabled = True
                lblStatus.Text = "Analysis completed."
                BELVETECVisualisation.visform.SelectingObject = False
                Me.btnHTMLExport.Visible = True

                Me.btnClose.Text = "Close"
                Me.chkFilter.Visible = True
                Me.txtFilterAmount.Visible = True
                checkInProgress = False
            Else
                ' Benchmark pass. An invalid check gets a grey row with dashes and no snapshot,
                ' and calcTargetArea stays True so the next valid check also starts with a
                ' benchmark.
                If calcTargetArea = True Then
                    If curSightTable.sightCheck.Item(curIndex).NotValid = True Then

                        Me.dgvResults.Rows.Add("Blank")
                        Dim row = Me.dgvResults.Rows(Me.dgvResults.Rows.Count - 1)

                        row.Cells(0).Value = curSightTable.sightCheck.Item(curIndex).Chainage
                        row.Cells(1).Value = "-"
                        row.Cells(2).Value = "-"
                        row.DefaultCellStyle.BackColor = Color.LightGray

                    Else
                        lblStatus.Text = "Calculating benchmark..."
                        ' The flag is cleared and the distance stored so the measurement passes
                        ' that follow can tell whether this benchmark still applies.
                        calcTargetArea = False
                        currentSightDistance = curSightTable.sightCheck.Item(curIndex).ActualCheckDistance

                        ' Positioned without a bounding update, which is done explicitly after the
                        ' view is updated and refreshed. The snapshot is taken with the benchmark
                        ' flag set to True.
                        setPosition(False)
                        BELVETECVisualisation.visform.eyeVisualisation.Update()
                        BELVETECVisualisation.visform.eyeVisualisation.Refresh()

                        AJEBclsVisTrees.UpdateTargetBounding(BELVETECVisualisation.visform.eyeVisualisation)
                        BELVETECVisAVI.TakeSnapShot(BELVETECVisualisation.visform.eyeVisualisation, True, curSightTable.sightCheck.Item(curIndex), True)

                        ' The pixel area left by the benchmark snapshot is stored on the check as
                        ' its 100% reference.
                        curSightTable.sightCheck.Item(curIndex).totalPixelArea = BELVETECPlanarSightCheck.calculatedPixelArea
                        BELVETECVisualisation.visform.eyeVisualisation.Refresh()
                        BELVETECVisualisation.visform.eyeVisualisation.Update()
                        ' Stepped back so the next tick re-enters this index in the measurement
                        ' branch.
                        curIndex = curIndex - 1
                    End If
                Else
                    Dim getImage As Boolean = True
                    If curSightTable.sightCheck.Item(curIndex).NotValid = False Then
                        lblStatus.Text = "Calculating chainage " & curSightTable.sightCheck.Item(curIndex).Chainage & "..."

                        Dim currentAngle As Double = BELVETECUtilities.returnAngleBetweenPoints(curSightTable.sightCheck.Item(curIndex).StartPoint, curSightTable.sightCheck.Item(curIndex).EndPoint)
                        Dim deltaAngle As Double = currentAngle - checkAngle
                        ' The benchmark is stale if the angle moved by more than 0.1 or the
                        ' distance changed. For example, with a benchmark at 45.0, a check at
                        ' 45.05 reuses it, while one at 45.2 re-benchmarks: no row is added, and
                        ' the same index runs again with calcTargetArea set.
                        If Math.Abs(deltaAngle) > 0.1 Or currentSightDistance <> curSightTable.sightCheck.Item(curIndex).ActualCheckDistance Then
                            calcTargetArea = True
                            checkAngle = currentAngle
                            currentSightDistance = curSightTable.sightCheck.Item(curIndex).ActualCheckDistance
                            curIndex = curIndex - 1
                            getImage = False
                        Else
                            'position viewer
                            setPosition(False)
                            ' Copied before this check's snapshot, so it carries the value left in
                            ' calculatedPixelArea by earlier snapshots, not one from this
                            ' snapshot.
                            curSightTable.sightCheck.Item(curIndex).totalPixelArea = BELVETECPlanarSightCheck.calculatedPixelArea
                            BELVETECVisAVI.TakeSnapShot(BELVETECVisualisation.visform.eyeVisualisation, True, curSightTable.sightCheck.Item(curIndex), False)
                        End If
                    End If
                    If getImage = True Then
                        If curSightTable.sightCheck.Item(curIndex).NotValid = True Then
                            Me.dgvResults.Rows.Add("Blank")
                            Dim row = Me.dgvResults.Rows(Me.dgvResults.Rows.Count - 1)

                            row.Cells(0).Value = curSightTable.sightCheck.Item(curIndex).Chainage
                            row.Cells(1).Value = "-"
                            row.Cells(2).Value = "-"
                            row.DefaultCellStyle.BackColor = Color.LightGray
                        Else
                            ' Visible share is found pixels over benchmark area, for example 4500
                            ' / 6000 * 100 = 75.00 with no colour. Below 50 the row is pink and
                            ' above 90 it is green.
                            Dim percentageOpen As Double = curSightTable.sightCheck.Item(curIndex).totalPixelsFound / curSightTable.sightCheck.Item(curIndex).totalPixelArea * 100

                            Me.dgvResults.Rows.Add("Blank")
                            Dim row = Me.dgvResults.Rows(Me.dgvResults.Rows.Count - 1)

                            row.Cells(0).Value = curSightTable.sightCheck.Item(curIndex).Chainage
                            row.Cells(1).Value = curSightTable.sightCheck.Item(curIndex).ActualCheckDistance
                            row.Cells(2).Value = FormatNumber(percentageOpen, 2)
                            If percentageOpen < 50 Then row.DefaultCellStyle.BackColor = Color.LightPink
                            If percentageOpen > 90 Then row.DefaultCellStyle.BackColor = Color.LightGreen
                        End If

                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Places the target at the far segment end P1, lowered by the style's target height (for
    ''' example Z 10.5 with height 0.6 gives 9.9). It aims the camera from P0 toward P1, logs the
    ''' chainage and stores the sight angle in checkAngle. Any exception leaves the view as it was.
    ''' </summary>
    Private Sub setPosition(Optional updateSightDistanceBounding As Boolean = True)
        Try
            'set sight target location
            Dim locPoint = New devDept.Geometry.Point3D(curSightTable.sightCheck.Item(curIndex).mySegment.P1.X, curSightTable.sightCheck.Item(curIndex).mySegment.P1.Y, curSightTable.sightCheck.Item(curIndex).mySegment.P1.Z)
            locPoint.Z = locPoint.Z - curSightTable.sightCheck.Item(curIndex).Style.TargetHeight
            AJEBclsVisTrees.UpdateSightDistanceTargetPosition(locPoint, BELVETECVisualisation.visform.eyeVisualisation)

            ' set location of camera
            Dim viewPoint As devDept.Geometry.Point3D = curSightTable.sightCheck.Item(curIndex).mySegment.P0
            Dim pstafood As devDept.Geometry.Point3D = curSightTable.sightCheck.Item(curIndex).mySegment.P1
            BELVETECPlanarSightCheck.writeData.Add(curSightTable.sightCheck.Item(curIndex).Chainage)
            BELVETECVisAVI.setCameraLocation(BELVETECVisualisation.visform.eyeVisualisation, viewPoint, pstafood,
                                              True, True, True, 0)
            BELVETECVisualisation.visform.eyeVisualisation.Update()
            ' The benchmark pass passes False and updates the bounding itself after refreshing the
            ' view; row selection passes True.
            If updateSightDistanceBounding = True Then AJEBclsVisTrees.UpdateTargetBounding(BELVETECVisualisation.visform.eyeVisualisation)

            checkAngle = BELVETECUtilities.returnAngleBetweenPoints(curSightTable.sightCheck.Item(curIndex).StartPoint, curSightTable.sightCheck.Item(curIndex).EndPoint)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A cancelled dialog keeps the existing target colour.
    ''' </summary>
    Private Sub btnColour_Click(sender As Object, e As EventArgs) Handles btnColour.Click
        Try
            Dim result As DialogResult = ColorDialog1.ShowDialog()
            If result <> Windows.Forms.DialogResult.Cancel Then
                Me.btnColour.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Removes the target on every close path, including the title-bar close that bypasses
    ''' btnClose.
    ''' </summary>
    Private Sub AJEBfrmVisPlanarSightCheck_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        BELVETECPlanarSightCheck.removeTarget(BELVETECVisualisation.visform.eyeVisualisation, True)
    End Sub

    ''' <summary>
    ''' Outside a run, finds the check whose chainage equals the first selected row's first cell and
    ''' re-frames the view on it. If several match, the last one wins; if none match, curIndex keeps
    ''' its old value. With no selected row the lookup throws and is ignored.
    ''' </summary>
    Private Sub dgvResults_SelectionChanged(sender As Object, e As EventArgs) Handles dgvResults.SelectionChanged

        Try
            If checkInProgress = True Then Exit Sub
            For i = 0 To curSightTable.sightCheck.Count - 1
                If dgvResults.SelectedRows.Item(0).Cells(0).Value = curSightTable.sightCheck.Item(i).Chainage Then
                    curIndex = i
                End If
            Next
            setPosition(True)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sends the per-chainage results grid to the table viewer; the CSV, Button1 and Button2
    ''' handlers below do the same for CSV and the ranges grid.
    ''' </summary>
    Private Sub btnOutputTable1_Click(sender As Object, e As EventArgs) Handles btnOutputTable1.Click
        BELVETECUtilities.DataViewtoTable(Me.dgvResults, "Planar Sight Distance Report", Me)
    End Sub

    Private Sub btnExportCSV1_Click(sender As Object, e As EventArgs) Handles btnExportCSV1.Click
        BELVETECUtilities.DataViewtoCSV(Me.dgvResults)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        BELVETECUtilities.DataViewtoTable(Me.dgvRangeResults, "Planar Sight Distance Report Ranges", Me)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BELVETECUtilities.DataViewtoCSV(Me.dgvRangeResults)
    End Sub

    ''' <summary>
    ''' Results from another table no longer apply, so both grids are cleared and the export and
    ''' filter controls are hidden until a new run.
    ''' </summary>
    Private Sub cboSightTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSightTables.SelectedIndexChanged
        Try
            Me.dgvRangeResults.Rows.Clear()
            Me.dgvResults.Rows.Clear()
            Me.btnHTMLExport.Visible = False
            Me.chkFilter.Visible = False
            Me.txtFilterAmount.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnHTMLExport_Click(sender As Object, e As EventArgs) Handles btnHTMLExport.Click
        BELVETECPlanarSightCheck.outputHTML(Me)
    End Sub

    Private Sub dgvResults_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvResults.CellContentClick

    End Sub

    Private Sub chkFilter_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilter.CheckedChanged
        filterResultsDGV()
    End Sub

    ''' <summary>
    ''' Rebuilds the results grid from stored pixel counts, keeping valid checks at or below the
    ''' threshold. When the box is unchecked the threshold is 100, which shows every valid check.
    ''' Unlike the live run, invalid checks get no grey row. Text that does not convert to a number
    ''' throws before the grid is cleared, so the grid is left as it was.
    ''' </summary>
    Private Sub filterResultsDGV()
        Try
            Dim fAmount As Double = txtFilterAmount.Text
            If chkFilter.Checked = False Then fAmount = 100.0
            Me.dgvResults.Rows.Clear()
            For Each planarSight In curSightTable.sightCheck
                Dim percentageOpen As Double = planarSight.totalPixelsFound / planarSight.totalPixelArea * 100
                ' For example, with a threshold of 80, a check at 85% is hidden and one at 62% is
                ' shown.
                If planarSight.NotValid = False And percentageOpen <= fAmount Then
                    Me.dgvResults.Rows.Add("Blank")
                    Dim row = Me.dgvResults.Rows(Me.dgvResults.Rows.Count - 1)

                    row.Cells(0).Value = planarSight.Chainage
                    row.Cells(1).Value = planarSight.ActualCheckDistance
                    row.Cells(2).Value = FormatNumber(percentageOpen, 2)
                    If percentageOpen < 50 Then row.DefaultCellStyle.BackColor = Color.LightPink
                    If percentageOpen > 90 Then row.DefaultCellStyle.BackColor = Color.LightGreen
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Refilters on every keystroke, even when the filter box is unchecked.
    ''' </summary>
    Private Sub txtFilterAmount_TextChanged(sender As Object, e As EventArgs) Handles txtFilterAmount.TextChanged
        filterResultsDGV()
    End Sub

    Private Sub dgvResults_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgvResults.RowLeave

    End Sub

    Private Sub dgvRangeResults_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvRangeResults.CellContentClick

    End Sub
End Class
