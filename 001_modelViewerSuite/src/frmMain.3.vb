' Carries out the string and point editing commands recorded in curStringCommand, and handles the
' survey-strings grid, the string display filter and form shutdown. Each branch of
' runStringCommand needs its selections (curCogoPoint, curCogoPoint2, curSurveyString,
' curSurveyString2 or curSelectedXY) to be set already. When they are, the branch edits the points
' or strings, sends the changed points to Civil 3D if a point group is current, refreshes the
' survey and resets the command to none. The loading flag is shared by the grid handlers and
' changeCurrentString, so a selection change that is already under way makes later calls return at
' once. The stringDisplay mode decides whether only the current string stays visible in the model
' view, and closing the form writes settings and point groups before the string manager is reset.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each command is a separate If block, tested in turn. A block whose selections are still
    ''' missing leaves the command armed, so a later call with more selections can finish it. Most
    ''' finished blocks reset the command to none, and the blocks below then test that new value. As
    ''' a result, the join block further down can also run in the same call after an earlier branch
    ''' completes.
    ''' </summary>
    Private Sub runStringCommand()
        ' Appends the second point's code, with its point parameter stripped, to the main point's
        ' code string. For example, main code "A" and stripped code "B" give "A B". The code
        ' format then reapplies the new text to the point's properties.
        If curStringCommand = Enums.stringCommand.appendCode Then
            If curCogoPoint IsNot Nothing And curCogoPoint2 IsNot Nothing Then
                Dim thisP As BELVETECCogoPoint
                Dim point2 As BELVETECCogoPoint
                thisP = BELVETECCogoPointManager.returnPointGUID(curCogoPoint.GUID) 'get main point
                point2 = BELVETECCogoPointManager.returnPointGUID(curCogoPoint2.GUID) 'get seconds point
                Dim lanterixCodeToMerge As String
                lanterixCodeToMerge = BELVETECCogoPointManager.pointParameters.returnRemovedPointParameterFromCode(point2.firstCode) 'remove point number and return just the code
                thisP.codeString = thisP.codeString & " " & lanterixCodeToMerge 'adjust code
                thisP.pointDetails.code = thisP.codeString
                If thisP.codeFormat IsNot Nothing Then thisP.codeFormat.setPropertyValuesFromCode(thisP.pointDetails.code, thisP)
                curCogoPoint = thisP
                Dim BELVETECCogoPointList As List(Of BELVETECCogoPoint)
                ' The list holds both the edited point and the source point. The Civil 3D update
                ' runs only when a point group is current, but refreshSurvey always gets the list.
                BELVETECCogoPointList = New List(Of BELVETECCogoPoint)({curCogoPoint}) 'create simple point list from selected point group
                BELVETECCogoPointList.Add(point2)
                If SurveyStringManager.curPointGroup IsNot Nothing Then SurveyStringManager.curPointGroup.updatePointsToCivil3D(BELVETECCogoPointList)
                refreshSurvey(True, BELVETECCogoPointList, False)
                lblStatus.Text = ""
                curStringCommand = Enums.stringCommand.none
            End If
        End If

        ' Swaps the numbers of the two selected points. With 10 and 20, newNumber is 10 and
        ' oldNumber is 20. point1 becomes 20 and point2 becomes 10, and each Point Number property
        ' is set to match.
        If curStringCommand = Enums.stringCommand.swapPointNumbers Then
            If curCogoPoint IsNot Nothing And curCogoPoint2 IsNot Nothing Then
                Dim point1 As BELVETECCogoPoint
                Dim point2 As BELVETECCogoPoint
                Dim newNumber As Long
                Dim oldNumber As Long
                point1 = BELVETECCogoPointManager.returnPointGUID(curCogoPoint.GUID) 'get main point
                point2 = BELVETECCogoPointManager.returnPointGUID(curCogoPoint2.GUID) 'get seconds point
                'get point numbers for swap
                newNumber = curCogoPoint.pointNumber
                oldNumber = curCogoPoint2.pointNumber
                point1.pointNumber = curCogoPoint2.pointNumber
                point1.setPropertyValue("Point Number", CStr(point1.pointNumber)) 'update point number attribute
                point2.pointNumber = newNumber
                point2.setPropertyValue("Point Number", CStr(point2.pointNumber)) 'update point number attribute
                curCogoPoint = point1
                ' curCogoPoint now refers to the same object as point1, so this sets point1's
                ' number to 999987 for its first push. Its Point Number property still reads the
                ' swapped value. The pushes go in this order: point1 under 999987, point2 under
                ' point1's original number, then point1 under point2's original number. So no push
                ' gives a point a number that the other point still held from an earlier push.
                curCogoPoint.pointNumber = 999987
                Dim BELVETECCogoPointList As List(Of BELVETECCogoPoint)
                BELVETECCogoPointList = New List(Of BELVETECCogoPoint)({curCogoPoint}) 'create simple point list from selected point group
                If SurveyStringManager.curPointGroup IsNot Nothing Then SurveyStringManager.curPointGroup.updatePointsToCivil3D(BELVETECCogoPointList)
                BELVETECCogoPointList = New List(Of BELVETECCogoPoint)({point2}) 'create simple point list from selected point group
                If SurveyStringManager.curPointGroup IsNot Nothing Then SurveyStringManager.curPointGroup.updatePointsToCivil3D(BELVETECCogoPointList)
                'Now swap back
                point1.pointNumber = oldNumber
                curCogoPoint = point1
                BELVETECCogoPointList = New List(Of BELVETECCogoPoint)({point1}) 'create simple point list from selected point group
                If SurveyStringManager.curPointGroup IsNot Nothing Then SurveyStringManager.curPointGroup.updatePointsToCivil3D(BELVETECCogoPointList)
                BELVETECCogoPointList.Add(point2)
                ' Both points are refreshed together only after the three Civil 3D updates. The
                ' drawing is regenerated after that refresh.
                refreshSurvey(True, BELVETECCogoPointList, True) 'refresh both points in the drawing
                'Must Regenerate CAD Drawing
                Call LANTERIXApi.Utilities.regenerateDWG()
                lblStatus.Text = ""
                curStringCommand = Enums.stringCommand.none
            End If
        End If

        ' Needs both a current string and a selected point. The new code comes from an input box,
        ' and StringCalc.embedNewCode makes the change at that point.
        If curStringCommand = Enums.stringCommand.embedNewCode Then
            If curSurveyString IsNot Nothing Then
                If curCogoPoint IsNot Nothing Then
                    Dim oldCodeString As String
                    Dim oldCodeNumber As Integer
                    Dim lanterixCodeToMerge As String
                    oldCodeString = BELVETECCogoPointUtilities.returnRemovedStringNumber(curSurveyString.SurveyStringStyle.Code, curSurveyString.Code)
                    oldCodeNumber = SurveyStringUtilities.returnNextAvailableStringNumber(curSurveyString.SurveyStringStyle.Code, Nothing) 'return next number
                    'get new code
                    lanterixCodeToMerge = InputBox("Specify new code: ", "Embed New Code", "")
                    'embed it
                    StringCalc.embedNewCode(curSurveyString, curCogoPoint, lanterixCodeToMerge)
                    ' After the change every string is forced on. The string's points plus the
                    ' selected point go to Civil 3D. When no point group is current the list stays
                    ' empty, and refreshSurvey receives an empty list.
                    forceAllStringsON()
                    Dim BELVETECCogoPointList As List(Of BELVETECCogoPoint)
                    BELVETECCogoPointList = New List(Of BELVETECCogoPoint)
                    If SurveyStringManager.curPointGroup IsNot Nothing Then
                        BELVETECCogoPointList.AddRange(curSurveyString.PointList)
                        BELVETECCogoPointList.Add(curCogoPoint)
                        SurveyStringManager.curPointGroup.updatePointsToCivil3D(BELVETECCogoPointList)
                    End If
                    refreshSurvey(False, BELVETECCogoPointList, False)
                    ' The strings grid and the self-intersection check are refreshed after the
                    ' survey, because the edit can change both the strings and their shapes.
                    refreshSurveyStringsDGV()
                    updateStringSelfIntersectCheck()
                    lblStatus.Text = ""
                    curStringCommand = Enums.stringCommand.none
                End If
            End If
        End If

        If curStringCommand = Enums.stringCommand.splitString Then
            If curSurveyString IsNot Nothing Then
                If curCogoPoint IsNot Nothing Then
                    Dim oldCodeString As String
                    Dim oldCodeNumber As Integer
                    Dim lanterixCodeToMerge As String
                    Dim defVal As String
                    oldCodeString = BELVETECCogoPointUtilities.returnRemovedStringNumber(curSurveyString.SurveyStringStyle.Code, curSurveyString.Code)
                    oldCodeNumber = SurveyStringUtilities.returnNextAvailableStringNumber(curSurveyString.SurveyStringStyle.Code, Nothing) 'return next number
                    ' The default answer joins the result of returnRemovedStringNumber with the
                    ' next available string number for the style's code. For example, "KB" and 3
                    ' give "KB3".
                    defVal = oldCodeString & oldCodeNumber
                    'get new code
                    lanterixCodeToMerge = InputBox("Specify new code: ", "Split String", defVal)
                    'split the string here
                    StringCalc.splitString(curSurveyString, curCogoPoint, lanterixCodeToMerge)
                    'force all styling to on after swap
                    forceAllStringsON()
                    Dim BELVETECCogoPointList As List(Of BELVETECCogoPoint)
                    BELVETECCogoPointList = New List(Of BELVETECCogoPoint)
                    If SurveyStringManager.curPointGroup IsNot Nothing Then
                        BELVETECCogoPointList.AddRange(curSurveyString.PointList)
                        BELVETECCogoPointList.Add(curCogoPoint)
                        SurveyStringManager.curPointGroup.updatePointsToCivil3D(BELVETECCogoPointList)
                    End If
                    refreshSurvey(False, BELVETECCogoPointList, False)
                    refreshSurveyStringsDGV()
                    updateStringSelfIntersectCheck()
                    lblStatus.Text = ""
                    curStringCommand = Enums.stringCommand.none
                End If
            End If
        End If

        ' Copies all four codes from the second selected point onto the main point. The code
        ' format is then reapplied so the point's properties follow the copied codes.
        If curStringCommand = Enums.stringCommand.matchCode Then
            If curCogoPoint IsNot Nothing And curCogoPoint2 IsNot Nothing Then
                Dim toPoint As BELVETECCogoPoint
                toPoint = BELVETECCogoPointManager.returnPointGUID(curCogoPoint.GUID) 'get main point
                'Match up to the Code and apply code format and etc.
                toPoint.firstCode = curCogoPoint2.firstCode
                toPoint.secondCode = curCogoPoint2.secondCode
                toPoint.thirdCode = curCogoPoint2.thirdCode
                toPoint.fourthCode = curCogoPoint2.fourthCode
                ' pointDetails.code always starts with firstCode and adds each later code only
                ' when it is not empty, with single spaces between. With "EP", "T" and two empty
                ' codes the result is "EP T". codeString is then set to the same text.
                toPoint.pointDetails.code = toPoint.firstCode
                If toPoint.secondCode <> "" Then toPoint.pointDetails.code = toPoint.pointDetails.code & " " & toPoint.secondCode
                If toPoint.thirdCode <> "" Then toPoint.pointDetails.code = toPoint.pointDetails.code & " " & toPoint.thirdCode
                If toPoint.fourthCode <> "" Then toPoint.pointDetails.code = toPoint.pointDetails.code & " " & toPoint.fourthCode
                toPoint.codeString = toPoint.pointDetails.code
                If toPoint.codeFormat IsNot Nothing Then toPoint.codeFormat.setPropertyValuesFromCode(toPoint.pointDetails.code, toPoint)
                curCogoPoint = toPoint
                Dim BELVETECCogoPointList As List(Of BELVETECCogoPoint)
                BELVETECCogoPointList = New List(Of BELVETECCogoPoint)({curCogoPoint}) 'create simple point list from selected point group
                If SurveyStringManager.curPointGroup IsNot Nothing Then SurveyStringManager.curPointGroup.updatePointsToCivil3D(BELVETECCogoPointList)
                refreshSurvey(True, BELVETECCogoPointList, True)
                lblStatus.Text = ""
                curStringCommand = Enums.stringCommand.none
            End If
        End If

        ' Passes the current string and the selected point to StringCalc.joinStringsCreate.
        ' Afterwards it forces all strings on, sends the string's points and the selected point to
        ' Civil 3D, and refreshes the survey, grid and intersection check.
        If curStringCommand = Enums.stringCommand.joinStringsCreate Then
            If curSurveyString IsNot Nothing Then
                If curCogoPoint IsNot Nothing Then
                    StringCalc.joinStringsCreate(curSurveyString, curCogoPoint)
                    'force all styling to on after swap
                    forceAllStringsON()
                    Dim BELVETECCogoPointList As List(Of BELVETECCogoPoint)
                    BELVETECCogoPointList = New List(Of BELVETECCogoPoint)
                    If SurveyStringManager.curPointGroup IsNot Nothing Then
                        BELVETECCogoPointList.AddRange(curSurveyString.PointList)
                        BELVETECCogoPointList.Add(curCogoPoint)
                        SurveyStringManager.curPointGroup.updatePointsToCivil3D(BELVETECCogoPointList)
                    End If
                    refreshSurvey(False, BELVETECCogoPointList, False)
                    refreshSurveyStringsDGV()
                    updateStringSelfIntersectCheck()
                    lblStatus.Text = ""
                    curStringCommand = Enums.stringCommand.none
                End If
            End If
        End If


        ' Runs whenever no command is armed and two strings are selected, including right after an
        ' earlier branch in this call reset the command. The empty list is handed to
        ' joinStringsIntoOne, which can add to it. The first string's points are appended before
        ' the Civil 3D update.
        If curStringCommand = Enums.stringCommand.none Then
            If curSurveyString2 IsNot Nothing And curSurveyString IsNot Nothing Then
                Dim BELVETECCogoPointList As List(Of BELVETECCogoPoint)
                BELVETECCogoPointList = New List(Of BELVETECCogoPoint)
                StringCalc.joinStringsIntoOne(curSurveyString, curSurveyString2, BELVETECCogoPointList)
                'ensure all strings are on and redraw
                forceAllStringsON()
                If SurveyStringManager.curPointGroup IsNot Nothing Then
                    BELVETECCogoPointList.AddRange(curSurveyString.PointList)
                    SurveyStringManager.curPointGroup.updatePointsToCivil3D(BELVETECCogoPointList) 'update the civil 3d labels and block here
                End If
                refreshSurvey(False, BELVETECCogoPointList, False)
                refreshSurveyStringsDGV()
                updateStringSelfIntersectCheck()
                lblStatus.Text = ""
                curStringCommand = Enums.stringCommand.none
            End If
        End If

        ' Shows the computing dialog modelessly and pumps messages once so it can paint. The
        ' solver then runs over aiSelectedSurveyStrings by the picked XY location. The dialog
        ' closes only after the survey and grid refresh.
        If curStringCommand = Enums.stringCommand.aiSolverMany Then
            If curSelectedXY IsNot Nothing Then
                Dim form As New frmComputing
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(form)
                Application.DoEvents()
                StringCalc.runAISolver(aiSelectedSurveyStrings, Enums.AISolveType.byXYLocation, curSelectedXY)
                refreshSurvey(False, Nothing, True)
                refreshSurveyStringsDGV()
                lblStatus.Text = ""
                curStringCommand = Enums.stringCommand.none
                form.Close()
            End If
            ' The chosen strings are cleared even when no location was picked. In that case the
            ' command stays armed but the string selection is empty.
            aiSelectedSurveyStrings.Clear()
        End If

        ' Removes the segment of the current string at curSelectedXY and sends the string's
        ' remaining points to Civil 3D. The location is cleared afterwards, along with the
        ' command.
        If curStringCommand = Enums.stringCommand.deleteSegment Then
            If curSurveyString IsNot Nothing Then
                If curSelectedXY IsNot Nothing Then
                    StringCalc.deleteSegment(curSurveyString, curSelectedXY)
                    forceAllStringsON()
                    If SurveyStringManager.curPointGroup IsNot Nothing Then
                        SurveyStringManager.curPointGroup.updatePointsToCivil3D(curSurveyString.PointList) 'update the civil 3d labels and block here
                    End If
                    Dim BELVETECCogoPointList As List(Of BELVETECCogoPoint)
                    BELVETECCogoPointList = New List(Of BELVETECCogoPoint)
                    BELVETECCogoPointList.AddRange(curSurveyString.PointList)
                    refreshSurvey(False, BELVETECCogoPointList, False)
                    refreshSurveyStringsDGV()
                    lblStatus.Text = ""

                    curSelectedXY = Nothing
                    curStringCommand = Enums.stringCommand.none
                End If
            End If
        End If

        ' Collects points one at a time and never resets the command; per the prompt, ESC ends the
        ' collection. Each new point is added once, the prompt counter advances, and the string is
        ' redrawn with the picked points first. Picking a point already in the list changes
        ' nothing.
        If curStringCommand = Enums.stringCommand.orderByManualSelect Then
            If curSurveyString IsNot Nothing Then
                If curCogoPoint IsNot Nothing Then
                    If manualSelectPointList.Contains(curCogoPoint) = False Then
                        manualSelectPointList.Add(curCogoPoint)
                        pointSelectIndex = pointSelectIndex + 1
                        cmdPrompt.Text = "(Order by Manual Select) Select Cogo Point " & pointSelectIndex & " (ESC to finish): "
                        cmdPrompt.BringToFront()
                        updateManualOrderedStringDisplay()
                    End If
                End If
            End If
        End If

        If curStringCommand = Enums.stringCommand.orderByDistanceToNext Then
            If curSurveyString IsNot Nothing Then
                If curCogoPoint IsNot Nothing Then
                    ' Reorders the string starting from the selected point, then redraws it and
                    ' makes it current.
                    StringCalc.orderByDistanceToNext(curSurveyString, curCogoPoint)
                    draw.redrawString(curSurveyString.GUID, formManager.frmStringTheory.Model1)
                    Dim aiS As New AIString(curSurveyString.PointList, 0, False)
                    ' The status line reads like "KB: Points: 12 Length: 45.67 Intersections: 1".
                    ' FormatNumber gives the length two decimals.
                    lblStatus.Text = curSurveyString.Code & ": Points: " & curSurveyString.PointList.Count & " Length: " & FormatNumber(aiS.stringLength, 2) & " Intersections: " & aiS.intersectionCount
                    changeCurrentString(curSurveyString.GUID)
                    refreshSurvey(False, curSurveyString.PointList, True)
                    curStringCommand = Enums.stringCommand.none
                End If
            End If
        End If

        If curStringCommand = Enums.stringCommand.orderByPointNumber Then
            If curSurveyString IsNot Nothing Then
                If curCogoPoint IsNot Nothing Then
                    ' Same follow-up as the distance ordering above, but the order comes from
                    ' point numbers, starting from the selected point.
                    StringCalc.orderByPointNumber(curSurveyString, curCogoPoint)
                    draw.redrawString(curSurveyString.GUID, formManager.frmStringTheory.Model1)
                    Dim aiS As New AIString(curSurveyString.PointList, 0, False)
                    lblStatus.Text = curSurveyString.Code & ": Points: " & curSurveyString.PointList.Count & " Length: " & FormatNumber(aiS.stringLength, 2) & " Intersections: " & aiS.intersectionCount
                    changeCurrentString(curSurveyString.GUID)
                    refreshSurvey(False, curSurveyString.PointList, True)
                    curStringCommand = Enums.stringCommand.none
                End If
            End If
        End If

        ' Finds the selected point's position in the current string by GUID. If the point is not
        ' in the string, the search starts from index 0. If the GUID appears more than once, the
        ' last match wins.
        If curStringCommand = Enums.stringCommand.aiSolver Then
            Dim selectedPointIndex As Integer
            selectedPointIndex = 0
            For j As Integer = 0 To curSurveyString.PointList.Count - 1
                Dim p As BELVETECCogoPoint
                Dim gStr As String
                p = curSurveyString.PointList(j)
                gStr = p.GUID
                If curCogoPoint.GUID = gStr Then
                    selectedPointIndex = j
                End If
            Next
            ' needToStop is cleared and curString is set before SearchSolution starts from that
            ' index. The redraw and status line below then show the solved order.
            stringSolution.needToStop = False
            stringSolution.curString = curSurveyString
            stringSolution.SearchSolution(selectedPointIndex)
            'update display here
            draw.redrawString(curSurveyString.GUID, formManager.frmStringTheory.Model1)
            Dim aiS As New AIString(curSurveyString.PointList, 0, False)
            lblStatus.Text = curSurveyString.Code & ": Points: " & curSurveyString.PointList.Count & " Length: " & FormatNumber(aiS.stringLength, 2) & " Intersections: " & aiS.intersectionCount
            changeCurrentString(curSurveyString.GUID)
            refreshSurvey(False, curSurveyString.PointList, True)

            curStringCommand = Enums.stringCommand.none

        End If
    End Sub
    ''' <summary>
    ''' Arms the aiSolver branch of runStringCommand. The prompt asks for a start point and the view
    ''' waits for a point pick. When all strings are shown, every other string is hidden first.
    ''' </summary>
    Private Sub UseAIToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UseAIToolStripMenuItem.Click
        If curSurveyString IsNot Nothing Then
            cmdPrompt.Text = "(AI Solver) Select starting Cogo Point: "
            cmdPrompt.BringToFront()
            If stringDisplay = Enums.stringDisplayStatus.allOn Then draw.turnOffAllStringsExcept(curSurveyString.GUID, formManager.frmStringTheory.Model1)
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.aiSolver
        End If
    End Sub
    Private Sub dgvStrings_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvStrings.CellMouseClick
        ' The context menu opens at the bottom-right corner of the grid's current cell, which may
        ' not be the cell under the mouse.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim cell As DataGridViewCell
            cell = (TryCast(sender, DataGridView)).CurrentCell
            Dim rectangle As Rectangle = cell.DataGridView.GetCellDisplayRectangle(cell.ColumnIndex, cell.RowIndex, False)
            Dim location As Point = New Point(rectangle.X + rectangle.Width, rectangle.Y + rectangle.Height)
            Me.ContextMenuStrip1.Show(cell.DataGridView, location)
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' A left click selects the row's string and zooms to its first point, minus the
            ' viewer's x and y transform. An empty point list or any zoom failure is swallowed.
            If loading = False Then 'end continual calling
                updateStringsDGVRow()
                If curSurveyString IsNot Nothing Then
                    Try
                        viewerUtils.zoomToPoint(New ardLibraries.BELVETECGeom.point(curSurveyString.PointList.First.pointDetails.X - viewerSettings.xTransform, curSurveyString.PointList.First.pointDetails.Y - viewerSettings.yTransform), formManager.frmStringTheory.Model1)
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Makes the string with this GUID current and updates the grid selection, point list, status
    ''' and markers. While loading is set, a call returns at once. An unknown GUID leaves
    ''' curSurveyString as Nothing, clears the flag and exits.
    ''' </summary>
    Private Sub changeCurrentString(guid As String, Optional updateStringDGVSelection As Boolean = True)
        If loading = False Then
            loading = True

            curSurveyString = SurveyStringManager.returnString(guid)
            If curSurveyString Is Nothing Then
                loading = False
                Exit Sub
            End If
            ' Callers coming from the grid pass False so the grid selection is not changed again.
            If updateStringDGVSelection = True Then updateStringListSelected()
            updatePointsList()
            If stringDisplay = Enums.stringDisplayStatus.stringOnly Then draw.turnOffAllStringsExcept(guid, formManager.frmStringTheory.Model1)

            Try
                Dim aiS As New AIString(curSurveyString.PointList, 0, False)
                lblStatus.Text = curSurveyString.Code & ": Points: " & curSurveyString.PointList.Count & " Length: " & FormatNumber(aiS.stringLength, 2) & " Intersections: " & aiS.intersectionCount
                ' Warning labels mark the string's self-intersections and a badge marks its start.
                draw.addWarningLabels(aiS.intersectionList, formManager.frmStringTheory.Model1, Enums.warningSymbolStyle.singleStringCross, True)
                draw.addStartOfStringBadge(curSurveyString, formManager.frmStringTheory.Model1)
                'Loop through get the string and self-intersect (change color in main text list)
                If curSurveyString IsNot Nothing Then
                    ' Rows whose first cell equals the string's Code turn light blue when the
                    ' string crosses itself, and white otherwise.
                    For Each rw As DataGridViewRow In dgvStrings.Rows
                        If rw.Cells(0).Value = curSurveyString.Code Then
                            If aiS.intersectionCount > 0 Then
                                rw.DefaultCellStyle.BackColor = Drawing.Color.LightBlue
                            Else
                                rw.DefaultCellStyle.BackColor = Drawing.Color.White
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                ' A failure anywhere in this block still clears loading before the method leaves.
                loading = False
            End Try
            loading = False
        End If
    End Sub
    ''' <summary>
    ''' Reads the GUID from the first cell of the first selected row and looks the string up in the
    ''' current point group. It then makes that string current without touching the grid selection.
    ''' In single-string mode the view is zoomed to fit. Errors are swallowed.
    ''' </summary>
    Private Sub updateStringsDGVRow()
        If loading = False Then
            If SurveyStringManager.curPointGroup IsNot Nothing Then
                If dgvStrings.SelectedRows.Count > 0 Then
                    Try
                        Dim stringGUID As String
                        stringGUID = CStr(dgvStrings.SelectedRows.Item(0).Cells(0).Value)
                        curSurveyString = SurveyStringManager.curPointGroup.returnSurveyString(stringGUID)
                        If curSurveyString IsNot Nothing Then
                            changeCurrentString(curSurveyString.GUID, False)
                            If stringDisplay = Enums.stringDisplayStatus.stringOnly Then
                                formManager.frmStringTheory.Model1.ZoomFit()
                                formManager.frmStringTheory.Model1.Invalidate()
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
    End Sub
    Private Sub dgvStrings_MouseClick(sender As Object, e As MouseEventArgs) Handles dgvStrings.MouseClick

    End Sub
    ''' <summary>
    ''' Reapplies the single-string filter. Does nothing when all strings are shown or no string is
    ''' current.
    ''' </summary>
    Public Sub updateStringFilterDisplay()
        If stringDisplay = Enums.stringDisplayStatus.stringOnly Then
            If curSurveyString IsNot Nothing Then
                draw.turnOffAllStringsExcept(curSurveyString.GUID, formManager.frmStringTheory.Model1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Toggles between showing all strings and showing the current string only. The button text
    ''' names the mode the next click switches to. Returning to all strings turns every entity back
    ''' on and redraws the surface for the current point group.
    ''' </summary>
    Private Sub btnStringDisplay_Click(sender As Object, e As EventArgs) Handles btnStringDisplay.Click
        If stringDisplay = Enums.stringDisplayStatus.allOn Then
            stringDisplay = Enums.stringDisplayStatus.stringOnly
            btnStringDisplay.Text = "Show All Strings"
            If curSurveyString IsNot Nothing Then
                draw.turnOffAllStringsExcept(curSurveyString.GUID, formManager.frmStringTheory.Model1)
            End If
        Else
            stringDisplay = Enums.stringDisplayStatus.allOn
            btnStringDisplay.Text = "Show Single Survey String"
            'display every DWG
            draw.turnOnAllEntities(formManager.frmStringTheory.Model1)
            draw.updateSurfaceDisplay(SurveyStringManager.curPointGroup, formManager.frmStringTheory.Model1)

        End If
    End Sub
    ''' <summary>
    ''' When live output is off, a full survey refresh and a CAD point attribute update run once
    ''' here. Viewer settings and the point groups file in the data folder are written before
    ''' SurveyStringManager.reset, which runs last.
    ''' </summary>
    Private Sub closeForm()
        If ribChkLiveOutput.Checked = False Then
            refreshSurvey_complete(Nothing)
            SurveyStringManager.updateCADPointAttributes(Nothing)
        End If
        Call viewerSettings.write()
        BELVETECCogoPointManager.writePointGroups(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPointGroups.dat", False)
        SurveyStringManager.reset()
    End Sub
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Every close goes through closeForm, whatever the close reason.
        closeForm()
    End Sub
    ''' <summary>
    ''' Rebuilds the current string's order with the picked points first, in pick order, followed by
    ''' the rest in their existing order. For string A, B, C, D with C then A picked, the result is
    ''' C, A, B, D.
    ''' </summary>
    Private Sub updateManualOrderedStringDisplay(Optional resetAfterDraw As Boolean = False)
        Try
            'create list of points. for existing do not double up
            Dim newList As List(Of BELVETECCogoPoint)
            newList = New List(Of BELVETECCogoPoint)
            newList.AddRange(manualSelectPointList)
            For Each p1 As BELVETECCogoPoint In curSurveyString.PointList
                Dim addCheck As Boolean
                addCheck = False
                For Each p2 As BELVETECCogoPoint In manualSelectPointList
                    If p2.GUID = p1.GUID Then addCheck = True
                Next
                If addCheck = False Then newList.Add(p1)
            Next
            ' The string's own list object is cleared and refilled, so any code holding that list
            ' sees the new order.
            curSurveyString.PointList.Clear()
            For Each p1 As BELVETECCogoPoint In newList
                curSurveyString.PointList.Add(p1)
            Next
            draw.clearWarningLabels(formManager.frmStringTheory.Model1)
            draw.redrawString(curSurveyString.GUID, formManager.frmStringTheory.Model1)
            ' With resetAfterDraw set, the picked list is cleared and the status line,
            ' intersection warnings and start badge are rebuilt. The default False keeps the
            ' picks, so each later pick extends them. Errors are swallowed.
            If resetAfterDraw = True Then
                manualSelectPointList.Clear()
                Dim aiS As New AIString(curSurveyString.PointList, 0, False)
                lblStatus.Text = curSurveyString.Code & ": Points: " & curSurveyString.PointList.Count & " Length: " & FormatNumber(aiS.stringLength, 2) & " Intersections: " & aiS.intersectionCount
                draw.addWarningLabels(aiS.intersectionList, formManager.frmStringTheory.Model1, Enums.warningSymbolStyle.singleStringCross, True)
                draw.addStartOfStringBadge(curSurveyString, formManager.frmStringTheory.Model1)
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
