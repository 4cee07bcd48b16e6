<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCatchmentAnalysis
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmCatchmentAnalysis))
        Me.grpPondingAnalysis = New System.Windows.Forms.GroupBox()
        Me.lblResults = New System.Windows.Forms.Label()
        Me.rdoLowPoints = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnLowPointColour = New System.Windows.Forms.Button()
        Me.rdoSingleCatchment = New System.Windows.Forms.RadioButton()
        Me.rdoPondingAnalysis = New System.Windows.Forms.RadioButton()
        Me.btnProcessPondingAreas = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnStartPointColour = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnPondingColour = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtBufferSize = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCellSpacing = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblSurfaceInfo = New System.Windows.Forms.Label()
        Me.btnProcessSurface = New System.Windows.Forms.Button()
        Me.cboSurfaces = New System.Windows.Forms.ComboBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnOutputCAD = New System.Windows.Forms.Button()
        Me.grpPondingAnalysis.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPondingAnalysis
        '
        Me.grpPondingAnalysis.Controls.Add(Me.btnOutputCAD)
        Me.grpPondingAnalysis.Controls.Add(Me.lblResults)
        Me.grpPondingAnalysis.Controls.Add(Me.rdoLowPoints)
        Me.grpPondingAnalysis.Controls.Add(Me.Label4)
        Me.grpPondingAnalysis.Controls.Add(Me.btnLowPointColour)
        Me.grpPondingAnalysis.Controls.Add(Me.rdoSingleCatchment)
        Me.grpPondingAnalysis.Controls.Add(Me.rdoPondingAnalysis)
        Me.grpPondingAnalysis.Controls.Add(Me.btnProcessPondingAreas)
        Me.grpPondingAnalysis.Controls.Add(Me.Label2)
        Me.grpPondingAnalysis.Controls.Add(Me.btnStartPointColour)
        Me.grpPondingAnalysis.Controls.Add(Me.Label1)
        Me.grpPondingAnalysis.Controls.Add(Me.btnPondingColour)
        Me.grpPondingAnalysis.Enabled = False
        Me.grpPondingAnalysis.Location = New System.Drawing.Point(12, 187)
        Me.grpPondingAnalysis.Name = "grpPondingAnalysis"
        Me.grpPondingAnalysis.Size = New System.Drawing.Size(351, 329)
        Me.grpPondingAnalysis.TabIndex = 0
        Me.grpPondingAnalysis.TabStop = False
        Me.grpPondingAnalysis.Text = "Analysis"
        '
        'lblResults
        '
        Me.lblResults.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblResults.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResults.Location = New System.Drawing.Point(14, 251)
        Me.lblResults.Name = "lblResults"
        Me.lblResults.Size = New System.Drawing.Size(316, 27)
        Me.lblResults.TabIndex = 11
        Me.lblResults.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rdoLowPoints
        '
        Me.rdoLowPoints.AutoSize = True
        Me.rdoLowPoints.Location = New System.Drawing.Point(128, 182)
        Me.rdoLowPoints.Name = "rdoLowPoints"
        Me.rdoLowPoints.Size = New System.Drawing.Size(106, 19)
        Me.rdoLowPoints.TabIndex = 10
        Me.rdoLowPoints.Text = "Find low points"
        Me.rdoLowPoints.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 15)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Low Point Colour:"
        '
        'btnLowPointColour
        '
        Me.btnLowPointColour.BackColor = System.Drawing.Color.Yellow
        Me.btnLowPointColour.Location = New System.Drawing.Point(125, 90)
        Me.btnLowPointColour.Name = "btnLowPointColour"
        Me.btnLowPointColour.Size = New System.Drawing.Size(211, 35)
        Me.btnLowPointColour.TabIndex = 8
        Me.btnLowPointColour.UseVisualStyleBackColor = False
        '
        'rdoSingleCatchment
        '
        Me.rdoSingleCatchment.AutoSize = True
        Me.rdoSingleCatchment.Location = New System.Drawing.Point(128, 157)
        Me.rdoSingleCatchment.Name = "rdoSingleCatchment"
        Me.rdoSingleCatchment.Size = New System.Drawing.Size(117, 19)
        Me.rdoSingleCatchment.TabIndex = 7
        Me.rdoSingleCatchment.Text = "Single catchment"
        Me.rdoSingleCatchment.UseVisualStyleBackColor = True
        '
        'rdoPondingAnalysis
        '
        Me.rdoPondingAnalysis.AutoSize = True
        Me.rdoPondingAnalysis.Checked = True
        Me.rdoPondingAnalysis.Location = New System.Drawing.Point(128, 132)
        Me.rdoPondingAnalysis.Name = "rdoPondingAnalysis"
        Me.rdoPondingAnalysis.Size = New System.Drawing.Size(114, 19)
        Me.rdoPondingAnalysis.TabIndex = 6
        Me.rdoPondingAnalysis.TabStop = True
        Me.rdoPondingAnalysis.Text = "Ponding analysis"
        Me.rdoPondingAnalysis.UseVisualStyleBackColor = True
        '
        'btnProcessPondingAreas
        '
        Me.btnProcessPondingAreas.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProcessPondingAreas.Image = CType(resources.GetObject("btnProcessPondingAreas.Image"), System.Drawing.Image)
        Me.btnProcessPondingAreas.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnProcessPondingAreas.Location = New System.Drawing.Point(125, 206)
        Me.btnProcessPondingAreas.Name = "btnProcessPondingAreas"
        Me.btnProcessPondingAreas.Size = New System.Drawing.Size(208, 37)
        Me.btnProcessPondingAreas.TabIndex = 5
        Me.btnProcessPondingAreas.Text = "Calculate "
        Me.btnProcessPondingAreas.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Start Point Colour:"
        '
        'btnStartPointColour
        '
        Me.btnStartPointColour.BackColor = System.Drawing.Color.Orange
        Me.btnStartPointColour.Location = New System.Drawing.Point(125, 55)
        Me.btnStartPointColour.Name = "btnStartPointColour"
        Me.btnStartPointColour.Size = New System.Drawing.Size(211, 35)
        Me.btnStartPointColour.TabIndex = 3
        Me.btnStartPointColour.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Ponding Colour:"
        '
        'btnPondingColour
        '
        Me.btnPondingColour.BackColor = System.Drawing.Color.Blue
        Me.btnPondingColour.Location = New System.Drawing.Point(125, 22)
        Me.btnPondingColour.Name = "btnPondingColour"
        Me.btnPondingColour.Size = New System.Drawing.Size(211, 35)
        Me.btnPondingColour.TabIndex = 1
        Me.btnPondingColour.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtBufferSize)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtCellSpacing)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.lblSurfaceInfo)
        Me.GroupBox2.Controls.Add(Me.btnProcessSurface)
        Me.GroupBox2.Controls.Add(Me.cboSurfaces)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(351, 169)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Surface"
        '
        'txtBufferSize
        '
        Me.txtBufferSize.Enabled = False
        Me.txtBufferSize.Location = New System.Drawing.Point(245, 60)
        Me.txtBufferSize.Name = "txtBufferSize"
        Me.txtBufferSize.Size = New System.Drawing.Size(58, 23)
        Me.txtBufferSize.TabIndex = 6
        Me.txtBufferSize.Text = "2"
        Me.txtBufferSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Location = New System.Drawing.Point(164, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 15)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Buffer Size:"
        '
        'txtCellSpacing
        '
        Me.txtCellSpacing.Location = New System.Drawing.Point(100, 60)
        Me.txtCellSpacing.Name = "txtCellSpacing"
        Me.txtCellSpacing.Size = New System.Drawing.Size(58, 23)
        Me.txtCellSpacing.TabIndex = 4
        Me.txtCellSpacing.Text = "10"
        Me.txtCellSpacing.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Cell Spacing:"
        '
        'lblSurfaceInfo
        '
        Me.lblSurfaceInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSurfaceInfo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSurfaceInfo.Location = New System.Drawing.Point(20, 129)
        Me.lblSurfaceInfo.Name = "lblSurfaceInfo"
        Me.lblSurfaceInfo.Size = New System.Drawing.Size(316, 27)
        Me.lblSurfaceInfo.TabIndex = 2
        Me.lblSurfaceInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnProcessSurface
        '
        Me.btnProcessSurface.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!)
        Me.btnProcessSurface.Location = New System.Drawing.Point(17, 89)
        Me.btnProcessSurface.Name = "btnProcessSurface"
        Me.btnProcessSurface.Size = New System.Drawing.Size(319, 37)
        Me.btnProcessSurface.TabIndex = 1
        Me.btnProcessSurface.Text = "Process Surface"
        Me.btnProcessSurface.UseVisualStyleBackColor = True
        '
        'cboSurfaces
        '
        Me.cboSurfaces.FormattingEnabled = True
        Me.cboSurfaces.Location = New System.Drawing.Point(17, 31)
        Me.cboSurfaces.Name = "cboSurfaces"
        Me.cboSurfaces.Size = New System.Drawing.Size(319, 23)
        Me.cboSurfaces.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(259, 522)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(104, 34)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnOutputCAD
        '
        Me.btnOutputCAD.Enabled = False
        Me.btnOutputCAD.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOutputCAD.Location = New System.Drawing.Point(14, 282)
        Me.btnOutputCAD.Name = "btnOutputCAD"
        Me.btnOutputCAD.Size = New System.Drawing.Size(316, 35)
        Me.btnOutputCAD.TabIndex = 12
        Me.btnOutputCAD.Text = "Output to CAD"
        Me.btnOutputCAD.UseVisualStyleBackColor = True
        '
        'AJEBfrmCatchmentAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(371, 561)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.grpPondingAnalysis)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmCatchmentAnalysis"
        Me.Text = "Catchment Analysis"
        Me.grpPondingAnalysis.ResumeLayout(False)
        Me.grpPondingAnalysis.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpPondingAnalysis As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents lblSurfaceInfo As Label
    Friend WithEvents btnProcessSurface As Button
    Friend WithEvents cboSurfaces As ComboBox
    Friend WithEvents btnProcessPondingAreas As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents btnStartPointColour As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents btnPondingColour As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txtCellSpacing As TextBox
    Friend WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents rdoSingleCatchment As RadioButton
    Friend WithEvents rdoPondingAnalysis As RadioButton
    Friend WithEvents Label4 As Label
    Friend WithEvents btnLowPointColour As Button
    Friend WithEvents rdoLowPoints As RadioButton
    Friend WithEvents btnClose As Button
    Friend WithEvents txtBufferSize As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents lblResults As Label
    Friend WithEvents btnOutputCAD As Button
End Class
