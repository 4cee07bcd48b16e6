<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisExtrusions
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
        Me.btnDeleteGroup = New System.Windows.Forms.Button()
        Me.btnAddGroup = New System.Windows.Forms.Button()
        Me.lstExtrusionGroups = New System.Windows.Forms.ListBox()
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkMaxiumHeight = New System.Windows.Forms.CheckBox()
        Me.rdoPolylineElevation = New System.Windows.Forms.RadioButton()
        Me.rdoDynamicPosition = New System.Windows.Forms.RadioButton()
        Me.btnTopPosition = New System.Windows.Forms.Button()
        Me.btnEditBaseStyle2 = New System.Windows.Forms.Button()
        Me.cboTopMaterial = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnEditBaseStyle = New System.Windows.Forms.Button()
        Me.cboMaterial = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnBasePosition = New System.Windows.Forms.Button()
        Me.cboLayerList = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDeleteGroup)
        Me.GroupBox1.Controls.Add(Me.btnAddGroup)
        Me.GroupBox1.Controls.Add(Me.lstExtrusionGroups)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(236, 362)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Extrusion Groups"
        '
        'btnDeleteGroup
        '
        Me.btnDeleteGroup.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDeleteGroup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteGroup.Location = New System.Drawing.Point(114, 325)
        Me.btnDeleteGroup.Name = "btnDeleteGroup"
        Me.btnDeleteGroup.Size = New System.Drawing.Size(115, 23)
        Me.btnDeleteGroup.TabIndex = 22
        Me.btnDeleteGroup.Text = "      Delete Group"
        Me.btnDeleteGroup.UseVisualStyleBackColor = True
        '
        'btnAddGroup
        '
        Me.btnAddGroup.Image = My.Resources.Resources.Add_16x16
        Me.btnAddGroup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddGroup.Location = New System.Drawing.Point(10, 325)
        Me.btnAddGroup.Name = "btnAddGroup"
        Me.btnAddGroup.Size = New System.Drawing.Size(98, 23)
        Me.btnAddGroup.TabIndex = 21
        Me.btnAddGroup.Text = "      Add Group"
        Me.btnAddGroup.UseVisualStyleBackColor = True
        '
        'lstExtrusionGroups
        '
        Me.lstExtrusionGroups.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstExtrusionGroups.FormattingEnabled = True
        Me.lstExtrusionGroups.ItemHeight = 15
        Me.lstExtrusionGroups.Location = New System.Drawing.Point(10, 23)
        Me.lstExtrusionGroups.Name = "lstExtrusionGroups"
        Me.lstExtrusionGroups.Size = New System.Drawing.Size(219, 287)
        Me.lstExtrusionGroups.TabIndex = 0
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.GroupBox3)
        Me.grpDetails.Controls.Add(Me.btnEditBaseStyle2)
        Me.grpDetails.Controls.Add(Me.cboTopMaterial)
        Me.grpDetails.Controls.Add(Me.Label4)
        Me.grpDetails.Controls.Add(Me.btnEditBaseStyle)
        Me.grpDetails.Controls.Add(Me.cboMaterial)
        Me.grpDetails.Controls.Add(Me.Label3)
        Me.grpDetails.Controls.Add(Me.GroupBox2)
        Me.grpDetails.Controls.Add(Me.cboLayerList)
        Me.grpDetails.Controls.Add(Me.Label2)
        Me.grpDetails.Controls.Add(Me.txtName)
        Me.grpDetails.Controls.Add(Me.Label1)
        Me.grpDetails.Enabled = False
        Me.grpDetails.Location = New System.Drawing.Point(249, 7)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(413, 362)
        Me.grpDetails.TabIndex = 1
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Details"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkMaxiumHeight)
        Me.GroupBox3.Controls.Add(Me.rdoPolylineElevation)
        Me.GroupBox3.Controls.Add(Me.rdoDynamicPosition)
        Me.GroupBox3.Controls.Add(Me.btnTopPosition)
        Me.GroupBox3.Location = New System.Drawing.Point(22, 220)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(383, 133)
        Me.GroupBox3.TabIndex = 29
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Top Elevation"
        '
        'chkMaxiumHeight
        '
        Me.chkMaxiumHeight.AutoSize = True
        Me.chkMaxiumHeight.Checked = True
        Me.chkMaxiumHeight.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMaxiumHeight.Location = New System.Drawing.Point(17, 97)
        Me.chkMaxiumHeight.Name = "chkMaxiumHeight"
        Me.chkMaxiumHeight.Size = New System.Drawing.Size(210, 19)
        Me.chkMaxiumHeight.TabIndex = 30
        Me.chkMaxiumHeight.Text = "Flatten top using maximum height"
        Me.chkMaxiumHeight.UseVisualStyleBackColor = True
        '
        'rdoPolylineElevation
        '
        Me.rdoPolylineElevation.AutoSize = True
        Me.rdoPolylineElevation.Checked = True
        Me.rdoPolylineElevation.Location = New System.Drawing.Point(17, 37)
        Me.rdoPolylineElevation.Name = "rdoPolylineElevation"
        Me.rdoPolylineElevation.Size = New System.Drawing.Size(140, 19)
        Me.rdoPolylineElevation.TabIndex = 24
        Me.rdoPolylineElevation.TabStop = True
        Me.rdoPolylineElevation.Text = "Use polyline elevation"
        Me.rdoPolylineElevation.UseVisualStyleBackColor = True
        '
        'rdoDynamicPosition
        '
        Me.rdoDynamicPosition.AutoSize = True
        Me.rdoDynamicPosition.Location = New System.Drawing.Point(17, 66)
        Me.rdoDynamicPosition.Name = "rdoDynamicPosition"
        Me.rdoDynamicPosition.Size = New System.Drawing.Size(139, 19)
        Me.rdoDynamicPosition.TabIndex = 23
        Me.rdoDynamicPosition.Text = "Use dynamic position"
        Me.rdoDynamicPosition.UseVisualStyleBackColor = True
        '
        'btnTopPosition
        '
        Me.btnTopPosition.Enabled = False
        Me.btnTopPosition.Location = New System.Drawing.Point(183, 60)
        Me.btnTopPosition.Name = "btnTopPosition"
        Me.btnTopPosition.Size = New System.Drawing.Size(169, 31)
        Me.btnTopPosition.TabIndex = 22
        Me.btnTopPosition.Text = "Setup Position"
        Me.btnTopPosition.UseVisualStyleBackColor = True
        '
        'btnEditBaseStyle2
        '
        Me.btnEditBaseStyle2.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditBaseStyle2.Location = New System.Drawing.Point(380, 108)
        Me.btnEditBaseStyle2.Name = "btnEditBaseStyle2"
        Me.btnEditBaseStyle2.Size = New System.Drawing.Size(25, 25)
        Me.btnEditBaseStyle2.TabIndex = 28
        Me.btnEditBaseStyle2.UseVisualStyleBackColor = True
        '
        'cboTopMaterial
        '
        Me.cboTopMaterial.FormattingEnabled = True
        Me.cboTopMaterial.Location = New System.Drawing.Point(105, 110)
        Me.cboTopMaterial.Name = "cboTopMaterial"
        Me.cboTopMaterial.Size = New System.Drawing.Size(269, 23)
        Me.cboTopMaterial.TabIndex = 27
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 15)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Top Material:"
        '
        'btnEditBaseStyle
        '
        Me.btnEditBaseStyle.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditBaseStyle.Location = New System.Drawing.Point(380, 79)
        Me.btnEditBaseStyle.Name = "btnEditBaseStyle"
        Me.btnEditBaseStyle.Size = New System.Drawing.Size(25, 25)
        Me.btnEditBaseStyle.TabIndex = 25
        Me.btnEditBaseStyle.UseVisualStyleBackColor = True
        '
        'cboMaterial
        '
        Me.cboMaterial.FormattingEnabled = True
        Me.cboMaterial.Location = New System.Drawing.Point(105, 81)
        Me.cboMaterial.Name = "cboMaterial"
        Me.cboMaterial.Size = New System.Drawing.Size(269, 23)
        Me.cboMaterial.TabIndex = 24
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 15)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Side Material:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnBasePosition)
        Me.GroupBox2.Location = New System.Drawing.Point(22, 144)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(383, 69)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Base Elevation"
        '
        'btnBasePosition
        '
        Me.btnBasePosition.Location = New System.Drawing.Point(183, 22)
        Me.btnBasePosition.Name = "btnBasePosition"
        Me.btnBasePosition.Size = New System.Drawing.Size(169, 31)
        Me.btnBasePosition.TabIndex = 22
        Me.btnBasePosition.Text = "Setup Position"
        Me.btnBasePosition.UseVisualStyleBackColor = True
        '
        'cboLayerList
        '
        Me.cboLayerList.FormattingEnabled = True
        Me.cboLayerList.Location = New System.Drawing.Point(105, 52)
        Me.cboLayerList.Name = "cboLayerList"
        Me.cboLayerList.Size = New System.Drawing.Size(300, 23)
        Me.cboLayerList.TabIndex = 21
        Me.cboLayerList.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 15)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Layer:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(105, 23)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(300, 23)
        Me.txtName.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(512, 375)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 35)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'AJEBfrmVisExtrusions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(672, 416)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpDetails)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisExtrusions"
        Me.Text = "Polyline Extrusions"
        Me.GroupBox1.ResumeLayout(False)
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstExtrusionGroups As System.Windows.Forms.ListBox
    Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
    Friend WithEvents btnDeleteGroup As System.Windows.Forms.Button
    Friend WithEvents btnAddGroup As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cboLayerList As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBasePosition As System.Windows.Forms.Button
    Friend WithEvents cboMaterial As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnEditBaseStyle As System.Windows.Forms.Button
    Friend WithEvents btnEditBaseStyle2 As System.Windows.Forms.Button
    Friend WithEvents cboTopMaterial As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoDynamicPosition As System.Windows.Forms.RadioButton
    Friend WithEvents btnTopPosition As System.Windows.Forms.Button
    Friend WithEvents rdoPolylineElevation As System.Windows.Forms.RadioButton
    Friend WithEvents chkMaxiumHeight As System.Windows.Forms.CheckBox
End Class
