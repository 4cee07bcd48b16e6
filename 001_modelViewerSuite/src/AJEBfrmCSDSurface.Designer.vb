<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCSDSurface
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
        grpNew = New GroupBox()
        cboSurfaceStyles = New ComboBox()
        Label3 = New Label()
        txtSurfaceName = New TextBox()
        Label4 = New Label()
        rdoNewSurface = New RadioButton()
        grpExisting = New GroupBox()
        ListBox1 = New ListBox()
        rdoExistingSurface = New RadioButton()
        btnClose = New Button()
        GroupBox1 = New GroupBox()
        lblSlow = New Label()
        lblTriangles = New Label()
        Label1 = New Label()
        Button1 = New Button()
        grpNew.SuspendLayout()
        grpExisting.SuspendLayout()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' grpNew
        ' 
        grpNew.Controls.Add(cboSurfaceStyles)
        grpNew.Controls.Add(Label3)
        grpNew.Controls.Add(txtSurfaceName)
        grpNew.Controls.Add(Label4)
        grpNew.Location = New Point(11, 62)
        grpNew.Name = "grpNew"
        grpNew.Size = New Size(433, 91)
        grpNew.TabIndex = 0
        grpNew.TabStop = False
        ' 
        ' cboSurfaceStyles
        ' 
        cboSurfaceStyles.FormattingEnabled = True
        cboSurfaceStyles.Location = New Point(71, 53)
        cboSurfaceStyles.Name = "cboSurfaceStyles"
        cboSurfaceStyles.Size = New Size(350, 23)
        cboSurfaceStyles.TabIndex = 20
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(8, 56)
        Label3.Name = "Label3"
        Label3.Size = New Size(35, 15)
        Label3.TabIndex = 19
        Label3.Text = "Style:"
        ' 
        ' txtSurfaceName
        ' 
        txtSurfaceName.Location = New Point(71, 22)
        txtSurfaceName.Name = "txtSurfaceName"
        txtSurfaceName.Size = New Size(350, 23)
        txtSurfaceName.TabIndex = 18
        txtSurfaceName.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(8, 25)
        Label4.Name = "Label4"
        Label4.Size = New Size(42, 15)
        Label4.TabIndex = 17
        Label4.Text = "Name:"
        ' 
        ' rdoNewSurface
        ' 
        rdoNewSurface.AutoSize = True
        rdoNewSurface.Checked = True
        rdoNewSurface.Location = New Point(11, 46)
        rdoNewSurface.Name = "rdoNewSurface"
        rdoNewSurface.Size = New Size(126, 19)
        rdoNewSurface.TabIndex = 2
        rdoNewSurface.TabStop = True
        rdoNewSurface.Text = "Create new Surface"
        rdoNewSurface.UseVisualStyleBackColor = True
        ' 
        ' grpExisting
        ' 
        grpExisting.Controls.Add(ListBox1)
        grpExisting.Location = New Point(11, 175)
        grpExisting.Name = "grpExisting"
        grpExisting.Size = New Size(433, 185)
        grpExisting.TabIndex = 1
        grpExisting.TabStop = False
        ' 
        ' ListBox1
        ' 
        ListBox1.BorderStyle = BorderStyle.FixedSingle
        ListBox1.Enabled = False
        ListBox1.FormattingEnabled = True
        ListBox1.ItemHeight = 15
        ListBox1.Location = New Point(11, 22)
        ListBox1.Name = "ListBox1"
        ListBox1.Size = New Size(410, 152)
        ListBox1.TabIndex = 3
        ' 
        ' rdoExistingSurface
        ' 
        rdoExistingSurface.AutoSize = True
        rdoExistingSurface.Location = New Point(11, 159)
        rdoExistingSurface.Name = "rdoExistingSurface"
        rdoExistingSurface.Size = New Size(107, 19)
        rdoExistingSurface.TabIndex = 2
        rdoExistingSurface.Text = "Update Existing"
        rdoExistingSurface.UseVisualStyleBackColor = True
        ' 
        ' btnClose
        ' 
        btnClose.Location = New Point(12, 374)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(130, 30)
        btnClose.TabIndex = 8
        btnClose.Text = "OK"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(lblSlow)
        GroupBox1.Controls.Add(rdoNewSurface)
        GroupBox1.Controls.Add(lblTriangles)
        GroupBox1.Controls.Add(rdoExistingSurface)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(grpExisting)
        GroupBox1.Controls.Add(grpNew)
        GroupBox1.Location = New Point(12, 2)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(453, 366)
        GroupBox1.TabIndex = 9
        GroupBox1.TabStop = False
        ' 
        ' lblSlow
        ' 
        lblSlow.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        lblSlow.Location = New Point(191, 21)
        lblSlow.Name = "lblSlow"
        lblSlow.Size = New Size(253, 22)
        lblSlow.TabIndex = 2
        lblSlow.Text = "This surface might take a few minutes to build"
        lblSlow.Visible = False
        ' 
        ' lblTriangles
        ' 
        lblTriangles.AutoSize = True
        lblTriangles.Location = New Point(102, 19)
        lblTriangles.Name = "lblTriangles"
        lblTriangles.Size = New Size(13, 15)
        lblTriangles.TabIndex = 1
        lblTriangles.Text = "0"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(8, 19)
        Label1.Name = "Label1"
        Label1.Size = New Size(84, 15)
        Label1.TabIndex = 0
        Label1.Text = "Total Triangles:"
        ' 
        ' Button1
        ' 
        Button1.Location = New Point(335, 374)
        Button1.Name = "Button1"
        Button1.Size = New Size(130, 30)
        Button1.TabIndex = 10
        Button1.Text = "Cancel"
        Button1.UseVisualStyleBackColor = True
        ' 
        ' AJEBfrmCSDSurface
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(470, 409)
        Controls.Add(Button1)
        Controls.Add(GroupBox1)
        Controls.Add(btnClose)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmCSDSurface"
        Text = "Civil Site Design Surface"
        grpNew.ResumeLayout(False)
        grpNew.PerformLayout()
        grpExisting.ResumeLayout(False)
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents grpNew As GroupBox
    Friend WithEvents rdoNewSurface As RadioButton
    Friend WithEvents cboSurfaceStyles As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtSurfaceName As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents grpExisting As GroupBox
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents rdoExistingSurface As RadioButton
    Friend WithEvents btnClose As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblSlow As Label
    Friend WithEvents lblTriangles As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button
End Class
