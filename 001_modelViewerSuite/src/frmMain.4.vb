' Handles keyboard, mouse, menu and ribbon events for the string-editing viewer, turning user
' actions into changes on cogo points and survey strings and then redrawing the viewer. Most edit
' commands either arm a command by setting status and curStringCommand for a later pick, or change
' a point's parameters or codes directly. Direct edits push the changed points back with
' updatePointsToCivil3D and then call refreshSurvey. refreshSurvey is the shared redraw-and-save
' path. While it runs, the loading flag is raised, and the event handlers that check it return
' early.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports LANTERIXCommon
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports Label = devDept.Eyeshot.Entities.Label
Imports Point3D = devDept.Geometry.Point3D
Imports Triangle3D = devDept.Eyeshot.Entities.Triangle3D

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Escape does anything here. It cancels whatever command is armed and returns the viewer
    ''' to normal status. A manual-select ordering needs its own cleanup, because it keeps state
    ''' across several picks.
    ''' </summary>
    Private Sub keyDown(sender As Object, e As KeyEventArgs)
        If loading Then Exit Sub
        If e.KeyCode = Keys.Escape Then
            Model1.ActiveViewport.Labels.ClearSelection()
            Model1.ActionMode = actionType.None
            ' Cancelling a manual ordering discards the partial pick list and restarts numbering
            ' at 1, so the next manual ordering prompts for point 1 again. It then reselects the
            ' current string and refreshes only that string's points.
            If curStringCommand = Enums.stringCommand.orderByManualSelect Then
                pointSelectIndex = 1
                manualSelectPointList.Clear()
                updateManualOrderedStringDisplay(True)
                changeCurrentString(curSurveyString.GUID, True)
                status = Enums.viewStatus.normal
                curStringCommand = Enums.stringCommand.none
                cmdPrompt.Text = ""
                refreshSurvey(False, curSurveyString.PointList,)
            Else
                ' For any other command, this restores every string if all strings are meant to be
                ' visible, since commands that are armed isolate the current string. It also
                ' clears intersection warnings and the selection, and hides the edit ribbon
                ' panels.
                If stringDisplay = Enums.stringDisplayStatus.allOn Then draw.turnOnAllEntities(formManager.frmStringTheory.Model1)
                draw.clearWarningLabels(formManager.frmStringTheory.Model1)
                formManager.frmStringTheory.Model1.Entities.ClearSelection()
                ribPnlStringEdit.Visible = False
                ribPnlPointEdit.Visible = False
                status = Enums.viewStatus.normal
                curStringCommand = Enums.stringCommand.none
                lblStatus.Text = ""
                cmdPrompt.Text = ""
                draw.updateSurfaceDisplay(SurveyStringManager.curPointGroup, formManager.frmStringTheory.Model1)
            End If
        End If
    End Sub
    Private Sub Model1_KeyDown(sender As Object, e As KeyEventArgs) Handles Model1.KeyDown
        ' Modifiers must be exactly Control, so Ctrl+Shift+R does not trigger the full refresh.
        ' Every key, including Ctrl+R, is still passed on to keyDown afterwards.
        If e.Modifiers = Keys.Control Then
            If e.KeyCode = Keys.R Then
                refreshSurvey_complete(Nothing)
            End If
        End If
        keyDown(sender, e)
    End Sub

    Private Sub Model1_MouseMove(sender As Object, e As MouseEventArgs) Handles Model1.MouseMove
        If loading Then Exit Sub
        curMouseLocationScreen = e.Location
        Dim modelPoint As Point3D
        ' The cursor is projected onto the XY plane. If the view ray misses that plane, modelPoint
        ' stays Nothing and the coordinate label keeps its last value.
        Model1.ScreenToPlane(e.Location, devDept.Geometry.Plane.XY, modelPoint)
        If modelPoint IsNot Nothing Then
            ' The viewer holds coordinates relative to an offset, so the offset is added back to
            ' show real coordinates. For example, a model X of 12.5 with an xTransform of 500000
            ' is shown as 500,012.500.
            curMouseLocation.X = viewerSettings.xTransform + modelPoint.X
            curMouseLocation.Y = viewerSettings.yTransform + modelPoint.Y
            lblCoordinates.Text = FormatNumber(curMouseLocation.X, 3) & "," & FormatNumber(curMouseLocation.Y, 3) &
                                  "     (ZR: " & FormatNumber(curZoomLevel, 0) & ")"
        End If
    End Sub

    ''' <summary>
    ''' Only arms the command. It sets the prompt, hides the other strings when all are showing, and
    ''' sets status and curStringCommand. No reordering happens in this handler.
    ''' </summary>
    Private Sub OrderByPointNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrderByPointNumberToolStripMenuItem.Click
        If curSurveyString Is Nothing Then Exit Sub
        cmdPrompt.Text = "(Order by Point Number) Select starting Cogo Point: "
        cmdPrompt.BringToFront()
        If stringDisplay = Enums.stringDisplayStatus.allOn Then draw.turnOffAllStringsExcept(curSurveyString.GUID, formManager.frmStringTheory.Model1)
        status = Enums.viewStatus.awaitingPointSelect
        curStringCommand = Enums.stringCommand.orderByPointNumber
    End Sub

    Private Sub EditPointToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditPointToolStripMenuItem.Click
        If curCogoPoint Is Nothing Then Exit Sub
        ' The point is fetched again by GUID, so the dialog edits the instance held by the point
        ' manager. curCogoPoint is then pointed at that same instance.
        Dim curpoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curCogoPoint.GUID)
        Dim addPointForm As New AJEBfrmCogoPointEdit(curpoint)
        Application.ShowModalDialog(addPointForm)
        curCogoPoint = curpoint
        ' Only refreshes when the current group has a string survey table. The refresh updates all
        ' point groups but redraws labels and markers just for the edited point.
        If SurveyStringManager.curPointGroup IsNot Nothing AndAlso SurveyStringManager.curPointGroup.stringSurveyTable IsNot Nothing Then
            Dim editedPoints As New List(Of BELVETECCogoPoint) From {
                    curpoint
                }
            refreshSurvey(True, editedPoints,)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the string grid from the current point group, with one row per non-offset string
    ''' that has points. Strings with no points are not shown, and they are removed from the group.
    ''' </summary>
    Public Sub refreshSurveyStringsDGV()
        If loadingLists Then Exit Sub
        Dim badStringsList As New List(Of BELVETECSurveyString)
        ' The flag is held while the grid is rebuilt, so a nested call returns at once instead of
        ' clearing the rows halfway through.
        loadingLists = True
        dgvStrings.Rows.Clear()
        For Each curSString In SurveyStringManager.curPointGroup.surveyStringsList
            If curSString.PointList.Count = 0 Then badStringsList.Add(curSString)
            If curSString.IsOffsetString = False And curSString.PointList.Count > 0 Then
                dgvStrings.Rows.Add()
                Dim newrow As DataGridViewRow = dgvStrings.Rows(dgvStrings.RowCount - 1)
                newrow.Cells(0).Value = curSString.Code
                ' A string with any self-intersections gets a light blue row so it stands out in
                ' the list.
                Dim curAIString As New AIString(curSString.PointList, 0, False)
                If curAIString.intersectionCount > 0 Then newrow.DefaultCellStyle.BackColor = Color.LightBlue
            End If
        Next
        ' Empty strings are removed only after the loop ends. Removing them from surveyStringsList
        ' during the For Each over the same list would throw.
        For Each cursstring In badStringsList
            SurveyStringManager.curPointGroup.surveyStringsList.Remove(cursstring)
        Next
        loadingLists = False
        Exit Sub
    End Sub

    Private Sub updatePointTree()
    End Sub

    ''' <summary>
    ''' Runs the same drawing sequence as refreshSurvey: labels, markers, flagging strings that
    ''' contain the edited points, strings, then surface. It does not update point groups, does not
    ''' set loading and does not save points.
    ''' </summary>
    Public Sub updateDisplay(ByVal editedPoints As List(Of BELVETECCogoPoint))
        Call draw.drawCogoPointLabels(formManager.frmStringTheory.Model1, editedPoints)
        Call draw.drawCogoPointMarkers(formManager.frmStringTheory.Model1, editedPoints)
        Call SetSurveyStringRedrawWhenContainingPoints(editedPoints, SurveyStringManager.curPointGroup.surveyStringsList)
        draw.drawSurveyStrings(SurveyStringManager.curPointGroup.surveyStringsList, formManager.frmStringTheory.Model1, False)
        draw.updateSurfaceDisplay(SurveyStringManager.curPointGroup, formManager.frmStringTheory.Model1)
    End Sub

    ''' <summary>
    ''' Central refresh after an edit. The data is updated first, either through the live CAD path
    ''' or by updating point groups and auditing strings. Then the given points and any strings that
    ''' contain them are redrawn, the surface is redrawn, the toolspaces are updated and all points
    ''' are written to cogoPoints.dat.
    ''' </summary>
    Public Sub refreshSurvey(Optional ByVal updateAllPointGroups As Boolean = False, Optional ByRef editedPoints As List(Of BELVETECCogoPoint) = Nothing, Optional dontAuditStrings As Boolean = True)
        loading = True
        ' Live mode copies the edited points before CADUpdate runs. The drawing calls and
        ' updateCADPointAttributes then use that copy, and a Nothing argument becomes an empty
        ' list for them.
        If viewerSettings.liveCAD Then
            Dim liveupdatepoints As New List(Of BELVETECCogoPoint)
            If editedPoints IsNot Nothing Then liveupdatepoints.AddRange(editedPoints)
            SurveyStringManager.CADUpdate(False, editedPoints, dontAuditStrings)
            draw.drawCogoPointLabels(formManager.frmStringTheory.Model1, liveupdatepoints)
            draw.drawCogoPointMarkers(formManager.frmStringTheory.Model1, liveupdatepoints)
            Call SetSurveyStringRedrawWhenContainingPoints(liveupdatepoints, SurveyStringManager.curPointGroup.surveyStringsList)
            draw.drawSurveyStrings(SurveyStringManager.curPointGroup.surveyStringsList, formManager.frmStringTheory.Model1, False)
            draw.updateSurfaceDisplay(SurveyStringManager.curPointGroup, formManager.frmStringTheory.Model1)
            SurveyStringManager.updateCADPointAttributes(liveupdatepoints)
        Else
            If SurveyStringManager.curPointGroup IsNot Nothing Then
                ' When updateAllPointGroups is True, every group in pointGroupList is updated.
                ' Otherwise only the current group is updated. Either way, only the current
                ' group's strings are audited and drawn.
                If updateAllPointGroups Then
                    For Each curPointGroup In BELVETECCogoPointManager.pointGroupList
                        curPointGroup.update(Nothing, True)
                    Next
                Else
                    SurveyStringManager.curPointGroup.update(Nothing, True)
                End If
                SurveyStringManager.curPointGroup.auditSurveyStrings(SurveyStringManager.curPointGroup.stringSurveyTable, False)
                draw.drawCogoPointLabels(formManager.frmStringTheory.Model1, editedPoints)
                draw.drawCogoPointMarkers(formManager.frmStringTheory.Model1, editedPoints)
                Call SetSurveyStringRedrawWhenContainingPoints(editedPoints, SurveyStringManager.curPointGroup.surveyStringsList)
                draw.drawSurveyStrings(SurveyStringManager.curPointGroup.surveyStringsList, formManager.frmStringTheory.Model1, False)
                draw.updateSurfaceDisplay(SurveyStringManager.curPointGroup, formManager.frmStringTheory.Model1)
            End If
        End If
        setTurboMode()
        LANTERIXApi.Utilities.updateToolspaces()
        ' Saving happens on every refresh in both modes, so each edit is written to the data
        ' folder file straight away.
        BELVETECCogoPointManager.writePoints(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        loading = False
    End Sub

    ''' <summary>
    ''' Arms the distance-to-next ordering in the same way as the point-number ordering. It waits
    ''' for a starting point pick, with the other strings hidden when all are showing.
    ''' </summary>
    Private Sub OrderByDistanceToNextToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrderByDistanceToNextToolStripMenuItem.Click
        If curSurveyString Is Nothing Then Exit Sub
        cmdPrompt.Text = "(Order by Distance To Next) Select starting Cogo Point: "
        cmdPrompt.BringToFront()
        If stringDisplay = Enums.stringDisplayStatus.allOn Then draw.turnOffAllStringsExcept(curSurveyString.GUID, formManager.frmStringTheory.Model1)
        status = Enums.viewStatus.awaitingPointSelect
        curStringCommand = Enums.stringCommand.orderByDistanceToNext
    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        If curSurveyString Is Nothing Then Exit Sub
        ' Unlike the other ordering commands, reset runs at once on the current string and point.
        ' It then redraws the string and shows its point count, length to 2 decimals and
        ' intersection count.
        orderByPointNumberReset(curSurveyString, curCogoPoint)
        draw.redrawString(curSurveyString.GUID, formManager.frmStringTheory.Model1)
        Dim curstr As New AIString(curSurveyString.PointList, 0, False)
        lblStatus.Text = curSurveyString.Code & ": Points: " & curSurveyString.PointList.Count & " Length: " & FormatNumber(curstr.stringLength, 2) & " Intersections: " & curstr.intersectionCount
        changeCurrentString(curSurveyString.GUID, True)
        curStringCommand = Enums.stringCommand.none
    End Sub

    Private Sub OrderByManualSelectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrderByManualSelectToolStripMenuItem.Click
        If curSurveyString Is Nothing Then Exit Sub
        ' pointSelectIndex is shown in the prompt, so after an Escape cancel it reads point 1.
        cmdPrompt.Text = "(Order by Manual Select) Select Cogo Point " & pointSelectIndex & " (ESC to finish): "
        cmdPrompt.BringToFront()
        If stringDisplay = Enums.stringDisplayStatus.allOn Then draw.turnOffAllStringsExcept(curSurveyString.GUID, formManager.frmStringTheory.Model1)
        status = Enums.viewStatus.awaitingPointSelect
        curStringCommand = Enums.stringCommand.orderByManualSelect
    End Sub

    ''' <summary>
    ''' Collects the points where the current string crosses each other string in the current group,
    ''' matching by GUID so the string is not tested against itself. Warning labels are only added
    ''' when at least one crossing is found.
    ''' </summary>
    Private Sub ShowStringIntersectsAllStringsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowStringIntersectsAllStringsToolStripMenuItem.Click
        Dim allIntersectionPoints As New List(Of ardLibraries.BELVETECGeom.point)
        If curSurveyString IsNot Nothing Then
            For Each curstring As BELVETECSurveyString In SurveyStringManager.curPointGroup.surveyStringsList
                If curSurveyString.GUID <> curstring.GUID Then
                    allIntersectionPoints.AddRange(returnStringIntersections(curSurveyString, curstring))
                End If
            Next
        End If
        If allIntersectionPoints.Count > 0 Then draw.addWarningLabels(allIntersectionPoints, formManager.frmStringTheory.Model1, Enums.warningSymbolStyle.AllStringCross, True)
    End Sub

    ''' <summary>
    ''' Each parameter command follows the same sequence: tag the selected point, push it back
    ''' through the current group if there is one, then refresh with default arguments. The defaults
    ''' mean only the current group is updated and, in live mode, string auditing is skipped.
    ''' </summary>
    Private Sub AddArcToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddArcToolStripMenuItem.Click
        If curCogoPoint Is Nothing Then Exit Sub
        BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.arc)
        Dim updatepointlist As New List(Of BELVETECCogoPoint) From {curCogoPoint}
        If SurveyStringManager.curPointGroup IsNot Nothing Then
            SurveyStringManager.curPointGroup.updatePointsToCivil3D(updatepointlist)
        End If
        refreshSurvey(, updatepointlist)
    End Sub

    ''' <summary>
    ''' Clears the selected point's parameters instead of adding one, then pushes and refreshes in
    ''' the same way as the add commands.
    ''' </summary>
    Private Sub RemoveParameterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveParameterToolStripMenuItem.Click
        If curCogoPoint Is Nothing Then Exit Sub
        BELVETECCogoPointManager.pointParameters.clearPointParameter(curCogoPoint)
        Dim updatepointlist As New List(Of BELVETECCogoPoint) From {curCogoPoint}
        If SurveyStringManager.curPointGroup IsNot Nothing Then
            SurveyStringManager.curPointGroup.updatePointsToCivil3D(updatepointlist)
        End If
        refreshSurvey(, updatepointlist)
    End Sub

    ''' <summary>
    ''' Adds the line parameter to the selected point, using the same push-and-refresh sequence.
    ''' </summary>
    Private Sub AddLineToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddLineToolStripMenuItem.Click
        If curCogoPoint Is Nothing Then Exit Sub
        BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.line)
        Dim updatepointlist As New List(Of BELVETECCogoPoint) From {curCogoPoint}
        If SurveyStringManager.curPointGroup IsNot Nothing Then
            SurveyStringManager.curPointGroup.updatePointsToCivil3D(updatepointlist)
        End If
        refreshSurvey(, updatepointlist)
    End Sub

    ''' <summary>
    ''' Adds the rectangle parameter to the selected point, using the same push-and-refresh
    ''' sequence.
    ''' </summary>
    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        If curCogoPoint Is Nothing Then Exit Sub
        BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.rectangle)
        Dim updatepointlist As New List(Of BELVETECCogoPoint) From {curCogoPoint}
        If SurveyStringManager.curPointGroup IsNot Nothing Then
            SurveyStringManager.curPointGroup.updatePointsToCivil3D(updatepointlist)
        End If
        refreshSurvey(, updatepointlist)
    End Sub

    ''' <summary>
    ''' Adds the closed-string parameter to the selected point, using the same push-and-refresh
    ''' sequence.
    ''' </summary>
    Private Sub CloseStringToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseStringToolStripMenuItem.Click
        If curCogoPoint Is Nothing Then Exit Sub
        BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.closedString)
        Dim updatepointlist As New List(Of BELVETECCogoPoint) From {curCogoPoint}
        If SurveyStringManager.curPointGroup IsNot Nothing Then
            SurveyStringManager.curPointGroup.updatePointsToCivil3D(updatepointlist)
        End If
        refreshSurvey(, updatepointlist)
    End Sub

    ''' <summary>
    ''' Adds the surface-exclude parameter to the selected point, using the same push-and-refresh
    ''' sequence.
    ''' </summary>
    Private Sub SurfaceExcludeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SurfaceExcludeToolStripMenuItem.Click
        If curCogoPoint Is Nothing Then Exit Sub
        BELVETECCogoPointManager.pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.surfaceExclude)
        Dim updatepointlist As New List(Of BELVETECCogoPoint) From {curCogoPoint}
        If SurveyStringManager.curPointGroup IsNot Nothing Then
            SurveyStringManager.curPointGroup.updatePointsToCivil3D(updatepointlist)
        End If
        refreshSurvey(, updatepointlist)
    End Sub

    ''' <summary>
    ''' Edits the four code fields of the selected point. Nothing changes unless the dialog reports
    ''' applied.
    ''' </summary>
    Private Sub EditCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditCodeToolStripMenuItem.Click
        If curCogoPoint Is Nothing Then Exit Sub
        Dim curpoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curCogoPoint.GUID)
        Dim addPointForm As New frmEditCode(curCogoPoint)
        ' The dialog is built from curCogoPoint, but its title and text boxes are filled from the
        ' manager's instance, which also receives the edited values.
        addPointForm.Text = "Edit Code (" & curpoint.pointNumber & ")"
        addPointForm.txtCode1.Text = curpoint.firstCode
        addPointForm.txtCode2.Text = curpoint.secondCode
        addPointForm.txtCode3.Text = curpoint.thirdCode
        addPointForm.txtCode4.Text = curpoint.fourthCode
        Application.ShowModalDialog(addPointForm)
        If addPointForm.applied Then
            curpoint.firstCode = addPointForm.txtCode1.Text
            curpoint.secondCode = addPointForm.txtCode2.Text
            curpoint.thirdCode = addPointForm.txtCode3.Text
            curpoint.fourthCode = addPointForm.txtCode4.Text
            ' The full code starts as the first code, and each later non-empty code is appended
            ' after one space. For example, codes "KB", "", "ST" and "" give "KB ST".
            curpoint.pointDetails.code = curpoint.firstCode
            If curpoint.secondCode <> "" Then curpoint.pointDetails.code = curpoint.pointDetails.code & " " & curpoint.secondCode
            If curpoint.thirdCode <> "" Then curpoint.pointDetails.code = curpoint.pointDetails.code & " " & curpoint.thirdCode
            If curpoint.fourthCode <> "" Then curpoint.pointDetails.code = curpoint.pointDetails.code & " " & curpoint.fourthCode
            curpoint.codeString = curpoint.pointDetails.code
            ' When the point has a code format, property values are derived again from the new
            ' combined code.
            If curpoint.codeFormat IsNot Nothing Then
                curpoint.codeFormat.setPropertyValuesFromCode(curpoint.pointDetails.code, curpoint)
            End If
            curCogoPoint = curpoint
            Dim updatepointlist As New List(Of BELVETECCogoPoint) From {curCogoPoint}
            If SurveyStringManager.curPointGroup IsNot Nothing Then
                SurveyStringManager.curPointGroup.updatePointsToCivil3D(updatepointlist)
            End If
            ' Refreshes all point groups and passes dontAuditStrings as False, so in live mode the
            ' strings are audited. A code change can alter which strings the point belongs to.
            refreshSurvey(True, updatepointlist, False)
        End If
    End Sub

    Private Sub SplitBySegmentDistanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SplitBySegmentDistanceToolStripMenuItem.Click
        If curSurveyString Is Nothing Then Exit Sub
        Dim splitForm As New frmSplitByDistance(curSurveyString)
        Application.ShowModalDialog(splitForm)
        If splitForm.cancelled Then Exit Sub
        ' A cancelled dialog or a non-numeric distance leaves the string unchanged. The text is
        ' converted to a number implicitly when passed to splitByDistance.
        If Not IsNumeric(splitForm.txtSplitDistance.Text) Then Exit Sub
        splitByDistance(curSurveyString, splitForm.txtSplitDistance.Text)
        If SurveyStringManager.curPointGroup IsNot Nothing Then
            ' Every point of the split string is pushed back. A full refresh and a grid rebuild
            ' follow, because the split can change the strings in the group.
            SurveyStringManager.curPointGroup.updatePointsToCivil3D(curSurveyString.PointList)
        End If
        refreshSurvey_complete(Nothing)
        refreshSurveyStringsDGV()
        lblStatus.Text = ""
        curStringCommand = Enums.stringCommand.none
    End Sub

    Private Sub DeleteSegmentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSegmentToolStripMenuItem.Click
        If curSurveyString Is Nothing Then Exit Sub
        cmdPrompt.Text = "(Delete segment) Select segment to delete: "
        cmdPrompt.BringToFront()
        If stringDisplay = Enums.stringDisplayStatus.allOn Then draw.turnOffAllStringsExcept(curSurveyString.GUID, formManager.frmStringTheory.Model1)
        ' Unlike the ordering commands, this waits for a free XY pick (awaitingXYSelect) rather
        ' than a cogo point pick.
        status = Enums.viewStatus.awaitingXYSelect
        curStringCommand = Enums.stringCommand.deleteSegment
    End Sub

    ''' <summary>
    ''' Each label checkbox rebuilds the point display and then invalidates the viewer so it
    ''' repaints with the new label content.
    ''' </summary>
    Private Sub ribChkShowPointNumber_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowPointNumber.CheckBoxCheckChanged
        If loading Then Exit Sub
        updatePointDisplay()
        formManager.frmStringTheory.Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' Same as the point-number checkbox: rebuild the point display, then repaint.
    ''' </summary>
    Private Sub ribChkShowCode_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowCode.CheckBoxCheckChanged
        If loading Then Exit Sub
        updatePointDisplay()
        formManager.frmStringTheory.Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' Same as the point-number checkbox: rebuild the point display, then repaint.
    ''' </summary>
    Private Sub ribChkShowElevation_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowElevation.CheckBoxCheckChanged
        If loading Then Exit Sub
        updatePointDisplay()
        formManager.frmStringTheory.Model1.Invalidate()
    End Sub

    Private Sub ribcboTextHeight_TextBoxTextChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Both branches reset the display mode to all strings and set the button text to offer
    ''' single-string view. This keeps the toggle and the button in step.
    ''' </summary>
    Private Sub ribChkShowStrings_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowStrings.CheckBoxCheckChanged
        If loading Then Exit Sub
        viewerSettings.showStrings = ribChkShowStrings.Checked
        If viewerSettings.showStrings = False Then
            stringDisplay = Enums.stringDisplayStatus.allOn
            btnStringDisplay.Text = "Show Single String"
            ' With strings off, the markers and labels for all points in the group are redrawn, so
            ' the points stay visible without their strings.
            draw.turnOffAllStringsExcept("", formManager.frmStringTheory.Model1)
            draw.drawCogoPointMarkers(Model1, SurveyStringManager.curPointGroup.pointList)
            draw.drawCogoPointLabels(Model1, SurveyStringManager.curPointGroup.pointList)
            draw.updateSurfaceDisplay(SurveyStringManager.curPointGroup, formManager.frmStringTheory.Model1)
            Model1.Entities.Regen()
            Model1.Invalidate()
        Else
            stringDisplay = Enums.stringDisplayStatus.allOn
            btnStringDisplay.Text = "Show Single String"
            ' With strings on, every string is flagged for redraw before drawing, so the whole set
            ' is rebuilt rather than only strings marked as changed.
            SetSurveyStringRedrawON(SurveyStringManager.curPointGroup.surveyStringsList)
            draw.drawSurveyStrings(SurveyStringManager.curPointGroup.surveyStringsList, formManager.frmStringTheory.Model1, False)
            draw.updateSurfaceDisplay(SurveyStringManager.curPointGroup, formManager.frmStringTheory.Model1)
            Model1.Entities.Regen()
            Model1.Invalidate()
        End If
        ' The aerial image is removed and added again after either change.
        formManager.frmStringTheory.removeAerialImage()
        formManager.frmStringTheory.addAerialImage()
    End Sub

    Private Sub ribCboStringThickness_TextBoxTextChanged(sender As Object, e As EventArgs) Handles ribCboStringThickness.TextBoxTextChanged
        If loading Then Exit Sub
        ' Only the exact texts Thin, Standard and Thick change the setting. Any other text keeps
        ' the previous thickness but still triggers the redraw below.
        If ribCboStringThickness.TextBoxText = "Thin" Then viewerSettings.stringThickness = Enums.stringThickness.thin
        If ribCboStringThickness.TextBoxText = "Standard" Then viewerSettings.stringThickness = Enums.stringThickness.standard
        If ribCboStringThickness.TextBoxText = "Thick" Then viewerSettings.stringThickness = Enums.stringThickness.thick
        If viewerSettings.showStrings Then
            ' All strings are flagged for redraw so the new thickness applies to every string.
            ' When strings are hidden, only the setting is stored.
            SetSurveyStringRedrawON(SurveyStringManager.curPointGroup.surveyStringsList)
            draw.drawSurveyStrings(SurveyStringManager.curPointGroup.surveyStringsList, formManager.frmStringTheory.Model1, False)
            Model1.Entities.Regen()
            Model1.Invalidate()
        End If
    End Sub

    Private Sub ribChkLiveOutput_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkLiveOutput.CheckBoxCheckChanged
        If loading Then Exit Sub
        ' This flag decides which branch refreshSurvey takes on every later edit.
        viewerSettings.liveCAD = ribChkLiveOutput.Checked
    End Sub


    Private Sub setTurboMode()
        If SurveyStringManager.curPointGroup Is Nothing Then Exit Sub
        If SurveyStringManager.curPointGroup.pointList.Count > SurveyStringManager.Settings.PerformanceModePointCount Then
        Else
        End If
    End Sub



End Class
