' Stand-in of the maker's library ardLibraries: modPublics, the library's shared state: zdat (data folders,
' the design model's surfaces, the defaults), myalign (the design model's alignments), translation of forms,
' the country and the grading-string names. The surfaces and alignments are plain lists that whoever loads a
' project fills (the host platform's project loader calls mysurface.addSurface and myalign.add).
Imports System.IO
Imports System.Windows.Forms
Imports ardLibraries.BELVETECGeom

Namespace ardLibraries

    Partial Public Module modPublics

        Public Class zdat
            ''' <summary>The data folders (see clsFilePaths).</summary>
            Public Shared filePaths As New clsFilePaths
            Public Shared mysurface As New surfaceList
            Private Shared _defaults As defaultSettings
            ''' <summary>The defaults, read from the data folder when first asked for.</summary>
            Public Shared ReadOnly Property myDefaults As defaultSettings
                Get
                    If _defaults Is Nothing Then _defaults = New defaultSettings
                    Return _defaults
                End Get
            End Property
            Public Shared localRoadCodeLayerColour As New roadCodeLayerColours
            Public Shared layerNameMaker As New layerNames
        End Class

        ''' <summary>The project's data folder (zdat.filePaths.datafolder).</summary>
        Public ReadOnly Property datafolder As String
            Get
                Return zdat.filePaths.datafolder
            End Get
        End Property
        ''' <summary>The project's defaults (zdat.myDefaults).</summary>
        Public ReadOnly Property myDefaults As defaultSettings
            Get
                Return zdat.myDefaults
            End Get
        End Property
        Public myalign As New alignmentList
        ''' <summary>The drainage networks of the roads, filled by whoever loads the drainage design.</summary>
        Public pipeCollectionRoads As New pipeCollection
        Public belvetecTrans As New formTranslator
        Public ajebTrans As formTranslator = belvetecTrans
        Public country As New countryOfUse
        Public roadBridge As New gradingNames

    End Module

    ''' <summary>The data folders. They come from the environment variable ARD_DATA_FOLDER, or else the folder
    ''' ardLibraries under the user's local application data; both are created when missing. The host and tests
    ''' may set datafolder (and commonFolder) at run time. Both end with a separator.</summary>
    Public Class clsFilePaths
        Public Const DataFolderSetting As String = "ARD_DATA_FOLDER"
        Private _data, _common As String
        Public Property datafolder As String
            Get
                If _data Is Nothing Then
                    Dim root = Environment.GetEnvironmentVariable(DataFolderSetting)
                    If String.IsNullOrEmpty(root) Then root = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "ardLibraries")
                    datafolder = root
                End If
                Return _data
            End Get
            Set(value As String)
                _data = withSeparator(value)
                Directory.CreateDirectory(_data)
            End Set
        End Property
        ''' <summary>Settings shared by every project: the folder Common under the data folder unless set.</summary>
        Public Property commonFolder As String
            Get
                If _common IsNot Nothing Then Return _common
                Dim c = datafolder & "Common" & Path.DirectorySeparatorChar
                Directory.CreateDirectory(c)
                Return c
            End Get
            Set(value As String)
                _common = If(value Is Nothing, Nothing, withSeparator(value))
                If _common IsNot Nothing Then Directory.CreateDirectory(_common)
            End Set
        End Property
        Private Shared Function withSeparator(folder As String) As String
            If folder.EndsWith("\") OrElse folder.EndsWith("/") Then Return folder
            Return folder & Path.DirectorySeparatorChar
        End Function
    End Class

    ''' <summary>The project's defaults, read from defaults.xml in the data folder (XMLHelper, node /Defaults);
    ''' a value missing there keeps the default below.</summary>
    Public Class defaultSettings
        Public mexistingSUrface As String = "Existing"
        Public mKerbMatchingCode As String = "KERB"
        Public mDefaultKerbDirection As String = "Left"
        Public mUnits As String = "Metric"
        Public mSurfaceStyleAUTOCAD As String = "Standard"
        Public cboSurfaceStyleAUTOCADBM As String = "Standard"
        ''' <summary>Chainage annotation: prefix, suffix and the symbol between thousands and the rest.</summary>
        Public txtSCHFAnnoP As String = ""
        Public txtSCHFAnnoS As String = ""
        Public txtSCHFAnnoSym As String = ""
        Public Sub New()
            Dim f = zdat.filePaths.datafolder & "defaults.xml"
            If Not File.Exists(f) Then Return
            For Each fld In GetType(defaultSettings).GetFields()
                Dim v = XMLHelper.Read_XML_Value(f, "/Defaults", fld.Name)
                If v <> "" Then fld.SetValue(Me, v)
            Next
        End Sub
        Public Function isMetric() As Boolean
            Return Not mUnits.StartsWith("Imperial", StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

    ''' <summary>Which CAD layer a string of a given code goes on: code=layer lines of roadCodeLayers.txt in
    ''' the common folder; a code not listed goes on a layer of its own name.</summary>
    Public Class roadCodeLayerColours
        Public Sub returnLayerNameForAuto(code As String, stringName As String, ByRef layer As clsRoadLayerDisplay0)
            layer = New clsRoadLayerDisplay0 With {.cboLayerForColour = code}
            Dim f = zdat.filePaths.commonFolder & "roadCodeLayers.txt"
            If Not File.Exists(f) Then Return
            For Each ln In File.ReadAllLines(f)
                Dim kv = ln.Split("="c)
                If kv.Length = 2 AndAlso kv(0).Trim.Equals(code, StringComparison.OrdinalIgnoreCase) Then layer.cboLayerForColour = kv(1).Trim
            Next
        End Sub
    End Class

    <Serializable> Public Class clsRoadLayerDisplay0
        Public cboLayerForColour As String = ""
    End Class

    Public Class layerNames
        ''' <summary>The layer for one kind of created object and one source: "BELVETEC-Surface-Borders-Name".</summary>
        Public Function returnFullLayerName(place As modEnums.LayerCreationPlaces, name As String) As String
            Return place.ToString.Replace("_", "-") & "-" & name
        End Function
    End Class

    Public Module modEnums
        Public Enum LayerCreationPlaces
            BELVETEC_Surface_Borders
        End Enum
    End Module

    ''' <summary>Translates the texts of a form's controls with the lines original=translation of
    ''' Translations\&lt;language&gt;.txt in the common folder (the language of the current UI culture).</summary>
    Public Class formTranslator
        Private table As Dictionary(Of String, String)
        Private Function lookup() As Dictionary(Of String, String)
            If table IsNot Nothing Then Return table
            table = New Dictionary(Of String, String)
            Dim f = Path.Combine(zdat.filePaths.commonFolder & "Translations", Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName & ".txt")
            If File.Exists(f) Then
                For Each ln In File.ReadAllLines(f)
                    Dim i = ln.IndexOf("="c)
                    If i > 0 Then table(ln.Substring(0, i)) = ln.Substring(i + 1)
                Next
            End If
            Return table
        End Function
        Public Function translate(text As String) As String
            Dim t As String = Nothing
            If text IsNot Nothing AndAlso lookup().TryGetValue(text, t) Then Return t
            Return text
        End Function
        ''' <summary>Translates the captions of the form and (includeChildren) of its controls; what users type (text
        ''' and combo boxes, lists, grids) is left alone, and a caption is only set when its translation differs.</summary>
        Public Sub evaluateForm(frm As Control, Optional includeChildren As Boolean = True)
            If Not (TypeOf frm Is TextBoxBase OrElse TypeOf frm Is ListControl OrElse TypeOf frm Is UpDownBase OrElse TypeOf frm Is DataGridView) Then
                Dim t = translate(frm.Text)
                If t <> frm.Text Then frm.Text = t
            End If
            If includeChildren Then
                For Each c As Control In frm.Controls
                    evaluateForm(c, True)
                Next
            End If
        End Sub
        ''' <summary>Translates the texts of ribbon tabs, panels and items (any object with a Text property).</summary>
        Public Sub evaluateRibbonTabs(ribbonOrTab As Object)
            Dim prop = Function(n As String) ribbonOrTab.GetType.GetProperties().FirstOrDefault(Function(x) x.Name = n AndAlso x.GetIndexParameters().Length = 0)
            For Each name In {"Tabs", "Panels", "Items"}
                Dim p = prop(name)
                Dim children = If(p Is Nothing, Nothing, TryCast(p.GetValue(ribbonOrTab, Nothing), IEnumerable))
                If children IsNot Nothing Then
                    For Each child In children
                        evaluateRibbonTabs(child)
                    Next
                End If
            Next
            Dim tp = prop("Text")
            If tp Is Nothing OrElse Not tp.CanWrite Then Return
            Dim before = CStr(tp.GetValue(ribbonOrTab, Nothing)), after = translate(before)
            If after <> before Then tp.SetValue(ribbonOrTab, after, Nothing)
        End Sub
    End Class

    ''' <summary>The country the program is set up for: country.txt in the common folder, else the machine's region
    ''' ("U.S.A." for the United States).</summary>
    Public Class countryOfUse
        Public Function returnCOuntry() As String
            Dim f = zdat.filePaths.commonFolder & "country.txt"
            If File.Exists(f) Then Return File.ReadAllText(f).Trim
            Dim r = Globalization.RegionInfo.CurrentRegion
            Return If(r.TwoLetterISORegionName = "US", "U.S.A.", r.EnglishName)
        End Function
    End Class

    ''' <summary>Grading strings are stored under a GUID; this maps GUIDs to the names users see and back.
    ''' A name or GUID not registered comes back unchanged.</summary>
    Public Class gradingNames
        Public ReadOnly names As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public Sub add(guid As String, name As String)
            names(guid) = name
        End Sub
        Public Function nameForGradingGUID(guid As String) As String
            Dim n As String = Nothing
            Return If(names.TryGetValue(guid, n), n, guid)
        End Function
        Public Function GUIDForGradingName(name As String) As String
            For Each kv In names
                If kv.Value = name Then Return kv.Key
            Next
            Return name
        End Function
    End Class

    ''' <summary>One alignment of the design model: a plan polyline (arcs given as close vertices) and the
    ''' chainage of its first vertex.</summary>
    <Serializable> Public Class alignment
        Public name As String = ""
        Public startChainage As Double
        Public vertices As New List(Of point)
        ''' <summary>The vertical profile (intersection points and vertical-curve lengths), if the road has one.</summary>
        Public profile As clsVCCopy
        Public ReadOnly Property length As Double
            Get
                Dim l = 0.0
                For i = 1 To vertices.Count - 1
                    l += PointHelper.Distance2D(vertices(i - 1), vertices(i))
                Next
                Return l
            End Get
        End Property
    End Class

    ''' <summary>The design model's alignments, indexed from 1 as the callers use them. Offsets are positive to
    ''' the right of the direction of chainage; bearings are radians clockwise from north.</summary>
    Public Class alignmentList
        Public ReadOnly alignments As New List(Of alignment)
        Public Function add(name As String, vertices As List(Of point), Optional startChainage As Double = 0) As Integer
            alignments.Add(New alignment With {.name = name, .vertices = vertices, .startChainage = startChainage})
            Return alignments.Count
        End Function
        ''' <summary>Drops alignments that have fewer than two vertices and returns how many are left.</summary>
        Public Function createAlignmentList() As Integer
            alignments.RemoveAll(Function(a) a.vertices.Count < 2)
            Return alignments.Count
        End Function
        Public ReadOnly Property count As Integer
            Get
                Return alignments.Count
            End Get
        End Property
        Public Function name(index As Integer) As String
            Return alignments(index - 1).name
        End Function
        Public Function getname(index As Integer) As String
            Return name(index)
        End Function
        ''' <summary>1-based index of the alignment of that name (case ignored), 0 when there is none.</summary>
        Public Function findAlignment(alignmentName As String) As Integer
            Return alignments.FindIndex(Function(a) String.Equals(a.name, alignmentName, StringComparison.OrdinalIgnoreCase)) + 1
        End Function
        Public Function startIngStation(index As Integer) As Double
            Return alignments(index - 1).startChainage
        End Function
        Public Function endingStation(index As Integer) As Double
            Return alignments(index - 1).startChainage + alignments(index - 1).length
        End Function
        ''' <summary>The point at chainage and offset, and the bearing there.</summary>
        Public Sub pointLocation(index As Integer, chainage As Double, offset As Double, ByRef x As Double, ByRef y As Double, ByRef bearing As Double)
            Dim a = alignments(index - 1), d = chainage - a.startChainage
            For i = 1 To a.vertices.Count - 1
                Dim p0 = a.vertices(i - 1), p1 = a.vertices(i), l = PointHelper.Distance2D(p0, p1)
                If d <= l OrElse i = a.vertices.Count - 1 Then
                    Dim ux = (p1.X - p0.X) / l, uy = (p1.Y - p0.Y) / l
                    x = p0.X + ux * d + uy * offset : y = p0.Y + uy * d - ux * offset
                    bearing = Math.Atan2(ux, uy)
                    Return
                End If
                d -= l
            Next
        End Sub
        ''' <summary>The chainage and offset of (x, y) from the nearest part of the alignment; outside is how far
        ''' the foot of the perpendicular lies beyond the alignment's ends (0 within them).</summary>
        Public Sub stationOffset(index As Integer, x As Double, y As Double, ByRef chainage As Double, ByRef offset As Double, ByRef outside As Double)
            Dim a = alignments(index - 1), run = 0.0, best = Double.MaxValue
            For i = 1 To a.vertices.Count - 1
                Dim p0 = a.vertices(i - 1), p1 = a.vertices(i), l = PointHelper.Distance2D(p0, p1)
                Dim ux = (p1.X - p0.X) / l, uy = (p1.Y - p0.Y) / l
                Dim along = (x - p0.X) * ux + (y - p0.Y) * uy
                Dim clamped = Math.Max(If(i = 1, Double.MinValue, 0), Math.Min(If(i = a.vertices.Count - 1, Double.MaxValue, l), along))
                Dim fx = p0.X + ux * clamped, fy = p0.Y + uy * clamped
                Dim dist = Math.Sqrt((x - fx) ^ 2 + (y - fy) ^ 2)
                If dist < best - 0.000000001 Then
                    best = dist
                    chainage = a.startChainage + run + clamped
                    offset = (x - p0.X) * uy - (y - p0.Y) * ux
                    outside = If(clamped < 0, -clamped, If(clamped > l, clamped - l, 0))
                End If
                run += l
            Next
        End Sub
        ''' <summary>Where alignment first crosses alignment other in plan: xyz(0) = x, xyz(1) = y. Throws when they don't cross.</summary>
        Public Sub intersectAlignments(first As Integer, other As Integer, ByRef xyz() As Double)
            Dim a = alignments(first - 1).vertices, b = alignments(other - 1).vertices
            For i = 1 To a.Count - 1
                For j = 1 To b.Count - 1
                    Dim hit = New segment(a(i - 1), a(i)).IntersectsWith(New segment(b(j - 1), b(j)))
                    If hit IsNot Nothing Then
                        If xyz Is Nothing OrElse xyz.Length < 2 Then ReDim xyz(1)
                        xyz(0) = hit.X : xyz(1) = hit.Y
                        Return
                    End If
                Next
            Next
            Throw New InvalidOperationException(alignments(first - 1).name & " does not cross " & alignments(other - 1).name)
        End Sub
        ''' <summary>The alignment's name (its grading name when it is a GUID) with its chainage range to decimals places.</summary>
        Public Function guidstuffCH(alignmentName As String, decimals As Integer) As String
            Dim n = findAlignment(alignmentName)
            Dim shown = If(modStandardRoutines.isGUID(alignmentName), modPublics.roadBridge.nameForGradingGUID(alignmentName), alignmentName)
            If n = 0 Then Return shown
            Return shown & " (" & FormatNumber(startIngStation(n), decimals) & " - " & FormatNumber(endingStation(n), decimals) & ")"
        End Function
        ''' <summary>Radius of the curve through the vertices about that chainage (0 on a straight).</summary>
        Public Sub getRadius(index As Integer, chainage As Double, ByRef radius As Double)
            Dim a = alignments(index - 1), d = chainage - a.startChainage
            radius = 0
            If a.vertices.Count < 3 Then Return
            Dim i = 1
            Do While i < a.vertices.Count - 1 AndAlso d > PointHelper.Distance2D(a.vertices(i - 1), a.vertices(i))
                d -= PointHelper.Distance2D(a.vertices(i - 1), a.vertices(i)) : i += 1
            Loop
            i = Math.Min(Math.Max(i, 1), a.vertices.Count - 2)
            radius = modCurves.circumRadius(a.vertices(i - 1), a.vertices(i), a.vertices(i + 1))
        End Sub
    End Class

End Namespace
