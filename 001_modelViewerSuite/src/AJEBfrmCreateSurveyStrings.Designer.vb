<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCreateSurveyStrings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmCreateSurveyStrings))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtArcToChordRate = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSettings = New System.Windows.Forms.Button()
        Me.chkUseC3DName = New System.Windows.Forms.CheckBox()
        Me.btnPointGroups = New System.Windows.Forms.Button()
        Me.btnSurveyLineSets = New System.Windows.Forms.Button()
        Me.chkLaunchSurveyManager = New System.Windows.Forms.CheckBox()
        Me.chkOrderByPointNumber = New System.Windows.Forms.CheckBox()
        Me.cboStringSetTable = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboPointGroups = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCreateSurveryStrings = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtArcToChordRate)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btnSettings)
        Me.GroupBox1.Controls.Add(Me.chkUseC3DName)
        Me.GroupBox1.Controls.Add(Me.btnPointGroups)
        Me.GroupBox1.Controls.Add(Me.btnSurveyLineSets)
        Me.GroupBox1.Controls.Add(Me.chkLaunchSurveyManager)
        Me.GroupBox1.Controls.Add(Me.chkOrderByPointNumber)
        Me.GroupBox1.Controls.Add(Me.cboStringSetTable)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboPointGroups)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(443, 223)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtArcToChordRate
        '
        Me.txtArcToChordRate.Location = New System.Drawing.Point(233, 149)
        Me.txtArcToChordRate.Name = "txtArcToChordRate"
        Me.txtArcToChordRate.Size = New System.Drawing.Size(59, 23)
        Me.txtArcToChordRate.TabIndex = 64
        Me.txtArcToChordRate.Text = ".01"
        Me.txtArcToChordRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(128, 152)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 15)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "Arc to chord rate:"
        '
        'btnSettings
        '
        Me.btnSettings.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSettings.Image = CType(resources.GetObject("btnSettings.Image"), System.Drawing.Image)
        Me.btnSettings.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSettings.Location = New System.Drawing.Point(355, 182)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(82, 32)
        Me.btnSettings.TabIndex = 62
        Me.btnSettings.Text = "Settings"
        Me.btnSettings.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSettings.UseVisualStyleBackColor = True
        '
        'chkUseC3DName
        '
        Me.chkUseC3DName.AutoSize = True
        Me.chkUseC3DName.Enabled = False
        Me.chkUseC3DName.Location = New System.Drawing.Point(131, 124)
        Me.chkUseC3DName.Name = "chkUseC3DName"
        Me.chkUseC3DName.Size = New System.Drawing.Size(284, 19)
        Me.chkUseC3DName.TabIndex = 61
        Me.chkUseC3DName.Text = "Use Civil 3D Cogo Point 'Name' as Point Number"
        Me.chkUseC3DName.UseVisualStyleBackColor = True
        '
        'btnPointGroups
        '
        Me.btnPointGroups.Image = My.Resources.Resources.Edit_16x16
        Me.btnPointGroups.Location = New System.Drawing.Point(413, 14)
        Me.btnPointGroups.Name = "btnPointGroups"
        Me.btnPointGroups.Size = New System.Drawing.Size(24, 25)
        Me.btnPointGroups.TabIndex = 60
        Me.btnPointGroups.UseVisualStyleBackColor = True
        '
        'btnSurveyLineSets
        '
        Me.btnSurveyLineSets.Image = My.Resources.Resources.Edit_16x16
        Me.btnSurveyLineSets.Location = New System.Drawing.Point(413, 43)
        Me.btnSurveyLineSets.Name = "btnSurveyLineSets"
        Me.btnSurveyLineSets.Size = New System.Drawing.Size(24, 25)
        Me.btnSurveyLineSets.TabIndex = 59
        Me.btnSurveyLineSets.UseVisualStyleBackColor = True
        '
        'chkLaunchSurveyManager
        '
        Me.chkLaunchSurveyManager.AutoSize = True
        Me.chkLaunchSurveyManager.Location = New System.Drawing.Point(131, 99)
        Me.chkLaunchSurveyManager.Name = "chkLaunchSurveyManager"
        Me.chkLaunchSurveyManager.Size = New System.Drawing.Size(153, 19)
        Me.chkLaunchSurveyManager.TabIndex = 4
        Me.chkLaunchSurveyManager.Text = "Launch Survey Manager"
        Me.chkLaunchSurveyManager.UseVisualStyleBackColor = True
        '
        'chkOrderByPointNumber
        '
        Me.chkOrderByPointNumber.AutoSize = True
        Me.chkOrderByPointNumber.Checked = True
        Me.chkOrderByPointNumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOrderByPointNumber.Location = New System.Drawing.Point(131, 74)
        Me.chkOrderByPointNumber.Name = "chkOrderByPointNumber"
        Me.chkOrderByPointNumber.Size = New System.Drawing.Size(150, 19)
        Me.chkOrderByPointNumber.TabIndex = 0
        Me.chkOrderByPointNumber.Text = "Order by Point Number"
        Me.chkOrderByPointNumber.UseVisualStyleBackColor = True
        '
        'cboStringSetTable
        '
        Me.cboStringSetTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStringSetTable.FormattingEnabled = True
        Me.cboStringSetTable.Location = New System.Drawing.Point(131, 45)
        Me.cboStringSetTable.Name = "cboStringSetTable"
        Me.cboStringSetTable.Size = New System.Drawing.Size(276, 23)
        Me.cboStringSetTable.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Survey Line Set Table:"
        '
        'cboPointGroups
        '
        Me.cboPointGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPointGroups.FormattingEnabled = True
        Me.cboPointGroups.Location = New System.Drawing.Point(131, 16)
        Me.cboPointGroups.Name = "cboPointGroups"
        Me.cboPointGroups.Size = New System.Drawing.Size(276, 23)
        Me.cboPointGroups.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Point Group:"
        '
        'btnCreateSurveryStrings
        '
        Me.btnCreateSurveryStrings.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnCreateSurveryStrings.Image = My.Resources.Resources.ConnectPoints_Create
        Me.btnCreateSurveryStrings.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreateSurveryStrings.Location = New System.Drawing.Point(288, 231)
        Me.btnCreateSurveryStrings.Name = "btnCreateSurveryStrings"
        Me.btnCreateSurveryStrings.Size = New System.Drawing.Size(165, 36)
        Me.btnCreateSurveryStrings.TabIndex = 1
        Me.btnCreateSurveryStrings.Text = "Create Survey Strings"
        Me.btnCreateSurveryStrings.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCreateSurveryStrings.UseVisualStyleBackColor = True
        '
        'AJEBfrmCreateSurveyStrings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(459, 271)
        Me.Controls.Add(Me.btnCreateSurveryStrings)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmCreateSurveyStrings"
        Me.Text = "Create Survey Strings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents cboStringSetTable As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboPointGroups As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkOrderByPointNumber As CheckBox
    Friend WithEvents btnCreateSurveryStrings As Button
    Public WithEvents chkLaunchSurveyManager As CheckBox
    Friend WithEvents btnPointGroups As Button
    Friend WithEvents btnSurveyLineSets As Button
    Public WithEvents chkUseC3DName As CheckBox
    Friend WithEvents txtArcToChordRate As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnSettings As Button
End Class
