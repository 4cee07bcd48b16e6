' Event handlers of the main viewer form that edit the survey strings and cogo points of the
' current point group, plus one bitmap helper. Most handlers work on the shared form fields
' curSurveyString, curPointGroup and curCogoPoint in the same order: change the data through
' StringCalc, pointParameters or BELVETECCogoPointManager, push the changed points back with
' updatePointsToCivil3D, then redraw through refreshSurvey and the grid and status updates.
' Commands that need a point pick, such as split and embed code, only set status and
' curStringCommand and wait. Model1_SelectionChanged turns a click on an entity or a label into a
' computeMousePick call. Dialog handlers open their forms through ShowModalDialog, which blocks
' until the form closes, and then refresh. FadeBitmap returns a see-through copy of a bitmap.
Imports System.Drawing.Imaging
Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports modelViewerSuite.Enums
Imports Autodesk.AutoCAD.ApplicationServices.Application
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'first point for single and double line commands:


    Private Sub btnMovePointUp_Click(sender As Object, e As EventArgs) Handles btnMovePointUp.Click

        ' Both a selected grid row and a current string are needed, because the grid rows mirror
        ' that string's points.
        If dgvPoints.SelectedRows.Count > 0 And curSurveyString IsNot Nothing Then

            Dim curRow As DataGridViewRow = dgvPoints.SelectedRows(0)
            Dim nextRow As DataGridViewRow
            Dim i As Int16


            ' On the first row nothing is swapped, but the refresh below still runs.
            If curRow.Index > 0 Then 'make sure it's not the first row

                ' The row above is the target. Only the Number cell values are swapped; the rows
                ' themselves stay put. For example, with numbers 101, 102 and 103 and row 2
                ' selected, row 1 ends up holding 103 and row 2 holds 102.
                nextRow = dgvPoints.Rows(curRow.Index - 1)
                i = CShort(nextRow.Cells("Number").Value)

                'switch:
                nextRow.Cells("Number").Value = curRow.Cells("Number").Value
                curRow.Cells("Number").Value = i

                ' The selection follows the moved value, so pressing the button again keeps moving
                ' the same point up.
                curRow.Selected = False
                nextRow.Selected = True

            End If

            'refresh:
            StringCalc.orderByPointDGV(curSurveyString, dgvPoints)

            ' The string is redrawn after the grid order is written back to it. A new AIString
            ' built from the reordered PointList gives the length and crossing count for the
            ' status line.
            draw.redrawString(curSurveyString.GUID, frmStringTheory.Model1)
            Dim curAIString As AIString = New AIString(curSurveyString.PointList)
            lblStatus.Text = (curSurveyString.Code & ": " & "Points: " & curSurveyString.PointList.Count & " Length: " & FormatNumber(curAIString.stringLength, 2) & " Intersections: " & curAIString.intersectionCount)
            refreshSurvey(False, curSurveyString.PointList)
        End If

    End Sub

    ''' <summary>
    ''' Mirror of btnMovePointUp_Click, swapping Number values with the row below instead of the row
    ''' above.
    ''' </summary>
    Private Sub btnMovePointDown_Click(sender As Object, e As EventArgs) Handles btnMovePointDown.Click
        If dgvPoints.SelectedRows.Count > 0 And curSurveyString IsNot Nothing Then

            Dim curRow As DataGridViewRow = dgvPoints.SelectedRows(0)
            Dim nextRow As DataGridViewRow

            Dim i As Int16

            ' The upper bound stops the last row from reaching past the grid. The Index >= 0 test
            ' adds nothing for a row that exists.
            If curRow.Index >= 0 And curRow.Index < dgvPoints.Rows.Count - 1 Then 'make sure it's not the last row.

                nextRow = dgvPoints.Rows(curRow.Index + 1)

                i = CShort(nextRow.Cells("Number").Value)

                'switch:
                nextRow.Cells("Number").Value = curRow.Cells("Number").Value
                curRow.Cells("Number").Value = i

                curRow.Selected = False
                nextRow.Selected = True

            End If


            'refresh:
            StringCalc.orderByPointDGV(curSurveyString, dgvPoints)

            draw.redrawString(curSurveyString.GUID, frmStringTheory.Model1)
            Dim curAIString As AIString = New AIString(curSurveyString.PointList)
            lblStatus.Text = (curSurveyString.Code & ": " & "Points: " & curSurveyString.PointList.Count & " Length: " & FormatNumber(curAIString.stringLength, 2) & " Intersections: " & curAIString.intersectionCount)
            refreshSurvey(False, curSurveyString.PointList)

        End If

    End Sub

    ''' <summary>
    ''' The single point is wrapped in a list because updatePointsToCivil3D and refreshSurvey take
    ''' lists of points.
    ''' </summary>
    Private Sub ribBtnRemoveParam_Click(sender As Object, e As EventArgs) Handles ribBtnRemoveParam.Click
        If curCogoPoint IsNot Nothing Then
            pointParameters.clearPointParameter(curCogoPoint)

            Dim CPL As New List(Of BELVETECCogoPoint)
            CPL.Add(curCogoPoint)

            If curPointGroup IsNot Nothing Then curPointGroup.updatePointsToCivil3D(CPL)

            refreshSurvey(False, CPL)

        End If
    End Sub

    ''' <summary>
    ''' Gathers every point where the current string crosses another string of the group. With no
    ''' current string the list stays empty and no labels are drawn.
    ''' </summary>
    Private Sub ribBtnStringIntersect_Click(sender As Object, e As EventArgs) Handles ribBtnStringIntersect.Click
        Dim intersectionPts As List(Of point) = New List(Of point)
        If curSurveyString IsNot Nothing Then

            For Each iString In curPointGroup.surveyStringsList

                ' Comparing GUIDs keeps the string from being tested against itself.
                If curSurveyString.GUID <> iString.GUID Then

                    intersectionPts.AddRange(returnStringIntersections(curSurveyString, iString))

                End If

            Next

        End If

        If intersectionPts.Count > 0 Then
            ' The crossing points are shown as warning labels in the AllStringCross style. They
            ' are cleared again when the user clicks empty space in Model1_SelectionChanged.
            draw.addWarningLabels(intersectionPts, frmStringTheory.Model1, warningSymbolStyle.AllStringCross)
        End If


    End Sub

    ''' <summary>
    ''' The point group dialog can change groups, so a full refresh runs once the modal dialog has
    ''' closed.
    ''' </summary>
    Private Sub btnShowPointGroup_Click(sender As Object, e As EventArgs) Handles btnShowPointGroup.Click
        Dim curfrm As New AJEBfrmCogoPointGroups
        ShowModalDialog(curfrm)

        refreshSurvey_complete()
    End Sub

    Private Sub btnSurveySetTable_Click(sender As Object, e As EventArgs) Handles btnSurveySetTable.Click

        Dim curfrm As New AJEBfrmSurveyStringSetTable
        ShowModalDialog(curfrm)

        ' The group is looked up again by the combo box name, so the drawing below uses the group
        ' object as it stands after the dialog.
        curPointGroup = returnPointGroup(cboPointGroups.Text)

        refreshSurvey(True, Nothing)

        'turn off all current strings
        draw.turnOffAllStringsExcept("", frmStringTheory.Model1)

        'draw new points
        drawCogoPointMarkers(Model1, curPointGroup.pointList)
        ' Markers go in before labels, and strings are switched to redraw before drawSurveyStrings
        ' runs, so the new string set is drawn in full.
        drawCogoPointLabels(Model1, curPointGroup.pointList)

        SetSurveyStringRedrawON(curPointGroup.surveyStringsList)

        drawSurveyStrings(curPointGroup.surveyStringsList, frmStringTheory.Model1)
        draw.updateSurfaceDisplay(curPointGroup, frmStringTheory.Model1)

        ' The selection is cleared because the chosen string may no longer exist after the set
        ' changed. Regen rebuilds the entities and Invalidate repaints the control.
        curSurveyString = Nothing
        updateStringsDGVRow()
        Model1.Entities.Regen()
        Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' After confirmation, removes every survey string from the current group. A Civil 3D group
    ''' also loses its stringing flag, its code set and its points. The files are rewritten and the
    ''' form closes.
    ''' </summary>
    Private Sub ribBtnDeleteAllStrings_Click(sender As Object, e As EventArgs) Handles ribBtnDeleteAllStrings.Click
        If curPointGroup IsNot Nothing Then

            Dim ans As Integer
            ans = MessageBox.Show("Are you sure you want to delete all Survey Strings from " & curPointGroup.name & "?", "Delete Survey Strings", MessageBoxButtons.YesNo)

            If ans = DialogResult.Yes Then

                ' The drawn strings are deleted before the list that references them is cleared.
                deleteSurveyStrings(curPointGroup.surveyStringsList)
                curPointGroup.surveyStringsList.Clear()

                'delete points
                If curPointGroup.isCivil3D Then

                    curPointGroup.isUsedForCivil3DStringing = False
                    curPointGroup.assignedCodeSet = Nothing

                    ' A failure here is swallowed, so the group file write, the toolspace update
                    ' and closing the form still happen.
                    Try
                        deletePoints(curPointGroup.pointList, True)
                        curPointGroup.pointList.Clear()

                        'update cogoPoints.dat
                        writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)

                    Catch ex As Exception

                    End Try

                End If

                'update groups list
                Try
                    ' The group file is rewritten for every group, Civil 3D or not, so the saved
                    ' group list matches what is in memory.
                    writePointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", False)
                Catch ex As Exception

                End Try


                LANTERIXApi.Utilities.updateToolspaces()

                MessageBox.Show(curPointGroup.name & " Survey Strings have been deleted.", "Survey Strings Manager", MessageBoxButtons.OK)

                ' The form closes after deletion, so no handler runs against the emptied group.
                Me.Close()

            End If


        End If

    End Sub

    ''' <summary>
    ''' Opens the point parameter dialog modally. Nothing is refreshed afterwards.
    ''' </summary>
    Private Sub ribBtnParameters_Click(sender As Object, e As EventArgs)
        Dim curfrm As New AJEBfrmPointParameter
        ShowModalDialog(curfrm)
    End Sub


    ''' <summary>
    ''' Returns the label under the mouse cursor in the active viewport, or Nothing when there is no
    ''' current group or no label is hit.
    ''' </summary>
    Private Function returnSelLabel() As devDept.Eyeshot.Control.Labels.Label
        If curPointGroup IsNot Nothing Then

            Dim curWorldPoint As devDept.Geometry.Point3D = Model1.WorldToScreen(New devDept.Geometry.Point3D(curMouseLocation.X - viewerSettings.xTransform, curMouseLocation.Y - viewerSettings.yTransform, 0))
            Dim curLabelIndex As Integer = Model1.GetLabelUnderMouseCursor(curMouseLocationScreen, True)
            ' GetLabelUnderMouseCursor returns -1 when no label is under the cursor.
            If curLabelIndex = -1 Then Return Nothing

            Dim curLabel As devDept.Eyeshot.Control.Labels.Label = Model1.ActiveViewport.Labels(curLabelIndex)
            Return curLabel

        End If

        Return Nothing

    End Function


    ''' <summary>
    ''' Routes a selection change in the viewer to computeMousePick. A label click is treated as a
    ''' point pick, and a click on empty space clears the warning labels.
    ''' </summary>
    Private Sub Model1_SelectionChanged(sender As Object, e As devDept.Eyeshot.Control.SelectionChangedEventArgs) Handles Model1.SelectionChanged

        Model1.ActiveViewport.Labels.ClearSelection()

        ' While an XY pick is pending, selection changes are ignored so the pick is not taken as a
        ' normal selection.
        If status = viewStatus.awaitingXYSelect Then Exit Sub
        Dim curEntity As devDept.Eyeshot.Entities.Entity = Nothing
        Dim curLabel As devDept.Eyeshot.Control.Labels.Label = Nothing
        Dim eType As Enums.entityType

        If e.AddedItems IsNot Nothing Then
            If e.AddedItems.Count = 0 Then

                'if no label clear warning labels:
                draw.clearWarningLabels(frmStringTheory.Model1)

                ' No entity was added, so the label under the cursor is tried instead. The label
                ' is marked selected by hand because labels are not part of the entity selection,
                ' and it is passed as a pointObject.
                curLabel = returnSelLabel()

                If curLabel Is Nothing Then Exit Sub

                curLabel.Selected = True
                eType = Enums.entityType.pointObject
                computeMousePick(curEntity, curLabel, eType)
            Else


                ' On the entity path curLabel stays Nothing. The entity and its type come from
                ' returnSelectedEntity before both go to computeMousePick.
                viewerUtils.returnSelectedEntity(curEntity, eType, frmStringTheory.Model1)

                computeMousePick(curEntity, curLabel, eType)


            End If
        End If

    End Sub


    ''' <summary>
    ''' Renumbers the points of the current string in grid order, starting from a number the user
    ''' types. Each point gets the number returnNextAvailablePointNumber yields for the running
    ''' candidate.
    ''' </summary>
    Private Sub btnStringReNumber_Click(sender As Object, e As EventArgs) Handles btnStringReNumber.Click

        Dim nextNumber As Long = 0

        If dgvPoints.Rows.Count > 0 And curSurveyString IsNot Nothing Then

            Dim ans As String = InputBox("Enter starting Point Number:")

            ' IsNumeric guards the CLng conversion. Non-numeric input changes nothing.
            If IsNumeric(ans) Then
                nextNumber = CLng(ans)

                Dim CPL As New List(Of BELVETECCogoPoint)

                For Each row As DataGridViewRow In dgvPoints.Rows


                    ' After each point the candidate moves one past the number just used. For
                    ' example, starting at 500, the first point gets the number yielded for 500,
                    ' and the next point is tried at one more than that.
                    nextNumber = BELVETECCogoPointManager.returnNextAvailablePointNumber(nextNumber)
                    ' The first cell of the row holds the key that returnPoint uses. The
                    ' curCogoPoint field is overwritten on each row and ends as the point of the
                    ' last row.
                    curCogoPoint = BELVETECCogoPointManager.returnPoint(row.Cells(0).Value)
                    curCogoPoint.pointNumber = nextNumber
                    curCogoPoint.setPropertyValue("Point Number", curCogoPoint.pointNumber)
                    nextNumber += 1

                Next
                CPL.Add(curCogoPoint)

                If curPointGroup IsNot Nothing Then
                    curPointGroup.updatePointsToCivil3D(CPL)
                End If
                refreshSurvey(True, CPL)
                updatePointsList()

            End If

        End If


    End Sub

    ''' <summary>
    ''' Renumbers the points of every string in the group, string by string in list order, using the
    ''' same candidate rule as btnStringReNumber_Click.
    ''' </summary>
    Private Sub ribBtnAutoNumber_Click(sender As Object, e As EventArgs)

        If curPointGroup IsNot Nothing Then
            Dim ans As Integer
            ans = MessageBox.Show("Are you sure you want to re-number all points?", "Auto Number All Points", MessageBoxButtons.YesNo)

            If ans = DialogResult.Yes Then

                Dim ans2 As String = InputBox("Enter starting Point Number:")
                Dim nextNumber As Long


                If IsNumeric(ans2) Then
                    nextNumber = CLng(ans2)
                    For Each sString As BELVETECSurveyString In curPointGroup.surveyStringsList

                        For Each curCogoPoint As BELVETECCogoPoint In sString.PointList
                            nextNumber = BELVETECCogoPointManager.returnNextAvailablePointNumber(nextNumber)
                            curCogoPoint.pointNumber = nextNumber
                            curCogoPoint.setPropertyValue("Point Number", curCogoPoint.pointNumber)
                            ' The loop variable shares its name with the form field, so Me. is
                            ' needed to set the field. It ends as the last point renumbered.
                            Me.curCogoPoint = curCogoPoint
                            nextNumber += 1
                        Next
                    Next


                    ' Passing True with Nothing asks for a wider refresh than a single string's
                    ' points, because the numbers changed across the whole group.
                    refreshSurvey(True, Nothing)
                    updateStringsDGVRow()
                    updatePointsList()
                End If

            End If
        End If



    End Sub

    ''' <summary>
    ''' Opens the properties dialog for the current string and then refreshes that string's points,
    ''' which the dialog may have changed.
    ''' </summary>
    Private Sub StringProperitesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StringProperitesToolStripMenuItem.Click

        If curSurveyString IsNot Nothing Then

            Dim curfrm As New frmStringProperties(curSurveyString)
            ShowModalDialog(curfrm)
            refreshSurvey(False, curSurveyString.PointList)

        End If

    End Sub

    ''' <summary>
    ''' Same as the context menu item: the properties dialog, then a refresh of the string's points.
    ''' </summary>
    Private Sub ribBtnStringProp_Click(sender As Object, e As EventArgs) Handles ribBtnStringProp.Click
        If curSurveyString IsNot Nothing Then

            Dim curfrm As New frmStringProperties(curSurveyString)
            ShowModalDialog(curfrm)
            refreshSurvey(False, curSurveyString.PointList)

        End If
    End Sub


    Private Sub frmMain_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
    End Sub

    ''' <summary>
    ''' Reverses the point order of the current string, then redraws it and updates the status, the
    ''' point grid and the string grid row to the new order.
    ''' </summary>
    Private Sub ReverseStringToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReverseStringToolStripMenuItem.Click


        If curSurveyString IsNot Nothing Then

            StringCalc.reverse(curSurveyString)

            draw.redrawString(curSurveyString.GUID, frmStringTheory.Model1)
            Dim curAIString As AIString = New AIString(curSurveyString.PointList)
            lblStatus.Text = (curSurveyString.Code & ": " & "Points: " & curSurveyString.PointList.Count & " Length: " & FormatNumber(curAIString.stringLength, 2) & " Intersections: " & curAIString.intersectionCount)
            refreshSurvey(False, curSurveyString.PointList)

            updatePointsList()
            updateStringsDGVRow()


        End If


    End Sub

    ''' <summary>
    ''' Ribbon twin of the Reverse String menu item, with the same steps in the same order.
    ''' </summary>
    Private Sub ribBtnReverse_Click(sender As Object, e As EventArgs) Handles ribBtnReverse.Click

        If curSurveyString IsNot Nothing Then

            StringCalc.reverse(curSurveyString)

            draw.redrawString(curSurveyString.GUID, frmStringTheory.Model1)
            Dim curAIString As AIString = New AIString(curSurveyString.PointList)
            lblStatus.Text = (curSurveyString.Code & ": " & "Points: " & curSurveyString.PointList.Count & " Length: " & FormatNumber(curAIString.stringLength, 2) & " Intersections: " & curAIString.intersectionCount)
            refreshSurvey(False, curSurveyString.PointList)

            updatePointsList()
            updateStringsDGVRow()


        End If


    End Sub

    ''' <summary>
    ''' Gives the current point the arcByDirection parameter, then writes the point back to Civil 3D
    ''' and redraws it.
    ''' </summary>
    Private Sub ribBtnArcTan_Click(sender As Object, e As EventArgs) Handles ribBtnArcTan.Click
        pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.arcByDirection)

        Dim CPL As New List(Of BELVETECCogoPoint)
        CPL.Add(curCogoPoint)

        If curPointGroup IsNot Nothing Then
            curPointGroup.updatePointsToCivil3D(CPL)
        End If

        refreshSurvey(False, CPL)
    End Sub

    ''' <summary>
    ''' Same steps as ribBtnArcTan_Click, adding the arcByDirection parameter to the current point.
    ''' </summary>
    Private Sub Arc2ptToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Arc2ptToolStripMenuItem.Click
        pointParameters.addPointParameter(curCogoPoint, BELVETECEnums.cogoPointParameter.arcByDirection)

        Dim CPL As New List(Of BELVETECCogoPoint)
        CPL.Add(curCogoPoint)

        If curPointGroup IsNot Nothing Then
            curPointGroup.updatePointsToCivil3D(CPL)
        End If

        refreshSurvey(False, CPL)
    End Sub

    ''' <summary>
    ''' Renames the current string to the text the user enters, then writes its points back, since
    ''' the rename is carried by the points.
    ''' </summary>
    Private Sub RenameStringToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenameStringToolStripMenuItem.Click
        If curSurveyString IsNot Nothing Then

            Dim newName As String = InputBox("Enter new String Name:")

            StringCalc.renameString(curSurveyString, newName)
            If curPointGroup IsNot Nothing Then
                curPointGroup.updatePointsToCivil3D(curSurveyString.PointList)
            End If

            refreshSurvey(False, curSurveyString.PointList)
            refreshSurveyStringsDGV()
            lblStatus.Text = ""
            ' The status line and pending command are reset, so no earlier pick command stays
            ' active after the rename.
            curStringCommand = Enums.stringCommand.none

        End If
    End Sub

    ''' <summary>
    ''' Does not split yet. It shows the prompt and records splitString as the pending command, and
    ''' the split waits for the user to pick a cogo point.
    ''' </summary>
    Private Sub ribBtnSplitString_Click(sender As Object, e As EventArgs) Handles ribBtnSplitString.Click
        If curSurveyString IsNot Nothing Then


            cmdPrompt.Text = "(Split Survey String) Select Cogo Point: "
            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.splitString

        End If
    End Sub

    ''' <summary>
    ''' Menu twin of ribBtnSplitString_Click, setting the same prompt, status and pending command.
    ''' </summary>
    Private Sub SplitStringToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SplitStringToolStripMenuItem.Click

        If curSurveyString IsNot Nothing Then


            cmdPrompt.Text = "(Split Survey String) Select Cogo Point: "
            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.splitString

        End If

    End Sub

    ''' <summary>
    ''' The code editor opens modeless, so the viewer stays usable while it is open. Nothing is
    ''' refreshed here.
    ''' </summary>
    Private Sub ribCodeEditor_Click(sender As Object, e As EventArgs) Handles ribCodeEditor.Click
        Dim curFrm As New frmGlobalEditor(curPointGroup)
        ShowModelessDialog(curFrm)

    End Sub

    ''' <summary>
    ''' Splits every string of the group wherever the doubled parameter symbol appears. If Symbol
    ''' were "#", the marker would be "##".
    ''' </summary>
    Private Sub ribBtnSplitByParameter_Click(sender As Object, e As EventArgs) Handles ribBtnSplitByParameter.Click
        Try


            If curPointGroup IsNot Nothing Then

                Dim splitSymbol As String = pointParameters.Symbol & pointParameters.Symbol

                Dim ans As Integer
                ans = MessageBox.Show("Are you sure you want to split Survey Strings when the symbols '" & splitSymbol & "' is found?", "Split by Parameter", MessageBoxButtons.YesNo)
                If ans = DialogResult.Yes Then

                    For Each sString In curPointGroup.surveyStringsList
                        If sString IsNot Nothing Then
                            ' A failure on one string is swallowed, so the other strings are still
                            ' split.
                            Try
                                StringCalc.splitBySymbolParameter(sString)
                            Catch ex As Exception
                            End Try
                        End If

                    Next

                    If curPointGroup IsNot Nothing Then
                        ' Only the current string's points are pushed and refreshed after the
                        ' loop. The string grid is rebuilt to show any new strings.
                        curPointGroup.updatePointsToCivil3D(curSurveyString.PointList)
                    End If

                    refreshSurvey(False, curSurveyString.PointList)
                    refreshSurveyStringsDGV()
                    lblStatus.Text = ""
                    curStringCommand = Enums.stringCommand.none

                End If
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' After the AI solver dialog closes, refreshes only when the solver ran in startPoint mode,
    ''' which read AISolverType after the form is closed.
    ''' </summary>
    Private Sub ribBtnAISolve_Click(sender As Object, e As EventArgs) Handles ribBtnAISolve.Click

        Dim aIsolver As New frmAISolver()
        ShowModalDialog(aIsolver)

        'Need to update points.

        If aIsolver.AISolverType = AISolveType.startPoint Then

            refreshSurvey_complete()
            updateStringsDGVRow()
            updateStringSelfIntersectCheck()

        End If


    End Sub

    ''' <summary>
    ''' After confirmation, converts the codes of every point in the group using the conversion file
    ''' and code set chosen in the dialog.
    ''' </summary>
    Private Sub ribBtnReplaceCodes_Click(sender As Object, e As EventArgs) Handles ribBtnReplaceCodes.Click

        If curPointGroup IsNot Nothing Then

            Dim ans As String = MessageBox.Show("Are you sure you want to convert codes?", "Code Set Converter", MessageBoxButtons.YesNo)
            If ans = vbYes Then

                Dim curfrm As New AJEBfrmSelectCodeSetConverterFile
                ShowModalDialog(curfrm)
                ' Cancelling the dialog exits before any code is changed.
                If curfrm.cancelled = True Then Exit Sub

                replaceCodes(curPointGroup.pointList, curfrm.cboConversionFile.Text, curfrm.cboCodeSet.Text)

                If curPointGroup IsNot Nothing Then
                    ' Every point of the group is pushed, because any of their codes may have
                    ' changed. The strings themselves are not rebuilt here, which the following
                    ' message tells the user.
                    curPointGroup.updatePointsToCivil3D(curPointGroup.pointList)
                End If


                MessageBox.Show("Note: If you haven't already, you may need to change your Survey String Set in order to re-create the survey strings using the new assigned codes.", "Code Convert")

                refreshSurvey_complete()

            End If


        End If

    End Sub

    ''' <summary>
    ''' Opens the code set converter editor modally. Nothing is refreshed afterwards.
    ''' </summary>
    Private Sub ribBtnCodeConvertEditor_Click(sender As Object, e As EventArgs) Handles ribBtnCodeConvertEditor.Click
        Dim curfrm As New AJEBfrmCodeSetConverter
        ShowModalDialog(curfrm)
    End Sub

    ''' <summary>
    ''' Like the split commands, only sets the prompt and records embedNewCode as the pending
    ''' command until a cogo point is picked.
    ''' </summary>
    Private Sub btnEmbedNewCode_Click(sender As Object, e As EventArgs) Handles btnEmbedNewCode.Click

        If curSurveyString IsNot Nothing Then


            cmdPrompt.Text = "(Embed New Code) Select Cogo Point: "
            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.embedNewCode

        End If

    End Sub

    ''' <summary>
    ''' Menu twin of btnEmbedNewCode_Click, setting the same prompt, status and pending command.
    ''' </summary>
    Private Sub EmbedNewCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmbedNewCodeToolStripMenuItem.Click
        If curSurveyString IsNot Nothing Then


            cmdPrompt.Text = "(Embed New Code) Select Cogo Point: "
            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.embedNewCode

        End If
    End Sub

    ''' <summary>
    ''' Returns a new 32-bit ARGB copy of bmp with every pixel's alpha scaled by OpacityPercent. The
    ''' source bitmap is left unchanged.
    ''' </summary>
    Private Function FadeBitmap(ByVal bmp As Bitmap,
    ByVal OpacityPercent As Single) As Bitmap

        ' Create the new bitmap and associated Graphics object.
        Dim new_bmp As New Bitmap(bmp.Width, bmp.Height, PixelFormat.Format32bppArgb)

        ' Ensure the opacity is at most 100.
        OpacityPercent = Math.Min(OpacityPercent, 100)

        ' Make the ColorMatrix.
        Using image_attributes As ImageAttributes = New ImageAttributes()

            ' An identity ColorMatrix changes no color. Matrix33 is the alpha-to-alpha factor, so
            ' 40 percent gives 0.4 and an opaque pixel's alpha of 255 becomes 102.
            Dim color_matrix As New ColorMatrix()
            color_matrix.Matrix33 = OpacityPercent / 100
            image_attributes.SetColorMatrix(color_matrix)

            ' Draw the result onto the new Bitmap.
            Dim rects() As PointF = {
        New System.Drawing.Point(0, 0),
        New System.Drawing.Point(bmp.Width, 0),
        New System.Drawing.Point(0, bmp.Height)
            }


            ' The three points give the upper-left, upper-right and lower-left corners of the
            ' destination, so the image is drawn at full size without skew. Clearing to
            ' Transparent first keeps faded pixels from blending with anything else.
            Using gr As Graphics = Graphics.FromImage(new_bmp)
                gr.Clear(Color.Transparent)
                gr.DrawImage(bmp, rects, New RectangleF(PointF.Empty, bmp.Size), GraphicsUnit.Pixel, image_attributes)
            End Using

        End Using

        ' The caller owns the returned bitmap and must dispose of it. The Graphics and
        ' ImageAttributes objects are already disposed by the Using blocks.
        Return new_bmp

    End Function

End Class
