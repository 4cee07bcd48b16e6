<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmVisSightReportSettings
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
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cboTableFont1 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTableTitle1 = New System.Windows.Forms.TextBox()
        Me.dgvSightDistance = New System.Windows.Forms.DataGridView()
        Me.Col1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Col2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cboTableStyle1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSaveSettings = New System.Windows.Forms.Button()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgvSightDistance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cboTableFont1)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.txtTableTitle1)
        Me.GroupBox4.Controls.Add(Me.dgvSightDistance)
        Me.GroupBox4.Controls.Add(Me.cboTableStyle1)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(12, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(728, 280)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        '
        'cboTableFont1
        '
        Me.cboTableFont1.FormattingEnabled = True
        Me.cboTableFont1.Location = New System.Drawing.Point(134, 70)
        Me.cboTableFont1.Name = "cboTableFont1"
        Me.cboTableFont1.Size = New System.Drawing.Size(574, 23)
        Me.cboTableFont1.TabIndex = 9
        Me.cboTableFont1.Text = "Standard"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Table Font:"
        '
        'txtTableTitle1
        '
        Me.txtTableTitle1.Location = New System.Drawing.Point(134, 25)
        Me.txtTableTitle1.Name = "txtTableTitle1"
        Me.txtTableTitle1.Size = New System.Drawing.Size(574, 23)
        Me.txtTableTitle1.TabIndex = 7
        Me.txtTableTitle1.Text = "Sight Distance Report"
        Me.txtTableTitle1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgvSightDistance
        '
        Me.dgvSightDistance.AllowUserToDeleteRows = False
        Me.dgvSightDistance.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSightDistance.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col1, Me.Col2, Me.Col3, Me.Col4, Me.Col5})
        Me.dgvSightDistance.Location = New System.Drawing.Point(6, 98)
        Me.dgvSightDistance.Name = "dgvSightDistance"
        Me.dgvSightDistance.RowHeadersVisible = False
        Me.dgvSightDistance.ShowCellErrors = False
        Me.dgvSightDistance.ShowRowErrors = False
        Me.dgvSightDistance.Size = New System.Drawing.Size(702, 172)
        Me.dgvSightDistance.TabIndex = 6
        '
        'Col1
        '
        Me.Col1.HeaderText = "Visible"
        Me.Col1.Name = "Col1"
        Me.Col1.Width = 60
        '
        'Col2
        '
        Me.Col2.HeaderText = "Name"
        Me.Col2.Name = "Col2"
        Me.Col2.ReadOnly = True
        Me.Col2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Col2.Width = 250
        '
        'Col3
        '
        Me.Col3.HeaderText = "Display Name"
        Me.Col3.Name = "Col3"
        Me.Col3.Width = 250
        '
        'Col4
        '
        Me.Col4.HeaderText = "Decimal Places"
        Me.Col4.Name = "Col4"
        Me.Col4.Width = 60
        '
        'Col5
        '
        Me.Col5.HeaderText = "Width"
        Me.Col5.Name = "Col5"
        Me.Col5.Width = 60
        '
        'cboTableStyle1
        '
        Me.cboTableStyle1.FormattingEnabled = True
        Me.cboTableStyle1.Location = New System.Drawing.Point(134, 47)
        Me.cboTableStyle1.Name = "cboTableStyle1"
        Me.cboTableStyle1.Size = New System.Drawing.Size(574, 23)
        Me.cboTableStyle1.TabIndex = 6
        Me.cboTableStyle1.Text = "Standard"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 15)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Table Style:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Table Title:"
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(602, 289)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(138, 30)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveSettings.Location = New System.Drawing.Point(12, 289)
        Me.btnSaveSettings.Name = "btnSaveSettings"
        Me.btnSaveSettings.Size = New System.Drawing.Size(138, 30)
        Me.btnSaveSettings.TabIndex = 7
        Me.btnSaveSettings.Text = "OK"
        Me.btnSaveSettings.UseVisualStyleBackColor = True
        '
        'AJEBfrmVisSightReportSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(752, 325)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSaveSettings)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisSightReportSettings"
        Me.Text = "Report Settings"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.dgvSightDistance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents cboTableFont1 As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtTableTitle1 As TextBox
    Friend WithEvents dgvSightDistance As DataGridView
    Friend WithEvents cboTableStyle1 As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnClose As Button
    Friend WithEvents btnSaveSettings As Button
    Friend WithEvents Col1 As DataGridViewCheckBoxColumn
    Friend WithEvents Col2 As DataGridViewTextBoxColumn
    Friend WithEvents Col3 As DataGridViewTextBoxColumn
    Friend WithEvents Col4 As DataGridViewTextBoxColumn
    Friend WithEvents Col5 As DataGridViewTextBoxColumn
End Class
