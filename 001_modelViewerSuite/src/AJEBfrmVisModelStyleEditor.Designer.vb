<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisModelStyleEditor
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboModels = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkDontSort = New System.Windows.Forms.CheckBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboMaterialGroupList = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.dgvCodeSetup = New System.Windows.Forms.DataGridView()
        Me.Col1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col5 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkAddStringPrefix = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboModelStyle = New System.Windows.Forms.ComboBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvCodeSetup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(782, 897)
        Me.Button5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(225, 52)
        Me.Button5.TabIndex = 6
        Me.Button5.Text = "Close"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(18, 897)
        Me.Button6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(225, 52)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "OK"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.cboModels)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Location = New System.Drawing.Point(18, 48)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(988, 98)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.Image = Global.modelViewerSuite.My.Resources.Resources.Add_16x16
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(542, 33)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(206, 38)
        Me.Button3.TabIndex = 15
        Me.Button3.Text = "Append Codes"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 38)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 25)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Model:"
        '
        'cboModels
        '
        Me.cboModels.FormattingEnabled = True
        Me.cboModels.Location = New System.Drawing.Point(120, 33)
        Me.cboModels.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboModels.Name = "cboModels"
        Me.cboModels.Size = New System.Drawing.Size(410, 33)
        Me.cboModels.TabIndex = 9
        '
        'Button1
        '
        Me.Button1.Image = Global.modelViewerSuite.My.Resources.Resources.VGEDoNotUpdate
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(812, 33)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(162, 38)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "   Clear Table"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkDontSort)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboMaterialGroupList)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.dgvCodeSetup)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 154)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(988, 660)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Code Setup"
        '
        'chkDontSort
        '
        Me.chkDontSort.AutoSize = True
        Me.chkDontSort.Location = New System.Drawing.Point(646, 542)
        Me.chkDontSort.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDontSort.Name = "chkDontSort"
        Me.chkDontSort.Size = New System.Drawing.Size(283, 29)
        Me.chkDontSort.TabIndex = 1
        Me.chkDontSort.Text = "Don't Sort Code Combinations"
        Me.chkDontSort.UseVisualStyleBackColor = True
        Me.chkDontSort.Visible = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(780, 603)
        Me.Button4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(194, 34)
        Me.Button4.TabIndex = 17
        Me.Button4.Text = "Override Unassigned"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 608)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 25)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Material Group:"
        '
        'cboMaterialGroupList
        '
        Me.cboMaterialGroupList.FormattingEnabled = True
        Me.cboMaterialGroupList.Location = New System.Drawing.Point(162, 603)
        Me.cboMaterialGroupList.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboMaterialGroupList.Name = "cboMaterialGroupList"
        Me.cboMaterialGroupList.Size = New System.Drawing.Size(409, 33)
        Me.cboMaterialGroupList.TabIndex = 15
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(582, 603)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(194, 34)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "Override Selected"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'dgvCodeSetup
        '
        Me.dgvCodeSetup.AllowUserToAddRows = False
        Me.dgvCodeSetup.AllowUserToResizeRows = False
        Me.dgvCodeSetup.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvCodeSetup.CausesValidation = False
        Me.dgvCodeSetup.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvCodeSetup.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCodeSetup.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col1, Me.Col2, Me.Col3, Me.Col5, Me.Column1})
        Me.dgvCodeSetup.Location = New System.Drawing.Point(15, 38)
        Me.dgvCodeSetup.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgvCodeSetup.Name = "dgvCodeSetup"
        Me.dgvCodeSetup.RowHeadersVisible = False
        Me.dgvCodeSetup.RowHeadersWidth = 62
        Me.dgvCodeSetup.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvCodeSetup.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCodeSetup.ShowCellErrors = False
        Me.dgvCodeSetup.ShowCellToolTips = False
        Me.dgvCodeSetup.ShowRowErrors = False
        Me.dgvCodeSetup.Size = New System.Drawing.Size(958, 550)
        Me.dgvCodeSetup.TabIndex = 7
        '
        'Col1
        '
        Me.Col1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Col1.HeaderText = "Code 1"
        Me.Col1.MinimumWidth = 8
        Me.Col1.Name = "Col1"
        Me.Col1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Col1.Width = 80
        '
        'Col2
        '
        Me.Col2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Col2.HeaderText = "Code 2"
        Me.Col2.MinimumWidth = 8
        Me.Col2.Name = "Col2"
        Me.Col2.Width = 80
        '
        'Col3
        '
        Me.Col3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Col3.HeaderText = "Code 3"
        Me.Col3.MinimumWidth = 8
        Me.Col3.Name = "Col3"
        Me.Col3.Width = 80
        '
        'Col5
        '
        Me.Col5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Col5.HeaderText = "Material Group"
        Me.Col5.MinimumWidth = 8
        Me.Col5.Name = "Col5"
        Me.Col5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Col5.Width = 220
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column1.HeaderText = "Material"
        Me.Column1.MinimumWidth = 8
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.Width = 130
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.chkAddStringPrefix)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 814)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(988, 74)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(294, 32)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(577, 25)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Note: String and side details are appended to each code from the model"
        '
        'chkAddStringPrefix
        '
        Me.chkAddStringPrefix.AutoSize = True
        Me.chkAddStringPrefix.Location = New System.Drawing.Point(15, 30)
        Me.chkAddStringPrefix.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkAddStringPrefix.Name = "chkAddStringPrefix"
        Me.chkAddStringPrefix.Size = New System.Drawing.Size(260, 29)
        Me.chkAddStringPrefix.TabIndex = 0
        Me.chkAddStringPrefix.Text = "Flexible material assignment"
        Me.chkAddStringPrefix.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 18)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 25)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Design Style:"
        '
        'cboModelStyle
        '
        Me.cboModelStyle.FormattingEnabled = True
        Me.cboModelStyle.Location = New System.Drawing.Point(138, 14)
        Me.cboModelStyle.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboModelStyle.Name = "cboModelStyle"
        Me.cboModelStyle.Size = New System.Drawing.Size(790, 33)
        Me.cboModelStyle.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(128, 128)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnDelete
        '
        Me.btnDelete.Image = Global.modelViewerSuite.My.Resources.Resources.VGEDoNotUpdate
        Me.btnDelete.Location = New System.Drawing.Point(974, 14)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(38, 34)
        Me.btnDelete.TabIndex = 12
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.Image = Global.modelViewerSuite.My.Resources.Resources.Add_16x16
        Me.btnAddNew.Location = New System.Drawing.Point(939, 14)
        Me.btnAddNew.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(38, 34)
        Me.btnAddNew.TabIndex = 11
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'AJEBfrmVisModelStyleEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1018, 958)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnAddNew)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboModelStyle)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisModelStyleEditor"
        Me.Text = "Design Style Editor"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvCodeSetup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboModelStyle As ComboBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Button6 As Button
    Friend WithEvents dgvCodeSetup As DataGridView
    Friend WithEvents Button5 As Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents Button1 As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboModels As ComboBox
    Friend WithEvents btnAddNew As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents cboMaterialGroupList As ComboBox
    Friend WithEvents Button4 As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents chkAddStringPrefix As CheckBox
    Friend WithEvents chkDontSort As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Col1 As DataGridViewTextBoxColumn
    Friend WithEvents Col2 As DataGridViewTextBoxColumn
    Friend WithEvents Col3 As DataGridViewTextBoxColumn
    Friend WithEvents Col5 As DataGridViewComboBoxColumn
    Friend WithEvents Column1 As DataGridViewImageColumn
End Class
