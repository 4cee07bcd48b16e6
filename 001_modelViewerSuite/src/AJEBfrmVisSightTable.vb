' A Windows Forms dialog for creating, copying, renaming, deleting and editing the sight tables
' held in AJEBsightTableManager.sightTables. Each table holds a list of chainages, and each
' chainage is paired with a sight distance style. The grid dgvSightTable is the working copy of
' the selected table. Most edit handlers change the grid or controls and then call
' curSightTable.setFromForm(Me) to push the form state into that table. Selecting a table calls
' setToForm to load it into the controls. The loading flag stops those handlers from writing back
' while the form is being filled in code. Init must run before the dialog is shown, and Save
' writes every table through AJEBsightTableManager.write.
Imports ardLibraries
Imports devDept
Imports Autodesk.AutoCAD
Imports devDept.Eyeshot
Imports System.IO
Imports System.ComponentModel
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports System.Windows.Forms.Form

Public Class AJEBfrmVisSightTable
    ''' <summary>
    ''' The table currently bound to the controls; it is replaced when a table is selected, added or
    ''' copied, and every setFromForm call writes into it.
    ''' </summary>
    Public curSightTable As New AJEBsightTable
    ''' <summary>
    ''' Starts True, so handlers that check it do nothing before Init finishes; several handlers
    ''' test it so that filling controls in code does not write back or rename.
    ''' </summary>
    Dim loading As Boolean = True
    ''' <summary>
    ''' Holds the most recent copy made by btnCopyTable_Click.
    ''' </summary>
    Private clonedTableCopy As AJEBsightTable

    ''' <summary>
    ''' Fills the string and style combos and the table list, then selects the first table, which
    ''' raises lstSightTables_SelectedIndexChanged and loads that table into the controls; on an
    ''' empty list the selection throws and is ignored.
    ''' </summary>
    Public Sub Init()
        loading = True
        belvetecTrans.evaluateForm(Me, True)
        Dim mod_eval As Boolean = True
        cboAssociatedString.Items.Clear()
        PopulateStringListCombo(cboAssociatedString, True)

        LoadCrtieria()
        refreshSightTableList()
        Try
            lstSightTables.SelectedIndex = 0
        Catch ex As Exception

        End Try

        loading = False

    End Sub

    ''' <summary>
    ''' Lists the style files found in the Sight Distance Styles folder, taken from the local data
    ''' folder or the common folder depending on RunLocally.
    ''' </summary>
    Sub LoadCrtieria()

        Dim curstlye As New SightStyle
        Try

            Dim insF As String
            If RunLocally Then
                insF = zdat.filePaths.datafolder & "Visualisation\Sight Distance Styles\"
            Else
                insF = zdat.filePaths.commonFolder & "Visualisation\Sight Distance Styles\"
            End If
            Dim pDirInfo As DirectoryInfo
            Dim pFileInfo As FileInfo()

            pDirInfo = New DirectoryInfo(insF)
            ' GetFiles runs before the combo is cleared, so a missing folder throws here and
            ' leaves the previous items in place.
            pFileInfo = pDirInfo.GetFiles
            Dim A As FileInfo
            Dim firstselected As Integer = 0
            cboSightStyle.Items.Clear()
            For Each A In pFileInfo
                ' Drops the last four characters of each file name, so a name like "Urban 60.xml"
                ' becomes "Urban 60"; names of four characters or fewer are skipped.
                If A.Name.Length > 4 Then
                    cboSightStyle.Items.Add(A.Name.ToString.Substring(0, A.Name.ToString.Length - 4))
                    ' The first listed style becomes the combo's text.
                    If firstselected = 0 Then
                        cboSightStyle.Text = A.Name.ToString.Substring(0, A.Name.ToString.Length - 4)
                        firstselected = 1
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Adds grid rows at fixed intervals along each alignment whose name matches alignmentName,
    ''' ignoring case; rows go to dgvSightTable whatever grid is passed in.
    ''' </summary>
    Public Sub QuickSetup(ByVal alignmentName As String, ByVal AddDGV As Boolean, ByRef MyDGV As DataGridView, ByVal StartChainage As Double, ByVal EndChainage As Double)
        Dim j As Integer
        Dim i As Integer
        Dim myIndex As Double = StartChainage
        For q = 1 To myalign.Count
            If myalign.name(q).ToUpper = alignmentName.ToUpper Then
                Try
                    ' The Double quotient is rounded to Integer with ties going to even. From 0 to
                    ' 100 at 10, i is 10 and rows are 0, 10 … 90. From 0 to 85 at 10, 8.5 rounds
                    ' to 8 and rows stop at 70. An interval of 0 overflows the conversion and is
                    ' caught, so no rows are added.
                    i = (EndChainage - StartChainage) / txtInterval.Text
                    For j = 0 To i - 1
                        If j = 0 Then
                            myIndex = StartChainage
                        Else
                            myIndex += txtInterval.Text
                        End If
                        ' A chainage is kept only if it lies below both the requested end and the
                        ' alignment's own end chainage.
                        If myIndex < EndChainage And myIndex < returnEndChainage(alignmentName) Then
                            If AddDGV = True Then AddtoDGV(myIndex, cboSightStyle.Text, dgvSightTable, "")

                        End If
                    Next
                Catch ex As Exception

                End Try

            End If
        Next

    End Sub

    ''' <summary>
    ''' Appends one row laid out as column 0 chainage, column 1 style combo, column 2 "..." editor
    ''' button and column 3 description.
    ''' </summary>
    Public Sub AddtoDGV(ByVal Chainage As Double, ByVal CriteriaName As String, ByRef MyDGV As DataGridView, ByVal Description As String)
        MyDGV.Rows.Add("Blank")
        Dim CURROW As DataGridViewRow = MyDGV.Rows(MyDGV.RowCount - 1)
        CURROW.Cells(0).Value = Chainage
        ' The combo cell's items are filled before its value is set; a value missing from the
        ' items raises DataError, and this form's handler for that clears the grid.
        PopulateSightStylesDGV(CType(CURROW.Cells(1), DataGridViewComboBoxCell))
        CURROW.Cells(2).Value = "..."
        CURROW.Cells(1).Value = CriteriaName
        CURROW.Cells(3).Value = Description

    End Sub

    ''' <summary>
    ''' Replaces all rows using the string picked in cboAssociatedString, not the eye position
    ''' alignment, and does not write the rows back to curSightTable.
    ''' </summary>
    Private Sub btnQuickSetup_Click(sender As Object, e As EventArgs) Handles btnQuickSetup.Click
        dgvSightTable.Rows.Clear()
        QuickSetup(cboAssociatedString.Text, True, dgvSightTable, CDbl(txtStartChainage.Text), CDbl(txtEndChainage.Text))
    End Sub

    ''' <summary>
    ''' Form state is pushed into the current table first so the write includes unsaved edits; write
    ''' persists the whole table collection.
    ''' </summary>
    Private Sub btnSaveTable_Click(sender As Object, e As EventArgs) Handles btnSaveTable.Click
        curSightTable.setFromForm(Me)
        AJEBsightTableManager.write()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Strips a single leading "Copy of " (eight characters).
    ''' </summary>
    Private Function RemoveCopyPrefix(ByVal name As String) As String
        If name.StartsWith("Copy of ") Then
            Return name.Substring(8)
        Else
            Return name
        End If
    End Function

    ''' <summary>
    ''' Wired to cboAssociatedString despite its name.
    ''' </summary>
    Private Sub cboRoadList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAssociatedString.SelectedIndexChanged
        If Not loading Then curSightTable.setFromForm(Me)
    End Sub

    ''' <summary>
    ''' Gives every selected row the style chosen in cboSightStyle, writing the table back after
    ''' each row.
    ''' </summary>
    Private Sub btnOverride_Click(sender As Object, e As EventArgs) Handles btnOverride.Click

        For Each row As DataGridViewRow In dgvSightTable.SelectedRows
            Try
                row.Cells(1).Value = cboSightStyle.Text
                curSightTable.setFromForm(Me)
            Catch ex As Exception

            End Try
        Next

    End Sub

    ''' <summary>
    ''' Needs the eye position's reference alignment; a cancelled or non-numeric entry adds nothing.
    ''' The grid is re-sorted by chainage in every case.
    ''' </summary>
    Private Sub btnAddChainage_Click(sender As Object, e As EventArgs) Handles btnAddChainage.Click
        If curSightTable.eyePosition.horizontal.referenceAlignment <> "" Then
            Try
                Dim newChainage As String = InputBox("Chainage:", "Add Chainage")
                If IsNumeric(newChainage) Then
                    AddtoDGV(CType(newChainage, Double), cboSightStyle.Text, dgvSightTable, "")
                    curSightTable.setFromForm(Me)
                End If
            Catch ex As Exception
            End Try
        Else
            Dim Result As String = MsgBox("Please setup positions before adding sight checks.", MsgBoxStyle.Information, "Sight Check")

        End If
        Try
            dgvSightTable.Sort(dgvSightTable.Columns(0), ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clicking the "..." column opens the style editor for that row's style; a header click has
    ''' RowIndex -1, and the resulting error is ignored.
    ''' </summary>
    Private Sub dgvSightTable_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSightTable.CellClick
        Try
            If e.ColumnIndex = 2 Then
                Dim frm As New AJEBfrmVisSightStyle
                frm.Init(dgvSightTable.Item(1, e.RowIndex).Value)
                ApplicationServices.Application.ShowModalDialog(frm)
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgvSightTable_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSightTable.CellContentClick

    End Sub

    ''' <summary>
    ''' Any invalid cell value wipes every row; curSightTable keeps its previous rows until the next
    ''' setFromForm.
    ''' </summary>
    Private Sub dgvSightTable_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvSightTable.DataError
        Try
            dgvSightTable.Rows.Clear()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    Private Sub label44_Click(sender As Object, e As EventArgs) Handles label44.Click

    End Sub

    Private Sub txtEndChainage_TextChanged(sender As Object, e As EventArgs) Handles txtEndChainage.TextChanged

    End Sub

    Private Sub txtStartChainage_TextChanged(sender As Object, e As EventArgs) Handles txtStartChainage.TextChanged

    End Sub

    Private Sub btnQuickCodes_Click(sender As Object, e As EventArgs) Handles btnQuickCodes.Click
        Dim frm As New AJEBfmVisQuickCodeSetup
        frm.Init()
        ApplicationServices.Application.ShowModalDialog(frm)
        ' Called after the quick code dialog closes so its changes are picked up.
        LoadStandardUrbanCodes()

    End Sub

    ''' <summary>
    ''' Appends rows along the eye position's reference alignment without clearing existing ones,
    ''' then writes back and sorts.
    ''' </summary>
    Private Sub btnAddRange_Click(sender As Object, e As EventArgs) Handles btnAddRange.Click
        If curSightTable.eyePosition.horizontal.referenceAlignment <> "" Then
            QuickSetup(curSightTable.eyePosition.horizontal.referenceAlignment, True, dgvSightTable, CDbl(txtStartChainage.Text), CDbl(txtEndChainage.Text))
            curSightTable.setFromForm(Me)
        Else
            Dim Result As String = MsgBox("Please setup positions before adding sight checks.", MsgBoxStyle.Information, "Sight Check")

        End If
        Try
            dgvSightTable.Sort(dgvSightTable.Columns(0), ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Does nothing until an eye position alignment is set.
    ''' </summary>
    Private Sub btnPickStartChainage_Click(sender As Object, e As EventArgs) Handles btnPickStartChainage.Click
        If curSightTable.eyePosition.horizontal.referenceAlignment <> "" Then txtStartChainage.Text = pickChainage(curSightTable.eyePosition.horizontal.referenceAlignment)
    End Sub

    Private Sub btnPickEndChainage_Click(sender As Object, e As EventArgs) Handles btnPickEndChainage.Click
        If curSightTable.eyePosition.horizontal.referenceAlignment <> "" Then txtEndChainage.Text = pickChainage(curSightTable.eyePosition.horizontal.referenceAlignment)
    End Sub

    Private Sub btnSetEyePosition_Click(sender As Object, e As EventArgs) Handles btnSetEyePosition.Click
        curSightTable.eyePosition.showDialog(True, True, True, False, True)
    End Sub

    Private Sub btnSetTargetPosition_Click(sender As Object, e As EventArgs) Handles btnSetTargetPosition.Click
        curSightTable.targetPosition.showDialog(True, True, True, False, True)
    End Sub

    ''' <summary>
    ''' Removes every sight check after confirmation and writes the empty grid back.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Dim msgres As Integer = MessageBox.Show("Are you sure you want to delete all sight checks?", "Delete Sight Checks", MessageBoxButtons.YesNo)
            If msgres = vbYes Then
                dgvSightTable.Rows.Clear()
                curSightTable.setFromForm(Me)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes only the first selected row; with no selection, the index access throws and is
    ''' ignored.
    ''' </summary>
    Private Sub btnDeleteSightCheck_Click(sender As Object, e As EventArgs) Handles btnDeleteSightCheck.Click
        Try
            Dim msgres As Integer = MessageBox.Show("Are you sure you want to delete the sight check?", "Delete Sight Check", MessageBoxButtons.YesNo)
            If msgres = vbYes Then
                Dim selectedIndex As Integer
                selectedIndex = dgvSightTable.SelectedRows(0).Index
                dgvSightTable.Rows.RemoveAt(selectedIndex)
                curSightTable.setFromForm(Me)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resets fields to defaults of chainage 0 to 10000 at a 10 interval; the numbers are converted
    ''' to text.
    ''' </summary>
    Private Sub clearSightTable()
        dgvSightTable.Rows.Clear()
        txtSightTableName.Text = ""
        cboAssociatedString.Text = ""
        txtStartChainage.Text = 0
        txtEndChainage.Text = 10000
        txtInterval.Text = 10
    End Sub

    ''' <summary>
    ''' Tables flagged isIntersectionCheck stay in the manager but are left out of this list.
    ''' </summary>
    Private Sub refreshSightTableList()
        loading = True
        lstSightTables.Items.Clear()
        For Each sightTable As AJEBsightTable In AJEBsightTableManager.sightTables
            If Not sightTable.isIntersectionCheck Then lstSightTables.Items.Add(sightTable.name)
        Next
        ' With no tables listed, the edit group is disabled and the fields are reset.
        If lstSightTables.Items.Count = 0 Then
            grpSightTable.Enabled = False
            clearSightTable()
        End If
        ' Leaves loading False whatever it was on entry, so a caller that set it earlier is no
        ' longer guarded after this call.
        loading = False

    End Sub

    ''' <summary>
    ''' The new table is added to the manager before naming so the unique name check can use its
    ''' guid. Setting the name text box is not treated as a rename because loading is still True.
    ''' </summary>
    Private Sub btnAddTable_Click(sender As Object, e As EventArgs) Handles btnAddTable.Click
        loading = True
        clearSightTable()
        curSightTable = New AJEBsightTable
        AJEBsightTableManager.sightTables.Add(curSightTable)
        grpSightTable.Enabled = True
        curSightTable.name = AJEBsightTableManager.setUniqueNameSightTable("Unnamed Sight Table", curSightTable.guid)
        txtSightTableName.Text = curSightTable.name
        refreshSightTableList()
        loading = False
    End Sub
    Private Sub btnCopyTable_Click(sender As Object, e As EventArgs) Handles btnCopyTable.Click

        ' Check if a table is selected
        If lstSightTables.SelectedIndex <> -1 Then
            ' Tables are looked up by their displayed name, which relies on
            ' setUniqueNameSightTable keeping names distinct.
            Dim originalTable As AJEBsightTable = AJEBsightTableManager.returnSightTable(lstSightTables.SelectedItem.ToString())

            If originalTable IsNot Nothing Then
                curSightTable = originalTable

                ' Create a copy of the original table
                clonedTableCopy = originalTable.Clone()

                ' Generate a new unique GUID for the copied table
                clonedTableCopy.guid = GenerateGUID()

                ' Set the name of the copied table with a "Copy of" prefix
                Dim copiedTableName As String = "Copy of " & originalTable.name
                ' The fresh GUID lets the uniqueness check treat the copy as a separate table; if
                ' "Copy of X" is taken, the returned name is used.
                clonedTableCopy.name = AJEBsightTableManager.setUniqueNameSightTable(copiedTableName, clonedTableCopy.guid)

                AJEBsightTableManager.sightTables.Add(clonedTableCopy)
                refreshSightTableList()

                ' Set the selected item in the ListBox to the copied table
                lstSightTables.SelectedItem = clonedTableCopy.name
            End If
        Else
            MessageBox.Show("Please select a table to copy.", "No Table Selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected table into the controls. If the lookup returns Nothing, setToForm throws
    ''' and the exception is caught.
    ''' </summary>
    Private Sub lstSightTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSightTables.SelectedIndexChanged

        loading = True
        Try
            curSightTable = AJEBsightTableManager.returnSightTable(lstSightTables.SelectedItem.ToString)
            curSightTable.setToForm(Me)
            If curSightTable IsNot Nothing Then grpSightTable.Enabled = True
        Catch ex As Exception
            loading = False
        End Try

        loading = False
    End Sub

    ''' <summary>
    ''' Renames on every keystroke. The stored name is whatever setUniqueNameSightTable returns,
    ''' which may differ from the typed text, and the list is rebuilt to show it.
    ''' </summary>
    Private Sub txtSightTableName_TextChanged(sender As Object, e As EventArgs) Handles txtSightTableName.TextChanged
        If loading Then Return
        If txtSightTableName.Text <> "" Then
            curSightTable.name = AJEBsightTableManager.setUniqueNameSightTable(txtSightTableName.Text, curSightTable.guid)
            refreshSightTableList()
        End If
    End Sub

    ''' <summary>
    ''' Sorting before the write-back keeps the table's rows in ascending chainage after each edit.
    ''' </summary>
    Private Sub dgvSightTable_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSightTable.CellEndEdit
        If loading Then Return
        Try
            dgvSightTable.Sort(dgvSightTable.Columns(0), ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception

        End Try

        curSightTable.setFromForm(Me)
    End Sub

    ''' <summary>
    ''' With nothing selected, building the prompt throws and nothing is deleted. After a delete,
    ''' the first remaining table is selected and loaded.
    ''' </summary>
    Private Sub btnDeleteTable_Click(sender As Object, e As EventArgs) Handles btnDeleteTable.Click
        Try
            Dim msgres As Integer = MessageBox.Show("Are you sure you want to delete " & lstSightTables.SelectedItem.ToString & "?", "Delete Sight Table", MessageBoxButtons.YesNo)
            If msgres = vbYes Then
                Dim tblToDelete As AJEBsightTable = AJEBsightTableManager.returnSightTable(lstSightTables.SelectedItem.ToString)
                AJEBsightTableManager.sightTables.Remove(tblToDelete)
                refreshSightTableList()

                Try
                    lstSightTables.SelectedIndex = 0
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Scales the list height and the grid and button images for the current DPI.
    ''' </summary>
    Private Sub AJEBfrmVisSightTable_Load(sender As Object, e As EventArgs) Handles Me.Load
        lstSightTables.Height = AJEBDPIScaling.ScaleValue(512)
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
    End Sub

    ''' <summary>
    ''' Keeps rdoReverse opposite to rdoForward before the loading check, so the pair stays
    ''' consistent even while setToForm fills the form.
    ''' </summary>
    Private Sub rdoForward_CheckedChanged(sender As Object, e As EventArgs) Handles rdoForward.CheckedChanged
        If rdoForward.Checked = True Then
            rdoReverse.Checked = False
        Else
            rdoReverse.Checked = True
        End If
        If loading Then Return

        curSightTable.setFromForm(Me)
    End Sub

    Private Sub cboSightStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSightStyle.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The style list is reloaded after editing because styles may have been added or renamed, and
    ''' the previous choice is then restored.
    ''' </summary>
    Private Sub btnEditStyle1_Click(sender As Object, e As EventArgs) Handles btnEditStyle1.Click
        Dim oldText As String = cboSightStyle.Text
        Dim frm As New AJEBfrmVisSightStyle
        frm.Init(cboSightStyle.Text)
        ApplicationServices.Application.ShowModalDialog(frm)
        LoadCrtieria()
        cboSightStyle.Text = oldText

    End Sub

    Private Sub AJEBfrmVisSightTable_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/SightDistance/SightDistance.htm")
    End Sub
End Class
