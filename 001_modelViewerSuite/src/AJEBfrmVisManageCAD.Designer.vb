<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmVisManageCAD
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmVisManageCAD))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnAddCurrentDWG = New System.Windows.Forms.Button()
        Me.btnRemoveCADFile = New System.Windows.Forms.Button()
        Me.dgvCADList = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvCADList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnAddCurrentDWG)
        Me.GroupBox1.Controls.Add(Me.btnRemoveCADFile)
        Me.GroupBox1.Controls.Add(Me.dgvCADList)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(596, 287)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CAD Files"
        '
        'btnAddCurrentDWG
        '
        Me.btnAddCurrentDWG.Image = My.Resources.Resources.Add_16x16
        Me.btnAddCurrentDWG.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddCurrentDWG.Location = New System.Drawing.Point(214, 252)
        Me.btnAddCurrentDWG.Name = "btnAddCurrentDWG"
        Me.btnAddCurrentDWG.Size = New System.Drawing.Size(172, 24)
        Me.btnAddCurrentDWG.TabIndex = 28
        Me.btnAddCurrentDWG.Text = "Add Current DWG"
        Me.btnAddCurrentDWG.UseVisualStyleBackColor = True
        '
        'btnRemoveCADFile
        '
        Me.btnRemoveCADFile.Image = CType(resources.GetObject("btnRemoveCADFile.Image"), System.Drawing.Image)
        Me.btnRemoveCADFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemoveCADFile.Location = New System.Drawing.Point(10, 253)
        Me.btnRemoveCADFile.Name = "btnRemoveCADFile"
        Me.btnRemoveCADFile.Size = New System.Drawing.Size(198, 23)
        Me.btnRemoveCADFile.TabIndex = 27
        Me.btnRemoveCADFile.Text = "      Remove CAD File"
        Me.btnRemoveCADFile.UseVisualStyleBackColor = True
        '
        'dgvCADList
        '
        Me.dgvCADList.AllowUserToAddRows = False
        Me.dgvCADList.AllowUserToDeleteRows = False
        Me.dgvCADList.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgvCADList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCADList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgvCADList.Location = New System.Drawing.Point(10, 22)
        Me.dgvCADList.Name = "dgvCADList"
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.dgvCADList.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvCADList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCADList.Size = New System.Drawing.Size(573, 225)
        Me.dgvCADList.TabIndex = 8
        '
        'Column1
        '
        Me.Column1.HeaderText = "Filename"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 80
        '
        'Column2
        '
        Me.Column2.HeaderText = "Load"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 39
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(471, 302)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(137, 32)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Apply"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 300)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(414, 50)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Note: If your DWG contains solids, then use Material Groups to manage rendering. " &
    "Material Group name must be the same as the material name assigned to the solid."
        '
        'AJEBfrmVisManageCAD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(615, 356)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisManageCAD"
        Me.Text = "Manage CAD"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvCADList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents dgvCADList As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewCheckBoxColumn
    Friend WithEvents btnRemoveCADFile As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents btnAddCurrentDWG As Button
    Friend WithEvents Label1 As Label
End Class
