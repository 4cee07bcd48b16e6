<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisIntersectionCheck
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkUseCriteriaDistance = New System.Windows.Forms.CheckBox()
        Me.txtCheckInterval = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnPickIntersection = New System.Windows.Forms.Button()
        Me.txtIntersectionChainage = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboMainRoadAlignmentList = New System.Windows.Forms.ComboBox()
        Me.btnQuickCodes = New System.Windows.Forms.Button()
        Me.chkUseLaneCentre = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnPointCPosition = New System.Windows.Forms.Button()
        Me.btnEditStyle2 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboPointCSightCriteria = New System.Windows.Forms.ComboBox()
        Me.txtPointCChainage = New System.Windows.Forms.TextBox()
        Me.btnPickPointC = New System.Windows.Forms.Button()
        Me.lblPtCChainage = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnPointBPosition = New System.Windows.Forms.Button()
        Me.btnEditStyle1 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPointBChainage = New System.Windows.Forms.TextBox()
        Me.cboPointBSightCriteria = New System.Windows.Forms.ComboBox()
        Me.btnPickPointB = New System.Windows.Forms.Button()
        Me.lblPtBChainage = New System.Windows.Forms.Label()
        Me.btnDisplayResults = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.cboSideRoadAlignmentList = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtEyeChainage = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnPtAPosition = New System.Windows.Forms.Button()
        Me.lblStartPointSelected = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnPickPointA = New System.Windows.Forms.Button()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnDeleteTable = New System.Windows.Forms.Button()
        Me.btnAddTable = New System.Windows.Forms.Button()
        Me.lstSightTables = New System.Windows.Forms.ListBox()
        Me.grpSightTable = New System.Windows.Forms.GroupBox()
        Me.txtSightTableName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.grpSightTable.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.chkUseCriteriaDistance)
        Me.GroupBox1.Controls.Add(Me.txtCheckInterval)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnPickIntersection)
        Me.GroupBox1.Controls.Add(Me.txtIntersectionChainage)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cboMainRoadAlignmentList)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(457, 141)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Main Road"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(235, 63)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(152, 15)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "(intersection with side road)"
        '
        'chkUseCriteriaDistance
        '
        Me.chkUseCriteriaDistance.AutoSize = True
        Me.chkUseCriteriaDistance.Checked = True
        Me.chkUseCriteriaDistance.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseCriteriaDistance.Location = New System.Drawing.Point(98, 116)
        Me.chkUseCriteriaDistance.Name = "chkUseCriteriaDistance"
        Me.chkUseCriteriaDistance.Size = New System.Drawing.Size(247, 19)
        Me.chkUseCriteriaDistance.TabIndex = 27
        Me.chkUseCriteriaDistance.Text = "Use sight distance value from criteria style"
        Me.chkUseCriteriaDistance.UseVisualStyleBackColor = True
        '
        'txtCheckInterval
        '
        Me.txtCheckInterval.Location = New System.Drawing.Point(98, 88)
        Me.txtCheckInterval.Name = "txtCheckInterval"
        Me.txtCheckInterval.Size = New System.Drawing.Size(98, 23)
        Me.txtCheckInterval.TabIndex = 25
        Me.txtCheckInterval.Text = "2"
        Me.txtCheckInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 15)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Check Interval:"
        '
        'btnPickIntersection
        '
        Me.btnPickIntersection.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickIntersection.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickIntersection.Location = New System.Drawing.Point(202, 59)
        Me.btnPickIntersection.Name = "btnPickIntersection"
        Me.btnPickIntersection.Size = New System.Drawing.Size(27, 23)
        Me.btnPickIntersection.TabIndex = 20
        Me.btnPickIntersection.UseVisualStyleBackColor = True
        '
        'txtIntersectionChainage
        '
        Me.txtIntersectionChainage.Location = New System.Drawing.Point(98, 59)
        Me.txtIntersectionChainage.Name = "txtIntersectionChainage"
        Me.txtIntersectionChainage.Size = New System.Drawing.Size(98, 23)
        Me.txtIntersectionChainage.TabIndex = 23
        Me.txtIntersectionChainage.Text = "0"
        Me.txtIntersectionChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 15)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Intersection:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 15)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Alignment:"
        '
        'cboMainRoadAlignmentList
        '
        Me.cboMainRoadAlignmentList.FormattingEnabled = True
        Me.cboMainRoadAlignmentList.Location = New System.Drawing.Point(98, 30)
        Me.cboMainRoadAlignmentList.Name = "cboMainRoadAlignmentList"
        Me.cboMainRoadAlignmentList.Size = New System.Drawing.Size(353, 23)
        Me.cboMainRoadAlignmentList.TabIndex = 19
        '
        'btnQuickCodes
        '
        Me.btnQuickCodes.Image = My.Resources.Resources.SettingsAdvanced16x161
        Me.btnQuickCodes.Location = New System.Drawing.Point(845, 93)
        Me.btnQuickCodes.Name = "btnQuickCodes"
        Me.btnQuickCodes.Size = New System.Drawing.Size(25, 25)
        Me.btnQuickCodes.TabIndex = 29
        Me.btnQuickCodes.UseVisualStyleBackColor = True
        '
        'chkUseLaneCentre
        '
        Me.chkUseLaneCentre.AutoSize = True
        Me.chkUseLaneCentre.Location = New System.Drawing.Point(845, 60)
        Me.chkUseLaneCentre.Name = "chkUseLaneCentre"
        Me.chkUseLaneCentre.Size = New System.Drawing.Size(175, 19)
        Me.chkUseLaneCentre.TabIndex = 28
        Me.chkUseLaneCentre.Text = "Use Lane Centre (for offsets)"
        Me.chkUseLaneCentre.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnPointCPosition)
        Me.GroupBox4.Controls.Add(Me.btnEditStyle2)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.cboPointCSightCriteria)
        Me.GroupBox4.Controls.Add(Me.txtPointCChainage)
        Me.GroupBox4.Controls.Add(Me.btnPickPointC)
        Me.GroupBox4.Controls.Add(Me.lblPtCChainage)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 396)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(457, 106)
        Me.GroupBox4.TabIndex = 22
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "End Target (Point C)"
        '
        'btnPointCPosition
        '
        Me.btnPointCPosition.Location = New System.Drawing.Point(98, 30)
        Me.btnPointCPosition.Name = "btnPointCPosition"
        Me.btnPointCPosition.Size = New System.Drawing.Size(126, 31)
        Me.btnPointCPosition.TabIndex = 29
        Me.btnPointCPosition.Text = "Setup Position"
        Me.btnPointCPosition.UseVisualStyleBackColor = True
        '
        'btnEditStyle2
        '
        Me.btnEditStyle2.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditStyle2.Location = New System.Drawing.Point(426, 64)
        Me.btnEditStyle2.Name = "btnEditStyle2"
        Me.btnEditStyle2.Size = New System.Drawing.Size(25, 23)
        Me.btnEditStyle2.TabIndex = 27
        Me.btnEditStyle2.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 15)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Criteria Style:"
        '
        'cboPointCSightCriteria
        '
        Me.cboPointCSightCriteria.FormattingEnabled = True
        Me.cboPointCSightCriteria.Location = New System.Drawing.Point(98, 69)
        Me.cboPointCSightCriteria.Name = "cboPointCSightCriteria"
        Me.cboPointCSightCriteria.Size = New System.Drawing.Size(322, 23)
        Me.cboPointCSightCriteria.TabIndex = 25
        '
        'txtPointCChainage
        '
        Me.txtPointCChainage.Enabled = False
        Me.txtPointCChainage.Location = New System.Drawing.Point(322, 40)
        Me.txtPointCChainage.Name = "txtPointCChainage"
        Me.txtPointCChainage.Size = New System.Drawing.Size(65, 23)
        Me.txtPointCChainage.TabIndex = 23
        Me.txtPointCChainage.Text = "0"
        Me.txtPointCChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPointCChainage.Visible = False
        '
        'btnPickPointC
        '
        Me.btnPickPointC.Enabled = False
        Me.btnPickPointC.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickPointC.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickPointC.Location = New System.Drawing.Point(393, 39)
        Me.btnPickPointC.Name = "btnPickPointC"
        Me.btnPickPointC.Size = New System.Drawing.Size(27, 23)
        Me.btnPickPointC.TabIndex = 20
        Me.btnPickPointC.UseVisualStyleBackColor = True
        Me.btnPickPointC.Visible = False
        '
        'lblPtCChainage
        '
        Me.lblPtCChainage.AutoSize = True
        Me.lblPtCChainage.Enabled = False
        Me.lblPtCChainage.Location = New System.Drawing.Point(250, 43)
        Me.lblPtCChainage.Name = "lblPtCChainage"
        Me.lblPtCChainage.Size = New System.Drawing.Size(60, 15)
        Me.lblPtCChainage.TabIndex = 24
        Me.lblPtCChainage.Text = "Chainage:"
        Me.lblPtCChainage.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnPointBPosition)
        Me.GroupBox3.Controls.Add(Me.btnEditStyle1)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.txtPointBChainage)
        Me.GroupBox3.Controls.Add(Me.cboPointBSightCriteria)
        Me.GroupBox3.Controls.Add(Me.btnPickPointB)
        Me.GroupBox3.Controls.Add(Me.lblPtBChainage)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 283)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(457, 107)
        Me.GroupBox3.TabIndex = 21
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Start Target (Point B)"
        '
        'btnPointBPosition
        '
        Me.btnPointBPosition.Location = New System.Drawing.Point(98, 28)
        Me.btnPointBPosition.Name = "btnPointBPosition"
        Me.btnPointBPosition.Size = New System.Drawing.Size(126, 31)
        Me.btnPointBPosition.TabIndex = 28
        Me.btnPointBPosition.Text = "Setup Position"
        Me.btnPointBPosition.UseVisualStyleBackColor = True
        '
        'btnEditStyle1
        '
        Me.btnEditStyle1.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditStyle1.Location = New System.Drawing.Point(426, 69)
        Me.btnEditStyle1.Name = "btnEditStyle1"
        Me.btnEditStyle1.Size = New System.Drawing.Size(25, 23)
        Me.btnEditStyle1.TabIndex = 25
        Me.btnEditStyle1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 15)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Criteria Style:"
        '
        'txtPointBChainage
        '
        Me.txtPointBChainage.Enabled = False
        Me.txtPointBChainage.Location = New System.Drawing.Point(322, 35)
        Me.txtPointBChainage.Name = "txtPointBChainage"
        Me.txtPointBChainage.Size = New System.Drawing.Size(65, 23)
        Me.txtPointBChainage.TabIndex = 23
        Me.txtPointBChainage.Text = "0"
        Me.txtPointBChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPointBChainage.Visible = False
        '
        'cboPointBSightCriteria
        '
        Me.cboPointBSightCriteria.FormattingEnabled = True
        Me.cboPointBSightCriteria.Location = New System.Drawing.Point(98, 70)
        Me.cboPointBSightCriteria.Name = "cboPointBSightCriteria"
        Me.cboPointBSightCriteria.Size = New System.Drawing.Size(322, 23)
        Me.cboPointBSightCriteria.TabIndex = 19
        '
        'btnPickPointB
        '
        Me.btnPickPointB.Enabled = False
        Me.btnPickPointB.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickPointB.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickPointB.Location = New System.Drawing.Point(393, 35)
        Me.btnPickPointB.Name = "btnPickPointB"
        Me.btnPickPointB.Size = New System.Drawing.Size(27, 23)
        Me.btnPickPointB.TabIndex = 20
        Me.btnPickPointB.UseVisualStyleBackColor = True
        Me.btnPickPointB.Visible = False
        '
        'lblPtBChainage
        '
        Me.lblPtBChainage.AutoSize = True
        Me.lblPtBChainage.Enabled = False
        Me.lblPtBChainage.Location = New System.Drawing.Point(250, 38)
        Me.lblPtBChainage.Name = "lblPtBChainage"
        Me.lblPtBChainage.Size = New System.Drawing.Size(60, 15)
        Me.lblPtBChainage.TabIndex = 24
        Me.lblPtBChainage.Text = "Chainage:"
        Me.lblPtBChainage.Visible = False
        '
        'btnDisplayResults
        '
        Me.btnDisplayResults.Location = New System.Drawing.Point(870, 211)
        Me.btnDisplayResults.Name = "btnDisplayResults"
        Me.btnDisplayResults.Size = New System.Drawing.Size(150, 35)
        Me.btnDisplayResults.TabIndex = 21
        Me.btnDisplayResults.Text = "OK"
        Me.btnDisplayResults.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(582, 660)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(150, 35)
        Me.btnClose.TabIndex = 22
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'cboSideRoadAlignmentList
        '
        Me.cboSideRoadAlignmentList.FormattingEnabled = True
        Me.cboSideRoadAlignmentList.Location = New System.Drawing.Point(961, 416)
        Me.cboSideRoadAlignmentList.Name = "cboSideRoadAlignmentList"
        Me.cboSideRoadAlignmentList.Size = New System.Drawing.Size(353, 23)
        Me.cboSideRoadAlignmentList.TabIndex = 19
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(869, 419)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 15)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Alignment:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(842, 147)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 15)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Chainage:"
        Me.Label9.Visible = False
        '
        'txtEyeChainage
        '
        Me.txtEyeChainage.Location = New System.Drawing.Point(914, 143)
        Me.txtEyeChainage.Name = "txtEyeChainage"
        Me.txtEyeChainage.Size = New System.Drawing.Size(65, 23)
        Me.txtEyeChainage.TabIndex = 23
        Me.txtEyeChainage.Text = "0"
        Me.txtEyeChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtEyeChainage.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnPtAPosition)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 203)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(457, 74)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Side Road (Vehicle Position)"
        '
        'btnPtAPosition
        '
        Me.btnPtAPosition.Location = New System.Drawing.Point(98, 28)
        Me.btnPtAPosition.Name = "btnPtAPosition"
        Me.btnPtAPosition.Size = New System.Drawing.Size(126, 31)
        Me.btnPtAPosition.TabIndex = 29
        Me.btnPtAPosition.Text = "Setup Position"
        Me.btnPtAPosition.UseVisualStyleBackColor = True
        '
        'lblStartPointSelected
        '
        Me.lblStartPointSelected.AutoSize = True
        Me.lblStartPointSelected.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartPointSelected.Location = New System.Drawing.Point(958, 480)
        Me.lblStartPointSelected.Name = "lblStartPointSelected"
        Me.lblStartPointSelected.Size = New System.Drawing.Size(101, 15)
        Me.lblStartPointSelected.TabIndex = 26
        Me.lblStartPointSelected.Text = "No point specified"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(869, 480)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 15)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Start Point:"
        '
        'btnPickPointA
        '
        Me.btnPickPointA.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickPointA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickPointA.Location = New System.Drawing.Point(1065, 476)
        Me.btnPickPointA.Name = "btnPickPointA"
        Me.btnPickPointA.Size = New System.Drawing.Size(27, 23)
        Me.btnPickPointA.TabIndex = 20
        Me.btnPickPointA.UseVisualStyleBackColor = True
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.White
        Me.Picture1.Location = New System.Drawing.Point(6, 508)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(457, 127)
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Picture1.TabIndex = 23
        Me.Picture1.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnDeleteTable)
        Me.GroupBox5.Controls.Add(Me.btnAddTable)
        Me.GroupBox5.Controls.Add(Me.lstSightTables)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(239, 646)
        Me.GroupBox5.TabIndex = 24
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Sight Tables"
        '
        'btnDeleteTable
        '
        Me.btnDeleteTable.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDeleteTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteTable.Location = New System.Drawing.Point(116, 612)
        Me.btnDeleteTable.Name = "btnDeleteTable"
        Me.btnDeleteTable.Size = New System.Drawing.Size(112, 23)
        Me.btnDeleteTable.TabIndex = 22
        Me.btnDeleteTable.Text = "      Delete Table"
        Me.btnDeleteTable.UseVisualStyleBackColor = True
        '
        'btnAddTable
        '
        Me.btnAddTable.Image = My.Resources.Resources.Add_16x16
        Me.btnAddTable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddTable.Location = New System.Drawing.Point(12, 612)
        Me.btnAddTable.Name = "btnAddTable"
        Me.btnAddTable.Size = New System.Drawing.Size(98, 23)
        Me.btnAddTable.TabIndex = 21
        Me.btnAddTable.Text = "      Add Table"
        Me.btnAddTable.UseVisualStyleBackColor = True
        '
        'lstSightTables
        '
        Me.lstSightTables.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstSightTables.FormattingEnabled = True
        Me.lstSightTables.ItemHeight = 15
        Me.lstSightTables.Location = New System.Drawing.Point(12, 23)
        Me.lstSightTables.Name = "lstSightTables"
        Me.lstSightTables.Size = New System.Drawing.Size(216, 572)
        Me.lstSightTables.TabIndex = 0
        '
        'grpSightTable
        '
        Me.grpSightTable.Controls.Add(Me.txtSightTableName)
        Me.grpSightTable.Controls.Add(Me.Label3)
        Me.grpSightTable.Controls.Add(Me.GroupBox1)
        Me.grpSightTable.Controls.Add(Me.GroupBox3)
        Me.grpSightTable.Controls.Add(Me.Picture1)
        Me.grpSightTable.Controls.Add(Me.GroupBox4)
        Me.grpSightTable.Controls.Add(Me.GroupBox2)
        Me.grpSightTable.Location = New System.Drawing.Point(260, 8)
        Me.grpSightTable.Name = "grpSightTable"
        Me.grpSightTable.Size = New System.Drawing.Size(472, 646)
        Me.grpSightTable.TabIndex = 25
        Me.grpSightTable.TabStop = False
        Me.grpSightTable.Text = "Intersection Sight Table"
        '
        'txtSightTableName
        '
        Me.txtSightTableName.Location = New System.Drawing.Point(104, 26)
        Me.txtSightTableName.Name = "txtSightTableName"
        Me.txtSightTableName.Size = New System.Drawing.Size(353, 23)
        Me.txtSightTableName.TabIndex = 25
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Name:"
        '
        'AJEBfrmVisIntersectionCheck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(739, 702)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblStartPointSelected)
        Me.Controls.Add(Me.cboSideRoadAlignmentList)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnQuickCodes)
        Me.Controls.Add(Me.grpSightTable)
        Me.Controls.Add(Me.btnPickPointA)
        Me.Controls.Add(Me.txtEyeChainage)
        Me.Controls.Add(Me.chkUseLaneCentre)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDisplayResults)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisIntersectionCheck"
        Me.Text = "Intersection Check"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.grpSightTable.ResumeLayout(False)
        Me.grpSightTable.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPointCChainage As System.Windows.Forms.TextBox
    Friend WithEvents btnPickPointC As System.Windows.Forms.Button
    Friend WithEvents lblPtCChainage As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPointBChainage As System.Windows.Forms.TextBox
    Friend WithEvents btnPickPointB As System.Windows.Forms.Button
    Friend WithEvents lblPtBChainage As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboMainRoadAlignmentList As System.Windows.Forms.ComboBox
    Friend WithEvents btnDisplayResults As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboPointBSightCriteria As System.Windows.Forms.ComboBox
    Friend WithEvents cboSideRoadAlignmentList As System.Windows.Forms.ComboBox
    Friend WithEvents btnPickPointA As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtEyeChainage As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCheckInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnPickIntersection As System.Windows.Forms.Button
    Friend WithEvents txtIntersectionChainage As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboPointCSightCriteria As System.Windows.Forms.ComboBox
    Friend WithEvents chkUseCriteriaDistance As System.Windows.Forms.CheckBox
    Friend WithEvents btnEditStyle2 As System.Windows.Forms.Button
    Friend WithEvents btnEditStyle1 As System.Windows.Forms.Button
    Friend WithEvents Picture1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkUseLaneCentre As System.Windows.Forms.CheckBox
    Friend WithEvents lblStartPointSelected As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnQuickCodes As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lstSightTables As System.Windows.Forms.ListBox
    Friend WithEvents btnDeleteTable As System.Windows.Forms.Button
    Friend WithEvents btnAddTable As System.Windows.Forms.Button
    Friend WithEvents grpSightTable As System.Windows.Forms.GroupBox
    Friend WithEvents btnPointCPosition As System.Windows.Forms.Button
    Friend WithEvents btnPointBPosition As System.Windows.Forms.Button
    Friend WithEvents txtSightTableName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnPtAPosition As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
