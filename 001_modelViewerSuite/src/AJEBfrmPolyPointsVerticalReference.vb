''' <summary>
''' Fills both combo boxes with the same point-group list when the form loads. On Apply, it looks up
''' each group by its combo text and passes the first group and the reference group, in that order,
''' to the vertical-reference routine before closing.
''' </summary>
Public Class AJEBfrmPolyPointsVerticalReference
    Private Sub AJEBfrmPolyPointsVerticalReference_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call BELVETECCogoPointUtilities.populatePointGroups(cboPointGroup1, False)
        Call BELVETECCogoPointUtilities.populatePointGroups(cboReferencePointGroup, False)
        Call ardLibraries.modPublics.belvetecTrans.evaluateForm(Me, True)
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        Dim pointGroup1 As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(cboPointGroup1.Text)
        Dim referencePointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(cboReferencePointGroup.Text)
        ' If either name matches no group, nothing is applied, but the form still closes without a
        ' message.
        If Not pointGroup1 Is Nothing And Not referencePointGroup Is Nothing Then
            Call BELVETECCogoPointUtilities.setVerticalReferenceCogoPoints(pointGroup1, referencePointGroup)
        End If
        Me.Close()
    End Sub

End Class
