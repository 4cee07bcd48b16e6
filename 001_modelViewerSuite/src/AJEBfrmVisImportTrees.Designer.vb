<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisImportTrees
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
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.grpAlignment = New System.Windows.Forms.GroupBox()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.btnPickPointA = New System.Windows.Forms.Button()
    Me.txtEnd = New System.Windows.Forms.TextBox()
    Me.Label12 = New System.Windows.Forms.Label()
    Me.txtStart = New System.Windows.Forms.TextBox()
    Me.Label13 = New System.Windows.Forms.Label()
    Me.txtInterval = New System.Windows.Forms.TextBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.txtOffset = New System.Windows.Forms.TextBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.cboAlignmentList = New System.Windows.Forms.ComboBox()
    Me.grpEnclosedArea = New System.Windows.Forms.GroupBox()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.txtTreeCount = New System.Windows.Forms.TextBox()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.rdoEnclosedArea = New System.Windows.Forms.RadioButton()
    Me.rdoAlongAlignment = New System.Windows.Forms.RadioButton()
    Me.grpSinglePoint = New System.Windows.Forms.GroupBox()
    Me.chkMovePoint = New System.Windows.Forms.CheckBox()
    Me.lblPointStatus = New System.Windows.Forms.Label()
    Me.rdoSinglePoint = New System.Windows.Forms.RadioButton()
    Me.GroupBox3 = New System.Windows.Forms.GroupBox()
    Me.GroupBox5 = New System.Windows.Forms.GroupBox()
    Me.chkRatio = New System.Windows.Forms.CheckBox()
    Me.txtVertOffset = New System.Windows.Forms.TextBox()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.chkHeightRandomise = New System.Windows.Forms.CheckBox()
    Me.chkWidthRandomise = New System.Windows.Forms.CheckBox()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.cboSurfaceList = New System.Windows.Forms.ComboBox()
    Me.txtHeight = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.txtWidth = New System.Windows.Forms.TextBox()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.GroupBox4 = New System.Windows.Forms.GroupBox()
    Me.rdoSpecifyImage = New System.Windows.Forms.RadioButton()
    Me.lblFolderLocation = New System.Windows.Forms.Label()
    Me.rdoRandomImage = New System.Windows.Forms.RadioButton()
    Me.btnBrowse = New System.Windows.Forms.Button()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.btnPreviousImage = New System.Windows.Forms.Button()
    Me.btnNextImage = New System.Windows.Forms.Button()
    Me.picTreePreview = New System.Windows.Forms.PictureBox()
    Me.btnClose = New System.Windows.Forms.Button()
    Me.btnImportTrees = New System.Windows.Forms.Button()
    Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
    Me.GroupBox1.SuspendLayout()
    Me.grpAlignment.SuspendLayout()
    Me.grpEnclosedArea.SuspendLayout()
    Me.grpSinglePoint.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.GroupBox5.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    CType(Me.picTreePreview, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.grpAlignment)
    Me.GroupBox1.Controls.Add(Me.grpEnclosedArea)
    Me.GroupBox1.Controls.Add(Me.rdoEnclosedArea)
    Me.GroupBox1.Controls.Add(Me.rdoAlongAlignment)
    Me.GroupBox1.Controls.Add(Me.grpSinglePoint)
    Me.GroupBox1.Controls.Add(Me.rdoSinglePoint)
    Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(649, 176)
    Me.GroupBox1.TabIndex = 0
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Import Method"
    '
    'grpAlignment
    '
    Me.grpAlignment.Controls.Add(Me.Button1)
    Me.grpAlignment.Controls.Add(Me.btnPickPointA)
    Me.grpAlignment.Controls.Add(Me.txtEnd)
    Me.grpAlignment.Controls.Add(Me.Label12)
    Me.grpAlignment.Controls.Add(Me.txtStart)
    Me.grpAlignment.Controls.Add(Me.Label13)
    Me.grpAlignment.Controls.Add(Me.txtInterval)
    Me.grpAlignment.Controls.Add(Me.Label4)
    Me.grpAlignment.Controls.Add(Me.txtOffset)
    Me.grpAlignment.Controls.Add(Me.Label3)
    Me.grpAlignment.Controls.Add(Me.Label6)
    Me.grpAlignment.Controls.Add(Me.cboAlignmentList)
    Me.grpAlignment.Location = New System.Drawing.Point(664, 149)
    Me.grpAlignment.Name = "grpAlignment"
    Me.grpAlignment.Size = New System.Drawing.Size(637, 111)
    Me.grpAlignment.TabIndex = 15
    Me.grpAlignment.TabStop = False
    Me.grpAlignment.Visible = False
    '
    'Button1
    '
    Me.Button1.Image = My.Resources.PickFromDrawing
    Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.Button1.Location = New System.Drawing.Point(427, 74)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(27, 23)
    Me.Button1.TabIndex = 38
    Me.Button1.UseVisualStyleBackColor = True
    '
    'btnPickPointA
    '
    Me.btnPickPointA.Image = My.Resources.PickFromDrawing
    Me.btnPickPointA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnPickPointA.Location = New System.Drawing.Point(427, 45)
    Me.btnPickPointA.Name = "btnPickPointA"
    Me.btnPickPointA.Size = New System.Drawing.Size(27, 23)
    Me.btnPickPointA.TabIndex = 37
    Me.btnPickPointA.UseVisualStyleBackColor = True
    '
    'txtEnd
    '
    Me.txtEnd.Location = New System.Drawing.Point(348, 74)
    Me.txtEnd.Name = "txtEnd"
    Me.txtEnd.Size = New System.Drawing.Size(73, 23)
    Me.txtEnd.TabIndex = 35
    Me.txtEnd.Text = "10000"
    Me.txtEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.Location = New System.Drawing.Point(223, 77)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(83, 15)
    Me.Label12.TabIndex = 36
    Me.Label12.Text = "End Chainage:"
    '
    'txtStart
    '
    Me.txtStart.Location = New System.Drawing.Point(348, 45)
    Me.txtStart.Name = "txtStart"
    Me.txtStart.Size = New System.Drawing.Size(73, 23)
    Me.txtStart.TabIndex = 33
    Me.txtStart.Text = "0"
    Me.txtStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label13
    '
    Me.Label13.AutoSize = True
    Me.Label13.Location = New System.Drawing.Point(223, 48)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(87, 15)
    Me.Label13.TabIndex = 34
    Me.Label13.Text = "Start Chainage:"
    '
    'txtInterval
    '
    Me.txtInterval.Location = New System.Drawing.Point(101, 74)
    Me.txtInterval.Name = "txtInterval"
    Me.txtInterval.Size = New System.Drawing.Size(98, 23)
    Me.txtInterval.TabIndex = 31
    Me.txtInterval.Text = "10"
    Me.txtInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(9, 77)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(49, 15)
    Me.Label4.TabIndex = 32
    Me.Label4.Text = "Interval:"
    '
    'txtOffset
    '
    Me.txtOffset.Location = New System.Drawing.Point(101, 45)
    Me.txtOffset.Name = "txtOffset"
    Me.txtOffset.Size = New System.Drawing.Size(98, 23)
    Me.txtOffset.TabIndex = 29
    Me.txtOffset.Text = "0"
    Me.txtOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(9, 48)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(42, 15)
    Me.Label3.TabIndex = 30
    Me.Label3.Text = "Offset:"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(9, 19)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(66, 15)
    Me.Label6.TabIndex = 28
    Me.Label6.Text = "Alignment:"
    '
    'cboAlignmentList
    '
    Me.cboAlignmentList.FormattingEnabled = True
    Me.cboAlignmentList.Location = New System.Drawing.Point(101, 16)
    Me.cboAlignmentList.Name = "cboAlignmentList"
    Me.cboAlignmentList.Size = New System.Drawing.Size(353, 23)
    Me.cboAlignmentList.TabIndex = 27
    '
    'grpEnclosedArea
    '
    Me.grpEnclosedArea.Controls.Add(Me.Label8)
    Me.grpEnclosedArea.Controls.Add(Me.txtTreeCount)
    Me.grpEnclosedArea.Controls.Add(Me.Label9)
    Me.grpEnclosedArea.Location = New System.Drawing.Point(664, 22)
    Me.grpEnclosedArea.Name = "grpEnclosedArea"
    Me.grpEnclosedArea.Size = New System.Drawing.Size(637, 111)
    Me.grpEnclosedArea.TabIndex = 16
    Me.grpEnclosedArea.TabStop = False
    Me.grpEnclosedArea.Visible = False
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label8.Location = New System.Drawing.Point(14, 19)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(202, 15)
    Me.Label8.TabIndex = 33
    Me.Label8.Text = "Select polygon after selecting 'Import'"
    '
    'txtTreeCount
    '
    Me.txtTreeCount.Location = New System.Drawing.Point(106, 45)
    Me.txtTreeCount.Name = "txtTreeCount"
    Me.txtTreeCount.Size = New System.Drawing.Size(98, 23)
    Me.txtTreeCount.TabIndex = 31
    Me.txtTreeCount.Text = "10"
    Me.txtTreeCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Location = New System.Drawing.Point(14, 48)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(88, 15)
    Me.Label9.TabIndex = 32
    Me.Label9.Text = "Cut-out Count:"
    '
    'rdoEnclosedArea
    '
    Me.rdoEnclosedArea.AutoSize = True
    Me.rdoEnclosedArea.Location = New System.Drawing.Point(262, 31)
    Me.rdoEnclosedArea.Name = "rdoEnclosedArea"
    Me.rdoEnclosedArea.Size = New System.Drawing.Size(99, 19)
    Me.rdoEnclosedArea.TabIndex = 3
    Me.rdoEnclosedArea.Text = "Enclosed Area"
    Me.rdoEnclosedArea.UseVisualStyleBackColor = True
    '
    'rdoAlongAlignment
    '
    Me.rdoAlongAlignment.AutoSize = True
    Me.rdoAlongAlignment.Location = New System.Drawing.Point(123, 31)
    Me.rdoAlongAlignment.Name = "rdoAlongAlignment"
    Me.rdoAlongAlignment.Size = New System.Drawing.Size(116, 19)
    Me.rdoAlongAlignment.TabIndex = 2
    Me.rdoAlongAlignment.Text = "Along Alignment"
    Me.rdoAlongAlignment.UseVisualStyleBackColor = True
    '
    'grpSinglePoint
    '
    Me.grpSinglePoint.Controls.Add(Me.chkMovePoint)
    Me.grpSinglePoint.Controls.Add(Me.lblPointStatus)
    Me.grpSinglePoint.Location = New System.Drawing.Point(6, 56)
    Me.grpSinglePoint.Name = "grpSinglePoint"
    Me.grpSinglePoint.Size = New System.Drawing.Size(637, 111)
    Me.grpSinglePoint.TabIndex = 1
    Me.grpSinglePoint.TabStop = False
    '
    'chkMovePoint
    '
    Me.chkMovePoint.AutoSize = True
    Me.chkMovePoint.Location = New System.Drawing.Point(14, 22)
    Me.chkMovePoint.Name = "chkMovePoint"
    Me.chkMovePoint.Size = New System.Drawing.Size(196, 19)
    Me.chkMovePoint.TabIndex = 28
    Me.chkMovePoint.Text = "Specify new location for cut-out"
    Me.chkMovePoint.UseVisualStyleBackColor = True
    Me.chkMovePoint.Visible = False
    '
    'lblPointStatus
    '
    Me.lblPointStatus.AutoSize = True
    Me.lblPointStatus.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblPointStatus.Location = New System.Drawing.Point(6, 19)
    Me.lblPointStatus.Name = "lblPointStatus"
    Me.lblPointStatus.Size = New System.Drawing.Size(249, 15)
    Me.lblPointStatus.TabIndex = 27
    Me.lblPointStatus.Text = "Specify cut-out location after selecting 'Import'"
    '
    'rdoSinglePoint
    '
    Me.rdoSinglePoint.AutoSize = True
    Me.rdoSinglePoint.Checked = True
    Me.rdoSinglePoint.Location = New System.Drawing.Point(20, 31)
    Me.rdoSinglePoint.Name = "rdoSinglePoint"
    Me.rdoSinglePoint.Size = New System.Drawing.Size(88, 19)
    Me.rdoSinglePoint.TabIndex = 0
    Me.rdoSinglePoint.TabStop = True
    Me.rdoSinglePoint.Text = "Single Point"
    Me.rdoSinglePoint.UseVisualStyleBackColor = True
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.GroupBox5)
    Me.GroupBox3.Controls.Add(Me.GroupBox4)
    Me.GroupBox3.Controls.Add(Me.btnPreviousImage)
    Me.GroupBox3.Controls.Add(Me.btnNextImage)
    Me.GroupBox3.Controls.Add(Me.picTreePreview)
    Me.GroupBox3.Location = New System.Drawing.Point(12, 194)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(649, 293)
    Me.GroupBox3.TabIndex = 1
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Cut-out Selection"
    '
    'GroupBox5
    '
    Me.GroupBox5.Controls.Add(Me.chkRatio)
    Me.GroupBox5.Controls.Add(Me.txtVertOffset)
    Me.GroupBox5.Controls.Add(Me.Label10)
    Me.GroupBox5.Controls.Add(Me.chkHeightRandomise)
    Me.GroupBox5.Controls.Add(Me.chkWidthRandomise)
    Me.GroupBox5.Controls.Add(Me.Label7)
    Me.GroupBox5.Controls.Add(Me.cboSurfaceList)
    Me.GroupBox5.Controls.Add(Me.txtHeight)
    Me.GroupBox5.Controls.Add(Me.Label2)
    Me.GroupBox5.Controls.Add(Me.txtWidth)
    Me.GroupBox5.Controls.Add(Me.Label5)
    Me.GroupBox5.Location = New System.Drawing.Point(225, 137)
    Me.GroupBox5.Name = "GroupBox5"
    Me.GroupBox5.Size = New System.Drawing.Size(415, 145)
    Me.GroupBox5.TabIndex = 20
    Me.GroupBox5.TabStop = False
    '
    'chkRatio
    '
    Me.chkRatio.AutoSize = True
    Me.chkRatio.Checked = True
    Me.chkRatio.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkRatio.Location = New System.Drawing.Point(301, 37)
    Me.chkRatio.Name = "chkRatio"
    Me.chkRatio.Size = New System.Drawing.Size(103, 19)
    Me.chkRatio.TabIndex = 29
    Me.chkRatio.Text = "Maintain Ratio"
    Me.chkRatio.UseVisualStyleBackColor = True
    '
    'txtVertOffset
    '
    Me.txtVertOffset.Location = New System.Drawing.Point(84, 111)
    Me.txtVertOffset.Name = "txtVertOffset"
    Me.txtVertOffset.Size = New System.Drawing.Size(98, 23)
    Me.txtVertOffset.TabIndex = 27
    Me.txtVertOffset.Text = "0"
    Me.txtVertOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Location = New System.Drawing.Point(17, 114)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(42, 15)
    Me.Label10.TabIndex = 28
    Me.Label10.Text = "Offset:"
    '
    'chkHeightRandomise
    '
    Me.chkHeightRandomise.AutoSize = True
    Me.chkHeightRandomise.Location = New System.Drawing.Point(200, 53)
    Me.chkHeightRandomise.Name = "chkHeightRandomise"
    Me.chkHeightRandomise.Size = New System.Drawing.Size(85, 19)
    Me.chkHeightRandomise.TabIndex = 26
    Me.chkHeightRandomise.Text = "Randomise"
    Me.chkHeightRandomise.UseVisualStyleBackColor = True
    '
    'chkWidthRandomise
    '
    Me.chkWidthRandomise.AutoSize = True
    Me.chkWidthRandomise.Location = New System.Drawing.Point(200, 24)
    Me.chkWidthRandomise.Name = "chkWidthRandomise"
    Me.chkWidthRandomise.Size = New System.Drawing.Size(85, 19)
    Me.chkWidthRandomise.TabIndex = 25
    Me.chkWidthRandomise.Text = "Randomise"
    Me.chkWidthRandomise.UseVisualStyleBackColor = True
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(17, 85)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(49, 15)
    Me.Label7.TabIndex = 24
    Me.Label7.Text = "Surface:"
    '
    'cboSurfaceList
    '
    Me.cboSurfaceList.FormattingEnabled = True
    Me.cboSurfaceList.Location = New System.Drawing.Point(84, 82)
    Me.cboSurfaceList.Name = "cboSurfaceList"
    Me.cboSurfaceList.Size = New System.Drawing.Size(292, 23)
    Me.cboSurfaceList.TabIndex = 23
    '
    'txtHeight
    '
    Me.txtHeight.Location = New System.Drawing.Point(84, 51)
    Me.txtHeight.Name = "txtHeight"
    Me.txtHeight.Size = New System.Drawing.Size(98, 23)
    Me.txtHeight.TabIndex = 21
    Me.txtHeight.Text = "5"
    Me.txtHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(17, 54)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(46, 15)
    Me.Label2.TabIndex = 22
    Me.Label2.Text = "Height:"
    '
    'txtWidth
    '
    Me.txtWidth.Location = New System.Drawing.Point(84, 22)
    Me.txtWidth.Name = "txtWidth"
    Me.txtWidth.Size = New System.Drawing.Size(98, 23)
    Me.txtWidth.TabIndex = 19
    Me.txtWidth.Text = "3"
    Me.txtWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(17, 25)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(42, 15)
    Me.Label5.TabIndex = 20
    Me.Label5.Text = "Width:"
    '
    'GroupBox4
    '
    Me.GroupBox4.Controls.Add(Me.rdoSpecifyImage)
    Me.GroupBox4.Controls.Add(Me.lblFolderLocation)
    Me.GroupBox4.Controls.Add(Me.rdoRandomImage)
    Me.GroupBox4.Controls.Add(Me.btnBrowse)
    Me.GroupBox4.Controls.Add(Me.Label1)
    Me.GroupBox4.Location = New System.Drawing.Point(225, 14)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New System.Drawing.Size(415, 122)
    Me.GroupBox4.TabIndex = 19
    Me.GroupBox4.TabStop = False
    '
    'rdoSpecifyImage
    '
    Me.rdoSpecifyImage.AutoSize = True
    Me.rdoSpecifyImage.Checked = True
    Me.rdoSpecifyImage.Location = New System.Drawing.Point(14, 66)
    Me.rdoSpecifyImage.Name = "rdoSpecifyImage"
    Me.rdoSpecifyImage.Size = New System.Drawing.Size(138, 19)
    Me.rdoSpecifyImage.TabIndex = 19
    Me.rdoSpecifyImage.TabStop = True
    Me.rdoSpecifyImage.Text = "Use Current Selection"
    Me.rdoSpecifyImage.UseVisualStyleBackColor = True
    '
    'lblFolderLocation
    '
    Me.lblFolderLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblFolderLocation.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblFolderLocation.Location = New System.Drawing.Point(60, 19)
    Me.lblFolderLocation.Name = "lblFolderLocation"
    Me.lblFolderLocation.Padding = New System.Windows.Forms.Padding(1)
    Me.lblFolderLocation.Size = New System.Drawing.Size(316, 30)
    Me.lblFolderLocation.TabIndex = 14
    Me.lblFolderLocation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'rdoRandomImage
    '
    Me.rdoRandomImage.AutoSize = True
    Me.rdoRandomImage.Location = New System.Drawing.Point(14, 91)
    Me.rdoRandomImage.Name = "rdoRandomImage"
    Me.rdoRandomImage.Size = New System.Drawing.Size(135, 19)
    Me.rdoRandomImage.TabIndex = 18
    Me.rdoRandomImage.Text = "Randomise Selection"
    Me.rdoRandomImage.UseVisualStyleBackColor = True
    '
    'btnBrowse
    '
    Me.btnBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnBrowse.Location = New System.Drawing.Point(382, 19)
    Me.btnBrowse.Name = "btnBrowse"
    Me.btnBrowse.Size = New System.Drawing.Size(27, 30)
    Me.btnBrowse.TabIndex = 12
    Me.btnBrowse.Text = "..."
    Me.btnBrowse.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(11, 27)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(61, 22)
    Me.Label1.TabIndex = 13
    Me.Label1.Text = "Folder:"
    '
    'btnPreviousImage
    '
    Me.btnPreviousImage.Image = My.Resources.gen_Previous
    Me.btnPreviousImage.Location = New System.Drawing.Point(6, 255)
    Me.btnPreviousImage.Name = "btnPreviousImage"
    Me.btnPreviousImage.Size = New System.Drawing.Size(60, 30)
    Me.btnPreviousImage.TabIndex = 17
    Me.btnPreviousImage.UseVisualStyleBackColor = True
    '
    'btnNextImage
    '
    Me.btnNextImage.Image = My.Resources.gen_Next
    Me.btnNextImage.Location = New System.Drawing.Point(157, 255)
    Me.btnNextImage.Name = "btnNextImage"
    Me.btnNextImage.Size = New System.Drawing.Size(60, 30)
    Me.btnNextImage.TabIndex = 16
    Me.btnNextImage.UseVisualStyleBackColor = True
    '
    'picTreePreview
    '
    Me.picTreePreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.picTreePreview.Location = New System.Drawing.Point(6, 22)
    Me.picTreePreview.Name = "picTreePreview"
    Me.picTreePreview.Size = New System.Drawing.Size(211, 228)
    Me.picTreePreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.picTreePreview.TabIndex = 15
    Me.picTreePreview.TabStop = False
    '
    'btnClose
    '
    Me.btnClose.Location = New System.Drawing.Point(511, 493)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(150, 35)
    Me.btnClose.TabIndex = 14
    Me.btnClose.Text = "Close"
    Me.btnClose.UseVisualStyleBackColor = True
    '
    'btnImportTrees
    '
    Me.btnImportTrees.Image = My.Resources.Add_16x16
    Me.btnImportTrees.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnImportTrees.Location = New System.Drawing.Point(12, 493)
    Me.btnImportTrees.Name = "btnImportTrees"
    Me.btnImportTrees.Size = New System.Drawing.Size(189, 35)
    Me.btnImportTrees.TabIndex = 13
    Me.btnImportTrees.Text = "Import"
    Me.btnImportTrees.UseVisualStyleBackColor = True
    '
    'ImageList1
    '
    Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
    Me.ImageList1.ImageSize = New System.Drawing.Size(250, 250)
    Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
    '
    'AJEBfrmVisImportTrees
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.ClientSize = New System.Drawing.Size(667, 534)
    Me.Controls.Add(Me.btnClose)
    Me.Controls.Add(Me.btnImportTrees)
    Me.Controls.Add(Me.GroupBox3)
    Me.Controls.Add(Me.GroupBox1)
    Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.HelpButton = True
    Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "AJEBfrmVisImportTrees"
    Me.Text = "Cut-out Import"
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.grpAlignment.ResumeLayout(False)
    Me.grpAlignment.PerformLayout()
    Me.grpEnclosedArea.ResumeLayout(False)
    Me.grpEnclosedArea.PerformLayout()
    Me.grpSinglePoint.ResumeLayout(False)
    Me.grpSinglePoint.PerformLayout()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox5.PerformLayout()
    Me.GroupBox4.ResumeLayout(False)
    Me.GroupBox4.PerformLayout()
    CType(Me.picTreePreview, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
  Friend WithEvents rdoEnclosedArea As Windows.Forms.RadioButton
  Friend WithEvents rdoAlongAlignment As Windows.Forms.RadioButton
  Friend WithEvents grpSinglePoint As Windows.Forms.GroupBox
  Friend WithEvents rdoSinglePoint As Windows.Forms.RadioButton
  Friend WithEvents GroupBox3 As Windows.Forms.GroupBox
  Friend WithEvents btnNextImage As Windows.Forms.Button
  Friend WithEvents picTreePreview As Windows.Forms.PictureBox
  Friend WithEvents lblFolderLocation As Windows.Forms.Label
  Friend WithEvents Label1 As Windows.Forms.Label
  Friend WithEvents btnBrowse As Windows.Forms.Button
  Friend WithEvents GroupBox5 As Windows.Forms.GroupBox
  Friend WithEvents GroupBox4 As Windows.Forms.GroupBox
  Friend WithEvents rdoSpecifyImage As Windows.Forms.RadioButton
  Friend WithEvents rdoRandomImage As Windows.Forms.RadioButton
  Friend WithEvents btnPreviousImage As Windows.Forms.Button
  Friend WithEvents txtHeight As Windows.Forms.TextBox
  Friend WithEvents Label2 As Windows.Forms.Label
  Friend WithEvents txtWidth As Windows.Forms.TextBox
  Friend WithEvents Label5 As Windows.Forms.Label
  Friend WithEvents chkHeightRandomise As Windows.Forms.CheckBox
  Friend WithEvents chkWidthRandomise As Windows.Forms.CheckBox
  Friend WithEvents Label7 As Windows.Forms.Label
  Friend WithEvents cboSurfaceList As Windows.Forms.ComboBox
  Friend WithEvents btnClose As Windows.Forms.Button
  Friend WithEvents btnImportTrees As Windows.Forms.Button
  Friend WithEvents ImageList1 As Windows.Forms.ImageList
  Friend WithEvents grpAlignment As Windows.Forms.GroupBox
  Friend WithEvents grpEnclosedArea As Windows.Forms.GroupBox
  Friend WithEvents lblPointStatus As Windows.Forms.Label
  Friend WithEvents Button1 As Windows.Forms.Button
  Friend WithEvents btnPickPointA As Windows.Forms.Button
  Friend WithEvents txtEnd As Windows.Forms.TextBox
  Friend WithEvents Label12 As Windows.Forms.Label
  Friend WithEvents txtStart As Windows.Forms.TextBox
  Friend WithEvents Label13 As Windows.Forms.Label
  Friend WithEvents txtInterval As Windows.Forms.TextBox
  Friend WithEvents Label4 As Windows.Forms.Label
  Friend WithEvents txtOffset As Windows.Forms.TextBox
  Friend WithEvents Label3 As Windows.Forms.Label
  Friend WithEvents Label6 As Windows.Forms.Label
  Friend WithEvents cboAlignmentList As Windows.Forms.ComboBox
  Friend WithEvents txtTreeCount As Windows.Forms.TextBox
  Friend WithEvents Label9 As Windows.Forms.Label
  Friend WithEvents Label8 As Windows.Forms.Label
  Friend WithEvents txtVertOffset As Windows.Forms.TextBox
  Friend WithEvents Label10 As Windows.Forms.Label
  Friend WithEvents chkRatio As Windows.Forms.CheckBox
  Friend WithEvents chkMovePoint As Windows.Forms.CheckBox
End Class
