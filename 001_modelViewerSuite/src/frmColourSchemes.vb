''' <summary>
''' A form to setup rules to colour items within a model according to user-defined criteria
''' </summary>
''' <remarks></remarks>
Public Class frmColourSchemes
    ''' <summary>
    ''' Folder passed to every list, save and remove call on jalvotecColourSchemeContainer, so all
    ''' schemes this form shows and writes come from and go to one place.
    ''' </summary>
    Public saveFolder As String
    ''' <summary>
    ''' Name put in the combo once the scheme list has loaded; an empty string leaves the combo as
    ''' the list left it.
    ''' </summary>
    Public defaultColourScheme As String

    Public Sub New(ByVal _saveFolder As String, Optional _defaultColourScheme As String = "")
        saveFolder = _saveFolder
        defaultColourScheme = _defaultColourScheme
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Handles editing the colour-coding scheme
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvColourSchemes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvColourSchemes.CellContentClick
        ' Column 1 holds the colour, shown only as the cell's back colour. Column 0 holds the
        ' weighting value.
        If e.ColumnIndex = 1 Then
            Try
                If Not ColorDialog1.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
                    ' Cancelling the dialog leaves the current colour unchanged.
                    dgvColourSchemes.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = ColorDialog1.Color
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Adds a row at the end with weighting 0, then asks for its colour. AliceBlue is used if the
    ''' dialog is cancelled, so a new row always has a colour before it is saved.
    ''' </summary>
    Private Sub btnAddColour_Click(sender As Object, e As EventArgs) Handles btnAddColour.Click
        ' The "Blank" text set here goes into column 0 and is replaced by 0 straight after.
        dgvColourSchemes.Rows.Add("Blank")
        Dim LastRow As DataGridViewRow
        LastRow = dgvColourSchemes.Rows(dgvColourSchemes.RowCount - 1)
        LastRow.Cells(0).Value = 0
        If Not ColorDialog1.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
            LastRow.Cells(1).Style.BackColor = ColorDialog1.Color
        Else
            LastRow.Cells(1).Style.BackColor = Color.AliceBlue
        End If
        ' Weighting is worked out again before saving, so the stored scheme keeps the new row's
        ' automatic value.
        automateRangeWeighting()
        save()
    End Sub

    Private Sub dgvColourSchemes_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvColourSchemes.CellMouseClick
        If e.ColumnIndex = 1 Then
            Try
                If Not ColorDialog1.ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
                    dgvColourSchemes.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = ColorDialog1.Color
                    ' The cell is deselected so the highlight does not hide the colour just
                    ' picked.
                    dgvColourSchemes.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = False
                End If
                ' Saves even when the dialog was cancelled, so the stored scheme is written again
                ' unchanged.
                save()
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' When the box is ticked, spreads weightings evenly from 0 on the first row to 1 on the last,
    ''' in row order. For example, with 5 rows the step is 1/4, giving 0, 0.250, 0.500, 0.750 and 1.
    ''' With one row, that row is set to 1 and then to 0, so it ends at 0.
    ''' </summary>
    Private Sub automateRangeWeighting()
        If chkAutomateWeighting.Checked Then
            Dim startVal As Double
            dgvColourSchemes.Rows(dgvColourSchemes.RowCount - 1).Cells(0).Value = 1
            dgvColourSchemes.Rows(0).Cells(0).Value = 0

            ' Middle rows get the running total of this step, rounded to 3 decimals for display
            ' only. The total itself is not rounded, so rounding does not build up.
            Dim incrementVal As Double = 1 / (dgvColourSchemes.RowCount - 1)
            Dim id As Integer = 0
            For id = 1 To dgvColourSchemes.RowCount - 2
                startVal += incrementVal
                dgvColourSchemes.Rows(id).Cells(0).Value = FormatNumber(startVal, 3)
            Next
        End If
    End Sub

    Private Sub frmColourSchemes_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            jalvotecColourSchemeContainer.addListtoCombo(cboName, saveFolder, "")

        Catch ex As Exception

        End Try
        If defaultColourScheme <> "" Then
            cboName.Text = defaultColourScheme
        End If
    End Sub

    Private Sub btnRemoveColour_Click(sender As Object, e As EventArgs) Handles btnRemoveColour.Click
        Try
            ' Removes only the first selected row. The Try also covers the case where nothing is
            ' selected.
            Dim i As Integer = dgvColourSchemes.SelectedRows(0).Index
            dgvColourSchemes.Rows.RemoveAt(i)
            automateRangeWeighting()
            save()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click
        Try
            Dim i As Integer = dgvColourSchemes.CurrentRow.Index
            If i <> 0 Then
                Dim r As DataGridViewRow = dgvColourSchemes.Rows(i)
                ' The same row object is taken out and put back one place higher. Moving the
                ' current cell with it means another click moves the same row again.
                dgvColourSchemes.Rows.RemoveAt(i)
                dgvColourSchemes.Rows.Insert(i - 1, r)
                dgvColourSchemes.CurrentCell = dgvColourSchemes.Rows(i - 1).Cells(0)
            End If
            ' Runs even when the top row could not move, so weightings and the stored scheme are
            ' refreshed in every case.
            automateRangeWeighting()
            save()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click
        Try
            Dim i As Integer = dgvColourSchemes.CurrentRow.Index
            ' The last row cannot move down, so the row is left where it is.
            If i <> dgvColourSchemes.Rows.Count - 1 Then
                Dim r As DataGridViewRow = dgvColourSchemes.Rows(i)
                dgvColourSchemes.Rows.RemoveAt(i)
                dgvColourSchemes.Rows.Insert(i + 1, r)
                dgvColourSchemes.CurrentCell = dgvColourSchemes.Rows(i + 1).Cells(0)
            End If
            automateRangeWeighting()
            save()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub save()
        ' A scheme is only stored under a name. With the combo empty, edits stay in the grid and
        ' are not written.
        If cboName.Text <> "" Then
            ' The scheme is built from the grid's current rows, then the container writes
            ' everything to the save folder.
            Dim kcs As New katoColourScheme(cboName.Text, dgvColourSchemes)
            kcs.save()
            jalvotecColourSchemeContainer.saveToFile(saveFolder)
        End If
    End Sub

    Private Sub dgvColourSchemes_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvColourSchemes.CellEndEdit
        save()
    End Sub


    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click
        Try
            jalvotecColourSchemeContainer.addListtoCombo(cboName, saveFolder, "")
        Catch ex As Exception
        End Try

        ' InputBox returns an empty string on cancel. In that case the grid is still cleared, but
        ' save writes nothing.
        Dim newName As String = InputBox("Enter name for new Colour Scheme", "New Colour Scheme")

        cboName.Text = newName
        dgvColourSchemes.Rows.Clear()
        save()

        Try
            ' The list is filled again so the new scheme shows up. The name is set again after
            ' that so it stays on screen.
            jalvotecColourSchemeContainer.addListtoCombo(cboName, saveFolder, "")
            cboName.Text = newName
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub


    Private Sub cboName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboName.SelectedIndexChanged
        ' Replaces the grid's rows with the stored scheme of that name.
        jalvotecColourSchemeContainer.loadIntoForm(dgvColourSchemes, cboName.Text)
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        If cboName.Text <> "" Then
            Dim dr As Integer = System.Windows.Forms.MessageBox.Show("Are you sure you want to delete Colour Scheme?", "Delete Colour Scheme", MessageBoxButtons.YesNo)
            ' 6 is the value of DialogResult.Yes, so the scheme is deleted only on a Yes answer.
            If dr = 6 Then
                jalvotecColourSchemeContainer.removeColourScheme(cboName.Text, saveFolder)
            End If
        End If

        Try
            ' The list is filled again whether or not anything was deleted.
            jalvotecColourSchemeContainer.addListtoCombo(cboName, saveFolder, "")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkAutomateWeighting_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutomateWeighting.CheckedChanged

    End Sub


End Class
