<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmConvertC3DToCSDSurface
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmConvertC3DToCSDSurface))
        GroupBox1 = New GroupBox()
        btnConvert = New Button()
        dgvSurfaceList = New DataGridView()
        Column1 = New DataGridViewCheckBoxColumn()
        Column2 = New DataGridViewTextBoxColumn()
        btnClose = New Button()
        btnVideoLink = New Button()
        GroupBox1.SuspendLayout()
        CType(dgvSurfaceList, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(btnConvert)
        GroupBox1.Controls.Add(dgvSurfaceList)
        GroupBox1.Location = New Point(12, 8)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(333, 347)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        GroupBox1.Text = "Civil3D Surfaces"
        ' 
        ' btnConvert
        ' 
        btnConvert.Image = CType(resources.GetObject("btnConvert.Image"), Image)
        btnConvert.ImageAlign = ContentAlignment.MiddleLeft
        btnConvert.Location = New Point(6, 298)
        btnConvert.Name = "btnConvert"
        btnConvert.Size = New Size(320, 38)
        btnConvert.TabIndex = 18
        btnConvert.Text = "Convert Surfaces"
        btnConvert.UseVisualStyleBackColor = True
        ' 
        ' dgvSurfaceList
        ' 
        dgvSurfaceList.AllowDrop = True
        dgvSurfaceList.AllowUserToAddRows = False
        dgvSurfaceList.AllowUserToDeleteRows = False
        dgvSurfaceList.AllowUserToResizeRows = False
        dgvSurfaceList.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvSurfaceList.Columns.AddRange(New DataGridViewColumn() {Column1, Column2})
        dgvSurfaceList.Location = New Point(6, 22)
        dgvSurfaceList.Name = "dgvSurfaceList"
        dgvSurfaceList.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvSurfaceList.ShowCellErrors = False
        dgvSurfaceList.ShowRowErrors = False
        dgvSurfaceList.Size = New Size(321, 267)
        dgvSurfaceList.TabIndex = 17
        ' 
        ' Column1
        ' 
        Column1.HeaderText = "Convert"
        Column1.Name = "Column1"
        Column1.Width = 70
        ' 
        ' Column2
        ' 
        Column2.HeaderText = "Surface Name"
        Column2.Name = "Column2"
        Column2.ReadOnly = True
        Column2.Width = 200
        ' 
        ' btnClose
        ' 
        btnClose.Location = New Point(193, 361)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(152, 35)
        btnClose.TabIndex = 13
        btnClose.Text = "Close"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' btnVideoLink
        ' 
        btnVideoLink.BackColor = SystemColors.Control
        btnVideoLink.Cursor = Cursors.Default
        btnVideoLink.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnVideoLink.ForeColor = SystemColors.ControlText
        btnVideoLink.Image = My.Resources.Resources.VideoLink16x16
        btnVideoLink.Location = New Point(12, 364)
        btnVideoLink.Name = "btnVideoLink"
        btnVideoLink.RightToLeft = RightToLeft.No
        btnVideoLink.Size = New Size(32, 32)
        btnVideoLink.TabIndex = 67
        btnVideoLink.UseVisualStyleBackColor = False
        ' 
        ' AJEBfrmConvertC3DToCSDSurface
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(354, 401)
        Controls.Add(btnVideoLink)
        Controls.Add(btnClose)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmConvertC3DToCSDSurface"
        Text = "Convert Civil3D Surface to CSD"
        GroupBox1.ResumeLayout(False)
        CType(dgvSurfaceList, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnConvert As Button
    Friend WithEvents dgvSurfaceList As DataGridView
    Friend WithEvents Column1 As DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents btnClose As Button
    Public WithEvents btnVideoLink As Button
End Class
