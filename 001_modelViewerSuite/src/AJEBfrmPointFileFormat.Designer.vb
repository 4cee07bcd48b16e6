<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmPointFileFormat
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmPointFileFormat))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lstFileFormats = New System.Windows.Forms.ListBox()
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnDeleteColumn = New System.Windows.Forms.Button()
        Me.btnAddColumn = New System.Windows.Forms.Button()
        Me.dgvColumns = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnEditPropertyList = New System.Windows.Forms.Button()
        Me.btnOpenPropertyList = New System.Windows.Forms.Button()
        Me.lblPropertyListFileName = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSkipEvery = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMaxPoints = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkPointDescriptionType = New System.Windows.Forms.CheckBox()
        Me.txtFileExtension = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblSpace = New System.Windows.Forms.Label()
        Me.rdoTabDelimited = New System.Windows.Forms.RadioButton()
        Me.txtDelimitedBy = New System.Windows.Forms.TextBox()
        Me.rdoDelimitedBy = New System.Windows.Forms.RadioButton()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.dgvColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDelete)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.lstFileFormats)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(213, 563)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Formats"
        '
        'btnDelete
        '
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(7, 530)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(198, 23)
        Me.btnDelete.TabIndex = 26
        Me.btnDelete.Text = "      Delete Format"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Image = My.Resources.Resources.Add_16x16
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.Location = New System.Drawing.Point(7, 504)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(198, 23)
        Me.btnAdd.TabIndex = 25
        Me.btnAdd.Text = "      Add Format"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lstFileFormats
        '
        Me.lstFileFormats.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstFileFormats.FormattingEnabled = True
        Me.lstFileFormats.ItemHeight = 15
        Me.lstFileFormats.Location = New System.Drawing.Point(5, 22)
        Me.lstFileFormats.Name = "lstFileFormats"
        Me.lstFileFormats.Size = New System.Drawing.Size(201, 467)
        Me.lstFileFormats.TabIndex = 1
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.GroupBox6)
        Me.grpDetails.Controls.Add(Me.GroupBox5)
        Me.grpDetails.Controls.Add(Me.GroupBox4)
        Me.grpDetails.Controls.Add(Me.GroupBox3)
        Me.grpDetails.Controls.Add(Me.txtName)
        Me.grpDetails.Controls.Add(Me.Label1)
        Me.grpDetails.Enabled = False
        Me.grpDetails.Location = New System.Drawing.Point(228, 6)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(445, 563)
        Me.grpDetails.TabIndex = 2
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Details"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnDeleteColumn)
        Me.GroupBox6.Controls.Add(Me.btnAddColumn)
        Me.GroupBox6.Controls.Add(Me.dgvColumns)
        Me.GroupBox6.Location = New System.Drawing.Point(17, 236)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(418, 224)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Columns"
        '
        'btnDeleteColumn
        '
        Me.btnDeleteColumn.Image = CType(resources.GetObject("btnDeleteColumn.Image"), System.Drawing.Image)
        Me.btnDeleteColumn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteColumn.Location = New System.Drawing.Point(143, 192)
        Me.btnDeleteColumn.Name = "btnDeleteColumn"
        Me.btnDeleteColumn.Size = New System.Drawing.Size(121, 23)
        Me.btnDeleteColumn.TabIndex = 27
        Me.btnDeleteColumn.Text = "      Delete Column"
        Me.btnDeleteColumn.UseVisualStyleBackColor = True
        '
        'btnAddColumn
        '
        Me.btnAddColumn.Image = My.Resources.Resources.Add_16x16
        Me.btnAddColumn.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddColumn.Location = New System.Drawing.Point(16, 192)
        Me.btnAddColumn.Name = "btnAddColumn"
        Me.btnAddColumn.Size = New System.Drawing.Size(121, 23)
        Me.btnAddColumn.TabIndex = 26
        Me.btnAddColumn.Text = "      Add Column"
        Me.btnAddColumn.UseVisualStyleBackColor = True
        '
        'dgvColumns
        '
        Me.dgvColumns.AllowUserToAddRows = False
        Me.dgvColumns.AllowUserToDeleteRows = False
        Me.dgvColumns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvColumns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3})
        Me.dgvColumns.Location = New System.Drawing.Point(16, 24)
        Me.dgvColumns.Name = "dgvColumns"
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.dgvColumns.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvColumns.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvColumns.Size = New System.Drawing.Size(390, 162)
        Me.dgvColumns.TabIndex = 6
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 150
        '
        'Column3
        '
        Me.Column3.HeaderText = "Property"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 150
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnEditPropertyList)
        Me.GroupBox5.Controls.Add(Me.btnOpenPropertyList)
        Me.GroupBox5.Controls.Add(Me.lblPropertyListFileName)
        Me.GroupBox5.Location = New System.Drawing.Point(16, 151)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(419, 79)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Property List"
        '
        'btnEditPropertyList
        '
        Me.btnEditPropertyList.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditPropertyList.Location = New System.Drawing.Point(344, 21)
        Me.btnEditPropertyList.Name = "btnEditPropertyList"
        Me.btnEditPropertyList.Size = New System.Drawing.Size(63, 24)
        Me.btnEditPropertyList.TabIndex = 53
        Me.btnEditPropertyList.UseVisualStyleBackColor = True
        '
        'btnOpenPropertyList
        '
        Me.btnOpenPropertyList.Image = CType(resources.GetObject("btnOpenPropertyList.Image"), System.Drawing.Image)
        Me.btnOpenPropertyList.Location = New System.Drawing.Point(344, 47)
        Me.btnOpenPropertyList.Name = "btnOpenPropertyList"
        Me.btnOpenPropertyList.Size = New System.Drawing.Size(63, 24)
        Me.btnOpenPropertyList.TabIndex = 52
        Me.btnOpenPropertyList.UseVisualStyleBackColor = True
        '
        'lblPropertyListFileName
        '
        Me.lblPropertyListFileName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPropertyListFileName.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropertyListFileName.Location = New System.Drawing.Point(12, 23)
        Me.lblPropertyListFileName.Name = "lblPropertyListFileName"
        Me.lblPropertyListFileName.Size = New System.Drawing.Size(326, 47)
        Me.lblPropertyListFileName.TabIndex = 51
        Me.lblPropertyListFileName.Text = "No Property List loaded."
        Me.lblPropertyListFileName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.txtSkipEvery)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txtMaxPoints)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Location = New System.Drawing.Point(17, 466)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(418, 87)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Settings"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(209, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "points"
        '
        'txtSkipEvery
        '
        Me.txtSkipEvery.Location = New System.Drawing.Point(130, 51)
        Me.txtSkipEvery.Name = "txtSkipEvery"
        Me.txtSkipEvery.Size = New System.Drawing.Size(73, 23)
        Me.txtSkipEvery.TabIndex = 5
        Me.txtSkipEvery.Text = "0"
        Me.txtSkipEvery.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 15)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Skip every"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(209, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "points"
        '
        'txtMaxPoints
        '
        Me.txtMaxPoints.Location = New System.Drawing.Point(130, 22)
        Me.txtMaxPoints.Name = "txtMaxPoints"
        Me.txtMaxPoints.Size = New System.Drawing.Size(73, 23)
        Me.txtMaxPoints.TabIndex = 2
        Me.txtMaxPoints.Text = "10000000"
        Me.txtMaxPoints.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Read no more than"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkPointDescriptionType)
        Me.GroupBox3.Controls.Add(Me.txtFileExtension)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.lblSpace)
        Me.GroupBox3.Controls.Add(Me.rdoTabDelimited)
        Me.GroupBox3.Controls.Add(Me.txtDelimitedBy)
        Me.GroupBox3.Controls.Add(Me.rdoDelimitedBy)
        Me.GroupBox3.Location = New System.Drawing.Point(17, 58)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(418, 82)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Type"
        '
        'chkPointDescriptionType
        '
        Me.chkPointDescriptionType.AutoSize = True
        Me.chkPointDescriptionType.Location = New System.Drawing.Point(240, 52)
        Me.chkPointDescriptionType.Name = "chkPointDescriptionType"
        Me.chkPointDescriptionType.Size = New System.Drawing.Size(144, 19)
        Me.chkPointDescriptionType.TabIndex = 6
        Me.chkPointDescriptionType.Text = "Point Description Type"
        Me.chkPointDescriptionType.UseVisualStyleBackColor = True
        '
        'txtFileExtension
        '
        Me.txtFileExtension.Location = New System.Drawing.Point(325, 25)
        Me.txtFileExtension.Name = "txtFileExtension"
        Me.txtFileExtension.Size = New System.Drawing.Size(44, 23)
        Me.txtFileExtension.TabIndex = 5
        Me.txtFileExtension.Text = "txt"
        Me.txtFileExtension.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(237, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 15)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "File Extension:"
        '
        'lblSpace
        '
        Me.lblSpace.AutoSize = True
        Me.lblSpace.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpace.Location = New System.Drawing.Point(167, 33)
        Me.lblSpace.Name = "lblSpace"
        Me.lblSpace.Size = New System.Drawing.Size(46, 15)
        Me.lblSpace.TabIndex = 3
        Me.lblSpace.Text = "(Space)"
        Me.lblSpace.Visible = False
        '
        'rdoTabDelimited
        '
        Me.rdoTabDelimited.AutoSize = True
        Me.rdoTabDelimited.Location = New System.Drawing.Point(16, 51)
        Me.rdoTabDelimited.Name = "rdoTabDelimited"
        Me.rdoTabDelimited.Size = New System.Drawing.Size(97, 19)
        Me.rdoTabDelimited.TabIndex = 2
        Me.rdoTabDelimited.Text = "Tab Delimited"
        Me.rdoTabDelimited.UseVisualStyleBackColor = True
        '
        'txtDelimitedBy
        '
        Me.txtDelimitedBy.Location = New System.Drawing.Point(117, 25)
        Me.txtDelimitedBy.Name = "txtDelimitedBy"
        Me.txtDelimitedBy.Size = New System.Drawing.Size(44, 23)
        Me.txtDelimitedBy.TabIndex = 1
        Me.txtDelimitedBy.Text = ","
        Me.txtDelimitedBy.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rdoDelimitedBy
        '
        Me.rdoDelimitedBy.AutoSize = True
        Me.rdoDelimitedBy.Checked = True
        Me.rdoDelimitedBy.Location = New System.Drawing.Point(16, 26)
        Me.rdoDelimitedBy.Name = "rdoDelimitedBy"
        Me.rdoDelimitedBy.Size = New System.Drawing.Size(98, 19)
        Me.rdoDelimitedBy.TabIndex = 0
        Me.rdoDelimitedBy.TabStop = True
        Me.rdoDelimitedBy.Text = "Delimited By: "
        Me.rdoDelimitedBy.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(85, 29)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(350, 23)
        Me.txtName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(548, 575)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(125, 35)
        Me.btnClose.TabIndex = 18
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(11, 575)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(483, 35)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Note: These formats are used for both file importing and for extracting propertie" &
    "s from a COGO Point's description (code). Tick on 'Point Description Type' to fi" &
    "lter in selection lists."
        '
        'AJEBfrmPointFileFormat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(682, 616)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpDetails)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmPointFileFormat"
        Me.Text = "Formats"
        Me.GroupBox1.ResumeLayout(False)
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.dgvColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lstFileFormats As System.Windows.Forms.ListBox
    Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSkipEvery As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMaxPoints As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoTabDelimited As System.Windows.Forms.RadioButton
    Friend WithEvents txtDelimitedBy As System.Windows.Forms.TextBox
    Friend WithEvents rdoDelimitedBy As System.Windows.Forms.RadioButton
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDeleteColumn As System.Windows.Forms.Button
    Friend WithEvents btnAddColumn As System.Windows.Forms.Button
    Friend WithEvents dgvColumns As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblPropertyListFileName As Label
    Friend WithEvents btnOpenPropertyList As Button
    Friend WithEvents btnEditPropertyList As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents lblSpace As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtFileExtension As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents chkPointDescriptionType As CheckBox
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewComboBoxColumn
End Class
