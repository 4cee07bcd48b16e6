<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmStringerAttributesProjectSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmStringerAttributesProjectSettings))
        GroupBox1 = New GroupBox()
        btnSetFileSaveLocation = New Button()
        btnSetFolder = New Button()
        txtFilePath = New TextBox()
        chkSetDatabaseLocationPath = New CheckBox()
        cboSchemas = New ComboBox()
        GroupBox2 = New GroupBox()
        chkAlwaysSyncCADObjectData = New CheckBox()
        chkSyncCurrentCogoPointProperties = New CheckBox()
        btnEditSurveyStringTableMap = New Button()
        cboSurveyStringsTableMap = New ComboBox()
        Label3 = New Label()
        btnEditCogoPointTableMap = New Button()
        cboCogoPointsTableMap = New ComboBox()
        Label2 = New Label()
        btnEditSchema = New Button()
        Label1 = New Label()
        btnOK = New Button()
        btnCancel = New Button()
        ToolTip1 = New ToolTip(components)
        Label4 = New Label()
        GroupBox1.SuspendLayout()
        GroupBox2.SuspendLayout()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(btnSetFileSaveLocation)
        GroupBox1.Controls.Add(btnSetFolder)
        GroupBox1.Controls.Add(txtFilePath)
        GroupBox1.Controls.Add(chkSetDatabaseLocationPath)
        GroupBox1.Controls.Add(cboSchemas)
        GroupBox1.Controls.Add(GroupBox2)
        GroupBox1.Controls.Add(btnEditSurveyStringTableMap)
        GroupBox1.Controls.Add(cboSurveyStringsTableMap)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(btnEditCogoPointTableMap)
        GroupBox1.Controls.Add(cboCogoPointsTableMap)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(btnEditSchema)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Location = New Point(12, 5)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(608, 316)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' btnSetFileSaveLocation
        ' 
        btnSetFileSaveLocation.Enabled = False
        btnSetFileSaveLocation.Image = CType(resources.GetObject("btnSetFileSaveLocation.Image"), Image)
        btnSetFileSaveLocation.Location = New Point(574, 122)
        btnSetFileSaveLocation.Name = "btnSetFileSaveLocation"
        btnSetFileSaveLocation.Size = New Size(24, 23)
        btnSetFileSaveLocation.TabIndex = 15
        btnSetFileSaveLocation.UseVisualStyleBackColor = True
        ' 
        ' btnSetFolder
        ' 
        btnSetFolder.Enabled = False
        btnSetFolder.Image = CType(resources.GetObject("btnSetFolder.Image"), Image)
        btnSetFolder.Location = New Point(574, 97)
        btnSetFolder.Name = "btnSetFolder"
        btnSetFolder.Size = New Size(24, 23)
        btnSetFolder.TabIndex = 14
        btnSetFolder.UseVisualStyleBackColor = True
        ' 
        ' txtFilePath
        ' 
        txtFilePath.Enabled = False
        txtFilePath.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        txtFilePath.Location = New Point(162, 98)
        txtFilePath.Multiline = True
        txtFilePath.Name = "txtFilePath"
        txtFilePath.Size = New Size(406, 47)
        txtFilePath.TabIndex = 13
        ' 
        ' chkSetDatabaseLocationPath
        ' 
        chkSetDatabaseLocationPath.AutoSize = True
        chkSetDatabaseLocationPath.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        chkSetDatabaseLocationPath.Location = New Point(162, 74)
        chkSetDatabaseLocationPath.Name = "chkSetDatabaseLocationPath"
        chkSetDatabaseLocationPath.Size = New Size(172, 19)
        chkSetDatabaseLocationPath.TabIndex = 12
        chkSetDatabaseLocationPath.Text = "Set Database (.db) Location"
        ToolTip1.SetToolTip(chkSetDatabaseLocationPath, "Use this option if you want to connect to an existing Database (.db) file. This option allows multiple projects to contribute to the same Database (.db).")
        chkSetDatabaseLocationPath.UseVisualStyleBackColor = True
        ' 
        ' cboSchemas
        ' 
        cboSchemas.DropDownStyle = ComboBoxStyle.DropDownList
        cboSchemas.FormattingEnabled = True
        cboSchemas.Location = New Point(162, 16)
        cboSchemas.Name = "cboSchemas"
        cboSchemas.Size = New Size(406, 23)
        cboSchemas.TabIndex = 11
        ToolTip1.SetToolTip(cboSchemas, "These are the .db schema files located in the 'Connect' folder within your Common Folder." & vbCrLf)
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(chkAlwaysSyncCADObjectData)
        GroupBox2.Controls.Add(chkSyncCurrentCogoPointProperties)
        GroupBox2.Location = New Point(6, 219)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(588, 87)
        GroupBox2.TabIndex = 9
        GroupBox2.TabStop = False
        GroupBox2.Text = "Settings"
        ' 
        ' chkAlwaysSyncCADObjectData
        ' 
        chkAlwaysSyncCADObjectData.AutoSize = True
        chkAlwaysSyncCADObjectData.Font = New Font("Segoe UI", 9F, FontStyle.Italic)
        chkAlwaysSyncCADObjectData.Location = New Point(17, 51)
        chkAlwaysSyncCADObjectData.Name = "chkAlwaysSyncCADObjectData"
        chkAlwaysSyncCADObjectData.Size = New Size(208, 19)
        chkAlwaysSyncCADObjectData.TabIndex = 1
        chkAlwaysSyncCADObjectData.Text = "Setup Object Data on CAD entities"
        chkAlwaysSyncCADObjectData.UseVisualStyleBackColor = True
        chkAlwaysSyncCADObjectData.Visible = False
        ' 
        ' chkSyncCurrentCogoPointProperties
        ' 
        chkSyncCurrentCogoPointProperties.AutoSize = True
        chkSyncCurrentCogoPointProperties.Checked = True
        chkSyncCurrentCogoPointProperties.CheckState = CheckState.Checked
        chkSyncCurrentCogoPointProperties.Font = New Font("Segoe UI", 9F, FontStyle.Italic)
        chkSyncCurrentCogoPointProperties.Location = New Point(17, 26)
        chkSyncCurrentCogoPointProperties.Name = "chkSyncCurrentCogoPointProperties"
        chkSyncCurrentCogoPointProperties.Size = New Size(205, 19)
        chkSyncCurrentCogoPointProperties.TabIndex = 0
        chkSyncCurrentCogoPointProperties.Text = "Sync current Cogo Point properties"
        chkSyncCurrentCogoPointProperties.UseVisualStyleBackColor = True
        ' 
        ' btnEditSurveyStringTableMap
        ' 
        btnEditSurveyStringTableMap.Image = My.Resources.Resources.Edit_16x16
        btnEditSurveyStringTableMap.Location = New Point(574, 186)
        btnEditSurveyStringTableMap.Name = "btnEditSurveyStringTableMap"
        btnEditSurveyStringTableMap.Size = New Size(24, 23)
        btnEditSurveyStringTableMap.TabIndex = 8
        btnEditSurveyStringTableMap.UseVisualStyleBackColor = True
        ' 
        ' cboSurveyStringsTableMap
        ' 
        cboSurveyStringsTableMap.DropDownStyle = ComboBoxStyle.DropDownList
        cboSurveyStringsTableMap.FormattingEnabled = True
        cboSurveyStringsTableMap.Location = New Point(162, 186)
        cboSurveyStringsTableMap.Name = "cboSurveyStringsTableMap"
        cboSurveyStringsTableMap.Size = New Size(406, 23)
        cboSurveyStringsTableMap.TabIndex = 7
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(9, 189)
        Label3.Name = "Label3"
        Label3.Size = New Size(142, 15)
        Label3.TabIndex = 6
        Label3.Text = "Survey Strings Table Map:"
        ' 
        ' btnEditCogoPointTableMap
        ' 
        btnEditCogoPointTableMap.Image = My.Resources.Resources.Edit_16x16
        btnEditCogoPointTableMap.Location = New Point(574, 157)
        btnEditCogoPointTableMap.Name = "btnEditCogoPointTableMap"
        btnEditCogoPointTableMap.Size = New Size(24, 23)
        btnEditCogoPointTableMap.TabIndex = 5
        btnEditCogoPointTableMap.UseVisualStyleBackColor = True
        ' 
        ' cboCogoPointsTableMap
        ' 
        cboCogoPointsTableMap.DropDownStyle = ComboBoxStyle.DropDownList
        cboCogoPointsTableMap.FormattingEnabled = True
        cboCogoPointsTableMap.Location = New Point(162, 157)
        cboCogoPointsTableMap.Name = "cboCogoPointsTableMap"
        cboCogoPointsTableMap.Size = New Size(406, 23)
        cboCogoPointsTableMap.TabIndex = 4
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(9, 160)
        Label2.Name = "Label2"
        Label2.Size = New Size(133, 15)
        Label2.TabIndex = 3
        Label2.Text = "Cogo Points Table Map:"
        ' 
        ' btnEditSchema
        ' 
        btnEditSchema.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        btnEditSchema.Image = My.Resources.Resources.Edit_16x16
        btnEditSchema.ImageAlign = ContentAlignment.MiddleLeft
        btnEditSchema.Location = New Point(162, 45)
        btnEditSchema.Name = "btnEditSchema"
        btnEditSchema.Size = New Size(406, 23)
        btnEditSchema.TabIndex = 2
        btnEditSchema.Text = "Open Schema Editor"
        btnEditSchema.UseVisualStyleBackColor = True
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Segoe UI Semibold", 9F)
        Label1.Location = New Point(9, 19)
        Label1.Name = "Label1"
        Label1.Size = New Size(53, 15)
        Label1.TabIndex = 0
        Label1.Text = "Schema:"
        ' 
        ' btnOK
        ' 
        btnOK.Font = New Font("Segoe UI Semibold", 9F)
        btnOK.Location = New Point(404, 327)
        btnOK.Name = "btnOK"
        btnOK.Size = New Size(109, 37)
        btnOK.TabIndex = 1
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        ' 
        ' btnCancel
        ' 
        btnCancel.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnCancel.Location = New Point(516, 327)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(104, 37)
        btnCancel.TabIndex = 2
        btnCancel.Text = "Cancel"
        btnCancel.UseVisualStyleBackColor = True
        ' 
        ' Label4
        ' 
        Label4.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        Label4.Location = New Point(11, 334)
        Label4.Name = "Label4"
        Label4.Size = New Size(386, 60)
        Label4.TabIndex = 3
        Label4.Text = "Note: When creating a new database, the selected Schema (.db) is copied from your Common Folder into the Data Folder to become the current working database." & vbCrLf
        ' 
        ' frmStringerAttributesProjectSettings
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(628, 390)
        Controls.Add(Label4)
        Controls.Add(btnCancel)
        Controls.Add(btnOK)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmStringerAttributesProjectSettings"
        Text = "Setup New Project Database"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnEditCogoPointTableMap As Button
    Friend WithEvents cboCogoPointsTableMap As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnEditSchema As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkSyncCurrentCogoPointProperties As CheckBox
    Friend WithEvents btnEditSurveyStringTableMap As Button
    Friend WithEvents cboSurveyStringsTableMap As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents chkAlwaysSyncCADObjectData As CheckBox
    Friend WithEvents btnOK As Button
    Friend WithEvents cboSchemas As ComboBox
    Friend WithEvents btnSetFileSaveLocation As Button
    Friend WithEvents btnSetFolder As Button
    Friend WithEvents txtFilePath As TextBox
    Friend WithEvents chkSetDatabaseLocationPath As CheckBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label4 As Label
End Class
