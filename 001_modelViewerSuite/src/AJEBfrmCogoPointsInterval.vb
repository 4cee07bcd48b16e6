' Builds a list of chainages along a reference alignment and creates cogo points at each one. Load
' reads the point formats, styles, code sets, points and point groups from the data folder and
' fills the style and code-set combos. The position dialog sets the shared curPosition, which the
' chainage actions need. Add fills the grid from a range, a single value, the alignment's sections
' or a named chainage list. Create passes the grid values to the point utilities, refreshes
' points, groups and survey strings, rewrites the points file and closes the form.
Imports Autodesk.AutoCAD.ApplicationServices
Imports ardLibraries
Public Class AJEBfrmCogoPointsInterval
    ''' <summary>
    ''' Shared by every handler; its horizontal.referenceAlignment must be non-empty for the
    ''' sections, named-list and edit-list actions to do anything.
    ''' </summary>
    Public curPosition As BELVETECPosition = New BELVETECPosition
    Private Sub AJEBfrmCogoPointsInterval_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call AJEBDPIScaling.RescaleButtonImages(Me)
        Call AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        belvetecTrans.evaluateForm(Me, True)
        BELVETECPointFileFormatManager.read()
        BELVETECCogoPointStyleManager.read(False)
        BELVETECCogoPointManager.pointParameters = pointParamIO.read()
        BELVETECSurveyStringSetTableManager.read(zdat.filePaths.datafolder + "surveyStringsSets.dat")
        BELVETECCogoPointManager.readCodeList(zdat.filePaths.datafolder + "cogoCodeSets.dat")
        Dim fileName As String = zdat.filePaths.datafolder + "cogoPoints.dat"
        ' btnCreatePoint_Click writes the same file after creating points, so the points loaded
        ' here are written out with the new ones.
        BELVETECCogoPointManager.readPoints(fileName, Nothing, False)
        BELVETECCogoPointManager.readPointGroups(zdat.filePaths.datafolder + "cogoPointGroups.dat", True)
        Call BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)
        Call BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        ' The blank entry lets the user choose no code set table, so returnCodeSet then receives
        ' an empty name.
        cboCodeStyleTables.Items.Add("")
        ' The "Default" choices are only a fallback, because the project defaults assigned below
        ' overwrite both combos.
        If cboDefaultPointStyle.Items.Contains("Default") Then
            cboDefaultPointStyle.Text = "Default"
        End If
        If cboCodeStyleTables.Items.Contains("Default") Then
            cboCodeStyleTables.Text = "Default"
        End If
        cboDefaultPointStyle.Text = mellavikProjectStylesDefault.GetDefaultPointStyle("AAA")
        cboCodeStyleTables.Text = mellavikProjectStylesDefault.GetDefaultCodeSet("AAA")

        Call setupAddByOptions()
        cboDefaultPointStyle.Text = mellavikProjectStylesDefault.GetDefaultPointStyle("AAA")
        cboCodeStyleTables.Text = mellavikProjectStylesDefault.GetDefaultCodeSet("AAA")

    End Sub
    ''' <summary>
    ''' Rebuilds the options as the three fixed modes, a separator, then each non-empty name from
    ''' cboChainageLists. btnAdd_Click treats any entry that matches no fixed mode as a chainage
    ''' list name.
    ''' </summary>
    Private Sub setupAddByOptions()
        cboAddBy.Items.Clear()
        cboAddBy.Items.Add("by chainage range at interval")
        cboAddBy.Items.Add("by single chainage")
        cboAddBy.Items.Add("by sections")
        cboAddBy.Items.Add("-----------------------------------------")
        For Each item In cboChainageLists.Items
            If item <> "" Then
                cboAddBy.Items.Add(item)
            End If
        Next
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        ' Stays True only when the selection matches no fixed mode, which sends it to the named
        ' chainage-list branch.
        Dim doDefault As Boolean = True

        If cboAddBy.Text = "-----------------------------------------" Then
            Exit Sub
        End If

        'by chainage range at interval
        If cboAddBy.Text = "by chainage range at interval" Then

            Dim frmCorridor1 As AJEBfrmChainageSelect = New AJEBfrmChainageSelect(curPosition.horizontal.referenceAlignment, BELVETECEnums.pickChainageType.chainageRange)
            Dim result As System.Windows.Forms.DialogResult
            result = Application.ShowModalDialog(frmCorridor1)
            ' The dialog's text fields are converted to Double implicitly.
            Dim startChainage As Double = frmCorridor1.txtStartChainage.Text
            Dim endChainage As Double = frmCorridor1.txtEndChainage.Text
            Dim intervalChainage As Double = frmCorridor1.txtInterval.Text
            ' Assigning to Integer rounds the quotient, and the loop stops at noOfPoints - 1, so
            ' the end chainage is not added when the span divides evenly. For example, 0 to 100 at
            ' 20 gives 5 points (0, 20, 40, 60, 80), and 0 to 100 at 30 rounds 3.33 to 3 points
            ' (0, 30, 60).
            Dim noOfPoints As Integer = (endChainage - startChainage) / intervalChainage
            Dim newChainage As Double
            For i = 0 To noOfPoints - 1
                If i = 0 Then
                    newChainage = startChainage
                Else
                    newChainage = startChainage + (intervalChainage * i)
                End If
                dgvChainages.Rows.Add("")
                Dim dgvRow As DataGridViewRow = dgvChainages.Rows(dgvChainages.RowCount - 1)
                ' Rounding to 3 decimals removes floating residue from interval multiples, such as
                ' 0.1 * 3 giving 0.30000000000000004.
                newChainage = Math.Round(newChainage, 3)
                dgvRow.Cells(0).Value = newChainage
            Next
            doDefault = False
        End If


        If cboAddBy.Text = "by single chainage" Then
            Dim frmCorridor1 As AJEBfrmChainageSelect = New AJEBfrmChainageSelect(curPosition.horizontal.referenceAlignment, BELVETECEnums.pickChainageType.singleChainage)
            Dim result As System.Windows.Forms.DialogResult
            result = Application.ShowModalDialog(frmCorridor1)
            ' Unlike the other modes, the single chainage is stored without rounding.
            Dim chainage As Double = frmCorridor1.txtSingleChainage.Text
            dgvChainages.Rows.Add("")
            Dim dgvRow As DataGridViewRow = dgvChainages.Rows(dgvChainages.RowCount - 1)
            dgvRow.Cells(0).Value = chainage
            doDefault = False
        End If

        ' This mode needs an alignment. Without one, nothing is added, and the default branch
        ' below is skipped as well.
        If cboAddBy.Text = "by sections" And curPosition.horizontal.referenceAlignment <> "" Then
            Dim chainageList As New List(Of Double)
            chainageList = LANTERIXApi.Strings.returnChainageList(curPosition.horizontal.referenceAlignment)
            For Each chainage As Double In chainageList
                chainage = Math.Round(chainage, 3)
                dgvChainages.Rows.Add(chainage)
                Dim dgvRow As DataGridViewRow = dgvChainages.Rows(dgvChainages.RowCount - 1)
            Next
            doDefault = False
        End If
        ' The selection is taken as the name of a chainage list stored for the alignment. The
        ' drawing data is fixed up first, then the list is looked up and read. Any exception goes
        ' to debugPrintException and the form stays open.
        If doDefault = True And curPosition.horizontal.referenceAlignment <> "" Then

            'try chainagelist
            Try

                Call ytestRoutineMod1.fixupdrawingdata()
                Dim chainageFile As clsChainageKeyList1 = BELVETECUtilities.getChainageList(curPosition.horizontal.referenceAlignment, cboAddBy.Text)
                chainageFile.read()
                Dim chainageList As List(Of Double) = chainageFile.returnChainages
                If chainageList IsNot Nothing Then
                    For Each chainage In chainageList
                        chainage = Math.Round(chainage, 3)
                        dgvChainages.Rows.Add(chainage)
                    Next
                End If
            Catch ex As Exception
                Call debugPrintException(ex)
            End Try
        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            Dim result As Integer = MessageBox.Show("Are you sure you want to delete the selected ?", "Delete Chainage", MessageBoxButtons.YesNo)
            If result = vbYes Then
                ' Only the first selected row is removed. With no selection, Item(0) throws, the
                ' empty Catch swallows it, and nothing changes.
                Dim index As Integer = dgvChainages.SelectedRows.Item(0).Index
                dgvChainages.Rows.RemoveAt(index)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnDeleteAll_Click(sender As Object, e As EventArgs) Handles btnDeleteAll.Click
        Try
            Dim result As Integer = MessageBox.Show("Are you sure you want to delete all chainages?", "Delete Chainages", MessageBoxButtons.YesNo)
            If result = vbYes Then
                dgvChainages.Rows.Clear()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnCreatePoint_Click(sender As Object, e As EventArgs) Handles btnCreatePoint.Click
        Dim curStyle As BELVETECCogoPointStyle = BELVETECCogoPointStyleManager.returnPointStyle(cboDefaultPointStyle.Text)
        Dim codeSetTable As BELVETECCodeSetTable = BELVETECCogoPointManager.returnCodeSet(cboCodeStyleTables.Text)
        Try

            Dim chainages As New List(Of Double)
            ' Each row's first cell is converted to Double implicitly as it is added to the list.
            For Each dgvRow As DataGridViewRow In dgvChainages.Rows
                chainages.Add(dgvRow.Cells(0).Value)
            Next
            ' With an empty grid nothing is created and the form stays open.
            If chainages.Count > 0 Then
                BELVETECCogoPointUtilities.createPointsLinearly(txtPointCode.Text, curStyle, codeSetTable, curPosition, chainages, chkDynamic.Checked)
                ' The points file is written only after positions, attributes, every point group
                ' and the survey strings have been refreshed from the new points.
                BELVETECCogoPointManager.updatePointPositions()
                BELVETECCogoPointManager.updatePointAttributes()
                For Each cogoPointGroup As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
                    Call cogoPointGroup.update(Nothing, True)
                Next
                Call BELVETECCogoPointManager.updateSurveyStrings(Nothing, True)

                Dim fileName As String = zdat.filePaths.datafolder + "cogoPoints.dat"

                Call BELVETECCogoPointManager.writePoints(fileName, Nothing, False)
                ' The form closes only when creation and saving finish without an exception.
                Me.Close()
            End If

        Catch ex As Exception
            debugPrintException(ex)
        End Try
    End Sub

    Private Sub btnPosition_Click(sender As Object, e As EventArgs) Handles btnPosition.Click
        curPosition.showDialog(True, True, True, False, True)
        ' The chainage group is enabled even when no alignment was chosen. The list combo and the
        ' add-by options are refreshed only when an alignment is set.
        grpChainages.Enabled = True
        If curPosition.horizontal.referenceAlignment <> "" Then

            Dim currentDrawing As clsALLData = returnCurrentDrawing()
            Call BELVETECUtilities.addChainageListToCombo(curPosition.horizontal.referenceAlignment, cboChainageLists)

            Call setupAddByOptions()

        End If
    End Sub

    Private Sub btnEditPointStyles_Click(sender As Object, e As EventArgs) Handles btnEditPointStyles.Click
        ' The current choice is kept so it can be restored after the style editor closes and the
        ' combo is refilled.
        Dim selectedText As String = cboDefaultPointStyle.Text
        Dim pointStyleForm As New AJEBfrmPointStyle
        Dim result As System.Windows.Forms.DialogResult
        result = Application.ShowModalDialog(pointStyleForm)
        Call BELVETECCogoPointUtilities.populatePointStyles(cboDefaultPointStyle)
        Try
            If cboDefaultPointStyle.Items.Contains(selectedText) Then
                cboDefaultPointStyle.Text = selectedText
            Else
                ' If the previous style no longer exists, the first item is chosen. On an empty
                ' combo Items(0) throws, and the swallowed exception leaves the text as it was.
                cboDefaultPointStyle.Text = cboDefaultPointStyle.Items(0).text
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnEditCodeStyleTables_Click(sender As Object, e As EventArgs) Handles btnEditCodeStyleTables.Click
        ' Restores the prior code set after editing, as the style handler does. The blank entry
        ' added at load is not re-added after this refill.
        Dim selectedText As String = cboCodeStyleTables.Text
        Dim pointStyleForm As New AJEBfrmCodeSetTable
        Dim result As System.Windows.Forms.DialogResult
        result = Application.ShowModalDialog(pointStyleForm)
        Call BELVETECCogoPointUtilities.populateCodeSets(cboCodeStyleTables)
        Try
            If cboCodeStyleTables.Items.Contains(selectedText) Then
                cboCodeStyleTables.Text = selectedText
            Else
                cboCodeStyleTables.Text = cboCodeStyleTables.Items(0).text
            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Sub btnEditChainageList_Click(sender As Object, e As EventArgs) Handles btnEditChainageList.Click
        ' The list editor opens only when an alignment is set, and the add-by options are not
        ' rebuilt afterwards.
        If curPosition.horizontal.referenceAlignment <> "" Then
            Call BELVETECUtilities.loadChainageListForm(curPosition.horizontal.referenceAlignment)
        End If

    End Sub
End Class
