' Handles survey string and cogo point editing on the main form. Ribbon buttons and context-menu
' items arm a pending command by setting the cmdPrompt text, `status` and `curStringCommand`. A
' later pick in computeMousePick or Model1_MouseUp completes that command by calling
' runStringCommand and returning `status` to normal. Point-editing buttons change the current cogo
' point, push that one point through updatePointsToCivil3D and call refreshSurvey. Every handler
' shares the form-level state `curPointGroup`, `curSurveyString`, `curCogoPoint`, `curCogoPoint2`,
' `status`, `curStringCommand` and `stringDisplay`.
Imports Autodesk.AutoCAD.EditorInput

Imports ardLibraries.BELVETECGeom
Imports System.Text.Json
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control
Imports Accord.MachineLearning
Imports accord.statistics
Imports end2endaiconcept

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole display from the group named in cboPointGroups. The group is looked up
    ''' and its line styles reloaded before CADUpdate runs. Point markers and labels go to this
    ''' form's Model1, while strings and the surface go to the string viewer's Model1.
    ''' `editedPoints` defaults to Nothing and is passed straight to CADUpdate.
    ''' </summary>
    Private Sub refreshSurvey_complete(Optional editedPoints As List(Of BELVETECCogoPoint) = Nothing)
        curPointGroup = returnPointGroup(cboPointGroups.Text)
        curPointGroup.reloadSurveyLineStyles()
        CADUpdate(True, editedPoints, False)
        setTurboMode()

        ' Orphaned points are cleared before the group's markers and labels are drawn into the
        ' same model.
        clearOrphanedPoints(Model1)
        drawCogoPointMarkers(Model1, curPointGroup.pointList)
        drawCogoPointLabels(Model1, curPointGroup.pointList)

        ' Every string in the group is flagged for redraw first, then drawSurveyStrings draws them
        ' into the string viewer.
        SetSurveyStringRedrawON(curPointGroup.surveyStringsList)
        drawSurveyStrings(curPointGroup.surveyStringsList, formManager.frmStringTheory.Model1, False)

        updateSurfaceDisplay(curPointGroup, formManager.frmStringTheory.Model1)
        updateCADPointAttributes(curPointGroup.pointList)
        ' The group's own update and the toolspace refresh run last, after all drawing is done.
        If Not curPointGroup Is Nothing Then
            curPointGroup.update(Nothing, True)
        End If
        LANTERIXApi.Utilities.updateToolspaces()
    End Sub
    Private Sub ribBtnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribBtnRefresh.Click
        refreshSurvey_complete()
        ' The aerial image is removed and added again only after the full refresh has finished.
        formManager.frmStringTheory.removeAerialImage()
        formManager.frmStringTheory.addAerialImage()
    End Sub

    ''' <summary>
    ''' Dispatches a pick of a string entity or a point label. Branch order matters. First, a string
    ''' pick while idle makes that string current. A string pick while awaitingStringSelect
    ''' completes the pending command using `curSurveyString2`. For matchCode, swapPointNumbers and
    ''' appendCode, a point pick supplies `curCogoPoint2`. Any other point pick becomes
    ''' `curCogoPoint`. Nothing happens while `loading` is set.
    ''' </summary>
    Private Sub computeMousePick(ByVal selEntity As Entity, ByVal selLabel As devDept.Eyeshot.Control.Labels.Label, ByVal type As Enums.entityType)
        If Not loading Then
            ' With all strings shown, every entity is switched back on, except during manual
            ' ordering, which keeps only the current string visible across repeated picks.
            If stringDisplay = Enums.stringDisplayStatus.allOn And Not curStringCommand = Enums.stringCommand.orderByManualSelect Then turnOnAllEntities(formManager.frmStringTheory.Model1)

            Dim selectPoint As Boolean = False, selectString As Boolean = False

            ' This branch excludes awaitingStringSelect, so the second string picked for a join
            ' never replaces the current string.
            If type = Enums.entityType.StringObject And Not selEntity Is Nothing And Not status = Enums.viewStatus.awaitingStringSelect Then
                ribPnlStringEdit.Visible = True
                ribPnlPointEdit.Visible = False
                Ribbon1.ActiveTab = ribPnlStringEdit
                If Not curSurveyString Is Nothing Then
                    ' changeCurrentString runs only when the picked string differs from the
                    ' current one, or when there is no current string.
                    If curSurveyString.GUID <> selEntity.EntityData Then
                        changeCurrentString(selEntity.EntityData, True)
                    End If
                Else
                    changeCurrentString(selEntity.EntityData, True)
                End If
                selectString = True
            End If

            ' Completes a pending string-select command, such as a join, with the picked string as
            ' the second operand, then leaves without reaching the point logic below.
            If type = Enums.entityType.StringObject And Not selEntity Is Nothing And status = Enums.viewStatus.awaitingStringSelect Then
                curSurveyString2 = returnString(selEntity.EntityData)
                runStringCommand()
                status = Enums.viewStatus.normal
                cmdPrompt.Text = ""
                Exit Sub
            End If

            ' These three blocks differ only in the command they test. They key on
            ' `curStringCommand` rather than `status`, fire on any point-label pick while that
            ' command is armed, and clear `curCogoPoint2` afterwards so a later pick cannot reuse
            ' it.
            If type = Enums.entityType.pointObject And Not selLabel Is Nothing And curStringCommand = Enums.stringCommand.matchCode Then
                curCogoPoint2 = returnPointGUID(selLabel.LabelData)
                selectPoint = True
                runStringCommand()
                status = Enums.viewStatus.normal
                cmdPrompt.Text = ""
                curCogoPoint2 = Nothing
                Exit Sub
            End If

            If type = Enums.entityType.pointObject And Not selLabel Is Nothing And curStringCommand = Enums.stringCommand.swapPointNumbers Then
                curCogoPoint2 = returnPointGUID(selLabel.LabelData)
                selectPoint = True
                runStringCommand()
                status = Enums.viewStatus.normal
                cmdPrompt.Text = ""
                curCogoPoint2 = Nothing
                Exit Sub
            End If

            If type = Enums.entityType.pointObject And Not selLabel Is Nothing And curStringCommand = Enums.stringCommand.appendCode Then
                curCogoPoint2 = returnPointGUID(selLabel.LabelData)
                selectPoint = True
                runStringCommand()
                status = Enums.viewStatus.normal
                cmdPrompt.Text = ""
                curCogoPoint2 = Nothing
                Exit Sub
            End If


            ' A general point pick always updates `curCogoPoint`. The ribbon switches to the
            ' point-edit tab only when no command is pending.
            If type = Enums.entityType.pointObject And Not selLabel Is Nothing Then
                If status = Enums.viewStatus.normal And curStringCommand = Enums.stringCommand.none Then
                    ribPnlStringEdit.Visible = False
                    ribPnlPointEdit.Visible = True
                    Ribbon1.ActiveTab = ribPnlPointEdit
                End If
                curCogoPoint = returnPointGUID(selLabel.LabelData)
                selectPoint = True
            End If

            If status = Enums.viewStatus.awaitingPointSelect Then
                If selectPoint Then
                    runStringCommand()
                    ' Manual ordering leaves before the reset at the end, so `status` stays
                    ' awaitingPointSelect and each further pick adds the next point.
                    If curStringCommand = Enums.stringCommand.orderByManualSelect Then
                        Exit Sub
                    Else
                        status = Enums.viewStatus.normal
                        cmdPrompt.Text = ""
                    End If

                Else
                    ' When no label was hit, the nearest point to the mouse location is found,
                    ' passing 10. If none is found, the pending command is dropped instead of run.
                    curCogoPoint = returnNearestPoint(curMouseLocation, formManager.frmStringTheory.Model1, 10)
                    If curCogoPoint Is Nothing Then
                        curStringCommand = Enums.stringCommand.none
                        cmdPrompt.Text = ""
                    Else
                        runStringCommand()
                        status = Enums.viewStatus.normal
                        cmdPrompt.Text = ""
                    End If

                End If
            End If
            ' Every path that reaches here ends with `status` set to normal, including a string
            ' pick that only changed the current string.
            status = Enums.viewStatus.normal
        End If
    End Sub

    ''' <summary>
    ''' A left click while awaitingXYSelect completes an XY-based command such as deleteSegment. A
    ''' right click while idle opens a context menu chosen by what lies under the cursor.
    ''' </summary>
    Private Sub Model1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Model1.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Left And status = Enums.viewStatus.awaitingXYSelect Then
            If stringDisplay = Enums.stringDisplayStatus.allOn Then turnOnAllEntities(formManager.frmStringTheory.Model1)

            ' Without a mouse location, `status` stays awaitingXYSelect, so the next left click
            ' tries again.
            If Not curMouseLocation Is Nothing Then
                curSelectedXY = New BELVETECGeom.point(curMouseLocation.X, curMouseLocation.Y)
                runStringCommand()
                status = Enums.viewStatus.normal
                cmdPrompt.Text = ""
            End If
        End If

        If e.Button = Windows.Forms.MouseButtons.Right And status = Enums.viewStatus.normal Then

            Dim selEntity As Entity = Nothing

            Dim entType As Enums.entityType
            ' `entType` is read after this call to choose the menu.
            viewerUtils.returnSelectedEntity(selEntity, entType, formManager.frmStringTheory.Model1)

            ' A string under the cursor gets ContextMenuStrip1. Anything else, including no
            ' entity, gets the point menu ContextMenuStrip2.
            If entType = Enums.entityType.StringObject Then
                Dim pnt As System.Drawing.Point = CType(sender, Control).PointToScreen(e.Location)
                ' The menu is not shown when either screen coordinate is zero.
                If (pnt.X <> 0) And (pnt.Y <> 0) Then ContextMenuStrip1.Show(pnt)
            Else
                Dim pnt As System.Drawing.Point = CType(sender, Control).PointToScreen(e.Location)
                If (pnt.X <> 0) And (pnt.Y <> 0) Then ContextMenuStrip2.Show(pnt)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each ordering button follows the same arming pattern. It prompts, hides every other string
    ''' when all are displayed, and waits for a starting point. computeMousePick then runs the
    ''' chosen ordering.
    ''' </summary>
    Private Sub ribBtnOrderByPointNumber_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribBtnOrderByPointNumber.Click
        If Not curSurveyString Is Nothing Then
            cmdPrompt.Text = "(Order by Point Number) Select starting Cogo Point: "

            cmdPrompt.BringToFront()
            If stringDisplay = Enums.stringDisplayStatus.allOn Then turnOffAllStringsExcept(curSurveyString.GUID, formManager.frmStringTheory.Model1)
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.orderByPointNumber
        End If
    End Sub

    Private Sub ribBtnOrderByDistanceToNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribBtnOrderByDistanceToNext.Click
        If Not curSurveyString Is Nothing Then
            cmdPrompt.Text = "(Order by Distance To Next) Select starting Cogo Point: "

            cmdPrompt.BringToFront()
            If stringDisplay = Enums.stringDisplayStatus.allOn Then turnOffAllStringsExcept(curSurveyString.GUID, formManager.frmStringTheory.Model1)
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.orderByDistanceToNext
        End If
    End Sub

    Private Sub ribBtnOrderByManualSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribBtnOrderByManualSelect.Click
        If Not curSurveyString Is Nothing Then
            ' The prompt shows `pointSelectIndex`, the number of the point expected next in manual
            ' ordering.
            cmdPrompt.Text = "(Order by Manual Select) Select Cogo Point " & pointSelectIndex & " (ESC to finish): "

            cmdPrompt.BringToFront()
            If stringDisplay = Enums.stringDisplayStatus.allOn Then turnOffAllStringsExcept(curSurveyString.GUID, formManager.frmStringTheory.Model1)
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.orderByManualSelect
        End If
    End Sub

    Private Sub ribBtnAISolver_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribBtnAISolver.Click
        If Not curSurveyString Is Nothing Then
            cmdPrompt.Text = "(AI Solver) Select starting Cogo Point: "

            cmdPrompt.BringToFront()
            If stringDisplay = Enums.stringDisplayStatus.allOn Then turnOffAllStringsExcept(curSurveyString.GUID, formManager.frmStringTheory.Model1)
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.aiSolver
        End If
    End Sub

    ''' <summary>
    ''' Restores the current string's point-number order, using `curCogoPoint`, and redraws it. It
    ''' then reports statistics computed by an AIString built with 0 and False. A 12-point string of
    ''' code EP gives a status such as "EP: Points: 12 Length: 34.56 Intersections: 0", with the
    ''' length formatted to two decimals.
    ''' </summary>
    Private Sub ribBtnReset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribBtnReset.Click
        If Not curSurveyString Is Nothing Then
            orderByPointNumberReset(curSurveyString, curCogoPoint)
            Dim curGUID As String = curSurveyString.GUID
            redrawString(curGUID, formManager.frmStringTheory.Model1)

            Dim ais As New AIString(curSurveyString.PointList, 0, False)
            lblStatus.Text = curSurveyString.Code & ": Points: " & curSurveyString.PointList.Count & " Length: " & FormatNumber(ais.stringLength, 2) & " Intersections: " & ais.intersectionCount

            ' Re-selecting the string and clearing `curStringCommand` leaves no ordering command
            ' armed after the reset.
            changeCurrentString(curSurveyString.GUID, True)
            curStringCommand = Enums.stringCommand.none
        End If
    End Sub
    Private Sub ribBtnCrossingBreaklinesReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribBtnCrossingBreaklinesReport.Click
        Dim frmCB As New frmCrossingBreaklines
        ' The report opens modeless, so the editor stays usable while it is open.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frmCB)
    End Sub

    ''' <summary>
    ''' Column 0 of the selected row holds the key passed to returnPoint. The zoom target subtracts
    ''' the form's offsets: X 1000.5 with `xTransform` 1000 zooms to 0.5. Both lookup and zoom
    ''' failures are swallowed, so a bad row leaves the view unchanged.
    ''' </summary>
    Private Sub dgvPoints_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvPoints.SelectionChanged
        Try
            If dgvPoints.SelectedRows.Count > 0 And loading = False Then
                Dim selRow As DataGridViewRow = dgvPoints.SelectedRows(0)
                curCogoPoint = BELVETECCogoPointManager.returnPoint(selRow.Cells(0).Value)
                Try
                    viewerUtils.zoomToPoint(New BELVETECGeom.point(curCogoPoint.pointDetails.X - xTransform, curCogoPoint.pointDetails.Y - yTransform), formManager.frmStringTheory.Model1)
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deleting a segment waits for a plain XY click rather than a label pick, and Model1_MouseUp
    ''' completes it.
    ''' </summary>
    Private Sub ribBtnDeleteSegment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribBtnDeleteSegment.Click
        If Not curSurveyString Is Nothing Then
            cmdPrompt.Text = "(Delete segment) Select segment to delete: "
            cmdPrompt.BringToFront()
            If stringDisplay = Enums.stringDisplayStatus.allOn Then turnOffAllStringsExcept(curSurveyString.GUID, formManager.frmStringTheory.Model1)
            status = Enums.viewStatus.awaitingXYSelect
            curStringCommand = Enums.stringCommand.deleteSegment
        End If
    End Sub

    Private Sub ribBtnSplitByDistance_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ribBtnSplitByDistance.Click
        If Not curSurveyString Is Nothing Then
            Dim frmSBD As New frmSplitByDistance(curSurveyString)
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmSBD)
            ' The split runs only when the dialog was not cancelled and its text is numeric. After
            ' splitting, the string's points are pushed to the group, then the display and strings
            ' grid are rebuilt.
            If frmSBD.cancelled = False Then
                If IsNumeric(frmSBD.txtSplitDistance.Text) Then
                    splitByDistance(curSurveyString, frmSBD.txtSplitDistance.Text)
                    If Not curPointGroup Is Nothing Then curPointGroup.updatePointsToCivil3D(curSurveyString.PointList)
                    refreshSurvey_complete()
                    refreshSurveyStringsDGV()
                    lblStatus.Text = ""
                    curStringCommand = Enums.stringCommand.none
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the point menu at the bottom-right corner of the current cell, in grid coordinates. A
    ''' cell at X 100, Y 40, 80 wide and 20 high puts the menu at (180, 60).
    ''' </summary>
    Private Sub dgvPoints_CellMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgvPoints.CellMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right And dgvPoints.SelectedRows.Count > 0 Then
            Dim currentCell As DataGridViewCell = TryCast(sender, DataGridView).CurrentCell

            Dim cellRect As Rectangle = currentCell.DataGridView.GetCellDisplayRectangle(currentCell.ColumnIndex, currentCell.RowIndex, False)

            Dim p As New System.Drawing.Point(cellRect.X + cellRect.Width, cellRect.Y + cellRect.Height)
            ContextMenuStrip2.Show(currentCell.DataGridView, p)
        End If
    End Sub

    ''' <summary>
    ''' Colours each strings-grid row light blue when its string self-intersects and white
    ''' otherwise. Rows are matched by code in column 0, so every row sharing a code gets that
    ''' string's colour. Every string is checked against every row, and any error stops the pass
    ''' silently.
    ''' </summary>
    Public Sub updateStringSelfIntersectCheck()
        Try
            For Each igSurveyString As BELVETECSurveyString In curPointGroup.surveyStringsList
                Dim ais As New AIString(igSurveyString.PointList, 0, False)
                For Each stringRow As DataGridViewRow In dgvStrings.Rows
                    If stringRow.Cells(0).Value = igSurveyString.Code Then
                        If ais.intersectionCount > 0 Then
                            stringRow.DefaultCellStyle.BackColor = Color.LightBlue
                        Else
                            stringRow.DefaultCellStyle.BackColor = Color.White
                        End If
                    End If
                Next
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Arms a join. With `curStringCommand` set to none, the next string pick goes to the
    ''' awaitingStringSelect branch of computeMousePick, which runs the command on
    ''' `curSurveyString2`. ribBtnJoinStrings does the same.
    ''' </summary>
    Private Sub JoinStringsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles JoinStringsToolStripMenuItem.Click
        If Not curSurveyString Is Nothing Then
            cmdPrompt.Text = "(Join Survey Strings) Select Survey String: "

            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingStringSelect
            curStringCommand = Enums.stringCommand.none
        End If
    End Sub

    ''' <summary>
    ''' Arms joinStringsCreate by waiting for a point pick. ribBtnJoinStringsCreate does the same.
    ''' </summary>
    Private Sub CreateStringBetweenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateStringBetweenToolStripMenuItem.Click
        If Not curSurveyString Is Nothing Then
            cmdPrompt.Text = "(Join Survey Strings) Select Cogo Point: "
            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.joinStringsCreate
        End If
    End Sub

    Private Sub ribBtnJoinStrings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribBtnJoinStrings.Click
        If Not curSurveyString Is Nothing Then
            cmdPrompt.Text = "(Join Survey Strings) Select Survey String: "
            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingStringSelect
            curStringCommand = Enums.stringCommand.none
        End If
    End Sub

    Private Sub ribBtnJoinStringsCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ribBtnJoinStringsCreate.Click
        If Not curSurveyString Is Nothing Then
            cmdPrompt.Text = "(Join Survey Strings) Select Cogo Point: "
            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.joinStringsCreate
        End If
    End Sub

    ''' <summary>
    ''' Writes the dialog's text into `pointNumber` and mirrors it into the "Point Number" property.
    ''' It then pushes only this point and refreshes with True for the last argument.
    ''' ribBtnPointNumber is identical.
    ''' </summary>
    Private Sub RenumberPointsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenumberPointsToolStripMenuItem.Click
        If Not curCogoPoint Is Nothing Then
            Dim igPoint As BELVETECCogoPoint = returnPointGUID(curCogoPoint.GUID)

            Dim frmEPN As New frmEditPointNumber(igPoint.pointNumber)
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmEPN)
            igPoint.pointNumber = frmEPN.txtPointNumber.Text
            igPoint.setPropertyValue("Point Number", igPoint.pointNumber)
            curCogoPoint = igPoint
            Dim sendToRefresh As New List(Of BELVETECCogoPoint)({curCogoPoint})
            If Not curPointGroup Is Nothing Then curPointGroup.updatePointsToCivil3D(sendToRefresh)
            refreshSurvey(True, sendToRefresh, True)
        End If

    End Sub

    ''' <summary>
    ''' Arms matchCode. The point picked next becomes `curCogoPoint2` in computeMousePick, the point
    ''' whose code is adopted.
    ''' </summary>
    Private Sub MatchCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MatchCodeToolStripMenuItem.Click
        If Not curCogoPoint Is Nothing Then
            cmdPrompt.Text = "(Match Code) Select Cogo Point to adopt code from: "
            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.matchCode
        End If
    End Sub

    ''' <summary>
    ''' Arms swapPointNumbers. The point picked next becomes `curCogoPoint2`, the point whose number
    ''' is adopted.
    ''' </summary>
    Private Sub SwapPointNumbersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SwapPointNumbersToolStripMenuItem.Click
        If Not curCogoPoint Is Nothing Then
            cmdPrompt.Text = "(Swap Point Numbers) Select Cogo Point to adopt number from: "
            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.swapPointNumbers
        End If
    End Sub
    ''' <summary>
    ''' Both surface checkboxes store the setting and redraw only the surface.
    ''' </summary>
    Private Sub ribChkShowTriangles_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowTriangles.CheckBoxCheckChanged
        viewerSettings.showTriangles = ribChkShowTriangles.Checked
        updateSurfaceDisplay(curPointGroup, formManager.frmStringTheory.Model1)
    End Sub

    Private Sub ribChkShowContours_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowContours.CheckBoxCheckChanged
        viewerSettings.showContours = ribChkShowContours.Checked
        updateSurfaceDisplay(curPointGroup, formManager.frmStringTheory.Model1)
    End Sub

    ''' <summary>
    ''' Prefills the dialog with the point's four codes and applies the edits only when `applied` is
    ''' set. The combined code starts with the first code and appends each later non-empty code
    ''' after one space. An empty code is skipped without stopping the later ones, so "EP", "",
    ''' "B1", "" gives "EP B1".
    ''' </summary>
    Private Sub ribBtnEditCode_Click(sender As Object, e As EventArgs) Handles ribBtnEditCode.Click
        If Not curCogoPoint Is Nothing Then
            Dim igPoint As BELVETECCogoPoint = returnPointGUID(curCogoPoint.GUID)

            Dim frmEC As New frmEditCode(curCogoPoint)
            frmEC.Text = "Edit Code (" & igPoint.pointNumber & ")"
            frmEC.txtCode1.Text = igPoint.firstCode
            frmEC.txtCode2.Text = igPoint.secondCode
            frmEC.txtCode3.Text = igPoint.thirdCode
            frmEC.txtCode4.Text = igPoint.fourthCode

            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmEC)
            If frmEC.applied = True Then
                igPoint.firstCode = frmEC.txtCode1.Text
                igPoint.secondCode = frmEC.txtCode2.Text
                igPoint.thirdCode = frmEC.txtCode3.Text
                igPoint.fourthCode = frmEC.txtCode4.Text

                igPoint.pointDetails.code = igPoint.firstCode
                If Not igPoint.secondCode = "" Then igPoint.pointDetails.code &= " " & igPoint.secondCode
                If Not igPoint.thirdCode = "" Then igPoint.pointDetails.code &= " " & igPoint.thirdCode
                If Not igPoint.fourthCode = "" Then igPoint.pointDetails.code &= " " & igPoint.fourthCode
                ' `codeString` mirrors the combined code. When the point has a code format, that
                ' format then re-derives the point's property values from the combined code.
                igPoint.codeString = igPoint.pointDetails.code

                If Not igPoint.codeFormat Is Nothing Then
                    igPoint.codeFormat.setPropertyValuesFromCode(igPoint.pointDetails.code, igPoint)
                End If

                curCogoPoint = igPoint

                Dim sendToRefresh As New List(Of BELVETECCogoPoint)({curCogoPoint})
                If Not curPointGroup Is Nothing Then curPointGroup.updatePointsToCivil3D(sendToRefresh)
                ' The last refreshSurvey argument is False here but True after renumbering.
                refreshSurvey(True, sendToRefresh, False)


            End If

        End If
    End Sub

    Private Sub ribBtnPointNumber_Click(sender As Object, e As EventArgs) Handles ribBtnPointNumber.Click
        If Not curCogoPoint Is Nothing Then
            Dim igPoint As BELVETECCogoPoint = returnPointGUID(curCogoPoint.GUID)

            Dim frmEPN As New frmEditPointNumber(igPoint.pointNumber)
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmEPN)
            igPoint.pointNumber = frmEPN.txtPointNumber.Text
            igPoint.setPropertyValue("Point Number", igPoint.pointNumber)
            curCogoPoint = igPoint
            Dim sendToRefresh As New List(Of BELVETECCogoPoint)({curCogoPoint})
            If Not curPointGroup Is Nothing Then curPointGroup.updatePointsToCivil3D(sendToRefresh)
            refreshSurvey(True, sendToRefresh, True)
        End If
    End Sub

    ''' <summary>
    ''' Same arming as the MatchCode menu item.
    ''' </summary>
    Private Sub btnBtnMatchCode_Click(sender As Object, e As EventArgs) Handles btnBtnMatchCode.Click
        If Not curCogoPoint Is Nothing Then
            cmdPrompt.Text = "(Match Code) Select Cogo Point to adopt code from: "
            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.matchCode
        End If
    End Sub

    ''' <summary>
    ''' Same arming as the SwapPointNumbers menu item.
    ''' </summary>
    Private Sub ribbtnSwapNumbers_Click(sender As Object, e As EventArgs) Handles ribbtnSwapNumbers.Click
        If Not curCogoPoint Is Nothing Then
            cmdPrompt.Text = "(Swap Point Numbers) Select Cogo Point to adopt number from: "
            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.swapPointNumbers
        End If
    End Sub

    ''' <summary>
    ''' Adds the arc parameter to the current point, pushes only that point and refreshes with False
    ''' as the first argument. The line, rectangle, close and surface-exclude buttons below follow
    ''' the same sequence with their own parameter.
    ''' </summary>
    Private Sub ribBtnArc_Click(sender As Object, e As EventArgs) Handles ribBtnArc.Click
        If Not curCogoPoint Is Nothing Then

            BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.arc)
            Dim sendToRefresh As New List(Of BELVETECCogoPoint)({curCogoPoint})
            If Not curPointGroup Is Nothing Then curPointGroup.updatePointsToCivil3D(sendToRefresh)
            refreshSurvey(False, sendToRefresh, True)
        End If
    End Sub

    Private Sub ribBtnLine_Click(sender As Object, e As EventArgs) Handles ribBtnLine.Click
        If Not curCogoPoint Is Nothing Then
            BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.line)
            Dim sendToRefresh As New List(Of BELVETECCogoPoint)({curCogoPoint})
            If Not curPointGroup Is Nothing Then curPointGroup.updatePointsToCivil3D(sendToRefresh)
            refreshSurvey(False, sendToRefresh, True)
        End If
    End Sub

    Private Sub ribBtnRectangle_Click(sender As Object, e As EventArgs) Handles ribBtnRectangle.Click
        If Not curCogoPoint Is Nothing Then
            BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.rectangle)
            Dim sendToRefresh As New List(Of BELVETECCogoPoint)({curCogoPoint})
            If Not curPointGroup Is Nothing Then curPointGroup.updatePointsToCivil3D(sendToRefresh)
            refreshSurvey(False, sendToRefresh, True)
        End If
    End Sub

    Private Sub ribBtnClose_Click(sender As Object, e As EventArgs) Handles ribBtnClose.Click
        If Not curCogoPoint Is Nothing Then
            BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.closedString)
            Dim sendToRefresh As New List(Of BELVETECCogoPoint)({curCogoPoint})
            If Not curPointGroup Is Nothing Then curPointGroup.updatePointsToCivil3D(sendToRefresh)
            refreshSurvey(False, sendToRefresh, True)
        End If
    End Sub

    Private Sub ribBtnSurfaceExclude_Click(sender As Object, e As EventArgs) Handles ribBtnSurfaceExclude.Click
        If Not curCogoPoint Is Nothing Then
            BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.surfaceExclude)
            Dim sendToRefresh As New List(Of BELVETECCogoPoint)({curCogoPoint})
            If Not curPointGroup Is Nothing Then curPointGroup.updatePointsToCivil3D(sendToRefresh)
            refreshSurvey(False, sendToRefresh, True)
        End If
    End Sub

End Class
