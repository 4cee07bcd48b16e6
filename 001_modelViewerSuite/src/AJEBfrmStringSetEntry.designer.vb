<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmStringSetEntry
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
        Me.btnOverrideSelected = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkO5 = New System.Windows.Forms.CheckBox()
        Me.cbo3dLayer = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkO4 = New System.Windows.Forms.CheckBox()
        Me.chk3dLinework = New System.Windows.Forms.CheckBox()
        Me.chkO2 = New System.Windows.Forms.CheckBox()
        Me.chk2dLinework = New System.Windows.Forms.CheckBox()
        Me.chkO3 = New System.Windows.Forms.CheckBox()
        Me.chkO1 = New System.Windows.Forms.CheckBox()
        Me.cbo2dLayer = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkAddBreakline = New System.Windows.Forms.CheckBox()
        Me.btnMatch2d = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOverrideSelected
        '
        Me.btnOverrideSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnOverrideSelected.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOverrideSelected.Location = New System.Drawing.Point(12, 220)
        Me.btnOverrideSelected.Name = "btnOverrideSelected"
        Me.btnOverrideSelected.Size = New System.Drawing.Size(542, 33)
        Me.btnOverrideSelected.TabIndex = 38
        Me.btnOverrideSelected.Text = "Override Selected"
        Me.btnOverrideSelected.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkO5)
        Me.GroupBox1.Controls.Add(Me.cbo3dLayer)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.chkO4)
        Me.GroupBox1.Controls.Add(Me.chk3dLinework)
        Me.GroupBox1.Controls.Add(Me.chkO2)
        Me.GroupBox1.Controls.Add(Me.chk2dLinework)
        Me.GroupBox1.Controls.Add(Me.chkO3)
        Me.GroupBox1.Controls.Add(Me.chkO1)
        Me.GroupBox1.Controls.Add(Me.cbo2dLayer)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chkAddBreakline)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(542, 163)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        '
        'chkO5
        '
        Me.chkO5.AutoSize = True
        Me.chkO5.Checked = True
        Me.chkO5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkO5.Location = New System.Drawing.Point(510, 131)
        Me.chkO5.Name = "chkO5"
        Me.chkO5.Size = New System.Drawing.Size(15, 14)
        Me.chkO5.TabIndex = 18
        Me.chkO5.UseVisualStyleBackColor = True
        '
        'cbo3dLayer
        '
        Me.cbo3dLayer.FormattingEnabled = True
        Me.cbo3dLayer.Location = New System.Drawing.Point(136, 126)
        Me.cbo3dLayer.Name = "cbo3dLayer"
        Me.cbo3dLayer.Size = New System.Drawing.Size(368, 23)
        Me.cbo3dLayer.TabIndex = 17
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 15)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "3D Layer:"
        '
        'chkO4
        '
        Me.chkO4.AutoSize = True
        Me.chkO4.Checked = True
        Me.chkO4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkO4.Location = New System.Drawing.Point(510, 104)
        Me.chkO4.Name = "chkO4"
        Me.chkO4.Size = New System.Drawing.Size(15, 14)
        Me.chkO4.TabIndex = 15
        Me.chkO4.UseVisualStyleBackColor = True
        '
        'chk3dLinework
        '
        Me.chk3dLinework.AutoSize = True
        Me.chk3dLinework.Location = New System.Drawing.Point(136, 101)
        Me.chk3dLinework.Name = "chk3dLinework"
        Me.chk3dLinework.Size = New System.Drawing.Size(91, 19)
        Me.chk3dLinework.TabIndex = 14
        Me.chk3dLinework.Text = "3D Linework"
        Me.chk3dLinework.UseVisualStyleBackColor = True
        '
        'chkO2
        '
        Me.chkO2.AutoSize = True
        Me.chkO2.Checked = True
        Me.chkO2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkO2.Location = New System.Drawing.Point(510, 50)
        Me.chkO2.Name = "chkO2"
        Me.chkO2.Size = New System.Drawing.Size(15, 14)
        Me.chkO2.TabIndex = 13
        Me.chkO2.UseVisualStyleBackColor = True
        '
        'chk2dLinework
        '
        Me.chk2dLinework.AutoSize = True
        Me.chk2dLinework.Location = New System.Drawing.Point(136, 47)
        Me.chk2dLinework.Name = "chk2dLinework"
        Me.chk2dLinework.Size = New System.Drawing.Size(91, 19)
        Me.chk2dLinework.TabIndex = 12
        Me.chk2dLinework.Text = "2D Linework"
        Me.chk2dLinework.UseVisualStyleBackColor = True
        '
        'chkO3
        '
        Me.chkO3.AutoSize = True
        Me.chkO3.Checked = True
        Me.chkO3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkO3.Location = New System.Drawing.Point(510, 77)
        Me.chkO3.Name = "chkO3"
        Me.chkO3.Size = New System.Drawing.Size(15, 14)
        Me.chkO3.TabIndex = 9
        Me.chkO3.UseVisualStyleBackColor = True
        '
        'chkO1
        '
        Me.chkO1.AutoSize = True
        Me.chkO1.Checked = True
        Me.chkO1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkO1.Location = New System.Drawing.Point(510, 25)
        Me.chkO1.Name = "chkO1"
        Me.chkO1.Size = New System.Drawing.Size(15, 14)
        Me.chkO1.TabIndex = 8
        Me.chkO1.UseVisualStyleBackColor = True
        '
        'cbo2dLayer
        '
        Me.cbo2dLayer.FormattingEnabled = True
        Me.cbo2dLayer.Location = New System.Drawing.Point(136, 72)
        Me.cbo2dLayer.Name = "cbo2dLayer"
        Me.cbo2dLayer.Size = New System.Drawing.Size(368, 23)
        Me.cbo2dLayer.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "2D Layer:"
        '
        'chkAddBreakline
        '
        Me.chkAddBreakline.AutoSize = True
        Me.chkAddBreakline.Location = New System.Drawing.Point(136, 22)
        Me.chkAddBreakline.Name = "chkAddBreakline"
        Me.chkAddBreakline.Size = New System.Drawing.Size(99, 19)
        Me.chkAddBreakline.TabIndex = 1
        Me.chkAddBreakline.Text = "Add Breakline"
        Me.chkAddBreakline.UseVisualStyleBackColor = True
        '
        'btnMatch2d
        '
        Me.btnMatch2d.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMatch2d.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMatch2d.Location = New System.Drawing.Point(12, 181)
        Me.btnMatch2d.Name = "btnMatch2d"
        Me.btnMatch2d.Size = New System.Drawing.Size(542, 33)
        Me.btnMatch2d.TabIndex = 39
        Me.btnMatch2d.Text = "3D Linework Match 2D Linework"
        Me.btnMatch2d.UseVisualStyleBackColor = True
        '
        'AJEBfrmStringSetEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(566, 259)
        Me.Controls.Add(Me.btnMatch2d)
        Me.Controls.Add(Me.btnOverrideSelected)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmStringSetEntry"
        Me.Text = "String Set Entry"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnOverrideSelected As Windows.Forms.Button
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents chkO3 As Windows.Forms.CheckBox
    Friend WithEvents chkO1 As Windows.Forms.CheckBox
    Friend WithEvents cbo2dLayer As Windows.Forms.ComboBox
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents chkAddBreakline As Windows.Forms.CheckBox
    Friend WithEvents chkO2 As Windows.Forms.CheckBox
    Friend WithEvents chk2dLinework As Windows.Forms.CheckBox
    Friend WithEvents chkO4 As Windows.Forms.CheckBox
    Friend WithEvents chk3dLinework As Windows.Forms.CheckBox
    Friend WithEvents chkO5 As Windows.Forms.CheckBox
    Friend WithEvents cbo3dLayer As Windows.Forms.ComboBox
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents btnMatch2d As Windows.Forms.Button
End Class
