<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisLaneStyle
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
        Me.btnDeleteStyle = New System.Windows.Forms.Button()
        Me.btnAddStyle = New System.Windows.Forms.Button()
        Me.lstLaneStyles = New System.Windows.Forms.ListBox()
        Me.grpLaneDetails = New System.Windows.Forms.GroupBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtROffset5 = New System.Windows.Forms.TextBox()
        Me.txtFOffset5 = New System.Windows.Forms.TextBox()
        Me.cboR5 = New System.Windows.Forms.ComboBox()
        Me.cboF5 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtROffset4 = New System.Windows.Forms.TextBox()
        Me.txtFOffset4 = New System.Windows.Forms.TextBox()
        Me.cboR4 = New System.Windows.Forms.ComboBox()
        Me.cboF4 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtROffset3 = New System.Windows.Forms.TextBox()
        Me.txtFOffset3 = New System.Windows.Forms.TextBox()
        Me.cboR3 = New System.Windows.Forms.ComboBox()
        Me.cboF3 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtROffset2 = New System.Windows.Forms.TextBox()
        Me.txtFOffset2 = New System.Windows.Forms.TextBox()
        Me.cboR2 = New System.Windows.Forms.ComboBox()
        Me.cboF2 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtROffset1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFOffset1 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboR1 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboF1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rdoRes3 = New System.Windows.Forms.RadioButton()
        Me.rdoRes2 = New System.Windows.Forms.RadioButton()
        Me.rdoRes1 = New System.Windows.Forms.RadioButton()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.grpLaneDetails.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDeleteStyle)
        Me.GroupBox1.Controls.Add(Me.btnAddStyle)
        Me.GroupBox1.Controls.Add(Me.lstLaneStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(238, 313)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Lane Styles"
        '
        'btnDeleteStyle
        '
        Me.btnDeleteStyle.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDeleteStyle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteStyle.Location = New System.Drawing.Point(112, 276)
        Me.btnDeleteStyle.Name = "btnDeleteStyle"
        Me.btnDeleteStyle.Size = New System.Drawing.Size(115, 23)
        Me.btnDeleteStyle.TabIndex = 22
        Me.btnDeleteStyle.Text = "      Delete Style"
        Me.btnDeleteStyle.UseVisualStyleBackColor = True
        '
        'btnAddStyle
        '
        Me.btnAddStyle.Image = My.Resources.Resources.Add_16x16
        Me.btnAddStyle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddStyle.Location = New System.Drawing.Point(8, 276)
        Me.btnAddStyle.Name = "btnAddStyle"
        Me.btnAddStyle.Size = New System.Drawing.Size(98, 23)
        Me.btnAddStyle.TabIndex = 21
        Me.btnAddStyle.Text = "      Add Style"
        Me.btnAddStyle.UseVisualStyleBackColor = True
        '
        'lstLaneStyles
        '
        Me.lstLaneStyles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstLaneStyles.FormattingEnabled = True
        Me.lstLaneStyles.ItemHeight = 15
        Me.lstLaneStyles.Location = New System.Drawing.Point(6, 22)
        Me.lstLaneStyles.Name = "lstLaneStyles"
        Me.lstLaneStyles.Size = New System.Drawing.Size(221, 242)
        Me.lstLaneStyles.TabIndex = 0
        '
        'grpLaneDetails
        '
        Me.grpLaneDetails.Controls.Add(Me.txtName)
        Me.grpLaneDetails.Controls.Add(Me.Label10)
        Me.grpLaneDetails.Controls.Add(Me.GroupBox3)
        Me.grpLaneDetails.Enabled = False
        Me.grpLaneDetails.Location = New System.Drawing.Point(255, 7)
        Me.grpLaneDetails.Name = "grpLaneDetails"
        Me.grpLaneDetails.Size = New System.Drawing.Size(1047, 313)
        Me.grpLaneDetails.TabIndex = 1
        Me.grpLaneDetails.TabStop = False
        Me.grpLaneDetails.Text = "Lane Details"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(67, 27)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(308, 23)
        Me.txtName.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 30)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 15)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Name: "
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtROffset5)
        Me.GroupBox3.Controls.Add(Me.txtFOffset5)
        Me.GroupBox3.Controls.Add(Me.cboR5)
        Me.GroupBox3.Controls.Add(Me.cboF5)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.txtROffset4)
        Me.GroupBox3.Controls.Add(Me.txtFOffset4)
        Me.GroupBox3.Controls.Add(Me.cboR4)
        Me.GroupBox3.Controls.Add(Me.cboF4)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txtROffset3)
        Me.GroupBox3.Controls.Add(Me.txtFOffset3)
        Me.GroupBox3.Controls.Add(Me.cboR3)
        Me.GroupBox3.Controls.Add(Me.cboF3)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtROffset2)
        Me.GroupBox3.Controls.Add(Me.txtFOffset2)
        Me.GroupBox3.Controls.Add(Me.cboR2)
        Me.GroupBox3.Controls.Add(Me.cboF2)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txtROffset1)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.txtFOffset1)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.cboR1)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.cboF1)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(15, 64)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1014, 237)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Sight Distance Linemarking Assignment"
        '
        'txtROffset5
        '
        Me.txtROffset5.Location = New System.Drawing.Point(931, 202)
        Me.txtROffset5.Name = "txtROffset5"
        Me.txtROffset5.Size = New System.Drawing.Size(69, 23)
        Me.txtROffset5.TabIndex = 29
        Me.txtROffset5.Text = ".1"
        Me.txtROffset5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFOffset5
        '
        Me.txtFOffset5.Location = New System.Drawing.Point(557, 202)
        Me.txtFOffset5.Name = "txtFOffset5"
        Me.txtFOffset5.Size = New System.Drawing.Size(69, 23)
        Me.txtFOffset5.TabIndex = 28
        Me.txtFOffset5.Text = "-.1"
        Me.txtFOffset5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboR5
        '
        Me.cboR5.FormattingEnabled = True
        Me.cboR5.Location = New System.Drawing.Point(632, 202)
        Me.cboR5.Name = "cboR5"
        Me.cboR5.Size = New System.Drawing.Size(293, 23)
        Me.cboR5.TabIndex = 27
        '
        'cboF5
        '
        Me.cboF5.FormattingEnabled = True
        Me.cboF5.Location = New System.Drawing.Point(258, 202)
        Me.cboF5.Name = "cboF5"
        Me.cboF5.Size = New System.Drawing.Size(293, 23)
        Me.cboF5.TabIndex = 26
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(18, 203)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(144, 15)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "No sight distance applied:"
        '
        'txtROffset4
        '
        Me.txtROffset4.Location = New System.Drawing.Point(931, 173)
        Me.txtROffset4.Name = "txtROffset4"
        Me.txtROffset4.Size = New System.Drawing.Size(69, 23)
        Me.txtROffset4.TabIndex = 24
        Me.txtROffset4.Text = ".1"
        Me.txtROffset4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFOffset4
        '
        Me.txtFOffset4.Location = New System.Drawing.Point(557, 173)
        Me.txtFOffset4.Name = "txtFOffset4"
        Me.txtFOffset4.Size = New System.Drawing.Size(69, 23)
        Me.txtFOffset4.TabIndex = 23
        Me.txtFOffset4.Text = "-.1"
        Me.txtFOffset4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboR4
        '
        Me.cboR4.FormattingEnabled = True
        Me.cboR4.Location = New System.Drawing.Point(632, 173)
        Me.cboR4.Name = "cboR4"
        Me.cboR4.Size = New System.Drawing.Size(293, 23)
        Me.cboR4.TabIndex = 22
        '
        'cboF4
        '
        Me.cboF4.FormattingEnabled = True
        Me.cboF4.Location = New System.Drawing.Point(258, 173)
        Me.cboF4.Name = "cboF4"
        Me.cboF4.Size = New System.Drawing.Size(293, 23)
        Me.cboF4.TabIndex = 21
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(18, 174)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(150, 15)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Both directions obstructed:"
        '
        'txtROffset3
        '
        Me.txtROffset3.Location = New System.Drawing.Point(931, 144)
        Me.txtROffset3.Name = "txtROffset3"
        Me.txtROffset3.Size = New System.Drawing.Size(69, 23)
        Me.txtROffset3.TabIndex = 19
        Me.txtROffset3.Text = ".1"
        Me.txtROffset3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFOffset3
        '
        Me.txtFOffset3.Location = New System.Drawing.Point(557, 144)
        Me.txtFOffset3.Name = "txtFOffset3"
        Me.txtFOffset3.Size = New System.Drawing.Size(69, 23)
        Me.txtFOffset3.TabIndex = 18
        Me.txtFOffset3.Text = "-.1"
        Me.txtFOffset3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboR3
        '
        Me.cboR3.FormattingEnabled = True
        Me.cboR3.Location = New System.Drawing.Point(632, 144)
        Me.cboR3.Name = "cboR3"
        Me.cboR3.Size = New System.Drawing.Size(293, 23)
        Me.cboR3.TabIndex = 17
        '
        'cboF3
        '
        Me.cboF3.FormattingEnabled = True
        Me.cboF3.Location = New System.Drawing.Point(258, 144)
        Me.cboF3.Name = "cboF3"
        Me.cboF3.Size = New System.Drawing.Size(293, 23)
        Me.cboF3.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(18, 145)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(230, 15)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Forward unobstructed, reverse obstructed:"
        '
        'txtROffset2
        '
        Me.txtROffset2.Location = New System.Drawing.Point(931, 115)
        Me.txtROffset2.Name = "txtROffset2"
        Me.txtROffset2.Size = New System.Drawing.Size(69, 23)
        Me.txtROffset2.TabIndex = 14
        Me.txtROffset2.Text = ".1"
        Me.txtROffset2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFOffset2
        '
        Me.txtFOffset2.Location = New System.Drawing.Point(557, 115)
        Me.txtFOffset2.Name = "txtFOffset2"
        Me.txtFOffset2.Size = New System.Drawing.Size(69, 23)
        Me.txtFOffset2.TabIndex = 13
        Me.txtFOffset2.Text = "-.1"
        Me.txtFOffset2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboR2
        '
        Me.cboR2.FormattingEnabled = True
        Me.cboR2.Location = New System.Drawing.Point(632, 115)
        Me.cboR2.Name = "cboR2"
        Me.cboR2.Size = New System.Drawing.Size(293, 23)
        Me.cboR2.TabIndex = 12
        '
        'cboF2
        '
        Me.cboF2.FormattingEnabled = True
        Me.cboF2.Location = New System.Drawing.Point(258, 115)
        Me.cboF2.Name = "cboF2"
        Me.cboF2.Size = New System.Drawing.Size(293, 23)
        Me.cboF2.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(230, 15)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Forward obstructed, reverse unobstructed:"
        '
        'txtROffset1
        '
        Me.txtROffset1.Location = New System.Drawing.Point(931, 86)
        Me.txtROffset1.Name = "txtROffset1"
        Me.txtROffset1.Size = New System.Drawing.Size(69, 23)
        Me.txtROffset1.TabIndex = 9
        Me.txtROffset1.Text = ".1"
        Me.txtROffset1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label6.Location = New System.Drawing.Point(932, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 15)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Offset"
        '
        'txtFOffset1
        '
        Me.txtFOffset1.Location = New System.Drawing.Point(557, 86)
        Me.txtFOffset1.Name = "txtFOffset1"
        Me.txtFOffset1.Size = New System.Drawing.Size(69, 23)
        Me.txtFOffset1.TabIndex = 7
        Me.txtFOffset1.Text = "-.1"
        Me.txtFOffset1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label5.Location = New System.Drawing.Point(558, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 15)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Offset"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label4.Location = New System.Drawing.Point(629, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(190, 15)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Reverse direction linemarking style"
        '
        'cboR1
        '
        Me.cboR1.FormattingEnabled = True
        Me.cboR1.Location = New System.Drawing.Point(632, 86)
        Me.cboR1.Name = "cboR1"
        Me.cboR1.Size = New System.Drawing.Size(293, 23)
        Me.cboR1.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label3.Location = New System.Drawing.Point(255, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(193, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Forward direction linemarking style"
        '
        'cboF1
        '
        Me.cboF1.FormattingEnabled = True
        Me.cboF1.Location = New System.Drawing.Point(258, 86)
        Me.cboF1.Name = "cboF1"
        Me.cboF1.Size = New System.Drawing.Size(293, 23)
        Me.cboF1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(164, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Both directions unobstructed:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rdoRes3)
        Me.GroupBox4.Controls.Add(Me.rdoRes2)
        Me.GroupBox4.Controls.Add(Me.rdoRes1)
        Me.GroupBox4.Location = New System.Drawing.Point(291, 448)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(326, 118)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Minimum length resolution (for barrier lane)"
        Me.GroupBox4.Visible = False
        '
        'rdoRes3
        '
        Me.rdoRes3.AutoSize = True
        Me.rdoRes3.Location = New System.Drawing.Point(21, 83)
        Me.rdoRes3.Name = "rdoRes3"
        Me.rdoRes3.Size = New System.Drawing.Size(280, 19)
        Me.rdoRes3.TabIndex = 2
        Me.rdoRes3.Text = "Resolve minimum length using reverse direction"
        Me.rdoRes3.UseVisualStyleBackColor = True
        '
        'rdoRes2
        '
        Me.rdoRes2.AutoSize = True
        Me.rdoRes2.Location = New System.Drawing.Point(21, 58)
        Me.rdoRes2.Name = "rdoRes2"
        Me.rdoRes2.Size = New System.Drawing.Size(284, 19)
        Me.rdoRes2.TabIndex = 1
        Me.rdoRes2.Text = "Resolve minimum length using forward direction"
        Me.rdoRes2.UseVisualStyleBackColor = True
        '
        'rdoRes1
        '
        Me.rdoRes1.AutoSize = True
        Me.rdoRes1.Checked = True
        Me.rdoRes1.Location = New System.Drawing.Point(21, 33)
        Me.rdoRes1.Name = "rdoRes1"
        Me.rdoRes1.Size = New System.Drawing.Size(273, 19)
        Me.rdoRes1.TabIndex = 0
        Me.rdoRes1.TabStop = True
        Me.rdoRes1.Text = "Resolve minimum length using both directions"
        Me.rdoRes1.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(1152, 326)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 35)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'AJEBfrmVisLaneStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1311, 368)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpLaneDetails)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisLaneStyle"
        Me.Text = "Lane Style"
        Me.GroupBox1.ResumeLayout(False)
        Me.grpLaneDetails.ResumeLayout(False)
        Me.grpLaneDetails.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstLaneStyles As System.Windows.Forms.ListBox
    Friend WithEvents btnDeleteStyle As System.Windows.Forms.Button
    Friend WithEvents btnAddStyle As System.Windows.Forms.Button
    Friend WithEvents grpLaneDetails As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtROffset5 As System.Windows.Forms.TextBox
    Friend WithEvents txtFOffset5 As System.Windows.Forms.TextBox
    Friend WithEvents cboR5 As System.Windows.Forms.ComboBox
    Friend WithEvents cboF5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtROffset4 As System.Windows.Forms.TextBox
    Friend WithEvents txtFOffset4 As System.Windows.Forms.TextBox
    Friend WithEvents cboR4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboF4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtROffset3 As System.Windows.Forms.TextBox
    Friend WithEvents txtFOffset3 As System.Windows.Forms.TextBox
    Friend WithEvents cboR3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboF3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtROffset2 As System.Windows.Forms.TextBox
    Friend WithEvents txtFOffset2 As System.Windows.Forms.TextBox
    Friend WithEvents cboR2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboF2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtROffset1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFOffset1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboR1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboF1 As System.Windows.Forms.ComboBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents rdoRes3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoRes2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoRes1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
