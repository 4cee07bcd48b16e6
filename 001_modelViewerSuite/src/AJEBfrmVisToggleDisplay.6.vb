' Event handlers for a 3D display-settings form. They set a light from two picked points, edit
' colour-analysis settings for vertical profiles, cross sections and individual surfaces, and
' rescale controls on load. Lighting changes go through updateDisplay, which saves the form's
' state to the refresh file and then reapplies the 3D display settings. The profile and
' cross-section handlers copy shared settings from profileAndSectionAnalysis into a modal setup
' dialog and write the dialog's values back afterwards. The surface grid handler stores results
' per surface name and reloads the grid.
Imports ardLibraries
Imports ardLibraries.AJEBBVESupport
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.BELVETECTerrainModel
Imports ardLibraries.BELVETECUtilities
Imports BitMiracle.LibTiff.Classic
Imports LANTERIXApi
Imports LANTERIXCommon
Imports Devdept.Eyeshot.Entities
Imports Devdept.Geometry
Imports LiteDB
Imports Microsoft.VisualBasic.ApplicationServices

Partial Public Class AJEBfrmVisToggleDisplay
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a light from two user-picked points. A non-numeric or cancelled elevation entry
    ''' throws on conversion to Double, and the empty Catch then ends the handler before any text
    ''' box or display change.
    ''' </summary>
    Private Sub btnDrawDirection_Click(sender As Object, e As EventArgs) Handles btnDrawDirection.Click
        Try
            Dim ptnt1 As BELVETECGeom.point
            Dim ptnt2 As BELVETECGeom.point
            ptnt1 = LANTERIXApi.onScreenPick.pick2dPoint("Select point 1:")
            ptnt1.Z = InputBox("Specify elevation at point 1")
            ptnt2 = LANTERIXApi.onScreenPick.pick2dPoint("Select point 2:")
            ptnt2.Z = InputBox("Specify elevation at point 2")

            'translate points
            ptnt1.X = ptnt1.X - BELVETECVisLocalMVSettings.XTransform
            ' Only X and Y are shifted, so elevations stay as typed; for example, a picked X of
            ' 1000 with an XTransform of 900 becomes 100.
            ptnt1.Y = ptnt1.Y - BELVETECVisLocalMVSettings.YTransform

            ptnt2.X = ptnt2.X - BELVETECVisLocalMVSettings.XTransform
            ptnt2.Y = ptnt2.Y - BELVETECVisLocalMVSettings.YTransform

            Dim lineGeom As Segment3D
            Dim lineEnt As Line

            ' The segment runs from point 1 to point 2, so the direction boxes show the line's
            ' direction toward the second point, while the position boxes get the first point.
            lineGeom = New Segment3D(New devDept.Geometry.Point3D(ptnt1.X, ptnt1.Y, ptnt1.Z), New devDept.Geometry.Point3D(ptnt2.X, ptnt2.Y, ptnt2.Z))
            lineEnt = New Line(lineGeom)
            ' FormatNumber rounds to two decimals, so 0.7071 is shown as 0.71.
            txtLightDirX.Text = FormatNumber(lineEnt.Direction.X, 2)
            txtLightDirY.Text = FormatNumber(lineEnt.Direction.Y, 2)
            txtLightDirZ.Text = FormatNumber(lineEnt.Direction.Z, 2)

            txtLightPosX.Text = FormatNumber(ptnt1.X, 2)
            txtLightPosY.Text = FormatNumber(ptnt1.Y, 2)
            txtLightPosZ.Text = FormatNumber(ptnt1.Z, 2)

            ' Runs after every light text box is filled, so the saved form state includes the new
            ' direction and position.
            updateDisplay()

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shared by the direction pick and the Apply button. It writes the whole form to
    ''' RefreshFilePath before calling apply3DDisplaySettings.
    ''' </summary>
    Private Sub updateDisplay()
        BELVETECVisToggleDisplay.Save(Me, BELVETECVisualisation.RefreshFilePath)
        BELVETECVisualisation.apply3DDisplaySettings()
    End Sub

    Private Sub btnApplyLighting_Click(sender As Object, e As EventArgs) Handles btnApplyLighting.Click
        updateDisplay()
    End Sub

    Private Sub btnSetupAnalysis_Click(sender As Object, e As EventArgs) Handles btnSetupAnalysis.Click
        ' The dialog is seeded with the current vertical-profile list, colour scheme, grade range
        ' and ABS flag.
        Dim setupAnalysis As New BELVETECAnalysisSetup(BELVETECVisualisation.profileAndSectionAnalysis.VerticalProfileAnalysis, BELVETECVisualisation.profileAndSectionAnalysis.VerticalProfileColourScheme)
        setupAnalysis.txtRangeMin.Text = BELVETECVisualisation.profileAndSectionAnalysis.VerticalProfileMinGrade
        setupAnalysis.txtRangeMax.Text = BELVETECVisualisation.profileAndSectionAnalysis.VerticalProfileMaxGrade
        setupAnalysis.chkUseABS.Checked = BELVETECVisualisation.profileAndSectionAnalysis.VerticalProfileUseABS
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(setupAnalysis)
        ' All five values are copied back without checking the dialog's cancelled flag.
        BELVETECVisualisation.profileAndSectionAnalysis.VerticalProfileAnalysis = setupAnalysis.analysisList
        BELVETECVisualisation.profileAndSectionAnalysis.VerticalProfileMinGrade = setupAnalysis.txtRangeMin.Text
        BELVETECVisualisation.profileAndSectionAnalysis.VerticalProfileMaxGrade = setupAnalysis.txtRangeMax.Text
        BELVETECVisualisation.profileAndSectionAnalysis.VerticalProfileUseABS = setupAnalysis.chkUseABS.Checked
        BELVETECVisualisation.profileAndSectionAnalysis.VerticalProfileColourScheme = setupAnalysis.cboColourScheme.Text

    End Sub

    Private Sub dgvSurfaceAnalysis_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSurfaceAnalysis.CellContentClick
        ' Acts only on clicks in column 1 of a data row; header clicks have RowIndex -1.
        If Not e.ColumnIndex = 1 OrElse e.RowIndex < 0 Then
            Exit Sub
        End If
        ' Column 0 of the grid holds the surface name used as the analysis key.
        Dim surfaceName As String = dgvSurfaceAnalysis.Rows(e.RowIndex).Cells(0).Value
        Dim analysis As BELVETECSurfaceAnalysisItem = BELVETECSurfaceAnalysisManager.GetSurfaceAnalysis(surfaceName)
        Dim setupAnalysis As BELVETECAnalysisSetup
        ' A surface with no stored analysis opens the dialog with a Nothing list and an empty
        ' scheme.
        If Not analysis Is Nothing Then
            setupAnalysis = New BELVETECAnalysisSetup(analysis.AnalysisList, analysis.ColourScheme)
        Else
            setupAnalysis = New BELVETECAnalysisSetup(Nothing, "")
        End If
        Dim surf As katoSurface
        ' The surface is converted to a katoSurface from either source type only to read its
        ' elevation range.
        If LANTERIXApi.Surfaces.IsCivil3DSurface(surfaceName) Then
            surf = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(surfaceName, False, False, False, True)
        Else
            surf = BELVETECSurfaceUtilities.convertLANTERIXSurfaceToKato(surfaceName, False, False, False, True)
        End If

        Dim min, max As Double
        surf.GetMinMaxElevations(min, max)

        ' The range boxes always start at the surface's elevation extent to three decimals, for
        ' example 12.34567 becomes 12.346.
        setupAnalysis.txtRangeMin.Text = FormatNumber(min, 3)
        setupAnalysis.txtRangeMax.Text = FormatNumber(max, 3)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(setupAnalysis)
        ' Only a confirmed dialog updates the stored analysis and reloads the grid.
        If setupAnalysis.cancelled = False Then
            BELVETECSurfaceAnalysisManager.UpdateSurfaceAnalysis(surfaceName, setupAnalysis.analysisList, setupAnalysis.cboColourScheme.Text)
            BELVETECVisToggleDisplay.LoadSurfaceAnalysis(dgvSurfaceAnalysis)
        End If
    End Sub

    ''' <summary>
    ''' Corrects button images, group boxes and grid column widths for the current DPI scaling.
    ''' </summary>
    Private Sub AJEBfrmVisToggleDisplay_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
    End Sub

    ''' <summary>
    ''' Same round trip as the vertical-profile handler, using the cross-section fields of
    ''' profileAndSectionAnalysis.
    ''' </summary>
    Private Sub btnSetupXSectAnalysis_Click(sender As Object, e As EventArgs) Handles btnSetupXSectAnalysis.Click
        Dim setupAnalysis As New BELVETECAnalysisSetup(BELVETECVisualisation.profileAndSectionAnalysis.CrossSectionAnalysis, BELVETECVisualisation.profileAndSectionAnalysis.CrossSectionColourScheme)
        setupAnalysis.txtRangeMin.Text = BELVETECVisualisation.profileAndSectionAnalysis.CrossSectionMinGrade
        setupAnalysis.txtRangeMax.Text = BELVETECVisualisation.profileAndSectionAnalysis.CrossSectionMaxGrade
        setupAnalysis.chkUseABS.Checked = BELVETECVisualisation.profileAndSectionAnalysis.CrossSectioneUseABS
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(setupAnalysis)
        BELVETECVisualisation.profileAndSectionAnalysis.CrossSectionAnalysis = setupAnalysis.analysisList
        BELVETECVisualisation.profileAndSectionAnalysis.CrossSectionMinGrade = setupAnalysis.txtRangeMin.Text
        BELVETECVisualisation.profileAndSectionAnalysis.CrossSectionMaxGrade = setupAnalysis.txtRangeMax.Text
        BELVETECVisualisation.profileAndSectionAnalysis.CrossSectioneUseABS = setupAnalysis.chkUseABS.Checked
        BELVETECVisualisation.profileAndSectionAnalysis.CrossSectionColourScheme = setupAnalysis.cboColourScheme.Text

    End Sub
End Class
