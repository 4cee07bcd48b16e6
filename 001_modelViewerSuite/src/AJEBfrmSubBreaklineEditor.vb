' Edits the sub-breaklines of the strings in the session's current sub-model from a grid form
' hosted in AutoCAD. Load fills the string combo and shows the first string. After that, every
' filter or checkbox change goes through RefreshDisplay, which redraws the grid for the string
' named in cboStrings. Grid rows are tied to model objects only through their "GUID" cell. Each
' editing action changes the selected breaklines, sets RequiresRedraw on the current string and
' then calls Update or Draw on the sub-model. The shared loading flag keeps grid and combo events
' from acting while the form fills itself.
Imports Autodesk.AutoCAD.Windows
Imports TermReplacer
Imports ardLibraries
Public Class AJEBfrmSubBreaklineEditor

    ''' <summary>
    ''' Starts True so that events raised while Load fills the controls do not reach RefreshDisplay
    ''' or CellEndEdit. Setting cboStrings.Text, for example, can raise SelectedIndexChanged.
    ''' </summary>
    Private loading As Boolean = True

    Private Sub AJEBfrmSubBreaklineEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AJEBDPIScaling.RescaleButtonImages(Me)

        AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)

        ' Names are added in SubStringList order, so the combo's first entry matches
        ' SubStringList.First below.
        For Each curString As BELVETECSubString In BELVETECViewerSession.curSubModel.SubStringList
            cboStrings.Items.Add(curString.StringName)
        Next

        If BELVETECViewerSession.curSubModel.SubStringList.Count > 0 Then
            cboStrings.Text = BELVETECViewerSession.curSubModel.SubStringList.First.StringName
            ' RefreshDisplay is still blocked here, so the first string is drawn directly with
            ' DisplayInEditor's shorter overload, which takes no filter arguments.
            BELVETECViewerSession.curSubModel.SubStringList.First.DisplayInEditor(dgvSubBreaklines)
        End If

        belvetecTrans.evaluateForm(Me, True)

        ' Cleared only after the first display, so the next control change refreshes the grid
        ' normally.
        loading = False


    End Sub

    Private Sub RefreshDisplay()
        Try
            If loading = False Then
                ' Set during the repaint so that grid events raised while DisplayInEditor rebuilds
                ' the rows skip their work. This stops CellEndEdit writing half-loaded rows back
                ' and stops a nested RefreshDisplay.
                loading = True
                For Each curString As BELVETECSubString In BELVETECViewerSession.curSubModel.SubStringList
                    ' Strings are matched by name, so every string carrying the selected name is
                    ' drawn into the same grid, one after another.
                    If curString.StringName = cboStrings.Text Then
                        curString.DisplayInEditor(dgvSubBreaklines, cboFilter.Text, cboFilterType.SelectedIndex, chkShowOmitted.Checked, chkShowIncluded.Checked)
                    End If
                Next
                loading = False
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub cboStrings_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStrings.SelectedIndexChanged
        RefreshDisplay()
    End Sub

    Private Sub cboFilter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFilter.SelectedIndexChanged
        RefreshDisplay()
    End Sub

    Private Sub cboFilterType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFilterType.SelectedIndexChanged
        RefreshDisplay()
    End Sub

    Private Sub chkShowOmitted_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowOmitted.CheckedChanged
        RefreshDisplay()
    End Sub

    Private Sub chkShowIncluded_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowIncluded.CheckedChanged
        RefreshDisplay()
    End Sub

    ''' <summary>
    ''' cboFilter is handled through both SelectedIndexChanged and SelectedValueChanged, so picking
    ''' one item can refresh the grid twice.
    ''' </summary>
    Private Sub cboFilter_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboFilter.SelectedValueChanged
        RefreshDisplay()
    End Sub

    Private Sub dgvSubBreaklines_SelectionChanged(sender As Object, e As EventArgs) Handles dgvSubBreaklines.SelectionChanged

        ' Each selected row calls SelectEntity with its GUID, one call per row, so a multi-row
        ' selection makes several calls.
        For Each row As DataGridViewRow In dgvSubBreaklines.Rows

            If row.Selected = True Then
                BELVETECViewerSession.SelectEntity(row.Cells("GUID").Value)
            End If
        Next
    End Sub


    Private Sub dgvSubBreaklines_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSubBreaklines.CellContentClick

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Sends the override text and type index to every selected row whose GUID resolves. It then
    ''' calls Update instead of Draw and refreshes the grid so the rows show the new values.
    ''' </summary>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        For Each row As DataGridViewRow In dgvSubBreaklines.Rows

            If row.Selected = True Then
                Dim CurBreakline As BELVETECSubBreakline = BELVETECViewerSession.curSubModel.GetSubBreakline(row.Cells("GUID").Value)
                If CurBreakline IsNot Nothing Then
                    CurBreakline.SetFromEditor(cboOverride.Text, cboOverrideType.SelectedIndex)
                End If
            End If
        Next

        Dim CurString As BELVETECSubString = BELVETECViewerSession.curSubModel.GetString(cboStrings.Text)
        If CurString IsNot Nothing Then
            CurString.RequiresRedraw = True
        End If
        BELVETECViewerSession.curSubModel.Update(True, True)
        RefreshDisplay()
    End Sub

    ''' <summary>
    ''' Flips each selected breakline on its own instead of setting one shared value. If one
    ''' selected row is omitted and another is not, a click swaps them.
    ''' </summary>
    Private Sub btnToggleOmit_Click(sender As Object, e As EventArgs) Handles btnToggleOmit.Click
        For Each row As DataGridViewRow In dgvSubBreaklines.Rows

            If row.Selected = True Then
                Dim CurBreakline As BELVETECSubBreakline = BELVETECViewerSession.curSubModel.GetSubBreakline(row.Cells("GUID").Value)
                If CurBreakline IsNot Nothing Then
                    If CurBreakline.IsOmitted = True Then
                        CurBreakline.IsOmitted = False
                    Else
                        CurBreakline.IsOmitted = True
                    End If
                End If
            End If
        Next

        Dim CurString As BELVETECSubString = BELVETECViewerSession.curSubModel.GetString(cboStrings.Text)
        ' The redraw and grid refresh run only when cboStrings.Text names an existing string.
        If CurString IsNot Nothing Then
            CurString.RequiresRedraw = True
            BELVETECViewerSession.curSubModel.Draw(False, False)
            RefreshDisplay()
        End If

    End Sub

    ''' <summary>
    ''' Works the same way as the omit toggle, but on the surface-resolve flag. Each selected
    ''' breakline is inverted on its own.
    ''' </summary>
    Private Sub btnToggleSurfaceResolve_Click(sender As Object, e As EventArgs) Handles btnToggleSurfaceResolve.Click
        For Each row As DataGridViewRow In dgvSubBreaklines.Rows

            If row.Selected = True Then
                Dim CurBreakline As BELVETECSubBreakline = BELVETECViewerSession.curSubModel.GetSubBreakline(row.Cells("GUID").Value)
                If CurBreakline IsNot Nothing Then
                    If CurBreakline.IsResovesToSurface = True Then
                        CurBreakline.IsResovesToSurface = False
                    Else
                        CurBreakline.IsResovesToSurface = True
                    End If
                End If
            End If
        Next

        Dim CurString As BELVETECSubString = BELVETECViewerSession.curSubModel.GetString(cboStrings.Text)
        If CurString IsNot Nothing Then
            CurString.RequiresRedraw = True
            BELVETECViewerSession.curSubModel.Draw(False, False)
            RefreshDisplay()
        End If


    End Sub

    Private Sub btnResetBottomDatum_Click(sender As Object, e As EventArgs) Handles btnResetBottomDatum.Click
        ' The DialogResult from MessageBox.Show is kept as its Integer value, and the comparison
        ' below uses that same value.
        Dim result As Integer = MessageBox.Show("Are you sure you want to reset to bottom datum?", "Reset To Datum", MessageBoxButtons.YesNo)


        If result = DialogResult.Yes Then
            ' User chose Yes
            BELVETECViewerSession.curSubModel.ResetStringToBottomDatum(cboStrings.Text)

            Dim CurString As BELVETECSubString = BELVETECViewerSession.curSubModel.GetString(cboStrings.Text)
            If CurString IsNot Nothing Then
                CurString.RequiresRedraw = True
                BELVETECViewerSession.curSubModel.Draw(False, False)
                RefreshDisplay()
            End If

        End If
    End Sub

    Private Sub dgvSubBreaklines_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSubBreaklines.CellEndEdit
        ' Skipped while loading, so rows written by DisplayInEditor are not read back as user
        ' edits.
        If loading = False Then
            Dim CurBreakline As BELVETECSubBreakline = BELVETECViewerSession.curSubModel.GetSubBreakline(dgvSubBreaklines.Rows(e.RowIndex).Cells("GUID").Value)
            If CurBreakline IsNot Nothing Then
                ' Copies the whole edited row back into the breakline, not just the changed cell.
                CurBreakline.SetFromDGV(dgvSubBreaklines.Rows(e.RowIndex))


                Dim CurString As BELVETECSubString = BELVETECViewerSession.curSubModel.GetString(cboStrings.Text)
                If CurString IsNot Nothing Then
                    CurString.RequiresRedraw = True
                    ' RefreshDisplay is not called after this Update, so the grid keeps showing
                    ' the values as the user typed them.
                    BELVETECViewerSession.curSubModel.Update(True, True)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Rows are scanned from the top, so the viewer opens for the topmost selected row whose GUID
    ''' resolves.
    ''' </summary>
    Private Sub btnViewGrid_Click(sender As Object, e As EventArgs) Handles btnViewGrid.Click
        For Each row As DataGridViewRow In dgvSubBreaklines.Rows
            If row.Selected = True Then
                Dim CurBreakline As BELVETECSubBreakline = BELVETECViewerSession.curSubModel.GetSubBreakline(row.Cells("GUID").Value)
                If CurBreakline IsNot Nothing Then
                    Dim curDataView As New AJEBfrmSubBreaklineDataView(CurBreakline)
                    Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(curDataView)
                    ' Exit For stops after the first match, so one click opens one modeless
                    ' window.
                    Exit For
                End If
            End If
        Next
    End Sub
End Class
