<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCivil3DSurfaceStringDetails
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkUseBreaklineFile = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboSurface = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboCodeSets = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.chkUseBreaklineFile)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboSurface)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboCodeSets)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(530, 128)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(136, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(286, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Note: It is recommended that this option is turned ON"
        '
        'chkUseBreaklineFile
        '
        Me.chkUseBreaklineFile.AutoSize = True
        Me.chkUseBreaklineFile.Checked = True
        Me.chkUseBreaklineFile.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseBreaklineFile.Location = New System.Drawing.Point(120, 81)
        Me.chkUseBreaklineFile.Name = "chkUseBreaklineFile"
        Me.chkUseBreaklineFile.Size = New System.Drawing.Size(146, 19)
        Me.chkUseBreaklineFile.TabIndex = 5
        Me.chkUseBreaklineFile.Text = "Use Breakline File (FLT)"
        Me.chkUseBreaklineFile.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Civil 3D Surface:"
        '
        'cboSurface
        '
        Me.cboSurface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSurface.FormattingEnabled = True
        Me.cboSurface.Location = New System.Drawing.Point(120, 52)
        Me.cboSurface.Name = "cboSurface"
        Me.cboSurface.Size = New System.Drawing.Size(394, 23)
        Me.cboSurface.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Code Set:"
        '
        'cboCodeSets
        '
        Me.cboCodeSets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCodeSets.FormattingEnabled = True
        Me.cboCodeSets.Location = New System.Drawing.Point(120, 23)
        Me.cboCodeSets.Name = "cboCodeSets"
        Me.cboCodeSets.Size = New System.Drawing.Size(394, 23)
        Me.cboCodeSets.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(424, 138)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(116, 42)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'AJEBfrmCivil3DSurfaceStringDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(548, 186)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmCivil3DSurfaceStringDetails"
        Me.Text = "Civil 3D Point Group Details"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label2 As Label
    Public WithEvents cboSurface As ComboBox
    Friend WithEvents Label1 As Label
    Public WithEvents cboCodeSets As ComboBox
    Friend WithEvents btnOK As Button
    Friend WithEvents Label3 As Label
    Public WithEvents chkUseBreaklineFile As CheckBox
End Class
