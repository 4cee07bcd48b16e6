<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSurfaceToPointFile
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
        SaveFileDialog1 = New SaveFileDialog()
        cboFileFormat = New ComboBox()
        btnExportCSV1 = New Button()
        Label1 = New Label()
        Label2 = New Label()
        cboSurface = New ComboBox()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(cboSurface)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(cboFileFormat)
        GroupBox1.Location = New Point(8, 1)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(413, 94)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' cboFileFormat
        ' 
        cboFileFormat.FormattingEnabled = True
        cboFileFormat.Location = New Point(99, 51)
        cboFileFormat.Name = "cboFileFormat"
        cboFileFormat.Size = New Size(297, 23)
        cboFileFormat.TabIndex = 54
        ' 
        ' btnExportCSV1
        ' 
        btnExportCSV1.Image = My.Resources.Resources.OutputToFile1
        btnExportCSV1.ImageAlign = ContentAlignment.MiddleLeft
        btnExportCSV1.Location = New Point(265, 102)
        btnExportCSV1.Name = "btnExportCSV1"
        btnExportCSV1.Size = New Size(156, 31)
        btnExportCSV1.TabIndex = 53
        btnExportCSV1.Text = "Export Point File"
        btnExportCSV1.UseVisualStyleBackColor = True
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(12, 54)
        Label1.Name = "Label1"
        Label1.Size = New Size(69, 15)
        Label1.TabIndex = 55
        Label1.Text = "File Format:"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(12, 25)
        Label2.Name = "Label2"
        Label2.Size = New Size(49, 15)
        Label2.TabIndex = 57
        Label2.Text = "Surface:"
        ' 
        ' cboSurface
        ' 
        cboSurface.FormattingEnabled = True
        cboSurface.Location = New Point(99, 22)
        cboSurface.Name = "cboSurface"
        cboSurface.Size = New Size(297, 23)
        cboSurface.TabIndex = 56
        ' 
        ' frmSurfaceToPointFile
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(427, 143)
        Controls.Add(GroupBox1)
        Controls.Add(btnExportCSV1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmSurfaceToPointFile"
        Text = "Surface > Point File"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents Label1 As Label
    Friend WithEvents cboFileFormat As ComboBox
    Friend WithEvents btnExportCSV1 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents cboSurface As ComboBox
End Class
