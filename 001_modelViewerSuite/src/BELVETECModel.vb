' BELVETECModel is an Eyeshot Design control that, in subgrade-editor mode, overlays slope and
' depth labels for nearby subgrade sections, then draws the base overlay and a progress bar.
' MyProgressBar starts hidden and is drawn only while Visible. BELVETECModelExport loads either a
' subgrade model or a model's strings into a Design control as a preview. ExportDWG then writes
' that control's entities to FileName. Preview coordinates are shifted by an offset held in
' BELVETECVisLocalMVSettings and set from the first point ever read.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports ardLibraries

Friend Class BELVETECModel
    Inherits devDept.Eyeshot.Control.Design

    ''' <summary>
    ''' DrawOverlay adds section labels only when this is subgradeEditor.
    ''' </summary>
    Public modelType As BELVETECEnums.eyeshotModelType = BELVETECEnums.eyeshotModelType.modelViewer
    Public myProgr As New MyProgressBar
    ''' <summary>
    ''' Everything runs inside one Try. An exception in the label loop also skips MyBase.DrawOverlay
    ''' and the progress bar for that frame.
    ''' </summary>
    Protected Overrides Sub DrawOverlay(data As DrawSceneParams)



        Try
            If modelType = BELVETECEnums.eyeshotModelType.subgradeEditor Then
                'Depth Labels , etc
                If BELVETECViewerSession.curViewerManager.ShowSectionLabels = True And BELVETECViewerSession.curViewerManager.ShowRegions = True Then
                    Dim myCounter As Integer = 0
                    Dim myStyle As BELVETECSubTextStyle = BELVETECViewerSession.curSubStyles.GetTextStyle(BELVETECViewerSession.curSubStyles.SectionLabelStyle)
                    Dim myFont As New System.Drawing.Font(myStyle.Font, myStyle.TextHeight)
                    If BELVETECViewerSession.curSubModel IsNot Nothing Then
                        For Each curSub As BELVETECSubString In BELVETECViewerSession.curSubModel.SubStringList
                            For Each curSection As KeyValuePair(Of String, BELVETECSubSection) In curSub.SubSectionList
                                If curSection.Value.ALocationSet = True Then
                                    Dim CameraLine As New Segment3D(Me.ActiveViewport.Camera.Location, Me.ActiveViewport.Camera.Target)
                                    ' Only sections whose location projects positively onto the
                                    ' camera-location-to-target line are kept, meaning they lie
                                    ' ahead of the camera rather than behind it.
                                    Dim d As Double = CameraLine.Project(curSection.Value.ALocation)
                                    If d > 0 Then
                                        Dim myLine As New Segment3D(Me.ActiveViewport.Camera.Location, curSection.Value.ALocation)
                                        ' This is a straight-line distance from the camera, in
                                        ' model units.
                                        If myLine.Length < 10 Then
                                            myCounter += 1
                                            ' The counter increases before the test, so at most
                                            ' four nearby sections get labels per frame, taken in
                                            ' list order rather than by nearest.
                                            If myCounter < 5 Then
                                                For Each curReg As BELVETECSubRegion In curSection.Value.SubRegionList
                                                    If curReg IsNot Nothing Then
                                                        If curReg.Centroid IsNot Nothing Then
                                                            Dim centrePoint As New Point3D(curReg.Centroid.X, curReg.Centroid.Y, curReg.Centroid.Z)
                                                            If curReg.BottomSlope <> 0 Then
                                                                Dim imagePos As Point3D = Me.WorldToScreen(New Point3D(curReg.BotSlopeLocation.X, curReg.BotSlopeLocation.Y, curReg.BotSlopeLocation.Z))
                                                                ' The slope is shown as a percent with the material
                                                                ' in brackets, on a translucent white background
                                                                ' (alpha 100).
                                                                DrawImage(imagePos.X, imagePos.Y, GetTextImage(FormatNumber(curReg.BottomSlope, , , , TriState.UseDefault) & "% (" & curReg.Material & ")", myFont, myStyle.Color,
                                                                                               Color.FromArgb(100, Color.White), System.Drawing.ContentAlignment.MiddleCenter))
                                                            End If
                                                            If curReg.Depth1 <> 0 Then
                                                                ' The point is raised by half the depth so the label
                                                                ' sits midway. Example: Depth1 = 0.3 places it 0.15
                                                                ' above Depth1Location. The text is rotated 90
                                                                ' degrees.
                                                                Dim imagePos As Point3D = Me.WorldToScreen(New Point3D(curReg.Depth1Location.X, curReg.Depth1Location.Y, curReg.Depth1Location.Z + curReg.Depth1 / 2))
                                                                DrawImage(imagePos.X, imagePos.Y,
                                                                                               GetTextImage(FormatNumber(curReg.Depth1, 3, , , TriState.UseDefault), myFont, myStyle.Color,
                                                                                               Color.FromArgb(100, Color.White), System.Drawing.ContentAlignment.MiddleCenter, RotateFlipType.Rotate90FlipNone))
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                            End If

                                        End If
                                    End If

                                End If
                            Next
                        Next
                    End If
                End If

            End If
            ' The base overlay is drawn before the progress bar, so the bar sits on top.
            MyBase.DrawOverlay(data)
            If myProgr.Visible Then
                ' The bar is drawn in the active viewport's parameters.
                data.Viewport = Me.Viewports(Me.ActiveViewportIndex)
                myProgr.Draw(data)
            End If
        Catch ex As Exception

        End Try

    End Sub
End Class
''' <summary>
''' Progress bar that starts hidden. BELVETECModel.DrawOverlay draws it only while Visible.
''' </summary>
Class MyProgressBar
    Inherits devDept.Eyeshot.Control.ProgressBar

    Public Sub New()

        MyBase.New()
        Me.Visible = False

    End Sub

    Overloads Sub Draw(ByVal myParams As DrawSceneParams)

        MyBase.Draw(myParams)

    End Sub

End Class

''' <summary>
''' FileName is not set by the constructor and must be assigned before ExportDWG.
''' </summary>
Public Class BELVETECModelExport
    Public ModelName As String
    Public LayerNamePrefix As String
    Public Flatten As Boolean = False
    Public FileName As String
    Public Sub New(newModelName As String, newLayerNamePrefix As String, newFlatten As Boolean)
        ModelName = newModelName
        LayerNamePrefix = newLayerNamePrefix
        Flatten = newFlatten
    End Sub
    Public Sub AddToPreview(ByRef Viewport As devDept.Eyeshot.Control.Design)

        Dim layerNames As New List(Of String)
        Dim layerColours As New List(Of Color)
        Dim newLinearPaths As New List(Of LinearPath)

        ' The preview always starts from an empty entity list.
        Viewport.Entities.Clear()
        ' A "|Subgrade" suffix selects the subgrade path. The suffix is removed to find the model.
        If ModelName.Contains("|Subgrade") Then

            Dim curModelName As String = ModelName.Replace("|Subgrade", "")
            Dim curSub As BELVETECSubModel = BELVETECSubModelManager.GetSubModel(curModelName)
            If curSub IsNot Nothing Then

                ' These reads replace session-wide styles and viewer settings that DrawOverlay
                ' also uses.
                BELVETECViewerSession.curSubStyles = BELVETECSubStylesIO.Read(zdat.filePaths.commonFolder & "subStyles.dat")
                BELVETECSubgradeSectionStylesManager.Read()
                BELVETECViewerSession.curViewerManager = BELVETECSubViewerManagerIO.Read(zdat.filePaths.datafolder & "subViewerManager.dat")



                BELVETECSubUtils.DrawInEyeshotViewport(curSub, Flatten, Viewport)

            End If

        Else

            Dim cs As List(Of BELVETECGeom.featureLine) = LANTERIXApi.Model.returnModelStringsAsFeatureLines(ModelName, True)

            If cs IsNot Nothing Then
                For Each c As BELVETECGeom.featureLine In cs
                    If c.pointList.Count > 0 Then
                        Dim myPts As New List(Of Point3D)
                        For Each curPt In c.pointList

                            ' -9999 marks the offset as unset. The first point read becomes the
                            ' origin and the offset persists for later calls. Example: a first
                            ' point (512000, 6900000, 45) maps to (0, 0, 45).
                            If BELVETECVisLocalMVSettings.XTransform = -9999 Then
                                BELVETECVisLocalMVSettings.XTransform = curPt.X
                                BELVETECVisLocalMVSettings.YTransform = curPt.Y
                            End If

                            ' Flatten keeps the shifted X and Y but sets Z to 0.
                            If Flatten Then
                                myPts.Add(New Point3D(curPt.X - BELVETECVisLocalMVSettings.XTransform, curPt.Y - BELVETECVisLocalMVSettings.YTransform, 0))
                            Else
                                myPts.Add(New Point3D(curPt.X - BELVETECVisLocalMVSettings.XTransform, curPt.Y - BELVETECVisLocalMVSettings.YTransform, curPt.Z))
                            End If
                        Next
                        Dim myInfo As clsRoadLayerDisplay0
                        ' The layer is chosen from the first point's code and the string name,
                        ' returned through myInfo.
                        zdat.localRoadCodeLayerColour.returnLayerNameForAuto(c.pointList.First.code, c.name, myInfo)
                        Dim curLayerName As String = LayerNamePrefix & myInfo.cboLayerForColour

                        Dim layer As Layer = New Layer(curLayerName)
                        layer.Visible = True
                        Viewport.Layers.AddOrReplace(layer)

                        Dim lp As New LinearPath(myPts)
                        lp.ColorMethod = colorMethodType.byEntity

                        lp.LineWeightMethod = colorMethodType.byEntity

                        ' Colours are cached per layer-colour name, so returnLayerColour runs once
                        ' per distinct name. FromArgb(R, G, B) makes each colour opaque.
                        Dim foundLayer As Boolean = False
                        For i As Integer = 0 To layerNames.Count - 1
                            If layerNames(i) = myInfo.cboLayerForColour Then
                                lp.Color = Color.FromArgb(layerColours(i).R, layerColours(i).G, layerColours(i).B)
                                layer.Color = Color.FromArgb(layerColours(i).R, layerColours(i).G, layerColours(i).B)
                                foundLayer = True
                            End If
                        Next
                        If foundLayer = False Then
                            layerNames.Add(myInfo.cboLayerForColour)
                            layerColours.Add(AJEBCADUtilities.returnLayerColour(myInfo.cboLayerForColour))
                            lp.Color = Color.FromArgb(layerColours.Last.R, layerColours.Last.G, layerColours.Last.B)
                        End If

                        lp.LayerName = curLayerName
                        lp.LineWeight = 2
                        newLinearPaths.Add(lp)

                    End If


                Next

                ' All paths are added in one batch after the loop.
                Viewport.Entities.AddRange(newLinearPaths)
            End If
        End If



        ' Regen comes before setting the isometric view and zoom so the fit uses built geometry.
        Viewport.Entities.Regen()
        Viewport.ActiveViewport.SetView(viewType.Isometric)
        Viewport.ActiveViewport.ZoomFit()
        Viewport.Invalidate()


    End Sub
    ''' <summary>
    ''' The form is disabled before the entity changes and the write begin.
    ''' </summary>
    Public Sub ExportDWG(ByRef Viewport As devDept.Eyeshot.Control.Design, ByRef curForm As AJEBfrmModelStringsExport)

        DisableForm(curForm)
        ' Runs on the viewport's entities before they are exploded for writing.
        BELVETECVisualisation.translateEntitiesToOriginal(Viewport)
        ' This blocks the calling thread for two seconds before the write starts.
        System.Threading.Thread.Sleep(2000)
        Dim work As WriteFileAsync = Nothing

        ' Exploded entities and the viewport layers are written with millimetre units to FileName.
        work = New WriteAutodesk(New WriteAutodeskParams(
                                 Viewport.Entities.Explode(False, False), Viewport.Layers, Nothing,
                                 Nothing, Nothing, Nothing, linearUnitsType.Millimeters, False,
                                 Nothing, False, 1, Nothing), FileName)

        ' StartWork runs the write as the control's background work, so this method returns before
        ' the file is finished.
        Viewport.StartWork(work)

    End Sub
    ''' <summary>
    ''' Turns off the whole form and also its group box, export button and model control, and sets
    ''' the title to "Processing...".
    ''' </summary>
    Private Sub DisableForm(ByRef curForm As AJEBfrmModelStringsExport)
        curForm.Enabled = False
        curForm.GroupBox1.Enabled = False
        curForm.Text = "Processing..."
        curForm.btnExport.Enabled = False
        curForm.Model1.Enabled = False
    End Sub

End Class
