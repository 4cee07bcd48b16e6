' A form for editing a list of lofted solids, which are kept in a shared manager object and saved
' to a VisLofts.dat file in the data folder. On load it reads the file, fills the list box and
' shows the first loft. Choosing another loft first copies the form values into the previous loft
' and saves the file, then shows the new one. Edits in the detail controls go through
' UpdateLoftData, which copies the form into the current loft and reloads the list. A loading flag
' makes these handlers do nothing while the code itself is changing controls. Closing the form
' saves the show-lofts flag and the whole manager.
Imports ardLibraries
Imports devDept.Eyeshot.Entities

Public Class AJEBfrmLoftManager
    ''' <summary>
    ''' The loft currently shown in the detail controls. It stays Nothing until a loft is selected
    ''' or added, and each write-back finds the loft by its GUID.
    ''' </summary>
    Dim curLoft As BELVETECLoftedSolid
    ''' <summary>
    ''' Starts True so that change events raised while the controls are filled during Load are
    ''' ignored. It becomes False only at the end of Load.
    ''' </summary>
    Dim loading As Boolean = True

    Private Sub AJEBfrmLoftManager_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lstLoftGroups.Height = AJEBDPIScaling.ScaleValue(259)
        AJEBDPIScaling.RescaleButtonImages(Me)

        LANTERIXApi.PopulateControls.PopulateStringListCombo(cboString, False)
        LANTERIXApi.PopulateControls.PopulateCodeListCombo(cboCode)
        AJEBclsModelStyle.PopulateMaterialGroupList(cboMaterial, False, False)

        ' Replaces the shared manager with the contents of the file, so any lofts held in memory
        ' but not yet written are discarded.
        BELVETECLoftManager.loftManager = BELVETECLoftManagerIO.Read(ardLibraries.modPublics.zdat.filePaths.datafolder & "VisLofts.dat")
        BELVETECLoftManager.LoadList(lstLoftGroups)
        chkShowLofts.Checked = BELVETECLoftManager.loftManager.ShowLofts
        ' If the file holds no lofts, curLoft stays Nothing and UpdateLoftData ignores edits until
        ' a loft is added.
        If lstLoftGroups.Items.Count > 0 Then
            lstLoftGroups.SelectedIndex = 0
            Call BELVETECLoftManager.SetToForm(Me, lstLoftGroups.SelectedItem.ToString())
            curLoft = BELVETECLoftManager.GetLoft(lstLoftGroups.SelectedItem.ToString)
            grpDetails.Enabled = True
        End If

        loading = False
    End Sub
    ''' <summary>
    ''' The chainage defaults of -1000 and 10000 are the same as those given to a new loft in
    ''' btnAddGroup_Click.
    ''' </summary>
    Private Sub clearDetails()
        txtName.Text = ""
        txtStartChainage.Text = -1000
        txtEndChainage.Text = 10000
        txtPolyID.Text = ""
        txtBasePoint.Text = ""
        txtAddedOffset.Text = "0"
        txtAddedElevation.Text = "0"
    End Sub
    Private Sub refreshList()
        ' Reloading the list raises SelectedIndexChanged, and the flag stops that handler from
        ' writing form values back during the reload.
        loading = True
        BELVETECLoftManager.LoadList(lstLoftGroups)
        If lstLoftGroups.Items.Count = 0 Then
            grpDetails.Enabled = False
            clearDetails()
        End If
        loading = False
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        BELVETECLoftManager.loftManager.ShowLofts = chkShowLofts.Checked
        Call BELVETECLoftManagerIO.Write(ardLibraries.modPublics.zdat.filePaths.datafolder & "VisLofts.dat", BELVETECLoftManager.loftManager)
        Me.Close()
    End Sub
    Private Sub btnAddGroup_Click(sender As Object, e As EventArgs) Handles btnAddGroup.Click
        loading = True
        clearDetails()
        ' The new loft takes the string currently chosen in cboString, the "C.L." code, the
        ' default chainages and a base point at 0,0. It is added to the manager's list before
        ' setUniqueName gives it a name.
        curLoft = New BELVETECLoftedSolid("", cboString.Text, "C.L.", "-1000", "10000", "", New ardLibraries.BELVETECGeom.point(0, 0), "None", 0, 0)
        BELVETECLoftManager.loftManager.LoftList.Add(curLoft)
        grpDetails.Enabled = True
        curLoft.Name = BELVETECLoftManager.setUniqueName("Unnamed Loft Group")
        Call BELVETECLoftManager.SetToForm(Me, curLoft.Name)
        refreshList()
        loading = False
    End Sub
    Private Sub UpdateLoftData()
        If loading = False Then
            If curLoft IsNot Nothing Then
                ' SetFromForm and refreshList both change controls, which raises their change
                ' events again. Setting the flag here stops those events from calling this method
                ' recursively.
                loading = True
                Call BELVETECLoftManager.SetFromForm(Me, curLoft.GUID)
                Call refreshList()
                loading = False
            End If
        End If
    End Sub
    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        ' An empty name is skipped, so clearing the box while typing never stores a blank name.
        If txtName.Text = "" Then Exit Sub
        Call UpdateLoftData()
    End Sub

    Private Sub cboString_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboString.SelectedIndexChanged
        Call UpdateLoftData()
    End Sub

    Private Sub cboCode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCode.SelectedIndexChanged
        Call UpdateLoftData()
    End Sub
    Private Sub txtStartChainage_TextChanged(sender As Object, e As EventArgs) Handles txtStartChainage.TextChanged
        Call UpdateLoftData()
    End Sub

    Private Sub txtEndChainage_TextChanged(sender As Object, e As EventArgs) Handles txtEndChainage.TextChanged
        Call UpdateLoftData()
    End Sub

    Private Sub txtAddedOffset_TextChanged(sender As Object, e As EventArgs) Handles txtAddedOffset.TextChanged
        Call UpdateLoftData()
    End Sub

    Private Sub txtAddedElevation_TextChanged(sender As Object, e As EventArgs) Handles txtAddedElevation.TextChanged
        Call UpdateLoftData()
    End Sub

    Private Sub cboMaterial_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMaterial.SelectedIndexChanged
        Call UpdateLoftData()
    End Sub
    Private Sub lstLoftGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLoftGroups.SelectedIndexChanged
        ' This outer Try swallows every error. That includes the NullReferenceException thrown
        ' when SelectedItem is Nothing after the list has been emptied.
        Try
            If lstLoftGroups.SelectedItem.ToString = "" Then Exit Sub
            loading = True
            Try
                If curLoft IsNot Nothing Then
                    ' The previous loft's values are saved from the form before the selection
                    ' switches, and the file is rewritten each time the selection changes.
                    Call BELVETECLoftManager.SetFromForm(Me, curLoft.GUID)
                    BELVETECLoftManagerIO.Write(ardLibraries.modPublics.zdat.filePaths.datafolder & "VisLofts.dat", BELVETECLoftManager.loftManager)
                End If
                curLoft = BELVETECLoftManager.GetLoft(lstLoftGroups.SelectedItem.ToString)
                Call BELVETECLoftManager.SetToForm(Me, lstLoftGroups.SelectedItem.ToString)
                If curLoft IsNot Nothing Then grpDetails.Enabled = True
            Catch ex As Exception
                ' Clears the flag on failure so that later edits are not blocked.
                loading = False
            End Try
            loading = False
        Catch ex As Exception

        End Try
    End Sub
    Private Sub btnPickStartChainage_Click(sender As Object, e As EventArgs) Handles btnPickStartChainage.Click
        txtStartChainage.Text = BELVETECUtilities.pickChainage(cboString.Text)
    End Sub

    Private Sub btnPickEndChainage_Click(sender As Object, e As EventArgs) Handles btnPickEndChainage.Click
        txtEndChainage.Text = BELVETECUtilities.pickChainage(cboString.Text)
    End Sub
    Private Sub btnPickPoly_Click(sender As Object, e As EventArgs) Handles btnPickPoly.Click
        Dim l2d As New BELVETECPolylineUtils(False)
        Try
            l2d.selectPolylineFromDrawing("Select Polyline:")
            ' Stores the picked polyline's handle as text. Both the success and failure paths
            ' close the transaction.
            txtPolyID.Text = l2d.returnCurrentPolyline2d.Handle.ToString
            l2d.closeTransaction(False)
        Catch ex As Exception
            txtPolyID.Text = ""
            l2d.closeTransaction(False)
        End Try
        Call UpdateLoftData()
    End Sub
    Private Sub btnPickBasePoint_Click(sender As Object, e As EventArgs) Handles btnPickBasePoint.Click
        Try
            Dim pnt As ardLibraries.BELVETECGeom.point = LANTERIXApi.onScreenPick.pick2dPoint("Select Base Point: ")
            ' The base point is stored as text in the form "X|Y", for example 100.5|200.
            txtBasePoint.Text = pnt.X & "|" & pnt.Y
        Catch ex As Exception
        End Try
        ' Runs even after a failed or cancelled pick, so the form is still written into the
        ' current loft.
        Call UpdateLoftData()
    End Sub

    Private Sub txtBasePoint_TextChanged(sender As Object, e As EventArgs) Handles txtBasePoint.TextChanged

    End Sub

    Private Sub btnDeleteGroup_Click(sender As Object, e As EventArgs) Handles btnDeleteGroup.Click
        If curLoft IsNot Nothing Then
            Dim response As Integer = MessageBox.Show("Are you sure you want to delete " & curLoft.Name & "?", "Delete Loft", MessageBoxButtons.YesNo)
            If response = vbYes Then
                ' The loft is deleted by its name, not its GUID. The list is then reloaded under
                ' the loading flag and the first remaining loft is shown.
                BELVETECLoftManager.DeleteLoft(curLoft.Name)
                loading = True
                BELVETECLoftManager.LoadList(lstLoftGroups)
                If lstLoftGroups.Items.Count > 0 Then
                    lstLoftGroups.SelectedIndex = 0
                    Call BELVETECLoftManager.SetToForm(Me, lstLoftGroups.SelectedItem.ToString)
                    curLoft = BELVETECLoftManager.GetLoft(lstLoftGroups.SelectedItem.ToString)
                    grpDetails.Enabled = True
                Else
                    grpDetails.Enabled = False

                End If
                loading = False

            End If
        End If
    End Sub

    Private Sub chkShowLofts_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLofts.CheckedChanged
        If loading = False Then
            ' The flag changes the manager right away, but the file is only written on close or
            ' when the selection changes.
            BELVETECLoftManager.loftManager.ShowLofts = chkShowLofts.Checked
        End If
    End Sub

    Private Sub txtPolyID_TextChanged(sender As Object, e As EventArgs) Handles txtPolyID.TextChanged
    End Sub

    Private Sub btnPnl1Pick2_Click(sender As Object, e As EventArgs) Handles btnPnl1Pick2.Click
        Dim pnt As devDept.Geometry.Point2D = BELVETECUtilities.pickPoint("Select Alignment: ")

        Dim sString As String
        Dim sChainage As Double
        ' The name of the alignment string closest to the picked point is returned by reference in
        ' sString and copied into cboString.
        BELVETECUtilities.returnClosestAlignment(pnt.X, pnt.Y, False, sString, sChainage)
        cboString.Text = sString
    End Sub

End Class
