<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCrossSectionDesign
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmCrossSectionDesign))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnPreviousSection = New System.Windows.Forms.Button()
        Me.btnNextSection = New System.Windows.Forms.Button()
        Me.lblChainage = New System.Windows.Forms.Label()
        Me.lblStringName = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnVideoLink = New System.Windows.Forms.Button()
        Me.btnCopyVariation = New System.Windows.Forms.Button()
        Me.btnDeleteVariation = New System.Windows.Forms.Button()
        Me.btnAddVariation = New System.Windows.Forms.Button()
        Me.lstVariations = New System.Windows.Forms.ListBox()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnCopyBatter = New System.Windows.Forms.Button()
        Me.btnDeleteBatter = New System.Windows.Forms.Button()
        Me.btnAddBatter = New System.Windows.Forms.Button()
        Me.lstBatters = New System.Windows.Forms.ListBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnAddTemplate = New System.Windows.Forms.Button()
        Me.btnTemplateEdit = New System.Windows.Forms.Button()
        Me.lblTemplateName = New System.Windows.Forms.Label()
        Me.lblHeading = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btrnPickChainages = New System.Windows.Forms.Button()
        Me.chkRebuildModels = New System.Windows.Forms.CheckBox()
        Me.chkInsertSections = New System.Windows.Forms.CheckBox()
        Me.lblRegion = New System.Windows.Forms.Label()
        Me.cboRegionType = New System.Windows.Forms.ComboBox()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.btnCopySubgradeVary = New System.Windows.Forms.Button()
        Me.btnDeleteSubgradeVary = New System.Windows.Forms.Button()
        Me.btnAddSubgradeVary = New System.Windows.Forms.Button()
        Me.lstSubgrades = New System.Windows.Forms.ListBox()
        Me.pnl2 = New System.Windows.Forms.Panel()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.InsertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertSectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertSectionInterpolateLevelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertSectionAndMatchToSurfaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteSectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteSectionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteSectionsBehindCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteSectionsConditionallyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VarySectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinearlyTransitionFromToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MatchCodeToStringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MatchCodeToSurfaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MatchSectionSlopeToSurfaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VarySectionSlopeAndWidthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyCodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.InsertSlopeBatterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertFixedWidthBatterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip3 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.InsertSubgradeVariationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.GroupBox2.SuspendLayout
        Me.GroupBox3.SuspendLayout
        Me.Panel2.SuspendLayout
        Me.pnl1.SuspendLayout
        Me.GroupBox4.SuspendLayout
        Me.pnl2.SuspendLayout
        Me.ContextMenuStrip1.SuspendLayout
        Me.ContextMenuStrip2.SuspendLayout
        Me.ContextMenuStrip3.SuspendLayout
        Me.SuspendLayout
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnPreviousSection)
        Me.Panel1.Controls.Add(Me.btnNextSection)
        Me.Panel1.Controls.Add(Me.lblChainage)
        Me.Panel1.Controls.Add(Me.lblStringName)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(316, 59)
        Me.Panel1.TabIndex = 0
        '
        'btnPreviousSection
        '
        Me.btnPreviousSection.Image = CType(resources.GetObject("btnPreviousSection.Image"),System.Drawing.Image)
        Me.btnPreviousSection.Location = New System.Drawing.Point(258, 24)
        Me.btnPreviousSection.Name = "btnPreviousSection"
        Me.btnPreviousSection.Size = New System.Drawing.Size(25, 25)
        Me.btnPreviousSection.TabIndex = 6
        Me.btnPreviousSection.UseVisualStyleBackColor = true
        '
        'btnNextSection
        '
        Me.btnNextSection.Image = CType(resources.GetObject("btnNextSection.Image"),System.Drawing.Image)
        Me.btnNextSection.Location = New System.Drawing.Point(284, 24)
        Me.btnNextSection.Name = "btnNextSection"
        Me.btnNextSection.Size = New System.Drawing.Size(25, 25)
        Me.btnNextSection.TabIndex = 5
        Me.btnNextSection.UseVisualStyleBackColor = true
        '
        'lblChainage
        '
        Me.lblChainage.AutoSize = true
        Me.lblChainage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblChainage.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblChainage.Location = New System.Drawing.Point(8, 32)
        Me.lblChainage.Name = "lblChainage"
        Me.lblChainage.Size = New System.Drawing.Size(107, 17)
        Me.lblChainage.TabIndex = 1
        Me.lblChainage.Text = "Chainage: 100.00"
        Me.ToolTip1.SetToolTip(Me.lblChainage, "Click to open cross section viewer")
        '
        'lblStringName
        '
        Me.lblStringName.AutoSize = true
        Me.lblStringName.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!)
        Me.lblStringName.Location = New System.Drawing.Point(6, 7)
        Me.lblStringName.Name = "lblStringName"
        Me.lblStringName.Size = New System.Drawing.Size(94, 20)
        Me.lblStringName.TabIndex = 0
        Me.lblStringName.Text = "Marin Street"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnVideoLink)
        Me.GroupBox1.Controls.Add(Me.btnCopyVariation)
        Me.GroupBox1.Controls.Add(Me.btnDeleteVariation)
        Me.GroupBox1.Controls.Add(Me.btnAddVariation)
        Me.GroupBox1.Controls.Add(Me.lstVariations)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 139)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(316, 174)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Variations"
        '
        'btnVideoLink
        '
        Me.btnVideoLink.BackColor = System.Drawing.SystemColors.Control
        Me.btnVideoLink.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnVideoLink.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnVideoLink.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVideoLink.Image = My.Resources.Resources.VideoLink16x16
        Me.btnVideoLink.Location = New System.Drawing.Point(286, 24)
        Me.btnVideoLink.Name = "btnVideoLink"
        Me.btnVideoLink.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnVideoLink.Size = New System.Drawing.Size(25, 25)
        Me.btnVideoLink.TabIndex = 93
        Me.btnVideoLink.UseVisualStyleBackColor = false
        '
        'btnCopyVariation
        '
        Me.btnCopyVariation.Image = CType(resources.GetObject("btnCopyVariation.Image"),System.Drawing.Image)
        Me.btnCopyVariation.Location = New System.Drawing.Point(68, 22)
        Me.btnCopyVariation.Name = "btnCopyVariation"
        Me.btnCopyVariation.Size = New System.Drawing.Size(25, 25)
        Me.btnCopyVariation.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnCopyVariation, "Copy selected variation")
        Me.btnCopyVariation.UseVisualStyleBackColor = true
        '
        'btnDeleteVariation
        '
        Me.btnDeleteVariation.Image = CType(resources.GetObject("btnDeleteVariation.Image"),System.Drawing.Image)
        Me.btnDeleteVariation.Location = New System.Drawing.Point(40, 22)
        Me.btnDeleteVariation.Name = "btnDeleteVariation"
        Me.btnDeleteVariation.Size = New System.Drawing.Size(25, 25)
        Me.btnDeleteVariation.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnDeleteVariation, "Delete selected variation")
        Me.btnDeleteVariation.UseVisualStyleBackColor = true
        '
        'btnAddVariation
        '
        Me.btnAddVariation.Image = CType(resources.GetObject("btnAddVariation.Image"),System.Drawing.Image)
        Me.btnAddVariation.Location = New System.Drawing.Point(12, 22)
        Me.btnAddVariation.Name = "btnAddVariation"
        Me.btnAddVariation.Size = New System.Drawing.Size(25, 25)
        Me.btnAddVariation.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnAddVariation, "Add a new variation")
        Me.btnAddVariation.UseVisualStyleBackColor = true
        '
        'lstVariations
        '
        Me.lstVariations.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lstVariations.FormattingEnabled = true
        Me.lstVariations.IntegralHeight = false
        Me.lstVariations.ItemHeight = 17
        Me.lstVariations.Location = New System.Drawing.Point(10, 57)
        Me.lstVariations.Name = "lstVariations"
        Me.lstVariations.Size = New System.Drawing.Size(300, 106)
        Me.lstVariations.TabIndex = 0
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.PropertyGrid1.Location = New System.Drawing.Point(3, 123)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.PropertyGrid1.Size = New System.Drawing.Size(336, 402)
        Me.PropertyGrid1.TabIndex = 0
        Me.PropertyGrid1.ToolbarVisible = false
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.btnCopyBatter)
        Me.GroupBox2.Controls.Add(Me.btnDeleteBatter)
        Me.GroupBox2.Controls.Add(Me.btnAddBatter)
        Me.GroupBox2.Controls.Add(Me.lstBatters)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 319)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(317, 126)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = false
        Me.GroupBox2.Text = "Batters"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button1.Image = My.Resources.Resources.VideoLink16x16
        Me.Button1.Location = New System.Drawing.Point(286, 25)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(25, 25)
        Me.Button1.TabIndex = 94
        Me.Button1.UseVisualStyleBackColor = false
        '
        'btnCopyBatter
        '
        Me.btnCopyBatter.Image = CType(resources.GetObject("btnCopyBatter.Image"),System.Drawing.Image)
        Me.btnCopyBatter.Location = New System.Drawing.Point(68, 21)
        Me.btnCopyBatter.Name = "btnCopyBatter"
        Me.btnCopyBatter.Size = New System.Drawing.Size(25, 25)
        Me.btnCopyBatter.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnCopyBatter, "Copy selected variation")
        Me.btnCopyBatter.UseVisualStyleBackColor = true
        '
        'btnDeleteBatter
        '
        Me.btnDeleteBatter.Image = CType(resources.GetObject("btnDeleteBatter.Image"),System.Drawing.Image)
        Me.btnDeleteBatter.Location = New System.Drawing.Point(40, 21)
        Me.btnDeleteBatter.Name = "btnDeleteBatter"
        Me.btnDeleteBatter.Size = New System.Drawing.Size(25, 25)
        Me.btnDeleteBatter.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnDeleteBatter, "Delete selected batter override")
        Me.btnDeleteBatter.UseVisualStyleBackColor = true
        '
        'btnAddBatter
        '
        Me.btnAddBatter.Image = CType(resources.GetObject("btnAddBatter.Image"),System.Drawing.Image)
        Me.btnAddBatter.Location = New System.Drawing.Point(12, 21)
        Me.btnAddBatter.Name = "btnAddBatter"
        Me.btnAddBatter.Size = New System.Drawing.Size(25, 25)
        Me.btnAddBatter.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnAddBatter, "Add a new batter override")
        Me.btnAddBatter.UseVisualStyleBackColor = true
        '
        'lstBatters
        '
        Me.lstBatters.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lstBatters.FormattingEnabled = true
        Me.lstBatters.IntegralHeight = false
        Me.lstBatters.ItemHeight = 17
        Me.lstBatters.Location = New System.Drawing.Point(10, 56)
        Me.lstBatters.Name = "lstBatters"
        Me.lstBatters.Size = New System.Drawing.Size(301, 55)
        Me.lstBatters.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.btnAddTemplate)
        Me.GroupBox3.Controls.Add(Me.btnTemplateEdit)
        Me.GroupBox3.Controls.Add(Me.lblTemplateName)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 68)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(316, 68)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = false
        Me.GroupBox3.Text = "Template"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.Control
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button2.Image = My.Resources.Resources.VideoLink16x16
        Me.Button2.Location = New System.Drawing.Point(286, 39)
        Me.Button2.Name = "Button2"
        Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button2.Size = New System.Drawing.Size(25, 25)
        Me.Button2.TabIndex = 95
        Me.Button2.UseVisualStyleBackColor = false
        '
        'btnAddTemplate
        '
        Me.btnAddTemplate.Image = CType(resources.GetObject("btnAddTemplate.Image"),System.Drawing.Image)
        Me.btnAddTemplate.Location = New System.Drawing.Point(259, 12)
        Me.btnAddTemplate.Name = "btnAddTemplate"
        Me.btnAddTemplate.Size = New System.Drawing.Size(25, 25)
        Me.btnAddTemplate.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnAddTemplate, "Add a new template region")
        Me.btnAddTemplate.UseVisualStyleBackColor = true
        '
        'btnTemplateEdit
        '
        Me.btnTemplateEdit.Image = CType(resources.GetObject("btnTemplateEdit.Image"),System.Drawing.Image)
        Me.btnTemplateEdit.Location = New System.Drawing.Point(285, 12)
        Me.btnTemplateEdit.Name = "btnTemplateEdit"
        Me.btnTemplateEdit.Size = New System.Drawing.Size(25, 25)
        Me.btnTemplateEdit.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnTemplateEdit, "Edit current template region")
        Me.btnTemplateEdit.UseVisualStyleBackColor = true
        '
        'lblTemplateName
        '
        Me.lblTemplateName.AutoSize = true
        Me.lblTemplateName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTemplateName.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!)
        Me.lblTemplateName.Location = New System.Drawing.Point(18, 30)
        Me.lblTemplateName.Name = "lblTemplateName"
        Me.lblTemplateName.Size = New System.Drawing.Size(0, 17)
        Me.lblTemplateName.TabIndex = 2
        '
        'lblHeading
        '
        Me.lblHeading.AutoSize = true
        Me.lblHeading.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!)
        Me.lblHeading.Location = New System.Drawing.Point(6, 17)
        Me.lblHeading.Name = "lblHeading"
        Me.lblHeading.Size = New System.Drawing.Size(0, 20)
        Me.lblHeading.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btrnPickChainages)
        Me.Panel2.Controls.Add(Me.chkRebuildModels)
        Me.Panel2.Controls.Add(Me.chkInsertSections)
        Me.Panel2.Controls.Add(Me.lblRegion)
        Me.Panel2.Controls.Add(Me.cboRegionType)
        Me.Panel2.Controls.Add(Me.lblHeading)
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(336, 112)
        Me.Panel2.TabIndex = 1
        '
        'btrnPickChainages
        '
        Me.btrnPickChainages.Image = My.Resources.Resources.PickFromDrawing
        Me.btrnPickChainages.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btrnPickChainages.Location = New System.Drawing.Point(299, 56)
        Me.btrnPickChainages.Name = "btrnPickChainages"
        Me.btrnPickChainages.Size = New System.Drawing.Size(28, 25)
        Me.btrnPickChainages.TabIndex = 5
        Me.btrnPickChainages.UseVisualStyleBackColor = true
        Me.btrnPickChainages.Visible = false
        '
        'chkRebuildModels
        '
        Me.chkRebuildModels.AutoSize = true
        Me.chkRebuildModels.Checked = true
        Me.chkRebuildModels.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRebuildModels.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkRebuildModels.Location = New System.Drawing.Point(115, 86)
        Me.chkRebuildModels.Name = "chkRebuildModels"
        Me.chkRebuildModels.Size = New System.Drawing.Size(106, 19)
        Me.chkRebuildModels.TabIndex = 4
        Me.chkRebuildModels.Text = "Rebuild models"
        Me.chkRebuildModels.UseVisualStyleBackColor = true
        Me.chkRebuildModels.Visible = false
        '
        'chkInsertSections
        '
        Me.chkInsertSections.AutoSize = true
        Me.chkInsertSections.Checked = true
        Me.chkInsertSections.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInsertSections.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkInsertSections.Location = New System.Drawing.Point(10, 86)
        Me.chkInsertSections.Name = "chkInsertSections"
        Me.chkInsertSections.Size = New System.Drawing.Size(99, 19)
        Me.chkInsertSections.TabIndex = 3
        Me.chkInsertSections.Text = "Insert sections"
        Me.chkInsertSections.UseVisualStyleBackColor = true
        Me.chkInsertSections.Visible = false
        '
        'lblRegion
        '
        Me.lblRegion.AutoSize = true
        Me.lblRegion.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblRegion.Location = New System.Drawing.Point(7, 59)
        Me.lblRegion.Name = "lblRegion"
        Me.lblRegion.Size = New System.Drawing.Size(72, 15)
        Me.lblRegion.TabIndex = 2
        Me.lblRegion.Text = "Region type:"
        Me.lblRegion.Visible = false
        '
        'cboRegionType
        '
        Me.cboRegionType.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cboRegionType.FormattingEnabled = true
        Me.cboRegionType.Location = New System.Drawing.Point(86, 56)
        Me.cboRegionType.Name = "cboRegionType"
        Me.cboRegionType.Size = New System.Drawing.Size(207, 23)
        Me.cboRegionType.TabIndex = 1
        Me.cboRegionType.Text = "Alignment extents"
        Me.cboRegionType.Visible = false
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.GroupBox4)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Controls.Add(Me.GroupBox2)
        Me.pnl1.Controls.Add(Me.GroupBox3)
        Me.pnl1.Controls.Add(Me.GroupBox1)
        Me.pnl1.Location = New System.Drawing.Point(3, 4)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(323, 586)
        Me.pnl1.TabIndex = 5
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button3)
        Me.GroupBox4.Controls.Add(Me.btnCopySubgradeVary)
        Me.GroupBox4.Controls.Add(Me.btnDeleteSubgradeVary)
        Me.GroupBox4.Controls.Add(Me.btnAddSubgradeVary)
        Me.GroupBox4.Controls.Add(Me.lstSubgrades)
        Me.GroupBox4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(3, 451)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(317, 126)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = false
        Me.GroupBox4.Text = "Subgrade"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button3.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button3.Image = My.Resources.Resources.VideoLink16x16
        Me.Button3.Location = New System.Drawing.Point(286, 25)
        Me.Button3.Name = "Button3"
        Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button3.Size = New System.Drawing.Size(25, 25)
        Me.Button3.TabIndex = 94
        Me.Button3.UseVisualStyleBackColor = false
        Me.Button3.Visible = false
        '
        'btnCopySubgradeVary
        '
        Me.btnCopySubgradeVary.Image = CType(resources.GetObject("btnCopySubgradeVary.Image"),System.Drawing.Image)
        Me.btnCopySubgradeVary.Location = New System.Drawing.Point(68, 21)
        Me.btnCopySubgradeVary.Name = "btnCopySubgradeVary"
        Me.btnCopySubgradeVary.Size = New System.Drawing.Size(25, 25)
        Me.btnCopySubgradeVary.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnCopySubgradeVary, "Copy selected subgrade variation")
        Me.btnCopySubgradeVary.UseVisualStyleBackColor = true
        '
        'btnDeleteSubgradeVary
        '
        Me.btnDeleteSubgradeVary.Image = CType(resources.GetObject("btnDeleteSubgradeVary.Image"),System.Drawing.Image)
        Me.btnDeleteSubgradeVary.Location = New System.Drawing.Point(40, 21)
        Me.btnDeleteSubgradeVary.Name = "btnDeleteSubgradeVary"
        Me.btnDeleteSubgradeVary.Size = New System.Drawing.Size(25, 25)
        Me.btnDeleteSubgradeVary.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.btnDeleteSubgradeVary, "Delete selected subgrade variation")
        Me.btnDeleteSubgradeVary.UseVisualStyleBackColor = true
        '
        'btnAddSubgradeVary
        '
        Me.btnAddSubgradeVary.Image = CType(resources.GetObject("btnAddSubgradeVary.Image"),System.Drawing.Image)
        Me.btnAddSubgradeVary.Location = New System.Drawing.Point(12, 21)
        Me.btnAddSubgradeVary.Name = "btnAddSubgradeVary"
        Me.btnAddSubgradeVary.Size = New System.Drawing.Size(25, 25)
        Me.btnAddSubgradeVary.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnAddSubgradeVary, "Add a new subgrade variation")
        Me.btnAddSubgradeVary.UseVisualStyleBackColor = true
        '
        'lstSubgrades
        '
        Me.lstSubgrades.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lstSubgrades.FormattingEnabled = true
        Me.lstSubgrades.IntegralHeight = false
        Me.lstSubgrades.ItemHeight = 17
        Me.lstSubgrades.Location = New System.Drawing.Point(10, 56)
        Me.lstSubgrades.Name = "lstSubgrades"
        Me.lstSubgrades.Size = New System.Drawing.Size(301, 55)
        Me.lstSubgrades.TabIndex = 0
        '
        'pnl2
        '
        Me.pnl2.Controls.Add(Me.Panel2)
        Me.pnl2.Controls.Add(Me.PropertyGrid1)
        Me.pnl2.Controls.Add(Me.btnApply)
        Me.pnl2.Location = New System.Drawing.Point(329, 4)
        Me.pnl2.Name = "pnl2"
        Me.pnl2.Size = New System.Drawing.Size(345, 586)
        Me.pnl2.TabIndex = 6
        '
        'btnApply
        '
        Me.btnApply.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnApply.Enabled = false
        Me.btnApply.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!)
        Me.btnApply.Image = CType(resources.GetObject("btnApply.Image"),System.Drawing.Image)
        Me.btnApply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnApply.Location = New System.Drawing.Point(3, 531)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(336, 46)
        Me.btnApply.TabIndex = 4
        Me.btnApply.Text = "Apply "
        Me.btnApply.UseVisualStyleBackColor = true
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertToolStripMenuItem, Me.DeleteSectionToolStripMenuItem, Me.VarySectionToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(155, 70)
        '
        'InsertToolStripMenuItem
        '
        Me.InsertToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertSectionToolStripMenuItem, Me.InsertSectionInterpolateLevelToolStripMenuItem, Me.InsertSectionAndMatchToSurfaceToolStripMenuItem})
        Me.InsertToolStripMenuItem.Image = CType(resources.GetObject("InsertToolStripMenuItem.Image"),System.Drawing.Image)
        Me.InsertToolStripMenuItem.Name = "InsertToolStripMenuItem"
        Me.InsertToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.InsertToolStripMenuItem.Text = "Insert Section"
        '
        'InsertSectionToolStripMenuItem
        '
        Me.InsertSectionToolStripMenuItem.Name = "InsertSectionToolStripMenuItem"
        Me.InsertSectionToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.InsertSectionToolStripMenuItem.Text = "Insert Section"
        '
        'InsertSectionInterpolateLevelToolStripMenuItem
        '
        Me.InsertSectionInterpolateLevelToolStripMenuItem.Name = "InsertSectionInterpolateLevelToolStripMenuItem"
        Me.InsertSectionInterpolateLevelToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.InsertSectionInterpolateLevelToolStripMenuItem.Text = "Insert Section and Interpolate Level"
        '
        'InsertSectionAndMatchToSurfaceToolStripMenuItem
        '
        Me.InsertSectionAndMatchToSurfaceToolStripMenuItem.Name = "InsertSectionAndMatchToSurfaceToolStripMenuItem"
        Me.InsertSectionAndMatchToSurfaceToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.InsertSectionAndMatchToSurfaceToolStripMenuItem.Text = "Insert Section and Match to Surface"
        '
        'DeleteSectionToolStripMenuItem
        '
        Me.DeleteSectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteSectionToolStripMenuItem1, Me.DeleteSectionsBehindCodeToolStripMenuItem, Me.DeleteSectionsConditionallyToolStripMenuItem})
        Me.DeleteSectionToolStripMenuItem.Image = CType(resources.GetObject("DeleteSectionToolStripMenuItem.Image"),System.Drawing.Image)
        Me.DeleteSectionToolStripMenuItem.Name = "DeleteSectionToolStripMenuItem"
        Me.DeleteSectionToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.DeleteSectionToolStripMenuItem.Text = "Delete Section"
        '
        'DeleteSectionToolStripMenuItem1
        '
        Me.DeleteSectionToolStripMenuItem1.Name = "DeleteSectionToolStripMenuItem1"
        Me.DeleteSectionToolStripMenuItem1.Size = New System.Drawing.Size(228, 22)
        Me.DeleteSectionToolStripMenuItem1.Text = "Delete Section"
        '
        'DeleteSectionsBehindCodeToolStripMenuItem
        '
        Me.DeleteSectionsBehindCodeToolStripMenuItem.Name = "DeleteSectionsBehindCodeToolStripMenuItem"
        Me.DeleteSectionsBehindCodeToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.DeleteSectionsBehindCodeToolStripMenuItem.Text = "Delete Sections behind Code"
        '
        'DeleteSectionsConditionallyToolStripMenuItem
        '
        Me.DeleteSectionsConditionallyToolStripMenuItem.Name = "DeleteSectionsConditionallyToolStripMenuItem"
        Me.DeleteSectionsConditionallyToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.DeleteSectionsConditionallyToolStripMenuItem.Text = "Delete Sections Conditionally"
        '
        'VarySectionToolStripMenuItem
        '
        Me.VarySectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LinearlyTransitionFromToolStripMenuItem, Me.MatchCodeToStringToolStripMenuItem, Me.MatchCodeToSurfaceToolStripMenuItem, Me.MatchSectionSlopeToSurfaceToolStripMenuItem, Me.VarySectionSlopeAndWidthToolStripMenuItem, Me.CopyCodesToolStripMenuItem})
        Me.VarySectionToolStripMenuItem.Image = CType(resources.GetObject("VarySectionToolStripMenuItem.Image"),System.Drawing.Image)
        Me.VarySectionToolStripMenuItem.Name = "VarySectionToolStripMenuItem"
        Me.VarySectionToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.VarySectionToolStripMenuItem.Text = "Modify Section"
        '
        'LinearlyTransitionFromToolStripMenuItem
        '
        Me.LinearlyTransitionFromToolStripMenuItem.Name = "LinearlyTransitionFromToolStripMenuItem"
        Me.LinearlyTransitionFromToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.LinearlyTransitionFromToolStripMenuItem.Text = "Match Code to Alignment"
        '
        'MatchCodeToStringToolStripMenuItem
        '
        Me.MatchCodeToStringToolStripMenuItem.Name = "MatchCodeToStringToolStripMenuItem"
        Me.MatchCodeToStringToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.MatchCodeToStringToolStripMenuItem.Text = "Match Code to String"
        '
        'MatchCodeToSurfaceToolStripMenuItem
        '
        Me.MatchCodeToSurfaceToolStripMenuItem.Name = "MatchCodeToSurfaceToolStripMenuItem"
        Me.MatchCodeToSurfaceToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.MatchCodeToSurfaceToolStripMenuItem.Text = "Match Code to Surface"
        '
        'MatchSectionSlopeToSurfaceToolStripMenuItem
        '
        Me.MatchSectionSlopeToSurfaceToolStripMenuItem.Name = "MatchSectionSlopeToSurfaceToolStripMenuItem"
        Me.MatchSectionSlopeToSurfaceToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.MatchSectionSlopeToSurfaceToolStripMenuItem.Text = "Match Section Slope to Surface"
        '
        'VarySectionSlopeAndWidthToolStripMenuItem
        '
        Me.VarySectionSlopeAndWidthToolStripMenuItem.Name = "VarySectionSlopeAndWidthToolStripMenuItem"
        Me.VarySectionSlopeAndWidthToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.VarySectionSlopeAndWidthToolStripMenuItem.Text = "Vary Section Slope and Width"
        '
        'CopyCodesToolStripMenuItem
        '
        Me.CopyCodesToolStripMenuItem.Name = "CopyCodesToolStripMenuItem"
        Me.CopyCodesToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.CopyCodesToolStripMenuItem.Text = "Copy Codes"
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertSlopeBatterToolStripMenuItem, Me.InsertFixedWidthBatterToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(204, 48)
        '
        'InsertSlopeBatterToolStripMenuItem
        '
        Me.InsertSlopeBatterToolStripMenuItem.Image = My.Resources.Resources.Add_16x16
        Me.InsertSlopeBatterToolStripMenuItem.Name = "InsertSlopeBatterToolStripMenuItem"
        Me.InsertSlopeBatterToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.InsertSlopeBatterToolStripMenuItem.Text = "Insert Slope Batter"
        '
        'InsertFixedWidthBatterToolStripMenuItem
        '
        Me.InsertFixedWidthBatterToolStripMenuItem.Image = My.Resources.Resources.Add_16x16
        Me.InsertFixedWidthBatterToolStripMenuItem.Name = "InsertFixedWidthBatterToolStripMenuItem"
        Me.InsertFixedWidthBatterToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.InsertFixedWidthBatterToolStripMenuItem.Text = "Insert Fixed Width Batter"
        '
        'ContextMenuStrip3
        '
        Me.ContextMenuStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertSubgradeVariationToolStripMenuItem})
        Me.ContextMenuStrip3.Name = "ContextMenuStrip3"
        Me.ContextMenuStrip3.Size = New System.Drawing.Size(182, 26)
        '
        'InsertSubgradeVariationToolStripMenuItem
        '
        Me.InsertSubgradeVariationToolStripMenuItem.Image = My.Resources.Resources.Add_16x16
        Me.InsertSubgradeVariationToolStripMenuItem.Name = "InsertSubgradeVariationToolStripMenuItem"
        Me.InsertSubgradeVariationToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.InsertSubgradeVariationToolStripMenuItem.Text = "Insert Subgrade Vary"
        '
        'AJEBfrmCrossSectionDesign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96!, 96!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(678, 596)
        Me.Controls.Add(Me.pnl2)
        Me.Controls.Add(Me.pnl1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "AJEBfrmCrossSectionDesign"
        Me.Text = "Cross Section Design"
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox3.ResumeLayout(false)
        Me.GroupBox3.PerformLayout
        Me.Panel2.ResumeLayout(false)
        Me.Panel2.PerformLayout
        Me.pnl1.ResumeLayout(false)
        Me.GroupBox4.ResumeLayout(false)
        Me.pnl2.ResumeLayout(false)
        Me.ContextMenuStrip1.ResumeLayout(false)
        Me.ContextMenuStrip2.ResumeLayout(false)
        Me.ContextMenuStrip3.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents lblChainage As System.Windows.Forms.Label
    Friend WithEvents lblStringName As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDeleteVariation As System.Windows.Forms.Button
    Friend WithEvents btnAddVariation As System.Windows.Forms.Button
    Friend WithEvents lstVariations As System.Windows.Forms.ListBox
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDeleteBatter As System.Windows.Forms.Button
    Friend WithEvents btnAddBatter As System.Windows.Forms.Button
    Friend WithEvents lstBatters As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAddTemplate As System.Windows.Forms.Button
    Friend WithEvents btnTemplateEdit As System.Windows.Forms.Button
    Friend WithEvents lblTemplateName As System.Windows.Forms.Label
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblHeading As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents pnl2 As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InsertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertSectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertSectionInterpolateLevelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertSectionAndMatchToSurfaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteSectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteSectionToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteSectionsBehindCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteSectionsConditionallyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VarySectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinearlyTransitionFromToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MatchCodeToStringToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MatchCodeToSurfaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MatchSectionSlopeToSurfaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VarySectionSlopeAndWidthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyCodesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblRegion As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InsertSlopeBatterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertFixedWidthBatterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnPreviousSection As System.Windows.Forms.Button
    Friend WithEvents btnNextSection As System.Windows.Forms.Button
    Friend WithEvents chkInsertSections As System.Windows.Forms.CheckBox
    Friend WithEvents chkRebuildModels As System.Windows.Forms.CheckBox
    Friend WithEvents btrnPickChainages As System.Windows.Forms.Button
    Friend WithEvents btnCopyVariation As System.Windows.Forms.Button
    Friend WithEvents btnCopyBatter As System.Windows.Forms.Button
    Public WithEvents cboRegionType As ComboBox
    Public WithEvents btnVideoLink As Button
    Public WithEvents Button1 As Button
    Public WithEvents Button2 As Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Public WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents btnCopySubgradeVary As System.Windows.Forms.Button
    Friend WithEvents btnDeleteSubgradeVary As System.Windows.Forms.Button
    Friend WithEvents btnAddSubgradeVary As System.Windows.Forms.Button
    Friend WithEvents lstSubgrades As System.Windows.Forms.ListBox
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents InsertSubgradeVariationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
