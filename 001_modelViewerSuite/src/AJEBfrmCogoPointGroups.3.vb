' Handles the point-group editor form's buttons and grid events, turning user actions into edits
' on the current group (curPointGroup) and on the shared point store in BELVETECCogoPointManager.
' Most handlers follow one path: copy the form's controls into the group with setFromForm, let the
' group rebuild dgvPointList through update when BELVETECStringTheoryLoader reports that library
' is not loaded, refresh survey strings, then save to the data folder as cogoPointGroups.dat or
' cogoPoints.dat. The shared loading flag marks stretches where the code itself writes controls
' through setToForm, so change handlers skip re-reading the form during them. Renumber, offset,
' rotate and scale act on the selected rows when more than one row is selected, and on the whole
' group otherwise.
Imports Eyeshot = devDept.Eyeshot
Imports DataTable = System.Data.DataTable
Imports System.ComponentModel
Imports ardLibraries
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Application

Partial Public Class AJEBfrmCogoPointGroups
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rereads the form into the current group, refreshes the count labels and grid, and by default
    ''' saves the group definitions. Passing False skips the toolspace refresh and the file write.
    ''' </summary>
    Private Sub updatePointGroup(Optional ByVal writePointGroups As Boolean = True)
        ' While loading is set, controls are being filled from the group, so copying them back
        ' here would write half-filled values into it.
        If Not loading Then
            If Not curPointGroup Is Nothing Then
                curPointGroup.setFromForm(Me)
            End If
        End If
        ' Returns the form to its first tab, so the refreshed point list is what the user sees.
        grpTabs.SelectedIndex = 0
        ' Counts every point held by the manager, not just the points in this group.
        Me.lblTotalPoints.Text = "Total points: " & BELVETECCogoPointManager.pointList.Count
        If dgvPointList.Rows.Count > 0 Then
            ' Example: 25 grid rows in a group named "Topo" gives "25 points in Topo".
            Me.lblTotalPointsPG.Text = dgvPointList.Rows.Count & " points in " & txtName.Text
        Else
            Me.lblTotalPointsPG.Text = ""
        End If
        ' Appends a survey-string count to the group label, e.g. "25 points in Topo (Contains 3
        ' Survey Strings)".
        If curPointGroup.surveyStringsList.Count > 0 Then
            Me.lblTotalPointsPG.Text = Me.lblTotalPointsPG.Text & " (" & "Contains " & curPointGroup.surveyStringsList.Count & " Survey Strings)"
        End If
        If Not curPointGroup Is Nothing Then
            ' The grid rebuild and survey-string refresh run only when the StringTheory library is
            ' not loaded.
            If Not BELVETECStringTheoryLoader.IsStringTheoryLoaded() Then
                curPointGroup.update(dgvPointList, True)
                BELVETECCogoPointManager.updateSurveyStrings(Nothing, True)
            End If
            If writePointGroups Then
                Call LANTERIXApi.Utilities.updateToolspaces()
                ' The False flag is the local save; btnSetAsGlobal_Click writes the same file name
                ' to the common folder with True.
                BELVETECCogoPointManager.writePointGroups(modPublics.zdat.filePaths.datafolder & "cogoPointGroups.dat", False)
            End If
        End If
    End Sub

    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        ' Refreshes and also saves, the same as any other full update.
        Call updatePointGroup(True)
    End Sub
    Private Sub btnOutputTable1_Click(sender As System.Object, e As System.EventArgs) Handles btnOutputTable1.Click
        ' Copies the visible grid rows into an AutoCAD table, using the group name as the table
        ' title.
        Call LANTERIXApi.Utilities.DataViewtoACADTable(dgvPointList, txtName.Text, Me)
    End Sub
    Private Sub btnExportCSV1_Click(sender As System.Object, e As System.EventArgs) Handles btnExportCSV1.Click
        ' The file format chosen in cboFileFormat decides both the save-dialog filter and how the
        ' group is written out.
        Dim pFile As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(cboFileFormat.Text)
        ' Example: a format whose extension is "csv" gives the filter "Point File|*.csv".
        SaveFileDialog1.Filter = "Point File|*." & pFile.fileExtension
        SaveFileDialog1.Title = "Export Point File"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            If Not curPointGroup Is Nothing And Not pFile Is Nothing Then
                ' Writes the current group's points to the chosen path in the chosen format.
                pFile.exportPointFile(curPointGroup, SaveFileDialog1.FileName, True)
            End If
        End If
    End Sub
    Private Sub btnSetAsGlobal_Click(sender As System.Object, e As System.EventArgs) Handles btnSetAsGlobal.Click
        ' Three outcomes: Cancel and No both leave without writing, and only Yes writes.
        Dim box As MsgBoxResult = MessageBox.Show("Are you sure you want to set these Point Groups as global/default?", "Set Point Groups As Global", MessageBoxButtons.YesNoCancel)
        If box = DialogResult.Cancel Then
        ElseIf box = DialogResult.No Then
            Exit Sub
        ElseIf box = DialogResult.Yes Then
            ' Writes the groups to the common folder instead of the per-project data folder, with
            ' the flag set to True.
            BELVETECCogoPointManager.writePointGroups(modPublics.zdat.filePaths.commonFolder & "cogoPointGroups.dat", True)
        End If
    End Sub
    ''' <summary>
    ''' Opens the property-list editor on the temporary point's style, then reloads the form so its
    ''' controls match the changed style.
    ''' </summary>
    Private Sub btnPropertyList_Click(sender As System.Object, e As System.EventArgs) Handles btnPropertyList.Click
        If Not tmpPoint.style Is Nothing Then
            Dim frm As New AJEBfrmPointPropertyList(tmpPoint.style)
            AcApp.ShowModalDialog(frm)

            ' Takes back the style as edited in the dialog before the group rereads the form.
            tmpPoint.style = frm.curPointStyle
            If Not curPointGroup Is Nothing Then
                curPointGroup.setFromForm(Me)
            End If
            ' setFromForm stores the form's state, then setToForm redraws the controls from the
            ' group. loading is raised around setToForm so chkUsePropertyList_CheckedChanged and
            ' similar handlers do not run their own rereads while controls are being set.
            loading = True
            If Not curPointGroup Is Nothing Then
                curPointGroup.setToForm(Me)
            End If
            loading = False
            If Not BELVETECStringTheoryLoader.IsStringTheoryLoaded() Then
                curPointGroup.update(dgvPointList, True)
                BELVETECCogoPointManager.updateSurveyStrings(Nothing, True)
            End If
            ' Same label refresh as in updatePointGroup, but the group definitions are not saved
            ' here.
            Me.lblTotalPoints.Text = "Total points: " & BELVETECCogoPointManager.pointList.Count
            If dgvPointList.Rows.Count > 0 Then
                Me.lblTotalPointsPG.Text = dgvPointList.Rows.Count & " points in " & txtName.Text
            Else
                Me.lblTotalPointsPG.Text = ""
            End If
            If curPointGroup.surveyStringsList.Count > 0 Then
                Me.lblTotalPointsPG.Text = Me.lblTotalPointsPG.Text & " (" & "Contains " & curPointGroup.surveyStringsList.Count & " Survey Strings)"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggling the property list changes which properties the condition grids can offer, so the
    ''' group is stored and the form is redrawn from it.
    ''' </summary>
    Private Sub chkUsePropertyList_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkUsePropertyList.CheckedChanged
        ' Skips the work when the change came from setToForm rather than from the user.
        If Not loading Then
            If Not curPointGroup Is Nothing Then
                curPointGroup.setFromForm(Me)
            End If
            loading = True
            If Not curPointGroup Is Nothing Then
                curPointGroup.setToForm(Me)
            End If
            loading = False
            If Not BELVETECStringTheoryLoader.IsStringTheoryLoaded() Then
                curPointGroup.update(dgvPointList, True)
                BELVETECCogoPointManager.updateSurveyStrings(Nothing, True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' An empty DataError handler stops DataGridView from showing its default error dialog when a
    ''' cell value does not fit its column, such as a combo value missing from the list.
    ''' </summary>
    Private Sub dgvExcludeConditions_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvExcludeConditions.DataError
    End Sub

    Private Sub dgvIncludeConditions_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvIncludeConditions.DataError
    End Sub

    Private Sub dgvPointList_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvPointList.DataError
    End Sub

    ''' <summary>
    ''' Saves group definitions whenever the form closes, so edits persist even if Refresh was never
    ''' pressed.
    ''' </summary>
    Private Sub AJEBfrmCogoPointGroups_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call LANTERIXApi.Utilities.updateToolspaces()
        BELVETECCogoPointManager.writePointGroups(modPublics.zdat.filePaths.datafolder & "cogoPointGroups.dat", False)
    End Sub
    ''' <summary>
    ''' Adds one include condition per COGO point the user picks in the drawing, each of the form
    ''' "Number Equals &lt;point number&gt;".
    ''' </summary>
    Private Sub btnSelectPtsInclude_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectPtsInclude.Click
        ' Hides the form so the user can pick points in the drawing; it is shown again at the end.
        Me.Hide()
        Dim p As List(Of BELVETECCogoPoint) = BELVETECCogoPointUtilities.selectCOGOPoints()
        If Not p Is Nothing Then
            For Each pnt As BELVETECCogoPoint In p
                Try
                    ' Adds a blank row, then fills the last row, which is the one just added.
                    dgvIncludeConditions.Rows.Add()
                    Dim dr As DataGridViewRow = dgvIncludeConditions.Rows.Item(dgvIncludeConditions.RowCount - 1)
                    Dim cellProp As DataGridViewComboBoxCell = CType(dr.Cells(0), DataGridViewComboBoxCell)
                    Dim cellType As DataGridViewComboBoxCell = CType(dr.Cells(1), DataGridViewComboBoxCell)
                    ' The property combo offers the group's own property list only when
                    ' chkUsePropertyList is checked; otherwise it gets the default set.
                    If chkUsePropertyList.Checked Then
                        BELVETECPointGroupUtilities.populateProperty(cellProp, curPointGroup.propertyList)
                    Else
                        BELVETECPointGroupUtilities.populateProperty(cellProp, Nothing)
                    End If
                    BELVETECPointGroupUtilities.populateTypes(cellType)
                    ' The values must match entries that populateProperty and populateTypes put
                    ' into the combo lists, or DataError fires.
                    dr.Cells(0).Value = "Number"
                    dr.Cells(1).Value = "Equals"
                    dr.Cells(2).Value = pnt.pointNumber
                Catch ex As Exception

                End Try
            Next
            ' Stores the new condition rows in the group; the point list itself is not rebuilt
            ' here.
            curPointGroup.setFromForm(Me)
        End If
        Me.Show()

    End Sub

    ''' <summary>
    ''' Same as btnSelectPtsInclude_Click but fills the exclude-conditions grid, so the picked
    ''' points are removed from the group.
    ''' </summary>
    Private Sub btnSelectPtsExclude_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectPtsExclude.Click
        Me.Hide()
        Dim p As List(Of BELVETECCogoPoint) = BELVETECCogoPointUtilities.selectCOGOPoints()
        If Not p Is Nothing Then
            For Each pnt As BELVETECCogoPoint In p
                Try
                    dgvExcludeConditions.Rows.Add()
                    Dim dr As DataGridViewRow = dgvExcludeConditions.Rows.Item(dgvExcludeConditions.RowCount - 1)
                    Dim cellProp As DataGridViewComboBoxCell = CType(dr.Cells(0), DataGridViewComboBoxCell)
                    Dim cellType As DataGridViewComboBoxCell = CType(dr.Cells(1), DataGridViewComboBoxCell)
                    If chkUsePropertyList.Checked Then
                        BELVETECPointGroupUtilities.populateProperty(cellProp, curPointGroup.propertyList)
                    Else
                        BELVETECPointGroupUtilities.populateProperty(cellProp, Nothing)
                    End If
                    BELVETECPointGroupUtilities.populateTypes(cellType)
                    dr.Cells(0).Value = "Number"
                    dr.Cells(1).Value = "Equals"
                    dr.Cells(2).Value = pnt.pointNumber
                Catch ex As Exception

                End Try
            Next
            curPointGroup.setFromForm(Me)
        End If
        Me.Show()
    End Sub
    ''' <summary>
    ''' Deletes the COGO points behind the selected grid rows from the shared store and saves the
    ''' point file. Groups marked isCivil3D are left untouched.
    ''' </summary>
    Private Sub deleteSelectedPoints()
        If Not curPointGroup Is Nothing Then
            If curPointGroup.isCivil3D = False Then
                Dim box As String = MessageBox.Show("Are you sure you want to delete selected COGO Points in this Point Group?", "Delete COGO Points", MessageBoxButtons.YesNo)
                ' 6 is the numeric value of DialogResult.Yes; the result is compared after being
                ' stored as a string.
                If box = 6 Then
                    Dim selPoints As New List(Of BELVETECCogoPoint)
                    If dgvPointList.SelectedRows.Count > 0 Then
                        ' Walks all rows in grid order and keeps the selected ones, mapping each
                        ' back to its COGO point through the group.
                        For i As Integer = 0 To dgvPointList.Rows.Count - 1
                            Dim dgvRow As DataGridViewRow = dgvPointList.Rows(i)
                            If dgvRow.Selected = True Then
                                Dim p As BELVETECCogoPoint = curPointGroup.returnCOGOPoint(dgvRow)
                                selPoints.Add(p)
                            End If
                        Next
                    End If
                    ' With no selection the list is empty, and that empty list is what is passed
                    ' on.
                    BELVETECCogoPointManager.deletePoints(selPoints, True)
                    ' The labels are built from the grid as it stands before update rebuilds it
                    ' below.
                    Me.lblTotalPoints.Text = "Total points: " & BELVETECCogoPointManager.pointList.Count
                    If dgvPointList.Rows.Count > 0 Then
                        Me.lblTotalPointsPG.Text = dgvPointList.Rows.Count & " points in " & txtName.Text
                    Else
                        Me.lblTotalPointsPG.Text = ""
                    End If
                    If curPointGroup.surveyStringsList.Count > 0 Then
                        Me.lblTotalPointsPG.Text = Me.lblTotalPointsPG.Text & " (" & "Contains " & curPointGroup.surveyStringsList.Count & " Survey Strings)"
                    End If
                    If Not BELVETECStringTheoryLoader.IsStringTheoryLoaded() Then
                        curPointGroup.update(dgvPointList, True)
                        BELVETECCogoPointManager.updateSurveyStrings(Nothing, True)
                    End If
                    ' Saves every point to the data folder after the delete.
                    BELVETECCogoPointManager.writePoints(modPublics.zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
                End If
            End If
        End If
    End Sub
    Private Sub btnDeleteAllPoints_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteAllPoints.Click
        ' Deletes the selected rows only; all points are deleted only when every row is selected.
        deleteSelectedPoints()
    End Sub

    Private Sub dgvPointList_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub

    Private Sub dgv(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    ''' <summary>
    ''' When chkZoom is checked, clicking a row zooms the drawing to that row's point, using the
    ''' zoom value typed in txtPointZoom.
    ''' </summary>
    Private Sub dgvPointList_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPointList.CellClick
        Dim rowIndex As Integer = e.RowIndex
        Try
            If chkZoom.Checked = True Then
                Dim p As BELVETECCogoPoint = curPointGroup.returnCOGOPoint(dgvPointList.Rows(e.RowIndex))
                If Not p Is Nothing Then
                    BELVETECCogoPointUtilities.zoomToPoint(p, txtPointZoom.Text)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SaveFileDialog1_FileOk(sender As Object, e As CancelEventArgs) Handles SaveFileDialog1.FileOk

    End Sub

    Private Sub dgvPointList_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPointList.CellContentClick

    End Sub

    Private Sub dgvPointList_SelectionChanged(sender As Object, e As EventArgs) Handles dgvPointList.SelectionChanged

    End Sub

    ''' <summary>
    ''' Double-clicking a row opens the single-point editor, then refreshes labels and the grid and,
    ''' for Civil 3D groups, pushes the edited point back.
    ''' </summary>
    Private Sub dgvPointList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPointList.CellDoubleClick
        Try
            Dim p As BELVETECCogoPoint = curPointGroup.returnCOGOPoint(dgvPointList.Rows(e.RowIndex))
            If Not p Is Nothing Then
                Dim frm As New AJEBfrmCogoPointEdit(p)
                ' Modal, so the refresh below runs only after the editor closes.
                AcApp.ShowModalDialog(frm)
                grpTabs.SelectedIndex = 0
                Me.lblTotalPoints.Text = "Total points: " & BELVETECCogoPointManager.pointList.Count
                If dgvPointList.Rows.Count > 0 Then
                    Me.lblTotalPointsPG.Text = dgvPointList.Rows.Count & " points in " & txtName.Text
                Else
                    Me.lblTotalPointsPG.Text = ""
                End If
                If curPointGroup.surveyStringsList.Count > 0 Then
                    Me.lblTotalPointsPG.Text = Me.lblTotalPointsPG.Text & " (" & "Contains " & curPointGroup.surveyStringsList.Count & " Survey Strings)"
                End If
                If curPointGroup.isCivil3D Then
                    ' Only this one point is sent, wrapped in a one-item list.
                    curPointGroup.updatePointsToCivil3D(New List(Of BELVETECCogoPoint)({p}))
                End If
                If Not BELVETECStringTheoryLoader.IsStringTheoryLoaded() Then
                    curPointGroup.update(dgvPointList, True)
                    BELVETECCogoPointManager.updateSurveyStrings(Nothing, True)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Renumbers points either by adding an increment or by numbering them in sequence from a start
    ''' value. More than one selected row limits the change to those rows; otherwise every point in
    ''' the group is renumbered.
    ''' </summary>
    Private Sub renumberPoint(Optional increment As Boolean = False)
        If Not curPointGroup Is Nothing Then
            Try
                Dim box As String = MessageBox.Show("Are you sure you want to renumber selected/all COGO Points in this Point Group?" & " (Note: All points will be renumbered if only one point is selected.)", "Renumber COGO Points", MessageBoxButtons.YesNo)
                If box = 6 Then
                    Dim num As Double = 0.0
                    Dim initPointNum As String
                    If increment = True Then
                        ' InputBox returns text that VB converts to Double here; cancel returns an
                        ' empty string, which cannot be converted, so the Catch ends the operation
                        ' without changes.
                        num = InputBox("Enter point number increment:", "COGO Points")
                    Else
                        initPointNum = InputBox("Specify starting point number:", "COGO Points")
                    End If
                    Dim e As Integer = initPointNum
                    Dim h As Integer = 0
                    Dim selPoints As New List(Of BELVETECCogoPoint)
                    If dgvPointList.SelectedRows.Count > 1 Then
                        For i As Integer = 0 To dgvPointList.Rows.Count - 1
                            Dim dgvRow As DataGridViewRow = dgvPointList.Rows(i)
                            If dgvRow.Selected = True Then
                                Dim p As BELVETECCogoPoint = curPointGroup.returnCOGOPoint(dgvRow)
                                If increment = True Then
                                    ' Example: increment 5 turns point 12 into 17.
                                    p.pointNumber = p.pointNumber + num
                                Else
                                    ' Sequential mode: start 100 and three selected rows give 100,
                                    ' 101, 102, in grid order.
                                    p.pointNumber = initPointNum + h
                                    h = h + 1
                                End If
                                ' Keeps the point's property table in step with its number, since
                                ' the grid and exports read properties.
                                p.setPropertyValue("Point Number", p.pointNumber)
                                selPoints.Add(p)
                            End If
                        Next
                    Else
                        ' With zero or one row selected, the group's own point order sets the
                        ' numbering, not the grid order.
                        For Each p As BELVETECCogoPoint In curPointGroup.pointList
                            If increment = True Then
                                p.pointNumber = p.pointNumber + num
                            Else
                                p.pointNumber = e + h
                                h = h + 1
                            End If
                            p.setPropertyValue("Point Number", p.pointNumber)
                            selPoints.Add(p)
                        Next
                    End If
                    ' Called for every renumber, whether or not the group is marked isCivil3D.
                    curPointGroup.updatePointsToCivil3D(selPoints)
                    If Not BELVETECStringTheoryLoader.IsStringTheoryLoaded() Then
                        curPointGroup.update(dgvPointList, True)
                        BELVETECCogoPointManager.updateSurveyStrings(Nothing, True)
                    End If
                    BELVETECCogoPointManager.writePoints(modPublics.zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
                    ' Runs after the save, so the attributes reflect the new numbers.
                    BELVETECCogoPointManager.updatePointAttributes()
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Sets the elevation of the selected points from a surface chosen in a dialog, plus an offset
    ''' from its increment box.
    ''' </summary>
    Private Sub setElevationFromSurface()
        If Not curPointGroup Is Nothing Then
            Try
                Dim box As String = MessageBox.Show("Are you sure you want to edit the elevation of selected COGO Points in this Point Group?", "Surface Reference COGO Points", MessageBoxButtons.YesNo)
                If box = 6 Then
                    Dim frm As New AJEBfrmSelectSurfaceForDrape
                    AcApp.ShowModalDialog(frm)
                    Dim selPoints As New List(Of BELVETECCogoPoint)
                    ' Needs more than one selected row, a dialog not cancelled and a surface name.
                    ' Otherwise nothing is changed, but the group update and file save below still
                    ' run.
                    If dgvPointList.SelectedRows.Count > 1 And frm._cancelled = False And frm.cboSurfaces.Text <> "" Then
                        For i As Integer = 0 To dgvPointList.Rows.Count - 1
                            Dim dgvRow As DataGridViewRow = dgvPointList.Rows(i)
                            If dgvRow.Selected = True Then
                                Dim p As BELVETECCogoPoint = curPointGroup.returnCOGOPoint(dgvRow)
                                ' Samples the named surface at the point's plan position.
                                Dim e As Double = LANTERIXApi.Surfaces.returnElevation(frm.cboSurfaces.Text, p.pointDetails.X, p.pointDetails.Y)
                                If e < -1000.0 Then
                                    Continue For 'no elevation returned'
                                Else
                                    ' Example: surface 52.3 and increment 1.5 give Z 53.8. A
                                    ' non-numeric increment makes CDbl throw, and the Catch stops
                                    ' the whole edit.
                                    p.pointDetails.Z = e + CDbl(frm.txtIncrement.Text)
                                    p.setPropertyValue("Elevation", p.pointDetails.Z)
                                    selPoints.Add(p)
                                End If
                            End If
                        Next
                    End If
                    curPointGroup.updatePointsToCivil3D(selPoints)
                    If Not BELVETECStringTheoryLoader.IsStringTheoryLoaded() Then
                        curPointGroup.update(dgvPointList, True)
                        BELVETECCogoPointManager.updateSurveyStrings(Nothing, True)
                    End If
                    BELVETECCogoPointManager.writePoints(modPublics.zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
                    BELVETECCogoPointManager.updatePointAttributes()
                End If
            Catch ex As Exception

            End Try
        End If

    End Sub
    ''' <summary>
    ''' Moves points by a distance along an angle typed in input boxes, which default to 10 and 180
    ''' degrees.
    ''' </summary>
    Private Sub offsetPoints()
        If Not curPointGroup Is Nothing Then
            Try
                Dim box As String = MessageBox.Show("Are you sure you want to offset the selected COGO Points in this Point Group?", "Offset COGO Points", MessageBoxButtons.YesNo)
                If box = 6 Then
                    Me.Hide()
                    ' pList and selPoints are filled in the same order, so each geometry point
                    ' lines up with its COGO point.
                    Dim pList As New List(Of BELVETECGeom.point)
                    Dim selPoints As New List(Of BELVETECCogoPoint)
                    Dim pDist As Double = InputBox("Enter Distance: ", "Distance", 10)
                    Dim pAngle As Double = InputBox("Enter Angle (degrees): ", "Angle", 180)
                    If dgvPointList.SelectedRows.Count > 1 Then
                        For i As Integer = 0 To dgvPointList.Rows.Count - 1
                            Dim dgvRow As DataGridViewRow = dgvPointList.Rows(i)
                            If dgvRow.Selected = True Then
                                Dim p As BELVETECCogoPoint = curPointGroup.returnCOGOPoint(dgvRow)
                                pList.Add(p.pointDetails)
                                selPoints.Add(p)
                            End If
                        Next
                    Else
                        For Each p As BELVETECCogoPoint In curPointGroup.pointList
                            pList.Add(p.pointDetails)
                            selPoints.Add(p)
                        Next
                    End If
                    ' Moves every point in pList by the same distance and direction.
                    BELVETECGeom.PointHelper.OffsetPoints(pList, pDist, pAngle)
                    ' Sends the moved COGO points on so the group, drawing and saved data can be
                    ' brought up to date.
                    Call updatePointsAfterEdit(selPoints)
                    Me.Show()
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Rotates points about a base point picked on screen, by the angle from that base to a second
    ''' picked point.
    ''' </summary>
    Private Sub rotatePoints()
        If Not curPointGroup Is Nothing Then
            Try
                Dim box As String = MessageBox.Show("Are you sure you want to rotate the selected COGO Points in this Point Group?", "Rotate COGO Points", MessageBoxButtons.YesNo)
                If box = 6 Then
                    Me.Hide()
                    Dim pList As New List(Of BELVETECGeom.point)
                    Dim selPoints As New List(Of BELVETECCogoPoint)
                    Dim pt1 As BELVETECGeom.point = LANTERIXApi.onScreenPick.pick2dPoint("Select Base Point: ")
                    Dim pt2 As BELVETECGeom.point = LANTERIXApi.onScreenPick.pick2dPoint("Select Rotation Point: ")
                    ' The rotation angle comes from the direction pt1→pt2 rather than from typed
                    ' input.
                    Dim angle As Double = BELVETECGeom.PointHelper.Angle(pt1, pt2)
                    If dgvPointList.SelectedRows.Count > 1 Then
                        For i As Integer = 0 To dgvPointList.Rows.Count - 1
                            Dim dgvRow As DataGridViewRow = dgvPointList.Rows(i)
                            If dgvRow.Selected = True Then
                                Dim p As BELVETECCogoPoint = curPointGroup.returnCOGOPoint(dgvRow)
                                pList.Add(p.pointDetails)
                                selPoints.Add(p)
                            End If
                        Next
                    Else
                        For Each p As BELVETECCogoPoint In curPointGroup.pointList
                            pList.Add(p.pointDetails)
                            selPoints.Add(p)
                        Next
                    End If
                    ' Every listed point turns about pt1 through the same angle.
                    BELVETECGeom.PointHelper.RotatePoints(pList, pt1, angle)
                    Call updatePointsAfterEdit(selPoints)
                    Me.Show()
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Scales the points' distances from a picked base point by a typed factor, which defaults to
    ''' 2.
    ''' </summary>
    Private Sub scalePoints()
        If Not curPointGroup Is Nothing Then
            Try
                Dim box As String = MessageBox.Show("Are you sure you want to scale the selected COGO Points in this Point Group?", "Scale COGO Points", MessageBoxButtons.YesNo)
                If box = 6 Then
                    Me.Hide()
                    Dim pList As New List(Of BELVETECGeom.point)
                    Dim selPoints As New List(Of BELVETECCogoPoint)
                    Dim pt1 As BELVETECGeom.point = LANTERIXApi.onScreenPick.pick2dPoint("Select Base Point: ")
                    ' Example: factor 2 with a point 5 units east of the base moves it to 10 units
                    ' east; a factor below 1 pulls points toward the base.
                    Dim sFactor As Double = InputBox("Enter Scale Factor: ", "Scale Factor", 2)
                    If dgvPointList.SelectedRows.Count > 1 Then
                        For i As Integer = 0 To dgvPointList.Rows.Count - 1
                            Dim dgvRow As DataGridViewRow = dgvPointList.Rows(i)
                            If dgvRow.Selected = True Then
                                Dim p As BELVETECCogoPoint = curPointGroup.returnCOGOPoint(dgvRow)
                                pList.Add(p.pointDetails)
                                selPoints.Add(p)
                            End If
                        Next
                    Else
                        For Each p As BELVETECCogoPoint In curPointGroup.pointList
                            pList.Add(p.pointDetails)
                            selPoints.Add(p)
                        Next
                    End If
                    ' The same factor applies to all listed points, measured from pt1.
                    BELVETECGeom.PointHelper.ScalePoints(pList, pt1, sFactor)
                    Call updatePointsAfterEdit(selPoints)
                    Me.Show()
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

End Class
