' Animates the Model Viewer camera through a list of saved views and can record the run as video.
' Play and Record both call startPath, which builds the path points from the grid, resets the
' shared BELVETECVisAVI index and screenshot list, flags the viewer as animating and starts a 40
' ms timer. Each tick calls incrementVideoFrame, which moves the camera one path point. finishPath
' stops the timer, clears the viewer flags and, after a recording, writes the AVI. The viewer
' form's recordVideoForm, cameraAnimating and recordingVideo fields are set here and cleared by
' finishPath or on close.
Imports devDept.Geometry

''' <summary>
''' The Video Manager: a list of camera views (dgvSnapshots: name, frames to the next view,
''' camera location X/Y/Z, target X/Y/Z, sight distance flag, target height), saved by name under
''' the data folder's Videos folder (BELVETECVisAVI.SaveVideoXML/LoadVideoXML). Play flies the
''' Model Viewer's camera along the path that BELVETECVisAVI.CalculatePathPoints builds; Record
''' does the same while taking a screenshot per frame and writes the AVI at the end.
''' </summary>
Public Class AJEBfrmVisCreateVideo
    Inherits Form

    Friend cboVideos As New ComboBox
    ''' <summary>
    ''' Frames between consecutive views. Each added view copies it into its Frames cell, and
    ''' startPath passes it to CalculatePathPoints.
    ''' </summary>
    Friend txtInterval As New TextBox With {.Text = "30"}
    Friend chkDisplayName As New CheckBox With {.Text = "Display name", .AutoSize = True}
    Friend chkDrawTarget As New CheckBox With {.Text = "Draw target", .AutoSize = True}
    Friend dgvSnapshots As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False}
    ''' <summary>
    ''' One path point per tick, so playback runs at no more than 25 frames a second.
    ''' </summary>
    Friend WithEvents Timer1 As New Timer With {.Interval = 40}
    Private WithEvents btnAddView, btnSave, btnPlay, btnRecord, btnStop, btnSettings As Button
    ''' <summary>
    ''' Set by startPath. It decides whether ticks take screenshots and whether finishPath writes
    ''' the AVI.
    ''' </summary>
    Private recording As Boolean = False

    Public Sub New()
        Text = "Video Manager"
        Size = New Size(900, 450)
        For Each caption In {"Name", "Frames", "Location X", "Location Y", "Location Z", "Target X", "Target Y", "Target Z", "Sight Distance", "Target Height"}
            ' Column names are the captions without spaces; for example, "Location X" becomes
            ' "LocationX".
            dgvSnapshots.Columns.Add(caption.Replace(" ", ""), caption)
        Next
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
        bar.Controls.Add(New Label With {.Text = "Video", .AutoSize = True, .Anchor = AnchorStyles.Left})
        cboVideos.Width = 180
        bar.Controls.Add(cboVideos)
        bar.Controls.Add(New Label With {.Text = "Frames between views", .AutoSize = True, .Anchor = AnchorStyles.Left})
        txtInterval.Width = 50
        bar.Controls.Add(txtInterval)
        bar.Controls.Add(chkDisplayName)
        bar.Controls.Add(chkDrawTarget)
        btnAddView = New Button With {.Text = "Add View"}
        btnSave = New Button With {.Text = "Save"}
        btnPlay = New Button With {.Text = "Play"}
        btnRecord = New Button With {.Text = "Record"}
        btnStop = New Button With {.Text = "Stop"}
        btnSettings = New Button With {.Text = "Settings"}
        bar.Controls.AddRange({btnAddView, btnSave, btnPlay, btnRecord, btnStop, btnSettings})
        Controls.Add(dgvSnapshots)
        Controls.Add(bar)
        Dim videoFolder As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "Videos\"
        If IO.Directory.Exists(videoFolder) Then
            ' Only the existing Videos folder is searched. Each XML file name without its
            ' extension becomes a video name.
            For Each videoFile In IO.Directory.GetFiles(videoFolder, "*.xml")
                cboVideos.Items.Add(IO.Path.GetFileNameWithoutExtension(videoFile))
            Next
        End If
        ' Choosing a video loads it by name into this form.
        AddHandler cboVideos.SelectedIndexChanged, Sub() BELVETECVisAVI.LoadVideoXML(cboVideos.Text, Me)
    End Sub

    ''' <summary>
    ''' Adds the Model Viewer's current camera location and target as the next view.
    ''' </summary>
    Private Sub btnAddView_Click(sender As Object, e As EventArgs) Handles btnAddView.Click
        Dim curCamera = BELVETECVisualisation.visform.eyeVisualisation.ActiveViewport.Camera
        Dim location As Point3D = curCamera.Location
        Dim target As Point3D = curCamera.Target
        ' The new view is named from the current row count, so with 3 rows it is "View 3". Sight
        ' distance starts as False and target height as 0.
        dgvSnapshots.Rows.Add("View " & dgvSnapshots.Rows.Count, txtInterval.Text, location.X, location.Y, location.Z, target.X, target.Y, target.Z, False, 0)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        BELVETECVisAVI.SaveVideoXML(Me)
        ' The name is added only when it is not blank and not already listed, so saving again does
        ' not duplicate it.
        If cboVideos.Text <> "" And Not cboVideos.Items.Contains(cboVideos.Text) Then cboVideos.Items.Add(cboVideos.Text)
    End Sub

    Private Sub btnPlay_Click(sender As Object, e As EventArgs) Handles btnPlay.Click
        startPath(False)
    End Sub

    Private Sub btnRecord_Click(sender As Object, e As EventArgs) Handles btnRecord.Click
        startPath(True)
    End Sub

    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        finishPath()
    End Sub

    ''' <summary>
    ''' The record settings (save and temporary folders, frame rate, watermark) that CreateAVI reads.
    ''' </summary>
    Private Sub btnSettings_Click(sender As Object, e As EventArgs) Handles btnSettings.Click
        Dim settings As New AJEBfrmVisRecord
        settings.Init()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(settings)
    End Sub

    Private Sub startPath(record As Boolean)
        ' Val turns non-numeric text into 0. If no path points come back, nothing starts.
        BELVETECVisAVI.CalculatePathPoints(dgvSnapshots, Val(txtInterval.Text))
        If BELVETECVisAVI.VideoPoints.Count = 0 Then Exit Sub
        recording = record
        BELVETECVisAVI.CurrentIndex = 0
        BELVETECVisAVI.ScreenshotList.Clear()
        ' A recording keeps any existing Name. Otherwise it takes the selected video's name, or
        ' "Video" when none is selected.
        If record And BELVETECVisAVI.Name = "" Then BELVETECVisAVI.Name = If(cboVideos.Text = "", "Video", cboVideos.Text)
        ' The viewer is flagged before the timer starts, so it knows which form drives the run and
        ' whether frames are being recorded.
        BELVETECVisualisation.visform.recordVideoForm = Me
        BELVETECVisualisation.visform.cameraAnimating = True
        BELVETECVisualisation.visform.recordingVideo = record
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        incrementVideoFrame()
    End Sub

    ''' <summary>
    ''' Moves the camera to the next path point, taking its screenshot when recording; past the
    ''' last point the run ends.
    ''' </summary>
    Public Sub incrementVideoFrame()
        ' With N path points, ticks 1 to N show points 0 to N-1 and tick N+1 ends the run. For
        ' example, with 3 points, tick 4 calls finishPath.
        If BELVETECVisAVI.CurrentIndex >= BELVETECVisAVI.VideoPoints.Count Then
            finishPath()
            Exit Sub
        End If
        Dim myVP = BELVETECVisualisation.visform.eyeVisualisation
        Dim curPoint As PathPoint = BELVETECVisAVI.VideoPoints(BELVETECVisAVI.CurrentIndex)
        ' Held True across the camera move and screenshot, and reset before the index advances.
        BELVETECVisAVI.updatingFrame = True
        BELVETECVisAVI.setCameraLocation(myVP, curPoint.Location, curPoint.Target, True)
        If chkDrawTarget.Checked Then BELVETECVisAVI.updateTarget(myVP, curPoint.Target.X, curPoint.Target.Y, curPoint.Target.Z, curPoint.TargetHeight)
        If chkDisplayName.Checked Then BELVETECVisualisation.visform.ToolStripStatusLabel1.Text = curPoint.Name
        ' Taken after the camera move, so each screenshot matches its path point.
        If recording Then BELVETECVisAVI.TakeScreenshot(myVP, BELVETECVisualisation.visform)
        BELVETECVisAVI.updatingFrame = False
        BELVETECVisAVI.CurrentIndex += 1
    End Sub

    ''' <summary>
    ''' Also runs from Stop and on close. When nothing is running it only clears the flags, and no
    ''' AVI is written because recording is False.
    ''' </summary>
    Private Sub finishPath()
        Timer1.Stop()
        BELVETECVisualisation.visform.cameraAnimating = False
        BELVETECVisualisation.visform.recordingVideo = False
        If chkDrawTarget.Checked Then BELVETECVisAVI.RemoveTarget(BELVETECVisualisation.visform.eyeVisualisation)
        ' The AVI is written only when a recording took at least one screenshot. The list is then
        ' cleared for the next run.
        If recording And BELVETECVisAVI.ScreenshotList.Count > 0 Then
            BELVETECVisAVI.CreateAVI()
            BELVETECVisAVI.ScreenshotList.Clear()
        End If
        recording = False
    End Sub

    Private Sub AJEBfrmVisCreateVideo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing mid-run finishes it first, so a recording in progress is still written out.
        If Timer1.Enabled Then finishPath()
        ' The link is cleared only if this form is still the viewer's registered video form.
        If BELVETECVisualisation.visform IsNot Nothing AndAlso BELVETECVisualisation.visform.recordVideoForm Is Me Then BELVETECVisualisation.visform.recordVideoForm = Nothing
    End Sub
End Class
