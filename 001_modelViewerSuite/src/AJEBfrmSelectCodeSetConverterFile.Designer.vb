<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmSelectCodeSetConverterFile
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
        Me.btnConversionEditor = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboCodeSet = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboConversionFile = New System.Windows.Forms.ComboBox()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnConversionEditor)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboCodeSet)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboConversionFile)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(452, 89)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnConversionEditor
        '
        Me.btnConversionEditor.Image = My.Resources.Resources.Edit_16x16
        Me.btnConversionEditor.Location = New System.Drawing.Point(405, 52)
        Me.btnConversionEditor.Name = "btnConversionEditor"
        Me.btnConversionEditor.Size = New System.Drawing.Size(30, 30)
        Me.btnConversionEditor.TabIndex = 4
        Me.btnConversionEditor.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Code Set:"
        '
        'cboCodeSet
        '
        Me.cboCodeSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCodeSet.FormattingEnabled = True
        Me.cboCodeSet.Location = New System.Drawing.Point(137, 23)
        Me.cboCodeSet.Name = "cboCodeSet"
        Me.cboCodeSet.Size = New System.Drawing.Size(298, 23)
        Me.cboCodeSet.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Code Set Conversion:"
        '
        'cboConversionFile
        '
        Me.cboConversionFile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConversionFile.FormattingEnabled = True
        Me.cboConversionFile.Location = New System.Drawing.Point(137, 52)
        Me.cboConversionFile.Name = "cboConversionFile"
        Me.cboConversionFile.Size = New System.Drawing.Size(259, 23)
        Me.cboConversionFile.TabIndex = 0
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(8, 98)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(452, 34)
        Me.btnSelect.TabIndex = 1
        Me.btnSelect.Text = "Select"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'AJEBfrmSelectCodeSetConverterFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(470, 136)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmSelectCodeSetConverterFile"
        Me.Text = "Select Code Set Converter"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnSelect As Button
    Public WithEvents cboConversionFile As ComboBox
    Friend WithEvents Label2 As Label
    Public WithEvents cboCodeSet As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnConversionEditor As Button
End Class
