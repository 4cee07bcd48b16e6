''' <summary>
''' Collects video recording options from the user and hands them to BELVETECVisAVI. Init passes the
''' form to BELVETECVisAVI.LoadSettings so stored settings can fill the controls, and on Load
''' belvetecTrans.evaluateForm is applied to it. The accept button copies every option into
''' BELVETECVisAVI, saves them, then closes the form only if both chosen folders exist. The close
''' button instead sets Cancel and clears DriveRecord; Cancel stays False on the accept path.
''' </summary>
Public Class AJEBfrmVisRecord
    Public Cancel As Boolean = False
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Cancel = True
        BELVETECVisAVI.DriveRecord = False
        Me.Close()
    End Sub

    Private Sub AJEBfrmVisRecord_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click

        FolderBrowserDialog1.ShowNewFolderButton = True
        If FolderBrowserDialog1.ShowDialog = vbOK Then
            lblSaveFolder.Text = FolderBrowserDialog1.SelectedPath
            With FolderBrowserDialog1.RootFolder

            End With
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        FolderBrowserDialog1.ShowNewFolderButton = True
        If FolderBrowserDialog1.ShowDialog = vbOK Then
            lblTempFolder.Text = FolderBrowserDialog1.SelectedPath
            With FolderBrowserDialog1.RootFolder

            End With
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Screenshots from any earlier recording are discarded before the new settings are
        ' applied.
        BELVETECVisAVI.ScreenshotList.Clear()
        BELVETECVisAVI.AddWaterMark = chkWatermark.Checked
        BELVETECVisAVI.WaterMarkFile = lblWaterMarkFileName.Text
        ' A non-numeric transparency entry makes CInt throw, so none of the later settings are
        ' applied.
        BELVETECVisAVI.WaterMarkTransparency = CInt(txtTransparency.Text)

        BELVETECVisAVI.Name = txtVideoName.Text
        BELVETECVisAVI.FrameRate = txtFrameRate.Text
        BELVETECVisAVI.Quality = Quality.Value
        BELVETECVisAVI.SaveLocation = lblSaveFolder.Text
        BELVETECVisAVI.TempImageLocation = lblTempFolder.Text
        BELVETECVisAVI.frameCaptureInterval = CInt(txtCaptureInterval.Text)
        BELVETECVisAVI.safeMode = chkSafeMode.Checked

        If BELVETECVisAVI.safeMode Then
            MsgBox("When using 'Safe Mode', screenshots are taken of the scene, so ensure no other windows or cursor movements are in the way. It is recommended to have Model Viewer render the video on a second monitor.")
        End If

        ' Settings are saved before the folder checks, so missing paths are still stored even when
        ' the form stays open.
        BELVETECVisAVI.SaveSettings()
        ' DriveRecord is only switched on here, when the note label is visible; otherwise its
        ' current value is kept.
        If lblNote.Visible Then
            BELVETECVisAVI.DriveRecord = True
        End If

        ' Both folder checks always run, so the user gets one message for each missing folder
        ' rather than only the first.
        Dim passedtests As Boolean = True

        If Not System.IO.Directory.Exists(BELVETECVisAVI.SaveLocation) Then
            Dim result As DialogResult = MessageBox.Show((BELVETECVisAVI.SaveLocation & " does not exist. Please specify a valid save location."), "Save Folder", MessageBoxButtons.OK)
            passedtests = False
        End If

        If Not System.IO.Directory.Exists(BELVETECVisAVI.TempImageLocation) Then
            Dim result As DialogResult = MessageBox.Show((BELVETECVisAVI.TempImageLocation & " does not exist. Please specify a valid temp storage location."), "Temp Folder", MessageBoxButtons.OK)
            passedtests = False
        End If

        If passedtests Then
            Me.Close()
        End If
    End Sub

    Public Sub Init()
        BELVETECVisAVI.LoadSettings(Me)
    End Sub

    Private Sub AJEBfrmVisRecord_Load(sender As Object, e As EventArgs) Handles Me.Load
        belvetecTrans.evaluateForm(Me)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            ' The filter alternates description and pattern, giving four choices: bitmap, JPG, GIF
            ' and all files.
            OpenFileDialog1.Filter = "Bitmap |*.bmp| JPG | *.jpg | GIF | *.gif | All Files|*.*"
            OpenFileDialog1.FileName = ""

            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                lblWaterMarkFileName.Text = OpenFileDialog1.FileName
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkSafeMode_CheckedChanged(sender As Object, e As EventArgs) Handles chkSafeMode.CheckedChanged
        If chkSafeMode.Checked Then
            ' Safe mode sets the interval to 1, and turning it off sets 1000. Button1 later reads
            ' this value back with CInt.
            txtCaptureInterval.Text = 1
        Else
            txtCaptureInterval.Text = 1000
        End If

    End Sub
End Class
