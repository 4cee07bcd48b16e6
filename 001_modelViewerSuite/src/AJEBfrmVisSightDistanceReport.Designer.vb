<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisSightDistanceReport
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
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cboSightTableList = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnVideo = New System.Windows.Forms.Button()
        Me.btnReportDisplaySettings = New System.Windows.Forms.Button()
        Me.btnOutputTable1 = New System.Windows.Forms.Button()
        Me.btnExportCSV1 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkShowObstructed = New System.Windows.Forms.CheckBox()
        Me.chkShowVisible = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtEndChainage = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtStartChainage = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.btnRefresh = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DataGridView1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1204, 580)
        Me.SplitContainer1.SplitterDistance = 174
        Me.SplitContainer1.TabIndex = 5
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnRefresh)
        Me.GroupBox4.Controls.Add(Me.cboSightTableList)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(649, 56)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Sight Table"
        '
        'cboSightTableList
        '
        Me.cboSightTableList.FormattingEnabled = True
        Me.cboSightTableList.Location = New System.Drawing.Point(17, 22)
        Me.cboSightTableList.Name = "cboSightTableList"
        Me.cboSightTableList.Size = New System.Drawing.Size(580, 23)
        Me.cboSightTableList.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnVideo)
        Me.GroupBox1.Controls.Add(Me.btnReportDisplaySettings)
        Me.GroupBox1.Controls.Add(Me.btnOutputTable1)
        Me.GroupBox1.Controls.Add(Me.btnExportCSV1)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 72)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1158, 83)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'btnVideo
        '
        Me.btnVideo.Image = My.Resources.Resources.OutputToFile1
        Me.btnVideo.Location = New System.Drawing.Point(736, 31)
        Me.btnVideo.Name = "btnVideo"
        Me.btnVideo.Size = New System.Drawing.Size(31, 31)
        Me.btnVideo.TabIndex = 13
        Me.btnVideo.UseVisualStyleBackColor = True
        '
        'btnReportDisplaySettings
        '
        Me.btnReportDisplaySettings.Image = My.Resources.Resources.Settings16x161
        Me.btnReportDisplaySettings.Location = New System.Drawing.Point(637, 32)
        Me.btnReportDisplaySettings.Name = "btnReportDisplaySettings"
        Me.btnReportDisplaySettings.Size = New System.Drawing.Size(31, 31)
        Me.btnReportDisplaySettings.TabIndex = 9
        Me.btnReportDisplaySettings.UseVisualStyleBackColor = True
        '
        'btnOutputTable1
        '
        Me.btnOutputTable1.Image = My.Resources.Resources.VGETableView_16
        Me.btnOutputTable1.Location = New System.Drawing.Point(671, 32)
        Me.btnOutputTable1.Name = "btnOutputTable1"
        Me.btnOutputTable1.Size = New System.Drawing.Size(31, 31)
        Me.btnOutputTable1.TabIndex = 12
        Me.btnOutputTable1.UseVisualStyleBackColor = True
        '
        'btnExportCSV1
        '
        Me.btnExportCSV1.Image = My.Resources.Resources.OutputToFile1
        Me.btnExportCSV1.Location = New System.Drawing.Point(699, 32)
        Me.btnExportCSV1.Name = "btnExportCSV1"
        Me.btnExportCSV1.Size = New System.Drawing.Size(31, 31)
        Me.btnExportCSV1.TabIndex = 11
        Me.btnExportCSV1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkShowObstructed)
        Me.GroupBox3.Controls.Add(Me.chkShowVisible)
        Me.GroupBox3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(237, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(371, 54)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        '
        'chkShowObstructed
        '
        Me.chkShowObstructed.AutoSize = True
        Me.chkShowObstructed.Checked = True
        Me.chkShowObstructed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowObstructed.Location = New System.Drawing.Point(126, 21)
        Me.chkShowObstructed.Name = "chkShowObstructed"
        Me.chkShowObstructed.Size = New System.Drawing.Size(116, 17)
        Me.chkShowObstructed.TabIndex = 1
        Me.chkShowObstructed.Text = "Show Obstructed"
        Me.chkShowObstructed.UseVisualStyleBackColor = True
        '
        'chkShowVisible
        '
        Me.chkShowVisible.AutoSize = True
        Me.chkShowVisible.Checked = True
        Me.chkShowVisible.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowVisible.Location = New System.Drawing.Point(16, 21)
        Me.chkShowVisible.Name = "chkShowVisible"
        Me.chkShowVisible.Size = New System.Drawing.Size(92, 17)
        Me.chkShowVisible.TabIndex = 0
        Me.chkShowVisible.Text = "Show Visible"
        Me.chkShowVisible.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtEndChainage)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtStartChainage)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(11, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(220, 54)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Chainage Range"
        '
        'txtEndChainage
        '
        Me.txtEndChainage.BackColor = System.Drawing.Color.White
        Me.txtEndChainage.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndChainage.Location = New System.Drawing.Point(149, 23)
        Me.txtEndChainage.Name = "txtEndChainage"
        Me.txtEndChainage.Size = New System.Drawing.Size(59, 22)
        Me.txtEndChainage.TabIndex = 6
        Me.txtEndChainage.Text = "100000"
        Me.txtEndChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(111, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "End:"
        '
        'txtStartChainage
        '
        Me.txtStartChainage.BackColor = System.Drawing.Color.White
        Me.txtStartChainage.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStartChainage.Location = New System.Drawing.Point(46, 23)
        Me.txtStartChainage.Name = "txtStartChainage"
        Me.txtStartChainage.Size = New System.Drawing.Size(59, 22)
        Me.txtStartChainage.TabIndex = 4
        Me.txtStartChainage.Text = "0"
        Me.txtStartChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Start:"
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowCellErrors = False
        Me.DataGridView1.ShowRowErrors = False
        Me.DataGridView1.Size = New System.Drawing.Size(1204, 402)
        Me.DataGridView1.TabIndex = 6
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources.l_VGE_RefreshScreen
        Me.btnRefresh.Location = New System.Drawing.Point(603, 17)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(31, 31)
        Me.btnRefresh.TabIndex = 10
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'AJEBfrmVisSightDistanceReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1204, 580)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "AJEBfrmVisSightDistanceReport"
        Me.Text = "Sight Distance Report"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnReportDisplaySettings As Button
    Friend WithEvents btnOutputTable1 As Button
    Friend WithEvents btnExportCSV1 As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtEndChainage As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtStartChainage As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents chkShowObstructed As CheckBox
    Friend WithEvents chkShowVisible As CheckBox
    Friend WithEvents btnVideo As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents cboSightTableList As ComboBox
    Friend WithEvents btnRefresh As Button
End Class
