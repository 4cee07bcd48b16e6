<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCogoSelectStyle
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
Me.GroupBox1 = New System.Windows.Forms.GroupBox()
Me.cboPointStyle = New System.Windows.Forms.ComboBox()
Me.btnApply = New System.Windows.Forms.Button()
Me.GroupBox2 = New System.Windows.Forms.GroupBox()
Me.cboFormat = New System.Windows.Forms.ComboBox()
Me.Label1 = New System.Windows.Forms.Label()
Me.GroupBox1.SuspendLayout()
Me.GroupBox2.SuspendLayout()
Me.SuspendLayout()
'
'GroupBox1
'
Me.GroupBox1.Controls.Add(Me.cboPointStyle)
Me.GroupBox1.Location = New System.Drawing.Point(10, 11)
Me.GroupBox1.Name = "GroupBox1"
Me.GroupBox1.Size = New System.Drawing.Size(281, 56)
Me.GroupBox1.TabIndex = 0
Me.GroupBox1.TabStop = False
Me.GroupBox1.Text = "Point Style"
'
'cboPointStyle
'
Me.cboPointStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.cboPointStyle.FormattingEnabled = True
Me.cboPointStyle.Location = New System.Drawing.Point(13, 22)
Me.cboPointStyle.Name = "cboPointStyle"
Me.cboPointStyle.Size = New System.Drawing.Size(252, 23)
Me.cboPointStyle.TabIndex = 0
'
'btnApply
'
Me.btnApply.Location = New System.Drawing.Point(10, 155)
Me.btnApply.Name = "btnApply"
Me.btnApply.Size = New System.Drawing.Size(123, 34)
Me.btnApply.TabIndex = 1
Me.btnApply.Text = "Apply"
Me.btnApply.UseVisualStyleBackColor = True
'
'GroupBox2
'
Me.GroupBox2.Controls.Add(Me.cboFormat)
Me.GroupBox2.Location = New System.Drawing.Point(10, 73)
Me.GroupBox2.Name = "GroupBox2"
Me.GroupBox2.Size = New System.Drawing.Size(281, 57)
Me.GroupBox2.TabIndex = 2
Me.GroupBox2.TabStop = False
Me.GroupBox2.Text = "Format"
'
'cboFormat
'
Me.cboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.cboFormat.FormattingEnabled = True
Me.cboFormat.Location = New System.Drawing.Point(13, 22)
Me.cboFormat.Name = "cboFormat"
Me.cboFormat.Size = New System.Drawing.Size(252, 23)
Me.cboFormat.TabIndex = 0
'
'Label1
'
Me.Label1.AutoSize = True
Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Label1.Location = New System.Drawing.Point(7, 133)
Me.Label1.Name = "Label1"
Me.Label1.Size = New System.Drawing.Size(252, 15)
Me.Label1.TabIndex = 3
Me.Label1.Text = "Note: Leave blank if you don't want to override"
'
'AJEBfrmCogoSelectStyle
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
Me.ClientSize = New System.Drawing.Size(298, 197)
Me.Controls.Add(Me.Label1)
Me.Controls.Add(Me.GroupBox2)
Me.Controls.Add(Me.btnApply)
Me.Controls.Add(Me.GroupBox1)
Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "AJEBfrmCogoSelectStyle"
Me.Text = "Select Point Style"
Me.GroupBox1.ResumeLayout(False)
Me.GroupBox2.ResumeLayout(False)
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnApply As Button
    Friend WithEvents GroupBox2 As GroupBox
    Public WithEvents cboPointStyle As ComboBox
    Public WithEvents cboFormat As ComboBox
    Friend WithEvents Label1 As Label
End Class
