<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmWaterDrop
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMaxIterations = New System.Windows.Forms.TextBox()
        Me.chkShowJig = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rdo3DPolyline = New System.Windows.Forms.RadioButton()
        Me.rdo2DPolyLine = New System.Windows.Forms.RadioButton()
        Me.cboLayerList = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboSurfaceList = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnAddWaterDrops = New System.Windows.Forms.Button()
        Me.cmdARDHelpSystem = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.rdo3DPolyline)
        Me.GroupBox1.Controls.Add(Me.rdo2DPolyLine)
        Me.GroupBox1.Controls.Add(Me.cboLayerList)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cboSurfaceList)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(391, 204)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtMaxIterations)
        Me.GroupBox2.Controls.Add(Me.chkShowJig)
        Me.GroupBox2.Location = New System.Drawing.Point(78, 134)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(295, 60)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Jig Options"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(99, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 15)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Max. Iterations:"
        '
        'txtMaxIterations
        '
        Me.txtMaxIterations.Location = New System.Drawing.Point(204, 24)
        Me.txtMaxIterations.Name = "txtMaxIterations"
        Me.txtMaxIterations.Size = New System.Drawing.Size(49, 23)
        Me.txtMaxIterations.TabIndex = 1
        Me.txtMaxIterations.Text = "50"
        Me.txtMaxIterations.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkShowJig
        '
        Me.chkShowJig.AutoSize = True
        Me.chkShowJig.Checked = True
        Me.chkShowJig.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowJig.Location = New System.Drawing.Point(12, 26)
        Me.chkShowJig.Name = "chkShowJig"
        Me.chkShowJig.Size = New System.Drawing.Size(72, 19)
        Me.chkShowJig.TabIndex = 0
        Me.chkShowJig.Text = "Show Jig"
        Me.chkShowJig.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(80, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(221, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Note: Type any layer name to create new"
        '
        'rdo3DPolyline
        '
        Me.rdo3DPolyline.AutoSize = True
        Me.rdo3DPolyline.Location = New System.Drawing.Point(186, 104)
        Me.rdo3DPolyline.Name = "rdo3DPolyline"
        Me.rdo3DPolyline.Size = New System.Drawing.Size(84, 19)
        Me.rdo3DPolyline.TabIndex = 5
        Me.rdo3DPolyline.Text = "3D Polyline"
        Me.rdo3DPolyline.UseVisualStyleBackColor = True
        '
        'rdo2DPolyLine
        '
        Me.rdo2DPolyLine.AutoSize = True
        Me.rdo2DPolyLine.Checked = True
        Me.rdo2DPolyLine.Location = New System.Drawing.Point(78, 104)
        Me.rdo2DPolyLine.Name = "rdo2DPolyLine"
        Me.rdo2DPolyLine.Size = New System.Drawing.Size(84, 19)
        Me.rdo2DPolyLine.TabIndex = 4
        Me.rdo2DPolyLine.TabStop = True
        Me.rdo2DPolyLine.Text = "2D Polyline"
        Me.rdo2DPolyLine.UseVisualStyleBackColor = True
        '
        'cboLayerList
        '
        Me.cboLayerList.FormattingEnabled = True
        Me.cboLayerList.Location = New System.Drawing.Point(78, 49)
        Me.cboLayerList.Name = "cboLayerList"
        Me.cboLayerList.Size = New System.Drawing.Size(295, 23)
        Me.cboLayerList.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Layer:"
        '
        'cboSurfaceList
        '
        Me.cboSurfaceList.FormattingEnabled = True
        Me.cboSurfaceList.Location = New System.Drawing.Point(78, 18)
        Me.cboSurfaceList.Name = "cboSurfaceList"
        Me.cboSurfaceList.Size = New System.Drawing.Size(295, 23)
        Me.cboSurfaceList.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Surface:"
        '
        'btnAddWaterDrops
        '
        Me.btnAddWaterDrops.Image = My.Resources.Resources.Waterdrop16x161
        Me.btnAddWaterDrops.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddWaterDrops.Location = New System.Drawing.Point(214, 212)
        Me.btnAddWaterDrops.Name = "btnAddWaterDrops"
        Me.btnAddWaterDrops.Size = New System.Drawing.Size(189, 29)
        Me.btnAddWaterDrops.TabIndex = 1
        Me.btnAddWaterDrops.Text = "Add Water Drop(s)"
        Me.btnAddWaterDrops.UseVisualStyleBackColor = True
        '
        'cmdARDHelpSystem
        '
        Me.cmdARDHelpSystem.BackColor = System.Drawing.SystemColors.Control
        Me.cmdARDHelpSystem.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdARDHelpSystem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdARDHelpSystem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdARDHelpSystem.Image = My.Resources.Resources.VideoLink16x16
        Me.cmdARDHelpSystem.Location = New System.Drawing.Point(12, 209)
        Me.cmdARDHelpSystem.Name = "cmdARDHelpSystem"
        Me.cmdARDHelpSystem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdARDHelpSystem.Size = New System.Drawing.Size(32, 32)
        Me.cmdARDHelpSystem.TabIndex = 64
        Me.cmdARDHelpSystem.UseVisualStyleBackColor = False
        '
        'AJEBfrmWaterDrop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(410, 246)
        Me.Controls.Add(Me.cmdARDHelpSystem)
        Me.Controls.Add(Me.btnAddWaterDrops)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmWaterDrop"
        Me.Text = "Water Drop"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnAddWaterDrops As Button
    Public WithEvents rdo3DPolyline As RadioButton
    Public WithEvents rdo2DPolyLine As RadioButton
    Public WithEvents cboLayerList As ComboBox
    Public WithEvents cboSurfaceList As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label4 As Label
    Public WithEvents txtMaxIterations As TextBox
    Public WithEvents chkShowJig As CheckBox
    Public WithEvents cmdARDHelpSystem As Button
End Class
