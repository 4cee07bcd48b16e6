<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisOutputMeshIntersect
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
        GroupBox1 = New GroupBox()
        chkCreate3D = New CheckBox()
        cboLayerList1 = New ComboBox()
        Label1 = New Label()
        btnClose = New Button()
        GroupBox2 = New GroupBox()
        chkCreate2D = New CheckBox()
        cboLayerList2 = New ComboBox()
        Label2 = New Label()
        GroupBox3 = New GroupBox()
        Label4 = New Label()
        cboSurface2 = New ComboBox()
        Label3 = New Label()
        cboSurface1 = New ComboBox()
        txtTolerance = New TextBox()
        Label5 = New Label()
        btnAddLabel = New Button()
        GroupBox1.SuspendLayout()
        GroupBox2.SuspendLayout()
        GroupBox3.SuspendLayout()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(chkCreate3D)
        GroupBox1.Controls.Add(cboLayerList1)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Location = New Point(12, 113)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(364, 61)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' chkCreate3D
        ' 
        chkCreate3D.AutoSize = True
        chkCreate3D.Checked = True
        chkCreate3D.CheckState = CheckState.Checked
        chkCreate3D.Location = New Point(6, -1)
        chkCreate3D.Name = "chkCreate3D"
        chkCreate3D.Size = New Size(121, 19)
        chkCreate3D.TabIndex = 3
        chkCreate3D.Text = "Create 3d Polyline"
        chkCreate3D.UseVisualStyleBackColor = True
        ' 
        ' cboLayerList1
        ' 
        cboLayerList1.FormattingEnabled = True
        cboLayerList1.Location = New Point(70, 25)
        cboLayerList1.Name = "cboLayerList1"
        cboLayerList1.Size = New Size(281, 23)
        cboLayerList1.TabIndex = 2
        cboLayerList1.Text = "0"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(9, 28)
        Label1.Name = "Label1"
        Label1.Size = New Size(38, 15)
        Label1.TabIndex = 1
        Label1.Text = "Layer:"
        ' 
        ' btnClose
        ' 
        btnClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnClose.Location = New Point(259, 247)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(117, 35)
        btnClose.TabIndex = 23
        btnClose.Text = "Cancel"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(chkCreate2D)
        GroupBox2.Controls.Add(cboLayerList2)
        GroupBox2.Controls.Add(Label2)
        GroupBox2.Location = New Point(12, 180)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(364, 61)
        GroupBox2.TabIndex = 24
        GroupBox2.TabStop = False
        ' 
        ' chkCreate2D
        ' 
        chkCreate2D.AutoSize = True
        chkCreate2D.Checked = True
        chkCreate2D.CheckState = CheckState.Checked
        chkCreate2D.Location = New Point(6, -1)
        chkCreate2D.Name = "chkCreate2D"
        chkCreate2D.Size = New Size(121, 19)
        chkCreate2D.TabIndex = 3
        chkCreate2D.Text = "Create 2d Polyline"
        chkCreate2D.UseVisualStyleBackColor = True
        ' 
        ' cboLayerList2
        ' 
        cboLayerList2.FormattingEnabled = True
        cboLayerList2.Location = New Point(70, 25)
        cboLayerList2.Name = "cboLayerList2"
        cboLayerList2.Size = New Size(281, 23)
        cboLayerList2.TabIndex = 2
        cboLayerList2.Text = "0"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(9, 28)
        Label2.Name = "Label2"
        Label2.Size = New Size(38, 15)
        Label2.TabIndex = 1
        Label2.Text = "Layer:"
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(Label4)
        GroupBox3.Controls.Add(cboSurface2)
        GroupBox3.Controls.Add(Label3)
        GroupBox3.Controls.Add(cboSurface1)
        GroupBox3.Location = New Point(12, 12)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(364, 92)
        GroupBox3.TabIndex = 25
        GroupBox3.TabStop = False
        GroupBox3.Text = "Surfaces"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(10, 59)
        Label4.Name = "Label4"
        Label4.Size = New Size(88, 15)
        Label4.TabIndex = 29
        Label4.Text = "Design Surface:"
        ' 
        ' cboSurface2
        ' 
        cboSurface2.FormattingEnabled = True
        cboSurface2.Location = New Point(110, 56)
        cboSurface2.Name = "cboSurface2"
        cboSurface2.Size = New Size(241, 23)
        cboSurface2.TabIndex = 28
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(10, 30)
        Label3.Name = "Label3"
        Label3.Size = New Size(76, 15)
        Label3.TabIndex = 27
        Label3.Text = "Base Surface:"
        ' 
        ' cboSurface1
        ' 
        cboSurface1.FormattingEnabled = True
        cboSurface1.Location = New Point(110, 27)
        cboSurface1.Name = "cboSurface1"
        cboSurface1.Size = New Size(241, 23)
        cboSurface1.TabIndex = 26
        ' 
        ' txtTolerance
        ' 
        txtTolerance.Location = New Point(517, 142)
        txtTolerance.Name = "txtTolerance"
        txtTolerance.Size = New Size(79, 23)
        txtTolerance.TabIndex = 28
        txtTolerance.Text = ".001"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(417, 145)
        Label5.Name = "Label5"
        Label5.Size = New Size(60, 15)
        Label5.TabIndex = 30
        Label5.Text = "Tolerance:"
        ' 
        ' btnAddLabel
        ' 
        btnAddLabel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnAddLabel.Image = My.Resources.Resources.SurfaceIntersect
        btnAddLabel.ImageAlign = ContentAlignment.MiddleLeft
        btnAddLabel.Location = New Point(12, 247)
        btnAddLabel.Name = "btnAddLabel"
        btnAddLabel.Size = New Size(147, 35)
        btnAddLabel.TabIndex = 22
        btnAddLabel.Text = "Calculate"
        btnAddLabel.UseVisualStyleBackColor = True
        ' 
        ' AJEBfrmVisOutputMeshIntersect
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(385, 287)
        Controls.Add(txtTolerance)
        Controls.Add(Label5)
        Controls.Add(GroupBox3)
        Controls.Add(GroupBox2)
        Controls.Add(btnClose)
        Controls.Add(btnAddLabel)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmVisOutputMeshIntersect"
        Text = "Surface Intersect"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkCreate3D As CheckBox
    Friend WithEvents cboLayerList1 As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnClose As Button
    Friend WithEvents btnAddLabel As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkCreate2D As CheckBox
    Friend WithEvents cboLayerList2 As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtTolerance As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents cboSurface2 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboSurface1 As ComboBox
End Class
