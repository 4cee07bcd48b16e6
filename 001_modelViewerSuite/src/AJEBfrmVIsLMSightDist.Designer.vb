<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVIsLMSightDist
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
        Me.cboBrokenStyle = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtOffset = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboSurfaceList = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnEditStyle = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cboUnBrokenStyle = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSaveTable = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtminlength = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboBrokenStyle
        '
        Me.cboBrokenStyle.FormattingEnabled = True
        Me.cboBrokenStyle.Location = New System.Drawing.Point(127, 74)
        Me.cboBrokenStyle.Name = "cboBrokenStyle"
        Me.cboBrokenStyle.Size = New System.Drawing.Size(372, 23)
        Me.cboBrokenStyle.TabIndex = 36
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 15)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "Broken Style:"
        '
        'txtOffset
        '
        Me.txtOffset.Location = New System.Drawing.Point(127, 16)
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.Size = New System.Drawing.Size(93, 23)
        Me.txtOffset.TabIndex = 34
        Me.txtOffset.Text = ".1"
        Me.txtOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 15)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Offset:"
        '
        'cboSurfaceList
        '
        Me.cboSurfaceList.FormattingEnabled = True
        Me.cboSurfaceList.Location = New System.Drawing.Point(127, 45)
        Me.cboSurfaceList.Name = "cboSurfaceList"
        Me.cboSurfaceList.Size = New System.Drawing.Size(403, 23)
        Me.cboSurfaceList.TabIndex = 32
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 15)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "Surface:"
        '
        'btnEditStyle
        '
        Me.btnEditStyle.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditStyle.Location = New System.Drawing.Point(505, 74)
        Me.btnEditStyle.Name = "btnEditStyle"
        Me.btnEditStyle.Size = New System.Drawing.Size(25, 25)
        Me.btnEditStyle.TabIndex = 38
        Me.btnEditStyle.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.cboUnBrokenStyle)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btnEditStyle)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboBrokenStyle)
        Me.GroupBox1.Controls.Add(Me.cboSurfaceList)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtOffset)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(540, 138)
        Me.GroupBox1.TabIndex = 39
        Me.GroupBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.Edit_16x16
        Me.Button1.Location = New System.Drawing.Point(505, 103)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 25)
        Me.Button1.TabIndex = 41
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cboUnBrokenStyle
        '
        Me.cboUnBrokenStyle.FormattingEnabled = True
        Me.cboUnBrokenStyle.Location = New System.Drawing.Point(127, 103)
        Me.cboUnBrokenStyle.Name = "cboUnBrokenStyle"
        Me.cboUnBrokenStyle.Size = New System.Drawing.Size(372, 23)
        Me.cboUnBrokenStyle.TabIndex = 39
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 15)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Un-Broken Style:"
        '
        'btnSaveTable
        '
        Me.btnSaveTable.Location = New System.Drawing.Point(12, 156)
        Me.btnSaveTable.Name = "btnSaveTable"
        Me.btnSaveTable.Size = New System.Drawing.Size(150, 35)
        Me.btnSaveTable.TabIndex = 40
        Me.btnSaveTable.Text = "OK"
        Me.btnSaveTable.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 383)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 15)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "Min. Length:"
        '
        'txtminlength
        '
        Me.txtminlength.Location = New System.Drawing.Point(139, 380)
        Me.txtminlength.Name = "txtminlength"
        Me.txtminlength.Size = New System.Drawing.Size(93, 23)
        Me.txtminlength.TabIndex = 44
        Me.txtminlength.Text = "1000"
        Me.txtminlength.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(248, 383)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(196, 15)
        Me.Label8.TabIndex = 45
        Me.Label8.Text = "Minimum length for un-broken lines"
        '
        'AJEBfrmVIsLMSightDist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(560, 197)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnSaveTable)
        Me.Controls.Add(Me.txtminlength)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVIsLMSightDist"
        Me.Text = "Line Marking - Sight Distance"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnEditStyle As Button
    Friend WithEvents cboBrokenStyle As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtOffset As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboSurfaceList As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Button1 As Button
    Friend WithEvents cboUnBrokenStyle As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnSaveTable As Button
    Friend WithEvents txtminlength As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label8 As Label
End Class
