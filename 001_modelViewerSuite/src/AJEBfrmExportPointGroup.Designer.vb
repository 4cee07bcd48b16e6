<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmExportPointGroup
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
        Me.btnEditPointGroups = New System.Windows.Forms.Button()
        Me.btnEditFileFormats = New System.Windows.Forms.Button()
        Me.cboFormat = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboPointGroups = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnExportCSV1 = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnEditPointGroups)
        Me.GroupBox1.Controls.Add(Me.btnEditFileFormats)
        Me.GroupBox1.Controls.Add(Me.cboFormat)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboPointGroups)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(392, 93)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnEditPointGroups
        '
        Me.btnEditPointGroups.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEditPointGroups.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditPointGroups.Location = New System.Drawing.Point(354, 20)
        Me.btnEditPointGroups.Name = "btnEditPointGroups"
        Me.btnEditPointGroups.Size = New System.Drawing.Size(24, 25)
        Me.btnEditPointGroups.TabIndex = 58
        Me.btnEditPointGroups.UseVisualStyleBackColor = True
        '
        'btnEditFileFormats
        '
        Me.btnEditFileFormats.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEditFileFormats.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditFileFormats.Location = New System.Drawing.Point(354, 49)
        Me.btnEditFileFormats.Name = "btnEditFileFormats"
        Me.btnEditFileFormats.Size = New System.Drawing.Size(24, 25)
        Me.btnEditFileFormats.TabIndex = 57
        Me.btnEditFileFormats.UseVisualStyleBackColor = True
        '
        'cboFormat
        '
        Me.cboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormat.FormattingEnabled = True
        Me.cboFormat.Location = New System.Drawing.Point(106, 51)
        Me.cboFormat.Name = "cboFormat"
        Me.cboFormat.Size = New System.Drawing.Size(242, 23)
        Me.cboFormat.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Format:"
        '
        'cboPointGroups
        '
        Me.cboPointGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPointGroups.FormattingEnabled = True
        Me.cboPointGroups.Location = New System.Drawing.Point(106, 22)
        Me.cboPointGroups.Name = "cboPointGroups"
        Me.cboPointGroups.Size = New System.Drawing.Size(242, 23)
        Me.cboPointGroups.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Point Group:"
        '
        'btnExportCSV1
        '
        Me.btnExportCSV1.Image = My.Resources.Resources.OutputToFile1
        Me.btnExportCSV1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportCSV1.Location = New System.Drawing.Point(12, 104)
        Me.btnExportCSV1.Name = "btnExportCSV1"
        Me.btnExportCSV1.Size = New System.Drawing.Size(132, 31)
        Me.btnExportCSV1.TabIndex = 56
        Me.btnExportCSV1.Text = "Export"
        Me.btnExportCSV1.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(272, 104)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(132, 31)
        Me.btnCancel.TabIndex = 57
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'AJEBfrmExportPointGroup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(416, 145)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExportCSV1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmExportPointGroup"
        Me.Text = "Export Point Group"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents GroupBox1 As GroupBox
    Friend WithEvents cboFormat As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboPointGroups As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnEditFileFormats As Button
    Friend WithEvents btnExportCSV1 As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents btnEditPointGroups As Button
End Class
