''' <summary>
''' Dialog that bulk-edits the rows selected in the owning string-set table form's grid. On load it
''' fills both layer combos with CAD layers. One button writes the ticked settings into their
''' columns, and another copies the 2D linework and layer columns into the 3D ones.
''' </summary>
Public Class AJEBfrmStringSetEntry
    Public curForm As AJEBfrmSurveyStringSetTable
    Sub New(ByRef curForm As AJEBfrmSurveyStringSetTable)
        ' This call is required by the designer.
        InitializeComponent()
        ' Kept so the button handlers can reach the owning form's grid and change its selected
        ' rows directly.
        Me.curForm = curForm
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub AJEBfrmStringSetEntry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BELVETECUtilities.PopulateCADLayersCombo(cbo2dLayer)
        BELVETECUtilities.PopulateCADLayersCombo(cbo3dLayer)
        ' Defaults each combo to its first layer; an empty list leaves the text unchanged.
        If cbo2dLayer.Items.Count > 0 Then cbo2dLayer.Text = cbo2dLayer.Items(0)
        If cbo3dLayer.Items.Count > 0 Then cbo3dLayer.Text = cbo3dLayer.Items(0)
    End Sub

    Private Sub btnOverrideSelected_Click(sender As Object, e As EventArgs) Handles btnOverrideSelected.Click
        Try
            For Each rowObject As DataGridViewRow In curForm.dgvStringList.SelectedRows
                ' Each chkO box gates one column, 1 to 5, so unticked columns keep their current
                ' values.
                If chkO1.Checked Then rowObject.Cells(1).Value = chkAddBreakline.Checked
                If chkO2.Checked Then rowObject.Cells(2).Value = chk2dLinework.Checked
                If chkO3.Checked Then rowObject.Cells(3).Value = cbo2dLayer.Text
                If chkO4.Checked Then rowObject.Cells(4).Value = chk3dLinework.Checked
                If chkO5.Checked Then rowObject.Cells(5).Value = cbo3dLayer.Text
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnMatch2d_Click(sender As Object, e As EventArgs) Handles btnMatch2d.Click
        Try
            For Each rowObject As DataGridViewRow In curForm.dgvStringList.SelectedRows
                ' Column 4 takes column 2's linework flag and column 5 takes column 3's layer.
                rowObject.Cells(4).Value = rowObject.Cells(2).Value
                rowObject.Cells(5).Value = rowObject.Cells(3).Value
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
