' Lets the user frame an area on a web satellite map, stitches that view's imagery into a JPEG,
' georeferences it in a projected coordinate system and inserts it into the drawing. It can also
' record the image as the model viewer's base surface. getXY and getLatLng convert between WGS84
' and the projected system. That system comes from a .prj file or from a named DotSpatial category
' and system, depending on usePRJ. topLeftX/topLeftY is the shared projected anchor that Load,
' zoom, resize and the download button read and update. createDrapedImage measures the view, calls
' downloadTiledImages, writes a .jgw world file and inserts the image.
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports devDept.Geometry
Imports ardLibraries
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Math
Imports DotSpatial.Projections
Imports System.Threading
Imports System.Net.WebRequestMethods

Public Class AJEBfrmVisSatelliteImage
    ''' <summary>
    ''' Read in Load, so it must be set before the form is shown. When True, the map is freely
    ''' navigable, the anchor is re-taken from the view's top-left corner on zoom and download, and
    ''' the base-surface settings are left untouched.
    ''' </summary>
    Public InserttoCADOnly As Boolean = False
    ''' <summary>
    ''' Selects the projection source in getXY and getLatLng: True opens prjFileName, False looks up
    ''' projCategory and projSystem by name.
    ''' </summary>
    Private usePRJ As Boolean
    Private projCategory As String
    Private projSystem As String
    Private prjFileName As String
    ''' <summary>
    ''' Projected anchor corner. In insert-only mode, the pair 0,0 means no stored location, and
    ''' Load then geocodes a default place instead.
    ''' </summary>
    Private topLeftX As Double
    Private topLeftY As Double
    Private bottomRightX As Double
    Private bottomRightY As Double
    Private baseSurface As String
    ''' <summary>
    ''' Ground size of the captured view in projected units, set by createDrapedImage. The pixel
    ''' sizes are set only when downloadTiledImages saves successfully, and the world-file scale
    ''' divides the ground size by them.
    ''' </summary>
    Private imageWidth As Double
    Private imageHeight As Double
    Private imageWidthPX As Double
    Private imageHeightPX As Double

    Private Transparency As Integer
    Private ColourR As Integer
    Private ColourG As Integer
    Private ColourB As Integer
    ''' <summary>
    ''' updatePosition exits while this is True, so resize events raised before the constructor
    ''' finishes do not reproject with unset fields.
    ''' </summary>
    Private loading As Boolean = True
    Private imageFilePath As String

#Region "Form Control"
    Public Sub New(ByVal _prjFileName As String, ByVal _topLeftX As Double, ByVal _topLeftY As Double, ByVal _Transparency As Integer, ByVal _ColourR As Integer, ByVal _ColourG As Integer, ByVal _ColourB As Integer, ByVal _BaseSurface As String, ByVal _UsePRJ As Boolean, ByVal _ProjCategory As String, ByVal _ProjProjection As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' If the optional grid-shift folder exists, DotSpatial loads its external grids and stops
        ' throwing when a grid is missing, so reprojection continues without it.
        Dim gridShiftData As String = zdat.filePaths.commonFolder & "GridShift"
        If IO.Directory.Exists(gridShiftData) Then
            GridShift.InitializeExternalGrids(gridShiftData, False)
            GridShift.ThrowGridShiftMissingExceptions = False
        End If

        ' Add any initialization after the InitializeComponent() call.
        usePRJ = _UsePRJ
        projCategory = _ProjCategory
        projSystem = _ProjProjection
        prjFileName = _prjFileName


        topLeftX = _topLeftX
        topLeftY = _topLeftY


        Transparency = _Transparency
        ColourR = _ColourR
        ColourG = _ColourG
        ColourB = _ColourB
        baseSurface = _BaseSurface

        ' The control starts on Bing satellite tiles fetched from the server only. Load may later
        ' switch insert-only mode to server-and-cache.
        GMapControl1.ShowCenter = False
        GMapControl1.MapProvider = GMap.NET.MapProviders.BingSatelliteMapProvider.Instance
        With GMapControl1
            .MinZoom = 0
            .MaxZoom = 19
            .Zoom = 50
            .Manager.Mode = AccessMode.ServerOnly
        End With

        loading = False
    End Sub

    ''' <summary>
    ''' Returns True on failure, the opposite of a success flag. Any exception, including a bitmap
    ''' too large to allocate at a high zoom, lands in the outer Catch and returns True. That return
    ''' is what drives the caller's lower-zoom retries.
    ''' </summary>
    Private Function downloadTiledImages(ByVal fileName As String, ByVal zoomLevel As Integer) As Boolean
        Try
            Dim Failure As Boolean = False
            Dim Points As List(Of GPoint) = New List(Of GPoint)
            Points.Clear()

            ' Lists every tile index covering the current view at the requested zoom, with zero
            ' padding tiles.
            Points.AddRange(GMapControl1.MapProvider.Projection.GetAreaTileList(GMapControl1.ViewArea, zoomLevel, 0))
            Points.TrimExcess()

            ' The view's corners in global pixel coordinates at this zoom; their difference sizes
            ' the output bitmap. Each extra zoom level doubles both sides, so the bitmap grows
            ' fourfold per level.
            Dim topLeftPx As GPoint = GMapControl1.MapProvider.Projection.FromLatLngToPixel(GMapControl1.ViewArea.LocationTopLeft, zoomLevel)
            Dim bottomRightPx As GPoint = GMapControl1.MapProvider.Projection.FromLatLngToPixel(GMapControl1.ViewArea.Bottom, GMapControl1.ViewArea.Right, zoomLevel)
            Dim areaSizePx As GPoint = New GPoint(bottomRightPx.X - topLeftPx.X, bottomRightPx.Y - topLeftPx.Y)
            ' The tile grid's maximum index, used to flip Y for overlays whose tile rows count
            ' from the bottom.
            Dim TileMAX As GSize = GMapControl1.MapProvider.Projection.GetTileMatrixMaxXY(zoomLevel)

            '+ ONE extra tile on each side, just in case
            Dim AdditionalSizePx As Integer = 0

            Using bmpDestination As Bitmap = New Bitmap(CInt(areaSizePx.X + AdditionalSizePx * 2), CInt(areaSizePx.Y + AdditionalSizePx * 2))
                Using gfxDestination As Graphics = Graphics.FromImage(bmpDestination)
                    gfxDestination.InterpolationMode = InterpolationMode.High
                    gfxDestination.SmoothingMode = SmoothingMode.AntiAlias
                    Dim iTopLeft As Integer = 0

                    For Each p In Points
                        ' Every overlay layer of the provider is drawn in order onto the same
                        ' spot, so hybrid providers layer their labels over the imagery.
                        For Each pr In GMapControl1.MapProvider.Overlays
                            Dim pi As Exception = Nothing
                            Dim img As GMapImage

                            If pr.InvertedAxisY Then
                                img = TryCast(GMaps.Instance.GetImageFrom(pr, New GPoint(p.X, TileMAX.Height - p.Y), zoomLevel, pi), GMapImage)
                            Else
                                img = TryCast(GMaps.Instance.GetImageFrom(pr, p, zoomLevel, pi), GMapImage)
                            End If

                            If img IsNot Nothing Then
                                Using img
                                    ' Tile offset in the bitmap is the tile index times the tile
                                    ' size, minus the view's top-left pixel. For example, with
                                    ' 256-pixel tiles, index 3 and a view left edge at 1000, the
                                    ' offset is 768 − 1000 = −232, so only the right part of that
                                    ' tile lands in the image.
                                    Dim pxoff As Long = (p.X * GMapControl1.MapProvider.Projection.TileSize.Width) - topLeftPx.X + AdditionalSizePx
                                    Dim pyoff As Long = (p.Y * GMapControl1.MapProvider.Projection.TileSize.Width) - topLeftPx.Y + AdditionalSizePx

                                    Dim drawok As Boolean = True

                                    gfxDestination.DrawImage(img.Img, pxoff, pyoff, GMapControl1.MapProvider.Projection.TileSize.Width, GMapControl1.MapProvider.Projection.TileSize.Height)
                                End Using
                            End If

                        Next
                    Next
                End Using

                Try
                    ' The pixel dimensions are stored only after a successful save, because
                    ' createDrapedImage uses them for the world-file scale.
                    bmpDestination.Save(fileName, Imaging.ImageFormat.Jpeg)
                    imageWidthPX = bmpDestination.Width
                    imageHeightPX = bmpDestination.Height
                Catch ex As Exception
                    Failure = True
                End Try
            End Using

            Return Failure
        Catch ex As Exception
            Return True
        End Try
    End Function
    ''' <summary>
    ''' The InserttoCADOnly parameter shadows the field of the same name. Steps: measure the view's
    ''' four corners in projected units, pick a zoom, download, retry at coarser zooms on failure,
    ''' optionally store base-surface settings, write the world file, then insert the image.
    ''' </summary>
    Private Sub createDrapedImage(ByVal InserttoCADOnly As Boolean, ByVal downloadHighQuality As Boolean)
        ' A GUID-based name keeps repeated captures in the same drawing folder from overwriting
        ' each other. The .jpg and the .jgw share this base name.
        Dim fileName As String = "VisSatellite_" & BELVETECUtilities.GenerateGUID()
        imageFilePath = BELVETECUtilities.returnCurrentDWGDirectory() & fileName & ".jpg"
        Dim TL_LatLng As PointLatLng = GMapControl1.ViewArea.LocationTopLeft
        Dim TR_LatLng As PointLatLng = New PointLatLng(GMapControl1.ViewArea.LocationTopLeft.Lat, GMapControl1.ViewArea.LocationRightBottom.Lng)
        Dim BR_LatLng As PointLatLng = GMapControl1.ViewArea.LocationRightBottom
        Dim BL_LatLng As PointLatLng = New PointLatLng(GMapControl1.ViewArea.Bottom, GMapControl1.ViewArea.LocationTopLeft.Lng)

        Dim X As Double
        Dim Y As Double
        ' X and Y are scratch values reused for different corners. Here they hold the top-right
        ' corner, so the width is the top-right to top-left distance in projected units.
        getXY(TR_LatLng.Lat, TR_LatLng.Lng, X, Y, prjFileName)
        Dim WidthSegment2D As Segment2D

        '+++++ CALCULATE IMAGE WIDTH +++++'
        Dim TL_X As Double
        Dim TL_Y As Double
        getXY(TL_LatLng.Lat, TL_LatLng.Lng, TL_X, TL_Y, prjFileName)
        WidthSegment2D = New Segment2D(New Point2D(X, Y), New Point2D(TL_X, TL_Y))
        imageWidth = WidthSegment2D.Length

        '+++++ CALCULATE IMAGE HEIGHT +++++'
        Dim BL_X As Double
        Dim BL_Y As Double
        ' X and Y are overwritten with the top-left corner, so the height is the top-left to
        ' bottom-left distance.
        getXY(TL_LatLng.Lat, TL_LatLng.Lng, X, Y, prjFileName)
        getXY(BL_LatLng.Lat, BL_LatLng.Lng, BL_X, BL_Y, prjFileName)
        WidthSegment2D = New Segment2D(New Point2D(X, Y), New Point2D(BL_X, BL_Y))
        imageHeight = WidthSegment2D.Length

        '+++++ CALCULATE IMAGE BEARING +++++'
        Dim bearing As Double
        getXY(BL_LatLng.Lat, BL_LatLng.Lng, X, Y, prjFileName)
        Dim bl As New BELVETECGeom.point(X, Y)

        getXY(BR_LatLng.Lat, BR_LatLng.Lng, X, Y, prjFileName)
        Dim br As New BELVETECGeom.point(X, Y)

        ' The bearing of the bottom edge, from bottom-left to bottom-right, in the projected
        ' system. It is non-zero when grid north differs from the map's north. The world file
        ' below treats it as degrees.
        bearing = BELVETECUtilities.returnAngleBetweenPoints(bl, br)
        Dim zoomLevel As Integer = 19

        ' Zoom 19 is the default. A view wider than 500 projected units offers zoom 16 instead,
        ' where each tile covers eight times the ground distance per side.
        If imageWidth > 500 Then
            Dim answer As DialogResult = MessageBox.Show("It might take a few minutes to download aerial imagery. Would you like to download at a lower quality?", "Aerial Imagery", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If answer = DialogResult.Yes Then
                zoomLevel = 16
            End If
        End If

        Dim errorOccured As Boolean = False
        ' The high-quality path stitches server tiles. The other path saves a screenshot of the
        ' control itself.
        If downloadHighQuality Then
            errorOccured = downloadTiledImages(imageFilePath, zoomLevel)
        Else
            Try
                Dim img As Image = GMapControl1.ToImage
                System.Threading.Thread.Sleep(100)
                img.Save(imageFilePath, Imaging.ImageFormat.Jpeg)
                img.Dispose()
            Catch ex As Exception

            End Try
        End If


        ' Each retry counts down from the chosen zoom: first by 3, then by 7. From 19 that gives
        ' 16, then 12; from 16 it gives 13, then 9. If all attempts fail, the method returns
        ' without writing the world file or inserting anything.
        If errorOccured Then
            errorOccured = False
            MsgBox("Area too large for high quality imagery. Attempting lower quality download.")
            errorOccured = downloadTiledImages(imageFilePath, zoomLevel - 3)

            If errorOccured Then
                errorOccured = False
                errorOccured = downloadTiledImages(imageFilePath, zoomLevel - 7)
            End If

            If errorOccured Then
                Exit Sub
            End If
        End If

        Try
            ' Stores the image as the viewer's base surface: its path, size and tint, with
            ' rotation set to the negated bearing. The position is the top-right corner's
            ' projected coordinates, which are written into the reused BL_X/BL_Y variables. The
            ' settings file is rewritten only if it already exists.
            If Not InserttoCADOnly Then
                getXY(TR_LatLng.Lat, TR_LatLng.Lng, BL_X, BL_Y, prjFileName)
                BELVETECVisLocalMVSettings.baseSurface.imagePath = imageFilePath
                BELVETECVisLocalMVSettings.baseSurface.width = imageWidth
                BELVETECVisLocalMVSettings.baseSurface.height = imageHeight
                BELVETECVisLocalMVSettings.baseSurface.X = BL_X
                BELVETECVisLocalMVSettings.baseSurface.Y = BL_Y
                BELVETECVisLocalMVSettings.baseSurface.rotation = -bearing
                BELVETECVisLocalMVSettings.baseSurface.transparency = Transparency
                BELVETECVisLocalMVSettings.baseSurface.colourR = ColourR
                BELVETECVisLocalMVSettings.baseSurface.colourG = ColourG
                BELVETECVisLocalMVSettings.baseSurface.colourB = ColourB

                If IO.File.Exists(zdat.filePaths.datafolder & "modelViewer.dat") Then
                    BELVETECVisLocalMVSettings.write(zdat.filePaths.datafolder & "modelViewer.dat")
                End If
            End If

            ' Projected units per pixel. For example, a view 600 units wide saved 2400 pixels wide
            ' gives a scaleX of 0.25.
            Dim scaleX As Double = imageWidth / imageWidthPX
            Dim scaleY As Double = imageHeight / imageHeightPX
            Dim jgwPath As String = BELVETECUtilities.returnCurrentDWGDirectory() & fileName & ".jgw"
            ' World-file layout: x pixel size, two rotation terms, negative y pixel size (image
            ' rows run downward), then the anchor X and Y. Tan(0) is 0, so the third line reduces
            ' to scaleY × sin(bearing). 0.0174533 converts degrees to radians.
            Dim sw As StreamWriter = New StreamWriter(jgwPath)
            sw.WriteLine(scaleX * Cos(bearing * 0.0174533))
            sw.WriteLine(scaleX * Sin(bearing * 0.0174533))
            sw.WriteLine(-scaleY * (Tan(0) * Cos(bearing * 0.0174533) - Sin(bearing * 0.0174533)))
            sw.WriteLine(-1 * scaleY)
            sw.WriteLine(topLeftX)
            sw.WriteLine(topLeftY)
            sw.Close()

            ' The map control is disposed only if everything above in this Try succeeded. Image
            ' insertion below is attempted either way.
            GMapControl1.Dispose()
            GMapControl1 = Nothing
        Catch

        End Try

        Try
            Dim filePath As String
            If BELVETECVisLocalMVSettings.RunLocally Then
                filePath = imageFilePath
            Else
                filePath = imageFilePath
            End If

            Dim left As Double
            Dim top As Double
            getXY(TR_LatLng.Lat, TR_LatLng.Lng, left, top, prjFileName)
            ' Inserts the image at the view's top-right corner in projected coordinates, using the
            ' ground width, height and bearing computed above.
            AJEBCADUtilities.insertImage(New Point2D(left, top), imageWidth, imageHeight, filePath, bearing)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Projects a WGS84 latitude/longitude into the selected system. The projection is rebuilt on
    ''' every call, which reopens the .prj file each time when usePRJ is set. DotSpatial expects
    ''' longitude first and writes the result back into the same array for the single point (start
    ''' 0, count 1).
    ''' </summary>
    Private Sub getXY(ByVal Lat As Double, ByVal Lng As Double, ByRef X As Double, ByRef Y As Double, ByVal PrjFile As String)
        Dim pj As New ProjectedSystems
        Dim ProcProjection As ProjectionInfo
        Dim WGS84 As ProjectionInfo = KnownCoordinateSystems.Geographic.World.WGS1984

        If usePRJ Then
            ProcProjection = DotSpatial.Projections.ProjectionInfo.Open(PrjFile)
        Else
            ProcProjection = pj.GetCategory(projCategory).GetProjection(projSystem)
        End If

        Dim XY() As Double = New Double() {Lng, Lat}
        Dim Z() As Double = New Double() {0}

        Reproject.ReprojectPoints(XY, Z, WGS84, ProcProjection, 0, 1)

        X = XY(0)
        Y = XY(1)
    End Sub
    ''' <summary>
    ''' Inverse of getXY: it reprojects one projected X,Y point to WGS84. The array holds X first
    ''' and comes back as longitude, then latitude.
    ''' </summary>
    Private Sub getLatLng(ByRef Lat As Double, ByRef Lng As Double, ByVal X As Double, ByVal Y As Double, ByVal PrjFile As String)
        Dim pj As New ProjectedSystems
        Dim ProcProjection As ProjectionInfo
        Dim WGS84 As ProjectionInfo = KnownCoordinateSystems.Geographic.World.WGS1984

        If usePRJ Then
            ProcProjection = DotSpatial.Projections.ProjectionInfo.Open(PrjFile)
        Else
            ProcProjection = pj.GetCategory(projCategory).GetProjection(projSystem)
        End If

        Dim LatLng() As Double = New Double() {X, Y}
        Dim Z() As Double = New Double() {0}

        Reproject.ReprojectPoints(LatLng, Z, ProcProjection, WGS84, 0, 1)

        Lat = LatLng(1)
        Lng = LatLng(0)
    End Sub


    Private Sub GMapControl1_Load(sender As Object, e As EventArgs) Handles GMapControl1.Load

    End Sub

    Private Sub AJEBfrmVisSatelliteImage_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Tile requests use the system proxy with the current user's credentials. Failure here
            ' is ignored and the default connection is kept.
            GMapProvider.WebProxy = Net.WebRequest.GetSystemWebProxy()
            GMapProvider.WebProxy.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
        Catch ex As Exception

        End Try

        ' Only these four names are added. Choosing one raises TextChanged, which switches the map
        ' provider.
        ToolStripcboMapProvidor.Items.Add("Bing Satellite")
        ToolStripcboMapProvidor.Items.Add("Bing Hybrid")
        ToolStripcboMapProvidor.Items.Add("Google Satellite")
        ToolStripcboMapProvidor.Items.Add("Google Hybrid")

        ' Base-surface mode: the surface's four extent corners are converted to lat/lng and drawn
        ' as a translucent green polygon, with the points added in the order 0, 1, 3, 2.
        If Not InserttoCADOnly Then
            Try
                Dim cornerPts As New List(Of BELVETECGeom.point)
                cornerPts = BELVETECUtilities.returnSurfaceExtents(baseSurface)
                Dim overlays As GMapOverlay = New GMapOverlay("polygons")
                Dim points As List(Of PointLatLng) = New List(Of PointLatLng)
                Dim Lat, Lng As Double

                getLatLng(Lat, Lng, cornerPts(0).X, cornerPts(0).Y, prjFileName)
                Dim lat_1 As Double = Lat
                Dim lng_1 As Double = Lng

                getLatLng(Lat, Lng, cornerPts(1).X, cornerPts(1).Y, prjFileName)
                Dim lat_2 As Double = Lat
                Dim lng_2 As Double = Lng

                getLatLng(Lat, Lng, cornerPts(2).X, cornerPts(2).Y, prjFileName)
                Dim lat_3 As Double = Lat
                Dim lng_3 As Double = Lng

                getLatLng(Lat, Lng, cornerPts(3).X, cornerPts(3).Y, prjFileName)
                Dim lat_4 As Double = Lat
                Dim lng_4 As Double = Lng

                points.Add(New PointLatLng(lat_1, lng_1))
                points.Add(New PointLatLng(lat_2, lng_2))
                points.Add(New PointLatLng(lat_4, lng_4))
                points.Add(New PointLatLng(lat_3, lng_3))

                Dim polygon As GMapPolygon = New GMapPolygon(points, "SurfaceExtents")

                polygon.Fill = New SolidBrush(Color.FromArgb(50, Color.Green))
                polygon.Stroke = New Pen(Color.Green, 1)

                overlays.Polygons.Add(polygon)
                GMapControl1.Overlays.Add(overlays)

                ' Moves the anchor outward by 10% of the surface extent. For example, corners 0
                ' and 1 differing by 200 in X give 20, so topLeftX drops by 20 and topLeftY rises
                ' by a tenth of the Y extent.
                Dim newX As Double = Abs(cornerPts(0).X - cornerPts(1).X) * 0.1
                Dim newY As Double = Abs(cornerPts(0).Y - cornerPts(2).Y) * 0.1

                topLeftX -= newX
                topLeftY += newY

            Catch ex As Exception

            End Try

            ' The constructor has already cleared the loading flag, so updatePosition runs here.
            GMapControl1.Refresh()
            GMapControl1.Update()
            updatePosition(topLeftX, topLeftY)
        Else
            ' Insert-only mode shows the search box and button and lets the user drag freely.
            ' Tiles may come from the cache here; the constructor allows server-only access.
            ToolStripTextBox1.Visible = True
            ToolStripButton4.Visible = True

            GMapControl1.CanDragMap = True
            GMapControl1.ShowCenter = False
            GMapControl1.MapProvider = GMap.NET.MapProviders.BingSatelliteMapProvider.Instance

            With GMapControl1
                .MinZoom = 0
                .MaxZoom = 19
                .Zoom = 50
                .Manager.Mode = AccessMode.ServerAndCache
            End With


            ' With no stored anchor, a default place name is geocoded. The call is not awaited, so
            ' Load carries on while the search runs.
            If topLeftX = 0 And topLeftY = 0 Then
                SetPositionByKeywords("Melbourne")
            Else
                updatePosition(topLeftX, topLeftY)
                addMarkerAtTopLeft()
            End If

        End If

        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>
    ''' Drops a blue pushpin at the projected anchor converted back to lat/lng.
    ''' </summary>
    Private Sub addMarkerAtTopLeft()
        Dim Lat As Double
        Dim Lng As Double
        getLatLng(Lat, Lng, topLeftX, topLeftY, prjFileName)

        Dim markers As GMapOverlay = New GMapOverlay("markers")
        Dim marker As GMarkerGoogle = New GMarkerGoogle(New PointLatLng(Lat, Lng), GMarkerGoogleType.blue_pushpin)
        markers.Markers.Add(marker)
        GMapControl1.Overlays.Add(markers)

        GMapControl1.Refresh()
        GMapControl1.Update()
    End Sub

    ''' <summary>
    ''' Clears the outline and pushpin overlays before capture. In insert-only mode the anchor
    ''' becomes whatever projected point sits at the view's top-left; otherwise the view is
    ''' re-aligned to the stored anchor.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Try
            GMapControl1.Overlays.Clear()
        Catch ex As Exception

        End Try

        If InserttoCADOnly Then
            Dim TLX As Double
            Dim TLY As Double
            getXY(GMapControl1.FromLocalToLatLng(0, 0).Lat, GMapControl1.FromLocalToLatLng(0, 0).Lng, TLX, TLY, prjFileName)
            topLeftX = TLX
            topLeftY = TLY
        Else
            updatePosition(topLeftX, topLeftY)
        End If

        ' DoEvents lets the status text paint before the download, which runs synchronously on the
        ' UI thread. The form closes whether or not the download succeeded.
        System.Threading.Thread.Sleep(1000)
        ToolStripLabel1.Text = "Downloading aerial imagery..."
        Application.DoEvents()
        createDrapedImage(InserttoCADOnly, True)
        Me.Close()
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        searchGMap()
    End Sub

    Private Sub ToolStripTextBox1_Click(sender As Object, e As EventArgs) Handles ToolStripTextBox1.Click

    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Me.Close()
    End Sub

    Private Sub ToolStripcboMapProvidor_Click(sender As Object, e As EventArgs) Handles ToolStripcboMapProvidor.Click

    End Sub

    ''' <summary>
    ''' Re-aligns the map only when an anchor and a base surface are both set. Resize and ResizeEnd
    ''' both do this.
    ''' </summary>
    Private Sub AJEBfrmVisSatelliteImage_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd

        If topLeftX <> 0 And baseSurface <> "" Then
            updatePosition(topLeftX, topLeftY)
        End If
    End Sub

    Private Sub AJEBfrmVisSatelliteImage_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If topLeftX <> 0 And baseSurface <> "" Then
            updatePosition(topLeftX, topLeftY)
        End If
    End Sub

    ''' <summary>
    ''' Centres the map on the anchor, then measures how far the view's top-left corner lies from
    ''' the anchor in projected units and shifts the centre right and down by that amount. Example:
    ''' anchor (1000, 5000), and after centring the top-left is at (800, 5150); the diffs are 200
    ''' and 150, so the new centre is (1200, 4850). Errors are swallowed.
    ''' </summary>
    Private Sub updatePosition(ByVal X As Double, ByVal Y As Double)
        If loading Then
            Exit Sub
        End If

        Try
            Dim newLat As Double
            Dim newLng As Double

            getLatLng(newLat, newLng, X, Y, prjFileName)

            GMapControl1.Position = New PointLatLng(newLat, newLng)

            Dim tlX As Double
            Dim tlY As Double

            Dim topLeftLatLng As PointLatLng = GMapControl1.FromLocalToLatLng(0, 0)
            getXY(topLeftLatLng.Lat, topLeftLatLng.Lng, tlX, tlY, prjFileName)

            Dim diffX As Double = Abs(X - tlX)
            Dim diffY As Double = Abs(Y - tlY)

            X = X + diffX
            Y = Y - diffY

            getLatLng(newLat, newLng, X, Y, prjFileName)
            GMapControl1.Position = New PointLatLng(newLat, newLng)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub returnElevation()

    End Sub
#End Region

    ''' <summary>
    ''' In insert-only mode the anchor is first re-read from the current top-left corner, so zooming
    ''' keeps that corner in place rather than snapping back to an older anchor.
    ''' </summary>
    Private Sub GMapControl1_OnMapZoomChanged() Handles GMapControl1.OnMapZoomChanged
        If InserttoCADOnly Then
            Dim TLX As Double
            Dim TLY As Double
            getXY(GMapControl1.FromLocalToLatLng(0, 0).Lat, GMapControl1.FromLocalToLatLng(0, 0).Lng, TLX, TLY, prjFileName)
            topLeftX = TLX
            topLeftY = TLY
        End If

        updatePosition(topLeftX, topLeftY)
    End Sub

    Private Sub ToolStripTextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles ToolStripTextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Stops Enter from also being handled as a keystroke by the text box, then runs the
            ' search.
            e.SuppressKeyPress = True
            searchGMap()
        End If
    End Sub

    ''' <summary>
    ''' Names without a matching case leave the provider unchanged. The Google cases set the key on
    ''' the satellite instance. The login-based cases keep the current provider when no user name is
    ''' configured. Every change forces server-only access on both the global manager and the
    ''' control.
    ''' </summary>
    Private Sub ToolStripcboMapProvidor_TextChanged(sender As Object, e As EventArgs) Handles ToolStripcboMapProvidor.TextChanged

        Select Case ToolStripcboMapProvidor.Text
            Case "Open Street Map"
                GMapControl1.MapProvider = GMap.NET.MapProviders.OpenStreetMapQuestSatelliteProvider.Instance
            Case "Bing Satellite"
                GMapControl1.MapProvider = GMap.NET.MapProviders.BingSatelliteMapProvider.Instance
            Case "Bing Hybrid"
                GMapControl1.MapProvider = GMap.NET.MapProviders.BingHybridMapProvider.Instance
            Case "Google Satellite"
                GoogleSatelliteMapProvider.Instance.ApiKey = BELVETECVisSettings.GoogleMapsAPI
                GMapControl1.MapProvider = GMap.NET.MapProviders.GoogleSatelliteMapProvider.Instance
            Case "Google Hybrid"
                GoogleSatelliteMapProvider.Instance.ApiKey = BELVETECVisSettings.GoogleMapsAPI
                GMapControl1.MapProvider = GMap.NET.MapProviders.GoogleHybridMapProvider.Instance
            Case "NearMap Satellite"
                If BELVETECVisSettings.NearMapUserName = "" Then
                    ToolStripLabel1.Text = "Please specify NearMap login credentials in the 'Viewer Settings'."
                Else
                    NearSatelliteMapProvider.Instance.ForceBasicHttpAuthentication(BELVETECVisSettings.NearMapUserName, BELVETECVisSettings.NearMapPassword)
                    GMapControl1.MapProvider = GMap.NET.MapProviders.NearSatelliteMapProvider.Instance
                End If
            Case "NearMap Hybrid"
                If BELVETECVisSettings.NearMapUserName = "" Then
                    ToolStripLabel1.Text = "Please specify NearMap login credentials in the 'Viewer Settings'."
                Else
                    NearSatelliteMapProvider.Instance.ForceBasicHttpAuthentication(BELVETECVisSettings.NearMapUserName, BELVETECVisSettings.NearMapPassword)
                    GMapControl1.MapProvider = GMap.NET.MapProviders.NearHybridMapProvider.Instance
                End If
        End Select

        GMaps.Instance.Mode = GMap.NET.AccessMode.ServerOnly
        GMapControl1.Manager.Mode = GMap.NET.AccessMode.ServerOnly
        GMapControl1.Refresh()
    End Sub

    ''' <summary>
    ''' Raised when a tile cannot be loaded. The status message is chosen by the currently selected
    ''' provider name.
    ''' </summary>
    Private Sub GMapControl1_OnEmptyTileError(ByVal zoom As Integer, ByVal pos As GMap.NET.GPoint) Handles GMapControl1.OnEmptyTileError
        Select Case ToolStripcboMapProvidor.Text
            Case "Bing Satellite"
                ToolStripLabel1.Text = "Unable to download map data. Please check internet connection."
            Case "Bing Hybrid"
                ToolStripLabel1.Text = "Unable to download map data. Please check internet connection."
            Case "Google Satellite"
                If BELVETECVisSettings.GoogleMapsAPI = "" Then
                    ToolStripLabel1.Text = "Please specify a Google Maps API Key in the 'Viewer Settings'."
                Else
                    ToolStripLabel1.Text = "Please check Google Maps API Key in the 'Viewer Settings'."
                End If
            Case "Google Hybrid"
                If BELVETECVisSettings.GoogleMapsAPI = "" Then
                    ToolStripLabel1.Text = "Please specify a Google Maps API Key in the 'Viewer Settings'."
                Else
                    ToolStripLabel1.Text = "Please check Google Maps API Key in the 'Viewer Settings'."
                End If
            Case "NearMap Satellite"
                ToolStripLabel1.Text = "Please check NearMap Login Credentials in the 'Viewer Settings'."
            Case "NearMap Hybrid"
                ToolStripLabel1.Text = "Please check NearMap Login Credentials in the 'Viewer Settings'."
        End Select
    End Sub

    ''' <summary>
    ''' Asks the OpenStreetMap Nominatim search for the single best match, sending the URL through
    ''' BELVETECVisSettings.WebAddress. It parses the lat/lon strings with the invariant culture and
    ''' centres the map there. It returns True only when a match was applied; a failed status, no
    ''' match or any exception gives False. The projected anchor is not changed.
    ''' </summary>
    Public Async Function SetPositionByKeywords(ByVal searchWord As String) As Task(Of Boolean)
        Try
            Using client As New System.Net.Http.HttpClient()
                client.DefaultRequestHeaders.UserAgent.ParseAdd("DRALETO/1.1 (mailto:user@mail.example)")
                Dim searchUrl As String = $"https://nominatim.openstreetmap.org/search?q={Uri.EscapeDataString(searchWord)}&format=json&limit=1"
                Dim response As System.Net.Http.HttpResponseMessage = Await client.GetAsync(BELVETECVisSettings.WebAddress(searchUrl))

                If response.IsSuccessStatusCode Then
                    Dim jsonResult As String = Await response.Content.ReadAsStringAsync()
                    Dim jsonDoc As System.Text.Json.JsonDocument = System.Text.Json.JsonDocument.Parse(jsonResult)

                    If jsonDoc.RootElement.GetArrayLength() > 0 Then
                        Dim latitude As Double = Double.Parse(jsonDoc.RootElement(0).GetProperty("lat").GetString(), Globalization.CultureInfo.InvariantCulture)
                        Dim longitude As Double = Double.Parse(jsonDoc.RootElement(0).GetProperty("lon").GetString(), Globalization.CultureInfo.InvariantCulture)

                        Dim newPosition As PointLatLng = New PointLatLng(latitude, longitude)
                        Me.GMapControl1.Position = newPosition

                        Return True
                    End If
                Else

                    Dim responseStream As String = Await response.Content.ReadAsStringAsync()


                End If
            End Using
        Catch ex As Exception

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Fire-and-forget from UI events; the search result is discarded.
    ''' </summary>
    Private Async Sub searchGMap()
        Dim result As Boolean = Await SetPositionByKeywords(ToolStripTextBox1.Text)
    End Sub
End Class
