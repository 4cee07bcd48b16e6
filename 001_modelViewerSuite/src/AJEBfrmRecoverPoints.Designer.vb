<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmRecoverPoints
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
        dgvPoints = New DataGridView()
        btnRecoverSelected = New Button()
        btnSelectAll = New Button()
        btnDeSelectAll = New Button()
        btnCleanDatabase = New Button()
        Column1 = New DataGridViewCheckBoxColumn()
        Column2 = New DataGridViewTextBoxColumn()
        Column3 = New DataGridViewTextBoxColumn()
        Column4 = New DataGridViewTextBoxColumn()
        Column5 = New DataGridViewTextBoxColumn()
        Column6 = New DataGridViewTextBoxColumn()
        Column7 = New DataGridViewTextBoxColumn()
        GUID = New DataGridViewTextBoxColumn()
        GroupBox1.SuspendLayout()
        CType(dgvPoints, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        GroupBox1.Controls.Add(dgvPoints)
        GroupBox1.Location = New Point(10, 4)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(1016, 394)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' dgvPoints
        ' 
        dgvPoints.AllowUserToAddRows = False
        dgvPoints.AllowUserToDeleteRows = False
        dgvPoints.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvPoints.Columns.AddRange(New DataGridViewColumn() {Column1, Column2, Column3, Column4, Column5, Column6, Column7, GUID})
        dgvPoints.Dock = DockStyle.Fill
        dgvPoints.Location = New Point(3, 19)
        dgvPoints.MultiSelect = False
        dgvPoints.Name = "dgvPoints"
        dgvPoints.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvPoints.Size = New Size(1010, 372)
        dgvPoints.TabIndex = 0
        ' 
        ' btnRecoverSelected
        ' 
        btnRecoverSelected.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnRecoverSelected.Font = New Font("Segoe UI Semibold", 9F)
        btnRecoverSelected.Location = New Point(13, 404)
        btnRecoverSelected.Name = "btnRecoverSelected"
        btnRecoverSelected.Size = New Size(167, 39)
        btnRecoverSelected.TabIndex = 1
        btnRecoverSelected.Text = "Recover Selected Points"
        btnRecoverSelected.UseVisualStyleBackColor = True
        ' 
        ' btnSelectAll
        ' 
        btnSelectAll.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnSelectAll.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnSelectAll.Location = New Point(810, 404)
        btnSelectAll.Name = "btnSelectAll"
        btnSelectAll.Size = New Size(105, 39)
        btnSelectAll.TabIndex = 2
        btnSelectAll.Text = "Select All"
        btnSelectAll.UseVisualStyleBackColor = True
        ' 
        ' btnDeSelectAll
        ' 
        btnDeSelectAll.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnDeSelectAll.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnDeSelectAll.Location = New Point(921, 404)
        btnDeSelectAll.Name = "btnDeSelectAll"
        btnDeSelectAll.Size = New Size(105, 39)
        btnDeSelectAll.TabIndex = 3
        btnDeSelectAll.Text = "Deselect All"
        btnDeSelectAll.UseVisualStyleBackColor = True
        ' 
        ' btnCleanDatabase
        ' 
        btnCleanDatabase.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnCleanDatabase.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnCleanDatabase.Location = New Point(186, 404)
        btnCleanDatabase.Name = "btnCleanDatabase"
        btnCleanDatabase.Size = New Size(167, 39)
        btnCleanDatabase.TabIndex = 4
        btnCleanDatabase.Text = "Clean Recovery Database"
        btnCleanDatabase.UseVisualStyleBackColor = True
        ' 
        ' Column1
        ' 
        Column1.HeaderText = ""
        Column1.Name = "Column1"
        Column1.Width = 40
        ' 
        ' Column2
        ' 
        Column2.HeaderText = "Number"
        Column2.Name = "Column2"
        Column2.ReadOnly = True
        Column2.Resizable = DataGridViewTriState.True
        Column2.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' Column3
        ' 
        Column3.HeaderText = "X"
        Column3.Name = "Column3"
        Column3.ReadOnly = True
        Column3.Resizable = DataGridViewTriState.True
        Column3.SortMode = DataGridViewColumnSortMode.NotSortable
        Column3.Width = 150
        ' 
        ' Column4
        ' 
        Column4.HeaderText = "Y"
        Column4.Name = "Column4"
        Column4.ReadOnly = True
        Column4.Resizable = DataGridViewTriState.True
        Column4.SortMode = DataGridViewColumnSortMode.NotSortable
        Column4.Width = 150
        ' 
        ' Column5
        ' 
        Column5.HeaderText = "Z"
        Column5.Name = "Column5"
        Column5.ReadOnly = True
        Column5.Resizable = DataGridViewTriState.True
        Column5.SortMode = DataGridViewColumnSortMode.NotSortable
        Column5.Width = 150
        ' 
        ' Column6
        ' 
        Column6.HeaderText = "Description"
        Column6.Name = "Column6"
        Column6.ReadOnly = True
        Column6.Resizable = DataGridViewTriState.True
        Column6.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' Column7
        ' 
        Column7.HeaderText = "Style Name"
        Column7.Name = "Column7"
        Column7.ReadOnly = True
        Column7.Resizable = DataGridViewTriState.True
        Column7.SortMode = DataGridViewColumnSortMode.NotSortable
        Column7.Width = 200
        ' 
        ' GUID
        ' 
        GUID.HeaderText = "GUID"
        GUID.Name = "GUID"
        GUID.ReadOnly = True
        GUID.Resizable = DataGridViewTriState.True
        GUID.SortMode = DataGridViewColumnSortMode.NotSortable
        GUID.Visible = False
        ' 
        ' AJEBfrmRecoverPoints
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(1040, 452)
        Controls.Add(btnCleanDatabase)
        Controls.Add(btnDeSelectAll)
        Controls.Add(btnSelectAll)
        Controls.Add(btnRecoverSelected)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Name = "AJEBfrmRecoverPoints"
        Text = "Recover Cogo Points"
        GroupBox1.ResumeLayout(False)
        CType(dgvPoints, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents dgvPoints As DataGridView
    Friend WithEvents btnRecoverSelected As Button
    Friend WithEvents btnSelectAll As Button
    Friend WithEvents btnDeSelectAll As Button
    Friend WithEvents btnCleanDatabase As Button
    Friend WithEvents Column1 As DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents GUID As DataGridViewTextBoxColumn
End Class
