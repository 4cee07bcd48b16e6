<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfmVisQuickCodeSetup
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
        Me.txtCode7 = New System.Windows.Forms.TextBox()
        Me.lblCode7 = New System.Windows.Forms.Label()
        Me.txtCode6 = New System.Windows.Forms.TextBox()
        Me.lblCode6 = New System.Windows.Forms.Label()
        Me.txtCode5 = New System.Windows.Forms.TextBox()
        Me.lblCode5 = New System.Windows.Forms.Label()
        Me.txtCode4 = New System.Windows.Forms.TextBox()
        Me.lblCode4 = New System.Windows.Forms.Label()
        Me.txtCode3 = New System.Windows.Forms.TextBox()
        Me.lblCode3 = New System.Windows.Forms.Label()
        Me.txtCode2 = New System.Windows.Forms.TextBox()
        Me.lblCode2 = New System.Windows.Forms.Label()
        Me.txtCode1 = New System.Windows.Forms.TextBox()
        Me.lblCode1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdoRural = New System.Windows.Forms.RadioButton()
        Me.rdoUrban = New System.Windows.Forms.RadioButton()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtCode7)
        Me.GroupBox3.Controls.Add(Me.lblCode7)
        Me.GroupBox3.Controls.Add(Me.txtCode6)
        Me.GroupBox3.Controls.Add(Me.lblCode6)
        Me.GroupBox3.Controls.Add(Me.txtCode5)
        Me.GroupBox3.Controls.Add(Me.lblCode5)
        Me.GroupBox3.Controls.Add(Me.txtCode4)
        Me.GroupBox3.Controls.Add(Me.lblCode4)
        Me.GroupBox3.Controls.Add(Me.txtCode3)
        Me.GroupBox3.Controls.Add(Me.lblCode3)
        Me.GroupBox3.Controls.Add(Me.txtCode2)
        Me.GroupBox3.Controls.Add(Me.lblCode2)
        Me.GroupBox3.Controls.Add(Me.txtCode1)
        Me.GroupBox3.Controls.Add(Me.lblCode1)
        Me.GroupBox3.Location = New System.Drawing.Point(6, -2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(183, 228)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        '
        'txtCode7
        '
        Me.txtCode7.Location = New System.Drawing.Point(121, 190)
        Me.txtCode7.Name = "txtCode7"
        Me.txtCode7.Size = New System.Drawing.Size(46, 23)
        Me.txtCode7.TabIndex = 18
        Me.txtCode7.Text = "BAT"
        Me.txtCode7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCode7
        '
        Me.lblCode7.Location = New System.Drawing.Point(6, 193)
        Me.lblCode7.Name = "lblCode7"
        Me.lblCode7.Size = New System.Drawing.Size(109, 23)
        Me.lblCode7.TabIndex = 17
        Me.lblCode7.Text = "Batter:"
        '
        'txtCode6
        '
        Me.txtCode6.Location = New System.Drawing.Point(121, 161)
        Me.txtCode6.Name = "txtCode6"
        Me.txtCode6.Size = New System.Drawing.Size(46, 23)
        Me.txtCode6.TabIndex = 16
        Me.txtCode6.Text = "FPO"
        Me.txtCode6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCode6
        '
        Me.lblCode6.Location = New System.Drawing.Point(6, 164)
        Me.lblCode6.Name = "lblCode6"
        Me.lblCode6.Size = New System.Drawing.Size(109, 23)
        Me.lblCode6.TabIndex = 15
        Me.lblCode6.Text = "Outside footpath:"
        '
        'txtCode5
        '
        Me.txtCode5.Location = New System.Drawing.Point(121, 132)
        Me.txtCode5.Name = "txtCode5"
        Me.txtCode5.Size = New System.Drawing.Size(46, 23)
        Me.txtCode5.TabIndex = 14
        Me.txtCode5.Text = "FPI"
        Me.txtCode5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCode5
        '
        Me.lblCode5.Location = New System.Drawing.Point(6, 135)
        Me.lblCode5.Name = "lblCode5"
        Me.lblCode5.Size = New System.Drawing.Size(109, 23)
        Me.lblCode5.TabIndex = 13
        Me.lblCode5.Text = "Inside footpath:"
        '
        'txtCode4
        '
        Me.txtCode4.Location = New System.Drawing.Point(121, 103)
        Me.txtCode4.Name = "txtCode4"
        Me.txtCode4.Size = New System.Drawing.Size(46, 23)
        Me.txtCode4.TabIndex = 12
        Me.txtCode4.Text = "BK"
        Me.txtCode4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCode4
        '
        Me.lblCode4.Location = New System.Drawing.Point(6, 106)
        Me.lblCode4.Name = "lblCode4"
        Me.lblCode4.Size = New System.Drawing.Size(109, 23)
        Me.lblCode4.TabIndex = 11
        Me.lblCode4.Text = "Back of kerb:"
        '
        'txtCode3
        '
        Me.txtCode3.Location = New System.Drawing.Point(121, 74)
        Me.txtCode3.Name = "txtCode3"
        Me.txtCode3.Size = New System.Drawing.Size(46, 23)
        Me.txtCode3.TabIndex = 10
        Me.txtCode3.Text = "TK"
        Me.txtCode3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCode3
        '
        Me.lblCode3.Location = New System.Drawing.Point(6, 77)
        Me.lblCode3.Name = "lblCode3"
        Me.lblCode3.Size = New System.Drawing.Size(109, 23)
        Me.lblCode3.TabIndex = 9
        Me.lblCode3.Text = "Top of kerb:"
        '
        'txtCode2
        '
        Me.txtCode2.Location = New System.Drawing.Point(121, 45)
        Me.txtCode2.Name = "txtCode2"
        Me.txtCode2.Size = New System.Drawing.Size(46, 23)
        Me.txtCode2.TabIndex = 8
        Me.txtCode2.Text = "INV"
        Me.txtCode2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCode2
        '
        Me.lblCode2.Location = New System.Drawing.Point(6, 48)
        Me.lblCode2.Name = "lblCode2"
        Me.lblCode2.Size = New System.Drawing.Size(109, 23)
        Me.lblCode2.TabIndex = 7
        Me.lblCode2.Text = "Invert of kerb:"
        '
        'txtCode1
        '
        Me.txtCode1.Location = New System.Drawing.Point(121, 16)
        Me.txtCode1.Name = "txtCode1"
        Me.txtCode1.Size = New System.Drawing.Size(46, 23)
        Me.txtCode1.TabIndex = 6
        Me.txtCode1.Text = "EB"
        Me.txtCode1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCode1
        '
        Me.lblCode1.Location = New System.Drawing.Point(6, 19)
        Me.lblCode1.Name = "lblCode1"
        Me.lblCode1.Size = New System.Drawing.Size(109, 23)
        Me.lblCode1.TabIndex = 5
        Me.lblCode1.Text = "Edge of bitumen:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(3, 232)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(186, 35)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Apply"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoRural)
        Me.GroupBox1.Controls.Add(Me.rdoUrban)
        Me.GroupBox1.Location = New System.Drawing.Point(280, 63)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(183, 54)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'rdoRural
        '
        Me.rdoRural.AutoSize = True
        Me.rdoRural.Location = New System.Drawing.Point(89, 22)
        Me.rdoRural.Name = "rdoRural"
        Me.rdoRural.Size = New System.Drawing.Size(52, 19)
        Me.rdoRural.TabIndex = 10
        Me.rdoRural.Text = "Rural"
        Me.rdoRural.UseVisualStyleBackColor = True
        '
        'rdoUrban
        '
        Me.rdoUrban.AutoSize = True
        Me.rdoUrban.Checked = True
        Me.rdoUrban.Location = New System.Drawing.Point(9, 22)
        Me.rdoUrban.Name = "rdoUrban"
        Me.rdoUrban.Size = New System.Drawing.Size(57, 19)
        Me.rdoUrban.TabIndex = 9
        Me.rdoUrban.TabStop = True
        Me.rdoUrban.Text = "Urban"
        Me.rdoUrban.UseVisualStyleBackColor = True
        '
        'AJEBfmVisQuickCodeSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(195, 271)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfmVisQuickCodeSetup"
        Me.Text = "Code Assignment"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCode7 As System.Windows.Forms.TextBox
    Friend WithEvents lblCode7 As System.Windows.Forms.Label
    Friend WithEvents txtCode6 As System.Windows.Forms.TextBox
    Friend WithEvents lblCode6 As System.Windows.Forms.Label
    Friend WithEvents txtCode5 As System.Windows.Forms.TextBox
    Friend WithEvents lblCode5 As System.Windows.Forms.Label
    Friend WithEvents txtCode4 As System.Windows.Forms.TextBox
    Friend WithEvents lblCode4 As System.Windows.Forms.Label
    Friend WithEvents txtCode3 As System.Windows.Forms.TextBox
    Friend WithEvents lblCode3 As System.Windows.Forms.Label
    Friend WithEvents txtCode2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCode2 As System.Windows.Forms.Label
    Friend WithEvents txtCode1 As System.Windows.Forms.TextBox
    Friend WithEvents lblCode1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoRural As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUrban As System.Windows.Forms.RadioButton
End Class
