<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCodeSetConverter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmCodeSetConverter))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnAddCodeSet = New System.Windows.Forms.Button()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnCodeConversion = New System.Windows.Forms.Button()
        Me.btnClearTable = New System.Windows.Forms.Button()
        Me.dgvCodeConversion = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.cboConversionFile = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSaveTable = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvCodeConversion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.btnCodeConversion)
        Me.GroupBox1.Controls.Add(Me.btnClearTable)
        Me.GroupBox1.Controls.Add(Me.dgvCodeConversion)
        Me.GroupBox1.Controls.Add(Me.btnDelete)
        Me.GroupBox1.Controls.Add(Me.btnAddNew)
        Me.GroupBox1.Controls.Add(Me.cboConversionFile)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(443, 489)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnAddCodeSet)
        Me.GroupBox2.Controls.Add(Me.btnImport)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 421)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(427, 60)
        Me.GroupBox2.TabIndex = 24
        Me.GroupBox2.TabStop = False
        '
        'btnAddCodeSet
        '
        Me.btnAddCodeSet.Image = My.Resources.Resources.Add_16x161
        Me.btnAddCodeSet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddCodeSet.Location = New System.Drawing.Point(6, 17)
        Me.btnAddCodeSet.Name = "btnAddCodeSet"
        Me.btnAddCodeSet.Size = New System.Drawing.Size(190, 31)
        Me.btnAddCodeSet.TabIndex = 20
        Me.btnAddCodeSet.Text = "Add Code Set Table"
        Me.btnAddCodeSet.UseVisualStyleBackColor = True
        '
        'btnImport
        '
        Me.btnImport.Image = My.Resources.Resources.Add_16x161
        Me.btnImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImport.Location = New System.Drawing.Point(202, 17)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(153, 31)
        Me.btnImport.TabIndex = 22
        Me.btnImport.Text = "Import CSV"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnCodeConversion
        '
        Me.btnCodeConversion.Image = My.Resources.Resources.Add_16x161
        Me.btnCodeConversion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCodeConversion.Location = New System.Drawing.Point(10, 388)
        Me.btnCodeConversion.Name = "btnCodeConversion"
        Me.btnCodeConversion.Size = New System.Drawing.Size(106, 31)
        Me.btnCodeConversion.TabIndex = 23
        Me.btnCodeConversion.Text = "Add"
        Me.btnCodeConversion.UseVisualStyleBackColor = True
        '
        'btnClearTable
        '
        Me.btnClearTable.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnClearTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClearTable.Location = New System.Drawing.Point(324, 388)
        Me.btnClearTable.Name = "btnClearTable"
        Me.btnClearTable.Size = New System.Drawing.Size(112, 31)
        Me.btnClearTable.TabIndex = 21
        Me.btnClearTable.Text = "Clear Table"
        Me.btnClearTable.UseVisualStyleBackColor = True
        '
        'dgvCodeConversion
        '
        Me.dgvCodeConversion.AllowUserToAddRows = False
        Me.dgvCodeConversion.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCodeConversion.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgvCodeConversion.Location = New System.Drawing.Point(10, 51)
        Me.dgvCodeConversion.Name = "dgvCodeConversion"
        Me.dgvCodeConversion.Size = New System.Drawing.Size(426, 331)
        Me.dgvCodeConversion.TabIndex = 19
        '
        'Column1
        '
        Me.Column1.HeaderText = "Code 1"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 180
        '
        'Column2
        '
        Me.Column2.HeaderText = "Code 2"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 180
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDelete.Location = New System.Drawing.Point(386, 16)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(25, 23)
        Me.btnDelete.TabIndex = 18
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.Image = My.Resources.Resources.Add_16x16
        Me.btnAddNew.Location = New System.Drawing.Point(359, 16)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(25, 23)
        Me.btnAddNew.TabIndex = 17
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'cboConversionFile
        '
        Me.cboConversionFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConversionFile.FormattingEnabled = True
        Me.cboConversionFile.Location = New System.Drawing.Point(114, 16)
        Me.cboConversionFile.Name = "cboConversionFile"
        Me.cboConversionFile.Size = New System.Drawing.Size(240, 23)
        Me.cboConversionFile.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Conversion Table:"
        '
        'btnSaveTable
        '
        Me.btnSaveTable.Image = CType(resources.GetObject("btnSaveTable.Image"), System.Drawing.Image)
        Me.btnSaveTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveTable.Location = New System.Drawing.Point(11, 499)
        Me.btnSaveTable.Name = "btnSaveTable"
        Me.btnSaveTable.Size = New System.Drawing.Size(443, 31)
        Me.btnSaveTable.TabIndex = 23
        Me.btnSaveTable.Text = "Save Code Conversion Table"
        Me.btnSaveTable.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'AJEBfrmCodeSetConverter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(459, 537)
        Me.Controls.Add(Me.btnSaveTable)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmCodeSetConverter"
        Me.Text = "Code Set Converter"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvCodeConversion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cboConversionFile As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnImport As Button
    Friend WithEvents btnClearTable As Button
    Friend WithEvents btnAddCodeSet As Button
    Friend WithEvents dgvCodeConversion As DataGridView
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnAddNew As Button
    Friend WithEvents btnSaveTable As Button
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnCodeConversion As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
End Class
