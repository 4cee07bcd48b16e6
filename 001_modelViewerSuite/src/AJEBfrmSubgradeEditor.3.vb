' Hosts an Eyeshot model view for editing a subgrade sub-model and routes ribbon, selection, mouse
' and menu events into the shared session objects in BELVETECViewerSession (the current sub-model,
' viewer manager, styles and viewer). Load sets up the viewport, the display modes, the named
' layers and the X/Y transform, then runs a first Update of the current sub-model. Most ribbon
' handlers follow one order: SetFromRibbon copies the ribbon state into the viewer manager, then
' either the layer visibility is reapplied and the view repainted, or the sub-model's strings are
' marked for redraw and rebuilt through Update and Draw. The form fields selectedEntity,
' selectedSubRegion and selectedBreakline are filled by the selection handler and read by the
' context menu actions. The loading flag makes the change handlers skip their work while Load is
' running. Closing the form writes the viewer manager and the sub-model list to files in the data
' folder.
Imports devDept
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control
Imports devDept.Geometry
Imports devDept.Graphics
Imports ardLibraries

Partial Public Class AJEBfrmSubgradeEditor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Configures the viewport and session state in a set order: display settings first, then
    ''' material groups and layers, then the visual style, design models and transforms, and last
    ''' the first Update. The loading flag is True from partway through to the end, so ribbon change
    ''' events raised in that window do not trigger redraws.
    ''' </summary>
    Private Sub AJEBfrmSubgradeEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If AJEBDPIScaling.IsHighDPI() Then

        End If
        ' A fixed up vector keeps the vertical axis upright while the user orbits the model.
        Me.Model1.ActiveViewport.Rotate.RotationMode = rotationType.FixedUpVector

        Me.Model1.ActiveViewport.OriginSymbol.Visible = False
        Me.Model1.ActiveViewport.Grids(0).Visible = False
        ' Box selection of a single entity feeds Model1_SelectionChanged, which works only with
        ' the first selected entity.
        Me.Model1.ActionMode = Eyeshot.actionType.SelectByBoxSingle

        ' Clearing these shortcuts stops Eyeshot's built-in delete, copy and paste from acting on
        ' the displayed entities directly.
        Me.Model1.ShortcutKeys.DeleteSelection = Keys.None
        Me.Model1.ShortcutKeys.CopySelection = Keys.None
        Me.Model1.ShortcutKeys.PasteSelection = Keys.None

        ' Silhouettes are turned off in all three display modes, so SetVisualStyle can switch
        ' between modes later without them coming back.
        Me.Model1.Wireframe.SilhouettesDrawingMode = silhouettesDrawingType.None
        Me.Model1.Shaded.SilhouettesDrawingMode = silhouettesDrawingType.None
        Me.Model1.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.None

        Me.Model1.ActiveViewport.DisplayMode = displayType.Rendered

        Me.Model1.Rendered.ShowEdges = True
        Me.Model1.Rendered.ShadowMode = shadowType.None

        Me.Model1.Rendered.EnvironmentMapping = False
        Me.Model1.Rendered.PlanarReflections = False

        Me.Model1.modelType = BELVETECEnums.eyeshotModelType.subgradeEditor

        Me.Model1.ForceHardwareAcceleration = True
        If BELVETECViewerSession.curSubStyles.PerformanceMode Then

        End If

        ' Giving the background the same top and bottom colour produces a flat fill instead of a
        ' gradient.
        Me.Model1.ActiveViewport.Background.BottomColor = BELVETECViewerSession.curSubStyles.BackgroundColour
        Me.Model1.ActiveViewport.Background.TopColor = BELVETECViewerSession.curSubStyles.BackgroundColour


        Me.Model1.SelectionColor = BELVETECViewerSession.curSubStyles.SelectionColour
        ' Both collections are emptied before LoadMaterialGroups so that groups from an earlier
        ' load of this form are not kept beside the new ones.
        AJEBclsModelStyle.MaterialGroups.Clear()
        AJEBclsModelStyle.MaterialGroupDic.Clear()

        AJEBclsModelStyle.LoadMaterialGroups(Me.Model1)

        BELVETECViewerSession.curViewerManager.SetToRibbon()

        Me.loading = True

        ' Named layers for the kinds of content shown. The layer checkbox handlers below change
        ' their visibility through the viewer manager's SetLayerVisibility.
        Me.Model1.Layers.Add("region")
        Me.Model1.Layers.Add("sectionalBreakline")
        Me.Model1.Layers.Add("linearBreakline")
        Me.Model1.Layers.Add("omittedLinearBreakline")
        Me.Model1.Layers.Add("designSurface")
        Me.Model1.Layers.Add("existingSurface")
        Me.Model1.Layers.Add("subgradeSurface")
        Me.Model1.Layers.Add("chainageLabel")
        Me.Model1.Layers.Add("sectionLabel")
        Me.Model1.Layers.Add("pipeNetworks")
        Me.Model1.Layers.Add("stringLabels")

        ' SetVisualStyle reads the viewer manager's VisualStyle, so the style saved in the manager
        ' replaces the Rendered default set above.
        SetVisualStyle()
        LANTERIXApi.Utilities.computeDesignModels()

        If BELVETECViewerSession.curSubModel IsNot Nothing Then

            BELVETECVisLocalMVSettings.read(ardLibraries.modPublics.zdat.filePaths.datafolder + "modelViewer.dat")
            ' The settings read from the file decide the transform direction. When the stored X is
            ' not -9999, the manager takes both stored values (for example, a stored X of 500
            ' becomes the manager's X). When it is -9999, the stored values take the manager's
            ' current X and Y. The first block does not change the stored X, so exactly one of the
            ' two blocks runs.
            If BELVETECVisLocalMVSettings.XTransform <> -9999 Then
                BELVETECViewerSession.curViewerManager.XTransform = BELVETECVisLocalMVSettings.XTransform
                BELVETECViewerSession.curViewerManager.YTransform = BELVETECVisLocalMVSettings.YTransform
            End If
            If BELVETECVisLocalMVSettings.XTransform = -9999 Then
                BELVETECVisLocalMVSettings.XTransform = BELVETECViewerSession.curViewerManager.XTransform
                BELVETECVisLocalMVSettings.YTransform = BELVETECViewerSession.curViewerManager.YTransform
            End If

            ' Runs only after the transform values have been settled above.
            BELVETECViewerSession.curSubModel.Update(True, False)
        End If


        ardLibraries.modPublics.belvetecTrans.evaluateForm(Me, True)
        ' These two buttons are made visible after evaluateForm has run on the form.
        Me.ribBtnOutputFeatureLines.Visible = True
        Me.ribBtnExportC3DSurface.Visible = True
        Me.Ribbon1.Refresh()
        ' Repeats the fallback for the case where no sub-model was loaded and the block above was
        ' skipped, so the stored transform is never left at -9999 after Load.
        If BELVETECVisLocalMVSettings.XTransform = -9999 Then
            BELVETECVisLocalMVSettings.XTransform = BELVETECViewerSession.curViewerManager.XTransform
            BELVETECVisLocalMVSettings.YTransform = BELVETECViewerSession.curViewerManager.YTransform
        End If
        ' The ribbon is rescaled before Update and Refresh so that it repaints at the new control
        ' sizes.
        AJEBDPIScaling.RescaleRibbonControls(Me.Ribbon1)
        Me.Ribbon1.Update()
        Me.Ribbon1.Refresh()

        Me.loading = False

    End Sub

    ''' <summary>
    ''' Chooses the display mode and the edge and internal-wire flags from the viewer manager's
    ''' VisualStyle. Each If compares against a different enum value, so at most one block applies.
    ''' For example, renderedWithEdges gives Rendered with internal wires shown, while plain
    ''' rendered hides them. If the style matches no block, the current settings stay as they are.
    ''' </summary>
    Private Sub SetVisualStyle()
        If BELVETECViewerSession.curViewerManager.VisualStyle = BELVETECSubEnums.visualStyle.rendered Then
            Me.Model1.ActiveViewport.DisplayMode = displayType.Rendered

            Me.Model1.Rendered.ShowEdges = True
            Me.Model1.Rendered.ShowInternalWires = False

        End If

        If BELVETECViewerSession.curViewerManager.VisualStyle = BELVETECSubEnums.visualStyle.renderedWithEdges Then
            Me.Model1.ActiveViewport.DisplayMode = displayType.Rendered

            Me.Model1.Rendered.ShowEdges = True
            Me.Model1.Rendered.ShowInternalWires = True

        End If
        If BELVETECViewerSession.curViewerManager.VisualStyle = BELVETECSubEnums.visualStyle.shaded Then
            Me.Model1.ActiveViewport.DisplayMode = displayType.Shaded

            Me.Model1.Shaded.ShowEdges = True
            Me.Model1.Shaded.ShowInternalWires = False


        End If
        If BELVETECViewerSession.curViewerManager.VisualStyle = BELVETECSubEnums.visualStyle.shadedWithEdges Then
            Me.Model1.ActiveViewport.DisplayMode = displayType.Shaded

            Me.Model1.Shaded.ShowEdges = True
            Me.Model1.Shaded.ShowInternalWires = True


        End If
        If BELVETECViewerSession.curViewerManager.VisualStyle = BELVETECSubEnums.visualStyle.wireframe Then
            Me.Model1.ActiveViewport.DisplayMode = displayType.Wireframe

            Me.Model1.Shaded.ShowEdges = True
            Me.Model1.Shaded.ShowInternalWires = True

        End If
    End Sub

    ''' <summary>
    ''' Shows the styles dialog modally, then replaces the session styles with the dialog's
    ''' subStyles. Strings are marked for redraw before a full Update so that the new styles are
    ''' applied to every string.
    ''' </summary>
    Private Sub ribBtnStyleManager_Click(sender As Object, e As EventArgs) Handles ribBtnStyleManager.Click
        Dim vs As New AJEBfrmSubStylesManager(BELVETECViewerSession.curSubStyles)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(vs)
        BELVETECViewerSession.curSubStyles = vs.subStyles
        If BELVETECViewerSession.curSubModel IsNot Nothing Then

            BELVETECViewerSession.curSubModel.SetStringsToRedraw()
            BELVETECViewerSession.curSubModel.Update(True, True)
        End If

    End Sub

    ''' <summary>
    ''' Takes the first selected entity and reads its EntityData as a certificate. A sectional
    ''' breakline top or bottom selects its region by Guid, and a linear breakline selects its
    ''' sub-breakline. Either case clears the other selection field and puts that object's
    ''' properties panel at (7,7) in Panel1, uncollapsing it. Any other entity type leaves the
    ''' earlier region or breakline selection unchanged.
    ''' </summary>
    Private Sub Model1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles Model1.SelectionChanged

        Me.selectedEntity = Me.GetSelectedEntity()
        If Me.selectedEntity IsNot Nothing Then
            Dim et As BELVETECEntityCertificate = TryCast(Me.selectedEntity.EntityData, BELVETECEntityCertificate)

            If et IsNot Nothing Then

                If et.Type = BELVETECSubEnums.entityType.sectionalBreaklineTop Or et.Type = BELVETECSubEnums.entityType.sectionalBreaklineBottom Then
                    Dim sr As BELVETECSubRegion = BELVETECViewerSession.curSubModel.GetRegion(et.Guid)
                    Me.selectedSubRegion = sr
                    Me.selectedBreakline = Nothing
                    Me.SplitContainer2.Panel1.Controls.Clear()
                    Dim regionProp As Panel = sr.GetPropertiesPanel()
                    If regionProp IsNot Nothing Then
                        Me.SplitContainer2.Panel1.Controls.Add(regionProp)
                        regionProp.Location = New System.Drawing.Point(7, 7)
                        Me.SplitContainer2.Panel1Collapsed = False
                        Me.SplitContainer2.Panel1.Update()
                        Me.SplitContainer2.Panel1.Refresh()
                    End If
                End If
                If et.Type = BELVETECSubEnums.entityType.linearBreakline Then
                    ' The linear branch acts only when a sub-breakline with this Guid is found, so
                    ' an unmatched entity leaves the panel as it was.
                    Dim sr As BELVETECSubBreakline = BELVETECViewerSession.curSubModel.GetLinearSubBreakline(et.Guid)
                    If sr IsNot Nothing Then
                        Me.selectedSubRegion = Nothing
                        Me.selectedBreakline = sr
                        Me.SplitContainer2.Panel1.Controls.Clear()
                        Dim regionProp As Panel = sr.GetPropertiesPanel()
                        If regionProp IsNot Nothing Then
                            Me.SplitContainer2.Panel1.Controls.Add(regionProp)
                            regionProp.Location = New System.Drawing.Point(7, 7)
                            Me.SplitContainer2.Panel1Collapsed = False
                            Me.SplitContainer2.Panel1.Update()
                            Me.SplitContainer2.Panel1.Refresh()
                        End If

                    End If


                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Scans Model1.Entities in order and returns the first entity marked Selected, also storing it
    ''' in the session's selectedEnt. When no entity is selected, the loop ends without a Return, so
    ''' the function gives Nothing. An exception during the scan also ends it with Nothing.
    ''' </summary>
    Public Function GetSelectedEntity() As Entity

        Try

            For Each ent In Me.Model1.Entities
                If ent.Selected = True Then
                    BELVETECViewerSession.selectedEnt = ent
                    Return ent
                End If
            Next
        Catch ex As Exception

        End Try

    End Function

    Private Sub btnClosePanel_Click(sender As Object, e As EventArgs)

        Me.SplitContainer2.Panel1Collapsed = True
    End Sub

    ''' <summary>
    ''' Rebuilds the current sub-model, updates the cross-section windows, then saves the viewer
    ''' manager and the sub-model list. A failed write is ignored, so the refresh itself still
    ''' completes.
    ''' </summary>
    Private Sub ribBtnRefresh_Click(sender As Object, e As EventArgs) Handles ribBtnRefresh.Click

        If BELVETECViewerSession.curSubModel IsNot Nothing Then
            BELVETECViewerSession.curSubModel.SetStringsToRedraw()
            BELVETECViewerSession.curSubModel.Update(True, True)

            LANTERIXApi.Utilities.upDateXSectWindows()
            Try
                BELVETECSubViewerManagerIO.Write(ardLibraries.modPublics.zdat.filePaths.datafolder + "subViewerManager.dat", BELVETECViewerSession.curViewerManager)
                BELVETECSubModelsIO.Write(ardLibraries.modPublics.zdat.filePaths.datafolder + "subModels.dat", BELVETECSubModelManager.subModelList)

            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Shows the styles dialog with the current styles, then runs a full Update of the current
    ''' sub-model if one is loaded.
    ''' </summary>
    Private Sub ribBtnStyleManagerHome_Click(sender As Object, e As EventArgs)

        Dim vs As New AJEBfrmSubStylesManager(BELVETECViewerSession.curSubStyles)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(vs)

        If BELVETECViewerSession.curSubModel IsNot Nothing Then

            BELVETECViewerSession.curSubModel.Update(True, True)
        End If
    End Sub

    ''' <summary>
    ''' Region display is part of the built geometry rather than a layer toggle. So after
    ''' SetFromRibbon, the strings are marked for redraw and rebuilt through Update(False, True) and
    ''' Draw(True, False). The handler needs a current sub-model.
    ''' </summary>
    Private Sub ribChkShowRegions_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowRegions.CheckBoxCheckChanged
        If BELVETECViewerSession.curSubModel IsNot Nothing Then
            If Not Me.loading Then

                BELVETECViewerSession.curViewerManager.SetFromRibbon()
                BELVETECViewerSession.curSubModel.SetStringsToRedraw()

                BELVETECViewerSession.curSubModel.Update(False, True)
                BELVETECViewerSession.curSubModel.Draw(True, False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Layer-style toggle: after SetFromRibbon, SetLayerVisibility applies the flags to layers, and
    ''' the session viewer's model is refreshed and invalidated without rebuilding any entities. No
    ''' sub-model check is needed because only visibility changes.
    ''' </summary>
    Private Sub ribChkShowRegionEnds_CheckBoxCheckChanged(sender As Object, e As EventArgs)
        If Not Me.loading Then

            BELVETECViewerSession.curViewerManager.SetFromRibbon()
            BELVETECViewerSession.curViewerManager.SetLayerVisibility()
            BELVETECViewerSession.curViewer.Model1.Refresh()
            BELVETECViewerSession.curViewer.Model1.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Same layer-visibility path as the region-ends toggle, for sectional breaklines.
    ''' </summary>
    Private Sub ribChkShowSectionalBreaklines_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowSectionalBreaklines.CheckBoxCheckChanged
        If Not Me.loading Then

            BELVETECViewerSession.curViewerManager.SetFromRibbon()
            BELVETECViewerSession.curViewerManager.SetLayerVisibility()
            BELVETECViewerSession.curViewer.Model1.Refresh()
            BELVETECViewerSession.curViewer.Model1.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Same layer-visibility path, for linear breaklines.
    ''' </summary>
    Private Sub ribChkShowLinearBreaklines_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowLinearBreaklines.CheckBoxCheckChanged
        If Not Me.loading Then

            BELVETECViewerSession.curViewerManager.SetFromRibbon()
            BELVETECViewerSession.curViewerManager.SetLayerVisibility()
            BELVETECViewerSession.curViewer.Model1.Refresh()
            BELVETECViewerSession.curViewer.Model1.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Same layer-visibility path, for omitted breaklines.
    ''' </summary>
    Private Sub ribChkShowOmittedBreaklines_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowOmittedBreaklines.CheckBoxCheckChanged
        If Not Me.loading Then

            BELVETECViewerSession.curViewerManager.SetFromRibbon()
            BELVETECViewerSession.curViewerManager.SetLayerVisibility()
            BELVETECViewerSession.curViewer.Model1.Refresh()
            BELVETECViewerSession.curViewer.Model1.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Same layer-visibility path, for the existing surface.
    ''' </summary>
    Private Sub ribChkShowExistingSurface_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowExistingSurface.CheckBoxCheckChanged
        If Not Me.loading Then

            BELVETECViewerSession.curViewerManager.SetFromRibbon()
            BELVETECViewerSession.curViewerManager.SetLayerVisibility()
            BELVETECViewerSession.curViewer.Model1.Refresh()
            BELVETECViewerSession.curViewer.Model1.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Same layer-visibility path, for the subgrade surface.
    ''' </summary>
    Private Sub ribChkShowSubgradeSurface_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowSubgradeSurface.CheckBoxCheckChanged
        If Not Me.loading Then

            BELVETECViewerSession.curViewerManager.SetFromRibbon()
            BELVETECViewerSession.curViewerManager.SetLayerVisibility()
            BELVETECViewerSession.curViewer.Model1.Refresh()
            BELVETECViewerSession.curViewer.Model1.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Chainage labels go through the full rebuild path, like regions, not the layer-visibility
    ''' path. This handler needs a current sub-model.
    ''' </summary>
    Private Sub ribChkShowChainageLabels_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowChainageLabels.CheckBoxCheckChanged
        If BELVETECViewerSession.curSubModel IsNot Nothing Then
            If Not Me.loading Then

                BELVETECViewerSession.curViewerManager.SetFromRibbon()
                BELVETECViewerSession.curSubModel.SetStringsToRedraw()
                BELVETECViewerSession.curSubModel.Update(False, True)
                BELVETECViewerSession.curSubModel.Draw(True, False)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Section labels use the layer-visibility path without a rebuild.
    ''' </summary>
    Private Sub ribChkShowSectionLabels_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkShowSectionLabels.CheckBoxCheckChanged
        If Not Me.loading Then

            BELVETECViewerSession.curViewerManager.SetFromRibbon()
            BELVETECViewerSession.curViewerManager.SetLayerVisibility()
            BELVETECViewerSession.curViewer.Model1.Refresh()
            BELVETECViewerSession.curViewer.Model1.Invalidate()

        End If
    End Sub

    ''' <summary>
    ''' SetFromRibbon must run before SetVisualStyle, because SetVisualStyle reads the style from
    ''' the viewer manager rather than from the ribbon. The strings are then rebuilt so their
    ''' drawing matches the new mode.
    ''' </summary>
    Private Sub ribCboVisualStyle_TextBoxTextChanged(sender As Object, e As EventArgs) Handles ribCboVisualStyle.TextBoxTextChanged
        If BELVETECViewerSession.curSubModel IsNot Nothing Then
            If Not Me.loading Then
                BELVETECViewerSession.curViewerManager.SetFromRibbon()
                SetVisualStyle()
                BELVETECViewerSession.curSubModel.SetStringsToRedraw()
                BELVETECViewerSession.curSubModel.Update(False, True)
                BELVETECViewerSession.curSubModel.Draw(True, False)

            End If
        End If
    End Sub

    ''' <summary>
    ''' The form and ribbon are disabled first, and DoEvents lets the pending messages be handled
    ''' before the close-time update and the two file writes run. updateToolspaces runs last, after
    ''' the sub-model list has been saved.
    ''' </summary>
    Private Sub AJEBfrmSubgradeEditor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Me.Enabled = False
        Me.Ribbon1.Enabled = False
        System.Windows.Forms.Application.DoEvents()
        If BELVETECViewerSession.curSubModel IsNot Nothing Then

            BELVETECViewerSession.curSubModel.UpdateOnCloseForm()
        End If
        BELVETECSubViewerManagerIO.Write(ardLibraries.modPublics.zdat.filePaths.datafolder + "subViewerManager.dat", BELVETECViewerSession.curViewerManager)
        BELVETECSubModelsIO.Write(ardLibraries.modPublics.zdat.filePaths.datafolder + "subModels.dat", BELVETECSubModelManager.subModelList)
        LANTERIXApi.Utilities.updateToolspaces()
    End Sub

    ''' <summary>
    ''' Opens the sub-model properties dialog with no sub-model to create a new one. The session's
    ''' current sub-model is rebuilt only when the dialog returns a sub-model and a current one
    ''' exists. FirstLoad is set before that Update. The model is regenerated and repainted in every
    ''' case.
    ''' </summary>
    Private Sub ribBtnAddSubModel_Click(sender As Object, e As EventArgs) Handles ribBtnAddSubModel.Click
        BELVETECViewerSession.curViewer.SplitContainer2.Panel1Collapsed = True
        Dim csm As BELVETECSubModel = Nothing
        Dim fs As New AJEBfrmSubModelProperties(csm, False)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(fs)

        If fs.CurSubModel IsNot Nothing Then
            If BELVETECViewerSession.curSubModel IsNot Nothing Then
                BELVETECViewerSession.FirstLoad = True
                BELVETECViewerSession.curSubModel.Update(True, True)
            End If
        End If
        Me.Model1.Entities.Regen()
        Me.Model1.Invalidate()
        Me.Model1.Refresh()

    End Sub

    ''' <summary>
    ''' Looks up the sub-model by the combo box text, and the result becomes the session's current
    ''' sub-model even when it is Nothing. In that case, the handlers that check curSubModel do
    ''' nothing. When a sub-model is found, its GUID is stored in the viewer manager and it is fully
    ''' rebuilt with FirstLoad set. The dynamic-update and build-surface checkboxes are then synced
    ''' to its flags.
    ''' </summary>
    Private Sub ribCboSubModelList_TextBoxTextChanged(sender As Object, e As EventArgs) Handles ribCboSubModelList.TextBoxTextChanged
        If Not Me.loading Then
            BELVETECViewerSession.curViewer.SplitContainer2.Panel1Collapsed = True
            BELVETECViewerSession.curSubModel = BELVETECSubModelManager.GetSubModel(Me.ribCboSubModelList.TextBoxText)

            If BELVETECViewerSession.curSubModel IsNot Nothing Then
                BELVETECViewerSession.curViewerManager.LoadedSubModelGUID = BELVETECViewerSession.curSubModel.GUID
                BELVETECViewerSession.curSubModel.SetStringsToRedraw()
                BELVETECViewerSession.FirstLoad = True
                BELVETECViewerSession.curSubModel.Update(True, True)
                Me.ribChkDynamicUpdate.Checked = BELVETECViewerSession.curSubModel.IsDynamic
                Me.ribChkBuildSurface.Checked = BELVETECViewerSession.curSubModel.IsBuildsSurface

            End If
        End If

    End Sub

    ''' <summary>
    ''' Edits the current sub-model's properties in a modal dialog, then rebuilds it. The regen and
    ''' repaint run even when no sub-model is loaded.
    ''' </summary>
    Private Sub ribBtnModelProperties_Click(sender As Object, e As EventArgs) Handles ribBtnModelProperties.Click
        If BELVETECViewerSession.curSubModel IsNot Nothing Then
            BELVETECViewerSession.curViewer.SplitContainer2.Panel1Collapsed = True
            Dim fs As New AJEBfrmSubModelProperties(BELVETECViewerSession.curSubModel, False)
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(fs)
            If BELVETECViewerSession.curSubModel IsNot Nothing Then
                BELVETECViewerSession.curSubModel.SetStringsToRedraw()
                BELVETECViewerSession.curSubModel.Update(True, True)

            End If
        End If
        Me.Model1.Entities.Regen()
        Me.Model1.Invalidate()
        Me.Model1.Refresh()
    End Sub

    ''' <summary>
    ''' Opens the grading editor for the string named by the selected region's parent section.
    ''' </summary>
    Private Sub VerticalGradingEditorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerticalGradingEditorToolStripMenuItem.Click
        If Me.selectedSubRegion IsNot Nothing Then

            LANTERIXApi.OpenLANTERIXCommand.openVGE(Me.selectedSubRegion.ParentSection.StringName)
        End If
    End Sub

    ''' <summary>
    ''' On a right click, the context menu is shown only when the last selected entity is a
    ''' sectional breakline, top or bottom (both set isSubTop), and a sub-region has been selected.
    ''' PointToScreen turns the click position, which is relative to the control, into the screen
    ''' coordinates that ContextMenuStrip.Show expects.
    ''' </summary>
    Private Sub Model1_MouseClick(sender As Object, e As MouseEventArgs) Handles Model1.MouseClick

        If e.Button = MouseButtons.Right Then
            Dim menuShown As Boolean = False
            Dim isSubTop As Boolean = False
            Dim isSubBottom As Boolean = False
            If Me.selectedEntity IsNot Nothing Then
                Dim et As BELVETECEntityCertificate = TryCast(Me.selectedEntity.EntityData, BELVETECEntityCertificate)
                If et IsNot Nothing Then
                    If et.Type = BELVETECSubEnums.entityType.sectionalBreaklineBottom Or et.Type = BELVETECSubEnums.entityType.sectionalBreaklineTop Then
                        isSubTop = True
                    End If

                    If e.Button = MouseButtons.Right And isSubTop Then

                        If Me.selectedSubRegion IsNot Nothing Then
                            Dim point As System.Drawing.Point = DirectCast(sender, System.Windows.Forms.Control).PointToScreen(e.Location)

                            Me.ContextMenuStrip1.Show(point)
                            menuShown = True
                        End If
                    End If

                End If
            Else
                If e.Button = MouseButtons.Right And menuShown = False Then
                    Dim point As System.Drawing.Point = DirectCast(sender, System.Windows.Forms.Control).PointToScreen(e.Location)

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the cross-section viewer for the parent section's string at that section's chainage.
    ''' </summary>
    Private Sub DisplayCrossSectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisplayCrossSectionToolStripMenuItem.Click
        If Me.selectedSubRegion IsNot Nothing Then

            LANTERIXApi.OpenLANTERIXCommand.openCrossSectionViewer(Me.selectedSubRegion.ParentSection.StringName, Me.selectedSubRegion.ParentSection.Chainage)
        End If
    End Sub

    ''' <summary>
    ''' Keeps one shared cross-section design form in BELVETECVisDesignData. A new form is built
    ''' when none exists or the old one is disposed, and otherwise the existing form gets
    ''' updateSection. The chainage is snapped by returnNearestChainage. On a first use, the new
    ''' form is not disposed, so updateSection is also called on it with the same string and
    ''' chainage.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem8.Click
        If Me.selectedSubRegion IsNot Nothing Then
            If BELVETECVisDesignData.xSectDesignForm Is Nothing Then
                BELVETECVisDesignData.xSectDesignForm = New AJEBfrmCrossSectionDesign(Me.selectedSubRegion.ParentSection.StringName, LANTERIXApi.Strings.returnNearestChainage(Me.selectedSubRegion.ParentSection.StringName, Me.selectedSubRegion.ParentSection.Chainage))

            End If
            If BELVETECVisDesignData.xSectDesignForm.IsDisposed Then
                BELVETECVisDesignData.xSectDesignForm = New AJEBfrmCrossSectionDesign(Me.selectedSubRegion.ParentSection.StringName, LANTERIXApi.Strings.returnNearestChainage(Me.selectedSubRegion.ParentSection.StringName, Me.selectedSubRegion.ParentSection.Chainage))

            Else
                BELVETECVisDesignData.xSectDesignForm.updateSection(Me.selectedSubRegion.ParentSection.StringName, LANTERIXApi.Strings.returnNearestChainage(Me.selectedSubRegion.ParentSection.StringName, Me.selectedSubRegion.ParentSection.Chainage))
            End If
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(BELVETECVisDesignData.xSectDesignForm)

        End If
    End Sub

    ''' <summary>
    ''' Opens the volume report for the selected region's parent section string.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        If Me.selectedSubRegion IsNot Nothing Then

            LANTERIXApi.OpenLANTERIXCommand.openVolumeReport(Me.selectedSubRegion.ParentSection.StringName)
        End If
    End Sub

    Private Sub WaterDropToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WaterDropToolStripMenuItem.Click
    End Sub

    ''' <summary>
    ''' Creates a new modeless variation editor on each click, unlike the shared cross-section
    ''' design form.
    ''' </summary>
    Private Sub SubgradeVariationEditorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SubgradeVariationEditorToolStripMenuItem.Click
        If Me.selectedSubRegion.ParentSection IsNot Nothing Then
            Dim sgve As New AJEBfrmSubgradeVariationEditor(Me.selectedSubRegion.ParentSection.StringName)
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(sgve)
        End If
    End Sub

    ''' <summary>
    ''' After the section styles dialog closes, the strings are marked for redraw and fully rebuilt
    ''' so that the changed styles take effect.
    ''' </summary>
    Private Sub ribBtnSubgradeSectionStyles_Click(sender As Object, e As EventArgs) Handles ribBtnSubgradeSectionStyles.Click
        Dim ps As New AJEBfrmSubgradeSectionStyle
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(ps)
        If BELVETECViewerSession.curSubModel IsNot Nothing Then

            BELVETECViewerSession.curSubModel.SetStringsToRedraw()
            BELVETECViewerSession.curSubModel.Update(True, True)

        End If

    End Sub

    ''' <summary>
    ''' The reset runs only after a Yes answer and only with a current sub-model. The strings are
    ''' then rebuilt and drawn using the same path as the region toggle.
    ''' </summary>
    Private Sub ribBtnResetAllStringsBottomDatum_Click(sender As Object, e As EventArgs) Handles ribBtnResetAllStringsBottomDatum.Click
        Dim result As Integer = MessageBox.Show("Are you sure you want to reset all strings to bottom datum?", "Reset To Datum", MessageBoxButtons.YesNo)
        If result = DialogResult.Yes Then
            If BELVETECViewerSession.curSubModel IsNot Nothing Then
                BELVETECViewerSession.curSubModel.ResetAllStringsToBottomDatum()
                BELVETECViewerSession.curSubModel.SetStringsToRedraw()
                BELVETECViewerSession.curSubModel.Update(False, True)
                BELVETECViewerSession.curSubModel.Draw(True, False)

            End If

        End If
    End Sub

    ''' <summary>
    ''' Same confirm, reset and rebuild sequence, applied to the surface resolve parameters.
    ''' </summary>
    Private Sub ribBtnResetSurfaceResolve_Click(sender As Object, e As EventArgs) Handles ribBtnResetSurfaceResolve.Click
        Dim result As Integer = MessageBox.Show("Are you sure you want to reset surface resolve parameters for all strings?", "Reset To Surface Resolve", MessageBoxButtons.YesNo)
        If result = DialogResult.Yes Then
            If BELVETECViewerSession.curSubModel IsNot Nothing Then
                BELVETECViewerSession.curSubModel.ResetAllSurfaceResolve()
                BELVETECViewerSession.curSubModel.SetStringsToRedraw()
                BELVETECViewerSession.curSubModel.Update(False, True)
                BELVETECViewerSession.curSubModel.Draw(True, False)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens a new modeless breakline editor when a sub-model is loaded.
    ''' </summary>
    Private Sub ribBtnSubBreaklineEditor_Click(sender As Object, e As EventArgs) Handles ribBtnSubBreaklineEditor.Click
        If BELVETECViewerSession.curSubModel IsNot Nothing Then
            Dim sbrk As New AJEBfrmSubBreaklineEditor
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(sbrk)

        End If
    End Sub

    ''' <summary>
    ''' Only stores the checkbox state in the viewer manager through SetFromRibbon. Nothing is
    ''' redrawn here.
    ''' </summary>
    Private Sub ribChkDynamicUpdate_CheckBoxCheckChanged(sender As Object, e As EventArgs) Handles ribChkDynamicUpdate.CheckBoxCheckChanged
        If BELVETECViewerSession.curSubModel IsNot Nothing Then
            If Not Me.loading Then
                BELVETECViewerSession.curViewerManager.SetFromRibbon()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Modifiers must equal Keys.Control exactly, so Ctrl+R triggers a full Update but Ctrl+Shift+R
    ''' does not.
    ''' </summary>
    Private Sub Model1_KeyDown(sender As Object, e As KeyEventArgs) Handles Model1.KeyDown
        If e.Modifiers = Keys.Control Then
            If e.KeyCode = Keys.R Then
                If BELVETECViewerSession.curSubModel IsNot Nothing Then
                    BELVETECViewerSession.curSubModel.Update(True, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The polyline layer dialog is modal. Polylines are created or updated with the chosen Style
    ''' only when the dialog was not cancelled, and the confirmation message follows.
    ''' </summary>
    Private Sub ribBtnOutputPolylines_Click(sender As Object, e As EventArgs) Handles ribBtnOutputPolylines.Click
        If BELVETECViewerSession.curSubModel IsNot Nothing Then


            Dim plo As New AJEBfrmSubgradePolylineLayerExport
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(plo)
            If plo.Cancelled = False Then
                BELVETECSubUtils.CreateUpdateCADPolylines(BELVETECViewerSession.curSubModel, plo.Style)
                MessageBox.Show("3D Polylines have been created.", "Output Polylines", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

#Region "Properties"

#End Region
End Class
