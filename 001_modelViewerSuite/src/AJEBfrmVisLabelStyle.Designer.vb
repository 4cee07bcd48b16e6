<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisLabelStyle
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
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboLabelStyle = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnFontColour = New System.Windows.Forms.Button()
        Me.cboFontStyle = New System.Windows.Forms.ComboBox()
        Me.cboFont = New System.Windows.Forms.ComboBox()
        Me.cboFontSize = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtFillTransparency = New System.Windows.Forms.TextBox()
        Me.chkBackgroundFill = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnFillColour = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDelete.Location = New System.Drawing.Point(336, 8)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(25, 23)
        Me.btnDelete.TabIndex = 16
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.Image = My.Resources.Resources.Add_16x16
        Me.btnAddNew.Location = New System.Drawing.Point(313, 8)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(25, 23)
        Me.btnAddNew.TabIndex = 15
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 15)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Label Style:"
        '
        'cboLabelStyle
        '
        Me.cboLabelStyle.FormattingEnabled = True
        Me.cboLabelStyle.Location = New System.Drawing.Point(92, 9)
        Me.cboLabelStyle.Name = "cboLabelStyle"
        Me.cboLabelStyle.Size = New System.Drawing.Size(215, 23)
        Me.cboLabelStyle.TabIndex = 13
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.btnFontColour)
        Me.GroupBox2.Controls.Add(Me.cboFontStyle)
        Me.GroupBox2.Controls.Add(Me.cboFont)
        Me.GroupBox2.Controls.Add(Me.cboFontSize)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 38)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(351, 143)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 15)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Font Colour:"
        '
        'btnFontColour
        '
        Me.btnFontColour.BackColor = System.Drawing.Color.Black
        Me.btnFontColour.Location = New System.Drawing.Point(158, 101)
        Me.btnFontColour.Name = "btnFontColour"
        Me.btnFontColour.Size = New System.Drawing.Size(175, 28)
        Me.btnFontColour.TabIndex = 20
        Me.btnFontColour.UseVisualStyleBackColor = False
        '
        'cboFontStyle
        '
        Me.cboFontStyle.FormattingEnabled = True
        Me.cboFontStyle.Location = New System.Drawing.Point(158, 72)
        Me.cboFontStyle.Name = "cboFontStyle"
        Me.cboFontStyle.Size = New System.Drawing.Size(175, 23)
        Me.cboFontStyle.TabIndex = 19
        Me.cboFontStyle.Text = "Italic"
        '
        'cboFont
        '
        Me.cboFont.FormattingEnabled = True
        Me.cboFont.Location = New System.Drawing.Point(158, 16)
        Me.cboFont.Name = "cboFont"
        Me.cboFont.Size = New System.Drawing.Size(175, 23)
        Me.cboFont.TabIndex = 18
        Me.cboFont.Text = "Segoe UI"
        '
        'cboFontSize
        '
        Me.cboFontSize.FormattingEnabled = True
        Me.cboFontSize.Location = New System.Drawing.Point(158, 44)
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.Size = New System.Drawing.Size(175, 23)
        Me.cboFontSize.TabIndex = 17
        Me.cboFontSize.Text = "10"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 15)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Font:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 15)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Font Size:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 15)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Font Style:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtFillTransparency)
        Me.GroupBox1.Controls.Add(Me.chkBackgroundFill)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btnFillColour)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 187)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(351, 103)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        '
        'txtFillTransparency
        '
        Me.txtFillTransparency.Location = New System.Drawing.Point(158, 65)
        Me.txtFillTransparency.Name = "txtFillTransparency"
        Me.txtFillTransparency.Size = New System.Drawing.Size(175, 23)
        Me.txtFillTransparency.TabIndex = 22
        Me.txtFillTransparency.Text = "50"
        Me.txtFillTransparency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkBackgroundFill
        '
        Me.chkBackgroundFill.AutoSize = True
        Me.chkBackgroundFill.Checked = True
        Me.chkBackgroundFill.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBackgroundFill.Location = New System.Drawing.Point(6, 0)
        Me.chkBackgroundFill.Name = "chkBackgroundFill"
        Me.chkBackgroundFill.Size = New System.Drawing.Size(108, 19)
        Me.chkBackgroundFill.TabIndex = 19
        Me.chkBackgroundFill.Text = "Background Fill"
        Me.chkBackgroundFill.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 15)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Fill Colour:"
        '
        'btnFillColour
        '
        Me.btnFillColour.BackColor = System.Drawing.Color.White
        Me.btnFillColour.Location = New System.Drawing.Point(158, 31)
        Me.btnFillColour.Name = "btnFillColour"
        Me.btnFillColour.Size = New System.Drawing.Size(175, 28)
        Me.btnFillColour.TabIndex = 20
        Me.btnFillColour.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 15)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Transparency:"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(216, 296)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 35)
        Me.btnClose.TabIndex = 20
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(12, 296)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(150, 35)
        Me.btnSave.TabIndex = 19
        Me.btnSave.Text = "OK"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'AJEBfrmVisLabelStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(375, 339)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnAddNew)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboLabelStyle)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisLabelStyle"
        Me.Text = "Label Style"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnAddNew As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents cboLabelStyle As ComboBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents cboFontStyle As ComboBox
    Friend WithEvents cboFont As ComboBox
    Friend WithEvents cboFontSize As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents btnFontColour As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkBackgroundFill As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents btnFillColour As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents txtFillTransparency As TextBox
    Friend WithEvents btnClose As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents ColorDialog1 As ColorDialog
End Class
