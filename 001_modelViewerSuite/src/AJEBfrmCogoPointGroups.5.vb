' Exports, edits and inspects the form's current point group (`curPointGroup`) and its grid rows
' (`dgvPointList`). Button1 builds a KML file by hand: points become circle-icon placemarks and
' survey strings become coloured line placemarks, with each coordinate reprojected to WGS 1984
' through `getLatLng`. Other handlers delete or merge duplicate points within a user-entered
' tolerance, draw a convex hull polyline, export a shapefile, and open Google map pages for a
' selected point. After deleting or merging points, the handlers follow the same order: refresh
' the two count labels, update the grid and survey strings when StringTheory is not loaded, then
' rewrite cogoPoints.dat.
Imports System.Drawing
Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports CADimport
Imports LANTERIXCommon
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports DotSpatial.Projections
Imports NetTopologySuite.IO.KML
Imports NetTopologySuite.IO.ShapeFile
Imports NetTopologySuite.Geometries
Imports System.Text

Partial Public Class AJEBfrmCogoPointGroups
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes a KML file from the current point group, using the projection category and system
    ''' picked in the settings dialog, then offers a save location and opens the saved file.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' Grid shift files are loaded only when a GridShift folder exists under the common
            ' folder; otherwise reprojection runs without external grids.
            Dim fgXMLFilePath = ardLibraries.modPublics.zdat.filePaths.commonFolder + "GridShift" 'OR Other Folder
            If IO.Directory.Exists(fgXMLFilePath) Then
                GridShift.InitializeExternalGrids(fgXMLFilePath, False)
                ' With this flag off, a missing grid shift file does not raise an exception during
                ' reprojection.
                GridShift.ThrowGridShiftMissingExceptions = False
            End If
            ' Open the Win form (modal) to get user selection
            Dim myForm As New AJEBfrmCogoTransformationSettings(True)
            ' The dialog is used here only to choose the projection and the KML heading, so its
            ' transform group is kept disabled.
            myForm.GroupBox2.Enabled = False 'enable this when ready to transform.
            Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(myForm)

            ' One `KMLWriter` is reused for every placemark; it only writes the geometry element,
            ' and the surrounding placemark, style and document tags are appended as plain text.
            Dim writer As New KMLWriter()
            Dim kmlBuilder As New StringBuilder()
            ' The heading text from the dialog comes before `<Document>`; the matching `</kml>` is
            ' appended at the end, so the heading must open the kml element.
            kmlBuilder.Append(myForm.kmlHeading.Text & vbCrLf)
            kmlBuilder.Append("<Document>" + vbCrLf)

            ' Each COGO point becomes one placemark, named by its point number and described by
            ' its code.
            For Each pt In curPointGroup.pointList

                Dim Lat As Double
                Dim Lng As Double

                getLatLng(myForm.cboCategory.Text, myForm.cboSystem.Text, Lat, Lng, pt.pointDetails.X, pt.pointDetails.Y)

                kmlBuilder.Append("<Placemark>")
                kmlBuilder.Append("<name>" & pt.pointNumber & "</name>" & vbCrLf)
                kmlBuilder.Append("<description>" & pt.pointDetails.code & "</description>" & vbCrLf)
                kmlBuilder.Append("<Style>" + vbCrLf) ' Begin Style
                kmlBuilder.Append("<IconStyle>" + vbCrLf) ' Begin IconStyle
                kmlBuilder.Append("<Icon>" + vbCrLf)
                ' Every point placemark uses the same fixed circle icon.
                kmlBuilder.Append("<href>http://maps.google.com/mapfiles/kml/shapes/placemark_circle.png</href>" + vbCrLf)
                kmlBuilder.Append("</Icon>" + vbCrLf)
                kmlBuilder.Append("</IconStyle>" + vbCrLf) ' End IconStyle
                kmlBuilder.Append("</Style>" + vbCrLf) ' End Style

                ' NTS coordinates are (x, y), so longitude goes first; this matches the
                ' longitude,latitude order that KML coordinates use.
                Dim pointGeometry As New NetTopologySuite.Geometries.Point(New Coordinate(Lng, Lat))
                kmlBuilder.Append(writer.Write(pointGeometry))

                kmlBuilder.Append("</Placemark>" + vbCrLf)
            Next

            ' Each survey string becomes one line placemark, named by its code and styled with its
            ' 2D layer colour.
            For Each survStr In curPointGroup.surveyStringsList
                ' A LineString needs at least two vertices, so strings with zero or one draw point
                ' are skipped.
                If survStr.DrawPoints.Count > 1 Then
                    Dim kmlCoordinates As New List(Of Coordinate)
                    For Each pt In survStr.DrawPoints
                        Dim Lat As Double
                        Dim Lng As Double
                        getLatLng(myForm.cboCategory.Text, myForm.cboSystem.Text, Lat, Lng, pt.X, pt.Y)
                        kmlCoordinates.Add(New Coordinate(Lng, Lat))
                    Next
                    Dim lineGeometry As New LineString(kmlCoordinates.ToArray())
                    Dim clr As Color = AJEBCADUtilities.returnLayerColour(survStr.SurveyStringStyle.Layer2D)

                    ' Extract RGB components
                    Dim r As Integer = clr.R
                    Dim g As Integer = clr.G
                    Dim b As Integer = clr.B
                    ' KML colours are written as aabbggrr, so blue comes first and red last; for
                    ' example, pure red (255,0,0) gives "0000FF".
                    Dim argb As String = String.Format("{0:X2}{1:X2}{2:X2}", b, g, r)

                    ' Opacity is fixed at 100 percent here: 100/100*255 = 255, which formats as
                    ' lowercase "ff". With red, the final colour is "ff0000FF".
                    Dim alphaValue As Double = Convert.ToDouble(Convert.ToDecimal(100) / 100 * 255)
                    alphaValue = Math.Floor(alphaValue)
                    Dim alphaInt As Integer = Convert.ToInt32(alphaValue)
                    Dim alpha As String = alphaInt.ToString("x")
                    argb = alpha & argb
                    Dim kmlColour As String = argb

                    kmlBuilder.Append("<Placemark>")
                    kmlBuilder.Append("<name>" & survStr.Code & "</name>" & vbCrLf)
                    kmlBuilder.Append("<description>" & survStr.SurveyStringStyle.Layer2D & "</description>" & vbCrLf)

                    kmlBuilder.Append("<Style>" + vbCrLf) ' Begin Style
                    kmlBuilder.Append("<LineStyle>" + vbCrLf)
                    kmlBuilder.Append("<color>" & kmlColour & "</color>" & vbCrLf)
                    kmlBuilder.Append("<width>2</width>" + vbCrLf)
                    kmlBuilder.Append("</LineStyle>" + vbCrLf)
                    kmlBuilder.Append("</Style>" + vbCrLf) ' End Style

                    kmlBuilder.Append(writer.Write(lineGeometry))
                    kmlBuilder.Append("</Placemark>" + vbCrLf)
                End If

            Next

            ' Closes the document and the kml element opened by the heading text.
            kmlBuilder.Append("</Document>")
            kmlBuilder.Append("</kml>")

            'Save the KML document
            SaveFileDialog1.Filter = "KML|*.kml"
            SaveFileDialog1.Title = "Export KML"

            ' The file is written only if the user confirms the save dialog; cancelling drops the
            ' built text.
            Dim DR As DialogResult = SaveFileDialog1.ShowDialog

            If DR = Windows.Forms.DialogResult.OK Then
                My.Computer.FileSystem.WriteAllText(SaveFileDialog1.FileName, kmlBuilder.ToString(), False)

                MessageBox.Show("KML file has been exported successfully!")
                ' Shell execute opens the saved file in whichever program Windows associates with
                ' .kml.
                If IO.File.Exists(SaveFileDialog1.FileName) Then
                    ' Create a new process start info
                    Dim startInfo As New ProcessStartInfo()

                    ' Set the file name (the file to be opened)
                    startInfo.FileName = SaveFileDialog1.FileName

                    ' Set whether to use the shell to execute the file (usually true)
                    startInfo.UseShellExecute = True

                    ' Start the process
                    Process.Start(startInfo)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Turns a percentage string into a KML alpha byte. Text that cannot be parsed leaves the alpha
    ''' at 0. Values above 100 are capped at 100. For example, "50" gives floor(50/100*255) = 127,
    ''' which becomes "7F".
    ''' </summary>
    Public Function ToKMLColor(color As Color, percentageOpacity As String) As String
        ' Calculate the alpha value for KML format
        Dim alphaValue As Decimal = 0
        Decimal.TryParse(percentageOpacity, alphaValue)
        alphaValue = Math.Min(alphaValue, 100)
        alphaValue = Math.Floor(alphaValue / 100 * 255)

        ' Format the KML color string in ABGR format
        Return cToKMLColor(color, Convert.ToInt32(alphaValue))
    End Function

    ''' <summary>
    ''' Builds a colour string as two uppercase alpha hex digits followed by the six hex digits
    ''' `ToHex` returns, without its leading '#'.
    ''' </summary>
    Public Function cToKMLColor(color As Color, opacity As Integer) As String
        Dim alpha As String = opacity.ToString("X2") ' Format the alpha value as a two-digit hexadecimal number
        Dim bgrColor As String = ToHex(color).Substring(1) ' Get the hex color without the '#' character
        Return alpha & bgrColor
    End Function

    ''' <summary>
    ''' Rebuilding the colour with alpha 0 gives a colour that is not a known named colour, so
    ''' `ColorTranslator.ToHtml` returns a "#" plus six hex digits rather than a colour name.
    ''' </summary>
    Public Function ToHex(color As Color) As String
        ' Use ColorTranslator to convert the Color to a hex color string
        Return ColorTranslator.ToHtml(Color.FromArgb(0, color))
    End Function

    ''' <summary>
    ''' Reprojects one X,Y pair in place. `projDest` (the category/system named by the caller) is
    ''' passed as the "from" projection and WGS 1984 as the "to" projection. After the call, the
    ''' first array slot holds longitude and the second holds latitude, with no Z value.
    ''' </summary>
    Private Sub getLatLng(projCat As String, projSystem As String, ByRef Lat As Double, ByRef Lng As Double, X As Double, Y As Double)
        Dim projec As New DotSpatial.Projections.ProjectedSystems
        Dim projSource As ProjectionInfo = DotSpatial.Projections.KnownCoordinateSystems.Geographic.World.WGS1984
        ' The projection is looked up by name each call, so an unknown category or system name
        ' fails here.
        Dim projDest As ProjectionInfo = projec.GetCategory(projCat).GetProjection(projSystem)

        Dim xArray As Double() = New Double() {X, Y}
        Dim zArray As Double() = New Double() {0}
        ' The arguments 0 and 1 reproject a single point starting at index 0 of the arrays.
        Reproject.ReprojectPoints(xArray, zArray, projDest, projSource, 0, 1)
        Lat = xArray(1)
        Lng = xArray(0)
    End Sub

    Private Sub DeleteSelectedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSelectedToolStripMenuItem.Click
        deleteSelectedPoints()
    End Sub

    Private Sub DuplicatesKeepLowestElevationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DuplicatesKeepLowestElevationToolStripMenuItem.Click
        deleteDuplicates(True)
    End Sub

    Private Sub DuplicatesKeepHighestElevationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DuplicatesKeepHighestElevationToolStripMenuItem.Click
        deleteDuplicates(False)
    End Sub

    ''' <summary>
    ''' Deletes duplicate points among the selected grid rows only. `keepLowestElevation` decides
    ''' which duplicate survives; the menu handlers above pass True or False.
    ''' </summary>
    Private Sub deleteDuplicates(ByVal keepLowestElevation As Boolean)
        If curPointGroup Is Nothing Then Exit Sub
        ' Civil 3D-managed groups are left untouched, with no message shown.
        If curPointGroup.isCivil3D Then
            Exit Sub
        End If

        Dim msg As String
        msg = MessageBox.Show("Are you sure you want to delete duplicate COGO Points (selected) in this Point Group?", "Delete Selected COGO Points (Duplicates)", MessageBoxButtons.YesNo)
        If msg = vbYes Then
            Dim pL As New List(Of BELVETECCogoPoint)
            ' If no row is selected, the list stays empty and is still passed on to the duplicate
            ' check below.
            If dgvPointList.SelectedRows.Count > 0 Then
                For ptR As Integer = 0 To dgvPointList.Rows.Count - 1
                    Dim row As DataGridViewRow = dgvPointList.Rows(ptR)
                    If row.Selected Then
                        Dim pt As BELVETECCogoPoint = curPointGroup.returnCOGOPoint(row)
                        pL.Add(pt)
                    End If
                Next
            End If

            ' The default tolerance is 0.001. Text that does not parse as a number cancels the
            ' whole command after the points were collected.
            Dim tolStr As String = InputBox("Enter tolerance (for duplicates): ", "Tolerance", CStr(0.001))
            Dim tol As Double
            If Not Double.TryParse(tolStr, tol) Then Exit Sub
            BELVETECPointGroupUtilities.deleteDuplicateCogoPoints(pL, tol, keepLowestElevation)
            ' The first label counts all points in the manager; the second counts the rows in this
            ' group's grid and adds its survey string count.
            lblTotalPoints.Text = "Total points: " & BELVETECCogoPointManager.pointList.Count
            If dgvPointList.Rows.Count > 0 Then
                lblTotalPointsPG.Text = dgvPointList.Rows.Count & " points in " & txtName.Text
            Else
                lblTotalPointsPG.Text = ""
            End If
            If curPointGroup.surveyStringsList.Count > 0 Then
                lblTotalPointsPG.Text &= " (Contains " & curPointGroup.surveyStringsList.Count & " Survey Strings)"
            End If

            ' The grid and survey strings are refreshed here only when StringTheory is not loaded.
            If BELVETECStringTheoryLoader.IsStringTheoryLoaded() = False Then
                curPointGroup.update(dgvPointList, True)
                BELVETECCogoPointManager.updateSurveyStrings(Nothing, True)
            End If

            Dim sPointData As String = ardLibraries.modPublics.zdat.filePaths.datafolder + "cogoPoints.dat"
            Dim surv As List(Of BELVETECCogoPoint) = Nothing
            ' Passing Nothing for the survey list writes points only, to cogoPoints.dat in the
            ' data folder.
            BELVETECCogoPointManager.writePoints(sPointData, surv, False)

        End If
    End Sub

    ''' <summary>
    ''' Draws the 2D convex hull of the group's points as a polyline on layer "0"; elevations are
    ''' ignored.
    ''' </summary>
    Private Sub OutputConvexHullToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OutputConvexHullToolStripMenuItem.Click
        If curPointGroup Is Nothing Then Exit Sub
        ' List of Point2D values
        Dim points As New List(Of Point2D)()
        For Each pt In curPointGroup.pointList
            points.Add(New Point2D(pt.pointDetails.X, pt.pointDetails.Y))
        Next

        ' Compute the convex hull
        Dim convexHull As LinearPath = Utility.ConvexHull2D(points)

        ' Output the convex hull points
        If convexHull IsNot Nothing Then
            Dim convexHullCoords As New List(Of ardLibraries.BELVETECGeom.point)
            For Each p As Point3D In convexHull.Vertices
                convexHullCoords.Add(New ardLibraries.BELVETECGeom.point(p.X, p.Y))
            Next
            Dim CREntities As New AJEBCADEntityCreator
            Dim pLns As New List(Of iAJEBCADEntity)
            Dim pLn As New AJEBCADEntity_Polyline(convexHullCoords, "0", "")
            pLns.Add(pLn)
            ' Entities are created first and then committed in a separate call; `closeAndCommit`
            ' must follow `create` for the polyline to be kept.
            CREntities.create(pLns)

            CREntities.closeAndCommit()

        End If
    End Sub

    Private Sub DMoveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DMoveToolStripMenuItem.Click
        movePoints()
    End Sub

    Private Sub ScaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScaleToolStripMenuItem.Click
        scalePoints()
    End Sub

    Private Sub RToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RToolStripMenuItem.Click
        rotatePoints()
    End Sub

    Private Sub OffsetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OffsetToolStripMenuItem.Click
        offsetPoints()
    End Sub

    ''' <summary>
    ''' Saves the current group as a shapefile through the point group's own export; cancelling only
    ''' shows a notice.
    ''' </summary>
    Private Sub btnExportSHP_Click(sender As Object, e As EventArgs) Handles btnExportSHP.Click
        Dim saveFileDialog As New SaveFileDialog()
        saveFileDialog.Filter = "Shapefile (*.shp)|*.shp" ' Filter for Shapefile format
        saveFileDialog.DefaultExt = "shp"
        saveFileDialog.AddExtension = True
        saveFileDialog.Title = "Save Shapefile"
        saveFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) ' Set initial directory (optional)

        If saveFileDialog.ShowDialog() = DialogResult.OK Then
            Dim outFilePath As String = saveFileDialog.FileName
            curPointGroup.exportSHPFile(outFilePath)
        Else
            MessageBox.Show("Shapefile export cancelled.", "Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub TabPage4_Click(sender As Object, e As EventArgs) Handles TabPage4.Click

    End Sub

    ''' <summary>
    ''' Merges points that lie within a tolerance of each other in XY. The surviving point takes the
    ''' other point's code into its second code, and the other point is deleted.
    ''' </summary>
    Private Sub CombineDuplicateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CombineDuplicateToolStripMenuItem.Click
        If curPointGroup Is Nothing Then Exit Sub

        ' Prevent on Civil3D-managed groups (points aren’t directly deletable/renamable)
        If curPointGroup.isCivil3D Then
            MessageBox.Show("This command is not available for Civil 3D-managed point groups.", "Combine Duplicates",
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Confirm action
        Dim msg = MessageBox.Show(
        "Combine COGO points that share the same XY (within a tolerance) by keeping one and dual-coding it with the other’s code?" & vbCrLf & vbCrLf &
        "The first point found is kept. The other point is deleted and its code becomes Code2.",
        "Combine Duplicate Points", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If msg <> vbYes Then Exit Sub

        '--- tolerance like existing dialogs
        Dim tolStr As String = InputBox("Enter XY tolerance:", "Tolerance", "0.001")
        Dim tol As Double = 0.001
        ' Zero, negative or unparseable tolerances are rejected, so later division by the
        ' tolerance is always by a positive number.
        If Not Double.TryParse(tolStr, tol) OrElse tol <= 0 Then
            MessageBox.Show("Invalid tolerance.", "Combine Duplicates", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        '--- optional: respect selected rows if any are selected (otherwise consider all)
        Dim candidates As New List(Of BELVETECCogoPoint)
        ' If any rows are selected, only those points are candidates; otherwise every point in the
        ' group is.
        If dgvPointList.SelectedRows.Count > 0 Then
            For Each row As DataGridViewRow In dgvPointList.Rows
                If row.Selected Then
                    Dim cp = curPointGroup.returnCOGOPoint(row)
                    If cp IsNot Nothing Then candidates.Add(cp)
                End If
            Next
        Else
            candidates.AddRange(curPointGroup.pointList)
        End If

        If candidates.Count = 0 Then Exit Sub

        '--- build buckets by rounding using tolerance (grid-based, O(n))
        ' Bucket key = (X/tol rounded, Y/tol rounded) as strings
        Dim buckets As New Dictionary(Of String, List(Of BELVETECCogoPoint))(StringComparer.Ordinal)
        ' Scaling by 1/tol turns each coordinate into a grid cell index. For example, with tol
        ' 0.001, X = 1234.5678 gives 1234567.8, which rounds to 1234568.
        Dim k As Double = If(tol = 0, 1.0, 1.0 / tol) ' scale just to rely on Math.Round

        For Each pt In candidates
            ' VB's `Math.Round` uses banker's rounding by default, so exact .5 values round to the
            ' even index.
            Dim rx As Long = CLng(Math.Round(pt.pointDetails.X * k))
            Dim ry As Long = CLng(Math.Round(pt.pointDetails.Y * k))
            ' Only points whose rounded X and Y both match share a key, and only points sharing a
            ' key are compared below.
            Dim key As String = rx.ToString() & "|" & ry.ToString()
            If Not buckets.ContainsKey(key) Then buckets(key) = New List(Of BELVETECCogoPoint)
            buckets(key).Add(pt)
        Next

        '--- for each bucket with 2+ points, combine: keep first, dual-code the rest, queue deletions
        Dim toDelete As New List(Of BELVETECCogoPoint)
        Dim combinedPairs As Integer = 0

        For Each kvp In buckets
            Dim bucket = kvp.Value
            If bucket.Count < 2 Then Continue For

            ' Deterministic order - keep the first by number
            bucket.Sort(Function(a, b) a.pointNumber.CompareTo(b.pointNumber))

            ' GUIDs already kept or deleted go into this set, so a deleted point never becomes a
            ' keeper and is never merged twice.
            Dim processed As New HashSet(Of String)(StringComparer.Ordinal)

            For i As Integer = 0 To bucket.Count - 1
                Dim keep As BELVETECCogoPoint = bucket(i)
                If processed.Contains(keep.GUID) Then Continue For
                processed.Add(keep.GUID)

                For j As Integer = i + 1 To bucket.Count - 1
                    Dim dup As BELVETECCogoPoint = bucket(j)
                    If processed.Contains(dup.GUID) Then Continue For

                    ' Check XY distance within tolerance
                    Dim dx As Double = keep.pointDetails.X - dup.pointDetails.X
                    Dim dy As Double = keep.pointDetails.Y - dup.pointDetails.Y
                    ' A shared bucket does not guarantee closeness, because two points in one cell
                    ' can be up to tol*√2 apart. The exact Euclidean distance must therefore also
                    ' be within the tolerance.
                    Dim dist As Double = Math.Sqrt(dx * dx + dy * dy)
                    If dist <= tol Then
                        Dim kCode As String = If(keep.pointDetails Is Nothing, "", keep.pointDetails.code)
                        Dim dCode As String = If(dup.pointDetails Is Nothing, "", dup.pointDetails.code)
                        kCode = If(kCode, "").Trim()
                        dCode = If(dCode, "").Trim()

                        Dim existing As String = If(keep.secondCode, "").Trim()

                        ' An empty second code simply takes the duplicate's code. For example,
                        ' keeper "EP" with duplicate "TC" gets second code "TC".
                        If String.IsNullOrWhiteSpace(existing) Then
                            keep.secondCode = dCode
                        Else
                            ' A code that is blank, equal to the existing second code, or already
                            ' one of its space/tab-separated words (ignoring case) is not
                            ' appended. So "FENCE" plus "TREE" becomes "FENCE TREE", and a later
                            ' "tree" adds nothing.
                            If Not String.IsNullOrWhiteSpace(dCode) AndAlso
                            Not String.Equals(existing, dCode, StringComparison.OrdinalIgnoreCase) Then

                                Dim parts As New HashSet(Of String)(
                                    existing.Split(New String() {" ", vbTab},
                                                   StringSplitOptions.RemoveEmptyEntries),
                                    StringComparer.OrdinalIgnoreCase)
                                If Not parts.Contains(dCode) Then
                                    keep.secondCode = (existing & " " & dCode).Trim()
                                End If
                            End If
                        End If

                        ' Rebuild codeString = keep.code + " " + keep.secondCode
                        Dim kPrimary As String = If(keep.pointDetails Is Nothing, "", keep.pointDetails.code)
                        Dim kSecond As String = keep.secondCode
                        ' The combined code is the primary code, a space, then the second code,
                        ' trimmed. In the example above it becomes "EP TC".
                        keep.codeString = (If(kPrimary, "").Trim() & If(String.IsNullOrWhiteSpace(kSecond), "", " " & kSecond)).Trim

                        ' also push to pointDetails.code so other modules see the combined code
                        keep.pointDetails.code = keep.codeString

                        ' Optionally re-apply properties if a codeFormat exists
                        If keep.codeFormat IsNot Nothing Then
                            Try
                                ' Properties derived from the code are recalculated from the new
                                ' combined code; a failure here leaves the point merged anyway.
                                keep.codeFormat.setPropertyValuesFromCode(keep.pointDetails.code, keep)
                            Catch
                                ' swallow to avoid UI disruption
                            End Try
                        End If

                        toDelete.Add(dup)
                        processed.Add(dup.GUID)
                        ' Each deleted duplicate counts as one combined pair, so a bucket of three
                        ' coincident points adds two.
                        combinedPairs += 1
                    End If
                Next
            Next
        Next

        ' Nothing is deleted or saved when no pair matched.
        If combinedPairs = 0 Then
            MessageBox.Show("No duplicate points found within the specified tolerance.",
                        "Combine Duplicates", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        '--- delete the duplicates (mirror existing patterns)
        Try
            ' All duplicates are deleted in one call, only after every bucket has been processed,
            ' so the merging loop never sees a point removed mid-way.
            BELVETECCogoPointManager.deletePoints(toDelete, True)

            ' update UI like the other menu handlers
            lblTotalPoints.Text = "Total points: " & BELVETECCogoPointManager.pointList.Count
            If dgvPointList.Rows.Count > 0 Then
                lblTotalPointsPG.Text = dgvPointList.Rows.Count & " points in " & txtName.Text
            Else
                lblTotalPointsPG.Text = ""
            End If
            If curPointGroup.surveyStringsList IsNot Nothing AndAlso curPointGroup.surveyStringsList.Count > 0 Then
                lblTotalPointsPG.Text &= " (Contains " & curPointGroup.surveyStringsList.Count & " Survey Strings)"
            End If

            If Not BELVETECStringTheoryLoader.IsStringTheoryLoaded() Then
                curPointGroup.update(dgvPointList, True)
                BELVETECCogoPointManager.updateSurveyStrings(Nothing, True)
            End If

            ' persist like the other flows
            Dim sCOGOData As String = modPublics.zdat.filePaths.datafolder + "cogoPoints.dat"
            Dim survs As List(Of BELVETECCogoPoint) = Nothing
            BELVETECCogoPointManager.writePoints(sCOGOData, survs, False)

            ' refresh attributes if appropriate
            BELVETECCogoPointManager.updatePointAttributes()

            MessageBox.Show($"Combined {combinedPairs} duplicated point(s).",
                        "Combine Duplicates", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Error combining duplicates: " & ex.Message, "Combine Duplicates",
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Uses only the first selected row. The point's X and Y are converted to WGS 84 with the
    ''' projection saved in the survey defaults file, then the map, street view and earth pages are
    ''' opened at that position.
    ''' </summary>
    Private Sub OpenInGoogleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenInGoogleToolStripMenuItem.Click
        If dgvPointList.SelectedRows.Count = 0 Then
            MessageBox.Show("Please select a point to launch Google Maps, Street View, or Earth.", "Google Launch")
            Exit Sub
        Else
            Dim pt As BELVETECCogoPoint = curPointGroup.returnCOGOPoint(dgvPointList.SelectedRows(0))
            If pt Is Nothing Then
                MessageBox.Show("Please select a point to launch Google Maps, Street View, or Earth.", "Google Launch")
                Exit Sub
            End If

            Dim lat As Double
            Dim lon As Double
            Try
                ' The projection comes from saved style defaults, not from the KML export dialog.
                Dim defaults = mellavikProjectStylesDefaultsIO.read(modPublics.zdat.filePaths.commonFolder + "Connect\styleDefaults2.dat")
                If defaults Is Nothing Then
                    MessageBox.Show("No projection defaults are set. Please configure them in Survey Defaults.", "Google Launch")
                    Exit Sub
                End If
                ' An empty projection category is treated the same as having no defaults at all.
                If defaults.DefaultProjectionCategory = "" Then
                    MessageBox.Show("No projection defaults are set. Please configure them in Survey Defaults.", "Google Launch")
                    Exit Sub
                End If

                Dim eastings As Double = pt.pointDetails.X
                Dim northings As Double = pt.pointDetails.Y

                ' X is passed as the easting and Y as the northing; the converted latitude and
                ' longitude come back through `lat` and `lon`.
                Dim success As Boolean = GeoLauncher.XYtoWgs84(eastings, northings, False, defaults.DefaultProjectionCategory, defaults.DefaultProjectionSystem, lat, lon, Nothing)
                If success = False Then
                    MessageBox.Show("Unable to convert point coordinates to WGS84.", "Google Launch")
                    Exit Sub
                End If

                GeoLauncher.OpenGoogleMaps(lat, lon, 19)
                GeoLauncher.OpenStreetView(lat, lon, 0, 0, 80)
                GeoLauncher.OpenGoogleEarth(lat, lon, 1000, 0, 0)
            Catch ex As Exception
                MessageBox.Show("Error launching Google pages: " & ex.Message, "Google Launch")
            End Try
        End If
    End Sub


End Class
