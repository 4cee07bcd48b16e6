' Edits point parameters in a dialog: on load the shared pointParameters object is read from
' storage and pushed into the controls, and closing or deleting rows pulls the control values back
' and writes them out. Users can add grid rows that pair a code with a template picked from a
' combo cell.
Imports ardLibraries
Imports cogoPointEngine
Imports ardWorks

Public Class AJEBfrmPointParameter
    Private Sub AJEBfrmPointParameter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call AJEBDPIScaling.RescaleButtonImages(Me)
        Call rescaleDataGridViewColumsInForm(Me)
        Call belvetecTrans.evaluateForm(Me)
        ' Must run before setToForm so the form shows the freshly read values.
        pointParameters = pointParamIO.read()
        Call pointParameters.setToForm(Me)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Call pointParameters.setFromForm(Me)
        Call pointParameters.write()
        Call Me.Close()
    End Sub

    ''' <summary>
    ''' Handling this event, even with an empty body, suppresses the grid's default error dialog for
    ''' bad cell values.
    ''' </summary>
    Private Sub dgvTemplateParams_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvTemplateParams.DataError
    End Sub

    Private Sub btnAddCodeEntry_Click(sender As Object, e As EventArgs) Handles btnAddCodeEntry.Click
        Dim code As String = InputBox("Enter Code:")

        ' InputBox returns an empty string on cancel, so no row is added then.
        If code <> vbNullString Then
            Me.dgvTemplateParams.Rows.Add("Blank")
            With Me.dgvTemplateParams.Rows(Me.dgvTemplateParams.RowCount - 1)
                .Cells(0).Value = code
                Call PopulateLANTERIXTemplatesDGV(CType(.Cells(1), DataGridViewComboBoxCell))
            End With
        End If
    End Sub

    Private Sub btnDeleteCodeEntry_Click(sender As Object, e As EventArgs) Handles btnDeleteCodeEntry.Click
        Dim res As String = MessageBox.Show("Are you sure you want to delete selected entries?", "Delete Entries", MessageBoxButtons.YesNo)

        If res = vbYes Then
            For Each row As DataGridViewRow In Me.dgvTemplateParams.SelectedRows
                Me.dgvTemplateParams.Rows.Remove(row)
            Next
        End If
        ' Runs whether or not the user confirmed, saving the grid as it stands.
        Call pointParameters.setFromForm(Me)
        Call pointParameters.write()

    End Sub
End Class
