' Fills a list box with surface names when the form loads, and when the user clicks the select
' button or double-clicks the list, copies the selected names into selectedSurfaces and closes, so
' the caller reads that list after the form closes.
Imports ardLibraries
Imports LANTERIXApi.Lists

Public Class AJEBfrmSurfaceSelect

    ''' <summary>
    ''' Cleared and refilled on each confirm, so it holds only the latest selection.
    ''' </summary>
    Public selectedSurfaces As New List(Of String)

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Try
            selectedSurfaces.Clear()

            For Each item In lstSurfaceList.SelectedItems
                selectedSurfaces.Add(item)
            Next

            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AJEBfrmSurfaceSelect_Load(sender As Object, e As EventArgs) Handles Me.Load
        lstSurfaceList.Height = AJEBDPIScaling.ScaleValue(257)

        Dim list As New List(Of String)
        ' The surface names come back through the passed list.
        returnSurfaceList(list, False)

        For Each surface As String In list
            lstSurfaceList.Items.Add(surface)
        Next

        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub lstSurfaceList_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles lstSurfaceList.MouseDoubleClick
        Try
            ' Repeats the button handler's steps, so a double-click confirms the current
            ' selection.
            selectedSurfaces.Clear()

            For Each item In lstSurfaceList.SelectedItems
                selectedSurfaces.Add(item)
            Next

            Me.Close()
        Catch ex As Exception

        End Try
    End Sub
End Class
