<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmCogoPointsInterval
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmCogoPointsInterval))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPointCode = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkDynamic = New System.Windows.Forms.CheckBox()
        Me.btnPosition = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnEditCodeStyleTables = New System.Windows.Forms.Button()
        Me.cboCodeStyleTables = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnEditPointStyles = New System.Windows.Forms.Button()
        Me.cboDefaultPointStyle = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.grpChainages = New System.Windows.Forms.GroupBox()
        Me.btnEditChainageList = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.cboAddBy = New System.Windows.Forms.ComboBox()
        Me.dgvChainages = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnDeleteAll = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnCreatePoint = New System.Windows.Forms.Button()
        Me.cboChainageLists = New System.Windows.Forms.ComboBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpChainages.SuspendLayout()
        CType(Me.dgvChainages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtPointCode)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(377, 53)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 15)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "Code:"
        '
        'txtPointCode
        '
        Me.txtPointCode.Location = New System.Drawing.Point(129, 19)
        Me.txtPointCode.Name = "txtPointCode"
        Me.txtPointCode.Size = New System.Drawing.Size(160, 23)
        Me.txtPointCode.TabIndex = 1
        Me.txtPointCode.Text = "SO"
        Me.txtPointCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkDynamic)
        Me.GroupBox4.Controls.Add(Me.btnPosition)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 63)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(377, 65)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        '
        'chkDynamic
        '
        Me.chkDynamic.AutoSize = True
        Me.chkDynamic.Checked = True
        Me.chkDynamic.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDynamic.Location = New System.Drawing.Point(8, 0)
        Me.chkDynamic.Name = "chkDynamic"
        Me.chkDynamic.Size = New System.Drawing.Size(73, 19)
        Me.chkDynamic.TabIndex = 0
        Me.chkDynamic.Text = "Dynamic"
        Me.chkDynamic.UseVisualStyleBackColor = True
        '
        'btnPosition
        '
        Me.btnPosition.Location = New System.Drawing.Point(129, 24)
        Me.btnPosition.Name = "btnPosition"
        Me.btnPosition.Size = New System.Drawing.Size(160, 31)
        Me.btnPosition.TabIndex = 1
        Me.btnPosition.Text = "Setup Position"
        Me.btnPosition.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnEditCodeStyleTables)
        Me.GroupBox3.Controls.Add(Me.cboCodeStyleTables)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.btnEditPointStyles)
        Me.GroupBox3.Controls.Add(Me.cboDefaultPointStyle)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 134)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(377, 97)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Style"
        '
        'btnEditCodeStyleTables
        '
        Me.btnEditCodeStyleTables.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditCodeStyleTables.Location = New System.Drawing.Point(347, 56)
        Me.btnEditCodeStyleTables.Name = "btnEditCodeStyleTables"
        Me.btnEditCodeStyleTables.Size = New System.Drawing.Size(24, 24)
        Me.btnEditCodeStyleTables.TabIndex = 3
        Me.btnEditCodeStyleTables.UseVisualStyleBackColor = True
        '
        'cboCodeStyleTables
        '
        Me.cboCodeStyleTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCodeStyleTables.FormattingEnabled = True
        Me.cboCodeStyleTables.Location = New System.Drawing.Point(120, 56)
        Me.cboCodeStyleTables.Name = "cboCodeStyleTables"
        Me.cboCodeStyleTables.Size = New System.Drawing.Size(221, 23)
        Me.cboCodeStyleTables.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 15)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = "Code Set Table:"
        '
        'btnEditPointStyles
        '
        Me.btnEditPointStyles.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditPointStyles.Location = New System.Drawing.Point(347, 27)
        Me.btnEditPointStyles.Name = "btnEditPointStyles"
        Me.btnEditPointStyles.Size = New System.Drawing.Size(24, 24)
        Me.btnEditPointStyles.TabIndex = 1
        Me.btnEditPointStyles.UseVisualStyleBackColor = True
        '
        'cboDefaultPointStyle
        '
        Me.cboDefaultPointStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultPointStyle.FormattingEnabled = True
        Me.cboDefaultPointStyle.Location = New System.Drawing.Point(120, 27)
        Me.cboDefaultPointStyle.Name = "cboDefaultPointStyle"
        Me.cboDefaultPointStyle.Size = New System.Drawing.Size(221, 23)
        Me.cboDefaultPointStyle.TabIndex = 0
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
        'grpChainages
        '
        Me.grpChainages.Controls.Add(Me.btnEditChainageList)
        Me.grpChainages.Controls.Add(Me.btnAdd)
        Me.grpChainages.Controls.Add(Me.cboAddBy)
        Me.grpChainages.Controls.Add(Me.dgvChainages)
        Me.grpChainages.Controls.Add(Me.Label2)
        Me.grpChainages.Controls.Add(Me.btnDeleteAll)
        Me.grpChainages.Controls.Add(Me.btnDelete)
        Me.grpChainages.Enabled = False
        Me.grpChainages.Location = New System.Drawing.Point(8, 237)
        Me.grpChainages.Name = "grpChainages"
        Me.grpChainages.Size = New System.Drawing.Size(377, 320)
        Me.grpChainages.TabIndex = 3
        Me.grpChainages.TabStop = False
        Me.grpChainages.Text = "Chainages"
        '
        'btnEditChainageList
        '
        Me.btnEditChainageList.Location = New System.Drawing.Point(13, 279)
        Me.btnEditChainageList.Name = "btnEditChainageList"
        Me.btnEditChainageList.Size = New System.Drawing.Size(129, 31)
        Me.btnEditChainageList.TabIndex = 24
        Me.btnEditChainageList.Text = "Edit Chainage Lists"
        Me.btnEditChainageList.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Image = My.Resources.Resources.Add_16x16
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.Location = New System.Drawing.Point(308, 26)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(63, 23)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "      Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'cboAddBy
        '
        Me.cboAddBy.FormattingEnabled = True
        Me.cboAddBy.Location = New System.Drawing.Point(52, 26)
        Me.cboAddBy.Name = "cboAddBy"
        Me.cboAddBy.Size = New System.Drawing.Size(250, 23)
        Me.cboAddBy.TabIndex = 0
        Me.cboAddBy.Text = "by chainage range at interval"
        '
        'dgvChainages
        '
        Me.dgvChainages.AllowUserToAddRows = False
        Me.dgvChainages.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvChainages.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.dgvChainages.Location = New System.Drawing.Point(13, 63)
        Me.dgvChainages.Name = "dgvChainages"
        Me.dgvChainages.Size = New System.Drawing.Size(358, 181)
        Me.dgvChainages.TabIndex = 2
        '
        'Column1
        '
        Me.Column1.HeaderText = "Chainage"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 80
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 22)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Add:"
        '
        'btnDeleteAll
        '
        Me.btnDeleteAll.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDeleteAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDeleteAll.Location = New System.Drawing.Point(229, 250)
        Me.btnDeleteAll.Name = "btnDeleteAll"
        Me.btnDeleteAll.Size = New System.Drawing.Size(142, 23)
        Me.btnDeleteAll.TabIndex = 22
        Me.btnDeleteAll.Text = "      Delete All"
        Me.btnDeleteAll.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Image = My.Resources.Resources.VGEDoNotUpdate
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(13, 250)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(129, 23)
        Me.btnDelete.TabIndex = 21
        Me.btnDelete.Text = "      Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnCreatePoint
        '
        Me.btnCreatePoint.Image = CType(resources.GetObject("btnCreatePoint.Image"), System.Drawing.Image)
        Me.btnCreatePoint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreatePoint.Location = New System.Drawing.Point(8, 563)
        Me.btnCreatePoint.Name = "btnCreatePoint"
        Me.btnCreatePoint.Size = New System.Drawing.Size(377, 39)
        Me.btnCreatePoint.TabIndex = 4
        Me.btnCreatePoint.Text = "Create Points"
        Me.btnCreatePoint.UseVisualStyleBackColor = True
        '
        'cboChainageLists
        '
        Me.cboChainageLists.FormattingEnabled = True
        Me.cboChainageLists.Location = New System.Drawing.Point(565, 499)
        Me.cboChainageLists.Name = "cboChainageLists"
        Me.cboChainageLists.Size = New System.Drawing.Size(212, 23)
        Me.cboChainageLists.TabIndex = 33
        Me.cboChainageLists.Visible = False
        '
        'AJEBfrmCogoPointsInterval
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(392, 607)
        Me.Controls.Add(Me.cboChainageLists)
        Me.Controls.Add(Me.btnCreatePoint)
        Me.Controls.Add(Me.grpChainages)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmCogoPointsInterval"
        Me.Text = "Cogo Point Interval"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grpChainages.ResumeLayout(False)
        CType(Me.dgvChainages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtPointCode As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents chkDynamic As CheckBox
    Friend WithEvents btnPosition As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnEditCodeStyleTables As Button
    Friend WithEvents cboCodeStyleTables As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents btnEditPointStyles As Button
    Friend WithEvents cboDefaultPointStyle As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents grpChainages As GroupBox
    Friend WithEvents btnDeleteAll As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents dgvChainages As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents btnAdd As Button
    Friend WithEvents cboAddBy As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnCreatePoint As Button
    Friend WithEvents cboChainageLists As ComboBox
    Friend WithEvents btnEditChainageList As Button
End Class
