' Edits the lane styles held in the shared BELVETECVisLaneStyleManager.laneStyles list through a
' Windows Forms dialog. On load it reads the stored styles, fills the ten line-marking combos,
' lists the style names and selects the first one. Selecting a list entry makes it curLaneStyle
' and copies its values into the controls with setToForm. Every edit handler copies the whole form
' back into curLaneStyle with setFromForm, while the loading flag mutes those handlers during
' programmatic updates. Additions, deletions and edits stay in memory until Close calls write.
Imports System.ComponentModel
Imports ardLibraries

Public Class AJEBfrmVisLaneStyle
    ''' <summary>
    ''' The style being edited, which every change handler writes into; it is replaced when a style
    ''' is added or a list entry is selected.
    ''' </summary>
    Private curLaneStyle As New BELVETECVisLaneStyle
    ''' <summary>
    ''' True while the form sets controls itself, so change handlers do not copy half-filled
    ''' controls into curLaneStyle; it starts true so events raised during Load are ignored.
    ''' </summary>
    Dim loading As Boolean = True
    Private Sub AJEBfrmVisLaneStyle_Load(sender As Object, e As EventArgs) Handles Me.Load

        lstLaneStyles.Height = AJEBDPIScaling.ScaleValue(242)

        AJEBDPIScaling.RescaleButtonImages(Me)
        ' The combos are filled before the list is refreshed and its first entry selected, because
        ' that selection calls setToForm on them.
        setupForm()
        BELVETECVisLaneStyleManager.read()

        refreshLaneStylesList()
        ' Setting index 0 raises SelectedIndexChanged, which loads the first style; with no styles
        ' the setter throws and the empty catch leaves nothing selected.
        Try
            lstLaneStyles.SelectedIndex = 0
        Catch ex As Exception

        End Try


        belvetecTrans.evaluateForm(Me, True)
        ' Only from here on do edits write back into curLaneStyle.
        loading = False
    End Sub


    Private Sub btnAddStyle_Click(sender As Object, e As EventArgs) Handles btnAddStyle.Click
        ' The new style joins the manager's list straight away, so it is saved on Close even if
        ' never edited.
        loading = True
        curLaneStyle = New BELVETECVisLaneStyle
        BELVETECVisLaneStyleManager.laneStyles.Add(curLaneStyle)
        grpLaneDetails.Enabled = True

        ' The new style's own guid is passed so its name is made unique against the other styles
        ' rather than against itself.
        curLaneStyle.name = BELVETECVisLaneStyleManager.setUniqueNameLaneStyle("Unnamed Lane Style", curLaneStyle.guid)
        txtName.Text = curLaneStyle.name


        refreshLaneStylesList()
        loading = False
    End Sub

    Private Sub setupForm()

        Call PopulateLineMarkingStylesCombo(cboF1, True)
        Call PopulateLineMarkingStylesCombo(cboF2, True)
        Call PopulateLineMarkingStylesCombo(cboF3, True)
        Call PopulateLineMarkingStylesCombo(cboF4, True)
        Call PopulateLineMarkingStylesCombo(cboF5, True)

        Call PopulateLineMarkingStylesCombo(cboR1, True)
        Call PopulateLineMarkingStylesCombo(cboR2, True)
        Call PopulateLineMarkingStylesCombo(cboR3, True)
        Call PopulateLineMarkingStylesCombo(cboR4, True)
        Call PopulateLineMarkingStylesCombo(cboR5, True)
    End Sub
    ''' <summary>
    ''' Rebuilds the list from the manager's names in list order, which drops the selection, and
    ''' disables the details group when no styles remain. It ends by clearing loading whatever the
    ''' caller set, so a caller's guarded assignments must come before this call.
    ''' </summary>
    Private Sub refreshLaneStylesList()
        loading = True
        lstLaneStyles.Items.Clear()

        For Each l In BELVETECVisLaneStyleManager.laneStyles
            lstLaneStyles.Items.Add(l.name)
        Next
        If lstLaneStyles.Items.Count = 0 Then
            grpLaneDetails.Enabled = False
        End If
        loading = False

    End Sub

    Private Sub btnDeleteStyle_Click(sender As Object, e As EventArgs) Handles btnDeleteStyle.Click

        Try
            ' With nothing selected, SelectedItem is Nothing and the outer catch makes the click
            ' do nothing.
            Dim result As Integer = MessageBox.Show("Are you sure you want to delete " + lstLaneStyles.SelectedItem.ToString() + "?", "Delete Lane Style", MessageBoxButtons.YesNo)

            If result = vbYes Then
                ' The style is found by its displayed name.
                Dim b As BELVETECVisLaneStyle = BELVETECVisLaneStyleManager.returnLaneStyle(lstLaneStyles.SelectedItem.ToString)
                ' Removal is only in memory; the file changes when Close calls write.
                BELVETECVisLaneStyleManager.laneStyles.Remove(b)
                refreshLaneStylesList()
                Try
                    ' Selects the first remaining style; when the list is now empty the exception
                    ' is swallowed and the details group stays disabled.
                    lstLaneStyles.SelectedIndex = 0
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lstLaneStyles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLaneStyles.SelectedIndexChanged
        loading = True
        Try
            curLaneStyle = BELVETECVisLaneStyleManager.returnLaneStyle(lstLaneStyles.SelectedItem.ToString())
            ' loading is true here, so the change events raised while setToForm fills the controls
            ' do not write back.
            curLaneStyle.setToForm(Me)
            If Not curLaneStyle Is Nothing Then
                grpLaneDetails.Enabled = True
            End If
        Catch ex As Exception
            ' Clears loading when the lookup or setToForm fails, for example when the list clear
            ' in refreshLaneStylesList leaves SelectedItem empty.
            loading = False
        End Try
        loading = False
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        ' An empty name is ignored so a style is not renamed to blank; the list is then rebuilt so
        ' the new name shows, while curLaneStyle keeps pointing at the same style.
        If Not loading And txtName.Text <> "" Then
            curLaneStyle.setFromForm(Me)
            refreshLaneStylesList()
        End If
    End Sub

    ''' <summary>
    ''' Each combo, offset box and radio handler copies the whole form, not only its own control,
    ''' into curLaneStyle.
    ''' </summary>
    Private Sub cboF1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboF1.SelectedIndexChanged
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub cboF2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboF2.SelectedIndexChanged
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub cboF3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboF3.SelectedIndexChanged
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub cboF4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboF4.SelectedIndexChanged
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub cboF5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboF5.SelectedIndexChanged
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub txtFOffset1_TextChanged(sender As Object, e As EventArgs) Handles txtFOffset1.TextChanged
        If Not loading Then
            ' A non-numeric offset is replaced by 0. For example, typing "-" gives "0", and that
            ' assignment raises TextChanged again with a numeric value, so setFromForm runs twice.
            If Not IsNumeric(txtFOffset1.Text) Then
                txtFOffset1.Text = 0
            End If
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub txtFOffset2_TextChanged(sender As Object, e As EventArgs) Handles txtFOffset2.TextChanged
        If Not loading Then
            If Not IsNumeric(txtFOffset2.Text) Then
                txtFOffset2.Text = 0
            End If
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub txtFOffset3_TextChanged(sender As Object, e As EventArgs) Handles txtFOffset3.TextChanged
        If Not loading Then
            If Not IsNumeric(txtFOffset3.Text) Then
                txtFOffset3.Text = 0
            End If
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub txtFOffset4_TextChanged(sender As Object, e As EventArgs) Handles txtFOffset4.TextChanged
        If Not loading Then
            If Not IsNumeric(txtFOffset4.Text) Then
                txtFOffset4.Text = 0
            End If
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub txtFOffset5_TextChanged(sender As Object, e As EventArgs) Handles txtFOffset5.TextChanged
        If Not loading Then
            If Not IsNumeric(txtFOffset5.Text) Then
                txtFOffset5.Text = 0
            End If
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub cboR1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboR1.SelectedIndexChanged
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If

    End Sub

    Private Sub cboR2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboR2.SelectedIndexChanged
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub cboR3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboR3.SelectedIndexChanged
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub cboR4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboR4.SelectedIndexChanged
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub cboR5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboR5.SelectedIndexChanged
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub txtROffset1_TextChanged(sender As Object, e As EventArgs) Handles txtROffset1.TextChanged
        If Not loading Then
            If Not IsNumeric(txtROffset1.Text) Then
                txtROffset1.Text = 0
            End If
            curLaneStyle.setFromForm(Me)
        End If
    End Sub


    Private Sub txtROffset2_TextChanged(sender As Object, e As EventArgs) Handles txtROffset2.TextChanged
        If Not loading Then
            If Not IsNumeric(txtROffset2.Text) Then
                txtROffset2.Text = 0
            End If
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub txtROffset3_TextChanged(sender As Object, e As EventArgs) Handles txtROffset3.TextChanged
        If Not loading Then
            If Not IsNumeric(txtROffset3.Text) Then
                txtROffset3.Text = 0
            End If
            curLaneStyle.setFromForm(Me)
        End If
    End Sub


    Private Sub txtROffset4_TextChanged(sender As Object, e As EventArgs) Handles txtROffset4.TextChanged
        If Not loading Then
            If Not IsNumeric(txtROffset4.Text) Then
                txtROffset4.Text = 0
            End If
            curLaneStyle.setFromForm(Me)
        End If
    End Sub


    Private Sub txtROffset5_TextChanged(sender As Object, e As EventArgs) Handles txtROffset5.TextChanged
        If Not loading Then
            If Not IsNumeric(txtROffset5.Text) Then
                txtROffset5.Text = 0
            End If
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the button being cleared and the one being checked, so one
    ''' switch calls setFromForm twice.
    ''' </summary>
    Private Sub rdoRes1_CheckedChanged(sender As Object, e As EventArgs) Handles rdoRes1.CheckedChanged
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub rdoRes2_CheckedChanged(sender As Object, e As EventArgs) Handles rdoRes2.CheckedChanged
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub rdoRes3_CheckedChanged(sender As Object, e As EventArgs) Handles rdoRes3.CheckedChanged
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Copies any last edits into the current style, then saves the manager's whole list
        ' whether or not anything changed.
        If Not loading Then
            curLaneStyle.setFromForm(Me)
        End If
        BELVETECVisLaneStyleManager.write()
        Me.Close()
    End Sub

    Private Sub AJEBfrmVisLaneStyle_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
        ' Opens the help page for lane styles.
        displayHelp("ModelViewerHelp/Commands/LaneStyles/LaneStyles.htm")
    End Sub
End Class
