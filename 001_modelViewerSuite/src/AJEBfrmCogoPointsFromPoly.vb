' Creates cogo points along polylines that are picked either by layer or by interactive selection.
' On load it reads point file formats, point styles, point parameters, survey string sets, code
' sets, points and point groups from the data folder, then fills the combos. The create button
' fills blank numeric fields with defaults and passes the whole form to
' BELVETECCogoPolyCreateDetails for createPointsAlongPolylines. When rear elevations are
' requested, it then refreshes points and groups and saves cogoPoints.dat before the form closes.
' The Help handlers show hint text in lblInformation as the mouse moves over each control.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports ardLibraries

Public Class AJEBfrmCogoPointsFromPoly
    ''' <summary>
    ''' Polylines to process. Layer mode or btnSelectPolylines replaces the whole list, and
    ''' updateSelectedPolylines swaps a Nothing result for an empty list.
    ''' </summary>
    Public selectedPolylines As New List(Of ObjectId)
    ''' <summary>
    ''' Public, like selectedPolylines, so its setup survives after btnSetupPosition is used. The
    ''' create step hands the whole form (Me) to BELVETECCogoPolyCreateDetails.
    ''' </summary>
    Public frontageElevations As New BELVETECPosition
    ''' <summary>
    ''' Stays True until Load finishes, so updateSelectedPolylines does nothing while the combos are
    ''' being filled.
    ''' </summary>
    Private loading As Boolean = True


    Private Sub AJEBfrmCogoPointsFromPoly_Load(sender As Object, e As EventArgs) Handles Me.Load
        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)
        ' The managers are read before the combos are populated, because the style and code-set
        ' combos are filled from what these reads load.
        Call BELVETECPointFileFormatManager.read()
        Call BELVETECCogoPointStyleManager.read()
        BELVETECCogoPointManager.pointParameters = pointParamIO.read()
        BELVETECSurveyStringSetTableManager.read(zdat.filePaths.datafolder + "surveyStringsSets.dat")

        Call BELVETECCogoPointManager.readCodeList(zdat.filePaths.datafolder + "cogoCodeSets.dat")
        Dim pointsDatPath = zdat.filePaths.datafolder + "cogoPoints.dat"
        Dim points As List(Of BELVETECCogoPoint) = Nothing
        BELVETECCogoPointManager.readPoints(pointsDatPath, points)

        BELVETECCogoPointManager.readPointGroups(zdat.filePaths.datafolder + "cogoPointGroups.dat")

        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle) 'Populate the combo boxes with points style
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        cboCodeStyleTables.Items.Add("")
        cboCodeStyleTables.Text = ""
        LANTERIXApi.PopulateControls.PopulateSurfaceListCombo(cboSurfaceList)
        BELVETECUtilities.PopulateCADLayersCombo(cboLayer)
        If cboCodeStyleTables.Items.Contains("Default") = True Then cboCodeStyleTables.Text = "Default"
        cboDefaultPointStyle.Text = mellavikProjectStylesDefault.GetDefaultPointStyle("AAA")
        cboCodeStyleTables.Text = mellavikProjectStylesDefault.GetDefaultCodeSet("AAA")
        ' Returns at once because loading is still True, so the polyline count label is not
        ' updated during load.
        Call updateSelectedPolylines()

        ' Runs before loading is cleared, so any control events this raises do not trigger a
        ' polyline lookup.
        belvetecTrans.evaluateForm(CType(Me, ContainerControl))
        loading = False
    End Sub

    Public Sub updateSelectedPolylines()
        If loading Then Exit Sub
        Try
            ' Only layer mode re-queries the drawing. In selection mode the list picked by
            ' btnSelectPolylines is kept and only recounted. AutoCAD runtime errors are swallowed,
            ' leaving the label unchanged.
            If rdoByLayer.Checked Then selectedPolylines = AJEBCADUtilities.returnPolylinesFromLayer(cboLayer.Text)
            ' Keeps the list non-null so Count works and later users of selectedPolylines get an
            ' empty list instead of Nothing.
            If selectedPolylines Is Nothing Then selectedPolylines = New List(Of ObjectId)
            lblPolylineInformation.Text = selectedPolylines.Count & " polylines selected"
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            'doNothing
        End Try
    End Sub

    Private Sub cboLayer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLayer.SelectedIndexChanged
        Call updateSelectedPolylines()
    End Sub

    Private Sub btnSelectPolylines_Click(sender As Object, e As EventArgs) Handles btnSelectPolylines.Click
        Try
            ' Switches to selection mode first. Otherwise the following updateSelectedPolylines
            ' call would overwrite the picked list with the layer's polylines.
            rdoBySelection.Checked = True
            rdoByLayer.Checked = False
            selectedPolylines = AJEBCADUtilities.selectPolylines()
            Call updateSelectedPolylines()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
    End Sub

    Private Sub btnSetupPosition_Click(sender As Object, e As EventArgs) Handles btnSetupPosition.Click
        frontageElevations.showDialog(False, True, True, False, False)
    End Sub

    Private Sub btnCreateCogoPoints_Click(sender As Object, e As EventArgs) Handles btnCreateCogoPoints.Click
        ' Blank or non-numeric entries are replaced in the text boxes before the details object
        ' reads the form. For example, an empty start number becomes 1 and an elevation of "abc"
        ' becomes 100.
        If IsNumeric(txtStartNumber.Text) = False Then txtStartNumber.Text = 1
        If IsNumeric(txtElevation.Text) = False Then txtElevation.Text = 100
        If IsNumeric(txtRoadSearchOffset.Text) = False Then txtRoadSearchOffset.Text = 15
        If IsNumeric(txtMinimumDistance.Text) = False Then txtMinimumDistance.Text = 20
        If IsNumeric(txtAdditionalElevation.Text) = False Then txtAdditionalElevation.Text = 0
        If IsNumeric(txtFrontToRearGrade.Text) = False Then txtFrontToRearGrade.Text = 0
        BELVETECCogoPointUtilities.createPointsAlongPolylines(New BELVETECCogoPolyCreateDetails(Me))

        ' Rear elevations need the created points in place. So positions, scale and position, and
        ' attributes are refreshed in that order, each point group is updated, and the result is
        ' written back to the same cogoPoints.dat read at load. Without this option nothing is
        ' written here.
        If chkCalcRearage.Checked = True Then
            BELVETECCogoPointManager.updatePointPositions()
            BELVETECCogoPointManager.updateCOGOPointScaleAndPosition()
            BELVETECCogoPointManager.updatePointAttributes()
            For Each pg In BELVETECCogoPointManager.pointGroupList
                pg.update(Nothing, True)
            Next

            Dim pointsDatPath = zdat.filePaths.datafolder + "cogoPoints.dat"
            BELVETECCogoPointManager.writePoints(pointsDatPath, Nothing, False)

        End If

        ' The form closes whether or not the rear calculation ran.
        Me.Close()
    End Sub

    Private Sub btnEditPointStyles_Click(sender As Object, e As EventArgs) Handles btnEditPointStyles.Click
        ' Remembers the chosen style, lets the user edit styles modally, then repopulates. If the
        ' remembered style still exists it is restored; otherwise the first item is chosen.
        Dim currentString As String = cboDefaultPointStyle.Text
        Dim x As New AJEBfrmPointStyle
        Application.ShowModalDialog(x)
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)
        Try
            If cboDefaultPointStyle.Items.Contains(currentString) = True Then
                cboDefaultPointStyle.Text = currentString
            Else
                cboDefaultPointStyle.Text = cboDefaultPointStyle.Items(0).text
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
    End Sub

    Private Sub btnEditCodeStyleTables_Click(sender As Object, e As EventArgs) Handles btnEditCodeStyleTables.Click
        ' Same restore pattern as the point style editor. If the prior code set was removed, the
        ' first remaining entry is used.
        Dim currentString As String = cboCodeStyleTables.Text
        Dim x As New AJEBfrmCodeSetTable
        Application.ShowModalDialog(x)
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)

        Try
            If cboCodeStyleTables.Items.Contains(currentString) = True Then
                cboCodeStyleTables.Text = currentString
            Else
                cboCodeStyleTables.Text = cboCodeStyleTables.Items(0).text
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
    End Sub

    Private Sub btnLayerPicker_Click(sender As Object, e As EventArgs) Handles btnLayerPicker.Click
        ' The helper is created outside the Try so its transaction can be closed on both the
        ' success path and the failure path.
        Dim poly As New BELVETECPolylineUtils(False)
        Try

            poly.selectPolylineFromDrawing("Select Polyline:")
            ' Takes the layer of the picked polyline into the layer combo. Any exception, such as
            ' a cancelled pick, is caught and the transaction is still closed.
            cboLayer.Text = poly.curPoly.Layer
            poly.closeTransaction(False)

        Catch ex As System.Exception
            poly.closeTransaction(False)
        End Try
    End Sub

#Region "Help"
    ''' <summary>
    ''' Each handler in this region only replaces the hint text in lblInformation; none of them
    ''' changes form state.
    ''' </summary>
    Private Sub cboLayer_MouseMove(sender As Object, e As MouseEventArgs) Handles cboLayer.MouseMove
        lblInformation.Text = "Select to automatically create Points at vertices of all polylines on the selected layer"
    End Sub

    Private Sub rdoByLayer_MouseMove(sender As Object, e As MouseEventArgs) Handles rdoByLayer.MouseMove
        lblInformation.Text = "Select to automatically create Points at vertices of all polylines on the selected layer"
    End Sub

    Private Sub rdoBySelection_MouseMove(sender As Object, e As MouseEventArgs) Handles rdoBySelection.MouseMove
        lblInformation.Text = "Pick polylines to create points at vertices"
    End Sub

    Private Sub btnSelectPolylines_MouseMove(sender As Object, e As MouseEventArgs) Handles btnSelectPolylines.MouseMove
        lblInformation.Text = "Pick polylines to create points at vertices"
    End Sub

    Private Sub txtCode_MouseMove(sender As Object, e As MouseEventArgs) Handles txtCode.MouseMove
        lblInformation.Text = "Sets the Code for the Points. The full Description will include the Code and a Survey Line Number (eg: LOT1)"
    End Sub

    Private Sub txtStartNumber_MouseMove(sender As Object, e As MouseEventArgs) Handles txtStartNumber.MouseMove
        lblInformation.Text = "Set the starting Survey Line number for the Points"
    End Sub

    Private Sub cboDefaultPointStyle_MouseMove(sender As Object, e As MouseEventArgs) Handles cboDefaultPointStyle.MouseMove
        lblInformation.Text = "Assign a Point Style for the created points"
    End Sub

    Private Sub cboCodeStyleTables_MouseMove(sender As Object, e As MouseEventArgs) Handles cboCodeStyleTables.MouseMove
        lblInformation.Text = "If selected, the Point Style will be assigned from matching Codes found in the Code Set Table"
    End Sub

    Private Sub txtElevation_MouseMove(sender As Object, e As MouseEventArgs) Handles txtElevation.MouseMove
        lblInformation.Text = "Type in a single elevation to apply to all created Points"
    End Sub

    Private Sub cboSurfaceList_MouseMove(sender As Object, e As MouseEventArgs) Handles cboSurfaceList.MouseMove
        lblInformation.Text = "Assign elevations from the surface"
    End Sub


    ''' <summary>
    ''' The hint describes automatic frontage elevations. The checkbox value reaches the creation
    ''' step only through the form passed to BELVETECCogoPolyCreateDetails.
    ''' </summary>
    Private Sub chkAutoFrontage_MouseMove(sender As Object, e As MouseEventArgs) Handles chkAutoFrontage.MouseMove
        lblInformation.Text = "Tick on to automatically establish elevations by referencing other strings/objects.  When reference is made to a String, all Strings will be scanned within the offset distance and applied.  If a Code is set, the software will automatically adopt left/right Codes using whichever is closest to the point"
    End Sub

    Private Sub txtRoadSearchOffset_MouseMove(sender As Object, e As MouseEventArgs) Handles txtRoadSearchOffset.MouseMove
        lblInformation.Text = "Automatically searches for Strings within this search distance to use for Reference elevations.  The closest String is used as the Reference for establishing the Point elevation.  This can be a dynamic (automatically updating) reference."
    End Sub

    ''' <summary>
    ''' The hint for the option that, when ticked, makes the create button refresh points and groups
    ''' and save cogoPoints.dat.
    ''' </summary>
    Private Sub chkCalcRearage_MouseMove(sender As Object, e As MouseEventArgs) Handles chkCalcRearage.MouseMove
        lblInformation.Text = "Calculate the rear point elevations by detecting the nearest frontage point."
    End Sub

    Private Sub txtMinimumDistance_MouseMove(sender As Object, e As MouseEventArgs) Handles txtMinimumDistance.MouseMove
        lblInformation.Text = "The minimum distance to the frontage in order to calculate the elevations."
    End Sub

    Private Sub txtAdditionalElevation_MouseMove(sender As Object, e As MouseEventArgs) Handles txtAdditionalElevation.MouseMove
        lblInformation.Text = "Set additional elevation from the frontage points."
    End Sub

    ''' <summary>
    ''' This field defaults to 0 when left non-numeric at create time, the same as the additional
    ''' elevation field.
    ''' </summary>
    Private Sub txtFrontToRearGrade_MouseMove(sender As Object, e As MouseEventArgs) Handles txtFrontToRearGrade.MouseMove
        lblInformation.Text = "Set grade to calculate rear point elevations from the frontage points."
    End Sub
#End Region

End Class
