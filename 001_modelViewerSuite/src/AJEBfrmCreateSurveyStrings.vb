' Lets the user pick a point group and a survey string set table, then creates or refreshes that
' group's survey strings and redraws them in the drawing. On load it reads the string sets from
' the data folder, refreshes the point groups and writes them back to file, then fills both combo
' boxes. The create handler works through the shared SurveyStringManager.curPointGroup: it selects
' the group, attaches the chosen string set, audits and redraws the strings, and then closes the
' form. The other buttons open related dialogs.
Imports ardLibraries

Public Class AJEBfrmCreateSurveyStrings

    ''' <summary>
    ''' Passed to updatePointsFromCivil3D when the chosen group is Civil 3D. It stays Nothing when
    ''' the parameterless constructor is used.
    ''' </summary>
    Dim defaultCodeSet As String
    Dim defaultStringSet As String
    ''' <summary>
    ''' Set only by the two-argument constructor. On load it decides whether the string set combo is
    ''' preselected.
    ''' </summary>
    Dim useDefaults As Boolean = False

    Public Sub New(ByVal defaultCodeSet As String, ByVal defaultStringSet As String)
        InitializeComponent()
        Me.defaultCodeSet = defaultCodeSet
        Me.defaultStringSet = defaultStringSet
        useDefaults = True
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub AJEBfrmCreateSurveyStrings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)

        'String Sets

        BELVETECSurveyStringSetTableManager.read(zdat.filePaths.datafolder & "surveyStringsSets.dat")


        Dim ls As New Launcher
        ls.initSettings()

        txtArcToChordRate.Text = SurveyStringManager.Settings.ArcToChordRate

        ' The layer check runs only while layersChecked is false.
        If Not BELVETECCogoPointManager.layersChecked Then
            BELVETECCogoPointUtilities.checkLayersExist(True)
        End If

        BELVETECPointGroupUtilities.createUpdateCivil3DPointGroups(False)

        LANTERIXApi.Utilities.updateToolspaces()

        ' The refreshed groups are saved before the combo boxes are filled from them.
        BELVETECCogoPointManager.writePointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", False)

        chkUseC3DName.Enabled = True

        'Get an ordered by point group name list
        BELVETECCogoPointUtilities.populatePointGroups(cboPointGroups, True)
        BELVETECCogoPointUtilities.populateSurveyStringSets(cboStringSetTable)

        ' With no groups listed, the combo shows placeholder text and the create button is
        ' disabled, so the click handler cannot run without a group.
        If cboPointGroups.Items.Count = 0 Then
            cboPointGroups.Text = "<No Point Groups containing points>"
            cboPointGroups.Enabled = False
            btnCreateSurveryStrings.Enabled = False
        End If

        If useDefaults Then
            cboStringSetTable.Text = Me.defaultStringSet
        End If

        belvetecTrans.evaluateForm(Me, True)

    End Sub


    Private Sub btnCreateSurveryStrings_Click(sender As Object, e As EventArgs) Handles btnCreateSurveryStrings.Click

        'Get Point Group

        SurveyStringManager.curPointGroup = BELVETECCogoPointManager.returnPointGroup(cboPointGroups.Text)

        'If the point groups is Civil 3D and the point numbers are set the Civil 3D names, create the surveycogo point list with the use 3D name
        If SurveyStringManager.curPointGroup.isCivil3D Then
            ' This flag is only ever set to True here, never cleared, so a True value from earlier
            ' use remains.
            If chkUseC3DName.Checked Then SurveyStringManager.curPointGroup.useC3DCogoPointNameAsPN = True

            SurveyStringManager.curPointGroup.isUsedForCivil3DStringing = True
            SurveyStringManager.curPointGroup.updatePointsFromCivil3D(defaultCodeSet)
        End If

        SurveyStringManager.curPointGroup.stringSurveyTable = BELVETECSurveyStringSetTableManager.returnStringSet(cboStringSetTable.Text)

        If SurveyStringManager.curPointGroup IsNot Nothing And SurveyStringManager.curPointGroup.stringSurveyTable IsNot Nothing Then


            ' For an existing set of strings, the audit always passes True for its second argument
            ' rather than the checkbox value. This branch also leaves curPointGroup set and does
            ' not rewrite the groups file.
            If SurveyStringManager.curPointGroup.surveyStringsList.Count > 0 Then
                MessageBox.Show("Survey Strings have already been created for " & SurveyStringManager.curPointGroup.name & ". Survey Strings have been updated.", "Create Survey Strings")
                SurveyStringManager.curPointGroup.auditSurveyStrings(SurveyStringManager.curPointGroup.stringSurveyTable, True)
                SurveyStringManager.updateAllDrawPoints()
                AJEBCADUtilities.drawUpdateSurveyStrings(SurveyStringManager.curPointGroup.surveyStringsList, False)
                SurveyStringManager.curPointGroup.update(Nothing, True)
            Else
                ' On first creation, the order-by-point-number checkbox is passed to the audit.
                SurveyStringManager.curPointGroup.auditSurveyStrings(SurveyStringManager.curPointGroup.stringSurveyTable, chkOrderByPointNumber.Checked)

                SurveyStringManager.updateAllDrawPoints()
                AJEBCADUtilities.drawUpdateSurveyStrings(SurveyStringManager.curPointGroup.surveyStringsList, False)
                If SurveyStringManager.curPointGroup IsNot Nothing Then SurveyStringManager.curPointGroup.update(Nothing, True)

                LANTERIXApi.Utilities.updateToolspaces()

                BELVETECCogoPointManager.writePointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", False)

                ' Clears the shared current group once creation is finished.
                SurveyStringManager.curPointGroup = Nothing
            End If

        End If

        ' The form closes whether or not a group and a string set were found.
        Me.Close()

    End Sub

    Private Sub btnPointGroups_Click(sender As Object, e As EventArgs) Handles btnPointGroups.Click
        Dim f As New AJEBfrmCogoPointGroups
        ' Opened modeless, so the drawing stays usable while it is shown. The other two dialogs
        ' are modal.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(f)
    End Sub

    Private Sub btnSurveyLineSets_Click(sender As Object, e As EventArgs) Handles btnSurveyLineSets.Click
        Dim f As New AJEBfrmSurveyStringSetTable
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(f)
    End Sub

    Private Sub btnSettings_Click(sender As Object, e As EventArgs) Handles btnSettings.Click

        Dim s As New frmSettings
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(s)

    End Sub
End Class
