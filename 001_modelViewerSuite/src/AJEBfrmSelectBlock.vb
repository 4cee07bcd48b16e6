' Dialog that lists the block names from AJEBCADUtilities.returnBlocks in a combo box and
' preselects the first one. _cancelled starts True, and only the OK button sets it to False.
Imports Autodesk.AutoCAD.Runtime

Public Class AJEBfrmSelectBlock
    Public _cancelled As Boolean = True

    Private Sub AJEBfrmSelectBlock_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim blocks = AJEBCADUtilities.returnBlocks()

        For Each b As String In blocks
            cboBlocks.Items.Add(b)
        Next

        If blocks.Count > 0 Then
            cboBlocks.Text = blocks.First()
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        _cancelled = False

        Me.Close()
    End Sub
End Class
