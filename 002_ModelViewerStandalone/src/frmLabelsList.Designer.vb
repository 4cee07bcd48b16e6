<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLabelsList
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
        tableLabelList = New TableLayoutPanel()
        btnOK = New Button()
        btnCancel = New Button()
        SuspendLayout()
        ' 
        ' tableLabelList
        ' 
        tableLabelList.ColumnCount = 2
        tableLabelList.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        tableLabelList.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50F))
        tableLabelList.Location = New Point(19, 17)
        tableLabelList.Name = "tableLabelList"
        tableLabelList.RowCount = 2
        tableLabelList.RowStyles.Add(New RowStyle(SizeType.Percent, 50F))
        tableLabelList.RowStyles.Add(New RowStyle(SizeType.Percent, 50F))
        tableLabelList.Size = New Size(769, 379)
        tableLabelList.TabIndex = 0
        ' 
        ' btnOK
        ' 
        btnOK.Location = New Point(621, 415)
        btnOK.Name = "btnOK"
        btnOK.Size = New Size(75, 23)
        btnOK.TabIndex = 1
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        ' 
        ' btnCancel
        ' 
        btnCancel.Location = New Point(702, 415)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(75, 23)
        btnCancel.TabIndex = 1
        btnCancel.Text = "Cancel"
        btnCancel.UseVisualStyleBackColor = True
        ' 
        ' frmLabelsList
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(800, 450)
        Controls.Add(btnCancel)
        Controls.Add(btnOK)
        Controls.Add(tableLabelList)
        Name = "frmLabelsList"
        Text = "LabelsList"
        ResumeLayout(False)
    End Sub

    Friend WithEvents tableLabelList As TableLayoutPanel
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
