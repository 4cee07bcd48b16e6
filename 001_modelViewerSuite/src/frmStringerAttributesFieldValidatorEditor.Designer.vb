<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmStringerAttributesFieldValidatorEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStringerAttributesFieldValidatorEditor))
        GroupBox1 = New GroupBox()
        btnSaveValidator = New Button()
        grpValidator = New GroupBox()
        btnDeleteField = New Button()
        btnAddfield = New Button()
        GroupBox3 = New GroupBox()
        chkFieldCanBeEmpty = New CheckBox()
        btnDeleteAllowedValue = New Button()
        btnAddAllowedValue = New Button()
        lstAllowedValues = New ListBox()
        lstFields = New ListBox()
        btnDeleteValidator = New Button()
        btnAddValidator = New Button()
        Label1 = New Label()
        cboValidatorFiles = New ComboBox()
        btnCancel = New Button()
        btnOK = New Button()
        GroupBox1.SuspendLayout()
        grpValidator.SuspendLayout()
        GroupBox3.SuspendLayout()
        SuspendLayout()
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(btnSaveValidator)
        GroupBox1.Controls.Add(grpValidator)
        GroupBox1.Controls.Add(btnDeleteValidator)
        GroupBox1.Controls.Add(btnAddValidator)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(cboValidatorFiles)
        GroupBox1.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GroupBox1.Location = New Point(9, 2)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(699, 400)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' btnSaveValidator
        ' 
        btnSaveValidator.Font = New Font("Segoe UI Semibold", 9F)
        btnSaveValidator.Image = CType(resources.GetObject("btnSaveValidator.Image"), Image)
        btnSaveValidator.ImageAlign = ContentAlignment.MiddleLeft
        btnSaveValidator.Location = New Point(15, 361)
        btnSaveValidator.Name = "btnSaveValidator"
        btnSaveValidator.Size = New Size(198, 30)
        btnSaveValidator.TabIndex = 5
        btnSaveValidator.Text = "Save Validator"
        btnSaveValidator.UseVisualStyleBackColor = True
        ' 
        ' grpValidator
        ' 
        grpValidator.Controls.Add(btnDeleteField)
        grpValidator.Controls.Add(btnAddfield)
        grpValidator.Controls.Add(GroupBox3)
        grpValidator.Controls.Add(lstFields)
        grpValidator.Location = New Point(15, 49)
        grpValidator.Name = "grpValidator"
        grpValidator.Size = New Size(672, 306)
        grpValidator.TabIndex = 4
        grpValidator.TabStop = False
        grpValidator.Text = "Fields"
        ' 
        ' btnDeleteField
        ' 
        btnDeleteField.Image = My.Resources.Resources.Delete_16x16
        btnDeleteField.ImageAlign = ContentAlignment.MiddleLeft
        btnDeleteField.Location = New Point(14, 268)
        btnDeleteField.Name = "btnDeleteField"
        btnDeleteField.Size = New Size(184, 23)
        btnDeleteField.TabIndex = 4
        btnDeleteField.Text = "Delete Field"
        btnDeleteField.UseVisualStyleBackColor = True
        ' 
        ' btnAddfield
        ' 
        btnAddfield.Font = New Font("Segoe UI Semibold", 9F)
        btnAddfield.Image = My.Resources.Resources.Add_16x16
        btnAddfield.ImageAlign = ContentAlignment.MiddleLeft
        btnAddfield.Location = New Point(14, 244)
        btnAddfield.Name = "btnAddfield"
        btnAddfield.Size = New Size(184, 23)
        btnAddfield.TabIndex = 3
        btnAddfield.Text = "Add Field"
        btnAddfield.UseVisualStyleBackColor = True
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(chkFieldCanBeEmpty)
        GroupBox3.Controls.Add(btnDeleteAllowedValue)
        GroupBox3.Controls.Add(btnAddAllowedValue)
        GroupBox3.Controls.Add(lstAllowedValues)
        GroupBox3.Location = New Point(204, 24)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(453, 269)
        GroupBox3.TabIndex = 1
        GroupBox3.TabStop = False
        GroupBox3.Text = "Details"
        ' 
        ' chkFieldCanBeEmpty
        ' 
        chkFieldCanBeEmpty.AutoSize = True
        chkFieldCanBeEmpty.Checked = True
        chkFieldCanBeEmpty.CheckState = CheckState.Checked
        chkFieldCanBeEmpty.Location = New Point(242, 26)
        chkFieldCanBeEmpty.Name = "chkFieldCanBeEmpty"
        chkFieldCanBeEmpty.Size = New Size(126, 19)
        chkFieldCanBeEmpty.TabIndex = 6
        chkFieldCanBeEmpty.Text = "Field can be empty"
        chkFieldCanBeEmpty.UseVisualStyleBackColor = True
        ' 
        ' btnDeleteAllowedValue
        ' 
        btnDeleteAllowedValue.Image = My.Resources.Resources.Delete_16x16
        btnDeleteAllowedValue.ImageAlign = ContentAlignment.MiddleLeft
        btnDeleteAllowedValue.Location = New Point(14, 238)
        btnDeleteAllowedValue.Name = "btnDeleteAllowedValue"
        btnDeleteAllowedValue.Size = New Size(208, 23)
        btnDeleteAllowedValue.TabIndex = 5
        btnDeleteAllowedValue.Text = "Delete Allowed Value"
        btnDeleteAllowedValue.UseVisualStyleBackColor = True
        ' 
        ' btnAddAllowedValue
        ' 
        btnAddAllowedValue.Font = New Font("Segoe UI Semibold", 9F)
        btnAddAllowedValue.Image = My.Resources.Resources.Add_16x16
        btnAddAllowedValue.ImageAlign = ContentAlignment.MiddleLeft
        btnAddAllowedValue.Location = New Point(14, 213)
        btnAddAllowedValue.Name = "btnAddAllowedValue"
        btnAddAllowedValue.Size = New Size(208, 23)
        btnAddAllowedValue.TabIndex = 4
        btnAddAllowedValue.Text = "Add Allowed Value"
        btnAddAllowedValue.UseVisualStyleBackColor = True
        ' 
        ' lstAllowedValues
        ' 
        lstAllowedValues.FormattingEnabled = True
        lstAllowedValues.ItemHeight = 15
        lstAllowedValues.Location = New Point(14, 22)
        lstAllowedValues.Name = "lstAllowedValues"
        lstAllowedValues.Size = New Size(208, 184)
        lstAllowedValues.TabIndex = 1
        ' 
        ' lstFields
        ' 
        lstFields.FormattingEnabled = True
        lstFields.ItemHeight = 15
        lstFields.Location = New Point(14, 24)
        lstFields.Name = "lstFields"
        lstFields.Size = New Size(184, 214)
        lstFields.TabIndex = 0
        ' 
        ' btnDeleteValidator
        ' 
        btnDeleteValidator.Image = My.Resources.Resources.Delete_16x16
        btnDeleteValidator.Location = New Point(658, 18)
        btnDeleteValidator.Name = "btnDeleteValidator"
        btnDeleteValidator.Size = New Size(30, 25)
        btnDeleteValidator.TabIndex = 3
        btnDeleteValidator.UseVisualStyleBackColor = True
        ' 
        ' btnAddValidator
        ' 
        btnAddValidator.Image = My.Resources.Resources.Add_16x16
        btnAddValidator.Location = New Point(628, 18)
        btnAddValidator.Name = "btnAddValidator"
        btnAddValidator.Size = New Size(30, 25)
        btnAddValidator.TabIndex = 2
        btnAddValidator.UseVisualStyleBackColor = True
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(15, 21)
        Label1.Name = "Label1"
        Label1.Size = New Size(56, 15)
        Label1.TabIndex = 1
        Label1.Text = "Validator:"
        ' 
        ' cboValidatorFiles
        ' 
        cboValidatorFiles.DropDownStyle = ComboBoxStyle.DropDownList
        cboValidatorFiles.FormattingEnabled = True
        cboValidatorFiles.Location = New Point(94, 18)
        cboValidatorFiles.Name = "cboValidatorFiles"
        cboValidatorFiles.Size = New Size(528, 23)
        cboValidatorFiles.TabIndex = 0
        ' 
        ' btnCancel
        ' 
        btnCancel.Location = New Point(607, 408)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(101, 30)
        btnCancel.TabIndex = 1
        btnCancel.Text = "Cancel"
        btnCancel.UseVisualStyleBackColor = True
        ' 
        ' btnOK
        ' 
        btnOK.Font = New Font("Segoe UI Semibold", 9F)
        btnOK.Location = New Point(504, 408)
        btnOK.Name = "btnOK"
        btnOK.Size = New Size(101, 30)
        btnOK.TabIndex = 2
        btnOK.Text = "OK"
        btnOK.UseVisualStyleBackColor = True
        ' 
        ' frmStringerAttributesFieldValidatorEditor
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(717, 443)
        Controls.Add(btnOK)
        Controls.Add(btnCancel)
        Controls.Add(GroupBox1)
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmStringerAttributesFieldValidatorEditor"
        Text = "Field Validator Editor"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        grpValidator.ResumeLayout(False)
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents grpValidator As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents lstFields As ListBox
    Friend WithEvents btnDeleteValidator As Button
    Friend WithEvents btnAddValidator As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents cboValidatorFiles As ComboBox
    Friend WithEvents btnSaveValidator As Button
    Friend WithEvents btnDeleteField As Button
    Friend WithEvents btnAddfield As Button
    Friend WithEvents chkFieldCanBeEmpty As CheckBox
    Friend WithEvents btnDeleteAllowedValue As Button
    Friend WithEvents btnAddAllowedValue As Button
    Friend WithEvents lstAllowedValues As ListBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
End Class
