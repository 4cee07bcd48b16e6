' Measures how much of a solid-coloured planar target stays visible along a sight table's lines,
' then reports the results. The constructor paints a 1000x1000 bitmap in the check colour and
' saves it as "target.jpg" in the data folder. It wraps the image as a vis tree of the given width
' and height, places it at a valid sight line's end point, and passes it to setCurrentPlane and
' setupSightDistanceTarget. Rendered frames are scored by countPixels and returnBenchmarkArea,
' which share the Shared bounding-box and bitmap-size fields. createRanges sorts each valid line's
' visible percentage into seven bands for a grid, and outputHTML writes the per-chainage report.
' Most state is Shared, so a second instance overwrites the colour and bands of the first.
Imports System.IO
Imports System.Net.Security
Imports System.Windows.Forms
Imports BitMiracle.LibTiff.Classic
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports modelViewerSuite.AJEBclsVisTrees
Imports modelViewerSuite.modViewerFunctions

Public Class BELVETECPlanarSightCheck

    Public Shared writeData As New List(Of String)
    ''' <summary>
    ''' returnBenchmarkArea appends " Area: n" here, so it builds up across calls until something
    ''' else resets it.
    ''' </summary>
    Public Shared curWriteData As String
    Public sightTable As AJEBsightTable
    Public Shared BoundingPoints As New List(Of Point2D)
    ''' <summary>
    ''' Screen-space corners of the target, with Y counted upward from the bottom; both area and
    ''' pixel-count code flip Y by subtracting it from the bitmap height.
    ''' </summary>
    Public Shared boxMax As Point2D
    Public Shared boxMin As Point2D
    ''' <summary>
    ''' Upper limits for clamping the box in returnBenchmarkArea; countPixels uses the bitmap's own
    ''' size instead.
    ''' </summary>
    Public Shared bitmapWidth As Integer
    Public Shared bitmapHeight As Integer
    ''' <summary>
    ''' Shared colour that countPixels matches by exact ARGB value, so every instance and every
    ''' count uses whichever colour was set last.
    ''' </summary>
    Public Shared checkColour As Color
    Public checkWidth As Double
    Public checkHeight As Double
    Private myVP As Design
    Public planarTarget As BELVETECVisTree
    Public Shared curPlanarScreenCoords As New List(Of Point2D)
    Public startingPosition As Point3D
    Public Shared calculatedPixelArea As Double
    Public Shared outputDirectory As String
    ''' <summary>
    ''' Seven visibility bands filled by createRanges; they are Shared and cleared at the start of
    ''' each createRanges call.
    ''' </summary>
    Public Shared range1 As New List(Of SightLine)
    Public Shared range2 As New List(Of SightLine)
    Public Shared range3 As New List(Of SightLine)
    Public Shared range4 As New List(Of SightLine)
    Public Shared range5 As New List(Of SightLine)
    Public Shared range6 As New List(Of SightLine)
    Public Shared range7 As New List(Of SightLine)

    ''' <summary>
    ''' Rebuilds the colour from its ARGB parts, then calls createTarget, so the target image and
    ''' tree exist as soon as construction returns.
    ''' </summary>
    Public Sub New(ByVal sightTable As AJEBsightTable, ByVal checkColour2 As Color, ByVal checkWidth As Double, checkHeight As Double, ByRef myVP As Design)
        Me.sightTable = sightTable
        BELVETECPlanarSightCheck.checkColour = Color.FromArgb(checkColour2.A, checkColour2.R, checkColour2.G, checkColour2.B)
        Me.checkWidth = checkWidth
        Me.checkHeight = checkHeight
        Me.myVP = myVP
        createTarget()

    End Sub

    Private Sub createTarget()
        Dim targetFilename As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "target.jpg"
        ' A fixed 1000x1000 image filled with one colour; the size on screen comes from checkWidth
        ' and checkHeight given to the vis tree, not from the pixel size.
        Dim newImage As New Bitmap(1000, 1000)
        If newImage Is Nothing Then Exit Sub
        Using g As Graphics = Graphics.FromImage(newImage)
            ' Set background color  
            g.Clear(checkColour)
        End Using
        newImage.Save(targetFilename, System.Drawing.Imaging.ImageFormat.Bmp)
        planarTarget = New BELVETECVisTree(targetFilename, checkWidth, checkHeight)
        ' validIndex starts at 0, so if no line is valid the first line's end point is used; an
        ' empty table makes the end-point lookup below throw.
        Dim validIndex As Integer = 0
        For i = 0 To sightTable.sightCheck.Count - 1
            If sightTable.sightCheck(i).NotValid = False Then
                validIndex = i
                Exit For
            End If
        Next
        startingPosition = New Point3D(sightTable.sightCheck(validIndex).EndPoint.X, sightTable.sightCheck(validIndex).EndPoint.Y, sightTable.sightCheck(validIndex).EndPoint.Z)

        setCurrentPlane(myVP, True, True)
        setupSightDistanceTarget(Me)

    End Sub

    ''' <summary>
    ''' Deletes the image file of each sight line. Each failure is swallowed, so a missing or locked
    ''' file does not stop the remaining deletions.
    ''' </summary>
    Public Shared Sub removeImages(ByVal curSightTable As AJEBsightTable)
        For Each curSightLine In curSightTable.sightCheck
            Try
                File.Delete(curSightLine.imageLocation)
            Catch ex As Exception

            End Try

        Next

    End Sub
    ''' <summary>
    ''' Deletes every file directly in the folder; subfolders and their contents are left alone, and
    ''' undeletable files are skipped silently.
    ''' </summary>
    Public Shared Sub removeImages(ByVal directoryName As String)
        Dim files As String() = Directory.GetFiles(directoryName, "*.*",
                                                   SearchOption.TopDirectoryOnly)
        For Each curFile In files
            Try
                File.Delete(curFile)
            Catch ex As Exception
            End Try

        Next

    End Sub
    ''' <summary>
    ''' Finds the tree whose file name without extension is "target" and deletes it by its list and
    ''' entity indices. If several trees match, the last one found wins; isSD is passed only to the
    ''' entity index lookup, and any error is swallowed.
    ''' </summary>
    Public Shared Sub removeTarget(ByRef myVP As Design, Optional isSD As Boolean = False)
        Try
            Dim curTree As BELVETECVisTree
            Dim treeIndex As Integer
            Dim entityIndex As Integer
            For Each tree In TreeList
                Dim filename As String = Path.GetFileNameWithoutExtension(tree.Filename)
                If filename = "target" Then
                    curTree = tree
                    treeIndex = returnTreeListIndex(tree.X, tree.Y, False)
                    entityIndex = returnTreeEntitiesIndex(tree.X, tree.Y, isSD)
                End If
            Next
            If curTree Is Nothing = False Then
                DeleteTree(myVP, False, treeIndex, entityIndex)

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pixel area of the target's bounding box, clipped to the bitmap. Example: height 600, boxMin
    ''' (100,200), boxMax (300,450) give rows 150 to 400 and columns 100 to 300, so 200 x 250 =
    ''' 50000. Point values are rounded on assignment to Integer.
    ''' </summary>
    Public Shared Function returnBenchmarkArea() As Integer
        Dim maxY As Integer = bitmapHeight - boxMax.Y
        Dim minY As Integer = bitmapHeight - boxMin.Y
        Dim minX As Integer = boxMin.X
        Dim maxX As Integer = boxMax.X
        If maxY < 0 Then
            maxY = 0
        End If
        If minY > bitmapHeight Then
            minY = bitmapHeight
        End If
        If minX < 0 Then
            minX = 0
        End If
        If maxX > bitmapWidth Then
            maxX = bitmapWidth
        End If
        ' Only X is swapped when reversed; if boxMax.Y is below boxMin.Y, the height and the
        ' returned area come out negative.
        If minX > maxX Then
            Dim swap As Double = minX
            minX = maxX
            maxX = swap
        End If

        Dim width As Integer = maxX - minX
        Dim height As Integer = minY - maxY


        curWriteData &= " Area: " & CStr(width * height)
        Return width * height

    End Function
    ''' <summary>
    ''' Counts pixels whose ARGB exactly equals checkColour. With useBoundingBox and a box set, the
    ''' scan is the box widened by 100 px on each side and clipped. Example: bitmap 800x600, boxMin
    ''' (100,200), boxMax (300,450) scans rows 50 to 499 and columns 0 to 399. Otherwise the whole
    ''' bitmap is scanned.
    ''' </summary>
    Public Shared Function countPixels(ByVal curBitmap As Bitmap, ByVal useBoundingBox As Boolean) As Integer
        Dim i, j As Integer
        Dim startY, startX, endY, endX As Integer
        Dim curPoint As New List(Of Point2D)

        If useBoundingBox And boxMax Is Nothing = False Then
            startY = curBitmap.Height - boxMax.Y - 100
            endY = curBitmap.Height - boxMin.Y + 100
            startX = boxMin.X - 100
            endX = boxMax.X + 100
            If startY < 0 Then
                startY = 0
            End If
            If endY > curBitmap.Height Then
                endY = curBitmap.Height
            End If
            If startX < 0 Then
                startX = 0
            End If
            If endX > curBitmap.Width Then
                endX = curBitmap.Width
            End If
            If startX > endX Then
                Dim swap As Double = startX
                startX = endX
                endX = swap
            End If
        Else
            startY = 0
            endY = curBitmap.Height
            startX = 0
            endX = curBitmap.Width
        End If


        Dim drawingSurface As Color = Color.FromArgb(checkColour.A, checkColour.R, checkColour.G, checkColour.B) 'select color to look for 

        If curBitmap IsNot Nothing Then
            Try
                Dim pixelCounter As Integer = 0
                ' End bounds are exclusive, so clamping to Width and Height never reads past the
                ' last pixel.
                For j = startY To endY - 1 'creates a grid pattern through your image
                    For i = startX To endX - 1
                        ' A failed GetPixel skips only that pixel; if the outer block fails,
                        ' control falls through and the function returns 0.
                        Try
                            If curBitmap.GetPixel(i, j).ToArgb = checkColour.ToArgb Then


                                pixelCounter = pixelCounter + 1

                            End If
                        Catch ex As Exception

                        End Try
                    Next i
                Next j
                Return pixelCounter
            Catch ex As Exception

            End Try
        End If

    End Function

    ''' <summary>
    ''' Shows one message box per sight line with found pixels as a percentage of its area; a line
    ''' whose calculation throws is skipped.
    ''' </summary>
    Public Sub returnPixelCounts()
        For Each curSightLine In sightTable.sightCheck
            Try
                MsgBox("Percent " & CStr(curSightLine.totalPixelsFound / curSightLine.totalPixelArea * 100))
            Catch ex As Exception

            End Try
        Next

    End Sub

    ''' <summary>
    ''' Hides every entity except Picture or BELVETECRotatingPicture entities flagged as
    ''' sight-distance in their TreeCoords. Types are matched by full name string, so subclasses not
    ''' listed here are hidden. Each matched picture must carry TreeCoords in EntityData, because
    ''' nothing here catches a failed flag read.
    ''' </summary>
    Public Shared Sub turnOffAllEntitiesExceptTarget(ByRef myVP As Design)

        For Each curEntity In myVP.Entities

            Dim enableStatus As Boolean = True
            If curEntity.GetType().ToString() = "devDept.Eyeshot.Entities.Picture" Or curEntity.GetType().ToString() = "modelViewerSuite.BELVETECRotatingPicture" Then
                Dim pic As devDept.Eyeshot.Entities.Picture = curEntity
                If CType(curEntity.EntityData, TreeCoords).isSightDistance Then
                    enableStatus = False
                End If
            End If
            If enableStatus Then
                curEntity.Visible = False
            End If

        Next

    End Sub

    ''' <summary>
    ''' Makes every entity visible, including ones that were hidden before the check started, not
    ''' just those turned off by turnOffAllEntitiesExceptTarget.
    ''' </summary>
    Public Shared Sub turnOnAllEntities(ByRef myVP As Design)

        For Each curEntity In myVP.Entities
            curEntity.Visible = True
        Next

    End Sub
    ''' <summary>
    ''' Sets the visibility of only the active viewport's labels.
    ''' </summary>
    Public Shared Sub setLabelVisibility(ByRef myVP As Design, status As Boolean)
        For Each l As devDept.Eyeshot.Control.Labels.Label In myVP.ActiveViewport.Labels
            l.Visible = status
        Next
    End Sub

    ''' <summary>
    ''' Fills the results grid with the count and share of valid chainages in each visibility band.
    ''' Clearing the rows and the seven lists first stops repeated calls from piling up results.
    ''' </summary>
    Public Sub createRanges(ByRef curDGV As DataGridView)
        curDGV.Rows.Clear()
        range1.Clear()
        range2.Clear()
        range3.Clear()
        range4.Clear()
        range5.Clear()
        range6.Clear()
        range7.Clear()
        ' Counts only valid lines, so the band percentages are shares of valid chainages and add
        ' up to about 100.
        Dim totalChainages As Integer
        For Each curSightLine In sightTable.sightCheck
            If Not curSightLine.NotValid Then
                totalChainages += 1
            End If
        Next
        For Each curSightLine In sightTable.sightCheck
            If Not curSightLine.NotValid Then
                ' "/" always divides in floating point, so 0 found of 0 area gives NaN. NaN fails
                ' every band test and lands in no list. Example: 15 of 50 pixels gives 30, which
                ' goes to range3.
                Dim percentVisible As Double = curSightLine.totalPixelsFound / curSightLine.totalPixelArea * 100
                If percentVisible <= 0 Then
                    range1.Add(curSightLine)

                End If
                If percentVisible > 0 And percentVisible <= 20 Then
                    range2.Add(curSightLine)

                End If
                If percentVisible > 20 And percentVisible <= 40 Then
                    range3.Add(curSightLine)

                End If
                If percentVisible > 40 And percentVisible <= 60 Then
                    range4.Add(curSightLine)

                End If
                If percentVisible > 60 And percentVisible <= 80 Then
                    range5.Add(curSightLine)

                End If
                ' This band covers only 80 to 90, unlike the 20-point bands below it; anything
                ' above 90 goes to range7.
                If percentVisible > 80 And percentVisible <= 90 Then
                    range6.Add(curSightLine)

                End If
                If percentVisible > 90 Then
                    range7.Add(curSightLine)

                End If

            End If

        Next
        ' Each row is added with a placeholder and then overwritten. The columns are band label,
        ' count, and share of valid chainages with two decimals.
        curDGV.Rows.Add("Blank")
        Dim newRow As DataGridViewRow = curDGV.Rows.Item(curDGV.Rows.Count - 1)
        newRow.Cells.Item(0).Value = "No visibility"
        newRow.Cells.Item(1).Value = range1.Count
        newRow.Cells.Item(2).Value = FormatNumber((range1.Count / totalChainages) * 100, 2)
        curDGV.Rows.Add("Blank")
        newRow = curDGV.Rows.Item(curDGV.Rows.Count - 1)
        newRow.Cells.Item(0).Value = "0 to 20% visibility"
        newRow.Cells.Item(1).Value = range2.Count
        newRow.Cells.Item(2).Value = FormatNumber((range2.Count / totalChainages) * 100, 2)
        curDGV.Rows.Add("Blank")
        newRow = curDGV.Rows.Item(curDGV.Rows.Count - 1)
        newRow.Cells.Item(0).Value = "20 to 40% visibility"
        newRow.Cells.Item(1).Value = range3.Count
        newRow.Cells.Item(2).Value = FormatNumber((range3.Count / totalChainages) * 100, 2)
        curDGV.Rows.Add("Blank")
        newRow = curDGV.Rows.Item(curDGV.Rows.Count - 1)
        newRow.Cells.Item(0).Value = "40 to 60% visibility"
        newRow.Cells.Item(1).Value = range4.Count
        newRow.Cells.Item(2).Value = FormatNumber((range4.Count / totalChainages) * 100, 2)
        curDGV.Rows.Add("Blank")
        newRow = curDGV.Rows.Item(curDGV.Rows.Count - 1)
        newRow.Cells.Item(0).Value = "60 to 80% visibility"
        newRow.Cells.Item(1).Value = range5.Count
        newRow.Cells.Item(2).Value = FormatNumber((range5.Count / totalChainages) * 100, 2)
        curDGV.Rows.Add("Blank")
        newRow = curDGV.Rows.Item(curDGV.Rows.Count - 1)
        newRow.Cells.Item(0).Value = "80 to 90% visibility"
        newRow.Cells.Item(1).Value = range6.Count
        newRow.Cells.Item(2).Value = FormatNumber((range6.Count / totalChainages) * 100, 2)

        curDGV.Rows.Add("Blank")
        newRow = curDGV.Rows.Item(curDGV.Rows.Count - 1)
        newRow.Cells.Item(0).Value = "90% or above visibility"
        newRow.Cells.Item(1).Value = range7.Count
        newRow.Cells.Item(2).Value = FormatNumber((range7.Count / totalChainages) * 100, 2)


    End Sub
    ''' <summary>
    ''' Writes the report body, from the header to the closing html tag, into an already open
    ''' writer. Markup uses "#" for double quotes and swaps them before writing, so any "#" in form
    ''' text such as the sight table name also becomes a quote.
    ''' </summary>
    Public Shared Sub outputSightDistanceReportHTML(ByRef objWriter As StreamWriter, ByVal curForm As AJEBfrmVisPlanarSightCheck)


        Dim headerText As String
        headerText = "<p class=#auto-style1#><strong>Planar Sight Check</strong></p>"
        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
        headerText = "<p class=#auto-style7#>" & curForm.cboSightTables.Text & "</p>"
        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
        objWriter.WriteLine("<hr />")
        headerText = "<p class=#auto-style5#><strong>Target Details</strong></p>"
        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
        headerText = "<p class=#auto-style5#>Width: " & curForm.txtWidth.Text & "</p>"
        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
        headerText = "<p class=#auto-style5#>Height: " & curForm.txtHeight.Text & "</p>"
        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
        ' This paragraph only describes the filter; the chainages listed come from whatever rows
        ' dgvResults currently holds.
        If curForm.chkFilter.Checked Then
            headerText = "<p class=#auto-style1#><em><span class=#auto-style3#>Showing chainages with a "
            objWriter.WriteLine(headerText.Replace("#", Chr(34)))
            headerText = "visibility less than " & curForm.txtFilterAmount.Text & "%</span></em></p>"
            objWriter.WriteLine(headerText.Replace("#", Chr(34)))
        End If
        objWriter.WriteLine("<hr />")
        ' Each grid row is matched to sight lines by chainage in its first cell. A chainage that
        ' appears twice in the table is written twice, and invalid lines are skipped even when
        ' listed.
        For Each Row As DataGridViewRow In curForm.dgvResults.Rows
            For i = 0 To curForm.curSightTable.sightCheck.Count - 1

                If Row.Cells.Item(0).Value = curForm.curSightTable.sightCheck(i).Chainage Then
                    If Not curForm.curSightTable.sightCheck(i).NotValid Then
                        Dim percentVisible As Double = curForm.curSightTable.sightCheck(i).totalPixelsFound / curForm.curSightTable.sightCheck(i).totalPixelArea * 100
                        headerText = "<p class=#auto-style1#><strong>Chainage " & curForm.curSightTable.sightCheck(i).Chainage & "</strong></p>"
                        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
                        headerText = "<p class=#auto-style5#>Sight distance: " & curForm.curSightTable.sightCheck(i).ActualCheckDistance & "</p>"
                        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
                        headerText = "<p class=#auto-style5#>Eye height: " & curForm.curSightTable.sightCheck(i).Style.EyeHeight & "</p>"
                        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
                        headerText = "<p class=#auto-style5#>Eye offset: " & FormatNumber(curForm.curSightTable.sightCheck(i).calculatedEyeOffset, 2) & "</p>"
                        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
                        ' Visibility of 50% or less uses the auto-style22 class, and anything
                        ' higher uses auto-style5.
                        If percentVisible <= 50 Then
                            headerText = "<p class=#auto-style22#>Visibility (%): " & FormatNumber(percentVisible, 2) & "</p>"
                            objWriter.WriteLine(headerText.Replace("#", Chr(34)))


                        Else
                            headerText = "<p class=#auto-style5#>Visibility (%): " & FormatNumber(percentVisible, 2) & "</p>"
                            objWriter.WriteLine(headerText.Replace("#", Chr(34)))


                        End If
                        headerText = "<p class=#auto-style5#>"
                        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
                        ' The image path is relative, "file:<chainage>.jpg", so the pictures must
                        ' sit beside the report in the output folder.
                        headerText = "<img src=#file:" & CStr(curForm.curSightTable.sightCheck(i).Chainage) & ".jpg# />&nbsp;</p>"
                        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
                        objWriter.WriteLine("<hr />")

                    End If

                End If
            Next
        Next
        ' After the footer credit the body and html are closed. The opening markup comes from the
        ' caller, so a writer given no opening lines gets a body-only fragment.
        headerText = "<p class=#auto-style5#>"
        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
        headerText = "<p class=#auto-style5#>"
        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
        headerText = "<p class=#auto-style5#>"
        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
        headerText = "<p class=#auto-style9#><em>Results calculated using Road Layout Studio developed "
        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
        headerText = "by Example Engineering Software</em></p>"
        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
        headerText = "</body>"
        objWriter.WriteLine(headerText.Replace("#", Chr(34)))
        headerText = "</html>"
        objWriter.WriteLine(headerText.Replace("#", Chr(34)))


    End Sub

    ''' <summary>
    ''' Writes results.html as the htmlStart lines plus the report, and section.html as the report
    ''' alone, then opens results.html. outputDirectory is joined by plain concatenation, so it must
    ''' end with a path separator. Any failure is swallowed with no message.
    ''' </summary>
    Public Shared Sub outputHTML(ByVal curForm As AJEBfrmVisPlanarSightCheck)
        Dim sFilename As String = BELVETECPlanarSightCheck.outputDirectory & "results.html"
        Dim popoutFilename As String = BELVETECPlanarSightCheck.outputDirectory & "section.html"
        Try

            Dim objWriter As New System.IO.StreamWriter(sFilename)
            For Each line In curForm.htmlStart.Lines
                objWriter.WriteLine(line)

            Next
            outputSightDistanceReportHTML(objWriter, curForm)

            objWriter.Close()


            Dim objWriterPopout As New System.IO.StreamWriter(popoutFilename)
            outputSightDistanceReportHTML(objWriterPopout, curForm)

            objWriterPopout.Close()

            ' UseShellExecute True lets the shell open the HTML file with its default associated
            ' program.
            Dim startInfo As New System.Diagnostics.ProcessStartInfo

            ' sets the filename to open
            startInfo.FileName = sFilename
            ' tells the application to show the file
            startInfo.UseShellExecute = True

            ' runs the command
            System.Diagnostics.Process.Start(startInfo)


        Catch ex As Exception

        End Try
    End Sub

End Class
