<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnterCode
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
        Label1 = New Label()
        txtCode1 = New TextBox()
        btnApply = New Button()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(txtCode1)
        GroupBox1.Location = New Point(8, 7)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(265, 61)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(12, 25)
        Label1.Name = "Label1"
        Label1.Size = New Size(38, 15)
        Label1.TabIndex = 4
        Label1.Text = "Code:"
        ' 
        ' txtCode1
        ' 
        txtCode1.Location = New Point(67, 22)
        txtCode1.Name = "txtCode1"
        txtCode1.ShortcutsEnabled = False
        txtCode1.Size = New Size(179, 23)
        txtCode1.TabIndex = 3
        txtCode1.TextAlign = HorizontalAlignment.Center
        ' 
        ' btnApply
        ' 
        btnApply.Location = New Point(177, 74)
        btnApply.Name = "btnApply"
        btnApply.Size = New Size(96, 40)
        btnApply.TabIndex = 2
        btnApply.Text = "OK"
        btnApply.UseVisualStyleBackColor = True
        ' 
        ' frmEnterCode
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(281, 122)
        Controls.Add(btnApply)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEnterCode"
        Text = "New Code"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnApply As Button
    Friend WithEvents Label1 As Label
    Public WithEvents txtCode1 As TextBox
End Class
