' Handles the "Section Controls" part of the sectional volumes form. Section extents move between
' CSV files and dgvExtents, and each load is followed by a range update and a recalculation.
' Result grids go out as CAD tables or an Excel file, and checked state and the chosen model are
' saved and restored. Handlers share curStringCalculation, the single sectionalViewer instance,
' the loading flag and the stringCalculator dictionary. Settings controls only forward to
' UpdateSettingsUI(True), while loading and model changes end in a full RecalculateAll.
Imports System.IO
Imports System.Text

Partial Public Class AJEBfrmSectionalStringVolumes
    Inherits System.Windows.Forms.Form

#Region "Private Fields"

#End Region

    ''' <summary>
    ''' Declared inside the form class, so code outside it must refer to it as
    ''' AJEBfrmSectionalStringVolumes.SectionType.
    ''' </summary>
    Public Enum SectionType
        Roads
        Strings
        Kerbs
        Knuckles
        CulDeSacs
        Gradings
    End Enum


#Region "Section Controls"
    ''' <summary>
    ''' Fills dgvExtents from a CSV whose first line is a header. The header is checked only for its
    ''' column count and is then discarded. After the rows are added, the extent ranges and surface
    ''' resolve ranges are rebuilt from the grid before RecalculateString(True) runs, so the
    ''' recalculation sees the newly loaded extents.
    ''' </summary>
    Private Sub btnLoadSectionExtents_Click(sender As Object, e As EventArgs) Handles btnLoadSectionExtents.Click
        ' Initialize and configure the OpenFileDialog
        Using openFileDialog As New OpenFileDialog()
            openFileDialog.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
            openFileDialog.Title = "Open Section Extents"

            ' Show the dialog and check if the user clicked OK
            If openFileDialog.ShowDialog() = DialogResult.OK Then
                Try
                    ' Read data from the selected file
                    Using reader As New StreamReader(openFileDialog.FileName, System.Text.Encoding.UTF8)
                        ' Read and validate the header
                        Dim headerLine As String() = reader.ReadLine().Split(","c)
                        ' Example: with 3 grid columns, a header "A,B,C" passes and "A,B" fails.
                        ' On failure Exit Sub leaves both Using blocks, so the file is closed and
                        ' the existing rows stay untouched. An empty file makes ReadLine return
                        ' Nothing, and the Split call then throws into the Catch below.
                        If headerLine.Length <> dgvExtents.ColumnCount Then
                            MessageBox.Show("The selected file does not match the required format. Please select a file with the correct number of columns.", "Column Mismatch", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If

                        ' Clear existing rows
                        dgvExtents.Rows.Clear()

                        ' Read each line and add it as a new row
                        While Not reader.EndOfStream
                            ' Each line is split on every comma with no quote handling, so a value
                            ' cannot itself contain a comma. A blank line becomes a row with one
                            ' empty first cell.
                            Dim line As String() = reader.ReadLine().Split(","c)
                            ' A line with fewer values than columns leaves the trailing cells
                            ' empty. A line with more values makes Rows.Add throw, and the Catch
                            ' then reports the error with the rows read so far still in the grid.
                            dgvExtents.Rows.Add(line)
                        End While
                    End Using

                    ' Notify the user that data has been loaded successfully
                    MessageBox.Show("Data loaded successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' These run after the success message, so an exception here still shows "Error
                    ' loading data" right after "Data loaded successfully".
                    UpdateExtentRangesfromDGV()
                    UpdateSurfaceResolveRangesfromDGV()
                    ' Perform calculations
                    RecalculateString(True)
                Catch ex As Exception
                    ' Show an error message if there is a problem reading the file
                    MessageBox.Show("Error loading data: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Writes dgvExtents in the same layout that the load handler reads. The header has one entry
    ''' per column, so a saved file always passes the column-count check on reload. Rows are written
    ''' from cell values, unquoted and comma-separated.
    ''' </summary>
    Private Sub btnSaveSectionExtents_Click(sender As Object, e As EventArgs) Handles btnSaveSectionExtents.Click
        ' Initialize and configure the SaveFileDialog
        Using saveFileDialog As New SaveFileDialog()
            saveFileDialog.Filter = "CSV Files (*.csv)|*.csv|All Files (*.*)|*.*"
            saveFileDialog.Title = "Save Section Extents Data"

            ' Show the dialog and check if the user clicked OK
            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                Try
                    ' Write data to the selected file
                    Using writer As New StreamWriter(saveFileDialog.FileName, False, System.Text.Encoding.UTF8)
                        ' Write header
                        For i As Integer = 0 To dgvExtents.Columns.Count - 1
                            ' Header text is written, not column names, and the load handler never
                            ' compares these texts back.
                            writer.Write(dgvExtents.Columns(i).HeaderText)
                            If i < dgvExtents.Columns.Count - 1 Then
                                writer.Write(",")
                            End If
                        Next
                        writer.WriteLine() ' End the header line

                        ' Write each row of data
                        For Each row As DataGridViewRow In dgvExtents.Rows
                            For i As Integer = 0 To row.Cells.Count - 1
                                ' Write(Object) writes nothing for a Nothing value, so empty cells
                                ' become adjacent commas. If the grid shows a new-row placeholder,
                                ' that row is in Rows too and is written as a line of commas.
                                writer.Write(row.Cells(i).Value)
                                If i < row.Cells.Count - 1 Then
                                    writer.Write(",")
                                End If
                            Next
                            writer.WriteLine() ' End each row with a newline
                        Next
                    End Using

                    ' Notify the user that data has been saved successfully
                    MessageBox.Show("Data saved successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    ' Show an error message if there is a problem writing to the file
                    MessageBox.Show("Error saving data: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using
    End Sub
    Private Sub btnEditSectionList_Click(sender As Object, e As EventArgs) Handles btnEditSectionList.Click
    End Sub
    ''' <summary>
    ''' Fill-situation, secondary-surface, subgrade-clip and level-offset-stripping changes all just
    ''' call UpdateSettingsUI(True) and do not recalculate here.
    ''' </summary>
    Private Sub cboBaseSurfaceFillSituations_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBaseSurfaceFillSituations.SelectedIndexChanged
        UpdateSettingsUI(True)

    End Sub

    Private Sub chkUseSecondaryBaseSurface_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseSecondaryBaseSurface.CheckedChanged
        UpdateSettingsUI(True)

    End Sub

    'string calculation
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnRecalculateAll.Click
        RecalculateAll()
    End Sub

    Private Sub chkClipSubgradeAtExtents_CheckedChanged(sender As Object, e As EventArgs) Handles chkClipSubgradeAtExtents.CheckedChanged
        UpdateSettingsUI(True)

    End Sub
    ''' <summary>
    ''' The three CAD table buttons do nothing until a string calculation is current. Each table is
    ''' titled with that string's name plus a suffix naming the grid.
    ''' </summary>
    Private Sub btnCADTableSections_Click(sender As Object, e As EventArgs) Handles btnCADTableSections.Click
        If curStringCalculation IsNot Nothing Then
            BELVETECUtilities.DataViewtoTable(dgvSectionResults, curStringCalculation.StringName + " - Sectional Volumes", Me)
        End If

    End Sub

    Private Sub btnCADTableMaterials_Click(sender As Object, e As EventArgs) Handles btnCADTableMaterials.Click
        If curStringCalculation IsNot Nothing Then
            BELVETECUtilities.DataViewtoTable(dgvMaterialSectionResults, curStringCalculation.StringName + " - Materials", Me)
        End If
    End Sub

    Private Sub btnCADTableMaterialTotals_Click(sender As Object, e As EventArgs) Handles btnCADTableMaterialTotals.Click
        If curStringCalculation IsNot Nothing Then
            BELVETECUtilities.DataViewtoTable(dgvMaterialTotals, curStringCalculation.StringName + " - Material Totals", Me)
        End If
    End Sub

    ''' <summary>
    ''' Writes dgvMaterialTotals to the chosen path through AJEBDGVExcelConnector. It then opens the
    ''' file with shell execution, so the program registered for the file's extension launches it.
    ''' Cancelling the dialog only shows a message.
    ''' </summary>
    Private Sub btnExportMaterialTotals_Click(sender As Object, e As EventArgs) Handles btnExportMaterialTotals.Click
        ' Show the save file dialog
        Dim saveFileDialog As New SaveFileDialog()
        saveFileDialog.Filter = "Excel Files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        saveFileDialog.Title = "Export Export"
        If saveFileDialog.ShowDialog() = DialogResult.OK Then
            Dim selectedFilePath As String = saveFileDialog.FileName
            Dim EXCELOBJECT As New AJEBDGVExcelConnector(selectedFilePath, dgvMaterialTotals, True, True)
            EXCELOBJECT.update()
            MsgBox(saveFileDialog.FileName & " created.")


            ' Open the Excel file using the default application
            Dim psi As New ProcessStartInfo()
            psi.FileName = saveFileDialog.FileName
            psi.UseShellExecute = True

            Process.Start(psi)
        Else
            MsgBox("No file selected!")
        End If
    End Sub

    ''' <summary>
    ''' Keeps one viewer instance. A visible viewer is refreshed with the current calculation and
    ''' substring. A hidden but undisposed viewer is shown again without a refresh. A missing or
    ''' disposed viewer (for example after the user closed it) is recreated, and then shown modeless
    ''' through AutoCAD so the form stays usable.
    ''' </summary>
    Private Sub btnSectionViewer_Click(sender As Object, e As EventArgs) Handles btnSectionViewer.Click
        If curStringCalculation Is Nothing Then Exit Sub
        If sectionalViewer IsNot Nothing AndAlso Not sectionalViewer.IsDisposed Then
            ' If already visible, refresh its display
            If sectionalViewer.Visible Then
                sectionalViewer.UpdateDisplay(curStringCalculation, curStringCalculation.curSubString)
            Else
                ' Show existing instance as a modeless dialog
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(sectionalViewer)
            End If

        Else
            ' Create a new instance if not already created or disposed
            sectionalViewer = New AJEBfrmSectionalVolumesGridViewer(curStringCalculation, curStringCalculation.curSubString)
            ' Show the new instance as a modeless dialog
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(sectionalViewer)
        End If

    End Sub

    ''' <summary>
    ''' Only refreshes a viewer that is already open and visible; it never creates or shows one.
    ''' </summary>
    Private Sub UpdateSectionalViewer()
        If sectionalViewer IsNot Nothing AndAlso Not sectionalViewer.IsDisposed AndAlso sectionalViewer.Visible Then
            ' Update the display of the sectional viewer
            sectionalViewer.UpdateDisplay(curStringCalculation, curStringCalculation.curSubString)
        Else
            ' Sectional viewer is not initialized or visible
        End If
    End Sub


    ''' <summary>
    ''' Same logic as btnSectionViewer_Click for the second viewer button.
    ''' </summary>
    Private Sub btnSectionViewer1_Click(sender As Object, e As EventArgs) Handles btnSectionViewer1.Click
        If curStringCalculation Is Nothing Then Exit Sub
        If sectionalViewer IsNot Nothing AndAlso Not sectionalViewer.IsDisposed Then
            ' If already visible, refresh its display
            If sectionalViewer.Visible Then
                sectionalViewer.UpdateDisplay(curStringCalculation, curStringCalculation.curSubString)
            Else
                ' Show existing instance as a modeless dialog
                Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(sectionalViewer)
            End If

        Else
            ' Create a new instance if not already created or disposed
            sectionalViewer = New AJEBfrmSectionalVolumesGridViewer(curStringCalculation, curStringCalculation.curSubString)
            ' Show the new instance as a modeless dialog
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModelessDialog(sectionalViewer)
        End If
    End Sub

    Private Sub btnOpenState_Click(sender As Object, e As EventArgs) Handles btnOpenState.Click
        Using openFileDialog As New OpenFileDialog()
            openFileDialog.Filter = "Data Files (*.dat)|*.dat|All Files (*.*)|*.*"
            openFileDialog.Title = "Open Sectional Volumes State"
            If openFileDialog.ShowDialog() = DialogResult.OK Then
                ' The loading flag is raised so that handlers such as
                ' cboModels_SelectedIndexChanged skip their own recalculation while state is
                ' restored. A single RecalculateAll then follows.
                loading = True
                LoadCheckedStateFromFile(openFileDialog.FileName)
                loading = False
                RecalculateAll()

            End If
        End Using
    End Sub

    Private Sub btnSaveState_Click(sender As Object, e As EventArgs) Handles btnSaveState.Click
        Using saveFileDialog As New SaveFileDialog()
            saveFileDialog.Filter = "Data Files (*.dat)|*.dat|All Files (*.*)|*.*"
            saveFileDialog.Title = "Save Sectional Volumes State"
            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                ' Only the save is done here; nothing is recalculated.
                SaveCheckedStateToFile(saveFileDialog.FileName)
            End If
        End Using
    End Sub

    Private Sub chkLevelOffsetStripping_CheckedChanged(sender As Object, e As EventArgs) Handles chkLevelOffsetStripping.CheckedChanged
        UpdateSettingsUI(True)
    End Sub

    ''' <summary>
    ''' Sets IsIncludedInTotal on every calculated string from the chosen model. "TotalModel"
    ''' includes all of them. Any other model includes exactly the keys found in the list returned
    ''' for it. Example: a model returning {"A","B"} with keys A and C includes A and excludes C.
    ''' The tree is then rebuilt and refreshed before recalculating.
    ''' </summary>
    Private Sub btnSetIncludesUsingModel_Click(sender As Object, e As EventArgs) Handles btnSetIncludesUsingModel.Click
        If cboModels.Text = "TotalModel" Then
            For Each kvp In stringCalculator
                kvp.Value.IsIncludedInTotal = True
            Next

        Else
            Dim stringsInModel As New List(Of String)
            stringsInModel = LANTERIXApi.Model.returnStringsIncludedInModel(cboModels.Text)
            For Each kvp In stringCalculator
                ' List.Contains is an exact, case-sensitive match against the dictionary key.
                If stringsInModel.Contains(kvp.Key) Then
                    kvp.Value.IsIncludedInTotal = True
                Else
                    kvp.Value.IsIncludedInTotal = False
                End If
            Next

        End If
        InitialiseTreeView()
        UpdateTreeView()
        RecalculateAll()
    End Sub

    Private Sub cboModels_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboModels.SelectedIndexChanged
        ' Skipped while loading is set, so a bulk state load recalculates once instead of once per
        ' change.
        If Not loading Then RecalculateAll()
    End Sub
    Private Sub SaveModelSelection()
        ' The file is a fixed name appended to the data folder path, so each save overwrites the
        ' previous one.
        Dim filePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "lastModelVolsSelection.dat"
        Try
            File.WriteAllText(filePath, cboModels.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LoadModelSelection()
        Dim filePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "lastModelVolsSelection.dat"
        If File.Exists(filePath) Then
            Try
                Dim modelSelection As String = File.ReadAllText(filePath)
                ' A stored model that is no longer in the list is ignored, leaving the current
                ' selection unchanged. Setting Text to a listed item can change the selected index
                ' and so trigger cboModels_SelectedIndexChanged unless loading is set.
                If cboModels.Items.Contains(modelSelection) Then
                    cboModels.Text = modelSelection
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub


#End Region

End Class
