<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPerformanceModeCount = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtArcToChordRate = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLabelZoomRate = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkShowPointNumber = New System.Windows.Forms.CheckBox()
        Me.chkShowPointCode = New System.Windows.Forms.CheckBox()
        Me.chkShowPointElevation = New System.Windows.Forms.CheckBox()
        Me.txtLabelFontSize = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnFontColour = New System.Windows.Forms.Button()
        Me.btnBackColour = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtBackTransparency = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkUseLayerColour = New System.Windows.Forms.CheckBox()
        Me.btnSelectionColour = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtMarkerSize = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkShowMarker = New System.Windows.Forms.CheckBox()
        Me.btnMarkerColour = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnSetAsDefault = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSelectionColour)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtPerformanceModeCount)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(427, 114)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "General"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtArcToChordRate)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 129)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(427, 69)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Stringing"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.chkUseLayerColour)
        Me.GroupBox3.Controls.Add(Me.txtBackTransparency)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.btnBackColour)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.btnFontColour)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.txtLabelFontSize)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.chkShowPointElevation)
        Me.GroupBox3.Controls.Add(Me.chkShowPointCode)
        Me.GroupBox3.Controls.Add(Me.chkShowPointNumber)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txtLabelZoomRate)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 204)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(427, 241)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Point Label Display"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Performance Mode Count:"
        '
        'txtPerformanceModeCount
        '
        Me.txtPerformanceModeCount.Location = New System.Drawing.Point(181, 25)
        Me.txtPerformanceModeCount.Name = "txtPerformanceModeCount"
        Me.txtPerformanceModeCount.Size = New System.Drawing.Size(69, 23)
        Me.txtPerformanceModeCount.TabIndex = 1
        Me.txtPerformanceModeCount.Text = "1500"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(323, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "The number of Cogo Points for performance mode to be used"
        '
        'txtArcToChordRate
        '
        Me.txtArcToChordRate.Location = New System.Drawing.Point(181, 27)
        Me.txtArcToChordRate.Name = "txtArcToChordRate"
        Me.txtArcToChordRate.Size = New System.Drawing.Size(69, 23)
        Me.txtArcToChordRate.TabIndex = 3
        Me.txtArcToChordRate.Text = ".01"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Arc to Chord Rate:"
        '
        'txtLabelZoomRate
        '
        Me.txtLabelZoomRate.Location = New System.Drawing.Point(181, 26)
        Me.txtLabelZoomRate.Name = "txtLabelZoomRate"
        Me.txtLabelZoomRate.Size = New System.Drawing.Size(69, 23)
        Me.txtLabelZoomRate.TabIndex = 5
        Me.txtLabelZoomRate.Text = "5"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 15)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Label Zoom Level:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(240, 15)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Zoom level for which point labels will display"
        '
        'chkShowPointNumber
        '
        Me.chkShowPointNumber.AutoSize = True
        Me.chkShowPointNumber.Checked = True
        Me.chkShowPointNumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowPointNumber.Location = New System.Drawing.Point(19, 118)
        Me.chkShowPointNumber.Name = "chkShowPointNumber"
        Me.chkShowPointNumber.Size = New System.Drawing.Size(133, 19)
        Me.chkShowPointNumber.TabIndex = 7
        Me.chkShowPointNumber.Text = "Show Point Number"
        Me.chkShowPointNumber.UseVisualStyleBackColor = True
        '
        'chkShowPointCode
        '
        Me.chkShowPointCode.AutoSize = True
        Me.chkShowPointCode.Checked = True
        Me.chkShowPointCode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowPointCode.Location = New System.Drawing.Point(158, 118)
        Me.chkShowPointCode.Name = "chkShowPointCode"
        Me.chkShowPointCode.Size = New System.Drawing.Size(117, 19)
        Me.chkShowPointCode.TabIndex = 8
        Me.chkShowPointCode.Text = "Show Point Code"
        Me.chkShowPointCode.UseVisualStyleBackColor = True
        '
        'chkShowPointElevation
        '
        Me.chkShowPointElevation.AutoSize = True
        Me.chkShowPointElevation.Checked = True
        Me.chkShowPointElevation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowPointElevation.Location = New System.Drawing.Point(281, 118)
        Me.chkShowPointElevation.Name = "chkShowPointElevation"
        Me.chkShowPointElevation.Size = New System.Drawing.Size(137, 19)
        Me.chkShowPointElevation.TabIndex = 9
        Me.chkShowPointElevation.Text = "Show Point Elevation"
        Me.chkShowPointElevation.UseVisualStyleBackColor = True
        '
        'txtLabelFontSize
        '
        Me.txtLabelFontSize.Location = New System.Drawing.Point(181, 82)
        Me.txtLabelFontSize.Name = "txtLabelFontSize"
        Me.txtLabelFontSize.Size = New System.Drawing.Size(69, 23)
        Me.txtLabelFontSize.TabIndex = 11
        Me.txtLabelFontSize.Text = "9"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 15)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Label Font Size:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 149)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 15)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Font Colour:"
        '
        'btnFontColour
        '
        Me.btnFontColour.BackColor = System.Drawing.Color.White
        Me.btnFontColour.Location = New System.Drawing.Point(181, 144)
        Me.btnFontColour.Name = "btnFontColour"
        Me.btnFontColour.Size = New System.Drawing.Size(69, 25)
        Me.btnFontColour.TabIndex = 13
        Me.btnFontColour.UseVisualStyleBackColor = False
        '
        'btnBackColour
        '
        Me.btnBackColour.BackColor = System.Drawing.Color.Black
        Me.btnBackColour.Location = New System.Drawing.Point(181, 175)
        Me.btnBackColour.Name = "btnBackColour"
        Me.btnBackColour.Size = New System.Drawing.Size(69, 25)
        Me.btnBackColour.TabIndex = 15
        Me.btnBackColour.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 180)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 15)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Back Colour:"
        '
        'txtBackTransparency
        '
        Me.txtBackTransparency.Location = New System.Drawing.Point(181, 206)
        Me.txtBackTransparency.Name = "txtBackTransparency"
        Me.txtBackTransparency.Size = New System.Drawing.Size(69, 23)
        Me.txtBackTransparency.TabIndex = 17
        Me.txtBackTransparency.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 209)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(107, 15)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Back Transparency:"
        '
        'chkUseLayerColour
        '
        Me.chkUseLayerColour.AutoSize = True
        Me.chkUseLayerColour.Checked = True
        Me.chkUseLayerColour.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseLayerColour.Location = New System.Drawing.Point(281, 150)
        Me.chkUseLayerColour.Name = "chkUseLayerColour"
        Me.chkUseLayerColour.Size = New System.Drawing.Size(118, 19)
        Me.chkUseLayerColour.TabIndex = 18
        Me.chkUseLayerColour.Text = "Use Layer Colour "
        Me.chkUseLayerColour.UseVisualStyleBackColor = True
        '
        'btnSelectionColour
        '
        Me.btnSelectionColour.BackColor = System.Drawing.Color.OrangeRed
        Me.btnSelectionColour.Location = New System.Drawing.Point(181, 80)
        Me.btnSelectionColour.Name = "btnSelectionColour"
        Me.btnSelectionColour.Size = New System.Drawing.Size(69, 25)
        Me.btnSelectionColour.TabIndex = 20
        Me.btnSelectionColour.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 85)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(97, 15)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Selection Colour:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnMarkerColour)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.chkShowMarker)
        Me.GroupBox4.Controls.Add(Me.txtMarkerSize)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 451)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(427, 114)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Marker"
        '
        'txtMarkerSize
        '
        Me.txtMarkerSize.Location = New System.Drawing.Point(181, 47)
        Me.txtMarkerSize.Name = "txtMarkerSize"
        Me.txtMarkerSize.Size = New System.Drawing.Size(69, 23)
        Me.txtMarkerSize.TabIndex = 3
        Me.txtMarkerSize.Text = ".1"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 15)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Marker Size:"
        '
        'chkShowMarker
        '
        Me.chkShowMarker.AutoSize = True
        Me.chkShowMarker.Location = New System.Drawing.Point(181, 22)
        Me.chkShowMarker.Name = "chkShowMarker"
        Me.chkShowMarker.Size = New System.Drawing.Size(95, 19)
        Me.chkShowMarker.TabIndex = 9
        Me.chkShowMarker.Text = "Show Marker"
        Me.chkShowMarker.UseVisualStyleBackColor = True
        '
        'btnMarkerColour
        '
        Me.btnMarkerColour.BackColor = System.Drawing.Color.LightBlue
        Me.btnMarkerColour.Location = New System.Drawing.Point(181, 76)
        Me.btnMarkerColour.Name = "btnMarkerColour"
        Me.btnMarkerColour.Size = New System.Drawing.Size(69, 25)
        Me.btnMarkerColour.TabIndex = 17
        Me.btnMarkerColour.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(16, 81)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(86, 15)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Marker Colour:"
        '
        'btnSetAsDefault
        '
        Me.btnSetAsDefault.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetAsDefault.Location = New System.Drawing.Point(12, 571)
        Me.btnSetAsDefault.Name = "btnSetAsDefault"
        Me.btnSetAsDefault.Size = New System.Drawing.Size(125, 31)
        Me.btnSetAsDefault.TabIndex = 4
        Me.btnSetAsDefault.Text = "Set As Default"
        Me.btnSetAsDefault.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(314, 571)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(125, 31)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnReset
        '
        Me.btnReset.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReset.Location = New System.Drawing.Point(143, 571)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(62, 31)
        Me.btnReset.TabIndex = 6
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(256, 209)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(17, 15)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "%"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(449, 609)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnSetAsDefault)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.Text = "Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnSelectionColour As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtPerformanceModeCount As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtArcToChordRate As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents chkUseLayerColour As CheckBox
    Friend WithEvents txtBackTransparency As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents btnBackColour As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents btnFontColour As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents txtLabelFontSize As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents chkShowPointElevation As CheckBox
    Friend WithEvents chkShowPointCode As CheckBox
    Friend WithEvents chkShowPointNumber As CheckBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtLabelZoomRate As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents chkShowMarker As CheckBox
    Friend WithEvents txtMarkerSize As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents btnMarkerColour As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents btnSetAsDefault As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents btnReset As Button
    Friend WithEvents Label13 As Label
End Class
