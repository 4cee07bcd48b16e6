' A dialog that reduces a list of code strings to short, de-duplicated entries in a grid and
' appends them to a chosen code set. The constructor stores the list and optional default set name
' while loading is True. Load fills the code-set combo, applies the default, builds the grid, then
' clears loading. After that, changing the wildcard checkbox or the length box rebuilds the grid.
' The append button copies every grid value into the selected set, rewrites the code-set data file
' and closes the form.
Imports ardLibraries

Public Class AJEBfrmAppendNewCodes
    Dim codeList As List(Of String)
    Dim defaultCodeSet As String = ""
    ''' <summary>
    ''' Untyped flag that stays True from construction until Load ends, so change events raised
    ''' during setup do not rebuild the grid early.
    ''' </summary>
    Dim loading

    Public Sub New(codeList As List(Of String), Optional ByVal defaultCodeSet As String = "")

        loading = True
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.codeList = codeList
        Me.defaultCodeSet = defaultCodeSet
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub AJEBfrmAppendNewCodes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        rescaleDataGridViewColumsInForm(Me)
        populateCodeSets(cboCodeSet)
        If defaultCodeSet <> "" Then cboCodeSet.Text = defaultCodeSet
        refreshCodeList()
        loading = False
    End Sub

    ''' <summary>
    ''' Clears the grid and rebuilds it from codeList, keeping only the first space-separated token
    ''' of each non-empty entry. Each entry runs in its own Try, so a failing entry is skipped and
    ''' the loop carries on. A Nothing list leaves the grid as it was.
    ''' </summary>
    Public Sub refreshCodeList()
        Dim filteredCodeList As New List(Of String)
        If (Not codeList Is Nothing) Then

            dgvCodeList.Rows.Clear()
            For Each curCode In codeList
                Try
                    If (curCode = "") Then
                    Else

                        ' A "Blank" placeholder row is added first so the cell can be filled or
                        ' the row dropped further down.
                        dgvCodeList.Rows.Add("Blank")
                        Dim dgvRow = dgvCodeList.Rows.Item(dgvCodeList.RowCount - 1)
                        Dim curCodes = curCode.Split(" ")
                        If Not curCodes Is Nothing Then
                            If curCodes.Count > 0 Then
                                Dim curCodeVal As String = curCodes(0)
                                If (IsNumeric(curCodeVal)) Then
                                    ' Numeric tokens keep at most txtCodeLength characters:
                                    ' "12345" with length 3 gives "123", and "12" stays "12".
                                    Dim modifiedCodeVal As String = curCodes(0).Substring(0, Math.Min(CInt(txtCodeLength.Text), curCodes(0).Length))
                                    ' filteredCodeList holds values without the wildcard, so "123"
                                    ' and "12399" both reduce to "123" and only the first keeps a
                                    ' row.
                                    If Not filteredCodeList.Contains(modifiedCodeVal) Then
                                        If chkAppendWildcard.Checked Then
                                            dgvRow.Cells(0).Value = modifiedCodeVal & "*"
                                            filteredCodeList.Add(modifiedCodeVal)
                                        Else
                                            dgvRow.Cells(0).Value = modifiedCodeVal
                                            filteredCodeList.Add(modifiedCodeVal)
                                        End If
                                    Else
                                        dgvCodeList.Rows.Remove(dgvRow)
                                    End If
                                Else
                                    Dim modifiedCodeVal As String = curCodeVal
                                    ' Non-numeric tokens lose their digits instead, so "TREE12"
                                    ' and "TREE7" both become "TREE" and share one row.
                                    modifiedCodeVal = removeNumbersFromString(modifiedCodeVal)
                                    If Not filteredCodeList.Contains(modifiedCodeVal) Then
                                        If chkAppendWildcard.Checked Then
                                            dgvRow.Cells(0).Value = modifiedCodeVal & "*"
                                            filteredCodeList.Add(modifiedCodeVal)
                                        Else
                                            dgvRow.Cells(0).Value = modifiedCodeVal
                                            filteredCodeList.Add(modifiedCodeVal)
                                        End If
                                    Else
                                        dgvCodeList.Rows.Remove(dgvRow)
                                    End If
                                End If
                            End If
                        End If

                        Try
                            ' Removes the placeholder if no branch set a value, for example when
                            ' the split produced no tokens.
                            If (dgvRow.Cells(0).Value = "Blank") Then dgvCodeList.Rows.Remove(dgvRow)
                        Catch ex As Exception
                        End Try
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Strips only the characters 0 to 9 and leaves letters, spaces and symbols, so "A1B22" becomes
    ''' "AB".
    ''' </summary>
    Public Function removeNumbersFromString(curString As String) As String
        removeNumbersFromString = curString
        removeNumbersFromString = removeNumbersFromString.Replace("0", "")
        removeNumbersFromString = removeNumbersFromString.Replace("1", "")
        removeNumbersFromString = removeNumbersFromString.Replace("2", "")
        removeNumbersFromString = removeNumbersFromString.Replace("3", "")
        removeNumbersFromString = removeNumbersFromString.Replace("4", "")
        removeNumbersFromString = removeNumbersFromString.Replace("5", "")
        removeNumbersFromString = removeNumbersFromString.Replace("6", "")
        removeNumbersFromString = removeNumbersFromString.Replace("7", "")
        removeNumbersFromString = removeNumbersFromString.Replace("8", "")
        removeNumbersFromString = removeNumbersFromString.Replace("9", "")

    End Function

    Private Sub chkAppendWildcard_CheckedChanged(sender As Object, e As EventArgs) Handles chkAppendWildcard.CheckedChanged
        ' Rebuilds immediately so the grid shows or drops the trailing "*".
        If (loading = False) Then refreshCodeList()
    End Sub

    Private Sub txtCodeLength_TextChanged(sender As Object, e As EventArgs) Handles txtCodeLength.TextChanged
        ' The new length is read by CInt inside refreshCodeList, so text that is not a number
        ' makes each entry's conversion fail and be skipped.
        If (loading = False) Then refreshCodeList()
    End Sub

    Private Sub btnAppend_Click(sender As Object, e As EventArgs) Handles btnAppend.Click
        Dim result = MessageBox.Show("Are you sure you want to append " & dgvCodeList.Rows.Count & " codes(s) to the Code Set " & cboCodeSet.Text & "?", "Append Codes", MessageBoxButtons.YesNo)
        If result = DialogResult.Yes Then

            Dim codesToImport As New List(Of String)
            ' If no set matches the combo text, nothing is appended and the form stays open.
            Dim curCodeSet = returnCodeSet(cboCodeSet.Text)

            If Not curCodeSet Is Nothing Then
                For Each dgvRow As DataGridViewRow In dgvCodeList.Rows
                    ' Grid values are copied as shown, including any "*" suffix.
                    codesToImport.Add(dgvRow.Cells(0).Value)
                Next
                curCodeSet.appendCodes(codesToImport)
                ' Writes the code lists to file after the append, so the new codes are saved.
                writeCodeList(zdat.filePaths.datafolder & "cogoCodeSets.dat")
                Me.Close()
            End If
        End If
    End Sub
End Class
