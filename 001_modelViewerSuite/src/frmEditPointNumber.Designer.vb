<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditPointNumber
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
        btnApply = New Button()
        GroupBox1 = New GroupBox()
        Label1 = New Label()
        txtPointNumber = New TextBox()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' btnApply
        ' 
        btnApply.Location = New Point(102, 74)
        btnApply.Name = "btnApply"
        btnApply.Size = New Size(96, 40)
        btnApply.TabIndex = 4
        btnApply.Text = "OK"
        btnApply.UseVisualStyleBackColor = True
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(txtPointNumber)
        GroupBox1.Location = New Point(12, 7)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(186, 61)
        GroupBox1.TabIndex = 3
        GroupBox1.TabStop = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(12, 25)
        Label1.Name = "Label1"
        Label1.Size = New Size(85, 15)
        Label1.TabIndex = 4
        Label1.Text = "Point Number:"
        ' 
        ' txtPointNumber
        ' 
        txtPointNumber.Location = New Point(103, 22)
        txtPointNumber.Name = "txtPointNumber"
        txtPointNumber.ShortcutsEnabled = False
        txtPointNumber.Size = New Size(70, 23)
        txtPointNumber.TabIndex = 3
        txtPointNumber.TextAlign = HorizontalAlignment.Center
        ' 
        ' frmEditPointNumber
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(210, 118)
        Controls.Add(btnApply)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEditPointNumber"
        Text = "Edit Point Number"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents btnApply As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Public WithEvents txtPointNumber As TextBox
End Class
