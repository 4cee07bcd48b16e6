' Drives a dialog for setting up line marking along alignments in two ways: fixed ranges listed in
' dgvLMTable, together with CAD-layer rules in dgvLMLayers, and lane lines placed by position and
' sight tables. The shared lists live on BELVETECVisLinemarking (LineMarkingRanges,
' LineMarkingLayers and laneLines). The grids are rebuilt from those lists after each change, and
' edits flow back through EditRange, DeleteRegion, ClearTable or a rebuild of LineMarkingLayers
' from the layer grid. Init must run before the form is shown, because it fills every combo and
' list and reads the saved lane lines. The loading flag and the curLaneLine field bind the
' lane-line detail controls: change handlers copy the controls into curLaneLine only while loading
' is False. Apply, Calculate and Explode persist the lists and redraw the marking in the
' visualisation view.
Imports ardLibraries
Imports LANTERIXApi
Imports System.ComponentModel


Public Class AJEBfrmVisLineMarkingSetup
    ''' <summary>
    ''' Folder that the Save, Open and calculate-by-lane button icons are read from in Init. It is
    ''' built once, when the form is constructed.
    ''' </summary>
    Dim ImagePath As String = zdat.filePaths.commonFolder & "Visualisation/Ribbon/"
    ''' <summary>
    ''' While True, the lane-line change handlers do not write control values back into curLaneLine.
    ''' It starts True so that nothing is written while Init fills the controls.
    ''' </summary>
    Dim loading As Boolean = True
    ''' <summary>
    ''' Lane line currently bound to the detail controls. It starts as a fresh object that is not in
    ''' laneLines, so handlers have a non-null target before any list selection.
    ''' </summary>
    Dim curLaneLine As BELVETECVisLaneLine = New BELVETECVisLaneLine

    ''' <summary>
    ''' Only the lane lines are written here. The range list and layer list are saved by OK, Apply
    ''' and the delete and clear buttons.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        BELVETECVisLinemarking.writeLaneLines()
        BELVETECUtilities.UnselectAll(BELVETECVisualisation.visform.eyeVisualisation)
        Me.Close()
    End Sub

    Private Sub AJEBfrmVisLineMarkingSetup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The list height is set in code from a base of 452, passed through the DPI helper, so
        ' that it scales like the rest of the rescaled form.
        Me.lstLaneLineList.Height = AJEBDPIScaling.ScaleValue(452)

        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)

        modPublics.belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>
    ''' Must be called before the form is shown. The alignment combo is filled first because the
    ''' range grid is then populated from its Text.
    ''' </summary>
    Sub Init()
        BELVETECUtilities.PopulateAlignmentListCombo(Me.cboAlignmentList, False)
        BELVETECUtilities.PopulateSurfaceListCombo(Me.cboSurfaceList, False)
        ARDLineMarkingStyle.PopulateLMStyles(Me.cboLMStyle)

        BELVETECVisLinemarking.PopulateRangesDGV(Me.cboAlignmentList.Text, Me.dgvLMTable)

        AJEBsightTableManager.populateSightTableList(Me.cboByLaneSightTable1)
        AJEBsightTableManager.populateSightTableList(Me.cboByLaneSightTable2)
        BELVETECVisLaneStyleManager.populateLaneStyleList(Me.cboByLaneStyle)

        ' The layer rules are loaded only when the saved layer file exists in the data folder;
        ' otherwise dgvLMLayers starts empty.
        If IO.File.Exists(modPublics.zdat.filePaths.datafolder & "VisLineMarkingByLayer.txt") Then
            BELVETECVisLinemarking.loadLayerList(False, "")
            BELVETECVisLinemarking.PopulateLMLayersDGV(Me.dgvLMLayers, True)
        End If

        Try
            ' Column 0 is the sort key used throughout the form. Any failure of the sort, such as
            ' the grid having no columns, is ignored.
            Me.dgvLMTable.Sort(Me.dgvLMTable.Columns(0), ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
        End Try

        ' The saved lane lines are read into BELVETECVisLinemarking.laneLines before the list box
        ' is rebuilt from them.
        BELVETECVisLinemarking.readLaneLines(False, False)
        refreshLaneList()

        Try
            ' Selecting index 0 fires lstLaneLineList_SelectedIndexChanged, which loads the first
            ' lane line into the detail controls. On an empty list the setter throws, and the
            ' exception is ignored.
            Me.lstLaneLineList.SelectedIndex = 0
        Catch ex As Exception

        End Try
        ' Image.FromFile throws if an icon file is missing, which would end Init before loading is
        ' cleared.
        Me.btnSave.Image = Image.FromFile(Me.ImagePath & "Save.ico")
        Me.btnOpen.Image = Image.FromFile(Me.ImagePath & "Open.ico")
        Me.btnCalculateLaneMarking.Image = Image.FromFile(Me.ImagePath & "LineMarkingByLane.png")
        Me.loading = False

        ' Sets the direction warning for whichever sight tables the combos show once they are
        ' filled.
        checkSightTableDirection()
    End Sub

    Private Sub btnPickPoint_Click(sender As Object, e As EventArgs) Handles btnPickPoint.Click
        Try
            ' The picked chainage is measured on the alignment chosen in the combo. A cancelled or
            ' failed pick leaves the text unchanged.
            Me.txtStartChainage.Text = BELVETECUtilities.pickChainage(Me.cboAlignmentList.Text)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Me.txtEndChainage.Text = BELVETECUtilities.pickChainage(Me.cboAlignmentList.Text)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Reloads the range grid for the selected alignment, resets the start and end boxes to that
    ''' alignment's full extent, and clears any highlighted marking in the view.
    ''' </summary>
    Private Sub updateByAlignment()
        BELVETECVisLinemarking.PopulateRangesDGV(Me.cboAlignmentList.Text, Me.dgvLMTable)
        Me.txtStartChainage.Text = BELVETECUtilities.returnStartChainage(Me.cboAlignmentList.Text)
        Me.txtEndChainage.Text = BELVETECUtilities.returnEndChainage(Me.cboAlignmentList.Text)

        Try
            BELVETECUtilities.UnselectAll(BELVETECVisualisation.visform.eyeVisualisation)
            BELVETECVisualisation.visform.eyeVisualisation.Update()
            BELVETECVisualisation.visform.eyeVisualisation.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cboAlignmentList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAlignmentList.SelectedIndexChanged
        ' Pending changes are applied while the grid still holds rows, before updateByAlignment
        ' repopulates it for the newly chosen alignment.
        If Me.dgvLMTable.Rows.Count > 0 Then
            applyLineMarking()
        End If

        updateByAlignment()

        Try
            Me.dgvLMTable.Sort(Me.dgvLMTable.Columns(0), ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnAddRegion_Click(sender As Object, e As EventArgs) Handles btnAddRegion.Click
        Dim curLMStyle As ARDLineMarkingStyle

        Try
            ' The numbers are defaults given to the constructor. LoadStyle is then called on the
            ' object built with the combo's style name.
            curLMStyle = New ARDLineMarkingStyle(Me.cboLMStyle.Text, False, 3, 9, 0.1, "White", 0.3, 0.15)
            curLMStyle.LoadStyle()
            Dim curRange As BELVETECLineMarkingRange = New BELVETECLineMarkingRange("Alignment", Me.cboAlignmentList.Text, Me.cboSurfaceList.Text, Me.txtStartChainage.Text, Me.txtEndChainage.Text, Me.txtOffset.Text, curLMStyle, False, Nothing)
        Catch ex As Exception
        End Try

        Try
            ' The grid is rebuilt from BELVETECVisLinemarking rather than having a row added
            ' directly.
            BELVETECVisLinemarking.PopulateRangesDGV(Me.cboAlignmentList.Text, Me.dgvLMTable)
            Me.dgvLMTable.Sort(Me.dgvLMTable.Columns(0), ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each committed cell edit is pushed straight back through EditRange. Cell 5 is the key that
    ''' this grid shares with DeleteRegion and SelectLineMarking, and the other cells are passed in
    ''' the order 3, 0, 1, 2, 4.
    ''' </summary>
    Private Sub dgvLMTable_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLMTable.CellEndEdit
        Dim curRow As DataGridViewRow

        Try
            curRow = Me.dgvLMTable.Rows(e.RowIndex)
            BELVETECVisLinemarking.EditRange(curRow.Cells(5).Value, Me.cboAlignmentList.Text, curRow.Cells(3).Value, curRow.Cells(0).Value, _
                                         curRow.Cells(1).Value, curRow.Cells(2).Value, curRow.Cells(4).Value)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Because this handler exists, DataGridView does not show its default error dialog. Instead
    ''' all rows are cleared, and they come back on the next PopulateRangesDGV.
    ''' </summary>
    Private Sub dgvLMTable_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvLMTable.DataError
        Try
            Me.dgvLMTable.Rows.Clear()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' OK button. It writes the lane lines, rebuilds LineMarkingLayers from the grid rows in cell
    ''' order 0, 1, 2, saves that list, then saves the ranges and closes the form.
    ''' </summary>
    Private Sub btnSaveTable_Click(sender As Object, e As EventArgs) Handles btnSaveTable.Click
        Try
            BELVETECVisLinemarking.writeLaneLines()


            BELVETECVisLinemarking.LineMarkingLayers.Clear()
            For Each lmDGVLayerRow As DataGridViewRow In Me.dgvLMLayers.Rows
                BELVETECVisLinemarking.LineMarkingLayers.Add(New AJEBLMLayer(lmDGVLayerRow.Cells(0).Value, lmDGVLayerRow.Cells(1).Value, lmDGVLayerRow.Cells(2).Value))
            Next

            BELVETECVisLinemarking.saveLayerList(False, "")
        Catch ex As Exception
        End Try
        ' SaveList sits outside the Try, so the ranges are saved even when writing the layers
        ' fails.
        BELVETECVisLinemarking.SaveList()
        BELVETECUtilities.UnselectAll(BELVETECVisualisation.visform.eyeVisualisation)
        BELVETECVisualisation.visform.Refresh(False)
        Me.Close()
    End Sub

    Private Sub btnEditStyle_Click(sender As Object, e As EventArgs) Handles btnEditStyle.Click
        Dim newfrm As AJEbfrmVisLMStyle = New AJEbfrmVisLMStyle


        ' The style editor opens on the style selected in the combo.
        newfrm.Init(Me.cboLMStyle.Text)

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(newfrm)
        ' The style combo and the range grid are reloaded after the modal dialog closes, so that
        ' they show any changes made in it.
        ARDLineMarkingStyle.PopulateLMStyles(Me.cboLMStyle)
        BELVETECVisLinemarking.PopulateRangesDGV(Me.cboAlignmentList.Text, Me.dgvLMTable)
    End Sub

    Private Sub btnDeleteSelected_Click(sender As Object, e As EventArgs) Handles btnDeleteSelected.Click
        Try
            ' Only the backing list is changed inside the loop, so SelectedRows stays stable while
            ' it is enumerated. The grid is rebuilt afterwards.
            For Each row As DataGridViewRow In Me.dgvLMTable.SelectedRows
                BELVETECVisLinemarking.DeleteRegion(row.Cells(5).Value)
            Next
        Catch ex As Exception

        End Try

        Try
            BELVETECVisLinemarking.SaveList()
            BELVETECVisLinemarking.PopulateRangesDGV(Me.cboAlignmentList.Text, Me.dgvLMTable)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Try
            ' ClearTable receives only the current alignment name, so ranges of other alignments
            ' are not passed to it.
            BELVETECVisLinemarking.ClearTable(Me.cboAlignmentList.Text)
        Catch ex As Exception
        End Try

        Try
            BELVETECVisLinemarking.SaveList()
            BELVETECVisLinemarking.PopulateRangesDGV(Me.cboAlignmentList.Text, Me.dgvLMTable)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgvLMTable_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLMTable.SelectionChanged
        Try
            ' The view highlight follows the first selected row, keyed by cell 5. With no
            ' selection, SelectedRows(0) throws, and the exception is ignored.
            BELVETECVisLinemarking.SelectLineMarking(Me.dgvLMTable.SelectedRows(0).Cells(5).Value, BELVETECVisualisation.visform.eyeVisualisation)
            BELVETECVisualisation.visform.eyeVisualisation.Update()
            BELVETECVisualisation.visform.eyeVisualisation.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the highlight on every click, because clicking a row that is already selected raises
    ''' no SelectionChanged.
    ''' </summary>
    Private Sub dgvLMTable_MouseClick(sender As Object, e As MouseEventArgs) Handles dgvLMTable.MouseClick
        Try
            BELVETECVisLinemarking.SelectLineMarking(Me.dgvLMTable.SelectedRows(0).Cells(5).Value, BELVETECVisualisation.visform.eyeVisualisation)
            BELVETECVisualisation.visform.eyeVisualisation.Update()
            BELVETECVisualisation.visform.eyeVisualisation.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shared by Apply, by a change of alignment and by lane-line deletion. Each step has its own
    ''' Try so that one failure does not stop the later steps. The order is: write the lane lines,
    ''' save the ranges, clear the layer list and remove the drawn marking, rebuild and save the
    ''' layers from the grid, create ranges from them, then recompute and redraw.
    ''' </summary>
    Private Sub applyLineMarking()
        Dim curLayerRow As DataGridViewRow
        Dim newBelvetecLayer As AJEBLMLayer

        Try
            BELVETECVisLinemarking.writeLaneLines()
        Catch ex As Exception
        End Try

        Try
            BELVETECVisLinemarking.SaveList()
            ' The layer list is emptied here and refilled from dgvLMLayers below, so the grid is
            ' the source of the layer rules.
            BELVETECVisLinemarking.LineMarkingLayers.Clear()
        Catch ex As Exception
        End Try

        Try
            BELVETECUtilities.UnselectAll(BELVETECVisualisation.visform.eyeVisualisation)
            BELVETECVisLinemarking.RemoveLineMarking(BELVETECVisualisation.visform.eyeVisualisation)
        Catch ex As Exception
        End Try

        Try
            Try
                ' Each row gives AJEBLMLayer its cells in the order CAD layer, style, surface,
                ' which is the order btnAddLayer_Click fills them in.
                For Each curLayerRow In Me.dgvLMLayers.Rows
                    newBelvetecLayer = New AJEBLMLayer(curLayerRow.Cells(0).Value, curLayerRow.Cells(1).Value, curLayerRow.Cells(2).Value)
                    BELVETECVisLinemarking.LineMarkingLayers.Add(newBelvetecLayer)
                Next

                BELVETECVisLinemarking.saveLayerList(False, "")
                BELVETECVisLinemarking.createRangesfromLayers(BELVETECVisualisation.visform.eyeVisualisation)
            Catch ex As Exception
            End Try

            ' Outside the inner Try, so UpdateAll and Draw still run when building the layer
            ' ranges fails.
            BELVETECVisLinemarking.UpdateAll()
            BELVETECVisLinemarking.Draw(BELVETECVisualisation.visform.eyeVisualisation)
            BELVETECVisualisation.visform.eyeVisualisation.Update()
            BELVETECVisualisation.visform.eyeVisualisation.Refresh()

            Try
                Me.dgvLMTable.Sort(Me.dgvLMTable.Columns(0), ComponentModel.ListSortDirection.Ascending)
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        applyLineMarking()
    End Sub

    Private Sub btnAddLayer_Click(sender As Object, e As EventArgs) Handles btnAddLayer.Click

        Dim curDGVComboBoxCell As DataGridViewComboBoxCell

        ' The new row gets "Blank" in its first cell. Its three combo cells are then given their
        ' item lists: CAD layers, line marking styles and surfaces.
        Me.dgvLMLayers.Rows.Add("Blank")
        With Me.dgvLMLayers.Rows(Me.dgvLMLayers.RowCount - 1)
            curDGVComboBoxCell = .Cells(0)
            BELVETECUtilities.PopulateCADLayersDGV(curDGVComboBoxCell)

            curDGVComboBoxCell = .Cells(1)
            BELVETECUtilities.PopulateLineMarkingStylesDGV(curDGVComboBoxCell)

            curDGVComboBoxCell = .Cells(2)
            BELVETECUtilities.PopulateSurfaceListDGV(curDGVComboBoxCell)
        End With
    End Sub

    Private Sub GroupBox2_Enter(sender As Object, e As EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Only the grid is cleared; the layer list in BELVETECVisLinemarking changes only on Apply
        ' or OK.
        Me.dgvLMLayers.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Removes only the first selected row. As with clearing the grid, LineMarkingLayers changes
    ''' only on Apply or OK.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Try
            If Me.dgvLMLayers.SelectedRows.Count > 0 Then
                Me.dgvLMLayers.Rows.Remove(Me.dgvLMLayers.SelectedRows(0))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' saveLayerList writes the in-memory LineMarkingLayers, not the grid, so grid rows added since
    ''' the last Apply or OK are not in the file.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Me.SaveFileDialog1.Filter = "LML Line Marking Layers (*.lml*)|*.lml"

        If Me.SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            BELVETECVisLinemarking.saveLayerList(True, Me.SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        Me.OpenFileDialog1.Filter = "LML Line Marking Layers (*.lml*)|*.lml"

        ' A cancelled dialog leaves both the layer list and the grid untouched.
        If Me.OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            BELVETECVisLinemarking.loadLayerList(True, Me.OpenFileDialog1.FileName)
            BELVETECVisLinemarking.PopulateLMLayersDGV(Me.dgvLMLayers, False)
        End If
    End Sub

    Private Sub dgvLMLayers_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLMLayers.CellContentClick

    End Sub

    Private Sub dgvLMLayers_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvLMLayers.DataError
        Try
            Me.dgvLMTable.Rows.Clear()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnSetByLanePosition_Click(sender As Object, e As EventArgs) Handles btnSetByLanePosition.Click
        ' Opens the position editor of the lane line currently bound to the form. All five flags
        ' are passed as True.
        curLaneLine.linePosition.showDialog(True, True, True, True, True)
    End Sub

    Private Sub btnShowSightTables1_Click(sender As Object, e As EventArgs) Handles btnShowSightTables1.Click
        Dim newfrm As AJEBfrmVisSightTable = New AJEBfrmVisSightTable
        ' The current selections are remembered because repopulating the combos below can reset
        ' their text.
        Dim seletedText1 As String = Me.cboByLaneSightTable1.Text
        Dim seletedText2 As String = Me.cboByLaneSightTable2.Text

        newfrm.Init()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(newfrm)

        AJEBsightTableManager.populateSightTableList(Me.cboByLaneSightTable1)
        AJEBsightTableManager.populateSightTableList(Me.cboByLaneSightTable2)

        ' Restoring the text can raise SelectedIndexChanged, which stores the values into
        ' curLaneLine and re-checks the sight-table direction.
        Me.cboByLaneSightTable1.Text = seletedText1
        Me.cboByLaneSightTable2.Text = seletedText2
    End Sub

    Private Sub btnShowSightTables2_Click(sender As Object, e As EventArgs) Handles btnShowSightTables2.Click
        Dim newfrm As AJEBfrmVisSightTable = New AJEBfrmVisSightTable
        Dim seletedText1 As String = Me.cboByLaneSightTable1.Text
        Dim seletedText2 As String = Me.cboByLaneSightTable2.Text

        newfrm.Init()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(newfrm)

        AJEBsightTableManager.populateSightTableList(Me.cboByLaneSightTable1)
        AJEBsightTableManager.populateSightTableList(Me.cboByLaneSightTable2)
        Me.cboByLaneSightTable1.Text = seletedText1
        Me.cboByLaneSightTable2.Text = seletedText2
    End Sub

    Private Sub btnShowLaneStyles_Click(sender As Object, e As EventArgs) Handles btnShowLaneStyles.Click
        Dim newfrm As AJEBfrmVisLaneStyle = New AJEBfrmVisLaneStyle
        ' The chosen lane style is kept and restored across the repopulation that follows the
        ' dialog.
        Dim seltext As String = Me.cboByLaneStyle.Text

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(newfrm)
        BELVETECVisLaneStyleManager.populateLaneStyleList(Me.cboByLaneStyle)

        Me.cboByLaneStyle.Text = seltext
    End Sub

    Private Sub btnAddLine_Click(sender As Object, e As EventArgs) Handles btnAddLine.Click
        ' loading stays True so that setting txtByLaneName below does not run setFromForm.
        Me.loading = True

        curLaneLine = New BELVETECVisLaneLine
        BELVETECVisLinemarking.laneLines.Add(curLaneLine)
        Me.grpLineDetails.Enabled = True
        ' The name is made unique against the existing lane lines, because the list box and
        ' returnLaneLine identify lane lines by name.
        curLaneLine.name = BELVETECVisLinemarking.setUniqueNameLaneLine("Unnamed Lane Line", curLaneLine.guid)

        Me.txtByLaneName.Text = curLaneLine.name
        refreshLaneList()
        Me.loading = False
    End Sub

    ''' <summary>
    ''' Rebuilds the list box from laneLines by name and disables the detail group when the list is
    ''' empty. loading is False when it returns, whatever it was before the call.
    ''' </summary>
    Private Sub refreshLaneList()
        Me.loading = True
        Me.lstLaneLineList.Items.Clear()

        For Each curLaneLine As BELVETECVisLaneLine In BELVETECVisLinemarking.laneLines
            Try
                Me.lstLaneLineList.Items.Add(curLaneLine.name)
            Catch ex As Exception
            End Try
        Next

        If Me.lstLaneLineList.Items.Count = 0 Then
            Me.grpLineDetails.Enabled = False
        End If

        Me.loading = False
    End Sub

    Private Sub btnDeleteLine_Click(sender As Object, e As EventArgs) Handles btnDeleteLine.Click
        Dim msg As String
        Dim style As MessageBoxButtons
        Dim response As Integer
        Dim curLaneLine As BELVETECVisLaneLine

        Try
            ' With no selected item, ToString throws, and the outer Catch skips the whole delete.
            msg = "Are you sure you want to delete " & Me.lstLaneLineList.SelectedItem.ToString() & "?"
            style = MessageBoxButtons.YesNo
            response = MessageBox.Show(msg, "Delete Lane Line", style)

            If response = vbYes Then
                curLaneLine = BELVETECVisLinemarking.returnLaneLine(Me.lstLaneLineList.SelectedItem.ToString())
                BELVETECVisLinemarking.laneLines.Remove(curLaneLine)
                ' The lane line is removed first, so the recalculation covers only the remaining
                ' lane lines. applyLineMarking then saves and redraws.
                calculateLineMarking()
                applyLineMarking()
                refreshLaneList()

                Try
                    Me.lstLaneLineList.SelectedIndex = 0
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selected lane line into the controls with loading set, so that the change handlers
    ''' do not write the values back while they are being set.
    ''' </summary>
    Private Sub lstLaneLineList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLaneLineList.SelectedIndexChanged
        Me.loading = True
        Try
            Me.curLaneLine = BELVETECVisLinemarking.returnLaneLine(Me.lstLaneLineList.SelectedItem.ToString())
            ' If no lane line matches the name, this call throws. The Catch then resets loading,
            ' and the detail group keeps its previous enabled state.
            Me.curLaneLine.setToForm(Me)
            If Me.curLaneLine IsNot Nothing Then
                Me.grpLineDetails.Enabled = True
            End If
        Catch ex As Exception
            Me.loading = False
        End Try
        Me.loading = False
    End Sub

    Private Sub txtByLaneName_TextChanged(sender As Object, e As EventArgs) Handles txtByLaneName.TextChanged
        If Not loading Then
            ' An empty name is never stored. Typing a name rebuilds the list so that the new name
            ' appears.
            If Not Me.txtByLaneName.Text = "" Then
                curLaneLine.setFromForm(Me)
                refreshLaneList()
            End If
        End If
    End Sub

    Private Sub txtByLaneStartChainage_TextChanged(sender As Object, e As EventArgs) Handles txtByLaneStartChainage.TextChanged
        If Not loading Then
            ' Non-numeric text, including empty text, is replaced by 0. For example, "12a" becomes
            ' "0". That assignment raises this handler again, now with numeric text, so
            ' setFromForm runs for both the inner and the outer call.
            If Not IsNumeric(Me.txtByLaneStartChainage.Text) Then
                Me.txtByLaneStartChainage.Text = 0
            End If

            curLaneLine.setFromForm(Me)
        End If
    End Sub

    Private Sub txtByLaneEndChainage_TextChanged(sender As Object, e As EventArgs) Handles txtByLaneEndChainage.TextChanged
        If Not loading Then
            ' Same rule as the start chainage, with 10000 as the replacement. For example, an
            ' emptied box becomes "10000".
            If Not IsNumeric(Me.txtByLaneEndChainage.Text) Then
                Me.txtByLaneEndChainage.Text = 10000
            End If

            curLaneLine.setFromForm(Me)
        End If
    End Sub

    ''' <summary>
    ''' Shows the warning label when both chosen sight tables have the same forwardDirection. If
    ''' either lookup yields no table, reading forwardDirection throws and the label keeps its
    ''' previous state.
    ''' </summary>
    Private Sub checkSightTableDirection()
        Dim sighttable1 As AJEBsightTable
        Dim sighttable2 As AJEBsightTable

        Try
            sighttable1 = AJEBsightTableManager.returnSightTable(Me.cboByLaneSightTable1.Text)
            sighttable2 = AJEBsightTableManager.returnSightTable(Me.cboByLaneSightTable2.Text)

            If sighttable1.forwardDirection = sighttable2.forwardDirection Then
                Me.lblWarningSTDirection.Visible = True
            Else
                Me.lblWarningSTDirection.Visible = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cboByLaneSightTable1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboByLaneSightTable1.SelectedIndexChanged
        If Not loading Then
            curLaneLine.setFromForm(Me)
            checkSightTableDirection()
        End If
    End Sub

    Private Sub cboByLaneSightTable2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboByLaneSightTable2.SelectedIndexChanged
        If Not loading Then
            curLaneLine.setFromForm(Me)
            checkSightTableDirection()
        End If
    End Sub

    Private Sub cboByLaneStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboByLaneStyle.SelectedIndexChanged
        If Not loading Then
            curLaneLine.setFromForm(Me)
        End If
    End Sub

    ''' <summary>
    ''' A chainage is picked only when the lane line has a reference alignment. Setting the text
    ''' fires the TextChanged handler, which stores the value.
    ''' </summary>
    Private Sub btnPickStartChainage_Click(sender As Object, e As EventArgs) Handles btnPickStartChainage.Click
        With Me.curLaneLine
            If Not Me.curLaneLine.linePosition.horizontal.referenceAlignment = "" Then
                Me.txtByLaneStartChainage.Text = BELVETECUtilities.pickChainage(Me.curLaneLine.linePosition.horizontal.referenceAlignment)
            End If
        End With
    End Sub

    Private Sub btnPickEndChainage_Click(sender As Object, e As EventArgs) Handles btnPickEndChainage.Click
        With Me.curLaneLine
            If Not Me.curLaneLine.linePosition.horizontal.referenceAlignment = "" Then
                Me.txtByLaneEndChainage.Text = BELVETECUtilities.pickChainage(Me.curLaneLine.linePosition.horizontal.referenceAlignment)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the lane-derived marking in four steps. It drops every range flagged
    ''' isDynamicPosition, clears the drawn marking, analyses each sight table used by any lane line
    ''' once, and constructs a BELVETECVisAutoLineMarking for each lane line. For a lane line
    ''' flagged explode, its dynamic ranges are converted into fixed ones.
    ''' </summary>
    Private Sub calculateLineMarking()
        Try
            ' Delete dynamic ranges
            Dim list2delete As List(Of BELVETECLineMarkingRange) = New List(Of BELVETECLineMarkingRange)

            ' Ranges are collected first and removed in a second loop, because removing from a
            ' List while For Each enumerates it throws an InvalidOperationException.
            For Each curRange As BELVETECLineMarkingRange In BELVETECVisLinemarking.LineMarkingRanges
                If curRange.isDynamicPosition = True Then
                    list2delete.Add(curRange)
                End If
            Next

            For Each curRange As BELVETECLineMarkingRange In list2delete
                BELVETECVisLinemarking.LineMarkingRanges.Remove(curRange)
            Next
        Catch ex As Exception
            debugPrintException(ex)
        End Try

        Try
            BELVETECUtilities.UnselectAll(BELVETECVisualisation.visform.eyeVisualisation)
            BELVETECVisLinemarking.RemoveLineMarking(BELVETECVisualisation.visform.eyeVisualisation)
        Catch ex As Exception
            debugPrintException(ex)
        End Try

        ' Names are de-duplicated before analysis. For example, three lane lines that all use
        ' tables A and B lead to two analyse calls. A name with no matching table is skipped.
        Dim slist As List(Of String) = New List(Of String)

        For Each laneLine As BELVETECVisLaneLine In BELVETECVisLinemarking.laneLines
            If Not slist.Contains(laneLine.sightTable1.name) Then
                slist.Add(laneLine.sightTable1.name)
            End If

            If Not slist.Contains(laneLine.sightTable2.name) Then
                slist.Add(laneLine.sightTable2.name)
            End If
        Next

        For Each sname As String In slist
            Dim s As AJEBsightTable = AJEBsightTableManager.returnSightTable(sname)
            If Not s Is Nothing Then
                s.analyse(BELVETECVisualisation.visform.eyeVisualisation, False)
            End If
        Next

        For Each laneLine As BELVETECVisLaneLine In BELVETECVisLinemarking.laneLines
            Dim lm As BELVETECVisAutoLineMarking = New BELVETECVisAutoLineMarking(laneLine, False)

            If laneLine.explode Then
                For Each lmr As BELVETECLineMarkingRange In BELVETECVisLinemarking.LineMarkingRanges
                    If lmr.isDynamicPosition And lmr.LaneLineGUID = laneLine.guid Then
                        Try
                            ' The location is taken just past the range start. For example, a
                            ' start of 120 is evaluated at 120.01.
                            lmr.position.horizontal.chainage = lmr.StartChainage + 0.01
                            lmr.position.horizontal.addedOffset = lmr.Offset
                            Dim pt As BELVETECGeom.point = lmr.position.returnLocation(True)

                            ' The fixed offset is the alignment's offset at that point plus the
                            ' previous Offset. For example, 3.5 + 0.2 gives 3.7. Clearing
                            ' isDynamicPosition keeps the range from being deleted by the next
                            ' calculation.
                            lmr.Offset = Alignments.returnOffset(lmr.AlignmentName, pt.X, pt.Y) + lmr.position.horizontal.addedOffset
                            lmr.isDynamicPosition = False
                        Catch ex As Exception
                        End Try
                    End If
                Next
            End If
        Next
    End Sub

    Private Sub btnCalculateLaneMarking_Click(sender As Object, e As EventArgs) Handles btnCalculateLaneMarking.Click
        Dim msg As String
        Dim style As MessageBoxButtons
        Dim response As Integer

        ' Both sight-table combos must name a table; otherwise the calculation does not run.
        If Me.cboByLaneSightTable1.Text = "" Or Me.cboByLaneSightTable2.Text = "" Then
            msg = "Please specify sight tables to be used for calculation."
            style = MessageBoxButtons.OK
            response = MessageBox.Show(msg, "Calculate Lanes", style)
            Exit Sub
        End If

        ' The current control values are copied into curLaneLine first, so that the calculation
        ' uses them.
        curLaneLine.setFromForm(Me)

        calculateLineMarking()

        BELVETECVisLinemarking.UpdateAll()
        BELVETECVisLinemarking.Draw(BELVETECVisualisation.visform.eyeVisualisation)
        BELVETECVisualisation.visform.eyeVisualisation.Update()
        BELVETECVisualisation.visform.eyeVisualisation.Refresh()
        Try
            ' If this changes the alignment selection, its change handler applies the marking and
            ' reloads the grid.
            Me.cboAlignmentList.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnExplodeLaneLine_Click(sender As Object, e As EventArgs) Handles btnExplodeLaneLine.Click
        'A messagebox is used to get the user's input
        Dim msg As String
        Dim style As MessageBoxButtons
        Dim response As Integer

        Try
            msg = "Are you sure you want to explode " & Me.lstLaneLineList.SelectedItem.ToString() & "?"
            style = MessageBoxButtons.YesNo
            response = MessageBox.Show(msg, "Explode Lane Line", style)

            If response = vbYes Then
                ' explode must be set before calculateLineMarking, and the lane line must still be
                ' in laneLines then, so that its dynamic ranges are turned into fixed ones. Those
                ' fixed ranges stay in LineMarkingRanges after the lane line is removed.
                curLaneLine.explode = True
                calculateLineMarking()
                BELVETECVisLinemarking.laneLines.Remove(curLaneLine)
                refreshLaneList()

                BELVETECVisLinemarking.UpdateAll()
                BELVETECVisLinemarking.Draw(BELVETECVisualisation.visform.eyeVisualisation)
                BELVETECVisualisation.visform.eyeVisualisation.Update()
                BELVETECVisualisation.visform.eyeVisualisation.Refresh()
                Try
                    updateByAlignment()
                Catch ex As Exception
                End Try
                ' The ranges and lane lines are saved at once, so the conversion is persisted
                ' without pressing OK.
                BELVETECVisLinemarking.SaveList()
                BELVETECVisLinemarking.writeLaneLines()
            End If
        Catch ex As Exception
            Me.lstLaneLineList.SelectedIndex = 0
        End Try
    End Sub

    Private Sub AJEBfrmVisLineMarkingSetup_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        ' The help page path is relative; displayHelp resolves it.
        BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/MarkingSetup/MarkingSetup.htm")
    End Sub
End Class
