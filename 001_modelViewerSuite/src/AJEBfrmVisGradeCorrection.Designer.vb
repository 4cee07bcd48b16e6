<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisGradeCorrection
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
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtDCorrect4 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDGrade4 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDCorrect3 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtDGrade3 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtDCorrect2 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtDGrade2 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtDCorrect1 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtDGrade1 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtUCorrect4 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtUGrade4 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtUCorrect3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtUGrade3 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtUCorrect2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUGrade2 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUCorrect1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtUGrade1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkUseGradeCorrection = New System.Windows.Forms.CheckBox()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox2)
        Me.GroupBox3.Controls.Add(Me.GroupBox1)
        Me.GroupBox3.Controls.Add(Me.chkUseGradeCorrection)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(288, 368)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Grade Correction"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtDCorrect4)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtDGrade4)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtDCorrect3)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.txtDGrade3)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txtDCorrect2)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.txtDGrade2)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txtDCorrect1)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txtDGrade1)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 205)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(271, 152)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Downgrade"
        '
        'txtDCorrect4
        '
        Me.txtDCorrect4.Location = New System.Drawing.Point(211, 113)
        Me.txtDCorrect4.Name = "txtDCorrect4"
        Me.txtDCorrect4.Size = New System.Drawing.Size(40, 23)
        Me.txtDCorrect4.TabIndex = 15
        Me.txtDCorrect4.Text = "4"
        Me.txtDCorrect4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(139, 116)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 15)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "Correction:"
        '
        'txtDGrade4
        '
        Me.txtDGrade4.Location = New System.Drawing.Point(84, 113)
        Me.txtDGrade4.Name = "txtDGrade4"
        Me.txtDGrade4.Size = New System.Drawing.Size(40, 23)
        Me.txtDGrade4.TabIndex = 13
        Me.txtDGrade4.Text = "-8"
        Me.txtDGrade4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(21, 116)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 15)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Grade 4:"
        '
        'txtDCorrect3
        '
        Me.txtDCorrect3.Location = New System.Drawing.Point(211, 84)
        Me.txtDCorrect3.Name = "txtDCorrect3"
        Me.txtDCorrect3.Size = New System.Drawing.Size(40, 23)
        Me.txtDCorrect3.TabIndex = 11
        Me.txtDCorrect3.Text = "3"
        Me.txtDCorrect3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(139, 87)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(66, 15)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Correction:"
        '
        'txtDGrade3
        '
        Me.txtDGrade3.Location = New System.Drawing.Point(84, 84)
        Me.txtDGrade3.Name = "txtDGrade3"
        Me.txtDGrade3.Size = New System.Drawing.Size(40, 23)
        Me.txtDGrade3.TabIndex = 9
        Me.txtDGrade3.Text = "-6"
        Me.txtDGrade3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(21, 87)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 15)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Grade 3:"
        '
        'txtDCorrect2
        '
        Me.txtDCorrect2.Location = New System.Drawing.Point(211, 54)
        Me.txtDCorrect2.Name = "txtDCorrect2"
        Me.txtDCorrect2.Size = New System.Drawing.Size(40, 23)
        Me.txtDCorrect2.TabIndex = 7
        Me.txtDCorrect2.Text = "2"
        Me.txtDCorrect2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(139, 57)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(66, 15)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Correction:"
        '
        'txtDGrade2
        '
        Me.txtDGrade2.Location = New System.Drawing.Point(84, 54)
        Me.txtDGrade2.Name = "txtDGrade2"
        Me.txtDGrade2.Size = New System.Drawing.Size(40, 23)
        Me.txtDGrade2.TabIndex = 5
        Me.txtDGrade2.Text = "-4"
        Me.txtDGrade2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(21, 57)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(50, 15)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Grade 2:"
        '
        'txtDCorrect1
        '
        Me.txtDCorrect1.Location = New System.Drawing.Point(211, 25)
        Me.txtDCorrect1.Name = "txtDCorrect1"
        Me.txtDCorrect1.Size = New System.Drawing.Size(40, 23)
        Me.txtDCorrect1.TabIndex = 3
        Me.txtDCorrect1.Text = "0"
        Me.txtDCorrect1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(139, 28)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(66, 15)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Correction:"
        '
        'txtDGrade1
        '
        Me.txtDGrade1.Location = New System.Drawing.Point(84, 25)
        Me.txtDGrade1.Name = "txtDGrade1"
        Me.txtDGrade1.Size = New System.Drawing.Size(40, 23)
        Me.txtDGrade1.TabIndex = 1
        Me.txtDGrade1.Text = "-2"
        Me.txtDGrade1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(21, 28)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(50, 15)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Grade 1:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtUCorrect4)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtUGrade4)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtUCorrect3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtUGrade3)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtUCorrect2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtUGrade2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtUCorrect1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtUGrade1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(271, 152)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Upgrade"
        '
        'txtUCorrect4
        '
        Me.txtUCorrect4.Location = New System.Drawing.Point(211, 113)
        Me.txtUCorrect4.Name = "txtUCorrect4"
        Me.txtUCorrect4.Size = New System.Drawing.Size(40, 23)
        Me.txtUCorrect4.TabIndex = 15
        Me.txtUCorrect4.Text = "-3"
        Me.txtUCorrect4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(139, 116)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 15)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Correction:"
        '
        'txtUGrade4
        '
        Me.txtUGrade4.Location = New System.Drawing.Point(84, 113)
        Me.txtUGrade4.Name = "txtUGrade4"
        Me.txtUGrade4.Size = New System.Drawing.Size(40, 23)
        Me.txtUGrade4.TabIndex = 13
        Me.txtUGrade4.Text = "8"
        Me.txtUGrade4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(21, 116)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 15)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Grade 4:"
        '
        'txtUCorrect3
        '
        Me.txtUCorrect3.Location = New System.Drawing.Point(211, 84)
        Me.txtUCorrect3.Name = "txtUCorrect3"
        Me.txtUCorrect3.Size = New System.Drawing.Size(40, 23)
        Me.txtUCorrect3.TabIndex = 11
        Me.txtUCorrect3.Text = "-2"
        Me.txtUCorrect3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(139, 87)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 15)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Correction:"
        '
        'txtUGrade3
        '
        Me.txtUGrade3.Location = New System.Drawing.Point(84, 84)
        Me.txtUGrade3.Name = "txtUGrade3"
        Me.txtUGrade3.Size = New System.Drawing.Size(40, 23)
        Me.txtUGrade3.TabIndex = 9
        Me.txtUGrade3.Text = "6"
        Me.txtUGrade3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(21, 87)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 15)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Grade 3:"
        '
        'txtUCorrect2
        '
        Me.txtUCorrect2.Location = New System.Drawing.Point(211, 54)
        Me.txtUCorrect2.Name = "txtUCorrect2"
        Me.txtUCorrect2.Size = New System.Drawing.Size(40, 23)
        Me.txtUCorrect2.TabIndex = 7
        Me.txtUCorrect2.Text = "-1"
        Me.txtUCorrect2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(139, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Correction:"
        '
        'txtUGrade2
        '
        Me.txtUGrade2.Location = New System.Drawing.Point(84, 54)
        Me.txtUGrade2.Name = "txtUGrade2"
        Me.txtUGrade2.Size = New System.Drawing.Size(40, 23)
        Me.txtUGrade2.TabIndex = 5
        Me.txtUGrade2.Text = "4"
        Me.txtUGrade2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(21, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 15)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Grade 2:"
        '
        'txtUCorrect1
        '
        Me.txtUCorrect1.Location = New System.Drawing.Point(211, 25)
        Me.txtUCorrect1.Name = "txtUCorrect1"
        Me.txtUCorrect1.Size = New System.Drawing.Size(40, 23)
        Me.txtUCorrect1.TabIndex = 3
        Me.txtUCorrect1.Text = "0"
        Me.txtUCorrect1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(139, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Correction:"
        '
        'txtUGrade1
        '
        Me.txtUGrade1.Location = New System.Drawing.Point(84, 25)
        Me.txtUGrade1.Name = "txtUGrade1"
        Me.txtUGrade1.Size = New System.Drawing.Size(40, 23)
        Me.txtUGrade1.TabIndex = 1
        Me.txtUGrade1.Text = "2"
        Me.txtUGrade1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Grade 1:"
        '
        'chkUseGradeCorrection
        '
        Me.chkUseGradeCorrection.AutoSize = True
        Me.chkUseGradeCorrection.Location = New System.Drawing.Point(6, 22)
        Me.chkUseGradeCorrection.Name = "chkUseGradeCorrection"
        Me.chkUseGradeCorrection.Size = New System.Drawing.Size(170, 19)
        Me.chkUseGradeCorrection.TabIndex = 0
        Me.chkUseGradeCorrection.Text = "Use Grade Correction Table"
        Me.chkUseGradeCorrection.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(12, 386)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(285, 35)
        Me.BtnSave.TabIndex = 19
        Me.BtnSave.Text = "OK"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'AJEBfrmVisGradeCorrection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(309, 427)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.GroupBox3)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisGradeCorrection"
        Me.Text = "Grade Correction Table"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseGradeCorrection As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDCorrect4 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDGrade4 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtDCorrect3 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtDGrade3 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtDCorrect2 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtDGrade2 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtDCorrect1 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtDGrade1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtUCorrect4 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtUGrade4 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtUCorrect3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtUGrade3 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtUCorrect2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUGrade2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUCorrect1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUGrade1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnSave As Button
End Class
