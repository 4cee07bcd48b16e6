<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmConformanceReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmConformanceReport))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lstReports = New System.Windows.Forms.ListBox()
        Me.grpData = New System.Windows.Forms.GroupBox()
        Me.btnTextOutput = New System.Windows.Forms.Button()
        Me.btnExcelConnect = New System.Windows.Forms.Button()
        Me.cmdARDHelpSystem = New System.Windows.Forms.Button()
        Me.txtDecimalPlaces = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPointZoom = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnAnalysis = New System.Windows.Forms.Button()
        Me.txtreportheading = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCompute = New System.Windows.Forms.Button()
        Me.btnOutputTable = New System.Windows.Forms.Button()
        Me.btnExportCSV = New System.Windows.Forms.Button()
        Me.dgvReport = New System.Windows.Forms.DataGridView()
        Me.pnlOptions = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
        Me.grpData.SuspendLayout()
        CType(Me.dgvReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lstReports)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(196, 642)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Reports"
        '
        'lstReports
        '
        Me.lstReports.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstReports.FormattingEnabled = True
        Me.lstReports.ItemHeight = 15
        Me.lstReports.Location = New System.Drawing.Point(3, 19)
        Me.lstReports.Name = "lstReports"
        Me.lstReports.Size = New System.Drawing.Size(190, 620)
        Me.lstReports.TabIndex = 0
        '
        'grpData
        '
        Me.grpData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpData.Controls.Add(Me.btnTextOutput)
        Me.grpData.Controls.Add(Me.btnExcelConnect)
        Me.grpData.Controls.Add(Me.cmdARDHelpSystem)
        Me.grpData.Controls.Add(Me.txtDecimalPlaces)
        Me.grpData.Controls.Add(Me.Label2)
        Me.grpData.Controls.Add(Me.txtPointZoom)
        Me.grpData.Controls.Add(Me.Label3)
        Me.grpData.Controls.Add(Me.btnAnalysis)
        Me.grpData.Controls.Add(Me.txtreportheading)
        Me.grpData.Controls.Add(Me.Label1)
        Me.grpData.Controls.Add(Me.btnCompute)
        Me.grpData.Controls.Add(Me.btnOutputTable)
        Me.grpData.Controls.Add(Me.btnExportCSV)
        Me.grpData.Controls.Add(Me.dgvReport)
        Me.grpData.Controls.Add(Me.pnlOptions)
        Me.grpData.Location = New System.Drawing.Point(214, 5)
        Me.grpData.Name = "grpData"
        Me.grpData.Size = New System.Drawing.Size(998, 639)
        Me.grpData.TabIndex = 1
        Me.grpData.TabStop = False
        '
        'btnTextOutput
        '
        Me.btnTextOutput.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTextOutput.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTextOutput.Location = New System.Drawing.Point(598, 172)
        Me.btnTextOutput.Name = "btnTextOutput"
        Me.btnTextOutput.Size = New System.Drawing.Size(104, 29)
        Me.btnTextOutput.TabIndex = 65
        Me.btnTextOutput.Text = "Text Output"
        Me.btnTextOutput.UseVisualStyleBackColor = True
        '
        'btnExcelConnect
        '
        Me.btnExcelConnect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExcelConnect.Image = CType(resources.GetObject("btnExcelConnect.Image"), System.Drawing.Image)
        Me.btnExcelConnect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExcelConnect.Location = New System.Drawing.Point(801, 173)
        Me.btnExcelConnect.Name = "btnExcelConnect"
        Me.btnExcelConnect.Size = New System.Drawing.Size(123, 30)
        Me.btnExcelConnect.TabIndex = 64
        Me.btnExcelConnect.Text = "      Excel Connect"
        Me.btnExcelConnect.UseVisualStyleBackColor = True
        '
        'cmdARDHelpSystem
        '
        Me.cmdARDHelpSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdARDHelpSystem.BackColor = System.Drawing.SystemColors.Control
        Me.cmdARDHelpSystem.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdARDHelpSystem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdARDHelpSystem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdARDHelpSystem.Image = My.Resources.Resources.VideoLink16x16
        Me.cmdARDHelpSystem.Location = New System.Drawing.Point(953, 74)
        Me.cmdARDHelpSystem.Name = "cmdARDHelpSystem"
        Me.cmdARDHelpSystem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdARDHelpSystem.Size = New System.Drawing.Size(32, 32)
        Me.cmdARDHelpSystem.TabIndex = 63
        Me.cmdARDHelpSystem.UseVisualStyleBackColor = False
        '
        'txtDecimalPlaces
        '
        Me.txtDecimalPlaces.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDecimalPlaces.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDecimalPlaces.Location = New System.Drawing.Point(951, 45)
        Me.txtDecimalPlaces.Name = "txtDecimalPlaces"
        Me.txtDecimalPlaces.Size = New System.Drawing.Size(34, 23)
        Me.txtDecimalPlaces.TabIndex = 57
        Me.txtDecimalPlaces.Text = "3"
        Me.txtDecimalPlaces.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(856, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 15)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "Decimal Places:"
        '
        'txtPointZoom
        '
        Me.txtPointZoom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPointZoom.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPointZoom.Location = New System.Drawing.Point(951, 16)
        Me.txtPointZoom.Name = "txtPointZoom"
        Me.txtPointZoom.Size = New System.Drawing.Size(34, 23)
        Me.txtPointZoom.TabIndex = 55
        Me.txtPointZoom.Text = "6"
        Me.txtPointZoom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(879, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 15)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Zoom level:"
        '
        'btnAnalysis
        '
        Me.btnAnalysis.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAnalysis.Image = My.Resources.Resources.Edit_16x16
        Me.btnAnalysis.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAnalysis.Location = New System.Drawing.Point(488, 173)
        Me.btnAnalysis.Name = "btnAnalysis"
        Me.btnAnalysis.Size = New System.Drawing.Size(104, 29)
        Me.btnAnalysis.TabIndex = 20
        Me.btnAnalysis.Text = "Analysis"
        Me.btnAnalysis.UseVisualStyleBackColor = True
        '
        'txtreportheading
        '
        Me.txtreportheading.Location = New System.Drawing.Point(110, 176)
        Me.txtreportheading.Name = "txtreportheading"
        Me.txtreportheading.Size = New System.Drawing.Size(227, 23)
        Me.txtreportheading.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 180)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 15)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Report Heading:"
        '
        'btnCompute
        '
        Me.btnCompute.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnCompute.Image = My.Resources.Resources.Update_Small1
        Me.btnCompute.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCompute.Location = New System.Drawing.Point(343, 172)
        Me.btnCompute.Name = "btnCompute"
        Me.btnCompute.Size = New System.Drawing.Size(139, 29)
        Me.btnCompute.TabIndex = 17
        Me.btnCompute.Text = "Update Report"
        Me.btnCompute.UseVisualStyleBackColor = True
        '
        'btnOutputTable
        '
        Me.btnOutputTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutputTable.Image = My.Resources.Resources.VGETableView_16
        Me.btnOutputTable.Location = New System.Drawing.Point(930, 172)
        Me.btnOutputTable.Name = "btnOutputTable"
        Me.btnOutputTable.Size = New System.Drawing.Size(31, 31)
        Me.btnOutputTable.TabIndex = 16
        Me.btnOutputTable.UseVisualStyleBackColor = True
        '
        'btnExportCSV
        '
        Me.btnExportCSV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportCSV.Image = My.Resources.Resources.OutputToFile1
        Me.btnExportCSV.Location = New System.Drawing.Point(958, 172)
        Me.btnExportCSV.Name = "btnExportCSV"
        Me.btnExportCSV.Size = New System.Drawing.Size(31, 31)
        Me.btnExportCSV.TabIndex = 15
        Me.btnExportCSV.UseVisualStyleBackColor = True
        '
        'dgvReport
        '
        Me.dgvReport.AllowUserToAddRows = False
        Me.dgvReport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvReport.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvReport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvReport.Location = New System.Drawing.Point(6, 208)
        Me.dgvReport.Name = "dgvReport"
        Me.dgvReport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvReport.Size = New System.Drawing.Size(986, 425)
        Me.dgvReport.TabIndex = 1
        '
        'pnlOptions
        '
        Me.pnlOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOptions.Location = New System.Drawing.Point(6, 17)
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(654, 149)
        Me.pnlOptions.TabIndex = 0
        Me.pnlOptions.Visible = False
        '
        'AJEBfrmConformanceReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1211, 650)
        Me.Controls.Add(Me.grpData)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "AJEBfrmConformanceReport"
        Me.Text = "Conformance Report"
        Me.GroupBox1.ResumeLayout(False)
        Me.grpData.ResumeLayout(False)
        Me.grpData.PerformLayout()
        CType(Me.dgvReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lstReports As ListBox
    Friend WithEvents grpData As GroupBox
    Friend WithEvents dgvReport As DataGridView
    Friend WithEvents pnlOptions As Panel
    Friend WithEvents btnOutputTable As Button
    Friend WithEvents btnExportCSV As Button
    Friend WithEvents btnCompute As Button
    Friend WithEvents txtreportheading As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnAnalysis As Button
    Friend WithEvents txtPointZoom As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDecimalPlaces As TextBox
    Friend WithEvents Label2 As Label
    Public WithEvents cmdARDHelpSystem As Button
    Friend WithEvents btnExcelConnect As Button
    Friend WithEvents btnTextOutput As Button
End Class
