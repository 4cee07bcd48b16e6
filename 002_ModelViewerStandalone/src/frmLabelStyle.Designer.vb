<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLabelStyle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLabelStyle))
        lblContent = New Label()
        txtContent = New TextBox()
        btnConfirm = New Button()
        btnCancel = New Button()
        btnFont = New Button()
        btnColour = New Button()
        lblPreview = New Label()
        dropboxStyleList = New ComboBox()
        btnImportStyle = New Button()
        btnExportStyle = New Button()
        btnUnselectedColour = New Button()
        btnSelectedColour = New Button()
        btnLineColour = New Button()
        btnBgColour = New Button()
        lblWidth = New Label()
        txtWidth = New TextBox()
        lblHeight = New Label()
        txtHeight = New TextBox()
        lblTransparency = New Label()
        barTransparency = New HScrollBar()
        lblTransNum = New Label()
        lblUnselectedColour = New Label()
        lblSelectedColour = New Label()
        lblLineColour = New Label()
        lblBgColour = New Label()
        lblTextColour = New Label()
        lblTemplate = New Label()
        lblFont = New Label()
        panLabelLine = New Panel()
        lblSelected = New Label()
        Panel1 = New Panel()
        Panel1.SuspendLayout()
        SuspendLayout()
        ' 
        ' lblContent
        ' 
        lblContent.AutoSize = True
        lblContent.Location = New Point(12, 9)
        lblContent.Name = "lblContent"
        lblContent.Size = New Size(174, 15)
        lblContent.TabIndex = 0
        lblContent.Text = "Please enter the text of the label"
        ' 
        ' txtContent
        ' 
        txtContent.Location = New Point(12, 27)
        txtContent.Name = "txtContent"
        txtContent.Size = New Size(621, 23)
        txtContent.TabIndex = 1
        ' 
        ' btnConfirm
        ' 
        btnConfirm.Location = New Point(479, 255)
        btnConfirm.Name = "btnConfirm"
        btnConfirm.Size = New Size(75, 23)
        btnConfirm.TabIndex = 2
        btnConfirm.Text = "Confirm"
        btnConfirm.UseVisualStyleBackColor = True
        ' 
        ' btnCancel
        ' 
        btnCancel.Location = New Point(560, 255)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(75, 23)
        btnCancel.TabIndex = 2
        btnCancel.Text = "Cancel"
        btnCancel.UseVisualStyleBackColor = True
        ' 
        ' btnFont
        ' 
        btnFont.Location = New Point(12, 81)
        btnFont.Name = "btnFont"
        btnFont.Size = New Size(89, 23)
        btnFont.TabIndex = 2
        btnFont.Text = "Font"
        btnFont.UseVisualStyleBackColor = True
        ' 
        ' btnColour
        ' 
        btnColour.Location = New Point(13, 130)
        btnColour.Name = "btnColour"
        btnColour.Size = New Size(89, 23)
        btnColour.TabIndex = 2
        btnColour.Text = "Text Colour"
        btnColour.UseVisualStyleBackColor = True
        ' 
        ' lblPreview
        ' 
        lblPreview.AutoSize = True
        lblPreview.Location = New Point(51, 5)
        lblPreview.Name = "lblPreview"
        lblPreview.Size = New Size(0, 15)
        lblPreview.TabIndex = 0
        ' 
        ' dropboxStyleList
        ' 
        dropboxStyleList.FormattingEnabled = True
        dropboxStyleList.Location = New Point(12, 253)
        dropboxStyleList.Name = "dropboxStyleList"
        dropboxStyleList.Size = New Size(159, 23)
        dropboxStyleList.TabIndex = 3
        ' 
        ' btnImportStyle
        ' 
        btnImportStyle.Location = New Point(262, 255)
        btnImportStyle.Name = "btnImportStyle"
        btnImportStyle.Size = New Size(75, 23)
        btnImportStyle.TabIndex = 2
        btnImportStyle.Text = "Import"
        btnImportStyle.UseVisualStyleBackColor = True
        ' 
        ' btnExportStyle
        ' 
        btnExportStyle.Location = New Point(181, 255)
        btnExportStyle.Name = "btnExportStyle"
        btnExportStyle.Size = New Size(75, 23)
        btnExportStyle.TabIndex = 2
        btnExportStyle.Text = "Save Style"
        btnExportStyle.UseVisualStyleBackColor = True
        ' 
        ' btnUnselectedColour
        ' 
        btnUnselectedColour.Location = New Point(141, 81)
        btnUnselectedColour.Name = "btnUnselectedColour"
        btnUnselectedColour.Size = New Size(124, 23)
        btnUnselectedColour.TabIndex = 2
        btnUnselectedColour.Text = "Label Point Colour"
        btnUnselectedColour.UseVisualStyleBackColor = True
        ' 
        ' btnSelectedColour
        ' 
        btnSelectedColour.Location = New Point(141, 130)
        btnSelectedColour.Name = "btnSelectedColour"
        btnSelectedColour.Size = New Size(124, 23)
        btnSelectedColour.TabIndex = 2
        btnSelectedColour.Text = "Selected Colour"
        btnSelectedColour.UseVisualStyleBackColor = True
        ' 
        ' btnLineColour
        ' 
        btnLineColour.Location = New Point(315, 81)
        btnLineColour.Name = "btnLineColour"
        btnLineColour.Size = New Size(124, 23)
        btnLineColour.TabIndex = 2
        btnLineColour.Text = "Label Line Colour"
        btnLineColour.UseVisualStyleBackColor = True
        ' 
        ' btnBgColour
        ' 
        btnBgColour.Location = New Point(482, 81)
        btnBgColour.Name = "btnBgColour"
        btnBgColour.Size = New Size(124, 23)
        btnBgColour.TabIndex = 2
        btnBgColour.Text = "Background Colour"
        btnBgColour.UseVisualStyleBackColor = True
        ' 
        ' lblWidth
        ' 
        lblWidth.AutoSize = True
        lblWidth.Location = New Point(315, 122)
        lblWidth.Name = "lblWidth"
        lblWidth.Size = New Size(64, 15)
        lblWidth.TabIndex = 4
        lblWidth.Text = "Line Width"
        ' 
        ' txtWidth
        ' 
        txtWidth.Location = New Point(385, 119)
        txtWidth.Name = "txtWidth"
        txtWidth.Size = New Size(53, 23)
        txtWidth.TabIndex = 5
        txtWidth.Text = "1"
        txtWidth.TextAlign = HorizontalAlignment.Center
        ' 
        ' lblHeight
        ' 
        lblHeight.AutoSize = True
        lblHeight.Location = New Point(315, 151)
        lblHeight.Name = "lblHeight"
        lblHeight.Size = New Size(68, 15)
        lblHeight.TabIndex = 4
        lblHeight.Text = "Line Height"
        ' 
        ' txtHeight
        ' 
        txtHeight.Location = New Point(385, 148)
        txtHeight.Name = "txtHeight"
        txtHeight.Size = New Size(53, 23)
        txtHeight.TabIndex = 5
        txtHeight.Text = "5"
        txtHeight.TextAlign = HorizontalAlignment.Center
        ' 
        ' lblTransparency
        ' 
        lblTransparency.AutoSize = True
        lblTransparency.Location = New Point(482, 122)
        lblTransparency.Name = "lblTransparency"
        lblTransparency.Size = New Size(144, 15)
        lblTransparency.TabIndex = 4
        lblTransparency.Text = "Background Transparency"
        ' 
        ' barTransparency
        ' 
        barTransparency.LargeChange = 1
        barTransparency.Location = New Point(482, 145)
        barTransparency.Name = "barTransparency"
        barTransparency.Size = New Size(124, 29)
        barTransparency.TabIndex = 6
        barTransparency.Value = 100
        ' 
        ' lblTransNum
        ' 
        lblTransNum.AutoSize = True
        lblTransNum.Location = New Point(609, 151)
        lblTransNum.Name = "lblTransNum"
        lblTransNum.Size = New Size(25, 15)
        lblTransNum.TabIndex = 4
        lblTransNum.Text = "100%"
        ' 
        ' lblUnselectedColour
        ' 
        lblUnselectedColour.AutoSize = True
        lblUnselectedColour.Location = New Point(141, 63)
        lblUnselectedColour.Name = "lblUnselectedColour"
        lblUnselectedColour.Size = New Size(135, 15)
        lblUnselectedColour.TabIndex = 4
        lblUnselectedColour.Text = "Unselected Point Colour"
        ' 
        ' lblSelectedColour
        ' 
        lblSelectedColour.AutoSize = True
        lblSelectedColour.Location = New Point(141, 112)
        lblSelectedColour.Name = "lblSelectedColour"
        lblSelectedColour.Size = New Size(121, 15)
        lblSelectedColour.TabIndex = 4
        lblSelectedColour.Text = "Selected Point Colour"
        ' 
        ' lblLineColour
        ' 
        lblLineColour.AutoSize = True
        lblLineColour.Location = New Point(316, 63)
        lblLineColour.Name = "lblLineColour"
        lblLineColour.Size = New Size(99, 15)
        lblLineColour.TabIndex = 4
        lblLineColour.Text = "Label Line Colour"
        ' 
        ' lblBgColour
        ' 
        lblBgColour.AutoSize = True
        lblBgColour.Location = New Point(482, 63)
        lblBgColour.Name = "lblBgColour"
        lblBgColour.Size = New Size(110, 15)
        lblBgColour.TabIndex = 4
        lblBgColour.Text = "Background Colour"
        ' 
        ' lblTextColour
        ' 
        lblTextColour.AutoSize = True
        ' lblTextColour.LiveSetting = System.Windows.Forms.Automation.AutomationLiveSetting.Polite (Mono's Windows Forms has no LiveSetting)
        lblTextColour.Location = New Point(13, 112)
        lblTextColour.Name = "lblTextColour"
        lblTextColour.Size = New Size(67, 15)
        lblTextColour.TabIndex = 4
        lblTextColour.Text = "Text Colour"
        ' 
        ' lblTemplate
        ' 
        lblTemplate.AutoSize = True
        ' lblTemplate.LiveSetting = System.Windows.Forms.Automation.AutomationLiveSetting.Polite (Mono's Windows Forms has no LiveSetting)
        lblTemplate.Location = New Point(12, 235)
        lblTemplate.Name = "lblTemplate"
        lblTemplate.Size = New Size(115, 15)
        lblTemplate.TabIndex = 4
        lblTemplate.Text = "Label Style Template"
        ' 
        ' lblFont
        ' 
        lblFont.AutoSize = True
        lblFont.Location = New Point(13, 63)
        lblFont.Name = "lblFont"
        lblFont.Size = New Size(31, 15)
        lblFont.TabIndex = 4
        lblFont.Text = "Font"
        ' 
        ' panLabelLine
        ' 
        panLabelLine.Location = New Point(51, 20)
        panLabelLine.Name = "panLabelLine"
        panLabelLine.Size = New Size(25, 36)
        panLabelLine.TabIndex = 7
        ' 
        ' lblSelected
        ' 
        lblSelected.AutoSize = True
        lblSelected.Location = New Point(479, 213)
        lblSelected.Name = "lblSelected"
        lblSelected.Size = New Size(73, 15)
        lblSelected.TabIndex = 0
        lblSelected.Text = "(Unselected)"
        lblSelected.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(panLabelLine)
        Panel1.Controls.Add(lblPreview)
        Panel1.Location = New Point(352, 183)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(125, 101)
        Panel1.TabIndex = 8
        ' 
        ' frmLabelStyle
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(651, 289)
        Controls.Add(Panel1)
        Controls.Add(barTransparency)
        Controls.Add(txtHeight)
        Controls.Add(lblHeight)
        Controls.Add(txtWidth)
        Controls.Add(lblTransNum)
        Controls.Add(lblTransparency)
        Controls.Add(lblTemplate)
        Controls.Add(lblTextColour)
        Controls.Add(lblSelectedColour)
        Controls.Add(lblBgColour)
        Controls.Add(lblLineColour)
        Controls.Add(lblFont)
        Controls.Add(lblUnselectedColour)
        Controls.Add(lblWidth)
        Controls.Add(dropboxStyleList)
        Controls.Add(btnExportStyle)
        Controls.Add(btnCancel)
        Controls.Add(btnSelectedColour)
        Controls.Add(btnColour)
        Controls.Add(btnImportStyle)
        Controls.Add(btnLineColour)
        Controls.Add(btnBgColour)
        Controls.Add(btnUnselectedColour)
        Controls.Add(btnFont)
        Controls.Add(btnConfirm)
        Controls.Add(lblSelected)
        Controls.Add(txtContent)
        Controls.Add(lblContent)
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Name = "frmLabelStyle"
        Text = "Add/Edit Label"
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents lblContent As Label
    Friend WithEvents txtContent As TextBox
    Friend WithEvents btnConfirm As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnFont As Button
    Friend WithEvents btnColour As Button
    Friend WithEvents lblPreview As Label
    Friend WithEvents dropboxStyleList As ComboBox
    Friend WithEvents btnImportStyle As Button
    Friend WithEvents btnExportStyle As Button
    Friend WithEvents btnUnselectedColour As Button
    Friend WithEvents btnSelectedColour As Button
    Friend WithEvents btnLineColour As Button
    Friend WithEvents btnBgColour As Button
    Friend WithEvents lblWidth As Label
    Friend WithEvents txtWidth As TextBox
    Friend WithEvents lblHeight As Label
    Friend WithEvents txtHeight As TextBox
    Friend WithEvents lblTransparency As Label
    Friend WithEvents barTransparency As HScrollBar
    Friend WithEvents lblTransNum As Label
    Friend WithEvents lblUnselectedColour As Label
    Friend WithEvents lblSelectedColour As Label
    Friend WithEvents lblLineColour As Label
    Friend WithEvents lblBgColour As Label
    Friend WithEvents lblTextColour As Label
    Friend WithEvents lblTemplate As Label
    Friend WithEvents lblFont As Label
    Friend WithEvents panLabelLine As Panel
    Friend WithEvents lblSelected As Label
    Friend WithEvents Panel1 As Panel
End Class
