<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmPointStyle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmPointStyle))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkMultiSelect = New System.Windows.Forms.CheckBox()
        Me.btnAddBlocksToDrawing = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lstPointStyles = New System.Windows.Forms.ListBox()
        Me.grpDetails = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnPropertyList = New System.Windows.Forms.Button()
        Me.btnMatchAttributes = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.cboLayers = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rdoBlockFromDWG = New System.Windows.Forms.RadioButton()
        Me.rdoExternalBlock = New System.Windows.Forms.RadioButton()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.lblBlockFilename = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkViewportScale = New System.Windows.Forms.CheckBox()
        Me.chkViewportRotate = New System.Windows.Forms.CheckBox()
        Me.chkFixedSize = New System.Windows.Forms.CheckBox()
        Me.chkCADPoint = New System.Windows.Forms.CheckBox()
        Me.chkCreateBlock = New System.Windows.Forms.CheckBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.chkUseWorkingFolder = New System.Windows.Forms.CheckBox()
        Me.btnSetWorkingFolder = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblWorkingFolder = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnSaveCurrent = New System.Windows.Forms.Button()
        Me.btnMigrateSettings = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkMultiSelect)
        Me.GroupBox1.Controls.Add(Me.btnAddBlocksToDrawing)
        Me.GroupBox1.Controls.Add(Me.btnDelete)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.lstPointStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(213, 503)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Styles"
        '
        'chkMultiSelect
        '
        Me.chkMultiSelect.AutoSize = True
        Me.chkMultiSelect.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMultiSelect.Location = New System.Drawing.Point(10, 25)
        Me.chkMultiSelect.Name = "chkMultiSelect"
        Me.chkMultiSelect.Size = New System.Drawing.Size(146, 19)
        Me.chkMultiSelect.TabIndex = 33
        Me.chkMultiSelect.Text = "Multi Select (for delete)"
        Me.chkMultiSelect.UseVisualStyleBackColor = True
        '
        'btnAddBlocksToDrawing
        '
        Me.btnAddBlocksToDrawing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddBlocksToDrawing.Image = My.Resources.Resources.Add_16x16
        Me.btnAddBlocksToDrawing.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddBlocksToDrawing.Location = New System.Drawing.Point(7, 473)
        Me.btnAddBlocksToDrawing.Name = "btnAddBlocksToDrawing"
        Me.btnAddBlocksToDrawing.Size = New System.Drawing.Size(198, 23)
        Me.btnAddBlocksToDrawing.TabIndex = 27
        Me.btnAddBlocksToDrawing.Text = "      Add Blocks To Drawing"
        Me.btnAddBlocksToDrawing.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(7, 447)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(198, 23)
        Me.btnDelete.TabIndex = 26
        Me.btnDelete.Text = "      Delete Style(s)"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Image = My.Resources.Resources.Add_16x16
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.Location = New System.Drawing.Point(7, 421)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(198, 23)
        Me.btnAdd.TabIndex = 25
        Me.btnAdd.Text = "      Add Style"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lstPointStyles
        '
        Me.lstPointStyles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstPointStyles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstPointStyles.FormattingEnabled = True
        Me.lstPointStyles.ItemHeight = 15
        Me.lstPointStyles.Location = New System.Drawing.Point(5, 52)
        Me.lstPointStyles.Name = "lstPointStyles"
        Me.lstPointStyles.Size = New System.Drawing.Size(201, 347)
        Me.lstPointStyles.TabIndex = 1
        '
        'grpDetails
        '
        Me.grpDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDetails.Controls.Add(Me.Label3)
        Me.grpDetails.Controls.Add(Me.GroupBox5)
        Me.grpDetails.Controls.Add(Me.txtName)
        Me.grpDetails.Controls.Add(Me.Label1)
        Me.grpDetails.Controls.Add(Me.GroupBox6)
        Me.grpDetails.Controls.Add(Me.GroupBox4)
        Me.grpDetails.Controls.Add(Me.GroupBox3)
        Me.grpDetails.Enabled = False
        Me.grpDetails.Location = New System.Drawing.Point(228, 7)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(417, 503)
        Me.grpDetails.TabIndex = 1
        Me.grpDetails.TabStop = False
        Me.grpDetails.Text = "Details"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 442)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(393, 28)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Note: If you rename a Style, please confirm 'Match Block Attributes'. "
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.btnPropertyList)
        Me.GroupBox5.Controls.Add(Me.btnMatchAttributes)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 366)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(391, 72)
        Me.GroupBox5.TabIndex = 26
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Setup"
        '
        'btnPropertyList
        '
        Me.btnPropertyList.Location = New System.Drawing.Point(14, 25)
        Me.btnPropertyList.Name = "btnPropertyList"
        Me.btnPropertyList.Size = New System.Drawing.Size(145, 31)
        Me.btnPropertyList.TabIndex = 2
        Me.btnPropertyList.Text = "Point Property List"
        Me.btnPropertyList.UseVisualStyleBackColor = True
        '
        'btnMatchAttributes
        '
        Me.btnMatchAttributes.Location = New System.Drawing.Point(165, 25)
        Me.btnMatchAttributes.Name = "btnMatchAttributes"
        Me.btnMatchAttributes.Size = New System.Drawing.Size(145, 31)
        Me.btnMatchAttributes.TabIndex = 3
        Me.btnMatchAttributes.Text = "Match Block Attributes"
        Me.btnMatchAttributes.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(102, 29)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(292, 23)
        Me.txtName.TabIndex = 25
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 15)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Style Name:"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.cboLayers)
        Me.GroupBox6.Location = New System.Drawing.Point(13, 58)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(391, 59)
        Me.GroupBox6.TabIndex = 3
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Layer"
        '
        'cboLayers
        '
        Me.cboLayers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLayers.FormattingEnabled = True
        Me.cboLayers.Location = New System.Drawing.Point(17, 23)
        Me.cboLayers.Name = "cboLayers"
        Me.cboLayers.Size = New System.Drawing.Size(364, 23)
        Me.cboLayers.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.rdoBlockFromDWG)
        Me.GroupBox4.Controls.Add(Me.rdoExternalBlock)
        Me.GroupBox4.Controls.Add(Me.btnOpen)
        Me.GroupBox4.Controls.Add(Me.lblBlockFilename)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 202)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(391, 158)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Block"
        '
        'rdoBlockFromDWG
        '
        Me.rdoBlockFromDWG.AutoSize = True
        Me.rdoBlockFromDWG.Location = New System.Drawing.Point(203, 23)
        Me.rdoBlockFromDWG.Name = "rdoBlockFromDWG"
        Me.rdoBlockFromDWG.Size = New System.Drawing.Size(129, 19)
        Me.rdoBlockFromDWG.TabIndex = 45
        Me.rdoBlockFromDWG.Text = "Block from drawing"
        Me.rdoBlockFromDWG.UseVisualStyleBackColor = True
        '
        'rdoExternalBlock
        '
        Me.rdoExternalBlock.AutoSize = True
        Me.rdoExternalBlock.Checked = True
        Me.rdoExternalBlock.Location = New System.Drawing.Point(18, 23)
        Me.rdoExternalBlock.Name = "rdoExternalBlock"
        Me.rdoExternalBlock.Size = New System.Drawing.Size(169, 19)
        Me.rdoExternalBlock.TabIndex = 44
        Me.rdoExternalBlock.TabStop = True
        Me.rdoExternalBlock.Text = "Reference external .dwg file"
        Me.rdoExternalBlock.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpen.Image = CType(resources.GetObject("btnOpen.Image"), System.Drawing.Image)
        Me.btnOpen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpen.Location = New System.Drawing.Point(14, 49)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(368, 27)
        Me.btnOpen.TabIndex = 43
        Me.btnOpen.Text = "Select Block"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'lblBlockFilename
        '
        Me.lblBlockFilename.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBlockFilename.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBlockFilename.Location = New System.Drawing.Point(14, 79)
        Me.lblBlockFilename.Name = "lblBlockFilename"
        Me.lblBlockFilename.Size = New System.Drawing.Size(368, 66)
        Me.lblBlockFilename.TabIndex = 4
        Me.lblBlockFilename.Text = "No block specified."
        Me.lblBlockFilename.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.chkViewportScale)
        Me.GroupBox3.Controls.Add(Me.chkViewportRotate)
        Me.GroupBox3.Controls.Add(Me.chkFixedSize)
        Me.GroupBox3.Controls.Add(Me.chkCADPoint)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 119)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(391, 77)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Display"
        '
        'chkViewportScale
        '
        Me.chkViewportScale.AutoSize = True
        Me.chkViewportScale.Location = New System.Drawing.Point(14, 25)
        Me.chkViewportScale.Name = "chkViewportScale"
        Me.chkViewportScale.Size = New System.Drawing.Size(103, 19)
        Me.chkViewportScale.TabIndex = 8
        Me.chkViewportScale.Text = "Viewport Scale"
        Me.chkViewportScale.UseVisualStyleBackColor = True
        '
        'chkViewportRotate
        '
        Me.chkViewportRotate.AutoSize = True
        Me.chkViewportRotate.Location = New System.Drawing.Point(14, 50)
        Me.chkViewportRotate.Name = "chkViewportRotate"
        Me.chkViewportRotate.Size = New System.Drawing.Size(110, 19)
        Me.chkViewportRotate.TabIndex = 7
        Me.chkViewportRotate.Text = "Viewport Rotate"
        Me.chkViewportRotate.UseVisualStyleBackColor = True
        '
        'chkFixedSize
        '
        Me.chkFixedSize.AutoSize = True
        Me.chkFixedSize.Location = New System.Drawing.Point(130, 25)
        Me.chkFixedSize.Name = "chkFixedSize"
        Me.chkFixedSize.Size = New System.Drawing.Size(79, 19)
        Me.chkFixedSize.TabIndex = 6
        Me.chkFixedSize.Text = "Fixed Size "
        Me.chkFixedSize.UseVisualStyleBackColor = True
        '
        'chkCADPoint
        '
        Me.chkCADPoint.AutoSize = True
        Me.chkCADPoint.Location = New System.Drawing.Point(130, 50)
        Me.chkCADPoint.Name = "chkCADPoint"
        Me.chkCADPoint.Size = New System.Drawing.Size(81, 19)
        Me.chkCADPoint.TabIndex = 4
        Me.chkCADPoint.Text = "CAD Point"
        Me.chkCADPoint.UseVisualStyleBackColor = True
        '
        'chkCreateBlock
        '
        Me.chkCreateBlock.AutoSize = True
        Me.chkCreateBlock.Checked = True
        Me.chkCreateBlock.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCreateBlock.Enabled = False
        Me.chkCreateBlock.Location = New System.Drawing.Point(187, 523)
        Me.chkCreateBlock.Name = "chkCreateBlock"
        Me.chkCreateBlock.Size = New System.Drawing.Size(55, 19)
        Me.chkCreateBlock.TabIndex = 3
        Me.chkCreateBlock.Text = "Block"
        Me.chkCreateBlock.UseVisualStyleBackColor = True
        Me.chkCreateBlock.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(493, 574)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(152, 35)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "Save and Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'chkUseWorkingFolder
        '
        Me.chkUseWorkingFolder.AutoSize = True
        Me.chkUseWorkingFolder.Location = New System.Drawing.Point(7, 2)
        Me.chkUseWorkingFolder.Name = "chkUseWorkingFolder"
        Me.chkUseWorkingFolder.Size = New System.Drawing.Size(125, 19)
        Me.chkUseWorkingFolder.TabIndex = 27
        Me.chkUseWorkingFolder.Text = "Use working folder"
        Me.chkUseWorkingFolder.UseVisualStyleBackColor = True
        '
        'btnSetWorkingFolder
        '
        Me.btnSetWorkingFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSetWorkingFolder.Location = New System.Drawing.Point(484, 18)
        Me.btnSetWorkingFolder.Name = "btnSetWorkingFolder"
        Me.btnSetWorkingFolder.Size = New System.Drawing.Size(139, 29)
        Me.btnSetWorkingFolder.TabIndex = 28
        Me.btnSetWorkingFolder.Text = "Set Working Folder"
        Me.btnSetWorkingFolder.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.lblWorkingFolder)
        Me.GroupBox2.Controls.Add(Me.chkUseWorkingFolder)
        Me.GroupBox2.Controls.Add(Me.btnSetWorkingFolder)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 511)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(636, 57)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.TabStop = False
        '
        'lblWorkingFolder
        '
        Me.lblWorkingFolder.AutoSize = True
        Me.lblWorkingFolder.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWorkingFolder.Location = New System.Drawing.Point(7, 29)
        Me.lblWorkingFolder.Name = "lblWorkingFolder"
        Me.lblWorkingFolder.Size = New System.Drawing.Size(332, 15)
        Me.lblWorkingFolder.TabIndex = 30
        Me.lblWorkingFolder.Text = "C:\ProgramData\DORMELIA\ARD\Common\common-10\Point Styles"
        '
        'btnSaveCurrent
        '
        Me.btnSaveCurrent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveCurrent.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnSaveCurrent.Location = New System.Drawing.Point(9, 574)
        Me.btnSaveCurrent.Name = "btnSaveCurrent"
        Me.btnSaveCurrent.Size = New System.Drawing.Size(152, 35)
        Me.btnSaveCurrent.TabIndex = 30
        Me.btnSaveCurrent.Text = "Save"
        Me.btnSaveCurrent.UseVisualStyleBackColor = True
        '
        'btnMigrateSettings
        '
        Me.btnMigrateSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMigrateSettings.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMigrateSettings.Location = New System.Drawing.Point(335, 574)
        Me.btnMigrateSettings.Name = "btnMigrateSettings"
        Me.btnMigrateSettings.Size = New System.Drawing.Size(152, 35)
        Me.btnMigrateSettings.TabIndex = 32
        Me.btnMigrateSettings.Text = "Migrate Settings"
        Me.btnMigrateSettings.UseVisualStyleBackColor = True
        '
        'AJEBfrmPointStyle
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(652, 614)
        Me.Controls.Add(Me.btnMigrateSettings)
        Me.Controls.Add(Me.btnSaveCurrent)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpDetails)
        Me.Controls.Add(Me.chkCreateBlock)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmPointStyle"
        Me.Text = "Point Styles"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lstPointStyles As ListBox
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents grpDetails As GroupBox
    Friend WithEvents btnClose As Button
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents cboLayers As ComboBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents btnMatchAttributes As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkCADPoint As CheckBox
    Friend WithEvents chkCreateBlock As CheckBox
    Friend WithEvents btnPropertyList As Button
    Friend WithEvents lblBlockFilename As Label
    Friend WithEvents btnOpen As Button
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents btnAddBlocksToDrawing As Button
    Friend WithEvents chkUseWorkingFolder As CheckBox
    Friend WithEvents btnSetWorkingFolder As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents lblWorkingFolder As Label
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents Label3 As Label
    Friend WithEvents chkFixedSize As CheckBox
    Friend WithEvents btnSaveCurrent As Button
    Friend WithEvents chkViewportScale As CheckBox
    Friend WithEvents chkViewportRotate As CheckBox
    Friend WithEvents btnMigrateSettings As Button
    Friend WithEvents rdoBlockFromDWG As RadioButton
    Friend WithEvents rdoExternalBlock As RadioButton
    Friend WithEvents chkMultiSelect As CheckBox
End Class
