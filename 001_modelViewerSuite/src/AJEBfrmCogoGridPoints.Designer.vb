<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCogoGridPoints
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmCogoGridPoints))
        Me.btnCreatePoint = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPointCode = New System.Windows.Forms.TextBox()
        Me.grpElevation = New System.Windows.Forms.GroupBox()
        Me.chkDynamic = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboSurfaceList2 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboSurfaceList = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnEditCodeStyleTables = New System.Windows.Forms.Button()
        Me.cboCodeStyleTables = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnEditPointStyles = New System.Windows.Forms.Button()
        Me.cboDefaultPointStyle = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtYSpacing = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtXSpacing = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblBottomLeft = New System.Windows.Forms.Label()
        Me.btnSelectBottomLeft = New System.Windows.Forms.Button()
        Me.btnSelectTopRight = New System.Windows.Forms.Button()
        Me.lblTopRight = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2.SuspendLayout()
        Me.grpElevation.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCreatePoint
        '
        Me.btnCreatePoint.Image = CType(resources.GetObject("btnCreatePoint.Image"), System.Drawing.Image)
        Me.btnCreatePoint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreatePoint.Location = New System.Drawing.Point(12, 467)
        Me.btnCreatePoint.Name = "btnCreatePoint"
        Me.btnCreatePoint.Size = New System.Drawing.Size(304, 39)
        Me.btnCreatePoint.TabIndex = 5
        Me.btnCreatePoint.Text = "Create Points"
        Me.btnCreatePoint.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtPointCode)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(305, 53)
        Me.GroupBox2.TabIndex = 0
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
        Me.txtPointCode.Location = New System.Drawing.Point(120, 19)
        Me.txtPointCode.Name = "txtPointCode"
        Me.txtPointCode.Size = New System.Drawing.Size(140, 23)
        Me.txtPointCode.TabIndex = 0
        Me.txtPointCode.Text = "GRID"
        Me.txtPointCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpElevation
        '
        Me.grpElevation.Controls.Add(Me.chkDynamic)
        Me.grpElevation.Controls.Add(Me.Label3)
        Me.grpElevation.Controls.Add(Me.cboSurfaceList2)
        Me.grpElevation.Controls.Add(Me.Label2)
        Me.grpElevation.Controls.Add(Me.cboSurfaceList)
        Me.grpElevation.Location = New System.Drawing.Point(12, 62)
        Me.grpElevation.Name = "grpElevation"
        Me.grpElevation.Size = New System.Drawing.Size(305, 110)
        Me.grpElevation.TabIndex = 1
        Me.grpElevation.TabStop = False
        Me.grpElevation.Text = "Elevations"
        '
        'chkDynamic
        '
        Me.chkDynamic.AutoSize = True
        Me.chkDynamic.Checked = True
        Me.chkDynamic.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDynamic.Location = New System.Drawing.Point(120, 80)
        Me.chkDynamic.Name = "chkDynamic"
        Me.chkDynamic.Size = New System.Drawing.Size(73, 19)
        Me.chkDynamic.TabIndex = 2
        Me.chkDynamic.Text = "Dynamic"
        Me.chkDynamic.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 15)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Surface 2:"
        '
        'cboSurfaceList2
        '
        Me.cboSurfaceList2.FormattingEnabled = True
        Me.cboSurfaceList2.Location = New System.Drawing.Point(120, 51)
        Me.cboSurfaceList2.Name = "cboSurfaceList2"
        Me.cboSurfaceList2.Size = New System.Drawing.Size(140, 23)
        Me.cboSurfaceList2.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 15)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Surface 1:"
        '
        'cboSurfaceList
        '
        Me.cboSurfaceList.FormattingEnabled = True
        Me.cboSurfaceList.Location = New System.Drawing.Point(120, 22)
        Me.cboSurfaceList.Name = "cboSurfaceList"
        Me.cboSurfaceList.Size = New System.Drawing.Size(140, 23)
        Me.cboSurfaceList.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnEditCodeStyleTables)
        Me.GroupBox3.Controls.Add(Me.cboCodeStyleTables)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.btnEditPointStyles)
        Me.GroupBox3.Controls.Add(Me.cboDefaultPointStyle)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 175)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(305, 97)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Style"
        '
        'btnEditCodeStyleTables
        '
        Me.btnEditCodeStyleTables.Image = Global.modelViewerSuite.My.Resources.Resources.Edit_16x16
        Me.btnEditCodeStyleTables.Location = New System.Drawing.Point(266, 56)
        Me.btnEditCodeStyleTables.Name = "btnEditCodeStyleTables"
        Me.btnEditCodeStyleTables.Size = New System.Drawing.Size(24, 24)
        Me.btnEditCodeStyleTables.TabIndex = 3
        Me.btnEditCodeStyleTables.UseVisualStyleBackColor = True
        '
        'cboCodeStyleTables
        '
        Me.cboCodeStyleTables.FormattingEnabled = True
        Me.cboCodeStyleTables.Location = New System.Drawing.Point(120, 56)
        Me.cboCodeStyleTables.Name = "cboCodeStyleTables"
        Me.cboCodeStyleTables.Size = New System.Drawing.Size(140, 23)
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
        Me.btnEditPointStyles.Image = Global.modelViewerSuite.My.Resources.Resources.Edit_16x16
        Me.btnEditPointStyles.Location = New System.Drawing.Point(266, 27)
        Me.btnEditPointStyles.Name = "btnEditPointStyles"
        Me.btnEditPointStyles.Size = New System.Drawing.Size(24, 24)
        Me.btnEditPointStyles.TabIndex = 1
        Me.btnEditPointStyles.UseVisualStyleBackColor = True
        '
        'cboDefaultPointStyle
        '
        Me.cboDefaultPointStyle.FormattingEnabled = True
        Me.cboDefaultPointStyle.Location = New System.Drawing.Point(120, 27)
        Me.cboDefaultPointStyle.Name = "cboDefaultPointStyle"
        Me.cboDefaultPointStyle.Size = New System.Drawing.Size(140, 23)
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtYSpacing)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtXSpacing)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 277)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(305, 86)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Grid:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 15)
        Me.Label5.TabIndex = 57
        Me.Label5.Text = "Y Spacing:"
        '
        'txtYSpacing
        '
        Me.txtYSpacing.Location = New System.Drawing.Point(120, 51)
        Me.txtYSpacing.Name = "txtYSpacing"
        Me.txtYSpacing.Size = New System.Drawing.Size(140, 23)
        Me.txtYSpacing.TabIndex = 1
        Me.txtYSpacing.Text = "10"
        Me.txtYSpacing.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(17, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 15)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "X Spacing:"
        '
        'txtXSpacing
        '
        Me.txtXSpacing.Location = New System.Drawing.Point(120, 22)
        Me.txtXSpacing.Name = "txtXSpacing"
        Me.txtXSpacing.Size = New System.Drawing.Size(140, 23)
        Me.txtXSpacing.TabIndex = 0
        Me.txtXSpacing.Text = "10"
        Me.txtXSpacing.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 15)
        Me.Label6.TabIndex = 59
        Me.Label6.Text = "Bottom Left:"
        '
        'lblBottomLeft
        '
        Me.lblBottomLeft.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBottomLeft.Location = New System.Drawing.Point(117, 29)
        Me.lblBottomLeft.Name = "lblBottomLeft"
        Me.lblBottomLeft.Size = New System.Drawing.Size(132, 23)
        Me.lblBottomLeft.TabIndex = 60
        Me.lblBottomLeft.Text = "Not Set"
        '
        'btnSelectBottomLeft
        '
        Me.btnSelectBottomLeft.Image = Global.modelViewerSuite.My.Resources.Resources.PickFromDrawing
        Me.btnSelectBottomLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectBottomLeft.Location = New System.Drawing.Point(266, 22)
        Me.btnSelectBottomLeft.Name = "btnSelectBottomLeft"
        Me.btnSelectBottomLeft.Size = New System.Drawing.Size(27, 30)
        Me.btnSelectBottomLeft.TabIndex = 0
        Me.btnSelectBottomLeft.UseVisualStyleBackColor = True
        '
        'btnSelectTopRight
        '
        Me.btnSelectTopRight.Image = Global.modelViewerSuite.My.Resources.Resources.PickFromDrawing
        Me.btnSelectTopRight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectTopRight.Location = New System.Drawing.Point(266, 52)
        Me.btnSelectTopRight.Name = "btnSelectTopRight"
        Me.btnSelectTopRight.Size = New System.Drawing.Size(27, 30)
        Me.btnSelectTopRight.TabIndex = 1
        Me.btnSelectTopRight.UseVisualStyleBackColor = True
        '
        'lblTopRight
        '
        Me.lblTopRight.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTopRight.Location = New System.Drawing.Point(117, 59)
        Me.lblTopRight.Name = "lblTopRight"
        Me.lblTopRight.Size = New System.Drawing.Size(132, 23)
        Me.lblTopRight.TabIndex = 63
        Me.lblTopRight.Text = "Not Set"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(17, 59)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 15)
        Me.Label10.TabIndex = 62
        Me.Label10.Text = "Top Right:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.btnSelectTopRight)
        Me.GroupBox4.Controls.Add(Me.lblBottomLeft)
        Me.GroupBox4.Controls.Add(Me.btnSelectBottomLeft)
        Me.GroupBox4.Controls.Add(Me.lblTopRight)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 369)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(304, 92)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Extents"
        '
        'AJEBfrmCogoGridPoints
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(324, 512)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.grpElevation)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnCreatePoint)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmCogoGridPoints"
        Me.Text = "Cogo Point Grid"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpElevation.ResumeLayout(False)
        Me.grpElevation.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCreatePoint As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtPointCode As TextBox
    Friend WithEvents grpElevation As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboSurfaceList2 As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboSurfaceList As ComboBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnEditCodeStyleTables As Button
    Friend WithEvents cboCodeStyleTables As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents btnEditPointStyles As Button
    Friend WithEvents cboDefaultPointStyle As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblBottomLeft As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtYSpacing As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtXSpacing As TextBox
    Friend WithEvents btnSelectBottomLeft As Button
    Friend WithEvents btnSelectTopRight As Button
    Friend WithEvents lblTopRight As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents chkDynamic As CheckBox
End Class
