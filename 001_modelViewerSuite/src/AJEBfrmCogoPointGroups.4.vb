' Handlers and helpers for the point-group form that edit the COGO points listed in dgvPointList:
' they move points, change elevations, edit dynamic positions, replace styles, restyle from a code
' set, append property lists and convert codes. Most edits follow one path: confirm with a Yes/No
' box, collect points by mapping grid rows back through curPointGroup.returnCOGOPoint (or take the
' whole group), change them, and then push the result out through BELVETECCogoPointManager and the
' group's Civil 3D update calls. When StringTheory is not loaded, the grid and survey strings are
' also refreshed, and most edits end by calling writePoints on cogoPoints.dat in the data folder.
' The shared state is curPointGroup, the grid's row selection and the loading flag that the
' checkbox handlers test.
Imports Autodesk.AutoCAD.Geometry
Imports System.Text.Json
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.modPublics
Imports Application = Autodesk.AutoCAD.ApplicationServices.Application

Partial Public Class AJEBfrmCogoPointGroups
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves points by the offset between two picked locations. The form is hidden so the user can
    ''' pick in the drawing, and it is shown again after the refresh. When more than one row is
    ''' selected, only the selected rows move. With one or no row selected, every point in the group
    ''' moves, so selecting a single row still moves the whole group.
    ''' </summary>
    Private Sub movePoints()
        If Not curPointGroup Is Nothing Then
            Try
                ' The DialogResult is stored in a String as its numeric value. Comparing that with
                ' vbYes matches the Yes button, because both enumerations use the same code for
                ' Yes.
                Dim str As String = MessageBox.Show("Are you sure you want to move the selected COGO Points in this Point Group?", "Move COGO Points", MessageBoxButtons.YesNo)
                If (str = vbYes) Then
                    Me.Hide()

                    ' The two lists stay in step: entry i of pointList is the pointDetails of
                    ' entry i of pointListP. The geometry goes to the mover, and the owning points
                    ' are refreshed afterwards.
                    Dim pointList As New List(Of point)
                    Dim pointListP As New List(Of BELVETECCogoPoint)
                    Dim basePoint = LANTERIXApi.onScreenPick.pick2dPoint("Select Base Point: ")
                    Dim newPoint = LANTERIXApi.onScreenPick.pick2dPoint("Select New Point: ")
                    If Me.dgvPointList.SelectedRows.Count > 1 Then
                        ' Walks every row and tests Selected, rather than using SelectedRows, so
                        ' points are collected in grid order.
                        For c As Integer = 0 To Me.dgvPointList.Rows.Count - 1
                            Dim dgvr As DataGridViewRow = dgvPointList.Rows(c)
                            If dgvr.Selected Then
                                Dim cp As BELVETECCogoPoint = Me.curPointGroup.returnCOGOPoint(dgvr)
                                pointList.Add(cp.pointDetails)
                                pointListP.Add(cp)
                            End If
                        Next
                    Else
                        For Each cp In Me.curPointGroup.pointList
                            pointList.Add(cp.pointDetails)
                            pointListP.Add(cp)
                        Next
                    End If
                    ' The refresh below rebuilds each point from its pointDetails, so it has to
                    ' run after MovePoints has worked on those objects.
                    PointHelper.MovePoints(pointList, basePoint, newPoint)
                    updatePointsAfterEdit(pointListP)
                    Me.Show()
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shared refresh after a geometric edit. It first rebuilds each point's core properties. For
    ''' groups that are not Civil 3D, it rescales and repositions the drawn points and their
    ''' attributes. It then sends locations and point data to Civil 3D, refreshes the grid and
    ''' survey strings when StringTheory is absent, and finally calls writePoints on cogoPoints.dat.
    ''' </summary>
    Private Sub updatePointsAfterEdit(updatedPoints As List(Of BELVETECCogoPoint))
        For Each cp In updatedPoints
            cp.setupCoreProperties()
        Next

        If Not curPointGroup Is Nothing Then
            ' Scale, position and attribute updates run here only for groups whose isCivil3D flag
            ' is False. The Civil 3D updates below run for every group.
            If Not curPointGroup.isCivil3D Then
                BELVETECCogoPointManager.updateCOGOPointScaleAndPosition()
                BELVETECCogoPointManager.updatePointAttributes()
            End If
        End If

        If Not curPointGroup Is Nothing Then
            curPointGroup.updateLocationOfPointsToCivil3D()
            curPointGroup.updatePointsToCivil3D()
        End If

        ' When StringTheory is loaded, the grid refresh and survey-string update are skipped.
        If BELVETECStringTheoryLoader.IsStringTheoryLoaded() = False Then
            curPointGroup.update(Me.dgvPointList, True)
            BELVETECCogoPointManager.updateSurveyStrings(, True)
        End If

        Dim fp As String = zdat.filePaths.datafolder & "cogoPoints.dat"
        Dim newPointList As List(Of BELVETECCogoPoint) = Nothing
        ' writePoints receives a list argument that is Nothing. Which points it writes in that
        ' case is decided inside the manager.
        BELVETECCogoPointManager.writePoints(fp, newPointList)
    End Sub
    ''' <summary>
    ''' With increment True, the number entered is added to each Z. Otherwise every Z is set to it.
    ''' For example, Z 10.25 with increment 0.5 becomes 10.75, while set mode with 12 gives 12. Rows
    ''' are chosen as in movePoints: the selection only when more than one row is selected,
    ''' otherwise the whole group.
    ''' </summary>
    Private Sub editPointElevation(Optional increment As Boolean = False)
        If Not curPointGroup Is Nothing Then
            Try
                Dim str As String = MessageBox.Show("Are you sure you want to edit the elevation of selected COGO Points in this Point Group?", "Elevation Edit COGO Points", MessageBoxButtons.YesNo)

                If (str = vbYes) Then

                    Dim newPoints As New List(Of BELVETECCogoPoint)
                    Dim newElevation As Double
                    Dim incrementAmount As Double = 0
                    If increment = True Then
                        ' InputBox returns a String that is converted to Double on assignment. An
                        ' entry that isn't a number throws here, before any point is touched, and
                        ' the Catch below takes it.
                        incrementAmount = InputBox("Enter elevation increment:", "COGO Points")
                    Else
                        newElevation = InputBox("Specify elevation:", "COGO Points")
                    End If
                    If Me.dgvPointList.SelectedRows.Count > 1 Then
                        For c As Integer = 0 To Me.dgvPointList.Rows.Count - 1
                            Dim dgvr As DataGridViewRow = dgvPointList.Rows(c)
                            If dgvr.Selected Then
                                Dim cp As BELVETECCogoPoint = Me.curPointGroup.returnCOGOPoint(dgvr)
                                If increment Then
                                    cp.pointDetails.Z += incrementAmount
                                Else
                                    cp.pointDetails.Z = newElevation
                                End If

                                ' Copies the new Z into the point's "Elevation" property so the
                                ' property list agrees with pointDetails.
                                cp.setPropertyValue("Elevation", cp.pointDetails.Z)
                                newPoints.Add(cp)
                            End If
                        Next
                    Else
                        For Each cp In Me.curPointGroup.pointList
                            If increment Then
                                cp.pointDetails.Z += incrementAmount
                            Else
                                cp.pointDetails.Z = newElevation
                            End If
                            cp.setPropertyValue("Elevation", cp.pointDetails.Z)
                            newPoints.Add(cp)
                        Next
                    End If
                    ' Only the points edited here are passed to Civil 3D, unlike the parameterless
                    ' call in updatePointsAfterEdit.
                    curPointGroup.updatePointsToCivil3D(newPoints)
                    If BELVETECStringTheoryLoader.IsStringTheoryLoaded() = False Then
                        curPointGroup.update(Me.dgvPointList, True)
                        BELVETECCogoPointManager.updateSurveyStrings(, True)
                    End If

                    ' The elevation change is saved before the attributes are redrawn.
                    Dim fp As String = zdat.filePaths.datafolder & "cogoPoints.dat"
                    Dim newPointList As List(Of BELVETECCogoPoint) = Nothing
                    BELVETECCogoPointManager.writePoints(fp, newPointList)
                    BELVETECCogoPointManager.updatePointAttributes()
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub btnRenumber_Click(sender As Object, e As EventArgs) Handles btnRenumber.Click
        renumberPoint()
    End Sub

    ''' <summary>
    ''' Remembers the chosen format, lets the user edit formats in a modal dialog and reloads the
    ''' combo. It reselects the old entry if it still exists, else the first entry. An empty combo
    ''' makes Items(0) throw, and the Catch leaves the text unchanged.
    ''' </summary>
    Private Sub btnEditFileFormats_Click(sender As Object, e As EventArgs) Handles btnEditFileFormats.Click
        Dim curItm As String = cboFileFormat.Text
        Dim ff As New AJEBfrmPointFileFormat
        Application.ShowModalDialog(ff)
        BELVETECCogoPointUtilities.populateFileFormats(cboFileFormat)
        Try
            If cboFileFormat.Items.Contains(curItm) Then
                cboFileFormat.Text = curItm
            Else
                cboFileFormat.Text = cboFileFormat.Items(0).text
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Edits the dynamic position of the selected rows and needs at least one selected row.
    ''' editType decides which halves the dialog may change. The dialog appears only for the first
    ''' selected point, and its result (newDP) is then cloned onto every later selected point. Each
    ''' point still keeps its own location, chainage and vertex. Cancelling the dialog leaves
    ''' through Exit Sub before any refresh.
    ''' </summary>
    Private Sub editDynamicPosition(ByVal editType As BELVETECEnums.positionEditType, Optional ByVal keepHorizontalReference As Boolean = False)
        Dim editH As Boolean = True
        Dim editV As Boolean = True
        Dim pts As New List(Of BELVETECCogoPoint)
        ' horizontalOnly turns off vertical editing and verticalOnly turns off horizontal editing.
        ' both keeps the two flags True.
        If editType = BELVETECEnums.positionEditType.horizontalOnly Then editV = False
        If editType = BELVETECEnums.positionEditType.verticalOnly Then editH = False
        If Not Me.curPointGroup Is Nothing Then
            Dim showPositionDialog As Boolean = True
            Dim newDP As BELVETECPosition
            If Me.dgvPointList.SelectedRows.Count > 0 Then
                For c As Integer = 0 To Me.dgvPointList.Rows.Count - 1
                    Dim dgvr As DataGridViewRow = dgvPointList.Rows(c)
                    If dgvr.Selected Then
                        Dim cp As BELVETECCogoPoint = Me.curPointGroup.returnCOGOPoint(dgvr)
                        ' A point without a dynamic position gets a new one seeded from its
                        ' current x and y.
                        If cp.dynamicPosition Is Nothing Then
                            cp.dynamicPosition = New BELVETECPosition
                            cp.dynamicPosition.horizontal.pointLocation.x = cp.pointDetails.x
                            cp.dynamicPosition.horizontal.pointLocation.y = cp.pointDetails.y
                        End If
                        ' While a point is not using its dynamic position, the stored location is
                        ' reseeded from pointDetails, so the dialog starts where the point really
                        ' is.
                        If cp.useDynamicPosition = False Then
                            cp.dynamicPosition.horizontal.pointLocation.x = cp.pointDetails.x
                            cp.dynamicPosition.horizontal.pointLocation.y = cp.pointDetails.y
                        End If
                        If showPositionDialog = True Then
                            ' Snapshots the position, chainage and vertex before the dialog, so
                            ' parts of the old state can be put back afterwards.
                            Dim curPos As New BELVETECPosition
                            cp.dynamicPosition.clone(curPos)
                            Dim curChain As Double = cp.dynamicPosition.horizontal.chainage
                            Dim curVertex As String = cp.dynamicPosition.horizontal.vertex
                            If cp.dynamicPosition.showDialog(editH, editV, True, False, True) = True Then
                                ' This branch covers horizontal and both edits. The location and
                                ' chainage are reset to their values before the dialog, and the
                                ' vertex is restored only when it was a non-empty number.
                                If editType = BELVETECEnums.positionEditType.horizontalOnly Or _
                                    editType = BELVETECEnums.positionEditType.both Then
                                    cp.dynamicPosition.horizontal.pointLocation.x = cp.pointDetails.x
                                    cp.dynamicPosition.horizontal.pointLocation.y = cp.pointDetails.y
                                    newDP = cp.dynamicPosition
                                    cp.dynamicPosition.horizontal.chainage = curChain
                                    If curVertex <> "" Then
                                        If IsNumeric(curVertex) Then
                                            cp.dynamicPosition.horizontal.vertex = curVertex
                                        End If
                                    End If
                                    ' Puts back the reference fields (position type, alignments,
                                    ' string, codes, polyline handle) from the snapshot. The
                                    ' dialog's choice of reference is dropped, but its other
                                    ' horizontal settings are kept.
                                    If keepHorizontalReference = True Then
                                        cp.dynamicPosition.horizontal.positionType = curPos.horizontal.positionType
                                        cp.dynamicPosition.horizontal.referenceAlignment = curPos.horizontal.referenceAlignment
                                        cp.dynamicPosition.horizontal.referenceAlignment2 = curPos.horizontal.referenceAlignment2
                                        cp.dynamicPosition.horizontal.referenceString = curPos.horizontal.referenceString
                                        cp.dynamicPosition.horizontal.referenceCode = curPos.horizontal.referenceCode
                                        cp.dynamicPosition.horizontal.referenceCode2 = curPos.horizontal.referenceCode2
                                        cp.dynamicPosition.horizontal.referencePolylineHandle = curPos.horizontal.referencePolylineHandle
                                    End If
                                    ' For horizontal-only edits, the vertical part reverts to the
                                    ' snapshot, so the result that is cloned later carries the old
                                    ' vertical part.
                                    If editType = BELVETECEnums.positionEditType.horizontalOnly Then
                                        newDP.vertical = curPos.vertical
                                    End If
                                Else
                                    curPos.horizontal.pointLocation.x = cp.pointDetails.x
                                    curPos.horizontal.pointLocation.y = cp.pointDetails.y
                                    newDP = cp.dynamicPosition
                                    newDP.horizontal = curPos.horizontal
                                End If
                                ' Turns the dynamic position on, recomputes its reference and
                                ' rebuilds the core data from it. Clearing showPositionDialog
                                ' makes the remaining selected points reuse newDP without asking
                                ' again.
                                cp.useDynamicPosition = True
                                cp.dynamicPosition.updateReference()
                                showPositionDialog = False
                                cp.setupCoreFromProperties(True)
                                pts.Add(cp)
                            Else
                                Exit Sub
                            End If
                        Else
                            ' Later points: newDP is cloned over this point's position, and then
                            ' the same per-point restores as above are applied from this point's
                            ' own snapshot.
                            If Not newDP Is Nothing Then
                                Dim curPos As New BELVETECPosition
                                cp.dynamicPosition.clone(curPos)
                                Dim curChain As Double = cp.dynamicPosition.horizontal.chainage
                                Dim curVertex As String = cp.dynamicPosition.horizontal.vertex
                                newDP.clone(cp.dynamicPosition)
                                If editType = BELVETECEnums.positionEditType.horizontalOnly Or _
                                    editType = BELVETECEnums.positionEditType.both Then
                                    cp.dynamicPosition.horizontal.pointLocation.x = cp.pointDetails.x
                                    cp.dynamicPosition.horizontal.pointLocation.y = cp.pointDetails.y
                                    cp.dynamicPosition.horizontal.chainage = curChain
                                    If curVertex <> "" Then
                                        If IsNumeric(curVertex) Then
                                            cp.dynamicPosition.horizontal.vertex = curVertex
                                        End If
                                    End If
                                    If keepHorizontalReference = True Then
                                        cp.dynamicPosition.horizontal.positionType = curPos.horizontal.positionType
                                        cp.dynamicPosition.horizontal.referenceAlignment = curPos.horizontal.referenceAlignment
                                        cp.dynamicPosition.horizontal.referenceAlignment2 = curPos.horizontal.referenceAlignment2
                                        cp.dynamicPosition.horizontal.referenceString = curPos.horizontal.referenceString
                                        cp.dynamicPosition.horizontal.referenceCode = curPos.horizontal.referenceCode
                                        cp.dynamicPosition.horizontal.referenceCode2 = curPos.horizontal.referenceCode2
                                        cp.dynamicPosition.horizontal.referencePolylineHandle = curPos.horizontal.referencePolylineHandle
                                    End If
                                    If editType = BELVETECEnums.positionEditType.horizontalOnly Then
                                        newDP.vertical = curPos.vertical
                                    End If
                                Else
                                    curPos.horizontal.pointLocation.x = cp.pointDetails.x
                                    curPos.horizontal.pointLocation.y = cp.pointDetails.y
                                    newDP = cp.dynamicPosition
                                    newDP.horizontal = curPos.horizontal
                                End If
                                cp.useDynamicPosition = True
                                cp.dynamicPosition.updateReference()
                                cp.setupCoreFromProperties(True)
                                pts.Add(cp)
                            End If
                        End If
                    End If
                Next

                ' One refresh after all points are done: positions, Civil 3D locations, drawn
                ' scale and position, attributes, and then the grid and survey strings when
                ' StringTheory is absent.
                BELVETECCogoPointManager.updatePointPositions()
                curPointGroup.updateLocationOfPointsToCivil3D()
                BELVETECCogoPointManager.updateCOGOPointScaleAndPosition()
                BELVETECCogoPointManager.updatePointAttributes()
                If BELVETECStringTheoryLoader.IsStringTheoryLoaded() = False Then
                    curPointGroup.update(Me.dgvPointList, True)
                    BELVETECCogoPointManager.updateSurveyStrings(, True)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The button passes keepHorizontalReference False, so the references chosen in the dialog are
    ''' kept.
    ''' </summary>
    Private Sub btnEditPosition_Click(sender As Object, e As EventArgs) Handles btnEditPosition.Click
        editDynamicPosition(BELVETECEnums.positionEditType.both)
    End Sub

    ''' <summary>
    ''' Replaces the style of the selected rows only. With no row selected, replaceStyle gets an
    ''' empty list. Cancelling the style dialog exits before anything changes. Attributes are
    ''' updated per point, and the grid is refreshed whether or not StringTheory is loaded.
    ''' </summary>
    Private Sub replacePointStyle()
        If Not Me.curPointGroup Is Nothing Then
            Dim str As String = MessageBox.Show("Are you sure you want to replace the point style for selected COGO Points?", "Replace Point Style", MessageBoxButtons.YesNo)
            If (str = vbYes) Then
                Dim pointList As New List(Of BELVETECCogoPoint)
                If Me.dgvPointList.SelectedRows.Count > 0 Then
                    For c As Integer = 0 To Me.dgvPointList.Rows.Count - 1
                        Dim dgvr As DataGridViewRow = dgvPointList.Rows(c)
                        If dgvr.Selected Then
                            Dim cp As BELVETECCogoPoint = Me.curPointGroup.returnCOGOPoint(dgvr)
                            pointList.Add(cp)
                        End If
                    Next
                End If
                Dim frm As New AJEBfrmCogoSelectStyle("", "")
                Application.ShowModalDialog(frm)
                If frm.cancelled = True Then
                    Exit Sub
                End If
                ' The style name and format are read from the style dialog's combos after it
                ' closes.
                BELVETECCogoPointUtilities.replaceStyle(pointList, frm.cboPointStyle.Text, frm.cboFormat.Text)
                For Each cp As BELVETECCogoPoint In pointList
                    BELVETECCogoPointManager.updatePointAttributes(cp)
                Next
                If BELVETECStringTheoryLoader.IsStringTheoryLoaded() = False Then
                    BELVETECCogoPointManager.updatePointPositions()
                    BELVETECCogoPointManager.updateSurveyStrings()
                End If
                Me.curPointGroup.update(Me.dgvPointList, True)
            End If
        End If
    End Sub
    Private Sub btnChangeStyle_Click(sender As Object, e As EventArgs) Handles btnChangeStyle.Click
        replacePointStyle()
    End Sub

    ''' <summary>
    ''' Sorts a column numerically when its first row holds a number. Otherwise e.Handled stays
    ''' False and the grid's own comparison applies. For example, "12" against "9" gives 1, so 12
    ''' sorts after 9, whereas text order would put it first. Equal values also give 1. A value that
    ''' fails CInt leaves that pair unhandled.
    ''' </summary>
    Private Sub dgvPointList_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dgvPointList.SortCompare
        Try
            '' Try to sort based on the cells in the current column.
            If Not IsNumeric(Me.dgvPointList.Rows(0).Cells(e.Column.Index).Value) Then
                Exit Sub
            End If
        Catch ex As Exception

        End Try
        Try
            ' CInt rounds, so "2.4" and "2.3" both compare as 2.
            e.SortResult =
            If(CInt(e.CellValue1) < CInt(e.CellValue2), -1, 1)
            e.Handled = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the form settings into the group and redraws point scale and position. Changes made
    ''' while loading is True are ignored.
    ''' </summary>
    Private Sub chkShowPoints_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowPoints.CheckedChanged
        If loading = False Then
            If Not curPointGroup Is Nothing Then
                curPointGroup.setFromForm(Me)
            End If
            BELVETECCogoPointManager.updateCOGOPointScaleAndPosition()
        End If
    End Sub

    Private Sub btnPointOptions_Click(sender As Object, e As EventArgs) Handles btnPointOptions.Click
        ' (0, Height) in button coordinates is the button's lower-left corner, so the menu opens
        ' just below the button.
        With btnPointOptions
            Dim p As New System.Drawing.Point(0, .Height)
            p = .PointToScreen(p)
            ContextMenuStrip1.Show(p)
        End With
    End Sub

    Private Sub RenumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenumberToolStripMenuItem.Click
    End Sub

    Private Sub EditDynamicPositionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditDynamicPositionToolStripMenuItem.Click
    End Sub

    Private Sub ReplaceStyleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReplaceStyleToolStripMenuItem.Click
        replacePointStyle()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
    End Sub

    ''' <summary>
    ''' Restyles the selected points from a chosen code set table. Each point's code is looked up in
    ''' that table. A point is restyled only when the entry exists, names a point style that the
    ''' style manager can find, and has a codeFormat. If no code set is chosen, no point changes,
    ''' but the grid refresh below still runs.
    ''' </summary>
    Private Sub reStyleFromCodeSet()
        If Not curPointGroup Is Nothing Then
            Dim str As String = MessageBox.Show("Are you sure you want to style selected COGO Points in this Point Group based on selected Code Set Table?", "Style COGO Points", MessageBoxButtons.YesNo)
            If (str = vbYes) Then
                Dim cF As New AJEBfrmSelectCodeSetTable
                Application.ShowModalDialog(cF)
                If cF.cboCodeSets.Text <> "" Then
                    If Me.dgvPointList.SelectedRows.Count > 0 Then
                        For c As Integer = 0 To Me.dgvPointList.Rows.Count - 1
                            Dim dgvr As DataGridViewRow = dgvPointList.Rows(c)
                            If dgvr.Selected Then
                                Dim cS As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(cF.cboCodeSets.Text)
                                Dim cp As BELVETECCogoPoint = Me.curPointGroup.returnCOGOPoint(dgvr)
                                If Not cS Is Nothing Then
                                    Dim codeSetEntry As BELVETECPointCodeSetEntry = BELVETECCogoPointUtilities.returnCodeSetEntry(cp.pointDetails.code, cS.name)
                                    If Not codeSetEntry Is Nothing Then
                                        If codeSetEntry.pointStyle <> "" Then
                                            Dim s As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(codeSetEntry.pointStyle)
                                            If Not s Is Nothing Then

                                                Dim layer As String = codeSetEntry.layer
                                                ' The entry's layer is passed only when
                                                ' overrideLayer is set. Otherwise replaceStyle
                                                ' receives an empty layer name.
                                                If codeSetEntry.overrideLayer = False Then
                                                    layer = ""
                                                End If

                                                If Not codeSetEntry.codeFormat Is Nothing Then
                                                    ' The trailing False arguments and the layer go to
                                                    ' replaceStyle unchanged. Only points that reach
                                                    ' this call are affected.
                                                    BELVETECCogoPointUtilities.replaceStyle(cp, s.styleName, codeSetEntry.codeFormat, False, False, layer)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' After the loop, the manager's pointsToBeCreated list is passed to
                        ' deletePoints, the points are redrawn, and cogoPoints.dat is written.
                        BELVETECCogoPointManager.deletePoints(BELVETECCogoPointManager.pointsToBeCreated, True)
                        BELVETECCogoPointManager.drawCOGOPoints()
                        Dim fp As String = zdat.filePaths.datafolder & "cogoPoints.dat"
                        Dim newPointList As List(Of BELVETECCogoPoint) = Nothing
                        BELVETECCogoPointManager.writePoints(fp, newPointList)
                    End If
                End If
                ' Runs even when the code-set dialog returns no selection.
                If BELVETECStringTheoryLoader.IsStringTheoryLoaded() = False Then
                    curPointGroup.update(Me.dgvPointList, True)
                    BELVETECCogoPointManager.updateSurveyStrings(, True)
                End If
            End If
        End If
    End Sub
    Private Sub StyleFromCodeSetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StyleFromCodeSetToolStripMenuItem.Click
        reStyleFromCodeSet()
    End Sub

    Private Sub EditCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditCodeToolStripMenuItem.Click
        overrideCode()
    End Sub

    Private Sub SetToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SetToolStripMenuItem1.Click
        renumberPoint()
    End Sub

    Private Sub IncrementToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles IncrementToolStripMenuItem1.Click
        renumberPoint(True)
    End Sub

    Private Sub SetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetToolStripMenuItem.Click
        editPointElevation()
    End Sub

    Private Sub IncrementToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncrementToolStripMenuItem.Click
        editPointElevation(True)
    End Sub

    Private Sub chkSymbolOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkSymbolOnly.CheckedChanged
        If loading = False Then
            If Not curPointGroup Is Nothing Then
                curPointGroup.setFromForm(Me)
            End If
            BELVETECCogoPointManager.updatePointAttributes()
        End If
    End Sub

    ''' <summary>
    ''' Appends properties from a .ppl file, loaded from the Point Styles folder, to each selected
    ''' point's style. A property is added only when no property with the same propertyName already
    ''' exists. For example, a style with A and B and a file with B and C gains only C. Points
    ''' change only when more than one row is selected, but the grid refresh and file write run in
    ''' every case.
    ''' </summary>
    Private Sub AppendPropertyListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AppendPropertyListToolStripMenuItem.Click
        If Not curPointGroup Is Nothing Then
            Try
                Dim str As String = MessageBox.Show("Are you sure you want to append property lists to selected COGO Points?", "Append Property Lists", MessageBoxButtons.YesNo)
                If (str = vbYes) Then
                    Me.OpenFileDialog1.InitialDirectory = zdat.filePaths.commonFolder & "Point Styles\"
                    Me.OpenFileDialog1.FileName = ""
                    Me.OpenFileDialog1.Filter = "Point Property List Files|*.ppl"
                    Me.OpenFileDialog1.ShowDialog()
                    Dim newPropertyList As New List(Of BELVETECCogoPointTypes.pointProperty)
                    Dim defaultFileFormat As String = Nothing
                    BELVETECCogoPointUtilities.loadPointPropertyList(OpenFileDialog1.FileName, newPropertyList, defaultFileFormat)
                    If Me.dgvPointList.SelectedRows.Count > 1 And Not newPropertyList Is Nothing Then
                        For c As Integer = 0 To Me.dgvPointList.Rows.Count - 1
                            Dim dgvr As DataGridViewRow = dgvPointList.Rows(c)
                            If dgvr.Selected Then
                                Dim cp As BELVETECCogoPoint = Me.curPointGroup.returnCOGOPoint(dgvr)
                                ' Each appended property is added as pp.clone, so every point's
                                ' style receives its own copy of the loaded property object.
                                For Each pp As BELVETECCogoPointTypes.pointProperty In newPropertyList
                                    Dim foundIt As Boolean = False
                                    For Each gp As BELVETECCogoPointTypes.pointProperty In cp.style.propertyList
                                        If gp.propertyName = pp.propertyName Then
                                            foundIt = True
                                            Exit For
                                        End If
                                    Next
                                    If foundIt = False Then
                                        cp.style.propertyList.Add(pp.clone)
                                    End If
                                Next

                            End If
                        Next
                    End If
                    Me.curPointGroup.update(Me.dgvPointList, True)
                    Dim fp As String = zdat.filePaths.datafolder & "cogoPoints.dat"
                    Dim newPointList As List(Of BELVETECCogoPoint) = Nothing
                    BELVETECCogoPointManager.writePoints(fp, newPointList)
                    BELVETECCogoPointManager.updatePointAttributes()
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub FromSurfaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FromSurfaceToolStripMenuItem.Click
        setElevationFromSurface()
    End Sub

    ''' <summary>
    ''' Converts codes on the selected points through a chosen conversion file and code set. Points
    ''' are collected only when more than one row is selected, otherwise replaceCodes gets an empty
    ''' list. Cancelling the file dialog exits before any change.
    ''' </summary>
    Private Sub ConvertCodesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConvertCodesToolStripMenuItem.Click
        If Not curPointGroup Is Nothing Then
            Try
                Dim str As String = MessageBox.Show("Are you sure you want to convert codes?", "Code Set Converter", MessageBoxButtons.YesNo)
                If (str = vbYes) Then

                    Dim newPoints As New List(Of BELVETECCogoPoint)
                    If Me.dgvPointList.SelectedRows.Count > 1 Then
                        For c As Integer = 0 To Me.dgvPointList.Rows.Count - 1
                            Dim dgvr As DataGridViewRow = dgvPointList.Rows(c)
                            If dgvr.Selected Then
                                Dim cp As BELVETECCogoPoint = Me.curPointGroup.returnCOGOPoint(dgvr)
                                newPoints.Add(cp)
                            End If
                        Next
                    End If
                    Dim f As New AJEBfrmSelectCodeSetConverterFile()
                    Application.ShowModalDialog(f)
                    If f.cancelled = True Then
                        Exit Sub
                    End If
                    BELVETECCogoPointUtilities.replaceCodes(newPoints, f.cboConversionFile.Text, f.cboCodeSet.Text)
                    ' Only the converted points are pushed to Civil 3D, before the grid, file and
                    ' attributes are refreshed.
                    curPointGroup.updatePointsToCivil3D(newPoints)
                    If BELVETECStringTheoryLoader.IsStringTheoryLoaded() = False Then
                        curPointGroup.update(Me.dgvPointList, True)
                        BELVETECCogoPointManager.updateSurveyStrings(, True)
                    End If

                    Dim fp As String = zdat.filePaths.datafolder & "cogoPoints.dat"
                    Dim newPointList As List(Of BELVETECCogoPoint) = Nothing
                    BELVETECCogoPointManager.writePoints(fp, newPointList)
                    BELVETECCogoPointManager.updatePointAttributes()
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Menu mapping: horizontal and vertical edits discard the dialog's references, while Both and
    ''' the horizontal "keep references" item pass keepHorizontalReference True.
    ''' </summary>
    Private Sub HorizontalOnlyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HorizontalOnlyToolStripMenuItem.Click
        editDynamicPosition(BELVETECEnums.positionEditType.horizontalOnly)
    End Sub

    Private Sub VerticalOnlyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerticalOnlyToolStripMenuItem.Click
        editDynamicPosition(BELVETECEnums.positionEditType.verticalOnly)
    End Sub

    Private Sub BothToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BothToolStripMenuItem.Click
        editDynamicPosition(BELVETECEnums.positionEditType.both, True)
    End Sub

    Private Sub HorizontalPositionOnlyKeepReferencesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HorizontalPositionOnlyKeepReferencesToolStripMenuItem.Click
        editDynamicPosition(BELVETECEnums.positionEditType.horizontalOnly, True)
    End Sub

    ''' <summary>
    ''' Opens a modeless code list over the group's points, titled with the group name, so this form
    ''' stays usable while it is open. Nothing opens for an empty group.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        If Not curPointGroup Is Nothing Then
            If curPointGroup.pointList.Count > 0 Then
                Dim f As New AJEBfrmCodeList(curPointGroup.pointList)
                f.Text = curPointGroup.name
                Application.ShowModelessDialog(f)
            End If
        End If
    End Sub
End Class
