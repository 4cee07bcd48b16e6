''' <summary>
''' Creates a COGO point from a reference coordinate, a quadrant bearing and a distance. On load it
''' reads point formats, styles, parameters, string sets, code lists, points and point groups from
''' the data folder, then fills the style and code-set combo boxes. Creating a point converts
''' quadrant and bearing to an azimuth, builds the point, then writes its coordinates back into the
''' easting and northing boxes. Picking a reference point, or editing styles or code sets, refreshes
''' those inputs.
''' </summary>
Public Class AJEBfrmQuadrantBearing

    Private Sub btnCreatePoint_Click(sender As Object, e As EventArgs) Handles btnCreatePoint.Click


        Dim pointStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(cboDefaultPointStyle.Text)
        Dim cogoCodeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(cboCodeStyleTables.Text)
        Dim qb As New BELVETECQuadrantBearing
        ' Stays 1 (North East) when the combo text matches none of the four cases, for example
        ' when it is empty.
        Dim quadrant As Integer = 1
        Select Case cboQuadrant.Text

            Case "North East" : quadrant = 1
            Case "South East" : quadrant = 2
            Case "South West" : quadrant = 3
            Case "North West" : quadrant = 4
        End Select

        ' Text is converted to Double implicitly, so non-numeric input throws here before any
        ' point is created.
        Dim angle As Double = txtBearing.Text
        Dim dist As Double = txtDistance.Text
        Dim azimuth As Double = qb.QuadrantBearingToAzimuth(quadrant, angle)

        Dim pt As BELVETECCogoPoint = qb.CreateNewPoint(txtEasting.Text, txtNorthing.Text, pointStyle, cogoCodeSet, azimuth, dist, txtCode.Text, txtElevation.Text)


        ' The new point becomes the reference for the next click, so repeated clicks build a
        ' traverse leg by leg.
        txtEasting.Text = pt.pointDetails.X
        txtNorthing.Text = pt.pointDetails.Y


        If BELVETECStringTheoryLoader.IsStringTheoryLoaded = False Then
            ' Survey strings are updated here only when the string loader reports that it is not
            ' loaded.
            BELVETECCogoPointManager.updateSurveyStrings(Nothing, True)
        End If

        AJEBCADUtilities.updateScreen()
    End Sub

    Private Sub AJEBfrmQuadrantBearing_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)
        BELVETECPointFileFormatManager.read()
        BELVETECCogoPointStyleManager.read()
        BELVETECCogoPointManager.pointParameters = pointParamIO.read
        BELVETECSurveyStringSetTableManager.read(ardLibraries.modPublics.zdat.filePaths.datafolder & "surveyStringsSets.dat")
        BELVETECCogoPointManager.readCodeList(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoCodeSets.dat")
        Dim pointFile As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat"
        Dim SST As List(Of BELVETECCogoPoint) = Nothing

        BELVETECCogoPointManager.readPoints(pointFile, SST, False)
        BELVETECCogoPointManager.readPointGroups(ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPointGroups.dat", True)
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        ' The blank entry lets the code-set box be left without a code set.
        cboCodeStyleTables.Items.Add("")
        If cboCodeStyleTables.Items.Contains("Default") = True Then cboCodeStyleTables.Text = "Default"
        cboDefaultPointStyle.Text = mellavikProjectStylesDefault.GetDefaultPointStyle("AAA")
        ' This overrides the "Default" choice made two lines above with the project default code
        ' set.
        cboCodeStyleTables.Text = mellavikProjectStylesDefault.GetDefaultCodeSet("AAA")
        ardLibraries.modPublics.belvetecTrans.evaluateForm(Me)
    End Sub

    Private Sub btnPickReferencePoint_Click(sender As Object, e As EventArgs) Handles btnPickReferencePoint.Click

        Dim pt As BELVETECCogoPoint = BELVETECCogoPointUtilities.selectCOGOPoint("Select reference Cogo Point: ")

        If pt IsNot Nothing Then

            txtEasting.Text = pt.pointDetails.X
            txtNorthing.Text = pt.pointDetails.Y

        End If

    End Sub

    Private Sub btnEditPointStyles_Click(sender As Object, e As EventArgs) Handles btnEditPointStyles.Click
        ' The selection is saved before the dialog opens because the box is repopulated
        ' afterwards.
        Dim currValue As String = cboDefaultPointStyle.Text
        Dim dialogForm As New AJEBfrmPointStyle

        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(dialogForm)
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)

        Try
            If cboDefaultPointStyle.Items.Contains(currValue) Then
                cboDefaultPointStyle.Text = currValue

            Else
                ' If the previous style is gone, the first item is used; with an empty list
                ' Items(0) throws, and the empty Catch leaves the text as it was.
                cboDefaultPointStyle.Text = cboDefaultPointStyle.Items(0).text
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnEditCodeStyleTables_Click(sender As Object, e As EventArgs) Handles btnEditCodeStyleTables.Click

        Dim currValue As String = cboCodeStyleTables.Text

        Dim dialogForm As New AJEBfrmCodeSetTable
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(dialogForm)

        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)

        Try
            If cboCodeStyleTables.Items.Contains(currValue) Then
                cboCodeStyleTables.Text = currValue

            Else
                ' Uses the same fallback as the point-style box: restore the previous value,
                ' otherwise take the first item, and ignore an empty list.
                cboCodeStyleTables.Text = cboCodeStyleTables.Items(0).text
            End If

        Catch ex As Exception

        End Try
    End Sub
End Class
