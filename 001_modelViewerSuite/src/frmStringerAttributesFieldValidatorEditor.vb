' Edits validator definitions stored as .fvf files in a Connect subfolder of the common folder. On
' load, each file becomes an entry in the validators list and its name becomes an item in the
' combo box, and the two lists stay index-aligned. Choosing a validator sets currentValidator,
' which fills the fields list. Choosing a field sets currentFieldValidator, which fills the
' allowed-values list and the can-be-empty checkbox. Edits change the in-memory objects directly,
' and nothing reaches disk until saveValidator runs from Save, OK or adding a validator.
Imports System.IO
Imports System.Xml.Serialization
Imports ardLibraries

Public Class frmStringerAttributesFieldValidatorEditor
    ''' <summary>
    ''' Kept index-aligned with cboValidatorFiles.Items, because selection and deletion look up
    ''' validators by combo index, so entries must be added and removed in both together.
    ''' </summary>
    Private validators As New List(Of StringerAttributesValidator)()
    Private currentValidator As StringerAttributesValidator
    Private currentFieldValidator As StringerAttributesFieldValidator
    ''' <summary>
    ''' Ends with a directory separator, so file paths are built by appending the validator name and
    ''' ".fvf".
    ''' </summary>
    Dim directoryPath As String
    Private Sub frmStringerAttributesFieldValidatorEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Load files from the specified directory
        directoryPath = zdat.filePaths.commonFolder & "Connect" & IO.Path.DirectorySeparatorChar
        If Not Directory.Exists(directoryPath) Then
            Directory.CreateDirectory(directoryPath)
        End If

        ' Only the top level of the folder is searched. A file that fails to load is reported and
        ' skipped, adding no item to either list, which keeps the indices aligned.
        Dim files As String() = Directory.GetFiles(directoryPath, "*.fvf")
        cboValidatorFiles.Items.Clear()
        validators.Clear()

        For Each file As String In files
            Try
                Dim validator As StringerAttributesValidator = StringerAttributesValidator.Load(file)
                validators.Add(validator)
                cboValidatorFiles.Items.Add(validator.Name)
            Catch ex As Exception
                MessageBox.Show("Error loading file: " & file & vbCrLf & ex.Message, "Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Next

        If cboValidatorFiles.Items.Count > 0 Then
            ' Setting SelectedIndex raises cboValidatorFiles_SelectedIndexChanged, which picks the
            ' validator and fills the field lists.
            cboValidatorFiles.SelectedIndex = 0
        End If

        ajebTrans.evaluateForm(Me, True)
    End Sub



    Private Sub cboValidatorFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboValidatorFiles.SelectedIndexChanged
        Dim selectedIndex As Integer = cboValidatorFiles.SelectedIndex
        ' Index is -1 when nothing is selected, and the range check leaves currentValidator as
        ' Nothing in that case.
        If selectedIndex >= 0 AndAlso selectedIndex < validators.Count Then
            currentValidator = validators(selectedIndex)
        Else
            currentValidator = Nothing
        End If
        RefreshFieldsList()
    End Sub

    Private Sub RefreshFieldsList()
        lstFields.Items.Clear()
        If currentValidator IsNot Nothing Then
            For Each Fieldvalidator As StringerAttributesFieldValidator In currentValidator.FieldValidators
                lstFields.Items.Add(Fieldvalidator.Field)
            Next
        End If

        ' Clearing the items reset the selection to -1, so setting index 0 raises
        ' lstFields_SelectedIndexChanged, which sets currentFieldValidator. The explicit refresh
        ' after it repeats that work.
        If lstFields.Items.Count > 0 Then
            lstFields.SelectedIndex = 0
            RefreshAllowedValuesList()
        Else
            lstAllowedValues.Items.Clear()
            ' currentFieldValidator is cleared before the checkbox is reset, so the CheckedChanged
            ' handler finds Nothing and writes no value back.
            currentFieldValidator = Nothing
            chkFieldCanBeEmpty.Checked = False
        End If
        PopulateAttributes()
    End Sub

    Private Sub PopulateAttributes()
        ' Only the form's direct child controls are searched. If no control named lstAttributes
        ' exists, nothing happens; otherwise it mirrors the current validator's field names.
        If Me.Controls.ContainsKey("lstAttributes") Then
            Dim lstAttributes As ListBox = CType(Me.Controls("lstAttributes"), ListBox)
            lstAttributes.Items.Clear()
            If currentValidator IsNot Nothing Then
                For Each validator As StringerAttributesFieldValidator In currentValidator.FieldValidators
                    lstAttributes.Items.Add(validator.Field)
                Next
                If lstAttributes.Items.Count > 0 Then
                    lstAttributes.SelectedIndex = 0
                End If
            End If
        End If
    End Sub




    Private Sub lstFields_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFields.SelectedIndexChanged
        Dim selectedIndex As Integer = lstFields.SelectedIndex
        ' lstFields lists FieldValidators in the same order, so the list index maps directly to
        ' the field validator.
        If currentValidator IsNot Nothing AndAlso selectedIndex >= 0 AndAlso selectedIndex < currentValidator.FieldValidators.Count Then
            currentFieldValidator = currentValidator.FieldValidators(selectedIndex)
            RefreshAllowedValuesList()
        End If
    End Sub

    Private Sub RefreshAllowedValuesList()
        lstAllowedValues.Items.Clear()
        If currentFieldValidator IsNot Nothing Then
            For Each alloewdValue As String In currentFieldValidator.AllowedValues
                lstAllowedValues.Items.Add(alloewdValue)
            Next
            ' Setting Checked raises chkFieldCanBeEmpty_CheckedChanged, which writes the same
            ' value back into currentFieldValidator.
            chkFieldCanBeEmpty.Checked = currentFieldValidator.CanBeEmpty
        End If
    End Sub

    Private Sub btnAddfield_Click(sender As Object, e As EventArgs) Handles btnAddfield.Click
        If currentValidator IsNot Nothing Then
            Dim newField As String = InputBox("Enter field name:", "Add Field")
            ' InputBox returns an empty string on Cancel, so cancelling adds nothing. Duplicate
            ' field names are not checked.
            If Not String.IsNullOrEmpty(newField) Then
                Dim newFieldValidator As New StringerAttributesFieldValidator(newField, New List(Of String)(), "", True)
                currentValidator.FieldValidators.Add(newFieldValidator)
                ' After the refresh, the selection goes to the first field, not to the newly added
                ' one.
                RefreshFieldsList()
            End If
        End If
    End Sub

    Private Sub btnDeleteField_Click(sender As Object, e As EventArgs) Handles btnDeleteField.Click
        If currentValidator IsNot Nothing AndAlso lstFields.SelectedIndex >= 0 Then
            Dim result As DialogResult = MessageBox.Show("Are you sure you want to delete this field?", "Confirm Delete", MessageBoxButtons.YesNo)
            If result = DialogResult.Yes Then
                ' The list index equals the position in FieldValidators, so the matching field
                ' validator is removed. The selection then returns to the first field.
                currentValidator.FieldValidators.RemoveAt(lstFields.SelectedIndex)
                RefreshFieldsList()
            End If
        End If
    End Sub

    Private Sub btnAddAllowedValue_Click(sender As Object, e As EventArgs) Handles btnAddAllowedValue.Click
        If currentFieldValidator IsNot Nothing Then
            Dim newAllowedValue As String = InputBox("Enter allowed value:", "Add Allowed Value")
            If Not String.IsNullOrEmpty(newAllowedValue) Then
                currentFieldValidator.AllowedValues.Add(newAllowedValue)
                RefreshAllowedValuesList()
            End If
        End If
    End Sub

    Private Sub btnDeleteAllowedValue_Click(sender As Object, e As EventArgs) Handles btnDeleteAllowedValue.Click
        If currentFieldValidator IsNot Nothing AndAlso lstAllowedValues.SelectedIndex >= 0 Then
            Dim result As DialogResult = MessageBox.Show("Are you sure you want to delete this allowed value?", "Confirm Delete", MessageBoxButtons.YesNo)
            If result = DialogResult.Yes Then
                ' Allowed values are listed in the same order as AllowedValues, so the list index
                ' removes the matching entry.
                currentFieldValidator.AllowedValues.RemoveAt(lstAllowedValues.SelectedIndex)
                RefreshAllowedValuesList()
            End If
        End If
    End Sub

    Private Sub chkFieldCanBeEmpty_CheckedChanged(sender As Object, e As EventArgs) Handles chkFieldCanBeEmpty.CheckedChanged
        If currentFieldValidator IsNot Nothing Then
            ' Only the in-memory object changes; the value is written when saveValidator runs.
            currentFieldValidator.CanBeEmpty = chkFieldCanBeEmpty.Checked
        End If
    End Sub

    Private Sub saveValidator()
        If currentValidator IsNot Nothing Then
            ' The file name comes from the validator's Name. FileMode.Create below overwrites an
            ' existing file or creates a new one. Any exception, including invalid path characters
            ' in Name, is shown in a message box and not rethrown.
            Dim filePath As String = directoryPath & currentValidator.Name & ".fvf"
            Try
                Dim serializer As New XmlSerializer(GetType(StringerAttributesValidator))
                Using stream As New FileStream(filePath, FileMode.Create)
                    serializer.Serialize(stream, currentValidator)
                End Using
            Catch ex As Exception
                MessageBox.Show("Error saving validator: " & ex.Message, "Save Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub btnSaveValidator_Click(sender As Object, e As EventArgs) Handles btnSaveValidator.Click
        saveValidator()
    End Sub
    Private Sub btnAddValidator_Click(sender As Object, e As EventArgs) Handles btnAddValidator.Click
        Dim newValidatorName As String = InputBox("Enter validator name:", "Add Validator")
        If Not String.IsNullOrEmpty(newValidatorName) Then
            ' A new validator starts empty and is saved at once, so its file exists on disk from
            ' creation.
            Dim newValidator As New StringerAttributesValidator() With {.Name = newValidatorName}
            validators.Add(newValidator)
            cboValidatorFiles.Items.Add(newValidator.Name)
            ' This raises the selection handler, which already sets currentValidator to the new
            ' entry; the next line assigns it again.
            cboValidatorFiles.SelectedIndex = cboValidatorFiles.Items.Count - 1
            currentValidator = newValidator
            saveValidator()
        End If
    End Sub

    Private Sub btnDeleteValidator_Click(sender As Object, e As EventArgs) Handles btnDeleteValidator.Click
        If cboValidatorFiles.SelectedIndex >= 0 Then
            Dim result As DialogResult = MessageBox.Show("Are you sure you want to delete this validator?", "Confirm Delete", MessageBoxButtons.YesNo)
            If result = DialogResult.Yes Then
                Dim selectedIndex As Integer = cboValidatorFiles.SelectedIndex
                Dim selectedValidator As StringerAttributesValidator = validators(selectedIndex)
                Dim filePath As String = directoryPath & selectedValidator.Name & ".fvf"

                ' The in-memory entry and the combo item are removed only when the file exists on
                ' disk.
                If System.IO.File.Exists(filePath) Then
                    System.IO.File.Delete(filePath)
                    validators.RemoveAt(selectedIndex)
                    cboValidatorFiles.Items.RemoveAt(selectedIndex)
                    If cboValidatorFiles.Items.Count > 0 Then
                        ' Reselecting index 0 raises the selection handler, which loads that
                        ' validator's fields.
                        cboValidatorFiles.SelectedIndex = 0
                    Else
                        ' With the combo empty, no selection event refreshes the form, so the
                        ' state is cleared and the lists are refreshed here.
                        currentValidator = Nothing
                        RefreshFieldsList()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If currentValidator IsNot Nothing Then
            ' Only the currently selected validator is written to disk.
            saveValidator()
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without saving. Validators created in this session were already saved when they
        ' were added.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
