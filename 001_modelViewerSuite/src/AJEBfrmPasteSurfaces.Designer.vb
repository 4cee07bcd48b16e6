<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmPasteSurfaces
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmPasteSurfaces))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDown2 = New System.Windows.Forms.Button()
        Me.btnUp2 = New System.Windows.Forms.Button()
        Me.btnRebuildAll = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lstSurfaces = New System.Windows.Forms.ListBox()
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.chkAutoBdy = New System.Windows.Forms.CheckBox()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.chkStackedSurfaceMode = New System.Windows.Forms.CheckBox()
        Me.chkApplyCodesToTriangles = New System.Windows.Forms.CheckBox()
        Me.btnBuild = New System.Windows.Forms.Button()
        Me.chkDontMergeSurfaces = New System.Windows.Forms.CheckBox()
        Me.chkEdgeMethod = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnShowPoints = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnRemoveSurface = New System.Windows.Forms.Button()
        Me.btnAddSurface = New System.Windows.Forms.Button()
        Me.lstSurfaceOrder = New System.Windows.Forms.ListBox()
        Me.chkTreatBoundariesAsHide = New System.Windows.Forms.CheckBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgvBoundaryList = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.btnRemoveBoundary = New System.Windows.Forms.Button()
        Me.btnAddBoundary = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblErrorsFound = New System.Windows.Forms.LinkLabel()
        Me.cmdARDHelpSystem = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvBoundaryList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDown2)
        Me.GroupBox1.Controls.Add(Me.btnUp2)
        Me.GroupBox1.Controls.Add(Me.btnRebuildAll)
        Me.GroupBox1.Controls.Add(Me.btnDelete)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.lstSurfaces)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(259, 447)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Surfaces"
        '
        'btnDown2
        '
        Me.btnDown2.Image = CType(resources.GetObject("btnDown2.Image"), System.Drawing.Image)
        Me.btnDown2.Location = New System.Drawing.Point(212, 63)
        Me.btnDown2.Name = "btnDown2"
        Me.btnDown2.Size = New System.Drawing.Size(40, 35)
        Me.btnDown2.TabIndex = 30
        Me.btnDown2.UseVisualStyleBackColor = True
        '
        'btnUp2
        '
        Me.btnUp2.Image = CType(resources.GetObject("btnUp2.Image"), System.Drawing.Image)
        Me.btnUp2.Location = New System.Drawing.Point(212, 22)
        Me.btnUp2.Name = "btnUp2"
        Me.btnUp2.Size = New System.Drawing.Size(40, 35)
        Me.btnUp2.TabIndex = 29
        Me.btnUp2.UseVisualStyleBackColor = True
        '
        'btnRebuildAll
        '
        Me.btnRebuildAll.Image = My.Resources.Resources.Update_Small
        Me.btnRebuildAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRebuildAll.Location = New System.Drawing.Point(7, 411)
        Me.btnRebuildAll.Name = "btnRebuildAll"
        Me.btnRebuildAll.Size = New System.Drawing.Size(243, 27)
        Me.btnRebuildAll.TabIndex = 27
        Me.btnRebuildAll.Text = "      Rebuild All"
        Me.btnRebuildAll.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(129, 383)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(121, 23)
        Me.btnDelete.TabIndex = 24
        Me.btnDelete.Text = "      Delete Group"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Image = My.Resources.Resources.Add_16x16
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.Location = New System.Drawing.Point(7, 383)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(116, 23)
        Me.btnAdd.TabIndex = 23
        Me.btnAdd.Text = "      Add Group"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lstSurfaces
        '
        Me.lstSurfaces.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstSurfaces.IntegralHeight = False
        Me.lstSurfaces.ItemHeight = 15
        Me.lstSurfaces.Location = New System.Drawing.Point(6, 22)
        Me.lstSurfaces.Name = "lstSurfaces"
        Me.lstSurfaces.Size = New System.Drawing.Size(200, 347)
        Me.lstSurfaces.TabIndex = 0
        '
        'grpDetails
        '
        Me.grpDetails.Controls.Add(Me.chkAutoBdy)
        Me.grpDetails.Controls.Add(Me.lblInfo)
        Me.grpDetails.Controls.Add(Me.chkStackedSurfaceMode)
        Me.grpDetails.Controls.Add(Me.chkApplyCodesToTriangles)
        Me.grpDetails.Controls.Add(Me.btnBuild)
        Me.grpDetails.Controls.Add(Me.chkDontMergeSurfaces)
        Me.grpDetails.Controls.Add(Me.chkEdgeMethod)
        Me.grpDetails.Controls.Add(Me.GroupBox3)
        Me.grpDetails.Controls.Add(Me.chkTreatBoundariesAsHide)
        Me.grpDetails.Controls.Add(Me.txtName)
        Me.grpDetails.Controls.Add(Me.Label1)
        Me.grpDetails.Enabled = False
        Me.grpDetails.Location = New System.Drawing.Point(273, 6)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(408, 447)
        Me.grpDetails.TabIndex = 2
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Details"
        '
        'chkAutoBdy
        '
        Me.chkAutoBdy.AutoSize = True
        Me.chkAutoBdy.Checked = True
        Me.chkAutoBdy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoBdy.Location = New System.Drawing.Point(238, 109)
        Me.chkAutoBdy.Name = "chkAutoBdy"
        Me.chkAutoBdy.Size = New System.Drawing.Size(106, 19)
        Me.chkAutoBdy.TabIndex = 32
        Me.chkAutoBdy.Text = "Auto boundary"
        Me.chkAutoBdy.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        Me.lblInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(11, 330)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(384, 63)
        Me.lblInfo.TabIndex = 31
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkStackedSurfaceMode
        '
        Me.chkStackedSurfaceMode.AutoSize = True
        Me.chkStackedSurfaceMode.Checked = True
        Me.chkStackedSurfaceMode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStackedSurfaceMode.Location = New System.Drawing.Point(237, 84)
        Me.chkStackedSurfaceMode.Name = "chkStackedSurfaceMode"
        Me.chkStackedSurfaceMode.Size = New System.Drawing.Size(142, 19)
        Me.chkStackedSurfaceMode.TabIndex = 30
        Me.chkStackedSurfaceMode.Text = "Stacked surface mode"
        Me.chkStackedSurfaceMode.UseVisualStyleBackColor = True
        '
        'chkApplyCodesToTriangles
        '
        Me.chkApplyCodesToTriangles.AutoSize = True
        Me.chkApplyCodesToTriangles.Location = New System.Drawing.Point(237, 59)
        Me.chkApplyCodesToTriangles.Name = "chkApplyCodesToTriangles"
        Me.chkApplyCodesToTriangles.Size = New System.Drawing.Size(153, 19)
        Me.chkApplyCodesToTriangles.TabIndex = 29
        Me.chkApplyCodesToTriangles.Text = "Apply codes to triangles"
        Me.chkApplyCodesToTriangles.UseVisualStyleBackColor = True
        '
        'btnBuild
        '
        Me.btnBuild.Image = CType(resources.GetObject("btnBuild.Image"), System.Drawing.Image)
        Me.btnBuild.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBuild.Location = New System.Drawing.Point(198, 399)
        Me.btnBuild.Name = "btnBuild"
        Me.btnBuild.Size = New System.Drawing.Size(197, 40)
        Me.btnBuild.TabIndex = 13
        Me.btnBuild.Text = "         Build/Update Surface"
        Me.btnBuild.UseVisualStyleBackColor = True
        '
        'chkDontMergeSurfaces
        '
        Me.chkDontMergeSurfaces.AutoSize = True
        Me.chkDontMergeSurfaces.Location = New System.Drawing.Point(18, 109)
        Me.chkDontMergeSurfaces.Name = "chkDontMergeSurfaces"
        Me.chkDontMergeSurfaces.Size = New System.Drawing.Size(194, 19)
        Me.chkDontMergeSurfaces.TabIndex = 28
        Me.chkDontMergeSurfaces.Text = "Apply as a hide boundaries only"
        Me.chkDontMergeSurfaces.UseVisualStyleBackColor = True
        '
        'chkEdgeMethod
        '
        Me.chkEdgeMethod.AutoSize = True
        Me.chkEdgeMethod.Checked = True
        Me.chkEdgeMethod.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEdgeMethod.Location = New System.Drawing.Point(18, 84)
        Me.chkEdgeMethod.Name = "chkEdgeMethod"
        Me.chkEdgeMethod.Size = New System.Drawing.Size(158, 19)
        Me.chkEdgeMethod.TabIndex = 27
        Me.chkEdgeMethod.Text = "Edge calculation method"
        Me.chkEdgeMethod.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnShowPoints)
        Me.GroupBox3.Controls.Add(Me.btnDown)
        Me.GroupBox3.Controls.Add(Me.btnUp)
        Me.GroupBox3.Controls.Add(Me.btnRemoveSurface)
        Me.GroupBox3.Controls.Add(Me.btnAddSurface)
        Me.GroupBox3.Controls.Add(Me.lstSurfaceOrder)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 138)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(384, 187)
        Me.GroupBox3.TabIndex = 25
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Surface List"
        '
        'btnShowPoints
        '
        Me.btnShowPoints.Image = My.Resources.Resources.Add_16x16
        Me.btnShowPoints.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnShowPoints.Location = New System.Drawing.Point(256, 153)
        Me.btnShowPoints.Name = "btnShowPoints"
        Me.btnShowPoints.Size = New System.Drawing.Size(122, 23)
        Me.btnShowPoints.TabIndex = 29
        Me.btnShowPoints.Text = "      Infill Surface"
        Me.btnShowPoints.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.Location = New System.Drawing.Point(338, 63)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(40, 35)
        Me.btnDown.TabIndex = 28
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.Location = New System.Drawing.Point(338, 22)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(40, 35)
        Me.btnUp.TabIndex = 27
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnRemoveSurface
        '
        Me.btnRemoveSurface.Image = CType(resources.GetObject("btnRemoveSurface.Image"), System.Drawing.Image)
        Me.btnRemoveSurface.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemoveSurface.Location = New System.Drawing.Point(128, 153)
        Me.btnRemoveSurface.Name = "btnRemoveSurface"
        Me.btnRemoveSurface.Size = New System.Drawing.Size(121, 23)
        Me.btnRemoveSurface.TabIndex = 26
        Me.btnRemoveSurface.Text = "      Remove Surface"
        Me.btnRemoveSurface.UseVisualStyleBackColor = True
        '
        'btnAddSurface
        '
        Me.btnAddSurface.Image = My.Resources.Resources.Add_16x16
        Me.btnAddSurface.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddSurface.Location = New System.Drawing.Point(6, 153)
        Me.btnAddSurface.Name = "btnAddSurface"
        Me.btnAddSurface.Size = New System.Drawing.Size(116, 23)
        Me.btnAddSurface.TabIndex = 25
        Me.btnAddSurface.Text = "      Add Surface"
        Me.btnAddSurface.UseVisualStyleBackColor = True
        '
        'lstSurfaceOrder
        '
        Me.lstSurfaceOrder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstSurfaceOrder.FormattingEnabled = True
        Me.lstSurfaceOrder.IntegralHeight = False
        Me.lstSurfaceOrder.ItemHeight = 15
        Me.lstSurfaceOrder.Location = New System.Drawing.Point(9, 20)
        Me.lstSurfaceOrder.Name = "lstSurfaceOrder"
        Me.lstSurfaceOrder.Size = New System.Drawing.Size(323, 122)
        Me.lstSurfaceOrder.TabIndex = 1
        '
        'chkTreatBoundariesAsHide
        '
        Me.chkTreatBoundariesAsHide.AutoSize = True
        Me.chkTreatBoundariesAsHide.Location = New System.Drawing.Point(19, 59)
        Me.chkTreatBoundariesAsHide.Name = "chkTreatBoundariesAsHide"
        Me.chkTreatBoundariesAsHide.Size = New System.Drawing.Size(185, 19)
        Me.chkTreatBoundariesAsHide.TabIndex = 24
        Me.chkTreatBoundariesAsHide.Text = "Enable discontinuous surfaces"
        Me.chkTreatBoundariesAsHide.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(108, 21)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(223, 23)
        Me.txtName.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 15)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Surface Name:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvBoundaryList)
        Me.GroupBox2.Controls.Add(Me.btnRemoveBoundary)
        Me.GroupBox2.Controls.Add(Me.btnAddBoundary)
        Me.GroupBox2.Location = New System.Drawing.Point(908, 173)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(384, 163)
        Me.GroupBox2.TabIndex = 30
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Boundaries"
        '
        'dgvBoundaryList
        '
        Me.dgvBoundaryList.AllowUserToAddRows = False
        Me.dgvBoundaryList.AllowUserToDeleteRows = False
        Me.dgvBoundaryList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvBoundaryList.BackgroundColor = System.Drawing.Color.White
        Me.dgvBoundaryList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBoundaryList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.dgvBoundaryList.Location = New System.Drawing.Point(9, 21)
        Me.dgvBoundaryList.Name = "dgvBoundaryList"
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.dgvBoundaryList.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvBoundaryList.Size = New System.Drawing.Size(323, 107)
        Me.dgvBoundaryList.TabIndex = 34
        '
        'Column1
        '
        Me.Column1.HeaderText = "ID"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.HeaderText = "Type"
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column3
        '
        Me.Column3.HeaderText = ""
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 45
        '
        'btnRemoveBoundary
        '
        Me.btnRemoveBoundary.Image = CType(resources.GetObject("btnRemoveBoundary.Image"), System.Drawing.Image)
        Me.btnRemoveBoundary.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemoveBoundary.Location = New System.Drawing.Point(129, 134)
        Me.btnRemoveBoundary.Name = "btnRemoveBoundary"
        Me.btnRemoveBoundary.Size = New System.Drawing.Size(138, 23)
        Me.btnRemoveBoundary.TabIndex = 31
        Me.btnRemoveBoundary.Text = "      Remove Boundary"
        Me.btnRemoveBoundary.UseVisualStyleBackColor = True
        '
        'btnAddBoundary
        '
        Me.btnAddBoundary.Image = My.Resources.Resources.Add_16x16
        Me.btnAddBoundary.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddBoundary.Location = New System.Drawing.Point(7, 134)
        Me.btnAddBoundary.Name = "btnAddBoundary"
        Me.btnAddBoundary.Size = New System.Drawing.Size(116, 23)
        Me.btnAddBoundary.TabIndex = 30
        Me.btnAddBoundary.Text = "      Add Boundary"
        Me.btnAddBoundary.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(529, 459)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(152, 35)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "Save and Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.Location = New System.Drawing.Point(979, 539)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(349, 15)
        Me.lblNote.TabIndex = 13
        Me.lblNote.Text = "Note: All surfaces must be fully contained within the base surface"
        Me.lblNote.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(982, 497)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(48, 25)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'lblErrorsFound
        '
        Me.lblErrorsFound.AutoSize = True
        Me.lblErrorsFound.Location = New System.Drawing.Point(11, 478)
        Me.lblErrorsFound.Name = "lblErrorsFound"
        Me.lblErrorsFound.Size = New System.Drawing.Size(163, 15)
        Me.lblErrorsFound.TabIndex = 15
        Me.lblErrorsFound.TabStop = True
        Me.lblErrorsFound.Text = "Errors found processing paste"
        Me.lblErrorsFound.Visible = False
        Me.lblErrorsFound.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'cmdARDHelpSystem
        '
        Me.cmdARDHelpSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdARDHelpSystem.BackColor = System.Drawing.SystemColors.Control
        Me.cmdARDHelpSystem.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdARDHelpSystem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdARDHelpSystem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdARDHelpSystem.Image = My.Resources.Resources.VideoLink16x16
        Me.cmdARDHelpSystem.Location = New System.Drawing.Point(491, 462)
        Me.cmdARDHelpSystem.Name = "cmdARDHelpSystem"
        Me.cmdARDHelpSystem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdARDHelpSystem.Size = New System.Drawing.Size(32, 32)
        Me.cmdARDHelpSystem.TabIndex = 62
        Me.cmdARDHelpSystem.UseVisualStyleBackColor = False
        '
        'AJEBfrmPasteSurfaces
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(688, 505)
        Me.Controls.Add(Me.cmdARDHelpSystem)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblErrorsFound)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpDetails)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmPasteSurfaces"
        Me.Text = "Paste Surfaces"
        Me.GroupBox1.ResumeLayout(False)
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvBoundaryList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

	Friend WithEvents GroupBox1 As GroupBox
	Friend WithEvents btnDelete As Button
	Friend WithEvents btnAdd As Button
	Friend WithEvents lstSurfaces As ListBox
	Friend WithEvents grpDetails As GroupBox
	Friend WithEvents txtName As TextBox
	Friend WithEvents Label1 As Label
	Friend WithEvents GroupBox3 As GroupBox
	Friend WithEvents chkTreatBoundariesAsHide As CheckBox
	Friend WithEvents btnBuild As Button
	Friend WithEvents btnDown As Button
	Friend WithEvents btnUp As Button
	Friend WithEvents btnRemoveSurface As Button
	Friend WithEvents btnAddSurface As Button
	Friend WithEvents lstSurfaceOrder As ListBox
	Friend WithEvents btnRebuildAll As Button
    Friend WithEvents chkEdgeMethod As CheckBox
    Friend WithEvents chkDontMergeSurfaces As CheckBox
    Friend WithEvents btnDown2 As Button
    Friend WithEvents btnUp2 As Button
    Friend WithEvents btnShowPoints As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents btnClose As Button
    Friend WithEvents lblNote As Label
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents lblErrorsFound As System.Windows.Forms.LinkLabel
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents btnRemoveBoundary As System.Windows.Forms.Button
	Friend WithEvents btnAddBoundary As System.Windows.Forms.Button
	Friend WithEvents chkApplyCodesToTriangles As System.Windows.Forms.CheckBox
	Friend WithEvents dgvBoundaryList As System.Windows.Forms.DataGridView
	Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column2 As System.Windows.Forms.DataGridViewComboBoxColumn
	Friend WithEvents Column3 As System.Windows.Forms.DataGridViewImageColumn
	Friend WithEvents lblInfo As System.Windows.Forms.Label
	Friend WithEvents chkStackedSurfaceMode As System.Windows.Forms.CheckBox
	Friend WithEvents chkAutoBdy As System.Windows.Forms.CheckBox
	Public WithEvents cmdARDHelpSystem As System.Windows.Forms.Button
End Class
