<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisObjectReport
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
        btnOutputTable1 = New Button()
        btnExportCSV1 = New Button()
        dgvChainageOffsetReport = New DataGridView()
        Label3 = New Label()
        cboAlignmentList = New ComboBox()
        TabControl1 = New TabControl()
        TabPage1 = New TabPage()
        TabPage2 = New TabPage()
        btnSaveTable = New Button()
        Column1 = New DataGridViewTextBoxColumn()
        Column2 = New DataGridViewTextBoxColumn()
        Offset = New DataGridViewTextBoxColumn()
        dgvObjectCountReport = New DataGridView()
        Button1 = New Button()
        Button2 = New Button()
        DataGridViewTextBoxColumn1 = New DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn2 = New DataGridViewTextBoxColumn()
        CType(dgvChainageOffsetReport, ComponentModel.ISupportInitialize).BeginInit()
        TabControl1.SuspendLayout()
        TabPage1.SuspendLayout()
        TabPage2.SuspendLayout()
        CType(dgvObjectCountReport, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' btnOutputTable1
        ' 
        btnOutputTable1.Image = My.Resources.Resources.VGETableView_16
        btnOutputTable1.Location = New Point(12, 308)
        btnOutputTable1.Name = "btnOutputTable1"
        btnOutputTable1.Size = New Size(31, 31)
        btnOutputTable1.TabIndex = 17
        btnOutputTable1.UseVisualStyleBackColor = True
        ' 
        ' btnExportCSV1
        ' 
        btnExportCSV1.Image = My.Resources.Resources.OutputToFile1
        btnExportCSV1.Location = New Point(40, 308)
        btnExportCSV1.Name = "btnExportCSV1"
        btnExportCSV1.Size = New Size(31, 31)
        btnExportCSV1.TabIndex = 16
        btnExportCSV1.UseVisualStyleBackColor = True
        ' 
        ' dgvChainageOffsetReport
        ' 
        dgvChainageOffsetReport.AllowDrop = True
        dgvChainageOffsetReport.AllowUserToAddRows = False
        dgvChainageOffsetReport.AllowUserToDeleteRows = False
        dgvChainageOffsetReport.AllowUserToResizeRows = False
        dgvChainageOffsetReport.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvChainageOffsetReport.Columns.AddRange(New DataGridViewColumn() {Column1, Column2, Offset})
        dgvChainageOffsetReport.Location = New Point(9, 50)
        dgvChainageOffsetReport.Name = "dgvChainageOffsetReport"
        dgvChainageOffsetReport.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvChainageOffsetReport.ShowCellErrors = False
        dgvChainageOffsetReport.ShowRowErrors = False
        dgvChainageOffsetReport.Size = New Size(585, 252)
        dgvChainageOffsetReport.TabIndex = 15
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(9, 18)
        Label3.Name = "Label3"
        Label3.Size = New Size(66, 15)
        Label3.TabIndex = 18
        Label3.Text = "Alignment:"
        ' 
        ' cboAlignmentList
        ' 
        cboAlignmentList.FormattingEnabled = True
        cboAlignmentList.Location = New Point(101, 15)
        cboAlignmentList.Name = "cboAlignmentList"
        cboAlignmentList.Size = New Size(493, 23)
        cboAlignmentList.TabIndex = 17
        ' 
        ' TabControl1
        ' 
        TabControl1.Controls.Add(TabPage1)
        TabControl1.Controls.Add(TabPage2)
        TabControl1.Location = New Point(12, 12)
        TabControl1.Name = "TabControl1"
        TabControl1.SelectedIndex = 0
        TabControl1.Size = New Size(611, 375)
        TabControl1.TabIndex = 19
        ' 
        ' TabPage1
        ' 
        TabPage1.Controls.Add(dgvChainageOffsetReport)
        TabPage1.Controls.Add(btnOutputTable1)
        TabPage1.Controls.Add(btnExportCSV1)
        TabPage1.Controls.Add(Label3)
        TabPage1.Controls.Add(cboAlignmentList)
        TabPage1.Location = New Point(4, 24)
        TabPage1.Name = "TabPage1"
        TabPage1.Padding = New Padding(3)
        TabPage1.Size = New Size(603, 347)
        TabPage1.TabIndex = 0
        TabPage1.Text = "Object Chainage/Offset"
        TabPage1.UseVisualStyleBackColor = True
        ' 
        ' TabPage2
        ' 
        TabPage2.Controls.Add(dgvObjectCountReport)
        TabPage2.Controls.Add(Button1)
        TabPage2.Controls.Add(Button2)
        TabPage2.Location = New Point(4, 24)
        TabPage2.Name = "TabPage2"
        TabPage2.Padding = New Padding(3)
        TabPage2.Size = New Size(603, 347)
        TabPage2.TabIndex = 1
        TabPage2.Text = "Object Totals"
        TabPage2.UseVisualStyleBackColor = True
        ' 
        ' btnSaveTable
        ' 
        btnSaveTable.Location = New Point(473, 393)
        btnSaveTable.Name = "btnSaveTable"
        btnSaveTable.Size = New Size(150, 35)
        btnSaveTable.TabIndex = 42
        btnSaveTable.Text = "Close"
        btnSaveTable.UseVisualStyleBackColor = True
        ' 
        ' Column1
        ' 
        Column1.HeaderText = "Object"
        Column1.Name = "Column1"
        Column1.ReadOnly = True
        Column1.Width = 200
        ' 
        ' Column2
        ' 
        Column2.HeaderText = "Chainage"
        Column2.Name = "Column2"
        Column2.ReadOnly = True
        ' 
        ' Offset
        ' 
        Offset.HeaderText = "Offset"
        Offset.Name = "Offset"
        ' 
        ' dgvObjectCountReport
        ' 
        dgvObjectCountReport.AllowDrop = True
        dgvObjectCountReport.AllowUserToAddRows = False
        dgvObjectCountReport.AllowUserToDeleteRows = False
        dgvObjectCountReport.AllowUserToResizeRows = False
        dgvObjectCountReport.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvObjectCountReport.Columns.AddRange(New DataGridViewColumn() {DataGridViewTextBoxColumn1, DataGridViewTextBoxColumn2})
        dgvObjectCountReport.Location = New Point(9, 15)
        dgvObjectCountReport.Name = "dgvObjectCountReport"
        dgvObjectCountReport.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvObjectCountReport.ShowCellErrors = False
        dgvObjectCountReport.ShowRowErrors = False
        dgvObjectCountReport.Size = New Size(585, 289)
        dgvObjectCountReport.TabIndex = 18
        ' 
        ' Button1
        ' 
        Button1.Image = My.Resources.Resources.VGETableView_16
        Button1.Location = New Point(11, 310)
        Button1.Name = "Button1"
        Button1.Size = New Size(31, 31)
        Button1.TabIndex = 20
        Button1.UseVisualStyleBackColor = True
        ' 
        ' Button2
        ' 
        Button2.Image = My.Resources.Resources.OutputToFile1
        Button2.Location = New Point(39, 310)
        Button2.Name = "Button2"
        Button2.Size = New Size(31, 31)
        Button2.TabIndex = 19
        Button2.UseVisualStyleBackColor = True
        ' 
        ' DataGridViewTextBoxColumn1
        ' 
        DataGridViewTextBoxColumn1.HeaderText = "Object"
        DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        DataGridViewTextBoxColumn1.ReadOnly = True
        DataGridViewTextBoxColumn1.Width = 200
        ' 
        ' DataGridViewTextBoxColumn2
        ' 
        DataGridViewTextBoxColumn2.HeaderText = "Count"
        DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        DataGridViewTextBoxColumn2.ReadOnly = True
        ' 
        ' AJEBfrmVisObjectReport
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(628, 436)
        Controls.Add(btnSaveTable)
        Controls.Add(TabControl1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmVisObjectReport"
        Text = "Object Report"
        CType(dgvChainageOffsetReport, ComponentModel.ISupportInitialize).EndInit()
        TabControl1.ResumeLayout(False)
        TabPage1.ResumeLayout(False)
        TabPage1.PerformLayout()
        TabPage2.ResumeLayout(False)
        CType(dgvObjectCountReport, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents btnOutputTable1 As Button
    Friend WithEvents btnExportCSV1 As Button
    Friend WithEvents dgvChainageOffsetReport As DataGridView
    Friend WithEvents Label3 As Label
    Friend WithEvents cboAlignmentList As ComboBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Offset As DataGridViewTextBoxColumn
    Friend WithEvents btnSaveTable As Button
    Friend WithEvents dgvObjectCountReport As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
