<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmExcelConnect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmExcelConnect))
        GroupBox1 = New GroupBox()
        Label1 = New Label()
        lblPath = New Label()
        btnOpen = New Button()
        btnNewFile = New Button()
        GroupBox2 = New GroupBox()
        dgvData = New DataGridView()
        btnCreateUpdate = New Button()
        btnClose = New Button()
        MenuStrip1 = New MenuStrip()
        FileToolStripMenuItem = New ToolStripMenuItem()
        ImportToolStripMenuItem = New ToolStripMenuItem()
        ExportToolStripMenuItem = New ToolStripMenuItem()
        OpenFileDialog1 = New OpenFileDialog()
        SaveFileDialog1 = New SaveFileDialog()
        Column1 = New DataGridViewCheckBoxColumn()
        Column6 = New DataGridViewTextBoxColumn()
        Column2 = New DataGridViewTextBoxColumn()
        Column3 = New DataGridViewTextBoxColumn()
        Column4 = New DataGridViewTextBoxColumn()
        Column5 = New DataGridViewTextBoxColumn()
        GroupBox1.SuspendLayout()
        GroupBox2.SuspendLayout()
        CType(dgvData, ComponentModel.ISupportInitialize).BeginInit()
        MenuStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(btnCreateUpdate)
        GroupBox1.Controls.Add(GroupBox2)
        GroupBox1.Controls.Add(btnNewFile)
        GroupBox1.Controls.Add(btnOpen)
        GroupBox1.Controls.Add(lblPath)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Location = New Point(12, 23)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(695, 389)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(16, 23)
        Label1.Name = "Label1"
        Label1.Size = New Size(55, 15)
        Label1.TabIndex = 0
        Label1.Text = "File Path:"
        ' 
        ' lblPath
        ' 
        lblPath.BorderStyle = BorderStyle.FixedSingle
        lblPath.Font = New Font("Segoe UI", 8.25F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        lblPath.Location = New Point(83, 19)
        lblPath.Name = "lblPath"
        lblPath.Size = New Size(474, 41)
        lblPath.TabIndex = 1
        lblPath.Text = "<No File Set>"
        lblPath.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' btnOpen
        ' 
        btnOpen.Image = CType(resources.GetObject("btnOpen.Image"), Image)
        btnOpen.Location = New Point(597, 28)
        btnOpen.Name = "btnOpen"
        btnOpen.Size = New Size(32, 32)
        btnOpen.TabIndex = 2
        btnOpen.UseVisualStyleBackColor = True
        ' 
        ' btnNewFile
        ' 
        btnNewFile.Image = CType(resources.GetObject("btnNewFile.Image"), Image)
        btnNewFile.Location = New Point(563, 28)
        btnNewFile.Name = "btnNewFile"
        btnNewFile.Size = New Size(32, 32)
        btnNewFile.TabIndex = 3
        btnNewFile.UseVisualStyleBackColor = True
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(dgvData)
        GroupBox2.Location = New Point(19, 74)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(667, 264)
        GroupBox2.TabIndex = 4
        GroupBox2.TabStop = False
        GroupBox2.Text = "Columns"
        ' 
        ' dgvData
        ' 
        dgvData.AllowUserToAddRows = False
        dgvData.AllowUserToDeleteRows = False
        dgvData.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvData.Columns.AddRange(New DataGridViewColumn() {Column1, Column6, Column2, Column3, Column4, Column5})
        dgvData.Location = New Point(9, 22)
        dgvData.Name = "dgvData"
        dgvData.Size = New Size(648, 224)
        dgvData.TabIndex = 0
        ' 
        ' btnCreateUpdate
        ' 
        btnCreateUpdate.Image = CType(resources.GetObject("btnCreateUpdate.Image"), Image)
        btnCreateUpdate.ImageAlign = ContentAlignment.MiddleLeft
        btnCreateUpdate.Location = New Point(19, 344)
        btnCreateUpdate.Name = "btnCreateUpdate"
        btnCreateUpdate.Size = New Size(165, 35)
        btnCreateUpdate.TabIndex = 5
        btnCreateUpdate.Text = "Create/Update"
        btnCreateUpdate.UseVisualStyleBackColor = True
        ' 
        ' btnClose
        ' 
        btnClose.Location = New Point(585, 418)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(122, 37)
        btnClose.TabIndex = 1
        btnClose.Text = "Close"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' MenuStrip1
        ' 
        MenuStrip1.Items.AddRange(New ToolStripItem() {FileToolStripMenuItem})
        MenuStrip1.Location = New Point(0, 0)
        MenuStrip1.Name = "MenuStrip1"
        MenuStrip1.Size = New Size(713, 24)
        MenuStrip1.TabIndex = 2
        MenuStrip1.Text = "MenuStrip1"
        ' 
        ' FileToolStripMenuItem
        ' 
        FileToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {ImportToolStripMenuItem, ExportToolStripMenuItem})
        FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        FileToolStripMenuItem.Size = New Size(37, 20)
        FileToolStripMenuItem.Text = "File"
        ' 
        ' ImportToolStripMenuItem
        ' 
        ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        ImportToolStripMenuItem.Size = New Size(180, 22)
        ImportToolStripMenuItem.Text = "Import"
        ' 
        ' ExportToolStripMenuItem
        ' 
        ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        ExportToolStripMenuItem.Size = New Size(180, 22)
        ExportToolStripMenuItem.Text = "Export"
        ' 
        ' OpenFileDialog1
        ' 
        OpenFileDialog1.FileName = "OpenFileDialog1"
        ' 
        ' Column1
        ' 
        Column1.HeaderText = ""
        Column1.Name = "Column1"
        Column1.Width = 35
        ' 
        ' Column6
        ' 
        Column6.HeaderText = "Name"
        Column6.Name = "Column6"
        Column6.ReadOnly = True
        Column6.Width = 200
        ' 
        ' Column2
        ' 
        Column2.HeaderText = "Sheet Name"
        Column2.Name = "Column2"
        Column2.Width = 150
        ' 
        ' Column3
        ' 
        Column3.HeaderText = "Start Column"
        Column3.Name = "Column3"
        ' 
        ' Column4
        ' 
        Column4.HeaderText = "Start Row"
        Column4.Name = "Column4"
        ' 
        ' Column5
        ' 
        Column5.HeaderText = "ColName"
        Column5.Name = "Column5"
        Column5.Visible = False
        ' 
        ' AJEBfrmExcelConnect
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(713, 464)
        Controls.Add(btnClose)
        Controls.Add(GroupBox1)
        Controls.Add(MenuStrip1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MainMenuStrip = MenuStrip1
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmExcelConnect"
        Text = "Excel Connect"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox2.ResumeLayout(False)
        CType(dgvData, ComponentModel.ISupportInitialize).EndInit()
        MenuStrip1.ResumeLayout(False)
        MenuStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnOpen As Button
    Friend WithEvents lblPath As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnNewFile As Button
    Friend WithEvents btnCreateUpdate As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents dgvData As DataGridView
    Friend WithEvents btnClose As Button
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents Column1 As DataGridViewCheckBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
End Class
