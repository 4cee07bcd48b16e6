<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplitByDistance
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
        GroupBox1 = New GroupBox()
        btnRefresh = New Button()
        lblMaxDistance = New Label()
        txtSplitDistance = New TextBox()
        Label1 = New Label()
        btnSplit = New Button()
        dgvSegmentReport = New DataGridView()
        Column2 = New DataGridViewTextBoxColumn()
        Column3 = New DataGridViewTextBoxColumn()
        btnClose = New Button()
        GroupBox1.SuspendLayout()
        CType(dgvSegmentReport, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(btnRefresh)
        GroupBox1.Controls.Add(lblMaxDistance)
        GroupBox1.Controls.Add(txtSplitDistance)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(btnSplit)
        GroupBox1.Controls.Add(dgvSegmentReport)
        GroupBox1.Location = New Point(10, 6)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(419, 369)
        GroupBox1.TabIndex = 4
        GroupBox1.TabStop = False
        ' 
        ' btnRefresh
        ' 
        btnRefresh.Image = My.Resources.Resources.Refresh32x32_32
        btnRefresh.ImageAlign = ContentAlignment.MiddleLeft
        btnRefresh.Location = New Point(301, 319)
        btnRefresh.Name = "btnRefresh"
        btnRefresh.Size = New Size(107, 41)
        btnRefresh.TabIndex = 6
        btnRefresh.Text = "Refresh"
        btnRefresh.TextAlign = ContentAlignment.MiddleRight
        btnRefresh.UseVisualStyleBackColor = True
        btnRefresh.Visible = False
        ' 
        ' lblMaxDistance
        ' 
        lblMaxDistance.AutoSize = True
        lblMaxDistance.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        lblMaxDistance.Location = New Point(167, 19)
        lblMaxDistance.Name = "lblMaxDistance"
        lblMaxDistance.Size = New Size(99, 15)
        lblMaxDistance.TabIndex = 5
        lblMaxDistance.Text = "Longest segment:"
        ' 
        ' txtSplitDistance
        ' 
        txtSplitDistance.Location = New Point(92, 16)
        txtSplitDistance.Name = "txtSplitDistance"
        txtSplitDistance.Size = New Size(60, 23)
        txtSplitDistance.TabIndex = 4
        txtSplitDistance.Text = "50"
        txtSplitDistance.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(6, 19)
        Label1.Name = "Label1"
        Label1.Size = New Size(80, 15)
        Label1.TabIndex = 3
        Label1.Text = "Split distance:"
        ' 
        ' btnSplit
        ' 
        btnSplit.Image = My.Resources.Resources.SplitByDistance32x321
        btnSplit.ImageAlign = ContentAlignment.MiddleLeft
        btnSplit.Location = New Point(9, 319)
        btnSplit.Name = "btnSplit"
        btnSplit.Size = New Size(143, 41)
        btnSplit.TabIndex = 2
        btnSplit.Text = "Split Survey String"
        btnSplit.TextAlign = ContentAlignment.MiddleRight
        btnSplit.UseVisualStyleBackColor = True
        ' 
        ' dgvSegmentReport
        ' 
        dgvSegmentReport.AllowUserToAddRows = False
        dgvSegmentReport.AllowUserToDeleteRows = False
        dgvSegmentReport.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvSegmentReport.Columns.AddRange(New DataGridViewColumn() {Column2, Column3})
        dgvSegmentReport.Location = New Point(9, 45)
        dgvSegmentReport.MultiSelect = False
        dgvSegmentReport.Name = "dgvSegmentReport"
        dgvSegmentReport.RowHeadersVisible = False
        dgvSegmentReport.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvSegmentReport.Size = New Size(399, 268)
        dgvSegmentReport.TabIndex = 1
        ' 
        ' Column2
        ' 
        Column2.HeaderText = "Segment Count"
        Column2.Name = "Column2"
        Column2.ReadOnly = True
        Column2.Width = 180
        ' 
        ' Column3
        ' 
        Column3.HeaderText = "Segment Length <"
        Column3.Name = "Column3"
        ' 
        ' btnClose
        ' 
        btnClose.ImageAlign = ContentAlignment.MiddleLeft
        btnClose.Location = New Point(311, 381)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(118, 41)
        btnClose.TabIndex = 5
        btnClose.Text = "Close"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' frmSplitByDistance
        ' 
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(436, 426)
        Controls.Add(GroupBox1)
        Controls.Add(btnClose)
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmSplitByDistance"
        Text = "Delete Segment By Distance"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        CType(dgvSegmentReport, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnSplit As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents lblMaxDistance As Label
    Friend WithEvents btnRefresh As Button
    Public WithEvents dgvSegmentReport As DataGridView
    Public WithEvents txtSplitDistance As TextBox
End Class
