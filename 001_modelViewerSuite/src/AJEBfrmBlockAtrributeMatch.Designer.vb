<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmBlockAtrributeMatch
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvAttributeMatch = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblPropertyList = New System.Windows.Forms.Label()
        Me.lblBlockName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        CType(Me.dgvAttributeMatch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvAttributeMatch
        '
        Me.dgvAttributeMatch.AllowUserToAddRows = False
        Me.dgvAttributeMatch.AllowUserToDeleteRows = False
        Me.dgvAttributeMatch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAttributeMatch.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3})
        Me.dgvAttributeMatch.Location = New System.Drawing.Point(6, 74)
        Me.dgvAttributeMatch.Name = "dgvAttributeMatch"
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        Me.dgvAttributeMatch.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvAttributeMatch.Size = New System.Drawing.Size(411, 286)
        Me.dgvAttributeMatch.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblPropertyList)
        Me.GroupBox1.Controls.Add(Me.lblBlockName)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.dgvAttributeMatch)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(427, 378)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'lblPropertyList
        '
        Me.lblPropertyList.AutoSize = True
        Me.lblPropertyList.Location = New System.Drawing.Point(102, 43)
        Me.lblPropertyList.Name = "lblPropertyList"
        Me.lblPropertyList.Size = New System.Drawing.Size(12, 15)
        Me.lblPropertyList.TabIndex = 9
        Me.lblPropertyList.Text = "-"
        '
        'lblBlockName
        '
        Me.lblBlockName.AutoSize = True
        Me.lblBlockName.Location = New System.Drawing.Point(102, 19)
        Me.lblBlockName.Name = "lblBlockName"
        Me.lblBlockName.Size = New System.Drawing.Size(12, 15)
        Me.lblBlockName.TabIndex = 8
        Me.lblBlockName.Text = "-"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 15)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Property list:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 15)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Block name:"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(285, 387)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(152, 35)
        Me.btnClose.TabIndex = 15
        Me.btnClose.Text = "Apply"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Column1
        '
        Me.Column1.HeaderText = "Attribute"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 180
        '
        'Column3
        '
        Me.Column3.HeaderText = "Property"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 180
        '
        'AJEBfrmBlockAtrributeMatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(446, 429)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmBlockAtrributeMatch"
        Me.Text = "Block Attribute Match"
        CType(Me.dgvAttributeMatch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvAttributeMatch As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblPropertyList As Label
    Friend WithEvents lblBlockName As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnClose As Button
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewComboBoxColumn
End Class
