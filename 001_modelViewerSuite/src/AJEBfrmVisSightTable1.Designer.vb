<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisSightTable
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmVisSightTable))
        Me.btnSaveTable = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnOverride = New System.Windows.Forms.Button()
        Me.dgvSightTable = New System.Windows.Forms.DataGridView()
        Me.Col1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col5 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkAllRoads = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboAssociatedString = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnQuickCodes = New System.Windows.Forms.Button()
        Me.chkUseLaneCentre = New System.Windows.Forms.CheckBox()
        Me.btnQuickSetup = New System.Windows.Forms.Button()
        Me.txtEndChainage = New System.Windows.Forms.TextBox()
        Me.txtInterval = New System.Windows.Forms.TextBox()
        Me.label44 = New System.Windows.Forms.Label()
        Me.txtStartChainage = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboSightStyle = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnDeleteTable = New System.Windows.Forms.Button()
        Me.btnAddTable = New System.Windows.Forms.Button()
        Me.lstSightTables = New System.Windows.Forms.ListBox()
        Me.grpSightTable = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.rdoReverse = New System.Windows.Forms.RadioButton()
        Me.rdoForward = New System.Windows.Forms.RadioButton()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnDeleteSightCheck = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnEditStyle1 = New System.Windows.Forms.Button()
        Me.btnPickEndChainage = New System.Windows.Forms.Button()
        Me.btnPickStartChainage = New System.Windows.Forms.Button()
        Me.btnAddRange = New System.Windows.Forms.Button()
        Me.btnAddChainage = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnSetTargetPosition = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnSetEyePosition = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtSightTableName = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnCopyTable = New System.Windows.Forms.Button()
        CType(Me.dgvSightTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.grpSightTable.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSaveTable
        '
        Me.btnSaveTable.Location = New System.Drawing.Point(801, 649)
        Me.btnSaveTable.Name = "btnSaveTable"
        Me.btnSaveTable.Size = New System.Drawing.Size(150, 35)
        Me.btnSaveTable.TabIndex = 9
        Me.btnSaveTable.Text = "Close"
        Me.btnSaveTable.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(1413, 232)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(651, 434)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sight Distance"
        '
        'btnOverride
        '
        Me.btnOverride.Location = New System.Drawing.Point(133, 391)
        Me.btnOverride.Name = "btnOverride"
        Me.btnOverride.Size = New System.Drawing.Size(146, 23)
        Me.btnOverride.TabIndex = 12
        Me.btnOverride.Text = "Override Selected"
        Me.btnOverride.UseVisualStyleBackColor = True
        '
        'dgvSightTable
        '
        Me.dgvSightTable.AllowUserToAddRows = False
        Me.dgvSightTable.AllowUserToResizeRows = False
        Me.dgvSightTable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSightTable.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col1, Me.Col5, Me.Column1, Me.Column2})
        Me.dgvSightTable.Location = New System.Drawing.Point(11, 141)
        Me.dgvSightTable.Name = "dgvSightTable"
        Me.dgvSightTable.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvSightTable.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSightTable.ShowCellErrors = False
        Me.dgvSightTable.ShowRowErrors = False
        Me.dgvSightTable.Size = New System.Drawing.Size(639, 240)
        Me.dgvSightTable.TabIndex = 7
        '
        'Col1
        '
        Me.Col1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Col1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Col1.HeaderText = "Chainage"
        Me.Col1.Name = "Col1"
        Me.Col1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Col1.Width = 80
        '
        'Col5
        '
        Me.Col5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Col5.HeaderText = "Sight Criteria"
        Me.Col5.Name = "Col5"
        Me.Col5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Col5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Col5.Width = 320
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 30
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column2.HeaderText = "Description"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 150
        '
        'chkAllRoads
        '
        Me.chkAllRoads.AutoSize = True
        Me.chkAllRoads.Location = New System.Drawing.Point(1628, 676)
        Me.chkAllRoads.Name = "chkAllRoads"
        Me.chkAllRoads.Size = New System.Drawing.Size(121, 19)
        Me.chkAllRoads.TabIndex = 14
        Me.chkAllRoads.Text = "Apply to all Roads"
        Me.chkAllRoads.UseVisualStyleBackColor = True
        Me.chkAllRoads.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(1377, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Road Name:"
        '
        'cboAssociatedString
        '
        Me.cboAssociatedString.FormattingEnabled = True
        Me.cboAssociatedString.Location = New System.Drawing.Point(130, 55)
        Me.cboAssociatedString.Name = "cboAssociatedString"
        Me.cboAssociatedString.Size = New System.Drawing.Size(357, 23)
        Me.cboAssociatedString.TabIndex = 6
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox2)
        Me.GroupBox3.Controls.Add(Me.btnQuickSetup)
        Me.GroupBox3.Location = New System.Drawing.Point(1327, 84)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(651, 122)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnQuickCodes)
        Me.GroupBox2.Controls.Add(Me.chkUseLaneCentre)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 40)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(498, 74)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        '
        'btnQuickCodes
        '
        Me.btnQuickCodes.Image = My.Resources.Resources.SettingsAdvanced16x161
        Me.btnQuickCodes.Location = New System.Drawing.Point(192, 12)
        Me.btnQuickCodes.Name = "btnQuickCodes"
        Me.btnQuickCodes.Size = New System.Drawing.Size(25, 25)
        Me.btnQuickCodes.TabIndex = 16
        Me.btnQuickCodes.UseVisualStyleBackColor = True
        '
        'chkUseLaneCentre
        '
        Me.chkUseLaneCentre.AutoSize = True
        Me.chkUseLaneCentre.Location = New System.Drawing.Point(11, 16)
        Me.chkUseLaneCentre.Name = "chkUseLaneCentre"
        Me.chkUseLaneCentre.Size = New System.Drawing.Size(175, 19)
        Me.chkUseLaneCentre.TabIndex = 18
        Me.chkUseLaneCentre.Text = "Use Lane Centre (for offsets)"
        Me.chkUseLaneCentre.UseVisualStyleBackColor = True
        '
        'btnQuickSetup
        '
        Me.btnQuickSetup.Location = New System.Drawing.Point(526, 16)
        Me.btnQuickSetup.Name = "btnQuickSetup"
        Me.btnQuickSetup.Size = New System.Drawing.Size(109, 98)
        Me.btnQuickSetup.TabIndex = 7
        Me.btnQuickSetup.Text = "Setup Table"
        Me.btnQuickSetup.UseVisualStyleBackColor = True
        '
        'txtEndChainage
        '
        Me.txtEndChainage.Location = New System.Drawing.Point(347, 38)
        Me.txtEndChainage.Name = "txtEndChainage"
        Me.txtEndChainage.Size = New System.Drawing.Size(93, 23)
        Me.txtEndChainage.TabIndex = 16
        Me.txtEndChainage.Text = "10000"
        Me.txtEndChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtInterval
        '
        Me.txtInterval.Location = New System.Drawing.Point(108, 67)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.Size = New System.Drawing.Size(93, 23)
        Me.txtInterval.TabIndex = 12
        Me.txtInterval.Text = "10"
        Me.txtInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label44
        '
        Me.label44.AutoSize = True
        Me.label44.Location = New System.Drawing.Point(255, 41)
        Me.label44.Name = "label44"
        Me.label44.Size = New System.Drawing.Size(83, 15)
        Me.label44.TabIndex = 17
        Me.label44.Text = "End Chainage:"
        '
        'txtStartChainage
        '
        Me.txtStartChainage.Location = New System.Drawing.Point(108, 38)
        Me.txtStartChainage.Name = "txtStartChainage"
        Me.txtStartChainage.Size = New System.Drawing.Size(93, 23)
        Me.txtStartChainage.TabIndex = 14
        Me.txtStartChainage.Text = "0"
        Me.txtStartChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 15)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Interval:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 15)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Start Chainage:"
        '
        'cboSightStyle
        '
        Me.cboSightStyle.FormattingEnabled = True
        Me.cboSightStyle.Location = New System.Drawing.Point(108, 9)
        Me.cboSightStyle.Name = "cboSightStyle"
        Me.cboSightStyle.Size = New System.Drawing.Size(365, 23)
        Me.cboSightStyle.TabIndex = 11
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 15)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Sight Criteria:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnDeleteTable)
        Me.GroupBox4.Controls.Add(Me.btnAddTable)
        Me.GroupBox4.Controls.Add(Me.btnCopyTable)
        Me.GroupBox4.Controls.Add(Me.lstSightTables)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(238, 631)
        Me.GroupBox4.TabIndex = 15
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Manage Sight Tables"
        '
        'btnDeleteTable
        '
        Me.btnDeleteTable.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDeleteTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteTable.Location = New System.Drawing.Point(6, 600)
        Me.btnDeleteTable.Name = "btnDeleteTable"
        Me.btnDeleteTable.Size = New System.Drawing.Size(221, 23)
        Me.btnDeleteTable.TabIndex = 20
        Me.btnDeleteTable.Text = "      Delete Table"
        Me.btnDeleteTable.UseVisualStyleBackColor = True
        '
        'btnAddTable
        '
        Me.btnAddTable.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnAddTable.Image = My.Resources.Resources.Add_16x16
        Me.btnAddTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddTable.Location = New System.Drawing.Point(6, 542)
        Me.btnAddTable.Name = "btnAddTable"
        Me.btnAddTable.Size = New System.Drawing.Size(221, 23)
        Me.btnAddTable.TabIndex = 19
        Me.btnAddTable.Text = "      Add Table"
        Me.btnAddTable.UseVisualStyleBackColor = True
        '
        'lstSightTables
        '
        Me.lstSightTables.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstSightTables.FormattingEnabled = True
        Me.lstSightTables.ItemHeight = 15
        Me.lstSightTables.Location = New System.Drawing.Point(6, 24)
        Me.lstSightTables.Name = "lstSightTables"
        Me.lstSightTables.Size = New System.Drawing.Size(221, 512)
        Me.lstSightTables.TabIndex = 0
        '
        'grpSightTable
        '
        Me.grpSightTable.Controls.Add(Me.GroupBox5)
        Me.grpSightTable.Controls.Add(Me.GroupBox7)
        Me.grpSightTable.Controls.Add(Me.GroupBox6)
        Me.grpSightTable.Controls.Add(Me.Label7)
        Me.grpSightTable.Controls.Add(Me.Label6)
        Me.grpSightTable.Controls.Add(Me.txtSightTableName)
        Me.grpSightTable.Controls.Add(Me.Label5)
        Me.grpSightTable.Controls.Add(Me.cboAssociatedString)
        Me.grpSightTable.Location = New System.Drawing.Point(256, 12)
        Me.grpSightTable.Name = "grpSightTable"
        Me.grpSightTable.Size = New System.Drawing.Size(695, 631)
        Me.grpSightTable.TabIndex = 16
        Me.grpSightTable.TabStop = False
        Me.grpSightTable.Text = "Sight Table"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.rdoReverse)
        Me.GroupBox5.Controls.Add(Me.rdoForward)
        Me.GroupBox5.Location = New System.Drawing.Point(496, 91)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(144, 104)
        Me.GroupBox5.TabIndex = 23
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Direction"
        '
        'rdoReverse
        '
        Me.rdoReverse.AutoSize = True
        Me.rdoReverse.Location = New System.Drawing.Point(23, 66)
        Me.rdoReverse.Name = "rdoReverse"
        Me.rdoReverse.Size = New System.Drawing.Size(65, 19)
        Me.rdoReverse.TabIndex = 1
        Me.rdoReverse.Text = "Reverse"
        Me.rdoReverse.UseVisualStyleBackColor = True
        '
        'rdoForward
        '
        Me.rdoForward.AutoSize = True
        Me.rdoForward.Checked = True
        Me.rdoForward.Location = New System.Drawing.Point(23, 36)
        Me.rdoForward.Name = "rdoForward"
        Me.rdoForward.Size = New System.Drawing.Size(68, 19)
        Me.rdoForward.TabIndex = 0
        Me.rdoForward.TabStop = True
        Me.rdoForward.Text = "Forward"
        Me.rdoForward.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btnDeleteSightCheck)
        Me.GroupBox7.Controls.Add(Me.Button1)
        Me.GroupBox7.Controls.Add(Me.btnOverride)
        Me.GroupBox7.Controls.Add(Me.Panel1)
        Me.GroupBox7.Controls.Add(Me.btnAddChainage)
        Me.GroupBox7.Controls.Add(Me.dgvSightTable)
        Me.GroupBox7.Location = New System.Drawing.Point(21, 197)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(661, 420)
        Me.GroupBox7.TabIndex = 22
        Me.GroupBox7.TabStop = False
        '
        'btnDeleteSightCheck
        '
        Me.btnDeleteSightCheck.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDeleteSightCheck.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteSightCheck.Location = New System.Drawing.Point(406, 391)
        Me.btnDeleteSightCheck.Name = "btnDeleteSightCheck"
        Me.btnDeleteSightCheck.Size = New System.Drawing.Size(115, 23)
        Me.btnDeleteSightCheck.TabIndex = 23
        Me.btnDeleteSightCheck.Text = "      Delete Check"
        Me.btnDeleteSightCheck.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(527, 391)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(123, 23)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "      Delete All"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnEditStyle1)
        Me.Panel1.Controls.Add(Me.btnPickEndChainage)
        Me.Panel1.Controls.Add(Me.btnPickStartChainage)
        Me.Panel1.Controls.Add(Me.txtEndChainage)
        Me.Panel1.Controls.Add(Me.btnAddRange)
        Me.Panel1.Controls.Add(Me.label44)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtStartChainage)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cboSightStyle)
        Me.Panel1.Controls.Add(Me.txtInterval)
        Me.Panel1.Location = New System.Drawing.Point(11, 23)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(639, 103)
        Me.Panel1.TabIndex = 19
        '
        'btnEditStyle1
        '
        Me.btnEditStyle1.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditStyle1.Location = New System.Drawing.Point(479, 8)
        Me.btnEditStyle1.Name = "btnEditStyle1"
        Me.btnEditStyle1.Size = New System.Drawing.Size(25, 23)
        Me.btnEditStyle1.TabIndex = 26
        Me.btnEditStyle1.UseVisualStyleBackColor = True
        '
        'btnPickEndChainage
        '
        Me.btnPickEndChainage.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickEndChainage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickEndChainage.Location = New System.Drawing.Point(446, 38)
        Me.btnPickEndChainage.Name = "btnPickEndChainage"
        Me.btnPickEndChainage.Size = New System.Drawing.Size(27, 23)
        Me.btnPickEndChainage.TabIndex = 24
        Me.btnPickEndChainage.UseVisualStyleBackColor = True
        '
        'btnPickStartChainage
        '
        Me.btnPickStartChainage.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickStartChainage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickStartChainage.Location = New System.Drawing.Point(207, 38)
        Me.btnPickStartChainage.Name = "btnPickStartChainage"
        Me.btnPickStartChainage.Size = New System.Drawing.Size(27, 23)
        Me.btnPickStartChainage.TabIndex = 23
        Me.btnPickStartChainage.UseVisualStyleBackColor = True
        '
        'btnAddRange
        '
        Me.btnAddRange.Image = My.Resources.Resources.Add_16x16
        Me.btnAddRange.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddRange.Location = New System.Drawing.Point(504, 60)
        Me.btnAddRange.Name = "btnAddRange"
        Me.btnAddRange.Size = New System.Drawing.Size(122, 34)
        Me.btnAddRange.TabIndex = 18
        Me.btnAddRange.Text = "      Add Range"
        Me.btnAddRange.UseVisualStyleBackColor = True
        '
        'btnAddChainage
        '
        Me.btnAddChainage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddChainage.Image = My.Resources.Resources.Add_16x16
        Me.btnAddChainage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddChainage.Location = New System.Drawing.Point(11, 391)
        Me.btnAddChainage.Name = "btnAddChainage"
        Me.btnAddChainage.Size = New System.Drawing.Size(116, 23)
        Me.btnAddChainage.TabIndex = 9
        Me.btnAddChainage.Text = "Add Check"
        Me.btnAddChainage.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.btnSetTargetPosition)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Controls.Add(Me.btnSetEyePosition)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Location = New System.Drawing.Point(21, 90)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(466, 105)
        Me.GroupBox6.TabIndex = 21
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Eye and Target Positions"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(307, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(145, 65)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Note: Eye and Target heights are inclusive of heights specified in the sight styl" & _
    "e."
        '
        'btnSetTargetPosition
        '
        Me.btnSetTargetPosition.Location = New System.Drawing.Point(122, 60)
        Me.btnSetTargetPosition.Name = "btnSetTargetPosition"
        Me.btnSetTargetPosition.Size = New System.Drawing.Size(169, 31)
        Me.btnSetTargetPosition.TabIndex = 23
        Me.btnSetTargetPosition.Text = "Setup Position"
        Me.btnSetTargetPosition.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(23, 68)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 15)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Target Position:"
        '
        'btnSetEyePosition
        '
        Me.btnSetEyePosition.Location = New System.Drawing.Point(122, 23)
        Me.btnSetEyePosition.Name = "btnSetEyePosition"
        Me.btnSetEyePosition.Size = New System.Drawing.Size(169, 31)
        Me.btnSetEyePosition.TabIndex = 19
        Me.btnSetEyePosition.Text = "Setup Position"
        Me.btnSetEyePosition.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 31)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 15)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Eye Position:"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(493, 58)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(145, 20)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "(optional - for VC checks)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(18, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(101, 15)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Associated String:"
        '
        'txtSightTableName
        '
        Me.txtSightTableName.Location = New System.Drawing.Point(130, 26)
        Me.txtSightTableName.Name = "txtSightTableName"
        Me.txtSightTableName.Size = New System.Drawing.Size(552, 23)
        Me.txtSightTableName.TabIndex = 18
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 15)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Name:"
        '
        'btnCopyTable
        '
        Me.btnCopyTable.Image = CType(resources.GetObject("btnCopyTable.Image"), System.Drawing.Image)
        Me.btnCopyTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopyTable.Location = New System.Drawing.Point(6, 571)
        Me.btnCopyTable.Name = "btnCopyTable"
        Me.btnCopyTable.Size = New System.Drawing.Size(221, 23)
        Me.btnCopyTable.TabIndex = 21
        Me.btnCopyTable.Text = "      Copy Table"
        Me.btnCopyTable.UseVisualStyleBackColor = True
        '
        'AJEBfrmVisSightTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(960, 691)
        Me.Controls.Add(Me.grpSightTable)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.chkAllRoads)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnSaveTable)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisSightTable"
        Me.Text = "Sight Table Manager"
        CType(Me.dgvSightTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.grpSightTable.ResumeLayout(False)
        Me.grpSightTable.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnSaveTable As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvSightTable As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboAssociatedString As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnQuickSetup As System.Windows.Forms.Button
    Friend WithEvents cboSightStyle As System.Windows.Forms.ComboBox
    Friend WithEvents txtInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAddChainage As System.Windows.Forms.Button
    Friend WithEvents chkAllRoads As System.Windows.Forms.CheckBox
    Friend WithEvents btnOverride As System.Windows.Forms.Button
    Friend WithEvents txtEndChainage As System.Windows.Forms.TextBox
    Friend WithEvents label44 As System.Windows.Forms.Label
    Friend WithEvents txtStartChainage As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Col1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col5 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkUseLaneCentre As System.Windows.Forms.CheckBox
    Friend WithEvents btnQuickCodes As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lstSightTables As System.Windows.Forms.ListBox
    Friend WithEvents btnDeleteTable As System.Windows.Forms.Button
    Friend WithEvents btnAddTable As System.Windows.Forms.Button
    Friend WithEvents grpSightTable As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSightTableName As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSetTargetPosition As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnSetEyePosition As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAddRange As System.Windows.Forms.Button
    Friend WithEvents btnPickEndChainage As System.Windows.Forms.Button
    Friend WithEvents btnPickStartChainage As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnDeleteSightCheck As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoReverse As System.Windows.Forms.RadioButton
    Friend WithEvents rdoForward As System.Windows.Forms.RadioButton
    Friend WithEvents btnEditStyle1 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnCopyTable As System.Windows.Forms.Button
End Class
