' Plain stand-in, on this machine, of the outside web services that part 001 calls (they can't be had here). One
' HTTP server on 127.0.0.1 answers, in the services' own formats:
'   GET /maps/api/elevation/xml?locations=lat,lng|lat,lng...&key=K   the elevation service (XML): each location's
'        elevation, interpolated in the grid that the server was given; no key: REQUEST_DENIED
'   GET /search?q=words&format=json&limit=n                         the place search (JSON): the places of the list
'        that the server was given whose names hold the words
' Anything else (the elevation key list of the maker's download site among them) is not found: no key is made up.
' Start: WebServices.exe [--port 8765] [--grid grid.asc] [--places places.txt]
'   grid.asc   an ESRI ASCII grid in degrees: ncols, nrows, xllcorner (longitude), yllcorner (latitude), cellsize,
'              [NODATA_value], then nrows rows of ncols elevations (metres), the northern row first
'   places.txt one place a line: its name, then its latitude and longitude ("Melbourne -37.8136 144.9631")
' Part 001 is pointed at it by the WebServicesAddress of the viewer's Settings.xml (http://127.0.0.1:8765).
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text

Namespace WebServices

    ''' <summary>A grid of elevations over latitude/longitude, interpolated between its cell centres.</summary>
    Public Class ElevationGrid
        Private ReadOnly cols, rows As Integer
        Private ReadOnly west, south, cell As Double
        Private ReadOnly z(,) As Double

        Public Sub New(path As String)
            Dim ci = CultureInfo.InvariantCulture
            Dim words = File.ReadAllText(path).Split({" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim head As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)
            Dim k = 0
            While k < words.Length AndAlso Char.IsLetter(words(k)(0))
                head(words(k)) = Double.Parse(words(k + 1), ci) : k += 2
            End While
            cols = CInt(head("ncols")) : rows = CInt(head("nrows")) : cell = head("cellsize")
            west = head("xllcorner") : south = head("yllcorner")
            ReDim z(rows - 1, cols - 1)
            For r = 0 To rows - 1
                For c = 0 To cols - 1
                    z(r, c) = Double.Parse(words(k), ci) : k += 1
                Next
            Next
        End Sub

        ''' <summary>The elevation at a latitude/longitude (bilinear; outside the grid its nearest edge).</summary>
        Public Function Elevation(lat As Double, lng As Double) As Double
            Dim x = Math.Max(0, Math.Min(cols - 1, (lng - west) / cell - 0.5))
            Dim y = Math.Max(0, Math.Min(rows - 1, rows - 0.5 - (lat - south) / cell))
            Dim c0 = Math.Min(CInt(Math.Floor(x)), Math.Max(0, cols - 2)), r0 = Math.Min(CInt(Math.Floor(y)), Math.Max(0, rows - 2))
            Dim c1 = Math.Min(c0 + 1, cols - 1), r1 = Math.Min(r0 + 1, rows - 1)
            Dim fx = x - c0, fy = y - r0
            Return (z(r0, c0) * (1 - fx) + z(r0, c1) * fx) * (1 - fy) + (z(r1, c0) * (1 - fx) + z(r1, c1) * fx) * fy
        End Function
    End Class

    ''' <summary>The server: Start it, send it requests at Address, Dispose it to stop.</summary>
    Public Class Server
        Implements IDisposable
        Private ReadOnly listener As New HttpListener()
        Private ReadOnly grid As ElevationGrid
        Private ReadOnly places As New List(Of Tuple(Of String, String, String))
        Public ReadOnly Property Address As String

        Public Sub New(port As Integer, Optional gridFile As String = Nothing, Optional placesFile As String = Nothing)
            If gridFile IsNot Nothing Then grid = New ElevationGrid(gridFile)
            If placesFile IsNot Nothing Then
                For Each line In File.ReadAllLines(placesFile).Where(Function(l) l.Trim() <> "")
                    Dim w = line.Trim().Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                    places.Add(Tuple.Create(String.Join(" ", w.Take(w.Length - 2)), w(w.Length - 2), w(w.Length - 1)))
                Next
            End If
            Address = "http://127.0.0.1:" & port
            listener.Prefixes.Add(Address & "/")
            listener.Start()
            listener.BeginGetContext(AddressOf Answer, Nothing)
        End Sub

        Private Sub Answer(result As IAsyncResult)
            Dim context As HttpListenerContext
            Try
                context = listener.EndGetContext(result)
                listener.BeginGetContext(AddressOf Answer, Nothing)
            Catch ex As Exception
                Return ' stopped
            End Try
            Dim status = 200, type = "text/plain", body As String
            Dim query = Web.HttpUtility.ParseQueryString(context.Request.Url.Query)
            Select Case context.Request.Url.AbsolutePath.ToLowerInvariant()
                Case "/maps/api/elevation/xml"
                    type = "application/xml" : body = Elevations(query("locations"), query("key"))
                Case "/search"
                    type = "application/json" : body = Search(If(query("q"), ""), If(query("limit") Is Nothing, 10, CInt(query("limit"))))
                Case Else
                    status = 404 : body = "Not found: " & context.Request.Url.AbsolutePath
            End Select
            Dim bytes = Encoding.UTF8.GetBytes(body)
            context.Response.StatusCode = status
            context.Response.ContentType = type & "; charset=utf-8"
            context.Response.ContentLength64 = bytes.Length
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        End Sub

        Private Function Elevations(locations As String, key As String) As String
            Dim ci = CultureInfo.InvariantCulture, sb As New StringBuilder("<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<ElevationResponse>" & vbLf)
            If String.IsNullOrEmpty(key) Then
                sb.Append(" <status>REQUEST_DENIED</status>" & vbLf & " <error_message>The request is missing an API key.</error_message>" & vbLf)
            ElseIf grid Is Nothing OrElse String.IsNullOrEmpty(locations) Then
                sb.Append(" <status>INVALID_REQUEST</status>" & vbLf)
            Else
                sb.Append(" <status>OK</status>" & vbLf)
                For Each location In locations.Split("|"c)
                    Dim ll = location.Split(","c).Select(Function(s) Double.Parse(s, ci)).ToArray()
                    sb.AppendFormat(ci, " <result>" & vbLf & "  <location>" & vbLf & "   <lat>{0}</lat>" & vbLf & "   <lng>{1}</lng>" & vbLf & "  </location>" & vbLf &
                                    "  <elevation>{2}</elevation>" & vbLf & " </result>" & vbLf, ll(0), ll(1), grid.Elevation(ll(0), ll(1)))
                Next
            End If
            Return sb.Append("</ElevationResponse>" & vbLf).ToString()
        End Function

        Private Function Search(q As String, limit As Integer) As String
            Dim words = q.Split({" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim hits = places.Where(Function(p) words.All(Function(w) p.Item1.IndexOf(w, StringComparison.OrdinalIgnoreCase) >= 0)).Take(limit)
            Return "[" & String.Join(",", hits.Select(Function(p) String.Format("{{""lat"":""{0}"",""lon"":""{1}"",""display_name"":""{2}""}}", p.Item2, p.Item3, p.Item1.Replace("""", "\""")))) & "]"
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Close()
        End Sub
    End Class

    Module Program
        Sub Main(args As String())
            Dim arg = Function(name As String) As String
                          Dim i = Array.IndexOf(args, name)
                          Return If(i >= 0 AndAlso i + 1 < args.Length, args(i + 1), Nothing)
                      End Function
            Using s As New Server(CInt(If(arg("--port"), "8765")), arg("--grid"), arg("--places"))
                Console.WriteLine("Web services stand-in at " & s.Address & " (Ctrl+C ends it)")
                Threading.Thread.Sleep(Threading.Timeout.Infinite)
            End Using
        End Sub
    End Module

End Namespace
