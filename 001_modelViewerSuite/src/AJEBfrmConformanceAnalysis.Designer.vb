<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmConformanceAnalysis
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
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtStdDeviation = New System.Windows.Forms.TextBox()
        Me.txtAverage = New System.Windows.Forms.TextBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkApplyFullRow = New System.Windows.Forms.CheckBox()
        Me.cboColumnsNames = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.picAnalysis2 = New System.Windows.Forms.PictureBox()
        Me.picAnalysis1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.chkUseABS = New System.Windows.Forms.CheckBox()
        Me.btnComputeRanges = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.txtValueIncrement = New System.Windows.Forms.TextBox()
        Me.rdoNumberOfRanges = New System.Windows.Forms.RadioButton()
        Me.txtNumberOfRanges = New System.Windows.Forms.TextBox()
        Me.rdoValueIncrement = New System.Windows.Forms.RadioButton()
        Me.txtRangeMax = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtRangeMin = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.dgvAnalysis = New System.Windows.Forms.DataGridView()
        Me.Min = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Max = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Colour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnEditColourSchemes = New System.Windows.Forms.Button()
        Me.cboColourScheme = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.picAnalysis2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAnalysis1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.dgvAnalysis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.GroupBox1)
        Me.GroupBox8.Controls.Add(Me.chkApplyFullRow)
        Me.GroupBox8.Controls.Add(Me.cboColumnsNames)
        Me.GroupBox8.Controls.Add(Me.Label1)
        Me.GroupBox8.Controls.Add(Me.picAnalysis2)
        Me.GroupBox8.Controls.Add(Me.picAnalysis1)
        Me.GroupBox8.Controls.Add(Me.GroupBox9)
        Me.GroupBox8.Controls.Add(Me.dgvAnalysis)
        Me.GroupBox8.Controls.Add(Me.btnEditColourSchemes)
        Me.GroupBox8.Controls.Add(Me.cboColourScheme)
        Me.GroupBox8.Controls.Add(Me.Label6)
        Me.GroupBox8.Location = New System.Drawing.Point(10, 1)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(780, 444)
        Me.GroupBox8.TabIndex = 1
        Me.GroupBox8.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtStdDeviation)
        Me.GroupBox1.Controls.Add(Me.txtAverage)
        Me.GroupBox1.Controls.Add(Me.txtTotal)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 323)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(369, 110)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        '
        'txtStdDeviation
        '
        Me.txtStdDeviation.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStdDeviation.Location = New System.Drawing.Point(115, 76)
        Me.txtStdDeviation.Name = "txtStdDeviation"
        Me.txtStdDeviation.ReadOnly = True
        Me.txtStdDeviation.Size = New System.Drawing.Size(126, 23)
        Me.txtStdDeviation.TabIndex = 6
        Me.txtStdDeviation.Text = "0"
        '
        'txtAverage
        '
        Me.txtAverage.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAverage.Location = New System.Drawing.Point(115, 47)
        Me.txtAverage.Name = "txtAverage"
        Me.txtAverage.ReadOnly = True
        Me.txtAverage.Size = New System.Drawing.Size(126, 23)
        Me.txtAverage.TabIndex = 5
        Me.txtAverage.Text = "0"
        '
        'txtTotal
        '
        Me.txtTotal.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotal.Location = New System.Drawing.Point(115, 18)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.ReadOnly = True
        Me.txtTotal.Size = New System.Drawing.Size(126, 23)
        Me.txtTotal.TabIndex = 4
        Me.txtTotal.Text = "0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(18, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Std. Deviation:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(18, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Average:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Total:"
        '
        'chkApplyFullRow
        '
        Me.chkApplyFullRow.AutoSize = True
        Me.chkApplyFullRow.Location = New System.Drawing.Point(103, 48)
        Me.chkApplyFullRow.Name = "chkApplyFullRow"
        Me.chkApplyFullRow.Size = New System.Drawing.Size(105, 19)
        Me.chkApplyFullRow.TabIndex = 22
        Me.chkApplyFullRow.Text = "Apply Full Row"
        Me.chkApplyFullRow.UseVisualStyleBackColor = True
        '
        'cboColumnsNames
        '
        Me.cboColumnsNames.FormattingEnabled = True
        Me.cboColumnsNames.Location = New System.Drawing.Point(103, 19)
        Me.cboColumnsNames.Name = "cboColumnsNames"
        Me.cboColumnsNames.Size = New System.Drawing.Size(244, 23)
        Me.cboColumnsNames.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 15)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Column Name:"
        '
        'picAnalysis2
        '
        Me.picAnalysis2.Location = New System.Drawing.Point(677, 45)
        Me.picAnalysis2.Name = "picAnalysis2"
        Me.picAnalysis2.Size = New System.Drawing.Size(27, 313)
        Me.picAnalysis2.TabIndex = 19
        Me.picAnalysis2.TabStop = False
        Me.picAnalysis2.Visible = False
        '
        'picAnalysis1
        '
        Me.picAnalysis1.Location = New System.Drawing.Point(633, 45)
        Me.picAnalysis1.Name = "picAnalysis1"
        Me.picAnalysis1.Size = New System.Drawing.Size(27, 313)
        Me.picAnalysis1.TabIndex = 18
        Me.picAnalysis1.TabStop = False
        Me.picAnalysis1.Visible = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.chkUseABS)
        Me.GroupBox9.Controls.Add(Me.btnComputeRanges)
        Me.GroupBox9.Controls.Add(Me.GroupBox10)
        Me.GroupBox9.Controls.Add(Me.txtRangeMax)
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Controls.Add(Me.txtRangeMin)
        Me.GroupBox9.Controls.Add(Me.Label15)
        Me.GroupBox9.Location = New System.Drawing.Point(9, 102)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(369, 219)
        Me.GroupBox9.TabIndex = 16
        Me.GroupBox9.TabStop = False
        '
        'chkUseABS
        '
        Me.chkUseABS.AutoSize = True
        Me.chkUseABS.Location = New System.Drawing.Point(197, 47)
        Me.chkUseABS.Name = "chkUseABS"
        Me.chkUseABS.Size = New System.Drawing.Size(129, 19)
        Me.chkUseABS.TabIndex = 23
        Me.chkUseABS.Text = "Use absolute values"
        Me.chkUseABS.UseVisualStyleBackColor = True
        '
        'btnComputeRanges
        '
        Me.btnComputeRanges.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnComputeRanges.Location = New System.Drawing.Point(9, 158)
        Me.btnComputeRanges.Name = "btnComputeRanges"
        Me.btnComputeRanges.Size = New System.Drawing.Size(170, 50)
        Me.btnComputeRanges.TabIndex = 5
        Me.btnComputeRanges.Text = "Compute Ranges"
        Me.btnComputeRanges.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.txtValueIncrement)
        Me.GroupBox10.Controls.Add(Me.rdoNumberOfRanges)
        Me.GroupBox10.Controls.Add(Me.txtNumberOfRanges)
        Me.GroupBox10.Controls.Add(Me.rdoValueIncrement)
        Me.GroupBox10.Location = New System.Drawing.Point(9, 74)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(342, 78)
        Me.GroupBox10.TabIndex = 4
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
        'txtRangeMax
        '
        Me.txtRangeMax.Location = New System.Drawing.Point(94, 45)
        Me.txtRangeMax.Name = "txtRangeMax"
        Me.txtRangeMax.Size = New System.Drawing.Size(69, 23)
        Me.txtRangeMax.TabIndex = 3
        Me.txtRangeMax.Text = "0"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 48)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(69, 15)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "Range Max."
        '
        'txtRangeMin
        '
        Me.txtRangeMin.Location = New System.Drawing.Point(94, 16)
        Me.txtRangeMin.Name = "txtRangeMin"
        Me.txtRangeMin.Size = New System.Drawing.Size(69, 23)
        Me.txtRangeMin.TabIndex = 1
        Me.txtRangeMin.Text = "0"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(67, 15)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Range Min."
        '
        'dgvAnalysis
        '
        Me.dgvAnalysis.AllowUserToAddRows = False
        Me.dgvAnalysis.AllowUserToDeleteRows = False
        Me.dgvAnalysis.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAnalysis.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Min, Me.Max, Me.Colour})
        Me.dgvAnalysis.Location = New System.Drawing.Point(397, 19)
        Me.dgvAnalysis.MultiSelect = False
        Me.dgvAnalysis.Name = "dgvAnalysis"
        Me.dgvAnalysis.Size = New System.Drawing.Size(368, 405)
        Me.dgvAnalysis.TabIndex = 15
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
        'btnEditColourSchemes
        '
        Me.btnEditColourSchemes.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditColourSchemes.Location = New System.Drawing.Point(353, 73)
        Me.btnEditColourSchemes.Name = "btnEditColourSchemes"
        Me.btnEditColourSchemes.Size = New System.Drawing.Size(25, 25)
        Me.btnEditColourSchemes.TabIndex = 14
        Me.btnEditColourSchemes.UseVisualStyleBackColor = True
        '
        'cboColourScheme
        '
        Me.cboColourScheme.FormattingEnabled = True
        Me.cboColourScheme.Location = New System.Drawing.Point(103, 73)
        Me.cboColourScheme.Name = "cboColourScheme"
        Me.cboColourScheme.Size = New System.Drawing.Size(244, 23)
        Me.cboColourScheme.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Colour Scheme:"
        '
        'btnApply
        '
        Me.btnApply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApply.Location = New System.Drawing.Point(10, 451)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(170, 36)
        Me.btnApply.TabIndex = 22
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'AJEBfrmConformanceAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(798, 494)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.GroupBox8)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmConformanceAnalysis"
        Me.Text = "Analysis Setup"
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picAnalysis2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAnalysis1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.dgvAnalysis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents picAnalysis2 As System.Windows.Forms.PictureBox
    Friend WithEvents picAnalysis1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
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
    Friend WithEvents dgvAnalysis As System.Windows.Forms.DataGridView
    Friend WithEvents Min As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Max As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Colour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnEditColourSchemes As System.Windows.Forms.Button
    Friend WithEvents cboColourScheme As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Public WithEvents cboColumnsNames As ComboBox
    Public WithEvents chkApplyFullRow As CheckBox
    Public WithEvents chkUseABS As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtStdDeviation As TextBox
    Friend WithEvents txtAverage As TextBox
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
End Class
