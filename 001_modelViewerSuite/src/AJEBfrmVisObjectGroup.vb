' Lets the user manage model-viewer object groups. A list box mirrors
' BELVETECVisObjectGroupManager.objectGroups by index, and picking an entry makes it curGroup and
' loads its name, display state, animation settings and objects into the editing controls. Edits
' flow back into curGroup either directly from control events or by handing the object grid to
' curGroup.createObjectsFromDGV. The loading flag is raised while the form fills its own controls,
' so the rename handler and display radio do not write those values back. Objects are added
' through AJEBfrmVisImportObject, shown as an AutoCAD modal dialog, and only once the group's
' position has a horizontal reference.
Imports ardLibraries

Public Class AJEBfrmVisObjectGroup
    ''' <summary>
    ''' The group being edited. It stays Nothing until a group is selected or added, and most
    ''' handlers rely on their Try blocks when it is unset.
    ''' </summary>
    Public curGroup As BELVETECVisObjectGroup
    ''' <summary>
    ''' True while code is filling controls, so that change handlers that check it skip writing into
    ''' curGroup.
    ''' </summary>
    Dim loading As Boolean = False

    Public Sub New()
        MyBase.New()
        ' Add any initialization after the InitializeComponent() call.
        InitializeComponent()
        ' btnAddObjects_Click compares cboAddBy.Text against these exact strings, so any wording
        ' change must be made in both places.
        cboAddBy.Items.Add("by chainage range at interval")
        cboAddBy.Items.Add("by single chainage")
        cboAddBy.Items.Add("by sections")
        ' The stored groups are read before the list is built, so the list box opens showing them.
        BELVETECVisObjectGroupManager.read(True)
        refreshGroupList()
        Try
            ' Selecting index 0 fires lstGroups_SelectedIndexChanged, which loads the first group.
            ' With no groups this throws and is ignored, leaving the editor disabled by
            ' refreshGroupList.
            lstGroups.SelectedIndex = 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Try
            ' The settings and grid are pushed into curGroup before closing. The first failing
            ' step, for example a Nothing curGroup or a non-numeric speed, skips the rest, but the
            ' form still closes.
            curGroup.animateGroup = chkAnimate.Checked
            curGroup.animateSpeed = txtGroupSpeed.Text
            curGroup.animateReverse = chkReverse.Checked
            curGroup.createObjectsFromDGV(dgvObjects)
        Catch ex As Exception

        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the name and the grid are reset; the radio buttons, check boxes and speed text keep
    ''' their previous values.
    ''' </summary>
    Private Sub clearGroup()
        txtGroupName.Text = ""
        dgvObjects.Rows.Clear()
    End Sub

    Private Sub btnSetPosition_Click(sender As Object, e As EventArgs) Handles btnSetPosition.Click
        If Not curGroup.position Is Nothing Then
            curGroup.position.showDialog(True, True, True, False, True)
        End If
    End Sub

    Private Sub rdoGroupOn_CheckedChanged(sender As Object, e As EventArgs) Handles rdoGroupOn.CheckedChanged
        ' Ignored while loading, so filling the radios from a group does not write back into that
        ' group.
        If Not curGroup Is Nothing And Not loading Then
            If rdoGroupOn.Checked Then
                curGroup.displayed = True
            Else
                curGroup.displayed = False
            End If
        End If
    End Sub

    Private Sub btnAddGroup_Click(sender As Object, e As EventArgs) Handles btnAddGroup.Click
        ' Raised so that setting txtGroupName below does not trigger the rename handler.
        loading = True
        clearGroup()
        ' An empty GUID is passed because the new group is not yet in the list whose names are
        ' checked.
        curGroup = New BELVETECVisObjectGroup(BELVETECVisObjectGroupManager.setUniqueNameObjectGroup("Unnamed Group", ""))
        BELVETECVisObjectGroupManager.objectGroups.Add(curGroup)
        grpObjectGroup.Enabled = True
        txtGroupName.Text = curGroup.groupName
        refreshGroupList()
        loading = False
    End Sub

    ''' <summary>
    ''' List entries are added in objectGroups order, so a list index is also an objectGroups index;
    ''' selection and deletion both depend on this.
    ''' </summary>
    Private Sub refreshGroupList()
        lstGroups.Items.Clear()
        For Each g As BELVETECVisObjectGroup In BELVETECVisObjectGroupManager.objectGroups
            lstGroups.Items.Add(g.groupName)
        Next
        If lstGroups.Items.Count = 0 Then
            grpObjectGroup.Enabled = False
            clearGroup()
        End If
    End Sub

    Private Sub AJEBfrmVisObjectGroup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lstGroups.Height = AJEBDPIScaling.ScaleValue(377)
        AJEBDPIScaling.RescaleButtonImages(Me)
        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        ardLibraries.modPublics.belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub btnAddObjects_Click(sender As Object, e As EventArgs) Handles btnAddObjects.Click
        Dim resp As String
        Dim pass As Boolean = False
        ' Adding is allowed when either a reference alignment or a reference polyline handle is
        ' set.
        If Not curGroup.position.horizontal.referenceAlignment = "" Then pass = True
        If Not curGroup.position.horizontal.referencePolylineHandle = "" Then pass = True


        If pass Then
            If cboAddBy.Text = "by chainage range at interval" Then
                Dim f As New AJEBfrmVisImportObject(BELVETECEnums.objectImportType.chainageRangeInterval, curGroup.position.horizontal.referenceAlignment)
                f.Init()
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(f)
                If f.CreateObject Then
                    Dim fn As String = f.lblFilename.Text
                    Dim scaleX As Double = f.txtScaleX.Text
                    Dim startChainage As Double = f.txtStartChainage.Text
                    Dim endChainage As Double = f.txtEndChainage.Text
                    Dim interval As Double = f.txtInterval.Text
                    ' The count rounds (end-start)/interval and stops before it. For example,
                    ' start 0, end 100 and interval 20 gives i from 0 to 4, so rows at 0, 20, 40,
                    ' 60 and 80 are added, and the end chainage itself gets no row.
                    For i As Integer = 0 To CInt((endChainage - startChainage) / interval) - 1
                        Dim chg As Double
                        If i = 0 Then
                            chg = startChainage
                        Else
                            chg = startChainage + (interval * i) 'counts the number of intervals.
                        End If
                        ' Each row is appended and then filled by index: column 0 holds the
                        ' chainage, 1 the X scale, 2 the file path, and 3 the "..." browse cell
                        ' handled in dgvObjects_CellContentClick.
                        dgvObjects.Rows.Add("")
                        Dim r As DataGridViewRow = dgvObjects.Rows(dgvObjects.RowCount - 1)
                        r.Cells(0).Value = chg
                        r.Cells(1).Value = scaleX
                        r.Cells(2).Value = fn
                        r.Cells(3).Value = "..."
                    Next
                End If
            End If
            If cboAddBy.Text = "by single chainage" Then
                Dim f As New AJEBfrmVisImportObject(BELVETECEnums.objectImportType.singleChainage, curGroup.position.horizontal.referenceAlignment)
                f.Init()
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(f)
                If f.CreateObject Then
                    Dim fn As String = f.lblFilename.Text
                    Dim scaleX As Double = f.txtScaleX.Text
                    Dim chg As Double = f.txtChainage.Text
                    dgvObjects.Rows.Add("")
                    Dim r As DataGridViewRow = dgvObjects.Rows(dgvObjects.RowCount - 1)
                    r.Cells(0).Value = chg
                    r.Cells(1).Value = scaleX
                    r.Cells(2).Value = fn
                    r.Cells(3).Value = "..."
                End If
            End If
            If cboAddBy.Text = "by sections" Then
                Dim f As New AJEBfrmVisImportObject(BELVETECEnums.objectImportType.chainageRangeInterval, curGroup.position.horizontal.referenceAlignment)
                f.Init()
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(f)
                If f.CreateObject Then
                    Dim fn As String = f.lblFilename.Text
                    Dim scaleX As Double = f.txtScaleX.Text
                    Dim startChainage As Double = f.txtStartChainage.Text
                    Dim endChainage As Double = f.txtEndChainage.Text
                    Dim interval As Double = f.txtInterval.Text
                    Dim t As New List(Of Double)
                    ' One row is added per chainage returned for the reference alignment, each
                    ' with the same scale and file.
                    t = LANTERIXApi.Strings.returnChainageList(curGroup.position.horizontal.referenceAlignment)
                    For Each s As Double In t
                        dgvObjects.Rows.Add("")
                        Dim r As DataGridViewRow = dgvObjects.Rows(dgvObjects.RowCount - 1)
                        r.Cells(0).Value = s
                        r.Cells(1).Value = scaleX
                        r.Cells(2).Value = fn
                        r.Cells(3).Value = "..."
                    Next
                End If
                ' This branch hands the grid to curGroup straight away, even if the dialog was
                ' cancelled. The other two branches leave that to a later cell edit, browse or
                ' close.
                curGroup.createObjectsFromDGV(dgvObjects)
            End If
        Else
            resp = MsgBox("Please setup object position reference before adding the objects.", MsgBoxStyle.Information, "Objects")
        End If
    End Sub

    Private Sub txtGroupName_TextChanged(sender As Object, e As EventArgs) Handles txtGroupName.TextChanged
        If Not loading Then
            ' Empty text is skipped. Any other name goes through setUniqueNameObjectGroup with
            ' this group's GUID before being stored, and the list is rebuilt to show it.
            If Not txtGroupName.Text = "" Then
                curGroup.groupName = BELVETECVisObjectGroupManager.setUniqueNameObjectGroup(txtGroupName.Text, curGroup.groupGUID)
                refreshGroupList()
            End If
        End If
    End Sub

    Private Sub btnDeleteObject_Click(sender As Object, e As EventArgs) Handles btnDeleteObject.Click
        Try
            Dim resp As Integer = MessageBox.Show("Are you sure you want to delete the selected object?", "Delete Object", MessageBoxButtons.YesNo)
            If resp = DialogResult.Yes Then
                ' Only the first selected row is removed. With nothing selected, SelectedRows(0)
                ' throws, the error is ignored and no row goes.
                Dim row As Integer = dgvObjects.SelectedRows(0).Index
                dgvObjects.Rows.RemoveAt(row)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnDeleteAllObjects_Click(sender As Object, e As EventArgs) Handles btnDeleteAllObjects.Click
        Try
            Dim resp As Integer = MessageBox.Show("Are you sure you want to delete all objects?", "Delete Object", MessageBoxButtons.YesNo)
            If resp = DialogResult.Yes Then
                dgvObjects.Rows.Clear()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub dgvObjects_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvObjects.CellContentClick
        Try
            ' Column 3 is the "..." cell, which opens a file picker for that row's OBJ file.
            If e.ColumnIndex = 3 Then
                Try
                    Dim filePath As String
                    ' The starting folder depends on RunLocally, choosing between the data folder
                    ' and the common folder.
                    If BELVETECVisLocalMVSettings.RunLocally Then
                        filePath = zdat.filePaths.datafolder & "Visualisation\Objects"
                    Else
                        filePath = zdat.filePaths.commonFolder & "Visualisation\Objects"
                    End If
                    OpenFileDialog1.FileName = ""
                    OpenFileDialog1.InitialDirectory = filePath
                    OpenFileDialog1.Filter = "OBJ (*.obj) |*.obj"
                    OpenFileDialog1.Title = "Import OBJ File"
                    OpenFileDialog1.RestoreDirectory = True
                Catch ex As Exception
                End Try
                Try
                    If OpenFileDialog1.ShowDialog() = vbOK Then
                        ' Only the path in column 2 is replaced, and then the whole grid is handed
                        ' to curGroup again.
                        dgvObjects.Rows(e.RowIndex).Cells(2).Value = OpenFileDialog1.FileName
                        curGroup.createObjectsFromDGV(dgvObjects)
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgvObjects_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvObjects.CellEndEdit
        ' Each finished cell edit hands the entire grid back to curGroup, so the group follows the
        ' grid after every change.
        curGroup.createObjectsFromDGV(dgvObjects)
    End Sub

    Private Sub lstGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstGroups.SelectedIndexChanged
        loading = True
        Try

            ' The list index is used directly on objectGroups. An index of -1 (for example after
            ' the list is cleared) throws here, and the Catch resets loading.
            curGroup = BELVETECVisObjectGroupManager.objectGroups(lstGroups.SelectedIndex)
            txtGroupName.Text = curGroup.groupName
            If curGroup.displayed Then
                rdoGroupOn.Checked = True
                rdoGroupOff.Checked = False
            Else
                rdoGroupOn.Checked = False
                rdoGroupOff.Checked = True
            End If
            chkAnimate.Checked = curGroup.animateGroup
            chkReverse.Checked = curGroup.animateReverse
            txtGroupSpeed.Text = curGroup.animateSpeed
            dgvObjects.Rows.Clear()
            ' The grid is rebuilt from curGroup.objectList using the same column order that the
            ' add methods use.
            For Each o As SolmeFenObject In curGroup.objectList
                dgvObjects.Rows.Add("")
                Dim r As DataGridViewRow = dgvObjects.Rows(dgvObjects.RowCount - 1)
                r.Cells(0).Value = o.position.horizontal.chainage
                r.Cells(1).Value = o.ScaleX
                r.Cells(2).Value = o.Filename
                r.Cells(3).Value = "..."
            Next
            If Not curGroup Is Nothing Then
                grpObjectGroup.Enabled = True
            End If
        Catch ex As Exception
            loading = False
        End Try
        loading = False
    End Sub

    Private Sub btnDeleteGroup_Click(sender As Object, e As EventArgs) Handles btnDeleteGroup.Click
        Try
            Dim resp As Integer = MessageBox.Show("Are you sure you want to delete " & lstGroups.SelectedItem.ToString & "?", "Delete Object Group", MessageBoxButtons.YesNo)
            If resp = DialogResult.Yes Then

                ' The group is removed by the list index, the list is rebuilt, and the first
                ' remaining group is selected if there is one.
                BELVETECVisObjectGroupManager.objectGroups.RemoveAt(lstGroups.SelectedIndex)
                refreshGroupList()
                Try
                    lstGroups.SelectedIndex = 0
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnExplodeGroup_Click(sender As Object, e As EventArgs) Handles btnExplodeGroup.Click
        Dim resp As String
        resp = MessageBox.Show("Are you sure you want to explode the Group?", "Explode Group", MessageBoxButtons.YesNo)
        If resp = vbYes Then
            ' This only sets a flag on the group; nothing is exploded in this form.
            curGroup.tobeExploded = True
            resp = MsgBox("On close of this dialog, the group will be exploded.", MsgBoxStyle.Information, "Group set to be exploded")
        End If
    End Sub

    Private Sub chkAnimate_CheckedChanged(sender As Object, e As EventArgs) Handles chkAnimate.CheckedChanged
        Try
            ' These animation handlers do not check loading, so while a group is being loaded they
            ' write back into it the values just read from it.
            curGroup.animateGroup = chkAnimate.Checked
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtGroupSpeed_TextChanged(sender As Object, e As EventArgs) Handles txtGroupSpeed.TextChanged
        Try
            ' The text is converted on assignment. Non-numeric text throws, the error is ignored,
            ' and the previous speed is kept.
            curGroup.animateSpeed = txtGroupSpeed.Text
        Catch ex As Exception
        End Try
    End Sub

    Private Sub chkReverse_CheckedChanged(sender As Object, e As EventArgs) Handles chkReverse.CheckedChanged
        Try
            curGroup.animateReverse = chkReverse.Checked
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnCopyGroup_Click(sender As Object, e As EventArgs) Handles btnCopyGroup.Click
        loading = True
        clearGroup()
        ' The new group is built from curGroup. The list is then rebuilt and its last entry
        ' selected.
        Dim cGroup As New BELVETECVisObjectGroup(curGroup)
        curGroup = cGroup
        grpObjectGroup.Enabled = True
        txtGroupName.Text = curGroup.groupName
        refreshGroupList()
        Try
            lstGroups.SelectedIndex = lstGroups.Items.Count - 1
        Catch ex As Exception

        End Try
        loading = False
    End Sub

    Private Sub AJEBfrmVisObjectGroup_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        ' The help page is given as a path relative to the help root.
        BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/ObjectGroups/ObjectGroups.htm")
    End Sub
End Class
