<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmTableStyleEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmTableStyleEditor))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkShowAllCodesInCodeSet = New System.Windows.Forms.CheckBox()
        Me.chkAlltextUppercase = New System.Windows.Forms.CheckBox()
        Me.chkShowOnlySurveyLines = New System.Windows.Forms.CheckBox()
        Me.txtSymbolScale = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtScale = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.dgvCols = New System.Windows.Forms.DataGridView()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtHeightStyleTextHeight = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtHeightStyleHeadingMargin = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboHeightStyleHeadingAlignment = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboHeightStyleLineworkLayer = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboHeightStyleTextLayer = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboHeightStyleTextStyle = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtHeightStyleCellHeight = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtColStyleHeadingLineStyleScale = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtColStyleHeadingLineStyleMargin = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtColStyleTextHeight = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtColStyleCellWidth = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtColStyleHeadingMargin = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboColStyleHadingAlignment = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboColStyleLineworkLayer = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cboColStyleTextLayer = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboColStyleTextStyle = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtColStyleCellHeight = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboTableStyles = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvCols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDelete)
        Me.GroupBox1.Controls.Add(Me.btnAddNew)
        Me.GroupBox1.Controls.Add(Me.TabControl1)
        Me.GroupBox1.Controls.Add(Me.cboTableStyles)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(607, 450)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDelete.Location = New System.Drawing.Point(568, 21)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(25, 23)
        Me.btnDelete.TabIndex = 18
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAddNew
        '
        Me.btnAddNew.Image = My.Resources.Resources.Add_16x16
        Me.btnAddNew.Location = New System.Drawing.Point(545, 21)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(25, 23)
        Me.btnAddNew.TabIndex = 17
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Enabled = False
        Me.TabControl1.Location = New System.Drawing.Point(11, 57)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(586, 379)
        Me.TabControl1.TabIndex = 4
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(578, 351)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Details"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkShowAllCodesInCodeSet)
        Me.GroupBox2.Controls.Add(Me.chkAlltextUppercase)
        Me.GroupBox2.Controls.Add(Me.chkShowOnlySurveyLines)
        Me.GroupBox2.Controls.Add(Me.txtSymbolScale)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtScale)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(13, 9)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(490, 168)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'chkShowAllCodesInCodeSet
        '
        Me.chkShowAllCodesInCodeSet.AutoSize = True
        Me.chkShowAllCodesInCodeSet.Location = New System.Drawing.Point(107, 130)
        Me.chkShowAllCodesInCodeSet.Name = "chkShowAllCodesInCodeSet"
        Me.chkShowAllCodesInCodeSet.Size = New System.Drawing.Size(164, 19)
        Me.chkShowAllCodesInCodeSet.TabIndex = 6
        Me.chkShowAllCodesInCodeSet.Text = "Show all codes in code set"
        Me.chkShowAllCodesInCodeSet.UseVisualStyleBackColor = True
        '
        'chkAlltextUppercase
        '
        Me.chkAlltextUppercase.AutoSize = True
        Me.chkAlltextUppercase.Location = New System.Drawing.Point(107, 105)
        Me.chkAlltextUppercase.Name = "chkAlltextUppercase"
        Me.chkAlltextUppercase.Size = New System.Drawing.Size(120, 19)
        Me.chkAlltextUppercase.TabIndex = 5
        Me.chkAlltextUppercase.Text = "All text uppercase"
        Me.chkAlltextUppercase.UseVisualStyleBackColor = True
        '
        'chkShowOnlySurveyLines
        '
        Me.chkShowOnlySurveyLines.AutoSize = True
        Me.chkShowOnlySurveyLines.Location = New System.Drawing.Point(107, 80)
        Me.chkShowOnlySurveyLines.Name = "chkShowOnlySurveyLines"
        Me.chkShowOnlySurveyLines.Size = New System.Drawing.Size(145, 19)
        Me.chkShowOnlySurveyLines.TabIndex = 4
        Me.chkShowOnlySurveyLines.Text = "Show only survey strings"
        Me.chkShowOnlySurveyLines.UseVisualStyleBackColor = True
        '
        'txtSymbolScale
        '
        Me.txtSymbolScale.Location = New System.Drawing.Point(107, 49)
        Me.txtSymbolScale.Name = "txtSymbolScale"
        Me.txtSymbolScale.Size = New System.Drawing.Size(76, 23)
        Me.txtSymbolScale.TabIndex = 3
        Me.txtSymbolScale.Text = "4"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Symbol Scale:"
        '
        'txtScale
        '
        Me.txtScale.Location = New System.Drawing.Point(107, 20)
        Me.txtScale.Name = "txtScale"
        Me.txtScale.Size = New System.Drawing.Size(76, 23)
        Me.txtScale.TabIndex = 1
        Me.txtScale.Text = "1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Scale:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(578, 351)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Columns"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnDown)
        Me.GroupBox3.Controls.Add(Me.btnAdd)
        Me.GroupBox3.Controls.Add(Me.dgvCols)
        Me.GroupBox3.Controls.Add(Me.btnUp)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 9)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(550, 253)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'btnDown
        '
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.Location = New System.Drawing.Point(503, 212)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(40, 35)
        Me.btnDown.TabIndex = 30
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Image = My.Resources.Resources.Add_16x16
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.Location = New System.Drawing.Point(19, 213)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(125, 31)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Add Column"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'dgvCols
        '
        Me.dgvCols.AllowUserToAddRows = False
        Me.dgvCols.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCols.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.dgvCols.Location = New System.Drawing.Point(19, 22)
        Me.dgvCols.Name = "dgvCols"
        Me.dgvCols.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCols.Size = New System.Drawing.Size(523, 185)
        Me.dgvCols.TabIndex = 0
        '
        'btnUp
        '
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.Location = New System.Drawing.Point(458, 212)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(40, 35)
        Me.btnUp.TabIndex = 29
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(578, 351)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Heading Style"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtHeightStyleTextHeight)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.txtHeightStyleHeadingMargin)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.cboHeightStyleHeadingAlignment)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.cboHeightStyleLineworkLayer)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.cboHeightStyleTextLayer)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.cboHeightStyleTextStyle)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.txtHeightStyleCellHeight)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Location = New System.Drawing.Point(13, 7)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(490, 253)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        '
        'txtHeightStyleTextHeight
        '
        Me.txtHeightStyleTextHeight.Location = New System.Drawing.Point(140, 105)
        Me.txtHeightStyleTextHeight.Name = "txtHeightStyleTextHeight"
        Me.txtHeightStyleTextHeight.Size = New System.Drawing.Size(76, 23)
        Me.txtHeightStyleTextHeight.TabIndex = 14
        Me.txtHeightStyleTextHeight.Text = "7"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(16, 108)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(70, 15)
        Me.Label17.TabIndex = 13
        Me.Label17.Text = "Text Height:"
        '
        'txtHeightStyleHeadingMargin
        '
        Me.txtHeightStyleHeadingMargin.Location = New System.Drawing.Point(140, 192)
        Me.txtHeightStyleHeadingMargin.Name = "txtHeightStyleHeadingMargin"
        Me.txtHeightStyleHeadingMargin.Size = New System.Drawing.Size(76, 23)
        Me.txtHeightStyleHeadingMargin.TabIndex = 12
        Me.txtHeightStyleHeadingMargin.Text = ".1"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 195)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 15)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Heading Margin:"
        '
        'cboHeightStyleHeadingAlignment
        '
        Me.cboHeightStyleHeadingAlignment.FormattingEnabled = True
        Me.cboHeightStyleHeadingAlignment.Location = New System.Drawing.Point(140, 163)
        Me.cboHeightStyleHeadingAlignment.Name = "cboHeightStyleHeadingAlignment"
        Me.cboHeightStyleHeadingAlignment.Size = New System.Drawing.Size(231, 23)
        Me.cboHeightStyleHeadingAlignment.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 166)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(114, 15)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Heading Alignment:"
        '
        'cboHeightStyleLineworkLayer
        '
        Me.cboHeightStyleLineworkLayer.FormattingEnabled = True
        Me.cboHeightStyleLineworkLayer.Location = New System.Drawing.Point(140, 134)
        Me.cboHeightStyleLineworkLayer.Name = "cboHeightStyleLineworkLayer"
        Me.cboHeightStyleLineworkLayer.Size = New System.Drawing.Size(231, 23)
        Me.cboHeightStyleLineworkLayer.TabIndex = 8
        Me.cboHeightStyleLineworkLayer.Text = "0"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 137)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 15)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Linework Layer:"
        '
        'cboHeightStyleTextLayer
        '
        Me.cboHeightStyleTextLayer.FormattingEnabled = True
        Me.cboHeightStyleTextLayer.Location = New System.Drawing.Point(140, 76)
        Me.cboHeightStyleTextLayer.Name = "cboHeightStyleTextLayer"
        Me.cboHeightStyleTextLayer.Size = New System.Drawing.Size(231, 23)
        Me.cboHeightStyleTextLayer.TabIndex = 6
        Me.cboHeightStyleTextLayer.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 79)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 15)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Text Layer:"
        '
        'cboHeightStyleTextStyle
        '
        Me.cboHeightStyleTextStyle.FormattingEnabled = True
        Me.cboHeightStyleTextStyle.Location = New System.Drawing.Point(140, 47)
        Me.cboHeightStyleTextStyle.Name = "cboHeightStyleTextStyle"
        Me.cboHeightStyleTextStyle.Size = New System.Drawing.Size(231, 23)
        Me.cboHeightStyleTextStyle.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 15)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Text Style:"
        '
        'txtHeightStyleCellHeight
        '
        Me.txtHeightStyleCellHeight.Location = New System.Drawing.Point(140, 18)
        Me.txtHeightStyleCellHeight.Name = "txtHeightStyleCellHeight"
        Me.txtHeightStyleCellHeight.Size = New System.Drawing.Size(76, 23)
        Me.txtHeightStyleCellHeight.TabIndex = 2
        Me.txtHeightStyleCellHeight.Text = "50"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Cell Height:"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox5)
        Me.TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(578, 351)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Column Style"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtColStyleHeadingLineStyleScale)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.txtColStyleHeadingLineStyleMargin)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.txtColStyleTextHeight)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.txtColStyleCellWidth)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.txtColStyleHeadingMargin)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.cboColStyleHadingAlignment)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.cboColStyleLineworkLayer)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.cboColStyleTextLayer)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.cboColStyleTextStyle)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.txtColStyleCellHeight)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Location = New System.Drawing.Point(13, 7)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(490, 317)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        '
        'txtColStyleHeadingLineStyleScale
        '
        Me.txtColStyleHeadingLineStyleScale.Location = New System.Drawing.Point(140, 277)
        Me.txtColStyleHeadingLineStyleScale.Name = "txtColStyleHeadingLineStyleScale"
        Me.txtColStyleHeadingLineStyleScale.Size = New System.Drawing.Size(76, 23)
        Me.txtColStyleHeadingLineStyleScale.TabIndex = 32
        Me.txtColStyleHeadingLineStyleScale.Text = "1"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(16, 280)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(90, 15)
        Me.Label20.TabIndex = 31
        Me.Label20.Text = "Line Style Scale:"
        '
        'txtColStyleHeadingLineStyleMargin
        '
        Me.txtColStyleHeadingLineStyleMargin.Location = New System.Drawing.Point(140, 248)
        Me.txtColStyleHeadingLineStyleMargin.Name = "txtColStyleHeadingLineStyleMargin"
        Me.txtColStyleHeadingLineStyleMargin.Size = New System.Drawing.Size(76, 23)
        Me.txtColStyleHeadingLineStyleMargin.TabIndex = 30
        Me.txtColStyleHeadingLineStyleMargin.Text = ".95"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(16, 251)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(101, 15)
        Me.Label19.TabIndex = 29
        Me.Label19.Text = "Line Style Margin:"
        '
        'txtColStyleTextHeight
        '
        Me.txtColStyleTextHeight.Location = New System.Drawing.Point(140, 134)
        Me.txtColStyleTextHeight.Name = "txtColStyleTextHeight"
        Me.txtColStyleTextHeight.Size = New System.Drawing.Size(76, 23)
        Me.txtColStyleTextHeight.TabIndex = 28
        Me.txtColStyleTextHeight.Text = "5"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(16, 137)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(70, 15)
        Me.Label18.TabIndex = 27
        Me.Label18.Text = "Text Height:"
        '
        'txtColStyleCellWidth
        '
        Me.txtColStyleCellWidth.Location = New System.Drawing.Point(140, 47)
        Me.txtColStyleCellWidth.Name = "txtColStyleCellWidth"
        Me.txtColStyleCellWidth.Size = New System.Drawing.Size(76, 23)
        Me.txtColStyleCellWidth.TabIndex = 26
        Me.txtColStyleCellWidth.Text = "25"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(16, 50)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 15)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Cell Width:"
        '
        'txtColStyleHeadingMargin
        '
        Me.txtColStyleHeadingMargin.Location = New System.Drawing.Point(140, 221)
        Me.txtColStyleHeadingMargin.Name = "txtColStyleHeadingMargin"
        Me.txtColStyleHeadingMargin.Size = New System.Drawing.Size(76, 23)
        Me.txtColStyleHeadingMargin.TabIndex = 24
        Me.txtColStyleHeadingMargin.Text = ".1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 224)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(96, 15)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Heading Margin:"
        '
        'cboColStyleHadingAlignment
        '
        Me.cboColStyleHadingAlignment.FormattingEnabled = True
        Me.cboColStyleHadingAlignment.Location = New System.Drawing.Point(140, 192)
        Me.cboColStyleHadingAlignment.Name = "cboColStyleHadingAlignment"
        Me.cboColStyleHadingAlignment.Size = New System.Drawing.Size(231, 23)
        Me.cboColStyleHadingAlignment.TabIndex = 22
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 195)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(114, 15)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Heading Alignment:"
        '
        'cboColStyleLineworkLayer
        '
        Me.cboColStyleLineworkLayer.FormattingEnabled = True
        Me.cboColStyleLineworkLayer.Location = New System.Drawing.Point(140, 163)
        Me.cboColStyleLineworkLayer.Name = "cboColStyleLineworkLayer"
        Me.cboColStyleLineworkLayer.Size = New System.Drawing.Size(231, 23)
        Me.cboColStyleLineworkLayer.TabIndex = 20
        Me.cboColStyleLineworkLayer.Text = "0"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(16, 166)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(89, 15)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "Linework Layer:"
        '
        'cboColStyleTextLayer
        '
        Me.cboColStyleTextLayer.FormattingEnabled = True
        Me.cboColStyleTextLayer.Location = New System.Drawing.Point(140, 105)
        Me.cboColStyleTextLayer.Name = "cboColStyleTextLayer"
        Me.cboColStyleTextLayer.Size = New System.Drawing.Size(231, 23)
        Me.cboColStyleTextLayer.TabIndex = 18
        Me.cboColStyleTextLayer.Text = "0"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(16, 108)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(62, 15)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Text Layer:"
        '
        'cboColStyleTextStyle
        '
        Me.cboColStyleTextStyle.FormattingEnabled = True
        Me.cboColStyleTextStyle.Location = New System.Drawing.Point(140, 76)
        Me.cboColStyleTextStyle.Name = "cboColStyleTextStyle"
        Me.cboColStyleTextStyle.Size = New System.Drawing.Size(231, 23)
        Me.cboColStyleTextStyle.TabIndex = 16
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 79)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 15)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Text Style:"
        '
        'txtColStyleCellHeight
        '
        Me.txtColStyleCellHeight.Location = New System.Drawing.Point(140, 18)
        Me.txtColStyleCellHeight.Name = "txtColStyleCellHeight"
        Me.txtColStyleCellHeight.Size = New System.Drawing.Size(76, 23)
        Me.txtColStyleCellHeight.TabIndex = 14
        Me.txtColStyleCellHeight.Text = "100"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(16, 21)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(69, 15)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "Cell Height:"
        '
        'cboTableStyles
        '
        Me.cboTableStyles.FormattingEnabled = True
        Me.cboTableStyles.Location = New System.Drawing.Point(68, 21)
        Me.cboTableStyles.Name = "cboTableStyles"
        Me.cboTableStyles.Size = New System.Drawing.Size(471, 23)
        Me.cboTableStyles.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Styles:"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(495, 465)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(125, 35)
        Me.btnClose.TabIndex = 19
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Image = My.Resources.Resources.Save_a_Style
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(12, 463)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(171, 39)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Save Table Styles"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'Column1
        '
        Me.Column1.HeaderText = "Heading"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 200
        '
        'Column2
        '
        Me.Column2.HeaderText = "Type"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 200
        '
        'Column3
        '
        Me.Column3.HeaderText = "Width"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 70
        '
        'AJEBfrmTableStyleEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(630, 507)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmTableStyleEditor"
        Me.Text = "Table Style Editor"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgvCols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSymbolScale As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtScale As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboTableStyles As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvCols As System.Windows.Forms.DataGridView
    Friend WithEvents chkAlltextUppercase As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowOnlySurveyLines As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtHeightStyleHeadingMargin As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboHeightStyleHeadingAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cboHeightStyleLineworkLayer As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboHeightStyleTextLayer As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboHeightStyleTextStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtHeightStyleCellHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtColStyleHeadingMargin As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboColStyleHadingAlignment As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboColStyleLineworkLayer As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cboColStyleTextLayer As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cboColStyleTextStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtColStyleCellHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtColStyleCellWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtHeightStyleTextHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtColStyleTextHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtColStyleHeadingLineStyleMargin As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents chkShowAllCodesInCodeSet As System.Windows.Forms.CheckBox
    Friend WithEvents txtColStyleHeadingLineStyleScale As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewComboBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
End Class
