<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmVisSettings))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.rdoDirect3D = New System.Windows.Forms.RadioButton()
        Me.rdoOpenGL = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkCoordIcon = New System.Windows.Forms.CheckBox()
        Me.chkShowToolbar = New System.Windows.Forms.CheckBox()
        Me.chkShowViewCube = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grpImage = New System.Windows.Forms.GroupBox()
        Me.btnLoadImage = New System.Windows.Forms.Button()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rdoImageBackground = New System.Windows.Forms.RadioButton()
        Me.grpColour = New System.Windows.Forms.GroupBox()
        Me.btnBottomColour = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnTopColour = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rdoColourBackground = New System.Windows.Forms.RadioButton()
        Me.rdoDefaultBackground = New System.Windows.Forms.RadioButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboRoadNamesStyle = New System.Windows.Forms.ComboBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboDesignDataStyle = New System.Windows.Forms.ComboBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkAutoUpdate = New System.Windows.Forms.CheckBox()
        Me.txtExageration = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboVisualStyle = New System.Windows.Forms.ComboBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboDefaultBase = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboDefaultPrimary = New System.Windows.Forms.ComboBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.chkShowTarget = New System.Windows.Forms.CheckBox()
        Me.chkReverseDirection = New System.Windows.Forms.CheckBox()
        Me.txtTargetDistance = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtTargetOffset = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtTargetHeight = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtEyeOffset = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtEyeHeight = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSpeed = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtHoverTime = New System.Windows.Forms.TextBox()
        Me.lblHoverTime = New System.Windows.Forms.Label()
        Me.chkTPcrossfall = New System.Windows.Forms.CheckBox()
        Me.chkTPchainageoffset = New System.Windows.Forms.CheckBox()
        Me.chkTPadditionalsurface = New System.Windows.Forms.CheckBox()
        Me.chkTPbasesurface = New System.Windows.Forms.CheckBox()
        Me.chkTPprimarysurface = New System.Windows.Forms.CheckBox()
        Me.chkShowTooltips = New System.Windows.Forms.CheckBox()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.txtNearMapPassword = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtNearMapUsername = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.txtGoogleMapsKey = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtGoogleElevationsKey = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.chkUseGoogleElevationKey = New System.Windows.Forms.CheckBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpImage.SuspendLayout()
        Me.grpColour.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.txtExageration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(583, 426)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblNote)
        Me.TabPage1.Controls.Add(Me.GroupBox8)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(575, 398)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Display"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.Location = New System.Drawing.Point(194, 371)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(371, 15)
        Me.lblNote.TabIndex = 34
        Me.lblNote.Text = "Note: Some settings will be applied when Model Viewer is next loaded"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.rdoDirect3D)
        Me.GroupBox8.Controls.Add(Me.rdoOpenGL)
        Me.GroupBox8.Location = New System.Drawing.Point(18, 262)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(547, 59)
        Me.GroupBox8.TabIndex = 2
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Graphics Renderer"
        '
        'rdoDirect3D
        '
        Me.rdoDirect3D.AutoSize = True
        Me.rdoDirect3D.Location = New System.Drawing.Point(108, 27)
        Me.rdoDirect3D.Name = "rdoDirect3D"
        Me.rdoDirect3D.Size = New System.Drawing.Size(70, 19)
        Me.rdoDirect3D.TabIndex = 1
        Me.rdoDirect3D.Text = "Direct3D"
        Me.rdoDirect3D.UseVisualStyleBackColor = True
        '
        'rdoOpenGL
        '
        Me.rdoOpenGL.AutoSize = True
        Me.rdoOpenGL.Checked = True
        Me.rdoOpenGL.Location = New System.Drawing.Point(17, 27)
        Me.rdoOpenGL.Name = "rdoOpenGL"
        Me.rdoOpenGL.Size = New System.Drawing.Size(68, 19)
        Me.rdoOpenGL.TabIndex = 0
        Me.rdoOpenGL.TabStop = True
        Me.rdoOpenGL.Text = "OpenGL"
        Me.rdoOpenGL.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkCoordIcon)
        Me.GroupBox4.Controls.Add(Me.chkShowToolbar)
        Me.GroupBox4.Controls.Add(Me.chkShowViewCube)
        Me.GroupBox4.Location = New System.Drawing.Point(18, 165)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(547, 91)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Interface"
        '
        'chkCoordIcon
        '
        Me.chkCoordIcon.AutoSize = True
        Me.chkCoordIcon.Checked = True
        Me.chkCoordIcon.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCoordIcon.Location = New System.Drawing.Point(164, 31)
        Me.chkCoordIcon.Name = "chkCoordIcon"
        Me.chkCoordIcon.Size = New System.Drawing.Size(184, 19)
        Me.chkCoordIcon.TabIndex = 3
        Me.chkCoordIcon.Text = "Show Coordinate System Icon"
        Me.chkCoordIcon.UseVisualStyleBackColor = True
        '
        'chkShowToolbar
        '
        Me.chkShowToolbar.AutoSize = True
        Me.chkShowToolbar.Checked = True
        Me.chkShowToolbar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowToolbar.Location = New System.Drawing.Point(17, 31)
        Me.chkShowToolbar.Name = "chkShowToolbar"
        Me.chkShowToolbar.Size = New System.Drawing.Size(97, 19)
        Me.chkShowToolbar.TabIndex = 2
        Me.chkShowToolbar.Text = "Show Toolbar"
        Me.chkShowToolbar.UseVisualStyleBackColor = True
        '
        'chkShowViewCube
        '
        Me.chkShowViewCube.AutoSize = True
        Me.chkShowViewCube.Checked = True
        Me.chkShowViewCube.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowViewCube.Location = New System.Drawing.Point(17, 56)
        Me.chkShowViewCube.Name = "chkShowViewCube"
        Me.chkShowViewCube.Size = New System.Drawing.Size(114, 19)
        Me.chkShowViewCube.TabIndex = 1
        Me.chkShowViewCube.Text = "Show View Cube"
        Me.chkShowViewCube.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grpImage)
        Me.GroupBox1.Controls.Add(Me.rdoImageBackground)
        Me.GroupBox1.Controls.Add(Me.grpColour)
        Me.GroupBox1.Controls.Add(Me.rdoColourBackground)
        Me.GroupBox1.Controls.Add(Me.rdoDefaultBackground)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(547, 153)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Background"
        '
        'grpImage
        '
        Me.grpImage.Controls.Add(Me.btnLoadImage)
        Me.grpImage.Controls.Add(Me.lblFilename)
        Me.grpImage.Controls.Add(Me.Label3)
        Me.grpImage.Enabled = False
        Me.grpImage.Location = New System.Drawing.Point(382, 22)
        Me.grpImage.Name = "grpImage"
        Me.grpImage.Size = New System.Drawing.Size(511, 77)
        Me.grpImage.TabIndex = 3
        Me.grpImage.TabStop = False
        Me.grpImage.Text = "Image"
        Me.grpImage.Visible = False
        '
        'btnLoadImage
        '
        Me.btnLoadImage.Location = New System.Drawing.Point(464, 30)
        Me.btnLoadImage.Name = "btnLoadImage"
        Me.btnLoadImage.Size = New System.Drawing.Size(35, 30)
        Me.btnLoadImage.TabIndex = 14
        Me.btnLoadImage.Text = "..."
        Me.btnLoadImage.UseVisualStyleBackColor = True
        '
        'lblFilename
        '
        Me.lblFilename.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFilename.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilename.Location = New System.Drawing.Point(45, 30)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFilename.Size = New System.Drawing.Size(412, 30)
        Me.lblFilename.TabIndex = 13
        Me.lblFilename.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 22)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "File:"
        '
        'rdoImageBackground
        '
        Me.rdoImageBackground.AutoSize = True
        Me.rdoImageBackground.Location = New System.Drawing.Point(244, 32)
        Me.rdoImageBackground.Name = "rdoImageBackground"
        Me.rdoImageBackground.Size = New System.Drawing.Size(58, 19)
        Me.rdoImageBackground.TabIndex = 2
        Me.rdoImageBackground.Text = "Image"
        Me.rdoImageBackground.UseVisualStyleBackColor = True
        '
        'grpColour
        '
        Me.grpColour.Controls.Add(Me.btnBottomColour)
        Me.grpColour.Controls.Add(Me.Label2)
        Me.grpColour.Controls.Add(Me.btnTopColour)
        Me.grpColour.Controls.Add(Me.Label1)
        Me.grpColour.Enabled = False
        Me.grpColour.Location = New System.Drawing.Point(17, 62)
        Me.grpColour.Name = "grpColour"
        Me.grpColour.Size = New System.Drawing.Size(511, 77)
        Me.grpColour.TabIndex = 2
        Me.grpColour.TabStop = False
        Me.grpColour.Text = "Colour"
        '
        'btnBottomColour
        '
        Me.btnBottomColour.BackColor = System.Drawing.Color.White
        Me.btnBottomColour.Location = New System.Drawing.Point(313, 25)
        Me.btnBottomColour.Name = "btnBottomColour"
        Me.btnBottomColour.Size = New System.Drawing.Size(73, 35)
        Me.btnBottomColour.TabIndex = 14
        Me.btnBottomColour.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(207, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 15)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Bottom Colour:"
        '
        'btnTopColour
        '
        Me.btnTopColour.BackColor = System.Drawing.Color.LightBlue
        Me.btnTopColour.Location = New System.Drawing.Point(109, 25)
        Me.btnTopColour.Name = "btnTopColour"
        Me.btnTopColour.Size = New System.Drawing.Size(73, 35)
        Me.btnTopColour.TabIndex = 12
        Me.btnTopColour.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Top Colour:"
        '
        'rdoColourBackground
        '
        Me.rdoColourBackground.AutoSize = True
        Me.rdoColourBackground.Location = New System.Drawing.Point(108, 32)
        Me.rdoColourBackground.Name = "rdoColourBackground"
        Me.rdoColourBackground.Size = New System.Drawing.Size(102, 19)
        Me.rdoColourBackground.TabIndex = 1
        Me.rdoColourBackground.Text = "Specify Colour"
        Me.rdoColourBackground.UseVisualStyleBackColor = True
        '
        'rdoDefaultBackground
        '
        Me.rdoDefaultBackground.AutoSize = True
        Me.rdoDefaultBackground.Checked = True
        Me.rdoDefaultBackground.Location = New System.Drawing.Point(17, 32)
        Me.rdoDefaultBackground.Name = "rdoDefaultBackground"
        Me.rdoDefaultBackground.Size = New System.Drawing.Size(63, 19)
        Me.rdoDefaultBackground.TabIndex = 0
        Me.rdoDefaultBackground.TabStop = True
        Me.rdoDefaultBackground.Text = "Default"
        Me.rdoDefaultBackground.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Controls.Add(Me.GroupBox9)
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(575, 398)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Defaults"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.Controls.Add(Me.cboRoadNamesStyle)
        Me.GroupBox7.Location = New System.Drawing.Point(17, 234)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(547, 64)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = " Road Name Labels"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 31)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 15)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Style:"
        '
        'cboRoadNamesStyle
        '
        Me.cboRoadNamesStyle.FormattingEnabled = True
        Me.cboRoadNamesStyle.Location = New System.Drawing.Point(129, 28)
        Me.cboRoadNamesStyle.Name = "cboRoadNamesStyle"
        Me.cboRoadNamesStyle.Size = New System.Drawing.Size(400, 23)
        Me.cboRoadNamesStyle.TabIndex = 11
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label10)
        Me.GroupBox9.Controls.Add(Me.cboDesignDataStyle)
        Me.GroupBox9.Location = New System.Drawing.Point(17, 304)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(547, 64)
        Me.GroupBox9.TabIndex = 5
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Design Data Labels"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 31)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 15)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Style:"
        '
        'cboDesignDataStyle
        '
        Me.cboDesignDataStyle.FormattingEnabled = True
        Me.cboDesignDataStyle.Location = New System.Drawing.Point(129, 28)
        Me.cboDesignDataStyle.Name = "cboDesignDataStyle"
        Me.cboDesignDataStyle.Size = New System.Drawing.Size(400, 23)
        Me.cboDesignDataStyle.TabIndex = 11
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.chkAutoUpdate)
        Me.GroupBox6.Controls.Add(Me.txtExageration)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.cboVisualStyle)
        Me.GroupBox6.Location = New System.Drawing.Point(17, 107)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(547, 121)
        Me.GroupBox6.TabIndex = 3
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Display"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 92)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 15)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Auto Update:"
        '
        'chkAutoUpdate
        '
        Me.chkAutoUpdate.AutoSize = True
        Me.chkAutoUpdate.Checked = True
        Me.chkAutoUpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoUpdate.Location = New System.Drawing.Point(129, 94)
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        Me.chkAutoUpdate.Size = New System.Drawing.Size(15, 14)
        Me.chkAutoUpdate.TabIndex = 15
        Me.chkAutoUpdate.UseVisualStyleBackColor = True
        '
        'txtExageration
        '
        Me.txtExageration.Location = New System.Drawing.Point(129, 63)
        Me.txtExageration.Name = "txtExageration"
        Me.txtExageration.Size = New System.Drawing.Size(47, 23)
        Me.txtExageration.TabIndex = 4
        Me.txtExageration.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 63)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 15)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Exaggeration:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 34)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 15)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Visual Style:"
        '
        'cboVisualStyle
        '
        Me.cboVisualStyle.FormattingEnabled = True
        Me.cboVisualStyle.Location = New System.Drawing.Point(129, 31)
        Me.cboVisualStyle.Name = "cboVisualStyle"
        Me.cboVisualStyle.Size = New System.Drawing.Size(400, 23)
        Me.cboVisualStyle.TabIndex = 11
        Me.cboVisualStyle.Text = "Rendered"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.cboDefaultBase)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.cboDefaultPrimary)
        Me.GroupBox5.Location = New System.Drawing.Point(17, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(547, 95)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Surface Styles"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 15)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Default Base:"
        '
        'cboDefaultBase
        '
        Me.cboDefaultBase.FormattingEnabled = True
        Me.cboDefaultBase.Location = New System.Drawing.Point(129, 60)
        Me.cboDefaultBase.Name = "cboDefaultBase"
        Me.cboDefaultBase.Size = New System.Drawing.Size(400, 23)
        Me.cboDefaultBase.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 15)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Default Primary:"
        '
        'cboDefaultPrimary
        '
        Me.cboDefaultPrimary.FormattingEnabled = True
        Me.cboDefaultPrimary.Location = New System.Drawing.Point(129, 31)
        Me.cboDefaultPrimary.Name = "cboDefaultPrimary"
        Me.cboDefaultPrimary.Size = New System.Drawing.Size(400, 23)
        Me.cboDefaultPrimary.TabIndex = 11
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox10)
        Me.TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(575, 398)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Drive Defaults"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.chkShowTarget)
        Me.GroupBox10.Controls.Add(Me.chkReverseDirection)
        Me.GroupBox10.Controls.Add(Me.txtTargetDistance)
        Me.GroupBox10.Controls.Add(Me.Label17)
        Me.GroupBox10.Controls.Add(Me.txtTargetOffset)
        Me.GroupBox10.Controls.Add(Me.Label16)
        Me.GroupBox10.Controls.Add(Me.txtTargetHeight)
        Me.GroupBox10.Controls.Add(Me.Label15)
        Me.GroupBox10.Controls.Add(Me.txtEyeOffset)
        Me.GroupBox10.Controls.Add(Me.Label14)
        Me.GroupBox10.Controls.Add(Me.txtEyeHeight)
        Me.GroupBox10.Controls.Add(Me.Label13)
        Me.GroupBox10.Controls.Add(Me.txtSpeed)
        Me.GroupBox10.Controls.Add(Me.Label11)
        Me.GroupBox10.Location = New System.Drawing.Point(17, 6)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(547, 258)
        Me.GroupBox10.TabIndex = 3
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Defaults"
        '
        'chkShowTarget
        '
        Me.chkShowTarget.AutoSize = True
        Me.chkShowTarget.Location = New System.Drawing.Point(118, 230)
        Me.chkShowTarget.Name = "chkShowTarget"
        Me.chkShowTarget.Size = New System.Drawing.Size(90, 19)
        Me.chkShowTarget.TabIndex = 13
        Me.chkShowTarget.Text = "Show Target"
        Me.chkShowTarget.UseVisualStyleBackColor = True
        '
        'chkReverseDirection
        '
        Me.chkReverseDirection.AutoSize = True
        Me.chkReverseDirection.Location = New System.Drawing.Point(118, 205)
        Me.chkReverseDirection.Name = "chkReverseDirection"
        Me.chkReverseDirection.Size = New System.Drawing.Size(117, 19)
        Me.chkReverseDirection.TabIndex = 12
        Me.chkReverseDirection.Text = "Reverse Direction"
        Me.chkReverseDirection.UseVisualStyleBackColor = True
        '
        'txtTargetDistance
        '
        Me.txtTargetDistance.Location = New System.Drawing.Point(118, 176)
        Me.txtTargetDistance.Name = "txtTargetDistance"
        Me.txtTargetDistance.Size = New System.Drawing.Size(156, 23)
        Me.txtTargetDistance.TabIndex = 11
        Me.txtTargetDistance.Text = "20"
        Me.txtTargetDistance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(16, 179)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(90, 15)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "Target Distance:"
        '
        'txtTargetOffset
        '
        Me.txtTargetOffset.Location = New System.Drawing.Point(118, 147)
        Me.txtTargetOffset.Name = "txtTargetOffset"
        Me.txtTargetOffset.Size = New System.Drawing.Size(156, 23)
        Me.txtTargetOffset.TabIndex = 9
        Me.txtTargetOffset.Text = "-1.5"
        Me.txtTargetOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(16, 150)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 15)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "Target Offset:"
        '
        'txtTargetHeight
        '
        Me.txtTargetHeight.Location = New System.Drawing.Point(118, 118)
        Me.txtTargetHeight.Name = "txtTargetHeight"
        Me.txtTargetHeight.Size = New System.Drawing.Size(156, 23)
        Me.txtTargetHeight.TabIndex = 7
        Me.txtTargetHeight.Text = ".2"
        Me.txtTargetHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(16, 121)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(81, 15)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Target Height:"
        '
        'txtEyeOffset
        '
        Me.txtEyeOffset.Location = New System.Drawing.Point(118, 89)
        Me.txtEyeOffset.Name = "txtEyeOffset"
        Me.txtEyeOffset.Size = New System.Drawing.Size(156, 23)
        Me.txtEyeOffset.TabIndex = 5
        Me.txtEyeOffset.Text = "-1.5"
        Me.txtEyeOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 92)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(63, 15)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Eye Offset:"
        '
        'txtEyeHeight
        '
        Me.txtEyeHeight.Location = New System.Drawing.Point(118, 60)
        Me.txtEyeHeight.Name = "txtEyeHeight"
        Me.txtEyeHeight.Size = New System.Drawing.Size(156, 23)
        Me.txtEyeHeight.TabIndex = 3
        Me.txtEyeHeight.Text = "1.05"
        Me.txtEyeHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(16, 63)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(67, 15)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Eye Height:"
        '
        'txtSpeed
        '
        Me.txtSpeed.Location = New System.Drawing.Point(118, 31)
        Me.txtSpeed.Name = "txtSpeed"
        Me.txtSpeed.Size = New System.Drawing.Size(156, 23)
        Me.txtSpeed.TabIndex = 1
        Me.txtSpeed.Text = "60"
        Me.txtSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 34)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(42, 15)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Speed:"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox14)
        Me.TabPage6.Location = New System.Drawing.Point(4, 24)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(575, 398)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Tooltips"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Label22)
        Me.GroupBox14.Controls.Add(Me.txtHoverTime)
        Me.GroupBox14.Controls.Add(Me.lblHoverTime)
        Me.GroupBox14.Controls.Add(Me.chkTPcrossfall)
        Me.GroupBox14.Controls.Add(Me.chkTPchainageoffset)
        Me.GroupBox14.Controls.Add(Me.chkTPadditionalsurface)
        Me.GroupBox14.Controls.Add(Me.chkTPbasesurface)
        Me.GroupBox14.Controls.Add(Me.chkTPprimarysurface)
        Me.GroupBox14.Controls.Add(Me.chkShowTooltips)
        Me.GroupBox14.Location = New System.Drawing.Point(17, 16)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(547, 207)
        Me.GroupBox14.TabIndex = 4
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "      Show Tooltips"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(192, 173)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(70, 15)
        Me.Label22.TabIndex = 25
        Me.Label22.Text = "Milliseconds"
        '
        'txtHoverTime
        '
        Me.txtHoverTime.Location = New System.Drawing.Point(124, 170)
        Me.txtHoverTime.Name = "txtHoverTime"
        Me.txtHoverTime.Size = New System.Drawing.Size(62, 23)
        Me.txtHoverTime.TabIndex = 24
        Me.txtHoverTime.Text = "2000"
        Me.txtHoverTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblHoverTime
        '
        Me.lblHoverTime.AutoSize = True
        Me.lblHoverTime.Location = New System.Drawing.Point(22, 173)
        Me.lblHoverTime.Name = "lblHoverTime"
        Me.lblHoverTime.Size = New System.Drawing.Size(71, 15)
        Me.lblHoverTime.TabIndex = 23
        Me.lblHoverTime.Text = "Hover Time:"
        '
        'chkTPcrossfall
        '
        Me.chkTPcrossfall.AutoSize = True
        Me.chkTPcrossfall.Checked = True
        Me.chkTPcrossfall.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTPcrossfall.Location = New System.Drawing.Point(26, 132)
        Me.chkTPcrossfall.Name = "chkTPcrossfall"
        Me.chkTPcrossfall.Size = New System.Drawing.Size(110, 19)
        Me.chkTPcrossfall.TabIndex = 21
        Me.chkTPcrossfall.Text = "Design Crossfall"
        Me.chkTPcrossfall.UseVisualStyleBackColor = True
        '
        'chkTPchainageoffset
        '
        Me.chkTPchainageoffset.AutoSize = True
        Me.chkTPchainageoffset.Checked = True
        Me.chkTPchainageoffset.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTPchainageoffset.Location = New System.Drawing.Point(26, 107)
        Me.chkTPchainageoffset.Name = "chkTPchainageoffset"
        Me.chkTPchainageoffset.Size = New System.Drawing.Size(134, 19)
        Me.chkTPchainageoffset.TabIndex = 20
        Me.chkTPchainageoffset.Text = "Chainage and Offset"
        Me.chkTPchainageoffset.UseVisualStyleBackColor = True
        '
        'chkTPadditionalsurface
        '
        Me.chkTPadditionalsurface.AutoSize = True
        Me.chkTPadditionalsurface.Checked = True
        Me.chkTPadditionalsurface.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTPadditionalsurface.Location = New System.Drawing.Point(26, 82)
        Me.chkTPadditionalsurface.Name = "chkTPadditionalsurface"
        Me.chkTPadditionalsurface.Size = New System.Drawing.Size(179, 19)
        Me.chkTPadditionalsurface.TabIndex = 19
        Me.chkTPadditionalsurface.Text = "Additional Surfaces Elevation"
        Me.chkTPadditionalsurface.UseVisualStyleBackColor = True
        '
        'chkTPbasesurface
        '
        Me.chkTPbasesurface.AutoSize = True
        Me.chkTPbasesurface.Checked = True
        Me.chkTPbasesurface.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTPbasesurface.Location = New System.Drawing.Point(26, 57)
        Me.chkTPbasesurface.Name = "chkTPbasesurface"
        Me.chkTPbasesurface.Size = New System.Drawing.Size(143, 19)
        Me.chkTPbasesurface.TabIndex = 18
        Me.chkTPbasesurface.Text = "Base Surface Elevation"
        Me.chkTPbasesurface.UseVisualStyleBackColor = True
        '
        'chkTPprimarysurface
        '
        Me.chkTPprimarysurface.AutoSize = True
        Me.chkTPprimarysurface.Checked = True
        Me.chkTPprimarysurface.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTPprimarysurface.Location = New System.Drawing.Point(26, 32)
        Me.chkTPprimarysurface.Name = "chkTPprimarysurface"
        Me.chkTPprimarysurface.Size = New System.Drawing.Size(160, 19)
        Me.chkTPprimarysurface.TabIndex = 17
        Me.chkTPprimarysurface.Text = "Primary Surface Elevation"
        Me.chkTPprimarysurface.UseVisualStyleBackColor = True
        '
        'chkShowTooltips
        '
        Me.chkShowTooltips.AutoSize = True
        Me.chkShowTooltips.Checked = True
        Me.chkShowTooltips.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowTooltips.Location = New System.Drawing.Point(8, 0)
        Me.chkShowTooltips.Name = "chkShowTooltips"
        Me.chkShowTooltips.Size = New System.Drawing.Size(15, 14)
        Me.chkShowTooltips.TabIndex = 16
        Me.chkShowTooltips.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.GroupBox17)
        Me.TabPage7.Controls.Add(Me.GroupBox16)
        Me.TabPage7.Controls.Add(Me.GroupBox15)
        Me.TabPage7.Location = New System.Drawing.Point(4, 24)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(575, 398)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "API Keys"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.txtNearMapPassword)
        Me.GroupBox17.Controls.Add(Me.Label27)
        Me.GroupBox17.Controls.Add(Me.txtNearMapUsername)
        Me.GroupBox17.Controls.Add(Me.Label26)
        Me.GroupBox17.Location = New System.Drawing.Point(17, 267)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(547, 93)
        Me.GroupBox17.TabIndex = 7
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "NearMap Credentials"
        Me.GroupBox17.Visible = False
        '
        'txtNearMapPassword
        '
        Me.txtNearMapPassword.Location = New System.Drawing.Point(127, 58)
        Me.txtNearMapPassword.Name = "txtNearMapPassword"
        Me.txtNearMapPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNearMapPassword.Size = New System.Drawing.Size(395, 23)
        Me.txtNearMapPassword.TabIndex = 30
        Me.txtNearMapPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(25, 61)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(60, 15)
        Me.Label27.TabIndex = 29
        Me.Label27.Text = "Password:"
        '
        'txtNearMapUsername
        '
        Me.txtNearMapUsername.Location = New System.Drawing.Point(127, 29)
        Me.txtNearMapUsername.Name = "txtNearMapUsername"
        Me.txtNearMapUsername.Size = New System.Drawing.Size(395, 23)
        Me.txtNearMapUsername.TabIndex = 28
        Me.txtNearMapUsername.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(25, 32)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(63, 15)
        Me.Label26.TabIndex = 27
        Me.Label26.Text = "Username:"
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.txtGoogleMapsKey)
        Me.GroupBox16.Controls.Add(Me.Label25)
        Me.GroupBox16.Location = New System.Drawing.Point(17, 197)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(547, 64)
        Me.GroupBox16.TabIndex = 6
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Google Maps Key"
        '
        'txtGoogleMapsKey
        '
        Me.txtGoogleMapsKey.Location = New System.Drawing.Point(127, 24)
        Me.txtGoogleMapsKey.Name = "txtGoogleMapsKey"
        Me.txtGoogleMapsKey.Size = New System.Drawing.Size(395, 23)
        Me.txtGoogleMapsKey.TabIndex = 26
        Me.txtGoogleMapsKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(25, 27)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(29, 15)
        Me.Label25.TabIndex = 25
        Me.Label25.Text = "Key:"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.LinkLabel1)
        Me.GroupBox15.Controls.Add(Me.Label23)
        Me.GroupBox15.Controls.Add(Me.txtGoogleElevationsKey)
        Me.GroupBox15.Controls.Add(Me.Label24)
        Me.GroupBox15.Controls.Add(Me.chkUseGoogleElevationKey)
        Me.GroupBox15.Location = New System.Drawing.Point(17, 16)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(547, 173)
        Me.GroupBox15.TabIndex = 5
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "      Use Google Elevation API Key"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(126, 65)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(168, 15)
        Me.LinkLabel1.TabIndex = 38
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Get a Google Elevation API Key"
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(27, 89)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(497, 91)
        Me.Label23.TabIndex = 37
        Me.Label23.Text = resources.GetString("Label23.Text")
        '
        'txtGoogleElevationsKey
        '
        Me.txtGoogleElevationsKey.Location = New System.Drawing.Point(129, 35)
        Me.txtGoogleElevationsKey.Name = "txtGoogleElevationsKey"
        Me.txtGoogleElevationsKey.Size = New System.Drawing.Size(395, 23)
        Me.txtGoogleElevationsKey.TabIndex = 24
        Me.txtGoogleElevationsKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(27, 38)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(29, 15)
        Me.Label24.TabIndex = 23
        Me.Label24.Text = "Key:"
        '
        'chkUseGoogleElevationKey
        '
        Me.chkUseGoogleElevationKey.AutoSize = True
        Me.chkUseGoogleElevationKey.Location = New System.Drawing.Point(8, 0)
        Me.chkUseGoogleElevationKey.Name = "chkUseGoogleElevationKey"
        Me.chkUseGoogleElevationKey.Size = New System.Drawing.Size(15, 14)
        Me.chkUseGoogleElevationKey.TabIndex = 16
        Me.chkUseGoogleElevationKey.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(441, 444)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 35)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(12, 444)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(150, 35)
        Me.BtnSave.TabIndex = 7
        Me.BtnSave.Text = "OK"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'AJEBfrmVisSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(602, 486)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisSettings"
        Me.Text = "Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpImage.ResumeLayout(False)
        Me.grpColour.ResumeLayout(False)
        Me.grpColour.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.txtExageration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpColour As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdoColourBackground As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDefaultBackground As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnBottomColour As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnTopColour As System.Windows.Forms.Button
    Friend WithEvents grpImage As System.Windows.Forms.GroupBox
    Friend WithEvents rdoImageBackground As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCoordIcon As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowToolbar As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowViewCube As System.Windows.Forms.CheckBox
    Friend WithEvents btnLoadImage As System.Windows.Forms.Button
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboRoadNamesStyle As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboDesignDataStyle As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkAutoUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents txtExageration As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboVisualStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboDefaultBase As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboDefaultPrimary As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowTarget As System.Windows.Forms.CheckBox
    Friend WithEvents chkReverseDirection As System.Windows.Forms.CheckBox
    Friend WithEvents txtTargetDistance As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtTargetOffset As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtTargetHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtEyeOffset As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtEyeHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSpeed As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents chkTPcrossfall As System.Windows.Forms.CheckBox
    Friend WithEvents chkTPchainageoffset As System.Windows.Forms.CheckBox
    Friend WithEvents chkTPadditionalsurface As System.Windows.Forms.CheckBox
    Friend WithEvents chkTPbasesurface As System.Windows.Forms.CheckBox
    Friend WithEvents chkTPprimarysurface As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowTooltips As System.Windows.Forms.CheckBox
    Friend WithEvents txtHoverTime As System.Windows.Forms.TextBox
    Friend WithEvents lblHoverTime As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents txtGoogleElevationsKey As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents chkUseGoogleElevationKey As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNearMapPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtNearMapUsername As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents txtGoogleMapsKey As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents rdoDirect3D As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOpenGL As System.Windows.Forms.RadioButton
End Class
