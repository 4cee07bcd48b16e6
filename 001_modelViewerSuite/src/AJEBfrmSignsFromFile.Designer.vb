<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmSignsFromFile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmSignsFromFile))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnEditFileFormats = New System.Windows.Forms.Button()
        Me.cboFileFormat = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.lblFileNames = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtEndChainage = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtStartChainage = New System.Windows.Forms.TextBox()
        Me.cboAlignments = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtRightSideValue = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLeftSideValue = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtDefaultOffset = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboOffsetProperty = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboChainageProperty = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cboSideProperty = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnEditCodeStyleTables = New System.Windows.Forms.Button()
        Me.cboCodeStyleTables = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnEditPointStyles = New System.Windows.Forms.Button()
        Me.cboDefaultPointStyle = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnImport = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.chkNoSurface = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnEditFileFormats)
        Me.GroupBox1.Controls.Add(Me.cboFileFormat)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnOpen)
        Me.GroupBox1.Controls.Add(Me.lblFileNames)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(702, 99)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnEditFileFormats
        '
        Me.btnEditFileFormats.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditFileFormats.Location = New System.Drawing.Point(643, 63)
        Me.btnEditFileFormats.Name = "btnEditFileFormats"
        Me.btnEditFileFormats.Size = New System.Drawing.Size(24, 24)
        Me.btnEditFileFormats.TabIndex = 53
        Me.btnEditFileFormats.UseVisualStyleBackColor = True
        '
        'cboFileFormat
        '
        Me.cboFileFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFileFormat.FormattingEnabled = True
        Me.cboFileFormat.Location = New System.Drawing.Point(81, 63)
        Me.cboFileFormat.Name = "cboFileFormat"
        Me.cboFileFormat.Size = New System.Drawing.Size(556, 23)
        Me.cboFileFormat.TabIndex = 51
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 15)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "File Format:"
        '
        'btnOpen
        '
        Me.btnOpen.Image = CType(resources.GetObject("btnOpen.Image"), System.Drawing.Image)
        Me.btnOpen.Location = New System.Drawing.Point(643, 19)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(50, 38)
        Me.btnOpen.TabIndex = 49
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'lblFileNames
        '
        Me.lblFileNames.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFileNames.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblFileNames.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileNames.Location = New System.Drawing.Point(6, 19)
        Me.lblFileNames.Name = "lblFileNames"
        Me.lblFileNames.Size = New System.Drawing.Size(631, 38)
        Me.lblFileNames.TabIndex = 50
        Me.lblFileNames.Text = "Select point file(s) to import"
        Me.lblFileNames.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtEndChainage)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtStartChainage)
        Me.GroupBox2.Controls.Add(Me.cboAlignments)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 113)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(706, 89)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(282, 58)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 15)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "End Chainage:"
        '
        'txtEndChainage
        '
        Me.txtEndChainage.Location = New System.Drawing.Point(393, 55)
        Me.txtEndChainage.Name = "txtEndChainage"
        Me.txtEndChainage.Size = New System.Drawing.Size(135, 23)
        Me.txtEndChainage.TabIndex = 16
        Me.txtEndChainage.Text = "10000"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 58)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(87, 15)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Start Chainage:"
        '
        'txtStartChainage
        '
        Me.txtStartChainage.Location = New System.Drawing.Point(140, 55)
        Me.txtStartChainage.Name = "txtStartChainage"
        Me.txtStartChainage.Size = New System.Drawing.Size(135, 23)
        Me.txtStartChainage.TabIndex = 14
        Me.txtStartChainage.Text = "-10000"
        '
        'cboAlignments
        '
        Me.cboAlignments.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlignments.FormattingEnabled = True
        Me.cboAlignments.Location = New System.Drawing.Point(140, 26)
        Me.cboAlignments.Name = "cboAlignments"
        Me.cboAlignments.Size = New System.Drawing.Size(557, 23)
        Me.cboAlignments.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Alignment:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 179)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 15)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Right Side Value:"
        '
        'txtRightSideValue
        '
        Me.txtRightSideValue.Location = New System.Drawing.Point(140, 176)
        Me.txtRightSideValue.Name = "txtRightSideValue"
        Me.txtRightSideValue.Size = New System.Drawing.Size(135, 23)
        Me.txtRightSideValue.TabIndex = 12
        Me.txtRightSideValue.Text = "+1"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 150)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 15)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Left Side Value:"
        '
        'txtLeftSideValue
        '
        Me.txtLeftSideValue.Location = New System.Drawing.Point(140, 147)
        Me.txtLeftSideValue.Name = "txtLeftSideValue"
        Me.txtLeftSideValue.Size = New System.Drawing.Size(135, 23)
        Me.txtLeftSideValue.TabIndex = 10
        Me.txtLeftSideValue.Text = "-1"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 121)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 15)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Default Offset:"
        '
        'txtDefaultOffset
        '
        Me.txtDefaultOffset.Location = New System.Drawing.Point(140, 118)
        Me.txtDefaultOffset.Name = "txtDefaultOffset"
        Me.txtDefaultOffset.Size = New System.Drawing.Size(135, 23)
        Me.txtDefaultOffset.TabIndex = 8
        Me.txtDefaultOffset.Text = "3"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 15)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Offset Property:"
        '
        'cboOffsetProperty
        '
        Me.cboOffsetProperty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOffsetProperty.FormattingEnabled = True
        Me.cboOffsetProperty.Location = New System.Drawing.Point(140, 60)
        Me.cboOffsetProperty.Name = "cboOffsetProperty"
        Me.cboOffsetProperty.Size = New System.Drawing.Size(557, 23)
        Me.cboOffsetProperty.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Chainage Property:"
        '
        'cboChainageProperty
        '
        Me.cboChainageProperty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChainageProperty.FormattingEnabled = True
        Me.cboChainageProperty.Location = New System.Drawing.Point(140, 31)
        Me.cboChainageProperty.Name = "cboChainageProperty"
        Me.cboChainageProperty.Size = New System.Drawing.Size(557, 23)
        Me.cboChainageProperty.TabIndex = 2
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.cboChainageProperty)
        Me.GroupBox3.Controls.Add(Me.cboOffsetProperty)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.cboSideProperty)
        Me.GroupBox3.Controls.Add(Me.txtRightSideValue)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtDefaultOffset)
        Me.GroupBox3.Controls.Add(Me.txtLeftSideValue)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 208)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(706, 216)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Properties"
        '
        'cboSideProperty
        '
        Me.cboSideProperty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSideProperty.FormattingEnabled = True
        Me.cboSideProperty.Location = New System.Drawing.Point(140, 89)
        Me.cboSideProperty.Name = "cboSideProperty"
        Me.cboSideProperty.Size = New System.Drawing.Size(557, 23)
        Me.cboSideProperty.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 15)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Side Property:"
        '
        'btnEditCodeStyleTables
        '
        Me.btnEditCodeStyleTables.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditCodeStyleTables.Location = New System.Drawing.Point(673, 43)
        Me.btnEditCodeStyleTables.Name = "btnEditCodeStyleTables"
        Me.btnEditCodeStyleTables.Size = New System.Drawing.Size(24, 24)
        Me.btnEditCodeStyleTables.TabIndex = 63
        Me.btnEditCodeStyleTables.UseVisualStyleBackColor = True
        '
        'cboCodeStyleTables
        '
        Me.cboCodeStyleTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCodeStyleTables.FormattingEnabled = True
        Me.cboCodeStyleTables.Location = New System.Drawing.Point(124, 45)
        Me.cboCodeStyleTables.Name = "cboCodeStyleTables"
        Me.cboCodeStyleTables.Size = New System.Drawing.Size(547, 23)
        Me.cboCodeStyleTables.TabIndex = 59
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 15)
        Me.Label11.TabIndex = 62
        Me.Label11.Text = "Code Set Table:"
        '
        'btnEditPointStyles
        '
        Me.btnEditPointStyles.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditPointStyles.Location = New System.Drawing.Point(673, 14)
        Me.btnEditPointStyles.Name = "btnEditPointStyles"
        Me.btnEditPointStyles.Size = New System.Drawing.Size(24, 24)
        Me.btnEditPointStyles.TabIndex = 61
        Me.btnEditPointStyles.UseVisualStyleBackColor = True
        '
        'cboDefaultPointStyle
        '
        Me.cboDefaultPointStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultPointStyle.FormattingEnabled = True
        Me.cboDefaultPointStyle.Location = New System.Drawing.Point(124, 16)
        Me.cboDefaultPointStyle.Name = "cboDefaultPointStyle"
        Me.cboDefaultPointStyle.Size = New System.Drawing.Size(547, 23)
        Me.cboDefaultPointStyle.TabIndex = 58
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(107, 15)
        Me.Label12.TabIndex = 60
        Me.Label12.Text = "Default Point Style:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cboDefaultPointStyle)
        Me.GroupBox4.Controls.Add(Me.btnEditCodeStyleTables)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.cboCodeStyleTables)
        Me.GroupBox4.Controls.Add(Me.btnEditPointStyles)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 430)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(707, 86)
        Me.GroupBox4.TabIndex = 64
        Me.GroupBox4.TabStop = False
        '
        'btnImport
        '
        Me.btnImport.Image = My.Resources.Resources.ImportPoints32x32
        Me.btnImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImport.Location = New System.Drawing.Point(12, 522)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(135, 35)
        Me.btnImport.TabIndex = 65
        Me.btnImport.Text = "Import Points"
        Me.btnImport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(607, 522)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(112, 35)
        Me.btnClose.TabIndex = 66
        Me.btnClose.Text = "Cancel"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'chkNoSurface
        '
        Me.chkNoSurface.AutoSize = True
        Me.chkNoSurface.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNoSurface.Location = New System.Drawing.Point(152, 534)
        Me.chkNoSurface.Name = "chkNoSurface"
        Me.chkNoSurface.Size = New System.Drawing.Size(245, 19)
        Me.chkNoSurface.TabIndex = 61
        Me.chkNoSurface.Text = "Turn off surface creation in 'Point Groups' "
        Me.chkNoSurface.UseVisualStyleBackColor = True
        '
        'AJEBfrmSignsFromFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(725, 563)
        Me.Controls.Add(Me.chkNoSurface)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmSignsFromFile"
        Me.Text = "Import Cogo Points By Alignment"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtRightSideValue As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtLeftSideValue As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtDefaultOffset As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cboOffsetProperty As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboChainageProperty As ComboBox
    Friend WithEvents cboAlignments As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnEditFileFormats As Button
    Friend WithEvents cboFileFormat As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnOpen As Button
    Friend WithEvents lblFileNames As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtEndChainage As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtStartChainage As TextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnEditCodeStyleTables As Button
    Friend WithEvents cboCodeStyleTables As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents btnEditPointStyles As Button
    Friend WithEvents cboDefaultPointStyle As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents btnImport As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cboSideProperty As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents chkNoSurface As CheckBox
End Class
