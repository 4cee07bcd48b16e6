<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStringerAttributesTableViewer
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
        Me.btnOverrideSelected = New System.Windows.Forms.Button()
        Me.txtTableFilterValue = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboOperator = New System.Windows.Forms.ComboBox()
        Me.cboTableFilterColumn = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.chkShowOnlyInvalid = New System.Windows.Forms.CheckBox()
        Me.dgvTable = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboObject = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboTables = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CADTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExcelSpreadsheetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CSVFIleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnOverrideSelected)
        Me.GroupBox1.Controls.Add(Me.txtTableFilterValue)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cboOperator)
        Me.GroupBox1.Controls.Add(Me.cboTableFilterColumn)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnRefresh)
        Me.GroupBox1.Controls.Add(Me.chkShowOnlyInvalid)
        Me.GroupBox1.Controls.Add(Me.dgvTable)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cboObject)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboTables)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 23)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(842, 504)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnOverrideSelected
        '
        Me.btnOverrideSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOverrideSelected.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOverrideSelected.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOverrideSelected.Location = New System.Drawing.Point(534, 103)
        Me.btnOverrideSelected.Name = "btnOverrideSelected"
        Me.btnOverrideSelected.Size = New System.Drawing.Size(144, 21)
        Me.btnOverrideSelected.TabIndex = 14
        Me.btnOverrideSelected.Text = "Override Selected"
        Me.btnOverrideSelected.UseVisualStyleBackColor = True
        '
        'txtTableFilterValue
        '
        Me.txtTableFilterValue.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTableFilterValue.Location = New System.Drawing.Point(534, 74)
        Me.txtTableFilterValue.Name = "txtTableFilterValue"
        Me.txtTableFilterValue.Size = New System.Drawing.Size(300, 23)
        Me.txtTableFilterValue.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.Label5.Location = New System.Drawing.Point(487, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 15)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Value:"
        '
        'cboOperator
        '
        Me.cboOperator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOperator.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cboOperator.FormattingEnabled = True
        Me.cboOperator.Items.AddRange(New Object() {"=", ">", "<"})
        Me.cboOperator.Location = New System.Drawing.Point(432, 74)
        Me.cboOperator.Name = "cboOperator"
        Me.cboOperator.Size = New System.Drawing.Size(49, 23)
        Me.cboOperator.TabIndex = 11
        '
        'cboTableFilterColumn
        '
        Me.cboTableFilterColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTableFilterColumn.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cboTableFilterColumn.FormattingEnabled = True
        Me.cboTableFilterColumn.Location = New System.Drawing.Point(120, 74)
        Me.cboTableFilterColumn.Name = "cboTableFilterColumn"
        Me.cboTableFilterColumn.Size = New System.Drawing.Size(306, 23)
        Me.cboTableFilterColumn.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.Label4.Location = New System.Drawing.Point(63, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 15)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Column:"
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnRefresh.Image = My.Resources.Resources.Update_Small
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(684, 103)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(150, 21)
        Me.btnRefresh.TabIndex = 8
        Me.btnRefresh.Text = "Refresh Table"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'chkShowOnlyInvalid
        '
        Me.chkShowOnlyInvalid.AutoSize = True
        Me.chkShowOnlyInvalid.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowOnlyInvalid.Location = New System.Drawing.Point(9, 105)
        Me.chkShowOnlyInvalid.Name = "chkShowOnlyInvalid"
        Me.chkShowOnlyInvalid.Size = New System.Drawing.Size(120, 19)
        Me.chkShowOnlyInvalid.TabIndex = 7
        Me.chkShowOnlyInvalid.Text = "Only show invalid"
        Me.chkShowOnlyInvalid.UseVisualStyleBackColor = True
        '
        'dgvTable
        '
        Me.dgvTable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTable.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvTable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTable.Location = New System.Drawing.Point(9, 130)
        Me.dgvTable.Name = "dgvTable"
        Me.dgvTable.Size = New System.Drawing.Size(825, 368)
        Me.dgvTable.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.Label3.Location = New System.Drawing.Point(9, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 15)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Filter:"
        '
        'cboObject
        '
        Me.cboObject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboObject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboObject.FormattingEnabled = True
        Me.cboObject.Items.AddRange(New Object() {"Cogo Point", "Survey String"})
        Me.cboObject.Location = New System.Drawing.Point(63, 16)
        Me.cboObject.Name = "cboObject"
        Me.cboObject.Size = New System.Drawing.Size(773, 23)
        Me.cboObject.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Object:"
        '
        'cboTables
        '
        Me.cboTables.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTables.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cboTables.FormattingEnabled = True
        Me.cboTables.Location = New System.Drawing.Point(63, 45)
        Me.cboTables.Name = "cboTables"
        Me.cboTables.Size = New System.Drawing.Size(773, 23)
        Me.cboTables.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label1.Location = New System.Drawing.Point(9, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Table:"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(859, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CADTableToolStripMenuItem, Me.ToolStripSeparator1, Me.ExcelSpreadsheetToolStripMenuItem, Me.CSVFIleToolStripMenuItem})
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(52, 20)
        Me.ExportToolStripMenuItem.Text = "Export"
        '
        'CADTableToolStripMenuItem
        '
        Me.CADTableToolStripMenuItem.Name = "CADTableToolStripMenuItem"
        Me.CADTableToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.CADTableToolStripMenuItem.Text = "CAD Table"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(164, 6)
        '
        'ExcelSpreadsheetToolStripMenuItem
        '
        Me.ExcelSpreadsheetToolStripMenuItem.Name = "ExcelSpreadsheetToolStripMenuItem"
        Me.ExcelSpreadsheetToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.ExcelSpreadsheetToolStripMenuItem.Text = "Excel Spreadsheet"
        '
        'CSVFIleToolStripMenuItem
        '
        Me.CSVFIleToolStripMenuItem.Name = "CSVFIleToolStripMenuItem"
        Me.CSVFIleToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.CSVFIleToolStripMenuItem.Text = "CSV File"
        '
        'frmStringerAttributesTableViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(859, 538)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmStringerAttributesTableViewer"
        Me.Text = "Table Viewer"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cboTables As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents cboObject As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents dgvTable As DataGridView
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents chkShowOnlyInvalid As CheckBox
    Friend WithEvents btnRefresh As Button
    Friend WithEvents ExportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CADTableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ExcelSpreadsheetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CSVFIleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents txtTableFilterValue As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cboOperator As ComboBox
    Friend WithEvents cboTableFilterColumn As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btnOverrideSelected As Button
End Class
