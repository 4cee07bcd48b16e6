<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmSubgradeEditorPanels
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
        Me.pnlSB = New System.Windows.Forms.Panel()
        Me.btnClosePanel = New System.Windows.Forms.Button()
        Me.btnSBApplyOverRange = New System.Windows.Forms.Button()
        Me.btnSBApplyToSection = New System.Windows.Forms.Button()
        Me.chkSBOmitBottomBreakLine = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.chkSBOmitTopBreakline = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblSBRegionBottom = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblSBMaterial = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblSBLayerIndex = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblSBCode2 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblSBCode1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblSBChainage = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblSBStringName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSBRegionArea = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlLB = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblRegion = New System.Windows.Forms.Label()
        Me.btnViewGrid = New System.Windows.Forms.Button()
        Me.btnUserBreaklines = New System.Windows.Forms.Button()
        Me.btnClosePanel2 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblLBRegionBottom = New System.Windows.Forms.Label()
        Me.btnLBApply = New System.Windows.Forms.Button()
        Me.chkLBOmitted = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtLBFillDepthOffset = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboLBFillSurface = New System.Windows.Forms.ComboBox()
        Me.txtLBFillGradeToSurface = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtLBCutDepthOffset = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboLBCutSurface = New System.Windows.Forms.ComboBox()
        Me.txtLBCutGradeToSurface = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkLBResolveToSurface = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblLBCode = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblLBStringName = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.chkCreateSplit = New System.Windows.Forms.CheckBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.pnlSB.SuspendLayout()
        Me.pnlLB.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlSB
        '
        Me.pnlSB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSB.Controls.Add(Me.chkCreateSplit)
        Me.pnlSB.Controls.Add(Me.Label21)
        Me.pnlSB.Controls.Add(Me.btnClosePanel)
        Me.pnlSB.Controls.Add(Me.btnSBApplyOverRange)
        Me.pnlSB.Controls.Add(Me.btnSBApplyToSection)
        Me.pnlSB.Controls.Add(Me.chkSBOmitBottomBreakLine)
        Me.pnlSB.Controls.Add(Me.Label17)
        Me.pnlSB.Controls.Add(Me.chkSBOmitTopBreakline)
        Me.pnlSB.Controls.Add(Me.Label16)
        Me.pnlSB.Controls.Add(Me.lblSBRegionBottom)
        Me.pnlSB.Controls.Add(Me.Label15)
        Me.pnlSB.Controls.Add(Me.lblSBMaterial)
        Me.pnlSB.Controls.Add(Me.Label13)
        Me.pnlSB.Controls.Add(Me.lblSBLayerIndex)
        Me.pnlSB.Controls.Add(Me.Label11)
        Me.pnlSB.Controls.Add(Me.lblSBCode2)
        Me.pnlSB.Controls.Add(Me.Label9)
        Me.pnlSB.Controls.Add(Me.lblSBCode1)
        Me.pnlSB.Controls.Add(Me.Label7)
        Me.pnlSB.Controls.Add(Me.lblSBChainage)
        Me.pnlSB.Controls.Add(Me.Label5)
        Me.pnlSB.Controls.Add(Me.lblSBStringName)
        Me.pnlSB.Controls.Add(Me.Label1)
        Me.pnlSB.Location = New System.Drawing.Point(16, 43)
        Me.pnlSB.Name = "pnlSB"
        Me.pnlSB.Size = New System.Drawing.Size(225, 627)
        Me.pnlSB.TabIndex = 1
        '
        'btnClosePanel
        '
        Me.btnClosePanel.Image = My.Resources.Resources.zzCross_Close1
        Me.btnClosePanel.Location = New System.Drawing.Point(196, 2)
        Me.btnClosePanel.Name = "btnClosePanel"
        Me.btnClosePanel.Size = New System.Drawing.Size(25, 25)
        Me.btnClosePanel.TabIndex = 4
        Me.btnClosePanel.Text = "X"
        Me.btnClosePanel.UseVisualStyleBackColor = True
        '
        'btnSBApplyOverRange
        '
        Me.btnSBApplyOverRange.Location = New System.Drawing.Point(11, 294)
        Me.btnSBApplyOverRange.Name = "btnSBApplyOverRange"
        Me.btnSBApplyOverRange.Size = New System.Drawing.Size(194, 40)
        Me.btnSBApplyOverRange.TabIndex = 21
        Me.btnSBApplyOverRange.Text = "Apply Over Range"
        Me.btnSBApplyOverRange.UseVisualStyleBackColor = True
        '
        'btnSBApplyToSection
        '
        Me.btnSBApplyToSection.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnSBApplyToSection.Location = New System.Drawing.Point(11, 248)
        Me.btnSBApplyToSection.Name = "btnSBApplyToSection"
        Me.btnSBApplyToSection.Size = New System.Drawing.Size(194, 40)
        Me.btnSBApplyToSection.TabIndex = 2
        Me.btnSBApplyToSection.Text = "Apply To Section"
        Me.btnSBApplyToSection.UseVisualStyleBackColor = True
        '
        'chkSBOmitBottomBreakLine
        '
        Me.chkSBOmitBottomBreakLine.AutoSize = True
        Me.chkSBOmitBottomBreakLine.Location = New System.Drawing.Point(96, 219)
        Me.chkSBOmitBottomBreakLine.Name = "chkSBOmitBottomBreakLine"
        Me.chkSBOmitBottomBreakLine.Size = New System.Drawing.Size(15, 14)
        Me.chkSBOmitBottomBreakLine.TabIndex = 17
        Me.chkSBOmitBottomBreakLine.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label17.Location = New System.Drawing.Point(8, 217)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 15)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "Omit Bottom:"
        '
        'chkSBOmitTopBreakline
        '
        Me.chkSBOmitTopBreakline.AutoSize = True
        Me.chkSBOmitTopBreakline.Location = New System.Drawing.Point(96, 199)
        Me.chkSBOmitTopBreakline.Name = "chkSBOmitTopBreakline"
        Me.chkSBOmitTopBreakline.Size = New System.Drawing.Size(15, 14)
        Me.chkSBOmitTopBreakline.TabIndex = 2
        Me.chkSBOmitTopBreakline.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 198)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 15)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "Omit Top:"
        '
        'lblSBRegionBottom
        '
        Me.lblSBRegionBottom.AutoSize = True
        Me.lblSBRegionBottom.Location = New System.Drawing.Point(93, 159)
        Me.lblSBRegionBottom.Name = "lblSBRegionBottom"
        Me.lblSBRegionBottom.Size = New System.Drawing.Size(33, 15)
        Me.lblSBRegionBottom.TabIndex = 15
        Me.lblSBRegionBottom.Text = "False"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 159)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 15)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "Is Bottom:"
        '
        'lblSBMaterial
        '
        Me.lblSBMaterial.AutoSize = True
        Me.lblSBMaterial.Location = New System.Drawing.Point(93, 140)
        Me.lblSBMaterial.Name = "lblSBMaterial"
        Me.lblSBMaterial.Size = New System.Drawing.Size(67, 15)
        Me.lblSBMaterial.TabIndex = 13
        Me.lblSBMaterial.Text = "FCR Class 2"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 140)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 15)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "Material:"
        '
        'lblSBLayerIndex
        '
        Me.lblSBLayerIndex.AutoSize = True
        Me.lblSBLayerIndex.Location = New System.Drawing.Point(93, 121)
        Me.lblSBLayerIndex.Name = "lblSBLayerIndex"
        Me.lblSBLayerIndex.Size = New System.Drawing.Size(13, 15)
        Me.lblSBLayerIndex.TabIndex = 11
        Me.lblSBLayerIndex.Text = "0"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(8, 121)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 15)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Layer Index:"
        '
        'lblSBCode2
        '
        Me.lblSBCode2.AutoSize = True
        Me.lblSBCode2.Location = New System.Drawing.Point(93, 102)
        Me.lblSBCode2.Name = "lblSBCode2"
        Me.lblSBCode2.Size = New System.Drawing.Size(26, 15)
        Me.lblSBCode2.TabIndex = 9
        Me.lblSBCode2.Text = "LEB"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 102)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 15)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Code 2:"
        '
        'lblSBCode1
        '
        Me.lblSBCode1.AutoSize = True
        Me.lblSBCode1.Location = New System.Drawing.Point(92, 83)
        Me.lblSBCode1.Name = "lblSBCode1"
        Me.lblSBCode1.Size = New System.Drawing.Size(27, 15)
        Me.lblSBCode1.TabIndex = 7
        Me.lblSBCode1.Text = "C.L."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Code 1:"
        '
        'lblSBChainage
        '
        Me.lblSBChainage.AutoSize = True
        Me.lblSBChainage.Location = New System.Drawing.Point(92, 64)
        Me.lblSBChainage.Name = "lblSBChainage"
        Me.lblSBChainage.Size = New System.Drawing.Size(25, 15)
        Me.lblSBChainage.TabIndex = 5
        Me.lblSBChainage.Text = "100"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 15)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Chainage:"
        '
        'lblSBStringName
        '
        Me.lblSBStringName.AutoSize = True
        Me.lblSBStringName.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSBStringName.Location = New System.Drawing.Point(8, 31)
        Me.lblSBStringName.Name = "lblSBStringName"
        Me.lblSBStringName.Size = New System.Drawing.Size(71, 15)
        Me.lblSBStringName.TabIndex = 3
        Me.lblSBStringName.Text = "Marin Street"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!)
        Me.Label1.Location = New System.Drawing.Point(8, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Sectional Breakline"
        '
        'lblSBRegionArea
        '
        Me.lblSBRegionArea.AutoSize = True
        Me.lblSBRegionArea.Location = New System.Drawing.Point(98, 732)
        Me.lblSBRegionArea.Name = "lblSBRegionArea"
        Me.lblSBRegionArea.Size = New System.Drawing.Size(13, 15)
        Me.lblSBRegionArea.TabIndex = 20
        Me.lblSBRegionArea.Text = "0"
        Me.lblSBRegionArea.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(13, 732)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(74, 15)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "Region Area:"
        Me.Label18.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Location: 7,7"
        '
        'pnlLB
        '
        Me.pnlLB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLB.Controls.Add(Me.Label20)
        Me.pnlLB.Controls.Add(Me.lblRegion)
        Me.pnlLB.Controls.Add(Me.btnViewGrid)
        Me.pnlLB.Controls.Add(Me.btnUserBreaklines)
        Me.pnlLB.Controls.Add(Me.btnClosePanel2)
        Me.pnlLB.Controls.Add(Me.Label14)
        Me.pnlLB.Controls.Add(Me.lblLBRegionBottom)
        Me.pnlLB.Controls.Add(Me.btnLBApply)
        Me.pnlLB.Controls.Add(Me.chkLBOmitted)
        Me.pnlLB.Controls.Add(Me.GroupBox1)
        Me.pnlLB.Controls.Add(Me.Label10)
        Me.pnlLB.Controls.Add(Me.lblLBCode)
        Me.pnlLB.Controls.Add(Me.Label28)
        Me.pnlLB.Controls.Add(Me.lblLBStringName)
        Me.pnlLB.Controls.Add(Me.Label31)
        Me.pnlLB.Location = New System.Drawing.Point(247, 43)
        Me.pnlLB.Name = "pnlLB"
        Me.pnlLB.Size = New System.Drawing.Size(225, 627)
        Me.pnlLB.TabIndex = 3
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(8, 83)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(46, 15)
        Me.Label20.TabIndex = 30
        Me.Label20.Text = "Region:"
        '
        'lblRegion
        '
        Me.lblRegion.AutoSize = True
        Me.lblRegion.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegion.Location = New System.Drawing.Point(92, 83)
        Me.lblRegion.Name = "lblRegion"
        Me.lblRegion.Size = New System.Drawing.Size(27, 15)
        Me.lblRegion.TabIndex = 29
        Me.lblRegion.Text = "C.L."
        '
        'btnViewGrid
        '
        Me.btnViewGrid.Image = My.Resources.Resources.VGETableView_16
        Me.btnViewGrid.Location = New System.Drawing.Point(7, 585)
        Me.btnViewGrid.Name = "btnViewGrid"
        Me.btnViewGrid.Size = New System.Drawing.Size(31, 31)
        Me.btnViewGrid.TabIndex = 28
        Me.btnViewGrid.UseVisualStyleBackColor = True
        '
        'btnUserBreaklines
        '
        Me.btnUserBreaklines.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUserBreaklines.Location = New System.Drawing.Point(7, 491)
        Me.btnUserBreaklines.Name = "btnUserBreaklines"
        Me.btnUserBreaklines.Size = New System.Drawing.Size(209, 40)
        Me.btnUserBreaklines.TabIndex = 27
        Me.btnUserBreaklines.Text = "User Breaklines"
        Me.btnUserBreaklines.UseVisualStyleBackColor = True
        '
        'btnClosePanel2
        '
        Me.btnClosePanel2.Image = My.Resources.Resources.zzCross_Close1
        Me.btnClosePanel2.Location = New System.Drawing.Point(195, 3)
        Me.btnClosePanel2.Name = "btnClosePanel2"
        Me.btnClosePanel2.Size = New System.Drawing.Size(25, 25)
        Me.btnClosePanel2.TabIndex = 5
        Me.btnClosePanel2.Text = "X"
        Me.btnClosePanel2.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(9, 103)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 15)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "Is Bottom:"
        '
        'lblLBRegionBottom
        '
        Me.lblLBRegionBottom.AutoSize = True
        Me.lblLBRegionBottom.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLBRegionBottom.Location = New System.Drawing.Point(92, 103)
        Me.lblLBRegionBottom.Name = "lblLBRegionBottom"
        Me.lblLBRegionBottom.Size = New System.Drawing.Size(34, 15)
        Me.lblLBRegionBottom.TabIndex = 15
        Me.lblLBRegionBottom.Text = "False"
        '
        'btnLBApply
        '
        Me.btnLBApply.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnLBApply.Location = New System.Drawing.Point(7, 537)
        Me.btnLBApply.Name = "btnLBApply"
        Me.btnLBApply.Size = New System.Drawing.Size(209, 40)
        Me.btnLBApply.TabIndex = 26
        Me.btnLBApply.Text = "Apply"
        Me.btnLBApply.UseVisualStyleBackColor = True
        '
        'chkLBOmitted
        '
        Me.chkLBOmitted.AutoSize = True
        Me.chkLBOmitted.Location = New System.Drawing.Point(95, 124)
        Me.chkLBOmitted.Name = "chkLBOmitted"
        Me.chkLBOmitted.Size = New System.Drawing.Size(15, 14)
        Me.chkLBOmitted.TabIndex = 2
        Me.chkLBOmitted.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.chkLBResolveToSurface)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 138)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(209, 348)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtLBFillDepthOffset)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.cboLBFillSurface)
        Me.GroupBox3.Controls.Add(Me.txtLBFillGradeToSurface)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 193)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(195, 142)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Fill Situation"
        '
        'txtLBFillDepthOffset
        '
        Me.txtLBFillDepthOffset.Location = New System.Drawing.Point(137, 104)
        Me.txtLBFillDepthOffset.Name = "txtLBFillDepthOffset"
        Me.txtLBFillDepthOffset.Size = New System.Drawing.Size(43, 23)
        Me.txtLBFillDepthOffset.TabIndex = 26
        Me.txtLBFillDepthOffset.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 107)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 15)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Depth Offset:"
        '
        'cboLBFillSurface
        '
        Me.cboLBFillSurface.FormattingEnabled = True
        Me.cboLBFillSurface.Location = New System.Drawing.Point(7, 46)
        Me.cboLBFillSurface.Name = "cboLBFillSurface"
        Me.cboLBFillSurface.Size = New System.Drawing.Size(179, 23)
        Me.cboLBFillSurface.TabIndex = 18
        '
        'txtLBFillGradeToSurface
        '
        Me.txtLBFillGradeToSurface.Location = New System.Drawing.Point(137, 75)
        Me.txtLBFillGradeToSurface.Name = "txtLBFillGradeToSurface"
        Me.txtLBFillGradeToSurface.Size = New System.Drawing.Size(43, 23)
        Me.txtLBFillGradeToSurface.TabIndex = 24
        Me.txtLBFillGradeToSurface.Text = "0"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 26)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 15)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "Surface:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(11, 78)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(62, 15)
        Me.Label19.TabIndex = 23
        Me.Label19.Text = "Grade (%):"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtLBCutDepthOffset)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cboLBCutSurface)
        Me.GroupBox2.Controls.Add(Me.txtLBCutGradeToSurface)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 45)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(195, 142)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Cut Situation"
        '
        'txtLBCutDepthOffset
        '
        Me.txtLBCutDepthOffset.Location = New System.Drawing.Point(137, 104)
        Me.txtLBCutDepthOffset.Name = "txtLBCutDepthOffset"
        Me.txtLBCutDepthOffset.Size = New System.Drawing.Size(43, 23)
        Me.txtLBCutDepthOffset.TabIndex = 26
        Me.txtLBCutDepthOffset.Text = "0"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 15)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Depth Offset:"
        '
        'cboLBCutSurface
        '
        Me.cboLBCutSurface.FormattingEnabled = True
        Me.cboLBCutSurface.Location = New System.Drawing.Point(7, 46)
        Me.cboLBCutSurface.Name = "cboLBCutSurface"
        Me.cboLBCutSurface.Size = New System.Drawing.Size(179, 23)
        Me.cboLBCutSurface.TabIndex = 18
        '
        'txtLBCutGradeToSurface
        '
        Me.txtLBCutGradeToSurface.Location = New System.Drawing.Point(137, 75)
        Me.txtLBCutGradeToSurface.Name = "txtLBCutGradeToSurface"
        Me.txtLBCutGradeToSurface.Size = New System.Drawing.Size(43, 23)
        Me.txtLBCutGradeToSurface.TabIndex = 24
        Me.txtLBCutGradeToSurface.Text = "0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 15)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Surface:"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(11, 78)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(62, 15)
        Me.Label32.TabIndex = 23
        Me.Label32.Text = "Grade (%):"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 15)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Resolve To Surface:"
        '
        'chkLBResolveToSurface
        '
        Me.chkLBResolveToSurface.AutoSize = True
        Me.chkLBResolveToSurface.Location = New System.Drawing.Point(134, 20)
        Me.chkLBResolveToSurface.Name = "chkLBResolveToSurface"
        Me.chkLBResolveToSurface.Size = New System.Drawing.Size(15, 14)
        Me.chkLBResolveToSurface.TabIndex = 21
        Me.chkLBResolveToSurface.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label10.Location = New System.Drawing.Point(9, 123)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 15)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Omitted:"
        '
        'lblLBCode
        '
        Me.lblLBCode.AutoSize = True
        Me.lblLBCode.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.lblLBCode.Location = New System.Drawing.Point(92, 64)
        Me.lblLBCode.Name = "lblLBCode"
        Me.lblLBCode.Size = New System.Drawing.Size(26, 15)
        Me.lblLBCode.TabIndex = 5
        Me.lblLBCode.Text = "C.L."
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label28.Location = New System.Drawing.Point(8, 64)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(37, 15)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "Code:"
        '
        'lblLBStringName
        '
        Me.lblLBStringName.AutoSize = True
        Me.lblLBStringName.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLBStringName.Location = New System.Drawing.Point(8, 31)
        Me.lblLBStringName.Name = "lblLBStringName"
        Me.lblLBStringName.Size = New System.Drawing.Size(71, 15)
        Me.lblLBStringName.TabIndex = 3
        Me.lblLBStringName.Text = "Marin Street"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!)
        Me.Label31.Location = New System.Drawing.Point(8, 9)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(103, 17)
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "Linear Breakline"
        '
        'chkCreateSplit
        '
        Me.chkCreateSplit.AutoSize = True
        Me.chkCreateSplit.Location = New System.Drawing.Point(96, 179)
        Me.chkCreateSplit.Name = "chkCreateSplit"
        Me.chkCreateSplit.Size = New System.Drawing.Size(15, 14)
        Me.chkCreateSplit.TabIndex = 22
        Me.chkCreateSplit.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(8, 178)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(70, 15)
        Me.Label21.TabIndex = 23
        Me.Label21.Text = "Create Split:"
        '
        'AJEBfrmSubgradeEditorPanels
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(592, 756)
        Me.Controls.Add(Me.pnlLB)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.pnlSB)
        Me.Controls.Add(Me.lblSBRegionArea)
        Me.Controls.Add(Me.Label18)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "AJEBfrmSubgradeEditorPanels"
        Me.Text = "AJEBfrmSubgradeEditorPanels"
        Me.pnlSB.ResumeLayout(False)
        Me.pnlSB.PerformLayout()
        Me.pnlLB.ResumeLayout(False)
        Me.pnlLB.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents btnSBApplyOverRange As Button
    Friend WithEvents btnSBApplyToSection As Button
    Friend WithEvents lblSBRegionArea As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents chkSBOmitBottomBreakLine As CheckBox
    Friend WithEvents Label17 As Label
    Friend WithEvents chkSBOmitTopBreakline As CheckBox
    Friend WithEvents Label16 As Label
    Friend WithEvents lblSBRegionBottom As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents lblSBMaterial As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents lblSBLayerIndex As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lblSBCode2 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lblSBCode1 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lblSBChainage As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lblSBStringName As Label
    Friend WithEvents Label3 As Label
    Public WithEvents pnlSB As Panel
    Public WithEvents pnlLB As Panel
    Friend WithEvents chkLBOmitted As CheckBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents lblLBCode As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents lblLBStringName As Label
    Friend WithEvents Label31 As Label
    Public WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtLBCutGradeToSurface As TextBox
    Friend WithEvents chkLBResolveToSurface As CheckBox
    Friend WithEvents Label32 As Label
    Friend WithEvents lblLBRegionBottom As Label
    Friend WithEvents btnLBApply As Button
    Friend WithEvents btnClosePanel As Button
    Friend WithEvents btnClosePanel2 As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtLBFillDepthOffset As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cboLBFillSurface As ComboBox
    Friend WithEvents txtLBFillGradeToSurface As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtLBCutDepthOffset As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cboLBCutSurface As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnUserBreaklines As Button
    Friend WithEvents btnViewGrid As Button
    Friend WithEvents Label20 As Label
    Friend WithEvents lblRegion As Label
    Friend WithEvents chkCreateSplit As CheckBox
    Friend WithEvents Label21 As Label
End Class
