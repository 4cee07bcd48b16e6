' A dialog hosted in AutoCAD for editing the shared cogoPointStyles list. The list box shows the
' styles sorted by name. Picking an item copies the form into the previously bound style with
' setFromForm, then loads the picked style with setToForm. The loading flag makes change handlers
' return early while controls or the list are being filled, so partly filled controls are not
' copied into a style. Load must call read before the list is built, and styles are only persisted
' when btnClose or btnSaveCurrent calls BELVETECCogoPointStyleManager.write.
Imports System.IO
Imports ardLibraries
Public Class AJEBfrmPointStyle
    ''' <summary>
    ''' The style currently bound to the detail controls. It is Nothing until a list item is
    ''' selected or Add is clicked, so handlers either test it or swallow the exception its absence
    ''' causes.
    ''' </summary>
    Public curPointStyle As BELVETECCogoPointStyle
    ''' <summary>
    ''' Starts True so that change events raised while Load fills the controls return early; Load
    ''' clears it once the list is built.
    ''' </summary>
    Dim loading As Boolean = True
    ''' <summary>
    ''' Only used to load the Open button icon.
    ''' </summary>
    Dim ImagePath As String = zdat.filePaths.commonFolder & "Visualisation/Ribbon/"
    Private Sub AJEBfrmPointStyle_Load(sender As Object, e As EventArgs) Handles Me.Load
        lstPointStyles.Height = ScaleValue(347)
        RescaleButtonImages(Me)
        FixWrongScalingInGroupBoxes(Me)
        setupCoreProperties()
        ' Must run before refreshList, which sorts and displays the cogoPointStyles list that read
        ' fills.
        BELVETECCogoPointStyleManager.read()
        ' The layersChecked flag limits the layer check to the first time it is needed.
        If layersChecked = False Then checkLayersExist(True)
        PopulateCADLayersCombo(cboLayers)
        cboLayers.Text = "0"
        ' refreshList leaves loading False itself; the next line only repeats that.
        refreshList()
        loading = False
        Try
            ' Runs after loading is cleared so that SelectedIndexChanged binds the first style to
            ' the form. On an empty list the assignment throws and the exception is ignored.
            lstPointStyles.SelectedIndex = 0
        Catch ex As Exception
        End Try
        btnOpen.Image = Image.FromFile(ImagePath & "Open.ico")
        ' loading is already False here, so if this changes the box, the CheckedChanged handler
        ' copies the form into the bound style.
        chkCreateBlock.Checked = True

        belvetecTrans.evaluateForm(Me)
    End Sub
    ''' <summary>
    ''' Only the block label and name are reset; refreshList calls this when no styles remain.
    ''' </summary>
    Private Sub clearForm()
        lblBlockFilename.Text = "No block specified."
        txtName.Clear()
    End Sub
    ''' <summary>
    ''' Sets loading for the whole rebuild, because Items.Clear drops the selection and would
    ''' otherwise fire SelectedIndexChanged. Loading ends False on exit even if the caller had set
    ''' it. The bound style is kept although no item stays selected.
    ''' </summary>
    Private Sub refreshList()
        loading = True
        lstPointStyles.Items.Clear()
        ' Replaces the shared list with a copy sorted by styleName, so other code sees the sorted
        ' order.
        cogoPointStyles = cogoPointStyles.OrderBy(Function(x) x.styleName).ToList
        For Each fsty In cogoPointStyles
            lstPointStyles.Items.Add(fsty.styleName)
        Next
        ' With no styles left, the details group is disabled and cleared so edits cannot target a
        ' style.
        If lstPointStyles.Items.Count = 0 Then
            grpDetails.Enabled = False
            clearForm()
        End If
        loading = False
    End Sub
    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        ' With external block chosen, the user picks a DWG path. Otherwise the user picks a block
        ' already in the drawing, and blockFileName is emptied so the style refers only to the
        ' block name.
        If curPointStyle Is Nothing = False Then
            If rdoExternalBlock.Checked Then
                OpenFileDialog1.InitialDirectory = lblWorkingFolder.Text
                OpenFileDialog1.FileName = ""
                OpenFileDialog1.Filter = "Drawing Files|*.dwg"
                If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    lblBlockFilename.Text = OpenFileDialog1.FileName
                    If loading = False Then
                        ' The chosen path reaches the style only through setFromForm, which copies
                        ' the form state.
                        curPointStyle.setFromForm(Me)
                    End If
                End If
            Else
                Dim frm As New AJEBfrmSelectBlock

                Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frm)

                If frm._cancelled = False Then
                    curPointStyle.blockName = frm.cboBlocks.Text
                    curPointStyle.blockFileName = ""
                    lblBlockFilename.Text = curPointStyle.blockName

                    If loading = False Then
                        curPointStyle.setFromForm(Me)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btnPropertyList_Click(sender As Object, e As EventArgs) Handles btnPropertyList.Click
        If curPointStyle Is Nothing = False Then
            Dim frm As New AJEBfrmPointPropertyList(curPointStyle)
            ' A modeless dialog does not block, so the next line reads the dialog's style right
            ' after it opens, not after the user finishes.
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm)
            curPointStyle = frm.curPointStyle
        End If
    End Sub

    Private Sub btnMatchAttributes_Click(sender As Object, e As EventArgs) Handles btnMatchAttributes.Click
        If curPointStyle Is Nothing = False Then
            curPointStyle.setFromForm(Me)
            ' A colon marks the label as a file path with a drive letter. A block name from the
            ' drawing, or the 'No block specified.' text, skips the import.
            If lblBlockFilename.Text.Contains(":") Then
                If File.Exists(lblBlockFilename.Text) Then
                    ' The imported block is named from the text box plus "_cogoPoint", and the
                    ' existence check below then uses curPointStyle.blockName.
                    addBlocktoDrawing(returnActualBlockPath(curPointStyle.blockFileName), txtName.Text & "_cogoPoint")
                End If
            End If
            If AJEBCADUtilities.blockExists(curPointStyle.blockName) Then
                Dim frm As New AJEBfrmBlockAtrributeMatch(curPointStyle)
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(frm)
            Else
                MessageBox.Show("'" & curPointStyle.blockName & "' does not currently exist in the drawing.", "Block Attributes", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' write saves every style in the list, not only the bound one.
        If curPointStyle Is Nothing = False Then curPointStyle.setFromForm(Me)
        BELVETECCogoPointStyleManager.write()
        Me.Close()
    End Sub

    Private Sub lstPointStyles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPointStyles.SelectedIndexChanged
        Try
            ' Re-entry guard: setToForm changes controls, and their change events would otherwise
            ' call setFromForm on a half-loaded form.
            If loading = True Then Exit Sub
            loading = True
            ' The outgoing style is saved before the selection switches to another style.
            If curPointStyle Is Nothing = False Then curPointStyle.setFromForm(Me)
            Try
                ' If no item is selected, SelectedItem is Nothing and ToString throws. The inner
                ' catch then resets loading so later selections still work.
                If lstPointStyles.SelectedItem.ToString() <> "" Then
                    curPointStyle = returnPointStyle(lstPointStyles.SelectedItem.ToString())
                    curPointStyle.setToForm(Me)
                End If
                If curPointStyle Is Nothing = False Then
                    grpDetails.Enabled = True
                Else
                    grpDetails.Enabled = False
                End If
            Catch ex As Exception
                loading = False
            End Try
            loading = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        loading = True
        ' loading is set first so that clearing the items does not run the selection handler.
        lstPointStyles.Items.Clear()
        curPointStyle = New BELVETECCogoPointStyle
        ' setUniqueName receives the new style's GUID so that the style is not compared against
        ' itself when the name is made unique.
        Dim uName = BELVETECCogoPointStyleManager.setUniqueName("Unnamed Point Style", curPointStyle.GUID)
        cogoPointStyles.Add(curPointStyle)
        curPointStyle.styleName = uName
        grpDetails.Enabled = True
        ' Assigned while loading is True, so TextChanged does not rename the style a second time.
        txtName.Text = uName
        ' After the rebuild the new style stays bound to the form, but no list item is selected.
        refreshList()
        loading = False
    End Sub
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            ' A single selection asks about that style by name; several selections (multi-select
            ' mode) go to the bulk branch.
            If lstPointStyles.SelectedItems.Count = 1 Then
                Dim ask = MessageBox.Show("Are you sure you want to delete " & lstPointStyles.SelectedItem.ToString() & "?", "Delete Point Style", MessageBoxButtons.YesNo)
                If ask = DialogResult.Yes Then
                    Dim oSty = returnPointStyle(lstPointStyles.SelectedItem.ToString())
                    cogoPointStyles.Remove(oSty)
                    loading = True
                    refreshList()
                    loading = False
                    Try
                        lstPointStyles.SelectedIndex = 0
                    Catch ex As Exception
                    End Try
                End If
            Else
                Dim ask = MessageBox.Show("Are you sure you want to delete selected Point Styles?", "Delete Point Style", MessageBoxButtons.YesNo)
                If ask = DialogResult.Yes Then
                    ' Selected names are copied first, then each is resolved with returnPointStyle
                    ' and removed from the shared list.
                    Dim dList As New List(Of String)
                    For Each itm In lstPointStyles.SelectedItems
                        dList.Add(itm.ToString)
                    Next
                    For Each nme In dList
                        Dim oSty = returnPointStyle(nme)
                        cogoPointStyles.Remove(oSty)
                    Next
                    loading = True
                    refreshList()
                    loading = False
                    Try
                        lstPointStyles.SelectedIndex = 0
                    Catch ex As Exception
                    End Try
                End If
            End If
        Catch ex As Exception
            debugPrintException(ex)
        End Try
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        If loading = True Then Exit Sub
        If txtName.Text <> "" Then
            ' An empty name is ignored. Other text is made unique against the other styles, using
            ' this style's GUID, before it is stored.
            curPointStyle.styleName = BELVETECCogoPointStyleManager.setUniqueName(txtName.Text, curPointStyle.GUID)
            ' The rebuild re-sorts the list and drops the selection, while curPointStyle stays
            ' bound.
            refreshList()
        End If
    End Sub

    Private Sub cboLayers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLayers.SelectedIndexChanged
        If loading = True Then Exit Sub
        Try
            ' If no style is bound, the null reference exception is swallowed; the same holds in
            ' the next two handlers.
            curPointStyle.setFromForm(Me)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkCreateBlock_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateBlock.CheckedChanged
        If loading = True Then Exit Sub
        Try
            curPointStyle.setFromForm(Me)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkCADPoint_CheckedChanged(sender As Object, e As EventArgs) Handles chkCADPoint.CheckedChanged
        If loading = True Then Exit Sub
        Try
            curPointStyle.setFromForm(Me)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnAddBlocksToDrawing_Click(sender As Object, e As EventArgs) Handles btnAddBlocksToDrawing.Click
        Try
            ' Each style's block is imported under its name plus "_cogoPoint". A failure for one
            ' style is swallowed so the rest continue, and the message shows regardless.
            For Each pSty In cogoPointStyles
                Try
                    addBlocktoDrawing(returnActualBlockPath(pSty.blockFileName), pSty.styleName & "_cogoPoint")
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
        MsgBox("Blocks added to drawing.")
    End Sub

    Private Sub btnSetWorkingFolder_Click(sender As Object, e As EventArgs) Handles btnSetWorkingFolder.Click
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            lblWorkingFolder.Text = FolderBrowserDialog1.SelectedPath
        End If
        Try
            ' Runs even if the folder dialog was cancelled.
            curPointStyle.setFromForm(Me)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub lstPointStyles_MouseClick(sender As Object, e As MouseEventArgs) Handles lstPointStyles.MouseClick
    End Sub

    Private Sub btnSaveCurrent_Click(sender As Object, e As EventArgs) Handles btnSaveCurrent.Click
        If curPointStyle Is Nothing = False Then
            curPointStyle.setFromForm(Me)
            BELVETECCogoPointStyleManager.write()
        End If
    End Sub

    ''' <summary>
    ''' Builds styles from the chosen SDB file, then closes without calling write.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Stringer SDB|*.sdb"
        OpenFileDialog1.ShowDialog()
        setupPointStylesFromSDB(OpenFileDialog1.FileName)
        Me.Close()
    End Sub

    Private Sub btnMigrateSettings_Click(sender As Object, e As EventArgs) Handles btnMigrateSettings.Click
        Dim frm As New AJEBfrmStringerMigration
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frm)
        ' The form closes after migration without writing the styles.
        Me.Close()
    End Sub

    Private Sub chkMultiSelect_CheckedChanged(sender As Object, e As EventArgs) Handles chkMultiSelect.CheckedChanged
        Try
            If chkMultiSelect.Checked = True Then
                ' MultiSimple lets several styles be selected for the bulk delete branch.
                lstPointStyles.SelectionMode = SelectionMode.MultiSimple
            Else
                lstPointStyles.SelectionMode = SelectionMode.One
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub rdoBlockFromDWG_CheckedChanged(sender As Object, e As EventArgs) Handles rdoBlockFromDWG.CheckedChanged

    End Sub

    Private Sub rdoExternalBlock_CheckedChanged(sender As Object, e As EventArgs) Handles rdoExternalBlock.CheckedChanged

    End Sub
End Class
