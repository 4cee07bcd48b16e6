<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmLoftManager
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
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.btnPnl1Pick2 = New System.Windows.Forms.Button()
        Me.txtAddedElevation = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtAddedOffset = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboMaterial = New System.Windows.Forms.ComboBox()
        Me.btnPickBasePoint = New System.Windows.Forms.Button()
        Me.txtBasePoint = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnPickPoly = New System.Windows.Forms.Button()
        Me.txtPolyID = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnPickEndChainage = New System.Windows.Forms.Button()
        Me.btnPickStartChainage = New System.Windows.Forms.Button()
        Me.txtEndChainage = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtStartChainage = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboCode = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboString = New System.Windows.Forms.ComboBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAddGroup = New System.Windows.Forms.Button()
        Me.lstLoftGroups = New System.Windows.Forms.ListBox()
        Me.btnDeleteGroup = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkShowLofts = New System.Windows.Forms.CheckBox()
        Me.grpDetails.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(535, 336)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 35)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.btnPnl1Pick2)
        Me.grpDetails.Controls.Add(Me.txtAddedElevation)
        Me.grpDetails.Controls.Add(Me.Label10)
        Me.grpDetails.Controls.Add(Me.txtAddedOffset)
        Me.grpDetails.Controls.Add(Me.Label9)
        Me.grpDetails.Controls.Add(Me.Label8)
        Me.grpDetails.Controls.Add(Me.cboMaterial)
        Me.grpDetails.Controls.Add(Me.btnPickBasePoint)
        Me.grpDetails.Controls.Add(Me.txtBasePoint)
        Me.grpDetails.Controls.Add(Me.Label7)
        Me.grpDetails.Controls.Add(Me.btnPickPoly)
        Me.grpDetails.Controls.Add(Me.txtPolyID)
        Me.grpDetails.Controls.Add(Me.Label6)
        Me.grpDetails.Controls.Add(Me.btnPickEndChainage)
        Me.grpDetails.Controls.Add(Me.btnPickStartChainage)
        Me.grpDetails.Controls.Add(Me.txtEndChainage)
        Me.grpDetails.Controls.Add(Me.Label5)
        Me.grpDetails.Controls.Add(Me.txtStartChainage)
        Me.grpDetails.Controls.Add(Me.Label4)
        Me.grpDetails.Controls.Add(Me.Label3)
        Me.grpDetails.Controls.Add(Me.cboCode)
        Me.grpDetails.Controls.Add(Me.Label2)
        Me.grpDetails.Controls.Add(Me.cboString)
        Me.grpDetails.Controls.Add(Me.txtName)
        Me.grpDetails.Controls.Add(Me.Label1)
        Me.grpDetails.Enabled = False
        Me.grpDetails.Location = New System.Drawing.Point(254, 9)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(431, 321)
        Me.grpDetails.TabIndex = 12
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Details"
        '
        'btnPnl1Pick2
        '
        Me.btnPnl1Pick2.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl1Pick2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl1Pick2.Location = New System.Drawing.Point(388, 49)
        Me.btnPnl1Pick2.Name = "btnPnl1Pick2"
        Me.btnPnl1Pick2.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl1Pick2.TabIndex = 42
        Me.btnPnl1Pick2.UseVisualStyleBackColor = True
        '
        'txtAddedElevation
        '
        Me.txtAddedElevation.Location = New System.Drawing.Point(118, 255)
        Me.txtAddedElevation.Name = "txtAddedElevation"
        Me.txtAddedElevation.Size = New System.Drawing.Size(103, 23)
        Me.txtAddedElevation.TabIndex = 41
        Me.txtAddedElevation.Tag = ""
        Me.txtAddedElevation.Text = "0"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 258)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 15)
        Me.Label10.TabIndex = 40
        Me.Label10.Text = "Added Elevation:"
        '
        'txtAddedOffset
        '
        Me.txtAddedOffset.Location = New System.Drawing.Point(118, 226)
        Me.txtAddedOffset.Name = "txtAddedOffset"
        Me.txtAddedOffset.Size = New System.Drawing.Size(103, 23)
        Me.txtAddedOffset.TabIndex = 39
        Me.txtAddedOffset.Tag = ""
        Me.txtAddedOffset.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 229)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 15)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "Added Offset:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 287)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 15)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Material:"
        '
        'cboMaterial
        '
        Me.cboMaterial.FormattingEnabled = True
        Me.cboMaterial.Location = New System.Drawing.Point(118, 284)
        Me.cboMaterial.Name = "cboMaterial"
        Me.cboMaterial.Size = New System.Drawing.Size(300, 23)
        Me.cboMaterial.TabIndex = 36
        '
        'btnPickBasePoint
        '
        Me.btnPickBasePoint.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickBasePoint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickBasePoint.Location = New System.Drawing.Point(227, 196)
        Me.btnPickBasePoint.Name = "btnPickBasePoint"
        Me.btnPickBasePoint.Size = New System.Drawing.Size(27, 23)
        Me.btnPickBasePoint.TabIndex = 35
        Me.btnPickBasePoint.UseVisualStyleBackColor = True
        '
        'txtBasePoint
        '
        Me.txtBasePoint.Location = New System.Drawing.Point(118, 197)
        Me.txtBasePoint.Name = "txtBasePoint"
        Me.txtBasePoint.Size = New System.Drawing.Size(103, 23)
        Me.txtBasePoint.TabIndex = 34
        Me.txtBasePoint.Tag = ""
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 200)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 15)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "Base Point:"
        '
        'btnPickPoly
        '
        Me.btnPickPoly.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickPoly.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickPoly.Location = New System.Drawing.Point(227, 167)
        Me.btnPickPoly.Name = "btnPickPoly"
        Me.btnPickPoly.Size = New System.Drawing.Size(27, 23)
        Me.btnPickPoly.TabIndex = 32
        Me.btnPickPoly.UseVisualStyleBackColor = True
        '
        'txtPolyID
        '
        Me.txtPolyID.Location = New System.Drawing.Point(118, 168)
        Me.txtPolyID.Name = "txtPolyID"
        Me.txtPolyID.Size = New System.Drawing.Size(103, 23)
        Me.txtPolyID.TabIndex = 31
        Me.txtPolyID.Tag = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 171)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 15)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Polyline ID:"
        '
        'btnPickEndChainage
        '
        Me.btnPickEndChainage.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickEndChainage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickEndChainage.Location = New System.Drawing.Point(227, 138)
        Me.btnPickEndChainage.Name = "btnPickEndChainage"
        Me.btnPickEndChainage.Size = New System.Drawing.Size(27, 23)
        Me.btnPickEndChainage.TabIndex = 29
        Me.btnPickEndChainage.UseVisualStyleBackColor = True
        '
        'btnPickStartChainage
        '
        Me.btnPickStartChainage.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickStartChainage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickStartChainage.Location = New System.Drawing.Point(227, 109)
        Me.btnPickStartChainage.Name = "btnPickStartChainage"
        Me.btnPickStartChainage.Size = New System.Drawing.Size(27, 23)
        Me.btnPickStartChainage.TabIndex = 28
        Me.btnPickStartChainage.UseVisualStyleBackColor = True
        '
        'txtEndChainage
        '
        Me.txtEndChainage.Location = New System.Drawing.Point(118, 139)
        Me.txtEndChainage.Name = "txtEndChainage"
        Me.txtEndChainage.Size = New System.Drawing.Size(103, 23)
        Me.txtEndChainage.TabIndex = 27
        Me.txtEndChainage.Tag = ""
        Me.txtEndChainage.Text = "10000"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 142)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 15)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "End Chainage:"
        '
        'txtStartChainage
        '
        Me.txtStartChainage.Location = New System.Drawing.Point(118, 110)
        Me.txtStartChainage.Name = "txtStartChainage"
        Me.txtStartChainage.Size = New System.Drawing.Size(103, 23)
        Me.txtStartChainage.TabIndex = 25
        Me.txtStartChainage.Text = "-1000"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 15)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Start Chainage:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 15)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Code:"
        '
        'cboCode
        '
        Me.cboCode.FormattingEnabled = True
        Me.cboCode.Location = New System.Drawing.Point(118, 81)
        Me.cboCode.Name = "cboCode"
        Me.cboCode.Size = New System.Drawing.Size(103, 23)
        Me.cboCode.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 15)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "String:"
        '
        'cboString
        '
        Me.cboString.FormattingEnabled = True
        Me.cboString.Location = New System.Drawing.Point(118, 52)
        Me.cboString.Name = "cboString"
        Me.cboString.Size = New System.Drawing.Size(267, 23)
        Me.cboString.TabIndex = 20
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(118, 23)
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
        'btnAddGroup
        '
        Me.btnAddGroup.Image = My.Resources.Resources.Add_16x16
        Me.btnAddGroup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddGroup.Location = New System.Drawing.Point(11, 289)
        Me.btnAddGroup.Name = "btnAddGroup"
        Me.btnAddGroup.Size = New System.Drawing.Size(98, 23)
        Me.btnAddGroup.TabIndex = 21
        Me.btnAddGroup.Text = "      Add Group"
        Me.btnAddGroup.UseVisualStyleBackColor = True
        '
        'lstLoftGroups
        '
        Me.lstLoftGroups.FormattingEnabled = True
        Me.lstLoftGroups.IntegralHeight = False
        Me.lstLoftGroups.ItemHeight = 15
        Me.lstLoftGroups.Location = New System.Drawing.Point(10, 23)
        Me.lstLoftGroups.Name = "lstLoftGroups"
        Me.lstLoftGroups.Size = New System.Drawing.Size(219, 259)
        Me.lstLoftGroups.TabIndex = 0
        '
        'btnDeleteGroup
        '
        Me.btnDeleteGroup.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDeleteGroup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteGroup.Location = New System.Drawing.Point(115, 289)
        Me.btnDeleteGroup.Name = "btnDeleteGroup"
        Me.btnDeleteGroup.Size = New System.Drawing.Size(115, 23)
        Me.btnDeleteGroup.TabIndex = 22
        Me.btnDeleteGroup.Text = "      Delete Group"
        Me.btnDeleteGroup.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDeleteGroup)
        Me.GroupBox1.Controls.Add(Me.btnAddGroup)
        Me.GroupBox1.Controls.Add(Me.lstLoftGroups)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(236, 321)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Loft Groups"
        '
        'chkShowLofts
        '
        Me.chkShowLofts.AutoSize = True
        Me.chkShowLofts.Checked = True
        Me.chkShowLofts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowLofts.Location = New System.Drawing.Point(157, 345)
        Me.chkShowLofts.Name = "chkShowLofts"
        Me.chkShowLofts.Size = New System.Drawing.Size(84, 19)
        Me.chkShowLofts.TabIndex = 14
        Me.chkShowLofts.Text = "Show Lofts"
        Me.chkShowLofts.UseVisualStyleBackColor = True
        Me.chkShowLofts.Visible = False
        '
        'AJEBfrmLoftManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(691, 377)
        Me.Controls.Add(Me.chkShowLofts)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpDetails)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmLoftManager"
        Me.Text = "Polyline Lofts"
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnClose As Button
    Friend WithEvents grpDetails As GroupBox
    Friend WithEvents txtName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnAddGroup As Button
    Friend WithEvents lstLoftGroups As ListBox
    Friend WithEvents btnDeleteGroup As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtEndChainage As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtStartChainage As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents cboCode As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboString As ComboBox
    Friend WithEvents txtAddedElevation As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtAddedOffset As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents cboMaterial As ComboBox
    Friend WithEvents btnPickBasePoint As Button
    Friend WithEvents txtBasePoint As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btnPickPoly As Button
    Friend WithEvents txtPolyID As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents btnPickEndChainage As Button
    Friend WithEvents btnPickStartChainage As Button
    Friend WithEvents chkShowLofts As CheckBox
    Friend WithEvents btnPnl1Pick2 As Button
End Class
