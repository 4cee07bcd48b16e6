<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmTransformations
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSelectPoint = New System.Windows.Forms.Button()
        Me.lblResults = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnDatumShift = New System.Windows.Forms.Button()
        Me.txtDatumShift = New System.Windows.Forms.TextBox()
        Me.btnImportPairs = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdoHelmert = New System.Windows.Forms.RadioButton()
        Me.rdoAffine = New System.Windows.Forms.RadioButton()
        Me.btnApplyTransformation = New System.Windows.Forms.Button()
        Me.dgvTransformation = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cboPointGroup = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvTransformation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnSelectPoint)
        Me.GroupBox1.Controls.Add(Me.lblResults)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.btnImportPairs)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.btnApplyTransformation)
        Me.GroupBox1.Controls.Add(Me.dgvTransformation)
        Me.GroupBox1.Controls.Add(Me.cboPointGroup)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1027, 517)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnSelectPoint
        '
        Me.btnSelectPoint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectPoint.Location = New System.Drawing.Point(709, 22)
        Me.btnSelectPoint.Name = "btnSelectPoint"
        Me.btnSelectPoint.Size = New System.Drawing.Size(152, 34)
        Me.btnSelectPoint.TabIndex = 21
        Me.btnSelectPoint.Text = "Select Target Point"
        Me.btnSelectPoint.UseVisualStyleBackColor = True
        '
        'lblResults
        '
        Me.lblResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblResults.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblResults.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResults.Location = New System.Drawing.Point(165, 468)
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(353, 32)
        Me.lblResults.TabIndex = 20
        Me.lblResults.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.btnDatumShift)
        Me.GroupBox3.Controls.Add(Me.txtDatumShift)
        Me.GroupBox3.Location = New System.Drawing.Point(748, 460)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(258, 51)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Datum Shift"
        '
        'btnDatumShift
        '
        Me.btnDatumShift.Location = New System.Drawing.Point(90, 16)
        Me.btnDatumShift.Name = "btnDatumShift"
        Me.btnDatumShift.Size = New System.Drawing.Size(151, 27)
        Me.btnDatumShift.TabIndex = 1
        Me.btnDatumShift.Text = "Apply Datum Shift"
        Me.btnDatumShift.UseVisualStyleBackColor = True
        '
        'txtDatumShift
        '
        Me.txtDatumShift.Location = New System.Drawing.Point(19, 19)
        Me.txtDatumShift.Name = "txtDatumShift"
        Me.txtDatumShift.Size = New System.Drawing.Size(65, 23)
        Me.txtDatumShift.TabIndex = 0
        Me.txtDatumShift.Text = "0"
        Me.txtDatumShift.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnImportPairs
        '
        Me.btnImportPairs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportPairs.Location = New System.Drawing.Point(867, 22)
        Me.btnImportPairs.Name = "btnImportPairs"
        Me.btnImportPairs.Size = New System.Drawing.Size(152, 34)
        Me.btnImportPairs.TabIndex = 19
        Me.btnImportPairs.Text = "Import Control Points"
        Me.btnImportPairs.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.rdoHelmert)
        Me.GroupBox2.Controls.Add(Me.rdoAffine)
        Me.GroupBox2.Location = New System.Drawing.Point(538, 460)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(204, 51)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Method"
        '
        'rdoHelmert
        '
        Me.rdoHelmert.AutoSize = True
        Me.rdoHelmert.Checked = True
        Me.rdoHelmert.Location = New System.Drawing.Point(16, 20)
        Me.rdoHelmert.Name = "rdoHelmert"
        Me.rdoHelmert.Size = New System.Drawing.Size(68, 19)
        Me.rdoHelmert.TabIndex = 3
        Me.rdoHelmert.TabStop = True
        Me.rdoHelmert.Text = "Helmert"
        Me.rdoHelmert.UseVisualStyleBackColor = True
        '
        'rdoAffine
        '
        Me.rdoAffine.AutoSize = True
        Me.rdoAffine.Location = New System.Drawing.Point(99, 20)
        Me.rdoAffine.Name = "rdoAffine"
        Me.rdoAffine.Size = New System.Drawing.Size(57, 19)
        Me.rdoAffine.TabIndex = 4
        Me.rdoAffine.Text = "Affine"
        Me.rdoAffine.UseVisualStyleBackColor = True
        '
        'btnApplyTransformation
        '
        Me.btnApplyTransformation.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnApplyTransformation.Location = New System.Drawing.Point(14, 462)
        Me.btnApplyTransformation.Name = "btnApplyTransformation"
        Me.btnApplyTransformation.Size = New System.Drawing.Size(138, 42)
        Me.btnApplyTransformation.TabIndex = 18
        Me.btnApplyTransformation.Text = "Calculate"
        Me.btnApplyTransformation.UseVisualStyleBackColor = True
        '
        'dgvTransformation
        '
        Me.dgvTransformation.AllowUserToAddRows = False
        Me.dgvTransformation.AllowUserToDeleteRows = False
        Me.dgvTransformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvTransformation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTransformation.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column7, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column8, Me.Column9})
        Me.dgvTransformation.Location = New System.Drawing.Point(14, 67)
        Me.dgvTransformation.MultiSelect = False
        Me.dgvTransformation.Name = "dgvTransformation"
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        Me.dgvTransformation.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvTransformation.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTransformation.Size = New System.Drawing.Size(1005, 387)
        Me.dgvTransformation.TabIndex = 9
        '
        'Column1
        '
        Me.Column1.HeaderText = "Use"
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column1.Width = 50
        '
        'Column2
        '
        Me.Column2.HeaderText = "Point Number"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 80
        '
        'Column7
        '
        Me.Column7.HeaderText = "Code"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 80
        '
        'Column3
        '
        Me.Column3.HeaderText = "Easting"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 120
        '
        'Column4
        '
        Me.Column4.HeaderText = "Northing"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 120
        '
        'Column5
        '
        Me.Column5.HeaderText = "Target Easting"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 120
        '
        'Column6
        '
        Me.Column6.HeaderText = "Target Northing"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 120
        '
        'Column8
        '
        Me.Column8.HeaderText = "Residual Easting"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 120
        '
        'Column9
        '
        Me.Column9.HeaderText = "Residual Northing"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 120
        '
        'cboPointGroup
        '
        Me.cboPointGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPointGroup.FormattingEnabled = True
        Me.cboPointGroup.Location = New System.Drawing.Point(110, 26)
        Me.cboPointGroup.Name = "cboPointGroup"
        Me.cboPointGroup.Size = New System.Drawing.Size(408, 23)
        Me.cboPointGroup.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Point Group:"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(925, 528)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(119, 35)
        Me.btnClose.TabIndex = 17
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnApply.Location = New System.Drawing.Point(12, 525)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(152, 39)
        Me.btnApply.TabIndex = 19
        Me.btnApply.Text = "Apply Transformation"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'AJEBfrmTransformations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1056, 570)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmTransformations"
        Me.Text = "Point Transformation"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvTransformation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rdoAffine As RadioButton
    Friend WithEvents rdoHelmert As RadioButton
    Friend WithEvents cboPointGroup As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents dgvTransformation As DataGridView
    Friend WithEvents btnApplyTransformation As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents btnImportPairs As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtDatumShift As TextBox
    Friend WithEvents btnDatumShift As Button
    Friend WithEvents btnApply As Button
    Friend WithEvents Column1 As DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents lblResults As Label
    Friend WithEvents btnSelectPoint As Button
End Class
