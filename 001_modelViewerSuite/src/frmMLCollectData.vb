''' <summary>
''' Form that gathers template rows and alignment rows in two grids and passes them to
''' mlDataCollection. On load, and again after each template cell edit, it runs init with both text
''' box values, rebuilds alignment rows from the templates, then refreshes both grids. Editing
''' either text box re-runs only init. Submit saves the templates and writes the alignment file with
''' the GUID made at load.
''' </summary>
Public Class frmMLCollectData
    Private projectGUID As String
    Private Sub frmMLCollectData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' One GUID per form instance, reused by every Submit from this form.
        projectGUID = BELVETECUtilities.GenerateGUID
        Dim sCountry As String = ardLibraries.modPublics.country.returnCOuntry()
        ' Only the exact string "U.S.A." replaces the text box values; other countries keep their
        ' existing values.
        If sCountry = "U.S.A." Then
            txtEB.Text = "ETW"
            txtFootpath.Text = "SWI"
        End If
        mlDataCollection.populateTemplateDGV(dgvTemplates)

        ' init runs after the country values are applied, so alignment rows are built from them.
        mlDataCollection.init(txtEB.Text, txtFootpath.Text)
        mlDataCollection.populateAlignmentData(dgvAlignments, dgvTemplates)
        mlDataCollection.updateDGVDisplay(dgvTemplates, dgvAlignments)
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    Private Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        mlDataCollection.saveTemplateData(dgvTemplates)
        mlDataCollection.createMLAlignmentFile(dgvAlignments, projectGUID)
    End Sub

    ''' <summary>
    ''' Rebuilds alignment rows without init or a display refresh; CellEndEdit below runs the full
    ''' sequence.
    ''' </summary>
    Private Sub dgvTemplates_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTemplates.CellValueChanged
        mlDataCollection.populateAlignmentData(dgvAlignments, dgvTemplates)
    End Sub

    Private Sub dgvTemplates_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTemplates.CellEndEdit

        mlDataCollection.init(txtEB.Text, txtFootpath.Text)
        mlDataCollection.populateAlignmentData(dgvAlignments, dgvTemplates)
        mlDataCollection.updateDGVDisplay(dgvTemplates, dgvAlignments)

    End Sub

    Private Sub txtEB_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtEB_TextChanged_1(sender As Object, e As EventArgs) Handles txtEB.TextChanged
        mlDataCollection.init(txtEB.Text, txtFootpath.Text)
    End Sub

    Private Sub txtFootpath_TextChanged(sender As Object, e As EventArgs) Handles txtFootpath.TextChanged
        mlDataCollection.init(txtEB.Text, txtFootpath.Text)
    End Sub

    Private Sub dgvTemplates_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTemplates.CellContentClick

    End Sub

    ''' <summary>
    ''' Refreshes the display only; alignment rows are not rebuilt here.
    ''' </summary>
    Private Sub dgvAlignments_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAlignments.CellEndEdit

        mlDataCollection.updateDGVDisplay(dgvTemplates, dgvAlignments)
    End Sub
End Class
