' Lets the user pick a stringer attribute schema database, the cogo point and survey string object
' maps, sync options and an optional database path, and saves them as project settings. On load
' the combo boxes are filled from the .db files and the two mapping JSON files in the common
' Connect folder. Any saved XML settings in the data folder then overwrite those defaults. The
' edit buttons open modal AutoCAD dialogs and refill the lists when they close. OK copies the
' schema database into place if needed, hands the settings to StringerAttributeManager, runs table
' setup for new projects and writes the XML file.
Imports System.IO
Imports System.Windows.Forms
Imports ardLibraries

Public Class frmStringerAttributesProjectSettings

    ''' <summary>
    ''' Settings being edited. Load replaces them in both of its branches and OK rebuilds them from
    ''' the controls, so the instance made in the constructor lasts only until Load runs.
    ''' </summary>
    Private projectSettings As StringerAttributesProjectSettings
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Starts from the manager's current settings when present; otherwise a fresh instance is
        ' marked as a new project.
        If StringerAttributeManager.ProjectSettings IsNot Nothing Then
            projectSettings = StringerAttributeManager.ProjectSettings
        Else
            projectSettings = New StringerAttributesProjectSettings()
            projectSettings.IsNewProject = True
        End If

    End Sub

    Private Sub frmStringerAttributesProjectSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Order matters: both fill methods select the first entry, and the saved values below then
        ' overwrite those defaults.
        loadObjectCodeMapping()
        PopulateSchemasComboBox(zdat.filePaths.commonFolder & "Connect")
        ' Populate the dialog with current project settings
        Dim projectSettingsFilePath As String = zdat.filePaths.datafolder & "StringerAttributesProjectSettings.xml"


        ' Without a saved file the controls keep their first-entry defaults and the settings are
        ' flagged as a new project.
        If System.IO.File.Exists(projectSettingsFilePath) Then
            projectSettings = StringerAttributesProjectSettings.LoadFromFile(projectSettingsFilePath)
            cboSchemas.Text = projectSettings.SchemaFileName
            cboCogoPointsTableMap.Text = projectSettings.CogoPointsTableMapping
            cboSurveyStringsTableMap.Text = projectSettings.SurveyStringsTableMapping
            chkSyncCurrentCogoPointProperties.Checked = projectSettings.SyncCurrentCogoPointProperties
            chkAlwaysSyncCADObjectData.Checked = projectSettings.AlwaysSyncToCADObjectData
            ' When this changes the value, CheckedChanged fires, which enables the path controls
            ' and disables the schema list.
            chkSetDatabaseLocationPath.Checked = projectSettings.UseOtherDatabaseLocation
            txtFilePath.Text = projectSettings.OtherDatabaseLocation


        Else
            projectSettings = New StringerAttributesProjectSettings()
            projectSettings.IsNewProject = True
        End If
        ajebTrans.evaluateForm(Me, True)
    End Sub
    ''' <summary>
    ''' Lists every .db file in the folder by name without extension and selects the first one. A
    ''' missing folder or an exception shows a message and leaves the list empty.
    ''' </summary>
    Private Sub PopulateSchemasComboBox(directoryPath As String)
        Try
            ' Clear the ComboBox first
            cboSchemas.Items.Clear()

            ' Check if the directory exists
            If Not Directory.Exists(directoryPath) Then
                MessageBox.Show("Specified directory not found: " & directoryPath, "Directory Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            ' Get all .db files in the directory
            Dim schemaFiles As String() = Directory.GetFiles(directoryPath, "*.db")

            ' Add each file (without extension) to the ComboBox
            For Each schemaFile As String In schemaFiles
                ' For example, a file Connect\Roads.db is listed as "Roads", which OK later turns
                ' back into Connect\Roads.db.
                Dim schemaName As String = Path.GetFileNameWithoutExtension(schemaFile)
                If Not String.IsNullOrEmpty(schemaName) Then
                    cboSchemas.Items.Add(schemaName)
                End If
            Next

            ' Select the first item if items are added
            If cboSchemas.Items.Count > 0 Then
                cboSchemas.SelectedIndex = 0
            End If

        Catch ex As Exception
            MessageBox.Show("Error loading schema files: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnEditCogoPointTableMap_Click(sender As Object, e As EventArgs) Handles btnEditCogoPointTableMap.Click
        Dim schemaFile = zdat.filePaths.commonFolder & "Connect\CogoPointObjectMapping.json"
        ' The map editor works on the cogo point JSON file directly. The lists are reloaded
        ' afterwards so edits appear, which also resets both selections to their first map.
        Dim f = New frmStringerAttributesObjectCodeMap(schemaFile)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(f)
        loadObjectCodeMapping()

    End Sub

    ''' <summary>
    ''' Fills both map lists from the JSON files in the Connect folder. When LoadFromFile returns
    ''' Nothing, the file is treated as an empty mapping, so that list is just cleared.
    ''' </summary>
    Private Sub loadObjectCodeMapping()
        Dim schemaFile = zdat.filePaths.commonFolder & "Connect\CogoPointObjectMapping.json"
        Dim surveyStringMappingFile As String = zdat.filePaths.commonFolder & "Connect\SurveyStringObjectMapping.json"


        Dim cogoPointObjectMapping As StringerAttributesObjectMapping = StringerAttributesObjectMapping.LoadFromFile(schemaFile)
        Dim surveyStringObjectMapping As StringerAttributesObjectMapping = StringerAttributesObjectMapping.LoadFromFile(surveyStringMappingFile)


        If cogoPointObjectMapping Is Nothing Then
            cogoPointObjectMapping = New StringerAttributesObjectMapping()
        End If


        cboCogoPointsTableMap.Items.Clear()
        For Each objectMap In cogoPointObjectMapping.ObjectMaps
            cboCogoPointsTableMap.Items.Add(objectMap.Name)
        Next
        If cboCogoPointsTableMap.Items.Count > 0 Then
            cboCogoPointsTableMap.Text = cboCogoPointsTableMap.Items(0)
        End If


        If surveyStringObjectMapping Is Nothing Then
            surveyStringObjectMapping = New StringerAttributesObjectMapping()
        End If
        cboSurveyStringsTableMap.Items.Clear()
        For Each objectMap In surveyStringObjectMapping.ObjectMaps
            cboSurveyStringsTableMap.Items.Add(objectMap.Name)
        Next
        If cboSurveyStringsTableMap.Items.Count > 0 Then
            cboSurveyStringsTableMap.Text = cboSurveyStringsTableMap.Items(0)
        End If

    End Sub

    Private Sub btnEditSchema_Click(sender As Object, e As EventArgs) Handles btnEditSchema.Click
        ' Keep the current choice, because refilling the list selects the first schema.
        Dim s = cboSchemas.Text

        Dim f = New frmStringerSchemaEditor()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(f)
        PopulateSchemasComboBox(zdat.filePaths.commonFolder & "Connect")
        cboSchemas.Text = s
    End Sub

    Private Sub btnEditSurveyStringTableMap_Click(sender As Object, e As EventArgs) Handles btnEditSurveyStringTableMap.Click

        Dim schemaFile = zdat.filePaths.commonFolder & "Connect\SurveyStringObjectMapping.json"
        Dim f = New frmStringerAttributesObjectCodeMap(schemaFile)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(f)
        loadObjectCodeMapping()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Define paths based on the selected schema and location setting
        Dim newLocation As String
        ' With schema "Roads" this gives commonFolder & "Connect\Roads.db" as the source and
        ' datafolder & "Roads.db" as the working copy, unless another location is set below.
        Dim schemaFilePath As String = zdat.filePaths.commonFolder & "Connect\" & cboSchemas.Text & ".db"
        Dim datFilePath As String = zdat.filePaths.datafolder & cboSchemas.Text & ".db"

        ' A custom path must be non-empty and contain a backslash. For example, "C:\Data\site.db"
        ' passes but "site.db" is rejected and the dialog stays open.
        If chkSetDatabaseLocationPath.Checked Then
            ' if checked then check if valid path
            Dim valid As Boolean = True
            If txtFilePath.Text = "" Then
                valid = False
            End If
            If Not (txtFilePath.Text.Contains("\")) Then
                valid = False
            End If
            If valid = False Then
                MessageBox.Show("Invalid path specified. Please specify a valid path.", "Invalid Path", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
        End If
        If chkSetDatabaseLocationPath.Checked Then datFilePath = txtFilePath.Text
        ' An existing working database is never overwritten. Only a missing one is created as a
        ' copy of the schema file, and a missing schema aborts before anything is saved.
        If Not File.Exists(datFilePath) Then
            ' Create the file if it does not exist by copying from schema location
            If Not File.Exists(schemaFilePath) Then
                MessageBox.Show("Schema file not found: " & schemaFilePath, "File Not Found", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            ' This resolves to the same path as datFilePath in both cases, so the copy lands
            ' exactly where the existence check looked.
            newLocation = If(chkSetDatabaseLocationPath.Checked, txtFilePath.Text, zdat.filePaths.datafolder & Path.GetFileName(schemaFilePath))
            If Not File.Exists(newLocation) Then
                File.Copy(schemaFilePath, newLocation)
            End If
        End If

        ' Update project settings and Save settings to file
        projectSettings = New StringerAttributesProjectSettings(Path.GetFileNameWithoutExtension(schemaFilePath),
                                                                cboCogoPointsTableMap.Text,
                                                                cboSurveyStringsTableMap.Text,
                                                                chkSyncCurrentCogoPointProperties.Checked,
                                                                chkAlwaysSyncCADObjectData.Checked,
                                                                chkSetDatabaseLocationPath.Checked,
                                                                txtFilePath.Text)
        ' Set before the setup steps, so the manager holds the new settings when
        ' SyncCogoPointPropertiesWithTable runs.
        StringerAttributeManager.ProjectSettings = projectSettings
        ' Object maps and tables are set up only for a project flagged as new. Otherwise the
        ' settings are just saved.
        If projectSettings.IsNewProject Then
            projectSettings.LoadObjectMaps()
            projectSettings.SetupTablesForAllPoints()
            projectSettings.SetupTablesForAllStrings()
            If projectSettings.SyncCurrentCogoPointProperties Then
                StringerAttributeManager.SyncCogoPointPropertiesWithTable()
            End If
        End If
        ' Written to the same path Load reads, so these choices are restored the next time the
        ' dialog opens.
        projectSettings.SaveToFile(zdat.filePaths.datafolder & "StringerAttributesProjectSettings.xml")

        Me.Close()
    End Sub

    Private Sub btnSetFolder_Click(sender As Object, e As EventArgs) Handles btnSetFolder.Click
        Dim f = New OpenFileDialog()
        f.InitialDirectory = zdat.filePaths.commonFolder & "Connect"
        f.Filter = "db files (*.db)|*.db"
        f.FilterIndex = 2
        f.RestoreDirectory = True

        ' Picks an existing database file, and its full path becomes the other database location.
        If f.ShowDialog() = DialogResult.OK Then
            txtFilePath.Text = f.FileName
        End If
    End Sub

    ''' <summary>
    ''' Picks a path for a database that may not exist yet. On OK the schema file is copied there if
    ''' no file is present.
    ''' </summary>
    Private Sub btnSetFileSaveLocation_Click(sender As Object, e As EventArgs) Handles btnSetFileSaveLocation.Click
        Dim f = New SaveFileDialog()
        f.InitialDirectory = zdat.filePaths.datafolder
        f.Filter = "db files (*.db)|*.db"
        If f.ShowDialog() = DialogResult.OK Then
            txtFilePath.Text = f.FileName
        End If
    End Sub

    Private Sub txtFilePath_TextChanged(sender As Object, e As EventArgs) Handles txtFilePath.TextChanged

    End Sub

    ''' <summary>
    ''' Choosing another location disables the schema list, but OK still builds the schema source
    ''' path from the list's current text.
    ''' </summary>
    Private Sub chkSetDatabaseLocationPath_CheckedChanged(sender As Object, e As EventArgs) Handles chkSetDatabaseLocationPath.CheckedChanged
        If chkSetDatabaseLocationPath.Checked Then
            txtFilePath.Enabled = True
            btnSetFolder.Enabled = True
            btnSetFileSaveLocation.Enabled = True
            cboSchemas.Enabled = False
        Else
            txtFilePath.Enabled = False
            btnSetFolder.Enabled = False
            btnSetFileSaveLocation.Enabled = False
            cboSchemas.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Closes without saving, so the XML file and the manager's settings stay as they were.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
