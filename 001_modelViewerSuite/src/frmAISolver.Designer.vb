<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAISolver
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
        Me.dgvAISolver = New System.Windows.Forms.DataGridView()
        Me.btnSolve = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdoUseStartingPointNumber = New System.Windows.Forms.RadioButton()
        Me.rdoPickLocation = New System.Windows.Forms.RadioButton()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvAISolver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblInfo)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.btnSolve)
        Me.GroupBox1.Controls.Add(Me.dgvAISolver)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(421, 479)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'dgvAISolver
        '
        Me.dgvAISolver.AllowUserToAddRows = False
        Me.dgvAISolver.AllowUserToDeleteRows = False
        Me.dgvAISolver.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAISolver.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgvAISolver.Location = New System.Drawing.Point(13, 79)
        Me.dgvAISolver.MultiSelect = False
        Me.dgvAISolver.Name = "dgvAISolver"
        Me.dgvAISolver.RowHeadersVisible = False
        Me.dgvAISolver.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAISolver.Size = New System.Drawing.Size(399, 291)
        Me.dgvAISolver.TabIndex = 1
        '
        'btnSolve
        '
        Me.btnSolve.Image = My.Resources.Resources.ReorderAI32x322
        Me.btnSolve.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSolve.Location = New System.Drawing.Point(9, 376)
        Me.btnSolve.Name = "btnSolve"
        Me.btnSolve.Size = New System.Drawing.Size(156, 41)
        Me.btnSolve.TabIndex = 2
        Me.btnSolve.Text = "Solve"
        Me.btnSolve.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(277, 493)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(156, 41)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdoPickLocation)
        Me.GroupBox2.Controls.Add(Me.rdoUseStartingPointNumber)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 13)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(399, 60)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        '
        'rdoUseStartingPointNumber
        '
        Me.rdoUseStartingPointNumber.AutoSize = True
        Me.rdoUseStartingPointNumber.Checked = True
        Me.rdoUseStartingPointNumber.Location = New System.Drawing.Point(19, 22)
        Me.rdoUseStartingPointNumber.Name = "rdoUseStartingPointNumber"
        Me.rdoUseStartingPointNumber.Size = New System.Drawing.Size(166, 19)
        Me.rdoUseStartingPointNumber.TabIndex = 0
        Me.rdoUseStartingPointNumber.Text = "Use Starting Point Number"
        Me.rdoUseStartingPointNumber.UseVisualStyleBackColor = True
        '
        'rdoPickLocation
        '
        Me.rdoPickLocation.AutoSize = True
        Me.rdoPickLocation.Location = New System.Drawing.Point(191, 22)
        Me.rdoPickLocation.Name = "rdoPickLocation"
        Me.rdoPickLocation.Size = New System.Drawing.Size(165, 19)
        Me.rdoPickLocation.TabIndex = 1
        Me.rdoPickLocation.Text = "Pick Starting Location (XY)"
        Me.rdoPickLocation.UseVisualStyleBackColor = True
        '
        'Column1
        '
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 35
        '
        'Column2
        '
        Me.Column2.HeaderText = "Strings"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 180
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(10, 425)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(402, 40)
        Me.lblInfo.TabIndex = 5
        Me.lblInfo.Text = "Note: AI will be used to solve the ordering of Survey Strings listed. The Survey " &
    "Strings listed currently have self-intersect issues."
        '
        'frmAISolver
        '
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(441, 541)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAISolver"
        Me.Text = "AI String Ordering Solver"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvAISolver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents dgvAISolver As DataGridView
    Friend WithEvents btnSolve As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rdoPickLocation As RadioButton
    Friend WithEvents rdoUseStartingPointNumber As RadioButton
    Friend WithEvents btnClose As Button
    Friend WithEvents Column1 As DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents lblInfo As Label
End Class
