<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmVisPlanarSightCheck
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmVisPlanarSightCheck))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboSightTables = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnColour = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnPerformCheck = New System.Windows.Forms.Button()
        Me.checkTimer = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtFilterAmount = New System.Windows.Forms.TextBox()
        Me.chkFilter = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.dgvRangeResults = New System.Windows.Forms.DataGridView()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOutputTable1 = New System.Windows.Forms.Button()
        Me.btnExportCSV1 = New System.Windows.Forms.Button()
        Me.dgvResults = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnHTMLExport = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.htmlStart = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvRangeResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboSightTables)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(530, 65)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sight Table"
        '
        'cboSightTables
        '
        Me.cboSightTables.FormattingEnabled = True
        Me.cboSightTables.Location = New System.Drawing.Point(14, 26)
        Me.cboSightTables.Name = "cboSightTables"
        Me.cboSightTables.Size = New System.Drawing.Size(502, 23)
        Me.cboSightTables.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtHeight)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtWidth)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.btnColour)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 87)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(531, 65)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Target Display"
        '
        'txtHeight
        '
        Me.txtHeight.Location = New System.Drawing.Point(185, 26)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(48, 23)
        Me.txtHeight.TabIndex = 26
        Me.txtHeight.Text = "5"
        Me.txtHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(133, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 15)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Height:"
        '
        'txtWidth
        '
        Me.txtWidth.Location = New System.Drawing.Point(69, 26)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(48, 23)
        Me.txtWidth.TabIndex = 24
        Me.txtWidth.Text = "5"
        Me.txtWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 15)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Width:"
        '
        'btnColour
        '
        Me.btnColour.BackColor = System.Drawing.Color.Yellow
        Me.btnColour.Location = New System.Drawing.Point(315, 22)
        Me.btnColour.Name = "btnColour"
        Me.btnColour.Size = New System.Drawing.Size(98, 28)
        Me.btnColour.TabIndex = 18
        Me.btnColour.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(254, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(46, 15)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Colour:"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(393, 738)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 35)
        Me.btnClose.TabIndex = 19
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnPerformCheck
        '
        Me.btnPerformCheck.Location = New System.Drawing.Point(12, 7)
        Me.btnPerformCheck.Name = "btnPerformCheck"
        Me.btnPerformCheck.Size = New System.Drawing.Size(150, 35)
        Me.btnPerformCheck.TabIndex = 18
        Me.btnPerformCheck.Text = "Perform Check"
        Me.btnPerformCheck.UseVisualStyleBackColor = True
        '
        'checkTimer
        '
        Me.checkTimer.Interval = 10
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtFilterAmount)
        Me.GroupBox3.Controls.Add(Me.chkFilter)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.dgvRangeResults)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.btnOutputTable1)
        Me.GroupBox3.Controls.Add(Me.btnExportCSV1)
        Me.GroupBox3.Controls.Add(Me.dgvResults)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 272)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(529, 460)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Results"
        '
        'txtFilterAmount
        '
        Me.txtFilterAmount.Location = New System.Drawing.Point(379, 20)
        Me.txtFilterAmount.Name = "txtFilterAmount"
        Me.txtFilterAmount.Size = New System.Drawing.Size(56, 23)
        Me.txtFilterAmount.TabIndex = 32
        Me.txtFilterAmount.Text = "100"
        Me.txtFilterAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtFilterAmount.Visible = False
        '
        'chkFilter
        '
        Me.chkFilter.AutoSize = True
        Me.chkFilter.Location = New System.Drawing.Point(202, 22)
        Me.chkFilter.Name = "chkFilter"
        Me.chkFilter.Size = New System.Drawing.Size(171, 19)
        Me.chkFilter.TabIndex = 31
        Me.chkFilter.Text = "Show visibility less than (%)"
        Me.chkFilter.UseVisualStyleBackColor = True
        Me.chkFilter.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 227)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 15)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "Ranges Report:"
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(456, 211)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(31, 31)
        Me.Button1.TabIndex = 29
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(484, 211)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(31, 31)
        Me.Button2.TabIndex = 28
        Me.Button2.UseVisualStyleBackColor = True
        '
        'dgvRangeResults
        '
        Me.dgvRangeResults.AllowUserToAddRows = False
        Me.dgvRangeResults.AllowUserToDeleteRows = False
        Me.dgvRangeResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRangeResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column5, Me.Column6})
        Me.dgvRangeResults.Location = New System.Drawing.Point(13, 248)
        Me.dgvRangeResults.MultiSelect = False
        Me.dgvRangeResults.Name = "dgvRangeResults"
        Me.dgvRangeResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRangeResults.Size = New System.Drawing.Size(504, 195)
        Me.dgvRangeResults.TabIndex = 27
        '
        'Column4
        '
        Me.Column4.HeaderText = "Range"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 200
        '
        'Column5
        '
        Me.Column5.HeaderText = "Count"
        Me.Column5.Name = "Column5"
        '
        'Column6
        '
        Me.Column6.HeaderText = "Percent (%)"
        Me.Column6.Name = "Column6"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 15)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Section Report:"
        '
        'btnOutputTable1
        '
        Me.btnOutputTable1.Image = CType(resources.GetObject("btnOutputTable1.Image"), System.Drawing.Image)
        Me.btnOutputTable1.Location = New System.Drawing.Point(456, 15)
        Me.btnOutputTable1.Name = "btnOutputTable1"
        Me.btnOutputTable1.Size = New System.Drawing.Size(31, 31)
        Me.btnOutputTable1.TabIndex = 14
        Me.btnOutputTable1.UseVisualStyleBackColor = True
        '
        'btnExportCSV1
        '
        Me.btnExportCSV1.Image = CType(resources.GetObject("btnExportCSV1.Image"), System.Drawing.Image)
        Me.btnExportCSV1.Location = New System.Drawing.Point(484, 15)
        Me.btnExportCSV1.Name = "btnExportCSV1"
        Me.btnExportCSV1.Size = New System.Drawing.Size(31, 31)
        Me.btnExportCSV1.TabIndex = 13
        Me.btnExportCSV1.UseVisualStyleBackColor = True
        '
        'dgvResults
        '
        Me.dgvResults.AllowUserToAddRows = False
        Me.dgvResults.AllowUserToDeleteRows = False
        Me.dgvResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.dgvResults.Location = New System.Drawing.Point(11, 52)
        Me.dgvResults.MultiSelect = False
        Me.dgvResults.Name = "dgvResults"
        Me.dgvResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvResults.Size = New System.Drawing.Size(504, 153)
        Me.dgvResults.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.HeaderText = "Chainage"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 150
        '
        'Column2
        '
        Me.Column2.HeaderText = "Sight Distance"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 150
        '
        'Column3
        '
        Me.Column3.HeaderText = "Visibility (%)"
        Me.Column3.Name = "Column3"
        '
        'btnHTMLExport
        '
        Me.btnHTMLExport.Location = New System.Drawing.Point(402, 11)
        Me.btnHTMLExport.Name = "btnHTMLExport"
        Me.btnHTMLExport.Size = New System.Drawing.Size(114, 31)
        Me.btnHTMLExport.TabIndex = 31
        Me.btnHTMLExport.Text = "Export HTML"
        Me.btnHTMLExport.UseVisualStyleBackColor = True
        Me.btnHTMLExport.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.btnHTMLExport)
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.Controls.Add(Me.btnPerformCheck)
        Me.Panel1.Location = New System.Drawing.Point(12, 158)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(529, 108)
        Me.Panel1.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(22, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(492, 18)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Also, the smaller the viewer window, the better the performance of the analysis."
        '
        'lblStatus
        '
        Me.lblStatus.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(21, 55)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(479, 20)
        Me.lblStatus.TabIndex = 26
        Me.lblStatus.Text = "Note: Ensure that no windows obstruct the viewer when performing the analysis. "
        '
        'htmlStart
        '
        Me.htmlStart.Location = New System.Drawing.Point(620, 216)
        Me.htmlStart.Multiline = True
        Me.htmlStart.Name = "htmlStart"
        Me.htmlStart.Size = New System.Drawing.Size(231, 358)
        Me.htmlStart.TabIndex = 22
        Me.htmlStart.Text = resources.GetString("htmlStart.Text")
        '
        'AJEBfrmVisPlanarSightCheck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(549, 778)
        Me.Controls.Add(Me.htmlStart)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisPlanarSightCheck"
        Me.Text = "Planar Sight Check"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dgvRangeResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cboSightTables As ComboBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnClose As Button
    Friend WithEvents btnPerformCheck As Button
    Friend WithEvents btnColour As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents txtHeight As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtWidth As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents checkTimer As Timer
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents dgvResults As DataGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblStatus As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents dgvRangeResults As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents btnOutputTable1 As Button
    Friend WithEvents btnExportCSV1 As Button
    Friend WithEvents btnHTMLExport As Button
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents txtFilterAmount As TextBox
    Friend WithEvents chkFilter As CheckBox
    Friend WithEvents htmlStart As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
End Class
