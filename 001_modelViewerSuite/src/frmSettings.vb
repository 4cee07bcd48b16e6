' Lets the user edit settings, moving values between the form's controls and
' SurveyStringManager.Settings. Picked colours are held as the clicked buttons' BackColor. On load
' the settings fill the controls. OK and Set As Default copy the controls back into the settings
' and write them, passing False or True to SettingsIO.Write. Reset swaps in a new
' StringTheorySettings without writing.
Imports ardLibraries

Public Class frmSettings

    Private Sub btnSelectionColour_Click(sender As Object, e As EventArgs) Handles btnSelectionColour.Click
        Try
            ' Cancelling keeps the button's existing colour; the same ColorDialog1 is shared by
            ' all four colour buttons, so it opens on the last colour picked.
            If ColorDialog1.ShowDialog = DialogResult.Cancel Then Exit Sub
            btnSelectionColour.BackColor = ColorDialog1.Color

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnFontColour_Click(sender As Object, e As EventArgs) Handles btnFontColour.Click
        Try
            If ColorDialog1.ShowDialog = DialogResult.Cancel Then Exit Sub
            btnFontColour.BackColor = ColorDialog1.Color

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnBackColour_Click(sender As Object, e As EventArgs) Handles btnBackColour.Click
        Try
            If ColorDialog1.ShowDialog = DialogResult.Cancel Then Exit Sub
            btnBackColour.BackColor = ColorDialog1.Color

        Catch ex As Exception

        End Try
    End Sub


    Private Sub btnMarkerColour_Click(sender As Object, e As EventArgs) Handles btnMarkerColour.Click
        Try
            If ColorDialog1.ShowDialog = DialogResult.Cancel Then Exit Sub
            btnMarkerColour.BackColor = ColorDialog1.Color

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The controls are copied into the settings object first, so the write stores what the
        ' form currently shows; the form then closes.
        SurveyStringManager.Settings.SetFromForm(Me)
        SettingsIO.Write(SurveyStringManager.Settings, False)

        Me.Close()
    End Sub

    Private Sub btnSetAsDefault_Click(sender As Object, e As EventArgs) Handles btnSetAsDefault.Click
        Dim msg As Integer = MessageBox.Show("Are you sure you want to set these settings as default?", "Set Default", MessageBoxButtons.YesNo)
        If msg = DialogResult.Yes Then
            SurveyStringManager.Settings.SetFromForm(Me)
            ' Unlike OK, the form stays open after this write.
            SettingsIO.Write(SurveyStringManager.Settings, True)
        End If

    End Sub

    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The controls are filled before the form goes to the translation and group box scaling
        ' helpers.
        SurveyStringManager.Settings.SetToForm(Me)

        modPublics.belvetecTrans.evaluateForm(Me, True)

        AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        Dim msg As Integer = MessageBox.Show("Are you sure you want to reset settings?", "Reset", MessageBoxButtons.YesNo)
        If msg = DialogResult.Yes Then
            ' Only the in-memory settings are replaced; nothing is saved until OK or Set As
            ' Default is clicked.
            SurveyStringManager.Settings = New StringTheorySettings
            SurveyStringManager.Settings.SetToForm(Me)
        End If
    End Sub
End Class
