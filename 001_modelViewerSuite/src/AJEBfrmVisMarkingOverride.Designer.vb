<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisMarkingOverride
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
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lstOverrides = New System.Windows.Forms.ListBox()
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnPickPoint2 = New System.Windows.Forms.Button()
        Me.txtStartChainage = New System.Windows.Forms.TextBox()
        Me.txtEndChainage = New System.Windows.Forms.TextBox()
        Me.btnPickPoint = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.grpReplace2 = New System.Windows.Forms.GroupBox()
        Me.btnShowSightTables2 = New System.Windows.Forms.Button()
        Me.chkOverride2 = New System.Windows.Forms.CheckBox()
        Me.txtOffset2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboStyle2 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.grpReplace1 = New System.Windows.Forms.GroupBox()
        Me.btnShowSightTables1 = New System.Windows.Forms.Button()
        Me.chkOverride1 = New System.Windows.Forms.CheckBox()
        Me.txtOffset1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboStyle1 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtSearchRight = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSearchLeft = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboSearchAlignment = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdoOff = New System.Windows.Forms.RadioButton()
        Me.rdoOn = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.grpReplace2.SuspendLayout()
        Me.grpReplace1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDelete)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.lstOverrides)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 73)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(259, 406)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Overrides"
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(128, 375)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(121, 23)
        Me.btnDelete.TabIndex = 24
        Me.btnDelete.Text = "      Delete Override"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Image = My.Resources.Resources.Add_16x16
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.Location = New System.Drawing.Point(6, 375)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(116, 23)
        Me.btnAdd.TabIndex = 23
        Me.btnAdd.Text = "      Add Override"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lstOverrides
        '
        Me.lstOverrides.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstOverrides.FormattingEnabled = True
        Me.lstOverrides.ItemHeight = 15
        Me.lstOverrides.Location = New System.Drawing.Point(6, 22)
        Me.lstOverrides.Name = "lstOverrides"
        Me.lstOverrides.Size = New System.Drawing.Size(243, 347)
        Me.lstOverrides.TabIndex = 0
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.GroupBox4)
        Me.grpDetails.Controls.Add(Me.grpReplace2)
        Me.grpDetails.Controls.Add(Me.grpReplace1)
        Me.grpDetails.Controls.Add(Me.GroupBox3)
        Me.grpDetails.Controls.Add(Me.txtName)
        Me.grpDetails.Controls.Add(Me.Label1)
        Me.grpDetails.Enabled = False
        Me.grpDetails.Location = New System.Drawing.Point(278, 8)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(475, 471)
        Me.grpDetails.TabIndex = 1
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Details"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.btnPickPoint2)
        Me.GroupBox4.Controls.Add(Me.txtStartChainage)
        Me.GroupBox4.Controls.Add(Me.txtEndChainage)
        Me.GroupBox4.Controls.Add(Me.btnPickPoint)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Location = New System.Drawing.Point(15, 160)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(448, 90)
        Me.GroupBox4.TabIndex = 38
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Override Region"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 31)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(87, 15)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Start Chainage:"
        '
        'btnPickPoint2
        '
        Me.btnPickPoint2.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickPoint2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickPoint2.Location = New System.Drawing.Point(185, 56)
        Me.btnPickPoint2.Name = "btnPickPoint2"
        Me.btnPickPoint2.Size = New System.Drawing.Size(27, 23)
        Me.btnPickPoint2.TabIndex = 37
        Me.btnPickPoint2.UseVisualStyleBackColor = True
        '
        'txtStartChainage
        '
        Me.txtStartChainage.Location = New System.Drawing.Point(105, 28)
        Me.txtStartChainage.Name = "txtStartChainage"
        Me.txtStartChainage.Size = New System.Drawing.Size(74, 23)
        Me.txtStartChainage.TabIndex = 30
        Me.txtStartChainage.Text = "0"
        Me.txtStartChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtEndChainage
        '
        Me.txtEndChainage.Location = New System.Drawing.Point(105, 57)
        Me.txtEndChainage.Name = "txtEndChainage"
        Me.txtEndChainage.Size = New System.Drawing.Size(74, 23)
        Me.txtEndChainage.TabIndex = 35
        Me.txtEndChainage.Text = "10000"
        Me.txtEndChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnPickPoint
        '
        Me.btnPickPoint.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickPoint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickPoint.Location = New System.Drawing.Point(185, 27)
        Me.btnPickPoint.Name = "btnPickPoint"
        Me.btnPickPoint.Size = New System.Drawing.Size(27, 23)
        Me.btnPickPoint.TabIndex = 34
        Me.btnPickPoint.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 60)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 15)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "End Chainage:"
        '
        'grpReplace2
        '
        Me.grpReplace2.Controls.Add(Me.btnShowSightTables2)
        Me.grpReplace2.Controls.Add(Me.chkOverride2)
        Me.grpReplace2.Controls.Add(Me.txtOffset2)
        Me.grpReplace2.Controls.Add(Me.Label7)
        Me.grpReplace2.Controls.Add(Me.cboStyle2)
        Me.grpReplace2.Controls.Add(Me.Label8)
        Me.grpReplace2.Location = New System.Drawing.Point(13, 362)
        Me.grpReplace2.Name = "grpReplace2"
        Me.grpReplace2.Size = New System.Drawing.Size(449, 97)
        Me.grpReplace2.TabIndex = 29
        Me.grpReplace2.TabStop = False
        Me.grpReplace2.Text = "       Override Replacement 2"
        '
        'btnShowSightTables2
        '
        Me.btnShowSightTables2.Image = My.Resources.Resources.Edit_16x16
        Me.btnShowSightTables2.Location = New System.Drawing.Point(412, 35)
        Me.btnShowSightTables2.Name = "btnShowSightTables2"
        Me.btnShowSightTables2.Size = New System.Drawing.Size(25, 23)
        Me.btnShowSightTables2.TabIndex = 29
        Me.btnShowSightTables2.UseVisualStyleBackColor = True
        '
        'chkOverride2
        '
        Me.chkOverride2.AutoSize = True
        Me.chkOverride2.Location = New System.Drawing.Point(10, 0)
        Me.chkOverride2.Name = "chkOverride2"
        Me.chkOverride2.Size = New System.Drawing.Size(15, 14)
        Me.chkOverride2.TabIndex = 28
        Me.chkOverride2.UseVisualStyleBackColor = True
        '
        'txtOffset2
        '
        Me.txtOffset2.Location = New System.Drawing.Point(105, 61)
        Me.txtOffset2.Name = "txtOffset2"
        Me.txtOffset2.Size = New System.Drawing.Size(54, 23)
        Me.txtOffset2.TabIndex = 27
        Me.txtOffset2.Text = ".1"
        Me.txtOffset2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 15)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Offset:"
        '
        'cboStyle2
        '
        Me.cboStyle2.FormattingEnabled = True
        Me.cboStyle2.Location = New System.Drawing.Point(105, 32)
        Me.cboStyle2.Name = "cboStyle2"
        Me.cboStyle2.Size = New System.Drawing.Size(301, 23)
        Me.cboStyle2.TabIndex = 25
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 15)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Style:"
        '
        'grpReplace1
        '
        Me.grpReplace1.Controls.Add(Me.btnShowSightTables1)
        Me.grpReplace1.Controls.Add(Me.chkOverride1)
        Me.grpReplace1.Controls.Add(Me.txtOffset1)
        Me.grpReplace1.Controls.Add(Me.Label6)
        Me.grpReplace1.Controls.Add(Me.cboStyle1)
        Me.grpReplace1.Controls.Add(Me.Label5)
        Me.grpReplace1.Location = New System.Drawing.Point(13, 259)
        Me.grpReplace1.Name = "grpReplace1"
        Me.grpReplace1.Size = New System.Drawing.Size(449, 97)
        Me.grpReplace1.TabIndex = 23
        Me.grpReplace1.TabStop = False
        Me.grpReplace1.Text = "       Override Replacement 1"
        '
        'btnShowSightTables1
        '
        Me.btnShowSightTables1.Image = My.Resources.Resources.Edit_16x16
        Me.btnShowSightTables1.Location = New System.Drawing.Point(412, 32)
        Me.btnShowSightTables1.Name = "btnShowSightTables1"
        Me.btnShowSightTables1.Size = New System.Drawing.Size(25, 23)
        Me.btnShowSightTables1.TabIndex = 29
        Me.btnShowSightTables1.UseVisualStyleBackColor = True
        '
        'chkOverride1
        '
        Me.chkOverride1.AutoSize = True
        Me.chkOverride1.Location = New System.Drawing.Point(10, 0)
        Me.chkOverride1.Name = "chkOverride1"
        Me.chkOverride1.Size = New System.Drawing.Size(15, 14)
        Me.chkOverride1.TabIndex = 28
        Me.chkOverride1.UseVisualStyleBackColor = True
        '
        'txtOffset1
        '
        Me.txtOffset1.Location = New System.Drawing.Point(105, 61)
        Me.txtOffset1.Name = "txtOffset1"
        Me.txtOffset1.Size = New System.Drawing.Size(54, 23)
        Me.txtOffset1.TabIndex = 27
        Me.txtOffset1.Text = "-.1"
        Me.txtOffset1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 15)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Offset:"
        '
        'cboStyle1
        '
        Me.cboStyle1.FormattingEnabled = True
        Me.cboStyle1.Location = New System.Drawing.Point(105, 32)
        Me.cboStyle1.Name = "cboStyle1"
        Me.cboStyle1.Size = New System.Drawing.Size(301, 23)
        Me.cboStyle1.TabIndex = 25
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 15)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Style:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtSearchRight)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtSearchLeft)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.cboSearchAlignment)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 61)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(449, 93)
        Me.GroupBox3.TabIndex = 22
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Search Parameters"
        '
        'txtSearchRight
        '
        Me.txtSearchRight.Location = New System.Drawing.Point(258, 55)
        Me.txtSearchRight.Name = "txtSearchRight"
        Me.txtSearchRight.Size = New System.Drawing.Size(54, 23)
        Me.txtSearchRight.TabIndex = 27
        Me.txtSearchRight.Text = ".2"
        Me.txtSearchRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(170, 58)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 15)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Offset Right:"
        '
        'txtSearchLeft
        '
        Me.txtSearchLeft.Location = New System.Drawing.Point(106, 55)
        Me.txtSearchLeft.Name = "txtSearchLeft"
        Me.txtSearchLeft.Size = New System.Drawing.Size(54, 23)
        Me.txtSearchLeft.TabIndex = 25
        Me.txtSearchLeft.Text = "-.2"
        Me.txtSearchLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 15)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Offset Left:"
        '
        'cboSearchAlignment
        '
        Me.cboSearchAlignment.FormattingEnabled = True
        Me.cboSearchAlignment.Location = New System.Drawing.Point(106, 26)
        Me.cboSearchAlignment.Name = "cboSearchAlignment"
        Me.cboSearchAlignment.Size = New System.Drawing.Size(332, 23)
        Me.cboSearchAlignment.TabIndex = 23
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 15)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Alignment:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(107, 28)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(356, 23)
        Me.txtName.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 15)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Name:"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(603, 485)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 35)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdoOff)
        Me.GroupBox2.Controls.Add(Me.rdoOn)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(259, 53)
        Me.GroupBox2.TabIndex = 24
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Apply Overrides"
        '
        'rdoOff
        '
        Me.rdoOff.AutoSize = True
        Me.rdoOff.Location = New System.Drawing.Point(88, 22)
        Me.rdoOff.Name = "rdoOff"
        Me.rdoOff.Size = New System.Drawing.Size(42, 19)
        Me.rdoOff.TabIndex = 2
        Me.rdoOff.Text = "Off"
        Me.rdoOff.UseVisualStyleBackColor = True
        '
        'rdoOn
        '
        Me.rdoOn.AutoSize = True
        Me.rdoOn.Checked = True
        Me.rdoOn.Location = New System.Drawing.Point(22, 22)
        Me.rdoOn.Name = "rdoOn"
        Me.rdoOn.Size = New System.Drawing.Size(41, 19)
        Me.rdoOn.TabIndex = 1
        Me.rdoOn.TabStop = True
        Me.rdoOn.Text = "On"
        Me.rdoOn.UseVisualStyleBackColor = True
        '
        'AJEBfrmVisMarkingOverride
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(760, 524)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpDetails)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisMarkingOverride"
        Me.Text = "Marking Overrides"
        Me.GroupBox1.ResumeLayout(False)
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.grpReplace2.ResumeLayout(False)
        Me.grpReplace2.PerformLayout()
        Me.grpReplace1.ResumeLayout(False)
        Me.grpReplace1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lstOverrides As ListBox
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents grpDetails As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents cboSearchAlignment As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents grpReplace2 As GroupBox
    Friend WithEvents chkOverride2 As CheckBox
    Friend WithEvents txtOffset2 As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cboStyle2 As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents grpReplace1 As GroupBox
    Friend WithEvents chkOverride1 As CheckBox
    Friend WithEvents txtOffset1 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cboStyle1 As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtSearchRight As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtSearchLeft As TextBox
    Friend WithEvents btnClose As Button
    Friend WithEvents txtStartChainage As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents btnPickPoint2 As Button
    Friend WithEvents txtEndChainage As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents btnPickPoint As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rdoOff As RadioButton
    Friend WithEvents rdoOn As RadioButton
    Friend WithEvents btnShowSightTables2 As Button
    Friend WithEvents btnShowSightTables1 As Button
End Class
