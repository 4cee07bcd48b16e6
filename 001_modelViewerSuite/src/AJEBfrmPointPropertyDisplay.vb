' On load the form resizes its grid columns and fills the grid; the update button reads the grid
' back, updates point attributes, then closes.
Imports ardLibraries
Public Class AJEBfrmPointPropertyDisplay
    Private Sub AJEBfrmPointPropertyDisplay_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        rescaleDataGridViewColumsInForm(Me)

        populateAllProperties(dgvPropertyList)
    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        updateFromDataGridView(dgvPropertyList)

        ' Runs after the grid has been read, so it follows any edits made in the grid.
        updatePointAttributes()

        Me.Close()
    End Sub
End Class
