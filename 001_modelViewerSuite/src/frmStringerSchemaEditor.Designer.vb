<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStringerSchemaEditor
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

    Friend WithEvents lstTables As ListBox
    Friend WithEvents lblTableName As Label
    Friend WithEvents txtTableName As TextBox
    Friend WithEvents dgvColumns As DataGridView
    Friend WithEvents btnAddColumn As Button
    Friend WithEvents btnSaveTable As Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents statusStrip As StatusStrip
    Friend WithEvents toolStripStatusLabel As ToolStripStatusLabel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStringerSchemaEditor))
        Me.lstTables = New System.Windows.Forms.ListBox()
        Me.lblTableName = New System.Windows.Forms.Label()
        Me.txtTableName = New System.Windows.Forms.TextBox()
        Me.dgvColumns = New System.Windows.Forms.DataGridView()
        Me.btnAddColumn = New System.Windows.Forms.Button()
        Me.btnSaveTable = New System.Windows.Forms.Button()
        Me.statusStrip = New System.Windows.Forms.StatusStrip()
        Me.toolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnAddTable = New System.Windows.Forms.Button()
        Me.btnDeleteTable = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grpTableDetails = New System.Windows.Forms.GroupBox()
        Me.btnEditFieldValidators = New System.Windows.Forms.Button()
        Me.cboFieldValidator = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewSchemaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenSchemaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenSchemaCurrentProjectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenSchemaDirectoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveSchemaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsDefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAddTablesJXL = New System.Windows.Forms.Button()
        Me.chkToggleListMultiSelect = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        CType(Me.dgvColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.statusStrip.SuspendLayout()
        Me.grpTableDetails.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstTables
        '
        Me.lstTables.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstTables.FormattingEnabled = True
        Me.lstTables.ItemHeight = 15
        Me.lstTables.Location = New System.Drawing.Point(10, 27)
        Me.lstTables.Name = "lstTables"
        Me.lstTables.Size = New System.Drawing.Size(200, 364)
        Me.lstTables.TabIndex = 0
        '
        'lblTableName
        '
        Me.lblTableName.AutoSize = True
        Me.lblTableName.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.lblTableName.Location = New System.Drawing.Point(12, 21)
        Me.lblTableName.Name = "lblTableName"
        Me.lblTableName.Size = New System.Drawing.Size(73, 15)
        Me.lblTableName.TabIndex = 1
        Me.lblTableName.Text = "Table Name:"
        '
        'txtTableName
        '
        Me.txtTableName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTableName.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.txtTableName.Location = New System.Drawing.Point(114, 18)
        Me.txtTableName.Name = "txtTableName"
        Me.txtTableName.Size = New System.Drawing.Size(691, 23)
        Me.txtTableName.TabIndex = 2
        '
        'dgvColumns
        '
        Me.dgvColumns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvColumns.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvColumns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvColumns.Location = New System.Drawing.Point(12, 76)
        Me.dgvColumns.Name = "dgvColumns"
        Me.dgvColumns.RowTemplate.Height = 24
        Me.dgvColumns.Size = New System.Drawing.Size(793, 356)
        Me.dgvColumns.TabIndex = 3
        '
        'btnAddColumn
        '
        Me.btnAddColumn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddColumn.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnAddColumn.Image = My.Resources.Resources.Add_16x16
        Me.btnAddColumn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddColumn.Location = New System.Drawing.Point(12, 444)
        Me.btnAddColumn.Name = "btnAddColumn"
        Me.btnAddColumn.Size = New System.Drawing.Size(145, 30)
        Me.btnAddColumn.TabIndex = 4
        Me.btnAddColumn.Text = "Add Column"
        Me.btnAddColumn.UseVisualStyleBackColor = True
        '
        'btnSaveTable
        '
        Me.btnSaveTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveTable.Image = CType(resources.GetObject("btnSaveTable.Image"), System.Drawing.Image)
        Me.btnSaveTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveTable.Location = New System.Drawing.Point(665, 444)
        Me.btnSaveTable.Name = "btnSaveTable"
        Me.btnSaveTable.Size = New System.Drawing.Size(140, 30)
        Me.btnSaveTable.TabIndex = 5
        Me.btnSaveTable.Text = "Save Table"
        Me.btnSaveTable.UseVisualStyleBackColor = True
        '
        'statusStrip
        '
        Me.statusStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.statusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripStatusLabel})
        Me.statusStrip.Location = New System.Drawing.Point(0, 553)
        Me.statusStrip.Name = "statusStrip"
        Me.statusStrip.Size = New System.Drawing.Size(1042, 22)
        Me.statusStrip.TabIndex = 6
        Me.statusStrip.Text = "StatusStrip"
        '
        'toolStripStatusLabel
        '
        Me.toolStripStatusLabel.Name = "toolStripStatusLabel"
        Me.toolStripStatusLabel.Size = New System.Drawing.Size(0, 17)
        '
        'btnAddTable
        '
        Me.btnAddTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddTable.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnAddTable.Image = My.Resources.Resources.Add_16x161
        Me.btnAddTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddTable.Location = New System.Drawing.Point(10, 445)
        Me.btnAddTable.Name = "btnAddTable"
        Me.btnAddTable.Size = New System.Drawing.Size(200, 27)
        Me.btnAddTable.TabIndex = 7
        Me.btnAddTable.Text = "Add Table"
        Me.btnAddTable.UseVisualStyleBackColor = True
        '
        'btnDeleteTable
        '
        Me.btnDeleteTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteTable.Image = My.Resources.Resources.Delete_16x16
        Me.btnDeleteTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteTable.Location = New System.Drawing.Point(10, 503)
        Me.btnDeleteTable.Name = "btnDeleteTable"
        Me.btnDeleteTable.Size = New System.Drawing.Size(200, 27)
        Me.btnDeleteTable.TabIndex = 8
        Me.btnDeleteTable.Text = "Delete Table(s)"
        Me.btnDeleteTable.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnOK.Location = New System.Drawing.Point(931, 511)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(103, 35)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'grpTableDetails
        '
        Me.grpTableDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTableDetails.Controls.Add(Me.btnEditFieldValidators)
        Me.grpTableDetails.Controls.Add(Me.cboFieldValidator)
        Me.grpTableDetails.Controls.Add(Me.Label4)
        Me.grpTableDetails.Controls.Add(Me.lblTableName)
        Me.grpTableDetails.Controls.Add(Me.txtTableName)
        Me.grpTableDetails.Controls.Add(Me.dgvColumns)
        Me.grpTableDetails.Controls.Add(Me.btnAddColumn)
        Me.grpTableDetails.Controls.Add(Me.btnSaveTable)
        Me.grpTableDetails.Enabled = False
        Me.grpTableDetails.Location = New System.Drawing.Point(216, 21)
        Me.grpTableDetails.Name = "grpTableDetails"
        Me.grpTableDetails.Size = New System.Drawing.Size(818, 484)
        Me.grpTableDetails.TabIndex = 10
        Me.grpTableDetails.TabStop = False
        '
        'btnEditFieldValidators
        '
        Me.btnEditFieldValidators.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditFieldValidators.Location = New System.Drawing.Point(781, 47)
        Me.btnEditFieldValidators.Name = "btnEditFieldValidators"
        Me.btnEditFieldValidators.Size = New System.Drawing.Size(24, 23)
        Me.btnEditFieldValidators.TabIndex = 17
        Me.btnEditFieldValidators.UseVisualStyleBackColor = True
        '
        'cboFieldValidator
        '
        Me.cboFieldValidator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFieldValidator.FormattingEnabled = True
        Me.cboFieldValidator.Location = New System.Drawing.Point(114, 47)
        Me.cboFieldValidator.Name = "cboFieldValidator"
        Me.cboFieldValidator.Size = New System.Drawing.Size(661, 23)
        Me.cboFieldValidator.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 15)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Field Validator:"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1042, 24)
        Me.MenuStrip1.TabIndex = 11
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewSchemaToolStripMenuItem, Me.ToolStripSeparator1, Me.OpenSchemaToolStripMenuItem, Me.OpenSchemaCurrentProjectToolStripMenuItem, Me.OpenSchemaDirectoryToolStripMenuItem, Me.ToolStripSeparator2, Me.SaveSchemaToolStripMenuItem, Me.SaveAsDefaultToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'NewSchemaToolStripMenuItem
        '
        Me.NewSchemaToolStripMenuItem.Name = "NewSchemaToolStripMenuItem"
        Me.NewSchemaToolStripMenuItem.Size = New System.Drawing.Size(321, 22)
        Me.NewSchemaToolStripMenuItem.Text = "New Schema"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(318, 6)
        '
        'OpenSchemaToolStripMenuItem
        '
        Me.OpenSchemaToolStripMenuItem.Name = "OpenSchemaToolStripMenuItem"
        Me.OpenSchemaToolStripMenuItem.Size = New System.Drawing.Size(321, 22)
        Me.OpenSchemaToolStripMenuItem.Text = "Open Schema"
        '
        'OpenSchemaCurrentProjectToolStripMenuItem
        '
        Me.OpenSchemaCurrentProjectToolStripMenuItem.Name = "OpenSchemaCurrentProjectToolStripMenuItem"
        Me.OpenSchemaCurrentProjectToolStripMenuItem.Size = New System.Drawing.Size(321, 22)
        Me.OpenSchemaCurrentProjectToolStripMenuItem.Text = "Open Schema (From Current Project Directory)"
        '
        'OpenSchemaDirectoryToolStripMenuItem
        '
        Me.OpenSchemaDirectoryToolStripMenuItem.Name = "OpenSchemaDirectoryToolStripMenuItem"
        Me.OpenSchemaDirectoryToolStripMenuItem.Size = New System.Drawing.Size(321, 22)
        Me.OpenSchemaDirectoryToolStripMenuItem.Text = "Open Schema Directory"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(318, 6)
        '
        'SaveSchemaToolStripMenuItem
        '
        Me.SaveSchemaToolStripMenuItem.Name = "SaveSchemaToolStripMenuItem"
        Me.SaveSchemaToolStripMenuItem.Size = New System.Drawing.Size(321, 22)
        Me.SaveSchemaToolStripMenuItem.Text = "Save Schema As..."
        '
        'SaveAsDefaultToolStripMenuItem
        '
        Me.SaveAsDefaultToolStripMenuItem.Name = "SaveAsDefaultToolStripMenuItem"
        Me.SaveAsDefaultToolStripMenuItem.Size = New System.Drawing.Size(321, 22)
        Me.SaveAsDefaultToolStripMenuItem.Text = "Save As Default Schema (DefaultSchema.db)"
        '
        'btnAddTablesJXL
        '
        Me.btnAddTablesJXL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddTablesJXL.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnAddTablesJXL.Image = My.Resources.Resources.Add_16x161
        Me.btnAddTablesJXL.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddTablesJXL.Location = New System.Drawing.Point(10, 474)
        Me.btnAddTablesJXL.Name = "btnAddTablesJXL"
        Me.btnAddTablesJXL.Size = New System.Drawing.Size(200, 27)
        Me.btnAddTablesJXL.TabIndex = 12
        Me.btnAddTablesJXL.Text = "Add Tables (.JXL)"
        Me.btnAddTablesJXL.UseVisualStyleBackColor = True
        '
        'chkToggleListMultiSelect
        '
        Me.chkToggleListMultiSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkToggleListMultiSelect.AutoSize = True
        Me.chkToggleListMultiSelect.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkToggleListMultiSelect.Location = New System.Drawing.Point(12, 416)
        Me.chkToggleListMultiSelect.Name = "chkToggleListMultiSelect"
        Me.chkToggleListMultiSelect.Size = New System.Drawing.Size(148, 19)
        Me.chkToggleListMultiSelect.TabIndex = 13
        Me.chkToggleListMultiSelect.Text = "Multi-Select (for delete)"
        Me.chkToggleListMultiSelect.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(216, 515)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(709, 33)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(10, 533)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(184, 15)
        Me.LinkLabel1.TabIndex = 15
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Open Schema (Connect) Directory"
        '
        'frmStringerSchemaEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1042, 575)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkToggleListMultiSelect)
        Me.Controls.Add(Me.btnAddTablesJXL)
        Me.Controls.Add(Me.grpTableDetails)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnDeleteTable)
        Me.Controls.Add(Me.btnAddTable)
        Me.Controls.Add(Me.statusStrip)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.lstTables)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmStringerSchemaEditor"
        Me.Text = "Schema Editor"
        CType(Me.dgvColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.statusStrip.ResumeLayout(False)
        Me.statusStrip.PerformLayout()
        Me.grpTableDetails.ResumeLayout(False)
        Me.grpTableDetails.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnAddTable As Button
    Friend WithEvents btnDeleteTable As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents grpTableDetails As GroupBox
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NewSchemaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents OpenSchemaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents SaveSchemaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveAsDefaultToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnEditFieldValidators As Button
    Friend WithEvents cboFieldValidator As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btnAddTablesJXL As Button
    Friend WithEvents chkToggleListMultiSelect As CheckBox
    Friend WithEvents OpenSchemaDirectoryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label1 As Label
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents OpenSchemaCurrentProjectToolStripMenuItem As ToolStripMenuItem
End Class
