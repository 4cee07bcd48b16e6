<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmVisRecord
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
        GroupBox1 = New GroupBox()
        Label7 = New Label()
        txtFrameRate = New TextBox()
        Label3 = New Label()
        txtVideoName = New TextBox()
        Label1 = New Label()
        Quality = New HScrollBar()
        Label5 = New Label()
        lblSaveFolder = New Label()
        btnBrowse = New Button()
        FolderBrowserDialog1 = New FolderBrowserDialog()
        Label2 = New Label()
        GroupBox2 = New GroupBox()
        Label9 = New Label()
        Label6 = New Label()
        lblTempFolder = New Label()
        Button2 = New Button()
        btnClose = New Button()
        Button1 = New Button()
        lblNote = New Label()
        chkWatermark = New CheckBox()
        GroupBox3 = New GroupBox()
        txtTransparency = New TextBox()
        Label4 = New Label()
        Label8 = New Label()
        lblWaterMarkFileName = New Label()
        Button4 = New Button()
        OpenFileDialog1 = New OpenFileDialog()
        GroupBox4 = New GroupBox()
        Label11 = New Label()
        txtCaptureInterval = New TextBox()
        Label10 = New Label()
        chkSafeMode = New CheckBox()
        GroupBox1.SuspendLayout()
        GroupBox2.SuspendLayout()
        GroupBox3.SuspendLayout()
        GroupBox4.SuspendLayout()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Label7)
        GroupBox1.Controls.Add(txtFrameRate)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(txtVideoName)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Location = New Point(12, 2)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(529, 80)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        Label7.Location = New Point(280, 51)
        Label7.Name = "Label7"
        Label7.Size = New Size(221, 15)
        Label7.TabIndex = 34
        Label7.Text = "Note: The recommended frame rate is 30."
        Label7.Visible = False
        ' 
        ' txtFrameRate
        ' 
        txtFrameRate.Location = New Point(118, 45)
        txtFrameRate.Name = "txtFrameRate"
        txtFrameRate.Size = New Size(156, 23)
        txtFrameRate.TabIndex = 29
        txtFrameRate.Text = "30"
        txtFrameRate.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(16, 48)
        Label3.Name = "Label3"
        Label3.Size = New Size(69, 15)
        Label3.TabIndex = 28
        Label3.Text = "Frame Rate:"
        ' 
        ' txtVideoName
        ' 
        txtVideoName.Location = New Point(118, 16)
        txtVideoName.Name = "txtVideoName"
        txtVideoName.Size = New Size(396, 23)
        txtVideoName.TabIndex = 24
        txtVideoName.Text = "Unnamed"
        txtVideoName.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(16, 19)
        Label1.Name = "Label1"
        Label1.Size = New Size(42, 15)
        Label1.TabIndex = 20
        Label1.Text = "Name:"
        ' 
        ' Quality
        ' 
        Quality.LargeChange = 5
        Quality.Location = New Point(762, 142)
        Quality.Minimum = 20
        Quality.Name = "Quality"
        Quality.Size = New Size(396, 23)
        Quality.TabIndex = 27
        Quality.Value = 80
        ' 
        ' Label5
        ' 
        Label5.Location = New Point(660, 145)
        Label5.Name = "Label5"
        Label5.Size = New Size(85, 20)
        Label5.TabIndex = 25
        Label5.Text = "Quality:"
        ' 
        ' lblSaveFolder
        ' 
        lblSaveFolder.BorderStyle = BorderStyle.FixedSingle
        lblSaveFolder.Font = New Font("Segoe UI", 8.25F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        lblSaveFolder.Location = New Point(118, 19)
        lblSaveFolder.Name = "lblSaveFolder"
        lblSaveFolder.Padding = New Padding(1)
        lblSaveFolder.Size = New Size(372, 30)
        lblSaveFolder.TabIndex = 23
        lblSaveFolder.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' btnBrowse
        ' 
        btnBrowse.ImageAlign = ContentAlignment.MiddleRight
        btnBrowse.Location = New Point(496, 19)
        btnBrowse.Name = "btnBrowse"
        btnBrowse.Size = New Size(27, 30)
        btnBrowse.TabIndex = 22
        btnBrowse.Text = "..."
        btnBrowse.UseVisualStyleBackColor = True
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(16, 27)
        Label2.Name = "Label2"
        Label2.Size = New Size(70, 15)
        Label2.TabIndex = 25
        Label2.Text = "Save Folder:"
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(Label9)
        GroupBox2.Controls.Add(Label6)
        GroupBox2.Controls.Add(lblTempFolder)
        GroupBox2.Controls.Add(Button2)
        GroupBox2.Controls.Add(Label2)
        GroupBox2.Controls.Add(lblSaveFolder)
        GroupBox2.Controls.Add(btnBrowse)
        GroupBox2.Location = New Point(12, 201)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(529, 116)
        GroupBox2.TabIndex = 29
        GroupBox2.TabStop = False
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        Label9.Location = New Point(119, 92)
        Label9.Name = "Label9"
        Label9.Size = New Size(185, 15)
        Label9.TabIndex = 34
        Label9.Text = "Note: Above directories must exist."
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(16, 62)
        Label6.Name = "Label6"
        Label6.Size = New Size(75, 15)
        Label6.TabIndex = 28
        Label6.Text = "Temp Folder:"
        ' 
        ' lblTempFolder
        ' 
        lblTempFolder.BorderStyle = BorderStyle.FixedSingle
        lblTempFolder.Font = New Font("Segoe UI", 8.25F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        lblTempFolder.Location = New Point(118, 54)
        lblTempFolder.Name = "lblTempFolder"
        lblTempFolder.Padding = New Padding(1)
        lblTempFolder.Size = New Size(372, 30)
        lblTempFolder.TabIndex = 27
        lblTempFolder.Text = "c:\Temp"
        lblTempFolder.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Button2
        ' 
        Button2.ImageAlign = ContentAlignment.MiddleRight
        Button2.Location = New Point(496, 54)
        Button2.Name = "Button2"
        Button2.Size = New Size(27, 30)
        Button2.TabIndex = 26
        Button2.Text = "..."
        Button2.UseVisualStyleBackColor = True
        ' 
        ' btnClose
        ' 
        btnClose.Location = New Point(391, 425)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(150, 35)
        btnClose.TabIndex = 31
        btnClose.Text = "Close"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' Button1
        ' 
        Button1.Location = New Point(12, 425)
        Button1.Name = "Button1"
        Button1.Size = New Size(148, 35)
        Button1.TabIndex = 32
        Button1.Text = "Setup Video"
        Button1.UseVisualStyleBackColor = True
        ' 
        ' lblNote
        ' 
        lblNote.AutoSize = True
        lblNote.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        lblNote.Location = New Point(15, 397)
        lblNote.Name = "lblNote"
        lblNote.Size = New Size(461, 15)
        lblNote.TabIndex = 33
        lblNote.Text = "Note: After saving the above settings, start Drive to record and stop Drive to save video"
        lblNote.Visible = False
        ' 
        ' chkWatermark
        ' 
        chkWatermark.AutoSize = True
        chkWatermark.Location = New Point(6, 0)
        chkWatermark.Name = "chkWatermark"
        chkWatermark.Size = New Size(115, 19)
        chkWatermark.TabIndex = 30
        chkWatermark.Text = "  Add Watermark"
        chkWatermark.UseVisualStyleBackColor = True
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(txtTransparency)
        GroupBox3.Controls.Add(Label4)
        GroupBox3.Controls.Add(Label8)
        GroupBox3.Controls.Add(chkWatermark)
        GroupBox3.Controls.Add(lblWaterMarkFileName)
        GroupBox3.Controls.Add(Button4)
        GroupBox3.Location = New Point(12, 88)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(529, 107)
        GroupBox3.TabIndex = 34
        GroupBox3.TabStop = False
        ' 
        ' txtTransparency
        ' 
        txtTransparency.Location = New Point(118, 67)
        txtTransparency.Name = "txtTransparency"
        txtTransparency.Size = New Size(396, 23)
        txtTransparency.TabIndex = 32
        txtTransparency.Text = "70"
        txtTransparency.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(16, 70)
        Label4.Name = "Label4"
        Label4.Size = New Size(79, 15)
        Label4.TabIndex = 31
        Label4.Text = "Transparency:"
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(16, 39)
        Label8.Name = "Label8"
        Label8.Size = New Size(64, 15)
        Label8.TabIndex = 25
        Label8.Text = "Image File:"
        ' 
        ' lblWaterMarkFileName
        ' 
        lblWaterMarkFileName.BorderStyle = BorderStyle.FixedSingle
        lblWaterMarkFileName.Font = New Font("Segoe UI", 8.25F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        lblWaterMarkFileName.Location = New Point(118, 31)
        lblWaterMarkFileName.Name = "lblWaterMarkFileName"
        lblWaterMarkFileName.Padding = New Padding(1)
        lblWaterMarkFileName.Size = New Size(372, 30)
        lblWaterMarkFileName.TabIndex = 23
        lblWaterMarkFileName.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Button4
        ' 
        Button4.ImageAlign = ContentAlignment.MiddleRight
        Button4.Location = New Point(496, 31)
        Button4.Name = "Button4"
        Button4.Size = New Size(27, 30)
        Button4.TabIndex = 22
        Button4.Text = "..."
        Button4.UseVisualStyleBackColor = True
        ' 
        ' OpenFileDialog1
        ' 
        OpenFileDialog1.FileName = "OpenFileDialog1"
        ' 
        ' GroupBox4
        ' 
        GroupBox4.Controls.Add(Label11)
        GroupBox4.Controls.Add(txtCaptureInterval)
        GroupBox4.Controls.Add(Label10)
        GroupBox4.Controls.Add(chkSafeMode)
        GroupBox4.Location = New Point(13, 323)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New Size(527, 69)
        GroupBox4.TabIndex = 35
        GroupBox4.TabStop = False
        GroupBox4.Text = "Capture Settings"
        ' 
        ' Label11
        ' 
        Label11.Font = New Font("Segoe UI", 9F, FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        Label11.Location = New Point(328, 16)
        Label11.Name = "Label11"
        Label11.Size = New Size(189, 47)
        Label11.TabIndex = 37
        Label11.Text = "Use 'Safe Mode' if you're experiencing issues recording the AVI."
        Label11.Visible = False
        ' 
        ' txtCaptureInterval
        ' 
        txtCaptureInterval.Location = New Point(245, 29)
        txtCaptureInterval.Name = "txtCaptureInterval"
        txtCaptureInterval.Size = New Size(63, 23)
        txtCaptureInterval.TabIndex = 36
        txtCaptureInterval.Text = "1000"
        txtCaptureInterval.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Location = New Point(118, 33)
        Label10.Name = "Label10"
        Label10.Size = New Size(121, 15)
        Label10.TabIndex = 1
        Label10.Text = "Capture interval (ms):"
        ' 
        ' chkSafeMode
        ' 
        chkSafeMode.AutoSize = True
        chkSafeMode.Location = New Point(26, 32)
        chkSafeMode.Name = "chkSafeMode"
        chkSafeMode.Size = New Size(82, 19)
        chkSafeMode.TabIndex = 0
        chkSafeMode.Text = "Safe mode"
        chkSafeMode.UseVisualStyleBackColor = True
        ' 
        ' AJEBfrmVisRecord
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(549, 468)
        Controls.Add(GroupBox4)
        Controls.Add(GroupBox3)
        Controls.Add(lblNote)
        Controls.Add(Quality)
        Controls.Add(Label5)
        Controls.Add(Button1)
        Controls.Add(btnClose)
        Controls.Add(GroupBox2)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmVisRecord"
        Text = "Video Settings"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        GroupBox4.ResumeLayout(False)
        GroupBox4.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lblSaveFolder As Label
    Friend WithEvents btnBrowse As Button
    Friend WithEvents txtVideoName As TextBox
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents Label2 As Label
    Friend WithEvents Quality As HScrollBar
    Friend WithEvents Label5 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label6 As Label
    Friend WithEvents lblTempFolder As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents lblNote As Label
    Friend WithEvents txtFrameRate As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents chkWatermark As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label8 As Label
    Friend WithEvents lblWaterMarkFileName As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents txtTransparency As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents txtCaptureInterval As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents chkSafeMode As CheckBox
    Friend WithEvents Label11 As Label
End Class
