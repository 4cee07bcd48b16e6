<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisImportObject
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
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pnl2 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtInterval = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtEndChainage = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtStartChainage = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnl3 = New System.Windows.Forms.Panel()
        Me.btnPnl5Pick1 = New System.Windows.Forms.Button()
        Me.txtChainage = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.pnl4 = New System.Windows.Forms.Panel()
        Me.cboSpeedSignageStyles = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtBlockName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtScaleZ = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtScaleY = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtScaleX = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.btnSetPosition = New System.Windows.Forms.Button()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.btnImportObject = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnPreviousImage = New System.Windows.Forms.Button()
        Me.btnNextImage = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox2.SuspendLayout()
        Me.pnl2.SuspendLayout()
        Me.pnl3.SuspendLayout()
        Me.pnl4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFilename
        '
        Me.lblFilename.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFilename.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilename.Location = New System.Drawing.Point(66, 19)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFilename.Size = New System.Drawing.Size(415, 30)
        Me.lblFilename.TabIndex = 11
        Me.lblFilename.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 22)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "File:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.pnl2)
        Me.GroupBox2.Controls.Add(Me.pnl3)
        Me.GroupBox2.Controls.Add(Me.pnl4)
        Me.GroupBox2.Controls.Add(Me.txtBlockName)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.pnl1)
        Me.GroupBox2.Controls.Add(Me.lblFilename)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.btnBrowse)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(522, 291)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        '
        'pnl2
        '
        Me.pnl2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl2.Controls.Add(Me.Button2)
        Me.pnl2.Controls.Add(Me.Button1)
        Me.pnl2.Controls.Add(Me.txtInterval)
        Me.pnl2.Controls.Add(Me.Label16)
        Me.pnl2.Controls.Add(Me.txtEndChainage)
        Me.pnl2.Controls.Add(Me.Label15)
        Me.pnl2.Controls.Add(Me.txtStartChainage)
        Me.pnl2.Controls.Add(Me.Label14)
        Me.pnl2.Location = New System.Drawing.Point(22, 99)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(458, 108)
        Me.pnl2.TabIndex = 20
        Me.pnl2.Visible = False
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.PickFromDrawing
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(272, 35)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(27, 30)
        Me.Button2.TabIndex = 26
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.PickFromDrawing
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(272, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(27, 30)
        Me.Button1.TabIndex = 25
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtInterval
        '
        Me.txtInterval.Location = New System.Drawing.Point(109, 69)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(157, 23)
        Me.txtInterval.TabIndex = 24
        Me.txtInterval.Text = "10"
        Me.txtInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(16, 72)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(49, 15)
        Me.Label16.TabIndex = 23
        Me.Label16.Text = "Interval:"
        '
        'txtEndChainage
        '
        Me.txtEndChainage.Location = New System.Drawing.Point(109, 40)
        Me.txtEndChainage.Name = "txtEndChainage"
        Me.txtEndChainage.Size = New System.Drawing.Size(157, 23)
        Me.txtEndChainage.TabIndex = 22
        Me.txtEndChainage.Text = "1000"
        Me.txtEndChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(16, 43)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(83, 15)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "End Chainage:"
        '
        'txtStartChainage
        '
        Me.txtStartChainage.Location = New System.Drawing.Point(109, 11)
        Me.txtStartChainage.Name = "txtStartChainage"
        Me.txtStartChainage.Size = New System.Drawing.Size(157, 23)
        Me.txtStartChainage.TabIndex = 20
        Me.txtStartChainage.Text = "0"
        Me.txtStartChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 14)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(87, 15)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "Start Chainage:"
        '
        'pnl3
        '
        Me.pnl3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl3.Controls.Add(Me.btnPnl5Pick1)
        Me.pnl3.Controls.Add(Me.txtChainage)
        Me.pnl3.Controls.Add(Me.Label19)
        Me.pnl3.Location = New System.Drawing.Point(22, 99)
        Me.pnl3.Name = "pnl3"
        Me.pnl3.Size = New System.Drawing.Size(458, 108)
        Me.pnl3.TabIndex = 21
        Me.pnl3.Visible = False
        '
        'btnPnl5Pick1
        '
        Me.btnPnl5Pick1.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl5Pick1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl5Pick1.Location = New System.Drawing.Point(272, 6)
        Me.btnPnl5Pick1.Name = "btnPnl5Pick1"
        Me.btnPnl5Pick1.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl5Pick1.TabIndex = 21
        Me.btnPnl5Pick1.UseVisualStyleBackColor = True
        '
        'txtChainage
        '
        Me.txtChainage.Location = New System.Drawing.Point(109, 11)
        Me.txtChainage.Name = "txtChainage"
        Me.txtChainage.Size = New System.Drawing.Size(157, 23)
        Me.txtChainage.TabIndex = 20
        Me.txtChainage.Text = "0"
        Me.txtChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(16, 14)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(60, 15)
        Me.Label19.TabIndex = 19
        Me.Label19.Text = "Chainage:"
        '
        'pnl4
        '
        Me.pnl4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl4.Controls.Add(Me.cboSpeedSignageStyles)
        Me.pnl4.Controls.Add(Me.Label17)
        Me.pnl4.Location = New System.Drawing.Point(22, 99)
        Me.pnl4.Name = "pnl4"
        Me.pnl4.Size = New System.Drawing.Size(458, 108)
        Me.pnl4.TabIndex = 22
        Me.pnl4.Visible = False
        '
        'cboSpeedSignageStyles
        '
        Me.cboSpeedSignageStyles.FormattingEnabled = True
        Me.cboSpeedSignageStyles.Location = New System.Drawing.Point(109, 11)
        Me.cboSpeedSignageStyles.Name = "cboSpeedSignageStyles"
        Me.cboSpeedSignageStyles.Size = New System.Drawing.Size(323, 23)
        Me.cboSpeedSignageStyles.TabIndex = 20
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(16, 14)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 15)
        Me.Label17.TabIndex = 19
        Me.Label17.Text = "Speed signage:"
        '
        'txtBlockName
        '
        Me.txtBlockName.Location = New System.Drawing.Point(66, 60)
        Me.txtBlockName.Name = "txtBlockName"
        Me.txtBlockName.Size = New System.Drawing.Size(414, 23)
        Me.txtBlockName.TabIndex = 23
        Me.txtBlockName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 15)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Name:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtScaleZ)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.txtScaleY)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.txtScaleX)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Location = New System.Drawing.Point(19, 217)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(462, 61)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Scale"
        '
        'txtScaleZ
        '
        Me.txtScaleZ.Location = New System.Drawing.Point(387, 22)
        Me.txtScaleZ.Name = "txtScaleZ"
        Me.txtScaleZ.Size = New System.Drawing.Size(39, 23)
        Me.txtScaleZ.TabIndex = 25
        Me.txtScaleZ.Text = "1"
        Me.txtScaleZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(329, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 15)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Scale Z:"
        '
        'txtScaleY
        '
        Me.txtScaleY.Location = New System.Drawing.Point(235, 22)
        Me.txtScaleY.Name = "txtScaleY"
        Me.txtScaleY.Size = New System.Drawing.Size(39, 23)
        Me.txtScaleY.TabIndex = 23
        Me.txtScaleY.Text = "1"
        Me.txtScaleY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(177, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 15)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Scale Y:"
        '
        'txtScaleX
        '
        Me.txtScaleX.Location = New System.Drawing.Point(85, 22)
        Me.txtScaleX.Name = "txtScaleX"
        Me.txtScaleX.Size = New System.Drawing.Size(39, 23)
        Me.txtScaleX.TabIndex = 21
        Me.txtScaleX.Text = "1"
        Me.txtScaleX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(27, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 15)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Scale X:"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.btnSetPosition)
        Me.pnl1.Location = New System.Drawing.Point(22, 99)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(458, 108)
        Me.pnl1.TabIndex = 19
        '
        'btnSetPosition
        '
        Me.btnSetPosition.Location = New System.Drawing.Point(15, 14)
        Me.btnSetPosition.Name = "btnSetPosition"
        Me.btnSetPosition.Size = New System.Drawing.Size(169, 31)
        Me.btnSetPosition.TabIndex = 2
        Me.btnSetPosition.Text = "Setup Position"
        Me.btnSetPosition.UseVisualStyleBackColor = True
        '
        'btnBrowse
        '
        Me.btnBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.Location = New System.Drawing.Point(487, 19)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(27, 30)
        Me.btnBrowse.TabIndex = 8
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'btnImportObject
        '
        Me.btnImportObject.Image = My.Resources.Resources.Add_16x16
        Me.btnImportObject.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImportObject.Location = New System.Drawing.Point(12, 297)
        Me.btnImportObject.Name = "btnImportObject"
        Me.btnImportObject.Size = New System.Drawing.Size(189, 35)
        Me.btnImportObject.TabIndex = 9
        Me.btnImportObject.Text = "Import"
        Me.btnImportObject.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(384, 297)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 35)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnPreviousImage)
        Me.Panel1.Controls.Add(Me.btnNextImage)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(896, 263)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(293, 277)
        Me.Panel1.TabIndex = 13
        Me.Panel1.Visible = False
        '
        'btnPreviousImage
        '
        Me.btnPreviousImage.Image = My.Resources.Resources.gen_Previous
        Me.btnPreviousImage.Location = New System.Drawing.Point(10, 235)
        Me.btnPreviousImage.Name = "btnPreviousImage"
        Me.btnPreviousImage.Size = New System.Drawing.Size(60, 30)
        Me.btnPreviousImage.TabIndex = 19
        Me.btnPreviousImage.UseVisualStyleBackColor = True
        '
        'btnNextImage
        '
        Me.btnNextImage.Image = My.Resources.Resources.gen_Next
        Me.btnNextImage.Location = New System.Drawing.Point(222, 235)
        Me.btnNextImage.Name = "btnNextImage"
        Me.btnNextImage.Size = New System.Drawing.Size(60, 30)
        Me.btnNextImage.TabIndex = 18
        Me.btnNextImage.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(10, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(272, 213)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'AJEBfrmVisImportObject
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(542, 340)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnImportObject)
        Me.Controls.Add(Me.GroupBox2)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisImportObject"
        Me.Text = "Object Import"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnl2.ResumeLayout(False)
        Me.pnl2.PerformLayout()
        Me.pnl3.ResumeLayout(False)
        Me.pnl3.PerformLayout()
        Me.pnl4.ResumeLayout(False)
        Me.pnl4.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnImportObject As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtScaleZ As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtScaleY As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtScaleX As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents txtBlockName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSetPosition As System.Windows.Forms.Button
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
    Friend WithEvents txtEndChainage As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtStartChainage As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents pnl3 As System.Windows.Forms.Panel
    Friend WithEvents txtChainage As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents pnl4 As System.Windows.Forms.Panel
    Friend WithEvents cboSpeedSignageStyles As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btnPnl5Pick1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnPreviousImage As System.Windows.Forms.Button
    Friend WithEvents btnNextImage As System.Windows.Forms.Button
End Class
