<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmPGTableManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmPGTableManager))
        GroupBox1 = New GroupBox()
        btnUpdateAllTables = New Button()
        grpDetails = New GroupBox()
        btnOpenCodesList = New Button()
        btnSaveCodesList = New Button()
        btnOpenPGs = New Button()
        btnEditTableStyles = New Button()
        btnSetPosition = New Button()
        btnUpdate = New Button()
        GroupBox3 = New GroupBox()
        dgvCols = New DataGridView()
        Column3 = New DataGridViewCheckBoxColumn()
        Column1 = New DataGridViewTextBoxColumn()
        Column2 = New DataGridViewTextBoxColumn()
        cboDescFormat = New ComboBox()
        Label6 = New Label()
        cboStringSet = New ComboBox()
        Label5 = New Label()
        cboCodeSet = New ComboBox()
        Label4 = New Label()
        cboPointGroup = New ComboBox()
        Label3 = New Label()
        txtHeadingName = New TextBox()
        Label2 = New Label()
        cboTableStyle = New ComboBox()
        Label1 = New Label()
        btnDelete = New Button()
        btnAddNew = New Button()
        lstTables = New ListBox()
        btnClose = New Button()
        OpenFileDialog1 = New OpenFileDialog()
        SaveFileDialog1 = New SaveFileDialog()
        GroupBox1.SuspendLayout()
        grpDetails.SuspendLayout()
        GroupBox3.SuspendLayout()
        CType(dgvCols, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(btnUpdateAllTables)
        GroupBox1.Controls.Add(grpDetails)
        GroupBox1.Controls.Add(btnDelete)
        GroupBox1.Controls.Add(btnAddNew)
        GroupBox1.Controls.Add(lstTables)
        GroupBox1.Location = New Point(10, 4)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(752, 530)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' btnUpdateAllTables
        ' 
        btnUpdateAllTables.Image = My.Resources.Resources.Update_Small
        btnUpdateAllTables.ImageAlign = ContentAlignment.MiddleLeft
        btnUpdateAllTables.Location = New Point(11, 494)
        btnUpdateAllTables.Name = "btnUpdateAllTables"
        btnUpdateAllTables.Size = New Size(232, 23)
        btnUpdateAllTables.TabIndex = 21
        btnUpdateAllTables.Text = "Update All Tables"
        btnUpdateAllTables.UseVisualStyleBackColor = True
        ' 
        ' grpDetails
        ' 
        grpDetails.Controls.Add(btnOpenCodesList)
        grpDetails.Controls.Add(btnSaveCodesList)
        grpDetails.Controls.Add(btnOpenPGs)
        grpDetails.Controls.Add(btnEditTableStyles)
        grpDetails.Controls.Add(btnSetPosition)
        grpDetails.Controls.Add(btnUpdate)
        grpDetails.Controls.Add(GroupBox3)
        grpDetails.Controls.Add(cboDescFormat)
        grpDetails.Controls.Add(Label6)
        grpDetails.Controls.Add(cboStringSet)
        grpDetails.Controls.Add(Label5)
        grpDetails.Controls.Add(cboCodeSet)
        grpDetails.Controls.Add(Label4)
        grpDetails.Controls.Add(cboPointGroup)
        grpDetails.Controls.Add(Label3)
        grpDetails.Controls.Add(txtHeadingName)
        grpDetails.Controls.Add(Label2)
        grpDetails.Controls.Add(cboTableStyle)
        grpDetails.Controls.Add(Label1)
        grpDetails.Enabled = False
        grpDetails.Location = New Point(249, 18)
        grpDetails.Name = "grpDetails"
        grpDetails.Size = New Size(488, 503)
        grpDetails.TabIndex = 20
        grpDetails.TabStop = False
        grpDetails.Text = "Details"
        ' 
        ' btnOpenCodesList
        ' 
        btnOpenCodesList.Image = CType(resources.GetObject("btnOpenCodesList.Image"), Image)
        btnOpenCodesList.Location = New Point(438, 455)
        btnOpenCodesList.Name = "btnOpenCodesList"
        btnOpenCodesList.Size = New Size(39, 42)
        btnOpenCodesList.TabIndex = 62
        btnOpenCodesList.UseVisualStyleBackColor = True
        ' 
        ' btnSaveCodesList
        ' 
        btnSaveCodesList.Image = CType(resources.GetObject("btnSaveCodesList.Image"), Image)
        btnSaveCodesList.Location = New Point(397, 455)
        btnSaveCodesList.Name = "btnSaveCodesList"
        btnSaveCodesList.Size = New Size(39, 42)
        btnSaveCodesList.TabIndex = 61
        btnSaveCodesList.UseVisualStyleBackColor = True
        ' 
        ' btnOpenPGs
        ' 
        btnOpenPGs.Image = My.Resources.Resources.Edit_16x16
        btnOpenPGs.Location = New Point(445, 54)
        btnOpenPGs.Name = "btnOpenPGs"
        btnOpenPGs.Size = New Size(24, 25)
        btnOpenPGs.TabIndex = 60
        btnOpenPGs.UseVisualStyleBackColor = True
        ' 
        ' btnEditTableStyles
        ' 
        btnEditTableStyles.Image = My.Resources.Resources.Edit_16x16
        btnEditTableStyles.Location = New Point(445, 81)
        btnEditTableStyles.Name = "btnEditTableStyles"
        btnEditTableStyles.Size = New Size(24, 25)
        btnEditTableStyles.TabIndex = 59
        btnEditTableStyles.UseVisualStyleBackColor = True
        ' 
        ' btnSetPosition
        ' 
        btnSetPosition.ImageAlign = ContentAlignment.MiddleLeft
        btnSetPosition.Location = New Point(217, 456)
        btnSetPosition.Name = "btnSetPosition"
        btnSetPosition.Size = New Size(125, 41)
        btnSetPosition.TabIndex = 20
        btnSetPosition.Text = "Move Table"
        btnSetPosition.UseVisualStyleBackColor = True
        ' 
        ' btnUpdate
        ' 
        btnUpdate.Image = My.Resources.Resources.Update_Small
        btnUpdate.ImageAlign = ContentAlignment.MiddleLeft
        btnUpdate.Location = New Point(21, 456)
        btnUpdate.Name = "btnUpdate"
        btnUpdate.Size = New Size(190, 41)
        btnUpdate.TabIndex = 19
        btnUpdate.Text = "Create/Update Table"
        btnUpdate.UseVisualStyleBackColor = True
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(dgvCols)
        GroupBox3.Location = New Point(18, 199)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(458, 253)
        GroupBox3.TabIndex = 12
        GroupBox3.TabStop = False
        ' 
        ' dgvCols
        ' 
        dgvCols.AllowUserToAddRows = False
        dgvCols.AllowUserToDeleteRows = False
        dgvCols.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvCols.Columns.AddRange(New DataGridViewColumn() {Column3, Column1, Column2})
        dgvCols.Dock = DockStyle.Fill
        dgvCols.Location = New Point(3, 19)
        dgvCols.Name = "dgvCols"
        dgvCols.RowHeadersVisible = False
        dgvCols.Size = New Size(452, 231)
        dgvCols.TabIndex = 0
        ' 
        ' Column3
        ' 
        Column3.HeaderText = "Display"
        Column3.Name = "Column3"
        Column3.Width = 60
        ' 
        ' Column1
        ' 
        Column1.HeaderText = "Code"
        Column1.Name = "Column1"
        Column1.ReadOnly = True
        Column1.Width = 150
        ' 
        ' Column2
        ' 
        Column2.HeaderText = "Description"
        Column2.Name = "Column2"
        Column2.Width = 220
        ' 
        ' cboDescFormat
        ' 
        cboDescFormat.DropDownStyle = ComboBoxStyle.DropDownList
        cboDescFormat.FormattingEnabled = True
        cboDescFormat.Location = New Point(125, 170)
        cboDescFormat.Name = "cboDescFormat"
        cboDescFormat.Size = New Size(348, 23)
        cboDescFormat.TabIndex = 11
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(15, 173)
        Label6.Name = "Label6"
        Label6.Size = New Size(79, 15)
        Label6.TabIndex = 10
        Label6.Text = "Desc. Format:"
        ' 
        ' cboStringSet
        ' 
        cboStringSet.DropDownStyle = ComboBoxStyle.DropDownList
        cboStringSet.FormattingEnabled = True
        cboStringSet.Location = New Point(125, 141)
        cboStringSet.Name = "cboStringSet"
        cboStringSet.Size = New Size(348, 23)
        cboStringSet.TabIndex = 9
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(15, 144)
        Label5.Name = "Label5"
        Label5.Size = New Size(60, 15)
        Label5.TabIndex = 8
        Label5.Text = "String Set:"
        ' 
        ' cboCodeSet
        ' 
        cboCodeSet.DropDownStyle = ComboBoxStyle.DropDownList
        cboCodeSet.FormattingEnabled = True
        cboCodeSet.Location = New Point(125, 112)
        cboCodeSet.Name = "cboCodeSet"
        cboCodeSet.Size = New Size(348, 23)
        cboCodeSet.TabIndex = 7
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(15, 115)
        Label4.Name = "Label4"
        Label4.Size = New Size(57, 15)
        Label4.TabIndex = 6
        Label4.Text = "Code Set:"
        ' 
        ' cboPointGroup
        ' 
        cboPointGroup.DropDownStyle = ComboBoxStyle.DropDownList
        cboPointGroup.FormattingEnabled = True
        cboPointGroup.Location = New Point(125, 54)
        cboPointGroup.Name = "cboPointGroup"
        cboPointGroup.Size = New Size(318, 23)
        cboPointGroup.TabIndex = 5
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(15, 57)
        Label3.Name = "Label3"
        Label3.Size = New Size(74, 15)
        Label3.TabIndex = 4
        Label3.Text = "Point Group:"
        ' 
        ' txtHeadingName
        ' 
        txtHeadingName.Location = New Point(125, 25)
        txtHeadingName.Name = "txtHeadingName"
        txtHeadingName.Size = New Size(348, 23)
        txtHeadingName.TabIndex = 3
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(15, 28)
        Label2.Name = "Label2"
        Label2.Size = New Size(90, 15)
        Label2.TabIndex = 2
        Label2.Text = "Heading Name:"
        ' 
        ' cboTableStyle
        ' 
        cboTableStyle.DropDownStyle = ComboBoxStyle.DropDownList
        cboTableStyle.FormattingEnabled = True
        cboTableStyle.Location = New Point(125, 83)
        cboTableStyle.Name = "cboTableStyle"
        cboTableStyle.Size = New Size(318, 23)
        cboTableStyle.TabIndex = 1
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(15, 86)
        Label1.Name = "Label1"
        Label1.Size = New Size(35, 15)
        Label1.TabIndex = 0
        Label1.Text = "Style:"
        ' 
        ' btnDelete
        ' 
        btnDelete.Image = My.Resources.Resources.VGEDoNotUpdate
        btnDelete.ImageAlign = ContentAlignment.MiddleLeft
        btnDelete.Location = New Point(11, 468)
        btnDelete.Name = "btnDelete"
        btnDelete.Size = New Size(232, 23)
        btnDelete.TabIndex = 19
        btnDelete.Text = "Delete Table"
        btnDelete.UseVisualStyleBackColor = True
        ' 
        ' btnAddNew
        ' 
        btnAddNew.Image = My.Resources.Resources.Add_16x16
        btnAddNew.ImageAlign = ContentAlignment.MiddleLeft
        btnAddNew.Location = New Point(11, 442)
        btnAddNew.Name = "btnAddNew"
        btnAddNew.Size = New Size(232, 23)
        btnAddNew.TabIndex = 18
        btnAddNew.Text = " Add Table"
        btnAddNew.UseVisualStyleBackColor = True
        ' 
        ' lstTables
        ' 
        lstTables.BorderStyle = BorderStyle.FixedSingle
        lstTables.FormattingEnabled = True
        lstTables.ItemHeight = 15
        lstTables.Location = New Point(11, 23)
        lstTables.Name = "lstTables"
        lstTables.Size = New Size(232, 407)
        lstTables.TabIndex = 0
        ' 
        ' btnClose
        ' 
        btnClose.Location = New Point(637, 540)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(125, 35)
        btnClose.TabIndex = 20
        btnClose.Text = "Close"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' OpenFileDialog1
        ' 
        OpenFileDialog1.FileName = "OpenFileDialog1"
        ' 
        ' AJEBfrmPGTableManager
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(768, 581)
        Controls.Add(btnClose)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmPGTableManager"
        Text = "Table Manager"
        GroupBox1.ResumeLayout(False)
        grpDetails.ResumeLayout(False)
        grpDetails.PerformLayout()
        GroupBox3.ResumeLayout(False)
        CType(dgvCols, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstTables As System.Windows.Forms.ListBox
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents grpDetails As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents cboTableStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents cboDescFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboStringSet As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboCodeSet As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboPointGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtHeadingName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvCols As System.Windows.Forms.DataGridView
    Friend WithEvents btnSetPosition As System.Windows.Forms.Button
    Friend WithEvents btnUpdateAllTables As System.Windows.Forms.Button
    Friend WithEvents btnOpenPGs As System.Windows.Forms.Button
    Friend WithEvents btnEditTableStyles As System.Windows.Forms.Button
    Friend WithEvents btnOpenCodesList As System.Windows.Forms.Button
    Friend WithEvents btnSaveCodesList As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
End Class
