<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmVisFrameIntervalCalculate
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdoMPH = New System.Windows.Forms.RadioButton()
        Me.rdoKMH = New System.Windows.Forms.RadioButton()
        Me.txtSpeed = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFrameRate = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoMPH)
        Me.GroupBox1.Controls.Add(Me.rdoKMH)
        Me.GroupBox1.Controls.Add(Me.txtSpeed)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtFrameRate)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(370, 98)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'rdoMPH
        '
        Me.rdoMPH.AutoSize = True
        Me.rdoMPH.Location = New System.Drawing.Point(298, 50)
        Me.rdoMPH.Name = "rdoMPH"
        Me.rdoMPH.Size = New System.Drawing.Size(50, 19)
        Me.rdoMPH.TabIndex = 5
        Me.rdoMPH.Text = "mph"
        Me.rdoMPH.UseVisualStyleBackColor = True
        '
        'rdoKMH
        '
        Me.rdoKMH.AutoSize = True
        Me.rdoKMH.Checked = True
        Me.rdoKMH.Location = New System.Drawing.Point(228, 51)
        Me.rdoKMH.Name = "rdoKMH"
        Me.rdoKMH.Size = New System.Drawing.Size(54, 19)
        Me.rdoKMH.TabIndex = 4
        Me.rdoKMH.TabStop = True
        Me.rdoKMH.Text = "km/h"
        Me.rdoKMH.UseVisualStyleBackColor = True
        '
        'txtSpeed
        '
        Me.txtSpeed.Location = New System.Drawing.Point(122, 50)
        Me.txtSpeed.Name = "txtSpeed"
        Me.txtSpeed.Size = New System.Drawing.Size(90, 23)
        Me.txtSpeed.TabIndex = 3
        Me.txtSpeed.Text = "60"
        Me.txtSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Camera speed:"
        '
        'txtFrameRate
        '
        Me.txtFrameRate.Location = New System.Drawing.Point(122, 22)
        Me.txtFrameRate.Name = "txtFrameRate"
        Me.txtFrameRate.Size = New System.Drawing.Size(90, 23)
        Me.txtFrameRate.TabIndex = 1
        Me.txtFrameRate.Text = "30"
        Me.txtFrameRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Frame rate:"
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(240, 107)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(142, 35)
        Me.btnApply.TabIndex = 1
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'AJEBfrmVisFrameIntervalCalculate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(390, 150)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisFrameIntervalCalculate"
        Me.Text = "Calculate Frame Interval"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rdoMPH As RadioButton
    Friend WithEvents rdoKMH As RadioButton
    Friend WithEvents txtSpeed As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtFrameRate As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnApply As Button
End Class
