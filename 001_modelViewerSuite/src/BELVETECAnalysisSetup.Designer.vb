<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BELVETECAnalysisSetup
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkUseABS = New System.Windows.Forms.CheckBox()
        Me.btnComputeRanges = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.txtValueIncrement = New System.Windows.Forms.TextBox()
        Me.rdoNumberOfRanges = New System.Windows.Forms.RadioButton()
        Me.txtNumberOfRanges = New System.Windows.Forms.TextBox()
        Me.rdoValueIncrement = New System.Windows.Forms.RadioButton()
        Me.btnEditColourSchemes = New System.Windows.Forms.Button()
        Me.txtRangeMax = New System.Windows.Forms.TextBox()
        Me.cboColourScheme = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtRangeMin = New System.Windows.Forms.TextBox()
        Me.picAnalysis2 = New System.Windows.Forms.PictureBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.picAnalysis1 = New System.Windows.Forms.PictureBox()
        Me.dgvAnalysis = New System.Windows.Forms.DataGridView()
        Me.Min = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Max = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Colour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.picAnalysis2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAnalysis1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAnalysis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkUseABS)
        Me.GroupBox1.Controls.Add(Me.btnComputeRanges)
        Me.GroupBox1.Controls.Add(Me.GroupBox10)
        Me.GroupBox1.Controls.Add(Me.btnEditColourSchemes)
        Me.GroupBox1.Controls.Add(Me.txtRangeMax)
        Me.GroupBox1.Controls.Add(Me.cboColourScheme)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtRangeMin)
        Me.GroupBox1.Controls.Add(Me.picAnalysis2)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.picAnalysis1)
        Me.GroupBox1.Controls.Add(Me.dgvAnalysis)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(399, 440)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'chkUseABS
        '
        Me.chkUseABS.AutoSize = True
        Me.chkUseABS.Checked = True
        Me.chkUseABS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseABS.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseABS.Location = New System.Drawing.Point(238, 84)
        Me.chkUseABS.Name = "chkUseABS"
        Me.chkUseABS.Size = New System.Drawing.Size(128, 19)
        Me.chkUseABS.TabIndex = 26
        Me.chkUseABS.Text = "Use Absolute Value"
        Me.chkUseABS.UseVisualStyleBackColor = True
        '
        'btnComputeRanges
        '
        Me.btnComputeRanges.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnComputeRanges.Location = New System.Drawing.Point(22, 193)
        Me.btnComputeRanges.Name = "btnComputeRanges"
        Me.btnComputeRanges.Size = New System.Drawing.Size(170, 50)
        Me.btnComputeRanges.TabIndex = 11
        Me.btnComputeRanges.Text = "Compute Ranges"
        Me.btnComputeRanges.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.txtValueIncrement)
        Me.GroupBox10.Controls.Add(Me.rdoNumberOfRanges)
        Me.GroupBox10.Controls.Add(Me.txtNumberOfRanges)
        Me.GroupBox10.Controls.Add(Me.rdoValueIncrement)
        Me.GroupBox10.Location = New System.Drawing.Point(22, 109)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(342, 78)
        Me.GroupBox10.TabIndex = 10
        Me.GroupBox10.TabStop = False
        '
        'txtValueIncrement
        '
        Me.txtValueIncrement.Location = New System.Drawing.Point(188, 44)
        Me.txtValueIncrement.Name = "txtValueIncrement"
        Me.txtValueIncrement.Size = New System.Drawing.Size(69, 23)
        Me.txtValueIncrement.TabIndex = 7
        Me.txtValueIncrement.Text = "1"
        '
        'rdoNumberOfRanges
        '
        Me.rdoNumberOfRanges.AutoSize = True
        Me.rdoNumberOfRanges.Checked = True
        Me.rdoNumberOfRanges.Location = New System.Drawing.Point(12, 20)
        Me.rdoNumberOfRanges.Name = "rdoNumberOfRanges"
        Me.rdoNumberOfRanges.Size = New System.Drawing.Size(121, 19)
        Me.rdoNumberOfRanges.TabIndex = 4
        Me.rdoNumberOfRanges.TabStop = True
        Me.rdoNumberOfRanges.Text = "Number of ranges"
        Me.rdoNumberOfRanges.UseVisualStyleBackColor = True
        '
        'txtNumberOfRanges
        '
        Me.txtNumberOfRanges.Location = New System.Drawing.Point(188, 19)
        Me.txtNumberOfRanges.Name = "txtNumberOfRanges"
        Me.txtNumberOfRanges.Size = New System.Drawing.Size(69, 23)
        Me.txtNumberOfRanges.TabIndex = 6
        Me.txtNumberOfRanges.Text = "8"
        '
        'rdoValueIncrement
        '
        Me.rdoValueIncrement.AutoSize = True
        Me.rdoValueIncrement.Location = New System.Drawing.Point(12, 45)
        Me.rdoValueIncrement.Name = "rdoValueIncrement"
        Me.rdoValueIncrement.Size = New System.Drawing.Size(110, 19)
        Me.rdoValueIncrement.TabIndex = 5
        Me.rdoValueIncrement.Text = "Value increment"
        Me.rdoValueIncrement.UseVisualStyleBackColor = True
        '
        'btnEditColourSchemes
        '
        Me.btnEditColourSchemes.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditColourSchemes.Location = New System.Drawing.Point(357, 22)
        Me.btnEditColourSchemes.Name = "btnEditColourSchemes"
        Me.btnEditColourSchemes.Size = New System.Drawing.Size(25, 25)
        Me.btnEditColourSchemes.TabIndex = 25
        Me.btnEditColourSchemes.UseVisualStyleBackColor = True
        '
        'txtRangeMax
        '
        Me.txtRangeMax.Location = New System.Drawing.Point(107, 80)
        Me.txtRangeMax.Name = "txtRangeMax"
        Me.txtRangeMax.Size = New System.Drawing.Size(69, 23)
        Me.txtRangeMax.TabIndex = 9
        Me.txtRangeMax.Text = "0"
        '
        'cboColourScheme
        '
        Me.cboColourScheme.FormattingEnabled = True
        Me.cboColourScheme.Location = New System.Drawing.Point(107, 22)
        Me.cboColourScheme.Name = "cboColourScheme"
        Me.cboColourScheme.Size = New System.Drawing.Size(244, 23)
        Me.cboColourScheme.TabIndex = 24
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(19, 83)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(69, 15)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "Range Max."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 15)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "Colour Scheme:"
        '
        'txtRangeMin
        '
        Me.txtRangeMin.Location = New System.Drawing.Point(107, 51)
        Me.txtRangeMin.Name = "txtRangeMin"
        Me.txtRangeMin.Size = New System.Drawing.Size(69, 23)
        Me.txtRangeMin.TabIndex = 7
        Me.txtRangeMin.Text = "0"
        '
        'picAnalysis2
        '
        Me.picAnalysis2.Location = New System.Drawing.Point(49, 450)
        Me.picAnalysis2.Name = "picAnalysis2"
        Me.picAnalysis2.Size = New System.Drawing.Size(27, 313)
        Me.picAnalysis2.TabIndex = 22
        Me.picAnalysis2.TabStop = False
        Me.picAnalysis2.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(19, 54)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(67, 15)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Range Min."
        '
        'picAnalysis1
        '
        Me.picAnalysis1.Location = New System.Drawing.Point(16, 450)
        Me.picAnalysis1.Name = "picAnalysis1"
        Me.picAnalysis1.Size = New System.Drawing.Size(27, 313)
        Me.picAnalysis1.TabIndex = 21
        Me.picAnalysis1.TabStop = False
        Me.picAnalysis1.Visible = False
        '
        'dgvAnalysis
        '
        Me.dgvAnalysis.AllowUserToAddRows = False
        Me.dgvAnalysis.AllowUserToDeleteRows = False
        Me.dgvAnalysis.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAnalysis.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Min, Me.Max, Me.Colour})
        Me.dgvAnalysis.Location = New System.Drawing.Point(16, 249)
        Me.dgvAnalysis.MultiSelect = False
        Me.dgvAnalysis.Name = "dgvAnalysis"
        Me.dgvAnalysis.Size = New System.Drawing.Size(368, 177)
        Me.dgvAnalysis.TabIndex = 20
        '
        'Min
        '
        Me.Min.HeaderText = "Min"
        Me.Min.Name = "Min"
        '
        'Max
        '
        Me.Max.HeaderText = "Max"
        Me.Max.Name = "Max"
        '
        'Colour
        '
        Me.Colour.HeaderText = "Colour"
        Me.Colour.Name = "Colour"
        '
        'btnApply
        '
        Me.btnApply.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnApply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApply.Location = New System.Drawing.Point(9, 449)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(170, 36)
        Me.btnApply.TabIndex = 23
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'BELVETECAnalysisSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(418, 489)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BELVETECAnalysisSetup"
        Me.Text = "Analysis Setup"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.picAnalysis2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAnalysis1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAnalysis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents picAnalysis2 As System.Windows.Forms.PictureBox
    Friend WithEvents picAnalysis1 As System.Windows.Forms.PictureBox
    Friend WithEvents dgvAnalysis As System.Windows.Forms.DataGridView
    Friend WithEvents Min As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Max As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Colour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnEditColourSchemes As System.Windows.Forms.Button
    Friend WithEvents cboColourScheme As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnComputeRanges As System.Windows.Forms.Button
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents txtValueIncrement As System.Windows.Forms.TextBox
    Friend WithEvents rdoNumberOfRanges As System.Windows.Forms.RadioButton
    Friend WithEvents txtNumberOfRanges As System.Windows.Forms.TextBox
    Friend WithEvents rdoValueIncrement As System.Windows.Forms.RadioButton
    Friend WithEvents txtRangeMax As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtRangeMin As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents chkUseABS As System.Windows.Forms.CheckBox
End Class
