<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCogoPointsFromPoly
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmCogoPointsFromPoly))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnLayerPicker = New System.Windows.Forms.Button()
        Me.lblPolylineInformation = New System.Windows.Forms.Label()
        Me.btnSelectPolylines = New System.Windows.Forms.Button()
        Me.rdoBySelection = New System.Windows.Forms.RadioButton()
        Me.cboLayer = New System.Windows.Forms.ComboBox()
        Me.rdoByLayer = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnEditCodeStyleTables = New System.Windows.Forms.Button()
        Me.cboCodeStyleTables = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnEditPointStyles = New System.Windows.Forms.Button()
        Me.cboDefaultPointStyle = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtStartNumber = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtFrontToRearGrade = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAdditionalElevation = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMinimumDistance = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkCalcRearage = New System.Windows.Forms.CheckBox()
        Me.btnSetupPosition = New System.Windows.Forms.Button()
        Me.txtRoadSearchOffset = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkAutoFrontage = New System.Windows.Forms.CheckBox()
        Me.cboSurfaceList = New System.Windows.Forms.ComboBox()
        Me.rdoFromSurface = New System.Windows.Forms.RadioButton()
        Me.txtElevation = New System.Windows.Forms.TextBox()
        Me.rdoSingleElevation = New System.Windows.Forms.RadioButton()
        Me.btnCreateCogoPoints = New System.Windows.Forms.Button()
        Me.lblInformation = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnLayerPicker)
        Me.GroupBox1.Controls.Add(Me.lblPolylineInformation)
        Me.GroupBox1.Controls.Add(Me.btnSelectPolylines)
        Me.GroupBox1.Controls.Add(Me.rdoBySelection)
        Me.GroupBox1.Controls.Add(Me.cboLayer)
        Me.GroupBox1.Controls.Add(Me.rdoByLayer)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(402, 122)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Polyline Selection"
        '
        'btnLayerPicker
        '
        Me.btnLayerPicker.Image = My.Resources.Resources.PickFromDrawing1
        Me.btnLayerPicker.Location = New System.Drawing.Point(366, 33)
        Me.btnLayerPicker.Name = "btnLayerPicker"
        Me.btnLayerPicker.Size = New System.Drawing.Size(24, 24)
        Me.btnLayerPicker.TabIndex = 62
        Me.btnLayerPicker.UseVisualStyleBackColor = True
        '
        'lblPolylineInformation
        '
        Me.lblPolylineInformation.AutoSize = True
        Me.lblPolylineInformation.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPolylineInformation.Location = New System.Drawing.Point(283, 96)
        Me.lblPolylineInformation.Name = "lblPolylineInformation"
        Me.lblPolylineInformation.Size = New System.Drawing.Size(107, 15)
        Me.lblPolylineInformation.TabIndex = 4
        Me.lblPolylineInformation.Text = "0 polylines selected"
        '
        'btnSelectPolylines
        '
        Me.btnSelectPolylines.Location = New System.Drawing.Point(145, 62)
        Me.btnSelectPolylines.Name = "btnSelectPolylines"
        Me.btnSelectPolylines.Size = New System.Drawing.Size(245, 27)
        Me.btnSelectPolylines.TabIndex = 3
        Me.btnSelectPolylines.Text = "Select Polylines"
        Me.btnSelectPolylines.UseVisualStyleBackColor = True
        '
        'rdoBySelection
        '
        Me.rdoBySelection.AutoSize = True
        Me.rdoBySelection.Location = New System.Drawing.Point(23, 66)
        Me.rdoBySelection.Name = "rdoBySelection"
        Me.rdoBySelection.Size = New System.Drawing.Size(92, 19)
        Me.rdoBySelection.TabIndex = 2
        Me.rdoBySelection.Text = "By Selection:"
        Me.rdoBySelection.UseVisualStyleBackColor = True
        '
        'cboLayer
        '
        Me.cboLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLayer.FormattingEnabled = True
        Me.cboLayer.Location = New System.Drawing.Point(145, 33)
        Me.cboLayer.Name = "cboLayer"
        Me.cboLayer.Size = New System.Drawing.Size(215, 23)
        Me.cboLayer.TabIndex = 1
        '
        'rdoByLayer
        '
        Me.rdoByLayer.AutoSize = True
        Me.rdoByLayer.Checked = True
        Me.rdoByLayer.Location = New System.Drawing.Point(23, 34)
        Me.rdoByLayer.Name = "rdoByLayer"
        Me.rdoByLayer.Size = New System.Drawing.Size(72, 19)
        Me.rdoByLayer.TabIndex = 0
        Me.rdoByLayer.TabStop = True
        Me.rdoByLayer.Text = "By Layer:"
        Me.rdoByLayer.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnEditCodeStyleTables)
        Me.GroupBox2.Controls.Add(Me.cboCodeStyleTables)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.btnEditPointStyles)
        Me.GroupBox2.Controls.Add(Me.cboDefaultPointStyle)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtStartNumber)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtCode)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 11)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(402, 141)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'btnEditCodeStyleTables
        '
        Me.btnEditCodeStyleTables.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditCodeStyleTables.Location = New System.Drawing.Point(355, 105)
        Me.btnEditCodeStyleTables.Name = "btnEditCodeStyleTables"
        Me.btnEditCodeStyleTables.Size = New System.Drawing.Size(24, 24)
        Me.btnEditCodeStyleTables.TabIndex = 63
        Me.btnEditCodeStyleTables.UseVisualStyleBackColor = True
        '
        'cboCodeStyleTables
        '
        Me.cboCodeStyleTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCodeStyleTables.FormattingEnabled = True
        Me.cboCodeStyleTables.Location = New System.Drawing.Point(142, 105)
        Me.cboCodeStyleTables.Name = "cboCodeStyleTables"
        Me.cboCodeStyleTables.Size = New System.Drawing.Size(207, 23)
        Me.cboCodeStyleTables.TabIndex = 59
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(17, 110)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 15)
        Me.Label8.TabIndex = 62
        Me.Label8.Text = "Code Set Table:"
        '
        'btnEditPointStyles
        '
        Me.btnEditPointStyles.Image = My.Resources.Resources.Edit_16x16
        Me.btnEditPointStyles.Location = New System.Drawing.Point(355, 76)
        Me.btnEditPointStyles.Name = "btnEditPointStyles"
        Me.btnEditPointStyles.Size = New System.Drawing.Size(24, 24)
        Me.btnEditPointStyles.TabIndex = 61
        Me.btnEditPointStyles.UseVisualStyleBackColor = True
        '
        'cboDefaultPointStyle
        '
        Me.cboDefaultPointStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultPointStyle.FormattingEnabled = True
        Me.cboDefaultPointStyle.Location = New System.Drawing.Point(142, 76)
        Me.cboDefaultPointStyle.Name = "cboDefaultPointStyle"
        Me.cboDefaultPointStyle.Size = New System.Drawing.Size(207, 23)
        Me.cboDefaultPointStyle.TabIndex = 58
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(17, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 15)
        Me.Label7.TabIndex = 60
        Me.Label7.Text = "Default Point Style:"
        '
        'txtStartNumber
        '
        Me.txtStartNumber.Location = New System.Drawing.Point(142, 47)
        Me.txtStartNumber.Name = "txtStartNumber"
        Me.txtStartNumber.Size = New System.Drawing.Size(100, 23)
        Me.txtStartNumber.TabIndex = 3
        Me.txtStartNumber.Text = "1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Start String Number:"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(142, 18)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(100, 23)
        Me.txtCode.TabIndex = 1
        Me.txtCode.Text = "LOT"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Code:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.cboSurfaceList)
        Me.GroupBox3.Controls.Add(Me.rdoFromSurface)
        Me.GroupBox3.Controls.Add(Me.txtElevation)
        Me.GroupBox3.Controls.Add(Me.rdoSingleElevation)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 11)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(402, 335)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtFrontToRearGrade)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.txtAdditionalElevation)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.txtMinimumDistance)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.chkCalcRearage)
        Me.GroupBox4.Controls.Add(Me.btnSetupPosition)
        Me.GroupBox4.Controls.Add(Me.txtRoadSearchOffset)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.chkAutoFrontage)
        Me.GroupBox4.Location = New System.Drawing.Point(23, 90)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(351, 227)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "       Auto Frontage (Override Elevations)"
        '
        'txtFrontToRearGrade
        '
        Me.txtFrontToRearGrade.Location = New System.Drawing.Point(160, 189)
        Me.txtFrontToRearGrade.Name = "txtFrontToRearGrade"
        Me.txtFrontToRearGrade.Size = New System.Drawing.Size(100, 23)
        Me.txtFrontToRearGrade.TabIndex = 13
        Me.txtFrontToRearGrade.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(34, 192)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 15)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Grade (%):"
        '
        'txtAdditionalElevation
        '
        Me.txtAdditionalElevation.Location = New System.Drawing.Point(160, 160)
        Me.txtAdditionalElevation.Name = "txtAdditionalElevation"
        Me.txtAdditionalElevation.Size = New System.Drawing.Size(100, 23)
        Me.txtAdditionalElevation.TabIndex = 11
        Me.txtAdditionalElevation.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(34, 163)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 15)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Additional Elevation: "
        '
        'txtMinimumDistance
        '
        Me.txtMinimumDistance.Location = New System.Drawing.Point(160, 131)
        Me.txtMinimumDistance.Name = "txtMinimumDistance"
        Me.txtMinimumDistance.Size = New System.Drawing.Size(100, 23)
        Me.txtMinimumDistance.TabIndex = 9
        Me.txtMinimumDistance.Text = "20"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 15)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Minimum Distance: "
        '
        'chkCalcRearage
        '
        Me.chkCalcRearage.AutoSize = True
        Me.chkCalcRearage.Location = New System.Drawing.Point(32, 103)
        Me.chkCalcRearage.Name = "chkCalcRearage"
        Me.chkCalcRearage.Size = New System.Drawing.Size(288, 19)
        Me.chkCalcRearage.TabIndex = 7
        Me.chkCalcRearage.Text = "Reference Frontage point elevations to rear points"
        Me.chkCalcRearage.UseVisualStyleBackColor = True
        '
        'btnSetupPosition
        '
        Me.btnSetupPosition.Location = New System.Drawing.Point(22, 61)
        Me.btnSetupPosition.Name = "btnSetupPosition"
        Me.btnSetupPosition.Size = New System.Drawing.Size(300, 27)
        Me.btnSetupPosition.TabIndex = 6
        Me.btnSetupPosition.Text = "Setup Dynamic Elevations"
        Me.btnSetupPosition.UseVisualStyleBackColor = True
        '
        'txtRoadSearchOffset
        '
        Me.txtRoadSearchOffset.Location = New System.Drawing.Point(145, 27)
        Me.txtRoadSearchOffset.Name = "txtRoadSearchOffset"
        Me.txtRoadSearchOffset.Size = New System.Drawing.Size(100, 23)
        Me.txtRoadSearchOffset.TabIndex = 5
        Me.txtRoadSearchOffset.Text = "15"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "String Search Offset:"
        '
        'chkAutoFrontage
        '
        Me.chkAutoFrontage.AutoSize = True
        Me.chkAutoFrontage.Location = New System.Drawing.Point(9, 0)
        Me.chkAutoFrontage.Name = "chkAutoFrontage"
        Me.chkAutoFrontage.Size = New System.Drawing.Size(15, 14)
        Me.chkAutoFrontage.TabIndex = 0
        Me.chkAutoFrontage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAutoFrontage.UseVisualStyleBackColor = True
        '
        'cboSurfaceList
        '
        Me.cboSurfaceList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSurfaceList.FormattingEnabled = True
        Me.cboSurfaceList.Location = New System.Drawing.Point(138, 51)
        Me.cboSurfaceList.Name = "cboSurfaceList"
        Me.cboSurfaceList.Size = New System.Drawing.Size(237, 23)
        Me.cboSurfaceList.TabIndex = 6
        '
        'rdoFromSurface
        '
        Me.rdoFromSurface.AutoSize = True
        Me.rdoFromSurface.Location = New System.Drawing.Point(16, 52)
        Me.rdoFromSurface.Name = "rdoFromSurface"
        Me.rdoFromSurface.Size = New System.Drawing.Size(98, 19)
        Me.rdoFromSurface.TabIndex = 5
        Me.rdoFromSurface.Text = "From Surface:"
        Me.rdoFromSurface.UseVisualStyleBackColor = True
        '
        'txtElevation
        '
        Me.txtElevation.Location = New System.Drawing.Point(138, 22)
        Me.txtElevation.Name = "txtElevation"
        Me.txtElevation.Size = New System.Drawing.Size(100, 23)
        Me.txtElevation.TabIndex = 4
        Me.txtElevation.Text = "100"
        '
        'rdoSingleElevation
        '
        Me.rdoSingleElevation.AutoSize = True
        Me.rdoSingleElevation.Checked = True
        Me.rdoSingleElevation.Location = New System.Drawing.Point(16, 23)
        Me.rdoSingleElevation.Name = "rdoSingleElevation"
        Me.rdoSingleElevation.Size = New System.Drawing.Size(111, 19)
        Me.rdoSingleElevation.TabIndex = 1
        Me.rdoSingleElevation.TabStop = True
        Me.rdoSingleElevation.Text = "Single Elevation:"
        Me.rdoSingleElevation.UseVisualStyleBackColor = True
        '
        'btnCreateCogoPoints
        '
        Me.btnCreateCogoPoints.Image = CType(resources.GetObject("btnCreateCogoPoints.Image"), System.Drawing.Image)
        Me.btnCreateCogoPoints.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreateCogoPoints.Location = New System.Drawing.Point(10, 619)
        Me.btnCreateCogoPoints.Name = "btnCreateCogoPoints"
        Me.btnCreateCogoPoints.Size = New System.Drawing.Size(431, 38)
        Me.btnCreateCogoPoints.TabIndex = 3
        Me.btnCreateCogoPoints.Text = "Create Cogo Points"
        Me.btnCreateCogoPoints.UseVisualStyleBackColor = True
        '
        'lblInformation
        '
        Me.lblInformation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInformation.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInformation.Location = New System.Drawing.Point(10, 533)
        Me.lblInformation.Name = "lblInformation"
        Me.lblInformation.Size = New System.Drawing.Size(431, 81)
        Me.lblInformation.TabIndex = 4
        Me.lblInformation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(6, 142)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(439, 388)
        Me.TabControl1.TabIndex = 5
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(431, 360)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Cogo Point Creation"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(431, 360)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Elevations"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'AJEBfrmCogoPointsFromPoly
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(450, 662)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblInformation)
        Me.Controls.Add(Me.btnCreateCogoPoints)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmCogoPointsFromPoly"
        Me.Text = "Cogo Points from Polylines"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblPolylineInformation As Label
    Friend WithEvents btnSelectPolylines As Button
    Friend WithEvents rdoBySelection As RadioButton
    Friend WithEvents cboLayer As ComboBox
    Friend WithEvents rdoByLayer As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtStartNumber As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtCode As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnEditCodeStyleTables As Button
    Friend WithEvents cboCodeStyleTables As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents btnEditPointStyles As Button
    Friend WithEvents cboDefaultPointStyle As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents cboSurfaceList As ComboBox
    Friend WithEvents rdoFromSurface As RadioButton
    Friend WithEvents txtElevation As TextBox
    Friend WithEvents rdoSingleElevation As RadioButton
    Friend WithEvents btnCreateCogoPoints As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents btnSetupPosition As Button
    Friend WithEvents txtRoadSearchOffset As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkAutoFrontage As CheckBox
    Friend WithEvents btnLayerPicker As Button
    Friend WithEvents lblInformation As Label
    Friend WithEvents txtMinimumDistance As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents chkCalcRearage As CheckBox
    Friend WithEvents txtFrontToRearGrade As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtAdditionalElevation As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
End Class
