' Lists cut-out objects in a grid and lets the user highlight, edit and delete them in the viewer
' on BELVETECVisualisation.visform. Init fills the grid through AJEBclsVisTrees.LoadList. Columns
' 2 and 3 of each row hold the X and Y values that AJEBclsVisTrees uses to find the matching
' object. After any action that changes the data, the handlers call Init to reload the grid, then
' Update and Refresh to redraw the viewer.
Imports ardLibraries.modPublics
Imports ardLibraries

Public Class AJEBfrmVisTreeList

    Private Sub AJEBfrmVisTreeList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Scales button images and grid column widths to the current screen DPI when the form
        ' loads.
        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)
        ardLibraries.AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
    End Sub

    ''' <summary>
    ''' Applies belvetecTrans.evaluateForm to the form, then rebuilds the grid from scratch. Any
    ''' exception during loading is swallowed, so the grid may be left empty or only partly filled.
    ''' </summary>
    Public Sub Init()

        belvetecTrans.evaluateForm(Me, True)

        Try

            dgvObjectList.Rows.Clear()
            AJEBclsVisTrees.LoadList(Me.dgvObjectList)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Call Init()

    End Sub

    Private Sub dgvObjectList_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvObjectList.CellContentClick

    End Sub

    ''' <summary>
    ''' Selects the clicked object in the viewer and opens it for editing, then reloads the grid so
    ''' it shows any changes made by the editor.
    ''' </summary>
    Private Sub dgvObjectList_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles dgvObjectList.MouseDoubleClick

        If dgvObjectList.SelectedRows.Count > 0 Then
            BELVETECUtilities.UnselectAll(BELVETECVisualisation.visform.eyeVisualisation)
            ' CDbl on cells 2 and 3 throws if a cell is empty or not numeric, and nothing here
            ' catches it.
            AJEBclsVisTrees.selectTree(BELVETECVisualisation.visform.eyeVisualisation, CDbl(dgvObjectList.SelectedRows(0).Cells(2).Value), CDbl(dgvObjectList.SelectedRows(0).Cells(3).Value))
            Call BELVETECVisualisation.visform.EditObject()
            Init()
            BELVETECVisualisation.visform.eyeVisualisation.Update()
            BELVETECVisualisation.visform.eyeVisualisation.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Only highlights the matching object in the viewer and redraws it; no edit is started.
    ''' </summary>
    Private Sub dgvObjectList_SelectionChanged(sender As Object, e As EventArgs) Handles dgvObjectList.SelectionChanged

        If dgvObjectList.SelectedRows.Count > 0 Then

            BELVETECUtilities.UnselectAll(BELVETECVisualisation.visform.eyeVisualisation)

            AJEBclsVisTrees.selectTree(BELVETECVisualisation.visform.eyeVisualisation, CDbl(dgvObjectList.SelectedRows(0).Cells(2).Value), CDbl(dgvObjectList.SelectedRows(0).Cells(3).Value))

            BELVETECVisualisation.visform.eyeVisualisation.Update()
            BELVETECVisualisation.visform.eyeVisualisation.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Does the same select, edit and reload steps as the double-click handler.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        If dgvObjectList.SelectedRows.Count > 0 Then

            BELVETECUtilities.UnselectAll(BELVETECVisualisation.visform.eyeVisualisation)

            AJEBclsVisTrees.selectTree(BELVETECVisualisation.visform.eyeVisualisation, CDbl(dgvObjectList.SelectedRows(0).Cells(2).Value), CDbl(dgvObjectList.SelectedRows(0).Cells(3).Value))

            Call BELVETECVisualisation.visform.EditObject()

            Init()

            BELVETECVisualisation.visform.eyeVisualisation.Update()
            BELVETECVisualisation.visform.eyeVisualisation.Refresh()

        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' MessageBox.Show returns a DialogResult, and vbYes has the same value as
        ' DialogResult.Yes.
        Dim daa As Integer = MessageBox.Show("Are you sure you want to delete selected Cut-outs", "Delete Cut-outs", MessageBoxButtons.YesNo)

        If daa = vbYes Then

            Dim bp As Integer
            Dim t As Integer
            Dim ep As Integer

            For t = 0 To dgvObjectList.SelectedRows.Count - 1

                ' The list index uses the grid values as they are, but the entity lookup subtracts
                ' the local X/Y transform first. For example, a cell value of 105 with an
                ' XTransform of 100 gives 5.
                bp = AJEBclsVisTrees.returnTreeListIndex(CDbl(dgvObjectList.SelectedRows(t).Cells(2).Value), CDbl(dgvObjectList.SelectedRows(t).Cells(3).Value), False)
                ep = AJEBclsVisTrees.returnTreeEntitiesIndex(CDbl(dgvObjectList.SelectedRows(t).Cells(2).Value - BELVETECVisLocalMVSettings.XTransform), CDbl(dgvObjectList.SelectedRows(t).Cells(3).Value - BELVETECVisLocalMVSettings.YTransform), False)

                ' Rows stay in the grid until Init runs after the loop, so SelectedRows(t) stays
                ' valid for every pass.
                Call AJEBclsVisTrees.DeleteTree(BELVETECVisualisation.visform.eyeVisualisation, False, bp, ep)

            Next

            Init()
            BELVETECVisualisation.visform.eyeVisualisation.Update()
            BELVETECVisualisation.visform.eyeVisualisation.Refresh()
        End If

    End Sub


    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the grid, the viewer objects and both in-memory lists, then deletes the saved
    ''' VisTrees2.txt file. If any step throws, the steps after it are skipped without notice.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        Dim daa As Integer = MessageBox.Show("Are you sure you want to delete all Cut-outs", "Delete Cut-outs", MessageBoxButtons.YesNo)

        If daa = vbYes Then


            Try
                dgvObjectList.Rows.Clear()
                AJEBclsVisTrees.DeleteALL(BELVETECVisualisation.visform.eyeVisualisation)
                AJEBclsVisTrees.TreeList.Clear()
                AJEBclsVisTrees.TreeEntities.Clear()
                Dim SaveFile As String = zdat.filePaths.datafolder + "VisTrees2.txt"
                System.IO.File.Delete(SaveFile)

            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Only closes the form, the same as btnClose.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Me.Close()
    End Sub

    Private Sub btnOutputTable1_Click(sender As Object, e As EventArgs) Handles btnOutputTable1.Click

        ' Copies the grid's contents into a table titled "Cut-Out List".
        Call BELVETECUtilities.DataViewtoTable(Me.dgvObjectList, "Cut-Out List", Me)

    End Sub

    Private Sub btnExportCSV1_Click(sender As Object, e As EventArgs) Handles btnExportCSV1.Click

        Call BELVETECUtilities.DataViewtoCSV(Me.dgvObjectList)

    End Sub
End Class
