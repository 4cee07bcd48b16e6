' Shows the results of a sight-distance analysis for one chosen sight table in a filterable grid,
' and can export them as CSV, draw them as an AutoCAD table, or save them as a video setup. The
' combo change, refresh button and refreshReport each fetch the table by name, run analyse against
' the shared visualisation viewport, then call UpdateReport to rebuild the grid. Each grid row's
' Tag keeps its index into curTable.sightCheck, so selection and video code can find the sight
' line even when rows are filtered out. The loading flag blocks the selection and combo handlers
' while the grid or combo is being filled. The 3D target marker is removed before each re-analysis
' and on load and close.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports modelViewerSuite.BELVETECVisualisation

Public Class AJEBfrmVisSightDistanceReport
    ''' <summary>
    ''' Table whose sightCheck list the grid rows point into. It is replaced each time a table is
    ''' fetched by name, so row Tags stay valid only until the next fetch and rebuild.
    ''' </summary>
    Public curTable As New AJEBsightTable
    ''' <summary>
    ''' True while init or UpdateReport runs. SelectionChanged and the combo handler do nothing
    ''' while it is set, because clearing and filling the grid or combo raises those events. It
    ''' starts True so events raised before init finishes are ignored.
    ''' </summary>
    Public loading As Boolean = True
    Public PreviousX As Double
    Public PreviousY As Double
    Public PreviousZ As Double

    ''' <summary>
    ''' Fills the table list and selects the given table's name. It does not build the grid, so the
    ''' grid stays empty until a selection change or refresh. Any exception is swallowed, and
    ''' loading is still reset afterwards.
    ''' </summary>
    Public Sub init(ByVal curTable As AJEBsightTable)
        Me.loading = True
        ardLibraries.modPublics.belvetecTrans.evaluateForm(Me, True)
        Try
            Me.curTable = curTable
            AJEBsightTableManager.populateSightTableList(Me.cboSightTableList)
            ' Setting Text selects the matching entry while loading is still True, so
            ' SelectedIndexChanged skips the re-analysis it would otherwise start.
            Me.cboSightTableList.Text = curTable.name
        Catch ex As Exception
        End Try
        Me.loading = False
    End Sub
    ''' <summary>
    ''' Same sequence as btnRefresh_Click, except that a failure to fetch or analyse is swallowed
    ''' here and the previous grid stays in place.
    ''' </summary>
    Public Sub refreshReport()
        Try
            ' Clears the marker of the previously selected row so it does not remain in the
            ' viewport after the table is re-analysed.
            BELVETECVisAVI.TargetCreated = False
            BELVETECVisAVI.RemoveTarget(BELVETECVisualisation.visform.eyeVisualisation)
        Catch ex As Exception

        End Try
        Try
            curTable = AJEBsightTableManager.returnSightTable(Me.cboSightTableList.Text)
            curTable.analyse(BELVETECVisualisation.visform.eyeVisualisation, False)
            UpdateReport()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the columns from the report's visible headings and the rows from
    ''' curTable.sightCheck. An entry is kept when its obstructed state matches a ticked checkbox
    ''' and its chainage lies in the start to end range, ends included. Example: with range 100 to
    ''' 200, chainages 100 and 200 are kept and 250 is dropped.
    ''' </summary>
    Public Sub UpdateReport()
        loading = True
        Dim sReport As New SightDistanceReport
        Try
            sReport.LoadReport()
            ' The title prefix comes from a global result flag. btnVideo_Click tests for the
            ' "Intersection Check" prefix to decide how it names snapshots.
            If AJEBclsSightDistance.IntersectionResult Then
                GroupBox1.Text = "Intersection Check - " + curTable.name
            Else
                GroupBox1.Text = "Sight Distance Report - " + curTable.name
            End If

            DataGridView1.Rows.Clear()
            DataGridView1.Columns.Clear()

            Try
                Dim hLine As SightTableEntry

                For Each hLine In sReport.Headings
                    If hLine.Visible Then
                        ' The column key is the display name without spaces, for example "Design
                        ' Speed" becomes "DesignSpeed". The header text keeps the spaces.
                        Dim tmpString = hLine.DisplayName.Replace(" ", "")
                        Me.DataGridView1.Columns.Add(tmpString, hLine.DisplayName)
                    End If
                Next
            Catch ex As Exception

            End Try

            ' LineIndex follows the position in sightCheck and advances for every entry. RowIndex
            ' counts only the grid rows added. The two differ as soon as one entry is filtered
            ' out.
            Dim LineIndex As Integer = 0
            Dim RowIndex As Integer = 0

            For Each sLine In Me.curTable.sightCheck
                Dim TmpRowIndex As Integer = 0
                Dim Passed As Boolean = False
                ' If both checkboxes are unticked, no entry passes and the grid has only headers.
                If Me.curTable.sightCheck(LineIndex).Obstructed = False And chkShowVisible.Checked Then Passed = True
                If Me.curTable.sightCheck(LineIndex).Obstructed = True And chkShowObstructed.Checked Then Passed = True

                ' CDbl throws on empty or non-numeric range text. The outer Catch then ends the
                ' rebuild, leaving the columns and any rows added so far. While the user is
                ' typing, this happens on each keystroke that leaves the text non-numeric.
                If curTable.sightCheck(LineIndex).Chainage < CDbl(txtStartChainage.Text) Then Passed = False
                If curTable.sightCheck(LineIndex).Chainage > CDbl(txtEndChainage.Text) Then Passed = False
                If Passed Then
                    DataGridView1.Rows.Add("Blank")
                    Dim newRow = DataGridView1.Rows(RowIndex)
                    ' The sightCheck index stored here is read back by SelectionChanged and
                    ' btnVideo_Click.
                    newRow.Tag = LineIndex
                    ' Asks for headings 0 to 12 only, so returnCheckRoadsData's case 13 is never
                    ' used here. TmpRowIndex counts only visible headings, so the nth value goes
                    ' into the nth column created above. If a heading throws, its cell is skipped
                    ' without moving that counter.
                    For i = 0 To 12
                        Try
                            Dim NewText As String
                            If sReport.Headings(i).Visible Then
                                NewText = Me.returnCheckRoadsData(i, LineIndex)
                                ' Numbers are rounded to the heading's decimal places, then commas
                                ' are stripped from every value, text included. With comma
                                ' grouping, 1234.567 at 2 places becomes "1,234.57" and then
                                ' "1234.57", which keeps the CSV export aligned.
                                If IsNumeric(NewText) Then NewText = FormatNumber(NewText, sReport.Headings(i).DecimalPlaces)
                                NewText = NewText.Replace(",", "")
                                newRow.Cells(TmpRowIndex).Value = NewText
                                TmpRowIndex += 1
                            End If
                        Catch ex As Exception

                        End Try

                    Next
                    ' Obstructed lines are light blue and clear lines are white. NotValid
                    ' overrides both with light grey.
                    If sLine.Obstructed Then
                        newRow.DefaultCellStyle.BackColor = Color.LightBlue
                    Else
                        newRow.DefaultCellStyle.BackColor = Color.White
                    End If
                    If sLine.NotValid Then newRow.DefaultCellStyle.BackColor = Color.LightGray
                    RowIndex += 1
                End If
                LineIndex += 1
            Next
        Catch ex As Exception
            ' Resets the flag on failure, so later selection events are not blocked for good.
            loading = False
        End Try
        loading = False
    End Sub
    ''' <summary>
    ''' Turns a heading index into the text of one field of the sight check at Index, using VB's
    ''' implicit conversion to String. If the index is out of range, a member is Nothing, or the
    ''' heading is not 0 to 13, the result is Nothing.
    ''' </summary>
    Private Function returnCheckRoadsData(ByVal Heading As Integer, ByVal Index As Integer) As String
        Dim OutputString As String
        Dim RoadLine As New Segment3D
        Try
            Select Case Heading
                Case 0
                    OutputString = curTable.sightCheck(Index).Chainage

                Case 1
                    OutputString = curTable.sightCheck(Index).RoadName
                Case 2
                    OutputString = curTable.sightCheck(Index).ActualCheckDistance
                Case 3
                    OutputString = curTable.sightCheck(Index).Obstructed
                Case 4
                    ' The clash distance is the straight 3D length from the start point to the
                    ' clash point. For example, (0,0,0) to (3,4,0) gives 5. It is 0 when the line
                    ' is not obstructed or the segment cannot be built, since clashDistance keeps
                    ' its default.
                    Dim clashDistance As Double
                    Try
                        If curTable.sightCheck(Index).Obstructed Then
                            RoadLine = New Segment3D(curTable.sightCheck(Index).StartPoint, curTable.sightCheck(Index).ClashPoint)
                            clashDistance = RoadLine.Length
                        Else
                            clashDistance = 0
                        End If

                    Catch ex As Exception

                    End Try

                    OutputString = clashDistance
                Case 5
                    OutputString = curTable.sightCheck(Index).Style.StyleName
                Case 6
                    OutputString = curTable.sightCheck(Index).Style.DesignSpeed
                Case 7
                    OutputString = curTable.sightCheck(Index).Style.CheckType
                Case 8
                    OutputString = curTable.sightCheck(Index).Style.EyeHeight
                Case 9
                    OutputString = curTable.sightCheck(Index).calculatedEyeOffset
                Case 10
                    OutputString = curTable.sightCheck(Index).Style.TargetHeight
                Case 11
                    OutputString = curTable.sightCheck(Index).calculatedTargetOffset
                Case 12
                    OutputString = curTable.sightCheck(Index).Style.GradeCorrectList.ApplyGradeCorrection
                Case 13
                    OutputString = curTable.sightCheck(Index).Description

            End Select
        Catch ex As Exception

        End Try

        Return OutputString
    End Function

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    ''' <summary>
    ''' Writes the header texts, then one line per grid row, joined with commas and with no trailing
    ''' comma. It then opens the saved file in the program the shell links to .csv files. Failures
    ''' during writing or launching are swallowed with no message.
    ''' </summary>
    Public Sub DataViewtoCSV(ByVal DataViewOutput As DataGridView)
        Dim LineText As String = ""
        Dim myIndex As Integer

        Dim newText As String


        Me.SaveFileDialog1.Filter = "CSV Files (*.csv*)|*.csv"
        If Me.SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                Using FileWriter As New System.IO.StreamWriter(Me.SaveFileDialog1.FileName)

                    ' Columns are walked 1-based here, so ColIndex - 1 is the real column, and the
                    ' last one is written without a comma.
                    For ColIndex As Integer = 1 To DataViewOutput.ColumnCount

                        If ColIndex = DataViewOutput.ColumnCount Then
                            LineText = LineText + DataViewOutput.Columns(ColIndex - 1).HeaderText
                        Else
                            LineText = LineText + DataViewOutput.Columns(ColIndex - 1).HeaderText + ","
                        End If

                    Next
                    FileWriter.WriteLine(LineText)
                    LineText = ""
                    For RowIndex As Integer = 0 To DataViewOutput.RowCount - 1

                        Try
                            For ColIndex As Integer = 0 To DataViewOutput.ColumnCount - 1

                                If ColIndex = DataViewOutput.ColumnCount - 1 Then
                                    newText = RemoveComma(DataViewOutput.Item(ColIndex, RowIndex).Value)
                                    ' Writes the raw cell value. UpdateReport already stripped
                                    ' commas from the cells, so each value stays in one CSV field.
                                    LineText = LineText & DataViewOutput.Item(ColIndex, RowIndex).Value
                                Else
                                    newText = RemoveComma(DataViewOutput.Item(ColIndex, RowIndex).Value) + ","
                                    LineText = LineText & DataViewOutput.Item(ColIndex, RowIndex).Value & ","
                                End If

                            Next
                            FileWriter.WriteLine(LineText)
                            LineText = ""
                        Catch ex As Exception

                        End Try
                    Next
                    FileWriter.Close()
                End Using
                Dim info As New ProcessStartInfo()
                info.FileName = Me.SaveFileDialog1.FileName
                info.UseShellExecute = True
                Process.Start(info)
            Catch ex As Exception

            End Try
        End If

    End Sub
    ''' <summary>
    ''' Drops commas, then Val keeps only the leading number. "1,234.5" gives "1234.5" and "abc"
    ''' gives "0". For a Nothing input the Replace throws, and the function returns Nothing.
    ''' </summary>
    Private Function RemoveComma(ByVal aString As String) As String
        Try
            aString = Val(aString.Replace(",", ""))
            Return aString.ToString
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Opens the settings as an AutoCAD modal dialog. Refresh only repaints the form, so changed
    ''' heading settings show after the next UpdateReport.
    ''' </summary>
    Private Sub btnReportDisplaySettings_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        btnReportDisplaySettings.Click
        Dim newForm As New AJEBfrmVisSightReportSettings

        newForm.Init()
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(newForm)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Each edit of either chainage box, and each checkbox toggle below, rebuilds the whole grid
    ''' from the current curTable without re-analysing it.
    ''' </summary>
    Private Sub txtStartChainage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        txtStartChainage.TextChanged
        UpdateReport()
    End Sub

    Private Sub txtEndChainage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        txtEndChainage.TextChanged
        UpdateReport()
    End Sub

    Private Sub chkShowVisible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        chkShowVisible.CheckedChanged
        UpdateReport()
    End Sub

    Private Sub chkShowObstructed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        chkShowObstructed.CheckedChanged
        UpdateReport()
    End Sub

    Private Sub SplitContainer1_Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
        Handles SplitContainer1.Panel1.Paint
    End Sub

    Private Sub btnExportCSV1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportCSV1.Click
        DataViewtoCSV(Me.DataGridView1)
    End Sub

    ''' <summary>
    ''' Builds the inputs for drawTable, with index 0 of both arrays used as a blank leading column.
    ''' Value row 1 holds the title in column 1, row 2 the headers, and rows 3 and up the grid rows.
    ''' For example, 4 grid rows give value rows 1 to 6, and rows 3 to 6 map to grid rows 0 to 3.
    ''' </summary>
    Public Sub DataViewtoTable(ByVal DataViewOutput As DataGridView)
        Dim curTConsoleColSet(DataViewOutput.ColumnCount) As ardLibraries.zclsTableColumnSettings
        For ColIndex As Integer = 1 To DataViewOutput.ColumnCount

            curTConsoleColSet(ColIndex) = New ardLibraries.zclsTableColumnSettings
            ' Widths are taken by position from the console check's column settings. There is no
            ' Try here, so fewer entries than grid columns throws to the caller. Fonts are all
            ' copied from the first console column.
            curTConsoleColSet(ColIndex).txtDColumnWidth = Me.curTable.consoleCheck.tableColumns(ColIndex - 1).txtDColumnWidth
            curTConsoleColSet(ColIndex).txtDDataRowHeight = 2.5
            curTConsoleColSet(ColIndex).txtSHeading2 = "DERP"
            curTConsoleColSet(ColIndex).txtDHeadingTextSize2 = 2.5
            curTConsoleColSet(ColIndex).cboDataFont = Me.curTable.consoleCheck.tableColumns(0).cboDataFont
            curTConsoleColSet(ColIndex).txtDDataTextSize = 2.5
            curTConsoleColSet(ColIndex).cboHeadingFont2 = curTConsoleColSet(ColIndex).cboDataFont
            curTConsoleColSet(ColIndex).txtDHeadingRowHeight2 = 2.5
        Next
        ' Upper bound RowCount + 2 makes room for the title and header rows. Each row's text array
        ' is sized ColumnCount, giving slots 0 to ColumnCount.
        Dim values(DataViewOutput.RowCount + 2) As ardLibraries.modStructures.stringHolder
        For RowIndex = 1 To DataViewOutput.RowCount + 2
            ReDim values(RowIndex).text(DataViewOutput.ColumnCount)
            If RowIndex = 1 Then
                values(1).text(0) = " "
                values(1).text(1) = Me.GroupBox1.Text
                For ColIndex = 2 To DataViewOutput.ColumnCount
                    values(1).text(ColIndex) = " "
                Next
            Else
                If RowIndex = 2 Then
                    values(RowIndex).text(0) = " "
                    For ColIndex = 1 To DataViewOutput.ColumnCount
                        values(RowIndex).text(ColIndex) = DataViewOutput.Columns(ColIndex - 1).HeaderText
                    Next
                Else
                    values(RowIndex).text(0) = " "
                    For ColIndex = 1 To DataViewOutput.ColumnCount
                        values(RowIndex).text(ColIndex) = DataViewOutput.Item(ColIndex - 1, RowIndex - 3).Value
                    Next
                End If
            End If
        Next
        ' strings starts with one empty slot at index 0. The table style string is appended at
        ' index 1.
        Dim strings(0) As String
        Dim tableStyle As New ardLibraries.zclsTableStyle
        tableStyle.cboTableStyle = Me.curTable.consoleCheck.tableStyle.cboTableStyle
        Dim uu As Integer = UBound(strings) + 1
        ReDim Preserve strings(uu)
        strings(uu) = tableStyle.makeString()


        Dim fileName As String
        ' Table collection settings are read from MyAutocadTables.txt in the data folder before
        ' drawing.
        fileName = ardLibraries.modStandardRoutines.pbFixed(ardLibraries.modPublics.zdat.filePaths.dataFolder) + "MyAutocadTables.txt"
        Dim settings As New ardLibraries.zclsAutocadTableCollectionCLASS
        settings.fileName = fileName
        settings.readFromDisk()

        Dim myTable As New ardLibraries.clsAutoCADTableSetoutTable


        myTable.roadname = Me.curTable.name.ToLower + " " + Me.GroupBox1.Text
        myTable.sheetName = Me.curTable.name + " " + Me.GroupBox1.Text

        Dim aNewReport As New SightDistanceReport
        aNewReport.LoadReport()
        ' The report's table title is appended to the placement prompt passed to drawTable.
        Dim userText As String = aNewReport.TableTitle

        Dim bRow As String = 0
        Dim String2 As String
        Dim x As Double
        Dim y As Double
        String2 = "Locate volume table position for "
        x = 2
        String2 = ardLibraries.moduleGetTxt.GETTEXT(8199, String2)
        ardLibraries.modStandardRoutines.drawTable(strings, values, curTConsoleColSet, settings, myTable, String2 + userText, bRow, x, y, False, False, Me, Nothing)

    End Sub

    Private Sub btnOutputTable1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOutputTable1.Click
        DataViewtoTable(Me.DataGridView1)
    End Sub

    Private Sub DataGridView1_CellContentClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles DataGridView1.CellContentClick
    End Sub

    ''' <summary>
    ''' Shows the selected row's sight line in the viewport. The target marker is drawn at the
    ''' segment's end point P1 at the style's target height, and the camera is moved from P0 toward
    ''' P1. It is skipped while loading or when no table name is selected.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        DataGridView1.SelectionChanged
        Try
            If DataGridView1.SelectedRows.Count > 0 And Not loading And Me.cboSightTableList.Text <> "" Then
                ' Re-fetches and re-analyses only when no table is held. That rebuild clears the
                ' grid, so the rest of this method may then find no selected row, and the outer
                ' Catch ends it.
                If IsNothing(curTable) Then
                    curTable = AJEBsightTableManager.returnSightTable(Me.cboSightTableList.Text)
                    curTable.analyse(BELVETECVisualisation.visform.eyeVisualisation, False)
                    UpdateReport()
                End If

                ' Rows with no Tag, such as the grid's new-row line, have no sight check and are
                ' ignored.
                If Me.DataGridView1.SelectedRows.Item(0).Tag Is Nothing Then Exit Sub
                Dim lineIndex As Integer = CInt(Me.DataGridView1.SelectedRows.Item(0).Tag)
                Dim myPoint As Point3D = curTable.sightCheck(lineIndex).mySegment.P0
                Dim myTarget As Point3D = curTable.sightCheck(lineIndex).mySegment.P1
                ' A failure while drawing the target is swallowed, so the camera still moves.
                Try
                    BELVETECVisAVI.DrawTarget(BELVETECVisualisation.visform.eyeVisualisation, curTable.sightCheck(lineIndex).Style.TargetHeight)
                    BELVETECVisAVI.updateTarget(BELVETECVisualisation.visform.eyeVisualisation, curTable.sightCheck(lineIndex).mySegment.P1.X, curTable.sightCheck(lineIndex).mySegment.P1.Y, curTable.sightCheck(lineIndex).mySegment.P1.Z, curTable.sightCheck(lineIndex).Style.TargetHeight)
                Catch ex As Exception

                End Try

                BELVETECVisAVI.setCameraLocation(BELVETECVisualisation.visform.eyeVisualisation, myPoint, myTarget, False, False, False, 0)
            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Function SizeImage(ByVal img As Bitmap, ByVal width As Integer, ByVal height As Integer) As Bitmap
        ' Create a new blank bitmap at the convenient size
        Dim a = New Bitmap(width, height)
        ' Setup the canvas
        Dim g = Graphics.FromImage(a)
        ' Draw the image with the maginification ratio as it scales larger
        g.InterpolationMode = InterpolationMode.HighQualityBicubic
        ' The image is stretched to exactly width by height, so the aspect ratio is kept only when
        ' the source already has it.
        g.DrawImage(img, 0, 0, width, height)

        Return a
    End Function

    ''' <summary>
    ''' Scales buttons, the splitter and the grid columns for screen DPI. It then loads the record
    ''' icon from the common folder, shrinks it to 20x20 for btnVideo, and clears any target left in
    ''' the viewport.
    ''' </summary>
    Private Sub AJEBfrmVisSightDistanceReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ardLibraries.AJEBDPIScaling.RescaleButtonImages(Me)
        SplitContainer1.SplitterDistance = ardLibraries.AJEBDPIScaling.ScaleValue(SplitContainer1.SplitterDistance)
        ardLibraries.AJEBDPIScaling.rescaleDataGridViewColumsInForm(Me)
        Dim commonFolder As String = ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation/Ribbon/"

        ' There is no Try around this, so a missing icon file throws from the Load handler.
        Dim b As New Bitmap(commonFolder & "Record32x32.png")
        Dim p As Bitmap = SizeImage(b, 20, 20)
        btnVideo.Image = p
        BELVETECVisAVI.TargetCreated = False
        BELVETECVisAVI.RemoveTarget(BELVETECVisualisation.visform.eyeVisualisation)
    End Sub

    ''' <summary>
    ''' Runs only on user changes, because init sets the text while loading is True. Unlike
    ''' refreshReport, a fetch or analysis failure is not caught here.
    ''' </summary>
    Private Sub cboSightTableList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSightTableList.SelectedIndexChanged
        If Me.loading = False Then
            Try
                BELVETECVisAVI.TargetCreated = False
                BELVETECVisAVI.RemoveTarget(BELVETECVisualisation.visform.eyeVisualisation)
            Catch ex As Exception

            End Try
            curTable = AJEBsightTableManager.returnSightTable(Me.cboSightTableList.Text)
            curTable.analyse(BELVETECVisualisation.visform.eyeVisualisation, False)
            UpdateReport()
        End If
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        Try
            BELVETECVisAVI.TargetCreated = False
            BELVETECVisAVI.RemoveTarget(BELVETECVisualisation.visform.eyeVisualisation)
        Catch ex As Exception

        End Try
        curTable = AJEBsightTableManager.returnSightTable(Me.cboSightTableList.Text)
        curTable.analyse(BELVETECVisualisation.visform.eyeVisualisation, False)
        UpdateReport()
    End Sub

    ''' <summary>
    ''' Builds one camera snapshot per tagged grid row whose sight check is valid, in grid order, so
    ''' only rows passing the current filters are included. Each snapshot looks from P0 toward P1
    ''' with no pause. The list is saved under a name built from the table name.
    ''' </summary>
    Private Sub btnVideo_Click(sender As Object, e As EventArgs) Handles btnVideo.Click

        Dim newsnap As BELVETECVidSnapshot
        Dim newSnapshots As New List(Of BELVETECVidSnapshot)
        Try
            For Each row As DataGridViewRow In DataGridView1.Rows
                Try
                    If row.Tag Is Nothing Then Continue For
                    Dim lineIndex As Integer = CInt(row.Tag)
                    If Not curTable.sightCheck(lineIndex).NotValid Then
                        newsnap = New BELVETECVidSnapshot
                        If Me.GroupBox1.Text.StartsWith("Intersection Check") Then
                            ' Cells(1) and Cells(0) are the second and first visible columns.
                            ' Which fields those are depends on the heading visibility settings;
                            ' with all headings visible they are road name and chainage.
                            newsnap.Name = "Intersection Check: " & row.Cells(1).Value
                        Else
                            newsnap.Name = "Chainage: " & row.Cells(0).Value
                        End If

                        newsnap.Pause = 0
                        newsnap.LocationX = curTable.sightCheck(lineIndex).mySegment.P0.X
                        newsnap.LocationY = curTable.sightCheck(lineIndex).mySegment.P0.Y
                        newsnap.LocationZ = curTable.sightCheck(lineIndex).mySegment.P0.Z

                        newsnap.TargetX = curTable.sightCheck(lineIndex).mySegment.P1.X
                        newsnap.TargetY = curTable.sightCheck(lineIndex).mySegment.P1.Y
                        newsnap.TargetZ = curTable.sightCheck(lineIndex).mySegment.P1.Z

                        newsnap.isSightDistance = True
                        newsnap.TargetHeight = curTable.sightCheck(lineIndex).Style.TargetHeight
                        newSnapshots.Add(newsnap)
                    End If
                Catch ex As Exception

                End Try

            Next

            Try
                ' Removes any earlier setup with the same name before saving. A failure here is
                ' ignored.
                BELVETECVisAVI.DeleteVideo("Sight Distance Check - " & Me.cboSightTableList.Text)
            Catch ex As Exception

            End Try

            BELVETECVisAVI.SaveVideo("Sight Distance Check - " & Me.cboSightTableList.Text, 1, newSnapshots)

            ' Style 64 is the information icon. The returned value is not used.
            Dim retval As String = MsgBox("Video setup created. Your video setup is now available to view via the Model Viewer 'Record Video' command.", 64, "Video Output")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AJEBfrmVisSightDistanceReport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Takes the target marker out of the shared viewport so it does not remain after the
        ' report closes.
        BELVETECVisAVI.RemoveTarget(BELVETECVisualisation.visform.eyeVisualisation)
    End Sub
End Class
