' Imports points from one or more text files into the current drawing, using stored file formats,
' point styles, code sets, survey string sets and point groups that are read from data-folder
' files when the form loads. Load fills the combo boxes while the loading flag is set, so the
' selection handlers do not try to preview. Open collects the chosen paths into fileList and
' previews the first file with the selected format. Import runs each file through the selected
' format, updates and saves point groups and points, and can build survey strings for one chosen
' point group. It then zooms and closes the form.
Imports TermReplacer
Imports ardLibraries
Imports ardLibraries.AJEBDPIScaling
Imports ardLibraries.modPublics
Imports LANTERIXApi
Imports Autodesk.AutoCAD.ApplicationServices.Application
''' <summary>
''' Form used to import points into the current drawing.
''' </summary>
Public Class AJEBfrmPointFileImport
    ''' <summary>
    ''' Stays True until the end of Load so that the format and heading handlers skip previewing
    ''' while Load sets combo text and no file has been picked yet.
    ''' </summary>
    Private loading As Boolean = True
    ''' <summary>
    ''' Paths picked in the most recent Open call, in dialog order. Only the first entry feeds the
    ''' first-line label and the preview, while every entry is imported.
    ''' </summary>
    Private fileList As New List(Of String)
    ''' <summary>
    ''' Holds the coordinate system pairs read at import time when transformation is ticked;
    ''' btnTransformationSettings replaces it with a fresh instance.
    ''' </summary>
    Private frmTranslationSettings As New AJEBfrmCogoTransformationSettings(False)

    ''' <summary>
    ''' All definition files are read before the combos are populated. Selection then follows a
    ''' fixed precedence: the first item of each list, then an item named Default if present, then
    ''' any project style defaults, which win last.
    ''' </summary>
    Private Sub AJEBfrmPointFileImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'resize buttons to fit screen
        RescaleButtonImages(Me)
        '
        'resize gridview controls to fix screen
        rescaleDataGridViewColumsInForm(Me)
        '
        'resize controls in groupboxes to fit screen
        FixWrongScalingInGroupBoxes(Me)
        '
        'translate form
        belvetecTrans.evaluateForm(Me, True)
        '
        'reading file format definitions
        BELVETECPointFileFormatManager.read()
        '
        'reading point style definitions
        BELVETECCogoPointStyleManager.read(False)
        '
        'reading point paramters i.e pointnumber & descriptions
        BELVETECCogoPointManager.pointParameters = pointParamIO.read()
        '
        'reading the line string surveystring table definitions
        Dim filePath As String = String.Concat(zdat.filePaths.datafolder, "surveyStringsSets.dat")
        BELVETECSurveyStringSetTableManager.read(filePath)
        '
        'reading codeSetTableList
        BELVETECCogoPointManager.readCodeList(String.Concat(zdat.filePaths.datafolder, "cogoCodeSets.dat"))
        '
        'reading the existing points from disk
        Dim path As String = String.Concat(zdat.filePaths.datafolder, "cogoPoints.dat")
        Dim points As List(Of BELVETECCogoPoint) = Nothing
        ' points is passed in as Nothing and is not read again in this method.
        BELVETECCogoPointManager.readPoints(path, points, False)
        '
        'reading in the point groups from the disk file
        BELVETECCogoPointManager.readPointGroups(String.Concat(zdat.filePaths.datafolder, "cogoPointGroups.dat"), True)
        '
        'populating the listboxes
        BELVETECCogoPointUtilities.populateFileFormats(cboFileFormat, False)
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        BELVETECCogoPointUtilities.populatePointGroups(cboPointGroups, False)
        BELVETECCogoPointUtilities.populateSurveyStringSets(cboStringSetTable)
        '
        'setthing highlighted items in the listboxes
        Try
            ' Each selection is wrapped in its own Try, so an empty list only leaves that one
            ' combo unselected and does not stop the rest of Load.
            cboFileFormat.Text = BELVETECPointFileFormatManager.fileFormats.Item(0).name
        Catch ex As Exception
        End Try
        '
        Try
            cboDefaultPointStyle.Text = BELVETECCogoPointStyleManager.cogoPointStyles.Item(0).styleName
        Catch ex As Exception
        End Try
        '
        Try
            cboCodeStyleTables.Text = BELVETECCogoPointManager.codeSetTableList(0).name
        Catch ex As Exception
        End Try
        '
        Try
        Catch ex As Exception
        End Try
        '
        If cboDefaultPointStyle.Items.Contains("Default") Then cboDefaultPointStyle.Text = "Default"
        ' A point style or code set named Default takes precedence over the first-item choice made
        ' above.
        If cboCodeStyleTables.Items.Contains("Default") Then cboCodeStyleTables.Text = "Default"
        '

        Dim styleDefaultsFile As String = String.Concat(zdat.filePaths.commonFolder, "Connect\styleDefaults2.dat")
        Dim projectStyleDefaults As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(styleDefaultsFile)
        If projectStyleDefaults IsNot Nothing Then
            If projectStyleDefaults.DataLoaded Then
                Dim code As String = ""
                Dim name As String = ""
                Dim value As String = ""
                ' GetDefaults fills the three strings by reference. An empty name or value keeps
                ' the current selection, and code is not used here.
                projectStyleDefaults.GetDefaults(name, code, value)

                If name <> "" Then cboCodeStyleTables.Text = name
                If value <> "" Then cboStringSetTable.Text = value

                ' Unlike the two lines above, the point group is assigned without an empty check,
                ' so an empty default clears the point group text.
                cboPointGroups.Text = projectStyleDefaults.DefaultPointGroup

            End If
        End If
        '
        loading = False
        Return
    End Sub

    ''' <summary>
    ''' Clears fileList and the label before the dialog opens, so cancelling leaves no files
    ''' selected. Errors from reading the first line or from previewing are gathered into one
    ''' message box shown at the end.
    ''' </summary>
    Private Sub Open()
        Dim errorFound As Boolean = False
        fileList.Clear()
        lblFileNames.Text = ""
        '
        OpenFileDialog1.Title = "Select Point File(s)"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "All Files|*.*"
        OpenFileDialog1.Multiselect = True
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            '
            'assemble list of files
            Try

                ' The separator is added only once a file is already listed; picking a.txt and
                ' b.txt gives the label "a.txt, b.txt".
                For i = 0 To OpenFileDialog1.FileNames.Count - 1
                    If fileList.Count > 0 Then lblFileNames.Text = String.Concat(lblFileNames.Text, ", ")
                    lblFileNames.Text = String.Concat(lblFileNames.Text, OpenFileDialog1.FileNames(i))
                    fileList.Add(OpenFileDialog1.FileNames(i))
                Next
                ' Only the first selected file is sampled for the first-line label.
                lblFirstLine.Text = BELVETECCogoPointUtilities.returnFirstLine(fileList(0))
            Catch ex As Exception
                errorFound = True
            End Try
        End If
        '
        'populate preview grid
        If fileList.Count > 0 Then
            ' The preview uses the current format text and heading setting, against the first file
            ' only.
            If IO.File.Exists(fileList(0)) Then
                Try
                    BELVETECCogoPointUtilities.previewPointFile(dgvPreview, cboFileFormat.Text, fileList(0), chkIgnoreHeading.Checked)
                Catch ex As Exception
                    errorFound = True
                End Try
            End If
        End If
        '
        If errorFound = True Then
            MessageBox.Show("Error loading file. Ensure that the file is not currently opened in another application.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        Open()
        Return
    End Sub

    ''' <summary>
    ''' Rebuilds the preview when the format changes after Load. With no file picked,
    ''' fileList.Item(0) throws and the exception is swallowed, so nothing happens.
    ''' </summary>
    Private Sub cboFileFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFileFormat.SelectedIndexChanged
        Try
            If loading = False Then
                BELVETECCogoPointUtilities.previewPointFile(dgvPreview, cboFileFormat.Text, fileList.Item(0), chkIgnoreHeading.Checked)
            End If
        Catch ex As Exception
        End Try
        Return
    End Sub

    ''' <summary>
    ''' Same preview refresh as for a format change, so the grid reflects whether the first line is
    ''' skipped.
    ''' </summary>
    Private Sub chkIgnoreHeading_CheckedChanged(sender As Object, e As EventArgs) Handles chkIgnoreHeading.CheckedChanged
        Try
            If loading = False Then
                BELVETECCogoPointUtilities.previewPointFile(dgvPreview, cboFileFormat.Text, fileList.Item(0), chkIgnoreHeading.Checked)
            End If
        Catch ex As Exception
        End Try
        Return
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
        Return
    End Sub

    ''' <summary>
    ''' Does nothing until at least one file has been opened. The steps run in order: optional
    ''' surface switch-off, resolve settings, import each file, update groups, optional survey
    ''' strings, save points and groups, then zoom and close.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        If fileList.Count > 0 Then

            ' Sets createSurface to False on every point group and saves the groups before
            ' importing, so the change persists after this import.
            If chkNoSurface.Checked = True Then
                For Each pg In BELVETECCogoPointManager.pointGroupList
                    pg.createSurface = False
                Next
                Call BELVETECCogoPointManager.writePointGroups(String.Concat(zdat.filePaths.datafolder, "cogoPointGroups.dat"), False)
            End If

            Dim fileFormat As BELVETECPointFileFormat = BELVETECPointFileFormatManager.returnFileFormat(cboFileFormat.Text)
            Dim pointStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(cboDefaultPointStyle.Text)
            ' If the named style is not found, the first stored style is used. If none exist, the
            ' exception is swallowed and pointStyle stays Nothing.
            If pointStyle Is Nothing Then
                Try
                    pointStyle = BELVETECCogoPointStyleManager.cogoPointStyles.Item(0)
                Catch ex As Exception

                End Try
            End If
            Dim codeSets As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(cboCodeStyleTables.Text)
            '
            'cycle through each file in the file list
            For Each file In fileList
                If chkApplyTransformation.Checked Then
                    ' If the settings form were Nothing, the file would be skipped rather than
                    ' imported without transformation.
                    If frmTranslationSettings Is Nothing = False Then
                        ' Built per file from the settings form's two category/system pairs, so
                        ' every file gets the same transformation.
                        Dim ts As New BELVETECCogoPointTypes.transformationSettings(frmTranslationSettings.cat1, frmTranslationSettings.system1, frmTranslationSettings.cat2, frmTranslationSettings.system2)
                        fileFormat.importPoints(file, chkIgnoreHeading.Checked, pointStyle, codeSets, ts, True)
                    End If
                Else
                    ' Nothing is passed in place of transformation settings when the box is
                    ' unticked.
                    fileFormat.importPoints(file, chkIgnoreHeading.Checked, pointStyle, codeSets, Nothing, True)
                End If
            Next
            '
            'update point groups
            For Each pg In BELVETECCogoPointManager.pointGroupList
                ' The first optional argument is omitted.
                pg.update(, True)
            Next
            '
            Dim frmV As Launcher
            '
            'creating surveystring
            If chkCreateSurveyLines.Checked Then
                ' curPointGroup is shared state used by the survey string calls below; it is set
                ' back to Nothing once the import finishes.
                SurveyStringManager.curPointGroup = BELVETECCogoPointManager.returnPointGroup(cboPointGroups.Text)
                If SurveyStringManager.curPointGroup IsNot Nothing Then
                    ' Attaches the selected survey string set to the group before the check below
                    ' requires both to exist.
                    SurveyStringManager.curPointGroup.stringSurveyTable = BELVETECSurveyStringSetTableManager.returnStringSet(cboStringSetTable.Text)
                End If
                ' If either the point group or its string set is not found, the survey string
                ' steps are skipped without a message. Otherwise the strings are audited against
                ' the set, draw points are refreshed, the strings are drawn, and the group is
                ' updated, in that order.
                If SurveyStringManager.curPointGroup Is Nothing = False AndAlso SurveyStringManager.curPointGroup.stringSurveyTable Is Nothing = False Then
                    frmV = New Launcher()
                    frmV.initSettings()
                    '
                    'update existing and new survey strings
                    SurveyStringManager.curPointGroup.auditSurveyStrings(SurveyStringManager.curPointGroup.stringSurveyTable, True)
                    SurveyStringManager.updateAllDrawPoints()
                    AJEBCADUtilities.drawUpdateSurveyStrings(SurveyStringManager.curPointGroup.surveyStringsList, False)
                    SurveyStringManager.curPointGroup.update(, True)
                End If
            End If
            '
            LANTERIXApi.Utilities.updateToolspaces()
            '
            Dim path As String = String.Concat(zdat.filePaths.datafolder, "cogoPoints.dat")
            Dim points As List(Of BELVETECCogoPoint) = Nothing
            ' Points and point groups are written after import and any survey string work, so both
            ' files hold the final state.
            BELVETECCogoPointManager.writePoints(path, points, False)
            Call BELVETECCogoPointManager.writePointGroups(String.Concat(zdat.filePaths.datafolder, "cogoPointGroups.dat"), False)
            '

            SurveyStringManager.curPointGroup = Nothing
            clsACW.ZoomAll()
            Me.Close()
        End If
        '
        Return
    End Sub

    Private Sub btnTransformationSettings_Click(sender As Object, e As EventArgs) Handles btnTransformationSettings.Click
        ' A new instance on each click discards earlier choices; the values are read only when
        ' Import runs.
        frmTranslationSettings = New AJEBfrmCogoTransformationSettings(False)
        ShowModalDialog(frmTranslationSettings)
        Return
    End Sub

    ''' <summary>
    ''' Show form to manage file formats
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnEditFileFormats_Click(sender As Object, e As EventArgs) Handles btnEditFileFormats.Click
        '
        'remember which file format was selected from the list
        Dim fileFormatName As String = cboFileFormat.Text
        '
        'show dialog to edit format
        Dim frm As New AJEBfrmPointFileFormat
        ' ShowModalDialog blocks until the editor closes, so the repopulation below sees the
        ' edited formats.
        ShowModalDialog(frm)
        '
        'repopulate the file format list
        BELVETECCogoPointUtilities.populateFileFormats(cboFileFormat, False)
        '
        'reselect the same file format from the list (if it still exists)
        Try
            If cboFileFormat.Items.Contains(fileFormatName) Then
                cboFileFormat.Text = fileFormatName
            Else
                ' Falls back to the first format when the previous one was removed. If the list is
                ' empty, the exception is swallowed.
                cboFileFormat.Text = cboFileFormat.Items(0).text
            End If
        Catch ex As Exception

        End Try
        '

        Return
    End Sub

    ''' <summary>
    ''' Show form to manage PointStyles
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnEditPointStyles_Click(sender As Object, e As EventArgs) Handles btnEditPointStyles.Click
        '
        'remember which point style was selected from the list
        Dim pointStyleName As String = cboDefaultPointStyle.Text
        '
        'show dialog to edit point styles
        Dim frm As New AJEBfrmPointStyle
        ' Same modal edit, repopulate and reselect sequence as for file formats.
        ShowModalDialog(frm)
        '
        'repopulate the point style list
        BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)
        '
        'reselect the same point style from the list (if it still exists)
        Try
            If cboDefaultPointStyle.Items.Contains(pointStyleName) Then
                cboDefaultPointStyle.Text = pointStyleName
            Else
                cboDefaultPointStyle.Text = cboDefaultPointStyle.Items(0).text
            End If
        Catch ex As Exception

        End Try
        '
        Return
    End Sub

    ''' <summary>
    ''' Show form to manage codeSetTableList
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnEditCodeStyleTables_Click(sender As Object, e As EventArgs) Handles btnEditCodeStyleTables.Click
        '
        'remember which code set was selected from the list
        Dim name As String = cboCodeStyleTables.Text
        '
        'show dialog to edit code sets
        Dim frm As New AJEBfrmCodeSetTable
        ' Same modal edit, repopulate and reselect sequence, applied to code sets.
        ShowModalDialog(frm)
        '
        'repopulate the code set list
        BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        '
        'reselect the same code set from the list (if it still exists)
        Try
            If cboCodeStyleTables.Items.Contains(name) Then
                cboCodeStyleTables.Text = name
            Else
                cboCodeStyleTables.Text = cboCodeStyleTables.Items(0).text
            End If
        Catch ex As Exception

        End Try
        '
        Return
    End Sub

    Private Sub cboDefaultPointStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDefaultPointStyle.SelectedIndexChanged

    End Sub

    Private Sub chkApplyTransformation_CheckedChanged(sender As Object, e As EventArgs) Handles chkApplyTransformation.CheckedChanged

    End Sub

    Private Sub btnSurveyLineSets_Click(sender As Object, e As EventArgs) Handles btnSurveyLineSets.Click
        Dim existingItem As String
        existingItem = cboStringSetTable.Text
        '
        Dim frm As New AJEBfrmSurveyStringSetTable
        ShowModalDialog(frm)
        '
        BELVETECCogoPointUtilities.populateSurveyStringSets(cboStringSetTable)
        ' Restores the previous text without checking that the set still exists, unlike the
        ' format, style and code set handlers.
        cboStringSetTable.Text = existingItem
        '
    End Sub

    Private Sub btnPointGroups_Click(sender As Object, e As EventArgs) Handles btnPointGroups.Click
        Dim existingItem As String
        existingItem = cboPointGroups.Text
        '
        Dim frm As New AJEBfrmCogoPointGroups
        ' ShowModelessDialog returns without waiting, so the list is refilled with the groups as
        ' they stand when the dialog opens; btnRefresh can refill it later.
        ShowModelessDialog(frm)
        '
        BELVETECCogoPointUtilities.populatePointGroups(cboPointGroups, False)
        '
        cboPointGroups.Text = existingItem
    End Sub

    ''' <summary>
    ''' Reloads the point group list while keeping the current text, for example after edits made in
    ''' the modeless groups dialog.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        Dim existingItem As String
        existingItem = cboPointGroups.Text
        '
        BELVETECCogoPointUtilities.populatePointGroups(cboPointGroups, False)
        '
        cboPointGroups.Text = existingItem
    End Sub

    ''' <summary>
    ''' Clicking the file-name label opens the same file dialog as the Open button.
    ''' </summary>
    Private Sub lblFileNames_Click(sender As Object, e As EventArgs) Handles lblFileNames.Click
        Open()
        Return
    End Sub
End Class
