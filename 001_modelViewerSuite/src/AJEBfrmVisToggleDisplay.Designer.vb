Partial Class AJEBfrmVisToggleDisplay
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmVisToggleDisplay))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.cboBaseSurface = New System.Windows.Forms.ComboBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkPrimaryVisible = New System.Windows.Forms.CheckBox()
        Me.chkTrimBaseSurface = New System.Windows.Forms.CheckBox()
        Me.btnAddPrimaryStyle = New System.Windows.Forms.Button()
        Me.btnEditPrimaryStyle = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboPrimaryDesignStyles = New System.Windows.Forms.ComboBox()
        Me.cboPrimaryDesign = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgvSurfaceList = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSatelliteImage = New System.Windows.Forms.Button()
        Me.btnBaseSurfaceSettings = New System.Windows.Forms.Button()
        Me.chkBaseSurfaceVisible = New System.Windows.Forms.CheckBox()
        Me.btnAddBaseStyle = New System.Windows.Forms.Button()
        Me.btnEditBaseStyle = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboBaseSurfaceStyles = New System.Windows.Forms.ComboBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.rdoEdgeMethod = New System.Windows.Forms.RadioButton()
        Me.rdoPointMethod = New System.Windows.Forms.RadioButton()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.grpFastRefresh = New System.Windows.Forms.GroupBox()
        Me.rdoTransparency = New System.Windows.Forms.RadioButton()
        Me.rdoCacheBase = New System.Windows.Forms.RadioButton()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.chkCacheBase = New System.Windows.Forms.Label()
        Me.chkUseTransparencyBase = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtTransparencyVale = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.chkFastRefresh = New System.Windows.Forms.CheckBox()
        Me.grpLegacy = New System.Windows.Forms.GroupBox()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtGrade = New System.Windows.Forms.TextBox()
        Me.txtLevelDifference = New System.Windows.Forms.TextBox()
        Me.rdoGrade = New System.Windows.Forms.RadioButton()
        Me.rdoLevelDifference = New System.Windows.Forms.RadioButton()
        Me.chkSimplifySurface = New System.Windows.Forms.CheckBox()
        Me.rdoKatoSurfaceEngine = New System.Windows.Forms.RadioButton()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.chkTreatAllBdyAsHide = New System.Windows.Forms.CheckBox()
        Me.rdoLegacySurface = New System.Windows.Forms.RadioButton()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.GroupBox37 = New System.Windows.Forms.GroupBox()
        Me.btnSetupXSectAnalysis = New System.Windows.Forms.Button()
        Me.chkShowXSectAnalysis = New System.Windows.Forms.CheckBox()
        Me.GroupBox36 = New System.Windows.Forms.GroupBox()
        Me.dgvSurfaceAnalysis = New System.Windows.Forms.DataGridView()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.GroupBox35 = New System.Windows.Forms.GroupBox()
        Me.btnSetupAnalysis = New System.Windows.Forms.Button()
        Me.chkShowVerticalProfileAnalysis = New System.Windows.Forms.CheckBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox33 = New System.Windows.Forms.GroupBox()
        Me.PCProgressBar = New System.Windows.Forms.ProgressBar()
        Me.PCProgressLabel = New System.Windows.Forms.Label()
        Me.GroupBox31 = New System.Windows.Forms.GroupBox()
        Me.frmPCSettings = New System.Windows.Forms.Button()
        Me.btnImportPC = New System.Windows.Forms.Button()
        Me.btnUnloadPC = New System.Windows.Forms.Button()
        Me.tabPointCloud = New System.Windows.Forms.TabControl()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.GroupBox32 = New System.Windows.Forms.GroupBox()
        Me.btnRemoveLAS = New System.Windows.Forms.Button()
        Me.btnAddLAS = New System.Windows.Forms.Button()
        Me.lstLASFiles = New System.Windows.Forms.ListBox()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.rdoPCErrorContinue = New System.Windows.Forms.RadioButton()
        Me.rdoPCErrorStop = New System.Windows.Forms.RadioButton()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.cboCol10 = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cboCol1 = New System.Windows.Forms.ComboBox()
        Me.cboCol9 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboCol8 = New System.Windows.Forms.ComboBox()
        Me.cboCol2 = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboCol7 = New System.Windows.Forms.ComboBox()
        Me.cboCol3 = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cboCol6 = New System.Windows.Forms.ComboBox()
        Me.cboCol4 = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboCol5 = New System.Windows.Forms.ComboBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.rdoPCSpace = New System.Windows.Forms.RadioButton()
        Me.rdoPCComma = New System.Windows.Forms.RadioButton()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.btnRemovePCFile = New System.Windows.Forms.Button()
        Me.btnAddPCFile = New System.Windows.Forms.Button()
        Me.lstPCDataSource = New System.Windows.Forms.ListBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.txtPCSkipFilter = New System.Windows.Forms.TextBox()
        Me.txtPCLimit = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboCodeFilterCodeDDF = New System.Windows.Forms.ComboBox()
        Me.ChkCodeFilterDDF = New System.Windows.Forms.CheckBox()
        Me.chkShowVariationsDDF = New System.Windows.Forms.CheckBox()
        Me.chkShowBattersDDF = New System.Windows.Forms.CheckBox()
        Me.chkShowTemplatesDDF = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboDesignDataRoadName = New System.Windows.Forms.ComboBox()
        Me.chkDesignData = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboLabelStyleDesignData = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkRoadNames = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboLabelStyleRoadNames = New System.Windows.Forms.ComboBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Surface = New System.Windows.Forms.GroupBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.dgvSurfaceContours = New System.Windows.Forms.DataGridView()
        Me.chkDisplay = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.txtSurfaceName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.btnApplyLighting = New System.Windows.Forms.Button()
        Me.cboRenderer = New System.Windows.Forms.ComboBox()
        Me.GroupBox25 = New System.Windows.Forms.GroupBox()
        Me.btnDrawDirection = New System.Windows.Forms.Button()
        Me.btnResetLighting = New System.Windows.Forms.Button()
        Me.GroupBox24 = New System.Windows.Forms.GroupBox()
        Me.txtLightDirZ = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.pickDirection = New System.Windows.Forms.Button()
        Me.txtLightDirY = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtLightDirX = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.GroupBox27 = New System.Windows.Forms.GroupBox()
        Me.txtLightPosZ = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtLightPosY = New System.Windows.Forms.TextBox()
        Me.btnPickPosition = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtLightPosX = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.GroupBox26 = New System.Windows.Forms.GroupBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cboLightType = New System.Windows.Forms.ComboBox()
        Me.chkLightStationary = New System.Windows.Forms.CheckBox()
        Me.chkLightActive = New System.Windows.Forms.CheckBox()
        Me.cboLight = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.GroupBox23 = New System.Windows.Forms.GroupBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.chkLargeModelMode = New System.Windows.Forms.CheckBox()
        Me.txtClippingPlaneRate = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.GroupBox22 = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.chkShadows = New System.Windows.Forms.CheckBox()
        Me.cboShadowQuality = New System.Windows.Forms.ComboBox()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.chkAntiAliasing = New System.Windows.Forms.CheckBox()
        Me.cboAntiAliasingRate = New System.Windows.Forms.ComboBox()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.GroupBox34 = New System.Windows.Forms.GroupBox()
        Me.txtModelLineWeight = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cboModelName = New System.Windows.Forms.ComboBox()
        Me.chkShowModelStrings = New System.Windows.Forms.CheckBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.chkShowLabels = New System.Windows.Forms.CheckBox()
        Me.chkShowExtrusions = New System.Windows.Forms.CheckBox()
        Me.chkShowCutouts = New System.Windows.Forms.CheckBox()
        Me.chkShow3dObjects = New System.Windows.Forms.CheckBox()
        Me.chkShowLineMarking = New System.Windows.Forms.CheckBox()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.GroupBox28 = New System.Windows.Forms.GroupBox()
        Me.GroupBox30 = New System.Windows.Forms.GroupBox()
        Me.txtRefreshInformation = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.btnResetModelViewer = New System.Windows.Forms.Button()
        Me.GroupBox29 = New System.Windows.Forms.GroupBox()
        Me.btnRunLocal = New System.Windows.Forms.Button()
        Me.lblProjectLocation = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveDisplayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenDisplayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvSurfaceList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.grpFastRefresh.SuspendLayout()
        Me.grpLegacy.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.GroupBox37.SuspendLayout()
        Me.GroupBox36.SuspendLayout()
        CType(Me.dgvSurfaceAnalysis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox35.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox33.SuspendLayout()
        Me.GroupBox31.SuspendLayout()
        Me.tabPointCloud.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.GroupBox32.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Surface.SuspendLayout()
        CType(Me.dgvSurfaceContours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox25.SuspendLayout()
        Me.GroupBox24.SuspendLayout()
        Me.GroupBox27.SuspendLayout()
        Me.GroupBox26.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.GroupBox34.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox28.SuspendLayout()
        Me.GroupBox30.SuspendLayout()
        Me.GroupBox29.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(12, 575)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(130, 31)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "OK"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'cboBaseSurface
        '
        Me.cboBaseSurface.FormattingEnabled = True
        Me.cboBaseSurface.Location = New System.Drawing.Point(86, 22)
        Me.cboBaseSurface.Name = "cboBaseSurface"
        Me.cboBaseSurface.Size = New System.Drawing.Size(457, 23)
        Me.cboBaseSurface.TabIndex = 5
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage11)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Location = New System.Drawing.Point(8, 33)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(755, 540)
        Me.TabControl1.TabIndex = 8
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(747, 512)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Surfaces"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkPrimaryVisible)
        Me.GroupBox3.Controls.Add(Me.chkTrimBaseSurface)
        Me.GroupBox3.Controls.Add(Me.btnAddPrimaryStyle)
        Me.GroupBox3.Controls.Add(Me.btnEditPrimaryStyle)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.cboPrimaryDesignStyles)
        Me.GroupBox3.Controls.Add(Me.cboPrimaryDesign)
        Me.GroupBox3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(6, 15)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(675, 83)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "      Primary Design"
        '
        'chkPrimaryVisible
        '
        Me.chkPrimaryVisible.AutoSize = True
        Me.chkPrimaryVisible.Checked = True
        Me.chkPrimaryVisible.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPrimaryVisible.Location = New System.Drawing.Point(9, 0)
        Me.chkPrimaryVisible.Name = "chkPrimaryVisible"
        Me.chkPrimaryVisible.Size = New System.Drawing.Size(15, 14)
        Me.chkPrimaryVisible.TabIndex = 15
        Me.chkPrimaryVisible.UseVisualStyleBackColor = True
        '
        'chkTrimBaseSurface
        '
        Me.chkTrimBaseSurface.AutoSize = True
        Me.chkTrimBaseSurface.Checked = True
        Me.chkTrimBaseSurface.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTrimBaseSurface.Location = New System.Drawing.Point(549, 24)
        Me.chkTrimBaseSurface.Name = "chkTrimBaseSurface"
        Me.chkTrimBaseSurface.Size = New System.Drawing.Size(118, 19)
        Me.chkTrimBaseSurface.TabIndex = 13
        Me.chkTrimBaseSurface.Text = "Trim Base Surface"
        Me.chkTrimBaseSurface.UseVisualStyleBackColor = True
        '
        'btnAddPrimaryStyle
        '
        Me.btnAddPrimaryStyle.Image = My.Resources.Resources.Add_16x16
        Me.btnAddPrimaryStyle.Location = New System.Drawing.Point(574, 46)
        Me.btnAddPrimaryStyle.Name = "btnAddPrimaryStyle"
        Me.btnAddPrimaryStyle.Size = New System.Drawing.Size(25, 25)
        Me.btnAddPrimaryStyle.TabIndex = 10
        Me.btnAddPrimaryStyle.UseVisualStyleBackColor = True
        Me.btnAddPrimaryStyle.Visible = False
        '
        'btnEditPrimaryStyle
        '
        Me.btnEditPrimaryStyle.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditPrimaryStyle.Location = New System.Drawing.Point(549, 46)
        Me.btnEditPrimaryStyle.Name = "btnEditPrimaryStyle"
        Me.btnEditPrimaryStyle.Size = New System.Drawing.Size(25, 25)
        Me.btnEditPrimaryStyle.TabIndex = 9
        Me.btnEditPrimaryStyle.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 15)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Name:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 15)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Style:"
        '
        'cboPrimaryDesignStyles
        '
        Me.cboPrimaryDesignStyles.FormattingEnabled = True
        Me.cboPrimaryDesignStyles.Location = New System.Drawing.Point(86, 48)
        Me.cboPrimaryDesignStyles.Name = "cboPrimaryDesignStyles"
        Me.cboPrimaryDesignStyles.Size = New System.Drawing.Size(457, 23)
        Me.cboPrimaryDesignStyles.TabIndex = 6
        '
        'cboPrimaryDesign
        '
        Me.cboPrimaryDesign.FormattingEnabled = True
        Me.cboPrimaryDesign.Location = New System.Drawing.Point(86, 22)
        Me.cboPrimaryDesign.Name = "cboPrimaryDesign"
        Me.cboPrimaryDesign.Size = New System.Drawing.Size(457, 23)
        Me.cboPrimaryDesign.TabIndex = 5
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.dgvSurfaceList)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 193)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(737, 233)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Additional Surfaces"
        '
        'dgvSurfaceList
        '
        Me.dgvSurfaceList.AllowUserToAddRows = False
        Me.dgvSurfaceList.AllowUserToResizeRows = False
        Me.dgvSurfaceList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvSurfaceList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSurfaceList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.Column3, Me.DataGridViewTextBoxColumn1, Me.Column1, Me.Column2, Me.Column4})
        Me.dgvSurfaceList.Location = New System.Drawing.Point(6, 22)
        Me.dgvSurfaceList.Name = "dgvSurfaceList"
        Me.dgvSurfaceList.RowHeadersVisible = False
        Me.dgvSurfaceList.Size = New System.Drawing.Size(725, 205)
        Me.dgvSurfaceList.TabIndex = 8
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Visible"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 60
        '
        'Column3
        '
        Me.Column3.HeaderText = "Trim Base"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 40
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = " Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 300
        '
        'Column1
        '
        Me.Column1.HeaderText = "Style"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 200
        '
        'Column2
        '
        Me.Column2.HeaderText = ""
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 25
        '
        'Column4
        '
        Me.Column4.HeaderText = "Type"
        Me.Column4.Name = "Column4"
        Me.Column4.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSatelliteImage)
        Me.GroupBox1.Controls.Add(Me.btnBaseSurfaceSettings)
        Me.GroupBox1.Controls.Add(Me.chkBaseSurfaceVisible)
        Me.GroupBox1.Controls.Add(Me.btnAddBaseStyle)
        Me.GroupBox1.Controls.Add(Me.btnEditBaseStyle)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboBaseSurfaceStyles)
        Me.GroupBox1.Controls.Add(Me.cboBaseSurface)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 104)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(675, 83)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "      Base Surface"
        '
        'btnSatelliteImage
        '
        Me.btnSatelliteImage.Image = My.Resources.Resources.SettingsAdvanced16x161
        Me.btnSatelliteImage.Location = New System.Drawing.Point(549, 20)
        Me.btnSatelliteImage.Name = "btnSatelliteImage"
        Me.btnSatelliteImage.Size = New System.Drawing.Size(25, 25)
        Me.btnSatelliteImage.TabIndex = 16
        Me.btnSatelliteImage.UseVisualStyleBackColor = True
        '
        'btnBaseSurfaceSettings
        '
        Me.btnBaseSurfaceSettings.Image = My.Resources.Resources.SettingsAdvanced16x161
        Me.btnBaseSurfaceSettings.Location = New System.Drawing.Point(623, 20)
        Me.btnBaseSurfaceSettings.Name = "btnBaseSurfaceSettings"
        Me.btnBaseSurfaceSettings.Size = New System.Drawing.Size(25, 25)
        Me.btnBaseSurfaceSettings.TabIndex = 15
        Me.btnBaseSurfaceSettings.UseVisualStyleBackColor = True
        Me.btnBaseSurfaceSettings.Visible = False
        '
        'chkBaseSurfaceVisible
        '
        Me.chkBaseSurfaceVisible.AutoSize = True
        Me.chkBaseSurfaceVisible.Checked = True
        Me.chkBaseSurfaceVisible.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBaseSurfaceVisible.Location = New System.Drawing.Point(9, 0)
        Me.chkBaseSurfaceVisible.Name = "chkBaseSurfaceVisible"
        Me.chkBaseSurfaceVisible.Size = New System.Drawing.Size(15, 14)
        Me.chkBaseSurfaceVisible.TabIndex = 14
        Me.chkBaseSurfaceVisible.UseVisualStyleBackColor = True
        '
        'btnAddBaseStyle
        '
        Me.btnAddBaseStyle.Image = My.Resources.Resources.Add_16x16
        Me.btnAddBaseStyle.Location = New System.Drawing.Point(574, 46)
        Me.btnAddBaseStyle.Name = "btnAddBaseStyle"
        Me.btnAddBaseStyle.Size = New System.Drawing.Size(25, 25)
        Me.btnAddBaseStyle.TabIndex = 12
        Me.btnAddBaseStyle.UseVisualStyleBackColor = True
        Me.btnAddBaseStyle.Visible = False
        '
        'btnEditBaseStyle
        '
        Me.btnEditBaseStyle.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditBaseStyle.Location = New System.Drawing.Point(549, 46)
        Me.btnEditBaseStyle.Name = "btnEditBaseStyle"
        Me.btnEditBaseStyle.Size = New System.Drawing.Size(25, 25)
        Me.btnEditBaseStyle.TabIndex = 11
        Me.btnEditBaseStyle.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 15)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Name:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 15)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Style:"
        '
        'cboBaseSurfaceStyles
        '
        Me.cboBaseSurfaceStyles.FormattingEnabled = True
        Me.cboBaseSurfaceStyles.Location = New System.Drawing.Point(86, 48)
        Me.cboBaseSurfaceStyles.Name = "cboBaseSurfaceStyles"
        Me.cboBaseSurfaceStyles.Size = New System.Drawing.Size(457, 23)
        Me.cboBaseSurfaceStyles.TabIndex = 6
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox15)
        Me.TabPage5.Location = New System.Drawing.Point(4, 24)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(747, 512)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Base Surface"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.GroupBox18)
        Me.GroupBox15.Controls.Add(Me.GroupBox21)
        Me.GroupBox15.Controls.Add(Me.grpLegacy)
        Me.GroupBox15.Controls.Add(Me.rdoKatoSurfaceEngine)
        Me.GroupBox15.Controls.Add(Me.GroupBox16)
        Me.GroupBox15.Controls.Add(Me.rdoLegacySurface)
        Me.GroupBox15.Location = New System.Drawing.Point(7, 8)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(675, 454)
        Me.GroupBox15.TabIndex = 0
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Engine"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.Label28)
        Me.GroupBox18.Controls.Add(Me.rdoEdgeMethod)
        Me.GroupBox18.Controls.Add(Me.rdoPointMethod)
        Me.GroupBox18.Location = New System.Drawing.Point(12, 231)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(584, 58)
        Me.GroupBox18.TabIndex = 2
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Method"
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(272, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(297, 41)
        Me.Label28.TabIndex = 40
        Me.Label28.Text = "Although point method is faster, the base surface is triangulated without breakli" &
    "nes added"
        '
        'rdoEdgeMethod
        '
        Me.rdoEdgeMethod.AutoSize = True
        Me.rdoEdgeMethod.Location = New System.Drawing.Point(91, 22)
        Me.rdoEdgeMethod.Name = "rdoEdgeMethod"
        Me.rdoEdgeMethod.Size = New System.Drawing.Size(51, 19)
        Me.rdoEdgeMethod.TabIndex = 1
        Me.rdoEdgeMethod.Text = "Edge"
        Me.rdoEdgeMethod.UseVisualStyleBackColor = True
        '
        'rdoPointMethod
        '
        Me.rdoPointMethod.AutoSize = True
        Me.rdoPointMethod.Checked = True
        Me.rdoPointMethod.Location = New System.Drawing.Point(21, 22)
        Me.rdoPointMethod.Name = "rdoPointMethod"
        Me.rdoPointMethod.Size = New System.Drawing.Size(53, 19)
        Me.rdoPointMethod.TabIndex = 0
        Me.rdoPointMethod.TabStop = True
        Me.rdoPointMethod.Text = "Point"
        Me.rdoPointMethod.UseVisualStyleBackColor = True
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.grpFastRefresh)
        Me.GroupBox21.Controls.Add(Me.Label27)
        Me.GroupBox21.Controls.Add(Me.chkFastRefresh)
        Me.GroupBox21.Location = New System.Drawing.Point(12, 295)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(584, 148)
        Me.GroupBox21.TabIndex = 4
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Refresh Performance"
        '
        'grpFastRefresh
        '
        Me.grpFastRefresh.Controls.Add(Me.rdoTransparency)
        Me.grpFastRefresh.Controls.Add(Me.rdoCacheBase)
        Me.grpFastRefresh.Controls.Add(Me.Label22)
        Me.grpFastRefresh.Controls.Add(Me.chkCacheBase)
        Me.grpFastRefresh.Controls.Add(Me.chkUseTransparencyBase)
        Me.grpFastRefresh.Controls.Add(Me.Label26)
        Me.grpFastRefresh.Controls.Add(Me.txtTransparencyVale)
        Me.grpFastRefresh.Enabled = False
        Me.grpFastRefresh.Location = New System.Drawing.Point(20, 48)
        Me.grpFastRefresh.Name = "grpFastRefresh"
        Me.grpFastRefresh.Size = New System.Drawing.Size(237, 87)
        Me.grpFastRefresh.TabIndex = 43
        Me.grpFastRefresh.TabStop = False
        '
        'rdoTransparency
        '
        Me.rdoTransparency.AutoSize = True
        Me.rdoTransparency.Location = New System.Drawing.Point(15, 48)
        Me.rdoTransparency.Name = "rdoTransparency"
        Me.rdoTransparency.Size = New System.Drawing.Size(14, 13)
        Me.rdoTransparency.TabIndex = 49
        Me.rdoTransparency.UseVisualStyleBackColor = True
        '
        'rdoCacheBase
        '
        Me.rdoCacheBase.AutoSize = True
        Me.rdoCacheBase.Checked = True
        Me.rdoCacheBase.Location = New System.Drawing.Point(15, 21)
        Me.rdoCacheBase.Name = "rdoCacheBase"
        Me.rdoCacheBase.Size = New System.Drawing.Size(14, 13)
        Me.rdoCacheBase.TabIndex = 48
        Me.rdoCacheBase.TabStop = True
        Me.rdoCacheBase.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(39, 63)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(117, 15)
        Me.Label22.TabIndex = 47
        Me.Label22.Text = "(Aerial imagery only)"
        '
        'chkCacheBase
        '
        Me.chkCacheBase.AutoSize = True
        Me.chkCacheBase.Location = New System.Drawing.Point(40, 21)
        Me.chkCacheBase.Name = "chkCacheBase"
        Me.chkCacheBase.Size = New System.Drawing.Size(40, 15)
        Me.chkCacheBase.TabIndex = 43
        Me.chkCacheBase.Text = "Cache"
        '
        'chkUseTransparencyBase
        '
        Me.chkUseTransparencyBase.AutoSize = True
        Me.chkUseTransparencyBase.Location = New System.Drawing.Point(40, 43)
        Me.chkUseTransparencyBase.Name = "chkUseTransparencyBase"
        Me.chkUseTransparencyBase.Size = New System.Drawing.Size(110, 15)
        Me.chkUseTransparencyBase.TabIndex = 40
        Me.chkUseTransparencyBase.Text = "Apply Transparency"
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(203, 43)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(28, 18)
        Me.Label26.TabIndex = 45
        Me.Label26.Text = "%"
        '
        'txtTransparencyVale
        '
        Me.txtTransparencyVale.Location = New System.Drawing.Point(163, 40)
        Me.txtTransparencyVale.Name = "txtTransparencyVale"
        Me.txtTransparencyVale.Size = New System.Drawing.Size(33, 23)
        Me.txtTransparencyVale.TabIndex = 41
        Me.txtTransparencyVale.Text = "75"
        Me.txtTransparencyVale.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(272, 39)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(294, 87)
        Me.Label27.TabIndex = 39
        Me.Label27.Text = "To improve performance of refreshing, users can opt to not apply trimming to the " &
    "base surface on update. Instead, users can either apply a transparency to the ba" &
    "se surface or cache the base surface."
        '
        'chkFastRefresh
        '
        Me.chkFastRefresh.AutoSize = True
        Me.chkFastRefresh.Location = New System.Drawing.Point(21, 27)
        Me.chkFastRefresh.Name = "chkFastRefresh"
        Me.chkFastRefresh.Size = New System.Drawing.Size(167, 19)
        Me.chkFastRefresh.TabIndex = 17
        Me.chkFastRefresh.Text = "Fast Refresh (no trimming)"
        Me.chkFastRefresh.UseVisualStyleBackColor = True
        '
        'grpLegacy
        '
        Me.grpLegacy.Controls.Add(Me.GroupBox19)
        Me.grpLegacy.Enabled = False
        Me.grpLegacy.Location = New System.Drawing.Point(12, 109)
        Me.grpLegacy.Name = "grpLegacy"
        Me.grpLegacy.Size = New System.Drawing.Size(584, 116)
        Me.grpLegacy.TabIndex = 3
        Me.grpLegacy.TabStop = False
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.Label23)
        Me.GroupBox19.Controls.Add(Me.txtGrade)
        Me.GroupBox19.Controls.Add(Me.txtLevelDifference)
        Me.GroupBox19.Controls.Add(Me.rdoGrade)
        Me.GroupBox19.Controls.Add(Me.rdoLevelDifference)
        Me.GroupBox19.Controls.Add(Me.chkSimplifySurface)
        Me.GroupBox19.Location = New System.Drawing.Point(8, 18)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(561, 89)
        Me.GroupBox19.TabIndex = 3
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "      Surface Simplify"
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(238, 54)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(28, 18)
        Me.Label23.TabIndex = 37
        Me.Label23.Text = "%"
        '
        'txtGrade
        '
        Me.txtGrade.Location = New System.Drawing.Point(149, 49)
        Me.txtGrade.Name = "txtGrade"
        Me.txtGrade.Size = New System.Drawing.Size(83, 23)
        Me.txtGrade.TabIndex = 20
        Me.txtGrade.Text = "20"
        Me.txtGrade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLevelDifference
        '
        Me.txtLevelDifference.Location = New System.Drawing.Point(149, 24)
        Me.txtLevelDifference.Name = "txtLevelDifference"
        Me.txtLevelDifference.Size = New System.Drawing.Size(83, 23)
        Me.txtLevelDifference.TabIndex = 19
        Me.txtLevelDifference.Text = ".2"
        Me.txtLevelDifference.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'rdoGrade
        '
        Me.rdoGrade.AutoSize = True
        Me.rdoGrade.Location = New System.Drawing.Point(21, 50)
        Me.rdoGrade.Name = "rdoGrade"
        Me.rdoGrade.Size = New System.Drawing.Size(69, 19)
        Me.rdoGrade.TabIndex = 18
        Me.rdoGrade.Text = "Grade %"
        Me.rdoGrade.UseVisualStyleBackColor = True
        '
        'rdoLevelDifference
        '
        Me.rdoLevelDifference.AutoSize = True
        Me.rdoLevelDifference.Checked = True
        Me.rdoLevelDifference.Location = New System.Drawing.Point(20, 25)
        Me.rdoLevelDifference.Name = "rdoLevelDifference"
        Me.rdoLevelDifference.Size = New System.Drawing.Size(109, 19)
        Me.rdoLevelDifference.TabIndex = 17
        Me.rdoLevelDifference.TabStop = True
        Me.rdoLevelDifference.Text = "Level Difference"
        Me.rdoLevelDifference.UseVisualStyleBackColor = True
        '
        'chkSimplifySurface
        '
        Me.chkSimplifySurface.AutoSize = True
        Me.chkSimplifySurface.Checked = True
        Me.chkSimplifySurface.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSimplifySurface.Location = New System.Drawing.Point(6, 2)
        Me.chkSimplifySurface.Name = "chkSimplifySurface"
        Me.chkSimplifySurface.Size = New System.Drawing.Size(15, 14)
        Me.chkSimplifySurface.TabIndex = 16
        Me.chkSimplifySurface.UseVisualStyleBackColor = True
        '
        'rdoKatoSurfaceEngine
        '
        Me.rdoKatoSurfaceEngine.AutoSize = True
        Me.rdoKatoSurfaceEngine.Checked = True
        Me.rdoKatoSurfaceEngine.Location = New System.Drawing.Point(12, 21)
        Me.rdoKatoSurfaceEngine.Name = "rdoKatoSurfaceEngine"
        Me.rdoKatoSurfaceEngine.Size = New System.Drawing.Size(124, 19)
        Me.rdoKatoSurfaceEngine.TabIndex = 0
        Me.rdoKatoSurfaceEngine.TabStop = True
        Me.rdoKatoSurfaceEngine.Text = "New 'Kato' Surface"
        Me.rdoKatoSurfaceEngine.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Label29)
        Me.GroupBox16.Controls.Add(Me.chkTreatAllBdyAsHide)
        Me.GroupBox16.Location = New System.Drawing.Point(12, 36)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(584, 50)
        Me.GroupBox16.TabIndex = 2
        Me.GroupBox16.TabStop = False
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(272, 13)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(284, 41)
        Me.Label29.TabIndex = 41
        Me.Label29.Text = "Should be used when a surface displayed is part of a disconnected TIN"
        '
        'chkTreatAllBdyAsHide
        '
        Me.chkTreatAllBdyAsHide.AutoSize = True
        Me.chkTreatAllBdyAsHide.Location = New System.Drawing.Point(13, 18)
        Me.chkTreatAllBdyAsHide.Name = "chkTreatAllBdyAsHide"
        Me.chkTreatAllBdyAsHide.Size = New System.Drawing.Size(174, 19)
        Me.chkTreatAllBdyAsHide.TabIndex = 0
        Me.chkTreatAllBdyAsHide.Text = "Treat all boundaries as 'hide'"
        Me.chkTreatAllBdyAsHide.UseVisualStyleBackColor = True
        '
        'rdoLegacySurface
        '
        Me.rdoLegacySurface.AutoSize = True
        Me.rdoLegacySurface.Location = New System.Drawing.Point(12, 91)
        Me.rdoLegacySurface.Name = "rdoLegacySurface"
        Me.rdoLegacySurface.Size = New System.Drawing.Size(104, 19)
        Me.rdoLegacySurface.TabIndex = 1
        Me.rdoLegacySurface.Text = "Legacy Surface"
        Me.rdoLegacySurface.UseVisualStyleBackColor = True
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.GroupBox37)
        Me.TabPage11.Controls.Add(Me.GroupBox36)
        Me.TabPage11.Controls.Add(Me.GroupBox35)
        Me.TabPage11.Location = New System.Drawing.Point(4, 24)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Size = New System.Drawing.Size(747, 512)
        Me.TabPage11.TabIndex = 8
        Me.TabPage11.Text = "Analysis"
        Me.TabPage11.UseVisualStyleBackColor = True
        '
        'GroupBox37
        '
        Me.GroupBox37.Controls.Add(Me.btnSetupXSectAnalysis)
        Me.GroupBox37.Controls.Add(Me.chkShowXSectAnalysis)
        Me.GroupBox37.Location = New System.Drawing.Point(7, 379)
        Me.GroupBox37.Name = "GroupBox37"
        Me.GroupBox37.Size = New System.Drawing.Size(535, 84)
        Me.GroupBox37.TabIndex = 4
        Me.GroupBox37.TabStop = False
        Me.GroupBox37.Text = "      Cross Section Analysis (Road Strings)"
        '
        'btnSetupXSectAnalysis
        '
        Me.btnSetupXSectAnalysis.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetupXSectAnalysis.Location = New System.Drawing.Point(8, 24)
        Me.btnSetupXSectAnalysis.Name = "btnSetupXSectAnalysis"
        Me.btnSetupXSectAnalysis.Size = New System.Drawing.Size(154, 39)
        Me.btnSetupXSectAnalysis.TabIndex = 1
        Me.btnSetupXSectAnalysis.Text = "Setup Analysis"
        Me.btnSetupXSectAnalysis.UseVisualStyleBackColor = True
        '
        'chkShowXSectAnalysis
        '
        Me.chkShowXSectAnalysis.AutoSize = True
        Me.chkShowXSectAnalysis.Location = New System.Drawing.Point(8, 1)
        Me.chkShowXSectAnalysis.Name = "chkShowXSectAnalysis"
        Me.chkShowXSectAnalysis.Size = New System.Drawing.Size(15, 14)
        Me.chkShowXSectAnalysis.TabIndex = 0
        Me.chkShowXSectAnalysis.UseVisualStyleBackColor = True
        '
        'GroupBox36
        '
        Me.GroupBox36.Controls.Add(Me.dgvSurfaceAnalysis)
        Me.GroupBox36.Location = New System.Drawing.Point(7, 11)
        Me.GroupBox36.Name = "GroupBox36"
        Me.GroupBox36.Size = New System.Drawing.Size(535, 272)
        Me.GroupBox36.TabIndex = 3
        Me.GroupBox36.TabStop = False
        Me.GroupBox36.Text = "Surface Analysis"
        '
        'dgvSurfaceAnalysis
        '
        Me.dgvSurfaceAnalysis.AllowUserToAddRows = False
        Me.dgvSurfaceAnalysis.AllowUserToDeleteRows = False
        Me.dgvSurfaceAnalysis.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSurfaceAnalysis.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column6, Me.Column7})
        Me.dgvSurfaceAnalysis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSurfaceAnalysis.Location = New System.Drawing.Point(3, 19)
        Me.dgvSurfaceAnalysis.Name = "dgvSurfaceAnalysis"
        Me.dgvSurfaceAnalysis.RowHeadersVisible = False
        Me.dgvSurfaceAnalysis.Size = New System.Drawing.Size(529, 250)
        Me.dgvSurfaceAnalysis.TabIndex = 0
        '
        'Column6
        '
        Me.Column6.HeaderText = "Surface Name"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 400
        '
        'Column7
        '
        Me.Column7.HeaderText = "Setup"
        Me.Column7.Name = "Column7"
        '
        'GroupBox35
        '
        Me.GroupBox35.Controls.Add(Me.btnSetupAnalysis)
        Me.GroupBox35.Controls.Add(Me.chkShowVerticalProfileAnalysis)
        Me.GroupBox35.Location = New System.Drawing.Point(7, 289)
        Me.GroupBox35.Name = "GroupBox35"
        Me.GroupBox35.Size = New System.Drawing.Size(535, 84)
        Me.GroupBox35.TabIndex = 2
        Me.GroupBox35.TabStop = False
        Me.GroupBox35.Text = "      Vertical Profile Analysis (Road Strings)"
        '
        'btnSetupAnalysis
        '
        Me.btnSetupAnalysis.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetupAnalysis.Location = New System.Drawing.Point(8, 24)
        Me.btnSetupAnalysis.Name = "btnSetupAnalysis"
        Me.btnSetupAnalysis.Size = New System.Drawing.Size(154, 39)
        Me.btnSetupAnalysis.TabIndex = 1
        Me.btnSetupAnalysis.Text = "Setup Analysis"
        Me.btnSetupAnalysis.UseVisualStyleBackColor = True
        '
        'chkShowVerticalProfileAnalysis
        '
        Me.chkShowVerticalProfileAnalysis.AutoSize = True
        Me.chkShowVerticalProfileAnalysis.Location = New System.Drawing.Point(8, 1)
        Me.chkShowVerticalProfileAnalysis.Name = "chkShowVerticalProfileAnalysis"
        Me.chkShowVerticalProfileAnalysis.Size = New System.Drawing.Size(15, 14)
        Me.chkShowVerticalProfileAnalysis.TabIndex = 0
        Me.chkShowVerticalProfileAnalysis.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox33)
        Me.TabPage3.Controls.Add(Me.GroupBox31)
        Me.TabPage3.Controls.Add(Me.tabPointCloud)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(747, 512)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Point Clouds"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox33
        '
        Me.GroupBox33.Controls.Add(Me.PCProgressBar)
        Me.GroupBox33.Controls.Add(Me.PCProgressLabel)
        Me.GroupBox33.Location = New System.Drawing.Point(12, 436)
        Me.GroupBox33.Name = "GroupBox33"
        Me.GroupBox33.Size = New System.Drawing.Size(710, 43)
        Me.GroupBox33.TabIndex = 25
        Me.GroupBox33.TabStop = False
        '
        'PCProgressBar
        '
        Me.PCProgressBar.Location = New System.Drawing.Point(10, 19)
        Me.PCProgressBar.Name = "PCProgressBar"
        Me.PCProgressBar.Size = New System.Drawing.Size(401, 13)
        Me.PCProgressBar.TabIndex = 19
        Me.PCProgressBar.Visible = False
        '
        'PCProgressLabel
        '
        Me.PCProgressLabel.AutoSize = True
        Me.PCProgressLabel.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PCProgressLabel.Location = New System.Drawing.Point(433, 17)
        Me.PCProgressLabel.Name = "PCProgressLabel"
        Me.PCProgressLabel.Size = New System.Drawing.Size(0, 17)
        Me.PCProgressLabel.TabIndex = 20
        '
        'GroupBox31
        '
        Me.GroupBox31.Controls.Add(Me.frmPCSettings)
        Me.GroupBox31.Controls.Add(Me.btnImportPC)
        Me.GroupBox31.Controls.Add(Me.btnUnloadPC)
        Me.GroupBox31.Location = New System.Drawing.Point(12, 382)
        Me.GroupBox31.Name = "GroupBox31"
        Me.GroupBox31.Size = New System.Drawing.Size(411, 53)
        Me.GroupBox31.TabIndex = 24
        Me.GroupBox31.TabStop = False
        '
        'frmPCSettings
        '
        Me.frmPCSettings.Image = CType(resources.GetObject("frmPCSettings.Image"), System.Drawing.Image)
        Me.frmPCSettings.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.frmPCSettings.Location = New System.Drawing.Point(278, 15)
        Me.frmPCSettings.Name = "frmPCSettings"
        Me.frmPCSettings.Size = New System.Drawing.Size(126, 30)
        Me.frmPCSettings.TabIndex = 22
        Me.frmPCSettings.Text = "Settings"
        Me.frmPCSettings.UseVisualStyleBackColor = True
        '
        'btnImportPC
        '
        Me.btnImportPC.Location = New System.Drawing.Point(6, 15)
        Me.btnImportPC.Name = "btnImportPC"
        Me.btnImportPC.Size = New System.Drawing.Size(130, 30)
        Me.btnImportPC.TabIndex = 14
        Me.btnImportPC.Text = "Import Point Cloud"
        Me.btnImportPC.UseVisualStyleBackColor = True
        '
        'btnUnloadPC
        '
        Me.btnUnloadPC.Location = New System.Drawing.Point(142, 15)
        Me.btnUnloadPC.Name = "btnUnloadPC"
        Me.btnUnloadPC.Size = New System.Drawing.Size(130, 30)
        Me.btnUnloadPC.TabIndex = 15
        Me.btnUnloadPC.Text = "Unload Point Cloud"
        Me.btnUnloadPC.UseVisualStyleBackColor = True
        '
        'tabPointCloud
        '
        Me.tabPointCloud.Controls.Add(Me.TabPage8)
        Me.tabPointCloud.Controls.Add(Me.TabPage9)
        Me.tabPointCloud.Location = New System.Drawing.Point(8, 13)
        Me.tabPointCloud.Name = "tabPointCloud"
        Me.tabPointCloud.SelectedIndex = 0
        Me.tabPointCloud.Size = New System.Drawing.Size(718, 363)
        Me.tabPointCloud.TabIndex = 21
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.GroupBox32)
        Me.TabPage8.Location = New System.Drawing.Point(4, 24)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(710, 335)
        Me.TabPage8.TabIndex = 0
        Me.TabPage8.Text = "LAS File"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'GroupBox32
        '
        Me.GroupBox32.Controls.Add(Me.btnRemoveLAS)
        Me.GroupBox32.Controls.Add(Me.btnAddLAS)
        Me.GroupBox32.Controls.Add(Me.lstLASFiles)
        Me.GroupBox32.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox32.Location = New System.Drawing.Point(10, 12)
        Me.GroupBox32.Name = "GroupBox32"
        Me.GroupBox32.Size = New System.Drawing.Size(675, 295)
        Me.GroupBox32.TabIndex = 13
        Me.GroupBox32.TabStop = False
        Me.GroupBox32.Text = "Data Sources"
        '
        'btnRemoveLAS
        '
        Me.btnRemoveLAS.Image = CType(resources.GetObject("btnRemoveLAS.Image"), System.Drawing.Image)
        Me.btnRemoveLAS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemoveLAS.Location = New System.Drawing.Point(539, 53)
        Me.btnRemoveLAS.Name = "btnRemoveLAS"
        Me.btnRemoveLAS.Size = New System.Drawing.Size(130, 25)
        Me.btnRemoveLAS.TabIndex = 12
        Me.btnRemoveLAS.Text = "Remove File"
        Me.btnRemoveLAS.UseVisualStyleBackColor = True
        '
        'btnAddLAS
        '
        Me.btnAddLAS.Image = My.Resources.Resources.Add_16x16
        Me.btnAddLAS.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddLAS.Location = New System.Drawing.Point(539, 22)
        Me.btnAddLAS.Name = "btnAddLAS"
        Me.btnAddLAS.Size = New System.Drawing.Size(130, 25)
        Me.btnAddLAS.TabIndex = 11
        Me.btnAddLAS.Text = "Add Files (s)"
        Me.btnAddLAS.UseVisualStyleBackColor = True
        '
        'lstLASFiles
        '
        Me.lstLASFiles.FormattingEnabled = True
        Me.lstLASFiles.ItemHeight = 15
        Me.lstLASFiles.Location = New System.Drawing.Point(8, 22)
        Me.lstLASFiles.Name = "lstLASFiles"
        Me.lstLASFiles.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstLASFiles.Size = New System.Drawing.Size(525, 259)
        Me.lstLASFiles.TabIndex = 0
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.GroupBox8)
        Me.TabPage9.Controls.Add(Me.GroupBox9)
        Me.TabPage9.Controls.Add(Me.GroupBox10)
        Me.TabPage9.Location = New System.Drawing.Point(4, 24)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(710, 335)
        Me.TabPage9.TabIndex = 1
        Me.TabPage9.Text = "ASCII File"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.GroupBox14)
        Me.GroupBox8.Controls.Add(Me.GroupBox13)
        Me.GroupBox8.Controls.Add(Me.GroupBox12)
        Me.GroupBox8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(10, 14)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(675, 114)
        Me.GroupBox8.TabIndex = 11
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "ASCII Format"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.rdoPCErrorContinue)
        Me.GroupBox14.Controls.Add(Me.rdoPCErrorStop)
        Me.GroupBox14.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox14.Location = New System.Drawing.Point(546, 22)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(123, 82)
        Me.GroupBox14.TabIndex = 32
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "On Error"
        '
        'rdoPCErrorContinue
        '
        Me.rdoPCErrorContinue.AutoSize = True
        Me.rdoPCErrorContinue.Checked = True
        Me.rdoPCErrorContinue.Location = New System.Drawing.Point(12, 22)
        Me.rdoPCErrorContinue.Name = "rdoPCErrorContinue"
        Me.rdoPCErrorContinue.Size = New System.Drawing.Size(85, 19)
        Me.rdoPCErrorContinue.TabIndex = 18
        Me.rdoPCErrorContinue.TabStop = True
        Me.rdoPCErrorContinue.Text = "Keep going"
        Me.rdoPCErrorContinue.UseVisualStyleBackColor = True
        '
        'rdoPCErrorStop
        '
        Me.rdoPCErrorStop.AutoSize = True
        Me.rdoPCErrorStop.Location = New System.Drawing.Point(12, 47)
        Me.rdoPCErrorStop.Name = "rdoPCErrorStop"
        Me.rdoPCErrorStop.Size = New System.Drawing.Size(98, 19)
        Me.rdoPCErrorStop.TabIndex = 16
        Me.rdoPCErrorStop.Text = "Stop and alert"
        Me.rdoPCErrorStop.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.cboCol10)
        Me.GroupBox13.Controls.Add(Me.Label20)
        Me.GroupBox13.Controls.Add(Me.cboCol1)
        Me.GroupBox13.Controls.Add(Me.cboCol9)
        Me.GroupBox13.Controls.Add(Me.Label7)
        Me.GroupBox13.Controls.Add(Me.Label15)
        Me.GroupBox13.Controls.Add(Me.Label10)
        Me.GroupBox13.Controls.Add(Me.cboCol8)
        Me.GroupBox13.Controls.Add(Me.cboCol2)
        Me.GroupBox13.Controls.Add(Me.Label16)
        Me.GroupBox13.Controls.Add(Me.Label11)
        Me.GroupBox13.Controls.Add(Me.cboCol7)
        Me.GroupBox13.Controls.Add(Me.cboCol3)
        Me.GroupBox13.Controls.Add(Me.Label17)
        Me.GroupBox13.Controls.Add(Me.Label14)
        Me.GroupBox13.Controls.Add(Me.cboCol6)
        Me.GroupBox13.Controls.Add(Me.cboCol4)
        Me.GroupBox13.Controls.Add(Me.Label12)
        Me.GroupBox13.Controls.Add(Me.Label13)
        Me.GroupBox13.Controls.Add(Me.cboCol5)
        Me.GroupBox13.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox13.Location = New System.Drawing.Point(9, 22)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(428, 82)
        Me.GroupBox13.TabIndex = 31
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Columns"
        '
        'cboCol10
        '
        Me.cboCol10.FormattingEnabled = True
        Me.cboCol10.Location = New System.Drawing.Point(369, 48)
        Me.cboCol10.Name = "cboCol10"
        Me.cboCol10.Size = New System.Drawing.Size(48, 23)
        Me.cboCol10.TabIndex = 32
        Me.cboCol10.Text = " "
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(344, 51)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(22, 15)
        Me.Label20.TabIndex = 31
        Me.Label20.Text = "10:"
        '
        'cboCol1
        '
        Me.cboCol1.FormattingEnabled = True
        Me.cboCol1.Location = New System.Drawing.Point(40, 23)
        Me.cboCol1.Name = "cboCol1"
        Me.cboCol1.Size = New System.Drawing.Size(48, 23)
        Me.cboCol1.TabIndex = 2
        Me.cboCol1.Text = "X"
        '
        'cboCol9
        '
        Me.cboCol9.FormattingEnabled = True
        Me.cboCol9.Location = New System.Drawing.Point(369, 23)
        Me.cboCol9.Name = "cboCol9"
        Me.cboCol9.Size = New System.Drawing.Size(48, 23)
        Me.cboCol9.TabIndex = 30
        Me.cboCol9.Text = " "
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(19, 15)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "1: "
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(344, 26)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(16, 15)
        Me.Label15.TabIndex = 29
        Me.Label15.Text = "9:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(16, 15)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "2:"
        '
        'cboCol8
        '
        Me.cboCol8.FormattingEnabled = True
        Me.cboCol8.Location = New System.Drawing.Point(286, 48)
        Me.cboCol8.Name = "cboCol8"
        Me.cboCol8.Size = New System.Drawing.Size(48, 23)
        Me.cboCol8.TabIndex = 28
        Me.cboCol8.Text = " "
        '
        'cboCol2
        '
        Me.cboCol2.FormattingEnabled = True
        Me.cboCol2.Location = New System.Drawing.Point(40, 48)
        Me.cboCol2.Name = "cboCol2"
        Me.cboCol2.Size = New System.Drawing.Size(48, 23)
        Me.cboCol2.TabIndex = 4
        Me.cboCol2.Text = "Y"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(261, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(16, 15)
        Me.Label16.TabIndex = 27
        Me.Label16.Text = "8:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(96, 26)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(16, 15)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "3:"
        '
        'cboCol7
        '
        Me.cboCol7.FormattingEnabled = True
        Me.cboCol7.Location = New System.Drawing.Point(286, 23)
        Me.cboCol7.Name = "cboCol7"
        Me.cboCol7.Size = New System.Drawing.Size(48, 23)
        Me.cboCol7.TabIndex = 26
        Me.cboCol7.Text = " "
        '
        'cboCol3
        '
        Me.cboCol3.FormattingEnabled = True
        Me.cboCol3.Location = New System.Drawing.Point(121, 23)
        Me.cboCol3.Name = "cboCol3"
        Me.cboCol3.Size = New System.Drawing.Size(48, 23)
        Me.cboCol3.TabIndex = 6
        Me.cboCol3.Text = "Z"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(261, 26)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(19, 15)
        Me.Label17.TabIndex = 25
        Me.Label17.Text = "7: "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(96, 51)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(19, 15)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "4: "
        '
        'cboCol6
        '
        Me.cboCol6.FormattingEnabled = True
        Me.cboCol6.Location = New System.Drawing.Point(203, 48)
        Me.cboCol6.Name = "cboCol6"
        Me.cboCol6.Size = New System.Drawing.Size(48, 23)
        Me.cboCol6.TabIndex = 24
        Me.cboCol6.Text = " "
        '
        'cboCol4
        '
        Me.cboCol4.FormattingEnabled = True
        Me.cboCol4.Location = New System.Drawing.Point(121, 48)
        Me.cboCol4.Name = "cboCol4"
        Me.cboCol4.Size = New System.Drawing.Size(48, 23)
        Me.cboCol4.TabIndex = 20
        Me.cboCol4.Text = "Skip"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(178, 51)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(16, 15)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "6:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(178, 27)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(16, 15)
        Me.Label13.TabIndex = 21
        Me.Label13.Text = "5:"
        '
        'cboCol5
        '
        Me.cboCol5.FormattingEnabled = True
        Me.cboCol5.Location = New System.Drawing.Point(203, 24)
        Me.cboCol5.Name = "cboCol5"
        Me.cboCol5.Size = New System.Drawing.Size(48, 23)
        Me.cboCol5.TabIndex = 22
        Me.cboCol5.Text = " "
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.rdoPCSpace)
        Me.GroupBox12.Controls.Add(Me.rdoPCComma)
        Me.GroupBox12.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox12.Location = New System.Drawing.Point(443, 22)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(97, 82)
        Me.GroupBox12.TabIndex = 18
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Delimited by"
        '
        'rdoPCSpace
        '
        Me.rdoPCSpace.AutoSize = True
        Me.rdoPCSpace.Checked = True
        Me.rdoPCSpace.Location = New System.Drawing.Point(12, 22)
        Me.rdoPCSpace.Name = "rdoPCSpace"
        Me.rdoPCSpace.Size = New System.Drawing.Size(56, 19)
        Me.rdoPCSpace.TabIndex = 18
        Me.rdoPCSpace.TabStop = True
        Me.rdoPCSpace.Text = "Space"
        Me.rdoPCSpace.UseVisualStyleBackColor = True
        '
        'rdoPCComma
        '
        Me.rdoPCComma.AutoSize = True
        Me.rdoPCComma.Location = New System.Drawing.Point(12, 47)
        Me.rdoPCComma.Name = "rdoPCComma"
        Me.rdoPCComma.Size = New System.Drawing.Size(68, 19)
        Me.rdoPCComma.TabIndex = 16
        Me.rdoPCComma.Text = "Comma"
        Me.rdoPCComma.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.btnRemovePCFile)
        Me.GroupBox9.Controls.Add(Me.btnAddPCFile)
        Me.GroupBox9.Controls.Add(Me.lstPCDataSource)
        Me.GroupBox9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox9.Location = New System.Drawing.Point(10, 198)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(675, 121)
        Me.GroupBox9.TabIndex = 12
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Data Sources"
        '
        'btnRemovePCFile
        '
        Me.btnRemovePCFile.Image = CType(resources.GetObject("btnRemovePCFile.Image"), System.Drawing.Image)
        Me.btnRemovePCFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemovePCFile.Location = New System.Drawing.Point(539, 53)
        Me.btnRemovePCFile.Name = "btnRemovePCFile"
        Me.btnRemovePCFile.Size = New System.Drawing.Size(130, 25)
        Me.btnRemovePCFile.TabIndex = 12
        Me.btnRemovePCFile.Text = "Remove File"
        Me.btnRemovePCFile.UseVisualStyleBackColor = True
        '
        'btnAddPCFile
        '
        Me.btnAddPCFile.Image = My.Resources.Resources.Add_16x16
        Me.btnAddPCFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddPCFile.Location = New System.Drawing.Point(539, 22)
        Me.btnAddPCFile.Name = "btnAddPCFile"
        Me.btnAddPCFile.Size = New System.Drawing.Size(130, 25)
        Me.btnAddPCFile.TabIndex = 11
        Me.btnAddPCFile.Text = "Add Files (s)"
        Me.btnAddPCFile.UseVisualStyleBackColor = True
        '
        'lstPCDataSource
        '
        Me.lstPCDataSource.FormattingEnabled = True
        Me.lstPCDataSource.ItemHeight = 15
        Me.lstPCDataSource.Location = New System.Drawing.Point(8, 22)
        Me.lstPCDataSource.Name = "lstPCDataSource"
        Me.lstPCDataSource.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstPCDataSource.Size = New System.Drawing.Size(525, 94)
        Me.lstPCDataSource.TabIndex = 0
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.txtPCSkipFilter)
        Me.GroupBox10.Controls.Add(Me.txtPCLimit)
        Me.GroupBox10.Controls.Add(Me.Label19)
        Me.GroupBox10.Controls.Add(Me.Label18)
        Me.GroupBox10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox10.Location = New System.Drawing.Point(10, 137)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(321, 55)
        Me.GroupBox10.TabIndex = 18
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Filter"
        '
        'txtPCSkipFilter
        '
        Me.txtPCSkipFilter.Location = New System.Drawing.Point(250, 22)
        Me.txtPCSkipFilter.Name = "txtPCSkipFilter"
        Me.txtPCSkipFilter.Size = New System.Drawing.Size(49, 23)
        Me.txtPCSkipFilter.TabIndex = 6
        Me.txtPCSkipFilter.Text = "0"
        Me.txtPCSkipFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPCLimit
        '
        Me.txtPCLimit.Location = New System.Drawing.Point(77, 22)
        Me.txtPCLimit.Name = "txtPCLimit"
        Me.txtPCLimit.Size = New System.Drawing.Size(98, 23)
        Me.txtPCLimit.TabIndex = 5
        Me.txtPCLimit.Text = "0"
        Me.txtPCLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(181, 25)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(63, 15)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "Skip every:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 25)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(65, 15)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "Point limit:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(747, 512)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Labels"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.GroupBox5)
        Me.GroupBox6.Controls.Add(Me.Button2)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.cboDesignDataRoadName)
        Me.GroupBox6.Controls.Add(Me.chkDesignData)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.cboLabelStyleDesignData)
        Me.GroupBox6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(6, 76)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(675, 230)
        Me.GroupBox6.TabIndex = 12
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "      Design Data"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.GroupBox7)
        Me.GroupBox5.Controls.Add(Me.chkShowVariationsDDF)
        Me.GroupBox5.Controls.Add(Me.chkShowBattersDDF)
        Me.GroupBox5.Controls.Add(Me.chkShowTemplatesDDF)
        Me.GroupBox5.Location = New System.Drawing.Point(13, 82)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(656, 132)
        Me.GroupBox5.TabIndex = 19
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Filter"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.Controls.Add(Me.cboCodeFilterCodeDDF)
        Me.GroupBox7.Controls.Add(Me.ChkCodeFilterDDF)
        Me.GroupBox7.Location = New System.Drawing.Point(10, 58)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(441, 62)
        Me.GroupBox7.TabIndex = 3
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "        Filter Code"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(33, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 20)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Code:"
        '
        'cboCodeFilterCodeDDF
        '
        Me.cboCodeFilterCodeDDF.FormattingEnabled = True
        Me.cboCodeFilterCodeDDF.Location = New System.Drawing.Point(117, 22)
        Me.cboCodeFilterCodeDDF.Name = "cboCodeFilterCodeDDF"
        Me.cboCodeFilterCodeDDF.Size = New System.Drawing.Size(304, 23)
        Me.cboCodeFilterCodeDDF.TabIndex = 8
        '
        'ChkCodeFilterDDF
        '
        Me.ChkCodeFilterDDF.AutoSize = True
        Me.ChkCodeFilterDDF.Location = New System.Drawing.Point(13, 0)
        Me.ChkCodeFilterDDF.Name = "ChkCodeFilterDDF"
        Me.ChkCodeFilterDDF.Size = New System.Drawing.Size(15, 14)
        Me.ChkCodeFilterDDF.TabIndex = 0
        Me.ChkCodeFilterDDF.UseVisualStyleBackColor = True
        '
        'chkShowVariationsDDF
        '
        Me.chkShowVariationsDDF.AutoSize = True
        Me.chkShowVariationsDDF.Checked = True
        Me.chkShowVariationsDDF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowVariationsDDF.Location = New System.Drawing.Point(264, 22)
        Me.chkShowVariationsDDF.Name = "chkShowVariationsDDF"
        Me.chkShowVariationsDDF.Size = New System.Drawing.Size(109, 19)
        Me.chkShowVariationsDDF.TabIndex = 2
        Me.chkShowVariationsDDF.Text = "Show Variations"
        Me.chkShowVariationsDDF.UseVisualStyleBackColor = True
        '
        'chkShowBattersDDF
        '
        Me.chkShowBattersDDF.AutoSize = True
        Me.chkShowBattersDDF.Checked = True
        Me.chkShowBattersDDF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowBattersDDF.Location = New System.Drawing.Point(152, 22)
        Me.chkShowBattersDDF.Name = "chkShowBattersDDF"
        Me.chkShowBattersDDF.Size = New System.Drawing.Size(94, 19)
        Me.chkShowBattersDDF.TabIndex = 1
        Me.chkShowBattersDDF.Text = "Show Batters"
        Me.chkShowBattersDDF.UseVisualStyleBackColor = True
        '
        'chkShowTemplatesDDF
        '
        Me.chkShowTemplatesDDF.AutoSize = True
        Me.chkShowTemplatesDDF.Checked = True
        Me.chkShowTemplatesDDF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowTemplatesDDF.Location = New System.Drawing.Point(23, 22)
        Me.chkShowTemplatesDDF.Name = "chkShowTemplatesDDF"
        Me.chkShowTemplatesDDF.Size = New System.Drawing.Size(111, 19)
        Me.chkShowTemplatesDDF.TabIndex = 0
        Me.chkShowTemplatesDDF.Text = "Show Templates"
        Me.chkShowTemplatesDDF.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.Edit_16x16
        Me.Button2.Location = New System.Drawing.Point(630, 49)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 25)
        Me.Button2.TabIndex = 18
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 20)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Road:"
        '
        'cboDesignDataRoadName
        '
        Me.cboDesignDataRoadName.FormattingEnabled = True
        Me.cboDesignDataRoadName.Location = New System.Drawing.Point(90, 22)
        Me.cboDesignDataRoadName.Name = "cboDesignDataRoadName"
        Me.cboDesignDataRoadName.Size = New System.Drawing.Size(534, 23)
        Me.cboDesignDataRoadName.TabIndex = 16
        '
        'chkDesignData
        '
        Me.chkDesignData.AutoSize = True
        Me.chkDesignData.Location = New System.Drawing.Point(9, 0)
        Me.chkDesignData.Name = "chkDesignData"
        Me.chkDesignData.Size = New System.Drawing.Size(15, 14)
        Me.chkDesignData.TabIndex = 15
        Me.chkDesignData.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 20)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Style:"
        '
        'cboLabelStyleDesignData
        '
        Me.cboLabelStyleDesignData.FormattingEnabled = True
        Me.cboLabelStyleDesignData.Location = New System.Drawing.Point(90, 51)
        Me.cboLabelStyleDesignData.Name = "cboLabelStyleDesignData"
        Me.cboLabelStyleDesignData.Size = New System.Drawing.Size(534, 23)
        Me.cboLabelStyleDesignData.TabIndex = 6
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.chkRoadNames)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.cboLabelStyleRoadNames)
        Me.GroupBox4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(6, 15)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(675, 55)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "      Road Names"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.Edit_16x16
        Me.Button1.Location = New System.Drawing.Point(630, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 25)
        Me.Button1.TabIndex = 16
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chkRoadNames
        '
        Me.chkRoadNames.AutoSize = True
        Me.chkRoadNames.Checked = True
        Me.chkRoadNames.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRoadNames.Location = New System.Drawing.Point(9, 0)
        Me.chkRoadNames.Name = "chkRoadNames"
        Me.chkRoadNames.Size = New System.Drawing.Size(15, 14)
        Me.chkRoadNames.TabIndex = 15
        Me.chkRoadNames.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 20)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Style:"
        '
        'cboLabelStyleRoadNames
        '
        Me.cboLabelStyleRoadNames.FormattingEnabled = True
        Me.cboLabelStyleRoadNames.Location = New System.Drawing.Point(90, 22)
        Me.cboLabelStyleRoadNames.Name = "cboLabelStyleRoadNames"
        Me.cboLabelStyleRoadNames.Size = New System.Drawing.Size(534, 23)
        Me.cboLabelStyleRoadNames.TabIndex = 6
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Surface)
        Me.TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(747, 512)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Contours"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Surface
        '
        Me.Surface.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Surface.Controls.Add(Me.Label21)
        Me.Surface.Controls.Add(Me.dgvSurfaceContours)
        Me.Surface.Location = New System.Drawing.Point(6, 6)
        Me.Surface.Name = "Surface"
        Me.Surface.Size = New System.Drawing.Size(735, 476)
        Me.Surface.TabIndex = 4
        Me.Surface.TabStop = False
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(6, 452)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(668, 15)
        Me.Label21.TabIndex = 4
        Me.Label21.Text = "Note: To display contours for a Civil3D Surface, use the 'Civil3D to CSD' surface" &
    " command to output a Civil Site Design Surface."
        Me.Label21.Visible = False
        '
        'dgvSurfaceContours
        '
        Me.dgvSurfaceContours.AllowUserToAddRows = False
        Me.dgvSurfaceContours.AllowUserToDeleteRows = False
        Me.dgvSurfaceContours.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvSurfaceContours.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSurfaceContours.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chkDisplay, Me.txtSurfaceName, Me.Column5})
        Me.dgvSurfaceContours.Location = New System.Drawing.Point(6, 18)
        Me.dgvSurfaceContours.Name = "dgvSurfaceContours"
        Me.dgvSurfaceContours.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSurfaceContours.ShowCellErrors = False
        Me.dgvSurfaceContours.ShowRowErrors = False
        Me.dgvSurfaceContours.Size = New System.Drawing.Size(723, 422)
        Me.dgvSurfaceContours.TabIndex = 3
        '
        'chkDisplay
        '
        Me.chkDisplay.HeaderText = ""
        Me.chkDisplay.Name = "chkDisplay"
        Me.chkDisplay.Width = 50
        '
        'txtSurfaceName
        '
        Me.txtSurfaceName.HeaderText = "Surface Name"
        Me.txtSurfaceName.Name = "txtSurfaceName"
        Me.txtSurfaceName.Width = 220
        '
        'Column5
        '
        Me.Column5.HeaderText = "Lineweight"
        Me.Column5.Name = "Column5"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox17)
        Me.TabPage6.Location = New System.Drawing.Point(4, 24)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(747, 512)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "3D Display"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.btnApplyLighting)
        Me.GroupBox17.Controls.Add(Me.cboRenderer)
        Me.GroupBox17.Controls.Add(Me.GroupBox25)
        Me.GroupBox17.Controls.Add(Me.Label31)
        Me.GroupBox17.Controls.Add(Me.GroupBox23)
        Me.GroupBox17.Controls.Add(Me.GroupBox22)
        Me.GroupBox17.Controls.Add(Me.GroupBox20)
        Me.GroupBox17.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(725, 482)
        Me.GroupBox17.TabIndex = 0
        Me.GroupBox17.TabStop = False
        '
        'btnApplyLighting
        '
        Me.btnApplyLighting.Image = My.Resources.Resources.Update_Small
        Me.btnApplyLighting.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApplyLighting.Location = New System.Drawing.Point(596, 414)
        Me.btnApplyLighting.Name = "btnApplyLighting"
        Me.btnApplyLighting.Size = New System.Drawing.Size(118, 38)
        Me.btnApplyLighting.TabIndex = 19
        Me.btnApplyLighting.Text = "Update Display"
        Me.btnApplyLighting.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnApplyLighting.UseVisualStyleBackColor = True
        '
        'cboRenderer
        '
        Me.cboRenderer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboRenderer.FormattingEnabled = True
        Me.cboRenderer.Location = New System.Drawing.Point(86, 449)
        Me.cboRenderer.Name = "cboRenderer"
        Me.cboRenderer.Size = New System.Drawing.Size(104, 23)
        Me.cboRenderer.TabIndex = 8
        Me.cboRenderer.Text = "OpenGL"
        Me.cboRenderer.Visible = False
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.btnDrawDirection)
        Me.GroupBox25.Controls.Add(Me.btnResetLighting)
        Me.GroupBox25.Controls.Add(Me.GroupBox24)
        Me.GroupBox25.Controls.Add(Me.GroupBox27)
        Me.GroupBox25.Controls.Add(Me.GroupBox26)
        Me.GroupBox25.Controls.Add(Me.cboLight)
        Me.GroupBox25.Location = New System.Drawing.Point(10, 168)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(546, 261)
        Me.GroupBox25.TabIndex = 11
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "Lighting"
        '
        'btnDrawDirection
        '
        Me.btnDrawDirection.Image = My.Resources.Resources.PickFromDrawing
        Me.btnDrawDirection.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDrawDirection.Location = New System.Drawing.Point(420, 163)
        Me.btnDrawDirection.Name = "btnDrawDirection"
        Me.btnDrawDirection.Size = New System.Drawing.Size(111, 38)
        Me.btnDrawDirection.TabIndex = 18
        Me.btnDrawDirection.Text = "Draw Direction"
        Me.btnDrawDirection.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnDrawDirection.UseVisualStyleBackColor = True
        '
        'btnResetLighting
        '
        Me.btnResetLighting.Location = New System.Drawing.Point(288, 20)
        Me.btnResetLighting.Name = "btnResetLighting"
        Me.btnResetLighting.Size = New System.Drawing.Size(119, 31)
        Me.btnResetLighting.TabIndex = 14
        Me.btnResetLighting.Text = "Reset Lighting"
        Me.btnResetLighting.UseVisualStyleBackColor = True
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.txtLightDirZ)
        Me.GroupBox24.Controls.Add(Me.Label36)
        Me.GroupBox24.Controls.Add(Me.pickDirection)
        Me.GroupBox24.Controls.Add(Me.txtLightDirY)
        Me.GroupBox24.Controls.Add(Me.Label37)
        Me.GroupBox24.Controls.Add(Me.txtLightDirX)
        Me.GroupBox24.Controls.Add(Me.Label38)
        Me.GroupBox24.Location = New System.Drawing.Point(8, 186)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(398, 61)
        Me.GroupBox24.TabIndex = 13
        Me.GroupBox24.TabStop = False
        Me.GroupBox24.Text = "Direction"
        '
        'txtLightDirZ
        '
        Me.txtLightDirZ.Location = New System.Drawing.Point(259, 24)
        Me.txtLightDirZ.Name = "txtLightDirZ"
        Me.txtLightDirZ.Size = New System.Drawing.Size(48, 23)
        Me.txtLightDirZ.TabIndex = 16
        Me.txtLightDirZ.Text = "0"
        Me.txtLightDirZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(227, 28)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(17, 15)
        Me.Label36.TabIndex = 15
        Me.Label36.Text = "Z:"
        '
        'pickDirection
        '
        Me.pickDirection.Image = My.Resources.Resources.PickFromDrawing
        Me.pickDirection.Location = New System.Drawing.Point(335, 24)
        Me.pickDirection.Name = "pickDirection"
        Me.pickDirection.Size = New System.Drawing.Size(25, 25)
        Me.pickDirection.TabIndex = 17
        Me.pickDirection.UseVisualStyleBackColor = True
        '
        'txtLightDirY
        '
        Me.txtLightDirY.Location = New System.Drawing.Point(147, 25)
        Me.txtLightDirY.Name = "txtLightDirY"
        Me.txtLightDirY.Size = New System.Drawing.Size(48, 23)
        Me.txtLightDirY.TabIndex = 14
        Me.txtLightDirY.Text = "0"
        Me.txtLightDirY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(115, 29)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(17, 15)
        Me.Label37.TabIndex = 13
        Me.Label37.Text = "Y:"
        '
        'txtLightDirX
        '
        Me.txtLightDirX.Location = New System.Drawing.Point(42, 24)
        Me.txtLightDirX.Name = "txtLightDirX"
        Me.txtLightDirX.Size = New System.Drawing.Size(48, 23)
        Me.txtLightDirX.TabIndex = 12
        Me.txtLightDirX.Text = "0"
        Me.txtLightDirX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(10, 28)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(17, 15)
        Me.Label38.TabIndex = 11
        Me.Label38.Text = "X:"
        '
        'GroupBox27
        '
        Me.GroupBox27.Controls.Add(Me.txtLightPosZ)
        Me.GroupBox27.Controls.Add(Me.Label35)
        Me.GroupBox27.Controls.Add(Me.txtLightPosY)
        Me.GroupBox27.Controls.Add(Me.btnPickPosition)
        Me.GroupBox27.Controls.Add(Me.Label34)
        Me.GroupBox27.Controls.Add(Me.txtLightPosX)
        Me.GroupBox27.Controls.Add(Me.Label33)
        Me.GroupBox27.Location = New System.Drawing.Point(8, 119)
        Me.GroupBox27.Name = "GroupBox27"
        Me.GroupBox27.Size = New System.Drawing.Size(398, 61)
        Me.GroupBox27.TabIndex = 12
        Me.GroupBox27.TabStop = False
        Me.GroupBox27.Text = "Position"
        '
        'txtLightPosZ
        '
        Me.txtLightPosZ.Location = New System.Drawing.Point(259, 24)
        Me.txtLightPosZ.Name = "txtLightPosZ"
        Me.txtLightPosZ.Size = New System.Drawing.Size(48, 23)
        Me.txtLightPosZ.TabIndex = 16
        Me.txtLightPosZ.Text = "0"
        Me.txtLightPosZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(227, 28)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(17, 15)
        Me.Label35.TabIndex = 15
        Me.Label35.Text = "Z:"
        '
        'txtLightPosY
        '
        Me.txtLightPosY.Location = New System.Drawing.Point(147, 25)
        Me.txtLightPosY.Name = "txtLightPosY"
        Me.txtLightPosY.Size = New System.Drawing.Size(48, 23)
        Me.txtLightPosY.TabIndex = 14
        Me.txtLightPosY.Text = "0"
        Me.txtLightPosY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnPickPosition
        '
        Me.btnPickPosition.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickPosition.Location = New System.Drawing.Point(335, 24)
        Me.btnPickPosition.Name = "btnPickPosition"
        Me.btnPickPosition.Size = New System.Drawing.Size(25, 25)
        Me.btnPickPosition.TabIndex = 17
        Me.btnPickPosition.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(115, 29)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(17, 15)
        Me.Label34.TabIndex = 13
        Me.Label34.Text = "Y:"
        '
        'txtLightPosX
        '
        Me.txtLightPosX.Location = New System.Drawing.Point(42, 24)
        Me.txtLightPosX.Name = "txtLightPosX"
        Me.txtLightPosX.Size = New System.Drawing.Size(48, 23)
        Me.txtLightPosX.TabIndex = 12
        Me.txtLightPosX.Text = "0"
        Me.txtLightPosX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(10, 28)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(17, 15)
        Me.Label33.TabIndex = 11
        Me.Label33.Text = "X:"
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.Label32)
        Me.GroupBox26.Controls.Add(Me.cboLightType)
        Me.GroupBox26.Controls.Add(Me.chkLightStationary)
        Me.GroupBox26.Controls.Add(Me.chkLightActive)
        Me.GroupBox26.Location = New System.Drawing.Point(8, 57)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(399, 55)
        Me.GroupBox26.TabIndex = 3
        Me.GroupBox26.TabStop = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(198, 23)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(34, 15)
        Me.Label32.TabIndex = 10
        Me.Label32.Text = "Type:"
        '
        'cboLightType
        '
        Me.cboLightType.FormattingEnabled = True
        Me.cboLightType.Location = New System.Drawing.Point(252, 20)
        Me.cboLightType.Name = "cboLightType"
        Me.cboLightType.Size = New System.Drawing.Size(124, 23)
        Me.cboLightType.TabIndex = 9
        Me.cboLightType.Text = "Directional"
        '
        'chkLightStationary
        '
        Me.chkLightStationary.AutoSize = True
        Me.chkLightStationary.Location = New System.Drawing.Point(100, 22)
        Me.chkLightStationary.Name = "chkLightStationary"
        Me.chkLightStationary.Size = New System.Drawing.Size(67, 19)
        Me.chkLightStationary.TabIndex = 1
        Me.chkLightStationary.Text = "Moving"
        Me.chkLightStationary.UseVisualStyleBackColor = True
        '
        'chkLightActive
        '
        Me.chkLightActive.AutoSize = True
        Me.chkLightActive.Checked = True
        Me.chkLightActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLightActive.Location = New System.Drawing.Point(13, 22)
        Me.chkLightActive.Name = "chkLightActive"
        Me.chkLightActive.Size = New System.Drawing.Size(59, 19)
        Me.chkLightActive.TabIndex = 0
        Me.chkLightActive.Text = "Active"
        Me.chkLightActive.UseVisualStyleBackColor = True
        '
        'cboLight
        '
        Me.cboLight.FormattingEnabled = True
        Me.cboLight.Location = New System.Drawing.Point(8, 28)
        Me.cboLight.Name = "cboLight"
        Me.cboLight.Size = New System.Drawing.Size(118, 23)
        Me.cboLight.TabIndex = 2
        Me.cboLight.Text = "Light1"
        '
        'Label31
        '
        Me.Label31.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(13, 452)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(57, 15)
        Me.Label31.TabIndex = 7
        Me.Label31.Text = "Renderer:"
        Me.Label31.Visible = False
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.Label39)
        Me.GroupBox23.Controls.Add(Me.chkLargeModelMode)
        Me.GroupBox23.Controls.Add(Me.txtClippingPlaneRate)
        Me.GroupBox23.Controls.Add(Me.Label30)
        Me.GroupBox23.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(701, 88)
        Me.GroupBox23.TabIndex = 9
        Me.GroupBox23.TabStop = False
        '
        'Label39
        '
        Me.Label39.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(260, 25)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(410, 15)
        Me.Label39.TabIndex = 9
        Me.Label39.Text = "Note: Lower clipping rate if near plane isn't clipping correctly on large models"
        '
        'chkLargeModelMode
        '
        Me.chkLargeModelMode.AutoSize = True
        Me.chkLargeModelMode.Location = New System.Drawing.Point(148, 55)
        Me.chkLargeModelMode.Name = "chkLargeModelMode"
        Me.chkLargeModelMode.Size = New System.Drawing.Size(126, 19)
        Me.chkLargeModelMode.TabIndex = 0
        Me.chkLargeModelMode.Text = "Large model mode"
        Me.chkLargeModelMode.UseVisualStyleBackColor = True
        '
        'txtClippingPlaneRate
        '
        Me.txtClippingPlaneRate.Location = New System.Drawing.Point(146, 22)
        Me.txtClippingPlaneRate.Name = "txtClippingPlaneRate"
        Me.txtClippingPlaneRate.Size = New System.Drawing.Size(79, 23)
        Me.txtClippingPlaneRate.TabIndex = 6
        Me.txtClippingPlaneRate.Text = ".001"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(16, 25)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(110, 15)
        Me.Label30.TabIndex = 5
        Me.Label30.Text = "Clipping plane rate:"
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.Label25)
        Me.GroupBox22.Controls.Add(Me.chkShadows)
        Me.GroupBox22.Controls.Add(Me.cboShadowQuality)
        Me.GroupBox22.Location = New System.Drawing.Point(10, 105)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(245, 57)
        Me.GroupBox22.TabIndex = 4
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "      Shadows"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(16, 28)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(48, 15)
        Me.Label25.TabIndex = 3
        Me.Label25.Text = "Quality:"
        '
        'chkShadows
        '
        Me.chkShadows.AutoSize = True
        Me.chkShadows.Location = New System.Drawing.Point(8, 2)
        Me.chkShadows.Name = "chkShadows"
        Me.chkShadows.Size = New System.Drawing.Size(15, 14)
        Me.chkShadows.TabIndex = 1
        Me.chkShadows.UseVisualStyleBackColor = True
        '
        'cboShadowQuality
        '
        Me.cboShadowQuality.FormattingEnabled = True
        Me.cboShadowQuality.Location = New System.Drawing.Point(148, 25)
        Me.cboShadowQuality.Name = "cboShadowQuality"
        Me.cboShadowQuality.Size = New System.Drawing.Size(79, 23)
        Me.cboShadowQuality.TabIndex = 2
        Me.cboShadowQuality.Text = "Low"
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.Label24)
        Me.GroupBox20.Controls.Add(Me.chkAntiAliasing)
        Me.GroupBox20.Controls.Add(Me.cboAntiAliasingRate)
        Me.GroupBox20.Location = New System.Drawing.Point(261, 105)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(295, 57)
        Me.GroupBox20.TabIndex = 3
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "      Anti-aliasing"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(17, 28)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(33, 15)
        Me.Label24.TabIndex = 3
        Me.Label24.Text = "Rate:"
        '
        'chkAntiAliasing
        '
        Me.chkAntiAliasing.AutoSize = True
        Me.chkAntiAliasing.Checked = True
        Me.chkAntiAliasing.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAntiAliasing.Location = New System.Drawing.Point(8, 2)
        Me.chkAntiAliasing.Name = "chkAntiAliasing"
        Me.chkAntiAliasing.Size = New System.Drawing.Size(15, 14)
        Me.chkAntiAliasing.TabIndex = 1
        Me.chkAntiAliasing.UseVisualStyleBackColor = True
        '
        'cboAntiAliasingRate
        '
        Me.cboAntiAliasingRate.FormattingEnabled = True
        Me.cboAntiAliasingRate.Location = New System.Drawing.Point(151, 25)
        Me.cboAntiAliasingRate.Name = "cboAntiAliasingRate"
        Me.cboAntiAliasingRate.Size = New System.Drawing.Size(79, 23)
        Me.cboAntiAliasingRate.TabIndex = 2
        Me.cboAntiAliasingRate.Text = "x8"
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.GroupBox34)
        Me.TabPage10.Controls.Add(Me.GroupBox11)
        Me.TabPage10.Location = New System.Drawing.Point(4, 24)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(747, 512)
        Me.TabPage10.TabIndex = 7
        Me.TabPage10.Text = "Object Display"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'GroupBox34
        '
        Me.GroupBox34.Controls.Add(Me.txtModelLineWeight)
        Me.GroupBox34.Controls.Add(Me.Label43)
        Me.GroupBox34.Controls.Add(Me.Label41)
        Me.GroupBox34.Controls.Add(Me.cboModelName)
        Me.GroupBox34.Controls.Add(Me.chkShowModelStrings)
        Me.GroupBox34.Location = New System.Drawing.Point(10, 14)
        Me.GroupBox34.Name = "GroupBox34"
        Me.GroupBox34.Size = New System.Drawing.Size(547, 105)
        Me.GroupBox34.TabIndex = 2
        Me.GroupBox34.TabStop = False
        Me.GroupBox34.Text = "      Show Model Strings"
        '
        'txtModelLineWeight
        '
        Me.txtModelLineWeight.Location = New System.Drawing.Point(112, 63)
        Me.txtModelLineWeight.Name = "txtModelLineWeight"
        Me.txtModelLineWeight.Size = New System.Drawing.Size(53, 23)
        Me.txtModelLineWeight.TabIndex = 4
        Me.txtModelLineWeight.Text = "3"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(16, 66)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(68, 15)
        Me.Label43.TabIndex = 3
        Me.Label43.Text = "Lineweight:"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(16, 35)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(79, 15)
        Me.Label41.TabIndex = 2
        Me.Label41.Text = "Model Name:"
        '
        'cboModelName
        '
        Me.cboModelName.FormattingEnabled = True
        Me.cboModelName.Location = New System.Drawing.Point(112, 32)
        Me.cboModelName.Name = "cboModelName"
        Me.cboModelName.Size = New System.Drawing.Size(229, 23)
        Me.cboModelName.TabIndex = 1
        '
        'chkShowModelStrings
        '
        Me.chkShowModelStrings.AutoSize = True
        Me.chkShowModelStrings.Location = New System.Drawing.Point(8, 1)
        Me.chkShowModelStrings.Name = "chkShowModelStrings"
        Me.chkShowModelStrings.Size = New System.Drawing.Size(15, 14)
        Me.chkShowModelStrings.TabIndex = 0
        Me.chkShowModelStrings.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.chkShowLabels)
        Me.GroupBox11.Controls.Add(Me.chkShowExtrusions)
        Me.GroupBox11.Controls.Add(Me.chkShowCutouts)
        Me.GroupBox11.Controls.Add(Me.chkShow3dObjects)
        Me.GroupBox11.Controls.Add(Me.chkShowLineMarking)
        Me.GroupBox11.Location = New System.Drawing.Point(10, 122)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(169, 164)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Objects"
        '
        'chkShowLabels
        '
        Me.chkShowLabels.AutoSize = True
        Me.chkShowLabels.Location = New System.Drawing.Point(11, 122)
        Me.chkShowLabels.Name = "chkShowLabels"
        Me.chkShowLabels.Size = New System.Drawing.Size(91, 19)
        Me.chkShowLabels.TabIndex = 5
        Me.chkShowLabels.Text = "Show Labels"
        Me.chkShowLabels.UseVisualStyleBackColor = True
        '
        'chkShowExtrusions
        '
        Me.chkShowExtrusions.AutoSize = True
        Me.chkShowExtrusions.Location = New System.Drawing.Point(11, 97)
        Me.chkShowExtrusions.Name = "chkShowExtrusions"
        Me.chkShowExtrusions.Size = New System.Drawing.Size(112, 19)
        Me.chkShowExtrusions.TabIndex = 3
        Me.chkShowExtrusions.Text = "Show Extrusions"
        Me.chkShowExtrusions.UseVisualStyleBackColor = True
        '
        'chkShowCutouts
        '
        Me.chkShowCutouts.AutoSize = True
        Me.chkShowCutouts.Location = New System.Drawing.Point(11, 72)
        Me.chkShowCutouts.Name = "chkShowCutouts"
        Me.chkShowCutouts.Size = New System.Drawing.Size(100, 19)
        Me.chkShowCutouts.TabIndex = 2
        Me.chkShowCutouts.Text = "Show Cutouts"
        Me.chkShowCutouts.UseVisualStyleBackColor = True
        '
        'chkShow3dObjects
        '
        Me.chkShow3dObjects.AutoSize = True
        Me.chkShow3dObjects.Location = New System.Drawing.Point(11, 47)
        Me.chkShow3dObjects.Name = "chkShow3dObjects"
        Me.chkShow3dObjects.Size = New System.Drawing.Size(115, 19)
        Me.chkShow3dObjects.TabIndex = 1
        Me.chkShow3dObjects.Text = "Show 3D Objects"
        Me.chkShow3dObjects.UseVisualStyleBackColor = True
        '
        'chkShowLineMarking
        '
        Me.chkShowLineMarking.AutoSize = True
        Me.chkShowLineMarking.Location = New System.Drawing.Point(11, 22)
        Me.chkShowLineMarking.Name = "chkShowLineMarking"
        Me.chkShowLineMarking.Size = New System.Drawing.Size(124, 19)
        Me.chkShowLineMarking.TabIndex = 0
        Me.chkShowLineMarking.Text = "Show Linemarking"
        Me.chkShowLineMarking.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.GroupBox28)
        Me.TabPage7.Location = New System.Drawing.Point(4, 24)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(747, 512)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Utilities"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'GroupBox28
        '
        Me.GroupBox28.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox28.Controls.Add(Me.GroupBox30)
        Me.GroupBox28.Controls.Add(Me.Label42)
        Me.GroupBox28.Controls.Add(Me.btnResetModelViewer)
        Me.GroupBox28.Controls.Add(Me.GroupBox29)
        Me.GroupBox28.Controls.Add(Me.Label40)
        Me.GroupBox28.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox28.Name = "GroupBox28"
        Me.GroupBox28.Size = New System.Drawing.Size(653, 485)
        Me.GroupBox28.TabIndex = 0
        Me.GroupBox28.TabStop = False
        '
        'GroupBox30
        '
        Me.GroupBox30.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox30.Controls.Add(Me.txtRefreshInformation)
        Me.GroupBox30.Location = New System.Drawing.Point(8, 131)
        Me.GroupBox30.Name = "GroupBox30"
        Me.GroupBox30.Size = New System.Drawing.Size(630, 307)
        Me.GroupBox30.TabIndex = 11
        Me.GroupBox30.TabStop = False
        Me.GroupBox30.Text = "Log (from last Refresh)"
        '
        'txtRefreshInformation
        '
        Me.txtRefreshInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtRefreshInformation.Location = New System.Drawing.Point(11, 24)
        Me.txtRefreshInformation.Multiline = True
        Me.txtRefreshInformation.Name = "txtRefreshInformation"
        Me.txtRefreshInformation.ReadOnly = True
        Me.txtRefreshInformation.Size = New System.Drawing.Size(607, 263)
        Me.txtRefreshInformation.TabIndex = 0
        '
        'Label42
        '
        Me.Label42.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(156, 454)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(331, 15)
        Me.Label42.TabIndex = 10
        Me.Label42.Text = "Warning: All Model Viewer data for this project will be deleted"
        '
        'btnResetModelViewer
        '
        Me.btnResetModelViewer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResetModelViewer.Location = New System.Drawing.Point(7, 444)
        Me.btnResetModelViewer.Name = "btnResetModelViewer"
        Me.btnResetModelViewer.Size = New System.Drawing.Size(143, 34)
        Me.btnResetModelViewer.TabIndex = 2
        Me.btnResetModelViewer.Text = "Reset Model Viewer"
        Me.btnResetModelViewer.UseVisualStyleBackColor = True
        '
        'GroupBox29
        '
        Me.GroupBox29.Controls.Add(Me.btnRunLocal)
        Me.GroupBox29.Controls.Add(Me.lblProjectLocation)
        Me.GroupBox29.Location = New System.Drawing.Point(8, 19)
        Me.GroupBox29.Name = "GroupBox29"
        Me.GroupBox29.Size = New System.Drawing.Size(630, 106)
        Me.GroupBox29.TabIndex = 1
        Me.GroupBox29.TabStop = False
        Me.GroupBox29.Text = "Project settings and styles"
        '
        'btnRunLocal
        '
        Me.btnRunLocal.Location = New System.Drawing.Point(16, 56)
        Me.btnRunLocal.Name = "btnRunLocal"
        Me.btnRunLocal.Size = New System.Drawing.Size(143, 34)
        Me.btnRunLocal.TabIndex = 1
        Me.btnRunLocal.Text = "Run Local"
        Me.btnRunLocal.UseVisualStyleBackColor = True
        '
        'lblProjectLocation
        '
        Me.lblProjectLocation.AutoSize = True
        Me.lblProjectLocation.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProjectLocation.Location = New System.Drawing.Point(13, 26)
        Me.lblProjectLocation.Name = "lblProjectLocation"
        Me.lblProjectLocation.Size = New System.Drawing.Size(340, 15)
        Me.lblProjectLocation.TabIndex = 0
        Me.lblProjectLocation.Text = "C:\ProgramData\DORMELIA\ARD\Common\common-10\Visualisation"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(11, 22)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(0, 15)
        Me.Label40.TabIndex = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Multiselect = True
        Me.OpenFileDialog1.Title = "Open ASCII Point Cloud File(s)"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(772, 24)
        Me.MenuStrip1.TabIndex = 41
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveDisplayToolStripMenuItem, Me.OpenDisplayToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'SaveDisplayToolStripMenuItem
        '
        Me.SaveDisplayToolStripMenuItem.Name = "SaveDisplayToolStripMenuItem"
        Me.SaveDisplayToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveDisplayToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.SaveDisplayToolStripMenuItem.Text = "Save Display"
        '
        'OpenDisplayToolStripMenuItem
        '
        Me.OpenDisplayToolStripMenuItem.Name = "OpenDisplayToolStripMenuItem"
        Me.OpenDisplayToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenDisplayToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.OpenDisplayToolStripMenuItem.Text = "Open Display"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        Me.OpenFileDialog2.Multiselect = True
        '
        'AJEBfrmVisToggleDisplay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(772, 611)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisToggleDisplay"
        Me.Text = "Toggle Display"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvSurfaceList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.grpFastRefresh.ResumeLayout(False)
        Me.grpFastRefresh.PerformLayout()
        Me.grpLegacy.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.TabPage11.ResumeLayout(False)
        Me.GroupBox37.ResumeLayout(False)
        Me.GroupBox37.PerformLayout()
        Me.GroupBox36.ResumeLayout(False)
        CType(Me.dgvSurfaceAnalysis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox35.ResumeLayout(False)
        Me.GroupBox35.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox33.ResumeLayout(False)
        Me.GroupBox33.PerformLayout()
        Me.GroupBox31.ResumeLayout(False)
        Me.tabPointCloud.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.GroupBox32.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.Surface.ResumeLayout(False)
        Me.Surface.PerformLayout()
        CType(Me.dgvSurfaceContours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox24.PerformLayout()
        Me.GroupBox27.ResumeLayout(False)
        Me.GroupBox27.PerformLayout()
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox26.PerformLayout()
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.GroupBox34.ResumeLayout(False)
        Me.GroupBox34.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.GroupBox28.ResumeLayout(False)
        Me.GroupBox28.PerformLayout()
        Me.GroupBox30.ResumeLayout(False)
        Me.GroupBox30.PerformLayout()
        Me.GroupBox29.ResumeLayout(False)
        Me.GroupBox29.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
