' Dialog that reads the code set tables from cogoCodeSets.dat in the data folder and lists each
' table's name in a combo box. It then translates the form. cancelled becomes False only through
' Select.
Imports ardLibraries

Public Class AJEBfrmSelectCodeSetTable
    Public cancelled As Boolean = True

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        cancelled = False

        Me.Close()
    End Sub

    Private Sub AJEBfrmSelectCodeSetTable_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            BELVETECCogoPointManager.readCodeList(zdat.filePaths.datafolder & "cogoCodeSets.dat")

            If BELVETECCogoPointManager.codeSetTableList.Count > 0 Then
                For Each c In BELVETECCogoPointManager.codeSetTableList
                    cboCodeSets.Items.Add(c.name)
                Next

                cboCodeSets.Text = BELVETECCogoPointManager.codeSetTableList.Item(0).name
            End If

            ' This replaces the first-name selection with the default code set for "AAA". If
            ' anything in the try throws, the rest of it is skipped.
            cboCodeSets.Text = mellavikProjectStylesDefault.GetDefaultCodeSet("AAA")
        Catch eBase As Exception

        End Try

        belvetecTrans.evaluateForm(Me, True)
    End Sub
End Class
