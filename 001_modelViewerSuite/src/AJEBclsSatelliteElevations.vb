''' <summary>
''' Fetches ground elevations for lists of latitude/longitude pairs from the Google Maps Elevation
''' web service. The results are appended to a caller's list, converted to feet when _Metres is
''' False. The constructor settles the API key first, either from BELVETECVisSettings or by
''' downloading a key list into the data folder and picking one line at random, and records success
''' in _keyFound. getElevations does nothing unless that flag is set, and it catches failures
''' itself, so a failed request just adds fewer values.
''' </summary>
Public Class AJEBclsSatelliteElevations

    Private _apiKey As String
    Private _dataFolderDir As String
    Private _keyFound As Boolean = False
    Private _Metres As Boolean

    ''' <summary>
    ''' A configured non-empty key is used as it is. In every other case the key file is downloaded,
    ''' with one more attempt if the first does not set _keyFound.
    ''' </summary>
    Public Sub New(dataFolderDir As String, Metres As Boolean)
        _dataFolderDir = dataFolderDir
        _Metres = Metres
        If BELVETECVisSettings.UseElevationsKey = True Then
            If BELVETECVisSettings.ElevationsAPIKey = "" Then
                _apiKey = getAPIKey()
                If _keyFound = False Then
                    _apiKey = getAPIKey()
                End If
            Else
                _apiKey = BELVETECVisSettings.ElevationsAPIKey
                _keyFound = True
            End If
        Else
            _apiKey = getAPIKey()
            If _keyFound = False Then
                _apiKey = getAPIKey()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends all points in one request, joining each lat,lng pair with | between pairs, e.g.
    ''' 51.5,-0.1|52,-1. lngList needs at least as many items as latList. Values are appended after
    ''' whatever elevations already holds, in the order of the response's elevation elements.
    ''' </summary>
    Public Sub getElevations(latList As List(Of Double), lngList As List(Of Double), ByRef elevations As List(Of Double))

        Try
            If _keyFound Then
                Dim str As String = "https://maps.googleapis.com/maps/api/elevation/xml?locations="
                For i As Integer = 0 To latList.Count - 1
                    str += latList(i) & "," & lngList(i)
                    If i = latList.Count - 1 Then
                        Exit For
                    Else
                        str += "|"
                    End If
                Next
                str += "&key=" & _apiKey
                Dim ipreq As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create(BELVETECVisSettings.WebAddress(str))
                Dim ipres As System.Net.HttpWebResponse = ipreq.GetResponse()

                If ipres.StatusCode = System.Net.HttpStatusCode.OK Then
                    Dim objStream As System.IO.Stream = ipres.GetResponseStream()
                    Dim objReader As New System.IO.StreamReader(objStream)
                    Dim responseString As String = objReader.ReadToEnd()


                    Dim doc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
                    doc.LoadXml(responseString)

                    Dim nodes As System.Xml.XmlNodeList = doc.GetElementsByTagName("elevation")
                    For Each item As Object In nodes
                        Try
                            If _Metres = False Then
                                ' Metres to feet: 100 becomes 328.084.
                                item.InnerXml = item.InnerXml * 3.28084 'figure out ft measurement
                            End If
                            elevations.Add(item.InnerXml)
                        Catch ex As Exception

                        End Try
                    Next
                End If

            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Function getAPIKey() As String

        Try
            Dim response As String = Nothing
            Dim client As New System.Net.WebClient()
            Dim keysList As New List(Of String)

            response = "http://www.downloads.example/ModelViewer/ElevationKeys.txt"
            ' The file name is appended directly, so _dataFolderDir must end with a path
            ' separator.
            Dim path As String = _dataFolderDir + "ElevationKeys.txt"
            client.DownloadFile(BELVETECVisSettings.WebAddress(response), path)
            If System.IO.File.Exists(path) Then
                Dim sr As New System.IO.StreamReader(path)
                Do While (sr.Peek() >= 0)
                    keysList.Add(sr.ReadLine())
                Loop
                sr.Close()
                Randomize()
                ' Rnd returns a value in [0, 1), so the index runs from 0 to Count-1. For example,
                ' with 4 keys and Rnd 0.6 the index is Int(2.4) = 2, the third line.
                Dim randNo As Integer = Int(keysList.Count * Rnd())
                _keyFound = True
                Return keysList(randNo)
            End If
        Catch ex As Exception

        End Try

    End Function

End Class
