<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStandardsCheck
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStandardsCheck))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkSections = New System.Windows.Forms.CheckBox()
        Me.chkVertical = New System.Windows.Forms.CheckBox()
        Me.chkHorizontal = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSpeed = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnHorizontalTable = New System.Windows.Forms.Button()
        Me.btnHorizontalCSV = New System.Windows.Forms.Button()
        Me.dgvHorizontalGeometry = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnVerticalTable = New System.Windows.Forms.Button()
        Me.btnVerticalCSV = New System.Windows.Forms.Button()
        Me.dgvVerticalGeometry = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.picPlanarSightCheck = New System.Windows.Forms.PictureBox()
        Me.lstChainages = New System.Windows.Forms.ListBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnShowHTMLReportSD = New System.Windows.Forms.Button()
        Me.cboSightTables = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtRevNumber = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.txtDesigner = New System.Windows.Forms.TextBox()
        Me.txtCompany = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.txtLocation = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnHTMLReport = New System.Windows.Forms.Button()
        Me.btnUpdateReport = New System.Windows.Forms.Button()
        Me.htmlStart = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dgvHorizontalGeometry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvVerticalGeometry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.picPlanarSightCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkSections)
        Me.GroupBox1.Controls.Add(Me.chkVertical)
        Me.GroupBox1.Controls.Add(Me.chkHorizontal)
        Me.GroupBox1.Location = New System.Drawing.Point(66, 812)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(430, 196)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'chkSections
        '
        Me.chkSections.AutoSize = True
        Me.chkSections.Location = New System.Drawing.Point(23, 119)
        Me.chkSections.Name = "chkSections"
        Me.chkSections.Size = New System.Drawing.Size(98, 19)
        Me.chkSections.TabIndex = 2
        Me.chkSections.Text = "Sections XFall"
        Me.chkSections.UseVisualStyleBackColor = True
        '
        'chkVertical
        '
        Me.chkVertical.AutoSize = True
        Me.chkVertical.Checked = True
        Me.chkVertical.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVertical.Location = New System.Drawing.Point(23, 76)
        Me.chkVertical.Name = "chkVertical"
        Me.chkVertical.Size = New System.Drawing.Size(119, 19)
        Me.chkVertical.TabIndex = 1
        Me.chkVertical.Text = "Vertical Geometry"
        Me.chkVertical.UseVisualStyleBackColor = True
        '
        'chkHorizontal
        '
        Me.chkHorizontal.AutoSize = True
        Me.chkHorizontal.Checked = True
        Me.chkHorizontal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHorizontal.Location = New System.Drawing.Point(23, 35)
        Me.chkHorizontal.Name = "chkHorizontal"
        Me.chkHorizontal.Size = New System.Drawing.Size(136, 19)
        Me.chkHorizontal.TabIndex = 0
        Me.chkHorizontal.Text = "Horizontal Geometry"
        Me.chkHorizontal.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(745, 603)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 39)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        Me.cmdOK.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(852, 603)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(100, 39)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSpeed
        '
        Me.cmdSpeed.BackgroundImage = My.Resources.Resources.car_30984_640
        Me.cmdSpeed.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSpeed.Location = New System.Drawing.Point(64, 929)
        Me.cmdSpeed.Name = "cmdSpeed"
        Me.cmdSpeed.Size = New System.Drawing.Size(38, 29)
        Me.cmdSpeed.TabIndex = 98
        Me.cmdSpeed.UseVisualStyleBackColor = True
        Me.cmdSpeed.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 137)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(942, 460)
        Me.TabControl1.TabIndex = 99
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnHorizontalTable)
        Me.TabPage1.Controls.Add(Me.btnHorizontalCSV)
        Me.TabPage1.Controls.Add(Me.dgvHorizontalGeometry)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(934, 432)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Horizontal Geometry"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnHorizontalTable
        '
        Me.btnHorizontalTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHorizontalTable.Image = My.Resources.Resources.VGETableView_16
        Me.btnHorizontalTable.Location = New System.Drawing.Point(9, 391)
        Me.btnHorizontalTable.Name = "btnHorizontalTable"
        Me.btnHorizontalTable.Size = New System.Drawing.Size(31, 31)
        Me.btnHorizontalTable.TabIndex = 16
        Me.btnHorizontalTable.UseVisualStyleBackColor = True
        '
        'btnHorizontalCSV
        '
        Me.btnHorizontalCSV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHorizontalCSV.Image = My.Resources.Resources.OutputToFile1
        Me.btnHorizontalCSV.Location = New System.Drawing.Point(37, 391)
        Me.btnHorizontalCSV.Name = "btnHorizontalCSV"
        Me.btnHorizontalCSV.Size = New System.Drawing.Size(31, 31)
        Me.btnHorizontalCSV.TabIndex = 15
        Me.btnHorizontalCSV.UseVisualStyleBackColor = True
        '
        'dgvHorizontalGeometry
        '
        Me.dgvHorizontalGeometry.AllowUserToAddRows = False
        Me.dgvHorizontalGeometry.AllowUserToDeleteRows = False
        Me.dgvHorizontalGeometry.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvHorizontalGeometry.ColumnHeadersHeight = 60
        Me.dgvHorizontalGeometry.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column11, Me.Column12})
        Me.dgvHorizontalGeometry.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvHorizontalGeometry.Location = New System.Drawing.Point(9, 10)
        Me.dgvHorizontalGeometry.Name = "dgvHorizontalGeometry"
        Me.dgvHorizontalGeometry.RowHeadersVisible = False
        Me.dgvHorizontalGeometry.RowHeadersWidth = 45
        Me.dgvHorizontalGeometry.Size = New System.Drawing.Size(915, 375)
        Me.dgvHorizontalGeometry.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.HeaderText = "Curve"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 50
        '
        'Column2
        '
        Me.Column2.HeaderText = "Start Chainage"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "End Chainage"
        Me.Column3.Name = "Column3"
        '
        'Column4
        '
        Me.Column4.HeaderText = "Radius"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 75
        '
        'Column5
        '
        Me.Column5.HeaderText = "Spiral In"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 75
        '
        'Column6
        '
        Me.Column6.HeaderText = "Spiral Out"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 75
        '
        'Column7
        '
        Me.Column7.HeaderText = "Speed"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 50
        '
        'Column8
        '
        Me.Column8.HeaderText = "Min. Radius"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 50
        '
        'Column9
        '
        Me.Column9.HeaderText = "Runout"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 50
        '
        'Column10
        '
        Me.Column10.HeaderText = "Table Chainage"
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 75
        '
        'Column11
        '
        Me.Column11.HeaderText = "e Max %"
        Me.Column11.Name = "Column11"
        Me.Column11.Width = 50
        '
        'Column12
        '
        Me.Column12.HeaderText = "Table Name"
        Me.Column12.Name = "Column12"
        Me.Column12.Width = 300
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnVerticalTable)
        Me.TabPage2.Controls.Add(Me.btnVerticalCSV)
        Me.TabPage2.Controls.Add(Me.dgvVerticalGeometry)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(934, 432)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Vertical Geometry"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnVerticalTable
        '
        Me.btnVerticalTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnVerticalTable.Image = My.Resources.Resources.VGETableView_16
        Me.btnVerticalTable.Location = New System.Drawing.Point(9, 391)
        Me.btnVerticalTable.Name = "btnVerticalTable"
        Me.btnVerticalTable.Size = New System.Drawing.Size(31, 31)
        Me.btnVerticalTable.TabIndex = 19
        Me.btnVerticalTable.UseVisualStyleBackColor = True
        '
        'btnVerticalCSV
        '
        Me.btnVerticalCSV.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnVerticalCSV.Image = My.Resources.Resources.OutputToFile1
        Me.btnVerticalCSV.Location = New System.Drawing.Point(37, 391)
        Me.btnVerticalCSV.Name = "btnVerticalCSV"
        Me.btnVerticalCSV.Size = New System.Drawing.Size(31, 31)
        Me.btnVerticalCSV.TabIndex = 18
        Me.btnVerticalCSV.UseVisualStyleBackColor = True
        '
        'dgvVerticalGeometry
        '
        Me.dgvVerticalGeometry.AllowUserToAddRows = False
        Me.dgvVerticalGeometry.AllowUserToDeleteRows = False
        Me.dgvVerticalGeometry.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvVerticalGeometry.ColumnHeadersHeight = 60
        Me.dgvVerticalGeometry.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.Column13, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12})
        Me.dgvVerticalGeometry.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvVerticalGeometry.Location = New System.Drawing.Point(9, 10)
        Me.dgvVerticalGeometry.Name = "dgvVerticalGeometry"
        Me.dgvVerticalGeometry.RowHeadersVisible = False
        Me.dgvVerticalGeometry.Size = New System.Drawing.Size(915, 375)
        Me.dgvVerticalGeometry.TabIndex = 17
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Curve"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 50
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "IP Chainage"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "VC Length"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "VC Radius"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 75
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "g1 %"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 75
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "g2 %"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 75
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Speed"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 50
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Sight Distance"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Width = 75
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Min. Curve Length"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Width = 50
        '
        'Column13
        '
        Me.Column13.HeaderText = "Min. Curve Radius"
        Me.Column13.Name = "Column13"
        Me.Column13.Width = 50
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "Table Chainage"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.Width = 75
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "Table Name"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.Width = 300
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(934, 432)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Planar Sight Check"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.picPlanarSightCheck)
        Me.GroupBox4.Controls.Add(Me.lstChainages)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 83)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(904, 333)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Results (by Section)"
        '
        'picPlanarSightCheck
        '
        Me.picPlanarSightCheck.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picPlanarSightCheck.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picPlanarSightCheck.Location = New System.Drawing.Point(176, 32)
        Me.picPlanarSightCheck.Name = "picPlanarSightCheck"
        Me.picPlanarSightCheck.Size = New System.Drawing.Size(433, 289)
        Me.picPlanarSightCheck.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picPlanarSightCheck.TabIndex = 14
        Me.picPlanarSightCheck.TabStop = False
        '
        'lstChainages
        '
        Me.lstChainages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstChainages.FormattingEnabled = True
        Me.lstChainages.ItemHeight = 15
        Me.lstChainages.Location = New System.Drawing.Point(14, 32)
        Me.lstChainages.Name = "lstChainages"
        Me.lstChainages.Size = New System.Drawing.Size(156, 289)
        Me.lstChainages.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnShowHTMLReportSD)
        Me.GroupBox3.Controls.Add(Me.cboSightTables)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 9)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(904, 65)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Sight Table"
        '
        'btnShowHTMLReportSD
        '
        Me.btnShowHTMLReportSD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnShowHTMLReportSD.Location = New System.Drawing.Point(458, 23)
        Me.btnShowHTMLReportSD.Name = "btnShowHTMLReportSD"
        Me.btnShowHTMLReportSD.Size = New System.Drawing.Size(118, 27)
        Me.btnShowHTMLReportSD.TabIndex = 102
        Me.btnShowHTMLReportSD.Text = "Show HTML Report"
        Me.btnShowHTMLReportSD.UseVisualStyleBackColor = True
        '
        'cboSightTables
        '
        Me.cboSightTables.FormattingEnabled = True
        Me.cboSightTables.Location = New System.Drawing.Point(14, 26)
        Me.cboSightTables.Name = "cboSightTables"
        Me.cboSightTables.Size = New System.Drawing.Size(435, 23)
        Me.cboSightTables.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtRevNumber)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtDate)
        Me.GroupBox2.Controls.Add(Me.txtDesigner)
        Me.GroupBox2.Controls.Add(Me.txtCompany)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtDescription)
        Me.GroupBox2.Controls.Add(Me.txtLocation)
        Me.GroupBox2.Controls.Add(Me.txtName)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 11)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(935, 120)
        Me.GroupBox2.TabIndex = 100
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Project Details"
        '
        'txtRevNumber
        '
        Me.txtRevNumber.Location = New System.Drawing.Point(730, 77)
        Me.txtRevNumber.Name = "txtRevNumber"
        Me.txtRevNumber.Size = New System.Drawing.Size(73, 23)
        Me.txtRevNumber.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(648, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 15)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Revision No."
        '
        'txtDate
        '
        Me.txtDate.Location = New System.Drawing.Point(561, 77)
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(73, 23)
        Me.txtDate.TabIndex = 11
        '
        'txtDesigner
        '
        Me.txtDesigner.Location = New System.Drawing.Point(561, 52)
        Me.txtDesigner.Name = "txtDesigner"
        Me.txtDesigner.Size = New System.Drawing.Size(360, 23)
        Me.txtDesigner.TabIndex = 10
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(561, 28)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(360, 23)
        Me.txtCompany.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(468, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 15)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Date:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(468, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 15)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Designer:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(468, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 15)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Company:"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(102, 77)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(360, 23)
        Me.txtDescription.TabIndex = 5
        '
        'txtLocation
        '
        Me.txtLocation.Location = New System.Drawing.Point(102, 52)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(360, 23)
        Me.txtLocation.TabIndex = 4
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(102, 28)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(360, 23)
        Me.txtName.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Description:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Location:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'btnHTMLReport
        '
        Me.btnHTMLReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHTMLReport.Location = New System.Drawing.Point(107, 603)
        Me.btnHTMLReport.Name = "btnHTMLReport"
        Me.btnHTMLReport.Size = New System.Drawing.Size(118, 39)
        Me.btnHTMLReport.TabIndex = 101
        Me.btnHTMLReport.Text = "Export HTML"
        Me.btnHTMLReport.UseVisualStyleBackColor = True
        '
        'btnUpdateReport
        '
        Me.btnUpdateReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUpdateReport.Image = My.Resources.Resources.Update_Small1
        Me.btnUpdateReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpdateReport.Location = New System.Drawing.Point(14, 603)
        Me.btnUpdateReport.Name = "btnUpdateReport"
        Me.btnUpdateReport.Size = New System.Drawing.Size(88, 39)
        Me.btnUpdateReport.TabIndex = 102
        Me.btnUpdateReport.Text = "   Refresh"
        Me.btnUpdateReport.UseVisualStyleBackColor = True
        '
        'htmlStart
        '
        Me.htmlStart.Location = New System.Drawing.Point(365, 146)
        Me.htmlStart.Multiline = True
        Me.htmlStart.Name = "htmlStart"
        Me.htmlStart.Size = New System.Drawing.Size(231, 358)
        Me.htmlStart.TabIndex = 103
        Me.htmlStart.Text = resources.GetString("htmlStart.Text")
        Me.htmlStart.Visible = False
        '
        'frmStandardsCheck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(961, 650)
        Me.Controls.Add(Me.htmlStart)
        Me.Controls.Add(Me.btnUpdateReport)
        Me.Controls.Add(Me.btnHTMLReport)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdSpeed)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmStandardsCheck"
        Me.Text = "Road Safety Check"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.dgvHorizontalGeometry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgvVerticalGeometry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.picPlanarSightCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents chkSections As CheckBox
    Public WithEvents chkVertical As CheckBox
    Public WithEvents chkHorizontal As CheckBox
    Public WithEvents cmdOK As Button
    Public WithEvents cmdCancel As Button
    Public WithEvents btnHTMLReport As Button
    Public WithEvents btnShowHTMLReportSD As Button
    Public WithEvents GroupBox1 As GroupBox
    Public WithEvents cmdSpeed As Button
    Public WithEvents TabControl1 As TabControl
    Public WithEvents TabPage1 As TabPage
    Public WithEvents dgvHorizontalGeometry As DataGridView
    Public WithEvents TabPage2 As TabPage
    Public WithEvents TabPage3 As TabPage
    Public WithEvents GroupBox2 As GroupBox
    Public WithEvents btnHorizontalTable As Button
    Public WithEvents btnHorizontalCSV As Button
    Public WithEvents txtRevNumber As TextBox
    Public WithEvents Label7 As Label
    Public WithEvents txtDate As TextBox
    Public WithEvents txtDesigner As TextBox
    Public WithEvents txtCompany As TextBox
    Public WithEvents Label4 As Label
    Public WithEvents Label5 As Label
    Public WithEvents Label6 As Label
    Public WithEvents txtDescription As TextBox
    Public WithEvents txtLocation As TextBox
    Public WithEvents txtName As TextBox
    Public WithEvents Label3 As Label
    Public WithEvents Label2 As Label
    Public WithEvents Label1 As Label
    Public WithEvents btnUpdateReport As Button
    Public WithEvents Column1 As DataGridViewTextBoxColumn
    Public WithEvents Column2 As DataGridViewTextBoxColumn
    Public WithEvents Column3 As DataGridViewTextBoxColumn
    Public WithEvents Column4 As DataGridViewTextBoxColumn
    Public WithEvents Column5 As DataGridViewTextBoxColumn
    Public WithEvents Column6 As DataGridViewTextBoxColumn
    Public WithEvents Column7 As DataGridViewTextBoxColumn
    Public WithEvents Column8 As DataGridViewTextBoxColumn
    Public WithEvents Column9 As DataGridViewTextBoxColumn
    Public WithEvents Column10 As DataGridViewTextBoxColumn
    Public WithEvents Column11 As DataGridViewTextBoxColumn
    Public WithEvents Column12 As DataGridViewTextBoxColumn
    Public WithEvents btnVerticalTable As Button
    Public WithEvents btnVerticalCSV As Button
    Public WithEvents dgvVerticalGeometry As DataGridView
    Public WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Public WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Public WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Public WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Public WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Public WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Public WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Public WithEvents DataGridViewTextBoxColumn8 As DataGridViewTextBoxColumn
    Public WithEvents DataGridViewTextBoxColumn9 As DataGridViewTextBoxColumn
    Public WithEvents Column13 As DataGridViewTextBoxColumn
    Public WithEvents DataGridViewTextBoxColumn11 As DataGridViewTextBoxColumn
    Public WithEvents DataGridViewTextBoxColumn12 As DataGridViewTextBoxColumn
    Public WithEvents GroupBox4 As GroupBox
    Public WithEvents GroupBox3 As GroupBox
    Public WithEvents cboSightTables As ComboBox
    Public WithEvents lstChainages As ListBox
    Public WithEvents picPlanarSightCheck As PictureBox
    Public WithEvents htmlStart As TextBox
End Class
