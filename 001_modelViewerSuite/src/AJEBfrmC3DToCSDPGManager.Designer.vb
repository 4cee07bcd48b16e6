<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmC3DToCSDPGManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmC3DToCSDPGManager))
        GroupBox1 = New GroupBox()
        btnProcess = New Button()
        dgvPointGroups = New DataGridView()
        Column1 = New DataGridViewTextBoxColumn()
        Column3 = New DataGridViewTextBoxColumn()
        Column2 = New DataGridViewComboBoxColumn()
        btnLinkAll = New Button()
        GroupBox1.SuspendLayout()
        CType(dgvPointGroups, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(btnLinkAll)
        GroupBox1.Controls.Add(btnProcess)
        GroupBox1.Controls.Add(dgvPointGroups)
        GroupBox1.Location = New Point(9, 5)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(607, 355)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' btnProcess
        ' 
        btnProcess.Image = CType(resources.GetObject("btnProcess.Image"), Image)
        btnProcess.ImageAlign = ContentAlignment.MiddleLeft
        btnProcess.Location = New Point(12, 303)
        btnProcess.Name = "btnProcess"
        btnProcess.Size = New Size(176, 46)
        btnProcess.TabIndex = 1
        btnProcess.Text = "Create/Update"
        btnProcess.UseVisualStyleBackColor = True
        ' 
        ' dgvPointGroups
        ' 
        dgvPointGroups.AllowUserToAddRows = False
        dgvPointGroups.AllowUserToDeleteRows = False
        dgvPointGroups.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvPointGroups.Columns.AddRange(New DataGridViewColumn() {Column1, Column3, Column2})
        dgvPointGroups.Location = New Point(12, 19)
        dgvPointGroups.Name = "dgvPointGroups"
        dgvPointGroups.RowHeadersVisible = False
        dgvPointGroups.Size = New Size(585, 278)
        dgvPointGroups.TabIndex = 0
        ' 
        ' Column1
        ' 
        Column1.HeaderText = "Point Group"
        Column1.Name = "Column1"
        Column1.ReadOnly = True
        Column1.Width = 300
        ' 
        ' Column3
        ' 
        Column3.HeaderText = "Survey Strings?"
        Column3.Name = "Column3"
        Column3.ReadOnly = True
        ' 
        ' Column2
        ' 
        Column2.HeaderText = "Status"
        Column2.Name = "Column2"
        Column2.Width = 150
        ' 
        ' btnLinkAll
        ' 
        btnLinkAll.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnLinkAll.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        btnLinkAll.Location = New Point(495, 303)
        btnLinkAll.Name = "btnLinkAll"
        btnLinkAll.Size = New Size(102, 38)
        btnLinkAll.TabIndex = 2
        btnLinkAll.Text = "Link All"
        btnLinkAll.UseVisualStyleBackColor = True
        ' 
        ' AJEBfrmC3DToCSDPGManager
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(626, 369)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmC3DToCSDPGManager"
        Text = "Civil 3D Point Group Manager"
        GroupBox1.ResumeLayout(False)
        CType(dgvPointGroups, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents dgvPointGroups As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewComboBoxColumn
    Friend WithEvents btnProcess As Button
    Friend WithEvents btnLinkAll As Button
End Class
