<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmSimplifySurface
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmSimplifySurface))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lstSurfaces = New System.Windows.Forms.ListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkModifySpecified = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtOffset = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkExtend = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkSimplify = New System.Windows.Forms.CheckBox()
        Me.txtVoxelSize = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnBuild = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdARDHelpSystem = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstSurfaces)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(245, 320)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Surface List"
        '
        'lstSurfaces
        '
        Me.lstSurfaces.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstSurfaces.FormattingEnabled = True
        Me.lstSurfaces.ItemHeight = 15
        Me.lstSurfaces.Location = New System.Drawing.Point(6, 22)
        Me.lstSurfaces.Name = "lstSurfaces"
        Me.lstSurfaces.Size = New System.Drawing.Size(231, 287)
        Me.lstSurfaces.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkModifySpecified)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.btnBuild)
        Me.GroupBox2.Location = New System.Drawing.Point(266, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(280, 337)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Details"
        '
        'chkModifySpecified
        '
        Me.chkModifySpecified.AutoSize = True
        Me.chkModifySpecified.Location = New System.Drawing.Point(7, 269)
        Me.chkModifySpecified.Name = "chkModifySpecified"
        Me.chkModifySpecified.Size = New System.Drawing.Size(155, 19)
        Me.chkModifySpecified.TabIndex = 17
        Me.chkModifySpecified.Text = "Modify specified surface"
        Me.ToolTip1.SetToolTip(Me.chkModifySpecified, "By default, a new surface with extension 'MOD-' is created. By checking this opti" &
        "on, the specified surface is modified.")
        Me.chkModifySpecified.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtOffset)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.chkExtend)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 92)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(266, 61)
        Me.GroupBox4.TabIndex = 16
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "    Extend/Trim"
        '
        'txtOffset
        '
        Me.txtOffset.Location = New System.Drawing.Point(73, 22)
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.Size = New System.Drawing.Size(72, 23)
        Me.txtOffset.TabIndex = 17
        Me.txtOffset.Text = "10"
        Me.txtOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 15)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Amount:"
        '
        'chkExtend
        '
        Me.chkExtend.AutoSize = True
        Me.chkExtend.Location = New System.Drawing.Point(2, 0)
        Me.chkExtend.Name = "chkExtend"
        Me.chkExtend.Size = New System.Drawing.Size(15, 14)
        Me.chkExtend.TabIndex = 15
        Me.chkExtend.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblInfo)
        Me.Panel1.Location = New System.Drawing.Point(6, 159)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(266, 104)
        Me.Panel1.TabIndex = 2
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(7, 5)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(250, 90)
        Me.lblInfo.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkSimplify)
        Me.GroupBox3.Controls.Add(Me.txtVoxelSize)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 22)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(266, 64)
        Me.GroupBox3.TabIndex = 15
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "    Simplify"
        '
        'chkSimplify
        '
        Me.chkSimplify.AutoSize = True
        Me.chkSimplify.Checked = True
        Me.chkSimplify.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSimplify.Location = New System.Drawing.Point(2, 2)
        Me.chkSimplify.Name = "chkSimplify"
        Me.chkSimplify.Size = New System.Drawing.Size(15, 14)
        Me.chkSimplify.TabIndex = 14
        Me.chkSimplify.UseVisualStyleBackColor = True
        '
        'txtVoxelSize
        '
        Me.txtVoxelSize.Location = New System.Drawing.Point(73, 29)
        Me.txtVoxelSize.Name = "txtVoxelSize"
        Me.txtVoxelSize.Size = New System.Drawing.Size(72, 23)
        Me.txtVoxelSize.TabIndex = 1
        Me.txtVoxelSize.Text = "2"
        Me.txtVoxelSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Voxel size:"
        '
        'btnBuild
        '
        Me.btnBuild.Image = CType(resources.GetObject("btnBuild.Image"), System.Drawing.Image)
        Me.btnBuild.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBuild.Location = New System.Drawing.Point(91, 291)
        Me.btnBuild.Name = "btnBuild"
        Me.btnBuild.Size = New System.Drawing.Size(181, 40)
        Me.btnBuild.TabIndex = 14
        Me.btnBuild.Text = "           Build/Update Surface"
        Me.btnBuild.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(357, 355)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(189, 35)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'cmdARDHelpSystem
        '
        Me.cmdARDHelpSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdARDHelpSystem.BackColor = System.Drawing.SystemColors.Control
        Me.cmdARDHelpSystem.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdARDHelpSystem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdARDHelpSystem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdARDHelpSystem.Image = My.Resources.Resources.VideoLink16x16
        Me.cmdARDHelpSystem.Location = New System.Drawing.Point(319, 358)
        Me.cmdARDHelpSystem.Name = "cmdARDHelpSystem"
        Me.cmdARDHelpSystem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdARDHelpSystem.Size = New System.Drawing.Size(32, 32)
        Me.cmdARDHelpSystem.TabIndex = 63
        Me.cmdARDHelpSystem.UseVisualStyleBackColor = False
        '
        'AJEBfrmSimplifySurface
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(554, 395)
        Me.Controls.Add(Me.cmdARDHelpSystem)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmSimplifySurface"
        Me.Text = "Modify Surface"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lstSurfaces As ListBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnClose As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblInfo As Label
    Friend WithEvents txtVoxelSize As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnBuild As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents txtOffset As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents chkExtend As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents chkSimplify As CheckBox
    Friend WithEvents chkModifySpecified As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Public WithEvents cmdARDHelpSystem As Button
End Class
