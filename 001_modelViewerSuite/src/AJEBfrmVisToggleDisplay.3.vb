' Fills the visualisation display dialog from shared settings objects, with Init driving the whole
' sequence. Init builds the surface list and fills the combos. It then either applies the public
' defaults on a first load and writes them to the refresh file, or reloads saved refresh data.
' After that it fills the renderer, lighting, point-cloud and model-string controls and copies the
' values held in BELVETECVisLocalMVSettings into the checkboxes and radio buttons.
' LoadPublicSettings copies from BELVETECVisSettings. display3dDataToForm and setLightSettings
' move renderer, shadow, anti-aliasing and per-light values into the controls. The FormLoad flag
' is raised while controls are written and lowered afterwards.
Imports ardLibraries
Imports ardLibraries.modPublics
Imports LANTERIXApi
Imports modelViewerSuite.BELVETECEnums

Partial Public Class AJEBfrmVisToggleDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the public default styles into the style combos and the local settings, then turns
    ''' the default visual style name into the numeric VisualStyle code.
    ''' </summary>
    Public Sub LoadPublicSettings()
        cboPrimaryDesignStyles.Text = BELVETECVisSettings.DefaultPrimaryStyle
        cboBaseSurfaceStyles.Text = BELVETECVisSettings.DefaultBaseStyle
        cboLabelStyleRoadNames.Text = BELVETECVisSettings.RoadNamesStyle
        cboLabelStyleDesignData.Text = BELVETECVisSettings.DesignDataStyle
        BELVETECVisLocalMVSettings.AutoUpdate = BELVETECVisSettings.AutoUpdate
        BELVETECVisLocalMVSettings.Exaggeration = BELVETECVisSettings.DefaultExaggeration

        ' Each name maps to one code: Rendered 1, Shaded with Edges 2, Shaded 3, Wireframe 4,
        ' Rendered with Edges 5. For example "Shaded" matches only the fourth test and gives 3. A
        ' name that matches none of the five leaves VisualStyle at its previous value.
        If BELVETECVisSettings.DefaultVisualStyle = "Rendered" Then
            BELVETECVisLocalMVSettings.VisualStyle = 1
        End If
        If BELVETECVisSettings.DefaultVisualStyle = "Rendered with Edges" Then
            BELVETECVisLocalMVSettings.VisualStyle = 5
        End If
        If BELVETECVisSettings.DefaultVisualStyle = "Shaded with Edges" Then
            BELVETECVisLocalMVSettings.VisualStyle = 2
        End If
        If BELVETECVisSettings.DefaultVisualStyle = "Shaded" Then
            BELVETECVisLocalMVSettings.VisualStyle = 3
        End If
        If BELVETECVisSettings.DefaultVisualStyle = "Wireframe" Then
            BELVETECVisLocalMVSettings.VisualStyle = 4
        End If
    End Sub

    ''' <summary>
    ''' FirstTimeLoad asks for the default-settings path, but the refresh-file check below can
    ''' override it. Each step fills controls that later steps read, so the order matters.
    ''' </summary>
    Public Sub Init(ByVal FirstTimeLoad As Boolean)

        belvetecTrans.evaluateForm(Me, True)

        ' A failure while building the surface list is swallowed so the rest of the dialog still
        ' loads.
        Try
            zdat.mysurface.makeSUrfaceList(True)
        Catch ex As Exception

        End Try

        Try
            ' FormLoad is raised before any control is written. It is cleared again either after
            ' the settings are copied or in the outer Catch.
            FormLoad = True


            Try
                ' A missing ribbon image only leaves the button without an image, because this has
                ' its own Try.
                Me.btnSatelliteImage.Image = System.Drawing.Image.FromFile(zdat.filePaths.commonFolder & "Visualisation/Ribbon/SatelliteToSurface-16x16.png")
            Catch ex As Exception

            End Try

            BELVETECVisToggleDisplay.PopulateCombos(cboPrimaryDesign, cboBaseSurface, Nothing)
            AJEBclsModelStyle.LoadRoadStyles(cboPrimaryDesignStyles)
            AJEBclsModelStyle.PopulateMaterialGroupList(cboBaseSurfaceStyles, True, False)
            ' LoadAdditionalSurfaces receives the current text of the two surface combos, so it
            ' has to run after PopulateCombos has filled them.
            BELVETECVisToggleDisplay.LoadAdditionalSurfaces(dgvSurfaceList, cboBaseSurface.Text, cboPrimaryDesign.Text)
            LoadLabelStyles("")
            BELVETECUtilities.PopulateRoadListCombo(cboDesignDataRoadName)
            BELVETECUtilities.PopulateCodeListCombo(cboCodeFilterCodeDDF)

            ' If VisRefresh.xml exists in the data folder, the reload path is forced even when the
            ' caller passed True.
            If System.IO.File.Exists(zdat.filePaths.datafolder & "VisRefresh.xml") Then
                FirstTimeLoad = False
            End If
            ' On a first load, TotalModel is preferred as the primary surface when it exists. The
            ' public defaults and default lighting are then applied and written to
            ' RefreshFilePath, so the next Init can reload them.
            If FirstTimeLoad = True Then
                'sets the total model as the surface to be displayed when it exists.
                If BELVETECUtilities.SurfaceExists("TotalModel") Then
                    cboPrimaryDesign.Text = "TotalModel"
                End If

                LoadPublicSettings()

                BELVETECVisLocalMVSettings.setupDefaultLighting()
                BELVETECVisLocalMVSettings.write(BELVETECVisualisation.RefreshFilePath)
            Else
                ' Two separate files are checked here. If VisRefresh.xml exists but
                ' RefreshFilePath does not, default lighting is set up before LoadRefreshXML.
                ' Otherwise the saved refresh data is loaded directly.
                If System.IO.File.Exists(zdat.filePaths.datafolder & "VisRefresh.xml") Then
                    If System.IO.File.Exists(BELVETECVisualisation.RefreshFilePath) = False Then
                        BELVETECVisLocalMVSettings.setupDefaultLighting()
                        LoadRefreshXML()
                    Else
                        Me.LoadRefreshData()

                    End If
                Else
                    Me.LoadRefreshData()

                End If
            End If

            ' The fixed option lists are filled before display3dDataToForm, which selects entries
            ' by setting Text to one of these strings.
            cboRenderer.Items.Add("OpenGL")
            cboRenderer.Items.Add("DirectX")
            cboAntiAliasingRate.Items.Add("x4")
            cboAntiAliasingRate.Items.Add("x8")
            cboAntiAliasingRate.Items.Add("x16")
            cboShadowQuality.Items.Add("Low")
            cboShadowQuality.Items.Add("Medium")
            cboShadowQuality.Items.Add("High")

            cboLight.Items.Add("Light1")
            cboLight.Items.Add("Light2")
            cboLight.Items.Add("Light3")
            cboLight.Items.Add("Light4")
            cboLightType.Items.Add("Directional")
            cboLightType.Items.Add("Point")
            cboLightType.Items.Add("Spot")

            ' setLightSettings, called from inside this, ends by clearing FormLoad, so the flag is
            ' False from this point until the end of Init.
            display3dDataToForm()

            ' All ten column combos are filled first, so that LoadfromFile can then set their
            ' values from the saved point-cloud format.
            BELVETECPointCloudFormat.FillCol(cboCol1)
            BELVETECPointCloudFormat.FillCol(cboCol2)
            BELVETECPointCloudFormat.FillCol(cboCol3)
            BELVETECPointCloudFormat.FillCol(cboCol4)
            BELVETECPointCloudFormat.FillCol(cboCol5)
            BELVETECPointCloudFormat.FillCol(cboCol6)
            BELVETECPointCloudFormat.FillCol(cboCol7)
            BELVETECPointCloudFormat.FillCol(cboCol8)
            BELVETECPointCloudFormat.FillCol(cboCol9)
            BELVETECPointCloudFormat.FillCol(cboCol10)

            BELVETECPointCloudFormat.LoadfromFile(Me)
            ' Unlike the ribbon image, these icon loads have no inner Try. A missing file jumps to
            ' the outer Catch and skips every remaining step of Init.
            SaveDisplayToolStripMenuItem.Image = System.Drawing.Image.FromFile(ImagePath & "Save.ico")
            OpenDisplayToolStripMenuItem.Image = System.Drawing.Image.FromFile(ImagePath & "Open.ico")

            If BELVETECVisualisation.stringerMode Then
            End If


            ' The button caption names the mode the user would switch to: it reads Run Global
            ' while running locally, and Run Local otherwise.
            If BELVETECVisLocalMVSettings.RunLocally Then
                btnRunLocal.Text = "Run Global"
            Else
                btnRunLocal.Text = "Run Local"
            End If

            refreshSurfaceContoursDGV()

            ' With no primary surface selected, the primary visibility box is unticked.
            If cboPrimaryDesign.Text = "" Then
                chkPrimaryVisible.Checked = False

            End If

            'new code added for modifying model strings.
            Dim Modellist As New List(Of String)
            ' TotalModel is always the first entry, followed by whatever models the API returns.
            ' The Nothing check keeps a missing list from stopping the load.
            LANTERIXApi.Lists.returnModelList(Modellist, False)
            cboModelName.Items.Add("TotalModel")
            If Modellist IsNot Nothing Then
                For Each model As String In Modellist
                    cboModelName.Items.Add(model)
                Next
            End If
            ' The saved model-string name, visibility and line weight are restored after the list
            ' is filled.
            cboModelName.Text = BELVETECVisLocalMVSettings.modelStringsName
            chkShowModelStrings.Checked = BELVETECVisLocalMVSettings.showModelStrings
            txtModelLineWeight.Text = BELVETECVisLocalMVSettings.modelLineWeight

            ' If reading the profile and section analysis settings fails, the error is swallowed
            ' and both checkboxes keep their previous state.
            Try
                BELVETECVisualisation.profileAndSectionAnalysis = BELVETECProfileAndSectionAnalysis.Read()
                chkShowVerticalProfileAnalysis.Checked = BELVETECVisualisation.profileAndSectionAnalysis.UseVerticalProfileAnalysis
                chkShowXSectAnalysis.Checked = BELVETECVisualisation.profileAndSectionAnalysis.UseCrossSectionAnalysis
            Catch ex As Exception

            End Try

            ' Each pair of radio buttons is set explicitly both ways, so exactly one of the pair
            ' ends up checked whatever the controls held before.
            If BELVETECVisLocalMVSettings.useKatoSurface = True Then
                rdoKatoSurfaceEngine.Checked = True
                rdoLegacySurface.Checked = False
            Else
                rdoKatoSurfaceEngine.Checked = False
                rdoLegacySurface.Checked = True
            End If

            chkTreatAllBdyAsHide.Checked = BELVETECVisLocalMVSettings.allBoundariesHide
            chkSimplifySurface.Checked = BELVETECVisLocalMVSettings.simplifySurface

            If BELVETECVisLocalMVSettings.useLevelDifference = True Then
                rdoLevelDifference.Checked = True
                rdoGrade.Checked = False
            Else
                rdoLevelDifference.Checked = False
                rdoGrade.Checked = True
            End If
            ' The level difference and grade values are both shown, whichever simplify mode is
            ' selected.
            txtLevelDifference.Text = BELVETECVisLocalMVSettings.levelDifference
            txtGrade.Text = BELVETECVisLocalMVSettings.gradeSimplify

            If BELVETECVisLocalMVSettings.usePointMethod = True Then
                rdoPointMethod.Checked = True
                rdoEdgeMethod.Checked = False
            Else
                rdoPointMethod.Checked = False
                rdoEdgeMethod.Checked = True
            End If

            chkFastRefresh.Checked = BELVETECVisLocalMVSettings.fastRefresh

            If BELVETECVisLocalMVSettings.useCacheMode = True Then
                rdoCacheBase.Checked = True
                rdoTransparency.Checked = False
            Else
                rdoCacheBase.Checked = False
                rdoTransparency.Checked = True
            End If

            txtTransparencyVale.Text = BELVETECVisLocalMVSettings.transparencyValue

            ' FormLoad is cleared before updateObjectDisplayTab and LoadSurfaceAnalysis, so those
            ' two run with the flag False.
            FormLoad = False

            updateObjectDisplayTab()

            Call BELVETECVisToggleDisplay.LoadSurfaceAnalysis(dgvSurfaceAnalysis)
        Catch ex As Exception
            ' Any exception in the main block is logged and FormLoad is reset, and none of the
            ' remaining steps run.
            Call modStandardRoutines.debugPrintException(ex)
            FormLoad = False
        End Try
    End Sub
    ''' <summary>
    ''' Copies the active, stationary, type, position and direction values of the light named in
    ''' cboLight into the single shared set of light controls. Text other than Light1 to Light4
    ''' changes nothing, and FormLoad is raised while the controls are written.
    ''' </summary>
    Private Sub setLightSettings()
        FormLoad = True
        If cboLight.Text = "Light1" Then
            chkLightActive.Checked = BELVETECVisLocalMVSettings.light1.active
            chkLightStationary.Checked = BELVETECVisLocalMVSettings.light1.stationary
            ' Each light type maps to one entry. A type matching none of the three leaves
            ' cboLightType showing its previous text.
            If BELVETECVisLocalMVSettings.light1.type = lightType.directional Then
                cboLightType.Text = "Directional"
            End If
            If BELVETECVisLocalMVSettings.light1.type = lightType.point Then
                cboLightType.Text = "Point"
            End If
            If BELVETECVisLocalMVSettings.light1.type = lightType.spot Then
                cboLightType.Text = "Spot"
            End If
            txtLightPosX.Text = BELVETECVisLocalMVSettings.light1.posX
            txtLightPosY.Text = BELVETECVisLocalMVSettings.light1.posY
            txtLightPosZ.Text = BELVETECVisLocalMVSettings.light1.posZ
            txtLightDirX.Text = BELVETECVisLocalMVSettings.light1.dirX
            txtLightDirY.Text = BELVETECVisLocalMVSettings.light1.dirY
            txtLightDirZ.Text = BELVETECVisLocalMVSettings.light1.dirZ
        End If
        ' Light2 to Light4 repeat the Light1 block field for field. A change to one block has to
        ' be made in all four.
        If cboLight.Text = "Light2" Then
            chkLightActive.Checked = BELVETECVisLocalMVSettings.light2.active
            chkLightStationary.Checked = BELVETECVisLocalMVSettings.light2.stationary
            If BELVETECVisLocalMVSettings.light2.type = lightType.directional Then
                cboLightType.Text = "Directional"
            End If
            If BELVETECVisLocalMVSettings.light2.type = lightType.point Then
                cboLightType.Text = "Point"
            End If
            If BELVETECVisLocalMVSettings.light2.type = lightType.spot Then
                cboLightType.Text = "Spot"
            End If
            txtLightPosX.Text = BELVETECVisLocalMVSettings.light2.posX
            txtLightPosY.Text = BELVETECVisLocalMVSettings.light2.posY
            txtLightPosZ.Text = BELVETECVisLocalMVSettings.light2.posZ
            txtLightDirX.Text = BELVETECVisLocalMVSettings.light2.dirX
            txtLightDirY.Text = BELVETECVisLocalMVSettings.light2.dirY
            txtLightDirZ.Text = BELVETECVisLocalMVSettings.light2.dirZ
        End If
        If cboLight.Text = "Light3" Then
            chkLightActive.Checked = BELVETECVisLocalMVSettings.light3.active
            chkLightStationary.Checked = BELVETECVisLocalMVSettings.light3.stationary
            If BELVETECVisLocalMVSettings.light3.type = lightType.directional Then
                cboLightType.Text = "Directional"
            End If
            If BELVETECVisLocalMVSettings.light3.type = lightType.point Then
                cboLightType.Text = "Point"
            End If
            If BELVETECVisLocalMVSettings.light3.type = lightType.spot Then
                cboLightType.Text = "Spot"
            End If
            txtLightPosX.Text = BELVETECVisLocalMVSettings.light3.posX
            txtLightPosY.Text = BELVETECVisLocalMVSettings.light3.posY
            txtLightPosZ.Text = BELVETECVisLocalMVSettings.light3.posZ
            txtLightDirX.Text = BELVETECVisLocalMVSettings.light3.dirX
            txtLightDirY.Text = BELVETECVisLocalMVSettings.light3.dirY
            txtLightDirZ.Text = BELVETECVisLocalMVSettings.light3.dirZ
        End If
        If cboLight.Text = "Light4" Then
            chkLightActive.Checked = BELVETECVisLocalMVSettings.light4.active
            chkLightStationary.Checked = BELVETECVisLocalMVSettings.light4.stationary
            If BELVETECVisLocalMVSettings.light4.type = lightType.directional Then
                cboLightType.Text = "Directional"
            End If
            If BELVETECVisLocalMVSettings.light4.type = lightType.point Then
                cboLightType.Text = "Point"
            End If
            If BELVETECVisLocalMVSettings.light4.type = lightType.spot Then
                cboLightType.Text = "Spot"
            End If
            txtLightPosX.Text = BELVETECVisLocalMVSettings.light4.posX
            txtLightPosY.Text = BELVETECVisLocalMVSettings.light4.posY
            txtLightPosZ.Text = BELVETECVisLocalMVSettings.light4.posZ
            txtLightDirX.Text = BELVETECVisLocalMVSettings.light4.dirX
            txtLightDirY.Text = BELVETECVisLocalMVSettings.light4.dirY
            txtLightDirZ.Text = BELVETECVisLocalMVSettings.light4.dirZ
        End If
        ' Clearing FormLoad here also clears it for any caller that had raised it, including Init.
        FormLoad = False
    End Sub

    ''' <summary>
    ''' Writes the renderer, clipping, large-model, shadow and anti-aliasing settings into the form,
    ''' then refreshes the light controls.
    ''' </summary>
    Private Sub display3dDataToForm()
        txtClippingPlaneRate.Text = BELVETECVisLocalMVSettings.clippingPlaneRate
        ' Any value other than True for useOpenGL selects DirectX.
        If BELVETECVisLocalMVSettings.useOpenGL = True Then
            cboRenderer.Text = "OpenGL"
        Else
            cboRenderer.Text = "DirectX"
        End If
        chkLargeModelMode.Checked = BELVETECVisLocalMVSettings.largeModelMode
        chkShadows.Checked = BELVETECVisLocalMVSettings.displayShadows
        ' A shadow mode matching none of the three levels leaves cboShadowQuality unchanged.
        If BELVETECVisLocalMVSettings.shadowMode = shadowQuality.low Then
            cboShadowQuality.Text = "Low"
        End If
        If BELVETECVisLocalMVSettings.shadowMode = shadowQuality.medium Then
            cboShadowQuality.Text = "Medium"
        End If
        If BELVETECVisLocalMVSettings.shadowMode = shadowQuality.high Then
            cboShadowQuality.Text = "High"
        End If
        chkAntiAliasing.Checked = BELVETECVisLocalMVSettings.antiAliasing
        ' The anti-aliasing enum maps to x4, x8 or x16 in the same way. An unmatched rate leaves
        ' the previous text in place.
        If BELVETECVisLocalMVSettings.antiAliasingRate = BELVETECEnums.antiAliasing.x4 Then
            cboAntiAliasingRate.Text = "x4"
        End If
        If BELVETECVisLocalMVSettings.antiAliasingRate = BELVETECEnums.antiAliasing.x8 Then
            cboAntiAliasingRate.Text = "x8"
        End If
        If BELVETECVisLocalMVSettings.antiAliasingRate = BELVETECEnums.antiAliasing.x16 Then
            cboAntiAliasingRate.Text = "x16"
        End If
        ' The light controls show whichever light cboLight currently names.
        setLightSettings()
    End Sub

End Class
