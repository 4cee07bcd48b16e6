' Stand-in of the maker's library ardLibraries: zdat.mysurface, the design model's surfaces (1-based, as the
' callers count them). Each is a triangulated clsDelaunay with a name, a flag for surfaces that come from
' Civil 3D, its boundaries and its display style (contour intervals and layers). Filled by whoever loads a
' project (addSurface) and by the plug-in (add, BELVETEC_BuildDTM).
Imports System.IO
Imports System.Xml.Linq
Imports ardLibraries.BELVETECGeom

Namespace ardLibraries

    <Serializable> Public Class surfaceEntry
        Public name As String = ""
        Public isCivil3D As Boolean
        Public surface As New clsDelaunay
        Public style As New clsDTMLabelling
        Public boundaries As New List(Of MVC3DSurfaceBoundaries)
    End Class

    ''' <summary>A surface's display style: contour intervals and the layers of minor and major contours and spot levels.</summary>
    <Serializable> Public Class clsDTMLabelling
        Public styleName As String = "Standard"
        Public minorInterval As Double = 1
        Public majorInterval As Double = 5
        Public minorLayer As String = "Contours-Minor"
        Public majorLayer As String = "Contours-Major"
        Public spotLayer As String = "Spot-Levels"

        Friend Sub save(fileName As String)
            For Each f In GetType(clsDTMLabelling).GetFields()
                XMLHelper.Write_XML_Value(fileName, "/DTMStyle", f.Name, f.GetValue(Me))
            Next
        End Sub
        Friend Shared Function load(fileName As String) As clsDTMLabelling
            Dim s As New clsDTMLabelling
            If Not File.Exists(fileName) Then Return s
            For Each f In GetType(clsDTMLabelling).GetFields()
                Dim v = XMLHelper.Read_XML_Value(fileName, "/DTMStyle", f.Name)
                If v <> "" Then f.SetValue(s, Convert.ChangeType(v, f.FieldType))
            Next
            Return s
        End Function
    End Class

    ''' <summary>A boundary of a surface: its plan polygon, and whether it hides (a hole) or bounds (outer).</summary>
    <Serializable> Public Class MVC3DSurfaceBoundaries
        Public _Name As String = ""
        Public _HideBoundary As Boolean
        Public _BDYPoints2d As New List(Of point)
        Public _Description As String = ""
    End Class

    Partial Public Class surfaceList
        Public ReadOnly surfaces As New List(Of surfaceEntry)

        ''' <summary>Adds (or replaces) a surface triangulated from points and breaklines; returns its number.</summary>
        Public Function addSurface(name As String, pts As IEnumerable(Of point), Optional lines As IEnumerable(Of breakline) = Nothing, Optional isCivil3D As Boolean = False) As Integer
            Dim i = add(name)
            surfaces(i - 1).surface = New clsDelaunay(pts, lines) With {.name = name}
            surfaces(i - 1).isCivil3D = isCivil3D
            Return i
        End Function

        ''' <summary>The number of the surface of that name, made empty when it is not there yet.</summary>
        Public Function add(name As String, Optional style As clsDTMLabelling = Nothing) As Integer
            Dim i = findSurface(name)
            If i = 0 Then
                surfaces.Add(New surfaceEntry With {.name = name, .surface = New clsDelaunay With {.name = name}})
                i = surfaces.Count
            End If
            If style IsNot Nothing Then surfaces(i - 1).style = style
            Return i
        End Function

        Public Function count() As Integer
            Return surfaces.Count
        End Function
        Public Function name(index As Integer) As String
            Return surfaces(index - 1).name
        End Function
        ''' <summary>1-based number of the surface of that name, 0 when there is none.</summary>
        Public Function findSurface(surfaceName As String) As Integer
            Return surfaces.FindIndex(Function(s) String.Equals(s.name, surfaceName, StringComparison.OrdinalIgnoreCase)) + 1
        End Function
        Public Function getSurfaceByNo(index As Integer) As clsDelaunay
            Return surfaces(index - 1).surface
        End Function
        ''' <summary>By number or by name; False for a surface that is not there.</summary>
        Public Function iscivil3d(surface As Object) As Boolean
            Dim e = entry(surface)
            Return e IsNot Nothing AndAlso e.isCivil3D
        End Function
        Private Function entry(surface As Object) As surfaceEntry
            Dim i = If(TypeOf surface Is String, findSurface(CStr(surface)), CInt(surface))
            Return If(i >= 1 AndAlso i <= surfaces.Count, surfaces(i - 1), Nothing)
        End Function
        Friend Function byName(surfaceName As String) As surfaceEntry
            Dim e = entry(surfaceName)
            If e Is Nothing Then Throw New ArgumentException("No surface " & surfaceName)
            Return e
        End Function

        ''' <summary>Drops surfaces without a name or without triangles (unless keepEmpty); returns the count.</summary>
        Public Function makeSUrfaceList(Optional keepEmpty As Boolean = False) As Integer
            surfaces.RemoveAll(Function(s) s.name.Trim = "" OrElse (Not keepEmpty AndAlso s.surface.triangles.Count = 0))
            Return surfaces.Count
        End Function

        ''' <summary>Level of surface number index at (x, y); -9999 off the surface.</summary>
        Public Function getHeight(index As Integer, x As Double, y As Double) As Double
            Return surfaces(index - 1).surface.FindElevationAtXY(x, y)
        End Function
        Public Function BELVETEC_getC3DHeight(surfaceName As String, x As Double, y As Double) As Double
            Return byName(surfaceName).surface.FindElevationAtXY(x, y)
        End Function
        ''' <summary>Sets each point's Z to the surface's level there (-9999 off the surface).</summary>
        Public Sub BELVETEC_getC3DHeightPointList(surfaceName As String, pts As List(Of point))
            Dim s = byName(surfaceName).surface
            For Each p In pts
                p.Z = s.FindElevationAtXY(p.X, p.Y)
            Next
        End Sub
        ''' <summary>Levels of grid points given row by row (numColumns a row) into grid(row, column).</summary>
        Public Sub BELVETEC_getC3DHeightGrid(surfaceName As String, pts As List(Of point), ByRef grid(,) As Double, numColumns As Integer, numRows As Integer)
            Dim s = byName(surfaceName).surface
            For k = 0 To Math.Min(pts.Count, numColumns * numRows) - 1
                grid(k \ numColumns, k Mod numColumns) = s.FindElevationAtXY(pts(k).X, pts(k).Y)
            Next
        End Sub

        ''' <summary>The local origin for showing a surface: its lowest X, Y and Z.</summary>
        Public Sub BELVETEC_setupC3DTransformation(surfaceName As String, ByRef xTransform As Double, ByRef yTransform As Double, ByRef exaggerationBase As Double)
            Dim pts = byName(surfaceName).surface.points
            If pts.Count = 0 Then Return
            xTransform = pts.Min(Function(p) p.X) : yTransform = pts.Min(Function(p) p.Y) : exaggerationBase = pts.Min(Function(p) p.Z)
        End Sub
        Public Sub AJEB_setupC3DTransformation(surfaceName As String, ByRef xTransform As Double, ByRef yTransform As Double, ByRef exaggerationBase As Double)
            BELVETEC_setupC3DTransformation(surfaceName, xTransform, yTransform, exaggerationBase)
        End Sub

        ''' <summary>The surface's vertices (moved by -xTransform/-yTransform, Z exaggerated about exaggerationBase)
        ''' and triangles (0-based into those vertices), added to the lists.</summary>
        Public Sub BELVETEC_getC3DTriangles(surfaceName As String, pts As List(Of point), tris As List(Of triangle), xTransform As Double, yTransform As Double, exaggeration As Double, exaggerationBase As Double)
            Dim s = byName(surfaceName).surface, first = pts.Count
            For Each p In s.points
                pts.Add(clsDelaunay.moved(p, xTransform, yTransform, exaggeration, exaggerationBase))
            Next
            For Each t In s.triangles
                tris.Add(New triangle(t.V1 + first, t.V2 + first, t.V3 + first) With {.index = tris.Count})
            Next
        End Sub
        Public Sub AJEB_getC3DTriangles(surfaceName As String, pts As List(Of point), tris As List(Of triangle), xTransform As Double, yTransform As Double, exaggeration As Double, exaggerationBase As Double)
            BELVETEC_getC3DTriangles(surfaceName, pts, tris, xTransform, yTransform, exaggeration, exaggerationBase)
        End Sub
        ''' <summary>The surface's outer edges into segments, and its boundaries into boundaryList.</summary>
        Public Sub AJEB_getC3DBoundary4Vis(surfaceName As String, ByRef segments As List(Of segment), xTransform As Double, yTransform As Double, exaggeration As Double, exaggerationBase As Double, Optional boundaryList As List(Of MVC3DSurfaceBoundaries) = Nothing)
            Dim e = byName(surfaceName)
            e.surface.returnBoundaries(segments, xTransform, yTransform, exaggeration, exaggerationBase)
            If boundaryList IsNot Nothing Then boundaryList.AddRange(e.boundaries)
        End Sub

        ''' <summary>(Re)builds the surface from points (one vertex per X,Y); breaklines may be a List(Of breakline).</summary>
        Public Sub BELVETEC_BuildDTM(surfaceName As String, pts As List(Of point), ByRef surfaceExists As Boolean, ByRef newSurface As Boolean, Optional isCivil3D As Boolean = False, Optional breaklines As Object = Nothing, Optional boundaries As Object = Nothing)
            surfaceExists = findSurface(surfaceName) > 0
            newSurface = Not surfaceExists
            Dim i = addSurface(surfaceName, pts, TryCast(breaklines, IEnumerable(Of breakline)), isCivil3D)
            Dim b = TryCast(boundaries, IEnumerable(Of MVC3DSurfaceBoundaries))
            If b IsNot Nothing Then surfaces(i - 1).boundaries.AddRange(b)
        End Sub

        ''' <summary>Contour lines as point pairs (one pair a piece, drawn as separate lines) at the style's minor and
        ''' major intervals, and spot levels as small crosses (point pairs) on the surface's highs and lows.</summary>
        Public Sub AJEBreturnContoursOverRule(surfaceName As String, ByRef minor As List(Of point), ByRef major As List(Of point), ByRef spots As List(Of point))
            Dim e = byName(surfaceName), s = e.surface
            If minor Is Nothing Then minor = New List(Of point)
            If major Is Nothing Then major = New List(Of point)
            If spots Is Nothing Then spots = New List(Of point)
            For Each t In s.triangles
                Dim v = {s.points(t.V1), s.points(t.V2), s.points(t.V3)}
                Dim lo = v.Min(Function(p) p.Z), hi = v.Max(Function(p) p.Z)
                If e.style.minorInterval <= 0 OrElse hi = lo Then Continue For
                Dim level = Math.Ceiling(lo / e.style.minorInterval) * e.style.minorInterval
                Do While level < hi
                    Dim cut As New List(Of point)
                    For k = 0 To 2
                        Dim a = v(k), b = v((k + 1) Mod 3)
                        If (a.Z - level) * (b.Z - level) < 0 OrElse (a.Z = level AndAlso b.Z <> level) Then
                            Dim f = (level - a.Z) / (b.Z - a.Z)
                            cut.Add(New point(a.X + f * (b.X - a.X), a.Y + f * (b.Y - a.Y), level))
                        End If
                    Next
                    If cut.Count >= 2 Then
                        Dim target = If(e.style.majorInterval > 0 AndAlso Math.Abs(Math.IEEERemainder(level, e.style.majorInterval)) < 0.000001, major, minor)
                        target.Add(cut(0)) : target.Add(cut(1))
                    End If
                    level += e.style.minorInterval
                Loop
            Next
            ' spot levels: a cross (two point pairs, half a metre each way) on every vertex higher or lower than all its neighbours
            Dim nb As New Dictionary(Of Integer, HashSet(Of Integer))
            For Each t In s.triangles
                For Each ed In {({t.V1, t.V2}), ({t.V2, t.V3}), ({t.V3, t.V1})}
                    For Each pair In {ed, ({ed(1), ed(0)})}
                        If Not nb.ContainsKey(pair(0)) Then nb(pair(0)) = New HashSet(Of Integer)
                        nb(pair(0)).Add(pair(1))
                    Next
                Next
            Next
            For Each kv In nb
                Dim p = s.points(kv.Key)
                If kv.Value.All(Function(o) s.points(o).Z < p.Z) OrElse kv.Value.All(Function(o) s.points(o).Z > p.Z) Then
                    spots.AddRange({New point(p.X - 0.5, p.Y, p.Z), New point(p.X + 0.5, p.Y, p.Z), New point(p.X, p.Y - 0.5, p.Z), New point(p.X, p.Y + 0.5, p.Z)})
                End If
            Next
        End Sub

        Public Sub BELVETEC_surfaceStyleLayers(surfaceName As String, ByRef minorLayer As String, ByRef majorLayer As String, ByRef spotLayer As String)
            Dim st = byName(surfaceName).style
            minorLayer = st.minorLayer : majorLayer = st.majorLayer : spotLayer = st.spotLayer
        End Sub
        Public Sub AJEB_surfaceStyleLayers(surfaceName As String, ByRef minorLayer As String, ByRef majorLayer As String, ByRef spotLayer As String)
            BELVETEC_surfaceStyleLayers(surfaceName, minorLayer, majorLayer, spotLayer)
        End Sub

        ''' <summary>A named style from dtmStyles\&lt;name&gt;.xml in the common folder (the defaults when missing).</summary>
        Public Function loadDtmDefinitionFile(styleName As String) As clsDTMLabelling
            Dim s = clsDTMLabelling.load(zdat.filePaths.commonFolder & "dtmStyles" & Path.DirectorySeparatorChar & styleName & ".xml")
            s.styleName = styleName
            Return s
        End Function
        Public Sub AJEBwriteDTMDefinition(surfaceName As String, style As clsDTMLabelling)
            byName(surfaceName).style = style
        End Sub
        Public Function AJEBreturnDTMLabelling(surfaceName As String) As clsDTMLabelling
            Return byName(surfaceName).style
        End Function
        ''' <summary>Saves the surface's style to dtm\&lt;surface&gt;.xml in the data folder.</summary>
        Public Sub saveDTMSettingsDefinition(surfaceName As String, style As clsDTMLabelling)
            byName(surfaceName).style = style
            style.save(zdat.filePaths.datafolder & "dtm" & Path.DirectorySeparatorChar & surfaceName & ".xml")
        End Sub
        Public Sub AJEBsaveDTMSettingsDefinition(surfaceName As String, style As clsDTMLabelling)
            saveDTMSettingsDefinition(surfaceName, style)
        End Sub

        ''' <summary>Writes the named surfaces to a LandXML file (coordinates in US survey feet when the
        ''' conversion says so).</summary>
        Public Sub writeXML(surfaceNames As List(Of String), fileName As String, units As clsUSFootConversion, Optional includeBoundaries As Boolean = False, Optional compress As Boolean = False)
            Dim ns As XNamespace = "http://www.landxml.org/schema/LandXML-1.2"
            Dim f = If(units Is Nothing, 1.0, units.factor)
            Dim surfs As New XElement(ns + "Surfaces")
            For Each n In surfaceNames
                Dim s = byName(n).surface
                Dim pnts As New XElement(ns + "Pnts"), faces As New XElement(ns + "Faces")
                For i = 0 To s.points.Count - 1
                    pnts.Add(New XElement(ns + "P", New XAttribute("id", i + 1), String.Format(Globalization.CultureInfo.InvariantCulture, "{0} {1} {2}", s.points(i).Y * f, s.points(i).X * f, s.points(i).Z * f)))
                Next
                For Each t In s.triangles
                    faces.Add(New XElement(ns + "F", (t.V1 + 1) & " " & (t.V2 + 1) & " " & (t.V3 + 1)))
                Next
                surfs.Add(New XElement(ns + "Surface", New XAttribute("name", n), New XElement(ns + "Definition", New XAttribute("surfType", "TIN"), pnts, faces)))
            Next
            Dim doc As New XDocument(New XElement(ns + "LandXML", New XAttribute("version", "1.2"), New XElement(ns + "Units", New XElement(ns + If(f = 1.0, "Metric", "Imperial"))), surfs))
            doc.Save(fileName)
        End Sub
    End Class

    ''' <summary>Conversion of metres to US survey feet, when the project works in them.</summary>
    Public Class clsUSFootConversion
        Public useUSFeet As Boolean
        Public ReadOnly Property factor As Double
            Get
                Return If(useUSFeet, 3937.0 / 1200.0, 1.0)
            End Get
        End Property
    End Class

    Partial Public Module modStandardRoutines
        ''' <summary>The unit conversion of the project: US survey feet when the defaults are not metric in the U.S.A.</summary>
        Public Function setUpUSFUUT() As clsUSFootConversion
            Return New clsUSFootConversion With {.useUSFeet = Not modPublics.zdat.myDefaults.isMetric AndAlso modPublics.country.returnCOuntry() = "U.S.A."}
        End Function
    End Module

End Namespace
