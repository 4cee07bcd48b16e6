' Lists the 3D objects of the visualisation in a grid and keeps the grid in step with the viewer.
' Selecting a row selects the matching block in the viewer, using the value in the row's sixth
' cell (index 5). Edit actions read the object back from that viewer selection, so the viewer must
' be selected before EditObject runs. Init rebuilds the grid from the object list and is called
' again after each edit or delete, so the grid shows the new state.
Imports System.IO
Imports ardLibraries
Public Class AJEBfrmVisObjectList
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub AJEBfrmVisObjectList_Load(sender As Object, e As EventArgs) Handles Me.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
    End Sub

    Public Sub Init()
        modPublics.belvetecTrans.evaluateForm(Me, True)

        Try
            ' Rows are cleared first so that repeated calls do not add the same rows twice. Any
            ' exception while loading is swallowed, leaving whatever rows were already added.
            dgvObjectList.Rows.Clear()
            AJEBclsVisObjects.LoadObjectsList(dgvObjectList)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        ' The visualisation form is refreshed before the dialog closes, so changes made here are
        ' drawn.
        BELVETECVisualisation.visform.Refresh(True)
        Me.Close()
    End Sub

    Private Sub dgvObjectList_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvObjectList.CellContentClick

    End Sub

    Private Sub dgvObjectList_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvObjectList.CellMouseClick

    End Sub

    Private Sub dgvObjectList_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvObjectList.CellMouseDoubleClick
        ' Does nothing unless a row is selected. Clearing the viewer selection first means
        ' getSelectBlock in EditObject finds only this row's block.
        If dgvObjectList.SelectedRows.Count = 0 Then Exit Sub
        AJEBclsVisObjects.UnselectAll(BELVETECVisualisation.visform.eyeVisualisation, "")
        AJEBclsVisObjects.SelectBlock(dgvObjectList.SelectedRows(0).Cells(5).Value, BELVETECVisualisation.visform.eyeVisualisation)
        EditObject()
        Init()
    End Sub
    ''' <summary>
    ''' Edits the object currently selected in the viewer through a modal import dialog in edit
    ''' mode. Objects with a non-empty horizontal referenceGroupGUID are refused with a message,
    ''' because they belong to a group.
    ''' </summary>
    Private Sub EditObject()
        Dim msgResult As String
        Dim temp As Boolean
        Try

            If dgvObjectList.SelectedRows.Count > 0 Then
                Dim cmdPartsEdit As AJEBfrmVisImportObject = New AJEBfrmVisImportObject(BELVETECEnums.objectImportType.singleObject, "")

                Try
                    cmdPartsEdit.NewObject = AJEBclsVisObjects.getSelectBlock(BELVETECVisualisation.visform.eyeVisualisation, temp)
                Catch ex As Exception

                End Try
                If cmdPartsEdit.NewObject.position.horizontal.referenceGroupGUID <> "" Then
                    msgResult = MsgBox("This object is part of a group. Use the Group Manager command to edit this object.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Objects")
                    Exit Sub
                End If
                cmdPartsEdit.EditMode = True
                cmdPartsEdit.Init()
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(cmdPartsEdit)
                ' On confirmation, the old entry is removed from ObjectList and from the viewer,
                ' and a block reference is rebuilt from the edited object. Copies pass True, True,
                ' False and are saved at once with SaveObjects; other objects pass False, False,
                ' True and are not saved here.
                If cmdPartsEdit.CreateObject = True Then
                    AJEBclsVisObjects.ObjectList.Remove(cmdPartsEdit.NewObject)
                    AJEBclsVisObjects.removeObjectfromViewer(cmdPartsEdit.NewObject.ID, BELVETECVisualisation.visform.eyeVisualisation)
                    If cmdPartsEdit.NewObject.isCopy Then
                        AJEBclsVisObjects.CreateBlockReference(cmdPartsEdit.NewObject, BELVETECVisualisation.visform.eyeVisualisation, True, True, False, cmdPartsEdit.ScaleEdit, False)
                        AJEBclsVisObjects.SaveObjects()
                    Else
                        AJEBclsVisObjects.CreateBlockReference(cmdPartsEdit.NewObject, BELVETECVisualisation.visform.eyeVisualisation, False, False, True, cmdPartsEdit.ScaleEdit, False)
                    End If
                    AJEBclsVisObjects.UnselectAll(BELVETECVisualisation.visform.eyeVisualisation, "")
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If dgvObjectList.SelectedRows.Count = 0 Then Exit Sub

        AJEBclsVisObjects.UnselectAll(BELVETECVisualisation.visform.eyeVisualisation, "")
        AJEBclsVisObjects.SelectBlock(dgvObjectList.SelectedRows(0).Cells(5).Value, BELVETECVisualisation.visform.eyeVisualisation)
        EditObject()
        Init()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' For each selected row, the viewer selection is reset to that row's block alone, so
            ' DeleteObject_NOPrompt removes one object per pass. The grid itself is not changed
            ' inside the loop. An exception ends the loop and also skips Init.
            For counter As Integer = 0 To dgvObjectList.SelectedRows.Count - 1
                AJEBclsVisObjects.UnselectAll(BELVETECVisualisation.visform.eyeVisualisation, "")
                AJEBclsVisObjects.SelectBlock(dgvObjectList.SelectedRows(counter).Cells(5).Value, BELVETECVisualisation.visform.eyeVisualisation)
                AJEBclsVisObjects.DeleteObject_NOPrompt(BELVETECVisualisation.visform.eyeVisualisation)
            Next
            Init()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        ' After Yes, the grid, the viewer and the in-memory ObjectList are cleared, and
        ' VisBlocks3.txt in the data folder is deleted. An exception at any step silently skips
        ' the steps after it.
        Dim answer1 As Integer = MessageBox.Show("Are you sure you want to delete all 3d Models?", "Delete 3d Models", MessageBoxButtons.YesNo)
        If answer1 = vbYes Then
            Try
                dgvObjectList.Rows.Clear()
                AJEBclsVisObjects.removeALLObjectsfromViewer(BELVETECVisualisation.visform.eyeVisualisation)
                Dim FNam As String = modPublics.zdat.filePaths.datafolder + "VisBlocks3.txt"
                AJEBclsVisObjects.ObjectList.Clear()
                File.Delete(FNam)

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Init()
    End Sub

    Private Sub dgvObjectList_SelectionChanged(sender As Object, e As EventArgs) Handles dgvObjectList.SelectionChanged
        ' Only the first selected row is mirrored into the viewer. Update and Refresh make the
        ' viewer repaint at once instead of on its next paint.
        If dgvObjectList.SelectedRows.Count > 0 Then
            AJEBclsVisObjects.UnselectAll(BELVETECVisualisation.visform.eyeVisualisation, "")
            AJEBclsVisObjects.SelectBlock(dgvObjectList.SelectedRows(0).Cells(5).Value, BELVETECVisualisation.visform.eyeVisualisation)
            BELVETECVisualisation.visform.eyeVisualisation.Update()
            BELVETECVisualisation.visform.eyeVisualisation.Refresh()
        End If
    End Sub

    Private Sub btnOutputTable1_Click(sender As Object, e As EventArgs) Handles btnOutputTable1.Click
        BELVETECUtilities.DataViewtoTable(dgvObjectList, "Object List", Me)
    End Sub

    ''' <summary>
    ''' Exports the grid as it stands now, so the output reflects the most recent Init and not later
    ''' changes in the viewer.
    ''' </summary>
    Private Sub btnExportCSV1_Click(sender As Object, e As EventArgs) Handles btnExportCSV1.Click
        BELVETECUtilities.DataViewtoCSV(dgvObjectList)
    End Sub
End Class
