<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmChainageSelect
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
        Me.grpSingleChainage = New System.Windows.Forms.GroupBox()
        Me.txtSingleChainage = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnPick1 = New System.Windows.Forms.Button()
        Me.grpChainageRange = New System.Windows.Forms.GroupBox()
        Me.btnPick2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtStartChainage = New System.Windows.Forms.TextBox()
        Me.btnPick3 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtEndChainage = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtInterval = New System.Windows.Forms.TextBox()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.grpSingleChainage.SuspendLayout()
        Me.grpChainageRange.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSingleChainage
        '
        Me.grpSingleChainage.Controls.Add(Me.btnPick1)
        Me.grpSingleChainage.Controls.Add(Me.Label1)
        Me.grpSingleChainage.Controls.Add(Me.txtSingleChainage)
        Me.grpSingleChainage.Location = New System.Drawing.Point(13, 16)
        Me.grpSingleChainage.Name = "grpSingleChainage"
        Me.grpSingleChainage.Size = New System.Drawing.Size(306, 69)
        Me.grpSingleChainage.TabIndex = 0
        Me.grpSingleChainage.TabStop = False
        Me.grpSingleChainage.Text = "Single Chainage"
        '
        'txtSingleChainage
        '
        Me.txtSingleChainage.Location = New System.Drawing.Point(128, 25)
        Me.txtSingleChainage.Name = "txtSingleChainage"
        Me.txtSingleChainage.Size = New System.Drawing.Size(126, 23)
        Me.txtSingleChainage.TabIndex = 0
        Me.txtSingleChainage.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Chainage:"
        '
        'btnPick1
        '
        Me.btnPick1.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPick1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPick1.Location = New System.Drawing.Point(260, 20)
        Me.btnPick1.Name = "btnPick1"
        Me.btnPick1.Size = New System.Drawing.Size(27, 30)
        Me.btnPick1.TabIndex = 62
        Me.btnPick1.UseVisualStyleBackColor = True
        '
        'grpChainageRange
        '
        Me.grpChainageRange.Controls.Add(Me.Label4)
        Me.grpChainageRange.Controls.Add(Me.txtInterval)
        Me.grpChainageRange.Controls.Add(Me.btnPick3)
        Me.grpChainageRange.Controls.Add(Me.Label3)
        Me.grpChainageRange.Controls.Add(Me.txtEndChainage)
        Me.grpChainageRange.Controls.Add(Me.btnPick2)
        Me.grpChainageRange.Controls.Add(Me.Label2)
        Me.grpChainageRange.Controls.Add(Me.txtStartChainage)
        Me.grpChainageRange.Location = New System.Drawing.Point(13, 91)
        Me.grpChainageRange.Name = "grpChainageRange"
        Me.grpChainageRange.Size = New System.Drawing.Size(306, 124)
        Me.grpChainageRange.TabIndex = 1
        Me.grpChainageRange.TabStop = False
        Me.grpChainageRange.Text = "Chainage Range"
        '
        'btnPick2
        '
        Me.btnPick2.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPick2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPick2.Location = New System.Drawing.Point(260, 20)
        Me.btnPick2.Name = "btnPick2"
        Me.btnPick2.Size = New System.Drawing.Size(27, 30)
        Me.btnPick2.TabIndex = 62
        Me.btnPick2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Start Chainage:"
        '
        'txtStartChainage
        '
        Me.txtStartChainage.Location = New System.Drawing.Point(128, 25)
        Me.txtStartChainage.Name = "txtStartChainage"
        Me.txtStartChainage.Size = New System.Drawing.Size(126, 23)
        Me.txtStartChainage.TabIndex = 0
        Me.txtStartChainage.Text = "0"
        '
        'btnPick3
        '
        Me.btnPick3.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPick3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPick3.Location = New System.Drawing.Point(260, 49)
        Me.btnPick3.Name = "btnPick3"
        Me.btnPick3.Size = New System.Drawing.Size(27, 30)
        Me.btnPick3.TabIndex = 65
        Me.btnPick3.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 15)
        Me.Label3.TabIndex = 64
        Me.Label3.Text = "End Chainage:"
        '
        'txtEndChainage
        '
        Me.txtEndChainage.Location = New System.Drawing.Point(128, 54)
        Me.txtEndChainage.Name = "txtEndChainage"
        Me.txtEndChainage.Size = New System.Drawing.Size(126, 23)
        Me.txtEndChainage.TabIndex = 63
        Me.txtEndChainage.Text = "10000"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 15)
        Me.Label4.TabIndex = 67
        Me.Label4.Text = "Interval"
        '
        'txtInterval
        '
        Me.txtInterval.Location = New System.Drawing.Point(128, 83)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(126, 23)
        Me.txtInterval.TabIndex = 66
        Me.txtInterval.Text = "10"
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(15, 221)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(303, 36)
        Me.btnApply.TabIndex = 2
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'AJEBfrmChainageSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(328, 268)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.grpChainageRange)
        Me.Controls.Add(Me.grpSingleChainage)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmChainageSelect"
        Me.Text = "Select Chainage"
        Me.grpSingleChainage.ResumeLayout(False)
        Me.grpSingleChainage.PerformLayout()
        Me.grpChainageRange.ResumeLayout(False)
        Me.grpChainageRange.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpSingleChainage As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtSingleChainage As TextBox
    Friend WithEvents btnPick1 As Button
    Friend WithEvents grpChainageRange As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtInterval As TextBox
    Friend WithEvents btnPick3 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txtEndChainage As TextBox
    Friend WithEvents btnPick2 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtStartChainage As TextBox
    Friend WithEvents btnApply As Button
End Class
