<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmPointCloudSettings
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
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboSurfaceFilter = New System.Windows.Forms.ComboBox()
        Me.chkSurfaceFilter = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtZShift = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtYShift = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtXShift = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cboDisplay = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkExtractGroundPoints = New System.Windows.Forms.CheckBox()
        Me.grpGroundFilter = New System.Windows.Forms.GroupBox()
        Me.cboFilterType = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtResolution = New System.Windows.Forms.TextBox()
        Me.txtIterations = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtGroundSurfaceName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkCreateGroundSurface = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtVoxelSize = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkSimplify = New System.Windows.Forms.CheckBox()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.grpGroundFilter.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(502, 357)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Settings"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.cboSurfaceFilter)
        Me.GroupBox6.Controls.Add(Me.chkSurfaceFilter)
        Me.GroupBox6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(13, 228)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(479, 55)
        Me.GroupBox6.TabIndex = 25
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "      Filter using surface"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 15)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "Surface:"
        '
        'cboSurfaceFilter
        '
        Me.cboSurfaceFilter.FormattingEnabled = True
        Me.cboSurfaceFilter.Location = New System.Drawing.Point(67, 22)
        Me.cboSurfaceFilter.Name = "cboSurfaceFilter"
        Me.cboSurfaceFilter.Size = New System.Drawing.Size(392, 23)
        Me.cboSurfaceFilter.TabIndex = 24
        '
        'chkSurfaceFilter
        '
        Me.chkSurfaceFilter.AutoSize = True
        Me.chkSurfaceFilter.Location = New System.Drawing.Point(4, 0)
        Me.chkSurfaceFilter.Name = "chkSurfaceFilter"
        Me.chkSurfaceFilter.Size = New System.Drawing.Size(15, 14)
        Me.chkSurfaceFilter.TabIndex = 23
        Me.chkSurfaceFilter.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtZShift)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.txtYShift)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.txtXShift)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.Location = New System.Drawing.Point(13, 289)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(483, 57)
        Me.GroupBox5.TabIndex = 24
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Shift"
        '
        'txtZShift
        '
        Me.txtZShift.Location = New System.Drawing.Point(292, 22)
        Me.txtZShift.Name = "txtZShift"
        Me.txtZShift.Size = New System.Drawing.Size(96, 23)
        Me.txtZShift.TabIndex = 29
        Me.txtZShift.Text = "0"
        Me.txtZShift.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(269, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 15)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Z:"
        '
        'txtYShift
        '
        Me.txtYShift.Location = New System.Drawing.Point(160, 22)
        Me.txtYShift.Name = "txtYShift"
        Me.txtYShift.Size = New System.Drawing.Size(96, 23)
        Me.txtYShift.TabIndex = 27
        Me.txtYShift.Text = "0"
        Me.txtYShift.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(137, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 15)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Y:"
        '
        'txtXShift
        '
        Me.txtXShift.Location = New System.Drawing.Point(33, 22)
        Me.txtXShift.Name = "txtXShift"
        Me.txtXShift.Size = New System.Drawing.Size(96, 23)
        Me.txtXShift.TabIndex = 25
        Me.txtXShift.Text = "0"
        Me.txtXShift.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 15)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "X:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cboDisplay)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(13, 22)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(195, 55)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Display"
        '
        'cboDisplay
        '
        Me.cboDisplay.FormattingEnabled = True
        Me.cboDisplay.Location = New System.Drawing.Point(14, 21)
        Me.cboDisplay.Name = "cboDisplay"
        Me.cboDisplay.Size = New System.Drawing.Size(166, 23)
        Me.cboDisplay.TabIndex = 25
        Me.cboDisplay.Text = "Colour"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkExtractGroundPoints)
        Me.GroupBox4.Controls.Add(Me.grpGroundFilter)
        Me.GroupBox4.Controls.Add(Me.txtGroundSurfaceName)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.chkCreateGroundSurface)
        Me.GroupBox4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(13, 83)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(479, 139)
        Me.GroupBox4.TabIndex = 23
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "      Create Surface"
        '
        'chkExtractGroundPoints
        '
        Me.chkExtractGroundPoints.AutoSize = True
        Me.chkExtractGroundPoints.Checked = True
        Me.chkExtractGroundPoints.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExtractGroundPoints.Location = New System.Drawing.Point(15, 53)
        Me.chkExtractGroundPoints.Name = "chkExtractGroundPoints"
        Me.chkExtractGroundPoints.Size = New System.Drawing.Size(130, 19)
        Me.chkExtractGroundPoints.TabIndex = 31
        Me.chkExtractGroundPoints.Text = "Extract ground data"
        Me.chkExtractGroundPoints.UseVisualStyleBackColor = True
        '
        'grpGroundFilter
        '
        Me.grpGroundFilter.Controls.Add(Me.cboFilterType)
        Me.grpGroundFilter.Controls.Add(Me.Label8)
        Me.grpGroundFilter.Controls.Add(Me.txtResolution)
        Me.grpGroundFilter.Controls.Add(Me.txtIterations)
        Me.grpGroundFilter.Controls.Add(Me.Label6)
        Me.grpGroundFilter.Controls.Add(Me.Label7)
        Me.grpGroundFilter.Location = New System.Drawing.Point(200, 15)
        Me.grpGroundFilter.Name = "grpGroundFilter"
        Me.grpGroundFilter.Size = New System.Drawing.Size(259, 110)
        Me.grpGroundFilter.TabIndex = 30
        Me.grpGroundFilter.TabStop = False
        Me.grpGroundFilter.Text = "Ground data settings"
        '
        'cboFilterType
        '
        Me.cboFilterType.FormattingEnabled = True
        Me.cboFilterType.Location = New System.Drawing.Point(92, 21)
        Me.cboFilterType.Name = "cboFilterType"
        Me.cboFilterType.Size = New System.Drawing.Size(149, 23)
        Me.cboFilterType.TabIndex = 31
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(11, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 15)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "Type:"
        '
        'txtResolution
        '
        Me.txtResolution.Location = New System.Drawing.Point(92, 50)
        Me.txtResolution.Name = "txtResolution"
        Me.txtResolution.Size = New System.Drawing.Size(149, 23)
        Me.txtResolution.TabIndex = 27
        Me.txtResolution.Text = "1"
        Me.txtResolution.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtIterations
        '
        Me.txtIterations.Location = New System.Drawing.Point(92, 78)
        Me.txtIterations.Name = "txtIterations"
        Me.txtIterations.Size = New System.Drawing.Size(149, 23)
        Me.txtIterations.TabIndex = 29
        Me.txtIterations.Text = "10"
        Me.txtIterations.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 15)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Resolution:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 15)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Iterations:"
        '
        'txtGroundSurfaceName
        '
        Me.txtGroundSurfaceName.Location = New System.Drawing.Point(81, 24)
        Me.txtGroundSurfaceName.Name = "txtGroundSurfaceName"
        Me.txtGroundSurfaceName.Size = New System.Drawing.Size(96, 23)
        Me.txtGroundSurfaceName.TabIndex = 25
        Me.txtGroundSurfaceName.Text = "GroundDTM"
        Me.txtGroundSurfaceName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 15)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Name:"
        '
        'chkCreateGroundSurface
        '
        Me.chkCreateGroundSurface.AutoSize = True
        Me.chkCreateGroundSurface.Location = New System.Drawing.Point(4, 0)
        Me.chkCreateGroundSurface.Name = "chkCreateGroundSurface"
        Me.chkCreateGroundSurface.Size = New System.Drawing.Size(15, 14)
        Me.chkCreateGroundSurface.TabIndex = 23
        Me.chkCreateGroundSurface.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtVoxelSize)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.chkSimplify)
        Me.GroupBox3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(220, 22)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(195, 55)
        Me.GroupBox3.TabIndex = 22
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "      Simplify"
        '
        'txtVoxelSize
        '
        Me.txtVoxelSize.Location = New System.Drawing.Point(81, 22)
        Me.txtVoxelSize.Name = "txtVoxelSize"
        Me.txtVoxelSize.Size = New System.Drawing.Size(64, 23)
        Me.txtVoxelSize.TabIndex = 25
        Me.txtVoxelSize.Text = "2"
        Me.txtVoxelSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 15)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Voxel size:"
        '
        'chkSimplify
        '
        Me.chkSimplify.AutoSize = True
        Me.chkSimplify.Location = New System.Drawing.Point(4, 0)
        Me.chkSimplify.Name = "chkSimplify"
        Me.chkSimplify.Size = New System.Drawing.Size(15, 14)
        Me.chkSimplify.TabIndex = 23
        Me.chkSimplify.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(8, 453)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(502, 36)
        Me.btnApply.TabIndex = 1
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblInfo)
        Me.Panel1.Location = New System.Drawing.Point(8, 369)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(500, 78)
        Me.Panel1.TabIndex = 2
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(7, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(482, 76)
        Me.lblInfo.TabIndex = 0
        '
        'AJEBfrmPointCloudSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(519, 494)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmPointCloudSettings"
        Me.Text = "Import Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.grpGroundFilter.ResumeLayout(False)
        Me.grpGroundFilter.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtVoxelSize As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkSimplify As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtGroundSurfaceName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkCreateGroundSurface As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtYShift As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtXShift As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtZShift As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents cboSurfaceFilter As System.Windows.Forms.ComboBox
    Friend WithEvents chkSurfaceFilter As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents cboDisplay As System.Windows.Forms.ComboBox
    Friend WithEvents txtIterations As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtResolution As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkExtractGroundPoints As System.Windows.Forms.CheckBox
    Friend WithEvents grpGroundFilter As System.Windows.Forms.GroupBox
    Friend WithEvents cboFilterType As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
