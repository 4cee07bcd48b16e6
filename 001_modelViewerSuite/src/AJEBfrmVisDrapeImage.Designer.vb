<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisDrapeImage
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
        BtnSave = New Button()
        GroupBox2 = New GroupBox()
        GroupBox3 = New GroupBox()
        Label7 = New Label()
        txtTransparency = New TextBox()
        btnColour = New Button()
        GroupBox1 = New GroupBox()
        Label5 = New Label()
        txtY = New TextBox()
        Label4 = New Label()
        txtX = New TextBox()
        Label6 = New Label()
        txtHeight = New TextBox()
        Label2 = New Label()
        txtWidth = New TextBox()
        lblFilename = New Label()
        Label1 = New Label()
        btnPickImage = New Button()
        GroupBox4 = New GroupBox()
        btnAddMaterialGroup = New Button()
        btnClose = New Button()
        ColorDialog1 = New ColorDialog()
        txtRotation = New TextBox()
        Label3 = New Label()
        GroupBox2.SuspendLayout()
        GroupBox3.SuspendLayout()
        GroupBox1.SuspendLayout()
        GroupBox4.SuspendLayout()
        SuspendLayout()
        ' 
        ' BtnSave
        ' 
        BtnSave.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnSave.Location = New Point(137, 229)
        BtnSave.Name = "BtnSave"
        BtnSave.Size = New Size(150, 35)
        BtnSave.TabIndex = 7
        BtnSave.Text = "Apply"
        BtnSave.UseVisualStyleBackColor = True
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(txtRotation)
        GroupBox2.Controls.Add(Label3)
        GroupBox2.Controls.Add(GroupBox3)
        GroupBox2.Controls.Add(GroupBox1)
        GroupBox2.Controls.Add(lblFilename)
        GroupBox2.Controls.Add(Label1)
        GroupBox2.Controls.Add(btnPickImage)
        GroupBox2.Location = New Point(12, 3)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(592, 177)
        GroupBox2.TabIndex = 6
        GroupBox2.TabStop = False
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(Label7)
        GroupBox3.Controls.Add(txtTransparency)
        GroupBox3.Controls.Add(btnColour)
        GroupBox3.Location = New Point(339, 55)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(246, 82)
        GroupBox3.TabIndex = 17
        GroupBox3.TabStop = False
        GroupBox3.Text = "Colour"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(105, 30)
        Label7.Name = "Label7"
        Label7.Size = New Size(79, 15)
        Label7.TabIndex = 15
        Label7.Text = "Transparency:"
        ' 
        ' txtTransparency
        ' 
        txtTransparency.Location = New Point(200, 27)
        txtTransparency.Name = "txtTransparency"
        txtTransparency.Size = New Size(33, 23)
        txtTransparency.TabIndex = 16
        txtTransparency.Text = "0"
        txtTransparency.TextAlign = HorizontalAlignment.Center
        ' 
        ' btnColour
        ' 
        btnColour.BackColor = Color.White
        btnColour.Location = New Point(15, 24)
        btnColour.Name = "btnColour"
        btnColour.Size = New Size(73, 35)
        btnColour.TabIndex = 11
        btnColour.UseVisualStyleBackColor = False
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Label5)
        GroupBox1.Controls.Add(txtY)
        GroupBox1.Controls.Add(Label4)
        GroupBox1.Controls.Add(txtX)
        GroupBox1.Controls.Add(Label6)
        GroupBox1.Controls.Add(txtHeight)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(txtWidth)
        GroupBox1.Location = New Point(15, 54)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(318, 83)
        GroupBox1.TabIndex = 16
        GroupBox1.TabStop = False
        GroupBox1.Text = "Size"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(175, 50)
        Label5.Name = "Label5"
        Label5.Size = New Size(17, 15)
        Label5.TabIndex = 18
        Label5.Text = "Y:"
        ' 
        ' txtY
        ' 
        txtY.Location = New Point(208, 47)
        txtY.Name = "txtY"
        txtY.Size = New Size(100, 23)
        txtY.TabIndex = 19
        txtY.Text = "1000"
        txtY.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(175, 28)
        Label4.Name = "Label4"
        Label4.Size = New Size(17, 15)
        Label4.TabIndex = 16
        Label4.Text = "X:"
        ' 
        ' txtX
        ' 
        txtX.Location = New Point(208, 25)
        txtX.Name = "txtX"
        txtX.Size = New Size(100, 23)
        txtX.TabIndex = 17
        txtX.Text = "1000"
        txtX.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(8, 50)
        Label6.Name = "Label6"
        Label6.Size = New Size(46, 15)
        Label6.TabIndex = 13
        Label6.Text = "Height:"
        ' 
        ' txtHeight
        ' 
        txtHeight.Location = New Point(63, 47)
        txtHeight.Name = "txtHeight"
        txtHeight.Size = New Size(101, 23)
        txtHeight.TabIndex = 15
        txtHeight.Text = "1000"
        txtHeight.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(8, 28)
        Label2.Name = "Label2"
        Label2.Size = New Size(42, 15)
        Label2.TabIndex = 10
        Label2.Text = "Width:"
        ' 
        ' txtWidth
        ' 
        txtWidth.Location = New Point(63, 25)
        txtWidth.Name = "txtWidth"
        txtWidth.Size = New Size(101, 23)
        txtWidth.TabIndex = 14
        txtWidth.Text = "1000"
        txtWidth.TextAlign = HorizontalAlignment.Center
        ' 
        ' lblFilename
        ' 
        lblFilename.BorderStyle = BorderStyle.FixedSingle
        lblFilename.Font = New Font("Segoe UI", 8.25F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        lblFilename.Location = New Point(47, 19)
        lblFilename.Name = "lblFilename"
        lblFilename.Padding = New Padding(1)
        lblFilename.Size = New Size(505, 30)
        lblFilename.TabIndex = 11
        lblFilename.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label1
        ' 
        Label1.Location = New Point(12, 27)
        Label1.Name = "Label1"
        Label1.Size = New Size(37, 22)
        Label1.TabIndex = 9
        Label1.Text = "File:"
        ' 
        ' btnPickImage
        ' 
        btnPickImage.Image = My.Resources.Resources.PickFromDrawing
        btnPickImage.ImageAlign = ContentAlignment.MiddleLeft
        btnPickImage.Location = New Point(558, 19)
        btnPickImage.Name = "btnPickImage"
        btnPickImage.Size = New Size(27, 30)
        btnPickImage.TabIndex = 8
        btnPickImage.UseVisualStyleBackColor = True
        ' 
        ' GroupBox4
        ' 
        GroupBox4.Controls.Add(btnAddMaterialGroup)
        GroupBox4.Location = New Point(739, 107)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New Size(297, 58)
        GroupBox4.TabIndex = 18
        GroupBox4.TabStop = False
        ' 
        ' btnAddMaterialGroup
        ' 
        btnAddMaterialGroup.Image = My.Resources.Resources.Add_16x16
        btnAddMaterialGroup.ImageAlign = ContentAlignment.MiddleLeft
        btnAddMaterialGroup.Location = New Point(8, 20)
        btnAddMaterialGroup.Name = "btnAddMaterialGroup"
        btnAddMaterialGroup.Size = New Size(275, 30)
        btnAddMaterialGroup.TabIndex = 9
        btnAddMaterialGroup.Text = "Add to Material Groups"
        btnAddMaterialGroup.UseVisualStyleBackColor = True
        ' 
        ' btnClose
        ' 
        btnClose.Location = New Point(12, 186)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(152, 35)
        btnClose.TabIndex = 10
        btnClose.Text = "OK"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' txtRotation
        ' 
        txtRotation.Location = New Point(78, 143)
        txtRotation.Name = "txtRotation"
        txtRotation.Size = New Size(80, 23)
        txtRotation.TabIndex = 19
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(16, 146)
        Label3.Name = "Label3"
        Label3.Size = New Size(55, 15)
        Label3.TabIndex = 20
        Label3.Text = "Rotation:"
        ' 
        ' AJEBfrmVisDrapeImage
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(611, 226)
        Controls.Add(GroupBox4)
        Controls.Add(btnClose)
        Controls.Add(BtnSave)
        Controls.Add(GroupBox2)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmVisDrapeImage"
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox4.ResumeLayout(False)
        ResumeLayout(False)
    End Sub
    Friend WithEvents BtnSave As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnPickImage As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtY As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtX As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtHeight As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtWidth As TextBox
    Friend WithEvents lblFilename As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnAddMaterialGroup As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtTransparency As TextBox
    Friend WithEvents btnColour As Button
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents txtRotation As TextBox
    Friend WithEvents Label3 As Label
End Class
