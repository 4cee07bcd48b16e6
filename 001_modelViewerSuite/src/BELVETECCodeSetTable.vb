' Holds a named list of point code entries, each pairing a code with layer, style, format,
' dual-coding and multi-symbol settings, and moves that list to and from the code set editing
' form. setToForm writes the special "_Default" entry into the form's default controls and every
' other entry into a grid row, filling each row's combo cells with choices before assigning
' values. setFromForm rebuilds the list from the grid and then appends a fresh "_Default" entry.
' Multi-symbol choices for both the grid cells and plain ComboBoxes come from the .msf files in
' the Connect folder under the common folder.
Imports System.IO
Imports System.Windows.Forms
Imports ardLibraries

''' <summary>
''' Class to hold an object of the code set table, containing the list of codes and the associated layer, symbol, format, and multi symbol information.
''' </summary>
Public Class BELVETECCodeSetTable
    Public name As String
    Public GUID As String
    ''' <summary>
    ''' Holds normal codes and the "_Default" entry together; setFromForm always puts "_Default"
    ''' last.
    ''' </summary>
    Public codeList As List(Of BELVETECPointCodeSetEntry)
    Public Sub New()
        codeList = New List(Of BELVETECPointCodeSetEntry)
        ' Each table gets its own GUID at construction; setFromForm leaves it unchanged.
        GUID = BELVETECUtilities.GenerateGUID()
    End Sub
    ''' <summary>
    ''' Returns distinct non-blank codes in first-seen order, compared case-sensitively by
    ''' List.Contains; "_Default" is included when present, since only blank codes are skipped.
    ''' </summary>
    Public Function GetCodes() As List(Of String)
        Dim outputList As New List(Of String)
        For Each entry As BELVETECPointCodeSetEntry In codeList
            If Not String.IsNullOrWhiteSpace(entry.code) AndAlso Not outputList.Contains(entry.code) Then outputList.Add(entry.code)
        Next
        Return outputList
    End Function
    ''' <summary>
    ''' Each new code starts as a copy of the default entry for this table's name, so it inherits
    ''' that entry's layer, style and format; codes already in the list are not checked, so
    ''' duplicates can be added.
    ''' </summary>
    Public Sub appendCodes(newCodes As List(Of String))
        'add new ones
        For Each newCode As String In newCodes
            ' The memberwise copy lets the code be changed below without altering the default
            ' entry itself.
            Dim etc = BELVETECCogoPointUtilities.returnDefaultCodeSetEntry(Me.name).clone()
            If etc IsNot Nothing Then
                etc.code = newCode
                codeList.Add(etc)
            End If
        Next
    End Sub
    Public Sub setToForm(ByRef curForm As AJEBfrmCodeSetTable)
        ' Setup Form Data
        curForm.txtName.Text = Me.name
        ' Clearing first keeps a repeated call from duplicating rows.
        curForm.dgvCodeList.Rows.Clear()

        For Each entry As BELVETECPointCodeSetEntry In Me.codeList
            ' The "_Default" entry gets no grid row; it fills the default controls instead.
            If entry.code = "_Default" Then
                curForm.chkDefaultOverrideLayer.Checked = entry.overrideLayer
                curForm.cboDefaultLayer.Text = entry.layer
                curForm.cboDefaultStyle.Text = entry.pointStyle
                curForm.cboDefaultFormat.Text = entry.codeFormat
            Else
                curForm.dgvCodeList.Rows.Add()
                Dim row As DataGridViewRow = curForm.dgvCodeList.Rows(curForm.dgvCodeList.RowCount - 1)

                ' Column indices are 0 code, 1 override flag, 2 layer, 3 style, 4 format, 5 dual
                ' coding and optional 6 multi symbol, matching what setFromForm reads; a column
                ' that is not a combo column gives Nothing here and its choices are not filled.
                Dim layerCell As DataGridViewComboBoxCell = TryCast(row.Cells(2), DataGridViewComboBoxCell)
                Dim styleCell As DataGridViewComboBoxCell = TryCast(row.Cells(3), DataGridViewComboBoxCell)
                Dim formatCell As DataGridViewComboBoxCell = TryCast(row.Cells(4), DataGridViewComboBoxCell)
                Dim multiSymbolCell As DataGridViewComboBoxCell = Nothing

                ' If there is a Multi Symbol column (index 6), pull that cell as well (to provide a list of MSF files to use)
                If curForm.dgvCodeList.Columns.Count > 6 Then
                    If TypeOf row.Cells(6) Is DataGridViewComboBoxCell Then
                        multiSymbolCell = DirectCast(row.Cells(6), DataGridViewComboBoxCell)
                    End If
                End If

                ' Items are filled before values are assigned below, so each value can match an
                ' entry in its list; a combo cell whose value is not among its items raises the
                ' grid's DataError.
                If styleCell IsNot Nothing Then BELVETECCogoPointUtilities.populatePointStyles(styleCell)
                If layerCell IsNot Nothing Then BELVETECUtilities.PopulateCADLayersDGV(layerCell)
                If formatCell IsNot Nothing Then BELVETECCogoPointUtilities.populateFileFormats(formatCell, True)
                If multiSymbolCell IsNot Nothing Then PopulateMultiSymbolCombo(multiSymbolCell, entry.multiSymbolName)

                row.Cells(0).Value = entry.code
                row.Cells(1).Value = entry.overrideLayer
                row.Cells(2).Value = entry.layer
                row.Cells(3).Value = entry.pointStyle
                row.Cells(4).Value = entry.codeFormat
                row.Cells(5).Value = entry.allowDualCoding

                If multiSymbolCell IsNot Nothing Then
                    ' A blank or Nothing name becomes "", which matches the empty first item
                    ' PopulateMultiSymbolCombo adds.
                    row.Cells(6).Value = If(String.IsNullOrWhiteSpace(entry.multiSymbolName), "", entry.multiSymbolName)
                End If

            End If
        Next
    End Sub
    Public Sub setFromForm(curForm As AJEBfrmCodeSetTable)
        ' The list is rebuilt rather than merged, so codes removed from the grid disappear.
        codeList.Clear()

        name = curForm.txtName.Text

        'read from dgv
        For Each row As DataGridViewRow In curForm.dgvCodeList.Rows
            ' The grid's placeholder new row, rows with no code and rows with a blank code all
            ' produce no entry.
            If row.IsNewRow Then Continue For
            If row.Cells(0).Value Is Nothing Then Continue For

            Dim code As String = CStr(row.Cells(0).Value)
            If String.IsNullOrWhiteSpace(code) Then Continue For

            Dim entry As New BELVETECPointCodeSetEntry()
            entry.code = code
            entry.overrideLayer = SafeBool(row.Cells(1).Value)
            ' If(value, "") turns a Nothing cell value into "" before CStr converts it.
            entry.layer = CStr(If(row.Cells(2).Value, ""))
            entry.pointStyle = CStr(If(row.Cells(3).Value, ""))
            entry.codeFormat = CStr(If(row.Cells(4).Value, ""))
            entry.allowDualCoding = SafeBool(row.Cells(5).Value)
            ' Without a multi-symbol column, the entry keeps its initial "" name.
            If curForm.dgvCodeList.Columns.Count > 6 Then
                entry.multiSymbolName = CStr(If(row.Cells(6).Value, ""))
            End If

            codeList.Add(entry)
        Next

        ' Default entry
        Dim defaultEntry As New BELVETECPointCodeSetEntry()
        defaultEntry.code = "_Default"
        defaultEntry.overrideLayer = curForm.chkDefaultOverrideLayer.Checked
        defaultEntry.layer = curForm.cboDefaultLayer.Text
        defaultEntry.pointStyle = curForm.cboDefaultStyle.Text
        defaultEntry.codeFormat = curForm.cboDefaultFormat.Text
        defaultEntry.allowDualCoding = True
        defaultEntry.multiSymbolName = curForm.cboDefaultMultiSymbol.Text

        codeList.Add(defaultEntry)
    End Sub
    ''' <summary>
    ''' Examples: True or "true" gives True, "1" or the integer 1 gives True, while "0", "yes" and
    ''' Nothing give False.
    ''' </summary>
    Private Shared Function SafeBool(v As Object) As Boolean
        If v Is Nothing Then Return False
        Dim b As Boolean
        If Boolean.TryParse(v.ToString(), b) Then Return b
        Return (v.ToString() = "1")
    End Function
    ''' <summary>
    ''' Get list of all *.msf files inside: commonPath \ Connect
    ''' </summary>
    ''' <returns>List(Of string) alphabetized</returns>
    Private Shared Function GetMultiSymbolNames() As List(Of String)
        Dim out As New List(Of String)
        ' An error while listing the folder is swallowed, so the caller gets an empty list instead
        ' of an exception.
        Try
            ' Plain concatenation, so commonFolder must end with a separator for the path to point
            ' inside it.
            Dim connectFolder As String = zdat.filePaths.commonFolder & "Connect"
            If Directory.Exists(connectFolder) Then
                For Each f In Directory.GetFiles(connectFolder, "*.msf", SearchOption.TopDirectoryOnly)
                    Dim name As String = Path.GetFileNameWithoutExtension(f)
                    If Not String.IsNullOrWhiteSpace(name) Then out.Add(name)
                Next
            End If
        Catch
        End Try
        ' Case-insensitive ordering: "alpha", "Beta", "gamma" stay in that order.
        out.Sort(StringComparer.OrdinalIgnoreCase)
        Return out
    End Function
    ''' <summary>
    ''' Populate a DataGridViewComboBoxCell with the *.msf file names found.
    ''' </summary>
    ''' <param name="cell">Combo Cell to populate</param>
    ''' <param name="preselect">if provided and in the list, select it</param>
    Public Shared Sub PopulateMultiSymbolCombo(cell As DataGridViewComboBoxCell,
                                           Optional preselect As String = "")
        If cell Is Nothing Then Exit Sub
        Dim names As List(Of String) = GetMultiSymbolNames()

        cell.Items.Clear()
        ' The leading "" item lets a row choose no multi symbol.
        cell.Items.Add("")

        For Each nm As String In names
            Try
                cell.Items.Add(nm)
            Catch
            End Try
        Next

        ' Items.Contains needs an exact, case-sensitive match; when preselect is not found, an
        ' existing value is kept and only Nothing is replaced by "".
        If Not String.IsNullOrEmpty(preselect) AndAlso cell.Items.Contains(preselect) Then
            cell.Value = preselect
        Else
            If cell.Value Is Nothing Then cell.Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Populate a ComboBox with the *.msf file names in the Connect folder for CAD Point Styles
    ''' </summary>
    ''' <param name="cbo">ComboBox to populate</param>
    ''' <param name="preselect">if provided and in the list, select it</param>
    Public Shared Sub PopulateMultiSymbolComboBox(cbo As ComboBox, Optional preselect As String = "")
        If cbo Is Nothing Then Exit Sub
        Dim names As List(Of String) = GetMultiSymbolNames()
        cbo.Items.Clear()
        cbo.Items.Add("")
        For Each nm As String In names
            Try
                cbo.Items.Add(nm)
            Catch
            End Try
        Next

        If Not String.IsNullOrEmpty(preselect) AndAlso cbo.Items.Contains(preselect) Then
            cbo.SelectedItem = preselect
        Else
            ' When preselect is empty or not listed, the blank first item is selected.
            cbo.SelectedIndex = 0
        End If
    End Sub
End Class
