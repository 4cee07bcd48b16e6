<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmTextOutput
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
        txtHeight = New TextBox()
        Label18 = New Label()
        cboLayer = New ComboBox()
        Label13 = New Label()
        cboStyle = New ComboBox()
        Label14 = New Label()
        chkOverrideColour = New CheckBox()
        txtRotation = New TextBox()
        Label1 = New Label()
        btnClose = New Button()
        txtPrefix = New TextBox()
        Label2 = New Label()
        txtSuffix = New TextBox()
        Label3 = New Label()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(txtSuffix)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(txtPrefix)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(txtRotation)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(chkOverrideColour)
        GroupBox1.Controls.Add(txtHeight)
        GroupBox1.Controls.Add(Label18)
        GroupBox1.Controls.Add(cboLayer)
        GroupBox1.Controls.Add(Label13)
        GroupBox1.Controls.Add(cboStyle)
        GroupBox1.Controls.Add(Label14)
        GroupBox1.Location = New Point(9, 3)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(382, 234)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' txtHeight
        ' 
        txtHeight.Location = New Point(136, 80)
        txtHeight.Name = "txtHeight"
        txtHeight.Size = New Size(76, 23)
        txtHeight.TabIndex = 34
        txtHeight.Text = "2.5"
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Location = New Point(12, 83)
        Label18.Name = "Label18"
        Label18.Size = New Size(46, 15)
        Label18.TabIndex = 33
        Label18.Text = "Height:"
        ' 
        ' cboLayer
        ' 
        cboLayer.FormattingEnabled = True
        cboLayer.Location = New Point(136, 51)
        cboLayer.Name = "cboLayer"
        cboLayer.Size = New Size(231, 23)
        cboLayer.TabIndex = 32
        cboLayer.Text = "0"
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Location = New Point(12, 54)
        Label13.Name = "Label13"
        Label13.Size = New Size(38, 15)
        Label13.TabIndex = 31
        Label13.Text = "Layer:"
        ' 
        ' cboStyle
        ' 
        cboStyle.FormattingEnabled = True
        cboStyle.Location = New Point(136, 22)
        cboStyle.Name = "cboStyle"
        cboStyle.Size = New Size(231, 23)
        cboStyle.TabIndex = 30
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Location = New Point(12, 25)
        Label14.Name = "Label14"
        Label14.Size = New Size(35, 15)
        Label14.TabIndex = 29
        Label14.Text = "Style:"
        ' 
        ' chkOverrideColour
        ' 
        chkOverrideColour.AutoSize = True
        chkOverrideColour.Location = New Point(136, 196)
        chkOverrideColour.Name = "chkOverrideColour"
        chkOverrideColour.Size = New Size(110, 19)
        chkOverrideColour.TabIndex = 35
        chkOverrideColour.Text = "Override Colour"
        chkOverrideColour.UseVisualStyleBackColor = True
        ' 
        ' txtRotation
        ' 
        txtRotation.Location = New Point(136, 109)
        txtRotation.Name = "txtRotation"
        txtRotation.Size = New Size(76, 23)
        txtRotation.TabIndex = 37
        txtRotation.Text = "45"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(12, 112)
        Label1.Name = "Label1"
        Label1.Size = New Size(55, 15)
        Label1.TabIndex = 36
        Label1.Text = "Rotation:"
        ' 
        ' btnClose
        ' 
        btnClose.Location = New Point(9, 243)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(125, 35)
        btnClose.TabIndex = 20
        btnClose.Text = "Create Text"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' txtPrefix
        ' 
        txtPrefix.Location = New Point(136, 138)
        txtPrefix.Name = "txtPrefix"
        txtPrefix.Size = New Size(76, 23)
        txtPrefix.TabIndex = 39
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(12, 141)
        Label2.Name = "Label2"
        Label2.Size = New Size(40, 15)
        Label2.TabIndex = 38
        Label2.Text = "Prefix:"
        ' 
        ' txtSuffix
        ' 
        txtSuffix.Location = New Point(136, 167)
        txtSuffix.Name = "txtSuffix"
        txtSuffix.Size = New Size(76, 23)
        txtSuffix.TabIndex = 41
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(12, 170)
        Label3.Name = "Label3"
        Label3.Size = New Size(40, 15)
        Label3.TabIndex = 40
        Label3.Text = "Suffix:"
        ' 
        ' AJEBfrmTextOutput
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(399, 287)
        Controls.Add(btnClose)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmTextOutput"
        Text = "Text Create"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkOverrideColour As CheckBox
    Friend WithEvents txtHeight As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents cboLayer As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents cboStyle As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtRotation As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtSuffix As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtPrefix As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnClose As Button
End Class
