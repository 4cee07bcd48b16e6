''' <summary>
''' A dialog that collects options for turning drawing objects into cogo points and then runs the
''' conversion. On load it fills three layer combos, reads file formats, point styles, point
''' parameters, survey string sets, code lists, points and point groups from the data folder, and
''' fills the point style and code set combos with their "AAA" defaults. The create button hands the
''' form itself to a conversion style object, runs the conversion, refreshes toolspaces and closes
''' the form. The two edit buttons open modal editors and then restore the earlier selection. The
''' elevation and description combos turn option groups on or off to match the chosen source.
''' </summary>
Public Class AJEBfrmCADToCogoPoint
    Private Sub btnCreatePoints_Click(sender As Object, e As EventArgs) Handles btnCreatePoints.Click

        ' The style object is given the whole form, so every option must already be set by the
        ' time this button is clicked.
        Dim sopts = New BELVETECCogoPointConversionStyle(Me)

        If sopts IsNot Nothing Then
            Dim cadConvert = New BELVETECCogoPointConversion(sopts)
            ' The button is disabled and relabelled, and DoEvents lets the form repaint before
            ' CreateCogoPoints runs on the UI thread and blocks further redraws until it returns.
            btnCreatePoints.Enabled = False
            btnCreatePoints.Text = "Creating..."
            Application.DoEvents()
            GroupBox1.Enabled = False
            cadConvert.CreateCogoPoints()
        End If

        ' Toolspaces are refreshed and the form closes on every path through this handler.
        LANTERIXApi.Utilities.updateToolspaces()
        Close()

    End Sub

    Private Sub AJEBfrmCADToCogoPoint_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)

        ' Each layer combo starts on layer "0", which AutoCAD drawings always contain.
        BELVETECUtilities.PopulateCADLayersCombo(cboLayers)
        cboLayers.Text = "0"
        BELVETECUtilities.PopulateCADLayersCombo(cboElevationTextLayer)
        cboElevationTextLayer.Text = "0"
        BELVETECUtilities.PopulateCADLayersCombo(cboDescriptionTextLayer)
        cboDescriptionTextLayer.Text = "0"

        'read the file format, point styles and code styles in.
        BELVETECPointFileFormatManager.read()
        ' These reads finish before the combos below are filled from the style and code set data.
        BELVETECCogoPointStyleManager.read(False)
        BELVETECCogoPointManager.pointParameters = pointParamIO.read()

        'Read the survey string set table
        BELVETECSurveyStringSetTableManager.read(ardLibraries.modPublics.zdat.filePaths.datafolder & "surveyStringsSets.dat")

        BELVETECCogoPointManager.readCodeList(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoCodeSets.dat")
        BELVETECCogoPointManager.readPoints(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        BELVETECCogoPointManager.readPointGroups(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPointGroups.dat", True)

        'populate the point style and code table combos
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        ' The extra blank entry lets the user leave the code set table empty.
        cboCodeStyleTables.Items.Add("")
        cboDefaultPointStyle.Text = mellavikProjectStylesDefault.GetDefaultPointStyle("AAA")
        cboCodeStyleTables.Text = mellavikProjectStylesDefault.GetDefaultCodeSet("AAA")

    End Sub
    Private Sub btnEditPointStyles_Click(sender As Object, e As EventArgs) Handles btnEditPointStyles.Click
        'sote off the existing style
        Dim StylesTextHolder = cboDefaultPointStyle.Text
        Dim pointStyleForm As New AJEBfrmPointStyle()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(pointStyleForm)
        'repopulate the table combo
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)

        Try
            ' After editing, the earlier style is kept if it still exists; otherwise the first
            ' entry is used. If the list is empty, Item(0) throws, and the empty catch leaves
            ' whatever text the repopulated combo already had.
            If cboDefaultPointStyle.Items.Contains(StylesTextHolder) Then
                cboDefaultPointStyle.Text = StylesTextHolder
                'Else select the first item in the list
            Else
                cboDefaultPointStyle.Text = cboDefaultPointStyle.Items.Item(0).text
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnEditCodeStyleTables_Click(sender As Object, e As EventArgs) Handles btnEditCodeStyleTables.Click
        'sote off the existing style
        Dim StylesTextHolder = cboCodeStyleTables.Text
        Dim codeSetsForm As New AJEBfrmCodeSetTable()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(codeSetsForm)
        'repopulate the table combo
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)

        Try
            ' This follows the same restore rule as the point style editor: keep the previous
            ' table name if it survived the edit, otherwise fall back to the first item.
            If cboCodeStyleTables.Items.Contains(StylesTextHolder) Then
                cboCodeStyleTables.Text = StylesTextHolder
                'Else select the first item in the list
            Else
                cboCodeStyleTables.Text = cboCodeStyleTables.Items.Item(0).text
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Index 2 enables the attribute group and index 3 enables the text layer group. Indices 0 and
    ''' 1 disable both. Any other index, such as -1 when nothing is selected, leaves the groups
    ''' unchanged.
    ''' </summary>
    Private Sub cboElevation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboElevation.SelectedIndexChanged

        If cboElevation.SelectedIndex = 2 Then
            grpTextLayer.Enabled = False
            grpElevationAttribute.Enabled = True
        End If

        If cboElevation.SelectedIndex = 3 Then
            grpTextLayer.Enabled = True
            grpElevationAttribute.Enabled = False
        End If

        If cboElevation.SelectedIndex = 1 Then
            grpTextLayer.Enabled = False
            grpElevationAttribute.Enabled = False
        End If

        If cboElevation.SelectedIndex = 0 Then
            grpTextLayer.Enabled = False
            grpElevationAttribute.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Index 1 enables the attribute group, index 3 the text layer group and index 2 the default
    ''' description group, while index 0 disables all three. At most one of the groups is enabled at
    ''' a time.
    ''' </summary>
    Private Sub cboDescription_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDescription.SelectedIndexChanged
        If cboDescription.SelectedIndex = 1 Then
            grpTextLayer2.Enabled = False
            grpDescriptionAttribute.Enabled = True
            grpDefaultDesc.Enabled = False
        End If

        If cboDescription.SelectedIndex = 3 Then
            grpTextLayer2.Enabled = True
            grpDescriptionAttribute.Enabled = False
            grpDefaultDesc.Enabled = False
        End If

        If cboDescription.SelectedIndex = 0 Then
            grpTextLayer2.Enabled = False
            grpDescriptionAttribute.Enabled = False
            grpDefaultDesc.Enabled = False
        End If

        If cboDescription.SelectedIndex = 2 Then
            grpTextLayer2.Enabled = False
            grpDescriptionAttribute.Enabled = False
            grpDefaultDesc.Enabled = True
        End If
    End Sub

    Private Sub btnPick_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub btnPickLayer1_Click(sender As Object, e As EventArgs) Handles btnPickLayer1.Click
        cboLayers.Text = AJEBCADUtilities.selectLayer()
    End Sub

    ''' <summary>
    ''' The pick buttons are crossed in numbering: button 3 sets the description text layer and
    ''' button 2 sets the elevation text layer.
    ''' </summary>
    Private Sub btnPickLayer3_Click(sender As Object, e As EventArgs) Handles btnPickLayer3.Click
        cboDescriptionTextLayer.Text = AJEBCADUtilities.selectLayer()
    End Sub

    Private Sub btnPickLayer2_Click(sender As Object, e As EventArgs) Handles btnPickLayer2.Click
        cboElevationTextLayer.Text = AJEBCADUtilities.selectLayer()
    End Sub
End Class
