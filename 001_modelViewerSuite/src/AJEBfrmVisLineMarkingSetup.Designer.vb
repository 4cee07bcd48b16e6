<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisLineMarkingSetup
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnEditStyle = New System.Windows.Forms.Button()
        Me.btnAddSightDistance = New System.Windows.Forms.Button()
        Me.cboLMStyle = New System.Windows.Forms.ComboBox()
        Me.btnAddRegion = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblPointStatus = New System.Windows.Forms.Label()
        Me.txtOffset = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cboSurfaceList = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnPickPoint = New System.Windows.Forms.Button()
        Me.txtEndChainage = New System.Windows.Forms.TextBox()
        Me.label44 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtStartChainage = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboAlignmentList = New System.Windows.Forms.ComboBox()
        Me.dgvLMTable = New System.Windows.Forms.DataGridView()
        Me.Col1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnDeleteSelected = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSaveTable = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btnCalculateLaneMarking = New System.Windows.Forms.Button()
        Me.grpLineDetails = New System.Windows.Forms.GroupBox()
        Me.btnExplodeLaneLine = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.btnPickEndChainage = New System.Windows.Forms.Button()
        Me.txtByLaneStartChainage = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtByLaneEndChainage = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnPickStartChainage = New System.Windows.Forms.Button()
        Me.txtByLaneName = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnSetByLanePosition = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.lblWarningSTDirection = New System.Windows.Forms.Label()
        Me.btnShowLaneStyles = New System.Windows.Forms.Button()
        Me.btnShowSightTables2 = New System.Windows.Forms.Button()
        Me.btnShowSightTables1 = New System.Windows.Forms.Button()
        Me.cboByLaneStyle = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboByLaneSightTable2 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboByLaneSightTable1 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lstLaneLineList = New System.Windows.Forms.ListBox()
        Me.btnDeleteLine = New System.Windows.Forms.Button()
        Me.btnAddLine = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.dgvLMLayers = New System.Windows.Forms.DataGridView()
        Me.Col2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Col3 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Col4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.btnAddLayer = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvLMTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.grpLineDetails.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvLMLayers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnEditStyle)
        Me.GroupBox3.Controls.Add(Me.btnAddSightDistance)
        Me.GroupBox3.Controls.Add(Me.cboLMStyle)
        Me.GroupBox3.Controls.Add(Me.btnAddRegion)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.lblPointStatus)
        Me.GroupBox3.Controls.Add(Me.txtOffset)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.cboSurfaceList)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.btnPickPoint)
        Me.GroupBox3.Controls.Add(Me.txtEndChainage)
        Me.GroupBox3.Controls.Add(Me.label44)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtStartChainage)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 37)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(654, 194)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        '
        'btnEditStyle
        '
        Me.btnEditStyle.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditStyle.Location = New System.Drawing.Point(545, 107)
        Me.btnEditStyle.Name = "btnEditStyle"
        Me.btnEditStyle.Size = New System.Drawing.Size(25, 25)
        Me.btnEditStyle.TabIndex = 31
        Me.btnEditStyle.UseVisualStyleBackColor = True
        '
        'btnAddSightDistance
        '
        Me.btnAddSightDistance.Image = My.Resources.Resources.Add_16x16
        Me.btnAddSightDistance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddSightDistance.Location = New System.Drawing.Point(185, 149)
        Me.btnAddSightDistance.Name = "btnAddSightDistance"
        Me.btnAddSightDistance.Size = New System.Drawing.Size(200, 30)
        Me.btnAddSightDistance.TabIndex = 18
        Me.btnAddSightDistance.Text = "Add using Sight Distance"
        Me.btnAddSightDistance.UseVisualStyleBackColor = True
        Me.btnAddSightDistance.Visible = False
        '
        'cboLMStyle
        '
        Me.cboLMStyle.FormattingEnabled = True
        Me.cboLMStyle.Location = New System.Drawing.Point(136, 109)
        Me.cboLMStyle.Name = "cboLMStyle"
        Me.cboLMStyle.Size = New System.Drawing.Size(403, 23)
        Me.cboLMStyle.TabIndex = 29
        '
        'btnAddRegion
        '
        Me.btnAddRegion.Image = My.Resources.Resources.Add_16x16
        Me.btnAddRegion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddRegion.Location = New System.Drawing.Point(18, 149)
        Me.btnAddRegion.Name = "btnAddRegion"
        Me.btnAddRegion.Size = New System.Drawing.Size(161, 30)
        Me.btnAddRegion.TabIndex = 9
        Me.btnAddRegion.Text = "Add Region"
        Me.btnAddRegion.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 15)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Line Marking Style:"
        '
        'lblPointStatus
        '
        Me.lblPointStatus.AutoSize = True
        Me.lblPointStatus.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPointStatus.Location = New System.Drawing.Point(235, 54)
        Me.lblPointStatus.Name = "lblPointStatus"
        Me.lblPointStatus.Size = New System.Drawing.Size(289, 15)
        Me.lblPointStatus.TabIndex = 28
        Me.lblPointStatus.Text = "Distance from Alignment (left negative, right positive)"
        '
        'txtOffset
        '
        Me.txtOffset.Location = New System.Drawing.Point(136, 51)
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.Size = New System.Drawing.Size(93, 23)
        Me.txtOffset.TabIndex = 12
        Me.txtOffset.Text = ".1"
        Me.txtOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 15)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Offset:"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.PickFromDrawing
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(475, 22)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(27, 23)
        Me.Button1.TabIndex = 19
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cboSurfaceList
        '
        Me.cboSurfaceList.FormattingEnabled = True
        Me.cboSurfaceList.Location = New System.Drawing.Point(136, 80)
        Me.cboSurfaceList.Name = "cboSurfaceList"
        Me.cboSurfaceList.Size = New System.Drawing.Size(403, 23)
        Me.cboSurfaceList.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 15)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Surface:"
        '
        'btnPickPoint
        '
        Me.btnPickPoint.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickPoint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickPoint.Location = New System.Drawing.Point(235, 22)
        Me.btnPickPoint.Name = "btnPickPoint"
        Me.btnPickPoint.Size = New System.Drawing.Size(27, 23)
        Me.btnPickPoint.TabIndex = 18
        Me.btnPickPoint.UseVisualStyleBackColor = True
        '
        'txtEndChainage
        '
        Me.txtEndChainage.Location = New System.Drawing.Point(376, 22)
        Me.txtEndChainage.Name = "txtEndChainage"
        Me.txtEndChainage.Size = New System.Drawing.Size(93, 23)
        Me.txtEndChainage.TabIndex = 16
        Me.txtEndChainage.Text = "10000"
        Me.txtEndChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label44
        '
        Me.label44.AutoSize = True
        Me.label44.Location = New System.Drawing.Point(278, 25)
        Me.label44.Name = "label44"
        Me.label44.Size = New System.Drawing.Size(83, 15)
        Me.label44.TabIndex = 17
        Me.label44.Text = "End Chainage:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 15)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Start Chainage:"
        '
        'txtStartChainage
        '
        Me.txtStartChainage.Location = New System.Drawing.Point(136, 22)
        Me.txtStartChainage.Name = "txtStartChainage"
        Me.txtStartChainage.Size = New System.Drawing.Size(93, 23)
        Me.txtStartChainage.TabIndex = 14
        Me.txtStartChainage.Text = "0"
        Me.txtStartChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 15)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Alignment:"
        '
        'cboAlignmentList
        '
        Me.cboAlignmentList.FormattingEnabled = True
        Me.cboAlignmentList.Location = New System.Drawing.Point(93, 11)
        Me.cboAlignmentList.Name = "cboAlignmentList"
        Me.cboAlignmentList.Size = New System.Drawing.Size(572, 23)
        Me.cboAlignmentList.TabIndex = 12
        '
        'dgvLMTable
        '
        Me.dgvLMTable.AllowUserToAddRows = False
        Me.dgvLMTable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLMTable.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col1, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5})
        Me.dgvLMTable.Location = New System.Drawing.Point(6, 22)
        Me.dgvLMTable.Name = "dgvLMTable"
        Me.dgvLMTable.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvLMTable.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLMTable.ShowCellErrors = False
        Me.dgvLMTable.ShowRowErrors = False
        Me.dgvLMTable.Size = New System.Drawing.Size(640, 237)
        Me.dgvLMTable.TabIndex = 7
        '
        'Col1
        '
        Me.Col1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Col1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Col1.HeaderText = "Start"
        Me.Col1.Name = "Col1"
        Me.Col1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Col1.Width = 60
        '
        'Column1
        '
        Me.Column1.HeaderText = "End"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 60
        '
        'Column2
        '
        Me.Column2.HeaderText = "Offset"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 60
        '
        'Column3
        '
        Me.Column3.HeaderText = "Surface"
        Me.Column3.Name = "Column3"
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column3.Width = 180
        '
        'Column4
        '
        Me.Column4.HeaderText = "Style"
        Me.Column4.Name = "Column4"
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column4.Width = 220
        '
        'Column5
        '
        Me.Column5.HeaderText = "Index"
        Me.Column5.Name = "Column5"
        Me.Column5.Visible = False
        Me.Column5.Width = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.btnDeleteSelected)
        Me.GroupBox1.Controls.Add(Me.dgvLMTable)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 237)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(652, 303)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Line Marking"
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.Button2.Location = New System.Drawing.Point(503, 265)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(143, 30)
        Me.Button2.TabIndex = 16
        Me.Button2.Text = "      Clear Table"
        Me.Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnDeleteSelected
        '
        Me.btnDeleteSelected.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDeleteSelected.Location = New System.Drawing.Point(6, 265)
        Me.btnDeleteSelected.Name = "btnDeleteSelected"
        Me.btnDeleteSelected.Size = New System.Drawing.Size(151, 30)
        Me.btnDeleteSelected.TabIndex = 15
        Me.btnDeleteSelected.Text = "      Delete Selected"
        Me.btnDeleteSelected.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDeleteSelected.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(541, 594)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 35)
        Me.btnClose.TabIndex = 17
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSaveTable
        '
        Me.btnSaveTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveTable.Location = New System.Drawing.Point(12, 594)
        Me.btnSaveTable.Name = "btnSaveTable"
        Me.btnSaveTable.Size = New System.Drawing.Size(150, 35)
        Me.btnSaveTable.TabIndex = 15
        Me.btnSaveTable.Text = "OK"
        Me.btnSaveTable.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnApply.Location = New System.Drawing.Point(168, 594)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(150, 35)
        Me.btnApply.TabIndex = 18
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(682, 576)
        Me.TabControl1.TabIndex = 19
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnCalculateLaneMarking)
        Me.TabPage3.Controls.Add(Me.grpLineDetails)
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(674, 548)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "By Lane"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnCalculateLaneMarking
        '
        Me.btnCalculateLaneMarking.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCalculateLaneMarking.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCalculateLaneMarking.Location = New System.Drawing.Point(408, 464)
        Me.btnCalculateLaneMarking.Name = "btnCalculateLaneMarking"
        Me.btnCalculateLaneMarking.Size = New System.Drawing.Size(251, 53)
        Me.btnCalculateLaneMarking.TabIndex = 18
        Me.btnCalculateLaneMarking.Text = "    Compute Lane Line Marking"
        Me.btnCalculateLaneMarking.UseVisualStyleBackColor = True
        '
        'grpLineDetails
        '
        Me.grpLineDetails.Controls.Add(Me.btnExplodeLaneLine)
        Me.grpLineDetails.Controls.Add(Me.GroupBox8)
        Me.grpLineDetails.Controls.Add(Me.txtByLaneName)
        Me.grpLineDetails.Controls.Add(Me.Label8)
        Me.grpLineDetails.Controls.Add(Me.GroupBox5)
        Me.grpLineDetails.Controls.Add(Me.GroupBox6)
        Me.grpLineDetails.Enabled = False
        Me.grpLineDetails.Location = New System.Drawing.Point(244, 9)
        Me.grpLineDetails.Name = "grpLineDetails"
        Me.grpLineDetails.Size = New System.Drawing.Size(415, 441)
        Me.grpLineDetails.TabIndex = 1
        Me.grpLineDetails.TabStop = False
        Me.grpLineDetails.Text = "Line Details"
        '
        'btnExplodeLaneLine
        '
        Me.btnExplodeLaneLine.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExplodeLaneLine.Location = New System.Drawing.Point(219, 405)
        Me.btnExplodeLaneLine.Name = "btnExplodeLaneLine"
        Me.btnExplodeLaneLine.Size = New System.Drawing.Size(180, 23)
        Me.btnExplodeLaneLine.TabIndex = 25
        Me.btnExplodeLaneLine.Text = "Convert to 'By Alignment'"
        Me.btnExplodeLaneLine.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.btnPickEndChainage)
        Me.GroupBox8.Controls.Add(Me.txtByLaneStartChainage)
        Me.GroupBox8.Controls.Add(Me.Label9)
        Me.GroupBox8.Controls.Add(Me.txtByLaneEndChainage)
        Me.GroupBox8.Controls.Add(Me.Label10)
        Me.GroupBox8.Controls.Add(Me.btnPickStartChainage)
        Me.GroupBox8.Location = New System.Drawing.Point(13, 138)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(386, 92)
        Me.GroupBox8.TabIndex = 21
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Chainage Range"
        '
        'btnPickEndChainage
        '
        Me.btnPickEndChainage.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickEndChainage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickEndChainage.Location = New System.Drawing.Point(206, 54)
        Me.btnPickEndChainage.Name = "btnPickEndChainage"
        Me.btnPickEndChainage.Size = New System.Drawing.Size(27, 23)
        Me.btnPickEndChainage.TabIndex = 29
        Me.btnPickEndChainage.UseVisualStyleBackColor = True
        '
        'txtByLaneStartChainage
        '
        Me.txtByLaneStartChainage.Location = New System.Drawing.Point(107, 22)
        Me.txtByLaneStartChainage.Name = "txtByLaneStartChainage"
        Me.txtByLaneStartChainage.Size = New System.Drawing.Size(93, 23)
        Me.txtByLaneStartChainage.TabIndex = 24
        Me.txtByLaneStartChainage.Text = "0"
        Me.txtByLaneStartChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(14, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(87, 15)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "Start Chainage:"
        '
        'txtByLaneEndChainage
        '
        Me.txtByLaneEndChainage.Location = New System.Drawing.Point(107, 54)
        Me.txtByLaneEndChainage.Name = "txtByLaneEndChainage"
        Me.txtByLaneEndChainage.Size = New System.Drawing.Size(93, 23)
        Me.txtByLaneEndChainage.TabIndex = 27
        Me.txtByLaneEndChainage.Text = "10000"
        Me.txtByLaneEndChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 57)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 15)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "End Chainage:"
        '
        'btnPickStartChainage
        '
        Me.btnPickStartChainage.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickStartChainage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickStartChainage.Location = New System.Drawing.Point(206, 22)
        Me.btnPickStartChainage.Name = "btnPickStartChainage"
        Me.btnPickStartChainage.Size = New System.Drawing.Size(27, 23)
        Me.btnPickStartChainage.TabIndex = 26
        Me.btnPickStartChainage.UseVisualStyleBackColor = True
        '
        'txtByLaneName
        '
        Me.txtByLaneName.Location = New System.Drawing.Point(75, 34)
        Me.txtByLaneName.Name = "txtByLaneName"
        Me.txtByLaneName.Size = New System.Drawing.Size(318, 23)
        Me.txtByLaneName.TabIndex = 20
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(20, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 20)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Name:"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnSetByLanePosition)
        Me.GroupBox5.Location = New System.Drawing.Point(13, 67)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(386, 65)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Position"
        '
        'btnSetByLanePosition
        '
        Me.btnSetByLanePosition.Location = New System.Drawing.Point(107, 22)
        Me.btnSetByLanePosition.Name = "btnSetByLanePosition"
        Me.btnSetByLanePosition.Size = New System.Drawing.Size(169, 31)
        Me.btnSetByLanePosition.TabIndex = 20
        Me.btnSetByLanePosition.Text = "Setup Position"
        Me.btnSetByLanePosition.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblWarningSTDirection)
        Me.GroupBox6.Controls.Add(Me.btnShowLaneStyles)
        Me.GroupBox6.Controls.Add(Me.btnShowSightTables2)
        Me.GroupBox6.Controls.Add(Me.btnShowSightTables1)
        Me.GroupBox6.Controls.Add(Me.cboByLaneStyle)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.cboByLaneSightTable2)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.cboByLaneSightTable1)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Location = New System.Drawing.Point(13, 236)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(386, 159)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Type (using sight distance analysis)"
        '
        'lblWarningSTDirection
        '
        Me.lblWarningSTDirection.AutoSize = True
        Me.lblWarningSTDirection.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarningSTDirection.Location = New System.Drawing.Point(25, 130)
        Me.lblWarningSTDirection.Name = "lblWarningSTDirection"
        Me.lblWarningSTDirection.Size = New System.Drawing.Size(336, 15)
        Me.lblWarningSTDirection.TabIndex = 30
        Me.lblWarningSTDirection.Text = "Warning: Both sight tables are calculated in the same direction"
        Me.lblWarningSTDirection.Visible = False
        '
        'btnShowLaneStyles
        '
        Me.btnShowLaneStyles.Image = My.Resources.Resources.Edit_16x16
        Me.btnShowLaneStyles.Location = New System.Drawing.Point(345, 93)
        Me.btnShowLaneStyles.Name = "btnShowLaneStyles"
        Me.btnShowLaneStyles.Size = New System.Drawing.Size(25, 23)
        Me.btnShowLaneStyles.TabIndex = 29
        Me.btnShowLaneStyles.UseVisualStyleBackColor = True
        '
        'btnShowSightTables2
        '
        Me.btnShowSightTables2.Image = My.Resources.Resources.Edit_16x16
        Me.btnShowSightTables2.Location = New System.Drawing.Point(345, 64)
        Me.btnShowSightTables2.Name = "btnShowSightTables2"
        Me.btnShowSightTables2.Size = New System.Drawing.Size(25, 23)
        Me.btnShowSightTables2.TabIndex = 28
        Me.btnShowSightTables2.UseVisualStyleBackColor = True
        '
        'btnShowSightTables1
        '
        Me.btnShowSightTables1.Image = My.Resources.Resources.Edit_16x16
        Me.btnShowSightTables1.Location = New System.Drawing.Point(345, 35)
        Me.btnShowSightTables1.Name = "btnShowSightTables1"
        Me.btnShowSightTables1.Size = New System.Drawing.Size(25, 23)
        Me.btnShowSightTables1.TabIndex = 27
        Me.btnShowSightTables1.UseVisualStyleBackColor = True
        '
        'cboByLaneStyle
        '
        Me.cboByLaneStyle.FormattingEnabled = True
        Me.cboByLaneStyle.Location = New System.Drawing.Point(97, 94)
        Me.cboByLaneStyle.Name = "cboByLaneStyle"
        Me.cboByLaneStyle.Size = New System.Drawing.Size(242, 23)
        Me.cboByLaneStyle.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 97)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 15)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Lane Style:"
        '
        'cboByLaneSightTable2
        '
        Me.cboByLaneSightTable2.FormattingEnabled = True
        Me.cboByLaneSightTable2.Location = New System.Drawing.Point(97, 65)
        Me.cboByLaneSightTable2.Name = "cboByLaneSightTable2"
        Me.cboByLaneSightTable2.Size = New System.Drawing.Size(242, 23)
        Me.cboByLaneSightTable2.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 68)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 15)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Sight Table 2:"
        '
        'cboByLaneSightTable1
        '
        Me.cboByLaneSightTable1.FormattingEnabled = True
        Me.cboByLaneSightTable1.Location = New System.Drawing.Point(97, 36)
        Me.cboByLaneSightTable1.Name = "cboByLaneSightTable1"
        Me.cboByLaneSightTable1.Size = New System.Drawing.Size(242, 23)
        Me.cboByLaneSightTable1.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 39)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Sight Table 1:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lstLaneLineList)
        Me.GroupBox4.Controls.Add(Me.btnDeleteLine)
        Me.GroupBox4.Controls.Add(Me.btnAddLine)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 9)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(222, 522)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Lane Lines"
        '
        'lstLaneLineList
        '
        Me.lstLaneLineList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstLaneLineList.FormattingEnabled = True
        Me.lstLaneLineList.ItemHeight = 15
        Me.lstLaneLineList.Location = New System.Drawing.Point(6, 22)
        Me.lstLaneLineList.Name = "lstLaneLineList"
        Me.lstLaneLineList.Size = New System.Drawing.Size(210, 452)
        Me.lstLaneLineList.TabIndex = 1
        '
        'btnDeleteLine
        '
        Me.btnDeleteLine.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDeleteLine.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteLine.Location = New System.Drawing.Point(109, 489)
        Me.btnDeleteLine.Name = "btnDeleteLine"
        Me.btnDeleteLine.Size = New System.Drawing.Size(97, 23)
        Me.btnDeleteLine.TabIndex = 24
        Me.btnDeleteLine.Text = "      Delete Line"
        Me.btnDeleteLine.UseVisualStyleBackColor = True
        '
        'btnAddLine
        '
        Me.btnAddLine.Image = My.Resources.Resources.Add_16x16
        Me.btnAddLine.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddLine.Location = New System.Drawing.Point(6, 489)
        Me.btnAddLine.Name = "btnAddLine"
        Me.btnAddLine.Size = New System.Drawing.Size(97, 23)
        Me.btnAddLine.TabIndex = 23
        Me.btnAddLine.Text = "      Add Line"
        Me.btnAddLine.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.cboAlignmentList)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(674, 548)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Alignment"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.btnAddLayer)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(674, 548)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "By Layer (Polyline)"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnOpen)
        Me.GroupBox2.Controls.Add(Me.btnSave)
        Me.GroupBox2.Controls.Add(Me.dgvLMLayers)
        Me.GroupBox2.Controls.Add(Me.Button5)
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 52)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(660, 490)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(62, 449)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(50, 35)
        Me.btnOpen.TabIndex = 40
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(6, 449)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(50, 35)
        Me.btnSave.TabIndex = 39
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'dgvLMLayers
        '
        Me.dgvLMLayers.AllowUserToAddRows = False
        Me.dgvLMLayers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLMLayers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col2, Me.Col3, Me.Col4})
        Me.dgvLMLayers.Location = New System.Drawing.Point(6, 22)
        Me.dgvLMLayers.Name = "dgvLMLayers"
        Me.dgvLMLayers.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvLMLayers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLMLayers.ShowCellErrors = False
        Me.dgvLMLayers.ShowRowErrors = False
        Me.dgvLMLayers.Size = New System.Drawing.Size(648, 422)
        Me.dgvLMLayers.TabIndex = 9
        '
        'Col2
        '
        Me.Col2.HeaderText = "Layer"
        Me.Col2.Name = "Col2"
        Me.Col2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Col2.Width = 200
        '
        'Col3
        '
        Me.Col3.HeaderText = "Style"
        Me.Col3.Name = "Col3"
        Me.Col3.Width = 200
        '
        'Col4
        '
        Me.Col4.HeaderText = "Surface"
        Me.Col4.Name = "Col4"
        Me.Col4.Width = 200
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.Button5.Location = New System.Drawing.Point(354, 451)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(151, 30)
        Me.Button5.TabIndex = 18
        Me.Button5.Text = "      Delete Selected"
        Me.Button5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.Button4.Location = New System.Drawing.Point(511, 451)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(143, 30)
        Me.Button4.TabIndex = 19
        Me.Button4.Text = "      Clear Table"
        Me.Button4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button4.UseVisualStyleBackColor = True
        '
        'btnAddLayer
        '
        Me.btnAddLayer.Image = My.Resources.Resources.Add_16x16
        Me.btnAddLayer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddLayer.Location = New System.Drawing.Point(8, 16)
        Me.btnAddLayer.Name = "btnAddLayer"
        Me.btnAddLayer.Size = New System.Drawing.Size(161, 30)
        Me.btnAddLayer.TabIndex = 17
        Me.btnAddLayer.Text = "Add Layer"
        Me.btnAddLayer.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'AJEBfrmVisLineMarkingSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(698, 638)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSaveTable)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisLineMarkingSetup"
        Me.Text = "Line Marking Table"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dgvLMTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.grpLineDetails.ResumeLayout(False)
        Me.grpLineDetails.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvLMLayers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtEndChainage As System.Windows.Forms.TextBox
    Friend WithEvents txtOffset As System.Windows.Forms.TextBox
    Friend WithEvents label44 As System.Windows.Forms.Label
    Friend WithEvents txtStartChainage As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboSurfaceList As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboAlignmentList As System.Windows.Forms.ComboBox
    Friend WithEvents dgvLMTable As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddRegion As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSaveTable As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnPickPoint As System.Windows.Forms.Button
    Friend WithEvents btnAddSightDistance As System.Windows.Forms.Button
    Friend WithEvents cboLMStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblPointStatus As System.Windows.Forms.Label
    Friend WithEvents btnDeleteSelected As System.Windows.Forms.Button
    Friend WithEvents btnEditStyle As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvLMLayers As System.Windows.Forms.DataGridView
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents btnAddLayer As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Private WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Col2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Col3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Col4 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents grpLineDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lstLaneLineList As System.Windows.Forms.ListBox
    Friend WithEvents btnDeleteLine As System.Windows.Forms.Button
    Friend WithEvents btnAddLine As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents cboByLaneSightTable2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboByLaneSightTable1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnSetByLanePosition As System.Windows.Forms.Button
    Friend WithEvents txtByLaneName As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnPickStartChainage As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtByLaneStartChainage As System.Windows.Forms.TextBox
    Friend WithEvents btnPickEndChainage As System.Windows.Forms.Button
    Friend WithEvents txtByLaneEndChainage As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboByLaneStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnShowLaneStyles As System.Windows.Forms.Button
    Friend WithEvents btnShowSightTables2 As System.Windows.Forms.Button
    Friend WithEvents btnShowSightTables1 As System.Windows.Forms.Button
    Friend WithEvents btnCalculateLaneMarking As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents btnExplodeLaneLine As System.Windows.Forms.Button
    Friend WithEvents lblWarningSTDirection As System.Windows.Forms.Label
    Friend WithEvents Col1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
