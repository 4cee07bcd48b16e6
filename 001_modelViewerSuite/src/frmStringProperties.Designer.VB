<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStringProperties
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
        Me.txtStringProperties = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtArcToChord = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSampleRate = New System.Windows.Forms.TextBox()
        Me.chkUseTangentSampling = New System.Windows.Forms.CheckBox()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkUseTangentSampling)
        Me.GroupBox1.Controls.Add(Me.txtSampleRate)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtArcToChord)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtStringProperties)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(510, 330)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Details"
        '
        'txtStringProperties
        '
        Me.txtStringProperties.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStringProperties.Location = New System.Drawing.Point(6, 22)
        Me.txtStringProperties.Multiline = True
        Me.txtStringProperties.Name = "txtStringProperties"
        Me.txtStringProperties.ReadOnly = True
        Me.txtStringProperties.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStringProperties.Size = New System.Drawing.Size(494, 240)
        Me.txtStringProperties.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 271)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Arc to Chord:"
        '
        'txtArcToChord
        '
        Me.txtArcToChord.Location = New System.Drawing.Point(144, 268)
        Me.txtArcToChord.Name = "txtArcToChord"
        Me.txtArcToChord.Size = New System.Drawing.Size(96, 23)
        Me.txtArcToChord.TabIndex = 2
        Me.txtArcToChord.Text = "0.01"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 300)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Tangent Sample Rate:"
        '
        'txtSampleRate
        '
        Me.txtSampleRate.Location = New System.Drawing.Point(144, 297)
        Me.txtSampleRate.Name = "txtSampleRate"
        Me.txtSampleRate.Size = New System.Drawing.Size(96, 23)
        Me.txtSampleRate.TabIndex = 4
        Me.txtSampleRate.Text = "0.01"
        '
        'chkUseTangentSampling
        '
        Me.chkUseTangentSampling.AutoSize = True
        Me.chkUseTangentSampling.Location = New System.Drawing.Point(246, 299)
        Me.chkUseTangentSampling.Name = "chkUseTangentSampling"
        Me.chkUseTangentSampling.Size = New System.Drawing.Size(155, 19)
        Me.chkUseTangentSampling.TabIndex = 5
        Me.chkUseTangentSampling.Text = "Apply Tangent Sampling"
        Me.chkUseTangentSampling.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Image = My.Resources.Resources.EditStringProperties32x32
        Me.btnApply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApply.Location = New System.Drawing.Point(445, 348)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(77, 40)
        Me.btnApply.TabIndex = 5
        Me.btnApply.Text = "OK"
        Me.btnApply.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'frmStringProperties
        '
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(534, 392)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStringProperties"
        Me.Text = "Survey String Properties"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chkUseTangentSampling As CheckBox
    Friend WithEvents txtSampleRate As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtArcToChord As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtStringProperties As TextBox
    Friend WithEvents btnApply As Button
End Class
