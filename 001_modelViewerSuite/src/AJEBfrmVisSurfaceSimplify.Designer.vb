<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisSurfaceSimplify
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
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtGrade = New System.Windows.Forms.TextBox()
        Me.txtLevelDifference = New System.Windows.Forms.TextBox()
        Me.rdoGrade = New System.Windows.Forms.RadioButton()
        Me.rdoLevelDifference = New System.Windows.Forms.RadioButton()
        Me.chkSimplify = New System.Windows.Forms.CheckBox()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.chkFastRefresh = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label20)
        Me.GroupBox12.Controls.Add(Me.Label19)
        Me.GroupBox12.Controls.Add(Me.txtGrade)
        Me.GroupBox12.Controls.Add(Me.txtLevelDifference)
        Me.GroupBox12.Controls.Add(Me.rdoGrade)
        Me.GroupBox12.Controls.Add(Me.rdoLevelDifference)
        Me.GroupBox12.Controls.Add(Me.chkSimplify)
        Me.GroupBox12.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(547, 89)
        Me.GroupBox12.TabIndex = 4
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "      Surface Simplify"
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(285, 15)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(246, 60)
        Me.Label20.TabIndex = 38
        Me.Label20.Text = "Triangles will be excluded based on the grade or level difference specified. This" &
    " option will improve performance of the Base Surface."
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(238, 54)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(28, 18)
        Me.Label19.TabIndex = 37
        Me.Label19.Text = "%"
        '
        'txtGrade
        '
        Me.txtGrade.Location = New System.Drawing.Point(149, 49)
        Me.txtGrade.Name = "txtGrade"
        Me.txtGrade.Size = New System.Drawing.Size(83, 23)
        Me.txtGrade.TabIndex = 20
        Me.txtGrade.Text = "20"
        Me.txtGrade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLevelDifference
        '
        Me.txtLevelDifference.Location = New System.Drawing.Point(149, 24)
        Me.txtLevelDifference.Name = "txtLevelDifference"
        Me.txtLevelDifference.Size = New System.Drawing.Size(83, 23)
        Me.txtLevelDifference.TabIndex = 19
        Me.txtLevelDifference.Text = "2"
        Me.txtLevelDifference.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rdoGrade
        '
        Me.rdoGrade.AutoSize = True
        Me.rdoGrade.Location = New System.Drawing.Point(21, 50)
        Me.rdoGrade.Name = "rdoGrade"
        Me.rdoGrade.Size = New System.Drawing.Size(69, 19)
        Me.rdoGrade.TabIndex = 18
        Me.rdoGrade.Text = "Grade %"
        Me.rdoGrade.UseVisualStyleBackColor = True
        '
        'rdoLevelDifference
        '
        Me.rdoLevelDifference.AutoSize = True
        Me.rdoLevelDifference.Checked = True
        Me.rdoLevelDifference.Location = New System.Drawing.Point(20, 25)
        Me.rdoLevelDifference.Name = "rdoLevelDifference"
        Me.rdoLevelDifference.Size = New System.Drawing.Size(109, 19)
        Me.rdoLevelDifference.TabIndex = 17
        Me.rdoLevelDifference.TabStop = True
        Me.rdoLevelDifference.Text = "Level Difference"
        Me.rdoLevelDifference.UseVisualStyleBackColor = True
        '
        'chkSimplify
        '
        Me.chkSimplify.AutoSize = True
        Me.chkSimplify.Checked = True
        Me.chkSimplify.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSimplify.Location = New System.Drawing.Point(6, 2)
        Me.chkSimplify.Name = "chkSimplify"
        Me.chkSimplify.Size = New System.Drawing.Size(15, 14)
        Me.chkSimplify.TabIndex = 16
        Me.chkSimplify.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(12, 198)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(150, 35)
        Me.BtnSave.TabIndex = 8
        Me.BtnSave.Text = "OK"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'chkFastRefresh
        '
        Me.chkFastRefresh.AutoSize = True
        Me.chkFastRefresh.Location = New System.Drawing.Point(20, 25)
        Me.chkFastRefresh.Name = "chkFastRefresh"
        Me.chkFastRefresh.Size = New System.Drawing.Size(89, 19)
        Me.chkFastRefresh.TabIndex = 18
        Me.chkFastRefresh.Text = "Fast Refresh"
        Me.chkFastRefresh.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.chkFastRefresh)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 105)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(547, 87)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(285, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(246, 50)
        Me.Label28.TabIndex = 40
        Me.Label28.Text = "Model Viewer will not apply boundaries to the Base Surface. A transparency is ass" &
    "igned to the Base Surface."
        '
        'AJEBfrmVisSurfaceSimplify
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(571, 240)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.GroupBox12)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisSurfaceSimplify"
        Me.Text = "Improve Performance"
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtGrade As System.Windows.Forms.TextBox
    Friend WithEvents txtLevelDifference As System.Windows.Forms.TextBox
    Friend WithEvents rdoGrade As System.Windows.Forms.RadioButton
    Friend WithEvents rdoLevelDifference As System.Windows.Forms.RadioButton
    Friend WithEvents chkSimplify As System.Windows.Forms.CheckBox
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents chkFastRefresh As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label28 As Label
End Class
