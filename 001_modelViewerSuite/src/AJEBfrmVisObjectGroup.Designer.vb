<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisObjectGroup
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
        Me.lstGroups = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnCopyGroup = New System.Windows.Forms.Button()
        Me.btnExplodeGroup = New System.Windows.Forms.Button()
        Me.btnDeleteGroup = New System.Windows.Forms.Button()
        Me.btnAddGroup = New System.Windows.Forms.Button()
        Me.grpObjectGroup = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkReverse = New System.Windows.Forms.CheckBox()
        Me.txtGroupSpeed = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkAnimate = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rdoGroupOff = New System.Windows.Forms.RadioButton()
        Me.rdoGroupOn = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnAddObjects = New System.Windows.Forms.Button()
        Me.cboAddBy = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnDeleteAllObjects = New System.Windows.Forms.Button()
        Me.btnDeleteObject = New System.Windows.Forms.Button()
        Me.dgvObjects = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.btnSetPosition = New System.Windows.Forms.Button()
        Me.txtGroupName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.grpObjectGroup.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvObjects, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstGroups
        '
        Me.lstGroups.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstGroups.FormattingEnabled = True
        Me.lstGroups.ItemHeight = 15
        Me.lstGroups.Location = New System.Drawing.Point(6, 22)
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.Size = New System.Drawing.Size(221, 377)
        Me.lstGroups.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnCopyGroup)
        Me.GroupBox1.Controls.Add(Me.btnExplodeGroup)
        Me.GroupBox1.Controls.Add(Me.btnDeleteGroup)
        Me.GroupBox1.Controls.Add(Me.btnAddGroup)
        Me.GroupBox1.Controls.Add(Me.lstGroups)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(237, 462)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Manage Groups"
        '
        'btnCopyGroup
        '
        Me.btnCopyGroup.Location = New System.Drawing.Point(6, 433)
        Me.btnCopyGroup.Name = "btnCopyGroup"
        Me.btnCopyGroup.Size = New System.Drawing.Size(100, 23)
        Me.btnCopyGroup.TabIndex = 21
        Me.btnCopyGroup.Text = "Copy Group"
        Me.btnCopyGroup.UseVisualStyleBackColor = True
        '
        'btnExplodeGroup
        '
        Me.btnExplodeGroup.Location = New System.Drawing.Point(112, 433)
        Me.btnExplodeGroup.Name = "btnExplodeGroup"
        Me.btnExplodeGroup.Size = New System.Drawing.Size(115, 23)
        Me.btnExplodeGroup.TabIndex = 20
        Me.btnExplodeGroup.Text = "Explode Group"
        Me.btnExplodeGroup.UseVisualStyleBackColor = True
        '
        'btnDeleteGroup
        '
        Me.btnDeleteGroup.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDeleteGroup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteGroup.Location = New System.Drawing.Point(112, 407)
        Me.btnDeleteGroup.Name = "btnDeleteGroup"
        Me.btnDeleteGroup.Size = New System.Drawing.Size(115, 23)
        Me.btnDeleteGroup.TabIndex = 18
        Me.btnDeleteGroup.Text = "      Delete Group"
        Me.btnDeleteGroup.UseVisualStyleBackColor = True
        '
        'btnAddGroup
        '
        Me.btnAddGroup.Image = My.Resources.Resources.Add_16x16
        Me.btnAddGroup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddGroup.Location = New System.Drawing.Point(8, 407)
        Me.btnAddGroup.Name = "btnAddGroup"
        Me.btnAddGroup.Size = New System.Drawing.Size(98, 23)
        Me.btnAddGroup.TabIndex = 17
        Me.btnAddGroup.Text = "      Add Group"
        Me.btnAddGroup.UseVisualStyleBackColor = True
        '
        'grpObjectGroup
        '
        Me.grpObjectGroup.Controls.Add(Me.GroupBox2)
        Me.grpObjectGroup.Controls.Add(Me.GroupBox4)
        Me.grpObjectGroup.Controls.Add(Me.GroupBox3)
        Me.grpObjectGroup.Controls.Add(Me.btnSetPosition)
        Me.grpObjectGroup.Controls.Add(Me.txtGroupName)
        Me.grpObjectGroup.Controls.Add(Me.Label1)
        Me.grpObjectGroup.Enabled = False
        Me.grpObjectGroup.Location = New System.Drawing.Point(255, 12)
        Me.grpObjectGroup.Name = "grpObjectGroup"
        Me.grpObjectGroup.Size = New System.Drawing.Size(779, 454)
        Me.grpObjectGroup.TabIndex = 2
        Me.grpObjectGroup.TabStop = False
        Me.grpObjectGroup.Text = "Group"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkReverse)
        Me.GroupBox2.Controls.Add(Me.txtGroupSpeed)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.chkAnimate)
        Me.GroupBox2.Location = New System.Drawing.Point(403, 57)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(362, 58)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Animate"
        '
        'chkReverse
        '
        Me.chkReverse.AutoSize = True
        Me.chkReverse.Location = New System.Drawing.Point(103, 23)
        Me.chkReverse.Name = "chkReverse"
        Me.chkReverse.Size = New System.Drawing.Size(66, 19)
        Me.chkReverse.TabIndex = 3
        Me.chkReverse.Text = "Reverse"
        Me.chkReverse.UseVisualStyleBackColor = True
        '
        'txtGroupSpeed
        '
        Me.txtGroupSpeed.Location = New System.Drawing.Point(272, 21)
        Me.txtGroupSpeed.Name = "txtGroupSpeed"
        Me.txtGroupSpeed.Size = New System.Drawing.Size(73, 23)
        Me.txtGroupSpeed.TabIndex = 2
        Me.txtGroupSpeed.Text = "60"
        Me.txtGroupSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(211, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 15)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Speed:"
        '
        'chkAnimate
        '
        Me.chkAnimate.AutoSize = True
        Me.chkAnimate.Location = New System.Drawing.Point(15, 24)
        Me.chkAnimate.Name = "chkAnimate"
        Me.chkAnimate.Size = New System.Drawing.Size(71, 19)
        Me.chkAnimate.TabIndex = 0
        Me.chkAnimate.Text = "Animate"
        Me.chkAnimate.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rdoGroupOff)
        Me.GroupBox4.Controls.Add(Me.rdoGroupOn)
        Me.GroupBox4.Location = New System.Drawing.Point(251, 57)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(147, 59)
        Me.GroupBox4.TabIndex = 19
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Display"
        '
        'rdoGroupOff
        '
        Me.rdoGroupOff.AutoSize = True
        Me.rdoGroupOff.Location = New System.Drawing.Point(87, 24)
        Me.rdoGroupOff.Name = "rdoGroupOff"
        Me.rdoGroupOff.Size = New System.Drawing.Size(42, 19)
        Me.rdoGroupOff.TabIndex = 1
        Me.rdoGroupOff.Text = "Off"
        Me.rdoGroupOff.UseVisualStyleBackColor = True
        '
        'rdoGroupOn
        '
        Me.rdoGroupOn.AutoSize = True
        Me.rdoGroupOn.Checked = True
        Me.rdoGroupOn.Location = New System.Drawing.Point(18, 24)
        Me.rdoGroupOn.Name = "rdoGroupOn"
        Me.rdoGroupOn.Size = New System.Drawing.Size(41, 19)
        Me.rdoGroupOn.TabIndex = 0
        Me.rdoGroupOn.TabStop = True
        Me.rdoGroupOn.Text = "On"
        Me.rdoGroupOn.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnAddObjects)
        Me.GroupBox3.Controls.Add(Me.cboAddBy)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.btnDeleteAllObjects)
        Me.GroupBox3.Controls.Add(Me.btnDeleteObject)
        Me.GroupBox3.Controls.Add(Me.dgvObjects)
        Me.GroupBox3.Location = New System.Drawing.Point(23, 122)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(742, 320)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Objects"
        '
        'btnAddObjects
        '
        Me.btnAddObjects.Image = My.Resources.Resources.Add_16x16
        Me.btnAddObjects.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddObjects.Location = New System.Drawing.Point(381, 26)
        Me.btnAddObjects.Name = "btnAddObjects"
        Me.btnAddObjects.Size = New System.Drawing.Size(98, 23)
        Me.btnAddObjects.TabIndex = 23
        Me.btnAddObjects.Text = "      Add"
        Me.btnAddObjects.UseVisualStyleBackColor = True
        '
        'cboAddBy
        '
        Me.cboAddBy.FormattingEnabled = True
        Me.cboAddBy.Location = New System.Drawing.Point(54, 26)
        Me.cboAddBy.Name = "cboAddBy"
        Me.cboAddBy.Size = New System.Drawing.Size(321, 23)
        Me.cboAddBy.TabIndex = 22
        Me.cboAddBy.Text = "by chainage range at interval"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(14, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 22)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Add:"
        '
        'btnDeleteAllObjects
        '
        Me.btnDeleteAllObjects.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDeleteAllObjects.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteAllObjects.Location = New System.Drawing.Point(583, 284)
        Me.btnDeleteAllObjects.Name = "btnDeleteAllObjects"
        Me.btnDeleteAllObjects.Size = New System.Drawing.Size(142, 23)
        Me.btnDeleteAllObjects.TabIndex = 20
        Me.btnDeleteAllObjects.Text = "      Delete All Objects"
        Me.btnDeleteAllObjects.UseVisualStyleBackColor = True
        '
        'btnDeleteObject
        '
        Me.btnDeleteObject.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDeleteObject.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteObject.Location = New System.Drawing.Point(462, 284)
        Me.btnDeleteObject.Name = "btnDeleteObject"
        Me.btnDeleteObject.Size = New System.Drawing.Size(115, 23)
        Me.btnDeleteObject.TabIndex = 19
        Me.btnDeleteObject.Text = "      Delete Object"
        Me.btnDeleteObject.UseVisualStyleBackColor = True
        '
        'dgvObjects
        '
        Me.dgvObjects.AllowUserToAddRows = False
        Me.dgvObjects.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvObjects.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.dgvObjects.Location = New System.Drawing.Point(17, 64)
        Me.dgvObjects.Name = "dgvObjects"
        Me.dgvObjects.Size = New System.Drawing.Size(708, 211)
        Me.dgvObjects.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.HeaderText = "Chainage"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 80
        '
        'Column2
        '
        Me.Column2.HeaderText = "Scale"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 50
        '
        'Column3
        '
        Me.Column3.HeaderText = "Path"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 450
        '
        'Column4
        '
        Me.Column4.HeaderText = ""
        Me.Column4.Name = "Column4"
        Me.Column4.Text = "..."
        Me.Column4.UseColumnTextForButtonValue = True
        Me.Column4.Width = 50
        '
        'btnSetPosition
        '
        Me.btnSetPosition.Location = New System.Drawing.Point(68, 73)
        Me.btnSetPosition.Name = "btnSetPosition"
        Me.btnSetPosition.Size = New System.Drawing.Size(169, 31)
        Me.btnSetPosition.TabIndex = 17
        Me.btnSetPosition.Text = "Setup Position"
        Me.btnSetPosition.UseVisualStyleBackColor = True
        '
        'txtGroupName
        '
        Me.txtGroupName.Location = New System.Drawing.Point(68, 27)
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(697, 23)
        Me.txtGroupName.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Name:"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(884, 472)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 35)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'AJEBfrmVisObjectGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1043, 511)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpObjectGroup)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisObjectGroup"
        Me.Text = "Object Groups"
        Me.GroupBox1.ResumeLayout(False)
        Me.grpObjectGroup.ResumeLayout(False)
        Me.grpObjectGroup.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgvObjects, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lstGroups As ListBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnDeleteGroup As Button
    Friend WithEvents btnAddGroup As Button
    Friend WithEvents grpObjectGroup As GroupBox
    Friend WithEvents txtGroupName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnSetPosition As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents dgvObjects As DataGridView
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents rdoGroupOff As RadioButton
    Friend WithEvents rdoGroupOn As RadioButton
    Friend WithEvents btnDeleteAllObjects As Button
    Friend WithEvents btnDeleteObject As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents btnAddObjects As Button
    Friend WithEvents cboAddBy As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnExplodeGroup As Button
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewButtonColumn
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtGroupSpeed As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents chkAnimate As CheckBox
    Friend WithEvents chkReverse As CheckBox
    Friend WithEvents btnCopyGroup As Button
End Class
