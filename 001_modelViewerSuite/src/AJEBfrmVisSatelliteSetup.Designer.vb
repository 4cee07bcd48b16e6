<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisSatelliteSetup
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
        Me.btnConfirm = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboCodeStyleTables = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkCreateCogoPoints = New System.Windows.Forms.CheckBox()
        Me.grpStartLocation = New System.Windows.Forms.GroupBox()
        Me.lblStartLocation = New System.Windows.Forms.Label()
        Me.btnSetStartingLocation = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.rdoPRJ = New System.Windows.Forms.RadioButton()
        Me.rdoProjectionList = New System.Windows.Forms.RadioButton()
        Me.grpPRJ = New System.Windows.Forms.GroupBox()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.grpProjectionList = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboSystem = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboCategory = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rdoFeet = New System.Windows.Forms.RadioButton()
        Me.rdoMetres = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnPickPoint = New System.Windows.Forms.Button()
        Me.lblSurface = New System.Windows.Forms.Label()
        Me.cboSurfaces = New System.Windows.Forms.ComboBox()
        Me.lblElevation = New System.Windows.Forms.Label()
        Me.txtElevation = New System.Windows.Forms.TextBox()
        Me.rdoSpecifyElevation = New System.Windows.Forms.RadioButton()
        Me.rdoReferenceSurface = New System.Windows.Forms.RadioButton()
        Me.rdoNoShift = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTransparency = New System.Windows.Forms.TextBox()
        Me.btnColour = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.cmdARDHelpSystem = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.grpStartLocation.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.grpPRJ.SuspendLayout()
        Me.grpProjectionList.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnConfirm
        '
        Me.btnConfirm.Location = New System.Drawing.Point(12, 519)
        Me.btnConfirm.Name = "btnConfirm"
        Me.btnConfirm.Size = New System.Drawing.Size(174, 35)
        Me.btnConfirm.TabIndex = 12
        Me.btnConfirm.Text = "Confirm Satellite Data"
        Me.btnConfirm.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Controls.Add(Me.grpStartLocation)
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.GroupBox1)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(606, 512)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtCode)
        Me.GroupBox6.Controls.Add(Me.Label1)
        Me.GroupBox6.Controls.Add(Me.cboCodeStyleTables)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.chkCreateCogoPoints)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 238)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(588, 68)
        Me.GroupBox6.TabIndex = 23
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "     Create Cogo Points"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(472, 27)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(69, 23)
        Me.txtCode.TabIndex = 59
        Me.txtCode.Text = "NS"
        Me.txtCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(421, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 15)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "Code:"
        '
        'cboCodeStyleTables
        '
        Me.cboCodeStyleTables.FormattingEnabled = True
        Me.cboCodeStyleTables.Location = New System.Drawing.Point(128, 27)
        Me.cboCodeStyleTables.Name = "cboCodeStyleTables"
        Me.cboCodeStyleTables.Size = New System.Drawing.Size(276, 23)
        Me.cboCodeStyleTables.TabIndex = 56
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 15)
        Me.Label8.TabIndex = 57
        Me.Label8.Text = "Code Set Table:"
        '
        'chkCreateCogoPoints
        '
        Me.chkCreateCogoPoints.AutoSize = True
        Me.chkCreateCogoPoints.Location = New System.Drawing.Point(5, 0)
        Me.chkCreateCogoPoints.Name = "chkCreateCogoPoints"
        Me.chkCreateCogoPoints.Size = New System.Drawing.Size(15, 14)
        Me.chkCreateCogoPoints.TabIndex = 0
        Me.chkCreateCogoPoints.UseVisualStyleBackColor = True
        '
        'grpStartLocation
        '
        Me.grpStartLocation.Controls.Add(Me.lblStartLocation)
        Me.grpStartLocation.Controls.Add(Me.btnSetStartingLocation)
        Me.grpStartLocation.Enabled = False
        Me.grpStartLocation.Location = New System.Drawing.Point(8, 446)
        Me.grpStartLocation.Name = "grpStartLocation"
        Me.grpStartLocation.Size = New System.Drawing.Size(587, 53)
        Me.grpStartLocation.TabIndex = 22
        Me.grpStartLocation.TabStop = False
        Me.grpStartLocation.Text = "Initial Location (optional)"
        '
        'lblStartLocation
        '
        Me.lblStartLocation.AutoSize = True
        Me.lblStartLocation.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartLocation.Location = New System.Drawing.Point(21, 28)
        Me.lblStartLocation.Name = "lblStartLocation"
        Me.lblStartLocation.Size = New System.Drawing.Size(89, 15)
        Me.lblStartLocation.TabIndex = 23
        Me.lblStartLocation.Text = "Location not set"
        '
        'btnSetStartingLocation
        '
        Me.btnSetStartingLocation.Image = My.Resources.Resources.PickFromDrawing
        Me.btnSetStartingLocation.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSetStartingLocation.Location = New System.Drawing.Point(552, 24)
        Me.btnSetStartingLocation.Name = "btnSetStartingLocation"
        Me.btnSetStartingLocation.Size = New System.Drawing.Size(27, 23)
        Me.btnSetStartingLocation.TabIndex = 22
        Me.btnSetStartingLocation.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.rdoPRJ)
        Me.GroupBox5.Controls.Add(Me.rdoProjectionList)
        Me.GroupBox5.Controls.Add(Me.grpPRJ)
        Me.GroupBox5.Controls.Add(Me.grpProjectionList)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 13)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(588, 145)
        Me.GroupBox5.TabIndex = 14
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Coordinate System"
        '
        'rdoPRJ
        '
        Me.rdoPRJ.AutoSize = True
        Me.rdoPRJ.Location = New System.Drawing.Point(123, 23)
        Me.rdoPRJ.Name = "rdoPRJ"
        Me.rdoPRJ.Size = New System.Drawing.Size(64, 19)
        Me.rdoPRJ.TabIndex = 2
        Me.rdoPRJ.Text = "PRJ File"
        Me.rdoPRJ.UseVisualStyleBackColor = True
        '
        'rdoProjectionList
        '
        Me.rdoProjectionList.AutoSize = True
        Me.rdoProjectionList.Checked = True
        Me.rdoProjectionList.Location = New System.Drawing.Point(17, 23)
        Me.rdoProjectionList.Name = "rdoProjectionList"
        Me.rdoProjectionList.Size = New System.Drawing.Size(100, 19)
        Me.rdoProjectionList.TabIndex = 1
        Me.rdoProjectionList.TabStop = True
        Me.rdoProjectionList.Text = "Projection List"
        Me.rdoProjectionList.UseVisualStyleBackColor = True
        '
        'grpPRJ
        '
        Me.grpPRJ.Controls.Add(Me.lblFilename)
        Me.grpPRJ.Controls.Add(Me.btnBrowse)
        Me.grpPRJ.Controls.Add(Me.LinkLabel1)
        Me.grpPRJ.Location = New System.Drawing.Point(9, 44)
        Me.grpPRJ.Name = "grpPRJ"
        Me.grpPRJ.Size = New System.Drawing.Size(569, 94)
        Me.grpPRJ.TabIndex = 4
        Me.grpPRJ.TabStop = False
        Me.grpPRJ.Visible = False
        '
        'lblFilename
        '
        Me.lblFilename.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFilename.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilename.Location = New System.Drawing.Point(11, 19)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFilename.Size = New System.Drawing.Size(471, 30)
        Me.lblFilename.TabIndex = 11
        Me.lblFilename.Text = "Specify ESRI Prj FIle for projection"
        Me.lblFilename.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnBrowse
        '
        Me.btnBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.Location = New System.Drawing.Point(488, 19)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(65, 30)
        Me.btnBrowse.TabIndex = 18
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(10, 59)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(295, 15)
        Me.LinkLabel1.TabIndex = 20
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Visit SpatialReference.org to download required .prj file"
        '
        'grpProjectionList
        '
        Me.grpProjectionList.Controls.Add(Me.Label3)
        Me.grpProjectionList.Controls.Add(Me.cboSystem)
        Me.grpProjectionList.Controls.Add(Me.Label2)
        Me.grpProjectionList.Controls.Add(Me.cboCategory)
        Me.grpProjectionList.Location = New System.Drawing.Point(10, 42)
        Me.grpProjectionList.Name = "grpProjectionList"
        Me.grpProjectionList.Size = New System.Drawing.Size(569, 92)
        Me.grpProjectionList.TabIndex = 3
        Me.grpProjectionList.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 15)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "System:"
        '
        'cboSystem
        '
        Me.cboSystem.FormattingEnabled = True
        Me.cboSystem.Location = New System.Drawing.Point(80, 51)
        Me.cboSystem.Name = "cboSystem"
        Me.cboSystem.Size = New System.Drawing.Size(483, 23)
        Me.cboSystem.TabIndex = 23
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 15)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Category:"
        '
        'cboCategory
        '
        Me.cboCategory.FormattingEnabled = True
        Me.cboCategory.Location = New System.Drawing.Point(80, 22)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(483, 23)
        Me.cboCategory.TabIndex = 21
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rdoFeet)
        Me.GroupBox4.Controls.Add(Me.rdoMetres)
        Me.GroupBox4.Location = New System.Drawing.Point(252, 164)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(160, 68)
        Me.GroupBox4.TabIndex = 21
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Units (Elevation)"
        Me.GroupBox4.Visible = False
        '
        'rdoFeet
        '
        Me.rdoFeet.AutoSize = True
        Me.rdoFeet.Location = New System.Drawing.Point(91, 28)
        Me.rdoFeet.Name = "rdoFeet"
        Me.rdoFeet.Size = New System.Drawing.Size(47, 19)
        Me.rdoFeet.TabIndex = 1
        Me.rdoFeet.Text = "Feet"
        Me.rdoFeet.UseVisualStyleBackColor = True
        '
        'rdoMetres
        '
        Me.rdoMetres.AutoSize = True
        Me.rdoMetres.Checked = True
        Me.rdoMetres.Location = New System.Drawing.Point(12, 28)
        Me.rdoMetres.Name = "rdoMetres"
        Me.rdoMetres.Size = New System.Drawing.Size(61, 19)
        Me.rdoMetres.TabIndex = 0
        Me.rdoMetres.TabStop = True
        Me.rdoMetres.Text = "Metres"
        Me.rdoMetres.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnPickPoint)
        Me.GroupBox1.Controls.Add(Me.lblSurface)
        Me.GroupBox1.Controls.Add(Me.cboSurfaces)
        Me.GroupBox1.Controls.Add(Me.lblElevation)
        Me.GroupBox1.Controls.Add(Me.txtElevation)
        Me.GroupBox1.Controls.Add(Me.rdoSpecifyElevation)
        Me.GroupBox1.Controls.Add(Me.rdoReferenceSurface)
        Me.GroupBox1.Controls.Add(Me.rdoNoShift)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 312)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(588, 128)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Elevation Datum Shift"
        '
        'btnPickPoint
        '
        Me.btnPickPoint.Enabled = False
        Me.btnPickPoint.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickPoint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickPoint.Location = New System.Drawing.Point(552, 63)
        Me.btnPickPoint.Name = "btnPickPoint"
        Me.btnPickPoint.Size = New System.Drawing.Size(27, 23)
        Me.btnPickPoint.TabIndex = 21
        Me.btnPickPoint.UseVisualStyleBackColor = True
        '
        'lblSurface
        '
        Me.lblSurface.AutoSize = True
        Me.lblSurface.Enabled = False
        Me.lblSurface.Location = New System.Drawing.Point(12, 66)
        Me.lblSurface.Name = "lblSurface"
        Me.lblSurface.Size = New System.Drawing.Size(52, 15)
        Me.lblSurface.TabIndex = 20
        Me.lblSurface.Text = "Surface: "
        '
        'cboSurfaces
        '
        Me.cboSurfaces.Enabled = False
        Me.cboSurfaces.FormattingEnabled = True
        Me.cboSurfaces.Location = New System.Drawing.Point(128, 63)
        Me.cboSurfaces.Name = "cboSurfaces"
        Me.cboSurfaces.Size = New System.Drawing.Size(418, 23)
        Me.cboSurfaces.TabIndex = 19
        '
        'lblElevation
        '
        Me.lblElevation.AutoSize = True
        Me.lblElevation.Enabled = False
        Me.lblElevation.Location = New System.Drawing.Point(11, 95)
        Me.lblElevation.Name = "lblElevation"
        Me.lblElevation.Size = New System.Drawing.Size(61, 15)
        Me.lblElevation.TabIndex = 17
        Me.lblElevation.Text = "Elevation: "
        '
        'txtElevation
        '
        Me.txtElevation.Enabled = False
        Me.txtElevation.Location = New System.Drawing.Point(128, 92)
        Me.txtElevation.Name = "txtElevation"
        Me.txtElevation.Size = New System.Drawing.Size(84, 23)
        Me.txtElevation.TabIndex = 18
        Me.txtElevation.Text = "0"
        Me.txtElevation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rdoSpecifyElevation
        '
        Me.rdoSpecifyElevation.AutoSize = True
        Me.rdoSpecifyElevation.Location = New System.Drawing.Point(227, 31)
        Me.rdoSpecifyElevation.Name = "rdoSpecifyElevation"
        Me.rdoSpecifyElevation.Size = New System.Drawing.Size(114, 19)
        Me.rdoSpecifyElevation.TabIndex = 2
        Me.rdoSpecifyElevation.Text = "Specify Elevation"
        Me.rdoSpecifyElevation.UseVisualStyleBackColor = True
        '
        'rdoReferenceSurface
        '
        Me.rdoReferenceSurface.AutoSize = True
        Me.rdoReferenceSurface.Location = New System.Drawing.Point(98, 31)
        Me.rdoReferenceSurface.Name = "rdoReferenceSurface"
        Me.rdoReferenceSurface.Size = New System.Drawing.Size(119, 19)
        Me.rdoReferenceSurface.TabIndex = 1
        Me.rdoReferenceSurface.Text = "Reference Surface"
        Me.rdoReferenceSurface.UseVisualStyleBackColor = True
        '
        'rdoNoShift
        '
        Me.rdoNoShift.AutoSize = True
        Me.rdoNoShift.Checked = True
        Me.rdoNoShift.Location = New System.Drawing.Point(14, 31)
        Me.rdoNoShift.Name = "rdoNoShift"
        Me.rdoNoShift.Size = New System.Drawing.Size(68, 19)
        Me.rdoNoShift.TabIndex = 0
        Me.rdoNoShift.TabStop = True
        Me.rdoNoShift.Text = "No Shift"
        Me.rdoNoShift.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtTransparency)
        Me.GroupBox3.Controls.Add(Me.btnColour)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 164)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(238, 68)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Surface Colour"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(95, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 15)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Transparency:"
        '
        'txtTransparency
        '
        Me.txtTransparency.Location = New System.Drawing.Point(190, 27)
        Me.txtTransparency.Name = "txtTransparency"
        Me.txtTransparency.Size = New System.Drawing.Size(33, 23)
        Me.txtTransparency.TabIndex = 16
        Me.txtTransparency.Text = "0"
        Me.txtTransparency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnColour
        '
        Me.btnColour.BackColor = System.Drawing.Color.White
        Me.btnColour.Location = New System.Drawing.Point(15, 24)
        Me.btnColour.Name = "btnColour"
        Me.btnColour.Size = New System.Drawing.Size(73, 35)
        Me.btnColour.TabIndex = 11
        Me.btnColour.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(476, 517)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(106, 35)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "Cancel"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'cmdARDHelpSystem
        '
        Me.cmdARDHelpSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdARDHelpSystem.BackColor = System.Drawing.SystemColors.Control
        Me.cmdARDHelpSystem.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdARDHelpSystem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdARDHelpSystem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdARDHelpSystem.Image = My.Resources.Resources.VideoLink16x16
        Me.cmdARDHelpSystem.Location = New System.Drawing.Point(586, 519)
        Me.cmdARDHelpSystem.Name = "cmdARDHelpSystem"
        Me.cmdARDHelpSystem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdARDHelpSystem.Size = New System.Drawing.Size(32, 32)
        Me.cmdARDHelpSystem.TabIndex = 63
        Me.cmdARDHelpSystem.UseVisualStyleBackColor = False
        '
        'AJEBfrmVisSatelliteSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(624, 559)
        Me.Controls.Add(Me.cmdARDHelpSystem)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnConfirm)
        Me.Controls.Add(Me.GroupBox2)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisSatelliteSetup"
        Me.Text = "Satellite Setup"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.grpStartLocation.ResumeLayout(False)
        Me.grpStartLocation.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.grpPRJ.ResumeLayout(False)
        Me.grpPRJ.PerformLayout()
        Me.grpProjectionList.ResumeLayout(False)
        Me.grpProjectionList.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnConfirm As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtTransparency As TextBox
    Friend WithEvents btnColour As Button
    Friend WithEvents lblFilename As Label
    Friend WithEvents btnClose As Button
    Friend WithEvents btnBrowse As Button
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblElevation As Label
    Friend WithEvents txtElevation As TextBox
    Friend WithEvents rdoSpecifyElevation As RadioButton
    Friend WithEvents rdoReferenceSurface As RadioButton
    Friend WithEvents rdoNoShift As RadioButton
    Friend WithEvents lblSurface As Label
    Friend WithEvents cboSurfaces As ComboBox
    Friend WithEvents btnPickPoint As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents rdoFeet As RadioButton
    Friend WithEvents rdoMetres As RadioButton
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents grpProjectionList As GroupBox
    Friend WithEvents rdoPRJ As RadioButton
    Friend WithEvents rdoProjectionList As RadioButton
    Friend WithEvents Label2 As Label
    Friend WithEvents cboCategory As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboSystem As ComboBox
    Friend WithEvents grpPRJ As GroupBox
    Friend WithEvents grpStartLocation As GroupBox
    Friend WithEvents lblStartLocation As Label
    Friend WithEvents btnSetStartingLocation As Button
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents chkCreateCogoPoints As CheckBox
    Friend WithEvents txtCode As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cboCodeStyleTables As ComboBox
    Friend WithEvents Label8 As Label
    Public WithEvents cmdARDHelpSystem As Button
End Class
