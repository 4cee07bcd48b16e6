<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmPointGroupObjectTable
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmPointGroupObjectTable))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.btnSetAs = New System.Windows.Forms.Button()
        Me.btnStringerSTBImport = New System.Windows.Forms.Button()
        Me.btnDeleteCodeEntry = New System.Windows.Forms.Button()
        Me.btnAddCodeEntry = New System.Windows.Forms.Button()
        Me.dgvCodeList = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpDetails.SuspendLayout()
        CType(Me.dgvCodeList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpDetails
        '
        Me.grpDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grpDetails.Controls.Add(Me.btnSetAs)
        Me.grpDetails.Controls.Add(Me.btnStringerSTBImport)
        Me.grpDetails.Controls.Add(Me.btnDeleteCodeEntry)
        Me.grpDetails.Controls.Add(Me.btnAddCodeEntry)
        Me.grpDetails.Controls.Add(Me.dgvCodeList)
        Me.grpDetails.Location = New System.Drawing.Point(12, 12)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(951, 335)
        Me.grpDetails.TabIndex = 15
        Me.grpDetails.TabStop = False
        '
        'btnSetAs
        '
        Me.btnSetAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSetAs.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSetAs.Location = New System.Drawing.Point(587, 300)
        Me.btnSetAs.Name = "btnSetAs"
        Me.btnSetAs.Size = New System.Drawing.Size(174, 23)
        Me.btnSetAs.TabIndex = 34
        Me.btnSetAs.Text = "Set Current Table As Default"
        Me.btnSetAs.UseVisualStyleBackColor = True
        '
        'btnStringerSTBImport
        '
        Me.btnStringerSTBImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStringerSTBImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStringerSTBImport.Location = New System.Drawing.Point(767, 300)
        Me.btnStringerSTBImport.Name = "btnStringerSTBImport"
        Me.btnStringerSTBImport.Size = New System.Drawing.Size(174, 23)
        Me.btnStringerSTBImport.TabIndex = 33
        Me.btnStringerSTBImport.Text = "Append From Code Set"
        Me.btnStringerSTBImport.UseVisualStyleBackColor = True
        '
        'btnDeleteCodeEntry
        '
        Me.btnDeleteCodeEntry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteCodeEntry.Image = CType(resources.GetObject("btnDeleteCodeEntry.Image"), System.Drawing.Image)
        Me.btnDeleteCodeEntry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteCodeEntry.Location = New System.Drawing.Point(119, 300)
        Me.btnDeleteCodeEntry.Name = "btnDeleteCodeEntry"
        Me.btnDeleteCodeEntry.Size = New System.Drawing.Size(117, 23)
        Me.btnDeleteCodeEntry.TabIndex = 29
        Me.btnDeleteCodeEntry.Text = "      Delete Code(s)"
        Me.btnDeleteCodeEntry.UseVisualStyleBackColor = True
        '
        'btnAddCodeEntry
        '
        Me.btnAddCodeEntry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddCodeEntry.Image = My.Resources.Resources.Add_16x16
        Me.btnAddCodeEntry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddCodeEntry.Location = New System.Drawing.Point(10, 300)
        Me.btnAddCodeEntry.Name = "btnAddCodeEntry"
        Me.btnAddCodeEntry.Size = New System.Drawing.Size(103, 23)
        Me.btnAddCodeEntry.TabIndex = 28
        Me.btnAddCodeEntry.Text = "      Add Code"
        Me.btnAddCodeEntry.UseVisualStyleBackColor = True
        '
        'dgvCodeList
        '
        Me.dgvCodeList.AllowUserToAddRows = False
        Me.dgvCodeList.AllowUserToDeleteRows = False
        Me.dgvCodeList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvCodeList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCodeList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column11, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10})
        Me.dgvCodeList.Location = New System.Drawing.Point(12, 22)
        Me.dgvCodeList.Name = "dgvCodeList"
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.dgvCodeList.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvCodeList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCodeList.Size = New System.Drawing.Size(929, 272)
        Me.dgvCodeList.TabIndex = 8
        '
        'Column1
        '
        Me.Column1.HeaderText = "Code"
        Me.Column1.Name = "Column1"
        '
        'Column11
        '
        Me.Column11.HeaderText = "Type"
        Me.Column11.Name = "Column11"
        Me.Column11.Width = 50
        '
        'Column2
        '
        Me.Column2.HeaderText = "3d Model"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 200
        '
        'Column3
        '
        Me.Column3.HeaderText = ""
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 40
        '
        'Column4
        '
        Me.Column4.HeaderText = "Scale X"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 40
        '
        'Column5
        '
        Me.Column5.HeaderText = "Scale Y"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 40
        '
        'Column6
        '
        Me.Column6.HeaderText = "Scale Z"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 40
        '
        'Column7
        '
        Me.Column7.HeaderText = "Cut-Out"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 200
        '
        'Column8
        '
        Me.Column8.HeaderText = ""
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 40
        '
        'Column9
        '
        Me.Column9.HeaderText = "Width"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 60
        '
        'Column10
        '
        Me.Column10.HeaderText = "Height"
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 60
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(854, 353)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(109, 35)
        Me.btnClose.TabIndex = 19
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 353)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(675, 36)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Note: Cogo Point Properties such as ""Type"", ""User Scale"", ""Width"", and ""Height"" will" &
    " be referenced when creating the object."
        '
        'AJEBfrmPointGroupObjectTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(974, 398)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpDetails)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "AJEBfrmPointGroupObjectTable"
        Me.Text = "Point Group Objects"
        Me.grpDetails.ResumeLayout(False)
        CType(Me.dgvCodeList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
    Friend WithEvents btnStringerSTBImport As System.Windows.Forms.Button
    Friend WithEvents btnDeleteCodeEntry As System.Windows.Forms.Button
    Friend WithEvents btnAddCodeEntry As System.Windows.Forms.Button
    Friend WithEvents dgvCodeList As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSetAs As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column11 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewButtonColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewButtonColumn
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents Column10 As DataGridViewTextBoxColumn
    Friend WithEvents Label1 As Label
End Class
