<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmPasteSurfaceShowPoints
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AJEBfrmPasteSurfaceShowPoints))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnRemovePoint = New System.Windows.Forms.Button()
        Me.btnAddPoint = New System.Windows.Forms.Button()
        Me.lstPoints = New System.Windows.Forms.ListBox()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnRemovePoint)
        Me.GroupBox1.Controls.Add(Me.btnAddPoint)
        Me.GroupBox1.Controls.Add(Me.lstPoints)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(274, 232)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnRemovePoint
        '
        Me.btnRemovePoint.Image = CType(resources.GetObject("btnRemovePoint.Image"), System.Drawing.Image)
        Me.btnRemovePoint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemovePoint.Location = New System.Drawing.Point(142, 196)
        Me.btnRemovePoint.Name = "btnRemovePoint"
        Me.btnRemovePoint.Size = New System.Drawing.Size(121, 23)
        Me.btnRemovePoint.TabIndex = 31
        Me.btnRemovePoint.Text = "      Remove Point"
        Me.btnRemovePoint.UseVisualStyleBackColor = True
        '
        'btnAddPoint
        '
        Me.btnAddPoint.Image = Global.modelViewerSuite.My.Resources.Resources.Add_16x16
        Me.btnAddPoint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddPoint.Location = New System.Drawing.Point(14, 196)
        Me.btnAddPoint.Name = "btnAddPoint"
        Me.btnAddPoint.Size = New System.Drawing.Size(122, 23)
        Me.btnAddPoint.TabIndex = 30
        Me.btnAddPoint.Text = "      Add Point"
        Me.btnAddPoint.UseVisualStyleBackColor = True
        '
        'lstPoints
        '
        Me.lstPoints.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstPoints.FormattingEnabled = True
        Me.lstPoints.ItemHeight = 15
        Me.lstPoints.Location = New System.Drawing.Point(14, 21)
        Me.lstPoints.Name = "lstPoints"
        Me.lstPoints.Size = New System.Drawing.Size(249, 167)
        Me.lstPoints.TabIndex = 0
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(9, 243)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(274, 35)
        Me.btnApply.TabIndex = 13
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'AJEBfrmPasteSurfaceShowPoints
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(289, 285)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AJEBfrmPasteSurfaceShowPoints"
        Me.Text = "Paste Surface - 'Show' Points"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstPoints As System.Windows.Forms.ListBox
    Friend WithEvents btnAddPoint As System.Windows.Forms.Button
    Friend WithEvents btnRemovePoint As System.Windows.Forms.Button
    Friend WithEvents btnApply As System.Windows.Forms.Button
End Class
