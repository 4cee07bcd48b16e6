' Computes and shows cut and fill volumes, section by section, between a chosen design surface and
' a base surface along a selected string, and draws the current section in an Eyeshot viewport. On
' load it fills the combos and builds an automatic sub-model. It then either restores a calculator
' saved as JSON under a name built from the string, design and base surface, or creates a new one.
' Combo, button and grid events go through changedStringDesignOrBaseSurface, UIChangeUpdate and
' Calculate, which refresh the grid, totals and drawing and save the calculator. The shared
' loading flag makes handlers ignore control changes the form makes itself, and curChainage
' carries the drawn section between calls.
Imports System.IO
Imports ardLibraries

Public Class AJEBfrmSurfaceSectionalVolumes

    ''' <summary>
    ''' Nothing until it is loaded from file or built by InitialiseCalculator, so the drawing
    ''' handlers test it before use.
    ''' </summary>
    Private sectionalSurfaceCalculator As BELVETECStringSectionalVolumes
    ''' <summary>
    ''' Built once by initialiseSubgradeData; processStringSubgrade does nothing while this is
    ''' Nothing.
    ''' </summary>
    Private curSubModel As BELVETECSubModel
    ''' <summary>
    ''' Rebuilt from the selected string on every processStringSubgrade call and then handed to the
    ''' calculator.
    ''' </summary>
    Private curSubString As BELVETECSubString
    ''' <summary>
    ''' Chainage of the section drawn in the viewport, kept in step with the selected grid row.
    ''' </summary>
    Private curChainage As Double = 0.0
    ''' <summary>
    ''' Starts True so that SelectedIndexChanged events raised while Load sets combo text are
    ''' ignored; Calculate and InitialiseCalculator raise it again around their own control updates.
    ''' </summary>
    Private loading As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Viewport setup: anti-aliasing with 16 samples, middle-button panning, and no origin
        ' symbol or coordinate system icon.
        Design1.AskForAntiAliasing = True
        Design1.AskForHardwareAcceleration = True
        Design1.AntiAliasingSamples = CType(16, devDept.Graphics.antialiasingSamplesNumberType)
        Design1.AntiAliasing = True
        Design1.ActiveViewport.OriginSymbol.Visible = False
        Design1.ActiveViewport.Pan.MouseButton = New devDept.Eyeshot.Control.MouseButton(MouseButtons.Middle, CType(0, devDept.Eyeshot.Control.modifierKeys))
        Design1.ActiveViewport.DisplayMode = CType(1, devDept.Eyeshot.displayType)
        Design1.Shaded.ShowInternalWires = False
        Design1.Wireframe.SilhouettesDrawingMode = CType(0, devDept.Eyeshot.silhouettesDrawingType)
        Design1.Shaded.SilhouettesDrawingMode = CType(0, devDept.Eyeshot.silhouettesDrawingType)
        Design1.Rendered.SilhouettesDrawingMode = CType(0, devDept.Eyeshot.silhouettesDrawingType)
        Design1.ToolBar.Visible = False ' 13/01/2021 This stops the toolbar icons being displayed
        Design1.ActiveViewport.CoordinateSystemIcon.Visible = False
    End Sub

    ''' <summary>
    ''' The combos must be filled and the section list built before the file path is formed, because
    ''' the path is built from the combo texts.
    ''' </summary>
    Private Sub AJEBfrmSurfaceSectionalVolumes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' 24/01/2023 added translation
            belvetecTrans.evaluateForm(Me, True)

            cboVE.Text = "2"

            LANTERIXApi.PopulateControls.PopulateStringListCombo(cboStringName, False)
            LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(cboBaseSurface, False)

            LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(cboDesign, False)
            cboDesign.Text = "TotalModel"
            cboBaseSurface.Text = zdat.myDefaults.mexistingSUrface

            UpdateSectionsList()

            cboSectionsList.Text = "All Sections"

            ' Must run before the calculator is loaded or created, because processStringSubgrade
            ' needs curSubModel.
            initialiseSubgradeData()

            ' For string MC01, design TotalModel and base EG this gives the data folder plus
            ' SectionalVolumes\MC01_TotalModel_EG_Surface.json; changedStringDesignOrBaseSurface
            ' builds the same name, so both must change together.
            Dim filePath As String = zdat.filePaths.datafolder + "SectionalVolumes\" + cboStringName.Text + "_" + cboDesign.Text + "_" + cboBaseSurface.Text + "_Surface.json"
            If File.Exists(filePath) Then

                ' load sectional surfaces from file

                sectionalSurfaceCalculator = BELVETECStringSectionalVolumes.LoadFromFile(filePath, curSubString)

                ' Restores the saved section choice; loading is still True, so the resulting
                ' SelectedIndexChanged does not recalculate.
                cboSectionsList.Text = sectionalSurfaceCalculator.SectionsList

            End If

            ' With no saved file this creates a new calculator; otherwise it reprocesses and
            ' recalculates the loaded one.
            Calculate(True)

        Catch ex As Exception
            ' A failure anywhere above still clears loading so that later events are handled.
            loading = False
        End Try

        loading = False

    End Sub

    ''' <summary>
    ''' Returns False and clears the first combo's selection when both texts match, so one surface
    ''' cannot serve as both design and base.
    ''' </summary>
    Private Function EnsureDifferentText(combo1 As ComboBox, combo2 As ComboBox) As Boolean
        If combo1.Text = combo2.Text Then
            MessageBox.Show("The selected items in the combo boxes cannot be the same.", "Selection Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            combo1.SelectedIndex = -1
            Return False
        End If
        Return True
    End Function

    Private Sub UpdateSectionsList()
        cboSectionsList.Items.Clear()
        Try
            BELVETECUtilities.addChainageListToCombo(cboStringName.Text, cboSectionsList)
        Catch ex As Exception
        End Try
        ' The first two entries are fixed, "All Sections" and a separator. If listing chainages
        ' fails, the error is swallowed and only these two remain.
        cboSectionsList.Items.Insert(0, "All Sections")
        cboSectionsList.Items.Insert(1, "-----------------------------------------")
    End Sub

    Private Sub initialiseSubgradeData()
        BELVETECViewerSession.Load()

        ' First throws when no section styles are loaded, so the session load above must provide
        ' at least one.
        Dim firstStyle As BELVETECSubgradeSectionStyle = BELVETECSubgradeSectionStylesManager.SectionStyles.First
        curSubModel = New BELVETECSubModel("SectionalVolumes", "TotalModel", "", firstStyle.StyleName)
        curSubModel.IsAutomaticModel = True
        curSubModel.IsBuildsSurface = False
        curSubModel.SectionFilterRate = 0.0
        curSubModel.IsModelBuilderModel = False

        LANTERIXApi.Strings.TrimRoadStringsTotalModel()
    End Sub

    ''' <summary>
    ''' Creates a fresh sub-string for the current string name on each call, so earlier results are
    ''' not reused. InitialiseCalculator calls this first so the new calculator receives the fresh
    ''' sub-string.
    ''' </summary>
    Private Sub processStringSubgrade()
        If Not curSubModel Is Nothing Then
            curSubString = New BELVETECSubString(cboStringName.Text, curSubModel)
            curSubString.Update(False, "")
            If Not sectionalSurfaceCalculator Is Nothing Then
                sectionalSurfaceCalculator.curSubString = curSubString
            End If
        End If
    End Sub

    Private Sub btnDesignCalculationOptions_Click(sender As Object, e As EventArgs) Handles btnDesignCalculationOptions.Click

        ' The calculator is created on demand so the dialog can be filled with its defaults.
        If sectionalSurfaceCalculator Is Nothing Then
            InitialiseCalculator()
        End If

        Dim optionsForm As New AJEBfrmSectionalCalculationOptions
        optionsForm.txtCutFactor.Text = sectionalSurfaceCalculator.CutFactor
        optionsForm.txtFillFactor.Text = sectionalSurfaceCalculator.FillFactor
        optionsForm.chkApplyCurvatureCorrection.Checked = sectionalSurfaceCalculator.ApplyCurvatureCorrection
        If sectionalSurfaceCalculator.CalculationMethod = BELVETECSectionVolumeMethod.averageEndArea Then
            optionsForm.cboCalculationMethod.Text = "Average-End-Area"
        Else
            optionsForm.cboCalculationMethod.Text = "Prismoidal"
        End If

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(optionsForm)

        ' The text is converted implicitly, so non-numeric input throws here. Values are read back
        ' whichever way the dialog closed.
        Dim newCutFactor As Double = optionsForm.txtCutFactor.Text
        Dim newFillFactor As Double = optionsForm.txtFillFactor.Text
        Dim newApplyCurvatureCorrection As Boolean = optionsForm.chkApplyCurvatureCorrection.Checked
        Dim newCalculationMethod As BELVETECSectionVolumeMethod
        ' Any text other than "Average-End-Area" selects prismoidal.
        If optionsForm.cboCalculationMethod.Text = "Average-End-Area" Then
            newCalculationMethod = BELVETECSectionVolumeMethod.averageEndArea
        Else
            newCalculationMethod = BELVETECSectionVolumeMethod.prismoidal
        End If

        processStringSubgrade()
        sectionalSurfaceCalculator.Update(cboBaseSurface.Text, newCutFactor, newFillFactor, newCalculationMethod, newApplyCurvatureCorrection, curSubString, True)
        Calculate(False) ' Force recalculation

    End Sub

    ''' <summary>
    ''' setupNew tells the caller whether a new calculator was already calculated here, so the
    ''' caller skips UIChangeUpdate. After a load from file the caller runs UIChangeUpdate instead.
    ''' While loading nothing happens and setupNew keeps the caller's value.
    ''' </summary>
    Private Sub changedStringDesignOrBaseSurface(ByRef setupNew As Boolean)
        If Not loading Then
            ' If the string surface has been calculated already then just load it, otherwise
            ' initialise the calculator

            Dim filePath As String = zdat.filePaths.datafolder + "SectionalVolumes\" + cboStringName.Text + "_" + cboDesign.Text + "_" + cboBaseSurface.Text + "_Surface.json"
            If File.Exists(filePath) Then
                ' load sectional surfaces from file
                sectionalSurfaceCalculator = BELVETECStringSectionalVolumes.LoadFromFile(filePath, curSubString)
                cboSectionsList.Text = sectionalSurfaceCalculator.SectionsList
                setupNew = False
            Else
                InitialiseCalculator()
                Calculate(False)
                setupNew = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pushes the current combo selections into the existing calculator and refreshes. The
    ''' calculator must already exist.
    ''' </summary>
    Private Sub UIChangeUpdate()
        If Not loading Then
            processStringSubgrade()
            sectionalSurfaceCalculator.Update(cboStringName.Text, cboSectionsList.Text, cboDesign.Text, cboBaseSurface.Text, curSubString)
            Calculate(False)
        End If
    End Sub
    ''' <summary>
    ''' With processSections True the sections are rebuilt and recalculated, or a new calculator is
    ''' created. With False only the display is refreshed from current results. Every call then
    ''' saves the calculator to its file.
    ''' </summary>
    Private Sub Calculate(processSections As Boolean)

        If processSections Then
            If sectionalSurfaceCalculator Is Nothing Then
                InitialiseCalculator()
                ' Starts the view at the first section when a new calculator has any sections.
                If sectionalSurfaceCalculator.GetSections().Count > 0 Then
                    curChainage = sectionalSurfaceCalculator.GetSections().First.Chainage
                End If
            Else
                processStringSubgrade()
                sectionalSurfaceCalculator.ProcessSections()
                sectionalSurfaceCalculator.Calculate(True)
            End If
        End If

        'Only allow calculate and drawing updates when not loading
        loading = True

        'Update Volume Information in DataGridView
        Dim prevSelectedRowIndex As Integer = 0

        Try
            ' With no selected row this throws; the error is caught and the index stays 0.
            prevSelectedRowIndex = dgvResults.SelectedRows(0).Index
        Catch ex As Exception
        End Try

        dgvResults.Rows.Clear()

        ' Rows alternate white and light blue, starting with white.
        Dim rowSwap As Boolean = False
        Dim rowColor1 As Color = Color.LightBlue
        Dim rowColor2 As Color = Color.White

        For Each curSection As BELVETECVolumeSection In sectionalSurfaceCalculator.GetSections

            Dim row As New DataGridViewRow()
            row.CreateCells(dgvResults)
            row.Cells(0).Value = curSection.Chainage.ToString("0.000")
            row.Cells(1).Value = curSection.TotalCutArea.ToString("0.000")
            row.Cells(2).Value = curSection.TotalFillArea.ToString("0.000")
            row.Cells(3).Value = curSection.TotalCutVolume.ToString("0.000")
            row.Cells(4).Value = curSection.TotalFillVolume.ToString("0.000")
            ' The unformatted chainage is kept in column 5 so selection handlers can read it back
            ' as a Double.
            row.Cells(5).Value = curSection.Chainage

            If rowSwap Then
                row.DefaultCellStyle.BackColor = rowColor1
            Else
                row.DefaultCellStyle.BackColor = rowColor2
            End If

            dgvResults.Rows.Add(row)

            rowSwap = Not rowSwap

        Next

        ' Select same row if there are enough rows
        If dgvResults.Rows.Count > prevSelectedRowIndex Then
            dgvResults.Rows(prevSelectedRowIndex).Selected = True
            curChainage = dgvResults.SelectedRows(0).Cells(5).Value
        End If

        'Update drawing
        sectionalSurfaceCalculator.DrawSection(Design1, chkShowPolygons.Checked, False, True, False, curChainage, cboVE.Text, Nothing)
        lblCurrentChainage.Text = "Section: " & curChainage.ToString("0.000")

        txtTotalCut.Text = sectionalSurfaceCalculator.GetTotalCutVolume.ToString("0.000")
        txtTotalFill.Text = sectionalSurfaceCalculator.GetTotalFillVolume.ToString("0.000")

        ' save sectional surfaces to file
        sectionalSurfaceCalculator.SaveToFile()

        ' Adding rows while loading was True kept dgvResults_SelectionChanged from redrawing in
        ' the middle of the refresh.
        loading = False
    End Sub

    Private Sub InitialiseCalculator()

        processStringSubgrade()

        'Create calculator Object
        sectionalSurfaceCalculator = New BELVETECStringSectionalVolumes(cboStringName.Text, "All Sections", cboDesign.Text, False, cboBaseSurface.Text, 1.0, 1.0, BELVETECSectionVolumeMethod.averageEndArea, curSubString, True)

        'Assume all sections are selected
        loading = True
        cboSectionsList.Text = "All Sections"
        loading = False

    End Sub

    ''' <summary>
    ''' A new string changes the file name, so a saved calculator is looked for before updating.
    ''' </summary>
    Private Sub cboStringName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStringName.SelectedIndexChanged

        Dim newCalculator As Boolean = False
        changedStringDesignOrBaseSurface(newCalculator)
        If Not newCalculator Then UIChangeUpdate()

    End Sub

    ''' <summary>
    ''' The loading test is done inside UIChangeUpdate.
    ''' </summary>
    Private Sub cboSectionsList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSectionsList.SelectedIndexChanged
        UIChangeUpdate()
    End Sub

    Private Sub cboDesign_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDesign.SelectedIndexChanged
        If Not loading Then
            ' The check runs only for user changes, since it shows a message box and can clear the
            ' selection.
            If EnsureDifferentText(cboDesign, cboBaseSurface) Then
                Dim newCalculator As Boolean = False
                changedStringDesignOrBaseSurface(newCalculator)
                If Not newCalculator Then UIChangeUpdate()
            End If
        End If
    End Sub

    Private Sub cboBaseSurface_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBaseSurface.SelectedIndexChanged
        If Not loading Then
            If EnsureDifferentText(cboBaseSurface, cboDesign) Then
                Dim newCalculator As Boolean = False
                changedStringDesignOrBaseSurface(newCalculator)
                If Not newCalculator Then UIChangeUpdate()
            End If
        End If
    End Sub
    Private Sub cboVE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboVE.SelectedIndexChanged
        If Not loading Then
            If Not sectionalSurfaceCalculator Is Nothing Then
                ' Only redraws the current section with the new cboVE value; volumes are not
                ' recalculated.
                sectionalSurfaceCalculator.DrawSection(Design1, chkShowPolygons.Checked, False, True, False, CDbl(curChainage), CDbl(cboVE.Text), Nothing)
            End If
        End If
    End Sub

    Private Sub dgvResults_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvResults.CellContentClick

    End Sub

    Private Sub chkShowPolygons_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowPolygons.CheckedChanged
        If Not loading Then
            If Not sectionalSurfaceCalculator Is Nothing Then
                ' Redraws only; the checkbox is passed to DrawSection as its second argument.
                sectionalSurfaceCalculator.DrawSection(Design1, chkShowPolygons.Checked, False, True, False, CDbl(curChainage), CDbl(cboVE.Text), Nothing)
            End If
        End If
    End Sub

    Private Sub dgvResults_SelectionChanged(sender As Object, e As EventArgs) Handles dgvResults.SelectionChanged
        If Not loading Then
            Try
                ' Reads the raw chainage from column 5. A missing selection or conversion failure
                ' is swallowed and leaves the drawing unchanged.
                curChainage = CDbl(dgvResults.SelectedRows(0).Cells(5).Value)
                If Not sectionalSurfaceCalculator Is Nothing Then
                    sectionalSurfaceCalculator.DrawSection(Design1, chkShowPolygons.Checked, False, True, False, CDbl(curChainage), CDbl(cboVE.Text), Nothing)
                    lblCurrentChainage.Text = "Section: " & curChainage.ToString("0.000")
                End If
            Catch ex As Exception
            End Try

        End If
    End Sub

    Private Sub btnRecalculate_Click(sender As Object, e As EventArgs) Handles btnRecalculate.Click
        ' Strings are trimmed again before recalculating, as in initialiseSubgradeData.
        LANTERIXApi.Strings.TrimRoadStringsTotalModel()
        UIChangeUpdate()
    End Sub

    Private Sub btnExtensionAndResolveSlopeOptions_Click(sender As Object, e As EventArgs) Handles btnExtensionAndResolveSlopeOptions.Click
        ' Requires an existing calculator; its resolve ranges are edited in a modal dialog and
        ' written back whichever way the dialog closed.
        Dim options As New BELVETECSectionalVolumesResolveOptions(sectionalSurfaceCalculator.SurfaceResolveRanges)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(options)
        sectionalSurfaceCalculator.SurfaceResolveRanges = options.SurfaceResolveRanges

        'Recalculate
        UIChangeUpdate()
    End Sub

    Private Sub txtTotalFill_TextChanged(sender As Object, e As EventArgs) Handles txtTotalFill.TextChanged

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub btnExcelExport_Click(sender As Object, e As EventArgs) Handles btnExcelExport.Click
        Dim saveFileDialog As New SaveFileDialog
        saveFileDialog.Filter = "Excel Files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        saveFileDialog.Title = "Export Export"

        If saveFileDialog.ShowDialog = DialogResult.OK Then
            Dim newFilePath As String = saveFileDialog.FileName

            ' Writes the current grid contents, formatted text and raw chainage alike, to the
            ' chosen workbook.
            Dim excelExport As New AJEBDGVExcelConnector(newFilePath, dgvResults, False, False)
            excelExport.update()

            ' Open the Excel file using the default application associated with .xlsx files
            Dim myPsi = New ProcessStartInfo()
            myPsi.FileName = newFilePath
            ' Shell execution opens the file in whatever program the system associates with its
            ' extension.
            myPsi.UseShellExecute = True
            Process.Start(myPsi)
        Else
            MsgBox("No file selected!")
        End If
    End Sub

End Class
