<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmBRepLayerSelection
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
        Me.dgvBRepLayers = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.btnSelectedON = New System.Windows.Forms.Button()
        Me.btnSelectedOFF = New System.Windows.Forms.Button()
        CType(Me.dgvBRepLayers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvBRepLayers
        '
        Me.dgvBRepLayers.AllowUserToAddRows = False
        Me.dgvBRepLayers.AllowUserToDeleteRows = False
        Me.dgvBRepLayers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvBRepLayers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBRepLayers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column5, Me.Column2, Me.Column3, Me.Column4})
        Me.dgvBRepLayers.Location = New System.Drawing.Point(12, 12)
        Me.dgvBRepLayers.Name = "dgvBRepLayers"
        Me.dgvBRepLayers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBRepLayers.Size = New System.Drawing.Size(708, 359)
        Me.dgvBRepLayers.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.HeaderText = "Display"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 75
        '
        'Column5
        '
        Me.Column5.HeaderText = "String"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 200
        '
        'Column2
        '
        Me.Column2.HeaderText = "Section"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.HeaderText = "Layer"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 75
        '
        'Column4
        '
        Me.Column4.HeaderText = "Material"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 200
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnUpdate.Image = My.Resources.Resources.Update_Small
        Me.btnUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpdate.Location = New System.Drawing.Point(12, 413)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(708, 42)
        Me.btnUpdate.TabIndex = 2
        Me.btnUpdate.Text = "Update Display"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnSelectedON
        '
        Me.btnSelectedON.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSelectedON.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectedON.Location = New System.Drawing.Point(12, 377)
        Me.btnSelectedON.Name = "btnSelectedON"
        Me.btnSelectedON.Size = New System.Drawing.Size(137, 24)
        Me.btnSelectedON.TabIndex = 3
        Me.btnSelectedON.Text = "Selected ON"
        Me.btnSelectedON.UseVisualStyleBackColor = True
        '
        'btnSelectedOFF
        '
        Me.btnSelectedOFF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSelectedOFF.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectedOFF.Location = New System.Drawing.Point(155, 377)
        Me.btnSelectedOFF.Name = "btnSelectedOFF"
        Me.btnSelectedOFF.Size = New System.Drawing.Size(137, 24)
        Me.btnSelectedOFF.TabIndex = 4
        Me.btnSelectedOFF.Text = "Selected OFF"
        Me.btnSelectedOFF.UseVisualStyleBackColor = True
        '
        'AJEBfrmBRepLayerSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(727, 461)
        Me.Controls.Add(Me.btnSelectedOFF)
        Me.Controls.Add(Me.btnSelectedON)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.dgvBRepLayers)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmBRepLayerSelection"
        Me.Text = "BRep Layers"
        CType(Me.dgvBRepLayers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvBRepLayers As DataGridView
    Friend WithEvents btnUpdate As Button
    Friend WithEvents Column1 As DataGridViewCheckBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents btnSelectedON As Button
    Friend WithEvents btnSelectedOFF As Button
End Class
