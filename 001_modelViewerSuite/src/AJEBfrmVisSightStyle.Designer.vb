<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisSightStyle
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
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnObstructedColour = New System.Windows.Forms.Button()
        Me.txtObstructedLineweight = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnVisibleColour = New System.Windows.Forms.Button()
        Me.txtVisibleLineweight = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtTargetHeight = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtEyeHeight = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cboType = New System.Windows.Forms.ComboBox()
        Me.txtDesignSpeed = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMinimumDistance = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtTargetOffset = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtEyeOffset = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRadialInterval = New System.Windows.Forms.TextBox()
        Me.lblRadialHeading = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdoRadialCheck = New System.Windows.Forms.RadioButton()
        Me.rdoSingleCheck = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.cboStyleList = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox7)
        Me.GroupBox3.Controls.Add(Me.GroupBox6)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.GroupBox2)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 38)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(454, 379)
        Me.GroupBox3.TabIndex = 14
        Me.GroupBox3.TabStop = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btnObstructedColour)
        Me.GroupBox7.Controls.Add(Me.txtObstructedLineweight)
        Me.GroupBox7.Controls.Add(Me.Label10)
        Me.GroupBox7.Controls.Add(Me.Label11)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 306)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(438, 62)
        Me.GroupBox7.TabIndex = 20
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Obstructed Sight Line"
        '
        'btnObstructedColour
        '
        Me.btnObstructedColour.BackColor = System.Drawing.Color.Red
        Me.btnObstructedColour.Location = New System.Drawing.Point(104, 22)
        Me.btnObstructedColour.Name = "btnObstructedColour"
        Me.btnObstructedColour.Size = New System.Drawing.Size(98, 28)
        Me.btnObstructedColour.TabIndex = 16
        Me.btnObstructedColour.UseVisualStyleBackColor = False
        '
        'txtObstructedLineweight
        '
        Me.txtObstructedLineweight.Location = New System.Drawing.Point(315, 25)
        Me.txtObstructedLineweight.Name = "txtObstructedLineweight"
        Me.txtObstructedLineweight.Size = New System.Drawing.Size(98, 23)
        Me.txtObstructedLineweight.TabIndex = 14
        Me.txtObstructedLineweight.Text = "1"
        Me.txtObstructedLineweight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(221, 29)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 15)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Lineweight:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 29)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 15)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Colour:"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnVisibleColour)
        Me.GroupBox6.Controls.Add(Me.txtVisibleLineweight)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 230)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(438, 62)
        Me.GroupBox6.TabIndex = 19
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Visible Sight Line"
        '
        'btnVisibleColour
        '
        Me.btnVisibleColour.BackColor = System.Drawing.Color.Lime
        Me.btnVisibleColour.Location = New System.Drawing.Point(104, 22)
        Me.btnVisibleColour.Name = "btnVisibleColour"
        Me.btnVisibleColour.Size = New System.Drawing.Size(98, 28)
        Me.btnVisibleColour.TabIndex = 16
        Me.btnVisibleColour.UseVisualStyleBackColor = False
        '
        'txtVisibleLineweight
        '
        Me.txtVisibleLineweight.Location = New System.Drawing.Point(315, 26)
        Me.txtVisibleLineweight.Name = "txtVisibleLineweight"
        Me.txtVisibleLineweight.Size = New System.Drawing.Size(98, 23)
        Me.txtVisibleLineweight.TabIndex = 14
        Me.txtVisibleLineweight.Text = "1"
        Me.txtVisibleLineweight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(221, 29)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 15)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Lineweight:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 15)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Colour:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtTargetHeight)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.txtEyeHeight)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 162)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(438, 58)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        '
        'txtTargetHeight
        '
        Me.txtTargetHeight.Location = New System.Drawing.Point(315, 22)
        Me.txtTargetHeight.Name = "txtTargetHeight"
        Me.txtTargetHeight.Size = New System.Drawing.Size(98, 23)
        Me.txtTargetHeight.TabIndex = 12
        Me.txtTargetHeight.Text = ".2"
        Me.txtTargetHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(219, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 15)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Target Height:"
        '
        'txtEyeHeight
        '
        Me.txtEyeHeight.Location = New System.Drawing.Point(104, 22)
        Me.txtEyeHeight.Name = "txtEyeHeight"
        Me.txtEyeHeight.Size = New System.Drawing.Size(98, 23)
        Me.txtEyeHeight.TabIndex = 12
        Me.txtEyeHeight.Text = "1.05"
        Me.txtEyeHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 15)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Eye Height:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.cboType)
        Me.GroupBox2.Controls.Add(Me.txtDesignSpeed)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtMinimumDistance)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 11)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(438, 145)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(129, 101)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(299, 31)
        Me.Button1.TabIndex = 17
        Me.Button1.Text = "Grade Correction Table"
        Me.ToolTip1.SetToolTip(Me.Button1, "Sight Distance can be adjusted based on the vertical profile of the road")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cboType
        '
        Me.cboType.FormattingEnabled = True
        Me.cboType.Location = New System.Drawing.Point(129, 44)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(299, 23)
        Me.cboType.TabIndex = 17
        Me.cboType.Text = "Stopping Sight Distance"
        '
        'txtDesignSpeed
        '
        Me.txtDesignSpeed.Location = New System.Drawing.Point(129, 16)
        Me.txtDesignSpeed.Name = "txtDesignSpeed"
        Me.txtDesignSpeed.Size = New System.Drawing.Size(299, 23)
        Me.txtDesignSpeed.TabIndex = 16
        Me.txtDesignSpeed.Text = "50"
        Me.txtDesignSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 15)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Design Speed:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 15)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Type:"
        '
        'txtMinimumDistance
        '
        Me.txtMinimumDistance.Location = New System.Drawing.Point(129, 72)
        Me.txtMinimumDistance.Name = "txtMinimumDistance"
        Me.txtMinimumDistance.Size = New System.Drawing.Size(299, 23)
        Me.txtMinimumDistance.TabIndex = 12
        Me.txtMinimumDistance.Text = "60"
        Me.txtMinimumDistance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 15)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Sight Distance:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(603, 143)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(438, 57)
        Me.GroupBox5.TabIndex = 18
        Me.GroupBox5.TabStop = False
        '
        'txtTargetOffset
        '
        Me.txtTargetOffset.Location = New System.Drawing.Point(745, 383)
        Me.txtTargetOffset.Name = "txtTargetOffset"
        Me.txtTargetOffset.Size = New System.Drawing.Size(98, 23)
        Me.txtTargetOffset.TabIndex = 14
        Me.txtTargetOffset.Text = "1.5"
        Me.txtTargetOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtTargetOffset, "A negative Target Offset will set the target offset to the same lane (offset) as " & _
        "the Eye Offset")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(651, 386)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 15)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Target Offset:"
        '
        'txtEyeOffset
        '
        Me.txtEyeOffset.Location = New System.Drawing.Point(745, 331)
        Me.txtEyeOffset.Name = "txtEyeOffset"
        Me.txtEyeOffset.Size = New System.Drawing.Size(98, 23)
        Me.txtEyeOffset.TabIndex = 14
        Me.txtEyeOffset.Text = "1.5"
        Me.txtEyeOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(651, 334)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 15)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Eye Offset:"
        '
        'txtRadialInterval
        '
        Me.txtRadialInterval.Enabled = False
        Me.txtRadialInterval.Location = New System.Drawing.Point(801, 265)
        Me.txtRadialInterval.Name = "txtRadialInterval"
        Me.txtRadialInterval.Size = New System.Drawing.Size(98, 23)
        Me.txtRadialInterval.TabIndex = 14
        Me.txtRadialInterval.Text = "1"
        Me.txtRadialInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblRadialHeading
        '
        Me.lblRadialHeading.AutoSize = True
        Me.lblRadialHeading.Enabled = False
        Me.lblRadialHeading.Location = New System.Drawing.Point(651, 268)
        Me.lblRadialHeading.Name = "lblRadialHeading"
        Me.lblRadialHeading.Size = New System.Drawing.Size(84, 15)
        Me.lblRadialHeading.TabIndex = 15
        Me.lblRadialHeading.Text = "Radial Interval:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(603, 65)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 72)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        '
        'rdoRadialCheck
        '
        Me.rdoRadialCheck.AutoSize = True
        Me.rdoRadialCheck.Location = New System.Drawing.Point(811, 209)
        Me.rdoRadialCheck.Name = "rdoRadialCheck"
        Me.rdoRadialCheck.Size = New System.Drawing.Size(123, 19)
        Me.rdoRadialCheck.TabIndex = 1
        Me.rdoRadialCheck.Text = "Radial Sight Check"
        Me.rdoRadialCheck.UseVisualStyleBackColor = True
        '
        'rdoSingleCheck
        '
        Me.rdoSingleCheck.AutoSize = True
        Me.rdoSingleCheck.Checked = True
        Me.rdoSingleCheck.Location = New System.Drawing.Point(682, 209)
        Me.rdoSingleCheck.Name = "rdoSingleCheck"
        Me.rdoSingleCheck.Size = New System.Drawing.Size(123, 19)
        Me.rdoSingleCheck.TabIndex = 0
        Me.rdoSingleCheck.TabStop = True
        Me.rdoSingleCheck.Text = "Single Sight Check"
        Me.rdoSingleCheck.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 20)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Criteria Name:"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(349, 423)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(117, 35)
        Me.btnClose.TabIndex = 16
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(12, 423)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(119, 35)
        Me.btnSave.TabIndex = 15
        Me.btnSave.Text = "OK"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDelete.Location = New System.Drawing.Point(444, 9)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(25, 23)
        Me.btnDelete.TabIndex = 18
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.Image = My.Resources.Resources.Add_16x16
        Me.btnAddNew.Location = New System.Drawing.Point(421, 9)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(25, 23)
        Me.btnAddNew.TabIndex = 17
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'cboStyleList
        '
        Me.cboStyleList.FormattingEnabled = True
        Me.cboStyleList.Location = New System.Drawing.Point(102, 9)
        Me.cboStyleList.Name = "cboStyleList"
        Me.cboStyleList.Size = New System.Drawing.Size(313, 23)
        Me.cboStyleList.TabIndex = 19
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'AJEBfrmVisSightStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(476, 467)
        Me.Controls.Add(Me.txtEyeOffset)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.txtTargetOffset)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cboStyleList)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnAddNew)
        Me.Controls.Add(Me.rdoRadialCheck)
        Me.Controls.Add(Me.txtRadialInterval)
        Me.Controls.Add(Me.rdoSingleCheck)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblRadialHeading)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisSightStyle"
        Me.Text = "Sight Distance Criteria"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMinimumDistance As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtVisibleLineweight As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTargetOffset As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTargetHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtEyeOffset As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEyeHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtRadialInterval As System.Windows.Forms.TextBox
    Friend WithEvents lblRadialHeading As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoRadialCheck As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSingleCheck As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btnObstructedColour As System.Windows.Forms.Button
    Friend WithEvents txtObstructedLineweight As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnVisibleColour As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents txtDesignSpeed As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents cboStyleList As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
