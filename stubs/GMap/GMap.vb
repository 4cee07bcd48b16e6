' Plain stand-in of the GMap.NET map control: its tiles are blank placeholders (their servers can't be had). It keeps the provider,
' position, zoom and overlays, maps screen <-> latitude/longitude with the Web Mercator tile projection,
' draws its polygons and markers on a plain background, pans by dragging and zooms with the wheel.
Imports System.Drawing
Imports System.Windows.Forms

Namespace GMap.NET

    Public Structure PointLatLng
        Public Property Lat As Double
        Public Property Lng As Double
        Public Sub New(lat As Double, lng As Double)
            Me.Lat = lat : Me.Lng = lng
        End Sub
    End Structure

    Public Structure GPoint
        Public Property X As Long
        Public Property Y As Long
        Public Sub New(x As Long, y As Long)
            Me.X = x : Me.Y = y
        End Sub
    End Structure

    Public Structure GSize
        Public Property Width As Long
        Public Property Height As Long
        Public Sub New(width As Long, height As Long)
            Me.Width = width : Me.Height = height
        End Sub
    End Structure

    ''' <summary>A latitude/longitude rectangle given by its top-left corner and its right-bottom corner.</summary>
    Public Structure RectLatLng
        Public Property LocationTopLeft As PointLatLng
        Public Property LocationRightBottom As PointLatLng
        Public ReadOnly Property Bottom As Double
            Get
                Return LocationRightBottom.Lat
            End Get
        End Property
        Public ReadOnly Property Right As Double
            Get
                Return LocationRightBottom.Lng
            End Get
        End Property
    End Structure

    Public Enum AccessMode
        ServerOnly
        ServerAndCache
        CacheOnly
    End Enum

    Public Enum MouseWheelZoomType
        MousePositionAndCenter
        MousePositionWithoutCenter
        ViewCenter
    End Enum

    Public MustInherit Class PureImage
        Implements IDisposable
        Public MustOverride Sub Dispose() Implements IDisposable.Dispose
    End Class

    ''' <summary>The Web Mercator projection of the tile servers: 256-pixel tiles, 2^zoom tiles a side.</summary>
    Public Class PureProjection
        Public ReadOnly Property TileSize As New GSize(256, 256)

        Public Function FromLatLngToPixel(p As PointLatLng, zoom As Integer) As GPoint
            Return FromLatLngToPixel(p.Lat, p.Lng, zoom)
        End Function

        Public Function FromLatLngToPixel(lat As Double, lng As Double, zoom As Integer) As GPoint
            Dim xy = ToPixel(lat, lng, zoom)
            Return New GPoint(CLng(Math.Floor(xy.X)), CLng(Math.Floor(xy.Y)))
        End Function

        Friend Function ToPixel(lat As Double, lng As Double, zoom As Double) As (X As Double, Y As Double)
            Dim size = TileSize.Width * 2 ^ zoom
            Dim s = Math.Sin(Math.Max(-85.05112878, Math.Min(85.05112878, lat)) * Math.PI / 180)
            Return ((lng + 180) / 360 * size, (0.5 - Math.Log((1 + s) / (1 - s)) / (4 * Math.PI)) * size)
        End Function

        Friend Function ToLatLng(x As Double, y As Double, zoom As Double) As PointLatLng
            Dim size = TileSize.Width * 2 ^ zoom
            Return New PointLatLng(90 - 360 * Math.Atan(Math.Exp((y / size - 0.5) * 2 * Math.PI)) / Math.PI, x / size * 360 - 180)
        End Function

        Public Function GetTileMatrixMaxXY(zoom As Integer) As GSize
            Dim n = (1L << zoom) - 1
            Return New GSize(n, n)
        End Function

        ''' <summary>The tiles covering rect at zoom, widened by padding tiles each side.</summary>
        Public Function GetAreaTileList(rect As RectLatLng, zoom As Integer, padding As Integer) As List(Of GPoint)
            Dim tl = FromLatLngToPixel(rect.LocationTopLeft, zoom), rb = FromLatLngToPixel(rect.LocationRightBottom, zoom)
            Dim max = GetTileMatrixMaxXY(zoom).Width
            Dim tiles As New List(Of GPoint)
            For x = Math.Max(0, tl.X \ TileSize.Width - padding) To Math.Min(max, rb.X \ TileSize.Width + padding)
                For y = Math.Max(0, tl.Y \ TileSize.Height - padding) To Math.Min(max, rb.Y \ TileSize.Height + padding)
                    tiles.Add(New GPoint(x, y))
                Next
            Next
            Return tiles
        End Function
    End Class

    ''' <summary>The tile manager: tiles come from servers that can't be had, so each tile is a blank placeholder image
    ''' of the provider's tile size (a tile outside the zoom's tile matrix is none, with its error).</summary>
    Public Class GMaps
        Public Shared ReadOnly Property Instance As New GMaps
        ''' <summary>
        ''' Mode is only stored here: GetImageFrom never reads it, while GMap.NET uses it to choose
        ''' between the tile servers, its cache or both.
        ''' </summary>
        Public Property Mode As AccessMode = AccessMode.ServerAndCache

        Public Function GetImageFrom(provider As MapProviders.GMapProvider, pos As GPoint, zoom As Integer, ByRef result As Exception) As PureImage
            Dim max = provider.Projection.GetTileMatrixMaxXY(zoom)
            If pos.X < 0 OrElse pos.Y < 0 OrElse pos.X > max.Width OrElse pos.Y > max.Height Then
                result = New ArgumentOutOfRangeException(NameOf(pos), $"{provider.Name} has no tile {pos.X},{pos.Y} at zoom {zoom}.")
                Return Nothing
            End If
            result = Nothing
            Dim size = provider.Projection.TileSize
            Return New WindowsForms.GMapImage With {.Img = New Bitmap(CInt(size.Width), CInt(size.Height))}
        End Function
    End Class

End Namespace

Namespace GMap.NET.MapProviders

    Public MustInherit Class GMapProvider
        ''' <summary>
        ''' WebProxy is only stored in this stub, since no request is ever made; GMap.NET sends its
        ''' tile requests through it.
        ''' </summary>
        Public Shared Property WebProxy As System.Net.IWebProxy
        Public ReadOnly Property Projection As New PureProjection
        Public Property InvertedAxisY As Boolean
        Public Property ApiKey As String
        Public Property Credential As System.Net.ICredentials
        Public MustOverride ReadOnly Property Name As String

        ''' <summary>The layers drawn for this provider: itself, or the satellite layer under its labels.</summary>
        Public Overridable ReadOnly Property Overlays As GMapProvider()
            Get
                Return {Me}
            End Get
        End Property

        Public Sub ForceBasicHttpAuthentication(userName As String, password As String)
            Credential = New System.Net.NetworkCredential(userName, password)
        End Sub
    End Class

    Public Class BingSatelliteMapProvider
        Inherits GMapProvider
        Public Shared ReadOnly Property Instance As New BingSatelliteMapProvider
        Public Overrides ReadOnly Property Name As String = "BingSatelliteMap"
    End Class

    Public Class BingHybridMapProvider
        Inherits GMapProvider
        Public Shared ReadOnly Property Instance As New BingHybridMapProvider
        Public Overrides ReadOnly Property Name As String = "BingHybridMap"
        Public Overrides ReadOnly Property Overlays As GMapProvider()
            Get
                Return {BingSatelliteMapProvider.Instance, Me}
            End Get
        End Property
    End Class

    Public Class GoogleSatelliteMapProvider
        Inherits GMapProvider
        Public Shared ReadOnly Property Instance As New GoogleSatelliteMapProvider
        Public Overrides ReadOnly Property Name As String = "GoogleSatelliteMap"
    End Class

    Public Class GoogleHybridMapProvider
        Inherits GMapProvider
        Public Shared ReadOnly Property Instance As New GoogleHybridMapProvider
        Public Overrides ReadOnly Property Name As String = "GoogleHybridMap"
        Public Overrides ReadOnly Property Overlays As GMapProvider()
            Get
                Return {GoogleSatelliteMapProvider.Instance, Me}
            End Get
        End Property
    End Class

    Public Class NearSatelliteMapProvider
        Inherits GMapProvider
        Public Shared ReadOnly Property Instance As New NearSatelliteMapProvider
        Public Overrides ReadOnly Property Name As String = "NearSatelliteMap"
    End Class

    Public Class NearHybridMapProvider
        Inherits GMapProvider
        Public Shared ReadOnly Property Instance As New NearHybridMapProvider
        Public Overrides ReadOnly Property Name As String = "NearHybridMap"
        Public Overrides ReadOnly Property Overlays As GMapProvider()
            Get
                Return {NearSatelliteMapProvider.Instance, Me}
            End Get
        End Property
    End Class

    Public Class OpenStreetMapQuestSatelliteProvider
        Inherits GMapProvider
        Public Shared ReadOnly Property Instance As New OpenStreetMapQuestSatelliteProvider
        Public Overrides ReadOnly Property Name As String = "OpenStreetMapQuestSatellite"
    End Class

End Namespace

Namespace GMap.NET.WindowsForms

    Public Enum HelperLineOptions
        DontShow
        ShowAlways
        ShowOnModifierKey
    End Enum

    Public Enum ScaleModes
        [Integer]
        Fractional
    End Enum

    Public Class GMapImage
        Inherits PureImage
        Public Property Img As Image
        Public Overrides Sub Dispose()
            Img?.Dispose()
        End Sub
    End Class

    Public MustInherit Class GMapMarker
        Public Property Position As PointLatLng
        Protected Sub New(position As PointLatLng)
            Me.Position = position
        End Sub
        Friend MustOverride Sub Draw(g As Graphics, at As PointF)
    End Class

    Public Class GMapPolygon
        Public ReadOnly Property Points As List(Of PointLatLng)
        Public Property Name As String
        Public Property Fill As Brush = New SolidBrush(Color.FromArgb(155, Color.MidnightBlue))
        Public Property Stroke As Pen = New Pen(Color.MidnightBlue, 5)
        Public Sub New(points As List(Of PointLatLng), name As String)
            Me.Points = points : Me.Name = name
        End Sub
    End Class

    Public Class GMapOverlay
        Public Property Id As String
        Public ReadOnly Property Markers As New List(Of GMapMarker)
        Public ReadOnly Property Polygons As New List(Of GMapPolygon)
        Public Sub New(id As String)
            Me.Id = id
        End Sub
    End Class

    Public Delegate Sub MapZoomChanged()
    Public Delegate Sub EmptyTileError(zoom As Integer, pos As GPoint)
    Public Delegate Sub PolygonLeave(item As GMapPolygon)

    Public Class GMapControl
        Inherits UserControl

        Public Event OnMapZoomChanged As MapZoomChanged
        ''' <summary>
        ''' Never raised in this stub, because no tile is ever loaded; GMap.NET raises it when a
        ''' tile at the shown zoom cannot be loaded.
        ''' </summary>
        Public Event OnEmptyTileError As EmptyTileError
        Public Event OnPolygonLeave As PolygonLeave

        Private _zoom As Double
        Private _position As PointLatLng
        Private dragFrom As Point?
        Private polygonUnderMouse As GMapPolygon

        Public Property MapProvider As MapProviders.GMapProvider = MapProviders.BingSatelliteMapProvider.Instance
        Public ReadOnly Property Overlays As New ObjectModel.ObservableCollection(Of GMapOverlay)
        Public ReadOnly Property Manager As GMaps = GMaps.Instance
        Public Property MinZoom As Integer = 2
        Public Property MaxZoom As Integer = 17
        Public Property CanDragMap As Boolean = True
        Public Property ShowCenter As Boolean = True
        ''' <summary>
        ''' Bearing, GrayScaleMode, NegativeMode, HelperLineOption, LevelsKeepInMemory,
        ''' RoutesEnabled, RetryLoadTile, ScaleMode, SelectedAreaFillColor and ShowTileGridLines are
        ''' only stored and change nothing in this stub, unlike GMap.NET, which applies them to
        ''' drawing and tile loading.
        ''' </summary>
        Public Property Bearing As Single
        Public Property EmptyTileColor As Color = Color.Navy
        Public Property GrayScaleMode As Boolean
        Public Property NegativeMode As Boolean
        Public Property HelperLineOption As HelperLineOptions
        Public Property LevelsKeepInMemory As Integer = 5
        Public Property MarkersEnabled As Boolean = True
        Public Property PolygonsEnabled As Boolean = True
        Public Property RoutesEnabled As Boolean = True
        Public Property MouseWheelZoomEnabled As Boolean = True
        Public Property MouseWheelZoomType As MouseWheelZoomType
        Public Property RetryLoadTile As Integer
        Public Property ScaleMode As ScaleModes
        Public Property SelectedAreaFillColor As Color
        Public Property ShowTileGridLines As Boolean

        Public Sub New()
            DoubleBuffered = True
            AddHandler Overlays.CollectionChanged, Sub() Invalidate()
        End Sub

        ''' <summary>The zoom, kept between MinZoom and MaxZoom.</summary>
        Public Property Zoom As Double
            Get
                Return _zoom
            End Get
            Set(value As Double)
                value = Math.Max(MinZoom, Math.Min(MaxZoom, value))
                If value = _zoom Then Return
                _zoom = value
                Invalidate()
                RaiseEvent OnMapZoomChanged()
            End Set
        End Property

        ''' <summary>The latitude/longitude at the centre of the control.</summary>
        Public Property Position As PointLatLng
            Get
                Return _position
            End Get
            Set(value As PointLatLng)
                _position = value
                Invalidate()
            End Set
        End Property

        Private Function TopLeftPixel() As (X As Double, Y As Double)
            Dim c = MapProvider.Projection.ToPixel(_position.Lat, _position.Lng, _zoom)
            Return (c.X - Width / 2, c.Y - Height / 2)
        End Function

        Public Function FromLocalToLatLng(x As Integer, y As Integer) As PointLatLng
            Dim tl = TopLeftPixel()
            Return MapProvider.Projection.ToLatLng(tl.X + x, tl.Y + y, _zoom)
        End Function

        Public Function FromLatLngToLocal(p As PointLatLng) As PointF
            Dim tl = TopLeftPixel(), px = MapProvider.Projection.ToPixel(p.Lat, p.Lng, _zoom)
            Return New PointF(CSng(px.X - tl.X), CSng(px.Y - tl.Y))
        End Function

        Public ReadOnly Property ViewArea As RectLatLng
            Get
                Return New RectLatLng With {.LocationTopLeft = FromLocalToLatLng(0, 0), .LocationRightBottom = FromLocalToLatLng(Width, Height)}
            End Get
        End Property

        Public Function ToImage() As Image
            Dim bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
            DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            Return bmp
        End Function

        ''' <summary>
        ''' No tiles are drawn here. The whole control is cleared to EmptyTileColor, and only
        ''' polygons, markers and the centre cross go on top. GMap.NET paints the provider's tiles
        ''' and uses EmptyTileColor only where a tile is missing, and it also draws routes, which
        ''' this stub never does.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(EmptyTileColor)
            For Each o In Overlays
                If PolygonsEnabled Then
                    For Each p In o.Polygons.Where(Function(q) q.Points.Count > 1)
                        Dim pts = p.Points.Select(Function(q) FromLatLngToLocal(q)).ToArray()
                        e.Graphics.FillPolygon(p.Fill, pts)
                        e.Graphics.DrawPolygon(p.Stroke, pts)
                    Next
                End If
                If MarkersEnabled Then
                    For Each m In o.Markers : m.Draw(e.Graphics, FromLatLngToLocal(m.Position)) : Next
                End If
            Next
            If ShowCenter Then
                e.Graphics.DrawLine(Pens.Red, Width \ 2 - 5, Height \ 2, Width \ 2 + 5, Height \ 2)
                e.Graphics.DrawLine(Pens.Red, Width \ 2, Height \ 2 - 5, Width \ 2, Height \ 2 + 5)
            End If
            MyBase.OnPaint(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If CanDragMap AndAlso e.Button = MouseButtons.Left Then dragFrom = e.Location
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            dragFrom = Nothing
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If dragFrom.HasValue Then
                Position = FromLocalToLatLng(Width \ 2 - (e.X - dragFrom.Value.X), Height \ 2 - (e.Y - dragFrom.Value.Y))
                dragFrom = e.Location
            End If
            Dim under = Overlays.SelectMany(Function(o) o.Polygons).LastOrDefault(Function(p) Contains(p, e.Location))
            If polygonUnderMouse IsNot Nothing AndAlso under IsNot polygonUnderMouse Then RaiseEvent OnPolygonLeave(polygonUnderMouse)
            polygonUnderMouse = under
            MyBase.OnMouseMove(e)
        End Sub

        Private Function Contains(p As GMapPolygon, at As Point) As Boolean
            If p.Points.Count < 3 Then Return False
            Using path As New Drawing2D.GraphicsPath()
                path.AddPolygon(p.Points.Select(Function(q) FromLatLngToLocal(q)).ToArray())
                Return path.IsVisible(at)
            End Using
        End Function

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            If MouseWheelZoomEnabled Then
                ' MousePositionWithoutCenter is handled the same as MousePositionAndCenter: both
                ' centre the map on the point under the mouse. In GMap.NET,
                ' MousePositionWithoutCenter keeps that point under the cursor without centring on
                ' it.
                If MouseWheelZoomType <> MouseWheelZoomType.ViewCenter Then Position = FromLocalToLatLng(e.X, e.Y)
                Zoom = Math.Round(_zoom) + Math.Sign(e.Delta)
            End If
            MyBase.OnMouseWheel(e)
        End Sub
    End Class

End Namespace

Namespace GMap.NET.WindowsForms.Markers

    Public Enum GMarkerGoogleType
        blue_pushpin
    End Enum

    Public Class GMarkerGoogle
        Inherits GMapMarker
        ''' <summary>
        ''' The type is stored but never read, so every marker is drawn as the same line-and-dot
        ''' pin. GMap.NET draws a pin bitmap chosen by the type.
        ''' </summary>
        Private ReadOnly type As GMarkerGoogleType
        Public Sub New(p As PointLatLng, type As GMarkerGoogleType)
            MyBase.New(p)
            Me.type = type
        End Sub
        ''' <summary>A blue pin whose point is at the position.</summary>
        Friend Overrides Sub Draw(g As Graphics, at As PointF)
            g.DrawLine(Pens.DimGray, at.X, at.Y, at.X, at.Y - 12)
            g.FillEllipse(Brushes.RoyalBlue, at.X - 5, at.Y - 22, 10, 10)
        End Sub
    End Class

End Namespace
