<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisMaterialReport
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
        Me.dgvMaterialsReport = New System.Windows.Forms.DataGridView()
        Me.btnSaveTable = New System.Windows.Forms.Button()
        Me.btnOutputTable1 = New System.Windows.Forms.Button()
        Me.btnExportCSV1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvMaterialsReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvMaterialsReport
        '
        Me.dgvMaterialsReport.AllowDrop = True
        Me.dgvMaterialsReport.AllowUserToAddRows = False
        Me.dgvMaterialsReport.AllowUserToDeleteRows = False
        Me.dgvMaterialsReport.AllowUserToResizeRows = False
        Me.dgvMaterialsReport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMaterialsReport.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.dgvMaterialsReport.Location = New System.Drawing.Point(6, 22)
        Me.dgvMaterialsReport.Name = "dgvMaterialsReport"
        Me.dgvMaterialsReport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMaterialsReport.ShowCellErrors = False
        Me.dgvMaterialsReport.ShowRowErrors = False
        Me.dgvMaterialsReport.Size = New System.Drawing.Size(567, 252)
        Me.dgvMaterialsReport.TabIndex = 16
        '
        'btnSaveTable
        '
        Me.btnSaveTable.Location = New System.Drawing.Point(437, 323)
        Me.btnSaveTable.Name = "btnSaveTable"
        Me.btnSaveTable.Size = New System.Drawing.Size(150, 35)
        Me.btnSaveTable.TabIndex = 45
        Me.btnSaveTable.Text = "Close"
        Me.btnSaveTable.UseVisualStyleBackColor = True
        '
        'btnOutputTable1
        '
        Me.btnOutputTable1.Image = Global.modelViewerSuite.My.Resources.Resources.VGETableView_16
        Me.btnOutputTable1.Location = New System.Drawing.Point(6, 277)
        Me.btnOutputTable1.Name = "btnOutputTable1"
        Me.btnOutputTable1.Size = New System.Drawing.Size(31, 31)
        Me.btnOutputTable1.TabIndex = 44
        Me.btnOutputTable1.UseVisualStyleBackColor = True
        '
        'btnExportCSV1
        '
        Me.btnExportCSV1.Image = Global.modelViewerSuite.My.Resources.Resources.OutputToFile1
        Me.btnExportCSV1.Location = New System.Drawing.Point(34, 277)
        Me.btnExportCSV1.Name = "btnExportCSV1"
        Me.btnExportCSV1.Size = New System.Drawing.Size(31, 31)
        Me.btnExportCSV1.TabIndex = 43
        Me.btnExportCSV1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.dgvMaterialsReport)
        Me.GroupBox1.Controls.Add(Me.btnOutputTable1)
        Me.GroupBox1.Controls.Add(Me.btnExportCSV1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(579, 314)
        Me.GroupBox1.TabIndex = 46
        Me.GroupBox1.TabStop = False
        '
        'Button3
        '
        Me.Button3.Image = Global.modelViewerSuite.My.Resources.Resources.l_VGE_RefreshScreen
        Me.Button3.Location = New System.Drawing.Point(71, 277)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(30, 30)
        Me.Button3.TabIndex = 46
        Me.Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(271, 285)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(302, 15)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Note: Areas are inclusive of Civil Site Design models only"
        '
        'Column1
        '
        Me.Column1.HeaderText = "Material Group"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 200
        '
        'Column2
        '
        Me.Column2.HeaderText = "Area"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.HeaderText = "Area 3D"
        Me.Column3.Name = "Column3"
        '
        'AJEBfrmVisMaterialReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(593, 365)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnSaveTable)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisMaterialReport"
        Me.Text = "Material Report"
        CType(Me.dgvMaterialsReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvMaterialsReport As DataGridView
    Friend WithEvents btnSaveTable As Button
    Friend WithEvents btnOutputTable1 As Button
    Friend WithEvents btnExportCSV1 As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
End Class
