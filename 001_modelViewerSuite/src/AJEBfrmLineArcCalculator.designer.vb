<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmLineArcCalculator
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmLineArcCalculator))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.grp1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtDP = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtHeading = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.rdoSegment = New System.Windows.Forms.RadioButton()
        Me.rdoVertex = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtSegmentLabelOffset = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnCreatePoint = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboSegmentLabelsCurve = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboSegmentLabelsLine = New System.Windows.Forms.ComboBox()
        Me.txtPointCode = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboSurfaceList = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnEditCodeStyleTables = New System.Windows.Forms.Button()
        Me.cboCodeStyleTables = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnEditPointStyles = New System.Windows.Forms.Button()
        Me.cboDefaultPointStyle = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnExportCSV2 = New System.Windows.Forms.Button()
        Me.btnExportCSV1 = New System.Windows.Forms.Button()
        Me.btnOutputTable2 = New System.Windows.Forms.Button()
        Me.btnOutputTable1 = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgvCurveSegments = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvLineSegments = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSelectPolyline = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.grp1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvCurveSegments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvLineSegments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grp1
        '
        Me.grp1.Controls.Add(Me.GroupBox1)
        Me.grp1.Controls.Add(Me.GroupBox2)
        Me.grp1.Controls.Add(Me.btnExportCSV2)
        Me.grp1.Controls.Add(Me.btnExportCSV1)
        Me.grp1.Controls.Add(Me.btnOutputTable2)
        Me.grp1.Controls.Add(Me.btnOutputTable1)
        Me.grp1.Controls.Add(Me.btnUpdate)
        Me.grp1.Controls.Add(Me.Label2)
        Me.grp1.Controls.Add(Me.dgvCurveSegments)
        Me.grp1.Controls.Add(Me.Label1)
        Me.grp1.Controls.Add(Me.dgvLineSegments)
        Me.grp1.Controls.Add(Me.btnSelectPolyline)
        Me.grp1.Location = New System.Drawing.Point(11, 3)
        Me.grp1.Name = "grp1"
        Me.grp1.Size = New System.Drawing.Size(1048, 677)
        Me.grp1.TabIndex = 0
        Me.grp1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtDP)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txtHeading)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(475, 52)
        Me.GroupBox1.TabIndex = 54
        Me.GroupBox1.TabStop = False
        '
        'txtDP
        '
        Me.txtDP.Location = New System.Drawing.Point(409, 18)
        Me.txtDP.Name = "txtDP"
        Me.txtDP.Size = New System.Drawing.Size(49, 23)
        Me.txtDP.TabIndex = 66
        Me.txtDP.Text = "2"
        Me.txtDP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(314, 21)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 15)
        Me.Label11.TabIndex = 67
        Me.Label11.Text = "Decimal Places:"
        '
        'txtHeading
        '
        Me.txtHeading.Location = New System.Drawing.Point(98, 18)
        Me.txtHeading.Name = "txtHeading"
        Me.txtHeading.Size = New System.Drawing.Size(195, 23)
        Me.txtHeading.TabIndex = 52
        Me.txtHeading.Text = "Alignment 1"
        Me.txtHeading.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 15)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "Table Heading:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Location = New System.Drawing.Point(19, 483)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1014, 187)
        Me.GroupBox2.TabIndex = 53
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Create COGO Points/Labels"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.rdoSegment)
        Me.GroupBox5.Controls.Add(Me.rdoVertex)
        Me.GroupBox5.Location = New System.Drawing.Point(11, 21)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(376, 54)
        Me.GroupBox5.TabIndex = 61
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Type"
        '
        'rdoSegment
        '
        Me.rdoSegment.AutoSize = True
        Me.rdoSegment.Checked = True
        Me.rdoSegment.Location = New System.Drawing.Point(120, 23)
        Me.rdoSegment.Name = "rdoSegment"
        Me.rdoSegment.Size = New System.Drawing.Size(72, 19)
        Me.rdoSegment.TabIndex = 1
        Me.rdoSegment.TabStop = True
        Me.rdoSegment.Text = "Segment"
        Me.rdoSegment.UseVisualStyleBackColor = True
        '
        'rdoVertex
        '
        Me.rdoVertex.AutoSize = True
        Me.rdoVertex.Location = New System.Drawing.Point(222, 23)
        Me.rdoVertex.Name = "rdoVertex"
        Me.rdoVertex.Size = New System.Drawing.Size(57, 19)
        Me.rdoVertex.TabIndex = 0
        Me.rdoVertex.Text = "Vertex"
        Me.rdoVertex.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtSegmentLabelOffset)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.btnCreatePoint)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.cboSegmentLabelsCurve)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.cboSegmentLabelsLine)
        Me.GroupBox4.Controls.Add(Me.txtPointCode)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.cboSurfaceList)
        Me.GroupBox4.Location = New System.Drawing.Point(394, 21)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(614, 152)
        Me.GroupBox4.TabIndex = 60
        Me.GroupBox4.TabStop = False
        '
        'txtSegmentLabelOffset
        '
        Me.txtSegmentLabelOffset.Location = New System.Drawing.Point(454, 22)
        Me.txtSegmentLabelOffset.Name = "txtSegmentLabelOffset"
        Me.txtSegmentLabelOffset.Size = New System.Drawing.Size(64, 23)
        Me.txtSegmentLabelOffset.TabIndex = 64
        Me.txtSegmentLabelOffset.Text = "5"
        Me.txtSegmentLabelOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(317, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(123, 15)
        Me.Label10.TabIndex = 65
        Me.Label10.Text = "Segment Label Offset:"
        '
        'btnCreatePoint
        '
        Me.btnCreatePoint.Image = CType(resources.GetObject("btnCreatePoint.Image"), System.Drawing.Image)
        Me.btnCreatePoint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreatePoint.Location = New System.Drawing.Point(448, 100)
        Me.btnCreatePoint.Name = "btnCreatePoint"
        Me.btnCreatePoint.Size = New System.Drawing.Size(160, 39)
        Me.btnCreatePoint.TabIndex = 57
        Me.btnCreatePoint.Text = "Create Points"
        Me.btnCreatePoint.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 112)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(130, 15)
        Me.Label9.TabIndex = 63
        Me.Label9.Text = "Segment Label (Curve):"
        '
        'cboSegmentLabelsCurve
        '
        Me.cboSegmentLabelsCurve.FormattingEnabled = True
        Me.cboSegmentLabelsCurve.Location = New System.Drawing.Point(147, 109)
        Me.cboSegmentLabelsCurve.Name = "cboSegmentLabelsCurve"
        Me.cboSegmentLabelsCurve.Size = New System.Drawing.Size(160, 23)
        Me.cboSegmentLabelsCurve.TabIndex = 62
        Me.cboSegmentLabelsCurve.Text = "Tag"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(121, 15)
        Me.Label6.TabIndex = 61
        Me.Label6.Text = "Segment Label (Line):"
        '
        'cboSegmentLabelsLine
        '
        Me.cboSegmentLabelsLine.FormattingEnabled = True
        Me.cboSegmentLabelsLine.Location = New System.Drawing.Point(147, 80)
        Me.cboSegmentLabelsLine.Name = "cboSegmentLabelsLine"
        Me.cboSegmentLabelsLine.Size = New System.Drawing.Size(160, 23)
        Me.cboSegmentLabelsLine.TabIndex = 60
        Me.cboSegmentLabelsLine.Text = "Tag"
        '
        'txtPointCode
        '
        Me.txtPointCode.Location = New System.Drawing.Point(147, 22)
        Me.txtPointCode.Name = "txtPointCode"
        Me.txtPointCode.Size = New System.Drawing.Size(160, 23)
        Me.txtPointCode.TabIndex = 54
        Me.txtPointCode.Text = "SO"
        Me.txtPointCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(126, 15)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "Surface (for elevation):"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 15)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Code:"
        '
        'cboSurfaceList
        '
        Me.cboSurfaceList.FormattingEnabled = True
        Me.cboSurfaceList.Location = New System.Drawing.Point(147, 51)
        Me.cboSurfaceList.Name = "cboSurfaceList"
        Me.cboSurfaceList.Size = New System.Drawing.Size(160, 23)
        Me.cboSurfaceList.TabIndex = 58
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnEditCodeStyleTables)
        Me.GroupBox3.Controls.Add(Me.cboCodeStyleTables)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.btnEditPointStyles)
        Me.GroupBox3.Controls.Add(Me.cboDefaultPointStyle)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 76)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(377, 97)
        Me.GroupBox3.TabIndex = 56
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Style"
        '
        'btnEditCodeStyleTables
        '
        Me.btnEditCodeStyleTables.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditCodeStyleTables.Location = New System.Drawing.Point(347, 56)
        Me.btnEditCodeStyleTables.Name = "btnEditCodeStyleTables"
        Me.btnEditCodeStyleTables.Size = New System.Drawing.Size(24, 24)
        Me.btnEditCodeStyleTables.TabIndex = 57
        Me.btnEditCodeStyleTables.UseVisualStyleBackColor = True
        '
        'cboCodeStyleTables
        '
        Me.cboCodeStyleTables.FormattingEnabled = True
        Me.cboCodeStyleTables.Location = New System.Drawing.Point(120, 56)
        Me.cboCodeStyleTables.Name = "cboCodeStyleTables"
        Me.cboCodeStyleTables.Size = New System.Drawing.Size(221, 23)
        Me.cboCodeStyleTables.TabIndex = 56
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 15)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = "Code Set Table:"
        '
        'btnEditPointStyles
        '
        Me.btnEditPointStyles.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditPointStyles.Location = New System.Drawing.Point(347, 27)
        Me.btnEditPointStyles.Name = "btnEditPointStyles"
        Me.btnEditPointStyles.Size = New System.Drawing.Size(24, 24)
        Me.btnEditPointStyles.TabIndex = 54
        Me.btnEditPointStyles.UseVisualStyleBackColor = True
        '
        'cboDefaultPointStyle
        '
        Me.cboDefaultPointStyle.FormattingEnabled = True
        Me.cboDefaultPointStyle.Location = New System.Drawing.Point(120, 27)
        Me.cboDefaultPointStyle.Name = "cboDefaultPointStyle"
        Me.cboDefaultPointStyle.Size = New System.Drawing.Size(221, 23)
        Me.cboDefaultPointStyle.TabIndex = 53
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 15)
        Me.Label7.TabIndex = 52
        Me.Label7.Text = "Default Point Style:"
        '
        'btnExportCSV2
        '
        Me.btnExportCSV2.Image = My.Resources.Resources.OutputToFile1
        Me.btnExportCSV2.Location = New System.Drawing.Point(1002, 282)
        Me.btnExportCSV2.Name = "btnExportCSV2"
        Me.btnExportCSV2.Size = New System.Drawing.Size(31, 31)
        Me.btnExportCSV2.TabIndex = 50
        Me.btnExportCSV2.UseVisualStyleBackColor = True
        '
        'btnExportCSV1
        '
        Me.btnExportCSV1.Image = My.Resources.Resources.OutputToFile1
        Me.btnExportCSV1.Location = New System.Drawing.Point(1002, 91)
        Me.btnExportCSV1.Name = "btnExportCSV1"
        Me.btnExportCSV1.Size = New System.Drawing.Size(31, 31)
        Me.btnExportCSV1.TabIndex = 49
        Me.btnExportCSV1.UseVisualStyleBackColor = True
        '
        'btnOutputTable2
        '
        Me.btnOutputTable2.Image = My.Resources.Resources.VGETableView_16
        Me.btnOutputTable2.Location = New System.Drawing.Point(969, 282)
        Me.btnOutputTable2.Name = "btnOutputTable2"
        Me.btnOutputTable2.Size = New System.Drawing.Size(31, 31)
        Me.btnOutputTable2.TabIndex = 48
        Me.btnOutputTable2.UseVisualStyleBackColor = True
        '
        'btnOutputTable1
        '
        Me.btnOutputTable1.Image = My.Resources.Resources.VGETableView_16
        Me.btnOutputTable1.Location = New System.Drawing.Point(969, 91)
        Me.btnOutputTable1.Name = "btnOutputTable1"
        Me.btnOutputTable1.Size = New System.Drawing.Size(31, 31)
        Me.btnOutputTable1.TabIndex = 47
        Me.btnOutputTable1.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Image = My.Resources.Resources.l_VGE_RefreshScreen
        Me.btnUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpdate.Location = New System.Drawing.Point(183, 17)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(104, 27)
        Me.btnUpdate.TabIndex = 12
        Me.btnUpdate.Text = "Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label2.Location = New System.Drawing.Point(16, 297)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 15)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Curve Segments"
        '
        'dgvCurveSegments
        '
        Me.dgvCurveSegments.AllowUserToAddRows = False
        Me.dgvCurveSegments.AllowUserToDeleteRows = False
        Me.dgvCurveSegments.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvCurveSegments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCurveSegments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.Column8, Me.Column9, Me.Column10})
        Me.dgvCurveSegments.Location = New System.Drawing.Point(19, 319)
        Me.dgvCurveSegments.Name = "dgvCurveSegments"
        Me.dgvCurveSegments.RowHeadersVisible = False
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.dgvCurveSegments.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvCurveSegments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCurveSegments.Size = New System.Drawing.Size(1014, 150)
        Me.dgvCurveSegments.TabIndex = 10
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Curve"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 63
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Radius"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 67
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Length"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 69
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Delta"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 59
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Tangent"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 74
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Chord"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 65
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Bearing"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 72
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Quadrant Bearing"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Width = 115
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Start N"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Width = 63
        '
        'Column8
        '
        Me.Column8.HeaderText = "Start E"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 61
        '
        'Column9
        '
        Me.Column9.HeaderText = "End N"
        Me.Column9.Name = "Column9"
        Me.Column9.Width = 52
        '
        'Column10
        '
        Me.Column10.HeaderText = "End E"
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 52
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.Label1.Location = New System.Drawing.Point(16, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 15)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Line Segments"
        '
        'dgvLineSegments
        '
        Me.dgvLineSegments.AllowUserToAddRows = False
        Me.dgvLineSegments.AllowUserToDeleteRows = False
        Me.dgvLineSegments.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvLineSegments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLineSegments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column11, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7})
        Me.dgvLineSegments.Location = New System.Drawing.Point(19, 126)
        Me.dgvLineSegments.Name = "dgvLineSegments"
        Me.dgvLineSegments.RowHeadersVisible = False
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        Me.dgvLineSegments.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvLineSegments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLineSegments.Size = New System.Drawing.Size(1014, 150)
        Me.dgvLineSegments.TabIndex = 8
        '
        'Column1
        '
        Me.Column1.HeaderText = "Line"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 54
        '
        'Column2
        '
        Me.Column2.HeaderText = "Bearing"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 72
        '
        'Column11
        '
        Me.Column11.HeaderText = "Quadrant Bearing"
        Me.Column11.Name = "Column11"
        Me.Column11.Width = 115
        '
        'Column3
        '
        Me.Column3.HeaderText = "Distance"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 77
        '
        'Column4
        '
        Me.Column4.HeaderText = "Start N"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 63
        '
        'Column5
        '
        Me.Column5.HeaderText = "Start E"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 61
        '
        'Column6
        '
        Me.Column6.HeaderText = "End N"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 52
        '
        'Column7
        '
        Me.Column7.HeaderText = "End E"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 52
        '
        'btnSelectPolyline
        '
        Me.btnSelectPolyline.Image = My.Resources.Resources.PickFromDrawing
        Me.btnSelectPolyline.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectPolyline.Location = New System.Drawing.Point(19, 17)
        Me.btnSelectPolyline.Name = "btnSelectPolyline"
        Me.btnSelectPolyline.Size = New System.Drawing.Size(158, 27)
        Me.btnSelectPolyline.TabIndex = 0
        Me.btnSelectPolyline.Text = "Select Polyline"
        Me.btnSelectPolyline.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(907, 686)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(152, 35)
        Me.btnClose.TabIndex = 19
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'AJEBfrmLineArcCalculator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1068, 724)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grp1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmLineArcCalculator"
        Me.Text = "Line Curve Calculator"
        Me.grp1.ResumeLayout(False)
        Me.grp1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dgvCurveSegments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvLineSegments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grp1 As GroupBox
    Friend WithEvents btnSelectPolyline As Button
    Friend WithEvents btnUpdate As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents dgvCurveSegments As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents dgvLineSegments As DataGridView
    Friend WithEvents btnOutputTable2 As Button
    Friend WithEvents btnOutputTable1 As Button
    Friend WithEvents btnExportCSV2 As Button
    Friend WithEvents btnExportCSV1 As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents txtHeading As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtPointCode As TextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnEditCodeStyleTables As Button
    Friend WithEvents cboCodeStyleTables As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents btnEditPointStyles As Button
    Friend WithEvents cboDefaultPointStyle As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btnCreatePoint As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents cboSurfaceList As ComboBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents rdoSegment As RadioButton
    Friend WithEvents rdoVertex As RadioButton
    Friend WithEvents Label6 As Label
    Friend WithEvents cboSegmentLabelsLine As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents cboSegmentLabelsCurve As ComboBox
    Friend WithEvents txtSegmentLabelOffset As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtDP As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents Column10 As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column11 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
End Class
