<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEbfrmVisLMStyle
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
        ColorDialog1 = New System.Windows.Forms.ColorDialog()
        btnClose = New System.Windows.Forms.Button()
        cboMaterial = New System.Windows.Forms.ComboBox()
        btnSave = New System.Windows.Forms.Button()
        GroupBox2 = New System.Windows.Forms.GroupBox()
        txtWidth = New System.Windows.Forms.TextBox()
        Label4 = New System.Windows.Forms.Label()
        txtGapLength = New System.Windows.Forms.TextBox()
        Label2 = New System.Windows.Forms.Label()
        txtLineLength = New System.Windows.Forms.TextBox()
        Label5 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        cboLMStyle = New System.Windows.Forms.ComboBox()
        FontDialog1 = New System.Windows.Forms.FontDialog()
        GroupBox1 = New System.Windows.Forms.GroupBox()
        rdoHatch = New System.Windows.Forms.RadioButton()
        rdoSingleLine = New System.Windows.Forms.RadioButton()
        GroupBox3 = New System.Windows.Forms.GroupBox()
        txtCalcInterval = New System.Windows.Forms.TextBox()
        Label7 = New System.Windows.Forms.Label()
        txtVerticalOffset = New System.Windows.Forms.TextBox()
        Label8 = New System.Windows.Forms.Label()
        GroupBox4 = New System.Windows.Forms.GroupBox()
        btnAddNew = New System.Windows.Forms.Button()
        btnDelete = New System.Windows.Forms.Button()
        grpWeeding = New System.Windows.Forms.GroupBox()
        txtDistanceDiff = New System.Windows.Forms.TextBox()
        Label10 = New System.Windows.Forms.Label()
        chkApplyWeeding = New System.Windows.Forms.CheckBox()
        txtAngleDiff = New System.Windows.Forms.TextBox()
        Label6 = New System.Windows.Forms.Label()
        txtElevationDiff = New System.Windows.Forms.TextBox()
        Label9 = New System.Windows.Forms.Label()
        GroupBox2.SuspendLayout()
        GroupBox1.SuspendLayout()
        GroupBox3.SuspendLayout()
        GroupBox4.SuspendLayout()
        grpWeeding.SuspendLayout()
        SuspendLayout()
        ' 
        ' btnClose
        ' 
        btnClose.Location = New System.Drawing.Point(252, 492)
        btnClose.Name = "btnClose"
        btnClose.Size = New System.Drawing.Size(150, 35)
        btnClose.TabIndex = 28
        btnClose.Text = "Close"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' cboMaterial
        ' 
        cboMaterial.FormattingEnabled = True
        cboMaterial.Location = New System.Drawing.Point(105, 22)
        cboMaterial.Name = "cboMaterial"
        cboMaterial.Size = New System.Drawing.Size(259, 23)
        cboMaterial.TabIndex = 19
        cboMaterial.Text = "Italic"
        ' 
        ' btnSave
        ' 
        btnSave.Location = New System.Drawing.Point(15, 492)
        btnSave.Name = "btnSave"
        btnSave.Size = New System.Drawing.Size(150, 35)
        btnSave.TabIndex = 27
        btnSave.Text = "OK"
        btnSave.UseVisualStyleBackColor = True
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(txtWidth)
        GroupBox2.Controls.Add(Label4)
        GroupBox2.Controls.Add(txtGapLength)
        GroupBox2.Controls.Add(Label2)
        GroupBox2.Controls.Add(txtLineLength)
        GroupBox2.Controls.Add(Label5)
        GroupBox2.Location = New System.Drawing.Point(15, 97)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New System.Drawing.Size(387, 117)
        GroupBox2.TabIndex = 25
        GroupBox2.TabStop = False
        GroupBox2.Text = "Line Details"
        ' 
        ' txtWidth
        ' 
        txtWidth.Location = New System.Drawing.Point(105, 80)
        txtWidth.Name = "txtWidth"
        txtWidth.Size = New System.Drawing.Size(259, 23)
        txtWidth.TabIndex = 24
        txtWidth.Text = ".1"
        txtWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New System.Drawing.Point(8, 83)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(42, 15)
        Label4.TabIndex = 25
        Label4.Text = "Width:"
        ' 
        ' txtGapLength
        ' 
        txtGapLength.Location = New System.Drawing.Point(105, 51)
        txtGapLength.Name = "txtGapLength"
        txtGapLength.Size = New System.Drawing.Size(259, 23)
        txtGapLength.TabIndex = 22
        txtGapLength.Text = "9"
        txtGapLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(8, 54)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(71, 15)
        Label2.TabIndex = 23
        Label2.Text = "Gap Length:"
        ' 
        ' txtLineLength
        ' 
        txtLineLength.Location = New System.Drawing.Point(105, 22)
        txtLineLength.Name = "txtLineLength"
        txtLineLength.Size = New System.Drawing.Size(259, 23)
        txtLineLength.TabIndex = 20
        txtLineLength.Text = "3"
        txtLineLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New System.Drawing.Point(8, 25)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(72, 15)
        Label5.TabIndex = 21
        Label5.Text = "Line Length:"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(8, 25)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(81, 15)
        Label3.TabIndex = 13
        Label3.Text = "Material Style:"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(12, 9)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(42, 15)
        Label1.TabIndex = 22
        Label1.Text = "Name:"
        ' 
        ' cboLMStyle
        ' 
        cboLMStyle.FormattingEnabled = True
        cboLMStyle.Location = New System.Drawing.Point(59, 6)
        cboLMStyle.Name = "cboLMStyle"
        cboLMStyle.Size = New System.Drawing.Size(289, 23)
        cboLMStyle.TabIndex = 21
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(rdoHatch)
        GroupBox1.Controls.Add(rdoSingleLine)
        GroupBox1.Location = New System.Drawing.Point(15, 38)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(387, 53)
        GroupBox1.TabIndex = 29
        GroupBox1.TabStop = False
        GroupBox1.Text = "Type"
        ' 
        ' rdoHatch
        ' 
        rdoHatch.AutoSize = True
        rdoHatch.Location = New System.Drawing.Point(118, 22)
        rdoHatch.Name = "rdoHatch"
        rdoHatch.Size = New System.Drawing.Size(75, 19)
        rdoHatch.TabIndex = 31
        rdoHatch.Text = "Coverage"
        rdoHatch.UseVisualStyleBackColor = True
        ' 
        ' rdoSingleLine
        ' 
        rdoSingleLine.AutoSize = True
        rdoSingleLine.Checked = True
        rdoSingleLine.Location = New System.Drawing.Point(15, 22)
        rdoSingleLine.Name = "rdoSingleLine"
        rdoSingleLine.Size = New System.Drawing.Size(82, 19)
        rdoSingleLine.TabIndex = 30
        rdoSingleLine.TabStop = True
        rdoSingleLine.Text = "Single Line"
        rdoSingleLine.UseVisualStyleBackColor = True
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(txtCalcInterval)
        GroupBox3.Controls.Add(Label7)
        GroupBox3.Controls.Add(txtVerticalOffset)
        GroupBox3.Controls.Add(Label8)
        GroupBox3.Font = New System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        GroupBox3.Location = New System.Drawing.Point(15, 284)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New System.Drawing.Size(387, 83)
        GroupBox3.TabIndex = 30
        GroupBox3.TabStop = False
        GroupBox3.Text = "Display Details"
        ' 
        ' txtCalcInterval
        ' 
        txtCalcInterval.Location = New System.Drawing.Point(105, 51)
        txtCalcInterval.Name = "txtCalcInterval"
        txtCalcInterval.Size = New System.Drawing.Size(259, 23)
        txtCalcInterval.TabIndex = 22
        txtCalcInterval.Text = ".3"
        txtCalcInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New System.Drawing.Point(8, 54)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(78, 15)
        Label7.TabIndex = 23
        Label7.Text = "Calc. Interval:"
        ' 
        ' txtVerticalOffset
        ' 
        txtVerticalOffset.Location = New System.Drawing.Point(105, 22)
        txtVerticalOffset.Name = "txtVerticalOffset"
        txtVerticalOffset.Size = New System.Drawing.Size(259, 23)
        txtVerticalOffset.TabIndex = 20
        txtVerticalOffset.Text = ".15"
        txtVerticalOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New System.Drawing.Point(8, 25)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(83, 15)
        Label8.TabIndex = 21
        Label8.Text = "Vertical Offset:"
        ' 
        ' GroupBox4
        ' 
        GroupBox4.Controls.Add(cboMaterial)
        GroupBox4.Controls.Add(Label3)
        GroupBox4.Location = New System.Drawing.Point(15, 220)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New System.Drawing.Size(387, 58)
        GroupBox4.TabIndex = 31
        GroupBox4.TabStop = False
        GroupBox4.Text = "Material"
        ' 
        ' btnAddNew
        ' 
        btnAddNew.Image = My.Resources.Resources.Add_16x16
        btnAddNew.Location = New System.Drawing.Point(354, 5)
        btnAddNew.Name = "btnAddNew"
        btnAddNew.Size = New System.Drawing.Size(25, 23)
        btnAddNew.TabIndex = 23
        btnAddNew.UseVisualStyleBackColor = True
        ' 
        ' btnDelete
        ' 
        btnDelete.Image = My.Resources.Resources.VGEDoNotUpdate
        btnDelete.Location = New System.Drawing.Point(377, 5)
        btnDelete.Name = "btnDelete"
        btnDelete.Size = New System.Drawing.Size(25, 23)
        btnDelete.TabIndex = 24
        btnDelete.UseVisualStyleBackColor = True
        ' 
        ' grpWeeding
        ' 
        grpWeeding.Controls.Add(txtDistanceDiff)
        grpWeeding.Controls.Add(Label10)
        grpWeeding.Controls.Add(chkApplyWeeding)
        grpWeeding.Controls.Add(txtAngleDiff)
        grpWeeding.Controls.Add(Label6)
        grpWeeding.Controls.Add(txtElevationDiff)
        grpWeeding.Controls.Add(Label9)
        grpWeeding.Font = New System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        grpWeeding.Location = New System.Drawing.Point(15, 373)
        grpWeeding.Name = "grpWeeding"
        grpWeeding.Size = New System.Drawing.Size(387, 114)
        grpWeeding.TabIndex = 32
        grpWeeding.TabStop = False
        grpWeeding.Text = "      Apply Weeding"
        ' 
        ' txtDistanceDiff
        ' 
        txtDistanceDiff.Location = New System.Drawing.Point(105, 81)
        txtDistanceDiff.Name = "txtDistanceDiff"
        txtDistanceDiff.Size = New System.Drawing.Size(259, 23)
        txtDistanceDiff.TabIndex = 34
        txtDistanceDiff.Text = "1"
        txtDistanceDiff.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Location = New System.Drawing.Point(8, 84)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(55, 15)
        Label10.TabIndex = 35
        Label10.Text = "Distance:"
        ' 
        ' chkApplyWeeding
        ' 
        chkApplyWeeding.AutoSize = True
        chkApplyWeeding.Checked = True
        chkApplyWeeding.CheckState = System.Windows.Forms.CheckState.Checked
        chkApplyWeeding.Location = New System.Drawing.Point(8, 1)
        chkApplyWeeding.Name = "chkApplyWeeding"
        chkApplyWeeding.Size = New System.Drawing.Size(15, 14)
        chkApplyWeeding.TabIndex = 33
        chkApplyWeeding.UseVisualStyleBackColor = True
        ' 
        ' txtAngleDiff
        ' 
        txtAngleDiff.Location = New System.Drawing.Point(105, 53)
        txtAngleDiff.Name = "txtAngleDiff"
        txtAngleDiff.Size = New System.Drawing.Size(259, 23)
        txtAngleDiff.TabIndex = 22
        txtAngleDiff.Text = ".05"
        txtAngleDiff.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New System.Drawing.Point(8, 56)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(41, 15)
        Label6.TabIndex = 23
        Label6.Text = "Angle:"
        ' 
        ' txtElevationDiff
        ' 
        txtElevationDiff.Location = New System.Drawing.Point(105, 24)
        txtElevationDiff.Name = "txtElevationDiff"
        txtElevationDiff.Size = New System.Drawing.Size(259, 23)
        txtElevationDiff.TabIndex = 20
        txtElevationDiff.Text = ".1"
        txtElevationDiff.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Location = New System.Drawing.Point(8, 27)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(58, 15)
        Label9.TabIndex = 21
        Label9.Text = "Elevation:"
        ' 
        ' AJEbfrmVisLMStyle
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(96F, 96F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        ClientSize = New System.Drawing.Size(413, 534)
        Controls.Add(grpWeeding)
        Controls.Add(GroupBox4)
        Controls.Add(GroupBox3)
        Controls.Add(GroupBox1)
        Controls.Add(btnClose)
        Controls.Add(btnSave)
        Controls.Add(GroupBox2)
        Controls.Add(btnAddNew)
        Controls.Add(Label1)
        Controls.Add(cboLMStyle)
        Controls.Add(btnDelete)
        Font = New System.Drawing.Font("Segoe UI", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        HelpButton = True
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEbfrmVisLMStyle"
        Text = "Line Marking Style"
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        GroupBox4.ResumeLayout(False)
        GroupBox4.PerformLayout()
        grpWeeding.ResumeLayout(False)
        grpWeeding.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents cboMaterial As System.Windows.Forms.ComboBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboLMStyle As System.Windows.Forms.ComboBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents txtLineLength As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtGapLength As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoHatch As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSingleLine As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCalcInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtVerticalOffset As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents grpWeeding As System.Windows.Forms.GroupBox
    Friend WithEvents chkApplyWeeding As System.Windows.Forms.CheckBox
    Friend WithEvents txtAngleDiff As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtElevationDiff As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDistanceDiff As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
