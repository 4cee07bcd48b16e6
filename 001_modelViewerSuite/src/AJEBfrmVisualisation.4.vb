' Rebuilds the 3D model viewer from the model data file on the form's UI thread, and opens two
' dialogs inside the AutoCAD host. The refresh guards against re-entry, then loads the settings
' and managers once per data file. It builds the surfaces, displays them, and then takes one of
' two paths. The first load after a file change does a full build of objects, survey, pipes,
' labels, line marking and CAD output. Later refreshes redraw from data already loaded. Every
' phase has its own Try block, so a failure is logged in refreshLog and sets errorsFound while the
' remaining phases still run.
Imports LANTERIX.General
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Serialization
Imports devDept.Geometry
Imports System.Drawing
Imports System.Linq
Imports devDept.Graphics
Imports System.Collections.Generic
Imports System.Math
Imports System.IO
Imports LANTERIX.LANTERIX_Tools
Imports LANTERIX.LANTERIX_Tools._CADTools
Imports devDept.Eyeshot.Translators
Imports Multithreading

Partial Public Class AJEBfrmVisualisation
    Inherits Form

#Region "Subs"

    ''' <summary>
    ''' Runs the whole refresh. AutoUpdate is True when the call is automatic rather than requested
    ''' by the user. The shared flags refreshing and FirstTimeLoad, and the settings file, carry
    ''' state from one call to the next.
    ''' </summary>
    Public Sub Refresh(ByVal AutoUpdate As Boolean)
        ' Checked before marshalling, so a call that arrives while the form is closing never
        ' touches its controls.
        If formIsClosing = True Then Exit Sub
        If Me.InvokeRequired = True Then
            ' Re-enters this method on the UI thread. Control.Invoke blocks the calling thread
            ' until that run finishes.
            Me.Invoke(New Action(Sub() Refresh(AutoUpdate)))
        Else
            'subs
            Dim processVis As Boolean = True
            ' Status-bar percentage handed to loadVisSurface. Its value is computed before the
            ' surfaces are processed.
            Dim progress As Integer = 0
            ' Set only on the full-load path. It makes the view zoom to the rebuilt meshes after
            ' the refresh.
            Dim refreshZoomFit As Boolean = False
            ' Declared without an assignment, so it holds the Integer default of 0 when used at
            ' the surface-progress step.
            Dim currenterProgress As Integer
            'math
            Dim i As Integer

            ' Re-entry guard. It exits before refreshing is set and before the wait cursor is
            ' shown, so nothing needs undoing.
            If animating = True Or refreshing = True Then
                ToolStripStatusLabel1.Text = "Stop animation before refresh." : Exit Sub
            End If

            ' Initialisation phase. An exception here is logged and leaves processVis as it stood
            ' when the exception was thrown.
            Try
                ' Stays True until the end of the method, so a second call made meanwhile stops at
                ' the guard above.
                refreshing = True
                stopAnimation() '6.1.10
                ' Cleared on each refresh, so the log and errorsFound describe only this run.
                BELVETECVisLocalMVSettings.refreshLog.Clear()
                BELVETECVisLocalMVSettings.errorsFound = False
                tsErrorsFound.Visible = False
                Me.UpdateStatusBar(0, "Refreshing...")
                eyeVisualisation.UseWaitCursor = True

                ' The data file path is the data folder plus a fixed file name. Its existence
                ' decides whether any model processing happens.
                Dim filePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "modelViewer.dat"
                BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Refreshing model - " & filePath)


                If File.Exists(filePath) = True Then
                    ' A path different from the one last refreshed resets the viewer and forces
                    ' the full first-load sequence below.
                    If filePath <> BELVETECVisualisation.RefreshFilePath Then
                        BELVETECVisualisation.RefreshFilePath = filePath
                        FirstTimeLoad = True
                        Reset()
                    End If
                    ' Per-file initialisation. The refresh settings, material groups, styles and
                    ' every manager's data are read once here and reused by later display-only
                    ' refreshes. The block library is cleared before the CAD manager reads.
                    If FirstTimeLoad = True Then
                        BELVETECVisualisation.LoadRefreshSettings(BELVETECVisualisation.RefreshFilePath, Ribbon1) '6.6.2
                        AJEBclsModelStyle.LoadMaterialGroups(eyeVisualisation) '6.6
                        AJEBsightTableManager.loadSightStyles()
                        AJEBsightTableManager.read() 'load the surveyor sight table
                        BELVETECVisLaneStyleManager.read()
                        BELVETECVisMarkingOverrideManager.read()
                        BELVETECVisObjectGroupManager.read(True)
                        AJEBclsVisObjects.blockLibrary.Clear()
                        BELVETECVisCADManager.read()
                        BELVETECPointToObjectMVManager.read()
                        BELVETECLoftManager.Read()
                        AJEBBRepManager.Read()
                        BELVETECSurfaceAnalysisManager.Read()
                        BELVETECVisualisation.profileAndSectionAnalysis = BELVETECProfileAndSectionAnalysis.Read()
                        viewerSettings.read()
                    End If

                    ' An automatic refresh goes ahead only when the local settings allow
                    ' auto-update. A manual refresh always proceeds when the file exists.
                    If AutoUpdate = True Then
                        If BELVETECVisLocalMVSettings.AutoUpdate = False Then
                            processVis = False
                        End If
                    End If

                Else
                    ' With no data file, every build phase is skipped, but the closing steps still
                    ' clear refreshing and reset the cursor.
                    processVis = False
                End If

            Catch ex As Exception
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Error initialising refresh: " & ex.Message)
            End Try

            If processVis = True Then
                Try
                    ' The status is written to the settings file before any work starts. It is
                    ' overwritten with Complete only near the end, so a failure in the final block
                    ' before that write leaves the file saying Computing.
                    BELVETECVisLocalMVSettings.status = "Computing"
                    BELVETECVisLocalMVSettings.write(BELVETECVisualisation.RefreshFilePath)

                    '6.1.1
                    AJEBclsModelStyle.setUniqueCoding()
                    ' allMesh is emptied here and checked at the end. If it is still empty, the
                    ' zoom-fit is skipped.
                    allMesh.Clear()
                    BELVETECVisualisation.BoundarySegments.Clear()
                    BELVETECVisualisation.HolePoints.Clear()
                    BELVETECVisualisation.C3DSurfaceBoundaries.Clear()
                    ' Taken before the fast-refresh decision, because that decision depends on
                    ' whether a base surface is already in the viewer.
                    BaseSurfaceExistsinMV = BELVETECVisualisation.BaseSurfaceCreated(eyeVisualisation)

                    Dim processBaseSurface As Boolean = True
                    Dim printBaseSurface As Boolean = BELVETECVisLocalMVSettings.baseSurface.imageDrape

                    ' With both fast refresh and cache mode on, an existing base surface is kept.
                    ' For example, if the base surface is already present, processBaseSurface
                    ' becomes False, the base surface load below is skipped and no new Kato base
                    ' surface is made. If it is absent, the base surface is built as usual.
                    If BELVETECVisLocalMVSettings.fastRefresh = True And BELVETECVisLocalMVSettings.useCacheMode = True Then
                        BELVETECVisLocalMVSettings.refreshLog.Add("Note: Using 'Fast Refresh' and 'Cache Mode'")
                        Dim processDrapeImage As Boolean = True
                        processBaseSurface = False

                        If BaseSurfaceExistsinMV = False Then
                            processBaseSurface = True
                            processDrapeImage = False
                        End If
                        If BELVETECVisLocalMVSettings.useCacheMode = False Then
                            If processDrapeImage = True Then
                                If printBaseSurface = True Then
                                    Dim baseSurface As Mesh = BELVETECVisualisation.getBaseSurface(eyeVisualisation)
                                    BELVETECVisualisation.DrapeImage(baseSurface, eyeVisualisation, baseSurface)
                                End If

                            End If
                        End If
                    End If

                    ' The Kato manager's items are cleared on every refresh. Its base surface is
                    ' replaced only when the base surface is being processed this time.
                    If BELVETECVisLocalMVSettings.useKatoSurface = True Then
                        BELVETECVisLocalMVSettings.refreshLog.Add("Note: Using 'Kato' surface for trimming")
                        jalvotecSurfaceManager.items.Clear()
                        If processBaseSurface = True Then
                            ' iniitalise the kato surface manager
                            Dim useOpenGL As Boolean = False
                            ' useOpenGL is always the opposite of usePointMethod: the point method
                            ' runs without OpenGL, any other method with it.
                            If BELVETECVisLocalMVSettings.usePointMethod = True Then
                                useOpenGL = False
                            Else
                                useOpenGL = True
                            End If

                            Dim surfaceAnalysis As Boolean = False
                            ' Surface analysis is switched on only when the base surface style
                            ' string equals "Surface Analysis" exactly.
                            If BELVETECVisLocalMVSettings.baseSurface.Style = "Surface Analysis" Then
                                surfaceAnalysis = True
                            End If

                            ' The new Kato surface receives the boundary-hide setting, the OpenGL
                            ' choice and the analysis flag. Its analysis definition is then looked
                            ' up by the same surface name.
                            jalvotecSurfaceManager.baseSurface = New katoSurface(True, BELVETECVisLocalMVSettings.allBoundariesHide, useOpenGL, surfaceAnalysis)
                            jalvotecSurfaceManager.baseSurface.surfaceName = BELVETECVisLocalMVSettings.baseSurface.SurfaceName
                            If surfaceAnalysis = True Then
                                jalvotecSurfaceManager.baseSurface.surfaceAnalysis = BELVETECSurfaceAnalysisManager.GetSurfaceAnalysis(BELVETECVisLocalMVSettings.baseSurface.SurfaceName)
                            End If
                        End If

                    End If

                    ' Zeroes Area for the none group, and Area and Area3D for every material
                    ' group, before any surface is loaded in this refresh.
                    If BELVETECVisualisation.CalculateAreas = True Then
                        AJEBclsModelStyle.NoneMateralGroup.Area = 0
                        For Each materialGroup As BELVETECMaterialGroup In AJEBclsModelStyle.MaterialGroups
                            materialGroup.Area = 0
                            materialGroup.Area3D = 0
                        Next
                    End If

                    ' Counts the primary surface, the base surface and each additional surface.
                    ' For example, three additional surfaces give 5.
                    Dim numberOfSurfaces As Integer = BELVETECVisLocalMVSettings.additionalSurfaces.Count + 2


                    'process surfaces
                    progress = currenterProgress / numberOfSurfaces * 80

                    ' The primary surface is loaded with False, the additional surfaces with True.
                    ' All of them share the progress value computed above.
                    loadVisSurface(BELVETECVisLocalMVSettings.primarySurface, progress, False)

                    '6.0.3
                    For Each additionalSurface As VisSurface In BELVETECVisLocalMVSettings.additionalSurfaces
                        loadVisSurface(additionalSurface, progress, True)
                    Next

                    ' The base surface is loaded last, with a fixed progress of 70, and only when
                    ' the fast-refresh check kept processBaseSurface True.
                    If processBaseSurface = True Then loadVisSurface(BELVETECVisLocalMVSettings.baseSurface, 70, False)


                Catch ex As Exception
                    BELVETECVisLocalMVSettings.errorsFound = True
                    BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Error building surfaces: " & ex.Message)
                End Try


                ' The display update has its own handler, so it still runs after a
                ' surface-building error.
                Try
                    UpdateStatusBar(50, "Displaying...")
                    UpdateDisplay()

                Catch ex As Exception
                    BELVETECVisLocalMVSettings.errorsFound = True
                    BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Error updating display: " & ex.Message)
                End Try


                Try
                    'process models
                    If FirstTimeLoad = True Then

                        ' Zoom-fit is requested only on a full load, so later refreshes keep the
                        ' user's current view.
                        refreshZoomFit = True
                        'display model type compbox on teh ribbon
                        SetRibbonLabelStatus()
                        ' Each ribbon section is set from the freshly loaded settings before the
                        ' content it controls is built.
                        SetRibbonObjectStatus()
                        SetRibbonTreeStatus()
                        SetRibbonLineMarkingtatus()
                        SetRibbonExtrusionsStatus()
                        SetRibbonLoftsStatus()
                        '6.5.8

                        BELVETECSolidsModelViewer.SetBRepRibbon()
                        BELVETECModelViewerSurvey.updateToRibbon()

                        ' Model strings and the profile and section analyses are drawn on both
                        ' paths. Each analysis is controlled by its own flag in the analysis
                        ' settings.
                        If BELVETECVisLocalMVSettings.showModelStrings = True Then
                            BELVETECVisualisation.showModelStrings(eyeVisualisation, BELVETECVisLocalMVSettings.modelStringsName, BELVETECVisLocalMVSettings.modelLineWeight)
                        End If

                        If BELVETECVisualisation.profileAndSectionAnalysis.UseVerticalProfileAnalysis = True Then BELVETECVisualisation.ShowVerticalGradingAnalysis(eyeVisualisation)
                        If BELVETECVisualisation.profileAndSectionAnalysis.UseCrossSectionAnalysis = True Then BELVETECVisualisation.ShowCrossSectionAnalysis(eyeVisualisation)

                        ' On a full load, objects are loaded from scratch. The display-only path
                        ' instead adds objects from the point group and updates their positions.
                        If BELVETECVisLocalMVSettings.ShowObjects = True Then
                            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Updating objects...")
                            UpdateStatusBar(65, "Loading objects...")
                            AJEBclsVisObjects.LoadObjects(eyeVisualisation)


                        End If
                        ' On a full load, cut-outs are loaded only when shown. Nothing removes
                        ' them when hidden; the display-only path deletes them in that case.
                        If BELVETECVisLocalMVSettings.ShowTrees = True Then
                            Me.UpdateStatusBar(70, "Creating cut-outs...")
                            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Updating cut-outs...")
                            AJEBclsVisTrees.LoadList(eyeVisualisation) '6.2
                        End If

                        'survey
                        If BELVETECVisLocalMVSettings.surveyPointGroup <> "" Then
                            Me.UpdateStatusBar(72, "Loading survey...") 'flag

                            ' The point group is looked up by name. If it is not found, the whole
                            ' survey block is skipped, including the removal of point-group
                            ' objects. If only the label style is missing, labels are skipped but
                            ' the label list is still cleared.
                            Dim surveyPointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(BELVETECVisLocalMVSettings.surveyPointGroup)
                            Dim labelStyle As BELVETECVisLabelStyle = BELVETECVisLabelStyle.returnStyle(BELVETECVisLocalMVSettings.surveyPointLabelStyle)
                            If Not surveyPointGroup Is Nothing Then
                                If BELVETECVisLocalMVSettings.showSurveyLines = True Then
                                    BELVETECModelViewerSurvey.showSurveyLines(eyeVisualisation, surveyPointGroup)
                                End If
                                'refresh label status...

                                BELVETECModelViewerSurvey.labelList.Clear()
                                If BELVETECVisLocalMVSettings.showSurveyPointLabels = True And Not labelStyle Is Nothing Then
                                    BELVETECModelViewerSurvey.showSurveyPointLabels(surveyPointGroup, labelStyle, BELVETECVisLocalMVSettings.showSurveyPointLabels_pn, BELVETECVisLocalMVSettings.showSurveyPointLabels_elevation, BELVETECVisLocalMVSettings.showSurveyPointLabels_code)
                                End If

                                If BELVETECVisLocalMVSettings.showSurveyPointObjects = True Then
                                    Dim objectSize As Double
                                    ' Maps the size setting to an object size: small 0.05,
                                    ' standard 0.1, large 0.25. Any other value leaves objectSize
                                    ' at its default of 0.
                                    Select Case BELVETECVisLocalMVSettings.surveyPointSize
                                        Case BELVETECEnums.surveyPointSize.small
                                            objectSize = 0.05
                                        Case BELVETECEnums.surveyPointSize.standard
                                            objectSize = 0.1
                                        Case BELVETECEnums.surveyPointSize.large
                                            objectSize = 0.25
                                    End Select
                                    BELVETECModelViewerSurvey.showPointObjects(eyeVisualisation, surveyPointGroup, objectSize, Color.Orange)
                                End If

                                ' Objects tied to survey points are added or updated, objects from
                                ' the point group are added, and positions are recomputed, in that
                                ' order. Turning the option off removes all such objects.
                                If BELVETECVisLocalMVSettings.showPointGroupObjects = True Then
                                    BELVETECPointToObjectMVManager.addUpdateObjects(eyeVisualisation, surveyPointGroup)
                                    BELVETECPointToObjectMVManager.addObjectsFromPointGroup(eyeVisualisation)
                                    AJEBclsVisObjects.UpdateObjectPositions(eyeVisualisation)
                                Else
                                    BELVETECPointToObjectMVManager.removeAllObjects(eyeVisualisation)
                                End If
                            End If
                        End If


                        'pipes & pits
                        UpdateStatusBar(75, "Loading pipe/pit data...")
                        ' Pipes and pits are rebuilt on every refresh, on both paths.
                        BELVETECPipePitManager.buildAll(True, eyeVisualisation, BELVETECEnums.eyeshotModelType.modelViewer)

                        ' Extrusions are skipped entirely in fast refresh. On a full load their
                        ' definitions are read from file first; the display-only path rebuilds
                        ' from the definitions already held.
                        If BELVETECVisLocalMVSettings.ShowExtrusions = True And _
                            BELVETECVisLocalMVSettings.fastRefresh = False Then
                            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Updating extrusions...")
                            UpdateStatusBar(85, "Creating extrusions...")
                            BELVETECVisPolylineExtrudeManager.read()
                            BELVETECVisPolylineExtrudeManager.createAllExtrusions(eyeVisualisation)
                        End If

                        ' BRep solids are read only when the BRep display option is on.
                        If AJEBBRepManager.BRepDisplay.ShowBRep = True Then
                            BELVETECSolidsModelViewer.ReadBRep()
                        End If

                        If BELVETECLoftManager.loftManager.ShowLofts = True And _
                                BELVETECVisLocalMVSettings.fastRefresh = False Then
                            BELVETECLoftManager.BuildLofts(eyeVisualisation)

                        End If

                        ' User labels are loaded from their list on a full load. A display-only
                        ' refresh calls UpdateUserLabels instead.
                        If BELVETECVisLocalMVSettings.ShowLabels = True Then
                            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Updating user labels...")
                            AJEBclsVisLabels.LoadList()
                        End If
                        ' The label sets are added before DrawLabels, so a single draw includes
                        ' pipe-network, road-name, design-data and survey-point labels.
                        AJEBclsVisLabels.AddPipeNetworkLabels(BELVETECEnums.eyeshotModelType.modelViewer) '6.5.3
                        AJEBclsVisLabels.AddRoadNameLabels()
                        AJEBclsVisLabels.AddDesignDataLabels()
                        AJEBclsVisLabels.AddSurveyPointLabels()
                        AJEBclsVisLabels.DrawLabels(eyeVisualisation, BELVETECEnums.eyeshotModelType.modelViewer)

                        ' Cleared after labels but before line marking and CAD output. An
                        ' exception before this line makes the next refresh repeat the full load;
                        ' one after it leaves the next refresh on the display-only path.
                        FirstTimeLoad = False
                        progress = 95

                        ' On a full load, line marking is built even in fast refresh, unlike on
                        ' the display-only path.
                        If BELVETECVisLocalMVSettings.ShowLineMarking = True Then
                            UpdateStatusBar(95, "Updating line-marking...")
                            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Updating line-marking...")
                            BELVETECVisLinemarking.LoadList(eyeVisualisation)


                            ' Lane lines and the layer list are read before ranges are created
                            ' from layers. UpdateAll and Draw then work on those ranges.
                            BELVETECVisLinemarking.readLaneLines(True, True) '5.9.13
                            BELVETECVisLinemarking.loadLayerList(False, "") '5.9.13
                            BELVETECVisLinemarking.createRangesfromLayers(eyeVisualisation)

                            BELVETECVisLinemarking.UpdateAll()
                            BELVETECVisLinemarking.Draw(eyeVisualisation)
                        End If

                        ' On a full load, the CAD step runs only when this file exists. The
                        ' display-only path checks only the auto-update flag.
                        Dim cadFilepath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "VisCAD.txt"

                        If File.Exists(cadFilepath) = True Then
                            AJEBCADUtilities.loadCAD(False, "")

                            ' Entities whose sources are no longer found are removed only when at
                            ' least one CAD entity was loaded.
                            If AJEBCADUtilities.CADEntities.Count > 0 Then
                                AJEBCADUtilities.deleteNotFoundCADEnts()
                            End If
                            ' With CAD auto-update on, entities are set up, drawn with the
                            ' "SightDistance" argument and saved, in that order.
                            If AJEBCADUtilities.AutoUpdate = True Then
                                AJEBCADUtilities.setupEntities(True)
                                BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Updating CAD output...")
                                AJEBCADUtilities.drawEntities(False, False, "SightDistance")
                                AJEBCADUtilities.saveCAD(False, "") 'flag
                            End If
                        End If

                    Else
                        'display only
                        UpdateStatusBar(70, "Displaying...")
                        ' Display-only path: redraws from data loaded on an earlier refresh,
                        ' repeating the model-string and analysis steps of the full load.
                        If BELVETECVisLocalMVSettings.showModelStrings = True Then
                            BELVETECVisualisation.showModelStrings(eyeVisualisation, BELVETECVisLocalMVSettings.modelStringsName, BELVETECVisLocalMVSettings.modelLineWeight)
                        End If

                        If BELVETECVisualisation.profileAndSectionAnalysis.UseVerticalProfileAnalysis = True Then BELVETECVisualisation.ShowVerticalGradingAnalysis(eyeVisualisation)
                        If BELVETECVisualisation.profileAndSectionAnalysis.UseCrossSectionAnalysis = True Then BELVETECVisualisation.ShowCrossSectionAnalysis(eyeVisualisation)

                        If BELVETECVisLocalMVSettings.surveyPointGroup <> "" Then
                            Me.UpdateStatusBar(72, "Loading survey...") 'flag

                            ' Survey handling here matches the full load, except that point-group
                            ' objects are only added or updated. Adding objects from the group
                            ' happens under the objects option below.
                            Dim surveyPointGroup As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(BELVETECVisLocalMVSettings.surveyPointGroup)
                            Dim labelStyle As BELVETECVisLabelStyle = BELVETECVisLabelStyle.returnStyle(BELVETECVisLocalMVSettings.surveyPointLabelStyle)
                            If Not surveyPointGroup Is Nothing Then
                                If BELVETECVisLocalMVSettings.showSurveyLines = True Then
                                    BELVETECModelViewerSurvey.showSurveyLines(eyeVisualisation, surveyPointGroup)
                                End If
                                'refresh label status...

                                BELVETECModelViewerSurvey.labelList.Clear()
                                If BELVETECVisLocalMVSettings.showSurveyPointLabels = True And Not labelStyle Is Nothing Then
                                    BELVETECModelViewerSurvey.showSurveyPointLabels(surveyPointGroup, labelStyle, BELVETECVisLocalMVSettings.showSurveyPointLabels_pn, BELVETECVisLocalMVSettings.showSurveyPointLabels_elevation, BELVETECVisLocalMVSettings.showSurveyPointLabels_code)
                                End If

                                If BELVETECVisLocalMVSettings.showSurveyPointObjects = True Then
                                    Dim objectSize As Double
                                    Select Case BELVETECVisLocalMVSettings.surveyPointSize
                                        Case BELVETECEnums.surveyPointSize.small
                                            objectSize = 0.05
                                        Case BELVETECEnums.surveyPointSize.standard
                                            objectSize = 0.1
                                        Case BELVETECEnums.surveyPointSize.large
                                            objectSize = 0.25
                                    End Select
                                    BELVETECModelViewerSurvey.showPointObjects(eyeVisualisation, surveyPointGroup, objectSize, Color.Orange)
                                End If
                                If BELVETECVisLocalMVSettings.showPointGroupObjects = True Then
                                    BELVETECPointToObjectMVManager.addUpdateObjects(eyeVisualisation, surveyPointGroup)
                                Else
                                    BELVETECPointToObjectMVManager.removeAllObjects(eyeVisualisation)
                                End If

                            End If
                        End If

                        'objects
                        If BELVETECVisLocalMVSettings.ShowObjects = True Then
                            ' Adds objects from the point group and recomputes positions, without
                            ' reloading the object list.
                            Me.UpdateStatusBar(75, "Loading objects...")
                            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Updating objects...")
                            BELVETECPointToObjectMVManager.addObjectsFromPointGroup(eyeVisualisation)
                            AJEBclsVisObjects.UpdateObjectPositions(eyeVisualisation)

                        End If

                        'pipes & pits
                        UpdateStatusBar(80, "Loading pipe/pit data...")
                        ' Pipe and pit rebuild at 80% on this path, against 75% on a full load.
                        BELVETECPipePitManager.buildAll(True, eyeVisualisation, BELVETECEnums.eyeshotModelType.modelViewer)

                        If BELVETECVisLocalMVSettings.ShowLabels = True Then
                            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Updating user-labels...")
                            AJEBclsVisLabels.UpdateUserLabels()
                        End If

                        If BELVETECVisLocalMVSettings.ShowExtrusions = True And _
                            BELVETECVisLocalMVSettings.fastRefresh = False Then
                            UpdateStatusBar(85, "Creating extrusions...")
                            BELVETECVisPolylineExtrudeManager.createAllExtrusions(eyeVisualisation)
                        End If

                        If BELVETECLoftManager.loftManager.ShowLofts = True And _
                                BELVETECVisLocalMVSettings.fastRefresh = False Then
                            BELVETECLoftManager.BuildLofts(eyeVisualisation)
                        End If

                        ' Label sets are rebuilt and drawn on every display-only refresh, whatever
                        ' the user-label setting.
                        AJEBclsVisLabels.AddPipeNetworkLabels(BELVETECEnums.eyeshotModelType.modelViewer) '6.5.3
                        AJEBclsVisLabels.AddRoadNameLabels()
                        AJEBclsVisLabels.AddDesignDataLabels()

                        AJEBclsVisLabels.AddSurveyPointLabels()

                        AJEBclsVisLabels.DrawLabels(eyeVisualisation, BELVETECEnums.eyeshotModelType.modelViewer)

                        'trees
                        If BELVETECVisLocalMVSettings.ShowTrees = True Then
                            ' Cut-outs are regenerated when shown and all deleted when hidden, so
                            ' toggling the option off clears them on the next refresh.
                            Me.UpdateStatusBar(90, "Loading cut-outs...")
                            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Updating cut-outs...")
                            AJEBclsVisTrees.RegenTrees(eyeVisualisation, True)
                        Else
                            AJEBclsVisTrees.DeleteALL(eyeVisualisation)
                        End If

                        'line marking
                        If BELVETECVisLocalMVSettings.ShowLineMarking = True And _
                               BELVETECVisLocalMVSettings.fastRefresh = False Then
                            ' Skipped in fast refresh. Ranges are rebuilt from the already loaded
                            ' layers, without rereading lane lines.
                            UpdateStatusBar(95, "Updating line-marking...")
                            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Updating line-marking...")
                            BELVETECVisLinemarking.createRangesfromLayers(eyeVisualisation)

                            BELVETECVisLinemarking.UpdateAll() '6.0.1

                            BELVETECVisLinemarking.Draw(eyeVisualisation) '6.0.1

                        End If

                        'if autoupdate
                        If AJEBCADUtilities.AutoUpdate = True Then
                            ' Unlike the full load, this does not check for the CAD file or prune
                            ' entities that are no longer found before drawing and saving.
                            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Updating CAD Output...")
                            AJEBCADUtilities.setupEntities(True)
                            AJEBCADUtilities.drawEntities(False, False, "SightDistance")
                            AJEBCADUtilities.saveCAD(False, "") 'flag

                        End If
                    End If


                Catch ex As Exception
                    BELVETECVisLocalMVSettings.errorsFound = True
                    BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Refresh error: " & ex.Message)
                End Try
                ' Contours have their own handler, so they are still drawn after a model-building
                ' error.
                Try '5.6.1

                    UpdateStatusBar(95, "Displaying Contours...")
                    Dim surfaceContours As New List(Of VisSurface)
                    surfaceContours = BELVETECVisToggleDisplay.loadDataSurfaceContours
                    BELVETECVisualisation.DisplaySurfaceContours(surfaceContours, eyeVisualisation)
                Catch ex As Exception
                    BELVETECVisLocalMVSettings.errorsFound = True
                    BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Error displaying contours: " & ex.Message)
                End Try

                ' Final phase. Regen rebuilds the entity graphics before Refresh and Update
                ' repaint the control, and a graphics error is logged without skipping the steps
                ' after it.
                Try 'sightdistance
                    UpdateStatusBar(100, "Displaying...")

                    Try
                        eyeVisualisation.Entities.Regen()
                        eyeVisualisation.Refresh()
                        eyeVisualisation.Update()
                    Catch ex As Exception
                        BELVETECVisLocalMVSettings.errorsFound = True
                        BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Error updating graphics engine: " & ex.Message)
                    End Try
                    '5.9.10
                    For i = 0 To Ribbon1.Tabs.Count - 1
                        ' Sight distance is recalculated once for each ribbon tab whose text is
                        ' exactly "Sight Distance". With no such tab, it is not calculated.
                        If Ribbon1.Tabs(i).Text = "Sight Distance" Then
                            UpdateStatusBar(100, "Calculating sight-distance...")
                            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Calculating sight distance...")

                            RefreshSightDistance()
                        End If
                    Next

                    ' Marks the settings file Complete, replacing the Computing status written at
                    ' the start of the build.
                    BELVETECVisLocalMVSettings.status = "Complete"
                    BELVETECVisLocalMVSettings.write(BELVETECVisualisation.RefreshFilePath)

                    ' Saves the ribbon state back to the same file it was loaded from on first
                    ' load.
                    BELVETECVisualisation.SaveRefreshSettings(BELVETECVisualisation.RefreshFilePath, Ribbon1) '6.6.2
                    UpdateStatusBar(0, "Refresh complete.")
                    ' The errors indicator is shown when any earlier phase set errorsFound. It was
                    ' hidden at the start of this refresh.
                    If BELVETECVisLocalMVSettings.errorsFound = True Then
                        tsErrorsFound.Visible = True
                    End If
                    ' Summary lines end the log. FormatNumber with 2 digits renders, for example,
                    ' 1234.5 as 1,234.50 under a culture that groups thousands with commas.
                    BELVETECVisLocalMVSettings.refreshLog.Add("Model Viewer File Format: v" & BELVETECVisLocalMVSettings.modelViewerVersion)
                    BELVETECVisLocalMVSettings.refreshLog.Add("X Transform: " & FormatNumber(BELVETECVisLocalMVSettings.XTransform, 2))
                    BELVETECVisLocalMVSettings.refreshLog.Add("Y Transform: " & FormatNumber(BELVETECVisLocalMVSettings.YTransform, 2))
                    BELVETECVisLocalMVSettings.refreshLog.Add("Z Base: " & FormatNumber(BELVETECVisLocalMVSettings.ExaggerationBase, 2))
                    BELVETECVisLocalMVSettings.refreshLog.Add("Run Locally: " & BELVETECVisLocalMVSettings.RunLocally)
                    BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Refresh completed.")

                Catch ex As Exception
                    BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Refresh error: " & ex.Message)
                End Try

            End If

            ' Cleared whether or not the model was processed, so the next refresh is not blocked
            ' by the guard.
            refreshing = False
            ' Sets a trimetric view and fits the meshes only after a full load that produced at
            ' least one mesh. Eyeshot exceptions are ignored here.
            If refreshZoomFit = True Then
                Try
                    If allMesh.Count > 0 Then
                        eyeVisualisation.SetView(viewType.Trimetric)
                        eyeVisualisation.ZoomFit(allMesh, False)
                    End If
                Catch ex As devDept.EyeshotException

                End Try

            End If

            ' Restores the cursor and hides the progress bar on every path that reaches the end.
            ' The status text reads complete even when processing was skipped.
            eyeVisualisation.UseWaitCursor = False
            eyeVisualisation.Cursor = Cursors.Default
            '5.0.11
            eyeVisualisation.myProgr.Visible = False
            ToolStripStatusLabel1.Text = "Refresh complete."
        End If
    End Sub

    ''' <summary>
    ''' Opens the cut-out import dialog, which requires cut-outs to be shown. When they are hidden,
    ''' the user is told to switch them on and nothing opens.
    ''' </summary>
    Public Sub CutOutImport()
        If BELVETECVisLocalMVSettings.ShowTrees = False Then
            Dim tMsg As String
            tMsg = MsgBox("Toggle ON Cut-outs via the Objects Tab on the Ribbon before importing Cut-outs", MsgBoxStyle.Information, "Cut-outs")
            Exit Sub
        End If
        ' The window is restored to normal size before the AutoCAD modal dialog is shown.
        ' ShowModalDialog blocks until that dialog closes.
        Me.WindowState = FormWindowState.Normal

        Dim ty As New AJEBfrmVisImportTrees(False, 0, 0, 3, 5, "", 0, "", 0, 0)

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(ty)
    End Sub


    ''' <summary>
    ''' Opens catchment analysis as an AutoCAD modeless dialog, so this call returns at once while
    ''' the form stays open.
    ''' </summary>
    Public Sub ShowCatchmentAnalysis()
        Dim form = New AJEBfrmCatchmentAnalysis
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(form)
    End Sub
#End Region

End Class
