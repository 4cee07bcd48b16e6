' Handles the Model Viewer toggle-display form's buttons, menus and light controls.
' BELVETECVisualisation.RefreshFilePath works as the shared working copy of the display: opening a
' display copies a chosen file over it and reloads, and saving first writes the form into it and
' then copies it out. Light edits flow from the controls into one of four light slots in
' BELVETECVisLocalMVSettings, gated by the FormLoad flag so that filling the controls does not
' write back. The reset path deletes the project's Model Viewer files, clears the viewer and sets
' modelViewerReset so that closing skips prepareClose.
Imports System.Windows.Forms
Imports ardLibraries
Imports LANTERIXApi
Imports LANTERIXCommon

Partial Public Class AJEBfrmVisToggleDisplay
    Inherits System.Windows.Forms.Form

    Private Sub btnSatelliteImage_Click(
        sender As Object,
        e As EventArgs) Handles btnSatelliteImage.Click

        'Display the form
        BELVETECVisToggleDisplay.Save(Me, BELVETECVisualisation.RefreshFilePath)
        Dim frm = New AJEBfrmVisSatelliteSetup(0, 0, "surface", "", False)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frm)

        ' The three selections are set only after Init(False) returns, so whatever Init does to
        ' these controls is replaced by the new surface, its style text and the "ARD" base type.
        If Not frm.cancelled Then
            Init(False)
            cboBaseSurface.Text = frm.surfaceName
            cboBaseSurfaceStyles.Text = "Image from Satellite (Aerial Photo)"
            baseSurfaceType = "ARD"

        End If

    End Sub

    Private Sub Button3_Click_1(
        sender As Object,
        e As EventArgs)

    End Sub

    Private Sub btnSave_Click(
        sender As Object,
        e As EventArgs)

    End Sub

    Private Sub btnOpen_Click(
        sender As Object,
        e As EventArgs)

    End Sub

    Private Sub OpenDIsplayToolStripMenuItem_Click(
        sender As Object,
        e As EventArgs) Handles OpenDisplayToolStripMenuItem.Click

        Dim choice As Integer = MessageBox.Show("Are you sure you want to open a Model Viewer display file?", "Toggle Display", MessageBoxButtons.YesNo)
        If choice = DialogResult.Yes Then 'clicked yes!

            ' Display files live in an "MV Display" folder under the project data folder. That
            ' folder is created on first use, and any failure to create it is ignored, so the
            ' dialog may then open somewhere else.
            Dim displayFolder As String = zdat.filePaths.datafolder & "MV Display\"
            Try
                ' Determine whether the directory exists.
                If System.IO.Directory.Exists(displayFolder) Then
                Else
                    Dim di As System.IO.DirectoryInfo = System.IO.Directory.CreateDirectory(displayFolder)
                End If
            Catch ex As Exception
            End Try
            Try
                OpenFileDialog1.Filter = "Model Viewer Display Files (*.dat*)|*.dat"
                OpenFileDialog1.FileName = ""
                OpenFileDialog1.InitialDirectory = displayFolder
                ' A ShowDialog result of 1 is DialogResult.OK. Any other result, such as closing
                ' the dialog, leaves the current display untouched.
                If OpenFileDialog1.ShowDialog() = 1 Then
                    ' The chosen file replaces the working refresh file (overwrite allowed).
                    ' Additional surfaces are reloaded against the current base and primary design
                    ' texts before LoadRefreshData reads the new contents back into the form.
                    My.Computer.FileSystem.CopyFile(OpenFileDialog1.FileName, BELVETECVisualisation.RefreshFilePath, True)
                    BELVETECVisToggleDisplay.LoadAdditionalSurfaces(dgvSurfaceList, cboBaseSurface.Text, cboPrimaryDesign.Text)
                    LoadRefreshData()
                End If
            Catch ex As Exception
            End Try

        End If
    End Sub

    Private Sub SaveDisplayToolStripMenuItem_Click(
        sender As Object,
        e As EventArgs) Handles SaveDisplayToolStripMenuItem.Click

        Dim displayFolder As String = zdat.filePaths.datafolder & "MV Display\"
        Try
            ' Determine whether the directory exists.
            If System.IO.Directory.Exists(displayFolder) Then
            Else
                Dim di As System.IO.DirectoryInfo = System.IO.Directory.CreateDirectory(displayFolder)
            End If
        Catch ex As Exception
        End Try

        Try
            SaveFileDialog1.Filter = "Model Viewer Display Files (*.dat*)|*.dat"
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.InitialDirectory = displayFolder
            ' Save must run before the copy, because the refresh file is what gets exported.
            ' Copying first would write out the state from the last save, not what the form shows
            ' now. An existing file with the chosen name is overwritten.
            If SaveFileDialog1.ShowDialog() = 1 Then
                BELVETECVisToggleDisplay.Save(Me, BELVETECVisualisation.RefreshFilePath)
                My.Computer.FileSystem.CopyFile(BELVETECVisualisation.RefreshFilePath, SaveFileDialog1.FileName, True)
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub TabPage4_Click(
        sender As Object,
        e As EventArgs)

    End Sub

    Private Sub Button3_Click(
        sender As Object,
        e As EventArgs)

    End Sub

    ''' <summary>
    ''' Returns 0 when surfaceName is in the list and 9999 when it is not, including for an empty
    ''' list. Callers only compare the result against the 9999 sentinel, never use it as a position.
    ''' </summary>
    Private Function findSurface(
        surfaceName As String,
        surfacesAdded As List(Of String)) As Integer

        Dim i As Integer = 9999
        Dim j As Integer = 0
        Try
            For Each s In surfacesAdded
                If surfaceName = s Then
                    i = j
                    j += 1
                    Return i
                End If
            Next
        Catch ex As Exception
        End Try

        Return i

    End Function
    ''' <summary>
    ''' Rebuilds the surface contour grid. It clears the grid, lets loadDataSurfaceContours refill
    ''' it from saved data and record each loaded name in surfacesFound, then appends an unchecked
    ''' row for every model surface not already listed.
    ''' </summary>
    Public Sub refreshSurfaceContoursDGV()

        Dim surfacesFound As New List(Of String)
        Dim surfaceName As String
        Dim sIndex As Integer

        dgvSurfaceContours.Rows.Clear()
        surfacesFound.Clear()
        BELVETECVisToggleDisplay.loadDataSurfaceContours(dgvSurfaceContours, surfacesFound)

        ' The surface collection is indexed from 1 to count. With no surfaces, the grid keeps only
        ' the saved rows.
        For i = 1 To zdat.mysurface.count()

            surfaceName = zdat.mysurface.name(i)
            ' Surfaces stored under a GUID are shown by the name roadBridge resolves for that
            ' GUID, so the duplicate check and the grid both use the readable name.
            If isGUID(surfaceName) Then surfaceName = roadBridge.nameForGradingGUID(surfaceName)

            sIndex = findSurface(surfaceName, surfacesFound)
            If sIndex = 9999 Then '9999 means we did not find the surface

                ' The row is added with "True" in the first column, but that cell is set to False
                ' straight after, so a newly found surface starts unchecked with a value of 1 in
                ' the third column.
                dgvSurfaceContours.Rows.Add("True") 'sPresent
                Dim myRow As DataGridViewRow = dgvSurfaceContours.Rows(dgvSurfaceContours.RowCount - 1)
                myRow.Cells(0).Value = False
                myRow.Cells(1).Value = surfaceName
                myRow.Cells(2).Value = 1

                ' Recording the name here stops a second model surface that resolves to the same
                ' name from adding a duplicate row. For example, two GUID surfaces that map to one
                ' grading name give one row.
                surfacesFound.Add(surfaceName)

            End If
        Next

    End Sub

    Private Sub dgvSurfaceList_ColumnHeaderMouseClick(
        sender As Object,
        e As DataGridViewCellMouseEventArgs) Handles dgvSurfaceList.ColumnHeaderMouseClick
        Try
            ' Clicking a header always sorts ascending, so a second click on the same column does
            ' not reverse the order. Any exception from Sort is swallowed and the rows keep their
            ' order.
            dgvSurfaceList.Sort(dgvSurfaceList.Columns(e.ColumnIndex), System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub chkFastRefresh_CheckedChanged(
        sender As Object,
        e As EventArgs) Handles chkFastRefresh.CheckedChanged
        grpFastRefresh.Enabled = chkFastRefresh.Checked
    End Sub

    Private Sub rdoLegacySurface_CheckedChanged(
        sender As Object,
        e As EventArgs) Handles rdoLegacySurface.CheckedChanged

        ' CheckedChanged fires on both checking and unchecking, so selecting another option in the
        ' radio group disables the legacy group again.
        If rdoLegacySurface.Checked Then
            grpLegacy.Enabled = True
        Else
            grpLegacy.Enabled = False
        End If

    End Sub

    Private Sub cboLight_SelectedIndexChanged(
        sender As Object,
        e As EventArgs) Handles cboLight.SelectedIndexChanged

        ' While FormLoad is set, the form is filling its own controls, and changing the selected
        ' light must not trigger a reload.
        If Not FormLoad Then setLightSettings()

    End Sub

    ''' <summary>
    ''' Copies the light controls into whichever of the four light slots matches the light combo's
    ''' text. Text that matches no slot writes nothing, and a light-type text other than the three
    ''' listed leaves that slot's type unchanged.
    ''' </summary>
    Private Sub saveLightSettings()

        ' Any exception is swallowed. If one assignment fails, the fields written before it keep
        ' their new values and the rest keep their old ones.
        Try
            ' FormLoad blocks writes while the form is populating its controls. Otherwise each
            ' control set during loading would fire its change handler and overwrite the stored
            ' light with half-filled values.
            If Not FormLoad Then

                If cboLight.Text = "Light1" Then
                    BELVETECVisLocalMVSettings.light1.active = chkLightActive.Checked
                    BELVETECVisLocalMVSettings.light1.stationary = chkLightStationary.Checked
                    If cboLightType.Text = "Directional" Then BELVETECVisLocalMVSettings.light1.type = BELVETECEnums.lightType.directional
                    If cboLightType.Text = "Point" Then BELVETECVisLocalMVSettings.light1.type = BELVETECEnums.lightType.point
                    If cboLightType.Text = "Spot" Then BELVETECVisLocalMVSettings.light1.type = BELVETECEnums.lightType.spot
                    BELVETECVisLocalMVSettings.light1.posX = txtLightPosX.Text
                    BELVETECVisLocalMVSettings.light1.posY = txtLightPosY.Text
                    BELVETECVisLocalMVSettings.light1.posZ = txtLightPosZ.Text
                    BELVETECVisLocalMVSettings.light1.dirX = txtLightDirX.Text
                    BELVETECVisLocalMVSettings.light1.dirY = txtLightDirY.Text
                    BELVETECVisLocalMVSettings.light1.dirZ = txtLightDirZ.Text

                End If
                If cboLight.Text = "Light2" Then
                    BELVETECVisLocalMVSettings.light2.active = chkLightActive.Checked
                    BELVETECVisLocalMVSettings.light2.stationary = chkLightStationary.Checked
                    If cboLightType.Text = "Directional" Then BELVETECVisLocalMVSettings.light2.type = BELVETECEnums.lightType.directional
                    If cboLightType.Text = "Point" Then BELVETECVisLocalMVSettings.light2.type = BELVETECEnums.lightType.point
                    If cboLightType.Text = "Spot" Then BELVETECVisLocalMVSettings.light2.type = BELVETECEnums.lightType.spot
                    BELVETECVisLocalMVSettings.light2.posX = txtLightPosX.Text
                    BELVETECVisLocalMVSettings.light2.posY = txtLightPosY.Text
                    BELVETECVisLocalMVSettings.light2.posZ = txtLightPosZ.Text
                    BELVETECVisLocalMVSettings.light2.dirX = txtLightDirX.Text
                    BELVETECVisLocalMVSettings.light2.dirY = txtLightDirY.Text
                    BELVETECVisLocalMVSettings.light2.dirZ = txtLightDirZ.Text

                End If
                If cboLight.Text = "Light3" Then
                    BELVETECVisLocalMVSettings.light3.active = chkLightActive.Checked
                    BELVETECVisLocalMVSettings.light3.stationary = chkLightStationary.Checked
                    If cboLightType.Text = "Directional" Then BELVETECVisLocalMVSettings.light3.type = BELVETECEnums.lightType.directional
                    If cboLightType.Text = "Point" Then BELVETECVisLocalMVSettings.light3.type = BELVETECEnums.lightType.point
                    If cboLightType.Text = "Spot" Then BELVETECVisLocalMVSettings.light3.type = BELVETECEnums.lightType.spot
                    BELVETECVisLocalMVSettings.light3.posX = txtLightPosX.Text
                    BELVETECVisLocalMVSettings.light3.posY = txtLightPosY.Text
                    BELVETECVisLocalMVSettings.light3.posZ = txtLightPosZ.Text
                    BELVETECVisLocalMVSettings.light3.dirX = txtLightDirX.Text
                    BELVETECVisLocalMVSettings.light3.dirY = txtLightDirY.Text
                    BELVETECVisLocalMVSettings.light3.dirZ = txtLightDirZ.Text

                End If
                If cboLight.Text = "Light4" Then
                    BELVETECVisLocalMVSettings.light4.active = chkLightActive.Checked
                    BELVETECVisLocalMVSettings.light4.stationary = chkLightStationary.Checked
                    If cboLightType.Text = "Directional" Then BELVETECVisLocalMVSettings.light4.type = BELVETECEnums.lightType.directional
                    If cboLightType.Text = "Point" Then BELVETECVisLocalMVSettings.light4.type = BELVETECEnums.lightType.point
                    If cboLightType.Text = "Spot" Then BELVETECVisLocalMVSettings.light4.type = BELVETECEnums.lightType.spot
                    BELVETECVisLocalMVSettings.light4.posX = txtLightPosX.Text
                    BELVETECVisLocalMVSettings.light4.posY = txtLightPosY.Text
                    BELVETECVisLocalMVSettings.light4.posZ = txtLightPosZ.Text
                    BELVETECVisLocalMVSettings.light4.dirX = txtLightDirX.Text
                    BELVETECVisLocalMVSettings.light4.dirY = txtLightDirY.Text
                    BELVETECVisLocalMVSettings.light4.dirZ = txtLightDirZ.Text

                End If

            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub chkLightActive_CheckedChanged(
        sender As Object,
        e As EventArgs) Handles chkLightActive.CheckedChanged

        ' The checkbox and type handlers save without checking the value. The FormLoad guard
        ' inside saveLightSettings is what stops them writing during loading.
        saveLightSettings()

    End Sub

    Private Sub chkLightStationary_CheckedChanged(
        sender As Object,
        e As EventArgs) Handles chkLightStationary.CheckedChanged

        saveLightSettings()

    End Sub

    Private Sub cboLightType_SelectedIndexChanged(
        sender As Object,
        e As EventArgs) Handles cboLightType.SelectedIndexChanged

        saveLightSettings()

    End Sub

    Private Sub txtLightPosX_TextChanged(
    sender As Object,
    e As EventArgs) Handles txtLightPosX.TextChanged

        ' Saving waits until the box holds a number, so partial entries such as "-" or "" while
        ' typing do not reach the light settings. Each of the six position and direction boxes
        ' follows the same rule.
        If IsNumeric(txtLightPosX.Text) Then
            saveLightSettings()
        End If

    End Sub

    Private Sub txtLightPosY_TextChanged(
        sender As Object,
        e As EventArgs) Handles txtLightPosY.TextChanged

        If IsNumeric(txtLightPosY.Text) Then
            saveLightSettings()
        End If

    End Sub

    Private Sub txtLightPosZ_TextChanged(
        sender As Object,
        e As EventArgs) Handles txtLightPosZ.TextChanged

        If IsNumeric(txtLightPosZ.Text) Then
            saveLightSettings()
        End If

    End Sub

    Private Sub txtLightDirX_TextChanged(
        sender As Object,
        e As EventArgs) Handles txtLightDirX.TextChanged

        If IsNumeric(txtLightDirX.Text) Then
            saveLightSettings()
        End If

    End Sub

    Private Sub txtLightDirY_TextChanged(
        sender As Object,
        e As EventArgs) Handles txtLightDirY.TextChanged

        If IsNumeric(txtLightDirY.Text) Then
            saveLightSettings()
        End If

    End Sub

    Private Sub txtLightDirZ_TextChanged(
        sender As Object,
        e As EventArgs) Handles txtLightDirZ.TextChanged

        If IsNumeric(txtLightDirZ.Text) Then
            saveLightSettings()
        End If

    End Sub

    Private Sub btnRunLocal_Click(
        sender As Object,
        e As EventArgs) Handles btnRunLocal.Click

        ' The button's caption doubles as the mode state: "Run Global" is shown while running
        ' locally, so clicking it switches to global and the caption flips to "Run Local".
        If btnRunLocal.Text = "Run Global" Then
            BELVETECVisLocalMVSettings.RunLocally = False

            ' In global mode, material groups, styles, textures, defaults and label styles are all
            ' read from the Visualisation folder under the common folder.
            AJEBclsModelStyle.MaterialGroupsPath = zdat.filePaths.commonFolder & "Visualisation\MaterialGroups.xml"
            AJEBclsModelStyle.StylesPath = zdat.filePaths.commonFolder & "Visualisation\Styles\"
            AJEBclsModelStyle.TexturesPath = zdat.filePaths.commonFolder & "Visualisation/Textures/"
            AJEBclsModelStyle.DefaultsPath = zdat.filePaths.commonFolder & "Visualisation\"
            AJEBclsVisLabels.LabelStylePath = zdat.filePaths.commonFolder & "Visualisation\Label Styles\"
            btnRunLocal.Text = "Run Local"
            Dim rspdBlocks As String =
            MsgBox(
                "All Model Viewer data for this project is stored in the Settings folder location.",
                MsgBoxStyle.Information,
                "Model Viewer")
        Else
            ' Switching to local mode is left to SetupRunLocally, and the RunLocally flag it
            ' leaves behind decides which folder the label shows below.
            BELVETECVisualisation.SetupRunLocally()
            btnRunLocal.Text = "Run Global"
        End If

        ' The label is driven by the flag, not the caption, so it shows where data actually goes
        ' after either branch.
        If BELVETECVisLocalMVSettings.RunLocally Then
            'Same folder as the drawing
            lblProjectLocation.Text = zdat.filePaths.datafolder & "Visualisation"
        Else
            lblProjectLocation.Text = zdat.filePaths.commonFolder & "Visualisation"
        End If

    End Sub

    Private Sub btnResetModelViewer_Click(
        sender As Object,
        e As EventArgs) Handles btnResetModelViewer.Click

        ' Only Yes deletes anything. No leaves the handler at once, and Cancel falls through the
        ' If chain without doing anything.
        Dim choice As Integer = MessageBox.Show("Are you sure you want to delete all Model Viewer data for this project?", "Delete Model Viewer data?", MessageBoxButtons.YesNoCancel)
        If choice = DialogResult.Cancel Then

        ElseIf choice = DialogResult.No Then
            Exit Sub
        ElseIf choice = DialogResult.Yes Then
            BELVETECVisLocalMVSettings.RunLocally = False

            ' Everything from here to Close is in one Try, so an exception from any delete skips
            ' the remaining deletes, the viewer clear, the settings reset and the close.
            Try
                ' Each Model Viewer data file in the project data folder is deleted only if
                ' present, so a project with only some of these files resets without errors.
                If IO.File.Exists(zdat.filePaths.datafolder & "VisRefresh.xml") Then IO.File.Delete(zdat.filePaths.datafolder & "VisRefresh.xml")
                If IO.File.Exists(BELVETECVisualisation.RefreshFilePath) Then IO.File.Delete(BELVETECVisualisation.RefreshFilePath)
                If IO.File.Exists(zdat.filePaths.datafolder & "VisBlocks2.txt") Then IO.File.Delete(zdat.filePaths.datafolder & "VisBlocks2.txt")
                If IO.File.Exists(zdat.filePaths.datafolder & "VisLabels.txt") Then IO.File.Delete(zdat.filePaths.datafolder & "VisLabels.txt")
                If IO.File.Exists(zdat.filePaths.datafolder & "VisCAD.txt") Then IO.File.Delete(zdat.filePaths.datafolder & "VisCAD.txt")
                If IO.File.Exists(zdat.filePaths.datafolder & "VisCAD2.txt") Then IO.File.Delete(zdat.filePaths.datafolder & "VisCAD2.txt")
                If IO.File.Exists(zdat.filePaths.datafolder & "VisTrees.txt") Then IO.File.Delete(zdat.filePaths.datafolder & "VisTrees.txt")
                If IO.File.Exists(zdat.filePaths.datafolder & "VisLineMarking.txt") Then IO.File.Delete(zdat.filePaths.datafolder & "VisLineMarking.txt")
                If IO.File.Exists(zdat.filePaths.datafolder & "VisLineMarkingByLayer.txt") Then IO.File.Delete(zdat.filePaths.datafolder & "VisLineMarkingByLayer.txt")
                If IO.File.Exists(zdat.filePaths.datafolder & "VisExtrusionGroups.txt") Then IO.File.Delete(zdat.filePaths.datafolder & "VisExtrusionGroups.txt")
                If IO.File.Exists(zdat.filePaths.datafolder & "VisNetworks.txt") Then IO.File.Delete(zdat.filePaths.datafolder & "VisNetworks.txt")
                If IO.File.Exists(zdat.filePaths.datafolder & "VisHECRAS.txt") Then IO.File.Delete(zdat.filePaths.datafolder & "VisHECRAS.txt")
                If IO.File.Exists(zdat.filePaths.datafolder & "VisLaneLines.txt") Then IO.File.Delete(zdat.filePaths.datafolder & "VisLaneLines.txt")
                If IO.File.Exists(zdat.filePaths.datafolder & "VisMarkingOverrides.txt") Then IO.File.Delete(zdat.filePaths.datafolder & "VisMarkingOverrides.txt")
                If IO.File.Exists(zdat.filePaths.datafolder & "VisSightTables.txt") Then IO.File.Delete(zdat.filePaths.datafolder & "VisSightTables.txt")

                If IO.File.Exists(zdat.filePaths.datafolder & "VisSurfaceContours.dat") Then IO.File.Delete(zdat.filePaths.datafolder & "VisSurfaceContours.dat")

                If BELVETECVisLocalMVSettings.RunLocally Then
                    Try
                        IO.Directory.Delete(zdat.filePaths.datafolder & "Visualisation", True)
                    Catch ex As Exception
                    End Try

                End If

                BELVETECVisLocalMVSettings.RunLocally = False
                Dim rspdBlocks As String =
                    MsgBox(
                        "All Model Viewer data for this project has been deleted. ",
                        MsgBoxStyle.Information,
                        "Model Viewer")

                Try
                    ' The viewer form may not be open. When it is, its entities and viewport
                    ' labels are cleared so the deleted data stops showing at once.
                    If BELVETECVisualisation.visform IsNot Nothing Then
                        BELVETECVisualisation.visform.eyeVisualisation.Entities.Clear()
                        BELVETECVisualisation.visform.eyeVisualisation.ActiveViewport.Labels.Clear()
                    End If
                Catch ex As Exception
                End Try

                BELVETECVisLocalMVSettings.resetSettings()
                ' Setting modelViewerReset before Close makes the FormClosing handler skip
                ' prepareClose after the data has been removed.
                modelViewerReset = True
                Me.Close()
            Catch ex As Exception
            End Try

        End If

    End Sub

    Private Sub lblProjectLocation_Click(
        sender As Object,
        e As EventArgs) Handles lblProjectLocation.Click


        ' With UseShellExecute the label's path is handed to the shell, so a folder path opens in
        ' the system file browser. There is no Try here, so a missing folder raises an exception
        ' from Process.Start.
        Dim info As New ProcessStartInfo With {
        .FileName = lblProjectLocation.Text,
        .UseShellExecute = True
    }
        Process.Start(info)

    End Sub

    Private Sub btnResetLighting_Click(
        sender As Object,
        e As EventArgs) Handles btnResetLighting.Click

        ' Defaults are restored in the settings first, then the controls are refreshed from them,
        ' and only then is the display updated, so the view shows the default lights.
        BELVETECVisLocalMVSettings.setupDefaultLighting()
        setLightSettings()
        updateDisplay()

    End Sub

    Private Sub btnAddLAS_Click(sender As Object, e As EventArgs) Handles btnAddLAS.Click

        Try

            OpenFileDialog2.FileName = ""
            OpenFileDialog2.Filter = "LAS |*.las"
            OpenFileDialog2.Title = "Import LAS Point Cloud"

            ' A result of 1 is DialogResult.OK. FileNames holds every file picked when the dialog
            ' allows multiple selection, otherwise just the one. Files already in the list are
            ' added again without a check.
            If OpenFileDialog2.ShowDialog() = 1 Then
                For Each chosenFile In OpenFileDialog2.FileNames
                    lstLASFiles.Items.Add(chosenFile)
                Next
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub btnRemoveLAS_Click(sender As Object, e As EventArgs) Handles btnRemoveLAS.Click

        Try
            ' Removal runs from the last selected item down, because each Remove also drops the
            ' item from SelectedItems. A forward loop would shift the indexes and skip items.
            For i = lstLASFiles.SelectedItems.Count - 1 To 0 Step -1
                lstLASFiles.Items.Remove(lstLASFiles.SelectedItems(i))
            Next
        Catch ex As Exception
        End Try

    End Sub

    Private Sub frmPCSettings_Click(
    sender As Object,
    e As EventArgs) Handles frmPCSettings.Click

        Dim frm As New AJEBfrmPointCloudSettings
        ' The point cloud settings dialog is shown modally over the host application, and nothing
        ' from it is read back here.
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frm)

    End Sub

    Private Sub AJEBfrmVisToggleDisplay_HelpButtonClicked(
        sender As Object,
        e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked

        ' The help page path is relative and is resolved by displayHelp.
        BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/ToggleDisplay/ToggleDisplay.htm")

    End Sub

    Private Sub AJEBfrmVisToggleDisplay_FormClosing(
        sender As Object,
        e As FormClosingEventArgs) Handles Me.FormClosing

        ' After a reset the form closes with modelViewerReset set, so prepareClose runs only on an
        ' ordinary close.
        If Not modelViewerReset Then
            prepareClose()
        End If

    End Sub

    Private Sub btnPickPosition_Click(
    sender As Object,
        e As EventArgs) Handles btnPickPosition.Click

        Dim position As ardLibraries.BELVETECGeom.point

        If position IsNot Nothing Then
            ' Picked coordinates are shifted by the settings' X and Y transforms so the boxes hold
            ' positions in the viewer's own frame, rounded to three decimals.
            txtLightPosX.Text = FormatNumber(position.X - BELVETECVisLocalMVSettings.XTransform, 3)
            txtLightPosY.Text = FormatNumber(position.Y - BELVETECVisLocalMVSettings.YTransform, 3)

            updateDisplay()

        End If
    End Sub

    Private Sub pickDirection_Click(
    sender As Object,
    e As EventArgs) Handles pickDirection.Click

        ' The origin comes from the position boxes, which already hold viewer-frame values. The
        ' picked point has the same transforms subtracted below so both points share one frame
        ' before the angle is measured.
        Dim origin As New ardLibraries.BELVETECGeom.point(txtLightPosX.Text, txtLightPosY.Text)
        Dim vector As ardLibraries.BELVETECGeom.point
        vector = onScreenPick.pick2dPoint("Select direction point:")
        If vector IsNot Nothing Then
            vector.X -= BELVETECVisLocalMVSettings.XTransform
            vector.Y -= BELVETECVisLocalMVSettings.YTransform
        End If

        Dim angleR As Double

        ' The angle from returnAngleBetweenPoints is multiplied by 0.0174533 (about pi/180) to
        ' turn degrees into radians. For example, a pick straight along +Y gives 90, which becomes
        ' 1.5708 radians.
        angleR = BELVETECUtilities.returnAngleBetweenPoints(origin, vector) * 0.0174533

        ' The direction is the unit vector of that angle in plan. With 90 degrees, X becomes
        ' "0.000" and Y "1.000", and Z is left as it was. Setting these texts fires their
        ' TextChanged handlers, which store the numeric values into the selected light.
        txtLightDirX.Text = FormatNumber(Math.Cos(angleR), 3)
        txtLightDirY.Text = FormatNumber(Math.Sin(angleR), 3)

        updateDisplay()

    End Sub
End Class
