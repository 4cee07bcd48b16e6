<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AJEBfrmAppendNewCodes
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
        GroupBox1 = New GroupBox()
        btnAppend = New Button()
        txtCodeLength = New TextBox()
        Label2 = New Label()
        chkAppendWildcard = New CheckBox()
        cboCodeSet = New ComboBox()
        Label1 = New Label()
        dgvCodeList = New DataGridView()
        Column1 = New DataGridViewTextBoxColumn()
        btnClose = New Button()
        GroupBox1.SuspendLayout()
        CType(dgvCodeList, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(btnAppend)
        GroupBox1.Controls.Add(txtCodeLength)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(chkAppendWildcard)
        GroupBox1.Controls.Add(cboCodeSet)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(dgvCodeList)
        GroupBox1.Location = New Point(10, 3)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(512, 342)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' btnAppend
        ' 
        btnAppend.Location = New Point(15, 291)
        btnAppend.Name = "btnAppend"
        btnAppend.Size = New Size(146, 37)
        btnAppend.TabIndex = 6
        btnAppend.Text = "Append Codes"
        btnAppend.UseVisualStyleBackColor = True
        ' 
        ' txtCodeLength
        ' 
        txtCodeLength.Location = New Point(153, 44)
        txtCodeLength.Name = "txtCodeLength"
        txtCodeLength.Size = New Size(75, 23)
        txtCodeLength.TabIndex = 5
        txtCodeLength.Text = "3"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(12, 47)
        Label2.Name = "Label2"
        Label2.Size = New Size(127, 15)
        Label2.TabIndex = 4
        Label2.Text = "Numeric Code Length:"
        ' 
        ' chkAppendWildcard
        ' 
        chkAppendWildcard.AutoSize = True
        chkAppendWildcard.Checked = True
        chkAppendWildcard.CheckState = CheckState.Checked
        chkAppendWildcard.Location = New Point(153, 73)
        chkAppendWildcard.Name = "chkAppendWildcard"
        chkAppendWildcard.Size = New Size(165, 19)
        chkAppendWildcard.TabIndex = 3
        chkAppendWildcard.Text = "Append Wildcard To Code"
        chkAppendWildcard.UseVisualStyleBackColor = True
        ' 
        ' cboCodeSet
        ' 
        cboCodeSet.DropDownStyle = ComboBoxStyle.DropDownList
        cboCodeSet.FormattingEnabled = True
        cboCodeSet.Location = New Point(153, 18)
        cboCodeSet.Name = "cboCodeSet"
        cboCodeSet.Size = New Size(347, 23)
        cboCodeSet.TabIndex = 2
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(12, 21)
        Label1.Name = "Label1"
        Label1.Size = New Size(57, 15)
        Label1.TabIndex = 1
        Label1.Text = "Code Set:"
        ' 
        ' dgvCodeList
        ' 
        dgvCodeList.AllowUserToAddRows = False
        dgvCodeList.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        dgvCodeList.Columns.AddRange(New DataGridViewColumn() {Column1})
        dgvCodeList.Location = New Point(15, 98)
        dgvCodeList.Name = "dgvCodeList"
        dgvCodeList.Size = New Size(485, 187)
        dgvCodeList.TabIndex = 0
        ' 
        ' Column1
        ' 
        Column1.HeaderText = "Code"
        Column1.Name = "Column1"
        Column1.Width = 200
        ' 
        ' btnClose
        ' 
        btnClose.Location = New Point(376, 351)
        btnClose.Name = "btnClose"
        btnClose.Size = New Size(146, 37)
        btnClose.TabIndex = 7
        btnClose.Text = "Close"
        btnClose.UseVisualStyleBackColor = True
        ' 
        ' AJEBfrmAppendNewCodes
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(532, 395)
        Controls.Add(btnClose)
        Controls.Add(GroupBox1)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "AJEBfrmAppendNewCodes"
        Text = "Append Codes To Code Set"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        CType(dgvCodeList, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents dgvCodeList As DataGridView
    Friend WithEvents cboCodeSet As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnAppend As Button
    Friend WithEvents txtCodeLength As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents chkAppendWildcard As CheckBox
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents btnClose As Button
End Class
