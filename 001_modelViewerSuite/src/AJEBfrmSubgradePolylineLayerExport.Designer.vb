<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmSubgradePolylineLayerExport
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
        Me.txtSeperator = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSuffix = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboItem4 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboItem3 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboItem2 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboItem1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPrefix = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnExportPolylines = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtSeperator)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtSuffix)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cboItem4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cboItem3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cboItem2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboItem1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtPrefix)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(333, 229)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtSeperator
        '
        Me.txtSeperator.Location = New System.Drawing.Point(83, 190)
        Me.txtSeperator.Name = "txtSeperator"
        Me.txtSeperator.Size = New System.Drawing.Size(232, 23)
        Me.txtSeperator.TabIndex = 13
        Me.txtSeperator.Text = "_"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 193)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 15)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Seperator:"
        '
        'txtSuffix
        '
        Me.txtSuffix.Location = New System.Drawing.Point(83, 161)
        Me.txtSuffix.Name = "txtSuffix"
        Me.txtSuffix.Size = New System.Drawing.Size(232, 23)
        Me.txtSuffix.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 164)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 15)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Suffix:"
        '
        'cboItem4
        '
        Me.cboItem4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItem4.FormattingEnabled = True
        Me.cboItem4.Items.AddRange(New Object() {" ", "Material", "Subgrade Layer Index", "Code 1", "Code 2", "Layer Name"})
        Me.cboItem4.Location = New System.Drawing.Point(83, 132)
        Me.cboItem4.Name = "cboItem4"
        Me.cboItem4.Size = New System.Drawing.Size(232, 23)
        Me.cboItem4.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 137)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Item 4:"
        '
        'cboItem3
        '
        Me.cboItem3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItem3.FormattingEnabled = True
        Me.cboItem3.Items.AddRange(New Object() {" ", "Material", "Subgrade Layer Index", "Code 1", "Code 2", "Layer Name"})
        Me.cboItem3.Location = New System.Drawing.Point(83, 103)
        Me.cboItem3.Name = "cboItem3"
        Me.cboItem3.Size = New System.Drawing.Size(232, 23)
        Me.cboItem3.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Item 3:"
        '
        'cboItem2
        '
        Me.cboItem2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItem2.FormattingEnabled = True
        Me.cboItem2.Items.AddRange(New Object() {" ", "Material", "Subgrade Layer Index", "Code 1", "Code 2", "Layer Name"})
        Me.cboItem2.Location = New System.Drawing.Point(83, 74)
        Me.cboItem2.Name = "cboItem2"
        Me.cboItem2.Size = New System.Drawing.Size(232, 23)
        Me.cboItem2.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Item 2:"
        '
        'cboItem1
        '
        Me.cboItem1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboItem1.FormattingEnabled = True
        Me.cboItem1.Items.AddRange(New Object() {" ", "Material", "Subgrade Layer Index", "Code 1", "Code 2", "Layer Name"})
        Me.cboItem1.Location = New System.Drawing.Point(83, 45)
        Me.cboItem1.Name = "cboItem1"
        Me.cboItem1.Size = New System.Drawing.Size(232, 23)
        Me.cboItem1.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Item 1:"
        '
        'txtPrefix
        '
        Me.txtPrefix.Location = New System.Drawing.Point(83, 16)
        Me.txtPrefix.Name = "txtPrefix"
        Me.txtPrefix.Size = New System.Drawing.Size(232, 23)
        Me.txtPrefix.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Prefix:"
        '
        'btnExportPolylines
        '
        Me.btnExportPolylines.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnExportPolylines.Location = New System.Drawing.Point(14, 238)
        Me.btnExportPolylines.Name = "btnExportPolylines"
        Me.btnExportPolylines.Size = New System.Drawing.Size(331, 32)
        Me.btnExportPolylines.TabIndex = 1
        Me.btnExportPolylines.Text = "Export Polylines"
        Me.btnExportPolylines.UseVisualStyleBackColor = True
        '
        'AJEBfrmSubgradePolylineLayerExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(351, 276)
        Me.Controls.Add(Me.btnExportPolylines)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmSubgradePolylineLayerExport"
        Me.Text = "Polyline Export"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtSeperator As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtSuffix As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cboItem4 As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cboItem3 As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cboItem2 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboItem1 As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtPrefix As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnExportPolylines As Button
End Class
