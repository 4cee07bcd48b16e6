' Lets the user pick a rectangle on a web satellite map, samples a regular grid of elevations
' inside it, and drapes the downloaded imagery into the drawing. Clicks on the map move `_status`
' through stages 1 (waiting for the top-left corner), 2 (waiting for the bottom-right corner) and
' 3 (area fixed); `defineArea` starts the sequence and the reset button returns it to 0. Projected
' X/Y and WGS84 lat/lng are converted back and forth by `getXY` and `getLatLng`, using either a
' .prj file or a named DotSpatial projection. On confirm, `setGridLatLngs` fills `_gridPoints`
' with elevated grid points and `createDrapedImage` saves a JPEG, its world file and the viewer
' settings, then inserts the image.
Imports GMap.NET
Imports devDept.Graphics
Imports System.Drawing.Imaging
Imports GMap.NET.MapProviders
Imports System.Runtime.InteropServices
Imports GMap.NET.WindowsForms
Imports DotSpatial.Projections
Imports GMap.NET.WindowsForms.Markers
Imports ardLibraries
Imports System.Text.Json
Imports GMap.NET.ObjectModel
Imports devDept.Geometry
Imports System.IO

Public Class AJEBfrmVisSatelliteSurface

    Private _Metres As Boolean = True
    ''' <summary>
    ''' Output of the form: one point per grid node that received an elevation, in projected X/Y
    ''' with `_elevationShift` added to Z. It is filled only by `setGridLatLngs`.
    ''' </summary>
    Public _gridPoints As New List(Of BELVETECGeom.point)
    ''' <summary>
    ''' Set only by the cancel button, so a caller can tell a cancelled close from one that followed
    ''' a completed import.
    ''' </summary>
    Public _cancelled As Boolean = False
    Private _topLeftX As Double
    Private _topLeftY As Double
    Private _bottomRightX As Double
    Private _bottomRightY As Double

    Private _PRJFile As String
    Private _UsePRJ As Boolean
    Private _ProjCategory As String
    Private _ProjProjection As String
    Private _dataPath As String
    Private _surfaceInterval As Integer = 10
    ''' <summary>
    ''' Selection stage held as a string; the comparisons with 1, 2 and 3 convert it to a number. 0
    ''' is idle, 1 waits for the top-left click, 2 waits for the bottom-right click, and 3 means the
    ''' area is fixed.
    ''' </summary>
    Private _status As String = "0"
    Private _transparency As Integer
    Private _colourR As Integer
    Private _colourG As Integer
    Private _colourB As Integer
    ''' <summary>
    ''' Default path only; `createDrapedImage` replaces it with a GUID-named file in the current
    ''' drawing's folder before any image is written.
    ''' </summary>
    Private imageFilePath As String = modPublics.zdat.filePaths.datafolder & "VisSatellite.jpg"
    Private imageWidth As Double
    Private imageHeight As Double
    Private imageWidthPX As Double
    Private imageHeightPX As Double
    ''' <summary>
    ''' Elevations filled by the elevations class in batches and matched to grid points by index, so
    ''' they must stay in the same order as the generated point list.
    ''' </summary>
    Private _elevations As New List(Of Double)
    Private _gridLats As New List(Of Double)
    Private _gridLngs As New List(Of Double)
    Private _elevationShift As Double
    Private _topLeftLat As Double
    Private _topLeftLng As Double
    Private _bottomRightLat As Double
    Private _bottomRightLng As Double
    Private _startTopLeftX As Double
    Private _startTopLeftY As Double
    Private _useStartPoint As Boolean = False
    ''' <summary>
    ''' Margin equal to 10% of the selected width and height. It is added to the top-left corner so
    ''' the view shows the area with space around it, and removed again before the grid is built.
    ''' </summary>
    Private bufferX As Double
    Private bufferY As Double
    ''' <summary>
    ''' Becomes true only after the bottom-right click and false again on reset; together with
    ''' `_topLeftX &lt;&gt; 0` it gates export and resize repositioning.
    ''' </summary>
    Private areaDefined As Boolean = False


    ''' <summary>
    ''' Only stores settings and prepares grid shifts; no map or projection work happens until the
    ''' form loads.
    ''' </summary>
    Sub New(PRJFile As String, DataPath As String, Transparency As Integer, ColourR As Integer, ColourG As Integer, ColourB As Integer, ElevationShift As Double,
            startTopLeftX As Double, startTopLefty As Double, useStartPoint As Boolean, Metres As Boolean, UsePRJ As Boolean, ProjCategory As String, ProjProjection As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' External datum grid-shift files are registered only when the folder exists, and
        ' missing-grid exceptions are switched off so reprojection continues without them.
        Dim folder As String = modPublics.zdat.filePaths.commonFolder & "GridShift"
        If Directory.Exists(folder) Then
            GridShift.InitializeExternalGrids(folder, False)
            GridShift.ThrowGridShiftMissingExceptions = False
        End If

        _UsePRJ = UsePRJ
        _ProjCategory = ProjCategory
        _ProjProjection = ProjProjection

        ' Add any initialization after the InitializeComponent() call.
        _PRJFile = PRJFile
        _dataPath = DataPath

        _transparency = Transparency
        _colourR = ColourR
        _colourG = ColourG
        _colourB = ColourB
        _elevationShift = ElevationShift
        _startTopLeftX = startTopLeftX
        _startTopLeftY = startTopLefty
        _useStartPoint = useStartPoint

        _Metres = Metres

    End Sub
    ''' <summary>
    ''' Fills the provider list, sets the map to fetch tiles from the server and keep a cache, and
    ''' chooses the initial view.
    ''' </summary>
    Private Sub AJEBfrmVisSatelliteSurface_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ToolStripcboMapProvidor.Items.Add("Bing Satellite")
        ToolStripcboMapProvidor.Items.Add("Bing Hybrid")
        ToolStripcboMapProvidor.Items.Add("Google Satellite")
        ToolStripcboMapProvidor.Items.Add("Google Hybrid")

        GMapControl1.CanDragMap = True
        GMapControl1.ShowCenter = False
        GMapControl1.MapProvider = BingSatelliteMapProvider.Instance

        With GMapControl1
            .MinZoom = 0
            .MaxZoom = 19
            .Zoom = 50
            .Manager.Mode = AccessMode.ServerAndCache
        End With

        ' With a start point the view is placed so that point sits at the top-left corner and a
        ' pin marks it; otherwise a place-name lookup centres the map. That lookup is not awaited,
        ' so the form finishes loading before the position arrives.
        If _useStartPoint Then
            updatePosition(_startTopLeftX, _startTopLeftY)
            addMarkerAtTopLeft()
        Else
            SetPositionByKeywords("Melbourne")
        End If
        belvetecTrans.evaluateForm(Me, True)

    End Sub
    ''' <summary>
    ''' Converts the stored start point from projected coordinates to lat/lng and adds a single blue
    ''' pushpin overlay there.
    ''' </summary>
    Private Sub addMarkerAtTopLeft()

        Dim lat As Double
        Dim lng As Double
        getLatLng(lat, lng, _startTopLeftX, _startTopLeftY, _PRJFile)

        Dim markers As New GMapOverlay("markers")
        Dim marker As New GMarkerGoogle(New PointLatLng(lat, lng), GMarkerGoogleType.blue_pushpin)
        markers.Markers.Add(marker)
        GMapControl1.Overlays.Add(markers)
        GMapControl1.Refresh()

        GMapControl1.Update()

    End Sub
    ''' <summary>
    ''' Converts a WGS84 lat/lng to projected X/Y in the configured system, either the .prj file or
    ''' the category/projection pair depending on `_UsePRJ`. The local named for WGS84 is passed as
    ''' the source of the reprojection, so the direction is geographic to projected.
    ''' </summary>
    Private Sub getXY(Lat As Double, Lng As Double, ByRef X As Double, ByRef Y As Double, PrjFile As String)

        Dim projectedSystems As New ProjectedSystems
        Dim sourceCoordinateSystem As ProjectionInfo
        Dim destinationCoordinateSystem As ProjectionInfo = KnownCoordinateSystems.Geographic.World.WGS1984

        If _UsePRJ = True Then
            sourceCoordinateSystem = ProjectionInfo.Open(PrjFile)
        Else
            sourceCoordinateSystem = projectedSystems.GetCategory(_ProjCategory).GetProjection(_ProjProjection)
        End If

        ' DotSpatial works on interleaved x,y pairs, so longitude goes first and latitude second.
        Dim xy() As Double = {Lng, Lat}
        Dim z() As Double = {0}

        ' Reprojects one point (start index 0, count 1) in place; the results are read back from
        ' the same array.
        Reproject.ReprojectPoints(xy, z, destinationCoordinateSystem, sourceCoordinateSystem, 0, 1)

        X = xy(0)
        Y = xy(1)

    End Sub
    ''' <summary>
    ''' Inverse of `getXY`: projected X/Y in the configured system to WGS84 lat/lng, with the array
    ''' read back as longitude then latitude.
    ''' </summary>
    Private Sub getLatLng(ByRef Lat As Double, ByRef Lng As Double, X As Double, Y As Double, PrjFile As String)

        Dim projectedSystems As New ProjectedSystems
        Dim sourceCoordinateSystem As ProjectionInfo
        Dim destinationCoordinateSystem As ProjectionInfo = KnownCoordinateSystems.Geographic.World.WGS1984

        If _UsePRJ = True Then
            sourceCoordinateSystem = ProjectionInfo.Open(PrjFile)
        Else
            sourceCoordinateSystem = projectedSystems.GetCategory(_ProjCategory).GetProjection(_ProjProjection)
        End If

        Dim xy() As Double = {X, Y}
        Dim z() As Double = {0}

        Reproject.ReprojectPoints(xy, z, sourceCoordinateSystem, destinationCoordinateSystem, 0, 1)

        Lat = xy(1)
        Lng = xy(0)

    End Sub
    ''' <summary>
    ''' Places the map so the projected point (X, y) lands at the control's top-left pixel. It first
    ''' centres the map on the point, measures how far the screen's top-left corner is from it in
    ''' projected units, then moves the centre east and south by that amount. Example: point (1000,
    ''' 5000); after centring, the top-left reads (800, 5150), giving shifts of 200 and 150 and a
    ''' new centre of (1200, 4850).
    ''' </summary>
    Private Sub updatePosition(X As Double, y As Double)

        Dim Lat As Double
        Dim Lng As Double
        getLatLng(Lat, Lng, X, y, _PRJFile)
        GMapControl1.Position = New PointLatLng(Lat, Lng)

        Dim XTopLeftCurrent As Double
        Dim YTopLeftCurrent As Double
        Dim currentPoint = GMapControl1.FromLocalToLatLng(0, 0)
        getXY(currentPoint.Lat, currentPoint.Lng, XTopLeftCurrent, YTopLeftCurrent, _PRJFile)

        ' Absolute values are used because the screen's top-left is always west and north of the
        ' centre on this north-up map, so the centre must move east (+X) and south (−Y).
        Dim shiftX = Math.Abs(X - XTopLeftCurrent)
        Dim shiftY = Math.Abs(y - YTopLeftCurrent)

        X = X + shiftX
        y = y - shiftY

        getLatLng(Lat, Lng, X, y, _PRJFile)
        GMapControl1.Position = New PointLatLng(Lat, Lng)

    End Sub

    ''' <summary>
    ''' Carries out the two-click area definition. The stage checks at the end advance `_status`
    ''' only one step per click.
    ''' </summary>
    Private Sub GMapControl1_MouseClick(sender As Object, e As MouseEventArgs) Handles GMapControl1.MouseClick

        Dim X As Double
        Dim Y As Double

        ' First click: records the top-left corner in both projected and geographic form, then
        ' scrolls it to the screen corner.
        If _status = 1 Then
            getXY(GMapControl1.FromLocalToLatLng(e.X, e.Y).Lat, GMapControl1.FromLocalToLatLng(e.X, e.Y).Lng, X, Y, _PRJFile)
            _topLeftX = X
            _topLeftY = Y

            _topLeftLat = GMapControl1.FromLocalToLatLng(e.X, e.Y).Lat
            _topLeftLng = GMapControl1.FromLocalToLatLng(e.X, e.Y).Lng
            updatePosition(_topLeftX, _topLeftY)
            ToolStripLabel1.Text = "        Specify the bottom-right corner of the area you would like to define."
        End If

        ' Second click: records the bottom-right corner, draws the selection, adds the buffer,
        ' locks dragging and reports the grid size.
        If _status = 2 Then

            areaDefined = True
            getXY(GMapControl1.FromLocalToLatLng(e.X, e.Y).Lat, GMapControl1.FromLocalToLatLng(e.X, e.Y).Lng, X, Y, _PRJFile)
            _bottomRightX = X
            _bottomRightY = Y

            _bottomRightLat = GMapControl1.FromLocalToLatLng(e.X, e.Y).Lat
            _bottomRightLng = GMapControl1.FromLocalToLatLng(e.X, e.Y).Lng

            'Paint polygon around region to be exported
            Dim prgn = New GMapOverlay("polygons")
            ' The corners are built from the two clicked lat/lng pairs in top-left, top-right,
            ' bottom-right, bottom-left order, so the drawn area is a lat/lng-aligned rectangle.
            Dim ps As New List(Of PointLatLng)
            ps.Add(New PointLatLng(_topLeftLat, _topLeftLng))
            ps.Add(New PointLatLng(_topLeftLat, _bottomRightLng))
            ps.Add(New PointLatLng(_bottomRightLat, _bottomRightLng))
            ps.Add(New PointLatLng(_bottomRightLat, _topLeftLng))

            Dim polygon = New GMapPolygon(ps, "DefinedArea")
            polygon.Fill = New SolidBrush(Color.FromArgb(50, Color.Red))
            polygon.Stroke = New Pen(Color.Red, 1)
            prgn.Polygons.Add(polygon)
            GMapControl1.Overlays.Add(prgn)

            Dim topLeftPoint = New BELVETECGeom.point
            Dim topRightPoint = New BELVETECGeom.point
            Dim bottomRightPoint = New BELVETECGeom.point
            Dim bottomLeftPoint = New BELVETECGeom.point

            getXY(_topLeftLat, _topLeftLng, topLeftPoint.X, topLeftPoint.Y, _PRJFile)

            getXY(_topLeftLat, _bottomRightLng, topRightPoint.X, topRightPoint.Y, _PRJFile)

            getXY(_bottomRightLat, _bottomRightLng, bottomRightPoint.X, bottomRightPoint.Y, _PRJFile)

            getXY(_bottomRightLat, _topLeftLng, bottomLeftPoint.X, bottomLeftPoint.Y, _PRJFile)

            ' Buffer is 10% of the projected width and height. Example: an area 500 wide and 300
            ' tall gives bufferX 50 and bufferY 30; top-left moves 50 west (−X) and 30 north (+Y).
            bufferX = Math.Abs(topLeftPoint.X - topRightPoint.X) * 0.1
            bufferY = Math.Abs(topLeftPoint.Y - bottomLeftPoint.Y) * 0.1
            'Adjust top left - apply 10% buffer
            _topLeftX = _topLeftX - bufferX
            _topLeftY = _topLeftY + bufferY
            updatePosition(_topLeftX, _topLeftY)

            GMapControl1.CanDragMap = False

            ' This count uses `_topLeftX` and `_topLeftY` after the buffer has been applied.
            Dim pointCount As Integer = returnPointCount()
            If BELVETECVisSettings.UseElevationsKey = False And pointCount > 50000 Then
                ToolStripLabel1.Text = "Point count: " & pointCount & " (Point limit of 50000 reached)"
            Else
                ToolStripLabel1.Text = "Point count: " & pointCount
            End If

        End If

        ' The 2→3 check must come before the 1→2 check; in the other order one click at stage 1
        ' would jump straight to stage 3.
        If _status = 2 Then
            _status = 3
        End If

        If _status = 1 Then
            _status = 2
        End If

    End Sub
    ''' <summary>
    ''' Returns how many grid nodes the current corners and interval produce, by building the same
    ''' grid as `setGridLatLngs`. Non-numeric or empty interval text fails the conversion, and an
    ''' interval of 0 makes the division infinite and the Integer conversion overflow, so callers
    ''' must catch.
    ''' </summary>
    Private Function returnPointCount() As Integer

        _surfaceInterval = txtSurfaceInterval.Text

        Dim pointList As New List(Of Point2D)
        ' The Double quotient is rounded to the nearest integer. The loops run from 0 to cols and
        ' 0 to rows inclusive, so the count is (cols+1)×(rows+1). Example: 500 by 300 at interval
        ' 10 gives 51 × 31 = 1581 nodes.
        Dim cols As Integer = Math.Abs((_topLeftX - _bottomRightX) / _surfaceInterval)
        Dim rows As Integer = Math.Abs((_topLeftY - _bottomRightY) / _surfaceInterval)

        Dim X As Double = _topLeftX
        Dim Y As Double = _bottomRightY
        ' Columns advance east from the top-left X, and each column runs north from the
        ' bottom-right Y, so points are ordered column by column.
        For i = 0 To cols
            Y = _bottomRightY
            For j = 0 To rows
                pointList.Add(New Point2D(X, Y))
                Y = Y + _surfaceInterval
            Next
            X = X + _surfaceInterval
        Next

        Return pointList.Count

    End Function
    ''' <summary>
    ''' Removes the view buffer, builds the grid, fetches elevations in batches and fills
    ''' `_gridPoints`. `aContinue` comes back False when the point limit stops the run. `_topLeftX =
    ''' 0` is treated as "nothing selected", and then the method does nothing beyond removing the
    ''' buffer.
    ''' </summary>
    Private Sub setGridLatLngs(ByRef aContinue As Boolean)

        ' Undoes the buffer added on the second click so the grid covers only the selected area;
        ' the caller adds the buffer back afterwards.
        _topLeftX = _topLeftX + bufferX
        _topLeftY = _topLeftY - bufferY

        If _topLeftX <> 0 Then

            _surfaceInterval = txtSurfaceInterval.Text
            _gridLats.Clear()
            _gridLngs.Clear()
            _elevations.Clear()
            Dim pointList As New List(Of Point2D)
            Dim cols As Integer = Math.Abs((_topLeftX - _bottomRightX) / _surfaceInterval)
            Dim rows As Integer = Math.Abs((_topLeftY - _bottomRightY) / _surfaceInterval)

            Dim X As Double = _topLeftX
            Dim Y As Double = _bottomRightY
            For i = 0 To cols
                Y = _bottomRightY
                For j = 0 To rows
                    pointList.Add(New Point2D(X, Y))
                    Y = Y + _surfaceInterval
                Next
                X = X + _surfaceInterval
            Next

            ToolStripProgressBar1.Visible = True
            ToolStripLabel1.Text = "        Calculating elevations..."
            Application.DoEvents()

            Dim lat As Double
            Dim lng As Double
            Dim c As Integer = 0
            Dim ctmp As Integer = 0

            ' Without an elevations API key the grid is capped at 50000 points. Above that, no
            ' elevations are requested and `_gridPoints` is left unchanged.
            If pointList.Count > 50000 And BELVETECVisSettings.UseElevationsKey = False Then
                aContinue = False
                MsgBox("Point limit reached. Either increase the surface interval or define a smaller region." & vbCrLf & vbCrLf & _
                       "Alternatively, you can specify an API Key in the Viewer Settings to increase point limit.", _
                      MsgBoxStyle.Information, "Satellite Surface")
            End If

            If aContinue Then
                For Each pt In pointList
                    Try
                        ' Elevations are requested in batches of 200. A full batch is sent at the
                        ' start of the next iteration, before the current point is queued, and the
                        ' lat/lng lists are then cleared while `_elevations` keeps accumulating.
                        If ctmp = 200 Then
                            Dim elevationsClass = New AJEBclsSatelliteElevations(_dataPath, _Metres)
                            elevationsClass.getElevations(_gridLats, _gridLngs, _elevations)
                            ctmp = 0
                            _gridLats.Clear()
                            _gridLngs.Clear()
                        End If
                        getLatLng(lat, lng, pt.X, pt.Y, _PRJFile)
                        _gridLats.Add(lat)
                        _gridLngs.Add(lng)
                        ctmp += 1
                        c += 1
                        ' The fraction is computed in Double and converted to a 0–100 percentage
                        ' for the progress bar. Any exception for a point is swallowed, so that
                        ' point is simply not queued.
                        ToolStripProgressBar1.Value = (c / pointList.Count * 100)
                    Catch ex As Exception
                    End Try
                Next

                'do the last bit
                If ctmp > 1 Then
                    Dim elevationsClass = New AJEBclsSatelliteElevations(_dataPath, _Metres)
                    elevationsClass.getElevations(_gridLats, _gridLngs, _elevations)
                End If


                ' Pairs each grid point with the elevation at the same index. If `_elevations` is
                ' shorter, the lookup throws, the point is skipped and `e` does not advance.
                Dim e As Integer = 0
                For Each pt In pointList
                    Try
                        x = pt.X
                        y = pt.Y
                        Dim z As Double = _elevations.Item(e) + _elevationShift
                        _gridPoints.Add(New BELVETECGeom.point(x, y, z))
                        e += 1
                    Catch ex As Exception

                    End Try
                Next
            End If

            ToolStripProgressBar1.Visible = False
            ToolStripProgressBar1.Value = 0
            ToolStripLabel1.Text = ""

        End If

    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        searchGMap()
    End Sub

    Private Sub ToolStripTextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ToolStripTextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            searchGMap()
        End If
    End Sub
    ''' <summary>
    ''' Clears overlays, allows dragging again and sets stage 1 so the next map click is taken as
    ''' the top-left corner.
    ''' </summary>
    Private Sub defineArea()
        Try
            GMapControl1.Overlays.Clear()
        Catch ex As Exception

        End Try
        GMapControl1.CanDragMap = True
        ToolStripLabel1.Text = "        Specify the top-left corner of the area you would like to define."
        _status = 1
    End Sub
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        defineArea()
    End Sub

    ''' <summary>
    ''' Once the area is fixed, zooming would shift the view, so the stored buffered top-left is
    ''' pinned back to the screen corner.
    ''' </summary>
    Private Sub GMapControl1_OnMapZoomChanged() Handles GMapControl1.OnMapZoomChanged
        If _status = 3 Then
            updatePosition(_topLeftX, _topLeftY)
        End If
    End Sub

    ''' <summary>
    ''' Clears the selection and returns to stage 0. The view is then repositioned to the last
    ''' stored top-left.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        Try
            GMapControl1.Overlays.Clear()
        Catch ex As Exception

        End Try
        _status = 0
        GMapControl1.CanDragMap = True
        areaDefined = False
        ToolStripLabel1.Text = ""
        updatePosition(_topLeftX, _topLeftY)
    End Sub

    Private Sub txtSurfaceInterval_Click(sender As Object, e As EventArgs) Handles txtSurfaceInterval.Click
    End Sub

    Private Sub GMapControl1_Load(sender As Object, e As EventArgs) Handles GMapControl1.Load
    End Sub

    Private Sub ToolStripTextBox1_Click(sender As Object, e As EventArgs) Handles ToolStripTextBox1.Click
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        _cancelled = True
        Me.Close()
    End Sub

    Private Sub ToolStripcboMapProvidor_Click(sender As Object, e As EventArgs) Handles ToolStripcboMapProvidor.Click
    End Sub

    ''' <summary>
    ''' Runs the whole import. It builds the elevation grid, restores the buffered view, captures
    ''' the imagery and drapes it, then closes the form; the form stays open if the point limit
    ''' stops the run.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click

        Dim aContinue = True
        If _topLeftX <> 0 And areaDefined Then

            setGridLatLngs(aContinue)

            If aContinue Then
                Try
                    GMapControl1.Overlays.Clear()
                Catch ex As Exception

                End Try

                ' Re-adds the buffer removed by `setGridLatLngs` so the imagery is captured from
                ' the same buffered view the user confirmed.
                _topLeftX = _topLeftX - bufferX
                _topLeftY = _topLeftY + bufferY
                updatePosition(_topLeftX, _topLeftY)

                System.Threading.Thread.Sleep(1000)

                ToolStripLabel1.Text = "Downloading aerial imagery..."
                Application.DoEvents()

                ' `True` selects tile-by-tile download at a chosen zoom rather than a screenshot
                ' of the control.
                createDrapedImage(True)
                Me.Close()
            End If

        Else
            MsgBox("No area has been defined.", MsgBoxStyle.Information, "Satellite Surface")
        End If

    End Sub

    ''' <summary>
    ''' Keeps the selected area at the top-left corner when the window size changes.
    ''' </summary>
    Private Sub AJEBfrmVisSatelliteSurface_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        If _topLeftX <> 0 And areaDefined Then
            updatePosition(_topLeftX, _topLeftY)
        End If
    End Sub
    ''' <summary>
    ''' Stitches provider tiles covering the current view at `zoomLevel` into one JPEG, and records
    ''' its pixel size for the world file. It returns True on any failure, including a bitmap too
    ''' large to allocate, and False on success.
    ''' </summary>
    Private Function downloadTiledImages(fileName As String, zoomLevel As Integer) As Boolean

        Try
            Dim errorMsg As Boolean = False

            ' Create a list of points (tiles) to download from
            Dim tileList As New List(Of GPoint)
            tileList.Clear()
            ' Tile indices cover the control's visible lat/lng area at the requested zoom, which
            ' can differ from the on-screen zoom.
            tileList.AddRange(GMapControl1.MapProvider.Projection.GetAreaTileList(GMapControl1.ViewArea, zoomLevel, 0))
            tileList.TrimExcess()

            ' Determine image size
            Dim topLeftPx As GPoint = GMapControl1.MapProvider.Projection.FromLatLngToPixel(GMapControl1.ViewArea.LocationTopLeft, zoomLevel)
            Dim rightButtomPx As GPoint = GMapControl1.MapProvider.Projection.FromLatLngToPixel(GMapControl1.ViewArea.Bottom, GMapControl1.ViewArea.Right, zoomLevel)
            ' Image size in pixels is the difference between the view's top-left and bottom-right
            ' pixel positions at that zoom; each zoom step doubles both sides.
            Dim imgWidthHeight As New GPoint(rightButtomPx.X - topLeftPx.X, rightButtomPx.Y - topLeftPx.Y)
            Dim maxOfTiles As GSize = GMapControl1.MapProvider.Projection.GetTileMatrixMaxXY(zoomLevel)


            Dim type As Short = 0
            Dim extraPx As Integer = 0

            Using bmpDestination As New Bitmap(CInt(imgWidthHeight.X + extraPx * 2), CInt((imgWidthHeight.Y + extraPx * 2)))

                Using gfx As Graphics = Graphics.FromImage(bmpDestination)
                    gfx.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    gfx.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

                    Dim i As Integer = 0
                    For Each p As GPoint In tileList
                        For Each provider As GMapProvider In GMapControl1.MapProvider.Overlays
                            Dim tileOk As Boolean = False
                            Dim tileImg As GMapImage = Nothing
                            Dim Ex As Exception
                            ' For providers that count tile rows from the bottom, the row is
                            ' flipped using the largest tile index at this zoom.
                            If (provider.InvertedAxisY) Then
                                tileImg = TryCast(GMaps.Instance.GetImageFrom(provider, New GPoint(p.X, maxOfTiles.Height - p.Y), zoomLevel, Ex), GMapImage)
                            Else
                                tileImg = TryCast(GMaps.Instance.GetImageFrom(provider, p, zoomLevel, Ex), GMapImage)
                            End If

                            If (tileImg IsNot Nothing) Then
                                Using (tileImg)
                                    ' Each tile is drawn at its global pixel origin minus the
                                    ' view's top-left pixel. Example: with 256-pixel tiles, column
                                    ' 1000 starts at 256000, and with topLeftPx.X 255900 it is
                                    ' drawn at x = 100. The tile width is used for y as well,
                                    ' which assumes square tiles.
                                    Dim x As Long = ((p.X * GMapControl1.MapProvider.Projection.TileSize.Width) - topLeftPx.X + extraPx)
                                    Dim y As Long = ((p.Y * GMapControl1.MapProvider.Projection.TileSize.Width) - topLeftPx.Y + extraPx)
                                    Dim conti As Boolean = True

                                    gfx.DrawImage(tileImg.Img, x, y, GMapControl1.MapProvider.Projection.TileSize.Width, GMapControl1.MapProvider.Projection.TileSize.Height)
                                End Using
                            End If
                        Next
                    Next
                End Using

                ' The pixel dimensions are kept only when the save succeeds; a failed save reports
                ' an error.
                Try
                    bmpDestination.Save(fileName, ImageFormat.Jpeg)
                    imageWidthPX = bmpDestination.Width
                    imageHeightPX = bmpDestination.Height
                Catch ex As Exception
                    errorMsg = True
                End Try


            End Using
            Return errorMsg
        Catch ex As Exception
            Return True
        End Try

    End Function
    ''' <summary>
    ''' Measures the current view in projected units, downloads the imagery (falling back to lower
    ''' zooms if needed), records its placement in the viewer settings and a world file, and inserts
    ''' it into the drawing at the projected top-right corner with the computed rotation.
    ''' </summary>
    Private Sub createDrapedImage(downloadHighQuality As Boolean)

        Dim iFilename As String = "VisSatellite_" & BELVETECUtilities.GenerateGUID
        imageFilePath = BELVETECUtilities.returnCurrentDWGDirectory() & iFilename & ".jpg"

        'Find rotation
        'Get Lats and Lngs of top-left and bottom-right
        Dim tl As PointLatLng = GMapControl1.ViewArea.LocationTopLeft
        ' Four view corners in lat/lng; top-right and bottom-left are assembled from the top-left
        ' and right-bottom coordinates.
        Dim tr As New PointLatLng(GMapControl1.ViewArea.LocationTopLeft.Lat, GMapControl1.ViewArea.LocationRightBottom.Lng)
        Dim br As PointLatLng = GMapControl1.ViewArea.LocationRightBottom
        Dim bl As New PointLatLng(GMapControl1.ViewArea.Bottom, GMapControl1.ViewArea.LocationTopLeft.Lng)

        'Get screen coordinates of top-left and bottom-right
        Dim pTRX As Double
        Dim pTRY As Double
        getXY(tr.Lat, tr.Lng, pTRX, pTRY, _PRJFile)
        Dim pTLX As Double
        Dim pTLY As Double
        getXY(tl.Lat, tl.Lng, pTLX, pTLY, _PRJFile)
        Dim pTR As New devDept.Geometry.Point2D(pTRX, pTRY)
        Dim pTL As New devDept.Geometry.Point2D(pTLX, pTLY)
        Dim segWidth As New devDept.Geometry.Segment2D(pTR, pTL)

        ' Width is the projected distance between top-right and top-left, and height (below) the
        ' distance between top-left and bottom-left, so both are in the projection's units rather
        ' than degrees.
        imageWidth = segWidth.Length

        getXY(tl.Lat, tl.Lng, pTRX, pTRY, _PRJFile)
        Dim pBLX As Double
        Dim pBLY As Double
        getXY(bl.Lat, bl.Lng, pBLX, pBLY, _PRJFile)
        Dim pTL2 As New devDept.Geometry.Point2D(pTRX, pTRY)
        Dim pBL2 As New devDept.Geometry.Point2D(pBLX, pBLY)
        Dim segHeight As New devDept.Geometry.Segment2D(pTL2, pBL2)
        imageHeight = segHeight.Length

        getXY(bl.Lat, bl.Lng, pBLX, pBLY, _PRJFile)
        Dim p2BL As New BELVETECGeom.point(pBLX, pBLY)

        Dim pBRX As Double
        Dim pBRY As Double
        getXY(br.Lat, br.Lng, pBRX, pBRY, _PRJFile)
        Dim p2BR As New BELVETECGeom.point(pBRX, pBRY)

        ' Rotation is the direction of the bottom edge in the projected plane, which captures how
        ' far the map's north-up grid is turned against the projection grid.
        Dim angle As Double = BELVETECUtilities.returnAngleBetweenPoints(p2BL, p2BR)

        'Keep gmap just above antialising level
        Dim zoomLevel As Integer = 19
        Dim res As DialogResult
        ' Zoom 19 is the default. For views wider than 500 projected units the user may choose 16;
        ' each zoom step down halves the pixel size of the download.
        If imageWidth > 500 Then
            res = MessageBox.Show("It might take a few minutes to download aerial imagery. Would you like to download at a lower quality?", _
                                  "Aerial Imagery", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If res = DialogResult.Yes Then
                zoomLevel = 16
            End If
        End If


        Dim imageTooLarge As Boolean = False
        If downloadHighQuality Then
            imageTooLarge = downloadTiledImages(imageFilePath, zoomLevel)
        Else
            Try
                Dim img As Drawing.Image = GMapControl1.ToImage
                System.Threading.Thread.Sleep(100)
                img.Save(imageFilePath, System.Drawing.Imaging.ImageFormat.Jpeg)
                img.Dispose()
            Catch ex As Exception

            End Try
        End If

        ' On failure the download is retried at three and then seven levels below the chosen zoom.
        ' Example: 19 falls back to 16 and then 12, while 16 falls back to 13 and then 9. If all
        ' attempts fail, nothing is inserted.
        If imageTooLarge Then
            imageTooLarge = False
            MsgBox("Area too large for high quality imagery. Attempting lower quality download.")
            imageTooLarge = downloadTiledImages(imageFilePath, zoomLevel - 3)
            If imageTooLarge Then
                imageTooLarge = False
                imageTooLarge = downloadTiledImages(imageFilePath, zoomLevel - 7)
            End If

            If imageTooLarge Then
                Exit Sub
            End If

        End If


        Try

            Try
                'Create new model viewer
                If Not File.Exists(modPublics.zdat.filePaths.datafolder & "modelViewer.dat") Then
                    BELVETECVisLocalMVSettings.resetSettings()
                    BELVETECVisLocalMVSettings.setupDefaultLighting()
                End If
            Catch
            End Try

            'Write to model viewer data settings
            getXY(tr.Lat, tr.Lng, pTRX, pTRY, _PRJFile)
            ' The image path, projected size, top-right anchor, negated rotation, colour and
            ' projection choice are stored as the viewer's base surface.
            BELVETECVisLocalMVSettings.baseSurface.imagePath = imageFilePath
            BELVETECVisLocalMVSettings.baseSurface.width = imageWidth
            BELVETECVisLocalMVSettings.baseSurface.height = imageHeight
            BELVETECVisLocalMVSettings.baseSurface.X = pTRX
            BELVETECVisLocalMVSettings.baseSurface.Y = pTRY
            BELVETECVisLocalMVSettings.baseSurface.rotation = angle * -1
            BELVETECVisLocalMVSettings.baseSurface.transparency = _transparency
            BELVETECVisLocalMVSettings.baseSurface.colourR = _colourR
            BELVETECVisLocalMVSettings.baseSurface.colourG = _colourG
            BELVETECVisLocalMVSettings.baseSurface.colourB = _colourB

            BELVETECVisLocalMVSettings.prjFile = _PRJFile
            BELVETECVisLocalMVSettings.usePrj = _UsePRJ
            BELVETECVisLocalMVSettings.projCategory = _ProjCategory
            BELVETECVisLocalMVSettings.projSystem = _ProjProjection

            ' The settings are written back only when the viewer data file exists.
            If File.Exists(modPublics.zdat.filePaths.datafolder & "modelViewer.dat") Then
                BELVETECVisLocalMVSettings.write(modPublics.zdat.filePaths.datafolder & "modelViewer.dat")
            End If

            'Write to world file
            Dim pixelSizeX As Double = imageWidth / imageWidthPX
            Dim pixelSizeY As Double = imageHeight / imageHeightPX

            Dim fileName As String = BELVETECUtilities.returnCurrentDWGDirectory() & iFilename & ".jgw"
            Dim writer As New StreamWriter(fileName)
            ' World file lines follow the standard order: x scale, y-rotation, x-rotation,
            ' negative y scale, then the x and y of the top-left. 0.0174533 converts degrees to
            ' radians; with the Tan(0) term at zero, the third line reduces to pixelSizeY ×
            ' sin(angle).
            writer.WriteLine(pixelSizeX * Math.Cos((angle) * 0.0174533))
            writer.WriteLine(pixelSizeX * Math.Sin((angle) * 0.0174533))
            writer.WriteLine(-pixelSizeY * ((Math.Tan(0 * 0.0174533) * Math.Cos(angle * 0.0174533)) - Math.Sin(angle * 0.0174533)))
            writer.WriteLine(-1 * pixelSizeY)
            writer.WriteLine(_topLeftX)
            writer.WriteLine(_topLeftY)
            writer.Close()

            ' The map control is disposed here and the field set to Nothing, so nothing after this
            ' point may use it.
            GMapControl1.Dispose()
            GMapControl1 = Nothing

        Catch

        End Try

        Try
            Dim topRightX As Double
            Dim topRightY As Double
            getXY(tr.Lat, tr.Lng, topRightX, topRightY, _PRJFile)
            Dim fName As String = imageFilePath
            AJEBCADUtilities.insertImage(New Point2D(topRightX, topRightY), imageWidth, imageHeight, fName, angle)
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Refreshes the point-count label as the interval is typed. Conversion or overflow errors from
    ''' partial, empty or zero input are swallowed, leaving the previous label.
    ''' </summary>
    Private Sub txtSurfaceInterval_TextChanged(sender As Object, e As EventArgs) Handles txtSurfaceInterval.TextChanged

        Try
            Dim pointCount As Integer = returnPointCount()
            If BELVETECVisSettings.UseElevationsKey = False And pointCount > 50000 Then
                ToolStripLabel1.Text = "Point count: " & pointCount & " (Point limit of 50000 reached)"
            Else
                ToolStripLabel1.Text = "Point count: " & pointCount
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub GMapControl1_MouseCaptureChanged(sender As Object, e As EventArgs) Handles GMapControl1.MouseCaptureChanged
    End Sub

    ''' <summary>
    ''' Switches the tile provider by the combo text. The Google entries take their API key from the
    ''' viewer settings, and the two credential-based providers are selected only when a user name
    ''' is configured; otherwise a message is shown and the current provider stays.
    ''' </summary>
    Private Sub ToolStripcboMapProvidor_TextChanged(sender As Object, e As EventArgs) Handles ToolStripcboMapProvidor.TextChanged


        Select Case ToolStripcboMapProvidor.Text
            Case ("Open Street Map")
                GMapControl1.MapProvider = OpenStreetMapQuestSatelliteProvider.Instance
            Case ("Bing Satellite")
                GMapControl1.MapProvider = BingSatelliteMapProvider.Instance
            Case ("Bing Hybrid")
                GMapControl1.MapProvider = BingHybridMapProvider.Instance
            Case ("Google Satellite")
                GoogleSatelliteMapProvider.Instance.ApiKey = BELVETECVisSettings.GoogleMapsAPI
                GMapControl1.MapProvider = GoogleSatelliteMapProvider.Instance
            Case ("Google Hybrid")
                GoogleSatelliteMapProvider.Instance.ApiKey = BELVETECVisSettings.GoogleMapsAPI
                GMapControl1.MapProvider = GoogleHybridMapProvider.Instance
            Case ("NearMap Satellite")
                If BELVETECVisSettings.NearMapUserName = "" Then
                    ToolStripLabel1.Text = "Please specify NearMap login credentials in the 'Viewer Settings'."
                Else
                    NearSatelliteMapProvider.Instance.ForceBasicHttpAuthentication(BELVETECVisSettings.NearMapUserName, BELVETECVisSettings.NearMapPassword)
                    GMapControl1.MapProvider = NearSatelliteMapProvider.Instance
                End If
            Case ("NearMap Hybrid")
                If BELVETECVisSettings.NearMapUserName = "" Then
                    ToolStripLabel1.Text = "Please specify NearMap login credentials in the 'Viewer Settings'."
                Else
                    NearSatelliteMapProvider.Instance.ForceBasicHttpAuthentication(BELVETECVisSettings.NearMapUserName, BELVETECVisSettings.NearMapPassword)
                    GMapControl1.MapProvider = NearHybridMapProvider.Instance
                End If

        End Select

        ' Both the global tile manager and this control are set to fetch from the server and keep
        ' a cache after each switch.
        GMaps.Instance.Mode = AccessMode.ServerAndCache
        GMapControl1.Manager.Mode = AccessMode.ServerAndCache
        GMapControl1.Refresh()

    End Sub

    Private Sub GMapControl1_OnPolygonLeave(item As GMapPolygon) Handles GMapControl1.OnPolygonLeave
    End Sub
    ''' <summary>
    ''' Geocodes a place name through the public OpenStreetMap Nominatim search, taking only the
    ''' first match, and centres the map on it. The request URL passes through `WebAddress` first.
    ''' It returns True only when a result was applied; HTTP errors, empty results and parse
    ''' failures all return False.
    ''' </summary>
    Public Async Function SetPositionByKeywords(ByVal searchWord As String) As Task(Of Boolean)

        Try
            Using client As New System.Net.Http.HttpClient()
                Dim KeyWord As String = searchWord

                ' Add custom User-Agent (required by Nominatim)
                client.DefaultRequestHeaders.UserAgent.ParseAdd("CEZ/1.1 (mailto:contact@mail.example)")

                ' Build the request URL
                Dim url As String = $"https://nominatim.openstreetmap.org/search?q={Uri.EscapeDataString(KeyWord)}&format=json&limit=1"

                ' Perform the GET request
                Dim response = Await client.GetAsync(BELVETECVisSettings.WebAddress(url))

                If response.IsSuccessStatusCode Then
                    Dim json = Await response.Content.ReadAsStringAsync()

                    ' Parse JSON
                    Dim document = JsonDocument.Parse(json)
                    Dim root = document.RootElement

                    ' The response is a JSON array; an empty array means no match.
                    If root.GetArrayLength() > 0 Then
                        Dim firstResult = root(0)
                        ' Nominatim returns coordinates as strings, so they are parsed with the
                        ' invariant culture, which stays correct on systems using a comma decimal
                        ' separator.
                        Dim lat As Double = Double.Parse(firstResult.GetProperty("lat").GetString(), Globalization.CultureInfo.InvariantCulture)
                        Dim lon As Double = Double.Parse(firstResult.GetProperty("lon").GetString(), Globalization.CultureInfo.InvariantCulture)

                        Dim location As New PointLatLng(lat, lon)

                        ' Apply to GMapControl
                        GMapControl1.Position = location
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Dim errorMsg = Await response.Content.ReadAsStringAsync()
                    Return False
                End If
            End Using
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs the lookup from the search box; its result is not used, and failure simply leaves the
    ''' map where it was.
    ''' </summary>
    Private Async Sub searchGMap()
        Dim searchResult = Await SetPositionByKeywords(ToolStripTextBox1.Text)
    End Sub

End Class
