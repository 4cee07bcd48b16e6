<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmSectionalCalculationOptions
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
        Me.chkApplyCurvatureCorrection = New System.Windows.Forms.CheckBox()
        Me.cboCalculationMethod = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtFillFactor = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtCutFactor = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkApplyCurvatureCorrection)
        Me.GroupBox1.Controls.Add(Me.cboCalculationMethod)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.txtFillFactor)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtCutFactor)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(279, 125)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Calculation"
        '
        'chkApplyCurvatureCorrection
        '
        Me.chkApplyCurvatureCorrection.AutoSize = True
        Me.chkApplyCurvatureCorrection.Checked = True
        Me.chkApplyCurvatureCorrection.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkApplyCurvatureCorrection.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkApplyCurvatureCorrection.Location = New System.Drawing.Point(16, 93)
        Me.chkApplyCurvatureCorrection.Name = "chkApplyCurvatureCorrection"
        Me.chkApplyCurvatureCorrection.Size = New System.Drawing.Size(169, 19)
        Me.chkApplyCurvatureCorrection.TabIndex = 29
        Me.chkApplyCurvatureCorrection.Text = "Apply Curvature Correction"
        Me.chkApplyCurvatureCorrection.UseVisualStyleBackColor = True
        '
        'cboCalculationMethod
        '
        Me.cboCalculationMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCalculationMethod.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCalculationMethod.FormattingEnabled = True
        Me.cboCalculationMethod.Items.AddRange(New Object() {"Average-End-Area", "Prismoidal"})
        Me.cboCalculationMethod.Location = New System.Drawing.Point(86, 31)
        Me.cboCalculationMethod.Name = "cboCalculationMethod"
        Me.cboCalculationMethod.Size = New System.Drawing.Size(177, 23)
        Me.cboCalculationMethod.TabIndex = 28
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label17.Location = New System.Drawing.Point(16, 34)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(52, 15)
        Me.Label17.TabIndex = 27
        Me.Label17.Text = "Method:"
        '
        'txtFillFactor
        '
        Me.txtFillFactor.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.txtFillFactor.Location = New System.Drawing.Point(222, 60)
        Me.txtFillFactor.Name = "txtFillFactor"
        Me.txtFillFactor.Size = New System.Drawing.Size(41, 23)
        Me.txtFillFactor.TabIndex = 26
        Me.txtFillFactor.Text = "1"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.Label16.Location = New System.Drawing.Point(151, 63)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 15)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Fill Factor:"
        '
        'txtCutFactor
        '
        Me.txtCutFactor.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.txtCutFactor.Location = New System.Drawing.Point(86, 60)
        Me.txtCutFactor.Name = "txtCutFactor"
        Me.txtCutFactor.Size = New System.Drawing.Size(41, 23)
        Me.txtCutFactor.TabIndex = 24
        Me.txtCutFactor.Text = "1"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.Label15.Location = New System.Drawing.Point(15, 63)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(64, 15)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "Cut Factor:"
        '
        'btnApply
        '
        Me.btnApply.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnApply.Location = New System.Drawing.Point(162, 136)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(127, 33)
        Me.btnApply.TabIndex = 2
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'AJEBfrmSectionalCalculationOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(299, 178)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmSectionalCalculationOptions"
        Me.Text = "Sectional Calculation Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkApplyCurvatureCorrection As CheckBox
    Public WithEvents cboCalculationMethod As ComboBox
    Public WithEvents Label17 As Label
    Public WithEvents txtFillFactor As TextBox
    Public WithEvents Label16 As Label
    Public WithEvents txtCutFactor As TextBox
    Public WithEvents Label15 As Label
    Public WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnApply As Button
End Class
