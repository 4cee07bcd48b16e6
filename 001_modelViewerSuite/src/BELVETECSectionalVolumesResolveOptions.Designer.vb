<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BELVETECSectionalVolumesResolveOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BELVETECSectionalVolumesResolveOptions))
        GroupBox1 = New GroupBox()
        btnOpen = New Button()
        btnSave = New Button()
        btnDelete = New Button()
        btnAdd = New Button()
        dgvExtensionAndResolveOptions = New DataGridView()
        btnApply = New Button()
        DataGridViewTextBoxColumn1 = New DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn2 = New DataGridViewTextBoxColumn()
        DataGridViewComboBoxColumn1 = New DataGridViewComboBoxColumn()
        DataGridViewComboBoxColumn2 = New DataGridViewComboBoxColumn()
        DataGridViewTextBoxColumn3 = New DataGridViewTextBoxColumn()
        DataGridViewCheckBoxColumn1 = New DataGridViewCheckBoxColumn()
        DataGridViewTextBoxColumn4 = New DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn5 = New DataGridViewTextBoxColumn()
        GroupBox1.SuspendLayout()
        CType(dgvExtensionAndResolveOptions, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        GroupBox1.Controls.Add(btnOpen)
        GroupBox1.Controls.Add(btnSave)
        GroupBox1.Controls.Add(btnDelete)
        GroupBox1.Controls.Add(btnAdd)
        GroupBox1.Controls.Add(dgvExtensionAndResolveOptions)
        GroupBox1.Location = New Point(9, 4)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(1021, 431)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' btnOpen
        ' 
        btnOpen.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnOpen.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnOpen.Image = CType(resources.GetObject("btnOpen.Image"), Image)
        btnOpen.ImageAlign = ContentAlignment.MiddleLeft
        btnOpen.Location = New Point(915, 385)
        btnOpen.Name = "btnOpen"
        btnOpen.Size = New Size(93, 32)
        btnOpen.TabIndex = 11
        btnOpen.Text = "Open"
        btnOpen.UseVisualStyleBackColor = True
        ' 
        ' btnSave
        ' 
        btnSave.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnSave.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnSave.Image = CType(resources.GetObject("btnSave.Image"), Image)
        btnSave.ImageAlign = ContentAlignment.MiddleLeft
        btnSave.Location = New Point(821, 386)
        btnSave.Name = "btnSave"
        btnSave.Size = New Size(93, 32)
        btnSave.TabIndex = 10
        btnSave.Text = "Save"
        btnSave.UseVisualStyleBackColor = True
        ' 
        ' btnDelete
        ' 
        btnDelete.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnDelete.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnDelete.Image = My.Resources.Resources.Delete_16x16
        btnDelete.ImageAlign = ContentAlignment.MiddleLeft
        btnDelete.Location = New Point(122, 385)
        btnDelete.Name = "btnDelete"
        btnDelete.Size = New Size(117, 32)
        btnDelete.TabIndex = 9
        btnDelete.Text = "Delete"
        btnDelete.UseVisualStyleBackColor = True
        ' 
        ' btnAdd
        ' 
        btnAdd.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnAdd.Font = New Font("Segoe UI Semibold", 9F)
        btnAdd.Image = My.Resources.Resources.Add_16x16
        btnAdd.ImageAlign = ContentAlignment.MiddleLeft
        btnAdd.Location = New Point(11, 386)
        btnAdd.Name = "btnAdd"
        btnAdd.Size = New Size(105, 32)
        btnAdd.TabIndex = 8
        btnAdd.Text = "Add"
        btnAdd.UseVisualStyleBackColor = True
        ' 
        ' dgvExtensionAndResolveOptions
        ' 
        dgvExtensionAndResolveOptions.AllowUserToAddRows = False
        dgvExtensionAndResolveOptions.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        dgvExtensionAndResolveOptions.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        dgvExtensionAndResolveOptions.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvExtensionAndResolveOptions.Columns.AddRange(New DataGridViewColumn() {DataGridViewTextBoxColumn1, DataGridViewTextBoxColumn2, DataGridViewComboBoxColumn1, DataGridViewComboBoxColumn2, DataGridViewTextBoxColumn3, DataGridViewCheckBoxColumn1, DataGridViewTextBoxColumn4, DataGridViewTextBoxColumn5})
        dgvExtensionAndResolveOptions.Location = New Point(11, 19)
        dgvExtensionAndResolveOptions.MultiSelect = False
        dgvExtensionAndResolveOptions.Name = "dgvExtensionAndResolveOptions"
        dgvExtensionAndResolveOptions.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvExtensionAndResolveOptions.Size = New Size(997, 360)
        dgvExtensionAndResolveOptions.TabIndex = 0
        ' 
        ' btnApply
        ' 
        btnApply.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnApply.Font = New Font("Segoe UI Semibold", 9F)
        btnApply.Location = New Point(892, 441)
        btnApply.Name = "btnApply"
        btnApply.Size = New Size(138, 32)
        btnApply.TabIndex = 7
        btnApply.Text = "Apply"
        btnApply.UseVisualStyleBackColor = True
        ' 
        ' DataGridViewTextBoxColumn1
        ' 
        DataGridViewTextBoxColumn1.FillWeight = 105.58376F
        DataGridViewTextBoxColumn1.HeaderText = "Start Chainage"
        DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        ' 
        ' DataGridViewTextBoxColumn2
        ' 
        DataGridViewTextBoxColumn2.FillWeight = 105.58376F
        DataGridViewTextBoxColumn2.HeaderText = "End Chainage"
        DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        ' 
        ' DataGridViewComboBoxColumn1
        ' 
        DataGridViewComboBoxColumn1.FillWeight = 105.58376F
        DataGridViewComboBoxColumn1.HeaderText = "Condition"
        DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        ' 
        ' DataGridViewComboBoxColumn2
        ' 
        DataGridViewComboBoxColumn2.FillWeight = 105.58376F
        DataGridViewComboBoxColumn2.HeaderText = "Side"
        DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        ' 
        ' DataGridViewTextBoxColumn3
        ' 
        DataGridViewTextBoxColumn3.FillWeight = 105.58376F
        DataGridViewTextBoxColumn3.HeaderText = "Resolve Slope (%)"
        DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        ' 
        ' DataGridViewCheckBoxColumn1
        ' 
        DataGridViewCheckBoxColumn1.FillWeight = 60.9137F
        DataGridViewCheckBoxColumn1.HeaderText = "Use Current Slope"
        DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        ' 
        ' DataGridViewTextBoxColumn4
        ' 
        DataGridViewTextBoxColumn4.FillWeight = 105.58376F
        DataGridViewTextBoxColumn4.HeaderText = "Extension Distance"
        DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        ' 
        ' DataGridViewTextBoxColumn5
        ' 
        DataGridViewTextBoxColumn5.FillWeight = 105.58376F
        DataGridViewTextBoxColumn5.HeaderText = "Extension Slope (%)"
        DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        ' 
        ' BELVETECSectionalVolumesResolveOptions
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(1036, 478)
        Controls.Add(btnApply)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Name = "BELVETECSectionalVolumesResolveOptions"
        Text = "Extension & Resolve Options"
        GroupBox1.ResumeLayout(False)
        CType(dgvExtensionAndResolveOptions, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents dgvExtensionAndResolveOptions As DataGridView
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents btnApply As Button
    Friend WithEvents btnOpen As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn1 As DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn2 As DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
End Class
