' Drives the main survey-string viewer window. On load it lists the point groups that own survey
' strings, then loads the chosen group into the Eyeshot viewport and into the strings and points
' grids. Switching group calls updatePointGroup. That method saves point groups and clears the
' model and current selections through reset, recomputes strings, fills dgvStrings and redraws
' strings, markers, labels and surface. The loading flag stays True while controls are being
' filled, so the combo box handlers skip their work, and loadingLists stops the two grid refresh
' methods from running inside each other.
Imports System.Threading
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.modPublics
Imports ardLibraries.modPublics.zdat
Imports LANTERIXApi
Imports LANTERIXCommon
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports TermReplacer
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts True, so combo box events raised while frmMain_Load fills the controls are ignored.
    ''' It is only cleared at the end of a full load, so when no strings exist it stays True.
    ''' </summary>
    Public loading As Boolean = True
    ''' <summary>
    ''' Set while updateStringListSelected or updatePointsList rewrites a grid; each of them returns
    ''' at once if it is already set, so neither runs inside the other.
    ''' </summary>
    Public loadingLists As Boolean = False
    ''' <summary>
    ''' Checked against stringOnly in forceAllStringsON; reset puts it back to allOn on every group
    ''' change.
    ''' </summary>
    Public stringDisplay As stringDisplayStatus = stringDisplayStatus.allOn
    Public status As viewStatus = viewStatus.normal

    Public curSurveyStringSet As BELVETECSurveyStringSetTable

    Public curStringCommand As stringCommand = stringCommand.none
    Public curMouseLocation As point = New point()
    Public curSelectedXY As point = New point()
    Public pointSelectIndex As Integer = 1
    Public manualSelectPointList As List(Of BELVETECCogoPoint) = New List(Of BELVETECCogoPoint)
    Public aiSelectedSurveyStrings As List(Of BELVETECSurveyString) = New List(Of BELVETECSurveyString)


    ''' <summary>
    ''' Sets up the viewport before any data exists: middle mouse pans, display is wireframe with
    ''' silhouettes for all entities, and the origin and coordinate icons are hidden.
    ''' cogoPointDrawManager gets Model1 here, and reset hands it over again after Model1.Clear.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Model1.ActiveViewport.OriginSymbol.Visible = False
        Model1.ActiveViewport.Pan.MouseButton = New MouseButton(MouseButtons.Middle, modifierKeys.None)
        Model1.ActiveViewport.DisplayMode = displayType.Wireframe
        Model1.Wireframe.SilhouettesDrawingMode = silhouettesDrawingType.AllEntities
        Model1.Shaded.SilhouettesDrawingMode = silhouettesDrawingType.AllEntities
        Model1.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.AllEntities
        Model1.Renderer = rendererType.Accelerated
        Model1.ActiveViewport.CoordinateSystemIcon.Visible = False
        cogoPointDrawManager.init(Model1)
    End Sub
    Private Sub reset()

        ' Point groups are written to disk before the model and the current selections are
        ' cleared, so they are saved before updatePointGroup switches to another group.
        Call BELVETECCogoPointManager.writePointGroups(filePaths.datafolder & "cogoPointGroups.dat", False)
        Call Model1.Clear()
        ' Clear empties the model, so the draw manager is initialised again against the emptied
        ' Model1.
        Call cogoPointDrawManager.init(Model1)
        curPointGroup = Nothing
        Call draw.layerColours.Clear()
        Call draw.layerNames.Clear()
        curSurveyString = Nothing
        curSurveyString2 = Nothing
        curCogoPoint = Nothing
        curCogoPoint2 = Nothing
        status = viewStatus.normal
        curStringCommand = stringCommand.none
        stringDisplay = stringDisplayStatus.allOn
        aiSelectedSurveyStrings.Clear()
    End Sub


    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call ardLibraries.AJEBDPIScaling.RescaleRibbonControls(Me.Ribbon1)
        Call ardLibraries.AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)

        ' String set tables must be read before populateSurveyStringSets fills cboStringSetTable
        ' and before updatePointGroup looks a table up by name.
        Call BELVETECSurveyStringSetTableManager.read(filePaths.datafolder & "surveyStringsSets.dat")
        If BELVETECCogoPointManager.layersChecked = False Then
            Call BELVETECCogoPointUtilities.checkLayersExist()
        End If
        Dim firstList As Boolean = True
        Dim stringsExist As Boolean = False
        ' Only groups with at least one survey string are offered. The first one found becomes the
        ' combo text, which updatePointGroup then uses to pick curPointGroup. Events raised by
        ' setting Text are skipped because loading is still True.
        For Each pg As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList 'adding points to list
            If pg.surveyStringsList.Count > 0 Then
                stringsExist = True
                Call Me.cboPointGroups.Items.Add(pg.name)
                If firstList Then
                    Me.cboPointGroups.Text = pg.name
                    firstList = False
                End If
            End If
        Next pg

        ' With no strings the load stops here, leaving loading True and nothing drawn.
        If stringsExist = False Then
            Call MessageBox.Show("No Survey Strings currently exist.", "Survey Strings Manager", MessageBoxButtons.OK)
            Exit Sub
        End If


        Call BELVETECCogoPointUtilities.populateSurveyStringSets(Me.cboStringSetTable)


        Call ViewerSettings.read()
        ' False skips curPointGroup.update on first load; the strings are still recomputed because
        ' reComputeString defaults to True.
        Call updatePointGroup(False)
        Call initDisplay()
        Call setupInterface()


        Call SurveyStringManager.updateAllDrawPoints()
        Call AJEBCADUtilities.drawUpdateSurveyStrings(SurveyStringManager.curPointGroup.surveyStringsList, False)
        Call draw.updateSurfaceDisplay(SurveyStringManager.curPointGroup, Me.Model1)
        Call setTurboMode()
        Call belvetecTrans.evaluateForm(Me, True)
        ' Cleared last, so that from now on only user changes to the combo boxes trigger group or
        ' string set changes.
        loading = False

    End Sub

    ''' <summary>
    ''' Copies the three ribbon label check boxes into the shared settings, then redraws the labels,
    ''' the reverse of the first step in setupInterface. The aerial image in frmStringTheory is
    ''' removed and then added again.
    ''' </summary>
    Private Sub updatePointDisplay()
        If curPointGroup IsNot Nothing Then
            SurveyStringManager.Settings.ShowPointNumber = Me.ribChkShowPointNumber.Checked
            SurveyStringManager.Settings.ShowPointCode = Me.ribChkShowCode.Checked
            SurveyStringManager.Settings.ShowPointElevation = Me.ribChkShowElevation.Checked
            Call draw.drawCogoPointLabels(Me.Model1, Nothing)
            Call formManager.frmStringTheory.removeAerialImage()
            Call formManager.frmStringTheory.addAerialImage()
        End If
    End Sub
    ''' <summary>
    ''' Loads the label check boxes from the settings. For a group with isCivil3D set, it disables
    ''' the contour, triangle and show point group controls; any other group gets them enabled
    ''' again, since the same form is reused across group changes.
    ''' </summary>
    Private Sub setupInterface()
        If curPointGroup IsNot Nothing Then
            Me.ribChkShowPointNumber.Checked = SurveyStringManager.Settings.ShowPointNumber
            Me.ribChkShowCode.Checked = SurveyStringManager.Settings.ShowPointCode
            Me.ribChkShowElevation.Checked = SurveyStringManager.Settings.ShowPointElevation

            If curPointGroup.isCivil3D = True Then
                Me.ribChkShowContours.Enabled = False
                Me.ribChkShowTriangles.Enabled = False
                Me.btnShowPointGroup.Enabled = False
            Else
                Me.ribChkShowContours.Enabled = True
                Me.ribChkShowTriangles.Enabled = True
                Me.btnShowPointGroup.Enabled = True
            End If

        End If
    End Sub

    Private Sub initDisplay()

        ' Hides the viewport toolbar buttons at indices 0, 2 and 3 and leaves the others; dragging
        ' then does a rubber band zoom.
        Me.Model1.ActiveViewport.ToolBar.Buttons(0).Visible = False
        Me.Model1.ActiveViewport.ToolBar.Buttons(2).Visible = False
        Me.Model1.ActiveViewport.ToolBar.Buttons(3).Visible = False
        Me.Model1.ActionMode = actionType.RubberBandZoom
        Me.Model1.SelectionColor = SurveyStringManager.Settings.LabelSelectionColor
    End Sub


    Private Sub cboPointGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPointGroups.SelectedIndexChanged
        If loading = False Then
            Call updatePointGroup()
            Call setupInterface()

        End If
    End Sub


    ''' <summary>
    ''' Both flags default to True for a user change of group; frmMain_Load passes False for the
    ''' first, so curPointGroup.update is skipped. loading is held for the whole method so that
    ''' setting cboStringSetTable.Text below does not run its handler.
    ''' </summary>
    Private Sub updatePointGroup(Optional updateCorePointGroupData As Boolean = True, Optional ByVal reComputeString As Boolean = True)
        loading = True
        ' reset also sets curSurveyString to Nothing, which the string loop below relies on to
        ' make the first listed string the new current one.
        Call Me.reset()
        Me.dgvStrings.Rows.Clear()


        curPointGroup = BELVETECCogoPointManager.returnPointGroup(Me.cboPointGroups.Text)
        If updateCorePointGroupData Then
            Call curPointGroup.update(Nothing, False)
        End If


        ribChkUpdateSurface.Checked = curPointGroup.createSurface
        Call updatePointTree()

        ' A group with no string set table takes the one named in cboStringSetTable; a group that
        ' already has one pushes its name into the combo instead.
        If curPointGroup.stringSurveyTable Is Nothing Then

            curPointGroup.stringSurveyTable = BELVETECSurveyStringSetTableManager.returnStringSet(Me.cboStringSetTable.Text)
        Else
            Me.cboStringSetTable.Text = curPointGroup.stringSurveyTable.Name

        End If


        ' -9999.0 marks a transform origin that is not yet set, and the group's first point then
        ' supplies it. For example, a first point at X 512300.4, Y 6140020.1 sets those two
        ' values, and after that this block leaves them alone.
        If curPointGroup IsNot Nothing And ViewerSettings.xTransform = -9999.0 Then
            If curPointGroup.pointList.Count > 0 Then
                ViewerSettings.xTransform = curPointGroup.pointList.First.pointDetails.X
                ViewerSettings.yTransform = curPointGroup.pointList.First.pointDetails.Y
            End If
        End If

        If curPointGroup IsNot Nothing And curPointGroup.stringSurveyTable IsNot Nothing Then
            'recalculate current surveystring 

            If reComputeString Then
                Call SurveyStringManager.computeAllStrings(curPointGroup, curPointGroup.stringSurveyTable, False)
            End If

            ' Strings with no points cannot be removed inside the For Each over that same list,
            ' because changing a list while enumerating it throws. They are gathered here and
            ' removed after the loop.
            Dim uninitializedSurveyString As List(Of BELVETECSurveyString) = New List(Of BELVETECSurveyString)
            For Each ss As BELVETECSurveyString In curPointGroup.surveyStringsList 'adding up groups to the string table
                If ss.PointList.Count = 0 Then
                    uninitializedSurveyString.Add(ss)
                End If
                ' Only non-offset strings with points get a row, so the grid can have fewer rows
                ' than the surveyStringsList.Count shown in lblStatus.
                If ss.IsOffsetString = False And ss.PointList.Count > 0 Then
                    Me.dgvStrings.Rows.Add()
                    Dim lastRow As DataGridViewRow = Me.dgvStrings.Rows(Me.dgvStrings.RowCount - 1)
                    lastRow.Cells(0).Value = ss.Code
                    lastRow.Selected = True
                    ' An AIString is built from the string's points only to read
                    ' intersectionCount; any count above zero shades the row light blue.
                    Dim aiss As AIString = New AIString(ss.PointList, 0, False)
                    If aiss.intersectionCount > 0 Then
                        lastRow.DefaultCellStyle.BackColor = Color.LightBlue
                    End If
                    If curSurveyString Is Nothing Then
                        curSurveyString = ss
                    End If

                End If
            Next ss
            For Each ss As BELVETECSurveyString In uninitializedSurveyString
                curPointGroup.surveyStringsList.Remove(ss)
            Next ss

            ' Row 0 is selected after the loop has marked each added row selected. The points grid
            ' is then filled for curSurveyString, which is the first listed string.
            If Me.dgvStrings.Rows.Count > 0 Then
                Me.dgvStrings.Rows.Item(0).Selected = True
                Call updatePointsList()
                Me.lblStatus.Text = "Strings:  " & curPointGroup.surveyStringsList.Count & " - Points: " & curPointGroup.pointList.Count
            End If

            Call SurveyStringUtilities.SetSurveyStringRedrawON(curPointGroup.surveyStringsList)
            ' Strings are drawn into the Model1 of frmStringTheory, while markers, labels and the
            ' surface go to this form's Model1, which Update then repaints.
            Call draw.drawSurveyStrings(curPointGroup.surveyStringsList, formManager.frmStringTheory.Model1, True)

            Call draw.drawCogoPointMarkers(Me.Model1, curPointGroup.pointList)
            Call draw.drawCogoPointLabels(Me.Model1, curPointGroup.pointList)
            Call draw.updateSurfaceDisplay(curPointGroup, Me.Model1)
            Me.Model1.Update()

        End If
        loading = False
    End Sub


    ''' <summary>
    ''' Selects each row whose code matches curSurveyString; if several rows share the code, the
    ''' last one becomes the current cell. When curSurveyString is Nothing, the existing selection
    ''' is left as it is.
    ''' </summary>
    Private Sub updateStringListSelected()
        If loadingLists = False Then
            loadingLists = True

            If curSurveyString IsNot Nothing Then
                Me.dgvStrings.ClearSelection()
                For Each r As DataGridViewRow In Me.dgvStrings.Rows
                    r.Selected = False
                Next r
                For Each r As DataGridViewRow In Me.dgvStrings.Rows
                    If r.Cells(0).Value = curSurveyString.Code Then
                        r.Selected = True
                        Me.dgvStrings.CurrentCell = r.Cells(0)
                    End If
                Next r
            End If
            loadingLists = False
        End If
    End Sub
    ''' <summary>
    ''' Lists the point numbers of curSurveyString in dgvPoints, one row per point, in the string's
    ''' point order.
    ''' </summary>
    Private Sub updatePointsList()

        If Me.loadingLists = False Then
            Me.loadingLists = True

            ' Any exception ends the fill with the rows added so far. loadingLists is reset after
            ' the Try, so the guard is released whether or not the fill fails.
            Try
                Me.dgvPoints.Rows.Clear()
                If curPointGroup IsNot Nothing Then
                    If curSurveyString IsNot Nothing Then
                        Dim currentPoint As BELVETECCogoPoint
                        For Each pt As BELVETECCogoPoint In curSurveyString.PointList
                            ' Each point is looked up again by GUID in BELVETECCogoPointManager,
                            ' so the grid shows that point's number.
                            currentPoint = BELVETECCogoPointManager.returnPointGUID(pt.GUID)
                            Call Me.dgvPoints.Rows.Add()
                            Dim lastRow As DataGridViewRow = Me.dgvPoints.Rows(Me.dgvPoints.RowCount - 1)
                            lastRow.Cells(0).Value = currentPoint.pointNumber
                        Next pt
                    End If
                End If
            Catch ex As Exception
            End Try
            loadingLists = False
        End If
    End Sub

    ''' <summary>
    ''' Every selection change goes to updateStringsDGVRow, including the changes raised while
    ''' updatePointGroup adds and selects rows.
    ''' </summary>
    Private Sub dgvStrings_SelectionChanged(sender As Object, e As EventArgs) Handles dgvStrings.SelectionChanged
        updateStringsDGVRow()
    End Sub
    ''' <summary>
    ''' Switching string set rebinds every string of the group to the new table and looks up each
    ''' string's style by its code. A style lookup that throws leaves that string's old style in
    ''' place, and a table name that returns Nothing changes nothing.
    ''' </summary>
    Private Sub cboStringSetTable_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStringSetTable.SelectedIndexChanged
        If loading = False Then
            If curPointGroup IsNot Nothing Then
                Dim newStringTable As BELVETECSurveyStringSetTable = BELVETECSurveyStringSetTableManager.returnStringSet(Me.cboStringSetTable.Text)
                If newStringTable IsNot Nothing Then
                    curPointGroup.stringSurveyTable = newStringTable
                    For Each ss As BELVETECSurveyString In curPointGroup.surveyStringsList
                        ss.SurveyStringSetTable = curPointGroup.stringSurveyTable
                        Try
                            ss.SurveyStringStyle = BELVETECCogoPointUtilities.returnSurveyStringStyleEntry(ss.Code, ss.SurveyStringSetTable)
                        Catch ex As Exception
                        End Try
                    Next
                    Call refreshSurvey_complete(Nothing)
                    Call refreshSurveyStringsDGV()
                    Call updatePointsList()
                    ' If the refresh leaves the group with no strings, the user is told and the
                    ' form closes.
                    If curPointGroup.surveyStringsList.Count = 0 Then
                        Call MessageBox.Show("No Survey Strings exist. Run the 'Create Survey Strings' command to recreate Survey Strings for a specified Survey String Set.", "No Survey Strings")
                        Me.Close()
                    End If
                End If
            End If
        End If

    End Sub
    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub
    ''' <summary>
    ''' Acts only in stringOnly mode. It returns to allOn, sets the button caption to offer the
    ''' single string view again, and turns on every entity in frmStringTheory's model; in allOn
    ''' mode it does nothing.
    ''' </summary>
    Private Sub forceAllStringsON()

        If stringDisplay = stringDisplayStatus.stringOnly Then
            stringDisplay = stringDisplayStatus.allOn
            Me.btnStringDisplay.Text = "Show Single String"
            With formManager.frmStringTheory
                Call draw.turnOnAllEntities(.Model1)
            End With
        End If
    End Sub

End Class
