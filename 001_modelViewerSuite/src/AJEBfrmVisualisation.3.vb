' Loads surfaces into the eyeVisualisation viewer and refreshes the overlays drawn on it: labels,
' line marking and survey points. loadVisSurface picks a loader from the surface type.
' Load_ARDSurface prepares data through B, builds a mesh through either
' jalvotecSurfaceManager.baseSurface or B's own mesh builders, and adds the result to the shared
' allMesh list. NSMesh and BaseSurface_Geometry are form-level state written here. UpdateStatusBar
' reports progress between loads, and RefreshOnThread hands Refresh(True) to a new thread.
#Region "References"

Imports System.Diagnostics.Eventing
Imports System.Threading
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports Accord.Math
Imports Accord.Math.Geometry
Imports LANTERIXApi
Imports LANTERIX.BIM.modelViewerTool.modelViewerMisc
Imports LANTERIX.BIM.modelViewerTool.modelViewerXtraStuff
Imports LANTERIXCommon
Imports LANTERIXCommon.lanterixDrawing.LanterixSVG
Imports LANTERIXCommon.scenePreset
Imports LANTERIXCommon.Settings
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Control.Labels
Imports devDept.Eyeshot.Control.ParallelDrawing
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Lighting
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports LiteDB
Imports SharpAvi.Codecs
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports TriangleNet
Imports TriangleNet.Geometry
Imports System.Math


#End Region

Partial Public Class AJEBfrmVisualisation
    Inherits System.Windows.Forms.Form

    'Loading

    'surface data placeholders


    Private Sub Load_ARDSurface(ByVal Name As String, Style As String, BaseSurface As Boolean, ImageDrape As Boolean, TrimBase As Boolean, Optional isAdditionalSurface As Boolean = False)

        Dim eyeshotMesh As New devDept.Eyeshot.Entities.Mesh
        ' Becomes True only for the "Surface Analysis" style; when True, colour triangles are used
        ' and the material or image drape step is skipped.
        Dim drawingPlan As Boolean = False

        Try

            ' Base surfaces follow one of two mesh paths chosen by useKatoSurface; non-base
            ' surfaces go to B.CreateMesh_LANTERIXSurface, which receives allMesh directly.
            If BaseSurface Then
                If BELVETECVisLocalMVSettings.useKatoSurface Then
                    If Style = "Surface Analysis" Then
                        drawingPlan = True
                        ' If no analysis exists under this name, drawingPlan reverts to False, so
                        ' the plain triangle set and the normal material are used instead.
                        Dim surfaceAnalysis = BELVETECSurfaceAnalysisManager.GetSurfaceAnalysis(Name) 'getting surface anaylis to dervie colors
                        If surfaceAnalysis Is Nothing Then
                            drawingPlan = False
                        End If

                    End If

                    ' Called before compute, which reads B's vertex, triangle and code arrays.
                    B.SetupARDSurface(Name, Style, TrimBase, False, True) ''adding trimbase feature on 26 March 2024
                    jalvotecSurfaceManager.baseSurface.isBaseSurface = True

                    If drawingPlan Then
                        jalvotecSurfaceManager.baseSurface.compute(B.myVertices, B.mytrianglesColor, B.myCodes)

                    Else
                        jalvotecSurfaceManager.baseSurface.compute(B.myVertices, B.mytriangles, B.myCodes)

                    End If


                    ' Both base paths leave their mesh in NSMesh, so the material and add steps
                    ' below treat them alike.
                    NSMesh = jalvotecSurfaceManager.baseSurface.eyeShotMesh
                Else
                    'orig surface
                    B.SetupARDSurface(Name, Style, TrimBase, False, False) ''adding trimbase feature on 26 March 2024
                    BaseSurface_Geometry = Me.B.SetupARDBaseSurface(Name)
                    If Style = "Surface Analysis" Then drawingPlan = True
                    ' drawingPlan is passed to mesh creation for this path as well.
                    NSMesh = B.CreateMesh_BaseSurface(BaseSurface_Geometry, BELVETECVisualisation.BoundarySegments, BELVETECVisualisation.HolePoints, Name, drawingPlan)

                End If

                ' Analysis-coloured meshes keep their colours; otherwise the mesh gets either a
                ' style material or the draped image.
                If Not drawingPlan Then
                    If Not ImageDrape Then
                        BELVETECVisualisation.ApplyMaterial(NSMesh, Style, True)
                    Else
                        BELVETECVisualisation.DrapeImage(NSMesh, eyeVisualisation, NSMesh)
                    End If
                End If

                ' UBound of an empty array is -1, so a mesh is added, unselectable, only if it has
                ' at least two vertices, e.g. one vertex gives UBound 0 and is skipped.
                If UBound(NSMesh.Vertices) > 0 Then
                    NSMesh.Selectable = False
                    allMesh.Add(NSMesh)
                End If
            Else
                B.SetupARDSurface(Name, Style, TrimBase, False, False) ''adding trimbase feature on 26 March 2024
                Dim isBaseSurface = False
                ' drawingPlan is still False on this branch, because it is only set for base
                ' surfaces.
                If isAdditionalSurface Then
                    isBaseSurface = True
                End If
                B.CreateMesh_LANTERIXSurface(allMesh, isBaseSurface, Style, TrimBase, Name, drawingPlan) ''adding trimbase feature on 26 March 2024
            End If
        Catch ex As Exception
            ' The error is recorded with a short time and the surface name and does not propagate
            ' to the caller.
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Error loading LANTERIX surface (" & Name & "): " & ex.Message)
            Exit Sub
        End Try


    End Sub


    ''' <summary>
    ''' updates the status bar in the eyeshot control and refreshes the screen
    ''' </summary>
    Sub UpdateStatusBar(ProgressBarValue As Integer, Prompt As String)


        eyeVisualisation.myProgr.Visible = True
        eyeVisualisation.myProgr.Text = Prompt
        eyeVisualisation.myProgr.Value = ProgressBarValue


        ' Refresh repaints at once so the new prompt shows during long loads; Invalidate queues a
        ' further paint.
        eyeVisualisation.Refresh()
        eyeVisualisation.Invalidate()

    End Sub

    Public Sub RefreshLabels()

        Try

            ' Labels are rebuilt only when shown; any exception is swallowed with no log entry,
            ' unlike Load_ARDSurface.
            If BELVETECVisLocalMVSettings.ShowLabels Then
                AJEBclsVisLabels.UpdateUserLabels()
                AJEBclsVisLabels.AddRoadNameLabels()
                AJEBclsVisLabels.AddDesignDataLabels()
                AJEBclsVisLabels.DrawLabels(eyeVisualisation, BELVETECEnums.eyeshotModelType.modelViewer)
                eyeVisualisation.Update()
                eyeVisualisation.Refresh()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Public Sub RefreshLineMarking()

        'adding line marking otions on 16 Sept 2023
        Try
            If BELVETECVisLocalMVSettings.ShowLineMarking Then
                ' Ranges are built from the viewer's layers before UpdateAll and Draw.
                BELVETECVisLinemarking.createRangesfromLayers(eyeVisualisation)

                BELVETECVisLinemarking.UpdateAll()
                BELVETECVisLinemarking.Draw(eyeVisualisation)

                eyeVisualisation.Update()
                eyeVisualisation.Refresh()

            End If
        Catch ex As Exception

        End Try


    End Sub


    Sub loadVisSurface(curSurface As VisSurface, progress As String, Optional isAdditionalSurface As Boolean = False)

        ' A local copy, so the fast-refresh override changes only this load and not curSurface.
        Dim TrimBase As Boolean = curSurface.TrimBase

        If curSurface.Visible Then
            ' On a fast refresh with a base surface already in the viewer, trimming is skipped.
            If BELVETECVisLocalMVSettings.fastRefresh And BaseSurfaceExistsinMV Then TrimBase = False

            ' progress is a String passed to an Integer parameter, so it must convert, e.g. "40".
            UpdateStatusBar(progress, "Loading " & curSurface.SurfaceName & "...")

            ' A blank type defaults to "ARD", and this assignment changes the passed object too.
            If curSurface.SurfaceType = "" Then curSurface.SurfaceType = "ARD" 'exception to address when the surface type is not set
            ' The types are tested separately; the success entry below is added whether or not any
            ' type matched.
            If curSurface.SurfaceType = "Design" Then Load_DesignSurface(curSurface.SurfaceName, curSurface.Style, TrimBase)
            If curSurface.SurfaceType = "Civil3D" Then Load_Civil3DSurface(curSurface.SurfaceName, curSurface.Style, curSurface.isBaseSurface, curSurface.imageDrape, TrimBase)
            If curSurface.SurfaceType = "ARD" Then Load_ARDSurface(curSurface.SurfaceName, curSurface.Style, curSurface.isBaseSurface, curSurface.imageDrape, TrimBase, isAdditionalSurface) ''adding trimbase feature on 26 March 2024

            BELVETECVisLocalMVSettings.refreshLog.Add("Surface " & curSurface.SurfaceName & " (" & curSurface.SurfaceType & ") loaded successfully.")

        End If


    End Sub

    Public Sub updateSurvey()

        ' Previous survey data is cleared even when no point group is set.
        BELVETECModelViewerSurvey.clearSurveyData(eyeVisualisation)

        If BELVETECVisLocalMVSettings.surveyPointGroup <> "" Then
            Dim thePointGroup = BELVETECCogoPointManager.returnPointGroup(BELVETECVisLocalMVSettings.surveyPointGroup)
            Dim theStyle = BELVETECVisLabelStyle.returnStyle(BELVETECVisLocalMVSettings.surveyPointLabelStyle)

            If Not thePointGroup Is Nothing Then

                If BELVETECVisLocalMVSettings.showSurveyLines Then
                    BELVETECModelViewerSurvey.showSurveyLines(eyeVisualisation, thePointGroup)

                End If

                ' Survey labels are collected first and removed afterwards, because removing items
                ' from a collection while For Each enumerates it throws.
                Dim surveyPointLabels As New List(Of devDept.Eyeshot.Control.Labels.Label)

                For Each theLabel In eyeVisualisation.ActiveViewport.Labels
                    If theLabel.LabelData = "SurveyPoint" Then surveyPointLabels.Add(theLabel)
                Next

                For Each theLabel In surveyPointLabels
                    eyeVisualisation.ActiveViewport.Labels.Remove(theLabel)
                Next

                ' Point labels need both the setting and a style found by name.
                If BELVETECVisLocalMVSettings.showSurveyPointLabels And Not theStyle Is Nothing Then
                    BELVETECModelViewerSurvey.showSurveyPointLabels(thePointGroup, theStyle, BELVETECVisLocalMVSettings.showSurveyPointLabels_pn, BELVETECVisLocalMVSettings.showSurveyPointLabels_elevation, BELVETECVisLocalMVSettings.showSurveyPointLabels_code)
                    AJEBclsVisLabels.AddSurveyPointLabels()
                    AJEBclsVisLabels.DrawLabels(eyeVisualisation, BELVETECEnums.eyeshotModelType.modelViewer)
                End If

                If BELVETECVisLocalMVSettings.showSurveyPointObjects Then
                    Dim surveyPointBoxSize As Double
                    ' Box size comes from the size setting; a value outside these three cases
                    ' leaves it at 0.
                    Select Case BELVETECVisLocalMVSettings.surveyPointSize
                        Case BELVETECEnums.surveyPointSize.small
                            surveyPointBoxSize = 0.05
                        Case BELVETECEnums.surveyPointSize.standard
                            surveyPointBoxSize = 0.1
                        Case BELVETECEnums.surveyPointSize.large
                            surveyPointBoxSize = 0.25
                    End Select
                    BELVETECModelViewerSurvey.showPointObjects(eyeVisualisation, thePointGroup, surveyPointBoxSize, Color.Orange)
                End If
            End If

            ' Regen rebuilds entity graphics after the additions, before the viewer repaints.
            eyeVisualisation.Entities.Regen()
            eyeVisualisation.Refresh()
            eyeVisualisation.Update()
        End If

    End Sub

    Sub RefreshOnThread()
        'updates surfaces, labels, line marking on a wholly separate thread
        Dim eventualities As New System.Threading.Thread(
            Sub()
                Refresh(True)
            End Sub)

        ' Start returns at once; the caller does not wait for Refresh(True) to finish.
        eventualities.Start() 'start thread
    End Sub

End Class
