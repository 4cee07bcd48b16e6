<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmColourSchemes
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkAutomateWeighting = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnRemoveColour = New System.Windows.Forms.Button()
        Me.btnAddColour = New System.Windows.Forms.Button()
        Me.dgvColourSchemes = New System.Windows.Forms.DataGridView()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Colour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.cboName = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvColourSchemes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAutomateWeighting)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnMoveDown)
        Me.GroupBox1.Controls.Add(Me.btnMoveUp)
        Me.GroupBox1.Controls.Add(Me.btnRemoveColour)
        Me.GroupBox1.Controls.Add(Me.btnAddColour)
        Me.GroupBox1.Controls.Add(Me.dgvColourSchemes)
        Me.GroupBox1.Controls.Add(Me.btnRemove)
        Me.GroupBox1.Controls.Add(Me.btnAddNew)
        Me.GroupBox1.Controls.Add(Me.cboName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(490, 327)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'chkAutomateWeighting
        '
        Me.chkAutomateWeighting.AutoSize = True
        Me.chkAutomateWeighting.Checked = True
        Me.chkAutomateWeighting.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutomateWeighting.Location = New System.Drawing.Point(9, 298)
        Me.chkAutomateWeighting.Name = "chkAutomateWeighting"
        Me.chkAutomateWeighting.Size = New System.Drawing.Size(173, 19)
        Me.chkAutomateWeighting.TabIndex = 10
        Me.chkAutomateWeighting.Text = "Automate Range Weighting"
        Me.chkAutomateWeighting.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 232)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(222, 15)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Note: Click on colour cell to change colour"
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoveDown.Image = My.Resources.Resources.MoveDown32x32
        Me.btnMoveDown.Location = New System.Drawing.Point(417, 178)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(40, 40)
        Me.btnMoveDown.TabIndex = 8
        Me.btnMoveDown.UseVisualStyleBackColor = True
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoveUp.Image = My.Resources.Resources.MoveUp32x32
        Me.btnMoveUp.Location = New System.Drawing.Point(417, 142)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(40, 40)
        Me.btnMoveUp.TabIndex = 7
        Me.btnMoveUp.UseVisualStyleBackColor = True
        '
        'btnRemoveColour
        '
        Me.btnRemoveColour.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnRemoveColour.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemoveColour.Location = New System.Drawing.Point(167, 257)
        Me.btnRemoveColour.Name = "btnRemoveColour"
        Me.btnRemoveColour.Size = New System.Drawing.Size(152, 30)
        Me.btnRemoveColour.TabIndex = 6
        Me.btnRemoveColour.Text = "Remove Colour"
        Me.btnRemoveColour.UseVisualStyleBackColor = True
        '
        'btnAddColour
        '
        Me.btnAddColour.Image = My.Resources.Resources.Add_16x16
        Me.btnAddColour.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddColour.Location = New System.Drawing.Point(9, 257)
        Me.btnAddColour.Name = "btnAddColour"
        Me.btnAddColour.Size = New System.Drawing.Size(152, 30)
        Me.btnAddColour.TabIndex = 5
        Me.btnAddColour.Text = "Add Colour"
        Me.btnAddColour.UseVisualStyleBackColor = True
        '
        'dgvColourSchemes
        '
        Me.dgvColourSchemes.AllowUserToAddRows = False
        Me.dgvColourSchemes.AllowUserToDeleteRows = False
        Me.dgvColourSchemes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvColourSchemes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.Colour})
        Me.dgvColourSchemes.Location = New System.Drawing.Point(9, 49)
        Me.dgvColourSchemes.MultiSelect = False
        Me.dgvColourSchemes.Name = "dgvColourSchemes"
        Me.dgvColourSchemes.Size = New System.Drawing.Size(402, 173)
        Me.dgvColourSchemes.TabIndex = 4
        '
        'colName
        '
        Me.colName.HeaderText = "Value"
        Me.colName.Name = "colName"
        '
        'Colour
        '
        Me.Colour.HeaderText = "Colour"
        Me.Colour.Name = "Colour"
        '
        'btnRemove
        '
        Me.btnRemove.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnRemove.Location = New System.Drawing.Point(449, 16)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(30, 23)
        Me.btnRemove.TabIndex = 3
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.Image = My.Resources.Resources.Add_16x16
        Me.btnAddNew.Location = New System.Drawing.Point(417, 16)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(30, 23)
        Me.btnAddNew.TabIndex = 2
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'cboName
        '
        Me.cboName.FormattingEnabled = True
        Me.cboName.Location = New System.Drawing.Point(54, 16)
        Me.cboName.Name = "cboName"
        Me.cboName.Size = New System.Drawing.Size(357, 23)
        Me.cboName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(404, 334)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 40)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(298, 334)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(100, 40)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'frmColourSchemes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(511, 386)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmColourSchemes"
        Me.Text = "Colour Schemes"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvColourSchemes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnRemove As Button
    Friend WithEvents btnAddNew As Button
    Friend WithEvents cboName As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents dgvColourSchemes As DataGridView
    Friend WithEvents btnMoveUp As Button
    Friend WithEvents btnRemoveColour As Button
    Friend WithEvents btnAddColour As Button
    Friend WithEvents btnMoveDown As Button
    Friend WithEvents colName As DataGridViewTextBoxColumn
    Friend WithEvents Colour As DataGridViewTextBoxColumn
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents Label2 As Label
    Friend WithEvents chkAutomateWeighting As CheckBox
End Class
