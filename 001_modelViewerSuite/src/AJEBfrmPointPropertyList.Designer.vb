<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmPointPropertyList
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
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmPointPropertyList))
        Me.dgvPropertyList = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDown2 = New System.Windows.Forms.Button()
        Me.btnUp2 = New System.Windows.Forms.Button()
        Me.btnAddKnownProperty = New System.Windows.Forms.Button()
        Me.cboKnownProperty = New System.Windows.Forms.ComboBox()
        Me.lstPropertyList = New System.Windows.Forms.ListBox()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.txtListName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.dgvPropertyList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvPropertyList
        '
        Me.dgvPropertyList.AllowUserToAddRows = False
        Me.dgvPropertyList.AllowUserToDeleteRows = False
        Me.dgvPropertyList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPropertyList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column5, Me.Column4, Me.Column6})
        Me.dgvPropertyList.Location = New System.Drawing.Point(758, 53)
        Me.dgvPropertyList.Name = "dgvPropertyList"
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.dgvPropertyList.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPropertyList.Size = New System.Drawing.Size(527, 152)
        Me.dgvPropertyList.TabIndex = 4
        '
        'Column1
        '
        Me.Column1.HeaderText = "Property Name"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 150
        '
        'Column2
        '
        Me.Column2.HeaderText = "Default Value"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "Precision"
        Me.Column3.Name = "Column3"
        '
        'Column5
        '
        Me.Column5.HeaderText = "Upper Case"
        Me.Column5.Name = "Column5"
        '
        'Column4
        '
        Me.Column4.HeaderText = "Scale Factor"
        Me.Column4.Name = "Column4"
        '
        'Column6
        '
        Me.Column6.HeaderText = "+/- Property"
        Me.Column6.Name = "Column6"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.GroupBox1)
        Me.GroupBox2.Controls.Add(Me.txtListName)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.btnOpen)
        Me.GroupBox2.Controls.Add(Me.btnSave)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(561, 507)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(133, 466)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(406, 33)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Note: 'Core' Properties such as Point Number, X, Y, and Elevation are added to th" &
    "e list automatically by the software."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDown2)
        Me.GroupBox1.Controls.Add(Me.btnUp2)
        Me.GroupBox1.Controls.Add(Me.btnAddKnownProperty)
        Me.GroupBox1.Controls.Add(Me.cboKnownProperty)
        Me.GroupBox1.Controls.Add(Me.lstPropertyList)
        Me.GroupBox1.Controls.Add(Me.PropertyGrid1)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.btnDelete)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(540, 408)
        Me.GroupBox1.TabIndex = 47
        Me.GroupBox1.TabStop = False
        '
        'btnDown2
        '
        Me.btnDown2.Image = CType(resources.GetObject("btnDown2.Image"), System.Drawing.Image)
        Me.btnDown2.Location = New System.Drawing.Point(53, 257)
        Me.btnDown2.Name = "btnDown2"
        Me.btnDown2.Size = New System.Drawing.Size(40, 35)
        Me.btnDown2.TabIndex = 51
        Me.btnDown2.UseVisualStyleBackColor = True
        '
        'btnUp2
        '
        Me.btnUp2.Image = CType(resources.GetObject("btnUp2.Image"), System.Drawing.Image)
        Me.btnUp2.Location = New System.Drawing.Point(10, 257)
        Me.btnUp2.Name = "btnUp2"
        Me.btnUp2.Size = New System.Drawing.Size(40, 35)
        Me.btnUp2.TabIndex = 50
        Me.btnUp2.UseVisualStyleBackColor = True
        '
        'btnAddKnownProperty
        '
        Me.btnAddKnownProperty.Image = My.Resources.Resources.Add_16x16
        Me.btnAddKnownProperty.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddKnownProperty.Location = New System.Drawing.Point(161, 304)
        Me.btnAddKnownProperty.Name = "btnAddKnownProperty"
        Me.btnAddKnownProperty.Size = New System.Drawing.Size(28, 23)
        Me.btnAddKnownProperty.TabIndex = 49
        Me.btnAddKnownProperty.Text = "  "
        Me.btnAddKnownProperty.UseVisualStyleBackColor = True
        '
        'cboKnownProperty
        '
        Me.cboKnownProperty.FormattingEnabled = True
        Me.cboKnownProperty.Location = New System.Drawing.Point(9, 304)
        Me.cboKnownProperty.Name = "cboKnownProperty"
        Me.cboKnownProperty.Size = New System.Drawing.Size(146, 23)
        Me.cboKnownProperty.TabIndex = 48
        '
        'lstPropertyList
        '
        Me.lstPropertyList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstPropertyList.FormattingEnabled = True
        Me.lstPropertyList.ItemHeight = 15
        Me.lstPropertyList.Location = New System.Drawing.Point(9, 22)
        Me.lstPropertyList.Name = "lstPropertyList"
        Me.lstPropertyList.Size = New System.Drawing.Size(180, 227)
        Me.lstPropertyList.TabIndex = 15
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PropertyGrid1.Location = New System.Drawing.Point(195, 22)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.PropertyGrid1.Size = New System.Drawing.Size(339, 374)
        Me.PropertyGrid1.TabIndex = 16
        Me.PropertyGrid1.ToolbarVisible = False
        '
        'btnAdd
        '
        Me.btnAdd.Image = My.Resources.Resources.Add_16x16
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.Location = New System.Drawing.Point(9, 332)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(180, 29)
        Me.btnAdd.TabIndex = 43
        Me.btnAdd.Text = "      Add Custom Property"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(9, 367)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(180, 29)
        Me.btnDelete.TabIndex = 44
        Me.btnDelete.Text = "      Delete Property"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'txtListName
        '
        Me.txtListName.Location = New System.Drawing.Point(140, 20)
        Me.txtListName.Name = "txtListName"
        Me.txtListName.Size = New System.Drawing.Size(409, 23)
        Me.txtListName.TabIndex = 46
        Me.txtListName.Text = "Default"
        Me.txtListName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 15)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Property List Name:"
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(65, 462)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(50, 35)
        Me.btnOpen.TabIndex = 42
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(9, 462)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(50, 35)
        Me.btnSave.TabIndex = 41
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(421, 518)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(152, 35)
        Me.btnClose.TabIndex = 14
        Me.btnClose.Text = "Apply"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'AJEBfrmPointPropertyList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(581, 557)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.dgvPropertyList)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmPointPropertyList"
        Me.Text = "Point Property List"
        CType(Me.dgvPropertyList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvPropertyList As DataGridView
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnOpen As Button
    Private WithEvents btnSave As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewComboBoxColumn
    Friend WithEvents Column5 As DataGridViewCheckBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewComboBoxColumn
    Friend WithEvents txtListName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents lstPropertyList As ListBox
    Friend WithEvents PropertyGrid1 As PropertyGrid
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cboKnownProperty As ComboBox
    Friend WithEvents btnAddKnownProperty As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents btnDown2 As Button
    Friend WithEvents btnUp2 As Button
End Class
