' Event handlers on the main viewer form that manage an aerial image drawn in the Eyeshot model
' and run bulk edits on the current survey point group. The image handler builds a faded, rotated
' Picture entity from user-chosen raster settings and keeps it in the aerialImage field.
' removeAerialImage and addAerialImage both act on that field's current reference. The string
' handlers split or renumber the group's strings, push the changes on, and then refresh the views.
' Other handlers only set cmdPrompt, status and curStringCommand, or open dialogs. The camera
' handler hides labels whose anchors fall well outside the control.
Imports System.Linq

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub ribAddImage_Click(sender As Object, e As EventArgs) Handles ribAddImage.Click

        ' Removal goes by the current reference, so the old picture has to come out before
        ' aerialImage is replaced, or it would stay in the model.
        removeAerialImage()

        ' The form is hidden while the raster properties are gathered and shown again once that
        ' call returns.
        Me.Hide()

        Dim frm_Settings As New CADImage()
        BELVETECVisualisation.GetRasterImageProperties(frm_Settings)

        Me.Show()

        If Not frm_Settings Is Nothing Then
            ' An empty Path places nothing, and because the old picture was already removed, the
            ' model is left with no aerial image.
            If Not frm_Settings.Path = "" Then
                Dim angle As Double = 76.5

                Dim lbm As Drawing.Bitmap
                Dim whichPlane As devDept.Geometry.Plane = devDept.Geometry.Plane.XY

                Dim width As Double = frm_Settings.Width
                Dim height As Double = frm_Settings.Height
                Dim x As Double = frm_Settings.X - viewerSettings.xTransform
                Dim y As Double = frm_Settings.Y - viewerSettings.yTransform

                'dummy bitmaps to get scale factors
                Dim lbmD As System.Drawing.Bitmap = System.Drawing.Image.FromFile(frm_Settings.Path)
                ' For example, a Width of 200 over a 400-pixel image gives 0.5 units a pixel, so the
                ' picture is drawn 400 * 0.5 = 200 units wide (the rotated bitmap's pixels likewise).
                Dim xscale As Double = frm_Settings.Width / lbmD.Width
                Dim yscale As Double = frm_Settings.Height / lbmD.Height

                lbm = cadUtilities.rotateAerialImage(frm_Settings)

                lbm = FadeBitmap(lbm, 70)

                ' The insertion corner is the chosen position minus the viewer transform; for
                ' example, X 1000 with xTransform 900 puts the corner at 100.
                aerialImage = New devDept.Eyeshot.Entities.Picture(whichPlane,
                                                                   New devDept.Geometry.Point3D(frm_Settings.X - viewerSettings.xTransform,
                                                                                                frm_Settings.Y - viewerSettings.yTransform),
                                                                   lbm.Width * xscale,
                                                                   lbm.Height * yscale,
                                                                   BELVETECVisualisation.ConvertToBytes(lbm))

                ' The tag marks the entity as the aerial image, and turning off Selectable keeps
                ' picks in the viewport from landing on it.
                aerialImage.EntityData = "aerialImage"
                aerialImage.Selectable = False

                addAerialImage()

            End If
        End If

    End Sub
    ''' <summary>
    ''' The field is not cleared here, so addAerialImage can put the same entity back later.
    ''' </summary>
    Public Sub removeAerialImage()
        If Not aerialImage Is Nothing Then
            Model1.Entities.Remove(aerialImage)
        End If
    End Sub
    ''' <summary>
    ''' Besides adding the picture, this switches the active viewport to Rendered and invalidates
    ''' the control so it redraws with the image.
    ''' </summary>
    Public Sub addAerialImage()
        If Not aerialImage Is Nothing Then
            Model1.Entities.Add(aerialImage)
            Model1.ActiveViewport.DisplayMode = devDept.Eyeshot.displayType.Rendered
            Model1.Invalidate()
        End If
    End Sub
    Private Sub rinBtnSplitAllCodes_Click(sender As Object, e As EventArgs) Handles rinBtnSplitAllCodes.Click

        If Not curSurveyString Is Nothing Then

            If Not SurveyStringManager.curPointGroup Is Nothing Then

                Dim ans As Integer
                ans = MessageBox.Show("Are you sure you want to split all strings " & _
                                      "using a specified segment length?", _
                                      "Split Strings " & _
                                      "(By Segment Length)", MessageBoxButtons.YesNo)

                If ans = DialogResult.Yes Then

                    Try
                        ' Cancelling the box or typing non-numeric text fails the IsNumeric test
                        ' below, so nothing is split.
                        Dim segLength As String = InputBox("Enter segment length: ", "Segment Length", "20")

                        If IsNumeric(segLength) Then

                            ' The loop runs over a copy, so changes made to surveyStringsList by a
                            ' split or audit do not break the enumeration.
                            Dim ssList As List(Of BELVETECSurveyString) = New List(Of BELVETECSurveyString)
                            ssList.AddRange(SurveyStringManager.curPointGroup.surveyStringsList)
                            For Each ss As BELVETECSurveyString In ssList
                                ' Errors are swallowed per string, so one failing split does not
                                ' stop the remaining strings from being processed.
                                Try
                                    If Not ss Is Nothing Then
                                        StringCalc.splitByDistance(ss, CDbl(segLength))
                                        ' The group's strings are audited after every single
                                        ' split, not once at the end.
                                        SurveyStringManager.curPointGroup.auditSurveyStrings(SurveyStringManager.curPointGroup.stringSurveyTable, False)
                                    End If
                                Catch ex As Exception
                                End Try
                            Next

                            If Not SurveyStringManager.curPointGroup Is Nothing Then
                                If Not curSurveyString Is Nothing Then
                                    SurveyStringManager.curPointGroup.updatePointsToCivil3D(Nothing)
                                End If
                            End If
                            refreshSurvey_complete(Nothing)
                            refreshSurveyStringsDGV()

                            ' The status text is cleared and the command reset, so no pending
                            ' string command is left active.
                            lblStatus.Text = ""
                            curStringCommand = Enums.stringCommand.none

                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' The dialog is modeless, so execution continues right away and the editor is then filled with
    ''' the current string's points.
    ''' </summary>
    Private Sub EditCodesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditCodesToolStripMenuItem.Click
        If Not curSurveyString Is Nothing Then
            Dim frmCodeEditor As New frmGlobalEditor(SurveyStringManager.curPointGroup)
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frmCodeEditor)
            frmCodeEditor.refreshData(curSurveyString.PointList)
        End If
    End Sub
    ''' <summary>
    ''' Same behaviour as the other Edit Codes menu item.
    ''' </summary>
    Private Sub EditCodesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EditCodesToolStripMenuItem1.Click
        If Not curSurveyString Is Nothing Then
            Dim frmCodeEditor As New frmGlobalEditor(SurveyStringManager.curPointGroup)
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frmCodeEditor)
            frmCodeEditor.refreshData(curSurveyString.PointList)
        End If
    End Sub
    ''' <summary>
    ''' Nothing is appended here; it only shows the prompt and sets the view to wait for a point
    ''' pick under the appendCode command.
    ''' </summary>
    Private Sub ribBtnAppendCodes_Click(sender As Object, e As EventArgs) Handles ribBtnAppendCodes.Click
        If Not curCogoPoint Is Nothing Then

            cmdPrompt.Text = "(Append Code) Select Cogo Point to adopt code from: "
            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.appendCode

        End If
    End Sub
    ''' <summary>
    ''' Menu twin of the ribbon Append Code button.
    ''' </summary>
    Private Sub AppendCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AppendCodeToolStripMenuItem.Click
        If Not curCogoPoint Is Nothing Then

            cmdPrompt.Text = "(Append Code) Select Cogo Point to adopt code from: "
            cmdPrompt.BringToFront()
            status = Enums.viewStatus.awaitingPointSelect
            curStringCommand = Enums.stringCommand.appendCode

        End If
    End Sub
    Private Sub Model1_CameraChanged(sender As Object, e As devDept.Eyeshot.Control.CameraMoveEventArgs) Handles Model1.CameraChanged

        ' The zoom factor is stored on every camera change.
        curZoomLevel = Model1.ActiveViewport.Camera.ZoomFactor

        Model1.ActiveViewport.AutoHideLabels = True

        ' Labels are culled only above the configured zoom rate; at or below it the loop is
        ' skipped, so labels keep whatever visibility they last had.
        If formManager.frmStringTheory.curZoomLevel > SurveyStringManager.Settings.LabelZoomRate Then

            Dim paddingAllowance As Integer = 200

            ' Each anchor is projected to screen space at Z 0 and tested against the control
            ' bounds widened by the padding. With a control 800 pixels wide, a label stays visible
            ' for screen X from -200 to 1000.
            For Each l As devDept.Eyeshot.Control.Labels.Label In Model1.ActiveViewport.Labels

                Dim anchorPoint As devDept.Geometry.Point3D
                anchorPoint = Model1.WorldToScreen(New devDept.Geometry.Point3D(l.AnchorPoint.X, l.AnchorPoint.Y, 0))

                'Show-hide labels based on visibility on screen
                If anchorPoint.X < 0 - paddingAllowance Or _
                    anchorPoint.X > Model1.Width + paddingAllowance Or _
                    anchorPoint.Y < 0 - paddingAllowance Or _
                    anchorPoint.Y > Model1.Height + paddingAllowance Then

                    l.Visible = False
                Else
                    l.Visible = True
                End If

            Next

        End If

    End Sub
    Private Sub ribBtnBuildSurface_Click(sender As Object, e As EventArgs) Handles ribBtnBuildSurface.Click
        If Not SurveyStringManager.curPointGroup Is Nothing Then
            SurveyStringManager.curPointGroup.buildSurface(True)
        End If
    End Sub
    Private Sub ribChkUpdateSurface_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkUpdateSurface.CheckBoxCheckChanged
        ' The loading flag keeps a checkbox change made while loading from being written back to
        ' the point group.
        If Not loading Then
            If Not SurveyStringManager.curPointGroup Is Nothing Then
                SurveyStringManager.curPointGroup.createSurface = ribChkUpdateSurface.Checked
            End If
        End If
    End Sub
    Private Sub ribBtnSetParameters_Click(sender As Object, e As EventArgs) Handles ribBtnSetParameters.Click
        Dim frm_pointParams As AJEBfrmPointParameter = New AJEBfrmPointParameter

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frm_pointParams)

    End Sub
    ''' <summary>
    ''' Renumbers every point in string order, then point order within each string, starting from
    ''' the entered number.
    ''' </summary>
    Private Sub ribBtnAutoNumberPoints_Click(sender As Object, e As EventArgs) Handles ribBtnAutoNumberPoints.Click

        Dim totAddedPoints As Long
        Dim newPtList As New List(Of BELVETECCogoPoint)

        If Not SurveyStringManager.curPointGroup Is Nothing Then

            Dim ans As Integer
            ans = MessageBox.Show("Are you sure you want to re-number all points?",
                                  "Auto Number All Points", MessageBoxButtons.YesNo)

            If ans = DialogResult.Yes Then

                Dim newNumber As String
                newNumber = InputBox("Enter starting Point Number:", "", "")

                If IsNumeric(newNumber) Then

                    ' The entered number is the first candidate, not a guaranteed result.
                    totAddedPoints = CType(newNumber, Long)

                    For Each cs As BELVETECSurveyString In SurveyStringManager.curPointGroup.surveyStringsList
                        For Each cp As BELVETECCogoPoint In cs.PointList

                            ' The candidate is passed through returnNextAvailablePointNumber, and
                            ' the counter then moves one past the number used. Starting at 100,
                            ' the first point gets the number that call returns for 100, say 100,
                            ' and the next candidate is 101.
                            totAddedPoints = BELVETECCogoPointManager.returnNextAvailablePointNumber(totAddedPoints, Nothing)

                            With cp
                                .pointNumber = totAddedPoints
                                .setPropertyValue("Point Number", CStr(.pointNumber))

                                ' curCogoPoint ends up as the last renumbered point.
                                curCogoPoint = cp

                                newPtList.Add(cp)

                            End With

                            totAddedPoints += 1

                        Next
                    Next

                    If Not SurveyStringManager.curPointGroup Is Nothing Then
                        ' Only the points collected in newPtList are sent on, and the survey view
                        ' is then refreshed with the same list.
                        SurveyStringManager.curPointGroup.updatePointsToCivil3D(newPtList)
                    End If

                    refreshSurvey(True, newPtList, True)
                    updateStringsDGVRow()
                    updatePointsList()

                End If
            End If

        End If

    End Sub
    Private Sub CADZoomToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CADZoomToolStripMenuItem.Click
        If Not curCogoPoint Is Nothing Then
            BELVETECCogoPointUtilities.zoomToPoint(curCogoPoint, 5)
        End If
    End Sub
    Private Sub Model1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Model1.MouseDoubleClick
        ' Only a middle-button double-click fits the view; other buttons are ignored.
        If e.Button = System.Windows.Forms.MouseButtons.Middle Then
            Model1.ZoomFit()
        End If
    End Sub
    Private Sub ribBtnSettings_Click(sender As Object, e As EventArgs) Handles ribBtnSettings.Click
        Dim ins As New frmSettings
        ' show
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(ins)
        ' After the modal settings dialog closes, the display and selection colour are refreshed
        ' only when a point group is loaded.
        If Not SurveyStringManager.curPointGroup Is Nothing Then
            ' update ui
            updateDisplay(SurveyStringManager.curPointGroup.pointList)
            Model1.SelectionColor = SurveyStringManager.Settings.LabelSelectionColor
        End If
    End Sub
End Class
