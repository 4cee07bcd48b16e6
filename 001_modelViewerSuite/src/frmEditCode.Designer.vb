<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditCode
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
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCode4 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCode3 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCode2 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCode1 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ArcToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Arc2ptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RectangleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseStringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SurfaceExcludeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveParameterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtCode4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtCode3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtCode2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtCode1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(295, 148)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 15)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Fourth Code:"
        '
        'txtCode4
        '
        Me.txtCode4.Location = New System.Drawing.Point(101, 109)
        Me.txtCode4.Name = "txtCode4"
        Me.txtCode4.ShortcutsEnabled = False
        Me.txtCode4.Size = New System.Drawing.Size(179, 23)
        Me.txtCode4.TabIndex = 6
        Me.txtCode4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 15)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Third Code:"
        '
        'txtCode3
        '
        Me.txtCode3.Location = New System.Drawing.Point(101, 80)
        Me.txtCode3.Name = "txtCode3"
        Me.txtCode3.ShortcutsEnabled = False
        Me.txtCode3.Size = New System.Drawing.Size(179, 23)
        Me.txtCode3.TabIndex = 4
        Me.txtCode3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Second Code:"
        '
        'txtCode2
        '
        Me.txtCode2.Location = New System.Drawing.Point(101, 51)
        Me.txtCode2.Name = "txtCode2"
        Me.txtCode2.ShortcutsEnabled = False
        Me.txtCode2.Size = New System.Drawing.Size(179, 23)
        Me.txtCode2.TabIndex = 2
        Me.txtCode2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "First Code:"
        '
        'txtCode1
        '
        Me.txtCode1.Location = New System.Drawing.Point(101, 22)
        Me.txtCode1.Name = "txtCode1"
        Me.txtCode1.ShortcutsEnabled = False
        Me.txtCode1.Size = New System.Drawing.Size(179, 23)
        Me.txtCode1.TabIndex = 0
        Me.txtCode1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(173, 162)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(134, 40)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Apply"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArcToolStripMenuItem, Me.Arc2ptToolStripMenuItem, Me.LineToolStripMenuItem, Me.RectangleToolStripMenuItem, Me.CloseStringToolStripMenuItem, Me.SurfaceExcludeToolStripMenuItem, Me.ToolStripSeparator1, Me.RemoveParameterToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(175, 164)
        '
        'ArcToolStripMenuItem
        '
        Me.ArcToolStripMenuItem.Name = "ArcToolStripMenuItem"
        Me.ArcToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ArcToolStripMenuItem.Text = "Arc"
        '
        'Arc2ptToolStripMenuItem
        '
        Me.Arc2ptToolStripMenuItem.Name = "Arc2ptToolStripMenuItem"
        Me.Arc2ptToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.Arc2ptToolStripMenuItem.Text = "Arc (2pt)"
        '
        'LineToolStripMenuItem
        '
        Me.LineToolStripMenuItem.Name = "LineToolStripMenuItem"
        Me.LineToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.LineToolStripMenuItem.Text = "Line"
        '
        'RectangleToolStripMenuItem
        '
        Me.RectangleToolStripMenuItem.Name = "RectangleToolStripMenuItem"
        Me.RectangleToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.RectangleToolStripMenuItem.Text = "Rectangle"
        '
        'CloseStringToolStripMenuItem
        '
        Me.CloseStringToolStripMenuItem.Name = "CloseStringToolStripMenuItem"
        Me.CloseStringToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.CloseStringToolStripMenuItem.Text = "Close String"
        '
        'SurfaceExcludeToolStripMenuItem
        '
        Me.SurfaceExcludeToolStripMenuItem.Name = "SurfaceExcludeToolStripMenuItem"
        Me.SurfaceExcludeToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.SurfaceExcludeToolStripMenuItem.Text = "Surface Exclude"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(171, 6)
        '
        'RemoveParameterToolStripMenuItem
        '
        Me.RemoveParameterToolStripMenuItem.Name = "RemoveParameterToolStripMenuItem"
        Me.RemoveParameterToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.RemoveParameterToolStripMenuItem.Text = "Remove Parameter"
        '
        'frmEditCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(316, 207)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditCode"
        Me.Text = "Edit Code"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Button1 As Button
    Public WithEvents txtCode1 As TextBox
    Friend WithEvents Label2 As Label
    Public WithEvents txtCode2 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents ArcToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LineToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RectangleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SurfaceExcludeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents RemoveParameterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CloseStringToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Arc2ptToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label4 As Label
    Public WithEvents txtCode4 As TextBox
    Friend WithEvents Label3 As Label
    Public WithEvents txtCode3 As TextBox
End Class
