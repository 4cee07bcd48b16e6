Partial Class AJEBfrmPosition
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.grpHorizontal = New System.Windows.Forms.GroupBox()
        Me.chkUseAlignmentRotation = New System.Windows.Forms.CheckBox()
        Me.chkHDynamicReference = New System.Windows.Forms.CheckBox()
        Me.cboHoriozontalReference = New System.Windows.Forms.ComboBox()
        Me.pnlSinglePoint = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtPnl1AddedAngle = New System.Windows.Forms.TextBox()
        Me.cboAlignmentRotation = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.btnPnl1Pick2 = New System.Windows.Forms.Button()
        Me.txtY = New System.Windows.Forms.TextBox()
        Me.btnPnl1Pick1 = New System.Windows.Forms.Button()
        Me.txtX = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlCogoPointH = New System.Windows.Forms.Panel()
        Me.txtCogoPointHAddedAngle = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.lblCogoPointNumberH = New System.Windows.Forms.Label()
        Me.txtCogoPointH = New System.Windows.Forms.TextBox()
        Me.btnSelCogoPointH = New System.Windows.Forms.Button()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlPolyline2D = New System.Windows.Forms.Panel()
        Me.pnlPolyline2DtxtVertex = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.pnlPolyline2DbtnSelVertex = New System.Windows.Forms.Button()
        Me.pnlPolyline2DtxtPolyline = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.pnlPolyline2DtxtAddedAngle = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.pnlPolyline2DtxtChainage = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.pnlPolyline2DbtnSelChainage = New System.Windows.Forms.Button()
        Me.pnlPolyline2DtxtOffset = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.pnlPolyline2DbtnSelOffset = New System.Windows.Forms.Button()
        Me.pnlPolyline2DbtnSelectPoly = New System.Windows.Forms.Button()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.pnlPolyline3D = New System.Windows.Forms.Panel()
        Me.pnlPolyline3DtxtVertex = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.pnlPolyline3DbtnSelVertex = New System.Windows.Forms.Button()
        Me.pnlPolyline3DtxtAddedAngle = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.pnlPolyline3DtxtPolyline = New System.Windows.Forms.TextBox()
        Me.pnlPolyline3DtxtChainage = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.pnlPolyline3DbtnSelChainage = New System.Windows.Forms.Button()
        Me.pnlPolyline3DbtnSelectPoly = New System.Windows.Forms.Button()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.pnlAlignmentOffset = New System.Windows.Forms.Panel()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtPnl2AddedAngle1 = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cboPnl2Chainage1 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.btnPnl2Pick2 = New System.Windows.Forms.Button()
        Me.txtPnl2Offset1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnPnl2Pick3 = New System.Windows.Forms.Button()
        Me.cboPnl2Alignment1 = New System.Windows.Forms.ComboBox()
        Me.btnPnl2Pick1 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlTwoAlignments = New System.Windows.Forms.Panel()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtPnl3AddedAngle1 = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cboPnl3Chainage1 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.btnPnl3Pick3 = New System.Windows.Forms.Button()
        Me.txtPnl3Offset1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboPnl3Alignment2 = New System.Windows.Forms.ComboBox()
        Me.btnPnl3Pick2 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboPnl3Alignment1 = New System.Windows.Forms.ComboBox()
        Me.btnPnl3Pick1 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlFromTwoStringCodes = New System.Windows.Forms.Panel()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtPnl5AddedAngle1 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cboPnl5Chainage1 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.btnPnl5Pick4 = New System.Windows.Forms.Button()
        Me.cboPnl5Code2 = New System.Windows.Forms.ComboBox()
        Me.txtPnl5Offset1 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboPnl5Code1 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboPnl5String1 = New System.Windows.Forms.ComboBox()
        Me.btnPnl5Pick1 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlFromStringCode = New System.Windows.Forms.Panel()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtPnl4AddedAngle1 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cboPnl4Chainage1 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.txtPnl4Offset1 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboPnl4Code1 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboPnl4String1 = New System.Windows.Forms.ComboBox()
        Me.btnPnl4Pick1 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.grpVertical = New System.Windows.Forms.GroupBox()
        Me.pnlElevationFromStringCode = New System.Windows.Forms.Panel()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.txtPnl8Slope1 = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cboPnl8AddedLevel1 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cboPnl8Code1 = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cboPnl8String1 = New System.Windows.Forms.ComboBox()
        Me.btnPnl8Pick1 = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.pnlPolyline3DV = New System.Windows.Forms.Panel()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.txtPolyline3DSlope = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.txtPolyline3DtxtPolylineV = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txtPolyline3DAddedLevel = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chkVdynamicReference = New System.Windows.Forms.CheckBox()
        Me.cboVerticalReference = New System.Windows.Forms.ComboBox()
        Me.pnlPolyline2DV = New System.Windows.Forms.Panel()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txtPolyline2DSlope = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.txtPolyline2DtxtPolylineV = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtPolyline2DAddedLevel = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.pnlPolyline2DbtnSelectPolyV = New System.Windows.Forms.Button()
        Me.pnlFromStringCL = New System.Windows.Forms.Panel()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.txtPnl7Slope1 = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.cboPnl7AddedLevel1 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cboPnl7String1 = New System.Windows.Forms.ComboBox()
        Me.btnPnl7Pick1 = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.pnlElevationFromXSect = New System.Windows.Forms.Panel()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txtPnl9Slope1 = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.cboPnl9AddedLevel1 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cboPnl9String1 = New System.Windows.Forms.ComboBox()
        Me.btnPnl9Pick1 = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pnlCogoPointV = New System.Windows.Forms.Panel()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.txtCogoPointSlope = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.lblCogoPointNumberV = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.txtCogoPointV = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txtCogoPointAddedLevel = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.btnSelCogoPointV = New System.Windows.Forms.Button()
        Me.pnlFromSurface = New System.Windows.Forms.Panel()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.cboPnl6AddedLevel1 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cboPnl6Surface1 = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.pnlStaticElevation = New System.Windows.Forms.Panel()
        Me.txtElevation = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.grpHorizontal.SuspendLayout()
        Me.pnlSinglePoint.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlCogoPointH.SuspendLayout()
        Me.pnlPolyline2D.SuspendLayout()
        Me.pnlPolyline3D.SuspendLayout()
        Me.pnlAlignmentOffset.SuspendLayout()
        Me.pnlTwoAlignments.SuspendLayout()
        Me.pnlFromTwoStringCodes.SuspendLayout()
        Me.pnlFromStringCode.SuspendLayout()
        Me.grpVertical.SuspendLayout()
        Me.pnlElevationFromStringCode.SuspendLayout()
        Me.pnlPolyline3DV.SuspendLayout()
        Me.pnlPolyline2DV.SuspendLayout()
        Me.pnlFromStringCL.SuspendLayout()
        Me.pnlElevationFromXSect.SuspendLayout()
        Me.pnlCogoPointV.SuspendLayout()
        Me.pnlFromSurface.SuspendLayout()
        Me.pnlStaticElevation.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpHorizontal
        '
        Me.grpHorizontal.Controls.Add(Me.chkUseAlignmentRotation)
        Me.grpHorizontal.Controls.Add(Me.chkHDynamicReference)
        Me.grpHorizontal.Controls.Add(Me.cboHoriozontalReference)
        Me.grpHorizontal.Controls.Add(Me.pnlSinglePoint)
        Me.grpHorizontal.Controls.Add(Me.pnlPolyline2D)
        Me.grpHorizontal.Controls.Add(Me.pnlCogoPointH)
        Me.grpHorizontal.Controls.Add(Me.Label1)
        Me.grpHorizontal.Controls.Add(Me.pnlPolyline3D)
        Me.grpHorizontal.Controls.Add(Me.pnlAlignmentOffset)
        Me.grpHorizontal.Controls.Add(Me.pnlTwoAlignments)
        Me.grpHorizontal.Controls.Add(Me.pnlFromTwoStringCodes)
        Me.grpHorizontal.Controls.Add(Me.pnlFromStringCode)
        Me.grpHorizontal.Location = New System.Drawing.Point(12, 12)
        Me.grpHorizontal.Name = "grpHorizontal"
        Me.grpHorizontal.Size = New System.Drawing.Size(453, 295)
        Me.grpHorizontal.TabIndex = 0
        Me.grpHorizontal.TabStop = False
        Me.grpHorizontal.Text = "Horizontal"
        '
        'chkUseAlignmentRotation
        '
        Me.chkUseAlignmentRotation.AutoSize = True
        Me.chkUseAlignmentRotation.Checked = True
        Me.chkUseAlignmentRotation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseAlignmentRotation.Location = New System.Drawing.Point(151, 268)
        Me.chkUseAlignmentRotation.Name = "chkUseAlignmentRotation"
        Me.chkUseAlignmentRotation.Size = New System.Drawing.Size(123, 19)
        Me.chkUseAlignmentRotation.TabIndex = 15
        Me.chkUseAlignmentRotation.Text = "Calculate Rotation"
        Me.chkUseAlignmentRotation.UseVisualStyleBackColor = True
        '
        'chkHDynamicReference
        '
        Me.chkHDynamicReference.AutoSize = True
        Me.chkHDynamicReference.Checked = True
        Me.chkHDynamicReference.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHDynamicReference.Location = New System.Drawing.Point(13, 268)
        Me.chkHDynamicReference.Name = "chkHDynamicReference"
        Me.chkHDynamicReference.Size = New System.Drawing.Size(125, 19)
        Me.chkHDynamicReference.TabIndex = 11
        Me.chkHDynamicReference.Text = "Dynamic reference"
        Me.chkHDynamicReference.UseVisualStyleBackColor = True
        '
        'cboHoriozontalReference
        '
        Me.cboHoriozontalReference.FormattingEnabled = True
        Me.cboHoriozontalReference.Location = New System.Drawing.Point(63, 28)
        Me.cboHoriozontalReference.Name = "cboHoriozontalReference"
        Me.cboHoriozontalReference.Size = New System.Drawing.Size(375, 23)
        Me.cboHoriozontalReference.TabIndex = 1
        Me.cboHoriozontalReference.Text = "Specify location"
        '
        'pnlSinglePoint
        '
        Me.pnlSinglePoint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSinglePoint.Controls.Add(Me.GroupBox1)
        Me.pnlSinglePoint.Controls.Add(Me.txtY)
        Me.pnlSinglePoint.Controls.Add(Me.btnPnl1Pick1)
        Me.pnlSinglePoint.Controls.Add(Me.txtX)
        Me.pnlSinglePoint.Controls.Add(Me.Label3)
        Me.pnlSinglePoint.Controls.Add(Me.Label2)
        Me.pnlSinglePoint.Location = New System.Drawing.Point(13, 64)
        Me.pnlSinglePoint.Name = "pnlSinglePoint"
        Me.pnlSinglePoint.Size = New System.Drawing.Size(425, 195)
        Me.pnlSinglePoint.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtPnl1AddedAngle)
        Me.GroupBox1.Controls.Add(Me.cboAlignmentRotation)
        Me.GroupBox1.Controls.Add(Me.Label49)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.btnPnl1Pick2)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 85)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(397, 93)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Rotation (optional)"
        '
        'txtPnl1AddedAngle
        '
        Me.txtPnl1AddedAngle.Location = New System.Drawing.Point(105, 55)
        Me.txtPnl1AddedAngle.Name = "txtPnl1AddedAngle"
        Me.txtPnl1AddedAngle.Size = New System.Drawing.Size(155, 23)
        Me.txtPnl1AddedAngle.TabIndex = 29
        Me.txtPnl1AddedAngle.Text = "0"
        Me.txtPnl1AddedAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboAlignmentRotation
        '
        Me.cboAlignmentRotation.FormattingEnabled = True
        Me.cboAlignmentRotation.Location = New System.Drawing.Point(105, 26)
        Me.cboAlignmentRotation.Name = "cboAlignmentRotation"
        Me.cboAlignmentRotation.Size = New System.Drawing.Size(239, 23)
        Me.cboAlignmentRotation.TabIndex = 13
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(12, 58)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(77, 15)
        Me.Label49.TabIndex = 28
        Me.Label49.Text = "Added angle:"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(12, 29)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(66, 15)
        Me.Label42.TabIndex = 11
        Me.Label42.Text = "Alignment:"
        '
        'btnPnl1Pick2
        '
        Me.btnPnl1Pick2.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl1Pick2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl1Pick2.Location = New System.Drawing.Point(350, 21)
        Me.btnPnl1Pick2.Name = "btnPnl1Pick2"
        Me.btnPnl1Pick2.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl1Pick2.TabIndex = 12
        Me.btnPnl1Pick2.UseVisualStyleBackColor = True
        '
        'txtY
        '
        Me.txtY.Location = New System.Drawing.Point(106, 44)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(155, 23)
        Me.txtY.TabIndex = 3
        Me.txtY.Text = "0"
        Me.txtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnPnl1Pick1
        '
        Me.btnPnl1Pick1.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl1Pick1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl1Pick1.Location = New System.Drawing.Point(272, 27)
        Me.btnPnl1Pick1.Name = "btnPnl1Pick1"
        Me.btnPnl1Pick1.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl1Pick1.TabIndex = 9
        Me.btnPnl1Pick1.UseVisualStyleBackColor = True
        '
        'txtX
        '
        Me.txtX.Location = New System.Drawing.Point(106, 17)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(155, 23)
        Me.txtX.TabIndex = 2
        Me.txtX.Text = "0"
        Me.txtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 15)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Y:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "X:"
        '
        'pnlCogoPointH
        '
        Me.pnlCogoPointH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCogoPointH.Controls.Add(Me.txtCogoPointHAddedAngle)
        Me.pnlCogoPointH.Controls.Add(Me.Label67)
        Me.pnlCogoPointH.Controls.Add(Me.lblCogoPointNumberH)
        Me.pnlCogoPointH.Controls.Add(Me.txtCogoPointH)
        Me.pnlCogoPointH.Controls.Add(Me.btnSelCogoPointH)
        Me.pnlCogoPointH.Controls.Add(Me.Label55)
        Me.pnlCogoPointH.Location = New System.Drawing.Point(13, 64)
        Me.pnlCogoPointH.Name = "pnlCogoPointH"
        Me.pnlCogoPointH.Size = New System.Drawing.Size(425, 195)
        Me.pnlCogoPointH.TabIndex = 18
        Me.pnlCogoPointH.Visible = False
        '
        'txtCogoPointHAddedAngle
        '
        Me.txtCogoPointHAddedAngle.Location = New System.Drawing.Point(107, 72)
        Me.txtCogoPointHAddedAngle.Name = "txtCogoPointHAddedAngle"
        Me.txtCogoPointHAddedAngle.Size = New System.Drawing.Size(155, 23)
        Me.txtCogoPointHAddedAngle.TabIndex = 31
        Me.txtCogoPointHAddedAngle.Text = "0"
        Me.txtCogoPointHAddedAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(14, 75)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(77, 15)
        Me.Label67.TabIndex = 30
        Me.Label67.Text = "Added angle:"
        '
        'lblCogoPointNumberH
        '
        Me.lblCogoPointNumberH.AutoSize = True
        Me.lblCogoPointNumberH.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCogoPointNumberH.Location = New System.Drawing.Point(108, 45)
        Me.lblCogoPointNumberH.Name = "lblCogoPointNumberH"
        Me.lblCogoPointNumberH.Size = New System.Drawing.Size(12, 15)
        Me.lblCogoPointNumberH.TabIndex = 23
        Me.lblCogoPointNumberH.Text = "_"
        '
        'txtCogoPointH
        '
        Me.txtCogoPointH.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCogoPointH.Location = New System.Drawing.Point(107, 17)
        Me.txtCogoPointH.Name = "txtCogoPointH"
        Me.txtCogoPointH.ReadOnly = True
        Me.txtCogoPointH.Size = New System.Drawing.Size(234, 23)
        Me.txtCogoPointH.TabIndex = 22
        Me.txtCogoPointH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSelCogoPointH
        '
        Me.btnSelCogoPointH.Image = My.Resources.Resources.PickFromDrawing
        Me.btnSelCogoPointH.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelCogoPointH.Location = New System.Drawing.Point(384, 12)
        Me.btnSelCogoPointH.Name = "btnSelCogoPointH"
        Me.btnSelCogoPointH.Size = New System.Drawing.Size(27, 30)
        Me.btnSelCogoPointH.TabIndex = 9
        Me.btnSelCogoPointH.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(14, 20)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(70, 15)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "Cogo Point:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Type:"
        '
        'pnlPolyline2D
        '
        Me.pnlPolyline2D.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPolyline2D.Controls.Add(Me.pnlPolyline2DtxtVertex)
        Me.pnlPolyline2D.Controls.Add(Me.Label81)
        Me.pnlPolyline2D.Controls.Add(Me.pnlPolyline2DbtnSelVertex)
        Me.pnlPolyline2D.Controls.Add(Me.pnlPolyline2DtxtPolyline)
        Me.pnlPolyline2D.Controls.Add(Me.Label48)
        Me.pnlPolyline2D.Controls.Add(Me.pnlPolyline2DtxtAddedAngle)
        Me.pnlPolyline2D.Controls.Add(Me.Label50)
        Me.pnlPolyline2D.Controls.Add(Me.pnlPolyline2DtxtChainage)
        Me.pnlPolyline2D.Controls.Add(Me.Label51)
        Me.pnlPolyline2D.Controls.Add(Me.pnlPolyline2DbtnSelChainage)
        Me.pnlPolyline2D.Controls.Add(Me.pnlPolyline2DtxtOffset)
        Me.pnlPolyline2D.Controls.Add(Me.Label52)
        Me.pnlPolyline2D.Controls.Add(Me.pnlPolyline2DbtnSelOffset)
        Me.pnlPolyline2D.Controls.Add(Me.pnlPolyline2DbtnSelectPoly)
        Me.pnlPolyline2D.Controls.Add(Me.Label53)
        Me.pnlPolyline2D.Location = New System.Drawing.Point(13, 64)
        Me.pnlPolyline2D.Name = "pnlPolyline2D"
        Me.pnlPolyline2D.Size = New System.Drawing.Size(425, 195)
        Me.pnlPolyline2D.TabIndex = 16
        Me.pnlPolyline2D.Visible = False
        '
        'pnlPolyline2DtxtVertex
        '
        Me.pnlPolyline2DtxtVertex.Location = New System.Drawing.Point(107, 75)
        Me.pnlPolyline2DtxtVertex.Name = "pnlPolyline2DtxtVertex"
        Me.pnlPolyline2DtxtVertex.Size = New System.Drawing.Size(155, 23)
        Me.pnlPolyline2DtxtVertex.TabIndex = 25
        Me.pnlPolyline2DtxtVertex.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(14, 78)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(42, 15)
        Me.Label81.TabIndex = 24
        Me.Label81.Text = "Vertex:"
        '
        'pnlPolyline2DbtnSelVertex
        '
        Me.pnlPolyline2DbtnSelVertex.Image = My.Resources.Resources.PickFromDrawing
        Me.pnlPolyline2DbtnSelVertex.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlPolyline2DbtnSelVertex.Location = New System.Drawing.Point(384, 70)
        Me.pnlPolyline2DbtnSelVertex.Name = "pnlPolyline2DbtnSelVertex"
        Me.pnlPolyline2DbtnSelVertex.Size = New System.Drawing.Size(27, 30)
        Me.pnlPolyline2DbtnSelVertex.TabIndex = 23
        Me.pnlPolyline2DbtnSelVertex.UseVisualStyleBackColor = True
        '
        'pnlPolyline2DtxtPolyline
        '
        Me.pnlPolyline2DtxtPolyline.Location = New System.Drawing.Point(107, 17)
        Me.pnlPolyline2DtxtPolyline.Name = "pnlPolyline2DtxtPolyline"
        Me.pnlPolyline2DtxtPolyline.Size = New System.Drawing.Size(155, 23)
        Me.pnlPolyline2DtxtPolyline.TabIndex = 22
        Me.pnlPolyline2DtxtPolyline.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(268, 136)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(61, 15)
        Me.Label48.TabIndex = 21
        Me.Label48.Text = "(Optional)"
        '
        'pnlPolyline2DtxtAddedAngle
        '
        Me.pnlPolyline2DtxtAddedAngle.Location = New System.Drawing.Point(107, 133)
        Me.pnlPolyline2DtxtAddedAngle.Name = "pnlPolyline2DtxtAddedAngle"
        Me.pnlPolyline2DtxtAddedAngle.Size = New System.Drawing.Size(155, 23)
        Me.pnlPolyline2DtxtAddedAngle.TabIndex = 20
        Me.pnlPolyline2DtxtAddedAngle.Text = "0"
        Me.pnlPolyline2DtxtAddedAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(14, 136)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(77, 15)
        Me.Label50.TabIndex = 19
        Me.Label50.Text = "Added angle:"
        '
        'pnlPolyline2DtxtChainage
        '
        Me.pnlPolyline2DtxtChainage.Location = New System.Drawing.Point(107, 46)
        Me.pnlPolyline2DtxtChainage.Name = "pnlPolyline2DtxtChainage"
        Me.pnlPolyline2DtxtChainage.Size = New System.Drawing.Size(155, 23)
        Me.pnlPolyline2DtxtChainage.TabIndex = 18
        Me.pnlPolyline2DtxtChainage.Text = "0"
        Me.pnlPolyline2DtxtChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(14, 49)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(60, 15)
        Me.Label51.TabIndex = 17
        Me.Label51.Text = "Chainage:"
        '
        'pnlPolyline2DbtnSelChainage
        '
        Me.pnlPolyline2DbtnSelChainage.Image = My.Resources.Resources.PickFromDrawing
        Me.pnlPolyline2DbtnSelChainage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlPolyline2DbtnSelChainage.Location = New System.Drawing.Point(384, 41)
        Me.pnlPolyline2DbtnSelChainage.Name = "pnlPolyline2DbtnSelChainage"
        Me.pnlPolyline2DbtnSelChainage.Size = New System.Drawing.Size(27, 30)
        Me.pnlPolyline2DbtnSelChainage.TabIndex = 16
        Me.pnlPolyline2DbtnSelChainage.UseVisualStyleBackColor = True
        '
        'pnlPolyline2DtxtOffset
        '
        Me.pnlPolyline2DtxtOffset.Location = New System.Drawing.Point(107, 104)
        Me.pnlPolyline2DtxtOffset.Name = "pnlPolyline2DtxtOffset"
        Me.pnlPolyline2DtxtOffset.Size = New System.Drawing.Size(155, 23)
        Me.pnlPolyline2DtxtOffset.TabIndex = 15
        Me.pnlPolyline2DtxtOffset.Text = "0"
        Me.pnlPolyline2DtxtOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(14, 107)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(42, 15)
        Me.Label52.TabIndex = 14
        Me.Label52.Text = "Offset:"
        '
        'pnlPolyline2DbtnSelOffset
        '
        Me.pnlPolyline2DbtnSelOffset.Image = My.Resources.Resources.PickFromDrawing
        Me.pnlPolyline2DbtnSelOffset.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlPolyline2DbtnSelOffset.Location = New System.Drawing.Point(384, 99)
        Me.pnlPolyline2DbtnSelOffset.Name = "pnlPolyline2DbtnSelOffset"
        Me.pnlPolyline2DbtnSelOffset.Size = New System.Drawing.Size(27, 30)
        Me.pnlPolyline2DbtnSelOffset.TabIndex = 12
        Me.pnlPolyline2DbtnSelOffset.UseVisualStyleBackColor = True
        '
        'pnlPolyline2DbtnSelectPoly
        '
        Me.pnlPolyline2DbtnSelectPoly.Image = My.Resources.Resources.PickFromDrawing
        Me.pnlPolyline2DbtnSelectPoly.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlPolyline2DbtnSelectPoly.Location = New System.Drawing.Point(384, 12)
        Me.pnlPolyline2DbtnSelectPoly.Name = "pnlPolyline2DbtnSelectPoly"
        Me.pnlPolyline2DbtnSelectPoly.Size = New System.Drawing.Size(27, 30)
        Me.pnlPolyline2DbtnSelectPoly.TabIndex = 9
        Me.pnlPolyline2DbtnSelectPoly.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(14, 20)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(52, 15)
        Me.Label53.TabIndex = 0
        Me.Label53.Text = "Polyline:"
        '
        'pnlPolyline3D
        '
        Me.pnlPolyline3D.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPolyline3D.Controls.Add(Me.pnlPolyline3DtxtVertex)
        Me.pnlPolyline3D.Controls.Add(Me.Label82)
        Me.pnlPolyline3D.Controls.Add(Me.pnlPolyline3DbtnSelVertex)
        Me.pnlPolyline3D.Controls.Add(Me.pnlPolyline3DtxtAddedAngle)
        Me.pnlPolyline3D.Controls.Add(Me.Label68)
        Me.pnlPolyline3D.Controls.Add(Me.pnlPolyline3DtxtPolyline)
        Me.pnlPolyline3D.Controls.Add(Me.pnlPolyline3DtxtChainage)
        Me.pnlPolyline3D.Controls.Add(Me.Label56)
        Me.pnlPolyline3D.Controls.Add(Me.pnlPolyline3DbtnSelChainage)
        Me.pnlPolyline3D.Controls.Add(Me.pnlPolyline3DbtnSelectPoly)
        Me.pnlPolyline3D.Controls.Add(Me.Label58)
        Me.pnlPolyline3D.Location = New System.Drawing.Point(13, 64)
        Me.pnlPolyline3D.Name = "pnlPolyline3D"
        Me.pnlPolyline3D.Size = New System.Drawing.Size(425, 195)
        Me.pnlPolyline3D.TabIndex = 17
        Me.pnlPolyline3D.Visible = False
        '
        'pnlPolyline3DtxtVertex
        '
        Me.pnlPolyline3DtxtVertex.Location = New System.Drawing.Point(107, 75)
        Me.pnlPolyline3DtxtVertex.Name = "pnlPolyline3DtxtVertex"
        Me.pnlPolyline3DtxtVertex.Size = New System.Drawing.Size(155, 23)
        Me.pnlPolyline3DtxtVertex.TabIndex = 34
        Me.pnlPolyline3DtxtVertex.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(14, 78)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(42, 15)
        Me.Label82.TabIndex = 33
        Me.Label82.Text = "Vertex:"
        '
        'pnlPolyline3DbtnSelVertex
        '
        Me.pnlPolyline3DbtnSelVertex.Image = My.Resources.Resources.PickFromDrawing
        Me.pnlPolyline3DbtnSelVertex.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlPolyline3DbtnSelVertex.Location = New System.Drawing.Point(384, 70)
        Me.pnlPolyline3DbtnSelVertex.Name = "pnlPolyline3DbtnSelVertex"
        Me.pnlPolyline3DbtnSelVertex.Size = New System.Drawing.Size(27, 30)
        Me.pnlPolyline3DbtnSelVertex.TabIndex = 32
        Me.pnlPolyline3DbtnSelVertex.UseVisualStyleBackColor = True
        '
        'pnlPolyline3DtxtAddedAngle
        '
        Me.pnlPolyline3DtxtAddedAngle.Location = New System.Drawing.Point(107, 104)
        Me.pnlPolyline3DtxtAddedAngle.Name = "pnlPolyline3DtxtAddedAngle"
        Me.pnlPolyline3DtxtAddedAngle.Size = New System.Drawing.Size(155, 23)
        Me.pnlPolyline3DtxtAddedAngle.TabIndex = 31
        Me.pnlPolyline3DtxtAddedAngle.Text = "0"
        Me.pnlPolyline3DtxtAddedAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(14, 107)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(77, 15)
        Me.Label68.TabIndex = 30
        Me.Label68.Text = "Added angle:"
        '
        'pnlPolyline3DtxtPolyline
        '
        Me.pnlPolyline3DtxtPolyline.Location = New System.Drawing.Point(107, 17)
        Me.pnlPolyline3DtxtPolyline.Name = "pnlPolyline3DtxtPolyline"
        Me.pnlPolyline3DtxtPolyline.Size = New System.Drawing.Size(155, 23)
        Me.pnlPolyline3DtxtPolyline.TabIndex = 22
        Me.pnlPolyline3DtxtPolyline.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlPolyline3DtxtChainage
        '
        Me.pnlPolyline3DtxtChainage.Location = New System.Drawing.Point(107, 46)
        Me.pnlPolyline3DtxtChainage.Name = "pnlPolyline3DtxtChainage"
        Me.pnlPolyline3DtxtChainage.Size = New System.Drawing.Size(155, 23)
        Me.pnlPolyline3DtxtChainage.TabIndex = 18
        Me.pnlPolyline3DtxtChainage.Text = "0"
        Me.pnlPolyline3DtxtChainage.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(14, 49)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(60, 15)
        Me.Label56.TabIndex = 17
        Me.Label56.Text = "Chainage:"
        '
        'pnlPolyline3DbtnSelChainage
        '
        Me.pnlPolyline3DbtnSelChainage.Image = My.Resources.Resources.PickFromDrawing
        Me.pnlPolyline3DbtnSelChainage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlPolyline3DbtnSelChainage.Location = New System.Drawing.Point(384, 41)
        Me.pnlPolyline3DbtnSelChainage.Name = "pnlPolyline3DbtnSelChainage"
        Me.pnlPolyline3DbtnSelChainage.Size = New System.Drawing.Size(27, 30)
        Me.pnlPolyline3DbtnSelChainage.TabIndex = 16
        Me.pnlPolyline3DbtnSelChainage.UseVisualStyleBackColor = True
        '
        'pnlPolyline3DbtnSelectPoly
        '
        Me.pnlPolyline3DbtnSelectPoly.Image = My.Resources.Resources.PickFromDrawing
        Me.pnlPolyline3DbtnSelectPoly.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlPolyline3DbtnSelectPoly.Location = New System.Drawing.Point(384, 12)
        Me.pnlPolyline3DbtnSelectPoly.Name = "pnlPolyline3DbtnSelectPoly"
        Me.pnlPolyline3DbtnSelectPoly.Size = New System.Drawing.Size(27, 30)
        Me.pnlPolyline3DbtnSelectPoly.TabIndex = 9
        Me.pnlPolyline3DbtnSelectPoly.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(14, 20)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(52, 15)
        Me.Label58.TabIndex = 0
        Me.Label58.Text = "Polyline:"
        '
        'pnlAlignmentOffset
        '
        Me.pnlAlignmentOffset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAlignmentOffset.Controls.Add(Me.Label37)
        Me.pnlAlignmentOffset.Controls.Add(Me.txtPnl2AddedAngle1)
        Me.pnlAlignmentOffset.Controls.Add(Me.Label31)
        Me.pnlAlignmentOffset.Controls.Add(Me.cboPnl2Chainage1)
        Me.pnlAlignmentOffset.Controls.Add(Me.Label27)
        Me.pnlAlignmentOffset.Controls.Add(Me.btnPnl2Pick2)
        Me.pnlAlignmentOffset.Controls.Add(Me.txtPnl2Offset1)
        Me.pnlAlignmentOffset.Controls.Add(Me.Label7)
        Me.pnlAlignmentOffset.Controls.Add(Me.btnPnl2Pick3)
        Me.pnlAlignmentOffset.Controls.Add(Me.cboPnl2Alignment1)
        Me.pnlAlignmentOffset.Controls.Add(Me.btnPnl2Pick1)
        Me.pnlAlignmentOffset.Controls.Add(Me.Label9)
        Me.pnlAlignmentOffset.Location = New System.Drawing.Point(13, 64)
        Me.pnlAlignmentOffset.Name = "pnlAlignmentOffset"
        Me.pnlAlignmentOffset.Size = New System.Drawing.Size(425, 195)
        Me.pnlAlignmentOffset.TabIndex = 12
        Me.pnlAlignmentOffset.Visible = False
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(268, 107)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(61, 15)
        Me.Label37.TabIndex = 21
        Me.Label37.Text = "(Optional)"
        '
        'txtPnl2AddedAngle1
        '
        Me.txtPnl2AddedAngle1.Location = New System.Drawing.Point(107, 104)
        Me.txtPnl2AddedAngle1.Name = "txtPnl2AddedAngle1"
        Me.txtPnl2AddedAngle1.Size = New System.Drawing.Size(155, 23)
        Me.txtPnl2AddedAngle1.TabIndex = 20
        Me.txtPnl2AddedAngle1.Text = "0"
        Me.txtPnl2AddedAngle1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(14, 107)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(77, 15)
        Me.Label31.TabIndex = 19
        Me.Label31.Text = "Added angle:"
        '
        'cboPnl2Chainage1
        '
        Me.cboPnl2Chainage1.Location = New System.Drawing.Point(107, 46)
        Me.cboPnl2Chainage1.Name = "cboPnl2Chainage1"
        Me.cboPnl2Chainage1.Size = New System.Drawing.Size(155, 23)
        Me.cboPnl2Chainage1.TabIndex = 18
        Me.cboPnl2Chainage1.Text = "0"
        Me.cboPnl2Chainage1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(14, 49)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(60, 15)
        Me.Label27.TabIndex = 17
        Me.Label27.Text = "Chainage:"
        '
        'btnPnl2Pick2
        '
        Me.btnPnl2Pick2.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl2Pick2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl2Pick2.Location = New System.Drawing.Point(384, 41)
        Me.btnPnl2Pick2.Name = "btnPnl2Pick2"
        Me.btnPnl2Pick2.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl2Pick2.TabIndex = 16
        Me.btnPnl2Pick2.UseVisualStyleBackColor = True
        '
        'txtPnl2Offset1
        '
        Me.txtPnl2Offset1.Location = New System.Drawing.Point(107, 75)
        Me.txtPnl2Offset1.Name = "txtPnl2Offset1"
        Me.txtPnl2Offset1.Size = New System.Drawing.Size(155, 23)
        Me.txtPnl2Offset1.TabIndex = 15
        Me.txtPnl2Offset1.Text = "0"
        Me.txtPnl2Offset1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(42, 15)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Offset:"
        '
        'btnPnl2Pick3
        '
        Me.btnPnl2Pick3.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl2Pick3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl2Pick3.Location = New System.Drawing.Point(384, 70)
        Me.btnPnl2Pick3.Name = "btnPnl2Pick3"
        Me.btnPnl2Pick3.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl2Pick3.TabIndex = 12
        Me.btnPnl2Pick3.UseVisualStyleBackColor = True
        '
        'cboPnl2Alignment1
        '
        Me.cboPnl2Alignment1.FormattingEnabled = True
        Me.cboPnl2Alignment1.Location = New System.Drawing.Point(107, 17)
        Me.cboPnl2Alignment1.Name = "cboPnl2Alignment1"
        Me.cboPnl2Alignment1.Size = New System.Drawing.Size(271, 23)
        Me.cboPnl2Alignment1.TabIndex = 10
        '
        'btnPnl2Pick1
        '
        Me.btnPnl2Pick1.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl2Pick1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl2Pick1.Location = New System.Drawing.Point(384, 12)
        Me.btnPnl2Pick1.Name = "btnPnl2Pick1"
        Me.btnPnl2Pick1.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl2Pick1.TabIndex = 9
        Me.btnPnl2Pick1.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(14, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 15)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Alignment:"
        '
        'pnlTwoAlignments
        '
        Me.pnlTwoAlignments.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTwoAlignments.Controls.Add(Me.Label41)
        Me.pnlTwoAlignments.Controls.Add(Me.Label40)
        Me.pnlTwoAlignments.Controls.Add(Me.txtPnl3AddedAngle1)
        Me.pnlTwoAlignments.Controls.Add(Me.Label34)
        Me.pnlTwoAlignments.Controls.Add(Me.cboPnl3Chainage1)
        Me.pnlTwoAlignments.Controls.Add(Me.Label28)
        Me.pnlTwoAlignments.Controls.Add(Me.btnPnl3Pick3)
        Me.pnlTwoAlignments.Controls.Add(Me.txtPnl3Offset1)
        Me.pnlTwoAlignments.Controls.Add(Me.Label6)
        Me.pnlTwoAlignments.Controls.Add(Me.cboPnl3Alignment2)
        Me.pnlTwoAlignments.Controls.Add(Me.btnPnl3Pick2)
        Me.pnlTwoAlignments.Controls.Add(Me.Label4)
        Me.pnlTwoAlignments.Controls.Add(Me.cboPnl3Alignment1)
        Me.pnlTwoAlignments.Controls.Add(Me.btnPnl3Pick1)
        Me.pnlTwoAlignments.Controls.Add(Me.Label5)
        Me.pnlTwoAlignments.Location = New System.Drawing.Point(13, 64)
        Me.pnlTwoAlignments.Name = "pnlTwoAlignments"
        Me.pnlTwoAlignments.Size = New System.Drawing.Size(425, 195)
        Me.pnlTwoAlignments.TabIndex = 11
        Me.pnlTwoAlignments.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(268, 136)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(61, 15)
        Me.Label41.TabIndex = 27
        Me.Label41.Text = "(Optional)"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(268, 107)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(61, 15)
        Me.Label40.TabIndex = 26
        Me.Label40.Text = "(Optional)"
        '
        'txtPnl3AddedAngle1
        '
        Me.txtPnl3AddedAngle1.Location = New System.Drawing.Point(107, 133)
        Me.txtPnl3AddedAngle1.Name = "txtPnl3AddedAngle1"
        Me.txtPnl3AddedAngle1.Size = New System.Drawing.Size(155, 23)
        Me.txtPnl3AddedAngle1.TabIndex = 25
        Me.txtPnl3AddedAngle1.Text = "0"
        Me.txtPnl3AddedAngle1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(14, 136)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(77, 15)
        Me.Label34.TabIndex = 24
        Me.Label34.Text = "Added angle:"
        '
        'cboPnl3Chainage1
        '
        Me.cboPnl3Chainage1.Location = New System.Drawing.Point(107, 75)
        Me.cboPnl3Chainage1.Name = "cboPnl3Chainage1"
        Me.cboPnl3Chainage1.Size = New System.Drawing.Size(155, 23)
        Me.cboPnl3Chainage1.TabIndex = 21
        Me.cboPnl3Chainage1.Text = "0"
        Me.cboPnl3Chainage1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(14, 78)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(60, 15)
        Me.Label28.TabIndex = 20
        Me.Label28.Text = "Chainage:"
        '
        'btnPnl3Pick3
        '
        Me.btnPnl3Pick3.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl3Pick3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl3Pick3.Location = New System.Drawing.Point(384, 70)
        Me.btnPnl3Pick3.Name = "btnPnl3Pick3"
        Me.btnPnl3Pick3.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl3Pick3.TabIndex = 19
        Me.btnPnl3Pick3.UseVisualStyleBackColor = True
        '
        'txtPnl3Offset1
        '
        Me.txtPnl3Offset1.Location = New System.Drawing.Point(107, 104)
        Me.txtPnl3Offset1.Name = "txtPnl3Offset1"
        Me.txtPnl3Offset1.Size = New System.Drawing.Size(155, 23)
        Me.txtPnl3Offset1.TabIndex = 15
        Me.txtPnl3Offset1.Text = "0"
        Me.txtPnl3Offset1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 107)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 15)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Added offset:"
        '
        'cboPnl3Alignment2
        '
        Me.cboPnl3Alignment2.FormattingEnabled = True
        Me.cboPnl3Alignment2.Location = New System.Drawing.Point(107, 46)
        Me.cboPnl3Alignment2.Name = "cboPnl3Alignment2"
        Me.cboPnl3Alignment2.Size = New System.Drawing.Size(271, 23)
        Me.cboPnl3Alignment2.TabIndex = 13
        '
        'btnPnl3Pick2
        '
        Me.btnPnl3Pick2.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl3Pick2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl3Pick2.Location = New System.Drawing.Point(384, 41)
        Me.btnPnl3Pick2.Name = "btnPnl3Pick2"
        Me.btnPnl3Pick2.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl3Pick2.TabIndex = 12
        Me.btnPnl3Pick2.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 15)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Alignment 2:"
        '
        'cboPnl3Alignment1
        '
        Me.cboPnl3Alignment1.FormattingEnabled = True
        Me.cboPnl3Alignment1.Location = New System.Drawing.Point(107, 17)
        Me.cboPnl3Alignment1.Name = "cboPnl3Alignment1"
        Me.cboPnl3Alignment1.Size = New System.Drawing.Size(271, 23)
        Me.cboPnl3Alignment1.TabIndex = 10
        '
        'btnPnl3Pick1
        '
        Me.btnPnl3Pick1.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl3Pick1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl3Pick1.Location = New System.Drawing.Point(384, 12)
        Me.btnPnl3Pick1.Name = "btnPnl3Pick1"
        Me.btnPnl3Pick1.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl3Pick1.TabIndex = 9
        Me.btnPnl3Pick1.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 15)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Alignment 1:"
        '
        'pnlFromTwoStringCodes
        '
        Me.pnlFromTwoStringCodes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFromTwoStringCodes.Controls.Add(Me.Label39)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.Label38)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.txtPnl5AddedAngle1)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.Label32)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.cboPnl5Chainage1)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.Label29)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.btnPnl5Pick4)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.cboPnl5Code2)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.txtPnl5Offset1)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.Label12)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.Label15)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.cboPnl5Code1)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.Label13)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.cboPnl5String1)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.btnPnl5Pick1)
        Me.pnlFromTwoStringCodes.Controls.Add(Me.Label14)
        Me.pnlFromTwoStringCodes.Location = New System.Drawing.Point(13, 64)
        Me.pnlFromTwoStringCodes.Name = "pnlFromTwoStringCodes"
        Me.pnlFromTwoStringCodes.Size = New System.Drawing.Size(425, 195)
        Me.pnlFromTwoStringCodes.TabIndex = 14
        Me.pnlFromTwoStringCodes.Visible = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(268, 162)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(61, 15)
        Me.Label39.TabIndex = 25
        Me.Label39.Text = "(Optional)"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(268, 133)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(61, 15)
        Me.Label38.TabIndex = 24
        Me.Label38.Text = "(Optional)"
        '
        'txtPnl5AddedAngle1
        '
        Me.txtPnl5AddedAngle1.Location = New System.Drawing.Point(107, 159)
        Me.txtPnl5AddedAngle1.Name = "txtPnl5AddedAngle1"
        Me.txtPnl5AddedAngle1.Size = New System.Drawing.Size(155, 23)
        Me.txtPnl5AddedAngle1.TabIndex = 23
        Me.txtPnl5AddedAngle1.Text = "0"
        Me.txtPnl5AddedAngle1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(14, 162)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(77, 15)
        Me.Label32.TabIndex = 22
        Me.Label32.Text = "Added angle:"
        '
        'cboPnl5Chainage1
        '
        Me.cboPnl5Chainage1.Location = New System.Drawing.Point(107, 101)
        Me.cboPnl5Chainage1.Name = "cboPnl5Chainage1"
        Me.cboPnl5Chainage1.Size = New System.Drawing.Size(155, 23)
        Me.cboPnl5Chainage1.TabIndex = 21
        Me.cboPnl5Chainage1.Text = "0"
        Me.cboPnl5Chainage1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(14, 104)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(60, 15)
        Me.Label29.TabIndex = 20
        Me.Label29.Text = "Chainage:"
        '
        'btnPnl5Pick4
        '
        Me.btnPnl5Pick4.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl5Pick4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl5Pick4.Location = New System.Drawing.Point(384, 96)
        Me.btnPnl5Pick4.Name = "btnPnl5Pick4"
        Me.btnPnl5Pick4.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl5Pick4.TabIndex = 19
        Me.btnPnl5Pick4.UseVisualStyleBackColor = True
        '
        'cboPnl5Code2
        '
        Me.cboPnl5Code2.FormattingEnabled = True
        Me.cboPnl5Code2.Location = New System.Drawing.Point(107, 72)
        Me.cboPnl5Code2.Name = "cboPnl5Code2"
        Me.cboPnl5Code2.Size = New System.Drawing.Size(271, 23)
        Me.cboPnl5Code2.TabIndex = 16
        '
        'txtPnl5Offset1
        '
        Me.txtPnl5Offset1.Location = New System.Drawing.Point(107, 130)
        Me.txtPnl5Offset1.Name = "txtPnl5Offset1"
        Me.txtPnl5Offset1.Size = New System.Drawing.Size(155, 23)
        Me.txtPnl5Offset1.TabIndex = 15
        Me.txtPnl5Offset1.Text = "0"
        Me.txtPnl5Offset1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(14, 133)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(78, 15)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Added offset:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(14, 75)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 15)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "Code 2:"
        '
        'cboPnl5Code1
        '
        Me.cboPnl5Code1.FormattingEnabled = True
        Me.cboPnl5Code1.Location = New System.Drawing.Point(107, 43)
        Me.cboPnl5Code1.Name = "cboPnl5Code1"
        Me.cboPnl5Code1.Size = New System.Drawing.Size(271, 23)
        Me.cboPnl5Code1.TabIndex = 13
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(14, 46)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(47, 15)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "Code 1:"
        '
        'cboPnl5String1
        '
        Me.cboPnl5String1.FormattingEnabled = True
        Me.cboPnl5String1.Location = New System.Drawing.Point(107, 14)
        Me.cboPnl5String1.Name = "cboPnl5String1"
        Me.cboPnl5String1.Size = New System.Drawing.Size(271, 23)
        Me.cboPnl5String1.TabIndex = 10
        '
        'btnPnl5Pick1
        '
        Me.btnPnl5Pick1.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl5Pick1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl5Pick1.Location = New System.Drawing.Point(384, 9)
        Me.btnPnl5Pick1.Name = "btnPnl5Pick1"
        Me.btnPnl5Pick1.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl5Pick1.TabIndex = 9
        Me.btnPnl5Pick1.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(14, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 15)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "String:"
        '
        'pnlFromStringCode
        '
        Me.pnlFromStringCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFromStringCode.Controls.Add(Me.Label36)
        Me.pnlFromStringCode.Controls.Add(Me.Label35)
        Me.pnlFromStringCode.Controls.Add(Me.txtPnl4AddedAngle1)
        Me.pnlFromStringCode.Controls.Add(Me.Label33)
        Me.pnlFromStringCode.Controls.Add(Me.cboPnl4Chainage1)
        Me.pnlFromStringCode.Controls.Add(Me.Label30)
        Me.pnlFromStringCode.Controls.Add(Me.Button13)
        Me.pnlFromStringCode.Controls.Add(Me.txtPnl4Offset1)
        Me.pnlFromStringCode.Controls.Add(Me.Label8)
        Me.pnlFromStringCode.Controls.Add(Me.cboPnl4Code1)
        Me.pnlFromStringCode.Controls.Add(Me.Label10)
        Me.pnlFromStringCode.Controls.Add(Me.cboPnl4String1)
        Me.pnlFromStringCode.Controls.Add(Me.btnPnl4Pick1)
        Me.pnlFromStringCode.Controls.Add(Me.Label11)
        Me.pnlFromStringCode.Location = New System.Drawing.Point(13, 64)
        Me.pnlFromStringCode.Name = "pnlFromStringCode"
        Me.pnlFromStringCode.Size = New System.Drawing.Size(425, 195)
        Me.pnlFromStringCode.TabIndex = 13
        Me.pnlFromStringCode.Visible = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(268, 137)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(61, 15)
        Me.Label36.TabIndex = 27
        Me.Label36.Text = "(Optional)"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(268, 107)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(61, 15)
        Me.Label35.TabIndex = 16
        Me.Label35.Text = "(Optional)"
        '
        'txtPnl4AddedAngle1
        '
        Me.txtPnl4AddedAngle1.Location = New System.Drawing.Point(107, 134)
        Me.txtPnl4AddedAngle1.Name = "txtPnl4AddedAngle1"
        Me.txtPnl4AddedAngle1.Size = New System.Drawing.Size(155, 23)
        Me.txtPnl4AddedAngle1.TabIndex = 26
        Me.txtPnl4AddedAngle1.Text = "0"
        Me.txtPnl4AddedAngle1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(14, 137)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(77, 15)
        Me.Label33.TabIndex = 25
        Me.Label33.Text = "Added angle:"
        '
        'cboPnl4Chainage1
        '
        Me.cboPnl4Chainage1.Location = New System.Drawing.Point(107, 75)
        Me.cboPnl4Chainage1.Name = "cboPnl4Chainage1"
        Me.cboPnl4Chainage1.Size = New System.Drawing.Size(155, 23)
        Me.cboPnl4Chainage1.TabIndex = 24
        Me.cboPnl4Chainage1.Text = "0"
        Me.cboPnl4Chainage1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(14, 78)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(60, 15)
        Me.Label30.TabIndex = 23
        Me.Label30.Text = "Chainage:"
        '
        'Button13
        '
        Me.Button13.Image = My.Resources.Resources.PickFromDrawing
        Me.Button13.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button13.Location = New System.Drawing.Point(384, 70)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(27, 30)
        Me.Button13.TabIndex = 22
        Me.Button13.UseVisualStyleBackColor = True
        '
        'txtPnl4Offset1
        '
        Me.txtPnl4Offset1.Location = New System.Drawing.Point(107, 104)
        Me.txtPnl4Offset1.Name = "txtPnl4Offset1"
        Me.txtPnl4Offset1.Size = New System.Drawing.Size(155, 23)
        Me.txtPnl4Offset1.TabIndex = 15
        Me.txtPnl4Offset1.Text = "0"
        Me.txtPnl4Offset1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 107)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 15)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Added offset:"
        '
        'cboPnl4Code1
        '
        Me.cboPnl4Code1.FormattingEnabled = True
        Me.cboPnl4Code1.Location = New System.Drawing.Point(107, 46)
        Me.cboPnl4Code1.Name = "cboPnl4Code1"
        Me.cboPnl4Code1.Size = New System.Drawing.Size(271, 23)
        Me.cboPnl4Code1.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(14, 49)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 15)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Code:"
        '
        'cboPnl4String1
        '
        Me.cboPnl4String1.FormattingEnabled = True
        Me.cboPnl4String1.Location = New System.Drawing.Point(107, 17)
        Me.cboPnl4String1.Name = "cboPnl4String1"
        Me.cboPnl4String1.Size = New System.Drawing.Size(271, 23)
        Me.cboPnl4String1.TabIndex = 10
        '
        'btnPnl4Pick1
        '
        Me.btnPnl4Pick1.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl4Pick1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl4Pick1.Location = New System.Drawing.Point(384, 12)
        Me.btnPnl4Pick1.Name = "btnPnl4Pick1"
        Me.btnPnl4Pick1.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl4Pick1.TabIndex = 9
        Me.btnPnl4Pick1.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(14, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 15)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "String:"
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(203, 586)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(128, 30)
        Me.btnApply.TabIndex = 3
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(337, 586)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(128, 30)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'grpVertical
        '
        Me.grpVertical.Controls.Add(Me.pnlElevationFromStringCode)
        Me.grpVertical.Controls.Add(Me.pnlPolyline3DV)
        Me.grpVertical.Controls.Add(Me.chkVdynamicReference)
        Me.grpVertical.Controls.Add(Me.cboVerticalReference)
        Me.grpVertical.Controls.Add(Me.pnlPolyline2DV)
        Me.grpVertical.Controls.Add(Me.pnlFromStringCL)
        Me.grpVertical.Controls.Add(Me.pnlElevationFromXSect)
        Me.grpVertical.Controls.Add(Me.Label16)
        Me.grpVertical.Controls.Add(Me.pnlCogoPointV)
        Me.grpVertical.Controls.Add(Me.pnlFromSurface)
        Me.grpVertical.Controls.Add(Me.pnlStaticElevation)
        Me.grpVertical.Location = New System.Drawing.Point(12, 313)
        Me.grpVertical.Name = "grpVertical"
        Me.grpVertical.Size = New System.Drawing.Size(453, 267)
        Me.grpVertical.TabIndex = 15
        Me.grpVertical.TabStop = False
        Me.grpVertical.Text = "Vertical"
        '
        'pnlElevationFromStringCode
        '
        Me.pnlElevationFromStringCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlElevationFromStringCode.Controls.Add(Me.Label77)
        Me.pnlElevationFromStringCode.Controls.Add(Me.txtPnl8Slope1)
        Me.pnlElevationFromStringCode.Controls.Add(Me.Label78)
        Me.pnlElevationFromStringCode.Controls.Add(Me.Label44)
        Me.pnlElevationFromStringCode.Controls.Add(Me.cboPnl8AddedLevel1)
        Me.pnlElevationFromStringCode.Controls.Add(Me.Label21)
        Me.pnlElevationFromStringCode.Controls.Add(Me.cboPnl8Code1)
        Me.pnlElevationFromStringCode.Controls.Add(Me.Label23)
        Me.pnlElevationFromStringCode.Controls.Add(Me.cboPnl8String1)
        Me.pnlElevationFromStringCode.Controls.Add(Me.btnPnl8Pick1)
        Me.pnlElevationFromStringCode.Controls.Add(Me.Label24)
        Me.pnlElevationFromStringCode.Location = New System.Drawing.Point(13, 64)
        Me.pnlElevationFromStringCode.Name = "pnlElevationFromStringCode"
        Me.pnlElevationFromStringCode.Size = New System.Drawing.Size(425, 165)
        Me.pnlElevationFromStringCode.TabIndex = 19
        Me.pnlElevationFromStringCode.Visible = False
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.Location = New System.Drawing.Point(268, 107)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(61, 15)
        Me.Label77.TabIndex = 30
        Me.Label77.Text = "(Optional)"
        '
        'txtPnl8Slope1
        '
        Me.txtPnl8Slope1.Location = New System.Drawing.Point(107, 104)
        Me.txtPnl8Slope1.Name = "txtPnl8Slope1"
        Me.txtPnl8Slope1.Size = New System.Drawing.Size(155, 23)
        Me.txtPnl8Slope1.TabIndex = 29
        Me.txtPnl8Slope1.Text = "0"
        Me.txtPnl8Slope1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(14, 107)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(62, 15)
        Me.Label78.TabIndex = 28
        Me.Label78.Text = "Grade (%):"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(268, 78)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(61, 15)
        Me.Label44.TabIndex = 27
        Me.Label44.Text = "(Optional)"
        '
        'cboPnl8AddedLevel1
        '
        Me.cboPnl8AddedLevel1.Location = New System.Drawing.Point(107, 75)
        Me.cboPnl8AddedLevel1.Name = "cboPnl8AddedLevel1"
        Me.cboPnl8AddedLevel1.Size = New System.Drawing.Size(155, 23)
        Me.cboPnl8AddedLevel1.TabIndex = 15
        Me.cboPnl8AddedLevel1.Text = "0"
        Me.cboPnl8AddedLevel1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(14, 78)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(75, 15)
        Me.Label21.TabIndex = 14
        Me.Label21.Text = "Added Level:"
        '
        'cboPnl8Code1
        '
        Me.cboPnl8Code1.FormattingEnabled = True
        Me.cboPnl8Code1.Location = New System.Drawing.Point(107, 46)
        Me.cboPnl8Code1.Name = "cboPnl8Code1"
        Me.cboPnl8Code1.Size = New System.Drawing.Size(271, 23)
        Me.cboPnl8Code1.TabIndex = 13
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(14, 49)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(38, 15)
        Me.Label23.TabIndex = 11
        Me.Label23.Text = "Code:"
        '
        'cboPnl8String1
        '
        Me.cboPnl8String1.FormattingEnabled = True
        Me.cboPnl8String1.Location = New System.Drawing.Point(107, 17)
        Me.cboPnl8String1.Name = "cboPnl8String1"
        Me.cboPnl8String1.Size = New System.Drawing.Size(271, 23)
        Me.cboPnl8String1.TabIndex = 10
        '
        'btnPnl8Pick1
        '
        Me.btnPnl8Pick1.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl8Pick1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl8Pick1.Location = New System.Drawing.Point(384, 12)
        Me.btnPnl8Pick1.Name = "btnPnl8Pick1"
        Me.btnPnl8Pick1.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl8Pick1.TabIndex = 9
        Me.btnPnl8Pick1.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(14, 20)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(41, 15)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "String:"
        '
        'pnlPolyline3DV
        '
        Me.pnlPolyline3DV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPolyline3DV.Controls.Add(Me.Label73)
        Me.pnlPolyline3DV.Controls.Add(Me.txtPolyline3DSlope)
        Me.pnlPolyline3DV.Controls.Add(Me.Label74)
        Me.pnlPolyline3DV.Controls.Add(Me.txtPolyline3DtxtPolylineV)
        Me.pnlPolyline3DV.Controls.Add(Me.Label60)
        Me.pnlPolyline3DV.Controls.Add(Me.Label61)
        Me.pnlPolyline3DV.Controls.Add(Me.txtPolyline3DAddedLevel)
        Me.pnlPolyline3DV.Controls.Add(Me.Label62)
        Me.pnlPolyline3DV.Controls.Add(Me.Button1)
        Me.pnlPolyline3DV.Location = New System.Drawing.Point(13, 64)
        Me.pnlPolyline3DV.Name = "pnlPolyline3DV"
        Me.pnlPolyline3DV.Size = New System.Drawing.Size(425, 165)
        Me.pnlPolyline3DV.TabIndex = 22
        Me.pnlPolyline3DV.Visible = False
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(268, 78)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(61, 15)
        Me.Label73.TabIndex = 32
        Me.Label73.Text = "(Optional)"
        '
        'txtPolyline3DSlope
        '
        Me.txtPolyline3DSlope.Location = New System.Drawing.Point(107, 75)
        Me.txtPolyline3DSlope.Name = "txtPolyline3DSlope"
        Me.txtPolyline3DSlope.Size = New System.Drawing.Size(155, 23)
        Me.txtPolyline3DSlope.TabIndex = 31
        Me.txtPolyline3DSlope.Text = "0"
        Me.txtPolyline3DSlope.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(14, 78)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(62, 15)
        Me.Label74.TabIndex = 30
        Me.Label74.Text = "Grade (%):"
        '
        'txtPolyline3DtxtPolylineV
        '
        Me.txtPolyline3DtxtPolylineV.Location = New System.Drawing.Point(107, 17)
        Me.txtPolyline3DtxtPolylineV.Name = "txtPolyline3DtxtPolylineV"
        Me.txtPolyline3DtxtPolylineV.Size = New System.Drawing.Size(155, 23)
        Me.txtPolyline3DtxtPolylineV.TabIndex = 29
        Me.txtPolyline3DtxtPolylineV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(14, 20)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(52, 15)
        Me.Label60.TabIndex = 28
        Me.Label60.Text = "Polyline:"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(268, 49)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(61, 15)
        Me.Label61.TabIndex = 27
        Me.Label61.Text = "(Optional)"
        '
        'txtPolyline3DAddedLevel
        '
        Me.txtPolyline3DAddedLevel.Location = New System.Drawing.Point(107, 46)
        Me.txtPolyline3DAddedLevel.Name = "txtPolyline3DAddedLevel"
        Me.txtPolyline3DAddedLevel.Size = New System.Drawing.Size(155, 23)
        Me.txtPolyline3DAddedLevel.TabIndex = 15
        Me.txtPolyline3DAddedLevel.Text = "0"
        Me.txtPolyline3DAddedLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(14, 49)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(75, 15)
        Me.Label62.TabIndex = 14
        Me.Label62.Text = "Added Level:"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.PickFromDrawing
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(384, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(27, 30)
        Me.Button1.TabIndex = 9
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chkVdynamicReference
        '
        Me.chkVdynamicReference.AutoSize = True
        Me.chkVdynamicReference.Checked = True
        Me.chkVdynamicReference.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVdynamicReference.Location = New System.Drawing.Point(13, 234)
        Me.chkVdynamicReference.Name = "chkVdynamicReference"
        Me.chkVdynamicReference.Size = New System.Drawing.Size(125, 19)
        Me.chkVdynamicReference.TabIndex = 17
        Me.chkVdynamicReference.Text = "Dynamic reference"
        Me.chkVdynamicReference.UseVisualStyleBackColor = True
        '
        'cboVerticalReference
        '
        Me.cboVerticalReference.FormattingEnabled = True
        Me.cboVerticalReference.Location = New System.Drawing.Point(63, 28)
        Me.cboVerticalReference.Name = "cboVerticalReference"
        Me.cboVerticalReference.Size = New System.Drawing.Size(375, 23)
        Me.cboVerticalReference.TabIndex = 1
        Me.cboVerticalReference.Text = "Specify elevation"
        '
        'pnlPolyline2DV
        '
        Me.pnlPolyline2DV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlPolyline2DV.Controls.Add(Me.Label75)
        Me.pnlPolyline2DV.Controls.Add(Me.txtPolyline2DSlope)
        Me.pnlPolyline2DV.Controls.Add(Me.Label76)
        Me.pnlPolyline2DV.Controls.Add(Me.txtPolyline2DtxtPolylineV)
        Me.pnlPolyline2DV.Controls.Add(Me.Label54)
        Me.pnlPolyline2DV.Controls.Add(Me.Label57)
        Me.pnlPolyline2DV.Controls.Add(Me.txtPolyline2DAddedLevel)
        Me.pnlPolyline2DV.Controls.Add(Me.Label59)
        Me.pnlPolyline2DV.Controls.Add(Me.pnlPolyline2DbtnSelectPolyV)
        Me.pnlPolyline2DV.Location = New System.Drawing.Point(13, 64)
        Me.pnlPolyline2DV.Name = "pnlPolyline2DV"
        Me.pnlPolyline2DV.Size = New System.Drawing.Size(425, 165)
        Me.pnlPolyline2DV.TabIndex = 21
        Me.pnlPolyline2DV.Visible = False
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(269, 78)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(61, 15)
        Me.Label75.TabIndex = 32
        Me.Label75.Text = "(Optional)"
        '
        'txtPolyline2DSlope
        '
        Me.txtPolyline2DSlope.Location = New System.Drawing.Point(107, 75)
        Me.txtPolyline2DSlope.Name = "txtPolyline2DSlope"
        Me.txtPolyline2DSlope.Size = New System.Drawing.Size(155, 23)
        Me.txtPolyline2DSlope.TabIndex = 31
        Me.txtPolyline2DSlope.Text = "0"
        Me.txtPolyline2DSlope.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(14, 79)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(62, 15)
        Me.Label76.TabIndex = 30
        Me.Label76.Text = "Grade (%):"
        '
        'txtPolyline2DtxtPolylineV
        '
        Me.txtPolyline2DtxtPolylineV.Location = New System.Drawing.Point(107, 17)
        Me.txtPolyline2DtxtPolylineV.Name = "txtPolyline2DtxtPolylineV"
        Me.txtPolyline2DtxtPolylineV.Size = New System.Drawing.Size(155, 23)
        Me.txtPolyline2DtxtPolylineV.TabIndex = 29
        Me.txtPolyline2DtxtPolylineV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(14, 20)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(52, 15)
        Me.Label54.TabIndex = 28
        Me.Label54.Text = "Polyline:"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(268, 49)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(61, 15)
        Me.Label57.TabIndex = 27
        Me.Label57.Text = "(Optional)"
        '
        'txtPolyline2DAddedLevel
        '
        Me.txtPolyline2DAddedLevel.Location = New System.Drawing.Point(107, 46)
        Me.txtPolyline2DAddedLevel.Name = "txtPolyline2DAddedLevel"
        Me.txtPolyline2DAddedLevel.Size = New System.Drawing.Size(155, 23)
        Me.txtPolyline2DAddedLevel.TabIndex = 15
        Me.txtPolyline2DAddedLevel.Text = "0"
        Me.txtPolyline2DAddedLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(14, 49)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(75, 15)
        Me.Label59.TabIndex = 14
        Me.Label59.Text = "Added Level:"
        '
        'pnlPolyline2DbtnSelectPolyV
        '
        Me.pnlPolyline2DbtnSelectPolyV.Image = My.Resources.Resources.PickFromDrawing
        Me.pnlPolyline2DbtnSelectPolyV.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlPolyline2DbtnSelectPolyV.Location = New System.Drawing.Point(384, 12)
        Me.pnlPolyline2DbtnSelectPolyV.Name = "pnlPolyline2DbtnSelectPolyV"
        Me.pnlPolyline2DbtnSelectPolyV.Size = New System.Drawing.Size(27, 30)
        Me.pnlPolyline2DbtnSelectPolyV.TabIndex = 9
        Me.pnlPolyline2DbtnSelectPolyV.UseVisualStyleBackColor = True
        '
        'pnlFromStringCL
        '
        Me.pnlFromStringCL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFromStringCL.Controls.Add(Me.Label79)
        Me.pnlFromStringCL.Controls.Add(Me.txtPnl7Slope1)
        Me.pnlFromStringCL.Controls.Add(Me.Label80)
        Me.pnlFromStringCL.Controls.Add(Me.Label45)
        Me.pnlFromStringCL.Controls.Add(Me.cboPnl7AddedLevel1)
        Me.pnlFromStringCL.Controls.Add(Me.Label19)
        Me.pnlFromStringCL.Controls.Add(Me.cboPnl7String1)
        Me.pnlFromStringCL.Controls.Add(Me.btnPnl7Pick1)
        Me.pnlFromStringCL.Controls.Add(Me.Label22)
        Me.pnlFromStringCL.Location = New System.Drawing.Point(13, 64)
        Me.pnlFromStringCL.Name = "pnlFromStringCL"
        Me.pnlFromStringCL.Size = New System.Drawing.Size(425, 165)
        Me.pnlFromStringCL.TabIndex = 18
        Me.pnlFromStringCL.Visible = False
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.Location = New System.Drawing.Point(268, 78)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(61, 15)
        Me.Label79.TabIndex = 30
        Me.Label79.Text = "(Optional)"
        '
        'txtPnl7Slope1
        '
        Me.txtPnl7Slope1.Location = New System.Drawing.Point(107, 75)
        Me.txtPnl7Slope1.Name = "txtPnl7Slope1"
        Me.txtPnl7Slope1.Size = New System.Drawing.Size(155, 23)
        Me.txtPnl7Slope1.TabIndex = 29
        Me.txtPnl7Slope1.Text = "0"
        Me.txtPnl7Slope1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(14, 78)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(62, 15)
        Me.Label80.TabIndex = 28
        Me.Label80.Text = "Grade (%):"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(268, 49)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(61, 15)
        Me.Label45.TabIndex = 27
        Me.Label45.Text = "(Optional)"
        '
        'cboPnl7AddedLevel1
        '
        Me.cboPnl7AddedLevel1.Location = New System.Drawing.Point(107, 46)
        Me.cboPnl7AddedLevel1.Name = "cboPnl7AddedLevel1"
        Me.cboPnl7AddedLevel1.Size = New System.Drawing.Size(155, 23)
        Me.cboPnl7AddedLevel1.TabIndex = 15
        Me.cboPnl7AddedLevel1.Text = "0"
        Me.cboPnl7AddedLevel1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(14, 49)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(75, 15)
        Me.Label19.TabIndex = 14
        Me.Label19.Text = "Added Level:"
        '
        'cboPnl7String1
        '
        Me.cboPnl7String1.FormattingEnabled = True
        Me.cboPnl7String1.Location = New System.Drawing.Point(107, 17)
        Me.cboPnl7String1.Name = "cboPnl7String1"
        Me.cboPnl7String1.Size = New System.Drawing.Size(271, 23)
        Me.cboPnl7String1.TabIndex = 10
        '
        'btnPnl7Pick1
        '
        Me.btnPnl7Pick1.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl7Pick1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl7Pick1.Location = New System.Drawing.Point(384, 12)
        Me.btnPnl7Pick1.Name = "btnPnl7Pick1"
        Me.btnPnl7Pick1.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl7Pick1.TabIndex = 9
        Me.btnPnl7Pick1.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(14, 20)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 15)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "String:"
        '
        'pnlElevationFromXSect
        '
        Me.pnlElevationFromXSect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlElevationFromXSect.Controls.Add(Me.Label71)
        Me.pnlElevationFromXSect.Controls.Add(Me.txtPnl9Slope1)
        Me.pnlElevationFromXSect.Controls.Add(Me.Label72)
        Me.pnlElevationFromXSect.Controls.Add(Me.Label47)
        Me.pnlElevationFromXSect.Controls.Add(Me.Label43)
        Me.pnlElevationFromXSect.Controls.Add(Me.cboPnl9AddedLevel1)
        Me.pnlElevationFromXSect.Controls.Add(Me.Label25)
        Me.pnlElevationFromXSect.Controls.Add(Me.cboPnl9String1)
        Me.pnlElevationFromXSect.Controls.Add(Me.btnPnl9Pick1)
        Me.pnlElevationFromXSect.Controls.Add(Me.Label26)
        Me.pnlElevationFromXSect.Location = New System.Drawing.Point(13, 64)
        Me.pnlElevationFromXSect.Name = "pnlElevationFromXSect"
        Me.pnlElevationFromXSect.Size = New System.Drawing.Size(425, 165)
        Me.pnlElevationFromXSect.TabIndex = 20
        Me.pnlElevationFromXSect.Visible = False
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(269, 78)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(61, 15)
        Me.Label71.TabIndex = 37
        Me.Label71.Text = "(Optional)"
        '
        'txtPnl9Slope1
        '
        Me.txtPnl9Slope1.Location = New System.Drawing.Point(106, 75)
        Me.txtPnl9Slope1.Name = "txtPnl9Slope1"
        Me.txtPnl9Slope1.Size = New System.Drawing.Size(155, 23)
        Me.txtPnl9Slope1.TabIndex = 36
        Me.txtPnl9Slope1.Text = "0"
        Me.txtPnl9Slope1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(14, 78)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(62, 15)
        Me.Label72.TabIndex = 35
        Me.Label72.Text = "Grade (%):"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(12, 139)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(340, 15)
        Me.Label47.TabIndex = 28
        Me.Label47.Text = "Note: Elevations are interpolated using the closest section found"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(268, 49)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(61, 15)
        Me.Label43.TabIndex = 27
        Me.Label43.Text = "(Optional)"
        '
        'cboPnl9AddedLevel1
        '
        Me.cboPnl9AddedLevel1.Location = New System.Drawing.Point(107, 46)
        Me.cboPnl9AddedLevel1.Name = "cboPnl9AddedLevel1"
        Me.cboPnl9AddedLevel1.Size = New System.Drawing.Size(155, 23)
        Me.cboPnl9AddedLevel1.TabIndex = 15
        Me.cboPnl9AddedLevel1.Text = "0"
        Me.cboPnl9AddedLevel1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(14, 49)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(75, 15)
        Me.Label25.TabIndex = 14
        Me.Label25.Text = "Added Level:"
        '
        'cboPnl9String1
        '
        Me.cboPnl9String1.FormattingEnabled = True
        Me.cboPnl9String1.Location = New System.Drawing.Point(107, 17)
        Me.cboPnl9String1.Name = "cboPnl9String1"
        Me.cboPnl9String1.Size = New System.Drawing.Size(271, 23)
        Me.cboPnl9String1.TabIndex = 10
        '
        'btnPnl9Pick1
        '
        Me.btnPnl9Pick1.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPnl9Pick1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPnl9Pick1.Location = New System.Drawing.Point(384, 12)
        Me.btnPnl9Pick1.Name = "btnPnl9Pick1"
        Me.btnPnl9Pick1.Size = New System.Drawing.Size(27, 30)
        Me.btnPnl9Pick1.TabIndex = 9
        Me.btnPnl9Pick1.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(14, 20)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(41, 15)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "String:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 31)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 15)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Type:"
        '
        'pnlCogoPointV
        '
        Me.pnlCogoPointV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlCogoPointV.Controls.Add(Me.Label69)
        Me.pnlCogoPointV.Controls.Add(Me.txtCogoPointSlope)
        Me.pnlCogoPointV.Controls.Add(Me.Label70)
        Me.pnlCogoPointV.Controls.Add(Me.lblCogoPointNumberV)
        Me.pnlCogoPointV.Controls.Add(Me.Label66)
        Me.pnlCogoPointV.Controls.Add(Me.txtCogoPointV)
        Me.pnlCogoPointV.Controls.Add(Me.Label63)
        Me.pnlCogoPointV.Controls.Add(Me.Label64)
        Me.pnlCogoPointV.Controls.Add(Me.txtCogoPointAddedLevel)
        Me.pnlCogoPointV.Controls.Add(Me.Label65)
        Me.pnlCogoPointV.Controls.Add(Me.btnSelCogoPointV)
        Me.pnlCogoPointV.Location = New System.Drawing.Point(13, 64)
        Me.pnlCogoPointV.Name = "pnlCogoPointV"
        Me.pnlCogoPointV.Size = New System.Drawing.Size(425, 165)
        Me.pnlCogoPointV.TabIndex = 23
        Me.pnlCogoPointV.Visible = False
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(268, 103)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(61, 15)
        Me.Label69.TabIndex = 34
        Me.Label69.Text = "(Optional)"
        '
        'txtCogoPointSlope
        '
        Me.txtCogoPointSlope.Location = New System.Drawing.Point(107, 100)
        Me.txtCogoPointSlope.Name = "txtCogoPointSlope"
        Me.txtCogoPointSlope.Size = New System.Drawing.Size(155, 23)
        Me.txtCogoPointSlope.TabIndex = 33
        Me.txtCogoPointSlope.Text = "0"
        Me.txtCogoPointSlope.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(14, 103)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(62, 15)
        Me.Label70.TabIndex = 32
        Me.Label70.Text = "Grade (%):"
        '
        'lblCogoPointNumberV
        '
        Me.lblCogoPointNumberV.AutoSize = True
        Me.lblCogoPointNumberV.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCogoPointNumberV.Location = New System.Drawing.Point(108, 45)
        Me.lblCogoPointNumberV.Name = "lblCogoPointNumberV"
        Me.lblCogoPointNumberV.Size = New System.Drawing.Size(12, 15)
        Me.lblCogoPointNumberV.TabIndex = 31
        Me.lblCogoPointNumberV.Text = "_"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(211, 74)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(0, 15)
        Me.Label66.TabIndex = 30
        '
        'txtCogoPointV
        '
        Me.txtCogoPointV.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCogoPointV.Location = New System.Drawing.Point(107, 17)
        Me.txtCogoPointV.Name = "txtCogoPointV"
        Me.txtCogoPointV.ReadOnly = True
        Me.txtCogoPointV.Size = New System.Drawing.Size(234, 23)
        Me.txtCogoPointV.TabIndex = 29
        Me.txtCogoPointV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(14, 20)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(70, 15)
        Me.Label63.TabIndex = 28
        Me.Label63.Text = "Cogo Point:"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(268, 74)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(61, 15)
        Me.Label64.TabIndex = 27
        Me.Label64.Text = "(Optional)"
        '
        'txtCogoPointAddedLevel
        '
        Me.txtCogoPointAddedLevel.Location = New System.Drawing.Point(107, 71)
        Me.txtCogoPointAddedLevel.Name = "txtCogoPointAddedLevel"
        Me.txtCogoPointAddedLevel.Size = New System.Drawing.Size(155, 23)
        Me.txtCogoPointAddedLevel.TabIndex = 15
        Me.txtCogoPointAddedLevel.Text = "0"
        Me.txtCogoPointAddedLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(14, 74)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(75, 15)
        Me.Label65.TabIndex = 14
        Me.Label65.Text = "Added Level:"
        '
        'btnSelCogoPointV
        '
        Me.btnSelCogoPointV.Image = My.Resources.Resources.PickFromDrawing
        Me.btnSelCogoPointV.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelCogoPointV.Location = New System.Drawing.Point(384, 12)
        Me.btnSelCogoPointV.Name = "btnSelCogoPointV"
        Me.btnSelCogoPointV.Size = New System.Drawing.Size(27, 30)
        Me.btnSelCogoPointV.TabIndex = 9
        Me.btnSelCogoPointV.UseVisualStyleBackColor = True
        '
        'pnlFromSurface
        '
        Me.pnlFromSurface.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFromSurface.Controls.Add(Me.Label46)
        Me.pnlFromSurface.Controls.Add(Me.cboPnl6AddedLevel1)
        Me.pnlFromSurface.Controls.Add(Me.Label17)
        Me.pnlFromSurface.Controls.Add(Me.cboPnl6Surface1)
        Me.pnlFromSurface.Controls.Add(Me.Label20)
        Me.pnlFromSurface.Location = New System.Drawing.Point(13, 64)
        Me.pnlFromSurface.Name = "pnlFromSurface"
        Me.pnlFromSurface.Size = New System.Drawing.Size(425, 165)
        Me.pnlFromSurface.TabIndex = 17
        Me.pnlFromSurface.Visible = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(268, 49)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(61, 15)
        Me.Label46.TabIndex = 27
        Me.Label46.Text = "(Optional)"
        '
        'cboPnl6AddedLevel1
        '
        Me.cboPnl6AddedLevel1.Location = New System.Drawing.Point(107, 46)
        Me.cboPnl6AddedLevel1.Name = "cboPnl6AddedLevel1"
        Me.cboPnl6AddedLevel1.Size = New System.Drawing.Size(155, 23)
        Me.cboPnl6AddedLevel1.TabIndex = 15
        Me.cboPnl6AddedLevel1.Text = "0"
        Me.cboPnl6AddedLevel1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(14, 49)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(75, 15)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "Added Level:"
        '
        'cboPnl6Surface1
        '
        Me.cboPnl6Surface1.FormattingEnabled = True
        Me.cboPnl6Surface1.Location = New System.Drawing.Point(107, 17)
        Me.cboPnl6Surface1.Name = "cboPnl6Surface1"
        Me.cboPnl6Surface1.Size = New System.Drawing.Size(271, 23)
        Me.cboPnl6Surface1.TabIndex = 10
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(14, 20)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(49, 15)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Surface:"
        '
        'pnlStaticElevation
        '
        Me.pnlStaticElevation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlStaticElevation.Controls.Add(Me.txtElevation)
        Me.pnlStaticElevation.Controls.Add(Me.Label18)
        Me.pnlStaticElevation.Location = New System.Drawing.Point(13, 64)
        Me.pnlStaticElevation.Name = "pnlStaticElevation"
        Me.pnlStaticElevation.Size = New System.Drawing.Size(425, 165)
        Me.pnlStaticElevation.TabIndex = 16
        '
        'txtElevation
        '
        Me.txtElevation.Location = New System.Drawing.Point(101, 15)
        Me.txtElevation.Name = "txtElevation"
        Me.txtElevation.Size = New System.Drawing.Size(155, 23)
        Me.txtElevation.TabIndex = 2
        Me.txtElevation.Text = "0"
        Me.txtElevation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(14, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(37, 15)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Level:"
        '
        'AJEBfrmPosition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(473, 623)
        Me.Controls.Add(Me.grpVertical)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.grpHorizontal)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmPosition"
        Me.Text = "Set Position"
        Me.grpHorizontal.ResumeLayout(False)
        Me.grpHorizontal.PerformLayout()
        Me.pnlSinglePoint.ResumeLayout(False)
        Me.pnlSinglePoint.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlCogoPointH.ResumeLayout(False)
        Me.pnlCogoPointH.PerformLayout()
        Me.pnlPolyline2D.ResumeLayout(False)
        Me.pnlPolyline2D.PerformLayout()
        Me.pnlPolyline3D.ResumeLayout(False)
        Me.pnlPolyline3D.PerformLayout()
        Me.pnlAlignmentOffset.ResumeLayout(False)
        Me.pnlAlignmentOffset.PerformLayout()
        Me.pnlTwoAlignments.ResumeLayout(False)
        Me.pnlTwoAlignments.PerformLayout()
        Me.pnlFromTwoStringCodes.ResumeLayout(False)
        Me.pnlFromTwoStringCodes.PerformLayout()
        Me.pnlFromStringCode.ResumeLayout(False)
        Me.pnlFromStringCode.PerformLayout()
        Me.grpVertical.ResumeLayout(False)
        Me.grpVertical.PerformLayout()
        Me.pnlElevationFromStringCode.ResumeLayout(False)
        Me.pnlElevationFromStringCode.PerformLayout()
        Me.pnlPolyline3DV.ResumeLayout(False)
        Me.pnlPolyline3DV.PerformLayout()
        Me.pnlPolyline2DV.ResumeLayout(False)
        Me.pnlPolyline2DV.PerformLayout()
        Me.pnlFromStringCL.ResumeLayout(False)
        Me.pnlFromStringCL.PerformLayout()
        Me.pnlElevationFromXSect.ResumeLayout(False)
        Me.pnlElevationFromXSect.PerformLayout()
        Me.pnlCogoPointV.ResumeLayout(False)
        Me.pnlCogoPointV.PerformLayout()
        Me.pnlFromSurface.ResumeLayout(False)
        Me.pnlFromSurface.PerformLayout()
        Me.pnlStaticElevation.ResumeLayout(False)
        Me.pnlStaticElevation.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
