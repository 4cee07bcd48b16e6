<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCodeSetTable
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmCodeSetTable))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.btnSetGlobal = New System.Windows.Forms.Button()
		Me.btnDelete = New System.Windows.Forms.Button()
		Me.btnAdd = New System.Windows.Forms.Button()
		Me.lstTables = New System.Windows.Forms.ListBox()
		Me.btnClose = New System.Windows.Forms.Button()
		Me.dgvCodeList = New System.Windows.Forms.DataGridView()
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.Column3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
		Me.Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
		Me.Column5 = New System.Windows.Forms.DataGridViewComboBoxColumn()
		Me.Column6 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.Column7 = New System.Windows.Forms.DataGridViewComboBoxColumn()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.txtName = New System.Windows.Forms.TextBox()
		Me.grpDetails = New System.Windows.Forms.GroupBox()
		Me.btnAddRemoveAsterisk = New System.Windows.Forms.Button()
		Me.btnOverrideSelected = New System.Windows.Forms.Button()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.cboDefaultMultiSymbol = New System.Windows.Forms.ComboBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.cboDefaultFormat = New System.Windows.Forms.ComboBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.cboDefaultStyle = New System.Windows.Forms.ComboBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.cboDefaultLayer = New System.Windows.Forms.ComboBox()
		Me.chkDefaultOverrideLayer = New System.Windows.Forms.CheckBox()
		Me.btnStringerSTBImport = New System.Windows.Forms.Button()
		Me.btnPasteFromC3D = New System.Windows.Forms.Button()
		Me.btnDeleteCodeEntry = New System.Windows.Forms.Button()
		Me.btnAddCodeEntry = New System.Windows.Forms.Button()
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.GroupBox1.SuspendLayout()
		CType(Me.dgvCodeList, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.grpDetails.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.SuspendLayout()
		'
		'GroupBox1
		'
		Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.GroupBox1.Controls.Add(Me.btnSetGlobal)
		Me.GroupBox1.Controls.Add(Me.btnDelete)
		Me.GroupBox1.Controls.Add(Me.btnAdd)
		Me.GroupBox1.Controls.Add(Me.lstTables)
		Me.GroupBox1.Location = New System.Drawing.Point(11, 6)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(179, 456)
		Me.GroupBox1.TabIndex = 2
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Tables"
		'
		'btnSetGlobal
		'
		Me.btnSetGlobal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnSetGlobal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnSetGlobal.Location = New System.Drawing.Point(6, 421)
		Me.btnSetGlobal.Name = "btnSetGlobal"
		Me.btnSetGlobal.Size = New System.Drawing.Size(161, 23)
		Me.btnSetGlobal.TabIndex = 25
		Me.btnSetGlobal.Text = "Set As Global"
		Me.btnSetGlobal.UseVisualStyleBackColor = True
		'
		'btnDelete
		'
		Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
		Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnDelete.Location = New System.Drawing.Point(6, 394)
		Me.btnDelete.Name = "btnDelete"
		Me.btnDelete.Size = New System.Drawing.Size(161, 23)
		Me.btnDelete.TabIndex = 24
		Me.btnDelete.Text = "      Delete Table"
		Me.btnDelete.UseVisualStyleBackColor = True
		'
		'btnAdd
		'
		Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnAdd.Image = My.Resources.Resources.Add_16x16
		Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnAdd.Location = New System.Drawing.Point(6, 368)
		Me.btnAdd.Name = "btnAdd"
		Me.btnAdd.Size = New System.Drawing.Size(161, 23)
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
		Me.lstTables.Size = New System.Drawing.Size(161, 332)
		Me.lstTables.TabIndex = 0
		'
		'btnClose
		'
		Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnClose.Location = New System.Drawing.Point(1174, 469)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.Size = New System.Drawing.Size(138, 35)
		Me.btnClose.TabIndex = 13
		Me.btnClose.Text = "Save and Close"
		Me.btnClose.UseVisualStyleBackColor = True
		'
		'dgvCodeList
		'
		Me.dgvCodeList.AllowUserToAddRows = False
		Me.dgvCodeList.AllowUserToDeleteRows = False
		Me.dgvCodeList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dgvCodeList.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
		Me.dgvCodeList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.dgvCodeList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7})
		Me.dgvCodeList.Location = New System.Drawing.Point(9, 63)
		Me.dgvCodeList.Name = "dgvCodeList"
		DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
		Me.dgvCodeList.RowsDefaultCellStyle = DataGridViewCellStyle1
		Me.dgvCodeList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dgvCodeList.Size = New System.Drawing.Size(1101, 293)
		Me.dgvCodeList.TabIndex = 8
		'
		'Column1
		'
		Me.Column1.HeaderText = "Code"
		Me.Column1.Name = "Column1"
		'
		'Column2
		'
		Me.Column2.HeaderText = "Override Layer?"
		Me.Column2.Name = "Column2"
		'
		'Column3
		'
		Me.Column3.HeaderText = "Layer"
		Me.Column3.Name = "Column3"
		'
		'Column4
		'
		Me.Column4.HeaderText = "Point Style"
		Me.Column4.Name = "Column4"
		'
		'Column5
		'
		Me.Column5.HeaderText = "Description Format"
		Me.Column5.Name = "Column5"
		'
		'Column6
		'
		Me.Column6.HeaderText = "Allow Dual Coding?"
		Me.Column6.Name = "Column6"
		Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
		Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
		Me.Column6.Visible = False
		'
		'Column7
		'
		Me.Column7.HeaderText = "Multi Symbol"
		Me.Column7.Name = "Column7"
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
		'txtName
		'
		Me.txtName.Location = New System.Drawing.Point(82, 29)
		Me.txtName.Name = "txtName"
		Me.txtName.Size = New System.Drawing.Size(223, 23)
		Me.txtName.TabIndex = 31
		'
		'grpDetails
		'
		Me.grpDetails.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grpDetails.Controls.Add(Me.btnAddRemoveAsterisk)
		Me.grpDetails.Controls.Add(Me.btnOverrideSelected)
		Me.grpDetails.Controls.Add(Me.GroupBox2)
		Me.grpDetails.Controls.Add(Me.btnStringerSTBImport)
		Me.grpDetails.Controls.Add(Me.btnPasteFromC3D)
		Me.grpDetails.Controls.Add(Me.txtName)
		Me.grpDetails.Controls.Add(Me.Label1)
		Me.grpDetails.Controls.Add(Me.btnDeleteCodeEntry)
		Me.grpDetails.Controls.Add(Me.btnAddCodeEntry)
		Me.grpDetails.Controls.Add(Me.dgvCodeList)
		Me.grpDetails.Enabled = False
		Me.grpDetails.Location = New System.Drawing.Point(196, 6)
		Me.grpDetails.Name = "grpDetails"
		Me.grpDetails.Size = New System.Drawing.Size(1116, 456)
		Me.grpDetails.TabIndex = 14
		Me.grpDetails.TabStop = False
		Me.grpDetails.Text = "Details"
		'
		'btnAddRemoveAsterisk
		'
		Me.btnAddRemoveAsterisk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnAddRemoveAsterisk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnAddRemoveAsterisk.Location = New System.Drawing.Point(379, 362)
		Me.btnAddRemoveAsterisk.Name = "btnAddRemoveAsterisk"
		Me.btnAddRemoveAsterisk.Size = New System.Drawing.Size(133, 23)
		Me.btnAddRemoveAsterisk.TabIndex = 36
		Me.btnAddRemoveAsterisk.Text = "Add/Remove Asterisk"
		Me.btnAddRemoveAsterisk.UseVisualStyleBackColor = True
		'
		'btnOverrideSelected
		'
		Me.btnOverrideSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnOverrideSelected.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnOverrideSelected.Location = New System.Drawing.Point(240, 362)
		Me.btnOverrideSelected.Name = "btnOverrideSelected"
		Me.btnOverrideSelected.Size = New System.Drawing.Size(133, 23)
		Me.btnOverrideSelected.TabIndex = 35
		Me.btnOverrideSelected.Text = "Override Selected"
		Me.btnOverrideSelected.UseVisualStyleBackColor = True
		'
		'GroupBox2
		'
		Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.GroupBox2.Controls.Add(Me.Label6)
		Me.GroupBox2.Controls.Add(Me.cboDefaultMultiSymbol)
		Me.GroupBox2.Controls.Add(Me.Label5)
		Me.GroupBox2.Controls.Add(Me.cboDefaultFormat)
		Me.GroupBox2.Controls.Add(Me.Label4)
		Me.GroupBox2.Controls.Add(Me.cboDefaultStyle)
		Me.GroupBox2.Controls.Add(Me.Label3)
		Me.GroupBox2.Controls.Add(Me.cboDefaultLayer)
		Me.GroupBox2.Controls.Add(Me.chkDefaultOverrideLayer)
		Me.GroupBox2.Location = New System.Drawing.Point(10, 394)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(1100, 49)
		Me.GroupBox2.TabIndex = 34
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Default"
		'
		'Label6
		'
		Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label6.AutoSize = True
		Me.Label6.Location = New System.Drawing.Point(797, 22)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(81, 15)
		Me.Label6.TabIndex = 8
		Me.Label6.Text = "Multi Symbol:"
		'
		'cboDefaultMultiSymbol
		'
		Me.cboDefaultMultiSymbol.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cboDefaultMultiSymbol.FormattingEnabled = True
		Me.cboDefaultMultiSymbol.Location = New System.Drawing.Point(887, 18)
		Me.cboDefaultMultiSymbol.Name = "cboDefaultMultiSymbol"
		Me.cboDefaultMultiSymbol.Size = New System.Drawing.Size(206, 23)
		Me.cboDefaultMultiSymbol.TabIndex = 7
		'
		'Label5
		'
		Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label5.AutoSize = True
		Me.Label5.Location = New System.Drawing.Point(525, 22)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(48, 15)
		Me.Label5.TabIndex = 6
		Me.Label5.Text = "Format:"
		'
		'cboDefaultFormat
		'
		Me.cboDefaultFormat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cboDefaultFormat.FormattingEnabled = True
		Me.cboDefaultFormat.Location = New System.Drawing.Point(581, 18)
		Me.cboDefaultFormat.Name = "cboDefaultFormat"
		Me.cboDefaultFormat.Size = New System.Drawing.Size(210, 23)
		Me.cboDefaultFormat.TabIndex = 5
		'
		'Label4
		'
		Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label4.AutoSize = True
		Me.Label4.Location = New System.Drawing.Point(327, 22)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(35, 15)
		Me.Label4.TabIndex = 4
		Me.Label4.Text = "Style:"
		'
		'cboDefaultStyle
		'
		Me.cboDefaultStyle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cboDefaultStyle.FormattingEnabled = True
		Me.cboDefaultStyle.Location = New System.Drawing.Point(369, 18)
		Me.cboDefaultStyle.Name = "cboDefaultStyle"
		Me.cboDefaultStyle.Size = New System.Drawing.Size(149, 23)
		Me.cboDefaultStyle.TabIndex = 3
		'
		'Label3
		'
		Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(126, 22)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(38, 15)
		Me.Label3.TabIndex = 2
		Me.Label3.Text = "Layer:"
		'
		'cboDefaultLayer
		'
		Me.cboDefaultLayer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.cboDefaultLayer.FormattingEnabled = True
		Me.cboDefaultLayer.Location = New System.Drawing.Point(170, 18)
		Me.cboDefaultLayer.Name = "cboDefaultLayer"
		Me.cboDefaultLayer.Size = New System.Drawing.Size(149, 23)
		Me.cboDefaultLayer.TabIndex = 1
		'
		'chkDefaultOverrideLayer
		'
		Me.chkDefaultOverrideLayer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.chkDefaultOverrideLayer.AutoSize = True
		Me.chkDefaultOverrideLayer.Location = New System.Drawing.Point(12, 23)
		Me.chkDefaultOverrideLayer.Name = "chkDefaultOverrideLayer"
		Me.chkDefaultOverrideLayer.Size = New System.Drawing.Size(102, 19)
		Me.chkDefaultOverrideLayer.TabIndex = 0
		Me.chkDefaultOverrideLayer.Text = "Override Layer"
		Me.chkDefaultOverrideLayer.UseVisualStyleBackColor = True
		'
		'btnStringerSTBImport
		'
		Me.btnStringerSTBImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnStringerSTBImport.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnStringerSTBImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnStringerSTBImport.Location = New System.Drawing.Point(667, 362)
		Me.btnStringerSTBImport.Name = "btnStringerSTBImport"
		Me.btnStringerSTBImport.Size = New System.Drawing.Size(138, 23)
		Me.btnStringerSTBImport.TabIndex = 33
		Me.btnStringerSTBImport.Text = "Append Stringer (SDB)"
		Me.btnStringerSTBImport.UseVisualStyleBackColor = True
		'
		'btnPasteFromC3D
		'
		Me.btnPasteFromC3D.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnPasteFromC3D.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnPasteFromC3D.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnPasteFromC3D.Location = New System.Drawing.Point(518, 362)
		Me.btnPasteFromC3D.Name = "btnPasteFromC3D"
		Me.btnPasteFromC3D.Size = New System.Drawing.Size(143, 23)
		Me.btnPasteFromC3D.TabIndex = 32
		Me.btnPasteFromC3D.Text = "Append Civil3D (DKS)"
		Me.btnPasteFromC3D.UseVisualStyleBackColor = True
		'
		'btnDeleteCodeEntry
		'
		Me.btnDeleteCodeEntry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnDeleteCodeEntry.Image = CType(resources.GetObject("btnDeleteCodeEntry.Image"), System.Drawing.Image)
		Me.btnDeleteCodeEntry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnDeleteCodeEntry.Location = New System.Drawing.Point(117, 362)
		Me.btnDeleteCodeEntry.Name = "btnDeleteCodeEntry"
		Me.btnDeleteCodeEntry.Size = New System.Drawing.Size(117, 23)
		Me.btnDeleteCodeEntry.TabIndex = 29
		Me.btnDeleteCodeEntry.Text = "      Delete Code(s)"
		Me.btnDeleteCodeEntry.UseVisualStyleBackColor = True
		'
		'btnAddCodeEntry
		'
		Me.btnAddCodeEntry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnAddCodeEntry.Image = My.Resources.Resources.Add_16x16
		Me.btnAddCodeEntry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnAddCodeEntry.Location = New System.Drawing.Point(8, 362)
		Me.btnAddCodeEntry.Name = "btnAddCodeEntry"
		Me.btnAddCodeEntry.Size = New System.Drawing.Size(103, 23)
		Me.btnAddCodeEntry.TabIndex = 28
		Me.btnAddCodeEntry.Text = "      Add Code"
		Me.btnAddCodeEntry.UseVisualStyleBackColor = True
		'
		'OpenFileDialog1
		'
		Me.OpenFileDialog1.FileName = "OpenFileDialog1"
		'
		'Label2
		'
		Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(8, 469)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(567, 37)
		Me.Label2.TabIndex = 15
		Me.Label2.Text = "Note: The 'Description Format' is used to extract properties from a COGO Point's " &
    "Description. For example, the Scale property might be extracted from the a tree " &
    "coded 'TR 2'. "
		'
		'AJEBfrmCodeSetTable
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.ClientSize = New System.Drawing.Size(1324, 511)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.grpDetails)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.GroupBox1)
		Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "AJEBfrmCodeSetTable"
		Me.Text = " Code Sets"
		Me.GroupBox1.ResumeLayout(False)
		CType(Me.dgvCodeList, System.ComponentModel.ISupportInitialize).EndInit()
		Me.grpDetails.ResumeLayout(False)
		Me.grpDetails.PerformLayout()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents btnDelete As System.Windows.Forms.Button
	Friend WithEvents btnAdd As System.Windows.Forms.Button
	Friend WithEvents lstTables As System.Windows.Forms.ListBox
	Friend WithEvents btnClose As System.Windows.Forms.Button
	Friend WithEvents dgvCodeList As System.Windows.Forms.DataGridView
	Friend WithEvents btnAddCodeEntry As System.Windows.Forms.Button
	Friend WithEvents btnDeleteCodeEntry As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents txtName As System.Windows.Forms.TextBox
	Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
	Friend WithEvents btnSetGlobal As System.Windows.Forms.Button
	Friend WithEvents btnPasteFromC3D As System.Windows.Forms.Button
	Friend WithEvents btnStringerSTBImport As System.Windows.Forms.Button
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents cboDefaultFormat As System.Windows.Forms.ComboBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents cboDefaultStyle As System.Windows.Forms.ComboBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents cboDefaultLayer As System.Windows.Forms.ComboBox
	Friend WithEvents chkDefaultOverrideLayer As System.Windows.Forms.CheckBox
	Friend WithEvents btnOverrideSelected As System.Windows.Forms.Button
	Friend WithEvents btnAddRemoveAsterisk As System.Windows.Forms.Button
	Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column2 As System.Windows.Forms.DataGridViewCheckBoxColumn
	Friend WithEvents Column3 As System.Windows.Forms.DataGridViewComboBoxColumn
	Friend WithEvents Column4 As System.Windows.Forms.DataGridViewComboBoxColumn
	Friend WithEvents Column5 As System.Windows.Forms.DataGridViewComboBoxColumn
	Friend WithEvents Column6 As System.Windows.Forms.DataGridViewCheckBoxColumn
	Friend WithEvents Column7 As System.Windows.Forms.DataGridViewComboBoxColumn
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents cboDefaultMultiSymbol As System.Windows.Forms.ComboBox
End Class
