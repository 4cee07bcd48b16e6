' Shows the points held in the point cemetery in a grid with a tick box per row, and lets the user
' bring ticked points back or delete the cemetery file. Load calls readPointCemetery and then
' builds one row per point in pointCemetery, putting the GUID in the last column. The recover
' button reads each ticked row's GUID cell, looks that point up again, and passes all found points
' to recoverPointsFromCemetery in one call.
Imports ardLibraries
Public Class AJEBfrmRecoverPoints

    Private Sub AJEBfrmRecoverPoints_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me)

        readPointCemetery()

        ' Null entries in pointCemetery get no row.
        For Each cp As BELVETECCogoPoint In pointCemetery
            If cp IsNot Nothing Then
                dgvPoints.Rows.Add()
                With dgvPoints.Rows(dgvPoints.RowCount - 1)
                    .Cells(0).Value = True
                    .Cells(1).Value = cp.pointNumber
                    .Cells(2).Value = cp.pointDetails.X
                    .Cells(3).Value = cp.pointDetails.Y
                    .Cells(4).Value = cp.pointDetails.Z
                    .Cells(5).Value = cp.pointDetails.code
                    If cp.style IsNot Nothing Then
                        .Cells(6).Value = cp.style.styleName
                    Else
                        ' A point without a style starts unticked, so recovery skips it unless the
                        ' user ticks it by hand.
                        .Cells(6).Value = "No style found"
                        .Cells(0).Value = False
                    End If
                    .Cells(7).Value = cp.GUID
                End With
            End If
        Next
    End Sub

    Private Sub btnRecoverSelected_Click(sender As Object, e As EventArgs) Handles btnRecoverSelected.Click
        Dim cp As BELVETECCogoPoint
        Dim points As New List(Of BELVETECCogoPoint)


        For Each row As DataGridViewRow In dgvPoints.Rows
            If row.Cells(0).Value = True Then
                ' The point is found by its GUID rather than by row position, so the grid's row
                ' order does not matter.
                cp = returnPointFromCemetery(row.Cells("GUID").Value)
                If cp IsNot Nothing Then
                    cp.scale = 0.0
                    points.Add(cp)
                End If
            End If
        Next

        ' If no row is ticked or no GUID matches, nothing is recovered and no message appears, but
        ' the form still closes.
        If points.Count > 0 Then
            recoverPointsFromCemetery(points)
            MessageBox.Show(points.Count & " points have been recovered.", "Point Recover", MessageBoxButtons.OK)
        End If

        Me.Close()

    End Sub

    Private Sub btnCleanDatabase_Click(sender As Object, e As EventArgs) Handles btnCleanDatabase.Click

        Dim results As Integer = MessageBox.Show("Are you sure you want delete all cogo points?" & vbCrLf & vbCrLf &
                                               "Warning: Cogo points will no longer be able to be recovered.", "Delete Points", MessageBoxButtons.YesNo)

        ' Choosing No leaves the form open and the file untouched.
        If results = vbYes Then
            ' The path is joined without a separator, so datafolder must already end in one.
            If IO.File.Exists(zdat.filePaths.datafolder & "cogoPointCemetery.dat") Then IO.File.Delete(zdat.filePaths.datafolder & "cogoPointCemetery.dat")
            Me.Close()
        End If
    End Sub

    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click
        For Each row As DataGridViewRow In dgvPoints.Rows
            row.Cells(0).Value = True
        Next
    End Sub

    Private Sub btnDeSelectAll_Click(sender As Object, e As EventArgs) Handles btnDeSelectAll.Click
        For Each row As DataGridViewRow In dgvPoints.Rows
            row.Cells(0).Value = False
        Next
    End Sub
End Class
