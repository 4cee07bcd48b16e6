<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmPointParameter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmPointParameter))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnDeleteCodeEntry = New System.Windows.Forms.Button()
        Me.btnAddCodeEntry = New System.Windows.Forms.Button()
        Me.dgvTemplateParams = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtArc2pt = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtBox = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDontString = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCloseString = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtRectangle = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSurfaceExclude = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtLine = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtArc = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSymbol = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvTemplateParams, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.txtSymbol)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(674, 326)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.btnDeleteCodeEntry)
        Me.GroupBox3.Controls.Add(Me.btnAddCodeEntry)
        Me.GroupBox3.Controls.Add(Me.dgvTemplateParams)
        Me.GroupBox3.Location = New System.Drawing.Point(244, 52)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(421, 266)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Template Assignment"
        '
        'btnDeleteCodeEntry
        '
        Me.btnDeleteCodeEntry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteCodeEntry.Image = CType(resources.GetObject("btnDeleteCodeEntry.Image"), System.Drawing.Image)
        Me.btnDeleteCodeEntry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteCodeEntry.Location = New System.Drawing.Point(120, 228)
        Me.btnDeleteCodeEntry.Name = "btnDeleteCodeEntry"
        Me.btnDeleteCodeEntry.Size = New System.Drawing.Size(117, 23)
        Me.btnDeleteCodeEntry.TabIndex = 31
        Me.btnDeleteCodeEntry.Text = "      Delete Code(s)"
        Me.btnDeleteCodeEntry.UseVisualStyleBackColor = True
        '
        'btnAddCodeEntry
        '
        Me.btnAddCodeEntry.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddCodeEntry.Image = Global.modelViewerSuite.My.Resources.Resources.Add_16x16
        Me.btnAddCodeEntry.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddCodeEntry.Location = New System.Drawing.Point(11, 228)
        Me.btnAddCodeEntry.Name = "btnAddCodeEntry"
        Me.btnAddCodeEntry.Size = New System.Drawing.Size(103, 23)
        Me.btnAddCodeEntry.TabIndex = 30
        Me.btnAddCodeEntry.Text = "      Add Code"
        Me.btnAddCodeEntry.UseVisualStyleBackColor = True
        '
        'dgvTemplateParams
        '
        Me.dgvTemplateParams.AllowUserToAddRows = False
        Me.dgvTemplateParams.AllowUserToDeleteRows = False
        Me.dgvTemplateParams.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvTemplateParams.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTemplateParams.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column11})
        Me.dgvTemplateParams.Location = New System.Drawing.Point(11, 27)
        Me.dgvTemplateParams.Name = "dgvTemplateParams"
        Me.dgvTemplateParams.RowHeadersVisible = False
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.dgvTemplateParams.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTemplateParams.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTemplateParams.Size = New System.Drawing.Size(399, 191)
        Me.dgvTemplateParams.TabIndex = 9
        '
        'Column1
        '
        Me.Column1.HeaderText = "Parameter"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 70
        '
        'Column11
        '
        Me.Column11.HeaderText = "Type"
        Me.Column11.Name = "Column11"
        Me.Column11.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column11.Width = 320
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtArc2pt)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtBox)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtDontString)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtCloseString)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtRectangle)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtSurfaceExclude)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtLine)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtArc)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 52)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(220, 266)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Parameter Code"
        '
        'txtArc2pt
        '
        Me.txtArc2pt.Location = New System.Drawing.Point(125, 53)
        Me.txtArc2pt.Name = "txtArc2pt"
        Me.txtArc2pt.Size = New System.Drawing.Size(70, 23)
        Me.txtArc2pt.TabIndex = 17
        Me.txtArc2pt.Text = "A"
        Me.txtArc2pt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(15, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 15)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Arc 2pt:"
        '
        'txtBox
        '
        Me.txtBox.Enabled = False
        Me.txtBox.Location = New System.Drawing.Point(125, 169)
        Me.txtBox.Name = "txtBox"
        Me.txtBox.Size = New System.Drawing.Size(70, 23)
        Me.txtBox.TabIndex = 15
        Me.txtBox.Text = "B"
        Me.txtBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Enabled = False
        Me.Label8.Location = New System.Drawing.Point(15, 172)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(30, 15)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Box:"
        '
        'txtDontString
        '
        Me.txtDontString.Enabled = False
        Me.txtDontString.Location = New System.Drawing.Point(125, 229)
        Me.txtDontString.Name = "txtDontString"
        Me.txtDontString.Size = New System.Drawing.Size(70, 23)
        Me.txtDontString.TabIndex = 13
        Me.txtDontString.Text = "D"
        Me.txtDontString.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Enabled = False
        Me.Label7.Location = New System.Drawing.Point(15, 232)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 15)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Don't string:"
        '
        'txtCloseString
        '
        Me.txtCloseString.Location = New System.Drawing.Point(125, 200)
        Me.txtCloseString.Name = "txtCloseString"
        Me.txtCloseString.Size = New System.Drawing.Size(70, 23)
        Me.txtCloseString.TabIndex = 11
        Me.txtCloseString.Text = "C"
        Me.txtCloseString.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 203)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 15)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Close string:"
        '
        'txtRectangle
        '
        Me.txtRectangle.Location = New System.Drawing.Point(125, 140)
        Me.txtRectangle.Name = "txtRectangle"
        Me.txtRectangle.Size = New System.Drawing.Size(70, 23)
        Me.txtRectangle.TabIndex = 9
        Me.txtRectangle.Text = "R"
        Me.txtRectangle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 15)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Rectangle:"
        '
        'txtSurfaceExclude
        '
        Me.txtSurfaceExclude.Location = New System.Drawing.Point(125, 111)
        Me.txtSurfaceExclude.Name = "txtSurfaceExclude"
        Me.txtSurfaceExclude.Size = New System.Drawing.Size(70, 23)
        Me.txtSurfaceExclude.TabIndex = 7
        Me.txtSurfaceExclude.Text = "X"
        Me.txtSurfaceExclude.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Surface exclude:"
        '
        'txtLine
        '
        Me.txtLine.Location = New System.Drawing.Point(125, 82)
        Me.txtLine.Name = "txtLine"
        Me.txtLine.Size = New System.Drawing.Size(70, 23)
        Me.txtLine.TabIndex = 5
        Me.txtLine.Text = "L"
        Me.txtLine.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Line"
        '
        'txtArc
        '
        Me.txtArc.Location = New System.Drawing.Point(125, 24)
        Me.txtArc.Name = "txtArc"
        Me.txtArc.Size = New System.Drawing.Size(70, 23)
        Me.txtArc.TabIndex = 3
        Me.txtArc.Text = "F"
        Me.txtArc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Arc:"
        '
        'txtSymbol
        '
        Me.txtSymbol.Location = New System.Drawing.Point(143, 17)
        Me.txtSymbol.Name = "txtSymbol"
        Me.txtSymbol.Size = New System.Drawing.Size(70, 23)
        Me.txtSymbol.TabIndex = 1
        Me.txtSymbol.Text = "."
        Me.txtSymbol.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Parameter Symbol: "
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(576, 336)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(109, 35)
        Me.btnClose.TabIndex = 18
        Me.btnClose.Text = "Apply"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'AJEBfrmPointParameter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(692, 378)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmPointParameter"
        Me.Text = "Point Parameters"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgvTemplateParams, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnClose As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtCloseString As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtRectangle As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtSurfaceExclude As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtLine As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtArc As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtSymbol As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtArc2pt As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtBox As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtDontString As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents dgvTemplateParams As DataGridView
    Friend WithEvents btnDeleteCodeEntry As Button
    Friend WithEvents btnAddCodeEntry As Button
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column11 As DataGridViewComboBoxColumn
End Class
