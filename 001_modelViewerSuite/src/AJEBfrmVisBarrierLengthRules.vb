' A form for editing a three-column table of per-speed length values plus a region-adjustment
' flag. On load, the grid and checkbox are filled from BELVETECVisLaneStyleManager. On close, the
' rows are sorted by the first column and written back through the same manager. The Open and Save
' buttons exchange the same data with a text file: a row count, then three lines per row, then the
' flag.
Option Strict On
Imports ardLibraries

Public Class AJEBfrmVisBarrierLengthRules
    Dim ImagePath As String = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation/Ribbon/"
    Private Sub AJEBfrmVisBarrierLengthRules_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me)
        btnSave.Image = Image.FromFile(ImagePath & "Save.ico")
        btnOpen.Image = Image.FromFile(ImagePath & "Open.ico")

        ' The manager has to read its stored settings before it can fill the grid and checkbox
        ' from them.
        BELVETECVisLaneStyleManager.read()
        BELVETECVisLaneStyleManager.setMinimumLengthsToForm(dgvLengthTable)
        chkRegionAdjustment.Checked = BELVETECVisLaneStyleManager.automaticRegionAdjustment
        RescaleButtonImages(Me)
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Try
            ' Sorting puts the table in ascending first-column order before it is stored. Any sort
            ' failure is ignored so the values are still saved.
            Me.dgvLengthTable.Sort(Me.dgvLengthTable.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
        End Try

        BELVETECVisLaneStyleManager.automaticRegionAdjustment = chkRegionAdjustment.Checked
        BELVETECVisLaneStyleManager.setMinimumLengthTable(dgvLengthTable)
        BELVETECVisLaneStyleManager.write()

        Close()
    End Sub
    Private Sub readTable(filePath As String)
        Try
            ' With the user-add row turned off, RowCount - 1 below is the row just added rather
            ' than the empty placeholder row.
            Me.dgvLengthTable.AllowUserToAddRows = False


            Dim SR As IO.StreamReader = New IO.StreamReader(filePath)

            ' The first line holds the row count N. For example, "2" is followed by six value
            ' lines and then a "True" or "False" line for the checkbox.
            Dim numStyles As Integer = CInt(SR.ReadLine)
            dgvLengthTable.Rows.Clear()

            For i = 0 To numStyles - 1

                Dim currentStyleSpeed As String = SR.ReadLine
                Dim currentStyleLengthLine As String = SR.ReadLine
                Dim currentStyleLengthBetween As String = SR.ReadLine

                dgvLengthTable.Rows.Add("Blank")
                With dgvLengthTable.Rows(dgvLengthTable.RowCount - 1)

                    .Cells(0).Value = currentStyleSpeed
                    .Cells(1).Value = currentStyleLengthLine
                    .Cells(2).Value = currentStyleLengthBetween
                End With
            Next


            chkRegionAdjustment.Checked = Convert.ToBoolean(SR.ReadLine)

            SR.Close()

            Me.dgvLengthTable.AllowUserToAddRows = True

        Catch ex As Exception
            debugPrintException(ex)
        End Try
    End Sub
    Private Sub saveTable(filePath As String)
        Try

            Dim SW As New IO.StreamWriter(filePath)
            ' Rows.Count and the loop both include the placeholder row when adding is enabled, so
            ' the count written always matches the number of triples written.
            SW.WriteLine(dgvLengthTable.Rows.Count)


            For Each row As DataGridViewRow In dgvLengthTable.Rows

                SW.WriteLine(row.Cells(0).Value)
                SW.WriteLine(row.Cells(1).Value)
                SW.WriteLine(row.Cells(2).Value)
            Next
            SW.WriteLine(chkRegionAdjustment.Checked)


            SW.Close()

        Catch ex As Exception
            debugPrintException(ex)

        End Try
    End Sub
    Private Sub dgvLengthTable_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLengthTable.CellContentClick

    End Sub
    Private Sub dgvLengthTable_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dgvLengthTable.SortCompare
        ' Only the first column gets a custom comparison; the other columns keep the grid's
        ' default sort.
        If e.Column.Index <> 0 Then
            Exit Sub
        End If


        Try
            ' Values are compared as integers, so "40" sorts before "100", which a text comparison
            ' would reverse. Equal values give 1, never 0. A non-integer cell throws, Handled
            ' stays False, and the default comparison is used.
            e.SortResult = If(CInt(e.CellValue1) < CInt(e.CellValue2), -1, 1)
            e.Handled = True
        Catch ex As Exception

        End Try

    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        SaveFileDialog1.Filter = "Barrier Length Styles (*.bar*)|*.bar"
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then saveTable(SaveFileDialog1.FileName)
    End Sub
    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        ' The filter matches the one used for saving, so saved files are offered for opening.
        OpenFileDialog1.Filter = "Barrier Length Styles (*.bar*)|*.bar"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then readTable(OpenFileDialog1.FileName)
    End Sub

    Private Sub chkRegionAdjustment_CheckedChanged(sender As Object, e As EventArgs) Handles chkRegionAdjustment.CheckedChanged

    End Sub
End Class
