<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmVisAssignTriangleMaterial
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
        GroupBox3 = New GroupBox()
        chkApplySimiliar = New CheckBox()
        lblPrimaryDesign = New Label()
        Label4 = New Label()
        Label3 = New Label()
        PictureBox1 = New PictureBox()
        cboMaterialGroups = New ComboBox()
        Label2 = New Label()
        cboModelStyle = New ComboBox()
        Label1 = New Label()
        Button1 = New Button()
        Button2 = New Button()
        GroupBox3.SuspendLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        GroupBox3.Controls.Add(chkApplySimiliar)
        GroupBox3.Controls.Add(lblPrimaryDesign)
        GroupBox3.Controls.Add(Label4)
        GroupBox3.Controls.Add(Label3)
        GroupBox3.Controls.Add(PictureBox1)
        GroupBox3.Controls.Add(cboMaterialGroups)
        GroupBox3.Controls.Add(Label2)
        GroupBox3.Controls.Add(cboModelStyle)
        GroupBox3.Controls.Add(Label1)
        GroupBox3.Location = New Point(12, 12)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(556, 203)
        GroupBox3.TabIndex = 7
        GroupBox3.TabStop = False
        ' 
        ' chkApplySimiliar
        ' 
        chkApplySimiliar.AutoSize = True
        chkApplySimiliar.Checked = True
        chkApplySimiliar.CheckState = CheckState.Checked
        chkApplySimiliar.Location = New Point(618, 139)
        chkApplySimiliar.Name = "chkApplySimiliar"
        chkApplySimiliar.Size = New Size(160, 19)
        chkApplySimiliar.TabIndex = 9
        chkApplySimiliar.Text = "Apply to similiar triangles"
        chkApplySimiliar.UseVisualStyleBackColor = True
        chkApplySimiliar.Visible = False
        ' 
        ' lblPrimaryDesign
        ' 
        lblPrimaryDesign.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        lblPrimaryDesign.Location = New Point(107, 19)
        lblPrimaryDesign.Name = "lblPrimaryDesign"
        lblPrimaryDesign.Size = New Size(173, 20)
        lblPrimaryDesign.TabIndex = 12
        lblPrimaryDesign.Text = "Primary Design:"
        ' 
        ' Label4
        ' 
        Label4.Location = New Point(13, 19)
        Label4.Name = "Label4"
        Label4.Size = New Size(94, 20)
        Label4.TabIndex = 11
        Label4.Text = "Surface:"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        Label3.Location = New Point(189, 178)
        Label3.Name = "Label3"
        Label3.Size = New Size(349, 15)
        Label3.TabIndex = 10
        Label3.Text = "Note: Ensure transparency is turned off when assigning materials"
        ' 
        ' PictureBox1
        ' 
        PictureBox1.Location = New Point(16, 103)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(525, 69)
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        PictureBox1.TabIndex = 9
        PictureBox1.TabStop = False
        ' 
        ' cboMaterialGroups
        ' 
        cboMaterialGroups.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        cboMaterialGroups.FormattingEnabled = True
        cboMaterialGroups.Location = New Point(110, 74)
        cboMaterialGroups.Name = "cboMaterialGroups"
        cboMaterialGroups.Size = New Size(427, 23)
        cboMaterialGroups.TabIndex = 7
        ' 
        ' Label2
        ' 
        Label2.Location = New Point(13, 77)
        Label2.Name = "Label2"
        Label2.Size = New Size(107, 20)
        Label2.TabIndex = 8
        Label2.Text = "Material Group:"
        ' 
        ' cboModelStyle
        ' 
        cboModelStyle.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        cboModelStyle.FormattingEnabled = True
        cboModelStyle.Location = New Point(110, 45)
        cboModelStyle.Name = "cboModelStyle"
        cboModelStyle.Size = New Size(427, 23)
        cboModelStyle.TabIndex = 5
        ' 
        ' Label1
        ' 
        Label1.Location = New Point(13, 48)
        Label1.Name = "Label1"
        Label1.Size = New Size(80, 20)
        Label1.TabIndex = 6
        Label1.Text = "Model Style:"
        ' 
        ' Button1
        ' 
        Button1.Location = New Point(12, 221)
        Button1.Name = "Button1"
        Button1.Size = New Size(175, 30)
        Button1.TabIndex = 7
        Button1.Text = "Apply"
        Button1.UseVisualStyleBackColor = True
        ' 
        ' Button2
        ' 
        Button2.Location = New Point(394, 221)
        Button2.Name = "Button2"
        Button2.Size = New Size(175, 30)
        Button2.TabIndex = 8
        Button2.Text = "Close"
        Button2.UseVisualStyleBackColor = True
        ' 
        ' AJEBfrmVisAssignTriangleMaterial
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(580, 255)
        Controls.Add(Button2)
        Controls.Add(GroupBox3)
        Controls.Add(Button1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmVisAssignTriangleMaterial"
        Text = "Assign Material Group"
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents cboMaterialGroups As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboModelStyle As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label3 As Label
    Friend WithEvents chkApplySimiliar As CheckBox
    Friend WithEvents lblPrimaryDesign As Label
    Friend WithEvents Label4 As Label
End Class
