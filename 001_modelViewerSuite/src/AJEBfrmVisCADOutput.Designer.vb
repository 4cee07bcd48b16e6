<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisCADOutput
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
        Me.Button2 = New System.Windows.Forms.Button()
        Me.chkAutoUpdate = New System.Windows.Forms.CheckBox()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkLineMarking = New System.Windows.Forms.CheckBox()
        Me.chkObjects = New System.Windows.Forms.CheckBox()
        Me.chkSightDistance = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.dgvLMTable = New System.Windows.Forms.DataGridView()
        Me.Col1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Col2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgvSightTables = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cboObstructedLayer = New System.Windows.Forms.ComboBox()
        Me.cboVisibleLayer = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.dgvObjTable = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewComboBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Col4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.btnOutput = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btnAutoReadBlocks = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dgvLMTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvSightTables, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgvObjTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAutoReadBlocks)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.chkAutoUpdate)
        Me.GroupBox1.Controls.Add(Me.btnOpen)
        Me.GroupBox1.Controls.Add(Me.btnSave)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.TabControl1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(946, 461)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(845, 415)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(91, 35)
        Me.Button2.TabIndex = 40
        Me.Button2.Text = "Reset"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'chkAutoUpdate
        '
        Me.chkAutoUpdate.AutoSize = True
        Me.chkAutoUpdate.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoUpdate.Location = New System.Drawing.Point(125, 431)
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        Me.chkAutoUpdate.Size = New System.Drawing.Size(235, 19)
        Me.chkAutoUpdate.TabIndex = 39
        Me.chkAutoUpdate.Text = "Update output on Model Viewer Refresh"
        Me.chkAutoUpdate.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(68, 415)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(50, 35)
        Me.btnOpen.TabIndex = 38
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(12, 415)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(50, 35)
        Me.btnSave.TabIndex = 37
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkLineMarking)
        Me.GroupBox2.Controls.Add(Me.chkObjects)
        Me.GroupBox2.Controls.Add(Me.chkSightDistance)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(325, 53)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Output"
        '
        'chkLineMarking
        '
        Me.chkLineMarking.AutoSize = True
        Me.chkLineMarking.Checked = True
        Me.chkLineMarking.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLineMarking.Location = New System.Drawing.Point(16, 22)
        Me.chkLineMarking.Name = "chkLineMarking"
        Me.chkLineMarking.Size = New System.Drawing.Size(95, 19)
        Me.chkLineMarking.TabIndex = 2
        Me.chkLineMarking.Text = "Line Marking"
        Me.chkLineMarking.UseVisualStyleBackColor = True
        '
        'chkObjects
        '
        Me.chkObjects.AutoSize = True
        Me.chkObjects.Checked = True
        Me.chkObjects.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkObjects.Location = New System.Drawing.Point(224, 22)
        Me.chkObjects.Name = "chkObjects"
        Me.chkObjects.Size = New System.Drawing.Size(83, 19)
        Me.chkObjects.TabIndex = 4
        Me.chkObjects.Text = "3D Objects"
        Me.chkObjects.UseVisualStyleBackColor = True
        '
        'chkSightDistance
        '
        Me.chkSightDistance.AutoSize = True
        Me.chkSightDistance.Checked = True
        Me.chkSightDistance.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSightDistance.Location = New System.Drawing.Point(117, 22)
        Me.chkSightDistance.Name = "chkSightDistance"
        Me.chkSightDistance.Size = New System.Drawing.Size(101, 19)
        Me.chkSightDistance.TabIndex = 3
        Me.chkSightDistance.Text = "Sight Distance"
        Me.chkSightDistance.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(8, 69)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(932, 344)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.dgvLMTable)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(924, 316)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Line Marking"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'dgvLMTable
        '
        Me.dgvLMTable.AllowUserToAddRows = False
        Me.dgvLMTable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLMTable.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col1, Me.Col2, Me.Col3})
        Me.dgvLMTable.Location = New System.Drawing.Point(6, 6)
        Me.dgvLMTable.Name = "dgvLMTable"
        Me.dgvLMTable.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvLMTable.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLMTable.ShowCellErrors = False
        Me.dgvLMTable.ShowRowErrors = False
        Me.dgvLMTable.Size = New System.Drawing.Size(912, 304)
        Me.dgvLMTable.TabIndex = 8
        '
        'Col1
        '
        Me.Col1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Col1.HeaderText = ""
        Me.Col1.Name = "Col1"
        Me.Col1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col1.Width = 30
        '
        'Col2
        '
        Me.Col2.HeaderText = "Style"
        Me.Col2.Name = "Col2"
        Me.Col2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col2.Width = 250
        '
        'Col3
        '
        Me.Col3.HeaderText = "Layer"
        Me.Col3.Name = "Col3"
        Me.Col3.Width = 250
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgvSightTables)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(924, 318)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Sight Distance"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'dgvSightTables
        '
        Me.dgvSightTables.AllowUserToAddRows = False
        Me.dgvSightTables.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSightTables.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.DataGridViewTextBoxColumn1})
        Me.dgvSightTables.Location = New System.Drawing.Point(12, 112)
        Me.dgvSightTables.Name = "dgvSightTables"
        Me.dgvSightTables.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvSightTables.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSightTables.ShowCellErrors = False
        Me.dgvSightTables.ShowRowErrors = False
        Me.dgvSightTables.Size = New System.Drawing.Size(894, 189)
        Me.dgvSightTables.TabIndex = 9
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn1.HeaderText = ""
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn1.Width = 30
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Sight Table"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn1.Width = 600
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.cboObstructedLayer)
        Me.GroupBox3.Controls.Add(Me.cboVisibleLayer)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(895, 98)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Default Layers"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(194, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(369, 15)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "(Creates default layers with colours indicating visible and obstructed)"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(9, 53)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(179, 35)
        Me.Button1.TabIndex = 37
        Me.Button1.Text = "Create New Layers"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cboObstructedLayer
        '
        Me.cboObstructedLayer.FormattingEnabled = True
        Me.cboObstructedLayer.Location = New System.Drawing.Point(582, 23)
        Me.cboObstructedLayer.Name = "cboObstructedLayer"
        Me.cboObstructedLayer.Size = New System.Drawing.Size(300, 23)
        Me.cboObstructedLayer.TabIndex = 3
        Me.cboObstructedLayer.Text = "0"
        '
        'cboVisibleLayer
        '
        Me.cboVisibleLayer.FormattingEnabled = True
        Me.cboVisibleLayer.Location = New System.Drawing.Point(129, 23)
        Me.cboVisibleLayer.Name = "cboVisibleLayer"
        Me.cboVisibleLayer.Size = New System.Drawing.Size(300, 23)
        Me.cboVisibleLayer.TabIndex = 2
        Me.cboVisibleLayer.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(447, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(129, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Obstructed Sight Lines:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Visible Sight Lines:"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.dgvObjTable)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(924, 318)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "3D Objects"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'dgvObjTable
        '
        Me.dgvObjTable.AllowUserToAddRows = False
        Me.dgvObjTable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvObjTable.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn2, Me.DataGridViewComboBoxColumn3, Me.DataGridViewComboBoxColumn4, Me.Col4, Me.Column1})
        Me.dgvObjTable.Location = New System.Drawing.Point(6, 6)
        Me.dgvObjTable.Name = "dgvObjTable"
        Me.dgvObjTable.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvObjTable.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvObjTable.ShowCellErrors = False
        Me.dgvObjTable.ShowRowErrors = False
        Me.dgvObjTable.Size = New System.Drawing.Size(908, 304)
        Me.dgvObjTable.TabIndex = 10
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn2.HeaderText = ""
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn2.Width = 30
        '
        'DataGridViewComboBoxColumn3
        '
        Me.DataGridViewComboBoxColumn3.HeaderText = "Object"
        Me.DataGridViewComboBoxColumn3.Name = "DataGridViewComboBoxColumn3"
        Me.DataGridViewComboBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewComboBoxColumn3.Width = 250
        '
        'DataGridViewComboBoxColumn4
        '
        Me.DataGridViewComboBoxColumn4.HeaderText = "Layer"
        Me.DataGridViewComboBoxColumn4.Name = "DataGridViewComboBoxColumn4"
        Me.DataGridViewComboBoxColumn4.Width = 250
        '
        'Col4
        '
        Me.Col4.HeaderText = "Block"
        Me.Col4.Name = "Col4"
        Me.Col4.Width = 250
        '
        'Column1
        '
        Me.Column1.HeaderText = "Rotate"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 50
        '
        'btnOutput
        '
        Me.btnOutput.Location = New System.Drawing.Point(8, 469)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(148, 35)
        Me.btnOutput.TabIndex = 36
        Me.btnOutput.Text = "Output"
        Me.btnOutput.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(804, 469)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 35)
        Me.btnClose.TabIndex = 35
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnAutoReadBlocks
        '
        Me.btnAutoReadBlocks.Location = New System.Drawing.Point(691, 415)
        Me.btnAutoReadBlocks.Name = "btnAutoReadBlocks"
        Me.btnAutoReadBlocks.Size = New System.Drawing.Size(148, 35)
        Me.btnAutoReadBlocks.TabIndex = 37
        Me.btnAutoReadBlocks.Text = "Auto Setup"
        Me.btnAutoReadBlocks.UseVisualStyleBackColor = True
        '
        'AJEBfrmVisCADOutput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(962, 510)
        Me.Controls.Add(Me.btnOutput)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisCADOutput"
        Me.Text = "CAD Output"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.dgvLMTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgvSightTables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.dgvObjTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkLineMarking As CheckBox
    Friend WithEvents chkObjects As CheckBox
    Friend WithEvents chkSightDistance As CheckBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents btnOutput As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents dgvLMTable As DataGridView
    Friend WithEvents btnOpen As Button
    Friend WithEvents dgvObjTable As DataGridView
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents cboObstructedLayer As ComboBox
    Friend WithEvents cboVisibleLayer As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Col1 As DataGridViewCheckBoxColumn
    Friend WithEvents Col2 As DataGridViewTextBoxColumn
    Friend WithEvents Col3 As DataGridViewComboBoxColumn
    Private WithEvents btnSave As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents chkAutoUpdate As CheckBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents Button2 As Button
    Friend WithEvents DataGridViewCheckBoxColumn2 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn4 As DataGridViewComboBoxColumn
    Friend WithEvents Col4 As DataGridViewComboBoxColumn
    Friend WithEvents Column1 As DataGridViewCheckBoxColumn
    Friend WithEvents dgvSightTables As DataGridView
    Friend WithEvents DataGridViewCheckBoxColumn1 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents Label3 As Label
    Friend WithEvents btnAutoReadBlocks As Button
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
End Class
