' The form maintains the list of pasted-surface definitions held by BELVETECPasteSurfaceManager.
' Each definition appears by name in lstSurfaces, and its ordered source surfaces, boundaries and
' options appear in the details group. Selecting a name loads that definition into curPasteSurface
' through setToForm. Every later control edit copies the whole form back through setFromForm,
' unless the loading flag shows the form is filling its own controls. Build pushes the form,
' builds the surface, saves the list and refreshes the model viewer, and the list is saved again
' on Close and whenever the form closes.
Imports System.ComponentModel
Imports ardLibraries
Imports TermReplacer
Imports ardLibraries.BELVETECGeom
Imports LANTERIXApi

Public Class AJEBfrmPasteSurfaces

    ''' <summary>
    ''' The definition being edited. Selection, Add and the Rebuild All loop assign it, because that
    ''' loop uses this field as its loop variable.
    ''' </summary>
    Public curPasteSurface As BELVETECPastedSurface

    ''' <summary>
    ''' True while the form is setting its own controls. Change handlers test it so values set by
    ''' code are not written back into curPasteSurface half-loaded. It starts True so events raised
    ''' before Load finishes are ignored.
    ''' </summary>
    Dim loading As Boolean = True

    ''' <summary>
    ''' Resets only the source-surface order and the name; the boundary grid and check boxes keep
    ''' whatever they last showed.
    ''' </summary>
    Private Sub clearForm()
        lstSurfaceOrder.Items.Clear()
        txtName.Clear()

    End Sub

    Private Sub AJEBfrmPasteSurfaces_Load(sender As Object, e As EventArgs) Handles Me.Load
		' The list heights are fixed design values, scaled so the layout keeps its proportions at
		' other DPI settings.
		AJEBDPIScaling.RescaleButtonImages(Me)
		lstSurfaces.Height = AJEBDPIScaling.ScaleValue(347)
		lstSurfaceOrder.Height = AJEBDPIScaling.ScaleValue(122)

		loading = True
        ' Settings and stored definitions are read before the list is filled, so refreshList sees
        ' the saved definitions.
        BELVETECVisLocalMVSettings.read(zdat.filePaths.datafolder & "modelViewer.dat")
        BELVETECPasteSurfaceManager.read()
        refreshList()
        ' Selecting the first name raises SelectedIndexChanged, which loads that definition. With
        ' an empty list the assignment throws and is ignored, which leaves the details group
        ' disabled.
        Try
            lstSurfaces.SelectedIndex = 0
        Catch ex As Exception

        End Try

        belvetecTrans.evaluateForm(Me, True)
        loading = False

    End Sub

    ''' <summary>
    ''' Rebuilds the names from pasteSurfacesList in its stored order. Clearing the items drops the
    ''' selection, so no name is selected afterwards while curPasteSurface stays as it was.
    ''' </summary>
    Private Sub refreshList()
        loading = True
        lstSurfaces.Items.Clear()

        For Each group As BELVETECPastedSurface In BELVETECPasteSurfaceManager.pasteSurfacesList
            lstSurfaces.Items.Add(group.name)
        Next

        ' With no definitions there is nothing to edit, so the details are disabled and emptied.
        If lstSurfaces.Items.Count = 0 Then

            grpDetails.Enabled = False
            clearForm()

        End If
        loading = False
    End Sub

    ''' <summary>
    ''' Opens the surface picker modally and appends each chosen name to the end of the order list.
    ''' The order matters because surfaces are processed in the order they were added.
    ''' </summary>
    Private Sub btnAddSurface_Click(sender As Object, e As EventArgs) Handles btnAddSurface.Click
		Dim frmSlct As New AJEBfrmSurfaceSelect
		Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmSlct)

		' A picker closed with nothing chosen changes nothing.
		If frmSlct.selectedSurfaces.Count <> 0 Then
			For Each surface As String In frmSlct.selectedSurfaces
                lstSurfaceOrder.Items.Add(surface)
            Next

			If loading = False Then
				curPasteSurface.setFromForm(Me)
			End If

		End If

	End Sub

    ''' <summary>
    ''' The sequence pushes the form into curPasteSurface, clears the shared error flag and log,
    ''' builds, saves, refreshes the viewer, and then shows the error link. Clearing first makes the
    ''' link reflect only this build.
    ''' </summary>
    Private Sub btnBuild_Click(sender As Object, e As EventArgs) Handles btnBuild.Click
		btnBuild.Text = "         Building..."
		btnBuild.Enabled = False
		' Pushed again here so edits made since the last change event are included in the build.
		curPasteSurface.setFromForm(Me)

		lblErrorsFound.Visible = False
		BELVETECVisLocalMVSettings.errorsFound = False
		BELVETECVisLocalMVSettings.refreshLog.Clear()
		curPasteSurface.buildSurface()


		BELVETECPasteSurfaceManager.write()

		LANTERIXApi.Utilities.refreshModelViewer()


		If BELVETECVisLocalMVSettings.errorsFound = True Then
			lblErrorsFound.Visible = True
		Else
			lblErrorsFound.Visible = False
		End If

		btnBuild.Text = "         Build/Update Surface"
		btnBuild.Enabled = True

		LANTERIXApi.Utilities.updateToolspaces()

	End Sub

    ''' <summary>
    ''' Saves explicitly. Closing then saves again in AJEBfrmPasteSurfaces_Closing.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        BELVETECPasteSurfaceManager.write()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves the selected source surface up one place by inserting a copy above it and removing the
    ''' original. Example: with [A,B,C] and C selected (index 2), idx is 1 and Insert gives
    ''' [A,C,B,C]. The insert shifts the selected original to index 3, so RemoveAt removes it,
    ''' leaving [A,C,B] with index 1 selected.
    ''' </summary>
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        Try
            If lstSurfaceOrder.SelectedIndex > 0 Then
                Dim idx As Integer = lstSurfaceOrder.SelectedIndex - 1
                lstSurfaceOrder.Items.Insert(idx, lstSurfaceOrder.SelectedItem)
                lstSurfaceOrder.Items.RemoveAt(lstSurfaceOrder.SelectedIndex)

                lstSurfaceOrder.SelectedIndex = idx
            End If

            ' Any exception in a move is swallowed, so a failed move leaves the list as it was.
            If loading = False Then
                curPasteSurface.setFromForm(Me)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirror of btnUp. Inserting two places down places the copy after the next item. Example:
    ''' with [A,B,C] and A selected, Insert(2, A) gives [A,B,A,C], RemoveAt(0) gives [B,A,C], and
    ''' index 1 is selected.
    ''' </summary>
    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        Try
            If lstSurfaceOrder.SelectedIndex < lstSurfaceOrder.Items.Count - 1 Then
                Dim idx As Integer = lstSurfaceOrder.SelectedIndex + 2
                lstSurfaceOrder.Items.Insert(idx, lstSurfaceOrder.SelectedItem)
                lstSurfaceOrder.Items.RemoveAt(lstSurfaceOrder.SelectedIndex)

                lstSurfaceOrder.SelectedIndex = idx - 1
            End If

            If loading = False Then
                curPasteSurface.setFromForm(Me)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnRemoveSurface_Click(sender As Object, e As EventArgs) Handles btnRemoveSurface.Click
        Try
            ' 6 is the numeric value of DialogResult.Yes. Items.Remove removes the first entry
            ' equal to the selected name.
            Dim yn As Integer = MessageBox.Show("Are you sure you want to remove " & lstSurfaceOrder.SelectedItem & "?", "Remove Surface", MessageBoxButtons.YesNo)
            If yn = 6 Then
                lstSurfaceOrder.Items.Remove(lstSurfaceOrder.SelectedItem)
                If loading = False Then
                    curPasteSurface.setFromForm(Me)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Creates an empty definition, adds it to the manager list and gives it a unique default name.
    ''' loading is held True so setting txtName does not rename it again through TextChanged.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        loading = True
        lstSurfaceOrder.Items.Clear()
        curPasteSurface = New BELVETECPastedSurface()

        BELVETECPasteSurfaceManager.pasteSurfacesList.Add(curPasteSurface)
        grpDetails.Enabled = True

        ' The definition's own GUID is passed, presumably so that setUniqueName does not count
        ' this definition's own name as a clash.
        curPasteSurface.name = BELVETECPasteSurfaceManager.setUniqueName("Unnamed Pasted Surface", curPasteSurface.GUID)

        txtName.Text = curPasteSurface.name

        refreshList()
        loading = False
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            ' Reading SelectedItem with nothing selected throws before the prompt, and the outer
            ' Catch turns that into no action.
            Dim yn As Integer = MessageBox.Show("Are you sure you want to delete " & lstSurfaces.SelectedItem.ToString & "?", "Delete Pasted Surface", MessageBoxButtons.YesNo)
            If yn = 6 Then
                ' The definition is found by its displayed name, so names must stay unique for the
                ' lookup to hit the right one.
                Dim selGroup As BELVETECPastedSurface = BELVETECPasteSurfaceManager.returnPasteGroup(lstSurfaces.SelectedItem.ToString)
                BELVETECPasteSurfaceManager.pasteSurfacesList.Remove(selGroup)
                refreshList()
                Try
                    ' Reselects the first remaining definition. On an empty list this throws and
                    ' is ignored.
                    lstSurfaces.SelectedIndex = 0
                Catch EX As Exception

                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub

	''' <summary>
	''' Renames the current definition as the user types. Empty text is skipped, so a name is never
	''' blank. setUniqueName can change the text it stores, but only the list shows the result, not
	''' txtName.
	''' </summary>
	Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
		If loading = False Then
			If txtName.Text <> "" Then

				curPasteSurface.name = BELVETECPasteSurfaceManager.setUniqueName(txtName.Text, curPasteSurface.GUID)

				refreshList()
			End If
		End If
	End Sub

    Private Sub chkTreatBoundariesAsHide_CheckedChanged(sender As Object, e As EventArgs) Handles chkTreatBoundariesAsHide.CheckedChanged
        If loading = False Then
            curPasteSurface.setFromForm(Me)
        End If
    End Sub

    Private Sub chkEdgeMethod_CheckedChanged(sender As Object, e As EventArgs) Handles chkEdgeMethod.CheckedChanged
        If loading = False Then
            curPasteSurface.setFromForm(Me)
        End If
    End Sub

    Private Sub chkDontMergeSurfaces_CheckedChanged(sender As Object, e As EventArgs) Handles chkDontMergeSurfaces.CheckedChanged
        If loading = False Then
            curPasteSurface.setFromForm(Me)
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected definition into the controls. loading is raised first so the controls
    ''' changed by setToForm do not call setFromForm while the definition is partly loaded. A lookup
    ''' that fails, or no selection, is caught, and loading is cleared on both paths.
    ''' </summary>
    Private Sub lstSurfaces_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSurfaces.SelectedIndexChanged
        loading = True

        Try
            curPasteSurface = BELVETECPasteSurfaceManager.returnPasteGroup(lstSurfaces.SelectedItem.ToString)
            curPasteSurface.setToForm(Me)
            If curPasteSurface IsNot Nothing Then
                grpDetails.Enabled = True
            End If
        Catch ex As Exception
            loading = False
        End Try

        loading = False
    End Sub

    ''' <summary>
    ''' Builds every definition in list order, without pushing the form first and without saving the
    ''' list afterwards.
    ''' </summary>
    Private Sub btnRebuildAll_Click(sender As Object, e As EventArgs) Handles btnRebuildAll.Click
        btnRebuildAll.Text = "      Building..."
        btnRebuildAll.Enabled = False

        For Each curPasteSurface In BELVETECPasteSurfaceManager.pasteSurfacesList
            curPasteSurface.buildSurface()
        Next

        btnRebuildAll.Text = "      Rebuild All"
        btnRebuildAll.Enabled = True

        LANTERIXApi.Utilities.refreshModelViewer()
    End Sub

    ''' <summary>
    ''' Runs on every close, including the one btnClose starts, so edits are saved however the form
    ''' is closed.
    ''' </summary>
    Private Sub AJEBfrmPasteSurfaces_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        BELVETECPasteSurfaceManager.write()
    End Sub

    ''' <summary>
    ''' Reorders only the names shown in lstSurfaces. Changing SelectedIndex fires
    ''' SelectedIndexChanged, which reloads the moved definition by name.
    ''' </summary>
    Private Sub btnUp2_Click(sender As Object, e As EventArgs) Handles btnUp2.Click
        Try
            If lstSurfaces.SelectedIndex > 0 Then
                Dim idx As Integer = lstSurfaces.SelectedIndex - 1
                lstSurfaces.Items.Insert(idx, lstSurfaces.SelectedItem)
                lstSurfaces.Items.RemoveAt(lstSurfaces.SelectedIndex)

                lstSurfaces.SelectedIndex = idx
            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same insert-then-remove technique as btnDown, applied to the definition names.
    ''' </summary>
    Private Sub btnDown2_Click(sender As Object, e As EventArgs) Handles btnDown2.Click
        Try
            If lstSurfaces.SelectedIndex < lstSurfaces.Items.Count - 1 Then
                Dim idx As Integer = lstSurfaces.SelectedIndex + 2
                lstSurfaces.Items.Insert(idx, lstSurfaces.SelectedItem)
                lstSurfaces.Items.RemoveAt(lstSurfaces.SelectedIndex)

                lstSurfaces.SelectedIndex = idx - 1
            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The dialog receives the current point list and its pointList is assigned straight back after
    ''' it closes, without going through setFromForm.
    ''' </summary>
    Private Sub btnShowPoints_Click(sender As Object, e As EventArgs) Handles btnShowPoints.Click
        Dim frmSPS As New AJEBfrmPasteSurfaceShowPoints(curPasteSurface.showPoints)
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(frmSPS)

        curPasteSurface.showPoints = frmSPS.pointList
    End Sub

	Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

		Dim doHide As Boolean = False

		Dim boundaryPoints As New List(Of point)
		Dim segs As New List(Of breakline)

		boundaryPoints.Add(New point(9081.5154, 28567.2269, 0))
		boundaryPoints.Add(New point(9023.7753, 28562.8084, 0))
		boundaryPoints.Add(New point(9040.3514, 28519.4511, 0))
		boundaryPoints.Add(New point(8945.8676, 28487.6926, 0))
		boundaryPoints.Add(New point(8941.9999, 28461.4573, 0))
		' Each breakline joins two points by their index in boundaryPoints, so the pairs depend on
		' the order of the Add calls.
		segs.Add(New breakline(0, 1))
		segs.Add(New breakline(1, 2))
		segs.Add(New breakline(2, 3))
		segs.Add(New breakline(3, 4))

		boundaryPoints.Add(New point(8895.2162, 28433.3926, 0))
		boundaryPoints.Add(New point(8911.9901, 28530.0255, 0))
		boundaryPoints.Add(New point(8965.4016, 28518.9943, 0))
		boundaryPoints.Add(New point(8982.1755, 28605.9198, 0))
		segs.Add(New breakline(5, 6))
		segs.Add(New breakline(6, 7))
		segs.Add(New breakline(7, 8))

		boundaryPoints.Add(New point(8988.4149, 28526.3701, 0))
		boundaryPoints.Add(New point(9001.1232, 28549.2915, 0))
		segs.Add(New breakline(9, 10))

		boundaryPoints.Add(New point(8995.5978, 28634.0729, 0))
		boundaryPoints.Add(New point(9068.5327, 28604.5237, 0))
		segs.Add(New breakline(11, 0))

		boundaryPoints.Add(New point(8895.2162, 28433.3926, 0))
		boundaryPoints.Add(New point(8911.9901, 28530.0255, 0))
		boundaryPoints.Add(New point(8965.4016, 28518.9943, 0))
		boundaryPoints.Add(New point(8982.1755, 28605.9198, 0))

		LANTERIXApi.Utilities.CreateLANTERIXSurface("STR-", "test", boundaryPoints, True, False, doHide, "Standard", Nothing, segs, Nothing)

	End Sub

	''' <summary>
	''' Joins the log entries with CRLF. Above 100 entries the message box only points to the
	''' clipboard, but the full text is always copied there.
	''' </summary>
	Private Sub lblErrorsFound_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblErrorsFound.LinkClicked
		Dim rtn As String
		For Each it As String In BELVETECVisLocalMVSettings.refreshLog
			rtn = rtn & it & vbCrLf
		Next

		If BELVETECVisLocalMVSettings.refreshLog.Count > 100 Then
			MsgBox("Too many errors. Paste log into Notepad.")
		Else
			MsgBox(rtn)
		End If
		Clipboard.SetText(rtn)
	End Sub

	''' <summary>
	''' Asks the user to pick a closed polyline in the drawing. A Nothing result, such as a
	''' cancelled pick, adds nothing.
	''' </summary>
	Private Sub btnAddBoundary_Click(sender As Object, e As EventArgs) Handles btnAddBoundary.Click

		Dim bdy As New BELVETECBoundary
		bdy = AJEBCADUtilities.returnPolylineBoundary("Please select a closed poyline for boundary: " & vbCrLf)
		If bdy IsNot Nothing Then
			If curPasteSurface IsNot Nothing Then

				' Column 0 holds the polyline's handle as text. This identifies the drawing object
				' the boundary came from.
				dgvBoundaryList.Rows.Add(bdy.ObjectID.Handle.ToString)

				Dim r As DataGridViewRow = dgvBoundaryList.Rows(dgvBoundaryList.RowCount - 1)


				' Column 1 is a combo cell whose choices are set per row, and a new boundary
				' defaults to Outer.
				Dim codeCell As DataGridViewComboBoxCell = DirectCast(r.Cells(1), DataGridViewComboBoxCell)

				codeCell.Items.Add("Outer")
				codeCell.Items.Add("Hide")
				codeCell.Items.Add("Show")
				codeCell.Value = "Outer"


				curPasteSurface.setFromForm(Me)

			End If
		End If
	End Sub

	''' <summary>
	''' Asks once for each selected row. Each confirmed removal is pushed into curPasteSurface
	''' straight away.
	''' </summary>
	Private Sub btnRemoveBoundary_Click(sender As Object, e As EventArgs) Handles btnRemoveBoundary.Click
		For Each r As DataGridViewRow In dgvBoundaryList.SelectedRows

			Dim yn As String = MessageBox.Show("Are you sure you want to delete selected boundary?", "Delete Boundary", MessageBoxButtons.YesNo)
			If yn = 6 Then
				dgvBoundaryList.Rows.Remove(r)
				curPasteSurface.setFromForm(Me)
			End If

		Next
	End Sub

	Private Sub chkApplyCodesToTriangles_CheckedChanged(sender As Object, e As EventArgs) Handles chkApplyCodesToTriangles.CheckedChanged
		If loading = False Then
			curPasteSurface.setFromForm(Me)
		End If
	End Sub

	''' <summary>
	''' Fires after a grid cell edit is committed, such as a boundary type change, so the definition
	''' picks up the new value.
	''' </summary>
	Private Sub dgvBoundaryList_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBoundaryList.CellEndEdit
		If loading = False Then
			curPasteSurface.setFromForm(Me)
		End If
	End Sub

	Private Sub chkStackedSurfaceMode_CheckedChanged(sender As Object, e As EventArgs) Handles chkStackedSurfaceMode.CheckedChanged
		If loading = False Then
			curPasteSurface.setFromForm(Me)
		End If
	End Sub

	''' <summary>
	''' The MouseMove handlers below put help text for the control under the pointer into lblInfo.
	''' Hovering over the form or a group box clears it.
	''' </summary>
	Private Sub chkStackedSurfaceMode_MouseMove(sender As Object, e As MouseEventArgs) Handles chkStackedSurfaceMode.MouseMove
		lblInfo.Text = "Surfaces pasted will be stacked on top of each other. Performance will be slower using this option."
	End Sub

	Private Sub chkApplyCodesToTriangles_MouseMove(sender As Object, e As MouseEventArgs) Handles chkApplyCodesToTriangles.MouseMove
		lblInfo.Text = "Codes from pasted surfaces will be honoured. Materials can then be applied to the codes in Model Viewer and better cross sections can be extracted."
	End Sub

	Private Sub chkDontMergeSurfaces_MouseMove(sender As Object, e As MouseEventArgs) Handles chkDontMergeSurfaces.MouseMove
		lblInfo.Text = "Add hide boundaries. Triangulation from the pasted surfaces will not be included."
	End Sub

	Private Sub chkEdgeMethod_MouseMove(sender As Object, e As MouseEventArgs) Handles chkEdgeMethod.MouseMove
        lblInfo.Text = "Edge calculation is recommended so that the edges of all pasted surfaces are honoured. Turn this option off for better performance if maintaining edges is not required."
    End Sub
    Private Sub chkTreatBoundariesAsHide_MouseMove(sender As Object, e As MouseEventArgs) Handles chkTreatBoundariesAsHide.MouseMove
        lblInfo.Text = "Allows for processing of surfaces that are disconnected (form multiple topologies). 'Infill Surface' may be required to show certain hide boundaries."
    End Sub

    Private Sub btnShowPoints_MouseMove(sender As Object, e As MouseEventArgs) Handles btnShowPoints.MouseMove
        lblInfo.Text = "Show hide boundaries if the 'Enable discontinuous surfaces' option is used."
    End Sub


    Private Sub grpDetails_MouseHover(sender As Object, e As EventArgs) Handles grpDetails.MouseHover
        lblInfo.Text = ""
    End Sub

	Private Sub AJEBfrmPasteSurfaces_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
		lblInfo.Text = ""
	End Sub

	Private Sub GroupBox1_MouseHover(sender As Object, e As EventArgs) Handles GroupBox1.MouseHover
		lblInfo.Text = ""
	End Sub

	Private Sub btnBuild_MouseMove(sender As Object, e As MouseEventArgs) Handles btnBuild.MouseMove
		lblInfo.Text = "Build the current pasted surface."
	End Sub

	Private Sub btnAddSurface_MouseMove(sender As Object, e As MouseEventArgs) Handles btnAddSurface.MouseMove
		lblInfo.Text = "Add a surface to list. Surfaces will be processed in the order in which they are added."
	End Sub

	Private Sub btnRemoveSurface_MouseMove(sender As Object, e As MouseEventArgs) Handles btnRemoveSurface.MouseMove
		lblInfo.Text = "Remove surface from the list."
	End Sub

	''' <summary>
	''' Opens the help page for this form by its relative path, instead of the default help-button
	''' behaviour.
	''' </summary>
	Private Sub AJEBfrmPasteSurfaces_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles Me.HelpButtonClicked
		BELVETECUtilities.displayHelp("ModelViewerHelp/Commands/CombinedSurface/CombinedSurface.htm")
    End Sub

    Private Sub chkAutoBdy_MouseMove(sender As Object, e As MouseEventArgs) Handles chkAutoBdy.MouseMove
        lblInfo.Text = "If ticked on, the software will automatically apply a boundary. Turn off to triangulate between surfaces."
    End Sub

    Private Sub cmdARDHelpSystem_Click(sender As Object, e As EventArgs) Handles cmdARDHelpSystem.Click
        BELVETECUtilities.runFormVideoLink("Paste Surface Form")
    End Sub
End Class
