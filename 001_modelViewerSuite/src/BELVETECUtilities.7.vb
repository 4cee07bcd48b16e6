' Helpers for a model viewer: bounding boxes, grids and random points inside polygons, export of a
' grid view to a CSV file or a drawn table, chaining 3D segments into point lists, and a cache of
' loaded bitmaps. The grid and random-point routines read BoundingPoints by index, so they depend
' on the fixed corner order that getBoundingofPoints writes. Segment chaining works through
' indexedSegment wrappers whose added flag is the state that returnConnectingSegment,
' returnNextAvailableSegment and setSegmentAdded read and set. Bitmaps are cached by exact file
' path in a list the caller owns.
Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.BELVETECGeom.point
Imports ardLibraries.modPublics
Imports ardLibraries.modStandardRoutines
Imports ardLibraries.modStructures
Imports ardLibraries.zclsTableCollectionCLASS
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.IO
Imports System.Drawing.Drawing2D

Partial Public Class BELVETECUtilities

    ''' <summary>
    ''' Sweeps the points once, tracking the largest and smallest X and Y from starting values of
    ''' minus and plus ten million. It then appends four corners in the order top-left, top-right,
    ''' bottom-left, bottom-right; the callers read indices 0, 1 and 2 by that order, so
    ''' BoundingPoints should start empty. An empty PointList yields the inverted box xB = 1e7, xT =
    ''' -1e7. Any exception is swallowed without a message.
    ''' </summary>
    Public Shared Sub getBoundingofPoints(ByVal PointList As List(Of BELVETECGeom.point), ByRef BoundingPoints As List(Of BELVETECGeom.point))
        Dim yT As Double = -10000000
        Dim xT As Double = -10000000
        Dim yB As Double = 10000000
        Dim xB As Double = 10000000

        Try
            For Each pt In PointList
                If pt.Y > yT Then
                    yT = pt.Y
                End If
                If pt.X > xT Then
                    xT = pt.X
                End If
                If pt.Y < yB Then
                    yB = pt.Y
                End If
                If pt.X < xB Then
                    xB = pt.X
                End If
            Next
            BoundingPoints.Add(New BELVETECGeom.point(xB, yT))
            BoundingPoints.Add(New BELVETECGeom.point(xT, yT))
            BoundingPoints.Add(New BELVETECGeom.point(xB, yB))
            BoundingPoints.Add(New BELVETECGeom.point(xT, yB))
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Builds a regular grid over the bounding box and keeps only the nodes that PointInPolygon
    ''' places inside PolygonPoints. It then passes the kept list, with SurfaceName, to
    ''' returnElevationPointList before returning that same list. BoundingPoints must be in
    ''' getBoundingofPoints order. Each point is created with Z = 0, because zscale is never
    ''' assigned.
    ''' </summary>
    Public Shared Function returnGridPointstinPolygon(ByVal BoundingPoints As List(Of BELVETECGeom.point), ByVal PolygonPoints As List(Of BELVETECGeom.point), SurfaceName As String, ByVal CalcInterval As Boolean, Optional ByVal Interval As Double = 1.0) As List(Of BELVETECGeom.point)
        Dim row As Integer
        Dim column As Integer
        Dim yT As Double = BoundingPoints(0).Y
        Dim yB As Double = BoundingPoints(2).Y
        Dim xT As Double = BoundingPoints(1).X
        Dim xB As Double = BoundingPoints(0).X
        Dim xc As Double
        Dim yc As Double
        Dim TotalArea As Double
        If CalcInterval Then
            ' With CalcInterval, the spacing is half a percent of an area taken from absolute
            ' coordinates. For a box from 0 to 20 in X and 0 to 10 in Y, that gives 200 * 0.01 / 2
            ' = 1.0.
            TotalArea = (Math.Abs(xT) - Math.Abs(xB)) * (Math.Abs(yT) - Math.Abs(yB))
            Interval = (TotalArea * 0.01) / 2
        End If
        ' Whether computed or passed in, the spacing is clamped to 0.05..3.0. An area of 0.5 gives
        ' 0.0025, raised to 0.05; an area of 1000 gives 5, lowered to 3.0.
        If Interval > 3.0 Then Interval = 3.0
        If Interval < 0.05 Then Interval = 0.05
        Dim tempGrid As BELVETECUtilities = New BELVETECUtilities
        Dim tempGridPoints As List(Of BELVETECGeom.point) = New List(Of BELVETECGeom.point)

        ' noRows counts steps along X and NoColumns counts steps along Y. Each Double quotient is
        ' rounded to the nearest Integer by implicit conversion, so a 20-wide box at spacing 3
        ' gives 6.67, rounded to 7 steps.
        Dim noRows As Integer = (xT - xB) / Interval
        Dim NoColumns As Integer = (yT - yB) / Interval
        Dim zscale As Double
        ' Nodes start one spacing in from the lower-left corner, at yB + Interval and xB +
        ' Interval. A rounded-up count can put the last yc above yT, outside the box.
        For row = 1 To NoColumns
            yc = yB + (row * Interval)
            For column = 1 To noRows
                ' When rounding up overshoots xT, the node is put on xB instead. With xB = 0, a
                ' width of 20 and spacing 3, column 7 gives 21, so that node moves to x = 0.
                If xB + (column * Interval) > xT Then
                    xc = xB
                Else
                    xc = (xB + (column * Interval))
                End If
                If tempGrid.PointInPolygon(PolygonPoints, xc, yc) Then tempGridPoints.Add(New BELVETECGeom.point(xc, yc, zscale))
            Next
        Next
        returnElevationPointList(SurfaceName, tempGridPoints, 0)
        Return tempGridPoints
    End Function


    ''' <summary>
    ''' Tries up to 100,001 random candidates inside the bounding box and returns the first one that
    ''' passes PointInPolygon. When none passes, Result stays False and retPoint is not assigned.
    ''' BoundingPoints must be in getBoundingofPoints order.
    ''' </summary>
    Public Shared Sub returnRandomPointinPolygon(ByVal BoundingPoints As List(Of BELVETECGeom.point), ByVal PolygonPoints As List(Of BELVETECGeom.point), ByRef retPoint As BELVETECGeom.point, ByRef Result As Boolean)

        Dim yT As Double = BoundingPoints(0).Y
        Dim yB As Double = BoundingPoints(2).Y
        Dim xT As Double = BoundingPoints(1).X
        Dim xB As Double = BoundingPoints(0).X
        Result = False

        For i = 0 To 100000
            Dim tempGrid As BELVETECUtilities = New BELVETECUtilities
            ' RandomNumber takes Integers, so the Double bounds are rounded, and candidates are
            ' whole numbers from the rounded minimum up to one below the rounded maximum. An X
            ' range of 2.4 to 7.6 becomes 2 and 8, so only 2 through 7 are tried. A maximum below
            ' the minimum makes Random.Next throw, and nothing here catches it.
            Dim tempNO As Single = RandomNumber(xT, xB)
            Dim tempEA As Single = RandomNumber(yT, yB)
            If tempGrid.PointInPolygon(PolygonPoints, tempNO, tempEA) Then
                Result = True
                retPoint = New BELVETECGeom.point(tempNO, tempEA)
                Exit For
            End If
        Next

    End Sub

    Public Shared Function RandomNumber(ByVal Max As Integer, ByVal Min As Integer) As Integer
        ' The Static local keeps one Random for every call, so calls continue a single sequence
        ' instead of seeding new generators from the clock in quick succession, which can repeat
        ' values. Next(Min, Max) includes Min and excludes Max, and equal bounds return Min.
        Static Generator As System.Random = New System.Random()
        Return Generator.Next(Min, Max)
    End Function
    ''' <summary>
    ''' Strips commas, lets Val read the leading number, then converts the result back to text:
    ''' "1,234.5" becomes "1234.5", and text with no leading number becomes "0". A Nothing argument
    ''' throws on Replace, and the swallowed exception makes the function return Nothing.
    ''' </summary>
    Private Shared Function RemoveComma(ByVal aString As String) As String
        Try
            aString = Val(aString.Replace(",", ""))
            Return aString.ToString
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Asks for a CSV path and writes one header line from every column's HeaderText, hidden ones
    ''' included. It then writes a line for each grid row that reads without error and opens the
    ''' saved file. Cancelling the dialog does nothing, and any error in writing or opening is
    ''' swallowed without a message.
    ''' </summary>
    Public Shared Sub DataViewtoCSV(ByVal DataViewOutput As DataGridView)
        Dim line As String = ""
        Dim line1 As String = ""

        Dim FileSave As SaveFileDialog = New SaveFileDialog
        FileSave.Filter = "CSV Files (*.csv*)|*.csv"
        If FileSave.ShowDialog = DialogResult.OK = True Then
            Try
                Using outfile As StreamWriter = New StreamWriter(FileSave.FileName)

                    ' The loop is one-based, so y - 1 indexes the column, and the last header is
                    ' written without a trailing comma.
                    For y As Integer = 1 To DataViewOutput.ColumnCount
                        If y = DataViewOutput.ColumnCount Then
                            line = line & DataViewOutput.Columns.Item(y - 1).HeaderText
                        Else
                            line = line & DataViewOutput.Columns.Item(y - 1).HeaderText & ","
                        End If

                    Next
                    outfile.WriteLine(line)
                    line = ""

                    For i = 0 To DataViewOutput.RowCount - 1
                        ' Each row is guarded on its own, so a failing cell skips that row's
                        ' WriteLine while the export carries on.
                        Try
                            For y As Integer = 0 To DataViewOutput.ColumnCount - 1
                                If y = DataViewOutput.ColumnCount - 1 Then
                                    line1 = RemoveComma(DataViewOutput.Item(y, i).Value)
                                    line = (line) & DataViewOutput.Item(y, i).Value
                                Else
                                    line1 = RemoveComma(DataViewOutput.Item(y, i).Value) & ","
                                    line = line & DataViewOutput.Item(y, i).Value & ","
                                End If
                            Next
                            outfile.WriteLine(line)
                            line = ""
                        Catch ex As Exception

                        End Try
                    Next
                    outfile.Close()
                End Using

                ' UseShellExecute makes Process.Start open the CSV in whatever program the system
                ' associates with its extension.
                Dim psi As New ProcessStartInfo
                psi.FileName = FileSave.FileName
                psi.UseShellExecute = True
                Process.Start(psi)
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Turns the visible grid columns into a table and passes it, with a table style and the saved
    ''' table collection, to drawTable. Column settings come from the saved report layout, followed
    ''' by a title row, a heading row and one row per grid row. Arrays use a one-based layout, with
    ''' slot 0 left unused or blank.
    ''' </summary>
    Public Shared Sub DataViewtoTable(ByVal DataViewOutput As DataGridView, ByVal Title As String, SendingForm As Form)
        Dim newTableColumnSettings() As zclsTableColumnSettings
        Dim i As Integer
        Dim headingCount As Integer
        Dim myTable As New clsAutoCADTableSetoutTable
        Dim txtSTableStyle() As String
        Dim myTables As New zclsAutocadTableCollectionCLASS
        ' The table collection is read from a text file in the data folder before drawTable
        ' receives it.
        myTables.fileName = pbFixed(zdat.filePaths.datafolder) & "MyAutocadTables.txt"
        myTables.readFromDisk()
        Dim report As New SightDistanceReport
        report.LoadReport()

        Dim TableStyle As String = report.TableStyle
        Dim TableFont As String = report.TableFont
        Dim cellsToDraw() As modStructures.stringHolder
        Dim myList As New List(Of Integer)
        Dim colwidth As Integer

        ' myList maps each table column, in order, to the index of a visible grid column, so
        ' hidden columns are left out of the table.
        For j = 0 To DataViewOutput.ColumnCount - 1
            If DataViewOutput.Columns(j).Visible Then
                myList.Add(j)
            End If
        Next

        ' Sized Count + 1 so that settings fill slots 1..Count; slot 0 stays Nothing.
        ReDim newTableColumnSettings(myList.Count)
        For i = 1 To myList.Count
            newTableColumnSettings(i) = New zclsTableColumnSettings
            Try
                ' Widths are looked up in report.Headings by grid column index, not by table
                ' position. If reading or converting a width fails, the catch reuses colwidth, the
                ' last width that converted, which is 0 when the first column fails.
                newTableColumnSettings(i).txtDColumnWidth = report.Headings(myList(i - 1)).ColumnWidth


                colwidth = CInt(newTableColumnSettings(i).txtDColumnWidth)
            Catch ex As Exception
                newTableColumnSettings(i).txtDColumnWidth = colwidth
            End Try
            ' Row heights and text sizes are fixed at 2.5 for every column, and the heading and
            ' data fonts both use the report's TableFont.
            newTableColumnSettings(i).txtDDataRowHeight = 2.5
            newTableColumnSettings(i).txtSHeading2 = "DERP"

            newTableColumnSettings(i).txtDHeadingTextSize2 = 2.5
            newTableColumnSettings(i).cboDataFont = TableFont
            newTableColumnSettings(i).txtDDataTextSize = 2.5
            newTableColumnSettings(i).cboHeadingFont2 = TableFont
            newTableColumnSettings(i).txtDHeadingRowHeight2 = 2.5
        Next
        ' Rows 1 and 2 hold the title and the headings, and grid row r lands at table row r + 3.
        ' With 4 grid rows and 3 visible columns, rows 1..6 are filled, each with a 4-element text
        ' array whose element 0 is blank.
        ReDim cellsToDraw(DataViewOutput.RowCount + 2)
        For i = 1 To DataViewOutput.RowCount + 2
            ReDim cellsToDraw(i).text(myList.Count)
            If i = 1 Then
                cellsToDraw(1).text(0) = " "
                If myList.Count > 0 Then
                    ' The title sits only in the first table column; the other cells of that row
                    ' are single spaces.
                    cellsToDraw(1).text(1) = Title
                End If
                For u = 2 To myList.Count
                    cellsToDraw(1).text(u) = " "
                Next
            ElseIf i = 2 Then
                cellsToDraw(i).text(0) = " "
                For u = 1 To myList.Count
                    ' Periods are stripped from the header texts.
                    cellsToDraw(i).text(u) = DataViewOutput.Columns(myList(u - 1)).HeaderText.Replace(".", "")
                Next
            Else
                cellsToDraw(i).text(0) = " "
                For u = 1 To myList.Count

                    Dim curCell = DataViewOutput.Item(myList(u - 1), i - 3).Value

                    ' Nothing and DBNull cells become empty strings, so ToString is never called
                    ' on them.
                    If curCell Is Nothing OrElse Convert.IsDBNull(curCell) Then
                        cellsToDraw(i).text(u) = ""
                    Else
                        cellsToDraw(i).text(u) = curCell.ToString()
                    End If

                Next
            End If

        Next

        ' After the ReDim Preserve, the style array has two slots: slot 0 stays Nothing and slot 1
        ' carries the style string, matching the one-based layout.
        ReDim txtSTableStyle(0)
        Dim newtablestyle As New zclsTableStyle
        newtablestyle.cboTableStyle = TableStyle
        Dim max_index As Integer = UBound(txtSTableStyle) + 1
        ReDim Preserve txtSTableStyle(max_index)
        txtSTableStyle(max_index) = newtablestyle.makeString

        myTable.roadname = Title
        myTable.sheetName = Title

        Dim rotationAngle As String = "0"
        ' The prompt comes from GETTEXT with the given English default, and the title is appended
        ' before it goes to drawTable.
        Dim pText As String = moduleGetTxt.GETTEXT(8199, "Locate table position -  ")
        Dim resultpoint As New zclsPoint
        Dim pointrotate As New zclsPoint
        ' The position passed is a fresh zclsPoint's coordinates, and the rotation is "0".
        drawTable(txtSTableStyle, cellsToDraw, newTableColumnSettings, myTables, myTable, pText & Title, rotationAngle, resultpoint.xValue, resultpoint.yValue, False, False, SendingForm, Nothing)

    End Sub

    Public Class triHitSegments
        Public p1 As Point3D
        Public p2 As Point3D
    End Class
    ''' <summary>
    ''' Pairs a triangle index with a 3D hit point.
    ''' </summary>
    Public Class triHitPoint
        Public Sub New(triIndex As Integer, hitPoint As Point3D)
            Me.triIndex = triIndex
            Me.hitPoint = hitPoint
        End Sub

        Public triIndex As Integer
        Public hitPoint As Point3D

    End Class

    ''' <summary>
    ''' Holds one chained run of points built by convertSegmentsToPointLists. The list constructor
    ''' keeps the list it is given rather than copying it, and every instance gets a GUID from
    ''' GenerateGUID.
    ''' </summary>
    Public Class polyGroup
        Public pointList As New List(Of Point3D)
        Public beenMerged As Boolean = False
        Public GUID As String
        Public Sub New(_pointList As List(Of Point3D))
            Me.pointList = _pointList
            Me.GUID = BELVETECUtilities.GenerateGUID
        End Sub
        Public Sub New()
            Me.GUID = BELVETECUtilities.GenerateGUID
        End Sub
    End Class
    ''' <summary>
    ''' Wraps a Segment3D for chaining. added marks it as used so the search routines skip it, and
    ''' guid lets setSegmentAdded find it.
    ''' </summary>
    Public Class indexedSegment
        Public seg As Segment3D
        Public added As Boolean = False
        Public guid As String
        Public Sub New(_seg As Segment3D)
            seg = _seg
            guid = BELVETECUtilities.GenerateGUID
        End Sub
    End Class
    ''' <summary>
    ''' Returns the first unused segment, in list order, with an end within reach of endPoint,
    ''' testing X and Y only. Reach is 0.001 unless the segment is shorter than tolerance, in which
    ''' case tolerance applies. With tolerance 0.5, a 0.3-long segment 0.2 away joins, while a
    ''' 2.0-long one at the same gap does not. A segment's start is tried before its end. With no
    ''' match it returns Nothing with found False, and it never sets added.
    ''' </summary>
    Private Shared Function returnConnectingSegment(segmentList As List(Of indexedSegment), endPoint As Point3D, ByRef found As Boolean, tolerance As Double) As indexedSegment
        found = False
        For Each curSeg In segmentList
            If Not curSeg.added Then
                Dim _tolerance As Double = tolerance
                Dim endpointDist As New Segment2D(New Point2D(curSeg.seg.P0.X, curSeg.seg.P0.Y), New Point2D(endPoint.X, endPoint.Y))
                Dim p1Dist As New Segment2D(New Point2D(curSeg.seg.P1.X, curSeg.seg.P1.Y), New Point2D(endPoint.X, endPoint.Y))
                If curSeg.seg.Length >= tolerance Then _tolerance = 0.001
                If endpointDist.Length < 0.001 Then
                    ' The start is moved onto the chain end's X and Y and keeps its own Z (the level
                    ' where the segments meet), so the joined segment is moved in place.
                    curSeg.seg.P0 = New Point3D(endPoint.X, endPoint.Y, curSeg.seg.P0.Z)
                    found = True
                    Return curSeg
                ElseIf endpointDist.Length < _tolerance Then
                    curSeg.seg.P0 = New Point3D(endPoint.X, endPoint.Y, curSeg.seg.P0.Z)
                    found = True
                    Return curSeg
                ElseIf p1Dist.Length < 0.001 Then
                    Dim temp As Point3D = curSeg.seg.P1
                    Dim temp2 As Point3D = curSeg.seg.P0
                    curSeg.seg.P0 = temp
                    curSeg.seg.P1 = temp2
                    curSeg.seg.P0 = New Point3D(endPoint.X, endPoint.Y, curSeg.seg.P0.Z)
                    found = True
                    Return curSeg
                ElseIf p1Dist.Length < _tolerance Then
                    Dim temp As Point3D = curSeg.seg.P1
                    Dim temp2 As Point3D = curSeg.seg.P0
                    curSeg.seg.P0 = temp
                    curSeg.seg.P1 = temp2
                    curSeg.seg.P0 = New Point3D(endPoint.X, endPoint.Y, curSeg.seg.P0.Z)
                    found = True
                    Return curSeg
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns the first unused segment in list order, or Nothing with found False once every
    ''' segment is added.
    ''' </summary>
    Public Shared Function returnNextAvailableSegment(segmentList As List(Of indexedSegment), ByRef found As Boolean) As indexedSegment
        found = False
        For Each curSeg In segmentList
            If Not curSeg.added Then
                found = True
                Return curSeg
            End If
        Next
    End Function

    ''' <summary>
    ''' Marks every entry whose guid matches, scanning the whole list even after a hit.
    ''' </summary>
    Public Shared Sub setSegmentAdded(ByRef segmentList As List(Of indexedSegment), guid As String)
        For Each curSeg In segmentList
            If curSeg.guid = guid Then
                curSeg.added = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Chains segments end to start into polyGroups appended to polyGroupList, which is not cleared
    ''' first; zero-length segments are dropped. A chain grows only from its end. When nothing
    ''' connects, the chain is stored and the next unused segment starts a new one. Each pass marks
    ''' one segment added or ends the loop, so it stops once all are used. Empty input adds nothing.
    ''' </summary>
    Public Shared Sub convertSegmentsToPointLists(segmentList As List(Of Segment3D), ByRef polyGroupList As List(Of polyGroup), tolerance As Double)
        Dim indexedSegs As New List(Of indexedSegment)

        Dim context As Integer = 0
        Dim notComplete As Boolean = True


        For Each curSeg In segmentList
            If curSeg.Length > 0.0 Then indexedSegs.Add(New indexedSegment(curSeg))
        Next
        If indexedSegs.Count > 0 Then
            ' Only X and Y are kept for the chain end, because matching is done in plan.
            Dim lastGoodPoint As New Point3D(indexedSegs(0).seg.P1.X, indexedSegs(0).seg.P1.Y)
            Dim newpolyStringGroup As New polyGroup
            newpolyStringGroup.pointList.Add(indexedSegs(0).seg.P0)
            newpolyStringGroup.pointList.Add(indexedSegs(0).seg.P1)
            indexedSegs(0).added = True
            context += 1
            While notComplete
                Dim found As Boolean = False
                Dim nextSeg As indexedSegment = returnConnectingSegment(indexedSegs, lastGoodPoint, found, tolerance)
                If found Then
                    lastGoodPoint = New Point3D(nextSeg.seg.P1.X, nextSeg.seg.P1.Y)
                    ' Both ends of every joined segment are added, so each joint appears twice. A
                    ' (0,0)-(1,0) followed by B (1,0)-(1,1) gives (0,0), (1,0), (1,0), (1,1), and
                    ' the doubled point can differ in Z.
                    newpolyStringGroup.pointList.Add(nextSeg.seg.P0)
                    newpolyStringGroup.pointList.Add(nextSeg.seg.P1)
                    context += 1

                    setSegmentAdded(indexedSegs, nextSeg.guid)
                Else
                    ' The finished chain's list goes into a new polyGroup, and a fresh polyGroup
                    ' replaces the working one so the stored list is not added to again. The last
                    ' chain is also stored here, just before the loop finds no segments left.
                    polyGroupList.Add(New polyGroup(newpolyStringGroup.pointList))
                    newpolyStringGroup = New polyGroup()
                    Dim foundSegment As Boolean = False

                    Dim startNewSeg As indexedSegment = returnNextAvailableSegment(indexedSegs, foundSegment)
                    If foundSegment Then
                        lastGoodPoint = New Point3D(startNewSeg.seg.P1.X, startNewSeg.seg.P1.Y)
                        newpolyStringGroup.pointList.Add(startNewSeg.seg.P0)
                        newpolyStringGroup.pointList.Add(startNewSeg.seg.P1)
                        context += 1

                        setSegmentAdded(indexedSegs, startNewSeg.guid)
                    Else
                        notComplete = False
                    End If
                End If
            End While
        End If
    End Sub

End Class
''' <summary>
''' Keeps one loaded image together with its path. With setAsThumbnail, the loaded image is replaced
''' by a 200 by 200 copy, stretched without keeping the aspect ratio. A file that fails to load
''' makes the constructor throw.
''' </summary>
Public Class bitmapStoreEntry
    Public filePath As String
    Public curBitmap As Bitmap
    Sub New(filePath As String, Optional setAsThumbnail As Boolean = False)
        Me.filePath = filePath
        Me.curBitmap = System.Drawing.Bitmap.FromFile(filePath)
        If setAsThumbnail Then
            Me.curBitmap = ResizeImage(Me.curBitmap, 200, 200)
        End If
    End Sub
    ''' <summary>
    ''' Cache lookup by exact path string: a hit returns the stored bitmap, and a miss loads, stores
    ''' and returns a new entry. The first call for a path decides its form, so a later call with a
    ''' different setAsThumbnail still gets the cached one. A load failure throws before anything is
    ''' added.
    ''' </summary>
    Public Shared Function returnBitmap(filePath As String, ByRef bitMapStore As List(Of bitmapStoreEntry), Optional setAsThumbnail As Boolean = False) As Bitmap
        Dim blnFoundBitmap = False
        For Each bitmaps In bitMapStore
            If bitmaps.filePath = filePath Then

                blnFoundBitmap = True
                Return bitmaps.curBitmap
            End If
        Next
        If Not blnFoundBitmap Then
            Dim newStoreEntry As New bitmapStoreEntry(filePath, setAsThumbnail)
            bitMapStore.Add(newStoreEntry)
            Return newStoreEntry.curBitmap

        Else

        End If
    End Function
    Function ResizeImage(img As Image, width As Integer, height As Integer) As Image
        ' Create a new bitmap with the desired dimensions
        Dim newBitmap As New Bitmap(width, height)

        ' Create a graphics object from the new bitmap
        Using g As Graphics = Graphics.FromImage(newBitmap)
            ' Set the rendering modes for resizing
            g.SmoothingMode = SmoothingMode.HighSpeed
            ' Low interpolation and the high-speed modes favour speed over quality.
            g.InterpolationMode = InterpolationMode.Low
            g.PixelOffsetMode = PixelOffsetMode.HighSpeed

            'Draw the original image onto the new bitmap
            g.DrawImage(img, New Rectangle(0, 0, width, height))
        End Using

        Return newBitmap
    End Function

    Function ResizeImage(img As Image, size As Size) As Image
        Return ResizeImage(img, size.Width, size.Height)
    End Function
    ''' <summary>
    ''' DirectCast to Image selects the Image overload; without it, this call would resolve to
    ''' itself and recurse.
    ''' </summary>
    Function ResizeImage(bmp As Bitmap, width As Integer, height As Integer) As Image
        Return ResizeImage(DirectCast(bmp, Image), width, height)
    End Function

    Function ResizeImage(bmp As Bitmap, size As Size) As Image
        Return ResizeImage(DirectCast(bmp, Image), size.Width, size.Height)
    End Function
End Class
