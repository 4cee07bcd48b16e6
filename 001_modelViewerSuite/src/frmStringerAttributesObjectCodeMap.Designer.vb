<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStringerAttributesObjectCodeMap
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
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStringerAttributesObjectCodeMap))
        grpTableDetails = New GroupBox()
        btnReadTablesFromCurrentSchema = New Button()
        btnSaveTable = New Button()
        txtTableName = New TextBox()
        Label1 = New Label()
        btnOpenSchema = New Button()
        btnAppendPointCodeSet = New Button()
        dgvCodeMap = New DataGridView()
        btnOK = New Button()
        lstTables = New ListBox()
        btnDeleteTable = New Button()
        btnAddTable = New Button()
        ToolTip1 = New ToolTip(components)
        grpTableDetails.SuspendLayout()
        CType(dgvCodeMap, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' grpTableDetails
        ' 
        grpTableDetails.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        grpTableDetails.Controls.Add(btnReadTablesFromCurrentSchema)
        grpTableDetails.Controls.Add(btnSaveTable)
        grpTableDetails.Controls.Add(txtTableName)
        grpTableDetails.Controls.Add(Label1)
        grpTableDetails.Controls.Add(btnOpenSchema)
        grpTableDetails.Controls.Add(btnAppendPointCodeSet)
        grpTableDetails.Controls.Add(dgvCodeMap)
        grpTableDetails.Location = New Point(265, 2)
        grpTableDetails.Name = "grpTableDetails"
        grpTableDetails.Size = New Size(585, 566)
        grpTableDetails.TabIndex = 0
        grpTableDetails.TabStop = False
        ' 
        ' btnReadTablesFromCurrentSchema
        ' 
        btnReadTablesFromCurrentSchema.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        btnReadTablesFromCurrentSchema.ImageAlign = ContentAlignment.MiddleLeft
        btnReadTablesFromCurrentSchema.Location = New Point(254, 48)
        btnReadTablesFromCurrentSchema.Name = "btnReadTablesFromCurrentSchema"
        btnReadTablesFromCurrentSchema.Size = New Size(319, 23)
        btnReadTablesFromCurrentSchema.TabIndex = 15
        btnReadTablesFromCurrentSchema.Text = "Read Tables From Current Project Database"
        ToolTip1.SetToolTip(btnReadTablesFromCurrentSchema, "Read tables from the current Project Schema (if it exists in the data folder)")
        btnReadTablesFromCurrentSchema.UseVisualStyleBackColor = True
        ' 
        ' btnSaveTable
        ' 
        btnSaveTable.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnSaveTable.Image = CType(resources.GetObject("btnSaveTable.Image"), Image)
        btnSaveTable.ImageAlign = ContentAlignment.MiddleLeft
        btnSaveTable.Location = New Point(433, 502)
        btnSaveTable.Name = "btnSaveTable"
        btnSaveTable.Size = New Size(140, 34)
        btnSaveTable.TabIndex = 14
        btnSaveTable.Text = "Save Table"
        btnSaveTable.UseVisualStyleBackColor = True
        ' 
        ' txtTableName
        ' 
        txtTableName.Font = New Font("Segoe UI Semibold", 9F)
        txtTableName.Location = New Point(122, 19)
        txtTableName.Name = "txtTableName"
        txtTableName.Size = New Size(453, 23)
        txtTableName.TabIndex = 13
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Segoe UI Semibold", 9F)
        Label1.Location = New Point(16, 22)
        Label1.Name = "Label1"
        Label1.Size = New Size(100, 15)
        Label1.TabIndex = 12
        Label1.Text = "Table Map Name:"
        ' 
        ' btnOpenSchema
        ' 
        btnOpenSchema.Font = New Font("Segoe UI Semibold", 9F)
        btnOpenSchema.Image = CType(resources.GetObject("btnOpenSchema.Image"), Image)
        btnOpenSchema.ImageAlign = ContentAlignment.MiddleLeft
        btnOpenSchema.Location = New Point(16, 48)
        btnOpenSchema.Name = "btnOpenSchema"
        btnOpenSchema.Size = New Size(232, 23)
        btnOpenSchema.TabIndex = 11
        btnOpenSchema.Text = "Read Tables From Schema"
        ToolTip1.SetToolTip(btnOpenSchema, "Select an existing Schema (.db) to read tables")
        btnOpenSchema.UseVisualStyleBackColor = True
        ' 
        ' btnAppendPointCodeSet
        ' 
        btnAppendPointCodeSet.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnAppendPointCodeSet.Image = My.Resources.Resources.Add_16x16
        btnAppendPointCodeSet.ImageAlign = ContentAlignment.MiddleLeft
        btnAppendPointCodeSet.Location = New Point(16, 502)
        btnAppendPointCodeSet.Name = "btnAppendPointCodeSet"
        btnAppendPointCodeSet.Size = New Size(172, 34)
        btnAppendPointCodeSet.TabIndex = 1
        btnAppendPointCodeSet.Text = "Append Point Code Set"
        btnAppendPointCodeSet.UseVisualStyleBackColor = True
        ' 
        ' dgvCodeMap
        ' 
        dgvCodeMap.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        dgvCodeMap.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvCodeMap.Location = New Point(16, 81)
        dgvCodeMap.Name = "dgvCodeMap"
        dgvCodeMap.Size = New Size(557, 415)
        dgvCodeMap.TabIndex = 0
        ' 
        ' btnOK
        ' 
        btnOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnOK.Location = New Point(740, 574)
        btnOK.Name = "btnOK"
        btnOK.Size = New Size(110, 37)
        btnOK.TabIndex = 1
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        ' 
        ' lstTables
        ' 
        lstTables.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        lstTables.FormattingEnabled = True
        lstTables.ItemHeight = 15
        lstTables.Location = New Point(8, 10)
        lstTables.Name = "lstTables"
        lstTables.Size = New Size(248, 484)
        lstTables.TabIndex = 2
        ' 
        ' btnDeleteTable
        ' 
        btnDeleteTable.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnDeleteTable.Image = My.Resources.Resources.Delete_16x16
        btnDeleteTable.ImageAlign = ContentAlignment.MiddleLeft
        btnDeleteTable.Location = New Point(8, 537)
        btnDeleteTable.Name = "btnDeleteTable"
        btnDeleteTable.Size = New Size(248, 27)
        btnDeleteTable.TabIndex = 10
        btnDeleteTable.Text = "Delete Table Map"
        btnDeleteTable.UseVisualStyleBackColor = True
        ' 
        ' btnAddTable
        ' 
        btnAddTable.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnAddTable.Font = New Font("Segoe UI Semibold", 9F)
        btnAddTable.Image = My.Resources.Resources.Add_16x161
        btnAddTable.ImageAlign = ContentAlignment.MiddleLeft
        btnAddTable.Location = New Point(8, 507)
        btnAddTable.Name = "btnAddTable"
        btnAddTable.Size = New Size(248, 27)
        btnAddTable.TabIndex = 9
        btnAddTable.Text = "Add Table Map"
        btnAddTable.UseVisualStyleBackColor = True
        ' 
        ' frmStringerAttributesObjectCodeMap
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(858, 619)
        Controls.Add(btnDeleteTable)
        Controls.Add(btnAddTable)
        Controls.Add(lstTables)
        Controls.Add(btnOK)
        Controls.Add(grpTableDetails)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmStringerAttributesObjectCodeMap"
        Text = "Object Code Mapping"
        grpTableDetails.ResumeLayout(False)
        grpTableDetails.PerformLayout()
        CType(dgvCodeMap, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents grpTableDetails As GroupBox
    Friend WithEvents btnAppendPointCodeSet As Button
    Friend WithEvents dgvCodeMap As DataGridView
    Friend WithEvents btnOK As Button
    Friend WithEvents btnOpenSchema As Button
    Friend WithEvents lstTables As ListBox
    Friend WithEvents txtTableName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnDeleteTable As Button
    Friend WithEvents btnAddTable As Button
    Friend WithEvents btnSaveTable As Button
    Friend WithEvents btnReadTablesFromCurrentSchema As Button
    Friend WithEvents ToolTip1 As ToolTip
End Class
