<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmCogoPointInquiryTool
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
        Me.txtPointNumber1 = New System.Windows.Forms.TextBox()
        Me.lblPointNumber1 = New System.Windows.Forms.Label()
        Me.btnPickPoint1 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtPointNumber2 = New System.Windows.Forms.TextBox()
        Me.lblPointNumber2 = New System.Windows.Forms.Label()
        Me.btnPickPoint2 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtResults = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rdoCADPoint = New System.Windows.Forms.RadioButton()
        Me.rdoCogoPoint = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtPointNumber1)
        Me.GroupBox1.Controls.Add(Me.lblPointNumber1)
        Me.GroupBox1.Controls.Add(Me.btnPickPoint1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 77)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(354, 63)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Point 1"
        '
        'txtPointNumber1
        '
        Me.txtPointNumber1.Location = New System.Drawing.Point(140, 24)
        Me.txtPointNumber1.Name = "txtPointNumber1"
        Me.txtPointNumber1.Size = New System.Drawing.Size(152, 23)
        Me.txtPointNumber1.TabIndex = 6
        Me.txtPointNumber1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPointNumber1
        '
        Me.lblPointNumber1.AutoSize = True
        Me.lblPointNumber1.Location = New System.Drawing.Point(6, 27)
        Me.lblPointNumber1.Name = "lblPointNumber1"
        Me.lblPointNumber1.Size = New System.Drawing.Size(85, 15)
        Me.lblPointNumber1.TabIndex = 5
        Me.lblPointNumber1.Text = "Point Number:"
        '
        'btnPickPoint1
        '
        Me.btnPickPoint1.Image = My.Resources.Resources.PickFromDrawing1
        Me.btnPickPoint1.Location = New System.Drawing.Point(308, 18)
        Me.btnPickPoint1.Name = "btnPickPoint1"
        Me.btnPickPoint1.Size = New System.Drawing.Size(32, 32)
        Me.btnPickPoint1.TabIndex = 4
        Me.btnPickPoint1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtPointNumber2)
        Me.GroupBox2.Controls.Add(Me.lblPointNumber2)
        Me.GroupBox2.Controls.Add(Me.btnPickPoint2)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 146)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(354, 59)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Point 2"
        '
        'txtPointNumber2
        '
        Me.txtPointNumber2.Location = New System.Drawing.Point(140, 24)
        Me.txtPointNumber2.Name = "txtPointNumber2"
        Me.txtPointNumber2.Size = New System.Drawing.Size(152, 23)
        Me.txtPointNumber2.TabIndex = 7
        Me.txtPointNumber2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPointNumber2
        '
        Me.lblPointNumber2.AutoSize = True
        Me.lblPointNumber2.Location = New System.Drawing.Point(6, 27)
        Me.lblPointNumber2.Name = "lblPointNumber2"
        Me.lblPointNumber2.Size = New System.Drawing.Size(85, 15)
        Me.lblPointNumber2.TabIndex = 5
        Me.lblPointNumber2.Text = "Point Number:"
        '
        'btnPickPoint2
        '
        Me.btnPickPoint2.Image = My.Resources.Resources.PickFromDrawing1
        Me.btnPickPoint2.Location = New System.Drawing.Point(308, 18)
        Me.btnPickPoint2.Name = "btnPickPoint2"
        Me.btnPickPoint2.Size = New System.Drawing.Size(32, 32)
        Me.btnPickPoint2.TabIndex = 4
        Me.btnPickPoint2.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtResults)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 211)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(354, 303)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Results:"
        '
        'txtResults
        '
        Me.txtResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtResults.Location = New System.Drawing.Point(3, 19)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.Size = New System.Drawing.Size(348, 281)
        Me.txtResults.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rdoCADPoint)
        Me.GroupBox4.Controls.Add(Me.rdoCogoPoint)
        Me.GroupBox4.Location = New System.Drawing.Point(13, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(354, 63)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Method"
        '
        'rdoCADPoint
        '
        Me.rdoCADPoint.AutoSize = True
        Me.rdoCADPoint.Location = New System.Drawing.Point(117, 26)
        Me.rdoCADPoint.Name = "rdoCADPoint"
        Me.rdoCADPoint.Size = New System.Drawing.Size(80, 19)
        Me.rdoCADPoint.TabIndex = 1
        Me.rdoCADPoint.Text = "CAD Point"
        Me.rdoCADPoint.UseVisualStyleBackColor = True
        '
        'rdoCogoPoint
        '
        Me.rdoCogoPoint.AutoSize = True
        Me.rdoCogoPoint.Checked = True
        Me.rdoCogoPoint.Location = New System.Drawing.Point(10, 26)
        Me.rdoCogoPoint.Name = "rdoCogoPoint"
        Me.rdoCogoPoint.Size = New System.Drawing.Size(85, 19)
        Me.rdoCogoPoint.TabIndex = 0
        Me.rdoCogoPoint.TabStop = True
        Me.rdoCogoPoint.Text = "Cogo Point"
        Me.rdoCogoPoint.UseVisualStyleBackColor = True
        '
        'AJEBfrmCogoPointInquiryTool
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(369, 521)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmCogoPointInquiryTool"
        Me.Text = "Cogo Point Inquiry"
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
    Friend WithEvents btnPickCogoPoint As Button
    Friend WithEvents txtP1 As TextBox
    Friend WithEvents btnPickPoint1 As Button
    Friend WithEvents lblPointNumber1 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents lblPointNumber2 As Label
    Friend WithEvents btnPickPoint2 As Button
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtResults As TextBox
    Friend WithEvents txtPointNumber1 As TextBox
    Friend WithEvents txtPointNumber2 As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents rdoCADPoint As RadioButton
    Friend WithEvents rdoCogoPoint As RadioButton
End Class
