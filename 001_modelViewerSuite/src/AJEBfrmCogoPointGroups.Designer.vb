Partial Class AJEBfrmCogoPointGroups
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmCogoPointGroups))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSetAsGlobal = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lstPointGroups = New System.Windows.Forms.ListBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grpTabs = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.btnExportSHP = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkZoom = New System.Windows.Forms.CheckBox()
        Me.btnPointOptions = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cboFileFormat = New System.Windows.Forms.ComboBox()
        Me.btnEditFileFormats = New System.Windows.Forms.Button()
        Me.btnExportCSV1 = New System.Windows.Forms.Button()
        Me.txtPointZoom = New System.Windows.Forms.TextBox()
        Me.btnOutputTable1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTotalPointsPG = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnPropertyList = New System.Windows.Forms.Button()
        Me.chkUsePropertyList = New System.Windows.Forms.CheckBox()
        Me.dgvPointList = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkIncludeAllPoints = New System.Windows.Forms.CheckBox()
        Me.btnSelectPtsInclude = New System.Windows.Forms.Button()
        Me.btnDeleteInclude = New System.Windows.Forms.Button()
        Me.btnAddInclude = New System.Windows.Forms.Button()
        Me.dgvIncludeConditions = New System.Windows.Forms.DataGridView()
        Me.Column7 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.dgvExcludeConditions = New System.Windows.Forms.DataGridView()
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewComboBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSelectPtsExclude = New System.Windows.Forms.Button()
        Me.btnDeleteExclude = New System.Windows.Forms.Button()
        Me.btnAddExclude = New System.Windows.Forms.Button()
        Me.btnChangeStyle = New System.Windows.Forms.Button()
        Me.btnEditPosition = New System.Windows.Forms.Button()
        Me.btnRenumber = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.grpDetails1 = New System.Windows.Forms.GroupBox()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.grpDetails2 = New System.Windows.Forms.GroupBox()
        Me.chkCreateSurface = New System.Windows.Forms.CheckBox()
        Me.txtSurfaceName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.lblTotalPoints = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnDeleteAllPoints = New System.Windows.Forms.Button()
        Me.chkShowPoints = New System.Windows.Forms.CheckBox()
        Me.grpPointVisibility = New System.Windows.Forms.GroupBox()
        Me.chkSymbolOnly = New System.Windows.Forms.CheckBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RenumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncrementToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElevationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncrementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromSurfaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvertCodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DMoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OffsetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditDynamicPositionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HorizontalPositionOnlyKeepReferencesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HorizontalOnlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerticalOnlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BothToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReplaceStyleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StyleFromCodeSetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AppendPropertyListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenInGoogleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.CombineDuplicateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.OutputConvexHullToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DuplicatesKeepLowestElevationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DuplicatesKeepHighestElevationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.grpTabs.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvPointList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvIncludeConditions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgvExcludeConditions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDetails1.SuspendLayout()
        Me.grpDetails2.SuspendLayout()
        Me.grpPointVisibility.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnSetAsGlobal)
        Me.GroupBox1.Controls.Add(Me.btnDelete)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.lstPointGroups)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(213, 614)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Groups"
        '
        'btnSetAsGlobal
        '
        Me.btnSetAsGlobal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSetAsGlobal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSetAsGlobal.Location = New System.Drawing.Point(7, 575)
        Me.btnSetAsGlobal.Name = "btnSetAsGlobal"
        Me.btnSetAsGlobal.Size = New System.Drawing.Size(198, 23)
        Me.btnSetAsGlobal.TabIndex = 29
        Me.btnSetAsGlobal.Text = "Set As Global"
        Me.btnSetAsGlobal.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(7, 548)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(198, 23)
        Me.btnDelete.TabIndex = 26
        Me.btnDelete.Text = "      Delete Point Group"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Image = Global.modelViewerSuite.My.Resources.Resources.Add_16x16
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.Location = New System.Drawing.Point(7, 522)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(198, 23)
        Me.btnAdd.TabIndex = 25
        Me.btnAdd.Text = "      Add Point Group"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lstPointGroups
        '
        Me.lstPointGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstPointGroups.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstPointGroups.FormattingEnabled = True
        Me.lstPointGroups.ItemHeight = 15
        Me.lstPointGroups.Location = New System.Drawing.Point(5, 22)
        Me.lstPointGroups.Name = "lstPointGroups"
        Me.lstPointGroups.Size = New System.Drawing.Size(201, 482)
        Me.lstPointGroups.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(965, 627)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(152, 35)
        Me.btnClose.TabIndex = 18
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'grpTabs
        '
        Me.grpTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTabs.Controls.Add(Me.TabPage4)
        Me.grpTabs.Controls.Add(Me.TabPage2)
        Me.grpTabs.Controls.Add(Me.TabPage3)
        Me.grpTabs.Enabled = False
        Me.grpTabs.Location = New System.Drawing.Point(227, 69)
        Me.grpTabs.Name = "grpTabs"
        Me.grpTabs.SelectedIndex = 0
        Me.grpTabs.Size = New System.Drawing.Size(892, 551)
        Me.grpTabs.TabIndex = 0
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.btnExportSHP)
        Me.TabPage4.Controls.Add(Me.Button1)
        Me.TabPage4.Controls.Add(Me.btnSearch)
        Me.TabPage4.Controls.Add(Me.chkZoom)
        Me.TabPage4.Controls.Add(Me.btnPointOptions)
        Me.TabPage4.Controls.Add(Me.GroupBox5)
        Me.TabPage4.Controls.Add(Me.txtPointZoom)
        Me.TabPage4.Controls.Add(Me.btnOutputTable1)
        Me.TabPage4.Controls.Add(Me.Label3)
        Me.TabPage4.Controls.Add(Me.lblTotalPointsPG)
        Me.TabPage4.Controls.Add(Me.GroupBox2)
        Me.TabPage4.Controls.Add(Me.dgvPointList)
        Me.TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(884, 523)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Point List"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'btnExportSHP
        '
        Me.btnExportSHP.Image = CType(resources.GetObject("btnExportSHP.Image"), System.Drawing.Image)
        Me.btnExportSHP.Location = New System.Drawing.Point(790, 19)
        Me.btnExportSHP.Name = "btnExportSHP"
        Me.btnExportSHP.Size = New System.Drawing.Size(31, 31)
        Me.btnExportSHP.TabIndex = 61
        Me.ToolTip1.SetToolTip(Me.btnExportSHP, "Export ESRI SHP File")
        Me.btnExportSHP.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(759, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(31, 31)
        Me.Button1.TabIndex = 60
        Me.ToolTip1.SetToolTip(Me.Button1, "Export KML (Google Earth)")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Image = Global.modelViewerSuite.My.Resources.Resources.ZoomPoint_NoBG
        Me.btnSearch.Location = New System.Drawing.Point(728, 19)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(31, 31)
        Me.btnSearch.TabIndex = 59
        Me.ToolTip1.SetToolTip(Me.btnSearch, "List points in new dialog")
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'chkZoom
        '
        Me.chkZoom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkZoom.AutoSize = True
        Me.chkZoom.Checked = True
        Me.chkZoom.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkZoom.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkZoom.Location = New System.Drawing.Point(627, 482)
        Me.chkZoom.Name = "chkZoom"
        Me.chkZoom.Size = New System.Drawing.Size(83, 19)
        Me.chkZoom.TabIndex = 58
        Me.chkZoom.Text = "Auto Zoom"
        Me.chkZoom.UseVisualStyleBackColor = True
        '
        'btnPointOptions
        '
        Me.btnPointOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPointOptions.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnPointOptions.Location = New System.Drawing.Point(16, 471)
        Me.btnPointOptions.Name = "btnPointOptions"
        Me.btnPointOptions.Size = New System.Drawing.Size(124, 31)
        Me.btnPointOptions.TabIndex = 57
        Me.btnPointOptions.Text = "Options"
        Me.btnPointOptions.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cboFileFormat)
        Me.GroupBox5.Controls.Add(Me.btnEditFileFormats)
        Me.GroupBox5.Controls.Add(Me.btnExportCSV1)
        Me.GroupBox5.Location = New System.Drawing.Point(308, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(383, 58)
        Me.GroupBox5.TabIndex = 56
        Me.GroupBox5.TabStop = False
        '
        'cboFileFormat
        '
        Me.cboFileFormat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboFileFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFileFormat.FormattingEnabled = True
        Me.cboFileFormat.Location = New System.Drawing.Point(46, 20)
        Me.cboFileFormat.Name = "cboFileFormat"
        Me.cboFileFormat.Size = New System.Drawing.Size(297, 23)
        Me.cboFileFormat.TabIndex = 52
        '
        'btnEditFileFormats
        '
        Me.btnEditFileFormats.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEditFileFormats.Image = Global.modelViewerSuite.My.Resources.Resources.Edit_16x16
        Me.btnEditFileFormats.Location = New System.Drawing.Point(349, 19)
        Me.btnEditFileFormats.Name = "btnEditFileFormats"
        Me.btnEditFileFormats.Size = New System.Drawing.Size(24, 25)
        Me.btnEditFileFormats.TabIndex = 55
        Me.btnEditFileFormats.UseVisualStyleBackColor = True
        '
        'btnExportCSV1
        '
        Me.btnExportCSV1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExportCSV1.Image = Global.modelViewerSuite.My.Resources.Resources.OutputToFile1
        Me.btnExportCSV1.Location = New System.Drawing.Point(8, 16)
        Me.btnExportCSV1.Name = "btnExportCSV1"
        Me.btnExportCSV1.Size = New System.Drawing.Size(31, 31)
        Me.btnExportCSV1.TabIndex = 45
        Me.ToolTip1.SetToolTip(Me.btnExportCSV1, "Export Point Group to file")
        Me.btnExportCSV1.UseVisualStyleBackColor = True
        '
        'txtPointZoom
        '
        Me.txtPointZoom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtPointZoom.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPointZoom.Location = New System.Drawing.Point(587, 479)
        Me.txtPointZoom.Name = "txtPointZoom"
        Me.txtPointZoom.Size = New System.Drawing.Size(34, 23)
        Me.txtPointZoom.TabIndex = 51
        Me.txtPointZoom.Text = "6"
        Me.txtPointZoom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnOutputTable1
        '
        Me.btnOutputTable1.Image = Global.modelViewerSuite.My.Resources.Resources.VGETableView_16
        Me.btnOutputTable1.Location = New System.Drawing.Point(697, 19)
        Me.btnOutputTable1.Name = "btnOutputTable1"
        Me.btnOutputTable1.Size = New System.Drawing.Size(31, 31)
        Me.btnOutputTable1.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.btnOutputTable1, "Output CAD table")
        Me.btnOutputTable1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(521, 482)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 15)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "Zoom level:"
        '
        'lblTotalPointsPG
        '
        Me.lblTotalPointsPG.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalPointsPG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotalPointsPG.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPointsPG.Location = New System.Drawing.Point(152, 475)
        Me.lblTotalPointsPG.Name = "lblTotalPointsPG"
        Me.lblTotalPointsPG.Size = New System.Drawing.Size(363, 26)
        Me.lblTotalPointsPG.TabIndex = 49
        Me.lblTotalPointsPG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnPropertyList)
        Me.GroupBox2.Controls.Add(Me.chkUsePropertyList)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(287, 58)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = False
        '
        'btnPropertyList
        '
        Me.btnPropertyList.Location = New System.Drawing.Point(137, 14)
        Me.btnPropertyList.Name = "btnPropertyList"
        Me.btnPropertyList.Size = New System.Drawing.Size(145, 31)
        Me.btnPropertyList.TabIndex = 3
        Me.btnPropertyList.Text = "Setup Property List"
        Me.btnPropertyList.UseVisualStyleBackColor = True
        '
        'chkUsePropertyList
        '
        Me.chkUsePropertyList.AutoSize = True
        Me.chkUsePropertyList.Location = New System.Drawing.Point(16, 22)
        Me.chkUsePropertyList.Name = "chkUsePropertyList"
        Me.chkUsePropertyList.Size = New System.Drawing.Size(114, 19)
        Me.chkUsePropertyList.TabIndex = 0
        Me.chkUsePropertyList.Text = "Use Property List"
        Me.ToolTip1.SetToolTip(Me.chkUsePropertyList, "Apply custom Property List to Point Group")
        Me.chkUsePropertyList.UseVisualStyleBackColor = True
        '
        'dgvPointList
        '
        Me.dgvPointList.AllowUserToAddRows = False
        Me.dgvPointList.AllowUserToDeleteRows = False
        Me.dgvPointList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPointList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPointList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column10})
        Me.dgvPointList.Location = New System.Drawing.Point(16, 67)
        Me.dgvPointList.Name = "dgvPointList"
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.dgvPointList.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPointList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPointList.Size = New System.Drawing.Size(853, 397)
        Me.dgvPointList.TabIndex = 7
        '
        'Column1
        '
        Me.Column1.HeaderText = "Number"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 135
        '
        'Column2
        '
        Me.Column2.HeaderText = "X"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 135
        '
        'Column3
        '
        Me.Column3.HeaderText = "Y"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 135
        '
        'Column4
        '
        Me.Column4.HeaderText = "Elevation"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 135
        '
        'Column5
        '
        Me.Column5.HeaderText = "Code"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 135
        '
        'Column10
        '
        Me.Column10.HeaderText = "Layer"
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 135
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(884, 523)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Include"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.chkIncludeAllPoints)
        Me.GroupBox3.Controls.Add(Me.btnSelectPtsInclude)
        Me.GroupBox3.Controls.Add(Me.btnDeleteInclude)
        Me.GroupBox3.Controls.Add(Me.btnAddInclude)
        Me.GroupBox3.Controls.Add(Me.dgvIncludeConditions)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(808, 495)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'chkIncludeAllPoints
        '
        Me.chkIncludeAllPoints.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIncludeAllPoints.AutoSize = True
        Me.chkIncludeAllPoints.Location = New System.Drawing.Point(686, 465)
        Me.chkIncludeAllPoints.Name = "chkIncludeAllPoints"
        Me.chkIncludeAllPoints.Size = New System.Drawing.Size(116, 19)
        Me.chkIncludeAllPoints.TabIndex = 29
        Me.chkIncludeAllPoints.Text = "Include all points"
        Me.chkIncludeAllPoints.UseVisualStyleBackColor = True
        '
        'btnSelectPtsInclude
        '
        Me.btnSelectPtsInclude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSelectPtsInclude.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectPtsInclude.Location = New System.Drawing.Point(238, 462)
        Me.btnSelectPtsInclude.Name = "btnSelectPtsInclude"
        Me.btnSelectPtsInclude.Size = New System.Drawing.Size(125, 23)
        Me.btnSelectPtsInclude.TabIndex = 28
        Me.btnSelectPtsInclude.Text = "Select Points"
        Me.btnSelectPtsInclude.UseVisualStyleBackColor = True
        '
        'btnDeleteInclude
        '
        Me.btnDeleteInclude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteInclude.Image = CType(resources.GetObject("btnDeleteInclude.Image"), System.Drawing.Image)
        Me.btnDeleteInclude.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteInclude.Location = New System.Drawing.Point(119, 462)
        Me.btnDeleteInclude.Name = "btnDeleteInclude"
        Me.btnDeleteInclude.Size = New System.Drawing.Size(112, 23)
        Me.btnDeleteInclude.TabIndex = 27
        Me.btnDeleteInclude.Text = "      Delete"
        Me.btnDeleteInclude.UseVisualStyleBackColor = True
        '
        'btnAddInclude
        '
        Me.btnAddInclude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddInclude.Image = Global.modelViewerSuite.My.Resources.Resources.Add_16x16
        Me.btnAddInclude.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddInclude.Location = New System.Drawing.Point(10, 462)
        Me.btnAddInclude.Name = "btnAddInclude"
        Me.btnAddInclude.Size = New System.Drawing.Size(103, 23)
        Me.btnAddInclude.TabIndex = 26
        Me.btnAddInclude.Text = "      Add"
        Me.btnAddInclude.UseVisualStyleBackColor = True
        '
        'dgvIncludeConditions
        '
        Me.dgvIncludeConditions.AllowUserToAddRows = False
        Me.dgvIncludeConditions.AllowUserToDeleteRows = False
        Me.dgvIncludeConditions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvIncludeConditions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvIncludeConditions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column7, Me.Column6, Me.Column8, Me.Column9})
        Me.dgvIncludeConditions.Location = New System.Drawing.Point(10, 20)
        Me.dgvIncludeConditions.Name = "dgvIncludeConditions"
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        Me.dgvIncludeConditions.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvIncludeConditions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvIncludeConditions.Size = New System.Drawing.Size(792, 436)
        Me.dgvIncludeConditions.TabIndex = 6
        '
        'Column7
        '
        Me.Column7.HeaderText = "Property"
        Me.Column7.Name = "Column7"
        '
        'Column6
        '
        Me.Column6.HeaderText = "Type"
        Me.Column6.Name = "Column6"
        '
        'Column8
        '
        Me.Column8.HeaderText = "Value 1"
        Me.Column8.Name = "Column8"
        Me.Column8.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column8.Width = 300
        '
        'Column9
        '
        Me.Column9.HeaderText = "Value 2"
        Me.Column9.Name = "Column9"
        Me.Column9.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column9.Width = 150
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(884, 523)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Exclude"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.dgvExcludeConditions)
        Me.GroupBox4.Controls.Add(Me.btnSelectPtsExclude)
        Me.GroupBox4.Controls.Add(Me.btnDeleteExclude)
        Me.GroupBox4.Controls.Add(Me.btnAddExclude)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(825, 476)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        '
        'dgvExcludeConditions
        '
        Me.dgvExcludeConditions.AllowUserToAddRows = False
        Me.dgvExcludeConditions.AllowUserToDeleteRows = False
        Me.dgvExcludeConditions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvExcludeConditions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvExcludeConditions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewComboBoxColumn1, Me.DataGridViewComboBoxColumn2, Me.DataGridViewComboBoxColumn3, Me.DataGridViewComboBoxColumn4})
        Me.dgvExcludeConditions.Location = New System.Drawing.Point(10, 20)
        Me.dgvExcludeConditions.Name = "dgvExcludeConditions"
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        Me.dgvExcludeConditions.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvExcludeConditions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvExcludeConditions.Size = New System.Drawing.Size(809, 417)
        Me.dgvExcludeConditions.TabIndex = 30
        '
        'DataGridViewComboBoxColumn1
        '
        Me.DataGridViewComboBoxColumn1.HeaderText = "Property"
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        '
        'DataGridViewComboBoxColumn2
        '
        Me.DataGridViewComboBoxColumn2.HeaderText = "Type"
        Me.DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        '
        'DataGridViewComboBoxColumn3
        '
        Me.DataGridViewComboBoxColumn3.HeaderText = "Value 1"
        Me.DataGridViewComboBoxColumn3.Name = "DataGridViewComboBoxColumn3"
        Me.DataGridViewComboBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewComboBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewComboBoxColumn3.Width = 300
        '
        'DataGridViewComboBoxColumn4
        '
        Me.DataGridViewComboBoxColumn4.HeaderText = "Value 2"
        Me.DataGridViewComboBoxColumn4.Name = "DataGridViewComboBoxColumn4"
        Me.DataGridViewComboBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewComboBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewComboBoxColumn4.Width = 150
        '
        'btnSelectPtsExclude
        '
        Me.btnSelectPtsExclude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSelectPtsExclude.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectPtsExclude.Location = New System.Drawing.Point(238, 443)
        Me.btnSelectPtsExclude.Name = "btnSelectPtsExclude"
        Me.btnSelectPtsExclude.Size = New System.Drawing.Size(125, 23)
        Me.btnSelectPtsExclude.TabIndex = 29
        Me.btnSelectPtsExclude.Text = "Select Points"
        Me.btnSelectPtsExclude.UseVisualStyleBackColor = True
        '
        'btnDeleteExclude
        '
        Me.btnDeleteExclude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteExclude.Image = CType(resources.GetObject("btnDeleteExclude.Image"), System.Drawing.Image)
        Me.btnDeleteExclude.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteExclude.Location = New System.Drawing.Point(119, 443)
        Me.btnDeleteExclude.Name = "btnDeleteExclude"
        Me.btnDeleteExclude.Size = New System.Drawing.Size(112, 23)
        Me.btnDeleteExclude.TabIndex = 27
        Me.btnDeleteExclude.Text = "      Delete"
        Me.btnDeleteExclude.UseVisualStyleBackColor = True
        '
        'btnAddExclude
        '
        Me.btnAddExclude.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddExclude.Image = Global.modelViewerSuite.My.Resources.Resources.Add_16x16
        Me.btnAddExclude.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddExclude.Location = New System.Drawing.Point(10, 443)
        Me.btnAddExclude.Name = "btnAddExclude"
        Me.btnAddExclude.Size = New System.Drawing.Size(103, 23)
        Me.btnAddExclude.TabIndex = 26
        Me.btnAddExclude.Text = "      Add"
        Me.btnAddExclude.UseVisualStyleBackColor = True
        '
        'btnChangeStyle
        '
        Me.btnChangeStyle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnChangeStyle.Location = New System.Drawing.Point(411, 629)
        Me.btnChangeStyle.Name = "btnChangeStyle"
        Me.btnChangeStyle.Size = New System.Drawing.Size(86, 31)
        Me.btnChangeStyle.TabIndex = 58
        Me.btnChangeStyle.Text = "Change Style"
        Me.ToolTip1.SetToolTip(Me.btnChangeStyle, "Edit the position of selected dynamically positioned COGO Points")
        Me.btnChangeStyle.UseVisualStyleBackColor = True
        Me.btnChangeStyle.Visible = False
        '
        'btnEditPosition
        '
        Me.btnEditPosition.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEditPosition.Location = New System.Drawing.Point(316, 629)
        Me.btnEditPosition.Name = "btnEditPosition"
        Me.btnEditPosition.Size = New System.Drawing.Size(92, 31)
        Me.btnEditPosition.TabIndex = 57
        Me.btnEditPosition.Text = "Edit Position"
        Me.ToolTip1.SetToolTip(Me.btnEditPosition, "Edit the position of selected dynamically positioned COGO Points")
        Me.btnEditPosition.UseVisualStyleBackColor = True
        Me.btnEditPosition.Visible = False
        '
        'btnRenumber
        '
        Me.btnRenumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRenumber.Location = New System.Drawing.Point(234, 629)
        Me.btnRenumber.Name = "btnRenumber"
        Me.btnRenumber.Size = New System.Drawing.Size(79, 31)
        Me.btnRenumber.TabIndex = 53
        Me.btnRenumber.Text = "Renumber"
        Me.ToolTip1.SetToolTip(Me.btnRenumber, "Renumber selected COGO Points")
        Me.btnRenumber.UseVisualStyleBackColor = True
        Me.btnRenumber.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name: "
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(72, 25)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(209, 23)
        Me.txtName.TabIndex = 1
        '
        'grpDetails1
        '
        Me.grpDetails1.Controls.Add(Me.btnRefresh)
        Me.grpDetails1.Controls.Add(Me.txtName)
        Me.grpDetails1.Controls.Add(Me.Label1)
        Me.grpDetails1.Enabled = False
        Me.grpDetails1.Location = New System.Drawing.Point(231, 6)
        Me.grpDetails1.Name = "grpDetails1"
        Me.grpDetails1.Size = New System.Drawing.Size(378, 57)
        Me.grpDetails1.TabIndex = 19
        Me.grpDetails1.TabStop = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnRefresh.Image = Global.modelViewerSuite.My.Resources.Resources.Update_Small
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.Location = New System.Drawing.Point(287, 20)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(85, 31)
        Me.btnRefresh.TabIndex = 47
        Me.btnRefresh.Text = "      Update"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'grpDetails2
        '
        Me.grpDetails2.Controls.Add(Me.chkCreateSurface)
        Me.grpDetails2.Controls.Add(Me.txtSurfaceName)
        Me.grpDetails2.Controls.Add(Me.Label2)
        Me.grpDetails2.Enabled = False
        Me.grpDetails2.Location = New System.Drawing.Point(619, 6)
        Me.grpDetails2.Name = "grpDetails2"
        Me.grpDetails2.Size = New System.Drawing.Size(243, 57)
        Me.grpDetails2.TabIndex = 20
        Me.grpDetails2.TabStop = False
        '
        'chkCreateSurface
        '
        Me.chkCreateSurface.AutoSize = True
        Me.chkCreateSurface.Location = New System.Drawing.Point(12, 0)
        Me.chkCreateSurface.Name = "chkCreateSurface"
        Me.chkCreateSurface.Size = New System.Drawing.Size(102, 19)
        Me.chkCreateSurface.TabIndex = 2
        Me.chkCreateSurface.Text = "Create Surface"
        Me.chkCreateSurface.UseVisualStyleBackColor = True
        '
        'txtSurfaceName
        '
        Me.txtSurfaceName.Location = New System.Drawing.Point(102, 25)
        Me.txtSurfaceName.Name = "txtSurfaceName"
        Me.txtSurfaceName.Size = New System.Drawing.Size(125, 23)
        Me.txtSurfaceName.TabIndex = 1
        Me.txtSurfaceName.Text = "Unnamed Surface"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Surface Name: "
        '
        'lblTotalPoints
        '
        Me.lblTotalPoints.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalPoints.AutoSize = True
        Me.lblTotalPoints.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPoints.Location = New System.Drawing.Point(12, 635)
        Me.lblTotalPoints.Name = "lblTotalPoints"
        Me.lblTotalPoints.Size = New System.Drawing.Size(0, 17)
        Me.lblTotalPoints.TabIndex = 21
        '
        'btnDeleteAllPoints
        '
        Me.btnDeleteAllPoints.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteAllPoints.Image = CType(resources.GetObject("btnDeleteAllPoints.Image"), System.Drawing.Image)
        Me.btnDeleteAllPoints.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteAllPoints.Location = New System.Drawing.Point(500, 629)
        Me.btnDeleteAllPoints.Name = "btnDeleteAllPoints"
        Me.btnDeleteAllPoints.Size = New System.Drawing.Size(84, 31)
        Me.btnDeleteAllPoints.TabIndex = 48
        Me.btnDeleteAllPoints.Text = "      Delete"
        Me.ToolTip1.SetToolTip(Me.btnDeleteAllPoints, "Delete selected COGO Points")
        Me.btnDeleteAllPoints.UseVisualStyleBackColor = True
        Me.btnDeleteAllPoints.Visible = False
        '
        'chkShowPoints
        '
        Me.chkShowPoints.AutoSize = True
        Me.chkShowPoints.Checked = True
        Me.chkShowPoints.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowPoints.Location = New System.Drawing.Point(16, 27)
        Me.chkShowPoints.Name = "chkShowPoints"
        Me.chkShowPoints.Size = New System.Drawing.Size(91, 19)
        Me.chkShowPoints.TabIndex = 22
        Me.chkShowPoints.Text = "Show Points"
        Me.chkShowPoints.UseVisualStyleBackColor = True
        '
        'grpPointVisibility
        '
        Me.grpPointVisibility.Controls.Add(Me.chkSymbolOnly)
        Me.grpPointVisibility.Controls.Add(Me.chkShowPoints)
        Me.grpPointVisibility.Enabled = False
        Me.grpPointVisibility.Location = New System.Drawing.Point(868, 6)
        Me.grpPointVisibility.Name = "grpPointVisibility"
        Me.grpPointVisibility.Size = New System.Drawing.Size(219, 57)
        Me.grpPointVisibility.TabIndex = 23
        Me.grpPointVisibility.TabStop = False
        Me.grpPointVisibility.Text = "Point Visibility"
        '
        'chkSymbolOnly
        '
        Me.chkSymbolOnly.AutoSize = True
        Me.chkSymbolOnly.Location = New System.Drawing.Point(113, 27)
        Me.chkSymbolOnly.Name = "chkSymbolOnly"
        Me.chkSymbolOnly.Size = New System.Drawing.Size(94, 19)
        Me.chkSymbolOnly.TabIndex = 23
        Me.chkSymbolOnly.Text = "Symbol Only"
        Me.chkSymbolOnly.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenumberToolStripMenuItem, Me.ElevationToolStripMenuItem, Me.EditCodeToolStripMenuItem, Me.ConvertCodesToolStripMenuItem, Me.ToolStripSeparator5, Me.MoveToolStripMenuItem, Me.ToolStripSeparator3, Me.EditDynamicPositionToolStripMenuItem, Me.ToolStripSeparator2, Me.ReplaceStyleToolStripMenuItem, Me.StyleFromCodeSetToolStripMenuItem, Me.AppendPropertyListToolStripMenuItem, Me.ToolStripSeparator1, Me.OpenInGoogleToolStripMenuItem, Me.ToolStripSeparator7, Me.CombineDuplicateToolStripMenuItem, Me.ToolStripSeparator6, Me.OutputConvexHullToolStripMenuItem, Me.ToolStripSeparator4, Me.DeleteToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(220, 332)
        '
        'RenumberToolStripMenuItem
        '
        Me.RenumberToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetToolStripMenuItem1, Me.IncrementToolStripMenuItem1})
        Me.RenumberToolStripMenuItem.Name = "RenumberToolStripMenuItem"
        Me.RenumberToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.RenumberToolStripMenuItem.Text = "Number"
        '
        'SetToolStripMenuItem1
        '
        Me.SetToolStripMenuItem1.Name = "SetToolStripMenuItem1"
        Me.SetToolStripMenuItem1.Size = New System.Drawing.Size(128, 22)
        Me.SetToolStripMenuItem1.Text = "Sequence"
        '
        'IncrementToolStripMenuItem1
        '
        Me.IncrementToolStripMenuItem1.Name = "IncrementToolStripMenuItem1"
        Me.IncrementToolStripMenuItem1.Size = New System.Drawing.Size(128, 22)
        Me.IncrementToolStripMenuItem1.Text = "Increment"
        '
        'ElevationToolStripMenuItem
        '
        Me.ElevationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetToolStripMenuItem, Me.IncrementToolStripMenuItem, Me.FromSurfaceToolStripMenuItem})
        Me.ElevationToolStripMenuItem.Name = "ElevationToolStripMenuItem"
        Me.ElevationToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ElevationToolStripMenuItem.Text = "Elevation"
        '
        'SetToolStripMenuItem
        '
        Me.SetToolStripMenuItem.Name = "SetToolStripMenuItem"
        Me.SetToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.SetToolStripMenuItem.Text = "Set"
        '
        'IncrementToolStripMenuItem
        '
        Me.IncrementToolStripMenuItem.Name = "IncrementToolStripMenuItem"
        Me.IncrementToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.IncrementToolStripMenuItem.Text = "Increment"
        '
        'FromSurfaceToolStripMenuItem
        '
        Me.FromSurfaceToolStripMenuItem.Name = "FromSurfaceToolStripMenuItem"
        Me.FromSurfaceToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.FromSurfaceToolStripMenuItem.Text = "From Surface"
        '
        'EditCodeToolStripMenuItem
        '
        Me.EditCodeToolStripMenuItem.Name = "EditCodeToolStripMenuItem"
        Me.EditCodeToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.EditCodeToolStripMenuItem.Text = "Set Code"
        '
        'ConvertCodesToolStripMenuItem
        '
        Me.ConvertCodesToolStripMenuItem.Name = "ConvertCodesToolStripMenuItem"
        Me.ConvertCodesToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ConvertCodesToolStripMenuItem.Text = "Replace Codes"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(216, 6)
        '
        'MoveToolStripMenuItem
        '
        Me.MoveToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DMoveToolStripMenuItem, Me.ScaleToolStripMenuItem, Me.RToolStripMenuItem, Me.OffsetToolStripMenuItem})
        Me.MoveToolStripMenuItem.Name = "MoveToolStripMenuItem"
        Me.MoveToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.MoveToolStripMenuItem.Text = "2d Transformation"
        '
        'DMoveToolStripMenuItem
        '
        Me.DMoveToolStripMenuItem.Name = "DMoveToolStripMenuItem"
        Me.DMoveToolStripMenuItem.Size = New System.Drawing.Size(108, 22)
        Me.DMoveToolStripMenuItem.Text = "Move"
        '
        'ScaleToolStripMenuItem
        '
        Me.ScaleToolStripMenuItem.Name = "ScaleToolStripMenuItem"
        Me.ScaleToolStripMenuItem.Size = New System.Drawing.Size(108, 22)
        Me.ScaleToolStripMenuItem.Text = "Scale"
        '
        'RToolStripMenuItem
        '
        Me.RToolStripMenuItem.Name = "RToolStripMenuItem"
        Me.RToolStripMenuItem.Size = New System.Drawing.Size(108, 22)
        Me.RToolStripMenuItem.Text = "Rotate"
        '
        'OffsetToolStripMenuItem
        '
        Me.OffsetToolStripMenuItem.Name = "OffsetToolStripMenuItem"
        Me.OffsetToolStripMenuItem.Size = New System.Drawing.Size(108, 22)
        Me.OffsetToolStripMenuItem.Text = "Offset"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(216, 6)
        '
        'EditDynamicPositionToolStripMenuItem
        '
        Me.EditDynamicPositionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HorizontalPositionOnlyKeepReferencesToolStripMenuItem, Me.HorizontalOnlyToolStripMenuItem, Me.VerticalOnlyToolStripMenuItem, Me.BothToolStripMenuItem})
        Me.EditDynamicPositionToolStripMenuItem.Name = "EditDynamicPositionToolStripMenuItem"
        Me.EditDynamicPositionToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.EditDynamicPositionToolStripMenuItem.Text = "Edit Dynamic Position"
        '
        'HorizontalPositionOnlyKeepReferencesToolStripMenuItem
        '
        Me.HorizontalPositionOnlyKeepReferencesToolStripMenuItem.Name = "HorizontalPositionOnlyKeepReferencesToolStripMenuItem"
        Me.HorizontalPositionOnlyKeepReferencesToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.HorizontalPositionOnlyKeepReferencesToolStripMenuItem.Text = "Horizontal Position Only (Keep References)"
        '
        'HorizontalOnlyToolStripMenuItem
        '
        Me.HorizontalOnlyToolStripMenuItem.Name = "HorizontalOnlyToolStripMenuItem"
        Me.HorizontalOnlyToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.HorizontalOnlyToolStripMenuItem.Text = "Horizontal Position Only"
        '
        'VerticalOnlyToolStripMenuItem
        '
        Me.VerticalOnlyToolStripMenuItem.Name = "VerticalOnlyToolStripMenuItem"
        Me.VerticalOnlyToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.VerticalOnlyToolStripMenuItem.Text = "Vertical Position Only"
        '
        'BothToolStripMenuItem
        '
        Me.BothToolStripMenuItem.Name = "BothToolStripMenuItem"
        Me.BothToolStripMenuItem.Size = New System.Drawing.Size(300, 22)
        Me.BothToolStripMenuItem.Text = "Both"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(216, 6)
        '
        'ReplaceStyleToolStripMenuItem
        '
        Me.ReplaceStyleToolStripMenuItem.Name = "ReplaceStyleToolStripMenuItem"
        Me.ReplaceStyleToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ReplaceStyleToolStripMenuItem.Text = "Replace Style"
        '
        'StyleFromCodeSetToolStripMenuItem
        '
        Me.StyleFromCodeSetToolStripMenuItem.Name = "StyleFromCodeSetToolStripMenuItem"
        Me.StyleFromCodeSetToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.StyleFromCodeSetToolStripMenuItem.Text = "Apply Styles From Code Set"
        '
        'AppendPropertyListToolStripMenuItem
        '
        Me.AppendPropertyListToolStripMenuItem.Name = "AppendPropertyListToolStripMenuItem"
        Me.AppendPropertyListToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.AppendPropertyListToolStripMenuItem.Text = "Append Property List"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(216, 6)
        '
        'OpenInGoogleToolStripMenuItem
        '
        Me.OpenInGoogleToolStripMenuItem.Name = "OpenInGoogleToolStripMenuItem"
        Me.OpenInGoogleToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.OpenInGoogleToolStripMenuItem.Text = "Google Launch"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(216, 6)
        '
        'CombineDuplicateToolStripMenuItem
        '
        Me.CombineDuplicateToolStripMenuItem.Name = "CombineDuplicateToolStripMenuItem"
        Me.CombineDuplicateToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.CombineDuplicateToolStripMenuItem.Text = "Combine Duplicate Points"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(216, 6)
        '
        'OutputConvexHullToolStripMenuItem
        '
        Me.OutputConvexHullToolStripMenuItem.Name = "OutputConvexHullToolStripMenuItem"
        Me.OutputConvexHullToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.OutputConvexHullToolStripMenuItem.Text = "Output Convex Hull"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(216, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteSelectedToolStripMenuItem, Me.DuplicatesKeepLowestElevationToolStripMenuItem, Me.DuplicatesKeepHighestElevationToolStripMenuItem})
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'DeleteSelectedToolStripMenuItem
        '
        Me.DeleteSelectedToolStripMenuItem.Name = "DeleteSelectedToolStripMenuItem"
        Me.DeleteSelectedToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.DeleteSelectedToolStripMenuItem.Text = "Delete Selected"
        '
        'DuplicatesKeepLowestElevationToolStripMenuItem
        '
        Me.DuplicatesKeepLowestElevationToolStripMenuItem.Name = "DuplicatesKeepLowestElevationToolStripMenuItem"
        Me.DuplicatesKeepLowestElevationToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.DuplicatesKeepLowestElevationToolStripMenuItem.Text = "Duplicates (Keep Lowest Elevation)"
        '
        'DuplicatesKeepHighestElevationToolStripMenuItem
        '
        Me.DuplicatesKeepHighestElevationToolStripMenuItem.Name = "DuplicatesKeepHighestElevationToolStripMenuItem"
        Me.DuplicatesKeepHighestElevationToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.DuplicatesKeepHighestElevationToolStripMenuItem.Text = "Duplicates (Keep Highest Elevation)"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'AJEBfrmCogoPointGroups
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1124, 666)
        Me.Controls.Add(Me.btnChangeStyle)
        Me.Controls.Add(Me.btnEditPosition)
        Me.Controls.Add(Me.grpPointVisibility)
        Me.Controls.Add(Me.btnRenumber)
        Me.Controls.Add(Me.lblTotalPoints)
        Me.Controls.Add(Me.grpDetails2)
        Me.Controls.Add(Me.grpDetails1)
        Me.Controls.Add(Me.grpTabs)
        Me.Controls.Add(Me.btnDeleteAllPoints)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmCogoPointGroups"
        Me.Text = "Point Groups"
        Me.GroupBox1.ResumeLayout(False)
        Me.grpTabs.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvPointList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dgvIncludeConditions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.dgvExcludeConditions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDetails1.ResumeLayout(False)
        Me.grpDetails1.PerformLayout()
        Me.grpDetails2.ResumeLayout(False)
        Me.grpDetails2.PerformLayout()
        Me.grpPointVisibility.ResumeLayout(False)
        Me.grpPointVisibility.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
