<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmSurveyStringSetTable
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmSurveyStringSetTable))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.btnAddRemoveAsterisk = New System.Windows.Forms.Button()
        Me.btnOverrideSelected = New System.Windows.Forms.Button()
        Me.chkOutput3dLinework = New System.Windows.Forms.CheckBox()
        Me.chkOnlyUseStringNumbers = New System.Windows.Forms.CheckBox()
        Me.chkOutput2dLinework = New System.Windows.Forms.CheckBox()
        Me.btnStringerSTBImport = New System.Windows.Forms.Button()
        Me.btnAddFromCodeSet = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDeleteStringEntry = New System.Windows.Forms.Button()
        Me.btnAddStringEntry = New System.Windows.Forms.Button()
        Me.dgvStringList = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSetGlobal = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lstTables = New System.Windows.Forms.ListBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.grpDetails.SuspendLayout()
        CType(Me.dgvStringList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDetails
        '
        Me.grpDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDetails.Controls.Add(Me.btnAddRemoveAsterisk)
        Me.grpDetails.Controls.Add(Me.btnOverrideSelected)
        Me.grpDetails.Controls.Add(Me.chkOutput3dLinework)
        Me.grpDetails.Controls.Add(Me.chkOnlyUseStringNumbers)
        Me.grpDetails.Controls.Add(Me.chkOutput2dLinework)
        Me.grpDetails.Controls.Add(Me.btnStringerSTBImport)
        Me.grpDetails.Controls.Add(Me.btnAddFromCodeSet)
        Me.grpDetails.Controls.Add(Me.txtName)
        Me.grpDetails.Controls.Add(Me.Label1)
        Me.grpDetails.Controls.Add(Me.btnDeleteStringEntry)
        Me.grpDetails.Controls.Add(Me.btnAddStringEntry)
        Me.grpDetails.Controls.Add(Me.dgvStringList)
        Me.grpDetails.Enabled = False
        Me.grpDetails.Location = New System.Drawing.Point(197, 7)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(901, 463)
        Me.grpDetails.TabIndex = 17
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Details"
        '
        'btnAddRemoveAsterisk
        '
        Me.btnAddRemoveAsterisk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddRemoveAsterisk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddRemoveAsterisk.Location = New System.Drawing.Point(470, 406)
        Me.btnAddRemoveAsterisk.Name = "btnAddRemoveAsterisk"
        Me.btnAddRemoveAsterisk.Size = New System.Drawing.Size(153, 23)
        Me.btnAddRemoveAsterisk.TabIndex = 40
        Me.btnAddRemoveAsterisk.Text = "Add/Remove Asterisk"
        Me.btnAddRemoveAsterisk.UseVisualStyleBackColor = True
        '
        'btnOverrideSelected
        '
        Me.btnOverrideSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOverrideSelected.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOverrideSelected.Location = New System.Drawing.Point(311, 406)
        Me.btnOverrideSelected.Name = "btnOverrideSelected"
        Me.btnOverrideSelected.Size = New System.Drawing.Size(153, 23)
        Me.btnOverrideSelected.TabIndex = 39
        Me.btnOverrideSelected.Text = "Override Selected"
        Me.btnOverrideSelected.UseVisualStyleBackColor = True
        '
        'chkOutput3dLinework
        '
        Me.chkOutput3dLinework.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkOutput3dLinework.AutoSize = True
        Me.chkOutput3dLinework.Checked = True
        Me.chkOutput3dLinework.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput3dLinework.Location = New System.Drawing.Point(143, 436)
        Me.chkOutput3dLinework.Name = "chkOutput3dLinework"
        Me.chkOutput3dLinework.Size = New System.Drawing.Size(128, 19)
        Me.chkOutput3dLinework.TabIndex = 38
        Me.chkOutput3dLinework.Text = "Output 3d linework"
        Me.chkOutput3dLinework.UseVisualStyleBackColor = True
        '
        'chkOnlyUseStringNumbers
        '
        Me.chkOnlyUseStringNumbers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkOnlyUseStringNumbers.AutoSize = True
        Me.chkOnlyUseStringNumbers.Location = New System.Drawing.Point(277, 436)
        Me.chkOnlyUseStringNumbers.Name = "chkOnlyUseStringNumbers"
        Me.chkOnlyUseStringNumbers.Size = New System.Drawing.Size(177, 19)
        Me.chkOnlyUseStringNumbers.TabIndex = 36
        Me.chkOnlyUseStringNumbers.Text = "Only process string numbers"
        Me.chkOnlyUseStringNumbers.UseVisualStyleBackColor = True
        '
        'chkOutput2dLinework
        '
        Me.chkOutput2dLinework.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkOutput2dLinework.AutoSize = True
        Me.chkOutput2dLinework.Checked = True
        Me.chkOutput2dLinework.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput2dLinework.Location = New System.Drawing.Point(9, 436)
        Me.chkOutput2dLinework.Name = "chkOutput2dLinework"
        Me.chkOutput2dLinework.Size = New System.Drawing.Size(128, 19)
        Me.chkOutput2dLinework.TabIndex = 37
        Me.chkOutput2dLinework.Text = "Output 2d linework"
        Me.chkOutput2dLinework.UseVisualStyleBackColor = True
        '
        'btnStringerSTBImport
        '
        Me.btnStringerSTBImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStringerSTBImport.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStringerSTBImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStringerSTBImport.Location = New System.Drawing.Point(713, 406)
        Me.btnStringerSTBImport.Name = "btnStringerSTBImport"
        Me.btnStringerSTBImport.Size = New System.Drawing.Size(174, 23)
        Me.btnStringerSTBImport.TabIndex = 35
        Me.btnStringerSTBImport.Text = "Add From Stringer (SDB)"
        Me.btnStringerSTBImport.UseVisualStyleBackColor = True
        '
        'btnAddFromCodeSet
        '
        Me.btnAddFromCodeSet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddFromCodeSet.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddFromCodeSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddFromCodeSet.Location = New System.Drawing.Point(713, 431)
        Me.btnAddFromCodeSet.Name = "btnAddFromCodeSet"
        Me.btnAddFromCodeSet.Size = New System.Drawing.Size(174, 23)
        Me.btnAddFromCodeSet.TabIndex = 34
        Me.btnAddFromCodeSet.Text = "Add From Code Set"
        Me.btnAddFromCodeSet.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(82, 29)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(223, 23)
        Me.txtName.TabIndex = 31
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 15)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "Name:"
        '
        'btnDeleteStringEntry
        '
        Me.btnDeleteStringEntry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteStringEntry.Image = CType(resources.GetObject("btnDeleteStringEntry.Image"), System.Drawing.Image)
        Me.btnDeleteStringEntry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteStringEntry.Location = New System.Drawing.Point(148, 406)
        Me.btnDeleteStringEntry.Name = "btnDeleteStringEntry"
        Me.btnDeleteStringEntry.Size = New System.Drawing.Size(157, 23)
        Me.btnDeleteStringEntry.TabIndex = 29
        Me.btnDeleteStringEntry.Text = "      Delete Survey Line(s)"
        Me.btnDeleteStringEntry.UseVisualStyleBackColor = True
        '
        'btnAddStringEntry
        '
        Me.btnAddStringEntry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddStringEntry.Image = My.Resources.Resources.Add_16x16
        Me.btnAddStringEntry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddStringEntry.Location = New System.Drawing.Point(6, 406)
        Me.btnAddStringEntry.Name = "btnAddStringEntry"
        Me.btnAddStringEntry.Size = New System.Drawing.Size(136, 23)
        Me.btnAddStringEntry.TabIndex = 28
        Me.btnAddStringEntry.Text = "      Add Survey Line"
        Me.btnAddStringEntry.UseVisualStyleBackColor = True
        '
        'dgvStringList
        '
        Me.dgvStringList.AllowUserToAddRows = False
        Me.dgvStringList.AllowUserToDeleteRows = False
        Me.dgvStringList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvStringList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvStringList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column11})
        Me.dgvStringList.Location = New System.Drawing.Point(9, 63)
        Me.dgvStringList.Name = "dgvStringList"
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.dgvStringList.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvStringList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvStringList.Size = New System.Drawing.Size(878, 335)
        Me.dgvStringList.TabIndex = 8
        '
        'Column1
        '
        Me.Column1.HeaderText = "Code"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 75
        '
        'Column2
        '
        Me.Column2.HeaderText = "Add Breakline"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 70
        '
        'Column7
        '
        Me.Column7.HeaderText = "2D Linework"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 70
        '
        'Column8
        '
        Me.Column8.HeaderText = "2D Layer"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 175
        '
        'Column9
        '
        Me.Column9.HeaderText = "3D Linework"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 70
        '
        'Column10
        '
        Me.Column10.HeaderText = "3D Layer"
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 175
        '
        'Column11
        '
        Me.Column11.HeaderText = "LANTERIX Template"
        Me.Column11.Name = "Column11"
        Me.Column11.Width = 175
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(910, 476)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(188, 35)
        Me.btnClose.TabIndex = 16
        Me.btnClose.Text = "Apply and Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnSetGlobal)
        Me.GroupBox1.Controls.Add(Me.btnDelete)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.lstTables)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(179, 463)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tables"
        '
        'btnSetGlobal
        '
        Me.btnSetGlobal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSetGlobal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSetGlobal.Location = New System.Drawing.Point(6, 428)
        Me.btnSetGlobal.Name = "btnSetGlobal"
        Me.btnSetGlobal.Size = New System.Drawing.Size(163, 23)
        Me.btnSetGlobal.TabIndex = 25
        Me.btnSetGlobal.Text = "Set As Global"
        Me.btnSetGlobal.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(6, 401)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(163, 23)
        Me.btnDelete.TabIndex = 24
        Me.btnDelete.Text = "      Delete Table"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Image = My.Resources.Resources.Add_16x16
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.Location = New System.Drawing.Point(6, 375)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(163, 23)
        Me.btnAdd.TabIndex = 23
        Me.btnAdd.Text = "      Add Table"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lstTables
        '
        Me.lstTables.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstTables.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstTables.FormattingEnabled = True
        Me.lstTables.ItemHeight = 15
        Me.lstTables.Location = New System.Drawing.Point(6, 22)
        Me.lstTables.Name = "lstTables"
        Me.lstTables.Size = New System.Drawing.Size(163, 332)
        Me.lstTables.TabIndex = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'AJEBfrmSurveyStringSetTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1109, 518)
        Me.Controls.Add(Me.grpDetails)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmSurveyStringSetTable"
        Me.Text = "Survey Line Set Tables"
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        CType(Me.dgvStringList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpDetails As GroupBox
    Friend WithEvents btnAddFromCodeSet As Button
    Friend WithEvents txtName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnDeleteStringEntry As Button
    Friend WithEvents btnAddStringEntry As Button
    Friend WithEvents dgvStringList As DataGridView
    Friend WithEvents btnClose As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnSetGlobal As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents lstTables As ListBox
    Friend WithEvents btnStringerSTBImport As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents chkOnlyUseStringNumbers As CheckBox
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewCheckBoxColumn
    Friend WithEvents Column7 As DataGridViewCheckBoxColumn
    Friend WithEvents Column8 As DataGridViewComboBoxColumn
    Friend WithEvents Column9 As DataGridViewCheckBoxColumn
    Friend WithEvents Column10 As DataGridViewComboBoxColumn
    Friend WithEvents Column11 As DataGridViewComboBoxColumn
    Friend WithEvents chkOutput3dLinework As CheckBox
    Friend WithEvents chkOutput2dLinework As CheckBox
    Friend WithEvents btnOverrideSelected As Button
    Friend WithEvents btnAddRemoveAsterisk As Button
End Class
