''' <summary>
''' Shows the earthworks cut and fill for one string, by cross-section, and draws the section at a
''' chosen chainage in an Eyeshot viewport. The combos and text boxes feed a
''' BELVETECStringSectionalVolumes object held in currentStringCalc, which is built new or updated
''' in place by CalculateString. The drawn section can carry subgrade regions from curSubString, and
''' UpdateResults writes its totals and per-section figures to the text boxes. The loading flag
''' stops event handlers from firing while the code itself changes controls. Build order matters:
''' initialiseSubgradeData creates curSubModel, processStringSubgrade needs it to build
''' curSubString, and a full CalculateString passes curSubString into the new calculation.
''' </summary>
Public Class AJEBfrmSectionalVolumes
    ''' <summary>
    ''' Stays Nothing until CalculateString(True) first runs, so handlers that redraw or recalculate
    ''' check it before use; a full update replaces it and a partial update changes it in place.
    ''' </summary>
    Private currentStringCalc As BELVETECStringSectionalVolumes
    ''' <summary>
    ''' Made by initialiseSubgradeData; while it is Nothing, processStringSubgrade does nothing and
    ''' curSubString stays unset.
    ''' </summary>
    Private curSubModel As BELVETECSubModel
    ''' <summary>
    ''' Rebuilt for the selected string by processStringSubgrade, then passed to the calculation's
    ''' constructor and Update and read by GetSubgradeSection.
    ''' </summary>
    Private curSubString As BELVETECSubString
    ''' <summary>
    ''' Starts True so that setting control values in Load fires no calculation early;
    ''' CalculateString and updateCalculationMethod also raise it while they refill combos.
    ''' </summary>
    Private loading As Boolean = True
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Design1.AskForAntiAliasing = True
        Design1.AskForHardwareAcceleration = True
        Design1.AntiAliasingSamples = devDept.Graphics.antialiasingSamplesNumberType.x16
        Design1.AntiAliasing = True
        Design1.ActiveViewport.OriginSymbol.Visible = False
        ' Panning uses the middle mouse button with no modifier key.
        Design1.ActiveViewport.Pan.MouseButton = New devDept.Eyeshot.Control.MouseButton(System.Windows.Forms.MouseButtons.Middle, devDept.Eyeshot.Control.modifierKeys.None)
        Design1.ActiveViewport.DisplayMode = devDept.Eyeshot.displayType.Shaded
        Design1.Shaded.ShowInternalWires = False
        ' Silhouettes are off in wireframe, shaded and rendered modes, so changing display mode
        ' does not bring them back.
        Design1.Wireframe.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.None
        Design1.Shaded.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.None
        Design1.Rendered.SilhouettesDrawingMode = devDept.Eyeshot.silhouettesDrawingType.None
        Design1.ToolBar.Visible = False
        Design1.ActiveViewport.CoordinateSystemIcon.Visible = False
    End Sub
    ''' <summary>
    ''' cboVE gets its value first because every draw parses it with CDbl. The subgrade model, then
    ''' the substring, then a full calculation are built in that order, since each needs the one
    ''' before. loading is cleared last.
    ''' </summary>
    Private Sub AJEBfrmSectionalVolumes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cboVE.Text = "2"
        LANTERIXApi.PopulateControls.PopulateStringListCombo(cboStringName, False)
        LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(cboBaseSurface, False)
        cboBaseSurface.Text = ardLibraries.modPublics.zdat.myDefaults.mexistingSUrface
        cboSectionalCalculationMethod.Text = "String (Subgrade Inclusive)"
        ' The subgrade-inclusive method leaves a single "String" entry in cboDesign, and that
        ' value is what makes CalculateString include subgrade.
        updateCalculationMethod()
        cboCalculationMethod.Text = "Average-End-Area"
        initialiseSubgradeData()
        processStringSubgrade()
        CalculateString(True)
        loading = False
    End Sub
    ''' <summary>
    ''' With the subgrade-inclusive method the design list holds only "String"; otherwise it holds
    ''' the surface list and "TotalModel" is picked. loading is raised only while the surface list
    ''' is filled, so setting Text afterwards can fire cboDesign_SelectedIndexChanged and trigger a
    ''' full recalculation.
    ''' </summary>
    Private Sub updateCalculationMethod()
        cboDesign.Items.Clear()
        If cboSectionalCalculationMethod.Text = "String (Subgrade Inclusive)" Then
            cboDesign.Items.Add("String")
            cboDesign.Text = "String"
        Else
            loading = True
            LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(cboDesign, False)
            loading = False
            cboDesign.Text = "TotalModel"
        End If
    End Sub
    ''' <summary>
    ''' With fullUpdate True, a new calculation is built from every input, the chainage list is
    ''' refilled, and the section is drawn. With False, the existing object gets the surface,
    ''' factors, method, curvature flag and substring through Update, then is redrawn. loading stays
    ''' True throughout, so refilling cboChainage does not re-enter through its own handler.
    ''' </summary>
    Private Sub CalculateString(Optional fullUpdate As Boolean = True)
        loading = True
        Dim includeSubgradeInCalculation As Boolean = False
        If fullUpdate Then
            ' Subgrade is included only when the design is "String", which happens only under the
            ' subgrade-inclusive sectional method.
            If cboDesign.Text = "String" Then
                includeSubgradeInCalculation = True
            End If
            ' Any method text other than "Average-End-Area" gives prismoidal.
            If cboCalculationMethod.Text = "Average-End-Area" Then
                ' Both factor boxes must hold numbers here; only the factor TextChanged handlers
                ' check this before they call.
                currentStringCalc = New BELVETECStringSectionalVolumes(cboStringName.Text, "", cboDesign.Text, includeSubgradeInCalculation, cboBaseSurface.Text, CDbl(txtCutFactor.Text), CDbl(txtFillFactor.Text), BELVETECSectionVolumeMethod.averageEndArea, curSubString, chkApplyCurvatureCorrection.Checked)
            Else
                currentStringCalc = New BELVETECStringSectionalVolumes(cboStringName.Text, "", cboDesign.Text, includeSubgradeInCalculation, cboBaseSurface.Text, CDbl(txtCutFactor.Text), CDbl(txtFillFactor.Text), BELVETECSectionVolumeMethod.prismoidal, curSubString, chkApplyCurvatureCorrection.Checked)
            End If
            ' Keeps the chainage the user was viewing: "150" stays 150, and a blank or non-numeric
            ' box gives 0. Because 0 means "none", a chosen chainage of exactly 0 falls back to
            ' the list's first entry.
            Dim curChainage As Double = 0
            If IsNumeric(cboChainage.Text) Then
                curChainage = CDbl(cboChainage.Text)
            End If
            Dim chList As List(Of Double) = LANTERIXApi.Strings.returnChainageListAll(cboStringName.Text)
            ' If the string has no chainages, the combo keeps its old items and nothing is drawn,
            ' but currentStringCalc has already been replaced.
            If chList.Count > 0 Then
                cboChainage.Items.Clear()
                For Each ch As Double In chList
                    cboChainage.Items.Add(ch)
                Next
                If curChainage <> 0 Then
                    ' The old chainage is put back even if the new string's list does not contain
                    ' it.
                    cboChainage.Text = curChainage
                Else
                    cboChainage.Text = chList.First
                End If

                ' Draws the section at this chainage with the vertical exaggeration from cboVE,
                ' and GetSubgradeSection supplies the subgrade entities added to the drawing.
                currentStringCalc.DrawSection(Design1, chkShowPolygons.Checked, False, False, False, CDbl(cboChainage.Text), CDbl(cboVE.Text), GetSubgradeSection)
                UpdateResults()
            End If
        Else
            ' A partial update does nothing until a full one has created the calculation.
            If currentStringCalc IsNot Nothing Then
                Dim usMethod As BELVETECSectionVolumeMethod = BELVETECSectionVolumeMethod.averageEndArea
                If cboCalculationMethod.Text = "Average-End-Area" Then
                    usMethod = BELVETECSectionVolumeMethod.averageEndArea
                Else
                    usMethod = BELVETECSectionVolumeMethod.prismoidal
                End If
                currentStringCalc.Update(cboBaseSurface.Text, CDbl(txtCutFactor.Text), CDbl(txtFillFactor.Text), usMethod, chkApplyCurvatureCorrection.Checked, curSubString, False)
                currentStringCalc.DrawSection(Design1, chkShowPolygons.Checked, False, False, False, CDbl(cboChainage.Text), CDbl(cboVE.Text), GetSubgradeSection)
                UpdateResults()
            End If
        End If
        loading = False
    End Sub
    ''' <summary>
    ''' All figures use three decimals, so a total cut of 1234.5 shows as "1234.500". The section
    ''' figures are taken at whatever chainage cboChainage holds.
    ''' </summary>
    Private Sub UpdateResults()
        If currentStringCalc IsNot Nothing Then
            txtTotalCut.Text = currentStringCalc.GetTotalCutVolume.ToString("F3")
            txtTotalFill.Text = currentStringCalc.GetTotalFillVolume.ToString("F3")

            txtSectionCutArea.Text = currentStringCalc.GetSectionTotalCutArea(CDbl(cboChainage.Text)).ToString("F3")
            txtSectionFillArea.Text = currentStringCalc.GetSectionTotalFillArea(CDbl(cboChainage.Text)).ToString("F3")

            txtSectionCutVolume.Text = currentStringCalc.GetSectionTotaLCutVolume(CDbl(cboChainage.Text)).ToString("F3")
            txtSectionFillVolume.Text = currentStringCalc.GetSectionTotalFillVolume(CDbl(cboChainage.Text)).ToString("F3")

        End If

    End Sub

    ''' <summary>
    ''' Choosing a chainage only redraws and refreshes the figures, with no recalculation. Items
    ''' added by CalculateString are skipped by the loading guard.
    ''' </summary>
    Private Sub cboChainage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboChainage.SelectedIndexChanged
        If Not loading Then
            If currentStringCalc IsNot Nothing Then
                currentStringCalc.DrawSection(Design1, chkShowPolygons.Checked, False, False, False, CDbl(cboChainage.Text), CDbl(cboVE.Text), GetSubgradeSection)
                UpdateResults()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the same sequence as Load, reloading the session and subgrade model before the full
    ''' calculation.
    ''' </summary>
    Private Sub btnRecalculate_Click(sender As Object, e As EventArgs) Handles btnRecalculate.Click
        initialiseSubgradeData()
        processStringSubgrade()
        CalculateString(True)
    End Sub
    ''' <summary>
    ''' Reruns the existing calculation with Calculate(False) and refreshes the figures, without
    ''' redrawing the section.
    ''' </summary>
    Private Sub Recalculate()
        If Not loading Then
            If currentStringCalc IsNot Nothing Then
                currentStringCalc.Calculate(False)
                UpdateResults()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The substring is rebuilt first because the full calculation's constructor takes
    ''' curSubString.
    ''' </summary>
    Private Sub cboStringName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStringName.SelectedIndexChanged
        If Not loading Then
            processStringSubgrade()
            CalculateString(True)
        End If
    End Sub

    ''' <summary>
    ''' The design name and the subgrade flag are constructor arguments, so a new design needs a
    ''' full rebuild.
    ''' </summary>
    Private Sub cboDesign_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDesign.SelectedIndexChanged
        If Not loading Then
            CalculateString(True)
        End If
    End Sub

    ''' <summary>
    ''' The base surface goes through Update, so a partial update is enough.
    ''' </summary>
    Private Sub cboBaseSurface_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBaseSurface.SelectedIndexChanged
        If Not loading Then
            CalculateString(False)
        End If
    End Sub
    ''' <summary>
    ''' Copies the left and right cut and fill resolve settings, twelve numbers and four check
    ''' boxes, into the datums of the section at the current chainage only. It then resolves that
    ''' section again and recalculates the whole string.
    ''' </summary>
    Private Sub UpdateSurfaceResolves()
        If Not loading And currentStringCalc IsNot Nothing Then
            ' GetSection can give Nothing for a chainage with no section, and then nothing is
            ' changed.
            Dim curSection As BELVETECVolumeSection = currentStringCalc.GetSection(CDbl(cboChainage.Text))
            If curSection IsNot Nothing Then
                Dim canSet As Boolean = True
                ' All twelve boxes must be numeric; while any one is cleared or holds text,
                ' nothing is applied, so partial typing leaves the section as it was.
                If Not IsNumeric(txtLeftResolveSlope.Text) Then canSet = False
                If Not IsNumeric(txtLeftExtensionSlope.Text) Then canSet = False
                If Not IsNumeric(txtLeftExtensionDistance.Text) Then canSet = False
                If Not IsNumeric(txtLeftResolveSlopeFill.Text) Then canSet = False
                If Not IsNumeric(txtLeftExtensionSlopeFill.Text) Then canSet = False
                If Not IsNumeric(txtLeftExtensionDistanceFill.Text) Then canSet = False

                If Not IsNumeric(txtRightResolveSlope.Text) Then canSet = False
                If Not IsNumeric(txtRightExtensionSlope.Text) Then canSet = False
                If Not IsNumeric(txtRightExtensionDistance.Text) Then canSet = False
                If Not IsNumeric(txtRightResolveSlopeFill.Text) Then canSet = False
                If Not IsNumeric(txtRightExtensionSlopeFill.Text) Then canSet = False
                If Not IsNumeric(txtRightExtensionDistanceFill.Text) Then canSet = False

                If canSet Then
                    curSection.LeftResolveDatum.ResolveSlopeCut = CDbl(txtLeftResolveSlope.Text)
                    curSection.LeftResolveDatum.ExtensionSlopeCut = CDbl(txtLeftExtensionSlope.Text)
                    curSection.LeftResolveDatum.ExtensionDistanceCut = CDbl(txtLeftExtensionDistance.Text)
                    curSection.LeftResolveDatum.UseCurrentSlopeCut = chkUseCurrentSlopeLeft.Checked

                    curSection.RightResolveDatum.ResolveSlopeCut = CDbl(txtRightResolveSlope.Text)
                    curSection.RightResolveDatum.ExtensionSlopeCut = CDbl(txtRightExtensionSlope.Text)
                    curSection.RightResolveDatum.ExtensionDistanceCut = CDbl(txtRightExtensionDistance.Text)
                    curSection.RightResolveDatum.UseCurrentSlopeCut = chkUseCurrentSlopeRight.Checked

                    curSection.LeftResolveDatum.ResolveSlopeFill = CDbl(txtLeftResolveSlopeFill.Text)
                    curSection.LeftResolveDatum.ExtensionSlopeFill = CDbl(txtLeftExtensionSlopeFill.Text)
                    curSection.LeftResolveDatum.ExtensionDistanceFill = CDbl(txtLeftExtensionDistanceFill.Text)
                    curSection.LeftResolveDatum.UseCurrentSlopeFill = chkUseCurrentSlopeLeftFill.Checked

                    curSection.RightResolveDatum.ResolveSlopeFill = CDbl(txtRightResolveSlopeFill.Text)
                    curSection.RightResolveDatum.ExtensionSlopeFill = CDbl(txtRightExtensionSlopeFill.Text)
                    curSection.RightResolveDatum.ExtensionDistanceFill = CDbl(txtRightExtensionDistanceFill.Text)
                    curSection.RightResolveDatum.UseCurrentSlopeFill = chkUseCurrentSlopeRightFill.Checked

                    ' The section's points are resolved before Calculate(True), so the totals and
                    ' the drawing reflect the new datums.
                    currentStringCalc.CalculateSectionPointsAndResolve(curSection, Nothing)
                    currentStringCalc.Calculate(True)
                    currentStringCalc.DrawSection(Design1, chkShowPolygons.Checked, False, False, False, CDbl(cboChainage.Text), CDbl(cboVE.Text), GetSubgradeSection)
                    UpdateResults()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' This and the other resolve TextChanged handlers rely on UpdateSurfaceResolves for the
    ''' loading check.
    ''' </summary>
    Private Sub txtLeftResolveSlope_TextChanged(sender As Object, e As EventArgs) Handles txtLeftResolveSlope.TextChanged
        UpdateSurfaceResolves()
    End Sub

    Private Sub txtLeftExtensionDistance_TextChanged(sender As Object, e As EventArgs) Handles txtLeftExtensionDistance.TextChanged
        UpdateSurfaceResolves()
    End Sub

    Private Sub txtLeftExtensionSlope_TextChanged(sender As Object, e As EventArgs) Handles txtLeftExtensionSlope.TextChanged
        UpdateSurfaceResolves()
    End Sub

    Private Sub txtRightResolveSlope_TextChanged(sender As Object, e As EventArgs) Handles txtRightResolveSlope.TextChanged
        UpdateSurfaceResolves()
    End Sub

    Private Sub txtRightExtensionDistance_TextChanged(sender As Object, e As EventArgs) Handles txtRightExtensionDistance.TextChanged
        UpdateSurfaceResolves()
    End Sub

    Private Sub txtRightExtensionSlope_TextChanged(sender As Object, e As EventArgs) Handles txtRightExtensionSlope.TextChanged
        UpdateSurfaceResolves()
    End Sub

    ''' <summary>
    ''' Ticking disables the matching extension slope box and then reapplies every resolve setting;
    ''' during loading the box's enabled state is left as is.
    ''' </summary>
    Private Sub chkUseCurrentSlopeRight_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseCurrentSlopeRight.CheckedChanged
        If Not loading Then
            If chkUseCurrentSlopeRight.Checked = True Then
                txtRightExtensionSlope.Enabled = False
            Else
                txtRightExtensionSlope.Enabled = True
            End If
            UpdateSurfaceResolves()
        End If
    End Sub

    Private Sub chkUseCurrentSlopeLeft_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseCurrentSlopeLeft.CheckedChanged
        If Not loading Then
            If chkUseCurrentSlopeLeft.Checked = True Then
                txtLeftExtensionSlope.Enabled = False
            Else
                txtLeftExtensionSlope.Enabled = True
            End If
            UpdateSurfaceResolves()
        End If
    End Sub

    ''' <summary>
    ''' Toggling the polygons only redraws.
    ''' </summary>
    Private Sub chkShowPolygons_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowPolygons.CheckedChanged
        If Not loading Then
            If currentStringCalc IsNot Nothing Then
                currentStringCalc.DrawSection(Design1, chkShowPolygons.Checked, False, False, False, CDbl(cboChainage.Text), CDbl(cboVE.Text), GetSubgradeSection)
                UpdateResults()
            End If
        End If
    End Sub

    Private Sub txtLeftResolveSlopeFill_TextChanged(sender As Object, e As EventArgs) Handles txtLeftResolveSlopeFill.TextChanged
        UpdateSurfaceResolves()
    End Sub

    Private Sub txtLeftExtensionDistanceFill_TextChanged(sender As Object, e As EventArgs) Handles txtLeftExtensionDistanceFill.TextChanged
        UpdateSurfaceResolves()
    End Sub

    Private Sub txtLeftExtensionSlopeFill_TextChanged(sender As Object, e As EventArgs) Handles txtLeftExtensionSlopeFill.TextChanged
        UpdateSurfaceResolves()
    End Sub

    Private Sub chkUseCurrentSlopeLeftFill_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseCurrentSlopeLeftFill.CheckedChanged
        If Not loading Then
            If chkUseCurrentSlopeLeftFill.Checked = True Then
                txtLeftExtensionSlopeFill.Enabled = False
            Else
                txtLeftExtensionSlopeFill.Enabled = True
            End If
            UpdateSurfaceResolves()
        End If
    End Sub

    Private Sub txtRightResolveSlopeFill_TextChanged(sender As Object, e As EventArgs) Handles txtRightResolveSlopeFill.TextChanged
        UpdateSurfaceResolves()
    End Sub

    Private Sub txtRightExtensionDistanceFill_TextChanged(sender As Object, e As EventArgs) Handles txtRightExtensionDistanceFill.TextChanged
        UpdateSurfaceResolves()
    End Sub

    Private Sub txtRightExtensionSlopeFill_TextChanged(sender As Object, e As EventArgs) Handles txtRightExtensionSlopeFill.TextChanged
        UpdateSurfaceResolves()
    End Sub

    Private Sub chkUseCurrentSlopeRightFill_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseCurrentSlopeRightFill.CheckedChanged
        If Not loading Then
            If chkUseCurrentSlopeRightFill.Checked = True Then
                txtRightExtensionSlopeFill.Enabled = False
            Else
                txtRightExtensionSlopeFill.Enabled = True
            End If
            UpdateSurfaceResolves()
        End If
    End Sub

    ''' <summary>
    ''' A method change is passed to Update, so the calculation is not rebuilt.
    ''' </summary>
    Private Sub cboCalculationMethod_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCalculationMethod.SelectedIndexChanged
        If Not loading Then
            CalculateString(False)
        End If
    End Sub

    ''' <summary>
    ''' Both factors are checked because Update parses both boxes, whichever one changed.
    ''' </summary>
    Private Sub txtCutFactor_TextChanged(sender As Object, e As EventArgs) Handles txtCutFactor.TextChanged
        If Not loading AndAlso IsNumeric(txtCutFactor.Text) AndAlso IsNumeric(txtFillFactor.Text) Then
            CalculateString(False)
        End If
    End Sub

    Private Sub txtFillFactor_TextChanged(sender As Object, e As EventArgs) Handles txtFillFactor.TextChanged
        If Not loading AndAlso IsNumeric(txtCutFactor.Text) AndAlso IsNumeric(txtFillFactor.Text) Then
            CalculateString(False)
        End If
    End Sub
    ''' <summary>
    ''' Loads the viewer session and builds an automatic sub model named "SectionalVolumes" on
    ''' "TotalModel", using the first section style. At least one style must exist, or First throws.
    ''' curSubString still refers to the old model until processStringSubgrade runs.
    ''' </summary>
    Private Sub initialiseSubgradeData()

        BELVETECViewerSession.Load()
        Dim startStyle As BELVETECSubgradeSectionStyle = BELVETECSubgradeSectionStylesManager.SectionStyles.First()
        AJEBclsModelStyle.LoadMaterialGroups(Design1)
        curSubModel = New BELVETECSubModel("SectionalVolumes", "TotalModel", "", startStyle.StyleName)
        curSubModel.IsAutomaticModel = True
        curSubModel.IsBuildsSurface = False
        curSubModel.SectionFilterRate = 0
        curSubModel.IsModelBuilderModel = False

        Call LANTERIXApi.Model.setupSubgradeData(True, False)
    End Sub
    ''' <summary>
    ''' Builds the substring for the string in cboStringName against curSubModel and updates it.
    ''' </summary>
    Private Sub processStringSubgrade()
        If curSubModel IsNot Nothing Then
            curSubString = New BELVETECSubString(cboStringName.Text, curSubModel)
            curSubString.Update(False, "")
        End If
    End Sub
    ''' <summary>
    ''' Returns an empty list when there is no substring or the subgrade check box is off. Otherwise
    ''' it returns a 2D entity for each sub region at the current chainage, built with the vertical
    ''' exaggeration and the volume section's extents polygon, and skips regions that give Nothing.
    ''' It reads currentStringCalc and both sections without checking them for Nothing.
    ''' </summary>
    Private Function GetSubgradeSection() As List(Of devDept.Eyeshot.Entities.Entity)
        Dim usedList As New List(Of devDept.Eyeshot.Entities.Entity)
        If curSubString IsNot Nothing Then
            If chkShowSubgrade.Checked Then
                Dim subSection As BELVETECSubSection = curSubString.GetSubSection(CDbl(cboChainage.Text))
                Dim volSection As BELVETECVolumeSection = currentStringCalc.GetSection(CDbl(cboChainage.Text))
                For Each subReg As BELVETECSubRegion In subSection.SubRegionList

                    Dim ent As devDept.Eyeshot.Entities.Entity = subReg.GetRegion2DDrawEntity(CDbl(cboVE.Text), volSection.ExtentsPolygon, 0, 0)

                    If ent IsNot Nothing Then
                        usedList.Add(ent)
                    End If
                Next
            End If
        End If
        ' Assigning to the function name sets its return value.
        GetSubgradeSection = usedList
    End Function

    ''' <summary>
    ''' The substring is rebuilt before the partial update, so the update and redraw use it.
    ''' </summary>
    Private Sub chkShowSubgrade_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowSubgrade.CheckedChanged
        If Not loading Then
            processStringSubgrade()
            CalculateString(False)
        End If
    End Sub

    Private Sub chkApplyCurvatureCorrection_CheckedChanged(sender As Object, e As EventArgs) Handles chkApplyCurvatureCorrection.CheckedChanged
        If Not loading Then
            CalculateString(False)
        End If
    End Sub

    ''' <summary>
    ''' No loading check applies here; this only refills cboDesign, and any recalculation comes
    ''' through cboDesign's own handler.
    ''' </summary>
    Private Sub cboSectionalCalculationMethod_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSectionalCalculationMethod.SelectedIndexChanged
        updateCalculationMethod()
    End Sub

    ''' <summary>
    ''' Changing the vertical exaggeration only redraws, since it affects the drawing and not the
    ''' volumes.
    ''' </summary>
    Private Sub cboVE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboVE.SelectedIndexChanged
        If Not loading Then
            If currentStringCalc IsNot Nothing Then
                currentStringCalc.DrawSection(Design1, chkShowPolygons.Checked, False, False, False, CDbl(cboChainage.Text), CDbl(cboVE.Text), GetSubgradeSection)
                UpdateResults()
            End If
        End If
    End Sub
End Class
