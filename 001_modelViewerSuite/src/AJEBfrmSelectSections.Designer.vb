<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AJEBfrmSelectSections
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
        cboSectionList = New ComboBox()
        GroupBox1 = New GroupBox()
        rdoUseSectionsList = New RadioButton()
        rdoUseStringSections = New RadioButton()
        btnOK = New Button()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' cboSectionList
        ' 
        cboSectionList.FormattingEnabled = True
        cboSectionList.Items.AddRange(New Object() {"Vertical", "Horizontal"})
        cboSectionList.Location = New Point(154, 46)
        cboSectionList.Name = "cboSectionList"
        cboSectionList.Size = New Size(280, 23)
        cboSectionList.TabIndex = 3
        cboSectionList.Text = "Standard"
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(rdoUseSectionsList)
        GroupBox1.Controls.Add(cboSectionList)
        GroupBox1.Controls.Add(rdoUseStringSections)
        GroupBox1.Location = New Point(12, 12)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(459, 82)
        GroupBox1.TabIndex = 9
        GroupBox1.TabStop = False
        ' 
        ' rdoUseSectionsList
        ' 
        rdoUseSectionsList.AutoSize = True
        rdoUseSectionsList.Location = New Point(19, 47)
        rdoUseSectionsList.Name = "rdoUseSectionsList"
        rdoUseSectionsList.Size = New Size(112, 19)
        rdoUseSectionsList.TabIndex = 1
        rdoUseSectionsList.Text = "Use Sections List"
        rdoUseSectionsList.UseVisualStyleBackColor = True
        ' 
        ' rdoUseStringSections
        ' 
        rdoUseStringSections.AutoSize = True
        rdoUseStringSections.Checked = True
        rdoUseStringSections.Location = New Point(18, 22)
        rdoUseStringSections.Name = "rdoUseStringSections"
        rdoUseStringSections.Size = New Size(165, 19)
        rdoUseStringSections.TabIndex = 0
        rdoUseStringSections.TabStop = True
        rdoUseStringSections.Text = "Use current String sections"
        rdoUseStringSections.UseVisualStyleBackColor = True
        ' 
        ' btnOK
        ' 
        btnOK.Location = New Point(370, 100)
        btnOK.Name = "btnOK"
        btnOK.Size = New Size(101, 35)
        btnOK.TabIndex = 10
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        ' 
        ' AJEBfrmSelectSections
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(484, 144)
        Controls.Add(btnOK)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmSelectSections"
        Text = "Select Sections"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnOK As Button
    Public WithEvents cboSectionList As ComboBox
    Public WithEvents rdoUseSectionsList As RadioButton
    Public WithEvents rdoUseStringSections As RadioButton
End Class
