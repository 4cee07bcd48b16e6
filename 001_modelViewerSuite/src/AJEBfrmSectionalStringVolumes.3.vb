' Fills the results grids, totals boxes and section viewer of a sectional string volumes form from
' the current string calculation, and writes control settings back into that calculation.
' UpdateDisplay is the main entry point: it rebuilds the grids and draws the section at
' curChainage, then copies the calculation's settings into the controls. The loading flag is True
' while grids and controls are rebuilt, and the handlers and UpdateSettingsUI test it, so those
' rebuilds neither redraw nor write back. Each section row added to a grid appends its chainage to
' chainageList, which RedrawSection indexes by grid row to pick the chainage to draw. Edits to the
' extension and resolve grid, or to settings, can trigger a recalculation through
' RecalculateString.
Imports Accord.Math
Imports Autodesk.AutoCAD.DatabaseServices
Imports devDept.Eyeshot.Entities
Imports Accord.MachineLearning
Imports Autodesk.AutoCAD
Imports devDept.Eyeshot
Imports GMap.NET

Partial Public Class AJEBfrmSectionalStringVolumes
    Inherits System.Windows.Forms.Form

    ' Declaring a constant for the maximum number of rows allowed for auto-update

    ' Calculation results for each string

    Private Sub UpdateDisplay(loadSurfaceResolve As Boolean, loadSectionsList As Boolean, resetSectionSelect As Boolean)
        ' Nothing is refreshed when there is no current calculation, so the form keeps whatever it
        ' last showed.
        If Not curStringCalculation Is Nothing Then
            ' Setting Text and Checked below raises change events, and loading stays True until
            ' the end so those events neither redraw nor write half-loaded values back into the
            ' calculation.
            loading = True
            Try
                ' Update all the main settings to match the current calculation item
                UpdateSectionResults(resetSectionSelect)    ' Refill the sections datagrid
                ' The section grid is rebuilt first because it refills chainageList, which later
                ' redraws depend on.
                UpdateMaterialSectionResults()              ' Refill the materials datagrid
                UpdateMaterialTotals()
                ' The text of cboVE is passed where a Double vertical exaggeration is expected, so
                ' non-numeric text raises an exception that the Catch below absorbs, skipping the
                ' rest of the refresh.
                curStringCalculation.DrawSection(Design1, chkShowPolygons.Checked, chkShowSubgradeLine.Checked, chkShowDesignFillLine.Checked, chkShowDesignCodes.Checked, curChainage, cboVE.Text, GetSubgradeSection(curChainage, cboVE.Text, chkShowSubgrade.Checked)) ' Set the current section for the viewer
                txtTotalCut.Text = curStringCalculation.GetTotalCutVolume.ToString("0.000")
                txtTotalFill.Text = curStringCalculation.GetTotalFillVolume.ToString("0.000")
                txtTotalStripping.Text = curStringCalculation.GetStrippingVolume.ToString("0.000")

                ' Net is fill minus cut, but the box shows only its size and the colour carries
                ' the sign; for example fill 120.5 and cut 150.25 give -29.75, shown as 29.750 on
                ' pink.
                Dim tmpnet As Double = curStringCalculation.GetTotalFillVolume - curStringCalculation.GetTotalCutVolume
                txtNetVolume.Text = Math.Abs(tmpnet).ToString("0.000")
                If tmpnet < 0 Then
                    txtNetVolume.BackColor = Color.LightPink
                Else
                    txtNetVolume.BackColor = Color.LightGreen
                End If
                ' Load the surface resolve ranges if required
                If loadSurfaceResolve Then
                    ' Range grids are reloaded only when the caller asks for it, because reloading
                    ' them on every selection change would discard edits in progress.
                    LoadSurfaceResolveRanges()
                    LoadExtentsRanges()
                End If
                If loadSectionsList Then
                    ' Need to reload the sections list if it has changed
                    UpdateSectionsList(curStringCalculation.StringName)
                Else
                    ' Just update the combobox text to match the current setting
                    cboSectionsList.Text = curStringCalculation.SectionsList
                End If

                cboBaseSurface.Text = curStringCalculation.BaseSurfaceName
                cboBaseSurfaceFillSituations.Text = curStringCalculation.SecondaryBaseSurface
                chkUseSecondaryBaseSurface.Checked = curStringCalculation.UseSecondaryBaseSurface

                txtStartChainage.Text = curStringCalculation.StartChainage
                txtEndChainage.Text = curStringCalculation.EndChainage
                chkApplyCurvatureCorrection.Checked = curStringCalculation.StringCalculationOptions.IsApplyCurvatureCorrection
                chkTrimAtIntersections.Checked = curStringCalculation.StringCalculationOptions.IsTrimNetworkStrings
                chkClipSubgradeAtExtents.Checked = curStringCalculation.ClipSubgradeAtExtents
                chkLevelOffsetStripping.Checked = curStringCalculation.StringCalculationOptions.IsLevelOffsetStripping

                ' Model totals cover every included string, not just the current one, so they are
                ' refreshed after each display update.
                UpdateModelTotals()

                Me.Text = curStringCalculation.StringName & " - Sectional Volumes: " & curChainage.ToString("0.000")

                UpdateSectionalViewer()
                ' loading is cleared on both the success and the failure path so that the form's
                ' event handlers are not left disabled after an error.
                loading = False
            Catch ex As Exception
                loading = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sums cut, fill and stripping over every entry in stringCalculator whose IsIncludedInTotal is
    ''' True, then writes them as a multi-line summary. Unlike txtNetVolume, the net value here
    ''' keeps its sign; for example cut 200 and fill 150 show Net: -50.000 on a pink background.
    ''' </summary>
    Private Sub UpdateModelTotals()
        txtModelTotals.Text = ""
        'Finally the total volume from the stringCalculator dictionary
        Dim cutVol As Double = 0.0
        Dim fillVol As Double = 0.0
        Dim stripVol As Double = 0.0
        For Each entry In stringCalculator
            If entry.Value.IsIncludedInTotal = True Then
                cutVol = cutVol + entry.Value.GetTotalCutVolume
                fillVol = fillVol + entry.Value.GetTotalFillVolume
                stripVol = stripVol + entry.Value.GetStrippingVolume
            End If
        Next
        ' The text is rebuilt from scratch on each call, so repeated calls never append to an old
        ' summary.
        txtModelTotals.Text = "Totals" & vbNewLine & "----------------------------------" & vbNewLine
        txtModelTotals.Text = txtModelTotals.Text & "Cut: " & cutVol.ToString("0.000") & vbNewLine
        txtModelTotals.Text = txtModelTotals.Text & "Fill: " & fillVol.ToString("0.000") & vbNewLine
        Dim tmpnet As Double = fillVol - cutVol
        txtModelTotals.Text = txtModelTotals.Text & "Net: " & tmpnet.ToString("0.000") & vbNewLine & vbNewLine
        txtModelTotals.Text = txtModelTotals.Text & "Stripping: " & stripVol.ToString("0.000")
        If tmpnet < 0 Then
            txtModelTotals.BackColor = Color.LightPink
        Else
            txtModelTotals.BackColor = Color.LightGreen
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the sections combo for the given string. Its first two entries are always "All
    ''' Sections" and a separator line, followed by whatever chainage lists the utility supplies.
    ''' </summary>
    Private Sub UpdateSectionsList(stringName As String)
        If Not curStringCalculation Is Nothing Then
            cboSectionsList.Items.Clear()
            Try
                ' If loading the chainage lists fails, the combo still receives the two fixed
                ' entries below.
                BELVETECUtilities.addChainageListToCombo(stringName, cboSectionsList)
            Catch ex As Exception
            End Try
            ' Inserting at 0 and 1 after the list is loaded pushes the loaded entries down, so
            ' they follow the separator.
            cboSectionsList.Items.Insert(0, "All Sections")
            cboSectionsList.Items.Insert(1, "-----------------------------------------")
            ' An empty SectionsList is replaced with "All Sections" and stored back on the
            ' calculation, so later saves see an explicit choice.
            If curStringCalculation.SectionsList = "" Then
                curStringCalculation.SectionsList = "All Sections"
            End If
            cboSectionsList.Text = curStringCalculation.SectionsList
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the two-column material totals grid with one row per key in the calculation's
    ''' MaterialTotals dictionary, in that dictionary's enumeration order, each volume formatted to
    ''' three decimals.
    ''' </summary>
    Private Sub UpdateMaterialTotals()
        dgvMaterialTotals.Columns.Clear()
        dgvMaterialTotals.Rows.Clear()
        Dim nextCol As New DataGridViewTextBoxColumn()
        nextCol.Name = "MaterialName"
        nextCol.HeaderText = "Material"
        nextCol.SortMode = DataGridViewColumnSortMode.NotSortable
        nextCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        dgvMaterialTotals.Columns.Add(nextCol)

        Dim nextCol2 As New DataGridViewTextBoxColumn()
        nextCol2.Name = "TotalVolume"
        nextCol2.HeaderText = "Total Volume"
        nextCol2.SortMode = DataGridViewColumnSortMode.NotSortable
        nextCol2.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        dgvMaterialTotals.Columns.Add(nextCol2)

        ' Add a row for each material found each with totals in each column
        Dim materialTotals As Dictionary(Of String, Double) = curStringCalculation.MaterialTotals

        ' We know the material name and can get the values for each section to complete the row cells
        For Each material In materialTotals.Keys
            Dim nextRow As New DataGridViewRow()
            nextRow.CreateCells(dgvMaterialTotals)
            nextRow.Cells(0).Value = material
            nextRow.Cells(1).Value = materialTotals(material).ToString("0.000")
            dgvMaterialTotals.Rows.Add(nextRow)
        Next

        dgvMaterialTotals.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
    End Sub

    ''' <summary>
    ''' Builds a grid with one row per section and three columns per material. The material set is
    ''' the union over all listed sections, so every row has the same columns even when a section
    ''' lacks a material.
    ''' </summary>
    Private Sub UpdateMaterialSectionResults()
        'Simply add a new column for each material found as Area and Volume and Cumulative Volume
        dgvMaterialSectionResults.Columns.Clear()
        dgvMaterialSectionResults.Rows.Clear()

        dgvMaterialSectionResults.Columns.Add("Section", "Section")

        Dim allmaterials As New HashSet(Of String)
        Dim sections As List(Of BELVETECVolumeSection) = curStringCalculation.GetSections
        ' The same Count - 2 bound is used when adding rows below, so row i of this grid and of
        ' the section results grid both refer to sections(i), which lets RedrawSection index
        ' chainageList from either grid.
        For i As Integer = 0 To sections.Count - 2 ' Only for completely calculated sections
            Dim matlist As List(Of String) = sections(i).GetMaterialList
            If Not matlist Is Nothing Then
                For Each material In matlist
                    allmaterials.Add(material)
                Next
            End If
        Next
        ' Each material adds Area, Volume and Cumulative Volume columns after the Section column;
        ' with two materials the grid has 1 + 3 × 2 = 7 columns.
        For Each material In allmaterials
            ' Each new material needs three new columns as Area, Volume and Cumulative Volume
            Dim nextCol As New DataGridViewTextBoxColumn()
            nextCol.Name = material & "Area"
            nextCol.HeaderText = material & " Area"
            nextCol.SortMode = DataGridViewColumnSortMode.NotSortable
            dgvMaterialSectionResults.Columns.Add(nextCol)

            Dim nextCol2 As New DataGridViewTextBoxColumn()
            nextCol2.Name = material & "Volume"
            nextCol2.HeaderText = material & " Volume"
            nextCol2.SortMode = DataGridViewColumnSortMode.NotSortable
            dgvMaterialSectionResults.Columns.Add(nextCol2)

            Dim nextCol3 As New DataGridViewTextBoxColumn()
            nextCol3.Name = material & "CumulativeVolume"
            nextCol3.HeaderText = material & " Cumulative Volume"
            nextCol3.SortMode = DataGridViewColumnSortMode.NotSortable
            dgvMaterialSectionResults.Columns.Add(nextCol3)
        Next

        ' Now add each section row with the material values
        Dim dgvRowNumber As Boolean = False
        Dim rowcolor1 As Color = Color.LightBlue
        Dim rowcolor2 As Color = Color.White
        Dim rowcolor3 As Color = Color.LightPink
        Dim rowcolor4 As Color = Color.LightGreen
        ' The HashSet is not changed between the column loop and this loop, so enumerating it
        ' again gives the same order and each material's values land under its own headers.
        For i As Integer = 0 To sections.Count - 2
            ' For each section, we need to add a row with the chainage and then for each material, the area, volume and cumulative volume
            Dim section As BELVETECVolumeSection = sections(i)
            Dim nextRow As New DataGridViewRow
            nextRow.CreateCells(dgvMaterialSectionResults)
            nextRow.Cells(0).Value = section.Chainage.ToString("0.000")
            Dim cellCount As Integer = 1
            ' For each material in the section, add the area, volume and cumulative volume
            For Each material In allmaterials
                ' Add the material area and volume and cumulative volume
                Dim area As Double = 0.0
                Dim volume As Double = 0.0
                Dim cumulativeVolume As Double = 0.0
                ' TryGetValue sets the out value to 0 when the key is missing, so a material
                ' absent from this section shows as 0.000 rather than a blank cell.
                section.MaterialAreas.TryGetValue(material, area)
                section.MaterialTotals.TryGetValue(material, volume)
                section.MaterialCumulative.TryGetValue(material, cumulativeVolume)
                nextRow.Cells(cellCount).Value = area.ToString("0.000")
                nextRow.Cells(cellCount + 1).Value = volume.ToString("0.000")
                nextRow.Cells(cellCount + 2).Value = cumulativeVolume.ToString("0.000")
                ' The material at position k in the set fills cells 1 + 3k to 3 + 3k; for example
                ' the second material (k = 1) fills cells 4, 5 and 6.
                cellCount = cellCount + 3
            Next

            If dgvRowNumber Then
                nextRow.DefaultCellStyle.BackColor = rowcolor1
            Else
                nextRow.DefaultCellStyle.BackColor = rowcolor2
            End If
            dgvMaterialSectionResults.Rows.Add(nextRow)
            dgvRowNumber = Not dgvRowNumber
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the section results grid and chainageList together, then tries to reselect the row
    ''' the user had selected, matching it by its chainage text rather than by row index.
    ''' </summary>
    Private Sub UpdateSectionResults(clearSelection As Boolean)
        'Set each new row alternating colour to improve readability, and the cumulative volume in green when not negative
        Dim curSelection = "0.000"
        Dim curIndex As Integer = 0
        If clearSelection Then
            curIndex = 0
        End If
        ' With no selected row, SelectedRows(0) throws. The exception is caught and curSelection
        ' keeps "0.000", so the grid then tries to select chainage 0.000.
        Try
            curIndex = dgvSectionResults.SelectedRows(0).Index
            curSelection = dgvSectionResults.SelectedRows(0).Cells(0).Value
        Catch ex As Exception
        End Try

        ' Rows.Clear raises SelectionChanged, which does nothing here because the caller has set
        ' loading to True.
        dgvSectionResults.Rows.Clear()
        chainageList.Clear()
        Dim dgvRowNumber As Boolean = False
        Dim rowcolor1 As Color = Color.LightBlue
        Dim rowcolor2 As Color = Color.White
        Dim rowcolor3 As Color = Color.LightPink
        Dim rowcolor4 As Color = Color.LightGreen
        ' Add the section result rows (Chainage | Cut Area | Cut Volume | Fill Area | Fill Volume | Stripping Area | Stripping Volume | Cumulative Volume)
        Dim sections As List(Of BELVETECVolumeSection) = curStringCalculation.GetSections
        ' For example, with five sections, rows are added for sections 0 to 3; with only one
        ' section, no rows are added and chainageList stays empty.
        For i As Integer = 0 To sections.Count - 2
            Dim section As BELVETECVolumeSection = sections(i)
            Dim nextRow As New DataGridViewRow
            nextRow.CreateCells(dgvSectionResults)
            nextRow.Cells(0).Value = section.Chainage.ToString("0.000")
            nextRow.Cells(1).Value = section.TotalCutArea.ToString("0.000")
            nextRow.Cells(2).Value = section.TotalCutVolume.ToString("0.000")
            nextRow.Cells(3).Value = section.TotalFillArea.ToString("0.000")
            nextRow.Cells(4).Value = section.TotalFillVolume.ToString("0.000")
            nextRow.Cells(5).Value = section.StrippingArea.ToString("0.000")
            nextRow.Cells(6).Value = section.StrippingVolume.ToString("0.000")
            nextRow.Cells(7).Value = section.CumulativeVolume.ToString("0.000")
            ' chainageList gains exactly one entry per row added, in the same order, so row index
            ' i maps to chainageList(i).
            chainageList.Add(section.Chainage)

            ' The cumulative cell has its own style colour, which takes precedence over the row's
            ' default background set below.
            If section.CumulativeVolume < 0 Then
                nextRow.Cells(7).Style.BackColor = rowcolor3
            Else
                nextRow.Cells(7).Style.BackColor = rowcolor4
            End If

            If dgvRowNumber Then
                nextRow.DefaultCellStyle.BackColor = rowcolor1
            Else
                nextRow.DefaultCellStyle.BackColor = rowcolor2
            End If

            ' Invalid sections override the alternating background with LightCoral, but the
            ' cumulative cell keeps its pink or green.
            If section.IsValid = False Then
                nextRow.DefaultCellStyle.BackColor = Color.LightCoral
            End If
            dgvSectionResults.Rows.Add(nextRow)
            dgvRowNumber = Not dgvRowNumber
        Next

        ' Reselection runs after all rows exist, so a chainage that is still present is found even
        ' if its row index has changed.
        selectChainageInDGV(curSelection)

    End Sub

    ''' <summary>
    ''' Returns drawable subgrade regions for the section at the given chainage. The list is empty
    ''' when there is no calculation, no current sub string, or when showSubgrade is False.
    ''' </summary>
    Private Function GetSubgradeSection(chainage As Double, verticalExaggeration As Double, showSubgrade As Boolean) As List(Of devDept.Eyeshot.Entities.Entity)
        If Not curStringCalculation Is Nothing Then
            Dim drawEnts As New List(Of devDept.Eyeshot.Entities.Entity)
            ' Get the sub string for the current chainage
            If Not curStringCalculation.curSubString Is Nothing Then
                If showSubgrade Then
                    Dim subSection As BELVETECSubSection = curStringCalculation.curSubString.GetSubSection(chainage)
                    Dim section As BELVETECVolumeSection = curStringCalculation.GetSection(chainage)
                    For Each subRegion As BELVETECSubRegion In subSection.SubRegionList
                        ' Each sub region is drawn against this section's ExtentsPolygon at the
                        ' given exaggeration, and regions that yield Nothing are left out of the
                        ' list.
                        Dim nextEnt As devDept.Eyeshot.Entities.Entity = subRegion.GetRegion2DDrawEntity(verticalExaggeration, section.ExtentsPolygon, 0.0, 0.0)
                        If Not nextEnt Is Nothing Then
                            drawEnts.Add(nextEnt)
                        End If
                    Next
                End If
            End If
            Return drawEnts
        Else
            Return New List(Of devDept.Eyeshot.Entities.Entity)
        End If
    End Function

    ''' <summary>
    ''' Owner-draws tree nodes whose font is Segoe UI Semibold, painting their background and text
    ''' in the system highlight or window colours depending on selection. Every other node is handed
    ''' back to the default renderer.
    ''' </summary>
    Private Sub TreeView1_DrawNode(sender As Object, e As DrawTreeNodeEventArgs)

        ' Check if node font is segoe UI Semibold
        If Not e.Node.NodeFont Is Nothing AndAlso e.Node.NodeFont.Name = "Segoe UI Semibold" Then
            ' A new Font of the node's size is built for each draw, so the semibold text keeps the
            ' node's own point size.
            Dim font As New Font("Segoe UI Semibold", e.Node.NodeFont.Size)
            If (e.State And TreeNodeStates.Selected) = TreeNodeStates.Selected Then
                ' Draw the selected node background
                e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Highlight, e.Bounds)

                ' Draw the selected node text in the highlight text color
                TextRenderer.DrawText(e.Graphics, e.Node.Text, font, e.Bounds,
                                      System.Drawing.SystemColors.HighlightText,
                                      TextFormatFlags.Default)
            Else
                ' Draw the unselected node background
                e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Window, e.Bounds)

                ' Draw the unselected node text in the window text color
                TextRenderer.DrawText(e.Graphics, e.Node.Text, font, e.Bounds,
                                      System.Drawing.SystemColors.WindowText,
                                      TextFormatFlags.Default)
            End If

            ' The focus rectangle is drawn last, on top of the background and text, so the fill
            ' does not hide it.
            If (e.State And TreeNodeStates.Focused) = TreeNodeStates.Focused Then
                ' Draw the focus rectangle if the node has the focus
                ControlPaint.DrawFocusRectangle(e.Graphics, e.Bounds)
            End If
        Else
            e.DrawDefault = True
        End If


    End Sub

    ''' <summary>
    ''' Adds a named item under its category node. The category is chosen by the child position
    ''' under the first root node: Roads 0, Strings 1, Kerbs 2, Knuckles 3, CulDeSacs 4, Gradings 5.
    ''' </summary>
    Private Sub AddItemToTreeView(section As SectionType, itemName As String)
        ' Find the parent node for each section
        Dim masternode As TreeNode = TreeView1.Nodes(0)
        Dim nextNode As TreeNode = Nothing
        Select Case section
            Case SectionType.Roads
                nextNode = masternode.Nodes(0)
            Case SectionType.Strings
                nextNode = masternode.Nodes(1)
            Case SectionType.Kerbs
                nextNode = masternode.Nodes(2)
            Case SectionType.Knuckles
                nextNode = masternode.Nodes(3)
            Case SectionType.CulDeSacs
                nextNode = masternode.Nodes(4)
            Case SectionType.Gradings
                nextNode = masternode.Nodes(5)
        End Select
        ' A category not listed above leaves nextNode as Nothing, and then nothing is added.
        If Not nextNode Is Nothing Then
            Dim addnode = New TreeNode(itemName)
            ' The check box mirrors IsIncludedInTotal for the matching stringCalculator entry,
            ' which is the same flag UpdateModelTotals sums on.
            addnode.Checked = stringCalculator(itemName).IsIncludedInTotal
            ' The tag is the item name with an ID_ prefix, so tags can be told apart from plain
            ' node text.
            addnode.Tag = "ID_" & itemName
            nextNode.Nodes.Add(addnode)
            nextNode.Expand()
        End If
    End Sub


    Private Sub dgvSectionResults_SelectionChanged(sender As Object, e As EventArgs) Handles dgvSectionResults.SelectionChanged
        ' Get the selected item in the datagrid when the selection changes
        If loading = False AndAlso dgvSectionResults.SelectedRows.Count > 0 Then
            RedrawSection(dgvSectionResults.SelectedRows(0).Index)
        End If
    End Sub

    ''' <summary>
    ''' Draws the section whose chainage sits at the given row index in chainageList and puts that
    ''' chainage in the form title. An index outside chainageList throws, and the exception is
    ''' caught, leaving the viewer unchanged.
    ''' </summary>
    Private Sub RedrawSection(index As Integer)
        If loading = False Then
            Try
                curChainage = chainageList(index)
                If Not curStringCalculation Is Nothing Then
                    curStringCalculation.DrawSection(Design1, chkShowPolygons.Checked, chkShowSubgradeLine.Checked, chkShowDesignFillLine.Checked, chkShowDesignCodes.Checked, curChainage, cboVE.Text, GetSubgradeSection(curChainage, cboVE.Text, chkShowSubgrade.Checked)) ' Set the current section for the viewer
                End If
                Me.Text = curStringCalculation.StringName & " - Sectional Volumes: " & curChainage.ToString("0.000")
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Changing the exaggeration redraws the currently selected section so the view picks up the
    ''' new value straight away.
    ''' </summary>
    Private Sub cboVE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboVE.SelectedIndexChanged
        ' We just need to redisplay the current selection if there is a current selection
        If loading = False AndAlso dgvSectionResults.SelectedRows.Count > 0 Then
            RedrawSection(dgvSectionResults.SelectedRows(0).Index)
        End If
    End Sub

    ''' <summary>
    ''' Toggling polygon display redraws the selected section without recalculating any volumes.
    ''' </summary>
    Private Sub chkShowPolygons_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowPolygons.CheckedChanged
        If loading = False AndAlso dgvSectionResults.SelectedRows.Count > 0 Then
            RedrawSection(dgvSectionResults.SelectedRows(0).Index)
        End If
    End Sub

    ''' <summary>
    ''' Toggling subgrade display redraws the selected section, which rebuilds the subgrade entities
    ''' through GetSubgradeSection.
    ''' </summary>
    Private Sub chkShowSubgrade_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowSubgrade.CheckedChanged
        If loading = False AndAlso dgvSectionResults.SelectedRows.Count > 0 Then
            RedrawSection(dgvSectionResults.SelectedRows(0).Index)
        End If
    End Sub

    ''' <summary>
    ''' The row index from the material grid can be used with chainageList because both grids list
    ''' the same sections in the same order.
    ''' </summary>
    Private Sub dgvMaterialSectionResults_SelectionChanged(sender As Object, e As EventArgs) Handles dgvMaterialSectionResults.SelectionChanged
        ' Get the selected item in the datagrid when the selection changes
        If loading = False AndAlso dgvMaterialSectionResults.SelectedRows.Count > 0 Then
            RedrawSection(dgvMaterialSectionResults.SelectedRows(0).Index)
        End If
    End Sub

    ''' <summary>
    ''' Adds a default range row whose values are in the column order set by
    ''' InitialiseSurfaceExtendDataGridView. The three combo values are among those columns' data
    ''' source lists. The chainage bounds of -10000000 to 10000000 cover any chainage in practice.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        With dgvExtensionAndResolveOptions
            .Rows.Add("-10000000", "10000000", "Datum", "Cut", "Both", "100000", True, "0", "-3")
        End With
    End Sub

    ''' <summary>
    ''' Removes the selected range rows, then pushes the remaining ranges into the calculation and
    ''' runs a full recalculation so the volumes match the grid.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        With dgvExtensionAndResolveOptions
            ' Get the selected rows
            If .SelectedRows.Count > 0 Then
                For Each row As DataGridViewRow In .SelectedRows
                    .Rows.Remove(row)
                Next
                UpdateSurfaceResolveRangesfromDGV()
                RecalculateString(True)
            Else
                MessageBox.Show("Please select a row to delete.", "No Row Selected", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies every setting control into the current calculation, then recalculates when
    ''' auto-update is on and the section grid has fewer than maxRowsForAutoUpdate rows. Nothing is
    ''' written while loading is True, so controls filled by UpdateDisplay are not echoed back.
    ''' </summary>
    Private Sub UpdateSettingsUI(fullRecalc As Boolean)
        If Not curStringCalculation Is Nothing And loading = False Then
            'Update the main string calculation object with the new settings
            curStringCalculation.SectionsList = Me.cboSectionsList.Text
            curStringCalculation.BaseSurfaceName = Me.cboBaseSurface.Text
            curStringCalculation.SecondaryBaseSurface = Me.cboBaseSurfaceFillSituations.Text
            curStringCalculation.UseSecondaryBaseSurface = Me.chkUseSecondaryBaseSurface.Checked
            curStringCalculation.StartChainage = Me.txtStartChainage.Text
            curStringCalculation.EndChainage = Me.txtEndChainage.Text
            curStringCalculation.StringCalculationOptions.IsApplyCurvatureCorrection = Me.chkApplyCurvatureCorrection.Checked
            curStringCalculation.StringCalculationOptions.IsTrimNetworkStrings = Me.chkTrimAtIntersections.Checked
            ' The curvature checkbox feeds both
            ' StringCalculationOptions.IsApplyCurvatureCorrection and the calculation's own
            ' ApplyCurvatureCorrection, keeping the two in step.
            curStringCalculation.ApplyCurvatureCorrection = Me.chkApplyCurvatureCorrection.Checked
            curStringCalculation.StringCalculationOptions.IsLevelOffsetStripping = Me.chkLevelOffsetStripping.Checked
            curStringCalculation.ClipSubgradeAtExtents = Me.chkClipSubgradeAtExtents.Checked
            If chkAutoUpdate.Checked Then
                'Check how many datagrid rows there are and only recalculate if fewer than maxRowsForAutoUpdate
                If Me.dgvSectionResults.Rows.Count < maxRowsForAutoUpdate Then
                    Try
                        ' Any exception from the recalculation is caught here, so the settings are
                        ' already stored even when recalculation fails.
                        RecalculateString(fullRecalc)
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the nine range columns in a fixed order. btnAdd and any code that reads rows by
    ''' position rely on that order.
    ''' </summary>
    Private Sub InitialiseSurfaceExtendDataGridView()
        With dgvExtensionAndResolveOptions
            .Columns.Clear()
            .Columns.Add(New DataGridViewTextBoxColumn With {.Name = "StartChainageColumn", .HeaderText = "Start Chainage"})
            .Columns.Add(New DataGridViewTextBoxColumn With {.Name = "EndChainageColumn", .HeaderText = "End Chainage"})
            .Columns.Add(New DataGridViewComboBoxColumn With {.Name = "TypeColumn", .HeaderText = "Type"})
            .Columns.Add(New DataGridViewComboBoxColumn With {.Name = "Condition", .HeaderText = "Condition"})
            .Columns.Add(New DataGridViewComboBoxColumn With {.Name = "Side", .HeaderText = "Side"})
            .Columns.Add(New DataGridViewTextBoxColumn With {.Name = "ResolveSlopeColumn", .HeaderText = "Resolve Slope (%)"})
            .Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "UseCurrentColumn", .HeaderText = "Use Current"})
            .Columns.Add(New DataGridViewTextBoxColumn With {.Name = "ExtensionDistanceColumn", .HeaderText = "Extension Distance"})
            .Columns.Add(New DataGridViewTextBoxColumn With {.Name = "ExtensionSlopeColumn", .HeaderText = "Extension Slope (%)"})
        End With

        ' Populate the condition, side and type columns
        Dim conditionList As New List(Of String) From {"Cut", "Fill"}
        ' Each combo column gets a fixed list of choices, and a cell value outside its column's
        ' list makes the grid raise its DataError event.
        CType(dgvExtensionAndResolveOptions.Columns("Condition"), DataGridViewComboBoxColumn).DataSource = conditionList
        Dim sideList As New List(Of String) From {"Left", "Right", "Both"}
        CType(dgvExtensionAndResolveOptions.Columns("Side"), DataGridViewComboBoxColumn).DataSource = sideList
        Dim typeList As New List(Of String) From {"Datum", "Design"}
        CType(dgvExtensionAndResolveOptions.Columns("TypeColumn"), DataGridViewComboBoxColumn).DataSource = typeList
    End Sub


End Class
