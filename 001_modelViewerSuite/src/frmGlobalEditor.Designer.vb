<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGlobalEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGlobalEditor))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkAutoZoom = New System.Windows.Forms.CheckBox()
        Me.btnPickFromCAD = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnApplyChanges = New System.Windows.Forms.Button()
        Me.cboReplaceOption = New System.Windows.Forms.ComboBox()
        Me.btnApplyReplace = New System.Windows.Forms.Button()
        Me.txtReplace = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboFilterOption = New System.Windows.Forms.ComboBox()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvPoints = New System.Windows.Forms.DataGridView()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblInformation = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkAutoZoom)
        Me.GroupBox1.Controls.Add(Me.btnPickFromCAD)
        Me.GroupBox1.Controls.Add(Me.btnRefresh)
        Me.GroupBox1.Controls.Add(Me.btnApplyChanges)
        Me.GroupBox1.Controls.Add(Me.cboReplaceOption)
        Me.GroupBox1.Controls.Add(Me.btnApplyReplace)
        Me.GroupBox1.Controls.Add(Me.txtReplace)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboFilterOption)
        Me.GroupBox1.Controls.Add(Me.txtFilter)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.dgvPoints)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(943, 522)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'chkAutoZoom
        '
        Me.chkAutoZoom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAutoZoom.AutoSize = True
        Me.chkAutoZoom.Checked = True
        Me.chkAutoZoom.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoZoom.Location = New System.Drawing.Point(841, 481)
        Me.chkAutoZoom.Name = "chkAutoZoom"
        Me.chkAutoZoom.Size = New System.Drawing.Size(87, 19)
        Me.chkAutoZoom.TabIndex = 11
        Me.chkAutoZoom.Text = "Auto Zoom"
        Me.chkAutoZoom.UseVisualStyleBackColor = True
        '
        'btnPickFromCAD
        '
        Me.btnPickFromCAD.Location = New System.Drawing.Point(446, 16)
        Me.btnPickFromCAD.Name = "btnPickFromCAD"
        Me.btnPickFromCAD.Size = New System.Drawing.Size(117, 23)
        Me.btnPickFromCAD.TabIndex = 10
        Me.btnPickFromCAD.Text = "Pick from CAD"
        Me.btnPickFromCAD.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(199, 466)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(113, 34)
        Me.btnRefresh.TabIndex = 9
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnApplyChanges
        '
        Me.btnApplyChanges.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnApplyChanges.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnApplyChanges.Location = New System.Drawing.Point(15, 466)
        Me.btnApplyChanges.Name = "btnApplyChanges"
        Me.btnApplyChanges.Size = New System.Drawing.Size(178, 34)
        Me.btnApplyChanges.TabIndex = 8
        Me.btnApplyChanges.Text = "Compute"
        Me.btnApplyChanges.UseVisualStyleBackColor = True
        '
        'cboReplaceOption
        '
        Me.cboReplaceOption.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboReplaceOption.FormattingEnabled = True
        Me.cboReplaceOption.Items.AddRange(New Object() {"First Code", "String Number", "First Parameter", "Second Code", "Second Parameter", "Second String Number", "Third Code", "Third Parameter", "Third String Number", "Fourth Code", "Fourth Parameter", "Fourth String Number"})
        Me.cboReplaceOption.Location = New System.Drawing.Point(353, 435)
        Me.cboReplaceOption.Name = "cboReplaceOption"
        Me.cboReplaceOption.Size = New System.Drawing.Size(132, 23)
        Me.cboReplaceOption.TabIndex = 7
        Me.cboReplaceOption.Text = "First Code"
        '
        'btnApplyReplace
        '
        Me.btnApplyReplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnApplyReplace.Location = New System.Drawing.Point(491, 435)
        Me.btnApplyReplace.Name = "btnApplyReplace"
        Me.btnApplyReplace.Size = New System.Drawing.Size(102, 24)
        Me.btnApplyReplace.TabIndex = 6
        Me.btnApplyReplace.Text = "Apply"
        Me.btnApplyReplace.UseVisualStyleBackColor = True
        '
        'txtReplace
        '
        Me.txtReplace.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtReplace.Location = New System.Drawing.Point(117, 435)
        Me.txtReplace.Name = "txtReplace"
        Me.txtReplace.Size = New System.Drawing.Size(230, 23)
        Me.txtReplace.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 438)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Replace Selected:"
        '
        'cboFilterOption
        '
        Me.cboFilterOption.FormattingEnabled = True
        Me.cboFilterOption.Items.AddRange(New Object() {"All", "Number", "First Code", "String Number", "First Parameter", "Second Code", "Second Parameter", "Second String Number", "Third Code", "Third Parameter", "Third String Number", "Fourth Code", "Fourth Parameter", "Fourth String Number"})
        Me.cboFilterOption.Location = New System.Drawing.Point(306, 16)
        Me.cboFilterOption.Name = "cboFilterOption"
        Me.cboFilterOption.Size = New System.Drawing.Size(132, 23)
        Me.cboFilterOption.TabIndex = 3
        Me.cboFilterOption.Text = "All"
        '
        'txtFilter
        '
        Me.txtFilter.Location = New System.Drawing.Point(70, 16)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.Size = New System.Drawing.Size(230, 23)
        Me.txtFilter.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Filter by:"
        '
        'dgvPoints
        '
        Me.dgvPoints.AllowUserToAddRows = False
        Me.dgvPoints.AllowUserToDeleteRows = False
        Me.dgvPoints.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPoints.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPoints.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column6, Me.Column3, Me.Column4, Me.Column7, Me.Column5, Me.Column8, Me.Column9, Me.Column10, Me.Column11, Me.Column12, Me.Column13, Me.GUID})
        Me.dgvPoints.Location = New System.Drawing.Point(15, 57)
        Me.dgvPoints.Name = "dgvPoints"
        Me.dgvPoints.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPoints.Size = New System.Drawing.Size(913, 369)
        Me.dgvPoints.TabIndex = 0
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblInformation})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 515)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(964, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblInformation
        '
        Me.lblInformation.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInformation.Name = "lblInformation"
        Me.lblInformation.Size = New System.Drawing.Size(0, 17)
        '
        'Column1
        '
        Me.Column1.HeaderText = "Point Number"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 60
        '
        'Column2
        '
        Me.Column2.HeaderText = "First Code"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 60
        '
        'Column6
        '
        Me.Column6.HeaderText = "String Number"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 60
        '
        'Column3
        '
        Me.Column3.HeaderText = "Parameter"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 80
        '
        'Column4
        '
        Me.Column4.HeaderText = "Second Code"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 60
        '
        'Column7
        '
        Me.Column7.HeaderText = "String Number"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 60
        '
        'Column5
        '
        Me.Column5.HeaderText = "Parameter"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 80
        '
        'Column8
        '
        Me.Column8.HeaderText = "Third Code"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 60
        '
        'Column9
        '
        Me.Column9.HeaderText = "String Number"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 60
        '
        'Column10
        '
        Me.Column10.HeaderText = "Parameter"
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 80
        '
        'Column11
        '
        Me.Column11.HeaderText = "Fourth Code"
        Me.Column11.Name = "Column11"
        Me.Column11.Width = 60
        '
        'Column12
        '
        Me.Column12.HeaderText = "String Number"
        Me.Column12.Name = "Column12"
        Me.Column12.Width = 60
        '
        'Column13
        '
        Me.Column13.HeaderText = "Parameter"
        Me.Column13.Name = "Column13"
        Me.Column13.Width = 80
        '
        'GUID
        '
        Me.GUID.HeaderText = "GUID"
        Me.GUID.Name = "GUID"
        Me.GUID.Visible = False
        '
        'frmGlobalEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(964, 537)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmGlobalEditor"
        Me.Text = "Point Code Editor"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvPoints, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents dgvPoints As DataGridView
    Friend WithEvents btnApplyChanges As Button
    Friend WithEvents cboReplaceOption As ComboBox
    Friend WithEvents btnApplyReplace As Button
    Friend WithEvents txtReplace As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboFilterOption As ComboBox
    Friend WithEvents txtFilter As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnRefresh As Button
    Friend WithEvents btnPickFromCAD As Button
    Friend WithEvents chkAutoZoom As CheckBox
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents lblInformation As ToolStripStatusLabel
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents Column10 As DataGridViewTextBoxColumn
    Friend WithEvents Column11 As DataGridViewTextBoxColumn
    Friend WithEvents Column12 As DataGridViewTextBoxColumn
    Friend WithEvents Column13 As DataGridViewTextBoxColumn
    Friend WithEvents GUID As DataGridViewTextBoxColumn
End Class
