' Lists the header texts of a supplied DataGridView's columns in a combo box, preselects the
' first, and closes when Select is clicked.
Imports ardLibraries

Public Class AJEBfrmDGVColSelect

    Private _curDGV As DataGridView
    Public Sub New(ByVal curDGV As DataGridView)
        InitializeComponent()
        _curDGV = curDGV
    End Sub

    Private Sub AJEBfrmDGVColSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)

        ' Stays True only until the first column is added, so only the first header becomes the
        ' combo's text; with no columns the text is left unchanged.
        Dim i As Boolean = True
        For Each col As DataGridViewColumn In _curDGV.Columns
            cboCol.Items.Add(col.HeaderText)
            If i Then
                cboCol.Text = col.HeaderText
                i = False
            End If
        Next
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Me.Close()
    End Sub
End Class
