<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmSubgradeSectionStyle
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(AJEBfrmSubgradeSectionStyle))
        GroupBox1 = New GroupBox()
        btnDeleteStyle = New Button()
        btnAddStyle = New Button()
        grpStyle = New GroupBox()
        Label2 = New Label()
        chkAddTopBreaklinesForDisconnected = New CheckBox()
        btnAddDef = New Button()
        chkOnlyProcessListed = New CheckBox()
        btnAddFromModel = New Button()
        btnAddSection = New Button()
        chkCheckSectionIntersects = New CheckBox()
        dgvSectionStyles = New DataGridView()
        DataGridViewTextBoxColumn1 = New DataGridViewTextBoxColumn()
        DataGridViewTextBoxColumn2 = New DataGridViewTextBoxColumn()
        Column1 = New DataGridViewTextBoxColumn()
        DataGridViewComboBoxColumn1 = New DataGridViewComboBoxColumn()
        DataGridViewComboBoxColumn2 = New DataGridViewComboBoxColumn()
        Column2 = New DataGridViewComboBoxColumn()
        Column3 = New DataGridViewCheckBoxColumn()
        Column5 = New DataGridViewComboBoxColumn()
        Column9 = New DataGridViewComboBoxColumn()
        Column6 = New DataGridViewTextBoxColumn()
        Column4 = New DataGridViewCheckBoxColumn()
        Column8 = New DataGridViewCheckBoxColumn()
        Column7 = New DataGridViewCheckBoxColumn()
        chkIncludeBottomLayerOnly = New CheckBox()
        cboSubgradeSectionStyle = New ComboBox()
        Label1 = New Label()
        btnSave = New Button()
        GroupBox1.SuspendLayout()
        grpStyle.SuspendLayout()
        CType(dgvSectionStyles, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(btnDeleteStyle)
        GroupBox1.Controls.Add(btnAddStyle)
        GroupBox1.Controls.Add(grpStyle)
        GroupBox1.Controls.Add(cboSubgradeSectionStyle)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Location = New Point(12, 4)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(1276, 512)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' btnDeleteStyle
        ' 
        btnDeleteStyle.Image = My.Resources.Resources.Delete_16x16__1_
        btnDeleteStyle.Location = New Point(352, 16)
        btnDeleteStyle.Name = "btnDeleteStyle"
        btnDeleteStyle.Size = New Size(25, 23)
        btnDeleteStyle.TabIndex = 20
        btnDeleteStyle.UseVisualStyleBackColor = True
        ' 
        ' btnAddStyle
        ' 
        btnAddStyle.Image = My.Resources.Resources.Add_16x16
        btnAddStyle.Location = New Point(329, 16)
        btnAddStyle.Name = "btnAddStyle"
        btnAddStyle.Size = New Size(25, 23)
        btnAddStyle.TabIndex = 19
        btnAddStyle.UseVisualStyleBackColor = True
        ' 
        ' grpStyle
        ' 
        grpStyle.Controls.Add(Label2)
        grpStyle.Controls.Add(chkAddTopBreaklinesForDisconnected)
        grpStyle.Controls.Add(btnAddDef)
        grpStyle.Controls.Add(chkOnlyProcessListed)
        grpStyle.Controls.Add(btnAddFromModel)
        grpStyle.Controls.Add(btnAddSection)
        grpStyle.Controls.Add(chkCheckSectionIntersects)
        grpStyle.Controls.Add(dgvSectionStyles)
        grpStyle.Controls.Add(chkIncludeBottomLayerOnly)
        grpStyle.Enabled = False
        grpStyle.Location = New Point(11, 46)
        grpStyle.Name = "grpStyle"
        grpStyle.Size = New Size(1254, 456)
        grpStyle.TabIndex = 2
        grpStyle.TabStop = False
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Font = New Drawing.Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        Label2.Location = New Point(427, 421)
        Label2.Name = "Label2"
        Label2.Size = New Size(294, 15)
        Label2.TabIndex = 23
        Label2.Text = "Note: Use 'Delete' on keyboard to remove selected rows"
        ' 
        ' chkAddTopBreaklinesForDisconnected
        ' 
        chkAddTopBreaklinesForDisconnected.AutoSize = True
        chkAddTopBreaklinesForDisconnected.Checked = True
        chkAddTopBreaklinesForDisconnected.CheckState = CheckState.Checked
        chkAddTopBreaklinesForDisconnected.Location = New Point(690, 19)
        chkAddTopBreaklinesForDisconnected.Name = "chkAddTopBreaklinesForDisconnected"
        chkAddTopBreaklinesForDisconnected.Size = New Size(263, 19)
        chkAddTopBreaklinesForDisconnected.TabIndex = 22
        chkAddTopBreaklinesForDisconnected.Text = "Add top breaklines for disconnected sections"
        chkAddTopBreaklinesForDisconnected.UseVisualStyleBackColor = True
        ' 
        ' btnAddDef
        ' 
        btnAddDef.Font = New Drawing.Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        btnAddDef.Image = My.Resources.Resources.Add_16x16
        btnAddDef.ImageAlign = ContentAlignment.MiddleLeft
        btnAddDef.Location = New Point(290, 407)
        btnAddDef.Name = "btnAddDef"
        btnAddDef.Size = New Size(131, 43)
        btnAddDef.TabIndex = 21
        btnAddDef.Text = "Add Default"
        btnAddDef.UseVisualStyleBackColor = True
        ' 
        ' chkOnlyProcessListed
        ' 
        chkOnlyProcessListed.AutoSize = True
        chkOnlyProcessListed.Location = New Point(236, 19)
        chkOnlyProcessListed.Name = "chkOnlyProcessListed"
        chkOnlyProcessListed.Size = New Size(182, 19)
        chkOnlyProcessListed.TabIndex = 20
        chkOnlyProcessListed.Text = "Only process listed code pairs"
        chkOnlyProcessListed.UseVisualStyleBackColor = True
        ' 
        ' btnAddFromModel
        ' 
        btnAddFromModel.Image = My.Resources.Resources.Add_16x16
        btnAddFromModel.ImageAlign = ContentAlignment.MiddleLeft
        btnAddFromModel.Location = New Point(143, 407)
        btnAddFromModel.Name = "btnAddFromModel"
        btnAddFromModel.Size = New Size(141, 43)
        btnAddFromModel.TabIndex = 19
        btnAddFromModel.Text = "Add From Model"
        btnAddFromModel.UseVisualStyleBackColor = True
        ' 
        ' btnAddSection
        ' 
        btnAddSection.Font = New Drawing.Font("Segoe UI Semibold", 9F)
        btnAddSection.Image = My.Resources.Resources.Add_16x16
        btnAddSection.ImageAlign = ContentAlignment.MiddleLeft
        btnAddSection.Location = New Point(6, 407)
        btnAddSection.Name = "btnAddSection"
        btnAddSection.Size = New Size(131, 43)
        btnAddSection.TabIndex = 18
        btnAddSection.Text = "Add Section"
        btnAddSection.UseVisualStyleBackColor = True
        ' 
        ' chkCheckSectionIntersects
        ' 
        chkCheckSectionIntersects.AutoSize = True
        chkCheckSectionIntersects.Location = New Point(424, 19)
        chkCheckSectionIntersects.Name = "chkCheckSectionIntersects"
        chkCheckSectionIntersects.Size = New Size(260, 19)
        chkCheckSectionIntersects.TabIndex = 4
        chkCheckSectionIntersects.Text = "Check Section Intersects (on surface resolve)"
        chkCheckSectionIntersects.UseVisualStyleBackColor = True
        ' 
        ' dgvSectionStyles
        ' 
        dgvSectionStyles.AllowDrop = True
        dgvSectionStyles.AllowUserToAddRows = False
        dgvSectionStyles.AllowUserToResizeRows = False
        dgvSectionStyles.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvSectionStyles.Columns.AddRange(New DataGridViewColumn() {DataGridViewTextBoxColumn1, DataGridViewTextBoxColumn2, Column1, DataGridViewComboBoxColumn1, DataGridViewComboBoxColumn2, Column2, Column3, Column5, Column9, Column6, Column4, Column8, Column7})
        dgvSectionStyles.Location = New Point(6, 47)
        dgvSectionStyles.Name = "dgvSectionStyles"
        dgvSectionStyles.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvSectionStyles.ShowCellErrors = False
        dgvSectionStyles.ShowRowErrors = False
        dgvSectionStyles.Size = New Size(1235, 354)
        dgvSectionStyles.TabIndex = 16
        ' 
        ' DataGridViewTextBoxColumn1
        ' 
        DataGridViewTextBoxColumn1.HeaderText = "Code 1"
        DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        DataGridViewTextBoxColumn1.Width = 50
        ' 
        ' DataGridViewTextBoxColumn2
        ' 
        DataGridViewTextBoxColumn2.HeaderText = "Code 2"
        DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        DataGridViewTextBoxColumn2.Width = 50
        ' 
        ' Column1
        ' 
        Column1.HeaderText = "Layer Index"
        Column1.Name = "Column1"
        Column1.SortMode = DataGridViewColumnSortMode.NotSortable
        Column1.Width = 50
        ' 
        ' DataGridViewComboBoxColumn1
        ' 
        DataGridViewComboBoxColumn1.HeaderText = "Included Style"
        DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        DataGridViewComboBoxColumn1.Width = 200
        ' 
        ' DataGridViewComboBoxColumn2
        ' 
        DataGridViewComboBoxColumn2.HeaderText = "Omitted Style"
        DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        DataGridViewComboBoxColumn2.Width = 200
        ' 
        ' Column2
        ' 
        Column2.HeaderText = "Layer (CAD)"
        Column2.Name = "Column2"
        Column2.Width = 150
        ' 
        ' Column3
        ' 
        Column3.HeaderText = "Surface Resolve"
        Column3.Name = "Column3"
        Column3.Width = 50
        ' 
        ' Column5
        ' 
        Column5.HeaderText = "Surface"
        Column5.Name = "Column5"
        Column5.Width = 80
        ' 
        ' Column9
        ' 
        Column9.HeaderText = "Resolve Type"
        Column9.Name = "Column9"
        Column9.Width = 80
        ' 
        ' Column6
        ' 
        Column6.HeaderText = "Surface Slope"
        Column6.Name = "Column6"
        Column6.SortMode = DataGridViewColumnSortMode.NotSortable
        Column6.Width = 55
        ' 
        ' Column4
        ' 
        Column4.HeaderText = "Default Omit Bottom"
        Column4.Name = "Column4"
        Column4.Width = 70
        ' 
        ' Column8
        ' 
        Column8.HeaderText = "Default Omit Top"
        Column8.Name = "Column8"
        Column8.Width = 70
        ' 
        ' Column7
        ' 
        Column7.HeaderText = "Include Section Breakline"
        Column7.Name = "Column7"
        Column7.Width = 70
        ' 
        ' chkIncludeBottomLayerOnly
        ' 
        chkIncludeBottomLayerOnly.AutoSize = True
        chkIncludeBottomLayerOnly.Checked = True
        chkIncludeBottomLayerOnly.CheckState = CheckState.Checked
        chkIncludeBottomLayerOnly.Location = New Point(6, 19)
        chkIncludeBottomLayerOnly.Name = "chkIncludeBottomLayerOnly"
        chkIncludeBottomLayerOnly.Size = New Size(224, 19)
        chkIncludeBottomLayerOnly.TabIndex = 3
        chkIncludeBottomLayerOnly.Text = "Include Bottom Layer Only (first load)"
        chkIncludeBottomLayerOnly.UseVisualStyleBackColor = True
        ' 
        ' cboSubgradeSectionStyle
        ' 
        cboSubgradeSectionStyle.FormattingEnabled = True
        cboSubgradeSectionStyle.Location = New Point(59, 17)
        cboSubgradeSectionStyle.Name = "cboSubgradeSectionStyle"
        cboSubgradeSectionStyle.Size = New Size(264, 23)
        cboSubgradeSectionStyle.TabIndex = 1
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(8, 20)
        Label1.Name = "Label1"
        Label1.Size = New Size(35, 15)
        Label1.TabIndex = 0
        Label1.Text = "Style:"
        ' 
        ' btnSave
        ' 
        btnSave.Image = CType(resources.GetObject("btnSave.Image"), Drawing.Image)
        btnSave.ImageAlign = ContentAlignment.MiddleLeft
        btnSave.Location = New Point(1117, 522)
        btnSave.Name = "btnSave"
        btnSave.Size = New Size(171, 35)
        btnSave.TabIndex = 20
        btnSave.Text = "Save and Close"
        btnSave.UseVisualStyleBackColor = True
        ' 
        ' AJEBfrmSubgradeSectionStyle
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(1298, 561)
        Controls.Add(btnSave)
        Controls.Add(GroupBox1)
        Font = New Drawing.Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmSubgradeSectionStyle"
        Text = "Subgrade Section Styles"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        grpStyle.ResumeLayout(False)
        grpStyle.PerformLayout()
        CType(dgvSectionStyles, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents grpStyle As GroupBox
    Friend WithEvents cboSubgradeSectionStyle As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkCheckSectionIntersects As CheckBox
    Friend WithEvents chkIncludeBottomLayerOnly As CheckBox
    Friend WithEvents btnAddFromModel As Button
    Friend WithEvents btnAddSection As Button
    Friend WithEvents dgvSectionStyles As DataGridView
    Friend WithEvents btnSave As Button
    Friend WithEvents btnDeleteStyle As Button
    Friend WithEvents btnAddStyle As Button
    Friend WithEvents chkOnlyProcessListed As CheckBox
    Friend WithEvents btnAddDef As Button
    Friend WithEvents chkAddTopBreaklinesForDisconnected As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn1 As DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn2 As DataGridViewComboBoxColumn
    Friend WithEvents Column2 As DataGridViewComboBoxColumn
    Friend WithEvents Column3 As DataGridViewCheckBoxColumn
    Friend WithEvents Column5 As DataGridViewComboBoxColumn
    Friend WithEvents Column9 As DataGridViewComboBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewCheckBoxColumn
    Friend WithEvents Column8 As DataGridViewCheckBoxColumn
    Friend WithEvents Column7 As DataGridViewCheckBoxColumn
End Class
