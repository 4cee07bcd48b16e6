' This form edits the sight-distance styles that are stored as one file each in a style folder. It
' lists those files, and it fills its controls from the selected style through
' SightStyle.LoadSightStyle. On save, it copies every control value into a new SightStyle and
' persists it. Grade-correction settings live in a form-level GradeCorrection: a separate modal
' dialog fills it, and Save attaches it to the style. Init fills both the style list and the
' check-type choices. Save and Close both make AJEBsightTableManager reload and refresh its styles
' before the form closes.
Imports System.IO
Imports ardLibraries
Public Class AJEBfrmVisSightStyle

    ''' <summary>
    ''' This one object is shared by the grade-correction button, which overwrites its fields from
    ''' the dialog, and by Save, which hands it to the style being written.
    ''' </summary>
    Public myGradeCorrection As New GradeCorrection

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Dim myStyle As New SightStyle

        ' The name comes from the combo box text, so a name entered through Add New becomes the
        ' saved style's name.
        myStyle.StyleName = cboStyleList.Text
        myStyle.SingleSightCheck = rdoSingleCheck.Checked
        myStyle.RadialSightCheck = rdoRadialCheck.Checked
        myStyle.RadialInterval = txtRadialInterval.Text
        myStyle.MinimumSightDistance = txtMinimumDistance.Text
        myStyle.EyeHeight = txtEyeHeight.Text
        myStyle.EyeOffset = txtEyeOffset.Text
        myStyle.TargetHeight = txtTargetHeight.Text
        myStyle.TargetOffset = txtTargetOffset.Text
        ' Colours are stored as separate red, green and blue components taken from the button's
        ' BackColor, which the colour buttons set.
        myStyle.VisColR = btnVisibleColour.BackColor.R
        myStyle.VisColG = btnVisibleColour.BackColor.G
        myStyle.VisColB = btnVisibleColour.BackColor.B
        myStyle.VisLineweight = txtVisibleLineweight.Text
        myStyle.ObsColR = btnObstructedColour.BackColor.R
        myStyle.ObsColG = btnObstructedColour.BackColor.G
        myStyle.ObsColB = btnObstructedColour.BackColor.B
        myStyle.ObsLineweight = txtObstructedLineweight.Text
        myStyle.DesignSpeed = txtDesignSpeed.Text
        myStyle.CheckType = cboType.Text
        myStyle.GradeCorrectList = myGradeCorrection

        myStyle.SaveSightStyle()

        ' The table manager reloads from storage after the save, so its list picks up a new or
        ' changed style.
        AJEBsightTableManager.loadSightStyles()

        AJEBsightTableManager.UpdateSightStyles()

        Me.Close()

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Closing without saving still reloads, so deletions made in this dialog reach the table
        ' manager.
        AJEBsightTableManager.loadSightStyles()
        AJEBsightTableManager.UpdateSightStyles()

        Me.Close()
    End Sub

    Private Sub AJEBfrmVisSightStyle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)

        belvetecTrans.evaluateForm(Me, True)

    End Sub

    Sub Init(ByVal DefaultStyle As String)

        ' The style list is loaded before the six check types are added to cboType.
        LoadStyles(DefaultStyle)

        cboType.Items.Add("Stopping Sight Distance")
        cboType.Items.Add("Overtaking Sight Distance")
        cboType.Items.Add("Manoeuvre Sight Distance")
        cboType.Items.Add("Headlight Sight Distance")
        cboType.Items.Add("Horizontal Curve Perception")
        cboType.Items.Add("Intersection Sight Distance")

    End Sub

    Public Sub LoadStyles(ByVal DefaultStyle As String)
        'get all of the files in the sight styles folder
        Dim tmpStyle As New SightStyle

        Try
            Dim filepath As String
            ' Local runs read styles from the data folder, and other runs read them from the
            ' common folder; both use the same subfolder.
            If BELVETECVisLocalMVSettings.RunLocally Then
                filepath = zdat.filePaths.datafolder & "Visualisation\Sight Distance Styles\"
            Else
                filepath = zdat.filePaths.commonFolder & "Visualisation\Sight Distance Styles\"
            End If

            Dim d As DirectoryInfo = New DirectoryInfo(filepath)

            ' If the folder is missing, this throws before the list is cleared, and the empty
            ' Catch leaves the combo box as it was.
            Dim Files() As FileInfo = d.GetFiles()

            Dim thefile As FileInfo
            Dim dok = 0
            cboStyleList.Items.Clear()

            'list the names of all files in the specified directory
            For Each thefile In Files
                ' The last four characters are cut off as the extension, so "Rural.xml" is listed
                ' as "Rural"; names of four characters or fewer are skipped.
                If thefile.Name.Length > 4 Then
                    cboStyleList.Items.Add(thefile.Name.ToString.Substring(0, thefile.Name.ToString.Length - 4))
                    ' dok ensures that only the first listed file sets the selection. With an
                    ' empty DefaultStyle, files A.xml and B.xml select "A", in the order GetFiles
                    ' returns them.
                    If dok = 0 Then

                        If DefaultStyle = "" Then
                            cboStyleList.Text = thefile.Name.ToString.Substring(0, thefile.Name.ToString.Length - 4)
                        Else
                            cboStyleList.Text = DefaultStyle
                        End If
                        dok = 1
                    End If
                End If
            Next

            ' DefaultStyle is applied again after the loop, so it wins even when no file
            ' qualified.
            If DefaultStyle = "" Then
                'do nothing
            Else
                cboStyleList.Text = DefaultStyle
            End If

            tmpStyle.StyleName = cboStyleList.Text

            ' LoadSightStyle is given the form itself and fills its controls from the named style.
            tmpStyle.LoadSightStyle(Me)

        Catch ex As Exception

        End Try


    End Sub

    Private Sub cboStyleList_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim tmpStyle As New SightStyle

        Try


            tmpStyle.StyleName = cboStyleList.Text

            tmpStyle.LoadSightStyle(Me)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub rdoRadialCheck_CheckedChanged(sender As Object, e As EventArgs) Handles rdoRadialCheck.CheckedChanged

        If rdoRadialCheck.Checked = True Then
            lblRadialHeading.Enabled = True
            txtRadialInterval.Enabled = True
        Else
            lblRadialHeading.Enabled = False
            txtRadialInterval.Enabled = False
        End If

    End Sub

    Private Sub rdoSingleCheck_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSingleCheck.CheckedChanged

        ' Both radio handlers test rdoRadialCheck, so the radial interval inputs are enabled on
        ' the same condition whichever button raises the event.
        If rdoRadialCheck.Checked = True Then
            lblRadialHeading.Enabled = True
            txtRadialInterval.Enabled = True
        Else
            lblRadialHeading.Enabled = False
            txtRadialInterval.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim GradeCorrectionDialog = New AJEBfrmVisGradeCorrection


        ' The dialog is seeded with the current settings, so reopening it shows earlier edits.
        GradeCorrectionDialog.Init(myGradeCorrection)

        ' This is shown through AutoCAD's modal dialog call. The fields below are read back
        ' however the dialog was closed.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(GradeCorrectionDialog)

        myGradeCorrection.ApplyGradeCorrection = GradeCorrectionDialog.chkUseGradeCorrection.Checked
        myGradeCorrection.UGrade1 = GradeCorrectionDialog.txtUGrade1.Text
        myGradeCorrection.UGrade2 = GradeCorrectionDialog.txtUGrade2.Text
        myGradeCorrection.UGrade3 = GradeCorrectionDialog.txtUGrade3.Text
        myGradeCorrection.UGrade4 = GradeCorrectionDialog.txtUGrade4.Text
        myGradeCorrection.UCorrection1 = GradeCorrectionDialog.txtUCorrect1.Text
        myGradeCorrection.UCorrection2 = GradeCorrectionDialog.txtUCorrect2.Text
        myGradeCorrection.UCorrection3 = GradeCorrectionDialog.txtUCorrect3.Text
        myGradeCorrection.UCorrection4 = GradeCorrectionDialog.txtUCorrect4.Text

        myGradeCorrection.DGrade1 = GradeCorrectionDialog.txtDGrade1.Text
        myGradeCorrection.DGrade2 = GradeCorrectionDialog.txtDGrade2.Text
        myGradeCorrection.DGrade3 = GradeCorrectionDialog.txtDGrade3.Text
        myGradeCorrection.DGrade4 = GradeCorrectionDialog.txtDGrade4.Text
        myGradeCorrection.DCorrection1 = GradeCorrectionDialog.txtDCorrect1.Text
        myGradeCorrection.DCorrection2 = GradeCorrectionDialog.txtDCorrect2.Text
        myGradeCorrection.DCorrection3 = GradeCorrectionDialog.txtDCorrect3.Text
        myGradeCorrection.DCorrection4 = GradeCorrectionDialog.txtDCorrect4.Text

    End Sub

    Private Sub btnVisibleColour_Click(sender As Object, e As EventArgs) Handles btnVisibleColour.Click
        Try
            ' Only a non-Cancel result changes the colour, and the button's BackColor is what Save
            ' reads.
            If ColorDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                btnVisibleColour.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnObstructedColour_Click(sender As Object, e As EventArgs) Handles btnObstructedColour.Click
        Try
            If ColorDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
                btnObstructedColour.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click
        Dim tmpname As String
        tmpname = InputBox("Enter name for new Criteria Style:", "New Criteria Style", "")
        ' This only sets the combo text. Nothing is written until Save, which uses this text as
        ' the style name.
        cboStyleList.Text = tmpname
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Dim response As Integer
        response = MessageBox.Show("Are you sure you want to delete " & cboStyleList.Text & "?", "Delete Criteria Style", MessageBoxButtons.YesNo)
        ' The DialogResult is stored as an Integer and compared with vbYes, which has the same
        ' value as DialogResult.Yes.
        If response = vbYes Then
            SightStyle.DeleteSightStyle(cboStyleList.Text)
            ' Reloading with no default selects the first remaining file.
            LoadStyles("")
        End If

    End Sub

    Private Sub cboStyleList_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles cboStyleList.SelectedIndexChanged
        Dim tmpStyle As New SightStyle
        tmpStyle.StyleName = cboStyleList.Text
        ' This has no Try, unlike LoadStyles, so any error from loading the chosen style
        ' propagates to the caller of the event.
        tmpStyle.LoadSightStyle(Me)
    End Sub

    Private Sub AJEBfrmVisSightStyle_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' The form's help button opens the sight distance help page.
        BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/SightDistance/SightDistance.htm")
    End Sub
End Class
