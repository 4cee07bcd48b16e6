' Stand-in of the maker's library ardLibraries: what the plug-in reads of the host's design model through the
' library (AJEBCSD: alignments with their vertical profiles, the model strings as feature lines), the shared
' lists of the design-data form, user-defined properties of points, the surface boundary clean-up, the pipe
' network refresh and the launcher of map pages for a point.
Imports ardLibraries.BELVETECGeom
Imports DotSpatial.Projections

Namespace ardLibraries

    Partial Public Module modPublics
        ''' <summary>The design model's strings by model name, filled by whoever loads a project. A string's
        ''' feature line has the string (alignment) in stringName, its code, and points carrying their chainage.</summary>
        Public ReadOnly modelStrings As New Dictionary(Of String, List(Of featureLine))(StringComparer.OrdinalIgnoreCase)
        ''' <summary>Checkpoints that the survey cross-section routines mark as they pass (index = place).</summary>
        Public sectCheck(1000) As Integer
    End Module

    Public Class AJEBCSD
        ''' <summary>Adds the names of the design model's alignments.</summary>
        Public Shared Sub returnStringList(ByRef names As List(Of String))
            If names Is Nothing Then names = New List(Of String)
            names.AddRange(modPublics.myalign.alignments.Select(Function(a) a.name))
        End Sub

        ''' <summary>The point at chainage and offset of the alignment, its Z the alignment's design level there;
        ''' left not valid when there is no such alignment.</summary>
        Public Shared Sub returnPoint(alignmentName As String, chainage As Double, offset As Double, ByRef pt As point)
            Dim n = modPublics.myalign.findAlignment(alignmentName)
            If pt Is Nothing Then pt = New point
            If n = 0 Then pt.isValid = False : Return
            Dim brg As Double
            modPublics.myalign.pointLocation(n, chainage, offset, pt.X, pt.Y, brg)
            pt.Z = returnStringElevation(alignmentName, chainage)
            pt.chainage = chainage
            pt.isValid = True
        End Sub

        ''' <summary>The level of the alignment's vertical profile at chainage: grades between intersection points,
        ''' parabolic vertical curves of the given lengths about them; -9999 without a profile.</summary>
        Public Shared Function returnStringElevation(alignmentName As String, chainage As Double) As Double
            Dim n = modPublics.myalign.findAlignment(alignmentName)
            If n = 0 Then Return -9999
            Dim p = modPublics.myalign.alignments(n - 1).profile
            If p Is Nothing OrElse p.ipChainages.Count = 0 Then Return -9999
            Dim ch = p.ipChainages, lv = p.ipLevels, k = ch.Count
            If k = 1 Then Return lv(0)
            Dim grade = Function(i As Integer) (lv(i + 1) - lv(i)) / (ch(i + 1) - ch(i))
            Dim i0 = 0
            Do While i0 < k - 2 AndAlso chainage > ch(i0 + 1)
                i0 += 1
            Loop
            Dim level = lv(i0) + grade(i0) * (chainage - ch(i0))
            For i = 1 To k - 2
                Dim half = If(i < p.vcLengths.Count, p.vcLengths(i) / 2, 0)
                If half > 0 AndAlso Math.Abs(chainage - ch(i)) < half Then
                    Dim x = chainage - (ch(i) - half), g1 = grade(i - 1), g2 = grade(i)
                    Return lv(i) - g1 * half + g1 * x + (g2 - g1) * x * x / (4 * half)
                End If
            Next
            Return level
        End Function

        ''' <summary>The level and offset where the model string of that code of the alignment crosses chainage.</summary>
        Public Shared Sub returnCodeDetails(alignmentName As String, code As String, chainage As Double, ByRef elevation As Double, ByRef offset As Double)
            Dim n = modPublics.myalign.findAlignment(alignmentName)
            For Each lines In modPublics.modelStrings.Values
                For Each fl In lines
                    If Not (String.Equals(fl.stringName, alignmentName, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(fl.code, code, StringComparison.OrdinalIgnoreCase)) Then Continue For
                    For i = 1 To fl.pointList.Count - 1
                        Dim a = fl.pointList(i - 1), b = fl.pointList(i)
                        If (chainage - a.chainage) * (chainage - b.chainage) > 0 OrElse a.chainage = b.chainage Then Continue For
                        Dim f = (chainage - a.chainage) / (b.chainage - a.chainage)
                        Dim x = a.X + f * (b.X - a.X), y = a.Y + f * (b.Y - a.Y), ch, outside As Double
                        elevation = a.Z + f * (b.Z - a.Z)
                        If n > 0 Then modPublics.myalign.stationOffset(n, x, y, ch, offset, outside)
                        Return
                    Next
                Next
            Next
            Throw New ArgumentException("No string of code " & code & " of " & alignmentName & " at chainage " & chainage)
        End Sub

        Public Shared Function returnModelStringsAsFeatureLines(modelName As String) As List(Of featureLine)
            Dim lines As List(Of featureLine) = Nothing
            Return If(modPublics.modelStrings.TryGetValue(modelName, lines), lines, Nothing)
        End Function
    End Class

    ''' <summary>The lists the design-data form fills once and its editors choose from.</summary>
    Public Class AJEBCSDLists
        Public Shared codeList As New List(Of String)
        Public Shared alignmentList As New List(Of String)
        Public Shared stringList As New List(Of String)
        Public Shared surfaceList As New List(Of String)
        Public Shared templateList As Object
    End Class

    ''' <summary>A user-defined property of a point: name and value.</summary>
    <Serializable> Public Class AJEBCSDUDP
        Public name As String, value As Object
        Public Sub New(name As String, value As Object)
            Me.name = name : Me.value = value
        End Sub
    End Class

    ''' <summary>The user-defined properties of one point (by its GUID).</summary>
    <Serializable> Public Class AJEBCSDUDPList
        Public pointGUID As String, properties As List(Of AJEBCSDUDP)
        Public Sub New(pointGUID As String, properties As List(Of AJEBCSDUDP))
            Me.pointGUID = pointGUID : Me.properties = properties
        End Sub
    End Class

    ''' <summary>Pulls a surface's outline in: triangles on the outside with an edge longer than maxTriangleLength are
    ''' dropped, again and again, until no outside triangle has such an edge.</summary>
    Public Class BELVETECSurfaceBoundaryCleanup
        Private ReadOnly surfaceName As String, maxLength As Double
        Public Sub New(surfaceName As String, maxTriangleLength As Double, keepBreaklines As Boolean, logFile As String)
            Me.surfaceName = surfaceName : maxLength = maxTriangleLength
        End Sub
        ''' <summary>Returns how many triangles were dropped.</summary>
        Public Function ApplyBoundaryRetraction(progress As Object) As Integer
            Dim n = modPublics.zdat.mysurface.findSurface(surfaceName)
            If n = 0 OrElse maxLength <= 0 Then Return 0
            Dim s = modPublics.zdat.mysurface.getSurfaceByNo(n), dropped = 0
            Do
                Dim uses As New Dictionary(Of String, Integer)
                Dim key = Function(a As Integer, b As Integer) Math.Min(a, b) & "|" & Math.Max(a, b)
                For Each t In s.triangles
                    For Each e In {key(t.V1, t.V2), key(t.V2, t.V3), key(t.V3, t.V1)}
                        uses(e) = If(uses.ContainsKey(e), uses(e), 0) + 1
                    Next
                Next
                Dim tooLong = Function(a As Integer, b As Integer) PointHelper.Distance2D(s.points(a), s.points(b)) > maxLength AndAlso uses(key(a, b)) = 1
                Dim remove = s.triangles.Where(Function(t) tooLong(t.V1, t.V2) OrElse tooLong(t.V2, t.V3) OrElse tooLong(t.V3, t.V1)).ToList()
                If remove.Count = 0 Then Exit Do
                For Each t In remove
                    s.triangles.Remove(t)
                Next
                dropped += remove.Count
            Loop
            Return dropped
        End Function
    End Class

    ''' <summary>The pipes and pits of the roads' drainage networks: pipes (any order) and pits keyed
    ''' "networkGUID|pitID" (addPit), as the drainage design hands them over.</summary>
    Public Class pipeCollection
        Public ReadOnly pipes As New List(Of RoadsDrainsCommunicator.clsCommonPipe)
        Public ReadOnly pits As New Dictionary(Of String, RoadsDrainsCommunicator.clsCommonPit)
        Private listed As New Dictionary(Of String, RoadsDrainsCommunicator.clsCommonPipe)
        Public Sub addPit(networkGUID As String, pitID As Integer, pit As RoadsDrainsCommunicator.clsCommonPit)
            pits(networkGUID & "|" & pitID) = pit
        End Sub
        ''' <summary>Lists the pipes whose two pits are known, keyed "networkGUID|pipeID".</summary>
        Public Sub listPipes()
            listed = New Dictionary(Of String, RoadsDrainsCommunicator.clsCommonPipe)
            For Each p In pipes
                If pits.ContainsKey(p.networkGUID & "|" & p.pitUS1) AndAlso pits.ContainsKey(p.networkGUID & "|" & p.pitDS2) Then listed(p.networkGUID & "|" & p.pipeID) = p
            Next
        End Sub
        Public ReadOnly Property returnListOfPipes As Dictionary(Of String, RoadsDrainsCommunicator.clsCommonPipe)
            Get
                Return listed
            End Get
        End Property
        Public ReadOnly Property returnListOfPits As Dictionary(Of String, RoadsDrainsCommunicator.clsCommonPit)
            Get
                Return New Dictionary(Of String, RoadsDrainsCommunicator.clsCommonPit)(pits)
            End Get
        End Property
    End Class

    ''' <summary>The pipe networks are the host's drainage design: update asks it (the handlers of
    ''' UpdateRequested) to hand over its current networks.</summary>
    Public Class AJEBUpdatePipeNetworks
        Public Shared Event UpdateRequested()
        Public Shared Sub update()
            RaiseEvent UpdateRequested()
        End Sub
    End Class

    ''' <summary>Shows a point of the project on web maps: its grid coordinates are turned into WGS 84 first.</summary>
    Public Class GeoLauncher
        ''' <summary>Grid (x, y) in the projected system system of category category to latitude and longitude.</summary>
        Public Shared Function XYtoWgs84(x As Double, y As Double, isFeet As Boolean, category As String, system As String, ByRef lat As Double, ByRef lon As Double, Optional ByRef errorMessage As String = Nothing) As Boolean
            Try
                Dim f = If(isFeet, 1200.0 / 3937.0, 1.0)
                Dim xy = {x * f, y * f}
                Reproject.ReprojectPoints(xy, {0.0}, New ProjectedSystems().GetCategory(category).GetProjection(system), KnownCoordinateSystems.Geographic.World.WGS1984, 0, 1)
                lon = xy(0) : lat = xy(1)
                Return True
            Catch ex As Exception
                errorMessage = ex.Message
                Return False
            End Try
        End Function
        Private Shared Sub open(url As String)
            Diagnostics.Process.Start(url)
        End Sub
        Private Shared Function inv(v As Double) As String
            Return v.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
        Public Shared Sub OpenGoogleMaps(lat As Double, lon As Double, zoom As Integer)
            open("https://www.google.com/maps/@" & inv(lat) & "," & inv(lon) & "," & zoom & "z")
        End Sub
        Public Shared Sub OpenStreetView(lat As Double, lon As Double, heading As Double, pitch As Double, fov As Double)
            open("https://www.google.com/maps/@?api=1&map_action=pano&viewpoint=" & inv(lat) & "," & inv(lon) & "&heading=" & inv(heading) & "&pitch=" & inv(pitch) & "&fov=" & inv(fov))
        End Sub
        Public Shared Sub OpenGoogleEarth(lat As Double, lon As Double, altitude As Double, heading As Double, tilt As Double)
            open("https://earth.google.com/web/@" & inv(lat) & "," & inv(lon) & "," & inv(altitude) & "a," & inv(altitude) & "d,35y," & inv(heading) & "h," & inv(tilt) & "t,0r")
        End Sub
    End Class

End Namespace
