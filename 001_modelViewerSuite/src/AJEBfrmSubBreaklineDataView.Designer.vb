<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmSubBreaklineDataView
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
        Me.lblInformation = New System.Windows.Forms.Label()
        Me.btnOutputTable1 = New System.Windows.Forms.Button()
        Me.btnExportCSV1 = New System.Windows.Forms.Button()
        Me.dgvSubBreaklineData = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvSubBreaklineData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnRefresh)
        Me.GroupBox1.Controls.Add(Me.lblInformation)
        Me.GroupBox1.Controls.Add(Me.btnOutputTable1)
        Me.GroupBox1.Controls.Add(Me.btnExportCSV1)
        Me.GroupBox1.Controls.Add(Me.dgvSubBreaklineData)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(704, 517)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'lblInformation
        '
        Me.lblInformation.AutoSize = True
        Me.lblInformation.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!)
        Me.lblInformation.Location = New System.Drawing.Point(8, 23)
        Me.lblInformation.Name = "lblInformation"
        Me.lblInformation.Size = New System.Drawing.Size(44, 17)
        Me.lblInformation.TabIndex = 17
        Me.lblInformation.Text = "Label1"
        '
        'btnOutputTable1
        '
        Me.btnOutputTable1.Image = My.Resources.Resources.VGETableView_16
        Me.btnOutputTable1.Location = New System.Drawing.Point(638, 15)
        Me.btnOutputTable1.Name = "btnOutputTable1"
        Me.btnOutputTable1.Size = New System.Drawing.Size(31, 31)
        Me.btnOutputTable1.TabIndex = 16
        Me.btnOutputTable1.UseVisualStyleBackColor = True
        '
        'btnExportCSV1
        '
        Me.btnExportCSV1.Image = My.Resources.Resources.OutputToFile1
        Me.btnExportCSV1.Location = New System.Drawing.Point(666, 15)
        Me.btnExportCSV1.Name = "btnExportCSV1"
        Me.btnExportCSV1.Size = New System.Drawing.Size(31, 31)
        Me.btnExportCSV1.TabIndex = 15
        Me.btnExportCSV1.UseVisualStyleBackColor = True
        '
        'dgvSubBreaklineData
        '
        Me.dgvSubBreaklineData.AllowUserToAddRows = False
        Me.dgvSubBreaklineData.AllowUserToDeleteRows = False
        Me.dgvSubBreaklineData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSubBreaklineData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.dgvSubBreaklineData.Location = New System.Drawing.Point(6, 52)
        Me.dgvSubBreaklineData.MultiSelect = False
        Me.dgvSubBreaklineData.Name = "dgvSubBreaklineData"
        Me.dgvSubBreaklineData.RowHeadersVisible = False
        Me.dgvSubBreaklineData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvSubBreaklineData.Size = New System.Drawing.Size(692, 459)
        Me.dgvSubBreaklineData.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.HeaderText = "Easting"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 150
        '
        'Column2
        '
        Me.Column2.HeaderText = "Northing"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 150
        '
        'Column3
        '
        Me.Column3.HeaderText = "Elevation"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 150
        '
        'Column4
        '
        Me.Column4.HeaderText = "Code"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 150
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources.Update_Small
        Me.btnRefresh.Location = New System.Drawing.Point(601, 15)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(31, 31)
        Me.btnRefresh.TabIndex = 18
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'AJEBfrmSubBreaklineDataView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(721, 526)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmSubBreaklineDataView"
        Me.Text = "Sub Breakline Data"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvSubBreaklineData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents dgvSubBreaklineData As DataGridView
    Friend WithEvents lblInformation As Label
    Friend WithEvents btnOutputTable1 As Button
    Friend WithEvents btnExportCSV1 As Button
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents btnRefresh As Button
End Class
