' Drives a model viewer form that loads, resets and shows a 3D model, and sends the user to
' design, report and export dialogs. LoadModelViewer is the entry point: it applies display
' settings, then either restores the viewer from a saved settings file or builds and saves default
' settings, clearing shared state with Reset before the model is refreshed. Mouse movement over
' the viewport updates a coordinate readout and restarts a hover timer, and tooltipTimer_Tick then
' shows a shared tooltip form. Menu handlers pass the selected string, chainage and offset to
' cross-section design forms, and startAnimation chooses between a frame-capture timer and the
' viewport's own animation loop.
Imports Autodesk.AutoCAD.ApplicationServices
Imports devDept.Eyeshot
Imports ardLibraries
Imports devDept.Graphics
Imports System.Drawing.Drawing2D
Imports devDept.Eyeshot.Entities
Imports TriangleNet.Data
Imports LANTERIX.SurfaceCreation
Imports System.Drawing
Imports NetTopologySuite.IO
Imports clsCommonRoutines
Imports Autodesk.AutoCAD.Ribbon
Imports System.IO
Imports devDept.Geometry
Imports devDept.Serialization
Imports ardLibraries.AJEBDesignDataEnums
Imports LANTERIXApi

Partial Public Class AJEBfrmVisualisation
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the viewer to an empty state by clearing the shared lists held by the label, object,
    ''' tree, line marking, paste surface, pipe, CAD and survey managers. Some managers are re-read
    ''' rather than only cleared: paste surfaces, the profile and section analysis and the surface
    ''' analysis. The viewport's entities and materials are cleared last, after resetSettings.
    ''' </summary>
    Private Sub Reset()
        Try

            ' The saved viewer state always lives in the data folder under a fixed file name;
            ' LoadModelViewer and the error handler read and write this same path.
            RefreshFilePath = zdat.filePaths.datafolder & "modelViewer.dat"

            RunLocally = False
            XTransform = -9999
            YTransform = 0
            AJEBclsVisLabels.LabelList.Clear()
            AJEBclsVisObjects.ObjectList.Clear()
            AJEBclsVisTrees.TreeList.Clear()
            AJEBclsVisTrees.TreeEntities.Clear()
            BELVETECVisLinemarking.LineMarkingLayers.Clear()
            BELVETECVisLinemarking.LineMarkingRanges.Clear()
            BELVETECVisMarkingOverrideManager.markingOverridesList.Clear()
            BELVETECPasteSurfaceManager.pasteSurfacesList.Clear()
            BELVETECPasteSurfaceManager.read()
            BELVETECPipePitManager.labelList.Clear()
            BELVETECPipePitManager.meshToBeAdded.Clear()
            AJEBclsModelStyle.MaterialGroups.Clear()
            AJEBclsModelStyle.MaterialGroupDic.Clear()
            BELVETECVisPointCloud.reset()
            BELVETECVisCADManager.cadList.Clear()
            BELVETECVisualisation.profileAndSectionAnalysis = BELVETECProfileAndSectionAnalysis.Read()
            BELVETECSurfaceAnalysisManager.Read()

            ' Nested so that a failure clearing sight tables or lane lines does not stop the block
            ' library, CAD output and later clears below.
            Try
                AJEBsightTableManager.sightTables.Clear()
                BELVETECVisLinemarking.laneLines.Clear()
            Catch ex As Exception

            End Try
            AJEBclsVisObjects.blockLibrary.Clear()
            AJEBCADUtilities.CADEntities.Clear()
            AJEBCADUtilities.LineMarkingOutput.Clear()
            AJEBCADUtilities.ObjectOutput.Clear()

            BELVETECVisLocalMVSettings.RunLocally = False

            BELVETECPointToObjectMVManager.pointToObjectList.Clear()
            BELVETECPointToObjectMVManager.objectsToCreate.Clear()

            BELVETECModelViewerSurvey.labelList.Clear()

            resetSettings()
            Me.eyeVisualisation.Entities.Clear()
            Me.eyeVisualisation.Materials.Clear()

        Catch ex As Exception

        End Try
    End Sub

    Public Sub exportIFC()
        ' With B-rep display on, the B-rep model is unloaded and read again, so the export dialog
        ' starts from freshly read data.
        If BRepDisplay.ShowBRep Then
            UnloadBrepModel()
            ReadBRep()
        End If

        Dim ifcExportForm As New AJEBfrmIFCExport
        Application.ShowModalDialog(ifcExportForm)

    End Sub

    Public Sub OutputCombinedSurfaceRibbon()
        Dim f As New AJEBfrmPasteSurfaces
        Application.ShowModelessDialog(f)
    End Sub
    Public Sub OutputCombinedSurface(showDialog As Boolean, surfaceName As String)

    End Sub

    ''' <summary>
    ''' Applies the stored display settings to the active viewport. It is called from
    ''' LoadModelViewer before any model data is loaded.
    ''' </summary>
    Private Sub LoadDisplaySettings()

        BELVETECVisSettings.LoadSettings()

        ' The hover delay before a tooltip appears is HoverTime in milliseconds; the timer is
        ' restarted by each mouse move that changes the coordinate.
        tooltipTimer.Interval = HoverTime
        If BELVETECVisSettings.BackgroundColour Then
            ' Builds a top-to-bottom gradient from the stored RGB components, for example
            ' 255,255,255 over 0,0,0 gives white fading to black.
            eyeVisualisation.ActiveViewport.Background.TopColor = Color.FromArgb(BackTopR, BackTopG, BackTopB)
            eyeVisualisation.ActiveViewport.Background.BottomColor = Color.FromArgb(BackBottomR, BackBottomG, BackBottomB)
        End If
        ' The image is used only when the setting is on and the file exists; if loading fails, the
        ' exception is caught and the background set above stays.
        If BELVETECVisSettings.BackgroundImage And File.Exists(BackgroundImageFilePath) Then
            Try
                eyeVisualisation.ActiveViewport.Background.Image = Image.FromFile(BackgroundImageFilePath)
                eyeVisualisation.ActiveViewport.Background.StyleMode = backgroundStyleType.Image
                eyeVisualisation.CompileUserInterfaceElements()
            Catch ex As Exception

            End Try

        End If

        Try
            eyeVisualisation.ForceHardwareAcceleration = True
        Catch ex As Exception

        End Try

        ' These three settings only hide elements; nothing in this method makes a hidden toolbar,
        ' icon or view cube visible again.
        If Not (ShowToolbar) Then
            eyeVisualisation.ActiveViewport.ToolBar.Visible = False
        End If
        If Not (ShowCoordIcon) Then
            eyeVisualisation.ActiveViewport.CoordinateSystemIcon.Visible = False
        End If
        If Not (ShowViewCube) Then
            eyeVisualisation.ActiveViewport.ViewCubeIcon.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Opens the viewer. When the saved settings file exists, its settings are read, temporary CAD
    ''' files are deleted and shared state is reset before the model is refreshed. Otherwise
    ''' defaults are created and written to that file, so the next load takes the first branch.
    ''' </summary>
    Public Sub LoadModelViewer(ShowToggleDisplay As Boolean)

        ' Scales the status strip controls for the screen DPI before anything else is shown.
        AJEBDPIScaling.RescaleToolStripControls(Me.StatusStrip1)
        RefreshFilePath = zdat.filePaths.datafolder & "modelViewer.dat"
        InitRibbon(Me.Ribbon1, Me)

        BELVETECTimers.init()
        LoadDisplaySettings()
        FirstTimeLoad = True
        ' The saved file decides between restoring a previous session and starting a new one.
        If File.Exists(RefreshFilePath) Then

            BELVETECVisLocalMVSettings.read(RefreshFilePath)
            deleteTempCADFiles()
            Reset()

            ' When RunLocally is set, styles, textures, defaults and label styles are read from
            ' the Visualisation folder under the data folder.
            If RunLocally Then
                Me.ToolStripStatusLabel1.Text = "All data loaded locally."
                AJEBclsModelStyle.MaterialGroupsPath = zdat.filePaths.datafolder & "Visualisation\MaterialGroups.xml"
                AJEBclsModelStyle.StylesPath = zdat.filePaths.datafolder & "Visualisation\Styles\"
                AJEBclsModelStyle.TexturesPath = zdat.filePaths.datafolder & "Visualisation/Textures/"
                AJEBclsModelStyle.DefaultsPath = zdat.filePaths.datafolder & "Visualisation\"
                AJEBclsVisLabels.LabelStylePath = zdat.filePaths.datafolder & "Visualisation\Label Styles\"

            End If

            ' A status still reading "Computing" is treated as a sign that the last update did not
            ' finish. The user is warned and shown the display dialog so the surface settings can
            ' be changed before the refresh runs.
            If BELVETECVisLocalMVSettings.status = "Computing" Then

                MsgBox("Model Viewer has detected a problem when last updating the model. Please review the surface display settings." & vbNewLine & vbNewLine & "Note: This issue might be occurring due to how some surfaces are trimming the Base Surface", MsgBoxStyle.Information, "Model Viewer")
                Dim f As New AJEBfrmVisToggleDisplay
                f.Init(True)
                Application.ShowModalDialog(f)
                Refresh(False)
            Else
                apply3DDisplaySettings()
                Refresh(False)
            End If
        Else
            Reset()
            Dim f As New AJEBfrmVisToggleDisplay

            ' ShowToggleDisplay chooses between asking the user for the first settings and taking
            ' the public defaults without a dialog.
            If ShowToggleDisplay = True Then
                f.Init(True)
                Application.ShowModalDialog(f)

            Else

                f.LoadPublicSettings()

                setupDefaultLighting()
                ' Saving here creates the settings file, so a later LoadModelViewer call goes down
                ' the restore branch.
                BELVETECVisToggleDisplay.Save(f, RefreshFilePath)
            End If

            Refresh(False)
        End If

    End Sub

    ''' <summary>
    ''' Sets up the viewport when the form loads: turntable rotation, hidden origin symbol and first
    ''' grid, and box selection as the default action.
    ''' </summary>
    Private Sub AJEBfrmVisualisation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        eyeVisualisation.ActiveViewport.Rotate.RotationMode = rotationType.Turntable
        eyeVisualisation.ActiveViewport.OriginSymbol.Visible = False
        eyeVisualisation.ActiveViewport.Grids(0).Visible = False
        eyeVisualisation.ActionMode = devDept.Eyeshot.actionType.SelectByBox
        ' The delete, copy and paste shortcuts are turned off, so those keys do not edit viewport
        ' entities.
        eyeVisualisation.ShortcutKeys.DeleteSelection = Keys.None

        eyeVisualisation.ShortcutKeys.CopySelection = Keys.None
        eyeVisualisation.ShortcutKeys.PasteSelection = Keys.None

        eyeVisualisation.Rendered.PlanarReflections = False
        eyeVisualisation.Wireframe.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.None
        eyeVisualisation.Shaded.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.None
        eyeVisualisation.Rendered.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.None
        ' A rotation step of 0 is passed to the object manipulator.
        eyeVisualisation.ObjectManipulator.RotationStep = 0

    End Sub

    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        openVolumeReport(SelAlignmentName)
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        openCrossSectionViewer(SelAlignmentName, SelChainage)
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        openDesignDataForm(SelAlignmentName)
    End Sub

    ''' <summary>
    ''' After telling the user to reopen the viewer, turns large model mode off and writes the
    ''' settings file, so the next load starts with that mode off.
    ''' </summary>
    Private Sub eyeVisualisation_ErrorOccurred(sender As Object, args As devDept.Eyeshot.Control.Workspace.ErrorOccurredEventArgs) Handles eyeVisualisation.ErrorOccurred
        Dim answer = MsgBox("An error has occurred in Model Viewer. Please close & re-open Model Viewer", MsgBoxStyle.Critical, "Model Viewer")

        BELVETECVisLocalMVSettings.largeModelMode = False
        BELVETECVisLocalMVSettings.write(RefreshFilePath)
    End Sub

    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        openLongSectionPlot(SelAlignmentName)
    End Sub

    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        openCrossSectionPlot(SelAlignmentName)
    End Sub

    Public Sub PointCloudSetup()
        Dim f As New AJEBfrmVisToggleDisplay
        f.Init(False)
        ' Tab index 3 makes the display dialog open on that tab instead of the first one.
        f.TabControl1.SelectedIndex = 3
        Application.ShowModalDialog(f)
    End Sub

    Public Sub CreateSurface_fromPointCloud()
        If Not (currentPointCloud Is Nothing) Then

            ' Builds a terrain from the current cloud's points under the configured ground surface
            ' name; nothing happens when no cloud is loaded.
            buildTerrainFromPointCloud(BELVETECVisPointCloud.groundSurfaceName, currentPointCloud.PointArray, True)
        End If
    End Sub

    Private Sub eyeVisualisation_SelectionChanged(sender As Object, e As EventArgs) Handles eyeVisualisation.SelectionChanged
        Dim mfp As MyFastPointCloud

        ' Regenerates and redraws the viewport whenever any point cloud entity is present.
        If GetSelectedPointCloud(mfp) Then
            eyeVisualisation.Entities.Regen()
            eyeVisualisation.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Scans the viewport entities in order and returns the first MyFastPointCloud found through
    ''' mfp, with True. The selection state of the entity is not checked. When none is found, mfp is
    ''' set to Nothing and False is returned, so callers must test the result before using mfp.
    ''' </summary>
    Private Function GetSelectedPointCloud(ByRef mfp As MyFastPointCloud) As Boolean
        For Each e As Entity In eyeVisualisation.Entities
            If TypeOf (e) Is MyFastPointCloud Then
                mfp = e
                Return True
            End If
        Next

        mfp = Nothing
        Return False
    End Function

    Public Sub SelectPointCloud()
        ' Switches the viewport to polygon selection of visible entities; Escape in the KeyUp
        ' handler returns it to box selection.
        eyeVisualisation.ActionMode = actionType.SelectVisibleByPolygon
    End Sub

    Public Sub LineMarkingReport()
        Dim f As New AJEBfrmVisLMReport
        Application.ShowModalDialog(f)
    End Sub

    Public Sub ObjectReport()
        Dim f As New AJEBfrmVisObjectReport
        Application.ShowModalDialog(f)
    End Sub

    Public Sub MaterialsReport()
        Dim f As New AJEBfrmVisMaterialReport
        Application.ShowModalDialog(f)
    End Sub

    Public Sub DeletePointCloud()
        Dim mfp As MyFastPointCloud

        If GetSelectedPointCloud(mfp) Then
            ' Deletes points from the cloud returned by GetSelectedPointCloud, then regenerates so
            ' the change is drawn.
            mfp.DeletePoints()
            eyeVisualisation.Entities.Regen()
            eyeVisualisation.Invalidate()
        End If
    End Sub

    Private Sub ModelBuilderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ModelBuilderToolStripMenuItem.Click
        openModelBuilder()
    End Sub

    ''' <summary>
    ''' Converts the cursor to model coordinates, shows them in the status bar and drives the hover
    ''' tooltip. The checks below decide whether to update a shown tooltip, hide it, or restart the
    ''' hover timer.
    ''' </summary>
    Private Sub eyeVisualisation_MouseMove(sender As Object, e As MouseEventArgs) Handles eyeVisualisation.MouseMove
        Try

            Dim pt As Point3D = eyeVisualisation.ScreenToWorld(e.Location)

            ' The null check skips all updates when no world point is returned for the cursor
            ' position.
            If IsNothing(pt) = False Then
                ' Adds the stored transform offsets so the readout is in shifted coordinates, for
                ' example an XTransform of 1000 and a local X of 2.5 give 1002.5.
                pt.X = BELVETECVisLocalMVSettings.XTransform + pt.X
                pt.Y = BELVETECVisLocalMVSettings.YTransform + pt.Y

                Dim wpt As Drawing.Point

                ' The screen position, not the control position, is kept because the tooltip form
                ' is placed in screen coordinates.
                wpt = CType(sender, System.Windows.Forms.Control).PointToScreen(e.Location)

                controlMouseX = wpt.X

                controlMouseY = wpt.Y


                ' Compares formatted strings at two decimals, so moves of less than about 0.005
                ' count as no move. For example, X values of 100.001 and 100.004 both give
                ' "100.00", so the timer is stopped and nothing else changes.
                If FormatNumber(pt.X, 2) = FormatNumber(curMouseX, 2) And FormatNumber(pt.Y, 2) = FormatNumber(curMouseY, 2) Then
                    tooltipTimer.Enabled = False
                    Exit Sub
                End If


                curMouseX = pt.X
                curMouseY = pt.Y
                lblCoordinates.Text = "               " & FormatNumber(curMouseX, 3) & "," & FormatNumber(curMouseY, 3)

                ' While the tooltip is shown, each move to a new coordinate rebuilds its text and
                ' size and keeps it 10 pixels below and right of the cursor.
                If CustomToolTip.GlobalForm.Displayed Then
                    CustomToolTip.GlobalForm.CloseNextMove = True

                    Dim t As AJEBVisTooltip = New AJEBVisTooltip(curMouseX, curMouseY, ShowPrimarySurfaceElevation, ShowBaseSurfaceElevation, ShowAdditionalSurfacesElevation, ShowChainageOffset, ShowDesignCrossfall)
                    Try
                        With CustomToolTip.GlobalForm
                            .Label1.Text = t.displayText
                            ' The tooltip is sized to fit the measured text plus a margin: 10
                            ' pixels wider, and 6 pixels plus the tooltip's own extra height
                            ' taller.
                            .Width = CInt(CreateGraphics.MeasureString(.Label1.Text, .Font).Width) + 10
                            .Height = CInt(CreateGraphics.MeasureString(.Label1.Text, .Font).Height) + 6 + t.height


                            .Left = controlMouseX + 10
                            .Top = controlMouseY + 10
                        End With
                    Catch ex As Exception

                    End Try
                ElseIf CustomToolTip.GlobalForm.CloseNextMove Then
                    CustomToolTip.GlobalForm.Displayed = False
                    CustomToolTip.GlobalForm.CloseNextMove = False
                    CustomToolTip.GlobalForm.Visible = False
                Else
                    ' Turning the timer off and on again restarts its interval, so the tooltip
                    ' appears only after HoverTime milliseconds with no further coordinate change.
                    tooltipTimer.Enabled = False
                    tooltipTimer.Enabled = True

                End If


            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub tooltipTimer_Tick(sender As Object, e As EventArgs) Handles tooltipTimer.Tick
        Try
            ' This null check is needed because And in the next line evaluates both sides, so
            ' ActiveForm.Text would be read even when tooltips are off.
            If Form.ActiveForm Is Nothing Then Exit Sub
            ' Tooltips appear only when enabled, while no animation is running, and while the
            ' active form's title is "Model Viewer".
            If ShowTooltips And Form.ActiveForm.Text = "Model Viewer" And animating = False Then
                If CustomToolTip.GlobalForm.Visible Then
                Else
                    tooltipTimer.Enabled = False
                    Dim t As AJEBVisTooltip = New AJEBVisTooltip(curMouseX, curMouseY, ShowPrimarySurfaceElevation, ShowBaseSurfaceElevation, ShowAdditionalSurfacesElevation, ShowChainageOffset, ShowDesignCrossfall)
                    With CustomToolTip.GlobalForm
                        ' The form is shown with zero opacity; this method never raises it.
                        .Opacity = 0
                        .Left = controlMouseX + 10
                        .Top = controlMouseY + 10
                        .Label1.Text = t.displayText
                        .Width = CInt(CreateGraphics.MeasureString(.Label1.Text, .Font).Width) + 10
                        .Height = CInt(CreateGraphics.MeasureString(.Label1.Text, .Font).Height) + 6 + t.height

                        .Label1.Visible = True
                        .Visible = True

                        .Show()
                        .Displayed = True
                    End With
                    tooltipTimer.Enabled = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moving over the ribbon hides the tooltip and clears both flags, so the next viewport move
    ''' starts a new hover. A minimized ribbon is expanded as the mouse passes over it.
    ''' </summary>
    Private Sub Ribbon1_MouseMove(sender As Object, e As MouseEventArgs) Handles Ribbon1.MouseMove
        Try
            CustomToolTip.GlobalForm.Displayed = False
            CustomToolTip.GlobalForm.CloseNextMove = False
            CustomToolTip.GlobalForm.Visible = False

            If Ribbon1.Minimized = True Then Ribbon1.Minimized = False

        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        ' Both the license check and a valid selected string are required; "Not Found" is treated
        ' the same as an empty selection.
        If ZENRATORLicensingManager.IsValidLicense("|CRPZ") = False Then
            Exit Sub
        End If

        If SelString = "" Or SelString = "Not Found" Then Exit Sub

        ' Only one cross-section design form is kept. It is created when missing or disposed;
        ' otherwise the open form is moved to the new section. A newly created form is not
        ' disposed, so it also goes through updateSection.
        If BELVETECVisDesignData.xSectDesignForm Is Nothing Then
            BELVETECVisDesignData.xSectDesignForm = New AJEBfrmCrossSectionDesign(SelString, returnNearestChainage(SelAlignmentName, SelChainage))
        End If

        If BELVETECVisDesignData.xSectDesignForm.IsDisposed Then
            BELVETECVisDesignData.xSectDesignForm = New AJEBfrmCrossSectionDesign(SelString, returnNearestChainage(SelAlignmentName, SelChainage))
        Else
            BELVETECVisDesignData.xSectDesignForm.updateSection(SelString, returnNearestChainage(SelString, SelChainage))
        End If

        Application.ShowModelessDialog(BELVETECVisDesignData.xSectDesignForm)
        sectionDesignDataFormOpened = True
    End Sub

    ''' <summary>
    ''' Shared by the design data menu items: after the license and selection checks, the offset of
    ''' the picked point from the selected string is computed, and a new design form is opened
    ''' modelessly for the given operation at the nearest chainage.
    ''' </summary>
    Private Sub addDesignData(dataType As AJEBDesignData)
        If ZENRATORLicensingManager.IsValidLicense("|CRPZ") = False Then
            Exit Sub
        End If

        If SelString = "" Or SelString = "Not Found" Then Exit Sub
        ' SelX and SelY are the picked point; the offset is measured from the selected string.
        Dim offset As Double = returnOffset(SelString, SelX, SelY)

        Dim f As New AJEBfrmCrossSectionDesign(SelString, returnNearestChainage(SelString, SelChainage), offset, dataType)

        Application.ShowModelessDialog(f)
        sectionDesignDataFormOpened = True


    End Sub

    Private Sub InsertSectionToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles InsertSectionToolStripMenuItem1.Click

        addDesignData(AJEBDesignData.Add)

    End Sub

    Private Sub InsertSectionAndInterpolateLevelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertSectionAndInterpolateLevelToolStripMenuItem.Click

        addDesignData(AJEBDesignData.Add_LoadLevelSurrounding)


    End Sub

    Private Sub InsertSectionAndMatchToSurfaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertSectionAndMatchToSurfaceToolStripMenuItem.Click
        addDesignData(AJEBDesignData.Add_LoadLevelSurface)
    End Sub

    Private Sub DeleteSectionToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles DeleteSectionToolStripMenuItem1.Click

        addDesignData(AJEBDesignData.Delete)


    End Sub

    Private Sub DeleteSectionsBehindCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSectionsBehindCodeToolStripMenuItem.Click
        addDesignData(AJEBDesignData.Delete_BeforeCode)
    End Sub

    Private Sub DeleteSectionsConditionallyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSectionsConditionallyToolStripMenuItem.Click
        addDesignData(AJEBDesignData.Delete_Conditional)
    End Sub

    Private Sub MatchCodeToAlignmentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MatchCodeToAlignmentToolStripMenuItem.Click
        addDesignData(AJEBDesignData.Replace_LevelLine)
    End Sub

    Private Sub MatchCodeToStringToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MatchCodeToStringToolStripMenuItem.Click

        addDesignData(AJEBDesignData.Replace_ExistingString)

    End Sub

    Private Sub MatchCodeToSurfaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MatchCodeToSurfaceToolStripMenuItem.Click
        addDesignData(AJEBDesignData.Replace_Level)
    End Sub

    Private Sub MatchSectionSlopeToSurfaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MatchSectionSlopeToSurfaceToolStripMenuItem.Click

        addDesignData(AJEBDesignData.Replace_Slopeline)
    End Sub

    Private Sub VarySectionSlopeAndWidthToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VarySectionSlopeAndWidthToolStripMenuItem.Click

        addDesignData(AJEBDesignData.Vary)
    End Sub

    Private Sub CopyCodesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyCodesToolStripMenuItem.Click

        addDesignData(AJEBDesignData.Add_MatchCodes)
    End Sub

    Private Sub InsertSlopeBatterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertSlopeBatterToolStripMenuItem.Click

        addDesignData(AJEBDesignData.BatterSlope)
    End Sub

    Private Sub InsertFixedWidthBatterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertFixedWidthBatterToolStripMenuItem.Click

        addDesignData(AJEBDesignData.BatterFW)
    End Sub

    ''' <summary>
    ''' Escape cancels the current tool: box selection comes back, any object manipulation is
    ''' cancelled, the object, tree and selecting flags are cleared, and entities and point clouds
    ''' are unselected.
    ''' </summary>
    Private Sub AJEBfrmVisualisation_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Dim keyval = e.KeyValue
        If e.KeyValue = Keys.Escape Then
            eyeVisualisation.ActionMode = actionType.SelectByBox

            eyeVisualisation.ObjectManipulator.Cancel()
            AJEBclsVisObjects.ObjectSelectEdit = False
            AJEBclsVisTrees.TreeSelected = False
            SelectingObject = False
            UnselectAll(eyeVisualisation)
            BELVETECVisPointCloud.Unselect(eyeVisualisation)
            Me.ToolStripStatusLabel1.Text = ""
        End If

    End Sub

    Private Sub tsErrorsFound_Click(sender As Object, e As EventArgs) Handles tsErrorsFound.Click

        ' Joins the refresh log with a newline after every entry, for example entries "a" and "b"
        ' give "a", newline, "b", newline.
        Dim strLog As String = ""
        For Each s As String In refreshLog
            strLog = strLog & s & vbNewLine
        Next
        Clipboard.Clear()
        Clipboard.SetText(strLog)
        MsgBox("Log copied to clipboard" & vbNewLine & vbNewLine & strLog)

    End Sub

    Private Sub animationTimer_Tick(sender As Object, e As EventArgs) Handles animationTimer.Tick
        ' Skips a tick while the previous frame is still updating, so frame updates never overlap.
        If updatingFrame = False Then
            updateAnimationFrameObjects()
        End If

    End Sub

    Private Sub btnAnimate_Click(sender As Object, e As EventArgs) Handles btnAnimate.Click
        If animating Then
            Call stopAnimation()
        Else
            Call startAnimation(False)
        End If
    End Sub

    ''' <summary>
    ''' Starts animation only when an animated object exists; object positions are backed up first.
    ''' In recording mode the form timer drives frames at frameCaptureInterval; otherwise the
    ''' viewport's own animation loop runs, and eyeshotAnimationMode records which one was started.
    ''' </summary>
    Public Sub startAnimation(recordingMode As Boolean)
        Dim animationExists As Boolean = animatedObjectExists()
        If animationExists Then
            backupObjectPositions()
            blockRefCameraControlSet = False

            If visform.recordingVideo Then
                animationTimer.Interval = frameCaptureInterval
                animationTimer.Start()
                eyeshotAnimationMode = False
            Else
                ' The interval is 1000 divided by FrameRate, rounded by CInt, for example 25
                ' frames per second gives 40 ms and 30 gives 33 ms.
                eyeVisualisation.StartAnimation(CInt((1000 / FrameRate)))
                eyeshotAnimationMode = True
            End If

            animating = True

            ' recordingVideo is cleared once the animation mode has been chosen.
            recordingVideo = False

            Me.ToolStripStatusLabel1.Text = "Animation On."

        Else
            ' With no animated objects, no backup is made, no timer starts and animating stays
            ' unchanged.
            Me.ToolStripStatusLabel1.Text = "No animated objects found."
        End If
    End Sub
End Class
