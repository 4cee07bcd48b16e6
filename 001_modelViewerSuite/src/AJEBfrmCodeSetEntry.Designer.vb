<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCodeSetEntry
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
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkO4 = New System.Windows.Forms.CheckBox()
        Me.chkO3 = New System.Windows.Forms.CheckBox()
        Me.chkO2 = New System.Windows.Forms.CheckBox()
        Me.chkO1 = New System.Windows.Forms.CheckBox()
        Me.cboDescriptionFormat = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboPointStyle = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboLayer = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkOverrideLayer = New System.Windows.Forms.CheckBox()
        Me.btnOverrideSelected = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.chkO5 = New System.Windows.Forms.CheckBox()
        Me.cboMultiSymbol = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkO5)
        Me.GroupBox1.Controls.Add(Me.cboMultiSymbol)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.chkO4)
        Me.GroupBox1.Controls.Add(Me.chkO3)
        Me.GroupBox1.Controls.Add(Me.chkO2)
        Me.GroupBox1.Controls.Add(Me.chkO1)
        Me.GroupBox1.Controls.Add(Me.cboDescriptionFormat)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboPointStyle)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboLayer)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chkOverrideLayer)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(378, 175)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'chkO4
        '
        Me.chkO4.AutoSize = True
        Me.chkO4.Checked = True
        Me.chkO4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkO4.Location = New System.Drawing.Point(350, 114)
        Me.chkO4.Name = "chkO4"
        Me.chkO4.Size = New System.Drawing.Size(15, 14)
        Me.chkO4.TabIndex = 11
        Me.chkO4.UseVisualStyleBackColor = True
        '
        'chkO3
        '
        Me.chkO3.AutoSize = True
        Me.chkO3.Checked = True
        Me.chkO3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkO3.Location = New System.Drawing.Point(350, 85)
        Me.chkO3.Name = "chkO3"
        Me.chkO3.Size = New System.Drawing.Size(15, 14)
        Me.chkO3.TabIndex = 10
        Me.chkO3.UseVisualStyleBackColor = True
        '
        'chkO2
        '
        Me.chkO2.AutoSize = True
        Me.chkO2.Checked = True
        Me.chkO2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkO2.Location = New System.Drawing.Point(350, 56)
        Me.chkO2.Name = "chkO2"
        Me.chkO2.Size = New System.Drawing.Size(15, 14)
        Me.chkO2.TabIndex = 9
        Me.chkO2.UseVisualStyleBackColor = True
        '
        'chkO1
        '
        Me.chkO1.AutoSize = True
        Me.chkO1.Checked = True
        Me.chkO1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkO1.Location = New System.Drawing.Point(350, 24)
        Me.chkO1.Name = "chkO1"
        Me.chkO1.Size = New System.Drawing.Size(15, 14)
        Me.chkO1.TabIndex = 8
        Me.chkO1.UseVisualStyleBackColor = True
        '
        'cboDescriptionFormat
        '
        Me.cboDescriptionFormat.FormattingEnabled = True
        Me.cboDescriptionFormat.Location = New System.Drawing.Point(136, 110)
        Me.cboDescriptionFormat.Name = "cboDescriptionFormat"
        Me.cboDescriptionFormat.Size = New System.Drawing.Size(205, 23)
        Me.cboDescriptionFormat.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 113)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(111, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Description Format:"
        '
        'cboPointStyle
        '
        Me.cboPointStyle.FormattingEnabled = True
        Me.cboPointStyle.Location = New System.Drawing.Point(136, 81)
        Me.cboPointStyle.Name = "cboPointStyle"
        Me.cboPointStyle.Size = New System.Drawing.Size(205, 23)
        Me.cboPointStyle.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Point Style:"
        '
        'cboLayer
        '
        Me.cboLayer.FormattingEnabled = True
        Me.cboLayer.Location = New System.Drawing.Point(136, 52)
        Me.cboLayer.Name = "cboLayer"
        Me.cboLayer.Size = New System.Drawing.Size(205, 23)
        Me.cboLayer.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Layer:"
        '
        'chkOverrideLayer
        '
        Me.chkOverrideLayer.AutoSize = True
        Me.chkOverrideLayer.Location = New System.Drawing.Point(136, 22)
        Me.chkOverrideLayer.Name = "chkOverrideLayer"
        Me.chkOverrideLayer.Size = New System.Drawing.Size(102, 19)
        Me.chkOverrideLayer.TabIndex = 1
        Me.chkOverrideLayer.Text = "Override Layer"
        Me.chkOverrideLayer.UseVisualStyleBackColor = True
        '
        'btnOverrideSelected
        '
        Me.btnOverrideSelected.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOverrideSelected.Location = New System.Drawing.Point(8, 186)
        Me.btnOverrideSelected.Name = "btnOverrideSelected"
        Me.btnOverrideSelected.Size = New System.Drawing.Size(380, 33)
        Me.btnOverrideSelected.TabIndex = 36
        Me.btnOverrideSelected.Text = "Override Selected"
        Me.btnOverrideSelected.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'chkO5
        '
        Me.chkO5.AutoSize = True
        Me.chkO5.Checked = True
        Me.chkO5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkO5.Location = New System.Drawing.Point(350, 143)
        Me.chkO5.Name = "chkO5"
        Me.chkO5.Size = New System.Drawing.Size(15, 14)
        Me.chkO5.TabIndex = 14
        Me.chkO5.UseVisualStyleBackColor = True
        '
        'cboMultiSymbol
        '
        Me.cboMultiSymbol.FormattingEnabled = True
        Me.cboMultiSymbol.Location = New System.Drawing.Point(136, 139)
        Me.cboMultiSymbol.Name = "cboMultiSymbol"
        Me.cboMultiSymbol.Size = New System.Drawing.Size(205, 23)
        Me.cboMultiSymbol.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 142)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 15)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Multi Symbol:"
        '
        'AJEBfrmCodeSetEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(394, 226)
        Me.Controls.Add(Me.btnOverrideSelected)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmCodeSetEntry"
        Me.Text = "Code Set Entry"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cboDescriptionFormat As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboPointStyle As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboLayer As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkOverrideLayer As CheckBox
    Friend WithEvents btnOverrideSelected As Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents chkO4 As CheckBox
    Friend WithEvents chkO3 As CheckBox
    Friend WithEvents chkO2 As CheckBox
    Friend WithEvents chkO1 As CheckBox
    Friend WithEvents chkO5 As CheckBox
    Friend WithEvents cboMultiSymbol As ComboBox
    Friend WithEvents Label4 As Label
End Class
