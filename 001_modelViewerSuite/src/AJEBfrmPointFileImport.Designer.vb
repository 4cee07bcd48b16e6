<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmPointFileImport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmPointFileImport))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkIgnoreHeading = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnEditFileFormats = New System.Windows.Forms.Button()
        Me.cboFileFormat = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblFirstLine = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.lblFileNames = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgvPreview = New System.Windows.Forms.DataGridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnSurveyLineSets = New System.Windows.Forms.Button()
        Me.btnPointGroups = New System.Windows.Forms.Button()
        Me.chkCreateSurveyLines = New System.Windows.Forms.CheckBox()
        Me.cboStringSetTable = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboPointGroups = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkNoSurface = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkApplyTransformation = New System.Windows.Forms.CheckBox()
        Me.btnTransformationSettings = New System.Windows.Forms.Button()
        Me.btnEditCodeStyleTables = New System.Windows.Forms.Button()
        Me.cboCodeStyleTables = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnEditPointStyles = New System.Windows.Forms.Button()
        Me.cboDefaultPointStyle = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkIgnoreHeading)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btnEditFileFormats)
        Me.GroupBox1.Controls.Add(Me.cboFileFormat)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lblFirstLine)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnOpen)
        Me.GroupBox1.Controls.Add(Me.lblFileNames)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(712, 172)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "File Details"
        '
        'chkIgnoreHeading
        '
        Me.chkIgnoreHeading.AutoSize = True
        Me.chkIgnoreHeading.Location = New System.Drawing.Point(120, 143)
        Me.chkIgnoreHeading.Name = "chkIgnoreHeading"
        Me.chkIgnoreHeading.Size = New System.Drawing.Size(15, 14)
        Me.chkIgnoreHeading.TabIndex = 50
        Me.chkIgnoreHeading.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 142)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 15)
        Me.Label5.TabIndex = 49
        Me.Label5.Text = "Ignore Heading:"
        '
        'btnEditFileFormats
        '
        Me.btnEditFileFormats.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditFileFormats.Location = New System.Drawing.Point(652, 108)
        Me.btnEditFileFormats.Name = "btnEditFileFormats"
        Me.btnEditFileFormats.Size = New System.Drawing.Size(24, 24)
        Me.btnEditFileFormats.TabIndex = 48
        Me.btnEditFileFormats.UseVisualStyleBackColor = True
        '
        'cboFileFormat
        '
        Me.cboFileFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFileFormat.FormattingEnabled = True
        Me.cboFileFormat.Location = New System.Drawing.Point(120, 108)
        Me.cboFileFormat.Name = "cboFileFormat"
        Me.cboFileFormat.Size = New System.Drawing.Size(526, 23)
        Me.cboFileFormat.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 15)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "File Format:"
        '
        'lblFirstLine
        '
        Me.lblFirstLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFirstLine.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFirstLine.Location = New System.Drawing.Point(120, 71)
        Me.lblFirstLine.Name = "lblFirstLine"
        Me.lblFirstLine.Size = New System.Drawing.Size(526, 27)
        Me.lblFirstLine.TabIndex = 3
        Me.lblFirstLine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 15)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "First line:"
        '
        'btnOpen
        '
        Me.btnOpen.Image = CType(resources.GetObject("btnOpen.Image"), System.Drawing.Image)
        Me.btnOpen.Location = New System.Drawing.Point(652, 22)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(50, 38)
        Me.btnOpen.TabIndex = 1
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'lblFileNames
        '
        Me.lblFileNames.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFileNames.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFileNames.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileNames.Location = New System.Drawing.Point(15, 22)
        Me.lblFileNames.Name = "lblFileNames"
        Me.lblFileNames.Size = New System.Drawing.Size(631, 38)
        Me.lblFileNames.TabIndex = 2
        Me.lblFileNames.Text = "Select point file(s) to import"
        Me.lblFileNames.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(7, 186)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(712, 145)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Preview"
        '
        'dgvPreview
        '
        Me.dgvPreview.AllowUserToAddRows = False
        Me.dgvPreview.AllowUserToDeleteRows = False
        Me.dgvPreview.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPreview.Location = New System.Drawing.Point(22, 208)
        Me.dgvPreview.Name = "dgvPreview"
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.dgvPreview.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPreview.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPreview.Size = New System.Drawing.Size(687, 112)
        Me.dgvPreview.TabIndex = 6
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.chkNoSurface)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.btnEditCodeStyleTables)
        Me.GroupBox3.Controls.Add(Me.cboCodeStyleTables)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.btnEditPointStyles)
        Me.GroupBox3.Controls.Add(Me.cboDefaultPointStyle)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 337)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(712, 182)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Import Settings"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnRefresh)
        Me.GroupBox5.Controls.Add(Me.btnSurveyLineSets)
        Me.GroupBox5.Controls.Add(Me.btnPointGroups)
        Me.GroupBox5.Controls.Add(Me.chkCreateSurveyLines)
        Me.GroupBox5.Controls.Add(Me.cboStringSetTable)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.cboPointGroups)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Location = New System.Drawing.Point(9, 86)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(408, 88)
        Me.GroupBox5.TabIndex = 61
        Me.GroupBox5.TabStop = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Image = My.Resources.Resources.Update_Small1
        Me.btnRefresh.Location = New System.Drawing.Point(373, 24)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(24, 25)
        Me.btnRefresh.TabIndex = 63
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnSurveyLineSets
        '
        Me.btnSurveyLineSets.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSurveyLineSets.Image = My.Resources.Resources.Edit_16x16
        Me.btnSurveyLineSets.Location = New System.Drawing.Point(344, 53)
        Me.btnSurveyLineSets.Name = "btnSurveyLineSets"
        Me.btnSurveyLineSets.Size = New System.Drawing.Size(24, 25)
        Me.btnSurveyLineSets.TabIndex = 62
        Me.btnSurveyLineSets.UseVisualStyleBackColor = True
        '
        'btnPointGroups
        '
        Me.btnPointGroups.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPointGroups.Image = My.Resources.Resources.Edit_16x16
        Me.btnPointGroups.Location = New System.Drawing.Point(344, 24)
        Me.btnPointGroups.Name = "btnPointGroups"
        Me.btnPointGroups.Size = New System.Drawing.Size(24, 25)
        Me.btnPointGroups.TabIndex = 61
        Me.btnPointGroups.UseVisualStyleBackColor = True
        '
        'chkCreateSurveyLines
        '
        Me.chkCreateSurveyLines.AutoSize = True
        Me.chkCreateSurveyLines.Location = New System.Drawing.Point(8, -1)
        Me.chkCreateSurveyLines.Name = "chkCreateSurveyLines"
        Me.chkCreateSurveyLines.Size = New System.Drawing.Size(137, 19)
        Me.chkCreateSurveyLines.TabIndex = 58
        Me.chkCreateSurveyLines.Text = "Create Survey Strings"
        Me.chkCreateSurveyLines.UseVisualStyleBackColor = True
        '
        'cboStringSetTable
        '
        Me.cboStringSetTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStringSetTable.FormattingEnabled = True
        Me.cboStringSetTable.Location = New System.Drawing.Point(111, 53)
        Me.cboStringSetTable.Name = "cboStringSetTable"
        Me.cboStringSetTable.Size = New System.Drawing.Size(227, 23)
        Me.cboStringSetTable.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(91, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "String Set Table:"
        '
        'cboPointGroups
        '
        Me.cboPointGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPointGroups.FormattingEnabled = True
        Me.cboPointGroups.Location = New System.Drawing.Point(111, 24)
        Me.cboPointGroups.Name = "cboPointGroups"
        Me.cboPointGroups.Size = New System.Drawing.Size(227, 23)
        Me.cboPointGroups.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 15)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Point Group:"
        '
        'chkNoSurface
        '
        Me.chkNoSurface.AutoSize = True
        Me.chkNoSurface.Location = New System.Drawing.Point(427, 155)
        Me.chkNoSurface.Name = "chkNoSurface"
        Me.chkNoSurface.Size = New System.Drawing.Size(250, 19)
        Me.chkNoSurface.TabIndex = 60
        Me.chkNoSurface.Text = "Turn off surface creation in 'Point Groups' "
        Me.chkNoSurface.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkApplyTransformation)
        Me.GroupBox4.Controls.Add(Me.btnTransformationSettings)
        Me.GroupBox4.Location = New System.Drawing.Point(372, 27)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(321, 60)
        Me.GroupBox4.TabIndex = 59
        Me.GroupBox4.TabStop = False
        '
        'chkApplyTransformation
        '
        Me.chkApplyTransformation.AutoSize = True
        Me.chkApplyTransformation.Location = New System.Drawing.Point(10, 0)
        Me.chkApplyTransformation.Name = "chkApplyTransformation"
        Me.chkApplyTransformation.Size = New System.Drawing.Size(139, 19)
        Me.chkApplyTransformation.TabIndex = 58
        Me.chkApplyTransformation.Text = "Apply transformation"
        Me.chkApplyTransformation.UseVisualStyleBackColor = True
        '
        'btnTransformationSettings
        '
        Me.btnTransformationSettings.Location = New System.Drawing.Point(126, 23)
        Me.btnTransformationSettings.Name = "btnTransformationSettings"
        Me.btnTransformationSettings.Size = New System.Drawing.Size(189, 29)
        Me.btnTransformationSettings.TabIndex = 0
        Me.btnTransformationSettings.Text = "Coordinate Systems"
        Me.btnTransformationSettings.UseVisualStyleBackColor = True
        '
        'btnEditCodeStyleTables
        '
        Me.btnEditCodeStyleTables.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditCodeStyleTables.Location = New System.Drawing.Point(334, 56)
        Me.btnEditCodeStyleTables.Name = "btnEditCodeStyleTables"
        Me.btnEditCodeStyleTables.Size = New System.Drawing.Size(24, 24)
        Me.btnEditCodeStyleTables.TabIndex = 57
        Me.btnEditCodeStyleTables.UseVisualStyleBackColor = True
        '
        'cboCodeStyleTables
        '
        Me.cboCodeStyleTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCodeStyleTables.FormattingEnabled = True
        Me.cboCodeStyleTables.Location = New System.Drawing.Point(120, 56)
        Me.cboCodeStyleTables.Name = "cboCodeStyleTables"
        Me.cboCodeStyleTables.Size = New System.Drawing.Size(208, 23)
        Me.cboCodeStyleTables.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 15)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = "Code Set Table:"
        '
        'btnEditPointStyles
        '
        Me.btnEditPointStyles.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditPointStyles.Location = New System.Drawing.Point(334, 27)
        Me.btnEditPointStyles.Name = "btnEditPointStyles"
        Me.btnEditPointStyles.Size = New System.Drawing.Size(24, 24)
        Me.btnEditPointStyles.TabIndex = 54
        Me.btnEditPointStyles.UseVisualStyleBackColor = True
        '
        'cboDefaultPointStyle
        '
        Me.cboDefaultPointStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultPointStyle.FormattingEnabled = True
        Me.cboDefaultPointStyle.Location = New System.Drawing.Point(120, 27)
        Me.cboDefaultPointStyle.Name = "cboDefaultPointStyle"
        Me.cboDefaultPointStyle.Size = New System.Drawing.Size(208, 23)
        Me.cboDefaultPointStyle.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 15)
        Me.Label7.TabIndex = 52
        Me.Label7.Text = "Default Point Style:"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(607, 525)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(112, 35)
        Me.btnClose.TabIndex = 17
        Me.btnClose.Text = "Cancel"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(148, 527)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(401, 33)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "Note: Import will perform much faster if COGO Point Blocks already exist in the dr" &
    "awing."
        '
        'btnImport
        '
        Me.btnImport.Image = My.Resources.Resources.ImportPoints32x32
        Me.btnImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImport.Location = New System.Drawing.Point(7, 525)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(135, 35)
        Me.btnImport.TabIndex = 1
        Me.btnImport.Text = "Import Points"
        Me.btnImport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'AJEBfrmPointFileImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(726, 567)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.dgvPreview)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmPointFileImport"
        Me.Text = "Point File Import"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblFileNames As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents cboFileFormat As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lblFirstLine As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnOpen As Button
    Friend WithEvents btnEditFileFormats As Button
    Friend WithEvents chkIgnoreHeading As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents dgvPreview As DataGridView
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnTransformationSettings As Button
    Friend WithEvents btnImport As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents btnEditCodeStyleTables As Button
    Friend WithEvents cboCodeStyleTables As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents btnEditPointStyles As Button
    Friend WithEvents cboDefaultPointStyle As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents chkApplyTransformation As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkNoSurface As CheckBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents chkCreateSurveyLines As CheckBox
    Friend WithEvents cboStringSetTable As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboPointGroups As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents btnPointGroups As Button
    Friend WithEvents btnSurveyLineSets As Button
    Friend WithEvents btnRefresh As Button
End Class
