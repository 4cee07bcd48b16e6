' Lets the user pick a JXL or XML survey file, choose how its points become cogo points, and run
' the import into the drawing. The constructor fixes the file type. That type decides the window
' title, the label prompt, the file filter and whether ImportJXL or ImportLeica runs. Load reads
' the shared style, code set, string set, point and point group stores and fills the combo boxes
' from them; the edit buttons reopen those editors and refill the lists. Both import routines keep
' the same order: create points, optionally attach database attributes, optionally build survey
' strings, then save points and groups and close.
Imports System.IO
Imports System.Windows.Forms.ListView
Imports ardLibraries
Imports adUIAcadApplicationClass = Autodesk.AutoCAD.ApplicationServices.Application
''' <summary>
''' Imports survey points from a Trimble JXL or Leica XML file as either Civil 3D or ZENRATOR cogo
''' points, with optional attributes and survey strings.
''' </summary>
Public Class frmXMLCogoPointImporter
    ''' <summary>
    ''' Picks the reader class (JOBXMLReader or LEICAXMLReader) and the prompt, filter and title the
    ''' form uses.
    ''' </summary>
    Public Enum XMLFileType
        JOB
        Leica
    End Enum
    Dim loading As Boolean = False
    ''' <summary>
    ''' Set once in the constructor and read by btnOpen_Click and btnImport_Click, so one form
    ''' instance only ever handles one file type.
    ''' </summary>
    Dim fileType As XMLFileType

    ''' <summary>
    ''' Only the two enum values are handled here; any other value would leave the designer's title
    ''' and label text in place.
    ''' </summary>
    Sub New(ByVal type As XMLFileType)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        fileType = type


        If type = XMLFileType.JOB Then
            Me.Text = "Import Trimble JXL"
            Me.lblFileName.Text = "Select Trimble JXL file"
        End If

        If type = XMLFileType.Leica Then
            Me.Text = "Import Leica XML"
            Me.lblFileName.Text = "Select Leica XML file"
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the chosen path is written into lblFileName, so a cancelled dialog keeps the previous
    ''' path or the prompt text, and the import routines later test that label with File.Exists.
    ''' </summary>
    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click

        If fileType = XMLFileType.JOB Then
            With New OpenFileDialog
                .Filter = "JOB XML files (*.jxl)|*.jxl|All files (*.*)|*.*"
                If .ShowDialog = DialogResult.OK Then
                    Me.lblFileName.Text = .FileName

                End If
            End With
        End If

        If fileType = XMLFileType.Leica Then
            With New OpenFileDialog
                .Filter = "Leica XML files (*.xml)|*.xml|All files (*.*)|*.*"
                If .ShowDialog = DialogResult.OK Then
                    Me.lblFileName.Text = .FileName

                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Loads every shared store before filling any combo box, because the populate helpers read the
    ''' lists those managers hold.
    ''' </summary>
    Private Sub frmJXLCogoPointImporter_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Layout and text passes run on the bare form first, before any data-driven controls are
        ' filled.
        AJEBDPIScaling.RescaleButtonImages(CType(Me, Form))
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(CType(Me, Form))
        AJEBDPIScaling.FixWrongScalingInGroupBoxes(Me)
        belvetecTrans.evaluateForm(Me, True)
        'Setting up form with data

        BELVETECPointFileFormatManager.read()
        BELVETECCogoPointStyleManager.read(False)
        BELVETECCogoPointManager.pointParameters = pointParamIO.read()
        BELVETECSurveyStringSetTableManager.read(zdat.filePaths.datafolder & "surveyStringsSets.dat")
        BELVETECCogoPointManager.readCodeList(zdat.filePaths.datafolder & "cogoCodeSets.dat")
        BELVETECCogoPointManager.readPoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
        BELVETECCogoPointManager.readPointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", True)

        'Populating Controls
        Dim defaultcodeSet As String
        Dim defaultPointStyle As String
        Dim defaultstringSet As String

        BELVETECCogoPointUtilities.populatePointStyles(Me.cboDefaultPointStyle)
        BELVETECCogoPointUtilities.populateCodeSets(Me.cboCodeStyleTables)
        BELVETECCogoPointUtilities.populatePointGroups(Me.cboPointGroups, False)
        BELVETECCogoPointUtilities.populateSurveyStringSets(Me.cboStringSetTable)

        ' An empty style list makes item(0) throw; the empty Catch then leaves the combo blank
        ' instead of stopping the load.
        Try
            Me.cboDefaultPointStyle.Text = BELVETECCogoPointStyleManager.cogoPointStyles.item(0).styleName
        Catch ex As Exception

        End Try

        Try
            Me.cboCodeStyleTables.Text = BELVETECCogoPointManager.codeSetTableList.item(0).name
        Catch ex As Exception

        End Try

        ' Precedence of the selections: first entry in the list, then an entry named "Default" if
        ' one exists, then the project defaults file for the code set and string set. The point
        ' style read from that file is not applied here.
        If Me.cboDefaultPointStyle.Items.Contains("Default") Then
            Me.cboDefaultPointStyle.Text = "Default"
        End If

        If Me.cboCodeStyleTables.Items.Contains("Default") Then
            Me.cboCodeStyleTables.Text = "Default"
        End If

        ' When the defaults file is missing or holds no loaded data, the earlier selections stand.
        Dim styleDefaults2 As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")

        If styleDefaults2 IsNot Nothing Then
            If styleDefaults2.DataLoaded Then
                styleDefaults2.GetDefaults(defaultcodeSet, defaultPointStyle, defaultstringSet)
                If defaultcodeSet <> "" Then
                    Me.cboCodeStyleTables.Text = defaultcodeSet
                End If
                If defaultstringSet <> "" Then
                    Me.cboStringSetTable.Text = defaultstringSet
                End If
            End If
        End If
        ' Attribute options are offered only when project settings name a schema file; otherwise
        ' chkAddAttributes and chkSyncOnly keep their designer state.
        If StringerAttributeManager.ProjectSettings IsNot Nothing Then
            If StringerAttributeManager.ProjectSettings.SchemaFileName <> "" Then
                Me.chkAddAttributes.Enabled = True
                Me.chkAddAttributes.Checked = True

                Me.chkSyncOnly.Enabled = True

            End If
        End If
        'Setting Cogo Point Type
        cboCogoPointType.Items.Add("ZENRATOR Cogo Point")
        cboCogoPointType.Text = "ZENRATOR Cogo Point"
        cboCogoPointType.Items.Add("Civil 3D Cogo Point")
        cboCogoPointType.Text = "Civil 3D Cogo Point"

        Me.grpCreateSurveyStrings.Enabled = False
        Me.chkCreateSurveyLines.Enabled = False

        Me.loading = False
    End Sub

    ''' <summary>
    ''' Remembers the selected style, shows the modal style editor, then refills the list. It
    ''' restores the old name if it still exists, else picks the first entry; an empty list throws
    ''' and the Catch leaves the combo unchanged.
    ''' </summary>
    Private Sub btnEditPointStyles_Click(sender As Object, e As EventArgs) Handles btnEditPointStyles.Click


        Dim NewViewID As String = Me.cboDefaultPointStyle.Text

        Dim frmPointStylesrm As New AJEBfrmPointStyle()
        Dim ss As Double = adUIAcadApplicationClass.ShowModalDialog(frmPointStylesrm)

        BELVETECCogoPointUtilities.populatePointStyles(Me.cboDefaultPointStyle)


        Try
            If Me.cboDefaultPointStyle.Items.Contains(NewViewID) Then
                Me.cboDefaultPointStyle.Text = NewViewID
            Else

                Me.cboDefaultPointStyle.Text = Me.cboDefaultPointStyle.Items.Item(0).text

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same restore-or-first pattern as btnEditPointStyles_Click, applied to the code set tables.
    ''' </summary>
    Private Sub btnEditCodeStyleTables_Click(sender As Object, e As EventArgs) Handles btnEditCodeStyleTables.Click

        Dim CodeType As String = Me.cboCodeStyleTables.Text


        Dim frmCodeSetTableFRM2 As New AJEBfrmCodeSetTable()
        Dim ss As Double = adUIAcadApplicationClass.ShowModalDialog(frmCodeSetTableFRM2)

        BELVETECCogoPointUtilities.populateCodeSets(Me.cboCodeStyleTables)

        Try
            If Me.cboCodeStyleTables.Items.Contains(CodeType) Then
                Me.cboCodeStyleTables.Text = CodeType
            Else

                Me.cboCodeStyleTables.Text = Me.cboCodeStyleTables.Items.Item(0).text

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnPointGroups_Click(sender As Object, e As EventArgs) Handles btnPointGroups.Click
        Dim pointGroup As String = Me.cboPointGroups.Text
        Dim frmPointGroups As New AJEBfrmCogoPointGroups()

        ' ShowModelessDialog returns at once, so the list is refilled while the group editor is
        ' still open. btnRefresh_Click lets the user refill it again later.
        adUIAcadApplicationClass.ShowModelessDialog(frmPointGroups)

        BELVETECCogoPointUtilities.populatePointGroups(Me.cboPointGroups, False)

        ' Restores the earlier text without checking that the group still exists in the refilled
        ' list.
        Me.cboPointGroups.Text = pointGroup

    End Sub

    Private Sub btnSurveyLineSets_Click(sender As Object, e As EventArgs) Handles btnSurveyLineSets.Click
        Dim stringSet As String = Me.cboStringSetTable.Text
        Dim surveyLinesTable As New AJEBfrmSurveyStringSetTable()

        Dim ss As Double = adUIAcadApplicationClass.ShowModalDialog(surveyLinesTable)

        BELVETECCogoPointUtilities.populateSurveyStringSets(Me.cboStringSetTable)

        ' The old name is put back even if the string set was deleted in the editor.
        Me.cboStringSetTable.Text = stringSet

    End Sub

    ''' <summary>
    ''' Refills the point groups from BELVETECCogoPointManager and keeps the typed or selected name.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        Dim pointGroup As String = Me.cboPointGroups.Text

        BELVETECCogoPointUtilities.populatePointGroups(Me.cboPointGroups, False)

        Me.cboPointGroups.Text = pointGroup
    End Sub

    ''' <summary>
    ''' Chooses the reader purely from fileType; the two routines share every other step.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        If fileType = XMLFileType.JOB Then
            ImportJXL()
        End If

        If fileType = XMLFileType.Leica Then
            ImportLeica()
        End If
    End Sub

    Private Sub ImportJXL()


        ' The label holds a prompt until a file is picked, and the prompt names no existing file,
        ' so without a selection Import does nothing and the dialog stays open.
        If IO.File.Exists(Me.lblFileName.Text) Then

            Dim cogoPoints As New List(Of BELVETECCogoPoint)
            Dim pointList = JOBXMLReader.LoadPoints(Me.lblFileName.Text)

            ' Civil 3D points are created only outside sync-only mode; the Else branch makes
            ' internal points in the same case. So with sync-only checked no points are created at
            ' all, and only the attribute step below runs.
            If Me.cboCogoPointType.Text = "Civil 3D Cogo Point" And Me.chkSyncOnly.Checked = False Then
                'Create all the points
                JOBXMLReader.ImportPointsAsCivil3D(pointList)
                ' Only the Civil 3D path asks about survey lines, because chkCreateSurveyLines is
                ' disabled for that type.
                Dim messageButton As String = MessageBox.Show("Would you like to create Survey Lines?", "Create Survey Lines", MessageBoxButtons.YesNo)
                If messageButton = vbYes Then
                    Dim defaultcodeSet As String
                    Dim defaultPointStyle As String
                    Dim defaultstringSet As String
                    ' The defaults are passed ByRef and stay Nothing when the defaults file cannot
                    ' be read, so AJEBfrmCreateSurveyStrings may get Nothing for both sets.
                    getDefaultStyles(defaultcodeSet, defaultPointStyle, defaultstringSet)
                    Dim createSurveyString As New AJEBfrmCreateSurveyStrings(defaultcodeSet, defaultstringSet)
                    Dim s As Double = adUIAcadApplicationClass.ShowModalDialog(createSurveyString)

                    If createSurveyString.chkLaunchSurveyManager.Checked Then
                        BELVETECStringTheoryLoader.loadStringTheory()
                    End If
                End If

            Else
                'Create all the ZENRATOR Cogo Points
                If Me.chkSyncOnly.Checked = False Then
                    ' An unknown style name falls back to the first stored style. With no styles
                    ' at all, the swallowed exception leaves pointStyle Nothing, and it is passed
                    ' on that way.
                    Dim pointStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(Me.cboDefaultPointStyle.Text)
                    If pointStyle Is Nothing Then
                        Try
                            pointStyle = BELVETECCogoPointStyleManager.cogoPointStyles(0)
                        Catch ex As Exception

                        End Try
                    End If

                    Dim codeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(Me.cboCodeStyleTables.Text)
                    JOBXMLReader.ImportPoints(pointList, pointStyle, codeSet, cogoPoints)
                    ' Point groups are updated right after the new points exist, so membership
                    ' reflects them before attributes or survey strings are built.
                    For Each p As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
                        p.update(Nothing, True)
                    Next
                End If
            End If

            ' The groups are updated again here because, on the Civil 3D and sync-only paths, the
            ' ZENRATOR import above never ran.
            If chkAddAttributes.Checked Then
                For Each p As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
                    p.update(Nothing, True)
                Next

                ' For the Civil 3D type and for sync-only mode, the records are built from the
                ' manager's whole point list. Otherwise cogoPoints stays the list that was passed
                ' to ImportPoints.
                If Me.cboCogoPointType.Text = "Civil 3D Cogo Point" Then
                    cogoPoints = BELVETECCogoPointManager.pointList
                    EnsureNamePropertyAddedToPoints()
                End If

                If Me.chkSyncOnly.Checked = True Then
                    cogoPoints = BELVETECCogoPointManager.pointList
                End If

                ' Points are saved before the database step, so the point file is written even if
                ' SetupFeatureTables or CreateNewRecordsForCogoPoints throws inside the silent
                ' Catch below.
                BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)

                Try
                    ' Tables are set up for the chosen file first, then records are created that
                    ' pair each cogo point with the loaded file points. Any failure in either call
                    ' is ignored without a message.
                    JOBXMLReader.SetupFeatureTables(lblFileName.Text, StringerAttributeManager.GetConnectionString())
                    JOBXMLReader.CreateNewRecordsForCogoPoints(cogoPoints, pointList)
                Catch ex As Exception

                End Try

            End If

            ' Survey strings are built only when the checkbox is ticked and not in sync-only mode.
            ' That needs both a point group and a string set matching the combo texts.
            If Me.chkCreateSurveyLines.Checked = True And Me.chkSyncOnly.Checked = False Then

                ' curPointGroup is shared state read by SurveyStringManager and the drawing
                ' helpers, so it is set before the audit and cleared after saving.
                SurveyStringManager.curPointGroup = BELVETECCogoPointManager.returnPointGroup(Me.cboPointGroups.Text)
                If SurveyStringManager.curPointGroup IsNot Nothing Then
                    SurveyStringManager.curPointGroup.stringSurveyTable = BELVETECSurveyStringSetTableManager.returnStringSet(Me.cboStringSetTable.Text)
                End If

                If SurveyStringManager.curPointGroup IsNot Nothing AndAlso SurveyStringManager.curPointGroup.stringSurveyTable IsNot Nothing Then
                    ' Order matters here. Settings are initialised, strings are audited against
                    ' the set table, draw points are refreshed, strings are redrawn, and only then
                    ' is the group updated.
                    Dim launcher As New Launcher
                    launcher.initSettings()
                    SurveyStringManager.curPointGroup.auditSurveyStrings(SurveyStringManager.curPointGroup.stringSurveyTable, True)
                    SurveyStringManager.updateAllDrawPoints()
                    AJEBCADUtilities.drawUpdateSurveyStrings(SurveyStringManager.curPointGroup.surveyStringsList, False)
                    SurveyStringManager.curPointGroup.update(Nothing, True)
                End If

            End If

            ' These final steps run on every import path, including Civil 3D and sync-only:
            ' refresh the toolspace, save points and groups, release curPointGroup, zoom and
            ' close.
            LANTERIXApi.Utilities.updateToolspaces()

            ' Saves again so that survey string and group changes made after the earlier save
            ' reach the point file.
            BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)

            BELVETECCogoPointManager.writePointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", False)

            SurveyStringManager.curPointGroup = Nothing
            clsACW.ZoomAll()

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors ImportJXL step for step, using LEICAXMLReader, except that it also saves the point
    ''' file right after the ZENRATOR import.
    ''' </summary>
    Private Sub ImportLeica()

        ' A label still showing the prompt text fails this test, so Import then does nothing.
        If IO.File.Exists(Me.lblFileName.Text) Then

            Dim cogoPoints As New List(Of BELVETECCogoPoint)

            Dim pointList = LEICAXMLReader.LoadPoints(Me.lblFileName.Text)

            If Me.cboCogoPointType.Text = "Civil 3D Cogo Point" And Me.chkSyncOnly.Checked = False Then
                'Create all the points
                LEICAXMLReader.ImportPointsAsCivil3D(pointList)
                Dim messageButton = MessageBox.Show("Would you like to create Survey Lines?", "Create Survey Lines", MessageBoxButtons.YesNo)
                If messageButton = vbYes Then
                    Dim defaultcodeSet As String
                    Dim defaultPointStyle As String
                    Dim defaultstringSet As String
                    getDefaultStyles(defaultcodeSet, defaultPointStyle, defaultstringSet)
                    Dim createSurveyString As New AJEBfrmCreateSurveyStrings(defaultcodeSet, defaultstringSet)
                    Dim s As Double = adUIAcadApplicationClass.ShowModalDialog(createSurveyString)

                    If createSurveyString.chkLaunchSurveyManager.Checked Then
                        BELVETECStringTheoryLoader.loadStringTheory()
                    End If
                End If

            Else
                'Create all the ZENRATOR Cogo Points
                If Me.chkSyncOnly.Checked = False Then

                    Dim pointStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(Me.cboDefaultPointStyle.Text)
                    If pointStyle Is Nothing Then
                        Try
                            pointStyle = BELVETECCogoPointStyleManager.cogoPointStyles(0)
                        Catch ex As Exception

                        End Try
                    End If
                    Dim codeSet As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(Me.cboCodeStyleTables.Text)
                    LEICAXMLReader.ImportPoints(pointList, pointStyle, codeSet, cogoPoints)
                    ' This extra save does not happen in ImportJXL; the save at the end still runs
                    ' either way.
                    BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)
                    For Each p As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
                        p.update(Nothing, True)
                    Next
                End If
            End If

            If chkAddAttributes.Checked Then
                For Each p As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
                    p.update(Nothing, True)
                Next

                If Me.cboCogoPointType.Text = "Civil 3D Cogo Point" Then
                    cogoPoints = BELVETECCogoPointManager.pointList
                    EnsureNamePropertyAddedToPoints()
                End If

                If Me.chkSyncOnly.Checked = True Then
                    cogoPoints = BELVETECCogoPointManager.pointList
                End If

                BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)

                Try
                    LEICAXMLReader.SetupFeatureTables(lblFileName.Text, StringerAttributeManager.GetConnectionString())
                    LEICAXMLReader.CreateNewRecordsForCogoPoints(cogoPoints, pointList)
                Catch ex As Exception

                End Try

            End If

            ' Same conditions as in ImportJXL: needs the checkbox, no sync-only mode, and both a
            ' matching point group and a matching string set.
            If Me.chkCreateSurveyLines.Checked = True And Me.chkSyncOnly.Checked = False Then

                SurveyStringManager.curPointGroup = BELVETECCogoPointManager.returnPointGroup(Me.cboPointGroups.Text)
                If SurveyStringManager.curPointGroup IsNot Nothing Then
                    SurveyStringManager.curPointGroup.stringSurveyTable = BELVETECSurveyStringSetTableManager.returnStringSet(Me.cboStringSetTable.Text)
                End If

                If SurveyStringManager.curPointGroup IsNot Nothing AndAlso SurveyStringManager.curPointGroup.stringSurveyTable IsNot Nothing Then
                    Dim launcher As New Launcher
                    launcher.initSettings()
                    SurveyStringManager.curPointGroup.auditSurveyStrings(SurveyStringManager.curPointGroup.stringSurveyTable, True)
                    SurveyStringManager.updateAllDrawPoints()
                    AJEBCADUtilities.drawUpdateSurveyStrings(SurveyStringManager.curPointGroup.surveyStringsList, False)
                    SurveyStringManager.curPointGroup.update(Nothing, True)
                End If

            End If

            LANTERIXApi.Utilities.updateToolspaces()

            BELVETECCogoPointManager.writePoints(zdat.filePaths.datafolder & "cogoPoints.dat", Nothing, False)

            BELVETECCogoPointManager.writePointGroups(zdat.filePaths.datafolder & "cogoPointGroups.dat", False)

            SurveyStringManager.curPointGroup = Nothing

            clsACW.ZoomAll()

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Gives every stored point a "Name" property holding the point's own name, so the attribute
    ''' records built afterwards can carry it.
    ''' </summary>
    Private Shared Sub EnsureNamePropertyAddedToPoints()

        For Each p In BELVETECCogoPointManager.pointList
            Dim nameProp As BELVETECCogoPointTypes.pointProperty
            ' When the point's style lacks the property, a new one is added to that style's
            ' propertyList with this point's name as its value. When it exists, it is fetched
            ' through the point and its value is overwritten with the name.
            If p.style.doesPropertyExists("Name") = False Then
                nameProp = New BELVETECCogoPointTypes.pointProperty("Name", "", ".001", False, 1, "None", "None", "None", "", "", "", "", "Name")
                nameProp.value = p.name
                p.style.propertyList.Add(nameProp)
            Else
                p.doesPropertyExists("Name", nameProp)
                nameProp.value = p.name
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the three ByRef arguments from the project styles defaults file under
    ''' commonFolder\Connect. When the file is missing or holds no loaded data, the caller's values
    ''' are left as they were.
    ''' </summary>
    Public Sub getDefaultStyles(ByRef defaultcodeSet As String, ByRef defaultPointStyle As String, ByRef defaultstringSet As String)
        ' The data folder is checked before the shared defaults file is read.
        BELVETECCogoPointManager.checkDataFolder(True)

        Dim fileRead As Boolean = False
        Dim styleDefaults2 As mellavikProjectStylesDefault = mellavikProjectStylesDefaultsIO.read(zdat.filePaths.commonFolder & "Connect\styleDefaults2.dat")


        If styleDefaults2 IsNot Nothing Then
            If styleDefaults2.DataLoaded Then
                styleDefaults2.GetDefaults(defaultcodeSet, defaultPointStyle, defaultstringSet)
                fileRead = True
            End If
        End If


    End Sub

    ''' <summary>
    ''' After the project settings dialog closes, the attribute options are enabled if a schema file
    ''' is now named. This never disables them again.
    ''' </summary>
    Private Sub btnSetupDatabase_Click(sender As Object, e As EventArgs) Handles btnSetupDatabase.Click
        Dim mainForm As New frmStringerAttributesProjectSettings()
        Dim s As Double = adUIAcadApplicationClass.ShowModalDialog(mainForm)

        If StringerAttributeManager.ProjectSettings IsNot Nothing Then
            If StringerAttributeManager.ProjectSettings.SchemaFileName <> "" Then
                Me.chkAddAttributes.Enabled = True
                Me.chkAddAttributes.Checked = True

                Me.chkSyncOnly.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Survey string options are available only for ZENRATOR cogo points.
    ''' </summary>
    Private Sub cboCogoPointType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCogoPointType.SelectedIndexChanged
        ' Survey string controls are available only for ZENRATOR cogo points.
        If Me.cboCogoPointType.Text = "Civil 3D Cogo Point" Then
            'SYNC SURVEY STRING
            Me.grpCreateSurveyStrings.Enabled = False
            Me.chkCreateSurveyLines.Enabled = False
        Else
            Me.grpCreateSurveyStrings.Enabled = True
            Me.chkCreateSurveyLines.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Sync-only mode turns Import into an update of existing points. It forces attributes on and
    ''' locks every control that only matters when creating points.
    ''' </summary>
    Private Sub chkSyncOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkSyncOnly.CheckedChanged
        If chkSyncOnly.Checked Then
            btnImport.Text = "Update Points"
            ' Attributes are checked and then locked, because the sync path does nothing but the
            ' attribute step.
            chkAddAttributes.Checked = True
            chkAddAttributes.Enabled = False

            cboCogoPointType.Enabled = False
            grpCreateSurveyStrings.Enabled = False

            cboDefaultPointStyle.Enabled = False
            cboCodeStyleTables.Enabled = False
            chkCreateSurveyLines.Enabled = False

        Else


            ' Unchecking re-enables every locked control, including the survey string controls,
            ' whatever cogo point type is selected.
            btnImport.Text = "Import Points"


            chkAddAttributes.Enabled = True
            cboCogoPointType.Enabled = True
            cboDefaultPointStyle.Enabled = True
            cboCodeStyleTables.Enabled = True
            grpCreateSurveyStrings.Enabled = True
            chkCreateSurveyLines.Enabled = True

        End If

    End Sub
End Class
