<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmVisPipePitDisplay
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
        GroupBox1 = New GroupBox()
        lstNetworks = New ListBox()
        grpNetwork = New GroupBox()
        GroupBox9 = New GroupBox()
        chkShowClashDection = New CheckBox()
        GroupBox8 = New GroupBox()
        cboLabelStylePipes = New ComboBox()
        chkPipeLabels = New CheckBox()
        cboLabelStylePits = New ComboBox()
        chkPitLabels = New CheckBox()
        GroupBox5 = New GroupBox()
        grpCylinder = New GroupBox()
        txtRadius = New TextBox()
        Label5 = New Label()
        grpCube = New GroupBox()
        txtHeight = New TextBox()
        txtWidth = New TextBox()
        Label3 = New Label()
        Label2 = New Label()
        rdoCylinder = New RadioButton()
        rdoCube = New RadioButton()
        GroupBox4 = New GroupBox()
        rdoDisplayOff = New RadioButton()
        rdoDisplayOn = New RadioButton()
        txtNetworkName = New TextBox()
        GroupBox3 = New GroupBox()
        cboMaterials = New ComboBox()
        rdoMaterial = New RadioButton()
        rdoColour = New RadioButton()
        btnSetColour = New Button()
        Label1 = New Label()
        btnClose = New Button()
        ColorDialog1 = New ColorDialog()
        grpPipeNetworkDisplay = New GroupBox()
        rdoGlobalDisplayOff = New RadioButton()
        rdoGlobalDisplayOn = New RadioButton()
        GroupBox1.SuspendLayout()
        grpNetwork.SuspendLayout()
        GroupBox9.SuspendLayout()
        GroupBox8.SuspendLayout()
        GroupBox5.SuspendLayout()
        grpCylinder.SuspendLayout()
        grpCube.SuspendLayout()
        GroupBox4.SuspendLayout()
        GroupBox3.SuspendLayout()
        grpPipeNetworkDisplay.SuspendLayout()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(lstNetworks)
        GroupBox1.Location = New Point(9, 68)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(184, 457)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        GroupBox1.Text = "Network List"
        ' 
        ' lstNetworks
        ' 
        lstNetworks.BorderStyle = BorderStyle.FixedSingle
        lstNetworks.FormattingEnabled = True
        lstNetworks.ItemHeight = 15
        lstNetworks.Location = New Point(6, 22)
        lstNetworks.Name = "lstNetworks"
        lstNetworks.Size = New Size(172, 422)
        lstNetworks.TabIndex = 0
        ' 
        ' grpNetwork
        ' 
        grpNetwork.Controls.Add(GroupBox9)
        grpNetwork.Controls.Add(GroupBox8)
        grpNetwork.Controls.Add(GroupBox5)
        grpNetwork.Controls.Add(GroupBox4)
        grpNetwork.Controls.Add(txtNetworkName)
        grpNetwork.Controls.Add(GroupBox3)
        grpNetwork.Controls.Add(Label1)
        grpNetwork.Enabled = False
        grpNetwork.Location = New Point(199, 9)
        grpNetwork.Name = "grpNetwork"
        grpNetwork.Size = New Size(366, 516)
        grpNetwork.TabIndex = 1
        grpNetwork.TabStop = False
        grpNetwork.Text = "Network"
        ' 
        ' GroupBox9
        ' 
        GroupBox9.Controls.Add(chkShowClashDection)
        GroupBox9.Location = New Point(15, 438)
        GroupBox9.Name = "GroupBox9"
        GroupBox9.Size = New Size(345, 60)
        GroupBox9.TabIndex = 23
        GroupBox9.TabStop = False
        GroupBox9.Text = "Clash Detection"
        GroupBox9.Visible = False
        ' 
        ' chkShowClashDection
        ' 
        chkShowClashDection.AutoSize = True
        chkShowClashDection.Location = New Point(20, 27)
        chkShowClashDection.Name = "chkShowClashDection"
        chkShowClashDection.Size = New Size(141, 19)
        chkShowClashDection.TabIndex = 3
        chkShowClashDection.Text = "Show Clash Detection"
        chkShowClashDection.UseVisualStyleBackColor = True
        ' 
        ' GroupBox8
        ' 
        GroupBox8.Controls.Add(cboLabelStylePipes)
        GroupBox8.Controls.Add(chkPipeLabels)
        GroupBox8.Controls.Add(cboLabelStylePits)
        GroupBox8.Controls.Add(chkPitLabels)
        GroupBox8.Location = New Point(15, 330)
        GroupBox8.Name = "GroupBox8"
        GroupBox8.Size = New Size(345, 102)
        GroupBox8.TabIndex = 22
        GroupBox8.TabStop = False
        GroupBox8.Text = "Labels"
        ' 
        ' cboLabelStylePipes
        ' 
        cboLabelStylePipes.FormattingEnabled = True
        cboLabelStylePipes.Location = New Point(139, 63)
        cboLabelStylePipes.Name = "cboLabelStylePipes"
        cboLabelStylePipes.Size = New Size(195, 23)
        cboLabelStylePipes.TabIndex = 3
        cboLabelStylePipes.Text = "Standard"
        ' 
        ' chkPipeLabels
        ' 
        chkPipeLabels.AutoSize = True
        chkPipeLabels.Checked = True
        chkPipeLabels.CheckState = CheckState.Checked
        chkPipeLabels.Location = New Point(20, 65)
        chkPipeLabels.Name = "chkPipeLabels"
        chkPipeLabels.Size = New Size(85, 19)
        chkPipeLabels.TabIndex = 2
        chkPipeLabels.Text = "Pipe Labels"
        chkPipeLabels.UseVisualStyleBackColor = True
        ' 
        ' cboLabelStylePits
        ' 
        cboLabelStylePits.FormattingEnabled = True
        cboLabelStylePits.Location = New Point(139, 34)
        cboLabelStylePits.Name = "cboLabelStylePits"
        cboLabelStylePits.Size = New Size(195, 23)
        cboLabelStylePits.TabIndex = 1
        cboLabelStylePits.Text = "Standard"
        ' 
        ' chkPitLabels
        ' 
        chkPitLabels.AutoSize = True
        chkPitLabels.Checked = True
        chkPitLabels.CheckState = CheckState.Checked
        chkPitLabels.Location = New Point(20, 36)
        chkPitLabels.Name = "chkPitLabels"
        chkPitLabels.Size = New Size(110, 19)
        chkPitLabels.TabIndex = 0
        chkPitLabels.Text = "Structure Labels"
        chkPitLabels.UseVisualStyleBackColor = True
        ' 
        ' GroupBox5
        ' 
        GroupBox5.Controls.Add(grpCylinder)
        GroupBox5.Controls.Add(grpCube)
        GroupBox5.Controls.Add(rdoCylinder)
        GroupBox5.Controls.Add(rdoCube)
        GroupBox5.Location = New Point(15, 156)
        GroupBox5.Name = "GroupBox5"
        GroupBox5.Size = New Size(345, 168)
        GroupBox5.TabIndex = 21
        GroupBox5.TabStop = False
        GroupBox5.Text = "Structure Type"
        ' 
        ' grpCylinder
        ' 
        grpCylinder.Controls.Add(txtRadius)
        grpCylinder.Controls.Add(Label5)
        grpCylinder.Enabled = False
        grpCylinder.Location = New Point(114, 104)
        grpCylinder.Name = "grpCylinder"
        grpCylinder.Size = New Size(211, 55)
        grpCylinder.TabIndex = 4
        grpCylinder.TabStop = False
        ' 
        ' txtRadius
        ' 
        txtRadius.Location = New Point(79, 15)
        txtRadius.Name = "txtRadius"
        txtRadius.Size = New Size(119, 23)
        txtRadius.TabIndex = 20
        txtRadius.Text = "1"
        txtRadius.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(22, 20)
        Label5.Name = "Label5"
        Label5.Size = New Size(42, 15)
        Label5.TabIndex = 1
        Label5.Text = "Radius"
        ' 
        ' grpCube
        ' 
        grpCube.Controls.Add(txtHeight)
        grpCube.Controls.Add(txtWidth)
        grpCube.Controls.Add(Label3)
        grpCube.Controls.Add(Label2)
        grpCube.Location = New Point(114, 18)
        grpCube.Name = "grpCube"
        grpCube.Size = New Size(211, 79)
        grpCube.TabIndex = 3
        grpCube.TabStop = False
        ' 
        ' txtHeight
        ' 
        txtHeight.Location = New Point(79, 44)
        txtHeight.Name = "txtHeight"
        txtHeight.Size = New Size(119, 23)
        txtHeight.TabIndex = 21
        txtHeight.Text = "1"
        txtHeight.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtWidth
        ' 
        txtWidth.Location = New Point(79, 15)
        txtWidth.Name = "txtWidth"
        txtWidth.Size = New Size(119, 23)
        txtWidth.TabIndex = 20
        txtWidth.Text = "1"
        txtWidth.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(22, 48)
        Label3.Name = "Label3"
        Label3.Size = New Size(46, 15)
        Label3.TabIndex = 2
        Label3.Text = "Height:"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(22, 20)
        Label2.Name = "Label2"
        Label2.Size = New Size(42, 15)
        Label2.TabIndex = 1
        Label2.Text = "Width:"
        ' 
        ' rdoCylinder
        ' 
        rdoCylinder.AutoSize = True
        rdoCylinder.Location = New Point(23, 113)
        rdoCylinder.Name = "rdoCylinder"
        rdoCylinder.Size = New Size(69, 19)
        rdoCylinder.TabIndex = 2
        rdoCylinder.Text = "Cylinder"
        rdoCylinder.UseVisualStyleBackColor = True
        ' 
        ' rdoCube
        ' 
        rdoCube.AutoSize = True
        rdoCube.Checked = True
        rdoCube.Location = New Point(23, 29)
        rdoCube.Name = "rdoCube"
        rdoCube.Size = New Size(53, 19)
        rdoCube.TabIndex = 1
        rdoCube.TabStop = True
        rdoCube.Text = "Cube"
        rdoCube.UseVisualStyleBackColor = True
        ' 
        ' GroupBox4
        ' 
        GroupBox4.Controls.Add(rdoDisplayOff)
        GroupBox4.Controls.Add(rdoDisplayOn)
        GroupBox4.Location = New Point(15, 63)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New Size(108, 87)
        GroupBox4.TabIndex = 20
        GroupBox4.TabStop = False
        GroupBox4.Text = "Display"
        ' 
        ' rdoDisplayOff
        ' 
        rdoDisplayOff.AutoSize = True
        rdoDisplayOff.Location = New Point(20, 51)
        rdoDisplayOff.Name = "rdoDisplayOff"
        rdoDisplayOff.Size = New Size(42, 19)
        rdoDisplayOff.TabIndex = 1
        rdoDisplayOff.Text = "Off"
        rdoDisplayOff.UseVisualStyleBackColor = True
        ' 
        ' rdoDisplayOn
        ' 
        rdoDisplayOn.AutoSize = True
        rdoDisplayOn.Checked = True
        rdoDisplayOn.Location = New Point(20, 26)
        rdoDisplayOn.Name = "rdoDisplayOn"
        rdoDisplayOn.Size = New Size(41, 19)
        rdoDisplayOn.TabIndex = 0
        rdoDisplayOn.TabStop = True
        rdoDisplayOn.Text = "On"
        rdoDisplayOn.UseVisualStyleBackColor = True
        ' 
        ' txtNetworkName
        ' 
        txtNetworkName.Location = New Point(61, 29)
        txtNetworkName.Name = "txtNetworkName"
        txtNetworkName.Size = New Size(299, 23)
        txtNetworkName.TabIndex = 19
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(cboMaterials)
        GroupBox3.Controls.Add(rdoMaterial)
        GroupBox3.Controls.Add(rdoColour)
        GroupBox3.Controls.Add(btnSetColour)
        GroupBox3.Location = New Point(129, 63)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(231, 87)
        GroupBox3.TabIndex = 18
        GroupBox3.TabStop = False
        GroupBox3.Text = "Colour"
        ' 
        ' cboMaterials
        ' 
        cboMaterials.FormattingEnabled = True
        cboMaterials.Location = New Point(86, 53)
        cboMaterials.Name = "cboMaterials"
        cboMaterials.Size = New Size(134, 23)
        cboMaterials.TabIndex = 14
        ' 
        ' rdoMaterial
        ' 
        rdoMaterial.AutoSize = True
        rdoMaterial.Location = New Point(10, 54)
        rdoMaterial.Name = "rdoMaterial"
        rdoMaterial.Size = New Size(68, 19)
        rdoMaterial.TabIndex = 13
        rdoMaterial.Text = "Material"
        rdoMaterial.UseVisualStyleBackColor = True
        ' 
        ' rdoColour
        ' 
        rdoColour.AutoSize = True
        rdoColour.Checked = True
        rdoColour.Location = New Point(10, 27)
        rdoColour.Name = "rdoColour"
        rdoColour.Size = New Size(61, 19)
        rdoColour.TabIndex = 12
        rdoColour.TabStop = True
        rdoColour.Text = "Colour"
        rdoColour.UseVisualStyleBackColor = True
        ' 
        ' btnSetColour
        ' 
        btnSetColour.BackColor = Color.Blue
        btnSetColour.Location = New Point(86, 18)
        btnSetColour.Name = "btnSetColour"
        btnSetColour.Size = New Size(134, 27)
        btnSetColour.TabIndex = 11
        btnSetColour.UseVisualStyleBackColor = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(12, 32)
        Label1.Name = "Label1"
        Label1.Size = New Size(42, 15)
        Label1.TabIndex = 0
        Label1.Text = "Name:"
        ' 
        ' btnClose
        ' 
        btnClose.Location = New Point(448, 531)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(117, 35)
        btnClose.TabIndex = 22
        btnClose.Text = "Close"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' grpPipeNetworkDisplay
        ' 
        grpPipeNetworkDisplay.Controls.Add(rdoGlobalDisplayOff)
        grpPipeNetworkDisplay.Controls.Add(rdoGlobalDisplayOn)
        grpPipeNetworkDisplay.Location = New Point(9, 9)
        grpPipeNetworkDisplay.Name = "grpPipeNetworkDisplay"
        grpPipeNetworkDisplay.Size = New Size(184, 53)
        grpPipeNetworkDisplay.TabIndex = 23
        grpPipeNetworkDisplay.TabStop = False
        grpPipeNetworkDisplay.Text = "Display Pipe Networks"
        ' 
        ' rdoGlobalDisplayOff
        ' 
        rdoGlobalDisplayOff.AutoSize = True
        rdoGlobalDisplayOff.Checked = True
        rdoGlobalDisplayOff.Location = New Point(88, 22)
        rdoGlobalDisplayOff.Name = "rdoGlobalDisplayOff"
        rdoGlobalDisplayOff.Size = New Size(42, 19)
        rdoGlobalDisplayOff.TabIndex = 2
        rdoGlobalDisplayOff.TabStop = True
        rdoGlobalDisplayOff.Text = "Off"
        rdoGlobalDisplayOff.UseVisualStyleBackColor = True
        ' 
        ' rdoGlobalDisplayOn
        ' 
        rdoGlobalDisplayOn.AutoSize = True
        rdoGlobalDisplayOn.Location = New Point(22, 22)
        rdoGlobalDisplayOn.Name = "rdoGlobalDisplayOn"
        rdoGlobalDisplayOn.Size = New Size(41, 19)
        rdoGlobalDisplayOn.TabIndex = 1
        rdoGlobalDisplayOn.Text = "On"
        rdoGlobalDisplayOn.UseVisualStyleBackColor = True
        ' 
        ' AJEBfrmVisPipePitDisplay
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(574, 572)
        Controls.Add(grpPipeNetworkDisplay)
        Controls.Add(btnClose)
        Controls.Add(grpNetwork)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmVisPipePitDisplay"
        Text = "Pipe Network Display"
        GroupBox1.ResumeLayout(False)
        grpNetwork.ResumeLayout(False)
        grpNetwork.PerformLayout()
        GroupBox9.ResumeLayout(False)
        GroupBox9.PerformLayout()
        GroupBox8.ResumeLayout(False)
        GroupBox8.PerformLayout()
        GroupBox5.ResumeLayout(False)
        GroupBox5.PerformLayout()
        grpCylinder.ResumeLayout(False)
        grpCylinder.PerformLayout()
        grpCube.ResumeLayout(False)
        grpCube.PerformLayout()
        GroupBox4.ResumeLayout(False)
        GroupBox4.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        grpPipeNetworkDisplay.ResumeLayout(False)
        grpPipeNetworkDisplay.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstNetworks As System.Windows.Forms.ListBox
    Friend WithEvents grpNetwork As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSetColour As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents cboLabelStylePits As System.Windows.Forms.ComboBox
    Friend WithEvents chkPitLabels As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents grpCylinder As System.Windows.Forms.GroupBox
    Friend WithEvents txtRadius As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpCube As System.Windows.Forms.GroupBox
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rdoCylinder As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCube As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoDisplayOff As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDisplayOn As System.Windows.Forms.RadioButton
    Friend WithEvents txtNetworkName As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowClashDection As System.Windows.Forms.CheckBox
    Friend WithEvents cboLabelStylePipes As System.Windows.Forms.ComboBox
    Friend WithEvents chkPipeLabels As System.Windows.Forms.CheckBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents grpPipeNetworkDisplay As System.Windows.Forms.GroupBox
    Friend WithEvents rdoGlobalDisplayOff As System.Windows.Forms.RadioButton
    Friend WithEvents rdoGlobalDisplayOn As System.Windows.Forms.RadioButton
    Friend WithEvents cboMaterials As System.Windows.Forms.ComboBox
    Friend WithEvents rdoMaterial As System.Windows.Forms.RadioButton
    Friend WithEvents rdoColour As System.Windows.Forms.RadioButton
End Class
