' Runs a dialog inside AutoCAD for creating, editing, placing, redrawing and deleting point group
' tables. The tables live in the shared pointGroupTables list on BELVETECPointGroupTableManager
' and are saved to pointGroupTables.dat in the data folder. init loads the styles and tables from
' disk, fills the controls and binds the first table. Each edit goes through curTable: setFromForm
' copies the controls into the table and setToForm copies the table back. The loading flag stops
' the change handlers while the code itself is filling controls.
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.ComponentModel
Imports ardLibraries
Imports ardLibraries.modPublics
Public Class AJEBfrmPGTableManager
    ''' <summary>
    ''' The table now bound to the form, which every handler reads or writes. It is Nothing until a
    ''' table is loaded or added, and handlers check that before using it.
    ''' </summary>
    Dim curTable As BELVETECPointGroupTable
    ''' <summary>
    ''' Starts True so that change events raised while the controls are built and loaded are ignored
    ''' until init clears it.
    ''' </summary>
    Public loading As Boolean = True

    Private Sub AJEBfrmPGTableManager_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The list height is given in unscaled pixels and converted for the current DPI.
        lstTables.Height = AJEBDPIScaling.ScaleValue(407)
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        init()
        BELVETECPointGroupTableManager.checkLayers()
    End Sub

    Private Sub init()
        loading = True
        grpDetails.Enabled = False
        ' Styles come from the common folder's Connect subfolder and tables from the project data
        ' folder. Either read can give Nothing, which the next two lines replace with empty lists
        ' so that later Count and Add calls work.
        BELVETECPointGroupTableManager.tableStyles = BELVETECPointGroupTablesIO.readTableStyles(zdat.filePaths.commonFolder & "Connect\tableStyles.dat")
        BELVETECPointGroupTableManager.pointGroupTables = BELVETECPointGroupTablesIO.readTables(zdat.filePaths.datafolder & "pointGroupTables.dat")
        If BELVETECPointGroupTableManager.tableStyles Is Nothing Then BELVETECPointGroupTableManager.tableStyles = New List(Of BELVETECPointGroupTableStyle)
        If BELVETECPointGroupTableManager.pointGroupTables Is Nothing Then BELVETECPointGroupTableManager.pointGroupTables = New List(Of BELVETECPointGroupTable)

        BELVETECCogoPointUtilities.populateCodeSets(cboCodeSet)
        BELVETECCogoPointUtilities.populateSurveyStringSets(cboStringSet)
        BELVETECCogoPointUtilities.populateFileFormats(cboDescFormat, True)
        BELVETECCogoPointUtilities.populatePointGroups(cboPointGroup, True)
        ' Selects the first format so that the combo is not blank whenever it has entries.
        If cboDescFormat.Items.Count > 0 Then cboDescFormat.Text = CStr(cboDescFormat.Items(0))
        BELVETECPointGroupTableManager.populateTableStyles(cboTableStyle)

        BELVETECPointGroupTableManager.populateTables(lstTables)
        ' The point group, code set and string set set here are only defaults. setToForm on the
        ' first table, a few lines down, can overwrite them.
        Dim curPointGroup As BELVETECCogoPointGroup = BELVETECStringTheoryCommands.GetPointGroupContainingStrings()
        If curPointGroup IsNot Nothing Then cboPointGroup.Text = curPointGroup.name
        cboCodeSet.Text = mellavikProjectStylesDefault.GetDefaultCodeSet()
        cboStringSet.Text = mellavikProjectStylesDefault.GetDefaultStringSet()
        ' The details group stays disabled, as set at the top of init, unless at least one table
        ' exists to bind.
        If BELVETECPointGroupTableManager.pointGroupTables.Count > 0 Then
            curTable = BELVETECPointGroupTableManager.pointGroupTables.First
            curTable.setToForm(Me)
            grpDetails.Enabled = True
        End If

        loading = False
    End Sub

    ''' <summary>
    ''' The outgoing table is saved from the form before the incoming one is loaded. Reversing the
    ''' order would copy the old table's values into the new one. loading is raised so that control
    ''' events fired by setToForm do not write half-loaded values back. Any exception, such as
    ''' SelectedItem being Nothing, is swallowed.
    ''' </summary>
    Private Sub lstTables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTables.SelectedIndexChanged
        If loading = False Then
            Try
                loading = True
                If curTable IsNot Nothing Then curTable.setFromForm(Me)
                If lstTables.SelectedItem.ToString <> "" Then
                    ' The table is looked up by its list text. If no match is found, curTable
                    ' becomes Nothing and later edits are not stored until another table is
                    ' selected.
                    curTable = BELVETECPointGroupTableManager.getTable(lstTables.SelectedItem.ToString)
                    If curTable IsNot Nothing Then curTable.setToForm(Me)
                End If
            Catch ex As Exception
            End Try
            loading = False
        End If
    End Sub

    ''' <summary>
    ''' The form is hidden while the user picks the table's insertion point in the drawing, then
    ''' shown again. The name is used exactly as typed into the InputBox.
    ''' </summary>
    Private Sub btnAddNew_Click(sender As Object, e As EventArgs) Handles btnAddNew.Click
        loading = True
        Dim tableName As String = InputBox("Enter table name: ", "New Table")
        Me.Hide()
        Dim pickedPt As BELVETECGeom.point = LANTERIXApi.onScreenPick.pick2dPoint("Select Table Location: ")
        Me.Show()
        curTable = New BELVETECPointGroupTable(tableName)
        curTable.Position = pickedPt
        ' The heading default is placed in the text box before setFromForm, so the new table takes
        ' it along with the other current control values.
        txtHeadingName.Text = "Legend Table"
        curTable.setFromForm(Me)
        BELVETECPointGroupTableManager.pointGroupTables.Add(curTable)
        BELVETECPointGroupTableManager.populateTables(lstTables)
        ' This relies on the new table, appended last to the list, also being listed last. Because
        ' loading is True, the selection handler does nothing here.
        lstTables.SelectedIndex = lstTables.Items.Count - 1
        grpDetails.Enabled = True
        curTable.setToForm(Me)
        ' The enlarged list is saved straight away rather than waiting for the dialog to close.
        BELVETECPointGroupTablesIO.writeTables(zdat.filePaths.datafolder & "pointGroupTables.dat", BELVETECPointGroupTableManager.pointGroupTables)
        loading = False
    End Sub

    Private Sub txtHeadingName_TextChanged(sender As Object, e As EventArgs) Handles txtHeadingName.TextChanged
        If loading Then Return
        If curTable IsNot Nothing Then
            curTable.setFromForm(Me)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the chosen group and copies its assigned code set and string set names into their
    ''' combos. Those combos may raise their own change handlers. A setFromForm then setToForm round
    ''' trip makes the form show what the table holds after the change.
    ''' </summary>
    Private Sub cboPointGroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPointGroup.SelectedIndexChanged
        If loading Then Return
        If curTable IsNot Nothing Then
            Dim pg As BELVETECCogoPointGroup = BELVETECCogoPointManager.returnPointGroup(cboPointGroup.Text)
            If pg IsNot Nothing Then
                pg.update(Nothing, True)
                If pg.assignedCodeSet IsNot Nothing Then cboCodeSet.Text = pg.assignedCodeSet.name
                If pg.stringSurveyTable IsNot Nothing Then cboStringSet.Text = pg.stringSurveyTable.Name
            End If
            curTable.setFromForm(Me)
            curTable.setToForm(Me)
        End If
    End Sub

    ''' <summary>
    ''' Same round trip as the point group handler: store the new choice in the table, then reload
    ''' the form from the table.
    ''' </summary>
    Private Sub cboTableStyle_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTableStyle.SelectedIndexChanged
        If loading Then Return
        If curTable IsNot Nothing Then
            curTable.setFromForm(Me)
            curTable.setToForm(Me)
        End If
    End Sub

    Private Sub cboCodeSet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCodeSet.SelectedIndexChanged
        If loading Then Return
        If curTable IsNot Nothing Then
            curTable.setFromForm(Me)
            curTable.setToForm(Me)
        End If
    End Sub

    Private Sub cboStringSet_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStringSet.SelectedIndexChanged
        If loading Then Return
        If curTable IsNot Nothing Then
            curTable.setFromForm(Me)
            curTable.setToForm(Me)
        End If
    End Sub

    Private Sub cboDescFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDescFormat.SelectedIndexChanged
        If loading Then Return
        If curTable IsNot Nothing Then
            curTable.setFromForm(Me)
            curTable.setToForm(Me)
        End If
    End Sub

    ''' <summary>
    ''' The grid is saved only after a cell edit ends. setToForm is not called, so the grid is not
    ''' rebuilt while the user is in it.
    ''' </summary>
    Private Sub dgvCols_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCols.CellEndEdit
        If loading Then Return
        If curTable IsNot Nothing Then curTable.setFromForm(Me)
    End Sub

    ''' <summary>
    ''' Redrawing deletes the existing entities before drawing, so the drawing holds a single copy
    ''' of the table.
    ''' </summary>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click
        If curTable IsNot Nothing Then
            curTable.deleteTable()
            curTable.drawTable()
            AJEBCADUtilities.updateScreen()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same hide, pick, show sequence as adding a table. The new position is redrawn at
    ''' once but only written to disk on close or on another save.
    ''' </summary>
    Private Sub btnSetPosition_Click(sender As Object, e As EventArgs) Handles btnSetPosition.Click
        If curTable IsNot Nothing Then
            Me.Hide()
            Dim pickedPt As BELVETECGeom.point = LANTERIXApi.onScreenPick.pick2dPoint("Select Table Location: ")
            Me.Show()
            curTable.Position = pickedPt
            curTable.deleteTable()
            curTable.drawTable()
        End If
    End Sub

    ''' <summary>
    ''' Saves and then closes. The Closing handler saves the list a second time.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        BELVETECPointGroupTablesIO.writeTables(zdat.filePaths.datafolder & "pointGroupTables.dat", BELVETECPointGroupTableManager.pointGroupTables)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Redraws every non-Nothing table in the list, then refreshes the screen once at the end.
    ''' </summary>
    Private Sub btnUpdateAllTables_Click(sender As Object, e As EventArgs) Handles btnUpdateAllTables.Click
        For Each table As BELVETECPointGroupTable In BELVETECPointGroupTableManager.pointGroupTables
            If table IsNot Nothing Then
                table.deleteTable()
                table.drawTable()
            End If
        Next
        AJEBCADUtilities.updateScreen()
    End Sub

    ''' <summary>
    ''' Opened modeless, so both dialogs can be used at the same time.
    ''' </summary>
    Private Sub btnOpenPGs_Click(sender As Object, e As EventArgs) Handles btnOpenPGs.Click
        Dim frmPGManager As New AJEBfrmCogoPointGroups
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frmPGManager)
    End Sub

    Private Sub btnEditTableStyles_Click(sender As Object, e As EventArgs) Handles btnEditTableStyles.Click
        ' The style name is remembered because the editor may change the styles. The combo is
        ' refilled afterwards and the previous name is restored.
        Dim curTableStyle As String = cboTableStyle.Text
        Dim frm As New AJEBfrmTableStyleEditor
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frm)
        BELVETECPointGroupTableManager.populateTableStyles(cboTableStyle)
        cboTableStyle.Text = curTableStyle
    End Sub

    ''' <summary>
    ''' Erases the drawn entities while curTable is still valid, removes the table from the list by
    ''' name and saves. It then reruns init, which reloads from the saved file and binds the first
    ''' remaining table. Errors, such as having no selected item, are swallowed.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            If curTable IsNot Nothing Then
                Dim d As Integer
                d = MessageBox.Show("Are you sure you want to delete " & lstTables.SelectedItem.ToString & "?", "Delete Table", MessageBoxButtons.YesNo)
                ' MessageBox.Show returns a DialogResult, and vbYes has the same numeric value as
                ' DialogResult.Yes.
                If d = vbYes Then
                    curTable.deleteTable()
                    BELVETECPointGroupTableManager.deleteTable(lstTables.SelectedItem.ToString)
                    BELVETECPointGroupTablesIO.writeTables(zdat.filePaths.datafolder & "pointGroupTables.dat", BELVETECPointGroupTableManager.pointGroupTables)
                    init()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes one line per grid row that has a code in column 1, made of column 1, a comma and
    ''' column 2. For example, a row holding TREE and Tree becomes "TREE,Tree".
    ''' </summary>
    Private Sub btnSaveCodesList_Click(sender As Object, e As EventArgs) Handles btnSaveCodesList.Click
        SaveFileDialog1.Filter = "Descriptions|*.desc"
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.InitialDirectory = zdat.filePaths.commonFolder & "Connect"
        SaveFileDialog1.Title = "Save Description List"
        Dim saveSuccess As DialogResult
        saveSuccess = SaveFileDialog1.ShowDialog()

        If saveSuccess = Windows.Forms.DialogResult.OK Then
            Dim objWriter As New System.IO.StreamWriter(SaveFileDialog1.FileName)
            For Each DGR As DataGridViewRow In dgvCols.Rows
                ' Cell values are Objects compared late-bound, so an empty cell holding Nothing
                ' counts as "" and its row is skipped.
                If DGR.Cells(1).Value <> "" Then objWriter.WriteLine(DGR.Cells(1).Value & "," & DGR.Cells(2).Value)
            Next
            objWriter.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reads a comma-delimited file and, for each line, writes the second field into column 2 of
    ''' every row whose column 1 equals the first field. Lines with no matching code change nothing.
    ''' If a code appears more than once, the last line wins. Malformed lines are skipped.
    ''' </summary>
    Private Sub btnOpenCodesList_Click(sender As Object, e As EventArgs) Handles btnOpenCodesList.Click
        OpenFileDialog1.Filter = "Descriptions|*.desc"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = zdat.filePaths.commonFolder & "Connect"
        OpenFileDialog1.Title = "Open Description List"
        Dim loadSuccess As DialogResult
        loadSuccess = OpenFileDialog1.ShowDialog()

        If loadSuccess = Windows.Forms.DialogResult.OK Then
            If System.IO.File.Exists(OpenFileDialog1.FileName) Then
                Using objReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(OpenFileDialog1.FileName)
                    objReader.TextFieldType = FileIO.FieldType.Delimited
                    objReader.SetDelimiters(",")
                    Dim currentRow As String()
                    While objReader.EndOfData = False
                        Try
                            currentRow = objReader.ReadFields()
                            For Each dgr As DataGridViewRow In dgvCols.Rows
                                If dgr.Cells(1).Value = currentRow(0) Then
                                    dgr.Cells(2).Value = currentRow(1)
                                End If
                            Next
                        Catch ex As FileIO.MalformedLineException
                        End Try
                    End While
                End Using
                ' Pushes the loaded descriptions from the grid into the bound table.
                If curTable IsNot Nothing Then
                    curTable.setFromForm(Me)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Saves on every close, including the window's own close box, not only through the Close
    ''' button.
    ''' </summary>
    Private Sub AJEBfrmPGTableManager_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        BELVETECPointGroupTablesIO.writeTables(zdat.filePaths.datafolder & "pointGroupTables.dat", BELVETECPointGroupTableManager.pointGroupTables)
    End Sub
End Class
