<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmSubStylesManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmSubStylesManager))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.btnResetDisplay = New System.Windows.Forms.Button()
        Me.cboDesignSurfaceStyle = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.chkParallelProcessing = New System.Windows.Forms.CheckBox()
        Me.btnSetRibbonSettingsAsDefault = New System.Windows.Forms.Button()
        Me.cboSubgradeSurfaceStyle = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.chkPerformance = New System.Windows.Forms.CheckBox()
        Me.cboUserBreaklineStyle = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtLabelOffset = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtLabelPrefix = New System.Windows.Forms.TextBox()
        Me.cboChainageLabelStyle = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnSelectionColour = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cboStringLabelStyle = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cboSectionLabelStyle = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnBackColor = New System.Windows.Forms.Button()
        Me.cboSurfaceResolveStyle = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboExistingSurfaceStyle = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnAddFromModel = New System.Windows.Forms.Button()
        Me.btnShowMaterialGroups = New System.Windows.Forms.Button()
        Me.btnAddMaterial = New System.Windows.Forms.Button()
        Me.dgvMaterials = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnDeleteLineStyle = New System.Windows.Forms.Button()
        Me.btnAddLineStyle = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnLineStyleColour = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtLineWeight = New System.Windows.Forms.TextBox()
        Me.cboLinePatternSelect = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboLineStyles = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnDeleteLinePattern = New System.Windows.Forms.Button()
        Me.btnAddLinePattern = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkIsSolid = New System.Windows.Forms.CheckBox()
        Me.lblPenUpLength = New System.Windows.Forms.Label()
        Me.txtPenUpLength = New System.Windows.Forms.TextBox()
        Me.lblPenDownLength = New System.Windows.Forms.Label()
        Me.txtPenDownLength = New System.Windows.Forms.TextBox()
        Me.cboLinePatterns = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDeleteTextStyle = New System.Windows.Forms.Button()
        Me.btnAddTextStyle = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblTextPreview = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnTextColour = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTextHeight = New System.Windows.Forms.TextBox()
        Me.cboFontStyles = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboFonts = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboTextStyles = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtSectionFilterRate = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportStylesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportStylesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.chkShowAllSampledRegions = New System.Windows.Forms.CheckBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.dgvMaterials, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(12, 27)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(887, 451)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox9)
        Me.TabPage6.Location = New System.Drawing.Point(4, 24)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(879, 423)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Text = "General"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.chkShowAllSampledRegions)
        Me.GroupBox9.Controls.Add(Me.btnResetDisplay)
        Me.GroupBox9.Controls.Add(Me.cboDesignSurfaceStyle)
        Me.GroupBox9.Controls.Add(Me.Label26)
        Me.GroupBox9.Controls.Add(Me.chkParallelProcessing)
        Me.GroupBox9.Controls.Add(Me.btnSetRibbonSettingsAsDefault)
        Me.GroupBox9.Controls.Add(Me.cboSubgradeSurfaceStyle)
        Me.GroupBox9.Controls.Add(Me.Label25)
        Me.GroupBox9.Controls.Add(Me.chkPerformance)
        Me.GroupBox9.Controls.Add(Me.cboUserBreaklineStyle)
        Me.GroupBox9.Controls.Add(Me.Label19)
        Me.GroupBox9.Controls.Add(Me.GroupBox10)
        Me.GroupBox9.Controls.Add(Me.btnSelectionColour)
        Me.GroupBox9.Controls.Add(Me.Label17)
        Me.GroupBox9.Controls.Add(Me.cboStringLabelStyle)
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Controls.Add(Me.cboSectionLabelStyle)
        Me.GroupBox9.Controls.Add(Me.Label15)
        Me.GroupBox9.Controls.Add(Me.btnBackColor)
        Me.GroupBox9.Controls.Add(Me.cboSurfaceResolveStyle)
        Me.GroupBox9.Controls.Add(Me.Label8)
        Me.GroupBox9.Controls.Add(Me.cboExistingSurfaceStyle)
        Me.GroupBox9.Controls.Add(Me.Label6)
        Me.GroupBox9.Controls.Add(Me.Label10)
        Me.GroupBox9.Location = New System.Drawing.Point(16, 6)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(845, 402)
        Me.GroupBox9.TabIndex = 1
        Me.GroupBox9.TabStop = False
        '
        'btnResetDisplay
        '
        Me.btnResetDisplay.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResetDisplay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetDisplay.Location = New System.Drawing.Point(596, 354)
        Me.btnResetDisplay.Name = "btnResetDisplay"
        Me.btnResetDisplay.Size = New System.Drawing.Size(238, 40)
        Me.btnResetDisplay.TabIndex = 31
        Me.btnResetDisplay.Text = "Reset Display"
        Me.btnResetDisplay.UseVisualStyleBackColor = True
        '
        'cboDesignSurfaceStyle
        '
        Me.cboDesignSurfaceStyle.FormattingEnabled = True
        Me.cboDesignSurfaceStyle.Location = New System.Drawing.Point(573, 80)
        Me.cboDesignSurfaceStyle.Name = "cboDesignSurfaceStyle"
        Me.cboDesignSurfaceStyle.Size = New System.Drawing.Size(261, 23)
        Me.cboDesignSurfaceStyle.TabIndex = 30
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(430, 83)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(116, 15)
        Me.Label26.TabIndex = 29
        Me.Label26.Text = "Design Surface Style:"
        '
        'chkParallelProcessing
        '
        Me.chkParallelProcessing.AutoSize = True
        Me.chkParallelProcessing.Location = New System.Drawing.Point(656, 260)
        Me.chkParallelProcessing.Name = "chkParallelProcessing"
        Me.chkParallelProcessing.Size = New System.Drawing.Size(158, 19)
        Me.chkParallelProcessing.TabIndex = 28
        Me.chkParallelProcessing.Text = "Parallel Processing (beta)"
        Me.chkParallelProcessing.UseVisualStyleBackColor = True
        Me.chkParallelProcessing.Visible = False
        '
        'btnSetRibbonSettingsAsDefault
        '
        Me.btnSetRibbonSettingsAsDefault.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetRibbonSettingsAsDefault.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSetRibbonSettingsAsDefault.Location = New System.Drawing.Point(596, 309)
        Me.btnSetRibbonSettingsAsDefault.Name = "btnSetRibbonSettingsAsDefault"
        Me.btnSetRibbonSettingsAsDefault.Size = New System.Drawing.Size(238, 40)
        Me.btnSetRibbonSettingsAsDefault.TabIndex = 27
        Me.btnSetRibbonSettingsAsDefault.Text = "Set Current Viewer Settings As Default"
        Me.btnSetRibbonSettingsAsDefault.UseVisualStyleBackColor = True
        '
        'cboSubgradeSurfaceStyle
        '
        Me.cboSubgradeSurfaceStyle.FormattingEnabled = True
        Me.cboSubgradeSurfaceStyle.Location = New System.Drawing.Point(573, 109)
        Me.cboSubgradeSurfaceStyle.Name = "cboSubgradeSurfaceStyle"
        Me.cboSubgradeSurfaceStyle.Size = New System.Drawing.Size(261, 23)
        Me.cboSubgradeSurfaceStyle.TabIndex = 26
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(430, 112)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(130, 15)
        Me.Label25.TabIndex = 25
        Me.Label25.Text = "Subgrade Surface Style:"
        '
        'chkPerformance
        '
        Me.chkPerformance.AutoSize = True
        Me.chkPerformance.Checked = True
        Me.chkPerformance.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPerformance.Location = New System.Drawing.Point(15, 375)
        Me.chkPerformance.Name = "chkPerformance"
        Me.chkPerformance.Size = New System.Drawing.Size(128, 19)
        Me.chkPerformance.TabIndex = 7
        Me.chkPerformance.Text = "Performance Mode"
        Me.chkPerformance.UseVisualStyleBackColor = True
        '
        'cboUserBreaklineStyle
        '
        Me.cboUserBreaklineStyle.FormattingEnabled = True
        Me.cboUserBreaklineStyle.Location = New System.Drawing.Point(155, 109)
        Me.cboUserBreaklineStyle.Name = "cboUserBreaklineStyle"
        Me.cboUserBreaklineStyle.Size = New System.Drawing.Size(261, 23)
        Me.cboUserBreaklineStyle.TabIndex = 24
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(12, 112)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(112, 15)
        Me.Label19.TabIndex = 23
        Me.Label19.Text = "User Breakline Style:"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label21)
        Me.GroupBox10.Controls.Add(Me.txtLabelOffset)
        Me.GroupBox10.Controls.Add(Me.Label20)
        Me.GroupBox10.Controls.Add(Me.txtLabelPrefix)
        Me.GroupBox10.Controls.Add(Me.cboChainageLabelStyle)
        Me.GroupBox10.Controls.Add(Me.Label14)
        Me.GroupBox10.Location = New System.Drawing.Point(15, 229)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(401, 138)
        Me.GroupBox10.TabIndex = 22
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Chainage Label"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(20, 93)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(73, 15)
        Me.Label21.TabIndex = 17
        Me.Label21.Text = "Label Offset:"
        '
        'txtLabelOffset
        '
        Me.txtLabelOffset.Location = New System.Drawing.Point(163, 90)
        Me.txtLabelOffset.Name = "txtLabelOffset"
        Me.txtLabelOffset.Size = New System.Drawing.Size(46, 23)
        Me.txtLabelOffset.TabIndex = 16
        Me.txtLabelOffset.Text = "-15"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(20, 64)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(71, 15)
        Me.Label20.TabIndex = 15
        Me.Label20.Text = "Label Prefix:"
        '
        'txtLabelPrefix
        '
        Me.txtLabelPrefix.Location = New System.Drawing.Point(163, 61)
        Me.txtLabelPrefix.Name = "txtLabelPrefix"
        Me.txtLabelPrefix.Size = New System.Drawing.Size(46, 23)
        Me.txtLabelPrefix.TabIndex = 14
        Me.txtLabelPrefix.Text = "Ch:  "
        '
        'cboChainageLabelStyle
        '
        Me.cboChainageLabelStyle.FormattingEnabled = True
        Me.cboChainageLabelStyle.Location = New System.Drawing.Point(163, 32)
        Me.cboChainageLabelStyle.Name = "cboChainageLabelStyle"
        Me.cboChainageLabelStyle.Size = New System.Drawing.Size(218, 23)
        Me.cboChainageLabelStyle.TabIndex = 13
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(20, 35)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(119, 15)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Chainage Label Style:"
        '
        'btnSelectionColour
        '
        Me.btnSelectionColour.BackColor = System.Drawing.Color.OrangeRed
        Me.btnSelectionColour.Location = New System.Drawing.Point(155, 49)
        Me.btnSelectionColour.Name = "btnSelectionColour"
        Me.btnSelectionColour.Size = New System.Drawing.Size(45, 23)
        Me.btnSelectionColour.TabIndex = 18
        Me.btnSelectionColour.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 53)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(97, 15)
        Me.Label17.TabIndex = 19
        Me.Label17.Text = "Selection Colour:"
        '
        'cboStringLabelStyle
        '
        Me.cboStringLabelStyle.FormattingEnabled = True
        Me.cboStringLabelStyle.Location = New System.Drawing.Point(155, 196)
        Me.cboStringLabelStyle.Name = "cboStringLabelStyle"
        Me.cboStringLabelStyle.Size = New System.Drawing.Size(261, 23)
        Me.cboStringLabelStyle.TabIndex = 17
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 199)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 15)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "String Label Style:"
        '
        'cboSectionLabelStyle
        '
        Me.cboSectionLabelStyle.FormattingEnabled = True
        Me.cboSectionLabelStyle.Location = New System.Drawing.Point(155, 167)
        Me.cboSectionLabelStyle.Name = "cboSectionLabelStyle"
        Me.cboSectionLabelStyle.Size = New System.Drawing.Size(261, 23)
        Me.cboSectionLabelStyle.TabIndex = 15
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(12, 170)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(108, 15)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "Section Label Style:"
        '
        'btnBackColor
        '
        Me.btnBackColor.BackColor = System.Drawing.Color.White
        Me.btnBackColor.Location = New System.Drawing.Point(155, 20)
        Me.btnBackColor.Name = "btnBackColor"
        Me.btnBackColor.Size = New System.Drawing.Size(45, 23)
        Me.btnBackColor.TabIndex = 10
        Me.btnBackColor.UseVisualStyleBackColor = False
        '
        'cboSurfaceResolveStyle
        '
        Me.cboSurfaceResolveStyle.FormattingEnabled = True
        Me.cboSurfaceResolveStyle.Location = New System.Drawing.Point(155, 138)
        Me.cboSurfaceResolveStyle.Name = "cboSurfaceResolveStyle"
        Me.cboSurfaceResolveStyle.Size = New System.Drawing.Size(261, 23)
        Me.cboSurfaceResolveStyle.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 141)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 15)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Surface Resolve Style:"
        '
        'cboExistingSurfaceStyle
        '
        Me.cboExistingSurfaceStyle.FormattingEnabled = True
        Me.cboExistingSurfaceStyle.Location = New System.Drawing.Point(155, 80)
        Me.cboExistingSurfaceStyle.Name = "cboExistingSurfaceStyle"
        Me.cboExistingSurfaceStyle.Size = New System.Drawing.Size(261, 23)
        Me.cboExistingSurfaceStyle.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(121, 15)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Existing Surface Style:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 15)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Background: "
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(879, 423)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Text = "Materials"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btnAddFromModel)
        Me.GroupBox7.Controls.Add(Me.btnShowMaterialGroups)
        Me.GroupBox7.Controls.Add(Me.btnAddMaterial)
        Me.GroupBox7.Controls.Add(Me.dgvMaterials)
        Me.GroupBox7.Location = New System.Drawing.Point(13, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(541, 407)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        '
        'btnAddFromModel
        '
        Me.btnAddFromModel.Image = My.Resources.Resources.Add_16x16
        Me.btnAddFromModel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddFromModel.Location = New System.Drawing.Point(152, 355)
        Me.btnAddFromModel.Name = "btnAddFromModel"
        Me.btnAddFromModel.Size = New System.Drawing.Size(198, 43)
        Me.btnAddFromModel.TabIndex = 20
        Me.btnAddFromModel.Text = "Add Materials From Model"
        Me.btnAddFromModel.UseVisualStyleBackColor = True
        '
        'btnShowMaterialGroups
        '
        Me.btnShowMaterialGroups.Image = My.Resources.Resources.StyleEditor32x32
        Me.btnShowMaterialGroups.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowMaterialGroups.Location = New System.Drawing.Point(356, 355)
        Me.btnShowMaterialGroups.Name = "btnShowMaterialGroups"
        Me.btnShowMaterialGroups.Size = New System.Drawing.Size(137, 43)
        Me.btnShowMaterialGroups.TabIndex = 19
        Me.btnShowMaterialGroups.Text = "Material Groups"
        Me.btnShowMaterialGroups.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnShowMaterialGroups.UseVisualStyleBackColor = True
        '
        'btnAddMaterial
        '
        Me.btnAddMaterial.Image = My.Resources.Resources.Add_16x16
        Me.btnAddMaterial.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddMaterial.Location = New System.Drawing.Point(15, 355)
        Me.btnAddMaterial.Name = "btnAddMaterial"
        Me.btnAddMaterial.Size = New System.Drawing.Size(131, 43)
        Me.btnAddMaterial.TabIndex = 18
        Me.btnAddMaterial.Text = "Add Material"
        Me.btnAddMaterial.UseVisualStyleBackColor = True
        '
        'dgvMaterials
        '
        Me.dgvMaterials.AllowDrop = True
        Me.dgvMaterials.AllowUserToAddRows = False
        Me.dgvMaterials.AllowUserToResizeRows = False
        Me.dgvMaterials.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMaterials.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgvMaterials.Location = New System.Drawing.Point(15, 22)
        Me.dgvMaterials.Name = "dgvMaterials"
        Me.dgvMaterials.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMaterials.ShowCellErrors = False
        Me.dgvMaterials.ShowRowErrors = False
        Me.dgvMaterials.Size = New System.Drawing.Size(490, 327)
        Me.dgvMaterials.TabIndex = 16
        '
        'Column1
        '
        Me.Column1.HeaderText = "Subbase Material"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 200
        '
        'Column2
        '
        Me.Column2.HeaderText = "Material Style"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 225
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label24)
        Me.TabPage3.Controls.Add(Me.GroupBox5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(879, 423)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Line Styles"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(10, 262)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(448, 15)
        Me.Label24.TabIndex = 2
        Me.Label24.Text = "Note: The Subgrade Editor may need to be restarted when some edits are performed."
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnDeleteLineStyle)
        Me.GroupBox5.Controls.Add(Me.btnAddLineStyle)
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Controls.Add(Me.cboLineStyles)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Location = New System.Drawing.Point(13, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(541, 256)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        '
        'btnDeleteLineStyle
        '
        Me.btnDeleteLineStyle.Image = CType(resources.GetObject("btnDeleteLineStyle.Image"), System.Drawing.Image)
        Me.btnDeleteLineStyle.Location = New System.Drawing.Point(323, 16)
        Me.btnDeleteLineStyle.Name = "btnDeleteLineStyle"
        Me.btnDeleteLineStyle.Size = New System.Drawing.Size(25, 23)
        Me.btnDeleteLineStyle.TabIndex = 18
        Me.btnDeleteLineStyle.UseVisualStyleBackColor = True
        '
        'btnAddLineStyle
        '
        Me.btnAddLineStyle.Image = My.Resources.Resources.Add_16x16
        Me.btnAddLineStyle.Location = New System.Drawing.Point(300, 16)
        Me.btnAddLineStyle.Name = "btnAddLineStyle"
        Me.btnAddLineStyle.Size = New System.Drawing.Size(25, 23)
        Me.btnAddLineStyle.TabIndex = 17
        Me.btnAddLineStyle.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.btnLineStyleColour)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.txtLineWeight)
        Me.GroupBox6.Controls.Add(Me.cboLinePatternSelect)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Location = New System.Drawing.Point(9, 45)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(339, 192)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 15)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Colour:"
        '
        'btnLineStyleColour
        '
        Me.btnLineStyleColour.BackColor = System.Drawing.Color.Black
        Me.btnLineStyleColour.Location = New System.Drawing.Point(104, 80)
        Me.btnLineStyleColour.Name = "btnLineStyleColour"
        Me.btnLineStyleColour.Size = New System.Drawing.Size(45, 23)
        Me.btnLineStyleColour.TabIndex = 8
        Me.btnLineStyleColour.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 15)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Line Weight:"
        '
        'txtLineWeight
        '
        Me.txtLineWeight.Location = New System.Drawing.Point(104, 51)
        Me.txtLineWeight.Name = "txtLineWeight"
        Me.txtLineWeight.Size = New System.Drawing.Size(45, 23)
        Me.txtLineWeight.TabIndex = 6
        Me.txtLineWeight.Text = "1"
        '
        'cboLinePatternSelect
        '
        Me.cboLinePatternSelect.FormattingEnabled = True
        Me.cboLinePatternSelect.Location = New System.Drawing.Point(104, 22)
        Me.cboLinePatternSelect.Name = "cboLinePatternSelect"
        Me.cboLinePatternSelect.Size = New System.Drawing.Size(218, 23)
        Me.cboLinePatternSelect.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(73, 15)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Line Pattern:"
        '
        'cboLineStyles
        '
        Me.cboLineStyles.FormattingEnabled = True
        Me.cboLineStyles.Location = New System.Drawing.Point(70, 16)
        Me.cboLineStyles.Name = "cboLineStyles"
        Me.cboLineStyles.Size = New System.Drawing.Size(224, 23)
        Me.cboLineStyles.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(42, 15)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Name:"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label23)
        Me.TabPage4.Controls.Add(Me.GroupBox3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(879, 423)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Line Patterns"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(10, 264)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(448, 15)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Note: The Subgrade Editor may need to be restarted when some edits are performed."
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnDeleteLinePattern)
        Me.GroupBox3.Controls.Add(Me.btnAddLinePattern)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.cboLinePatterns)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(541, 256)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'btnDeleteLinePattern
        '
        Me.btnDeleteLinePattern.Image = CType(resources.GetObject("btnDeleteLinePattern.Image"), System.Drawing.Image)
        Me.btnDeleteLinePattern.Location = New System.Drawing.Point(323, 16)
        Me.btnDeleteLinePattern.Name = "btnDeleteLinePattern"
        Me.btnDeleteLinePattern.Size = New System.Drawing.Size(25, 23)
        Me.btnDeleteLinePattern.TabIndex = 18
        Me.btnDeleteLinePattern.UseVisualStyleBackColor = True
        '
        'btnAddLinePattern
        '
        Me.btnAddLinePattern.Image = My.Resources.Resources.Add_16x16
        Me.btnAddLinePattern.Location = New System.Drawing.Point(300, 16)
        Me.btnAddLinePattern.Name = "btnAddLinePattern"
        Me.btnAddLinePattern.Size = New System.Drawing.Size(25, 23)
        Me.btnAddLinePattern.TabIndex = 17
        Me.btnAddLinePattern.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkIsSolid)
        Me.GroupBox4.Controls.Add(Me.lblPenUpLength)
        Me.GroupBox4.Controls.Add(Me.txtPenUpLength)
        Me.GroupBox4.Controls.Add(Me.lblPenDownLength)
        Me.GroupBox4.Controls.Add(Me.txtPenDownLength)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 45)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(339, 192)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        '
        'chkIsSolid
        '
        Me.chkIsSolid.AutoSize = True
        Me.chkIsSolid.Checked = True
        Me.chkIsSolid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIsSolid.Location = New System.Drawing.Point(116, 20)
        Me.chkIsSolid.Name = "chkIsSolid"
        Me.chkIsSolid.Size = New System.Drawing.Size(63, 19)
        Me.chkIsSolid.TabIndex = 10
        Me.chkIsSolid.Text = "Is Solid"
        Me.chkIsSolid.UseVisualStyleBackColor = True
        '
        'lblPenUpLength
        '
        Me.lblPenUpLength.AutoSize = True
        Me.lblPenUpLength.Location = New System.Drawing.Point(6, 77)
        Me.lblPenUpLength.Name = "lblPenUpLength"
        Me.lblPenUpLength.Size = New System.Drawing.Size(88, 15)
        Me.lblPenUpLength.TabIndex = 9
        Me.lblPenUpLength.Text = "Pen Up Length:"
        '
        'txtPenUpLength
        '
        Me.txtPenUpLength.Location = New System.Drawing.Point(116, 74)
        Me.txtPenUpLength.Name = "txtPenUpLength"
        Me.txtPenUpLength.Size = New System.Drawing.Size(45, 23)
        Me.txtPenUpLength.TabIndex = 8
        Me.txtPenUpLength.Text = ".5"
        '
        'lblPenDownLength
        '
        Me.lblPenDownLength.AutoSize = True
        Me.lblPenDownLength.Location = New System.Drawing.Point(6, 48)
        Me.lblPenDownLength.Name = "lblPenDownLength"
        Me.lblPenDownLength.Size = New System.Drawing.Size(104, 15)
        Me.lblPenDownLength.TabIndex = 7
        Me.lblPenDownLength.Text = "Pen Down Length:"
        '
        'txtPenDownLength
        '
        Me.txtPenDownLength.Location = New System.Drawing.Point(116, 45)
        Me.txtPenDownLength.Name = "txtPenDownLength"
        Me.txtPenDownLength.Size = New System.Drawing.Size(45, 23)
        Me.txtPenDownLength.TabIndex = 6
        Me.txtPenDownLength.Text = "1"
        '
        'cboLinePatterns
        '
        Me.cboLinePatterns.FormattingEnabled = True
        Me.cboLinePatterns.Location = New System.Drawing.Point(70, 16)
        Me.cboLinePatterns.Name = "cboLinePatterns"
        Me.cboLinePatterns.Size = New System.Drawing.Size(224, 23)
        Me.cboLinePatterns.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(42, 15)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Name:"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label22)
        Me.TabPage5.Controls.Add(Me.GroupBox1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 24)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(879, 423)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Text Styles"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(10, 262)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(448, 15)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "Note: The Subgrade Editor may need to be restarted when some edits are performed."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDeleteTextStyle)
        Me.GroupBox1.Controls.Add(Me.btnAddTextStyle)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.cboTextStyles)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(541, 256)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnDeleteTextStyle
        '
        Me.btnDeleteTextStyle.Image = CType(resources.GetObject("btnDeleteTextStyle.Image"), System.Drawing.Image)
        Me.btnDeleteTextStyle.Location = New System.Drawing.Point(323, 16)
        Me.btnDeleteTextStyle.Name = "btnDeleteTextStyle"
        Me.btnDeleteTextStyle.Size = New System.Drawing.Size(25, 23)
        Me.btnDeleteTextStyle.TabIndex = 18
        Me.btnDeleteTextStyle.UseVisualStyleBackColor = True
        '
        'btnAddTextStyle
        '
        Me.btnAddTextStyle.Image = My.Resources.Resources.Add_16x16
        Me.btnAddTextStyle.Location = New System.Drawing.Point(300, 16)
        Me.btnAddTextStyle.Name = "btnAddTextStyle"
        Me.btnAddTextStyle.Size = New System.Drawing.Size(25, 23)
        Me.btnAddTextStyle.TabIndex = 17
        Me.btnAddTextStyle.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblTextPreview)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.btnTextColour)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtTextHeight)
        Me.GroupBox2.Controls.Add(Me.cboFontStyles)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cboFonts)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 45)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(339, 192)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'lblTextPreview
        '
        Me.lblTextPreview.BackColor = System.Drawing.Color.White
        Me.lblTextPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTextPreview.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTextPreview.Location = New System.Drawing.Point(74, 144)
        Me.lblTextPreview.Name = "lblTextPreview"
        Me.lblTextPreview.Size = New System.Drawing.Size(205, 30)
        Me.lblTextPreview.TabIndex = 10
        Me.lblTextPreview.Text = "Subgrade"
        Me.lblTextPreview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 15)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Colour:"
        '
        'btnTextColour
        '
        Me.btnTextColour.BackColor = System.Drawing.Color.Black
        Me.btnTextColour.Location = New System.Drawing.Point(74, 109)
        Me.btnTextColour.Name = "btnTextColour"
        Me.btnTextColour.Size = New System.Drawing.Size(45, 23)
        Me.btnTextColour.TabIndex = 8
        Me.btnTextColour.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 15)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Height:"
        '
        'txtTextHeight
        '
        Me.txtTextHeight.Location = New System.Drawing.Point(74, 80)
        Me.txtTextHeight.Name = "txtTextHeight"
        Me.txtTextHeight.Size = New System.Drawing.Size(45, 23)
        Me.txtTextHeight.TabIndex = 6
        Me.txtTextHeight.Text = "9"
        '
        'cboFontStyles
        '
        Me.cboFontStyles.FormattingEnabled = True
        Me.cboFontStyles.Location = New System.Drawing.Point(74, 51)
        Me.cboFontStyles.Name = "cboFontStyles"
        Me.cboFontStyles.Size = New System.Drawing.Size(248, 23)
        Me.cboFontStyles.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Style:"
        '
        'cboFonts
        '
        Me.cboFonts.FormattingEnabled = True
        Me.cboFonts.Location = New System.Drawing.Point(74, 22)
        Me.cboFonts.Name = "cboFonts"
        Me.cboFonts.Size = New System.Drawing.Size(248, 23)
        Me.cboFonts.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Font:"
        '
        'cboTextStyles
        '
        Me.cboTextStyles.FormattingEnabled = True
        Me.cboTextStyles.Location = New System.Drawing.Point(70, 16)
        Me.cboTextStyles.Name = "cboTextStyles"
        Me.cboTextStyles.Size = New System.Drawing.Size(224, 23)
        Me.cboTextStyles.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(29, 494)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(104, 15)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "Section Filter Rate:"
        Me.Label18.Visible = False
        '
        'txtSectionFilterRate
        '
        Me.txtSectionFilterRate.Location = New System.Drawing.Point(155, 491)
        Me.txtSectionFilterRate.Name = "txtSectionFilterRate"
        Me.txtSectionFilterRate.Size = New System.Drawing.Size(45, 23)
        Me.txtSectionFilterRate.TabIndex = 20
        Me.txtSectionFilterRate.Text = ".25"
        Me.txtSectionFilterRate.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(906, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportStylesToolStripMenuItem, Me.ExportStylesToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ImportStylesToolStripMenuItem
        '
        Me.ImportStylesToolStripMenuItem.Name = "ImportStylesToolStripMenuItem"
        Me.ImportStylesToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.ImportStylesToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ImportStylesToolStripMenuItem.Text = "Import Styles"
        '
        'ExportStylesToolStripMenuItem
        '
        Me.ExportStylesToolStripMenuItem.Name = "ExportStylesToolStripMenuItem"
        Me.ExportStylesToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.ExportStylesToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ExportStylesToolStripMenuItem.Text = "Export Styles"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnSave
        '
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(724, 484)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(171, 35)
        Me.btnSave.TabIndex = 19
        Me.btnSave.Text = "Save and Close"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'chkShowAllSampledRegions
        '
        Me.chkShowAllSampledRegions.AutoSize = True
        Me.chkShowAllSampledRegions.Location = New System.Drawing.Point(155, 375)
        Me.chkShowAllSampledRegions.Name = "chkShowAllSampledRegions"
        Me.chkShowAllSampledRegions.Size = New System.Drawing.Size(166, 19)
        Me.chkShowAllSampledRegions.TabIndex = 32
        Me.chkShowAllSampledRegions.Text = "Show All Sampled Regions"
        Me.chkShowAllSampledRegions.UseVisualStyleBackColor = True
        '
        'AJEBfrmSubStylesManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(906, 526)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtSectionFilterRate)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmSubStylesManager"
        Me.Text = "Styles Manager"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.dgvMaterials, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImportStylesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportStylesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents btnTextColour As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents txtTextHeight As TextBox
    Friend WithEvents cboFontStyles As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboFonts As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboTextStyles As ComboBox
    Friend WithEvents lblTextPreview As Label
    Friend WithEvents btnDeleteTextStyle As Button
    Friend WithEvents btnAddTextStyle As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnDeleteLinePattern As Button
    Friend WithEvents btnAddLinePattern As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents lblPenDownLength As Label
    Friend WithEvents txtPenDownLength As TextBox
    Friend WithEvents cboLinePatterns As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents lblPenUpLength As Label
    Friend WithEvents txtPenUpLength As TextBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents btnDeleteLineStyle As Button
    Friend WithEvents btnAddLineStyle As Button
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btnLineStyleColour As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents txtLineWeight As TextBox
    Friend WithEvents cboLinePatternSelect As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents cboLineStyles As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents dgvMaterials As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewComboBoxColumn
    Friend WithEvents btnShowMaterialGroups As Button
    Friend WithEvents btnAddMaterial As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents chkIsSolid As CheckBox
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents GroupBox9 As GroupBox
    Friend WithEvents Label10 As Label
    Friend WithEvents btnBackColor As Button
    Friend WithEvents chkPerformance As CheckBox
    Friend WithEvents cboExistingSurfaceStyle As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cboSurfaceResolveStyle As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cboStringLabelStyle As ComboBox
    Friend WithEvents Label16 As Label
    Friend WithEvents cboSectionLabelStyle As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents cboChainageLabelStyle As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents btnSelectionColour As Button
    Friend WithEvents Label17 As Label
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents Label18 As Label
    Friend WithEvents txtSectionFilterRate As TextBox
    Friend WithEvents cboUserBreaklineStyle As ComboBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents txtLabelOffset As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents txtLabelPrefix As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents cboSubgradeSurfaceStyle As ComboBox
    Friend WithEvents Label25 As Label
    Friend WithEvents btnSetRibbonSettingsAsDefault As Button
    Friend WithEvents chkParallelProcessing As CheckBox
    Friend WithEvents cboDesignSurfaceStyle As ComboBox
    Friend WithEvents Label26 As Label
    Friend WithEvents btnAddFromModel As Button
    Friend WithEvents btnResetDisplay As Button
    Friend WithEvents chkShowAllSampledRegions As CheckBox
End Class
