''' <summary>
''' Reads subModels.dat into the shared manager list, shows each model name in the combo box with
''' the first preselected, and closes on OK with cancelled False.
''' </summary>
Public Class AJEBfrmSubSelectSubModel
    Public cancelled As Boolean = False
    Private Sub AJEBfrmSubSelectSubModel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BELVETECSubModelManager.subModelList = BELVETECSubModelsIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "subModels.dat")

        For Each s In BELVETECSubModelManager.subModelList
            cboSubModel.Items.Add(s.ModelName)
        Next

        ' First throws on an empty list, so nothing is preselected when no sub-models were read.
        If BELVETECSubModelManager.subModelList.Count > 0 Then
            cboSubModel.Text = BELVETECSubModelManager.subModelList.First.ModelName
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        cancelled = False
        Me.Close()
    End Sub
End Class
