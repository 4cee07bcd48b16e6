<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisAddLabel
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtOffset = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboLabelStyle = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboSurface = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkAddNewLine = New System.Windows.Forms.CheckBox()
        Me.cboType = New System.Windows.Forms.ComboBox()
        Me.txtSuffix = New System.Windows.Forms.TextBox()
        Me.txtPrefix = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dgvProperties = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblPointStatus = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnPickPoint = New System.Windows.Forms.Button()
        Me.txtY = New System.Windows.Forms.TextBox()
        Me.txtX = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnAddLabel = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtOffset)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.cboLabelStyle)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 313)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(353, 83)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Style"
        '
        'txtOffset
        '
        Me.txtOffset.Location = New System.Drawing.Point(163, 51)
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.Size = New System.Drawing.Size(175, 23)
        Me.txtOffset.TabIndex = 29
        Me.txtOffset.Text = "50"
        Me.txtOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 15)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Leader Height:"
        '
        'cboLabelStyle
        '
        Me.cboLabelStyle.FormattingEnabled = True
        Me.cboLabelStyle.Location = New System.Drawing.Point(163, 22)
        Me.cboLabelStyle.Name = "cboLabelStyle"
        Me.cboLabelStyle.Size = New System.Drawing.Size(175, 23)
        Me.cboLabelStyle.TabIndex = 19
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 15)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Label Style:"
        '
        'cboSurface
        '
        Me.cboSurface.FormattingEnabled = True
        Me.cboSurface.Location = New System.Drawing.Point(163, 26)
        Me.cboSurface.Name = "cboSurface"
        Me.cboSurface.Size = New System.Drawing.Size(175, 23)
        Me.cboSurface.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 15)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Surface:"
        '
        'chkAddNewLine
        '
        Me.chkAddNewLine.AutoSize = True
        Me.chkAddNewLine.Location = New System.Drawing.Point(163, 53)
        Me.chkAddNewLine.Name = "chkAddNewLine"
        Me.chkAddNewLine.Size = New System.Drawing.Size(100, 19)
        Me.chkAddNewLine.TabIndex = 25
        Me.chkAddNewLine.Text = "Add New Line"
        Me.chkAddNewLine.UseVisualStyleBackColor = True
        '
        'cboType
        '
        Me.cboType.FormattingEnabled = True
        Me.cboType.Location = New System.Drawing.Point(163, 107)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(175, 23)
        Me.cboType.TabIndex = 24
        '
        'txtSuffix
        '
        Me.txtSuffix.Location = New System.Drawing.Point(163, 78)
        Me.txtSuffix.Name = "txtSuffix"
        Me.txtSuffix.Size = New System.Drawing.Size(175, 23)
        Me.txtSuffix.TabIndex = 23
        Me.txtSuffix.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPrefix
        '
        Me.txtPrefix.Location = New System.Drawing.Point(163, 22)
        Me.txtPrefix.Name = "txtPrefix"
        Me.txtPrefix.Size = New System.Drawing.Size(175, 23)
        Me.txtPrefix.TabIndex = 22
        Me.txtPrefix.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 15)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Type:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(39, 15)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Prefix:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 15)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Suffix:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgvProperties)
        Me.GroupBox1.Controls.Add(Me.chkAddNewLine)
        Me.GroupBox1.Controls.Add(Me.cboType)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtSuffix)
        Me.GroupBox1.Controls.Add(Me.txtPrefix)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 68)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(353, 239)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Contents"
        '
        'dgvProperties
        '
        Me.dgvProperties.AllowUserToAddRows = False
        Me.dgvProperties.AllowUserToResizeRows = False
        Me.dgvProperties.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProperties.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.dgvProperties.Location = New System.Drawing.Point(9, 137)
        Me.dgvProperties.Name = "dgvProperties"
        Me.dgvProperties.RowHeadersVisible = False
        Me.dgvProperties.ShowCellErrors = False
        Me.dgvProperties.ShowRowErrors = False
        Me.dgvProperties.Size = New System.Drawing.Size(329, 94)
        Me.dgvProperties.TabIndex = 8
        '
        'Column1
        '
        Me.Column1.HeaderText = "Name"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "Value"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 220
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(248, 470)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(117, 35)
        Me.btnClose.TabIndex = 21
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblPointStatus
        '
        Me.lblPointStatus.AutoSize = True
        Me.lblPointStatus.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPointStatus.Location = New System.Drawing.Point(219, 28)
        Me.lblPointStatus.Name = "lblPointStatus"
        Me.lblPointStatus.Size = New System.Drawing.Size(103, 15)
        Me.lblPointStatus.TabIndex = 22
        Me.lblPointStatus.Text = "(no point selected)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnPickPoint)
        Me.GroupBox3.Controls.Add(Me.lblPointStatus)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 1)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(353, 61)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        '
        'btnPickPoint
        '
        Me.btnPickPoint.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickPoint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPickPoint.Location = New System.Drawing.Point(17, 22)
        Me.btnPickPoint.Name = "btnPickPoint"
        Me.btnPickPoint.Size = New System.Drawing.Size(172, 27)
        Me.btnPickPoint.TabIndex = 23
        Me.btnPickPoint.Text = "Set Label Location"
        Me.btnPickPoint.UseVisualStyleBackColor = True
        '
        'txtY
        '
        Me.txtY.Location = New System.Drawing.Point(460, 161)
        Me.txtY.Name = "txtY"
        Me.txtY.Size = New System.Drawing.Size(100, 23)
        Me.txtY.TabIndex = 26
        Me.txtY.Text = "1000"
        Me.txtY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtY.Visible = False
        '
        'txtX
        '
        Me.txtX.Location = New System.Drawing.Point(460, 139)
        Me.txtX.Name = "txtX"
        Me.txtX.Size = New System.Drawing.Size(100, 23)
        Me.txtX.TabIndex = 25
        Me.txtX.Text = "1000"
        Me.txtX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtX.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.cboSurface)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 406)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(353, 58)
        Me.GroupBox4.TabIndex = 28
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Elevation"
        '
        'btnAddLabel
        '
        Me.btnAddLabel.Image = My.Resources.Resources.Add_16x16
        Me.btnAddLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddLabel.Location = New System.Drawing.Point(12, 470)
        Me.btnAddLabel.Name = "btnAddLabel"
        Me.btnAddLabel.Size = New System.Drawing.Size(124, 35)
        Me.btnAddLabel.TabIndex = 20
        Me.btnAddLabel.Text = "Add"
        Me.btnAddLabel.UseVisualStyleBackColor = True
        '
        'AJEBfrmVisAddLabel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(373, 511)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.txtY)
        Me.Controls.Add(Me.txtX)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnAddLabel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmVisAddLabel"
        Me.Text = "Labels"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboLabelStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvProperties As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnAddLabel As System.Windows.Forms.Button
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents txtSuffix As System.Windows.Forms.TextBox
    Friend WithEvents txtPrefix As System.Windows.Forms.TextBox
    Friend WithEvents lblPointStatus As System.Windows.Forms.Label
    Friend WithEvents btnPickPoint As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents chkAddNewLine As System.Windows.Forms.CheckBox
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents cboSurface As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOffset As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
End Class
