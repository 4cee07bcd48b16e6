' Keeps the visualisation form's ribbon and 3D viewer in step with the display flags held in
' BELVETECVisLocalMVSettings and the loft and extrusion managers. Each Toggle method flips its
' flag, loads or removes the matching content in eyeVisualisation, calls Refresh and then the
' matching SetRibbon...Status method, which reads the flag back to set the button caption and
' switch image. The drive code reads its start parameters from fixed positions on the Drive tab,
' builds myDrive and seeds it at the nearest chainage; a timer then copies the live chainage back
' to the ribbon. Triangle material assignment and display-style changes persist their effect
' through the settings files.
Imports Autodesk.AutoCAD.Geometry
Imports DotSpatial.Projections
Imports DotSpatial.Projections.Transforms
Imports NetTopologySuite
Imports Point = System.Drawing.Point
Imports System.Drawing.Text
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.ApplicationServices
Imports devDept.Eyeshot

Partial Public Class AJEBfrmVisualisation
    Inherits System.Windows.Forms.Form

#Region "Drive"
    ''' <summary>
    ''' Tabs are matched on Value rather than Text, and item 1 of panel 0 is the same chainage box
    ''' that ShowDriveChainage reads its start position from, so the ribbon shows where a running
    ''' drive has reached.
    ''' </summary>
    Sub chainageTimerTick()
        Dim bn As RibbonTextBox
        Dim nPos As Integer
        Dim H As Integer

        ' The loop does not stop at the first match, so every tab whose Value is "Drive" is
        ' updated.
        For H = 0 To Me.Ribbon1.Tabs.Count - 1
            If Me.Ribbon1.Tabs(H).Value = "Drive" Then
                bn = Me.Ribbon1.Tabs(H).Panels(0).Items(1)
                nPos = myDrive.Chainage
                bn.TextBoxText = nPos
            End If
        Next H
    End Sub
    ''' <summary>
    ''' Each Timer2 tick pushes the drive's current chainage to the ribbon; myDrive must already
    ''' exist, which ShowDriveChainage ensures.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        chainageTimerTick()
    End Sub
    ''' <summary>
    ''' Like the other SetRibbon...Status methods, this finds the button by tab caption and fixed
    ''' panel and item positions, so reordering the ribbon means changing these indices. The switch
    ''' image is loaded from ImagePath on every call.
    ''' </summary>
    Public Sub SetRibbonLineMarkingtatus()
        Dim bn As RibbonButton
        Dim H As Integer

        For H = 0 To Me.Ribbon1.Tabs.Count - 1
            If Me.Ribbon1.Tabs(H).Text = "Line Marking" Then
                bn = Me.Ribbon1.Tabs(H).Panels(1).Items(0)
                If BELVETECVisLocalMVSettings.ShowLineMarking = True Then
                    bn.Text = "Marking ON"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOn32x32.png")
                Else
                    bn.Text = "Marking OFF"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOff32x32.png")
                End If
            End If
        Next H
    End Sub
    ''' <summary>
    ''' The cut-outs button reflects ShowTrees, the same flag ToggleShowTrees flips.
    ''' </summary>
    Public Sub SetRibbonTreeStatus()
        Dim bn As RibbonButton
        Dim H As Integer

        For H = 0 To Me.Ribbon1.Tabs.Count - 1
            If Me.Ribbon1.Tabs(H).Text = "Objects" Then
                bn = Me.Ribbon1.Tabs(H).Panels(2).Items(3)
                If BELVETECVisLocalMVSettings.ShowTrees = True Then
                    bn.Text = "Cut-outs ON"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOn32x32.png")
                Else
                    bn.Text = "Cut-outs OFF"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOff32x32.png")
                End If
            End If
        Next H
    End Sub
    ''' <summary>
    ''' Lofts are read from the loft manager's own ShowLofts rather than the local settings,
    ''' matching what ToggleLofts changes.
    ''' </summary>
    Public Sub SetRibbonLoftsStatus()
        Dim bn As RibbonButton
        Dim H As Integer

        For H = 0 To Me.Ribbon1.Tabs.Count - 1
            If Me.Ribbon1.Tabs(H).Text = "BIM" Then
                bn = Me.Ribbon1.Tabs(H).Panels(1).Items(1)
                If BELVETECLoftManager.loftManager.ShowLofts = True Then
                    bn.Text = "Lofts ON"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOn32x32.png")
                Else
                    bn.Text = "Lofts OFF"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOff32x32.png")
                End If
            End If
        Next H
    End Sub
    ''' <summary>
    ''' Extrusions have a button on both the Objects tab (panel 2, item 6) and the BIM tab (panel 1,
    ''' item 3); both are set from the same flag so they never disagree.
    ''' </summary>
    Public Sub SetRibbonExtrusionsStatus()
        Dim bn As RibbonButton
        Dim H As Integer

        For H = 0 To Me.Ribbon1.Tabs.Count - 1
            If Me.Ribbon1.Tabs(H).Text = "Objects" Then
                bn = Me.Ribbon1.Tabs(H).Panels(2).Items(6)
                If BELVETECVisLocalMVSettings.ShowExtrusions = True Then
                    bn.Text = "Extrusions ON"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOn32x32.png")
                Else
                    bn.Text = "Extrusions OFF"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOff32x32.png")
                End If
            End If
            If Me.Ribbon1.Tabs(H).Text = "BIM" Then
                bn = Me.Ribbon1.Tabs(H).Panels(1).Items(3)
                If BELVETECVisLocalMVSettings.ShowExtrusions = True Then
                    bn.Text = "Extrusions ON"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOn32x32.png")
                Else
                    bn.Text = "Extrusions OFF"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOff32x32.png")
                End If
            End If
        Next H

    End Sub
    ''' <summary>
    ''' Reads ShowObjects after ToggleShowObjects has changed it, so the caption describes the new
    ''' state.
    ''' </summary>
    Public Sub SetRibbonObjectStatus()
        Dim bn As RibbonButton
        Dim H As Integer

        For H = 0 To Me.Ribbon1.Tabs.Count - 1
            If Me.Ribbon1.Tabs(H).Text = "Objects" Then
                bn = Me.Ribbon1.Tabs(H).Panels(2).Items(1)
                If BELVETECVisLocalMVSettings.ShowObjects = True Then
                    bn.Text = "Objects ON"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOn32x32.png")
                Else
                    bn.Text = "Objects OFF"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOff32x32.png")
                End If
            End If
        Next H
    End Sub
    ''' <summary>
    ''' The labels switch is item 1 of panel 1 on the "Labels" tab.
    ''' </summary>
    Public Sub SetRibbonLabelStatus()
        Dim bn As RibbonButton
        Dim H As Integer

        For H = 0 To Me.Ribbon1.Tabs.Count - 1
            If Me.Ribbon1.Tabs(H).Text = "Labels" Then
                bn = Me.Ribbon1.Tabs(H).Panels(1).Items(1)
                If BELVETECVisLocalMVSettings.ShowLabels = True Then
                    bn.Text = "Labels ON"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOn32x32.png")
                Else
                    bn.Text = "Labels OFF"
                    bn.Image = Image.FromFile(BELVETECVisRibbon.ImagePath & "SwitchOff32x32.png")
                End If
            End If
        Next H
    End Sub

    ''' <summary>
    ''' The ribbon is updated last, after the flag has changed and the view has been refreshed.
    ''' </summary>
    Public Sub ToggleShowLineMarking()
        If BELVETECVisLocalMVSettings.ShowLineMarking = True Then
            BELVETECVisLocalMVSettings.ShowLineMarking = False
            Refresh(False)
        Else
            ' Ranges and layers are emptied before reloading so that turning marking on again
            ' starts from fresh lists rather than adding to the old ones.
            BELVETECVisLinemarking.LineMarkingRanges.Clear()
            BELVETECVisLinemarking.LineMarkingLayers.Clear()

            BELVETECVisLinemarking.LoadList(Me.eyeVisualisation)
            ' Loading happens in order: the list from the viewer, then the lane lines, then the
            ' layer list; the flag is only set after all three succeed.
            BELVETECVisLinemarking.readLaneLines(False, True)
            BELVETECVisLinemarking.loadLayerList(False, "")
            BELVETECVisLocalMVSettings.ShowLineMarking = True
            Refresh(False)
        End If
        SetRibbonLineMarkingtatus()
    End Sub
    ''' <summary>
    ''' Turning cut-outs off deletes every tree entity from the viewer, and turning them on reloads
    ''' the list, so the viewer contents track ShowTrees.
    ''' </summary>
    Public Sub ToggleShowTrees()
        If BELVETECVisLocalMVSettings.ShowTrees = True Then
            BELVETECVisLocalMVSettings.ShowTrees = False
            AJEBclsVisTrees.DeleteALL(Me.eyeVisualisation)
            Refresh(False)
        Else
            BELVETECVisLocalMVSettings.ShowTrees = True
            AJEBclsVisTrees.LoadList(Me.eyeVisualisation)
            Refresh(False)
        End If
        SetRibbonTreeStatus()
    End Sub
    ''' <summary>
    ''' Unlike the local flags, the lofts state is written to VisLofts.dat in the data folder on
    ''' every toggle, so it survives a restart. Turning off refreshes with True, turning on with
    ''' False.
    ''' </summary>
    Public Sub ToggleLofts()
        If BELVETECLoftManager.loftManager.ShowLofts Then
            BELVETECLoftManager.loftManager.ShowLofts = False
            BELVETECLoftManagerIO.Write(ardLibraries.modPublics.zdat.filePaths.datafolder & "VisLofts.dat", BELVETECLoftManager.loftManager)
            Refresh(True)
        Else
            BELVETECLoftManager.loftManager.ShowLofts = True
            BELVETECLoftManagerIO.Write(ardLibraries.modPublics.zdat.filePaths.datafolder & "VisLofts.dat", BELVETECLoftManager.loftManager)
            Refresh(False)
        End If
        SetRibbonLoftsStatus()
    End Sub
    ''' <summary>
    ''' The extrusion state is held twice, in the local settings and in the extrude manager's
    ''' displayed field, and both are set before the manager is written so they stay consistent.
    ''' </summary>
    Public Sub ToggleShowExtrusions()
        If BELVETECVisLocalMVSettings.ShowExtrusions = True Then
            BELVETECVisLocalMVSettings.ShowExtrusions = False
            BELVETECVisPolylineExtrudeManager.displayed = False
            BELVETECVisPolylineExtrudeManager.write()
            Refresh(True)
        Else
            BELVETECVisLocalMVSettings.ShowExtrusions = True
            BELVETECVisPolylineExtrudeManager.displayed = True
            BELVETECVisPolylineExtrudeManager.write()
            Refresh(False)
        End If
        SetRibbonExtrusionsStatus()
    End Sub
    ''' <summary>
    ''' Objects are removed from or loaded into the viewer directly before the refresh.
    ''' </summary>
    Public Sub ToggleShowObjects()
        If BELVETECVisLocalMVSettings.ShowObjects = True Then
            BELVETECVisLocalMVSettings.ShowObjects = False
            AJEBclsVisObjects.removeALLObjectsfromViewer(Me.eyeVisualisation)
            Refresh(False)
        Else
            BELVETECVisLocalMVSettings.ShowObjects = True
            AJEBclsVisObjects.LoadObjects(Me.eyeVisualisation)
            Refresh(False)
        End If
        SetRibbonObjectStatus()
    End Sub
    ''' <summary>
    ''' Here the ribbon is updated before the refresh, whereas the other toggles refresh first.
    ''' </summary>
    Public Sub ToggleShowLabels()
        If BELVETECVisLocalMVSettings.ShowLabels = True Then
            BELVETECVisLocalMVSettings.ShowLabels = False
            AJEBclsVisLabels.RemoveUserLabels()
        Else
            BELVETECVisLocalMVSettings.ShowLabels = True
            AJEBclsVisLabels.LoadList()
        End If
        SetRibbonLabelStatus()

        Refresh(False)
    End Sub
    ''' <summary>
    ''' Does nothing while a drive is already running. Every reading and the drive setup sit inside
    ''' one Try with an empty Catch, so a non-numeric ribbon value or a failed setup silently leaves
    ''' the drive unstarted.
    ''' </summary>
    Public Sub ShowDriveChainage()
        Dim H As Integer
        Dim dPosStart As Integer
        Dim tbDriveRoute As String
        Dim dPos As Double
        Dim rpdLast As Double
        Dim Wpd As Double
        Dim interval As Double
        Dim speed As Double
        Dim AccDec As Double
        Dim rpd As Double
        Dim bRepeat As Boolean
        Dim bStart As Boolean
        Dim H2 As Integer
        Dim rpdMin As Double
        Dim indMin As Integer
        Dim dist As Double

        If Me.DriveRunning = False Then
            Try
                Dim bn As RibbonComboBox
                Dim bt As RibbonTextBox
                Dim bc As RibbonCheckBox
                For H = 0 To Me.Ribbon1.Tabs.Count - 1
                    ' Items 0 to 7 give route, start chainage, speed and the other drive values,
                    ' and items 9 and 10 are the repeat and start check boxes; item 8 is not read.
                    ' Text is converted implicitly to Double.
                    If Me.Ribbon1.Tabs(H).Value = "Drive" Then
                        bn = Me.Ribbon1.Tabs(H).Panels(0).Items(0)
                        tbDriveRoute = bn.TextBoxText
                        bt = Me.Ribbon1.Tabs(H).Panels(0).Items(1)
                        dPos = bt.TextBoxText
                        bt = Me.Ribbon1.Tabs(H).Panels(0).Items(2)
                        speed = bt.TextBoxText
                        bt = Me.Ribbon1.Tabs(H).Panels(0).Items(3)
                        Wpd = bt.TextBoxText
                        bt = Me.Ribbon1.Tabs(H).Panels(0).Items(4)
                        interval = bt.TextBoxText
                        bt = Me.Ribbon1.Tabs(H).Panels(0).Items(5)
                        AccDec = bt.TextBoxText
                        bt = Me.Ribbon1.Tabs(H).Panels(0).Items(6)
                        rpdLast = bt.TextBoxText
                        bt = Me.Ribbon1.Tabs(H).Panels(0).Items(7)
                        rpd = bt.TextBoxText
                        bc = Me.Ribbon1.Tabs(H).Panels(0).Items(9)
                        bRepeat = bc.Checked
                        bc = Me.Ribbon1.Tabs(H).Panels(0).Items(10)
                        bStart = bc.Checked
                    End If
                Next H

                Dim nInterval As Double
                ' Worked value: a speed of 72 gives 72 × 0.27777 / 20 = 0.99997, which is passed
                ' to AJEBclsDrive in place of the raw speed.
                nInterval = speed * 0.27777 / 20


                dPosStart = 50
                myDrive = New AJEBclsDrive(tbDriveRoute, dPos, nInterval, Wpd, interval, AccDec, rpdLast, rpd, bRepeat, bStart, Me.eyeVisualisation)
                ' With repeat on, the drive's chainage is set to the start value typed into the
                ' ribbon.
                If bRepeat = True And Me.DriveRunning = False Then
                    myDrive.Chainage = dPos
                End If

                ' Finds the chainage index entry nearest the start position. Only entries within
                ' 1000 of dPos can win; if none are, the index stays 0. Example: dPos 250 with
                ' entries 0, 100, 200, 300 gives distances 250, 150, 50, 50, and because the test
                ' is strict the first 50 is kept, so index 2 (chainage 200) is chosen.
                rpdMin = 1000
                indMin = 0
                For H2 = 0 To Me.myDrive.ChainageIndex.Count - 1
                    dist = dPos - Me.myDrive.ChainageIndex(H2)
                    If Math.Abs(dist) < rpdMin Then
                        rpdMin = Math.Abs(dist)
                        indMin = H2
                    End If
                Next H2
                ' The index must be set before UpdateDrive so the first view is drawn at the
                ' nearest station.
                Me.myDrive.Index = indMin
                myDrive.UpdateDrive(Me.eyeVisualisation)
            Catch ex As Exception

            End Try
        End If

    End Sub


#End Region


    ''' <summary>
    ''' Opens the triangle material dialog for the point SelX, SelY and refreshes the view
    ''' afterwards when auto-update is on. Any exception is swallowed, so a failure simply shows
    ''' nothing.
    ''' </summary>
    Private Sub AssignMaterialGroupTriangle()

        Dim ff As New AJEBfrmVisAssignTriangleMaterial
        Dim tr1 As String
        Dim tr2 As String
        Dim tr3 As String
        Try

            Dim designSurfaceName As String
            designSurfaceName = BELVETECUtilities.returnDesignSurface(SelX, SelY)
            ' When no design surface is found at the point, the primary surface is used instead,
            ' and its name is kept for the model-style lookup below.
            If designSurfaceName = "" Then
                B.surfno = ardLibraries.modPublics.zdat.mysurface.findSurface(BELVETECVisLocalMVSettings.primarySurface.SurfaceName)
                designSurfaceName = BELVETECVisLocalMVSettings.primarySurface.SurfaceName
            Else
                B.surfno = ardLibraries.modPublics.zdat.mysurface.findSurface(designSurfaceName)
            End If
            ' tr1, tr2 and tr3 are filled in by this call and then used both for the lookup and
            ' for the dialog title.
            B.returnTriangleCodes(SelX, SelY, tr1, tr2, tr3)

            Dim modelStyleName As String
            modelStyleName = BELVETECUtilities.returnAssignedModelStyle(designSurfaceName)

            Dim materialGroupName As String


            materialGroupName = AJEBclsModelStyle.returnMaterialGroup(modelStyleName, tr1, tr2, tr3)
            ' A code combination with no material group is appended to the model style as "NONE",
            ' so the dialog always opens with a group and later lookups find the entry.
            If materialGroupName = "" Then
                AJEBclsModelStyle.AppendCodeCombo(modelStyleName, tr1, tr2, tr3, "NONE")
                materialGroupName = "NONE"
            End If

            ff.Text = ff.Text & " - (" & tr1 & "," & tr2 & "," & tr3 & ")"
            ff.Init(modelStyleName, materialGroupName, tr1, tr2, tr3, designSurfaceName)



            ' The dialog is shown modally through the AutoCAD application, so execution waits here
            ' until it closes.
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(ff)
            If ff.cancelled = False Then
                If BELVETECVisLocalMVSettings.AutoUpdate = True Then
                    Dim bChanged As Boolean
                    bChanged = False
                    ' Fast refresh is forced on just for this refresh; if it had to be switched
                    ' on, it is switched off again and the settings file is rewritten, leaving the
                    ' stored setting as it was.
                    If BELVETECVisLocalMVSettings.fastRefresh = False Then
                        BELVETECVisLocalMVSettings.fastRefresh = True
                        bChanged = True
                    End If
                    Refresh(False)
                    If bChanged = True Then
                        BELVETECVisLocalMVSettings.fastRefresh = False
                        BELVETECVisLocalMVSettings.write(BELVETECVisualisation.RefreshFilePath)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        AssignMaterialGroupTriangle()
    End Sub


#Region "DisplayStyles"
    ''' <summary>
    ''' Each display style sets the viewport mode, refreshes and records a VisualStyle code before
    ''' saving: Rendered 1, ShadedEdges 2, Shaded 3, Wireframe 4, RenderedEdges 5. Changing these
    ''' codes affects what the saved refresh settings hold.
    ''' </summary>
    Public Sub SetWireframe()
        Me.eyeVisualisation.ActiveViewport.DisplayMode = displayType.Wireframe
        Me.eyeVisualisation.Refresh
        BELVETECVisLocalMVSettings.VisualStyle = 4
        BELVETECVisualisation.SaveRefreshSettings(BELVETECVisualisation.RefreshFilePath, Ribbon1)
    End Sub
    Public Sub SetShaded()
        ' Plain shaded mode turns off internal wires and edges, which SetShadedEdges turns on.
        Me.eyeVisualisation.ActiveViewport.DisplayMode = displayType.Shaded
        Me.eyeVisualisation.Shaded.ShowInternalWires = False
        Me.eyeVisualisation.Shaded.ShowEdges = False

        Me.eyeVisualisation.Refresh
        BELVETECVisLocalMVSettings.VisualStyle = 3
        BELVETECVisualisation.SaveRefreshSettings(BELVETECVisualisation.RefreshFilePath, Ribbon1)

    End Sub
    Public Sub SetRenderedEdges()
        ' Rendered with edges differs from SetRendered only in the two wire flags and the code 5.
        Me.eyeVisualisation.ActiveViewport.DisplayMode = displayType.Rendered
        Me.eyeVisualisation.Rendered.ShowInternalWires = True
        Me.eyeVisualisation.Rendered.ShowEdges = True
        Me.eyeVisualisation.Refresh
        BELVETECVisLocalMVSettings.VisualStyle = 5
        BELVETECVisualisation.SaveRefreshSettings(BELVETECVisualisation.RefreshFilePath, Ribbon1)

    End Sub
    Public Sub SetRendered()
        Me.eyeVisualisation.ActiveViewport.DisplayMode = displayType.Rendered
        Me.eyeVisualisation.Rendered.ShowInternalWires = False
        Me.eyeVisualisation.Rendered.ShowEdges = False
        Me.eyeVisualisation.Refresh
        BELVETECVisLocalMVSettings.VisualStyle = 1
        BELVETECVisualisation.SaveRefreshSettings(BELVETECVisualisation.RefreshFilePath, Ribbon1)

    End Sub
    Public Sub SetShadedEdges()
        Me.eyeVisualisation.ActiveViewport.DisplayMode = displayType.Shaded
        Me.eyeVisualisation.Shaded.ShowInternalWires = True
        Me.eyeVisualisation.Shaded.ShowEdges = True


        Me.eyeVisualisation.Refresh
        BELVETECVisLocalMVSettings.VisualStyle = 2
        BELVETECVisualisation.SaveRefreshSettings(BELVETECVisualisation.RefreshFilePath, Ribbon1)

    End Sub

    ''' <summary>
    ''' Settings are saved only when Loading is False, so ribbon changes made while settings are
    ''' being loaded are not written back.
    ''' </summary>
    Public Sub AutoUpdate()
        If BELVETECVisualisation.Loading = False Then
            BELVETECVisualisation.SaveRefreshSettings(BELVETECVisualisation.RefreshFilePath, Ribbon1)
        End If

    End Sub
    ''' <summary>
    ''' Saves the settings, refreshes the model, then zooms to fit. An EyeshotException from ZoomFit
    ''' is ignored so the Update and Refresh below still run. Nothing happens while loading.
    ''' </summary>
    Public Sub Exaggeration()

        If BELVETECVisualisation.Loading = False Then


            BELVETECVisualisation.SaveRefreshSettings(BELVETECVisualisation.RefreshFilePath, Ribbon1)

            Refresh(False)

            Try
                Me.eyeVisualisation.ZoomFit()
            Catch ex As devDept.EyeshotException

            End Try
            Me.eyeVisualisation.Update
            Me.eyeVisualisation.Refresh
        End If
    End Sub
    ''' <summary>
    ''' The CAD list is read first, and existing CAD entities are unloaded before loading, so
    ''' reloading does not leave the previous set in the viewer.
    ''' </summary>
    Public Sub loadCADFiles()
        BELVETECVisCADManager.read()
        BELVETECVisCADManager.unLoad(Me.eyeVisualisation)
        BELVETECVisCADManager.load(Me.eyeVisualisation)
    End Sub
    ''' <summary>
    ''' Removes the loaded CAD entities from the viewer and refreshes without rereading the CAD
    ''' list.
    ''' </summary>
    Public Sub unloadCAD()
        BELVETECVisCADManager.unLoad(Me.eyeVisualisation)
        Refresh(False)
    End Sub

#End Region


End Class
