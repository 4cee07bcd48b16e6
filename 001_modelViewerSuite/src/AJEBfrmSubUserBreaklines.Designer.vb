<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmSubUserBreaklines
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
        btnAddFillRanges = New Button()
        btnAddCutRanges = New Button()
        Label1 = New Label()
        btnPickChainages = New Button()
        btnAddUserBreakline = New Button()
        dgvUserBreaklines = New DataGridView()
        DataGridViewTextBoxColumn1 = New DataGridViewTextBoxColumn()
        Column1 = New DataGridViewTextBoxColumn()
        Column2 = New DataGridViewTextBoxColumn()
        Column3 = New DataGridViewComboBoxColumn()
        Column4 = New DataGridViewTextBoxColumn()
        Column5 = New DataGridViewComboBoxColumn()
        Column6 = New DataGridViewTextBoxColumn()
        GUID = New DataGridViewTextBoxColumn()
        btnOK = New Button()
        GroupBox1.SuspendLayout()
        CType(dgvUserBreaklines, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(btnAddFillRanges)
        GroupBox1.Controls.Add(btnAddCutRanges)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(btnPickChainages)
        GroupBox1.Controls.Add(btnAddUserBreakline)
        GroupBox1.Controls.Add(dgvUserBreaklines)
        GroupBox1.Location = New Point(11, 4)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(789, 398)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' btnAddFillRanges
        ' 
        btnAddFillRanges.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        btnAddFillRanges.ImageAlign = ContentAlignment.MiddleLeft
        btnAddFillRanges.Location = New Point(456, 355)
        btnAddFillRanges.Name = "btnAddFillRanges"
        btnAddFillRanges.Size = New Size(104, 32)
        btnAddFillRanges.TabIndex = 22
        btnAddFillRanges.Text = "Add Fill Ranges"
        btnAddFillRanges.UseVisualStyleBackColor = True
        ' 
        ' btnAddCutRanges
        ' 
        btnAddCutRanges.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        btnAddCutRanges.ImageAlign = ContentAlignment.MiddleLeft
        btnAddCutRanges.Location = New Point(340, 355)
        btnAddCutRanges.Name = "btnAddCutRanges"
        btnAddCutRanges.Size = New Size(113, 32)
        btnAddCutRanges.TabIndex = 21
        btnAddCutRanges.Text = "Add Cut Ranges"
        btnAddCutRanges.UseVisualStyleBackColor = True
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(363, 364)
        Label1.Name = "Label1"
        Label1.Size = New Size(0, 15)
        Label1.TabIndex = 20
        ' 
        ' btnPickChainages
        ' 
        btnPickChainages.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        btnPickChainages.ImageAlign = ContentAlignment.MiddleLeft
        btnPickChainages.Location = New Point(178, 355)
        btnPickChainages.Name = "btnPickChainages"
        btnPickChainages.Size = New Size(159, 32)
        btnPickChainages.TabIndex = 19
        btnPickChainages.Text = "Pick Start/End Chainage"
        btnPickChainages.UseVisualStyleBackColor = True
        ' 
        ' btnAddUserBreakline
        ' 
        btnAddUserBreakline.Image = My.Resources.Resources.Add_16x16
        btnAddUserBreakline.ImageAlign = ContentAlignment.MiddleLeft
        btnAddUserBreakline.Location = New Point(13, 355)
        btnAddUserBreakline.Name = "btnAddUserBreakline"
        btnAddUserBreakline.Size = New Size(159, 32)
        btnAddUserBreakline.TabIndex = 18
        btnAddUserBreakline.Text = "Add User Breakline"
        btnAddUserBreakline.UseVisualStyleBackColor = True
        ' 
        ' dgvUserBreaklines
        ' 
        dgvUserBreaklines.AllowDrop = True
        dgvUserBreaklines.AllowUserToAddRows = False
        dgvUserBreaklines.AllowUserToResizeRows = False
        dgvUserBreaklines.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvUserBreaklines.Columns.AddRange(New DataGridViewColumn() {DataGridViewTextBoxColumn1, Column1, Column2, Column3, Column4, Column5, Column6, GUID})
        dgvUserBreaklines.Location = New Point(13, 22)
        dgvUserBreaklines.MultiSelect = False
        dgvUserBreaklines.Name = "dgvUserBreaklines"
        dgvUserBreaklines.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvUserBreaklines.ShowCellErrors = False
        dgvUserBreaklines.ShowRowErrors = False
        dgvUserBreaklines.Size = New Size(764, 327)
        dgvUserBreaklines.TabIndex = 17
        ' 
        ' DataGridViewTextBoxColumn1
        ' 
        DataGridViewTextBoxColumn1.HeaderText = "Code"
        DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        DataGridViewTextBoxColumn1.Width = 75
        ' 
        ' Column1
        ' 
        Column1.HeaderText = "Start Chainage"
        Column1.Name = "Column1"
        ' 
        ' Column2
        ' 
        Column2.HeaderText = "End Chainage"
        Column2.Name = "Column2"
        ' 
        ' Column3
        ' 
        Column3.HeaderText = "Slope Type"
        Column3.Name = "Column3"
        ' 
        ' Column4
        ' 
        Column4.HeaderText = "Slope Value"
        Column4.Name = "Column4"
        ' 
        ' Column5
        ' 
        Column5.HeaderText = "Offset Type"
        Column5.Name = "Column5"
        ' 
        ' Column6
        ' 
        Column6.HeaderText = "Offset Value"
        Column6.Name = "Column6"
        ' 
        ' GUID
        ' 
        GUID.HeaderText = "GUID"
        GUID.Name = "GUID"
        GUID.Visible = False
        ' 
        ' btnOK
        ' 
        btnOK.Location = New Point(679, 408)
        btnOK.Name = "btnOK"
        btnOK.Size = New Size(121, 35)
        btnOK.TabIndex = 2
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        ' 
        ' AJEBfrmSubUserBreaklines
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(811, 448)
        Controls.Add(btnOK)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmSubUserBreaklines"
        Text = "User Breaklines"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        CType(dgvUserBreaklines, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnAddUserBreakline As Button
    Friend WithEvents dgvUserBreaklines As DataGridView
    Friend WithEvents btnOK As Button
    Friend WithEvents btnPickChainages As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewComboBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewComboBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents GUID As DataGridViewTextBoxColumn
    Friend WithEvents btnAddCutRanges As Button
    Friend WithEvents btnAddFillRanges As Button
End Class
