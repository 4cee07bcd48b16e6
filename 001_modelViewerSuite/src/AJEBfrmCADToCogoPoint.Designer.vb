<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCADToCogoPoint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmCADToCogoPoint))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnPickLayer1 = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grpTextLayer = New System.Windows.Forms.GroupBox()
        Me.btnPickLayer2 = New System.Windows.Forms.Button()
        Me.cboElevationTextLayer = New System.Windows.Forms.ComboBox()
        Me.cboElevation = New System.Windows.Forms.ComboBox()
        Me.grpElevationAttribute = New System.Windows.Forms.GroupBox()
        Me.txtElevationAttribute = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.grpTextLayer2 = New System.Windows.Forms.GroupBox()
        Me.btnPickLayer3 = New System.Windows.Forms.Button()
        Me.cboDescriptionTextLayer = New System.Windows.Forms.ComboBox()
        Me.cboDescription = New System.Windows.Forms.ComboBox()
        Me.grpDefaultDesc = New System.Windows.Forms.GroupBox()
        Me.txtDefaultDescription = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpDescriptionAttribute = New System.Windows.Forms.GroupBox()
        Me.txtDescriptionAttribute = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnEditCodeStyleTables = New System.Windows.Forms.Button()
        Me.cboCodeStyleTables = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnEditPointStyles = New System.Windows.Forms.Button()
        Me.cboDefaultPointStyle = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboObjectType = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboLayers = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCreatePoints = New System.Windows.Forms.Button()
        Me.lblInformation = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.grpTextLayer.SuspendLayout()
        Me.grpElevationAttribute.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.grpTextLayer2.SuspendLayout()
        Me.grpDefaultDesc.SuspendLayout()
        Me.grpDescriptionAttribute.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnPickLayer1)
        Me.GroupBox1.Controls.Add(Me.TabControl1)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.cboObjectType)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboLayers)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(431, 475)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnPickLayer1
        '
        Me.btnPickLayer1.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickLayer1.Location = New System.Drawing.Point(388, 16)
        Me.btnPickLayer1.Name = "btnPickLayer1"
        Me.btnPickLayer1.Size = New System.Drawing.Size(29, 26)
        Me.btnPickLayer1.TabIndex = 14
        Me.btnPickLayer1.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(19, 85)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(398, 286)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.grpTextLayer)
        Me.TabPage1.Controls.Add(Me.cboElevation)
        Me.TabPage1.Controls.Add(Me.grpElevationAttribute)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(390, 258)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Elevations"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Type:"
        '
        'grpTextLayer
        '
        Me.grpTextLayer.Controls.Add(Me.btnPickLayer2)
        Me.grpTextLayer.Controls.Add(Me.cboElevationTextLayer)
        Me.grpTextLayer.Location = New System.Drawing.Point(65, 113)
        Me.grpTextLayer.Name = "grpTextLayer"
        Me.grpTextLayer.Size = New System.Drawing.Size(310, 63)
        Me.grpTextLayer.TabIndex = 14
        Me.grpTextLayer.TabStop = False
        Me.grpTextLayer.Text = "Text Layer"
        '
        'btnPickLayer2
        '
        Me.btnPickLayer2.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickLayer2.Location = New System.Drawing.Point(265, 22)
        Me.btnPickLayer2.Name = "btnPickLayer2"
        Me.btnPickLayer2.Size = New System.Drawing.Size(29, 26)
        Me.btnPickLayer2.TabIndex = 15
        Me.btnPickLayer2.UseVisualStyleBackColor = True
        '
        'cboElevationTextLayer
        '
        Me.cboElevationTextLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboElevationTextLayer.FormattingEnabled = True
        Me.cboElevationTextLayer.Location = New System.Drawing.Point(19, 22)
        Me.cboElevationTextLayer.Name = "cboElevationTextLayer"
        Me.cboElevationTextLayer.Size = New System.Drawing.Size(244, 23)
        Me.cboElevationTextLayer.TabIndex = 2
        '
        'cboElevation
        '
        Me.cboElevation.FormattingEnabled = True
        Me.cboElevation.Items.AddRange(New Object() {"Object Z", "Text Contents", "Attribute", "Find Nearest Text"})
        Me.cboElevation.Location = New System.Drawing.Point(65, 13)
        Me.cboElevation.Name = "cboElevation"
        Me.cboElevation.Size = New System.Drawing.Size(310, 23)
        Me.cboElevation.TabIndex = 5
        Me.cboElevation.Text = "Object Z"
        '
        'grpElevationAttribute
        '
        Me.grpElevationAttribute.Controls.Add(Me.txtElevationAttribute)
        Me.grpElevationAttribute.Location = New System.Drawing.Point(65, 44)
        Me.grpElevationAttribute.Name = "grpElevationAttribute"
        Me.grpElevationAttribute.Size = New System.Drawing.Size(310, 63)
        Me.grpElevationAttribute.TabIndex = 6
        Me.grpElevationAttribute.TabStop = False
        Me.grpElevationAttribute.Text = "Elevation Attribute"
        '
        'txtElevationAttribute
        '
        Me.txtElevationAttribute.Location = New System.Drawing.Point(19, 27)
        Me.txtElevationAttribute.Name = "txtElevationAttribute"
        Me.txtElevationAttribute.Size = New System.Drawing.Size(270, 23)
        Me.txtElevationAttribute.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.grpTextLayer2)
        Me.TabPage2.Controls.Add(Me.cboDescription)
        Me.TabPage2.Controls.Add(Me.grpDefaultDesc)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.grpDescriptionAttribute)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(390, 258)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Descriptions"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'grpTextLayer2
        '
        Me.grpTextLayer2.Controls.Add(Me.btnPickLayer3)
        Me.grpTextLayer2.Controls.Add(Me.cboDescriptionTextLayer)
        Me.grpTextLayer2.Location = New System.Drawing.Point(65, 115)
        Me.grpTextLayer2.Name = "grpTextLayer2"
        Me.grpTextLayer2.Size = New System.Drawing.Size(310, 63)
        Me.grpTextLayer2.TabIndex = 15
        Me.grpTextLayer2.TabStop = False
        Me.grpTextLayer2.Text = "Text Layer"
        '
        'btnPickLayer3
        '
        Me.btnPickLayer3.Image = My.Resources.Resources.PickFromDrawing
        Me.btnPickLayer3.Location = New System.Drawing.Point(271, 22)
        Me.btnPickLayer3.Name = "btnPickLayer3"
        Me.btnPickLayer3.Size = New System.Drawing.Size(29, 26)
        Me.btnPickLayer3.TabIndex = 16
        Me.btnPickLayer3.UseVisualStyleBackColor = True
        '
        'cboDescriptionTextLayer
        '
        Me.cboDescriptionTextLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDescriptionTextLayer.FormattingEnabled = True
        Me.cboDescriptionTextLayer.Location = New System.Drawing.Point(19, 22)
        Me.cboDescriptionTextLayer.Name = "cboDescriptionTextLayer"
        Me.cboDescriptionTextLayer.Size = New System.Drawing.Size(246, 23)
        Me.cboDescriptionTextLayer.TabIndex = 2
        '
        'cboDescription
        '
        Me.cboDescription.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDescription.FormattingEnabled = True
        Me.cboDescription.Items.AddRange(New Object() {"Text Contents", "Attribute", "Use Default", "Find Nearest Text"})
        Me.cboDescription.Location = New System.Drawing.Point(65, 13)
        Me.cboDescription.Name = "cboDescription"
        Me.cboDescription.Size = New System.Drawing.Size(310, 23)
        Me.cboDescription.TabIndex = 8
        '
        'grpDefaultDesc
        '
        Me.grpDefaultDesc.Controls.Add(Me.txtDefaultDescription)
        Me.grpDefaultDesc.Location = New System.Drawing.Point(65, 184)
        Me.grpDefaultDesc.Name = "grpDefaultDesc"
        Me.grpDefaultDesc.Size = New System.Drawing.Size(310, 63)
        Me.grpDefaultDesc.TabIndex = 11
        Me.grpDefaultDesc.TabStop = False
        Me.grpDefaultDesc.Text = "Default Description"
        '
        'txtDefaultDescription
        '
        Me.txtDefaultDescription.Location = New System.Drawing.Point(19, 27)
        Me.txtDefaultDescription.Name = "txtDefaultDescription"
        Me.txtDefaultDescription.Size = New System.Drawing.Size(65, 23)
        Me.txtDefaultDescription.TabIndex = 0
        Me.txtDefaultDescription.Text = "NS"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 15)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Type:"
        '
        'grpDescriptionAttribute
        '
        Me.grpDescriptionAttribute.Controls.Add(Me.txtDescriptionAttribute)
        Me.grpDescriptionAttribute.Location = New System.Drawing.Point(65, 44)
        Me.grpDescriptionAttribute.Name = "grpDescriptionAttribute"
        Me.grpDescriptionAttribute.Size = New System.Drawing.Size(310, 63)
        Me.grpDescriptionAttribute.TabIndex = 9
        Me.grpDescriptionAttribute.TabStop = False
        Me.grpDescriptionAttribute.Text = "Description Attribute"
        '
        'txtDescriptionAttribute
        '
        Me.txtDescriptionAttribute.Location = New System.Drawing.Point(19, 27)
        Me.txtDescriptionAttribute.Name = "txtDescriptionAttribute"
        Me.txtDescriptionAttribute.Size = New System.Drawing.Size(270, 23)
        Me.txtDescriptionAttribute.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnEditCodeStyleTables)
        Me.GroupBox3.Controls.Add(Me.cboCodeStyleTables)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.btnEditPointStyles)
        Me.GroupBox3.Controls.Add(Me.cboDefaultPointStyle)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(23, 377)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(394, 88)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Styles"
        '
        'btnEditCodeStyleTables
        '
        Me.btnEditCodeStyleTables.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditCodeStyleTables.Location = New System.Drawing.Point(364, 52)
        Me.btnEditCodeStyleTables.Name = "btnEditCodeStyleTables"
        Me.btnEditCodeStyleTables.Size = New System.Drawing.Size(24, 24)
        Me.btnEditCodeStyleTables.TabIndex = 57
        Me.btnEditCodeStyleTables.UseVisualStyleBackColor = True
        '
        'cboCodeStyleTables
        '
        Me.cboCodeStyleTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCodeStyleTables.FormattingEnabled = True
        Me.cboCodeStyleTables.Location = New System.Drawing.Point(120, 52)
        Me.cboCodeStyleTables.Name = "cboCodeStyleTables"
        Me.cboCodeStyleTables.Size = New System.Drawing.Size(238, 23)
        Me.cboCodeStyleTables.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 55)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 15)
        Me.Label8.TabIndex = 55
        Me.Label8.Text = "Code Set Table:"
        '
        'btnEditPointStyles
        '
        Me.btnEditPointStyles.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditPointStyles.Location = New System.Drawing.Point(364, 23)
        Me.btnEditPointStyles.Name = "btnEditPointStyles"
        Me.btnEditPointStyles.Size = New System.Drawing.Size(24, 24)
        Me.btnEditPointStyles.TabIndex = 54
        Me.btnEditPointStyles.UseVisualStyleBackColor = True
        '
        'cboDefaultPointStyle
        '
        Me.cboDefaultPointStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultPointStyle.FormattingEnabled = True
        Me.cboDefaultPointStyle.Location = New System.Drawing.Point(120, 23)
        Me.cboDefaultPointStyle.Name = "cboDefaultPointStyle"
        Me.cboDefaultPointStyle.Size = New System.Drawing.Size(238, 23)
        Me.cboDefaultPointStyle.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 15)
        Me.Label7.TabIndex = 52
        Me.Label7.Text = "Default Point Style:"
        '
        'cboObjectType
        '
        Me.cboObjectType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboObjectType.FormattingEnabled = True
        Me.cboObjectType.Items.AddRange(New Object() {"Text", "MText", "Block Reference", "Point"})
        Me.cboObjectType.Location = New System.Drawing.Point(105, 48)
        Me.cboObjectType.Name = "cboObjectType"
        Me.cboObjectType.Size = New System.Drawing.Size(312, 23)
        Me.cboObjectType.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Object Type:"
        '
        'cboLayers
        '
        Me.cboLayers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLayers.FormattingEnabled = True
        Me.cboLayers.Location = New System.Drawing.Point(105, 19)
        Me.cboLayers.Name = "cboLayers"
        Me.cboLayers.Size = New System.Drawing.Size(277, 23)
        Me.cboLayers.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Layer:"
        '
        'btnCreatePoints
        '
        Me.btnCreatePoints.Image = CType(resources.GetObject("btnCreatePoints.Image"), System.Drawing.Image)
        Me.btnCreatePoints.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreatePoints.Location = New System.Drawing.Point(12, 486)
        Me.btnCreatePoints.Name = "btnCreatePoints"
        Me.btnCreatePoints.Size = New System.Drawing.Size(158, 43)
        Me.btnCreatePoints.TabIndex = 11
        Me.btnCreatePoints.Text = "Create Cogo Points"
        Me.btnCreatePoints.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCreatePoints.UseVisualStyleBackColor = True
        '
        'lblInformation
        '
        Me.lblInformation.AutoSize = True
        Me.lblInformation.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInformation.Location = New System.Drawing.Point(188, 552)
        Me.lblInformation.Name = "lblInformation"
        Me.lblInformation.Size = New System.Drawing.Size(0, 15)
        Me.lblInformation.TabIndex = 12
        '
        'AJEBfrmCADToCogoPoint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(450, 536)
        Me.Controls.Add(Me.lblInformation)
        Me.Controls.Add(Me.btnCreatePoints)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmCADToCogoPoint"
        Me.Text = "Convert Objects To Cogo Point"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.grpTextLayer.ResumeLayout(False)
        Me.grpElevationAttribute.ResumeLayout(False)
        Me.grpElevationAttribute.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.grpTextLayer2.ResumeLayout(False)
        Me.grpDefaultDesc.ResumeLayout(False)
        Me.grpDefaultDesc.PerformLayout()
        Me.grpDescriptionAttribute.ResumeLayout(False)
        Me.grpDescriptionAttribute.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents grpDescriptionAttribute As GroupBox
    Friend WithEvents txtDescriptionAttribute As TextBox
    Friend WithEvents cboDescription As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents grpElevationAttribute As GroupBox
    Friend WithEvents txtElevationAttribute As TextBox
    Friend WithEvents cboElevation As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboObjectType As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboLayers As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnCreatePoints As Button
    Friend WithEvents grpDefaultDesc As GroupBox
    Friend WithEvents txtDefaultDescription As TextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnEditCodeStyleTables As Button
    Friend WithEvents cboCodeStyleTables As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents btnEditPointStyles As Button
    Friend WithEvents cboDefaultPointStyle As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents grpTextLayer As GroupBox
    Friend WithEvents cboElevationTextLayer As ComboBox
    Friend WithEvents lblInformation As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents grpTextLayer2 As GroupBox
    Friend WithEvents cboDescriptionTextLayer As ComboBox
    Friend WithEvents btnPickLayer1 As Button
    Friend WithEvents btnPickLayer2 As Button
    Friend WithEvents btnPickLayer3 As Button
End Class
