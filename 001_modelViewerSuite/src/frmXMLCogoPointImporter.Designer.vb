<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXMLCogoPointImporter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmXMLCogoPointImporter))
        GroupBox1 = New GroupBox()
        btnOpen = New Button()
        lblFileName = New Label()
        GroupBox3 = New GroupBox()
        cboCogoPointType = New ComboBox()
        Label1 = New Label()
        GroupBox2 = New GroupBox()
        btnSetupDatabase = New Button()
        chkSyncOnly = New CheckBox()
        chkAddAttributes = New CheckBox()
        grpCreateSurveyStrings = New GroupBox()
        btnRefresh = New Button()
        btnSurveyLineSets = New Button()
        btnPointGroups = New Button()
        chkCreateSurveyLines = New CheckBox()
        cboStringSetTable = New ComboBox()
        Label3 = New Label()
        cboPointGroups = New ComboBox()
        Label6 = New Label()
        btnEditCodeStyleTables = New Button()
        cboCodeStyleTables = New ComboBox()
        Label8 = New Label()
        btnEditPointStyles = New Button()
        cboDefaultPointStyle = New ComboBox()
        Label7 = New Label()
        btnImport = New Button()
        btnClose = New Button()
        ToolTip1 = New ToolTip(components)
        GroupBox1.SuspendLayout()
        GroupBox3.SuspendLayout()
        GroupBox2.SuspendLayout()
        grpCreateSurveyStrings.SuspendLayout()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(btnOpen)
        GroupBox1.Controls.Add(lblFileName)
        GroupBox1.Location = New Point(11, 8)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(726, 81)
        GroupBox1.TabIndex = 1
        GroupBox1.TabStop = False
        GroupBox1.Text = "File Details"
        ' 
        ' btnOpen
        ' 
        btnOpen.Image = CType(resources.GetObject("btnOpen.Image"), Image)
        btnOpen.Location = New Point(659, 22)
        btnOpen.Name = "btnOpen"
        btnOpen.Size = New Size(50, 38)
        btnOpen.TabIndex = 1
        btnOpen.UseVisualStyleBackColor = True
        ' 
        ' lblFileName
        ' 
        lblFileName.BorderStyle = BorderStyle.FixedSingle
        lblFileName.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        lblFileName.Location = New Point(15, 22)
        lblFileName.Name = "lblFileName"
        lblFileName.Size = New Size(631, 38)
        lblFileName.TabIndex = 2
        lblFileName.Text = "Select JXL file to import"
        lblFileName.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(cboCogoPointType)
        GroupBox3.Controls.Add(Label1)
        GroupBox3.Controls.Add(GroupBox2)
        GroupBox3.Controls.Add(grpCreateSurveyStrings)
        GroupBox3.Controls.Add(btnEditCodeStyleTables)
        GroupBox3.Controls.Add(cboCodeStyleTables)
        GroupBox3.Controls.Add(Label8)
        GroupBox3.Controls.Add(btnEditPointStyles)
        GroupBox3.Controls.Add(cboDefaultPointStyle)
        GroupBox3.Controls.Add(Label7)
        GroupBox3.Location = New Point(11, 95)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(726, 304)
        GroupBox3.TabIndex = 8
        GroupBox3.TabStop = False
        GroupBox3.Text = "Import Settings"
        ' 
        ' cboCogoPointType
        ' 
        cboCogoPointType.DropDownStyle = ComboBoxStyle.DropDownList
        cboCogoPointType.FormattingEnabled = True
        cboCogoPointType.Location = New Point(120, 184)
        cboCogoPointType.Name = "cboCogoPointType"
        cboCogoPointType.Size = New Size(135, 23)
        cboCogoPointType.TabIndex = 67
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(11, 187)
        Label1.Name = "Label1"
        Label1.Size = New Size(98, 15)
        Label1.TabIndex = 66
        Label1.Text = "Cogo Point Type:"
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(btnSetupDatabase)
        GroupBox2.Controls.Add(chkSyncOnly)
        GroupBox2.Controls.Add(chkAddAttributes)
        GroupBox2.Location = New Point(11, 215)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(701, 79)
        GroupBox2.TabIndex = 65
        GroupBox2.TabStop = False
        GroupBox2.Text = "Database"
        ' 
        ' btnSetupDatabase
        ' 
        btnSetupDatabase.Font = New Font("Segoe UI Semibold", 9F)
        btnSetupDatabase.Image = CType(resources.GetObject("btnSetupDatabase.Image"), Image)
        btnSetupDatabase.ImageAlign = ContentAlignment.MiddleLeft
        btnSetupDatabase.Location = New Point(12, 26)
        btnSetupDatabase.Name = "btnSetupDatabase"
        btnSetupDatabase.Size = New Size(145, 40)
        btnSetupDatabase.TabIndex = 62
        btnSetupDatabase.Text = "Setup Database"
        btnSetupDatabase.TextAlign = ContentAlignment.MiddleRight
        ToolTip1.SetToolTip(btnSetupDatabase, "Setup a new database so that object tables can be created on the Cogo Points")
        btnSetupDatabase.UseVisualStyleBackColor = True
        ' 
        ' chkSyncOnly
        ' 
        chkSyncOnly.AutoSize = True
        chkSyncOnly.Enabled = False
        chkSyncOnly.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        chkSyncOnly.Location = New Point(336, 41)
        chkSyncOnly.Name = "chkSyncOnly"
        chkSyncOnly.Size = New Size(233, 19)
        chkSyncOnly.TabIndex = 64
        chkSyncOnly.Text = "Sync attributes with existing points only"
        ToolTip1.SetToolTip(chkSyncOnly, "Attributes from the XML file are used to create/update the attributres on existing Cogo Points" & vbCrLf)
        chkSyncOnly.UseVisualStyleBackColor = True
        ' 
        ' chkAddAttributes
        ' 
        chkAddAttributes.AutoSize = True
        chkAddAttributes.Enabled = False
        chkAddAttributes.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        chkAddAttributes.Location = New Point(171, 41)
        chkAddAttributes.Name = "chkAddAttributes"
        chkAddAttributes.Size = New Size(159, 19)
        chkAddAttributes.TabIndex = 63
        chkAddAttributes.Text = "Apply attributes to points"
        ToolTip1.SetToolTip(chkAddAttributes, "Attributes from the XML will be applied to created Cogo Points")
        chkAddAttributes.UseVisualStyleBackColor = True
        ' 
        ' grpCreateSurveyStrings
        ' 
        grpCreateSurveyStrings.Controls.Add(btnRefresh)
        grpCreateSurveyStrings.Controls.Add(btnSurveyLineSets)
        grpCreateSurveyStrings.Controls.Add(btnPointGroups)
        grpCreateSurveyStrings.Controls.Add(chkCreateSurveyLines)
        grpCreateSurveyStrings.Controls.Add(cboStringSetTable)
        grpCreateSurveyStrings.Controls.Add(Label3)
        grpCreateSurveyStrings.Controls.Add(cboPointGroups)
        grpCreateSurveyStrings.Controls.Add(Label6)
        grpCreateSurveyStrings.Enabled = False
        grpCreateSurveyStrings.Location = New Point(9, 90)
        grpCreateSurveyStrings.Name = "grpCreateSurveyStrings"
        grpCreateSurveyStrings.Size = New Size(703, 88)
        grpCreateSurveyStrings.TabIndex = 61
        grpCreateSurveyStrings.TabStop = False
        ' 
        ' btnRefresh
        ' 
        btnRefresh.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnRefresh.Image = My.Resources.Resources.Update_Small1
        btnRefresh.Location = New Point(669, 22)
        btnRefresh.Name = "btnRefresh"
        btnRefresh.Size = New Size(24, 25)
        btnRefresh.TabIndex = 63
        btnRefresh.UseVisualStyleBackColor = True
        ' 
        ' btnSurveyLineSets
        ' 
        btnSurveyLineSets.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnSurveyLineSets.Image = My.Resources.Resources.Edit_16x16
        btnSurveyLineSets.Location = New Point(643, 53)
        btnSurveyLineSets.Name = "btnSurveyLineSets"
        btnSurveyLineSets.Size = New Size(24, 25)
        btnSurveyLineSets.TabIndex = 62
        btnSurveyLineSets.UseVisualStyleBackColor = True
        ' 
        ' btnPointGroups
        ' 
        btnPointGroups.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnPointGroups.Image = My.Resources.Resources.Edit_16x16
        btnPointGroups.Location = New Point(643, 22)
        btnPointGroups.Name = "btnPointGroups"
        btnPointGroups.Size = New Size(24, 25)
        btnPointGroups.TabIndex = 61
        btnPointGroups.UseVisualStyleBackColor = True
        ' 
        ' chkCreateSurveyLines
        ' 
        chkCreateSurveyLines.AutoSize = True
        chkCreateSurveyLines.Location = New Point(8, -1)
        chkCreateSurveyLines.Name = "chkCreateSurveyLines"
        chkCreateSurveyLines.Size = New Size(137, 19)
        chkCreateSurveyLines.TabIndex = 58
        chkCreateSurveyLines.Text = "Create Survey Strings"
        chkCreateSurveyLines.UseVisualStyleBackColor = True
        ' 
        ' cboStringSetTable
        ' 
        cboStringSetTable.DropDownStyle = ComboBoxStyle.DropDownList
        cboStringSetTable.FormattingEnabled = True
        cboStringSetTable.Location = New Point(111, 53)
        cboStringSetTable.Name = "cboStringSetTable"
        cboStringSetTable.Size = New Size(526, 23)
        cboStringSetTable.TabIndex = 7
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(9, 56)
        Label3.Name = "Label3"
        Label3.Size = New Size(91, 15)
        Label3.TabIndex = 6
        Label3.Text = "String Set Table:"
        ' 
        ' cboPointGroups
        ' 
        cboPointGroups.DropDownStyle = ComboBoxStyle.DropDownList
        cboPointGroups.FormattingEnabled = True
        cboPointGroups.Location = New Point(111, 24)
        cboPointGroups.Name = "cboPointGroups"
        cboPointGroups.Size = New Size(526, 23)
        cboPointGroups.TabIndex = 5
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(9, 27)
        Label6.Name = "Label6"
        Label6.Size = New Size(74, 15)
        Label6.TabIndex = 4
        Label6.Text = "Point Group:"
        ' 
        ' btnEditCodeStyleTables
        ' 
        btnEditCodeStyleTables.Image = My.Resources.Resources.Edit_16x16
        btnEditCodeStyleTables.Location = New Point(652, 54)
        btnEditCodeStyleTables.Name = "btnEditCodeStyleTables"
        btnEditCodeStyleTables.Size = New Size(24, 24)
        btnEditCodeStyleTables.TabIndex = 57
        btnEditCodeStyleTables.UseVisualStyleBackColor = True
        ' 
        ' cboCodeStyleTables
        ' 
        cboCodeStyleTables.DropDownStyle = ComboBoxStyle.DropDownList
        cboCodeStyleTables.FormattingEnabled = True
        cboCodeStyleTables.Location = New Point(120, 56)
        cboCodeStyleTables.Name = "cboCodeStyleTables"
        cboCodeStyleTables.Size = New Size(526, 23)
        cboCodeStyleTables.TabIndex = 1
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(6, 59)
        Label8.Name = "Label8"
        Label8.Size = New Size(88, 15)
        Label8.TabIndex = 55
        Label8.Text = "Code Set Table:"
        ' 
        ' btnEditPointStyles
        ' 
        btnEditPointStyles.Image = My.Resources.Resources.Edit_16x16
        btnEditPointStyles.Location = New Point(652, 26)
        btnEditPointStyles.Name = "btnEditPointStyles"
        btnEditPointStyles.Size = New Size(24, 24)
        btnEditPointStyles.TabIndex = 54
        btnEditPointStyles.UseVisualStyleBackColor = True
        ' 
        ' cboDefaultPointStyle
        ' 
        cboDefaultPointStyle.DropDownStyle = ComboBoxStyle.DropDownList
        cboDefaultPointStyle.FormattingEnabled = True
        cboDefaultPointStyle.Location = New Point(120, 27)
        cboDefaultPointStyle.Name = "cboDefaultPointStyle"
        cboDefaultPointStyle.Size = New Size(526, 23)
        cboDefaultPointStyle.TabIndex = 0
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(6, 30)
        Label7.Name = "Label7"
        Label7.Size = New Size(107, 15)
        Label7.TabIndex = 52
        Label7.Text = "Default Point Style:"
        ' 
        ' btnImport
        ' 
        btnImport.Font = New Font("Segoe UI Semibold", 9F)
        btnImport.Image = My.Resources.Resources.ImportPoints32x32
        btnImport.ImageAlign = ContentAlignment.MiddleLeft
        btnImport.Location = New Point(11, 405)
        btnImport.Name = "btnImport"
        btnImport.Size = New Size(153, 39)
        btnImport.TabIndex = 9
        btnImport.Text = "Import Points"
        btnImport.TextAlign = ContentAlignment.MiddleRight
        btnImport.UseVisualStyleBackColor = True
        ' 
        ' btnClose
        ' 
        btnClose.Location = New Point(625, 405)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(112, 39)
        btnClose.TabIndex = 19
        btnClose.Text = "Cancel"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' frmXMLCogoPointImporter
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(746, 450)
        Controls.Add(btnClose)
        Controls.Add(btnImport)
        Controls.Add(GroupBox3)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmXMLCogoPointImporter"
        Text = "Import JXL"
        GroupBox1.ResumeLayout(False)
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        grpCreateSurveyStrings.ResumeLayout(False)
        grpCreateSurveyStrings.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnOpen As Button
    Friend WithEvents lblFileName As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents grpCreateSurveyStrings As GroupBox
    Friend WithEvents btnRefresh As Button
    Friend WithEvents btnSurveyLineSets As Button
    Friend WithEvents btnPointGroups As Button
    Friend WithEvents chkCreateSurveyLines As CheckBox
    Friend WithEvents cboStringSetTable As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboPointGroups As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents btnEditCodeStyleTables As Button
    Friend WithEvents cboCodeStyleTables As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents btnEditPointStyles As Button
    Friend WithEvents cboDefaultPointStyle As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btnImport As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents btnSetupDatabase As Button
    Friend WithEvents chkAddAttributes As CheckBox
    Friend WithEvents chkSyncOnly As CheckBox
    Friend WithEvents cboCogoPointType As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ToolTip1 As ToolTip
End Class
