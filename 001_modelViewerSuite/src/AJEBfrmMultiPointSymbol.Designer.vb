<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmMultiPointSymbol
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmMultiPointSymbol))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.chkScale = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.cboLayer = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtType = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.btnAddBlock = New System.Windows.Forms.Button()
        Me.dgvMultiSymbols = New System.Windows.Forms.DataGridView()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cboPointGroups = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.lstMultiSymbols = New System.Windows.Forms.ListBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnCreateUpdate = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        CType(Me.dgvMultiSymbols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnLoad)
        Me.GroupBox1.Controls.Add(Me.grpDetails)
        Me.GroupBox1.Controls.Add(Me.btnDelete)
        Me.GroupBox1.Controls.Add(Me.btnAddNew)
        Me.GroupBox1.Controls.Add(Me.lstMultiSymbols)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1161, 393)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnLoad
        '
        Me.btnLoad.Image = My.Resources.Resources.Add_16x16
        Me.btnLoad.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoad.Location = New System.Drawing.Point(11, 329)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(190, 23)
        Me.btnLoad.TabIndex = 26
        Me.btnLoad.Text = " Add From File"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.chkScale)
        Me.grpDetails.Controls.Add(Me.Label5)
        Me.grpDetails.Controls.Add(Me.btnOpen)
        Me.grpDetails.Controls.Add(Me.btnSave)
        Me.grpDetails.Controls.Add(Me.cboLayer)
        Me.grpDetails.Controls.Add(Me.Label4)
        Me.grpDetails.Controls.Add(Me.Label3)
        Me.grpDetails.Controls.Add(Me.txtType)
        Me.grpDetails.Controls.Add(Me.Label2)
        Me.grpDetails.Controls.Add(Me.txtName)
        Me.grpDetails.Controls.Add(Me.btnAddBlock)
        Me.grpDetails.Controls.Add(Me.dgvMultiSymbols)
        Me.grpDetails.Controls.Add(Me.cboPointGroups)
        Me.grpDetails.Controls.Add(Me.Label1)
        Me.grpDetails.Enabled = False
        Me.grpDetails.Location = New System.Drawing.Point(212, 15)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(938, 372)
        Me.grpDetails.TabIndex = 25
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Details"
        '
        'chkScale
        '
        Me.chkScale.AutoSize = True
        Me.chkScale.Location = New System.Drawing.Point(108, 139)
        Me.chkScale.Name = "chkScale"
        Me.chkScale.Size = New System.Drawing.Size(142, 19)
        Me.chkScale.TabIndex = 66
        Me.chkScale.Text = "Scale to drawing scale"
        Me.chkScale.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(182, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(310, 15)
        Me.Label5.TabIndex = 65
        Me.Label5.Text = "Note: Can be used to filter using the property name 'Type'"
        '
        'btnOpen
        '
        Me.btnOpen.Image = CType(resources.GetObject("btnOpen.Image"), System.Drawing.Image)
        Me.btnOpen.Location = New System.Drawing.Point(893, 12)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(39, 42)
        Me.btnOpen.TabIndex = 64
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.Location = New System.Drawing.Point(852, 12)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(39, 42)
        Me.btnSave.TabIndex = 63
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'cboLayer
        '
        Me.cboLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLayer.FormattingEnabled = True
        Me.cboLayer.Location = New System.Drawing.Point(108, 81)
        Me.cboLayer.Name = "cboLayer"
        Me.cboLayer.Size = New System.Drawing.Size(460, 23)
        Me.cboLayer.TabIndex = 29
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 15)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Layer:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 113)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 15)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Type:"
        '
        'txtType
        '
        Me.txtType.Location = New System.Drawing.Point(108, 110)
        Me.txtType.Name = "txtType"
        Me.txtType.Size = New System.Drawing.Size(68, 23)
        Me.txtType.TabIndex = 26
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 15)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(108, 23)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(460, 23)
        Me.txtName.TabIndex = 24
        '
        'btnAddBlock
        '
        Me.btnAddBlock.Image = My.Resources.Resources.Add_16x16
        Me.btnAddBlock.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddBlock.Location = New System.Drawing.Point(16, 343)
        Me.btnAddBlock.Name = "btnAddBlock"
        Me.btnAddBlock.Size = New System.Drawing.Size(156, 23)
        Me.btnAddBlock.TabIndex = 23
        Me.btnAddBlock.Text = " Add Block"
        Me.btnAddBlock.UseVisualStyleBackColor = True
        '
        'dgvMultiSymbols
        '
        Me.dgvMultiSymbols.AllowUserToAddRows = False
        Me.dgvMultiSymbols.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMultiSymbols.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column5, Me.Column1, Me.Column6, Me.Column2, Me.Column3, Me.Column4})
        Me.dgvMultiSymbols.Location = New System.Drawing.Point(16, 164)
        Me.dgvMultiSymbols.Name = "dgvMultiSymbols"
        Me.dgvMultiSymbols.RowHeadersVisible = False
        Me.dgvMultiSymbols.Size = New System.Drawing.Size(913, 173)
        Me.dgvMultiSymbols.TabIndex = 2
        '
        'Column5
        '
        Me.Column5.HeaderText = "Index"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 50
        '
        'Column1
        '
        Me.Column1.HeaderText = "Block"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 200
        '
        'Column6
        '
        Me.Column6.HeaderText = "Layer"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 200
        '
        'Column2
        '
        Me.Column2.HeaderText = "Format"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 200
        '
        'Column3
        '
        Me.Column3.HeaderText = "Scale"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 120
        '
        'Column4
        '
        Me.Column4.HeaderText = "Z Scale"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 125
        '
        'cboPointGroups
        '
        Me.cboPointGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPointGroups.FormattingEnabled = True
        Me.cboPointGroups.Location = New System.Drawing.Point(108, 52)
        Me.cboPointGroups.Name = "cboPointGroups"
        Me.cboPointGroups.Size = New System.Drawing.Size(460, 23)
        Me.cboPointGroups.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Point Group:"
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(11, 356)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(190, 23)
        Me.btnDelete.TabIndex = 23
        Me.btnDelete.Text = "Delete Multi Symbol"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.Image = My.Resources.Resources.Add_16x16
        Me.btnAddNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddNew.Location = New System.Drawing.Point(11, 302)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(190, 23)
        Me.btnAddNew.TabIndex = 22
        Me.btnAddNew.Text = " Add Multi Symbol"
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'lstMultiSymbols
        '
        Me.lstMultiSymbols.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstMultiSymbols.FormattingEnabled = True
        Me.lstMultiSymbols.ItemHeight = 15
        Me.lstMultiSymbols.Location = New System.Drawing.Point(11, 22)
        Me.lstMultiSymbols.Name = "lstMultiSymbols"
        Me.lstMultiSymbols.Size = New System.Drawing.Size(190, 272)
        Me.lstMultiSymbols.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(1046, 404)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(125, 35)
        Me.btnClose.TabIndex = 21
        Me.btnClose.Text = "Save and Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnCreateUpdate
        '
        Me.btnCreateUpdate.Image = CType(resources.GetObject("btnCreateUpdate.Image"), System.Drawing.Image)
        Me.btnCreateUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreateUpdate.Location = New System.Drawing.Point(10, 404)
        Me.btnCreateUpdate.Name = "btnCreateUpdate"
        Me.btnCreateUpdate.Size = New System.Drawing.Size(212, 45)
        Me.btnCreateUpdate.TabIndex = 24
        Me.btnCreateUpdate.Text = "Create/Update Symbols"
        Me.btnCreateUpdate.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'AJEBfrmMultiPointSymbol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1180, 457)
        Me.Controls.Add(Me.btnCreateUpdate)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmMultiPointSymbol"
        Me.Text = "Multi Symbols"
        Me.GroupBox1.ResumeLayout(False)
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        CType(Me.dgvMultiSymbols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lstMultiSymbols As ListBox
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnAddNew As Button
    Friend WithEvents grpDetails As GroupBox
    Friend WithEvents dgvMultiSymbols As DataGridView
    Friend WithEvents cboPointGroups As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnAddBlock As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtType As TextBox
    Friend WithEvents cboLayer As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btnCreateUpdate As Button
    Friend WithEvents btnOpen As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents Label5 As Label
    Friend WithEvents chkScale As CheckBox
    Friend WithEvents btnLoad As Button
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewComboBoxColumn
    Friend WithEvents Column6 As DataGridViewComboBoxColumn
    Friend WithEvents Column2 As DataGridViewComboBoxColumn
    Friend WithEvents Column3 As DataGridViewComboBoxColumn
    Friend WithEvents Column4 As DataGridViewComboBoxColumn
End Class
