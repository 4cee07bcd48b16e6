<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCogoPointCreate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmCogoPointCreate))
        Me.grpElevation = New System.Windows.Forms.GroupBox()
        Me.btnSecondElevation = New System.Windows.Forms.Button()
        Me.btnBasePosition = New System.Windows.Forms.Button()
        Me.chkSecondElevation = New System.Windows.Forms.CheckBox()
        Me.chkUseDynamicPosition = New System.Windows.Forms.CheckBox()
        Me.cboSurfaceList = New System.Windows.Forms.ComboBox()
        Me.lblZ = New System.Windows.Forms.Label()
        Me.chkFromSurface = New System.Windows.Forms.CheckBox()
        Me.txtZ = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtPointCode = New System.Windows.Forms.ComboBox()
        Me.btnAppendStringNumber = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkAlwaysUseDefaults = New System.Windows.Forms.CheckBox()
        Me.btnEditCodeStyleTables = New System.Windows.Forms.Button()
        Me.cboCodeStyleTables = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnEditPointStyles = New System.Windows.Forms.Button()
        Me.cboDefaultPointStyle = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnCreatePoint = New System.Windows.Forms.Button()
        Me.grpElevation.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpElevation
        '
        Me.grpElevation.Controls.Add(Me.btnSecondElevation)
        Me.grpElevation.Controls.Add(Me.btnBasePosition)
        Me.grpElevation.Controls.Add(Me.chkSecondElevation)
        Me.grpElevation.Controls.Add(Me.chkUseDynamicPosition)
        Me.grpElevation.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpElevation.Location = New System.Drawing.Point(10, 233)
        Me.grpElevation.Name = "grpElevation"
        Me.grpElevation.Size = New System.Drawing.Size(421, 95)
        Me.grpElevation.TabIndex = 1
        Me.grpElevation.TabStop = False
        Me.grpElevation.Text = "Dynamic Position"
        '
        'btnSecondElevation
        '
        Me.btnSecondElevation.Location = New System.Drawing.Point(133, 53)
        Me.btnSecondElevation.Name = "btnSecondElevation"
        Me.btnSecondElevation.Size = New System.Drawing.Size(278, 26)
        Me.btnSecondElevation.TabIndex = 1
        Me.btnSecondElevation.Text = "Setup Position"
        Me.btnSecondElevation.UseVisualStyleBackColor = True
        '
        'btnBasePosition
        '
        Me.btnBasePosition.Location = New System.Drawing.Point(133, 25)
        Me.btnBasePosition.Name = "btnBasePosition"
        Me.btnBasePosition.Size = New System.Drawing.Size(278, 26)
        Me.btnBasePosition.TabIndex = 1
        Me.btnBasePosition.Text = "Setup Position"
        Me.btnBasePosition.UseVisualStyleBackColor = True
        '
        'chkSecondElevation
        '
        Me.chkSecondElevation.AutoSize = True
        Me.chkSecondElevation.Location = New System.Drawing.Point(10, 58)
        Me.chkSecondElevation.Name = "chkSecondElevation"
        Me.chkSecondElevation.Size = New System.Drawing.Size(114, 19)
        Me.chkSecondElevation.TabIndex = 0
        Me.chkSecondElevation.Text = "Second Elevation"
        Me.chkSecondElevation.UseVisualStyleBackColor = True
        '
        'chkUseDynamicPosition
        '
        Me.chkUseDynamicPosition.AutoSize = True
        Me.chkUseDynamicPosition.Location = New System.Drawing.Point(10, 30)
        Me.chkUseDynamicPosition.Name = "chkUseDynamicPosition"
        Me.chkUseDynamicPosition.Size = New System.Drawing.Size(97, 19)
        Me.chkUseDynamicPosition.TabIndex = 0
        Me.chkUseDynamicPosition.Text = "Dynamic XYZ"
        Me.chkUseDynamicPosition.UseVisualStyleBackColor = True
        '
        'cboSurfaceList
        '
        Me.cboSurfaceList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSurfaceList.Enabled = False
        Me.cboSurfaceList.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.cboSurfaceList.FormattingEnabled = True
        Me.cboSurfaceList.Location = New System.Drawing.Point(133, 75)
        Me.cboSurfaceList.Name = "cboSurfaceList"
        Me.cboSurfaceList.Size = New System.Drawing.Size(278, 23)
        Me.cboSurfaceList.TabIndex = 1
        '
        'lblZ
        '
        Me.lblZ.AutoSize = True
        Me.lblZ.Location = New System.Drawing.Point(6, 49)
        Me.lblZ.Name = "lblZ"
        Me.lblZ.Size = New System.Drawing.Size(58, 15)
        Me.lblZ.TabIndex = 55
        Me.lblZ.Text = "Elevation:"
        '
        'chkFromSurface
        '
        Me.chkFromSurface.AutoSize = True
        Me.chkFromSurface.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic)
        Me.chkFromSurface.Location = New System.Drawing.Point(10, 77)
        Me.chkFromSurface.Name = "chkFromSurface"
        Me.chkFromSurface.Size = New System.Drawing.Size(116, 19)
        Me.chkFromSurface.TabIndex = 0
        Me.chkFromSurface.Text = "Surface Elevation"
        Me.chkFromSurface.UseVisualStyleBackColor = True
        '
        'txtZ
        '
        Me.txtZ.Location = New System.Drawing.Point(133, 46)
        Me.txtZ.Name = "txtZ"
        Me.txtZ.Size = New System.Drawing.Size(278, 23)
        Me.txtZ.TabIndex = 0
        Me.txtZ.Text = "0"
        Me.txtZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtPointCode)
        Me.GroupBox2.Controls.Add(Me.btnAppendStringNumber)
        Me.GroupBox2.Controls.Add(Me.chkFromSurface)
        Me.GroupBox2.Controls.Add(Me.cboSurfaceList)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblZ)
        Me.GroupBox2.Controls.Add(Me.txtZ)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(421, 111)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'txtPointCode
        '
        Me.txtPointCode.FormattingEnabled = True
        Me.txtPointCode.Location = New System.Drawing.Point(133, 19)
        Me.txtPointCode.Name = "txtPointCode"
        Me.txtPointCode.Size = New System.Drawing.Size(172, 23)
        Me.txtPointCode.TabIndex = 56
        '
        'btnAppendStringNumber
        '
        Me.btnAppendStringNumber.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAppendStringNumber.Location = New System.Drawing.Point(313, 19)
        Me.btnAppendStringNumber.Name = "btnAppendStringNumber"
        Me.btnAppendStringNumber.Size = New System.Drawing.Size(98, 23)
        Me.btnAppendStringNumber.TabIndex = 29
        Me.btnAppendStringNumber.Text = "Add String No."
        Me.btnAppendStringNumber.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 15)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "Code/Description:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkAlwaysUseDefaults)
        Me.GroupBox3.Controls.Add(Me.btnEditCodeStyleTables)
        Me.GroupBox3.Controls.Add(Me.cboCodeStyleTables)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.btnEditPointStyles)
        Me.GroupBox3.Controls.Add(Me.cboDefaultPointStyle)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 114)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(421, 113)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Style"
        '
        'chkAlwaysUseDefaults
        '
        Me.chkAlwaysUseDefaults.AutoSize = True
        Me.chkAlwaysUseDefaults.Checked = True
        Me.chkAlwaysUseDefaults.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAlwaysUseDefaults.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlwaysUseDefaults.Location = New System.Drawing.Point(133, 85)
        Me.chkAlwaysUseDefaults.Name = "chkAlwaysUseDefaults"
        Me.chkAlwaysUseDefaults.Size = New System.Drawing.Size(134, 19)
        Me.chkAlwaysUseDefaults.TabIndex = 58
        Me.chkAlwaysUseDefaults.Text = "Always Use Defaults"
        Me.chkAlwaysUseDefaults.UseVisualStyleBackColor = True
        '
        'btnEditCodeStyleTables
        '
        Me.btnEditCodeStyleTables.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditCodeStyleTables.Location = New System.Drawing.Point(387, 56)
        Me.btnEditCodeStyleTables.Name = "btnEditCodeStyleTables"
        Me.btnEditCodeStyleTables.Size = New System.Drawing.Size(24, 24)
        Me.btnEditCodeStyleTables.TabIndex = 57
        Me.btnEditCodeStyleTables.UseVisualStyleBackColor = True
        '
        'cboCodeStyleTables
        '
        Me.cboCodeStyleTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCodeStyleTables.FormattingEnabled = True
        Me.cboCodeStyleTables.Location = New System.Drawing.Point(133, 56)
        Me.cboCodeStyleTables.Name = "cboCodeStyleTables"
        Me.cboCodeStyleTables.Size = New System.Drawing.Size(252, 23)
        Me.cboCodeStyleTables.TabIndex = 1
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
        Me.btnEditPointStyles.Location = New System.Drawing.Point(387, 26)
        Me.btnEditPointStyles.Name = "btnEditPointStyles"
        Me.btnEditPointStyles.Size = New System.Drawing.Size(24, 24)
        Me.btnEditPointStyles.TabIndex = 54
        Me.btnEditPointStyles.UseVisualStyleBackColor = True
        '
        'cboDefaultPointStyle
        '
        Me.cboDefaultPointStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultPointStyle.FormattingEnabled = True
        Me.cboDefaultPointStyle.Location = New System.Drawing.Point(133, 27)
        Me.cboDefaultPointStyle.Name = "cboDefaultPointStyle"
        Me.cboDefaultPointStyle.Size = New System.Drawing.Size(252, 23)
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
        'btnCreatePoint
        '
        Me.btnCreatePoint.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnCreatePoint.Image = CType(resources.GetObject("btnCreatePoint.Image"), System.Drawing.Image)
        Me.btnCreatePoint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreatePoint.Location = New System.Drawing.Point(10, 334)
        Me.btnCreatePoint.Name = "btnCreatePoint"
        Me.btnCreatePoint.Size = New System.Drawing.Size(421, 39)
        Me.btnCreatePoint.TabIndex = 4
        Me.btnCreatePoint.Text = "Create Cogo Points"
        Me.btnCreatePoint.UseVisualStyleBackColor = True
        '
        'AJEBfrmCogoPointCreate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(440, 380)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.grpElevation)
        Me.Controls.Add(Me.btnCreatePoint)
        Me.Controls.Add(Me.GroupBox3)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmCogoPointCreate"
        Me.Text = "Create Cogo Points"
        Me.grpElevation.ResumeLayout(False)
        Me.grpElevation.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCreatePoint As Button
    Friend WithEvents btnBasePosition As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnEditCodeStyleTables As Button
    Friend WithEvents cboCodeStyleTables As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents btnEditPointStyles As Button
    Friend WithEvents cboDefaultPointStyle As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents chkUseDynamicPosition As CheckBox
    Friend WithEvents lblZ As Label
    Friend WithEvents txtZ As TextBox
    Friend WithEvents grpElevation As GroupBox
    Friend WithEvents cboSurfaceList As ComboBox
    Friend WithEvents chkFromSurface As CheckBox
    Friend WithEvents btnSecondElevation As Button
    Friend WithEvents chkSecondElevation As CheckBox
    Friend WithEvents btnAppendStringNumber As Button
    Friend WithEvents chkAlwaysUseDefaults As CheckBox
    Friend WithEvents txtPointCode As ComboBox
End Class
