' Drives a camera along a road string in the Eyeshot viewport and handles mouse selection in the
' visualisation form. StartDrive toggles the drive. On start it sets the camera, starts the drive
' and chainage timers, sets DriveRunning and then calls Drive, which reads the Drive ribbon tab,
' builds an AJEBclsDrive and places it at the nearest sampled chainage. driveTimer_Tick moves the
' drive on each tick and captures frames while recording. At the end of the road it rewinds, or,
' when recording, stops and writes the video. The mouse handlers share SelectingObject,
' selectedEnt and the AJEBclsVisObjects and AJEBclsVisTrees flags to move from selection to
' manipulation and back.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control
Imports devDept.Geometry
Imports System.Runtime.InteropServices
Imports System.IO
Imports ardLibraries
Imports ardLibraries.modPublics
Imports LANTERIXApi.ToolTipApi

Partial Public Class AJEBfrmVisualisation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a new drive from the Drive tab's settings and sets its starting chainage and sample
    ''' index. Any failure, such as text that CDbl cannot parse, goes to the outer empty Catch. The
    ''' whole setup is then dropped without a message, and myDrive keeps its earlier value.
    ''' </summary>
    Public Sub Drive()

        Dim z As Integer
        Dim i As Integer
        Dim inc As Double
        Dim sampleCount As Integer

        Dim sdString As String
        Dim x As Double
        Dim xStart As Double
        Dim sampleSpacing As Double
        Dim securityOffset As Double
        Dim adjustCamera As Double
        Dim adjustFocus As Double
        Dim adjustAngle As Double
        Dim adjustTarget As Double
        Dim continuous As Boolean
        Dim interpolate As Boolean
        Dim animate As Boolean

        Dim ExactChainage As Double

        Try

            ' If no tab has the value "Drive", every setting stays at its default: zero, False, or
            ' Nothing for the string name. The ribbon items are read by fixed position, so
            ' reordering the tab's panel items changes which value lands in which variable.
            For z = 0 To Ribbon1.Tabs.Count - 1
                If Ribbon1.Tabs(z).Value = "Drive" Then

                    sampleCount = z
                    Dim rcbxSDString As RibbonComboBox = Ribbon1.Tabs(z).Panels(0).Items(0)
                    sdString = rcbxSDString.TextBoxText

                    Dim rtbxChainage As RibbonTextBox
                    rtbxChainage = Ribbon1.Tabs(z).Panels(0).Items(1)
                    x = CDbl(rtbxChainage.TextBoxText)
                    ExactChainage = x

                    rtbxChainage = Ribbon1.Tabs(z).Panels(0).Items(2)
                    sampleSpacing = CDbl(rtbxChainage.TextBoxText)
                    ' Values below 20 are raised to 20, so a blank-looking low entry still gives a
                    ' moving drive.
                    If sampleSpacing < 20 Then sampleSpacing = 20

                    rtbxChainage = Ribbon1.Tabs(z).Panels(0).Items(3)
                    securityOffset = CDbl(rtbxChainage.TextBoxText)

                    rtbxChainage = Ribbon1.Tabs(z).Panels(0).Items(4)
                    adjustCamera = CDbl(rtbxChainage.TextBoxText)

                    rtbxChainage = Ribbon1.Tabs(z).Panels(0).Items(5)
                    adjustFocus = CDbl(rtbxChainage.TextBoxText)


                    rtbxChainage = Ribbon1.Tabs(z).Panels(0).Items(6)
                    adjustAngle = CDbl(rtbxChainage.TextBoxText)

                    rtbxChainage = Ribbon1.Tabs(z).Panels(0).Items(7)
                    adjustTarget = CDbl(rtbxChainage.TextBoxText)

                    Dim rchkContinuous As RibbonCheckBox
                    rchkContinuous = Ribbon1.Tabs(z).Panels(0).Items(9)
                    continuous = rchkContinuous.Checked

                    rchkContinuous = Ribbon1.Tabs(z).Panels(0).Items(10)
                    interpolate = rchkContinuous.Checked

                    rchkContinuous = Ribbon1.Tabs(z).Panels(0).Items(11)
                    animate = rchkContinuous.Checked

                End If
            Next

            Try
                ' The entry is treated as a speed and turned into a distance per frame. For
                ' example, a metric entry of 50 gives 50 × 0.277778 ≈ 13.89 per second, and at 25
                ' frames per second that is about 0.556 per tick. If the units lookup throws, inc
                ' stays 0.
                If zdat.myDefaults.mUnits = "Metric" Then
                    'use metres per second
                    Dim ms As Double
                    ms = sampleSpacing * 0.277778
                    inc = ms / BELVETECVisAVI.FrameRate

                Else
                    'use feet per second
                    Dim fs As Double
                    fs = sampleSpacing * 0.44704
                    inc = fs / BELVETECVisAVI.FrameRate

                End If
            Catch ex As Exception

            End Try

            ' Camera animation starts only while the drive is already running, and only once,
            ' because animateDriveRunning guards against repeat calls. StartDrive sets
            ' DriveRunning before calling this method so that this branch can fire.
            If animate = True And DriveRunning = True And animateDriveRunning = False Then
                startAnimation(True)
                animateDriveRunning = True
            End If

            inc = inc

            Dim timer As Integer = DefaultDriveTimer

            ' A continuous drive starts from the end chainage of the chosen string. A
            ' non-continuous drive starts at 0 and is then moved to the typed chainage below.
            Select Case continuous
                Case True
                    xStart = BELVETECUtilities.returnEndChainage(sdString)
                Case Else ' False
                    xStart = 0

            End Select

            myDrive = New AJEBclsDrive(sdString, xStart, inc, securityOffset, adjustCamera, adjustFocus, adjustAngle,
                                       adjustTarget, continuous, interpolate, eyeVisualisation)


            'use this to show sight distance display
            If continuous = False Then
                ' Assigning Chainage and reading it back lets the drive object adjust the value
                ' before it is used for the index search.
                myDrive.Chainage = ExactChainage
                xStart = myDrive.Chainage
            End If

            If continuous = True And DriveRunning = True Then
                ' During a running continuous drive, a non-zero typed chainage overrides the
                ' end-chainage start. The adjusted value is written back into the ribbon box so
                ' the field shows where the drive really starts.
                If ExactChainage <> 0 Then
                    myDrive.Chainage = ExactChainage
                    xStart = myDrive.Chainage

                    Dim rtbxChainage As RibbonTextBox
                    rtbxChainage = Ribbon1.Tabs(sampleCount).Panels(0).Items(1)
                    rtbxChainage.TextBoxText = CStr(xStart)
                End If

            End If

            If continuous = True And DriveRunning = False Then
                myDrive.Chainage = xStart
            End If

            Dim d As Integer
            ' Finds the sampled chainage closest to xStart. For example, with samples 0, 20 and 40
            ' and xStart 33, the differences are 33, 13 and 7, so index 2 is chosen. If no sample
            ' lies within 1000, the index stays 0.
            Dim minDiff As Double = 1000
            Dim minIndex As Integer = 0

            For d = 0 To myDrive.ChainageIndex.Count - 1
                Dim chainageDiff As Double = xStart - myDrive.ChainageIndex.Item(d)
                If Math.Abs(chainageDiff) < minDiff Then
                    minDiff = Math.Abs(chainageDiff)
                    minIndex = d

                End If
            Next


            myDrive.Index = minIndex

            ShowSightDistanceDetails = False
            ' Sight distance details show only when a tab whose Text is "Sight Distance" is open.
            ' This check uses Text, whereas the Drive tab is found by Value.
            For z = 0 To Ribbon1.Tabs.Count - 1
                If Ribbon1.Tabs(z).Text = "Sight Distance" Then
                    lblEyeshotText.Text = ""
                    lblEyeshotText.Visible = True
                    ShowSightDistanceDetails = True
                End If
            Next

            ' While stopped, one frame is drawn at once so the view jumps to the chosen chainage.
            ' While running, the drive timer does the drawing.
            If DriveRunning = False Then
                myDrive.UpdateDrive(eyeVisualisation)
            End If

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' A double-click ends object editing. It applies the manipulator's transform, regenerates the
    ''' entities, leaves edit mode, clears the selection, then locks the edited block's position and
    ''' saves all objects.
    ''' </summary>
    Private Sub eyeVisualisation_DoubleClick(sender As Object, e As EventArgs) Handles eyeVisualisation.DoubleClick

        'we double clicked
        'find the selected block if there is one

        If AJEBclsVisObjects.ObjectSelectEdit = True Then

            eyeVisualisation.ObjectManipulator.Apply()
            eyeVisualisation.Entities.Regen()

            AJEBclsVisObjects.ObjectSelectEdit = False

            eyeVisualisation.ActionMode = CType(2, actionType)


            AJEBclsVisObjects.UnselectAll(eyeVisualisation, "")
            ToolStripStatusLabel1.Text = ""

            Try

                Dim t As BELVETECBlockReference
                ' selectedEnt was set by the right-click that enabled the manipulator. If it is
                ' not a BELVETECBlockReference the cast throws, and the lock and save are skipped.
                t = selectedEnt

                AJEBclsVisObjects.lockPosition(t)

                AJEBclsVisObjects.SaveObjects()
                ToolStripStatusLabel1.Text = ""

            Catch ex As Exception

            End Try
        End If


    End Sub

    ''' <summary>
    ''' Left-clicks pick what is under the cursor and set the edit flags. A right-click then edits a
    ''' picture or a block, or, when nothing is being selected or edited, finds the nearest
    ''' alignment and opens the context menu.
    ''' </summary>
    Private Sub eyeVisualisation_MouseClick(sender As Object, e As MouseEventArgs) Handles eyeVisualisation.MouseClick

        Dim pWorld As New Point3D
        Dim withinAlignment As Boolean
        withinAlignment = False

        Dim sCH As Double
        Dim sO As Double
        Dim sE As Double

        Dim newMinDiff As Double
        newMinDiff = 10000

        Try

            ' Any hover tooltip is hidden first so that it does not sit over the menu or the
            ' manipulator.
            tooltipTimer.Enabled = False
            CustomToolTip.GlobalForm.Visible = False

        Catch ex As Exception

        End Try


        If e.Button = MouseButtons.Left And SelectingObject = True Then
            ' The apply hint is not overwritten while a manipulation is waiting for its
            ' double-click.
            If ToolStripStatusLabel1.Text <> "Double-click to apply changes." Then ToolStripStatusLabel1.Text = "Right-click to edit object."
        End If

        If SelectingObject = True Then

            Dim selEntity As Integer
            Dim selType As String
            Dim selEnt As Entity

            BELVETECUtilities.returnSelectedEntity(selEntity, selType, selEnt, eyeVisualisation)


            ' An "Object" selection and a "Picture" selection are mutually exclusive: each sets
            ' its own flag and clears the other.
            If selType = "Object" And SelectingObject = True Then


                AJEBclsVisObjects.ObjectSelectEdit = True
                AJEBclsVisTrees.TreeSelected = False

            End If

            If selType = "Picture" Then

                AJEBclsVisTrees.TreeSelected = True
                AJEBclsVisObjects.ObjectSelectEdit = False

            End If

        End If
        Try

            ' Picture (tree) editing takes priority and returns at once, so the block and
            ' context-menu branches never run for the same click.
            If e.Button = MouseButtons.Right And AJEBclsVisTrees.TreeSelected = True Then

                EditObject()

                Exit Sub

            End If

            If e.Button = MouseButtons.Right And AJEBclsVisObjects.ObjectSelectEdit = True Then

                Dim fromTransform As Transformation
                fromTransform = Nothing

                'test if the object is a block

                Dim isSelected As Boolean
                isSelected = True


                Dim x As Integer
                x = 0


                ' Only a BELVETECBlockReference enters manipulation. SelectingObject becomes False
                ' so that later clicks do not reselect until the double-click finishes the edit.
                selectedEnt = GetSelectedEntity(x)

                If TypeOf (selectedEnt) Is BELVETECBlockReference Then
                    SelectingObject = False
                    ToolStripStatusLabel1.Text = "Double-click to apply changes."
                    eyeVisualisation.ObjectManipulator.Enable(fromTransform, True)

                End If

            End If

        Catch ex As Exception

        End Try


        ' This runs only when no selection or object edit is in progress, so right-clicks used for
        ' editing do not also open the context menu.
        If e.Button = MouseButtons.Right And SelectingObject = False And AJEBclsVisObjects.ObjectSelectEdit = False Then

            Dim pt As Point3D

            Try

                Try

                    pt = eyeVisualisation.ScreenToWorld(e.Location)
                    ' Adding the local transform offsets turns viewport coordinates into the
                    ' project's coordinate frame, which is what the alignment station/offset
                    ' calculation expects.
                    pt.X = BELVETECVisLocalMVSettings.XTransform + pt.X
                    pt.Y = BELVETECVisLocalMVSettings.YTransform + pt.Y

                    SelX = pt.X
                    SelY = pt.Y

                Catch ex As Exception

                End Try

                myalign.createAlignmentList()

                Dim modelViewerSuiteAlignmentList = New List(Of String)
                LANTERIXApi.Lists.returnStringList(modelViewerSuiteAlignmentList, False)

                Dim iAlign As Integer
                ' The alignment list is 1-based. The alignment with the smallest absolute offset
                ' wins. For example, offsets of -3 and 1.5 pick the second one. Because newMinDiff
                ' starts at 10000, any offset under 10000 counts as found. An alignment that
                ' throws is skipped.
                For iAlign = 1 To myalign.count


                    Try

                        modPublics.myalign.stationOffset(iAlign, pt.X, pt.Y, sCH, sO, sE)

                        If Math.Abs(sO) < newMinDiff Then
                            newMinDiff = Math.Abs(sO)
                            SelAlignmentName = modPublics.myalign.name(iAlign)
                            SelChainage = sCH

                            ' SelString changes only when the winning alignment is also in the
                            ' string list. Otherwise it keeps any earlier value while
                            ' SelAlignmentName moves on.
                            If modelViewerSuiteAlignmentList.Contains(modPublics.myalign.name(iAlign)) = True Then
                                SelString = modPublics.myalign.name(iAlign)
                            End If

                            withinAlignment = True
                        End If

                    Catch ex As Exception

                    End Try


                Next


                If withinAlignment = False Then
                    SelAlignmentName = "Not Found"
                    SelString = "Not Found"
                End If

                Dim pScreen As System.Drawing.Point
                pScreen = CType(sender, System.Windows.Forms.Control).PointToScreen(e.Location)

                If BELVETECVisualisation.stringerMode = False Then

                    ' The menu is not shown in stringer mode, but the selected point, chainage and
                    ' names are still updated.
                    ContextMenuStrip1.Show(pScreen)

                End If

            Catch ex As Exception

            End Try

        End If


    End Sub

    ''' <summary>
    ''' Passes the alignment name chosen by the last right-click, which may be "Not Found".
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click

        LANTERIXApi.OpenLANTERIXCommand.openVGE(SelAlignmentName)

    End Sub

    ''' <summary>
    ''' Drive timer handler. Each tick either draws the next drive frame or detects the end of the
    ''' road.
    ''' </summary>
    Public Sub driveTimer_Tick(sender As Object, e As EventArgs)

        Try

            If myDrive IsNot Nothing Then

                Dim finished As Boolean
                finished = False

                If myDrive.ReverseDirection = True Then
                    ' The drive ends once the sight distance ahead would pass the road end (or the
                    ' start, when reversing). For example, with an end chainage of 1000 and a
                    ' sight distance of 120, any chainage of 880 or more counts as finished.
                    If myDrive.Chainage - myDrive.SightDistance <= BELVETECUtilities.returnStartChainage(myDrive.Road) Then
                        finished = True
                    End If
                Else
                    If myDrive.Chainage + myDrive.SightDistance >= BELVETECUtilities.returnEndChainage(myDrive.Road) Then
                        finished = True
                    End If
                End If


                If finished = True Then

                    ' On finishing, the drive rewinds to the first sample. Without recording
                    ' nothing else stops, so the next tick finds a fresh start and the drive
                    ' loops.
                    myDrive.Index = 0

                    If myDrive.ReverseDirection = True Then
                        myDrive.Chainage = myDrive.StartReverseChainage
                    Else

                        myDrive.Chainage = BELVETECUtilities.returnStartChainage(myDrive.Road)

                    End If

                End If

                Try

                    If finished = False Then

                        myDrive.UpdateDrive(eyeVisualisation)


                        If BELVETECVisAVI.DriveRecord = True Then
                            ' Each drawn frame is captured while recording; these screenshots
                            ' become the video when the drive ends.
                            BELVETECVisAVI.TakeScreenshot(eyeVisualisation, Me, False)
                        End If

                    Else
                        ' if finished

                        If BELVETECVisAVI.DriveRecord = True Then
                            stopAnimation()

                            BELVETECTimers.stopDriveTimer()
                            BELVETECTimers.stopChainageTimer()


                            ' The viewport decorations and status strip are restored from the
                            ' saved settings before the video is built, since recording hides
                            ' them.
                            eyeVisualisation.ActiveViewport.CoordinateSystemIcon.Visible = BELVETECVisSettings.ShowCoordIcon
                            eyeVisualisation.ActiveViewport.ToolBar.Visible = BELVETECVisSettings.ShowToolbar
                            eyeVisualisation.ActiveViewport.ViewCubeIcon.Visible = BELVETECVisSettings.ShowViewCube
                            StatusStrip1.Visible = True

                            BELVETECVisAVI.CreateAVI()
                            BELVETECVisAVI.ScreenshotList.Clear()
                            BELVETECVisAVI.DriveRecord = False


                            Try
                                Dim z As Integer
                                For z = 0 To Ribbon1.Tabs.Count - 1
                                    If Ribbon1.Tabs(z).Value = "Drive" Then
                                        If DriveRunning = True Then
                                            ' Resets the Drive tab's start/stop button, item 13,
                                            ' in the same way StartDrive does when stopping.
                                            Ribbon1.Tabs(z).Panels(0).Items(13).Text = "Start"
                                            lblEyeshotText.Text = ""
                                            lblEyeshotText.Visible = True
                                            ShowSightDistanceDetails = False
                                            AJEBclsSightDistance.LastSDUpdate = 0

                                        Else
                                            Ribbon1.Tabs(z).Panels(0).Items(13).Text = "Stop"
                                        End If

                                    End If
                                Next
                            Catch ex As Exception

                            End Try
                            ' The drive stops once its button reads "Start" again.
                            DriveRunning = False

                            Dim response As String

                            response = MsgBox("Video saved at location: " & BELVETECVisAVI.SaveLocation & vbCrLf & vbCrLf & "We recommend you download HandBrake (https://handbrake.fr) in order to compress or convert the file.", MsgBoxStyle.Information, "Video Saved")
                            Me.Text = "Model Viewer"
                        End If


                    End If


                Catch ex As Exception

                End Try

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns the last selected entity and, through countSelected, how many are selected. When the
    ''' viewport is editing inside a block reference, the block's own entities are searched instead
    ''' of the scene's. Nothing is returned if none is selected.
    ''' </summary>
    Private Function GetSelectedEntity(ByRef countSelected As Integer) As Entity


        Dim ent As IList(Of Entity) = eyeVisualisation.Entities

        Dim blk1 As BELVETECBlockReference = eyeVisualisation.CurrentBlockReference

        Dim blk As Block

        If blk1 IsNot Nothing Then

            blk = eyeVisualisation.Blocks(blk1.BlockName)

            ent = blk.Entities

        End If


        countSelected = 0
        Dim currentEnt As Entity = Nothing


        For Each item As Entity In ent
            If item.Selected Then
                countSelected += 1
                currentEnt = item
            End If
        Next

        Return currentEnt


    End Function


    ''' <summary>
    ''' Stops the drive, its animation and both timers, and ends recording. It restores the 50 focal
    ''' length and the clipping-plane setting that StartDrive changes, then re-enables the animate
    ''' button and closes the tab.
    ''' </summary>
    Public Sub CloseDriveTab()

        DriveRunning = False
        stopAnimation()
        animateDriveRunning = False
        BELVETECTimers.stopChainageTimer()

        BELVETECTimers.stopDriveTimer()
        BELVETECVisualisation.visform.recordingVideo = False
        eyeVisualisation.ActiveViewport.Camera.FocalLength = 50
        eyeVisualisation.ActiveViewport.Camera.NearPlaneDistanceFactor = BELVETECVisLocalMVSettings.clippingPlaneRate

        btnAnimate.Enabled = True

        BELVETECVisRibbon.CloseTab(Ribbon1, "Drive")
    End Sub

    Public Sub CloseSightDistanceTab()
        BELVETECVisRibbon.CloseTab(Ribbon1, "Sight Distance")
    End Sub

    ''' <summary>
    ''' Toggles the drive. The button text is flipped first, based on the current DriveRunning
    ''' value, and then the matching stop or start sequence runs.
    ''' </summary>
    Public Sub StartDrive()

        Dim runAddWally As Boolean
        runAddWally = False


        Try

            Dim z As Integer
            For z = 0 To Ribbon1.Tabs.Count - 1
                If Ribbon1.Tabs(z).Value = "Drive" Then
                    If DriveRunning = True Then
                        Ribbon1.Tabs(z).Panels(0).Items(13).Text = "Start"
                        lblEyeshotText.Text = ""
                        lblEyeshotText.Visible = True
                        ShowSightDistanceDetails = False
                        AJEBclsSightDistance.LastSDUpdate = 0

                    Else
                        Ribbon1.Tabs(z).Panels(0).Items(13).Text = "Stop"
                    End If


                    Try

                        Dim rcbxSDString As RibbonComboBox = Ribbon1.Tabs(z).Panels(0).Items(0)
                        ' A special keyword typed into the string box runs addWally instead. The
                        ' start/stop logic below is then skipped, although the button text has
                        ' already been flipped.
                        If rcbxSDString.TextBoxText = "wally" Then
                            BELVETECVisualisation.addWally()
                            ToolStripStatusLabel1.Text = "Where's Wally?"
                            runAddWally = True
                        End If

                    Catch ex As Exception

                    End Try


                End If
            Next

            If runAddWally = False Then

                If DriveRunning = True Then

                    'call code to remove camera animation
                    BELVETECVisualisation.visform.cameraAnimating = False

                    ' Stopping restores the normal camera, clears both running flags and the
                    ' timers, and, if recording, builds the video and reports where it was saved.
                    eyeVisualisation.ActiveViewport.Camera.FocalLength = 50
                    eyeVisualisation.ActiveViewport.Camera.NearPlaneDistanceFactor = BELVETECVisLocalMVSettings.clippingPlaneRate

                    animateDriveRunning = False

                    DriveRunning = False
                    BELVETECTimers.stopChainageTimer()
                    BELVETECTimers.stopDriveTimer()
                    stopAnimation()
                    btnAnimate.Enabled = True

                    If BELVETECVisAVI.DriveRecord = True Then

                        BELVETECVisualisation.visform.recordingVideo = False

                        eyeVisualisation.ActiveViewport.CoordinateSystemIcon.Visible = BELVETECVisSettings.ShowCoordIcon
                        eyeVisualisation.ActiveViewport.ToolBar.Visible = BELVETECVisSettings.ShowToolbar
                        eyeVisualisation.ActiveViewport.ViewCubeIcon.Visible = BELVETECVisSettings.ShowViewCube
                        StatusStrip1.Visible = True

                        BELVETECVisAVI.CreateAVI()
                        BELVETECVisAVI.ScreenshotList.Clear()
                        BELVETECVisAVI.DriveRecord = False

                        Dim response As String

                        response = MsgBox("Video saved at location: " & BELVETECVisAVI.SaveLocation & vbCrLf & vbCrLf & "We recommend you download HandBrake (https://handbrake.fr) in order to compress or convert the file.", MsgBoxStyle.Information, "Video Saved")
                        Me.Text = "Model Viewer"

                    End If

                Else

                    stopAnimation()
                    btnAnimate.Enabled = False
                    ' Starting uses a shorter focal length and a very small near-plane factor for
                    ' the close, road-level view. Animation is stopped and its button disabled so
                    ' that they do not fight over the camera.
                    eyeVisualisation.ActiveViewport.Camera.FocalLength = 22
                    eyeVisualisation.ActiveViewport.Camera.NearPlaneDistanceFactor = 0.0001


                    If BELVETECVisAVI.DriveRecord = True Then
                        ' Recording clears old screenshots so the video holds only this run's
                        ' frames.
                        BELVETECVisualisation.visform.recordingVideo = True
                        BELVETECVisAVI.ScreenshotList.Clear()
                        Me.Text = "Processing Video..."

                    End If

                    BELVETECTimers.initDriveTimer(True)
                    BELVETECTimers.initChainageTimer(True)

                    ' DriveRunning must be True before Drive runs. Drive then takes its running
                    ' branches: animation start, the typed-chainage override for continuous
                    ' drives, and leaving the drawing to the timer.
                    DriveRunning = True
                    Drive()


                End If

            End If

        Catch ex As Exception

        End Try

    End Sub
End Class
