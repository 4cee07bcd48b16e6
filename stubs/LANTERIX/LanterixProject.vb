' Plain stand-in of the host road-design platform (LANTERIX = CSD): its design model in memory (strings with coded
' points, alignments with chainage/offset, triangulated surfaces, models, templates) and the loader of the stand-in's
' own plain project file (format below). Call LANTERIXApi.LanterixProject.Load(path) (or Load() for project.lxp in the
' data folder) to give the plug-in a design; Save(path) writes the open design back in that format.
'
' Project file (text; one record a line; fields split by tabs or blanks; "#" starts a comment; names without blanks):
'   ALIGNMENT name type startChainage [code]  then V x y z lines: a road centre line (type 1 = road)
'   STRING name type [alignment] [code]       then P x y z [code] lines: a 3D string of coded points (its
'                                             default code is [code]); [alignment] ties it to a road ("-" = none)
'   SECTIONS name ch1 ch2 ...                 cross-section chainages of a string (default: its vertex chainages)
'   TEMPLATE name  then C code offset grade   template codes (offset < 0 left, > 0 right; grade as a fraction)
'   USETEMPLATE string template               applies a template to a road
'   SURFACE name [CIVIL3D]  then S x y z [code] lines (and optional T i j k lines, 0-based; without them the points
'                                             are Delaunay-triangulated). Surfaces are kept in the maker's library's
'                                             surface list (ardLibraries.modPublics.zdat.mysurface), the one the plug-in reads.
'   MODEL name [AUTO] string1 string2 ...     a model and the strings it includes
'   EXISTING surface                          the existing (natural) surface of the project
'   SET string key value                      a string's value: CUT / FILL (bulking factors), STRIP (stripping depth)
'   SETTING road key start end [values...]    a design setting of a road over a chainage range
'   LAYER road code1 code2 depth [material]   a subgrade layer under the design between two codes (layers
'                                             of one code pair stack in the order given)
'   PIT network id x y rim sump [type] [chainage]   a pit (structure) of a drainage network
'   PIPE network id usPit dsPit usInvert dsInvert height [class] [flow] [velocity]   a pipe from pit to pit of its
'                                             network; its length (plan, pit to pit) and grade (%) are worked out.
'                                             "-" = no type / class. Both go to ardLibraries' pipeCollectionRoads.
Imports System
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Linq

Namespace LANTERIXApi

    ''' <summary>A host string: a polyline of 3D points, each with a code; chainage runs along it.</summary>
    Public Class LanterixString
        Public Name As String
        Public Type As Integer
        Public IsAlignment As Boolean
        Public Alignment As String = ""
        Public Code As String = ""
        Public StartChainage As Double
        Public Template As String = ""
        Public X As New List(Of Double), Y As New List(Of Double), Z As New List(Of Double)
        Public Codes As New List(Of String)
        Public Sections As New List(Of Double)
        Public DesignData As New List(Of ardLibraries.IAJEBDesignData)
        Public SubgradeVariations As New List(Of ardLibraries.BELVETECSubgradeVariation)
        Public Settings As New List(Of ardLibraries.IDataStore)
        Public Layers As New List(Of LanterixLayer)
        Public Values As New Dictionary(Of String, Double)(StringComparer.OrdinalIgnoreCase)

        Public Function Value(key As String, unset As Double) As Double
            Dim v As Double
            Return If(Values.TryGetValue(key, v), v, unset)
        End Function

        ''' <summary>Chainage of each vertex.</summary>
        Public Function VertexChainages() As List(Of Double)
            Dim r As New List(Of Double) From {StartChainage}
            For i = 1 To X.Count - 1
                r.Add(r(i - 1) + Math.Sqrt((X(i) - X(i - 1)) ^ 2 + (Y(i) - Y(i - 1)) ^ 2))
            Next
            Return r
        End Function

        Public ReadOnly Property EndChainage As Double
            Get
                Return VertexChainages.Last
            End Get
        End Property

        ''' <summary>Chainage and offset (right of the direction of travel positive) of (px, py) on the nearest
        ''' segment; the result is False when the string has fewer than two points.</summary>
        Public Function Station(px As Double, py As Double, ByRef chainage As Double, ByRef offset As Double, Optional ByRef bearing As Double = 0) As Boolean
            If X.Count < 2 Then Return False
            Dim chs = VertexChainages(), best = Double.MaxValue
            For i = 0 To X.Count - 2
                Dim dx = X(i + 1) - X(i), dy = Y(i + 1) - Y(i), len = Math.Sqrt(dx * dx + dy * dy)
                If len = 0 Then Continue For
                Dim t = ((px - X(i)) * dx + (py - Y(i)) * dy) / len
                Dim along = Math.Max(0, Math.Min(len, t))
                Dim qx = X(i) + dx * along / len, qy = Y(i) + dy * along / len
                Dim d = Math.Sqrt((px - qx) ^ 2 + (py - qy) ^ 2)
                If d < best - 0.000000001 Then
                    best = d
                    ' Before the start or past the end the chainage runs on along the end segment.
                    If (i = 0 AndAlso t < 0) OrElse (i = X.Count - 2 AndAlso t > len) Then along = t
                    chainage = chs(i) + along
                    offset = (dy * (px - X(i)) - dx * (py - Y(i))) / len
                    bearing = Math.Atan2(dx, dy)
                    If bearing < 0 Then bearing += 2 * Math.PI
                End If
            Next
            Return best < Double.MaxValue
        End Function

        ''' <summary>Plan point and level at a chainage and offset (right positive); False off the string.</summary>
        Public Function PointAt(chainage As Double, offset As Double, ByRef px As Double, ByRef py As Double, ByRef pz As Double) As Boolean
            If X.Count < 2 Then Return False
            Dim chs = VertexChainages()
            If chainage < chs(0) - 0.000001 OrElse chainage > chs.Last + 0.000001 Then Return False
            Dim i = 0
            While i < X.Count - 2 AndAlso chainage > chs(i + 1)
                i += 1
            End While
            Dim len = chs(i + 1) - chs(i), t = If(len = 0, 0, (chainage - chs(i)) / len)
            Dim dx = X(i + 1) - X(i), dy = Y(i + 1) - Y(i), l2 = Math.Sqrt(dx * dx + dy * dy)
            px = X(i) + dx * t + If(l2 = 0, 0, dy / l2 * offset)
            py = Y(i) + dy * t - If(l2 = 0, 0, dx / l2 * offset)
            pz = Z(i) + (Z(i + 1) - Z(i)) * t
            Return True
        End Function

        ''' <summary>Longitudinal grade (rise over run) of the segment at a chainage.</summary>
        Public Function Grade(chainage As Double) As Double
            Dim chs = VertexChainages()
            For i = 0 To X.Count - 2
                If chainage <= chs(i + 1) OrElse i = X.Count - 2 Then
                    Return If(chs(i + 1) = chs(i), 0, (Z(i + 1) - Z(i)) / (chs(i + 1) - chs(i)))
                End If
            Next
            Return 0
        End Function
    End Class

    Public Class LanterixLayer
        Public Code1, Code2, Material As String
        Public Depth As Double
    End Class

    Public Class LanterixModel
        Public Name As String
        Public IsAuto As Boolean
        Public Strings As New List(Of String)
    End Class

    Public Class LanterixTemplate
        Public Name As String
        Public Codes As New List(Of String), Offsets As New List(Of Double), Grades As New List(Of Double)
    End Class

    ''' <summary>The host's open project: everything the API answers from.</summary>
    Public Class LanterixProject
        Public Shared Strings As New Dictionary(Of String, LanterixString)(StringComparer.OrdinalIgnoreCase)
        ''' <summary>The surfaces the last project file gave (their names).</summary>
        Public Shared Surfaces As New List(Of String)
        Public Shared Models As New Dictionary(Of String, LanterixModel)(StringComparer.OrdinalIgnoreCase)
        Public Shared Templates As New Dictionary(Of String, LanterixTemplate)(StringComparer.OrdinalIgnoreCase)
        Public Shared ExistingSurface As String = ""
        Public Shared FileName As String = ""
        ''' <summary>Set when design data changes, cleared when the models are rebuilt.</summary>
        Public Shared ModelsRequireRebuild As Boolean

        ''' <summary>The project file read when Load is given none: project.lxp in the data folder.</summary>
        Public Shared ReadOnly Property DefaultFile As String
            Get
                Return ardLibraries.modPublics.zdat.filePaths.datafolder & "project.lxp"
            End Get
        End Property

        ''' <summary>Reads a project file (format at the top of this file; DefaultFile when none is given) and
        ''' replaces the open project.</summary>
        Public Shared Sub Load(Optional path As String = Nothing)
            If path Is Nothing Then path = DefaultFile
            Dim mysurface = ardLibraries.modPublics.zdat.mysurface
            mysurface.surfaces.RemoveAll(Function(e) Surfaces.Contains(e.name, StringComparer.OrdinalIgnoreCase))
            Strings.Clear() : Surfaces.Clear() : Models.Clear() : Templates.Clear() : ExistingSurface = ""
            Dim drains = ardLibraries.modPublics.pipeCollectionRoads
            drains.pipes.Clear() : drains.pits.Clear()
            Dim curString As LanterixString = Nothing, curSurface As ardLibraries.surfaceEntry = Nothing, curTemplate As LanterixTemplate = Nothing
            Dim n = 0
            For Each raw In File.ReadAllLines(path)
                n += 1
                Dim line = raw.Split("#"c)(0).Trim()
                If line = "" Then Continue For
                Dim f = line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                Dim kw = f(0).ToUpperInvariant()
                Try
                    Select Case kw
                        Case "ALIGNMENT", "STRING"
                            curString = New LanterixString With {.Name = f(1), .Type = CInt(f(2)), .IsAlignment = (kw = "ALIGNMENT")}
                            If curString.IsAlignment Then
                                If f.Length > 3 Then curString.StartChainage = Num(f(3))
                                If f.Length > 4 Then curString.Code = f(4)
                            Else
                                If f.Length > 3 AndAlso f(3) <> "-" Then curString.Alignment = f(3)
                                If f.Length > 4 Then curString.Code = f(4)
                            End If
                            Strings(curString.Name) = curString : curSurface = Nothing : curTemplate = Nothing
                        Case "V", "P"
                            curString.X.Add(Num(f(1))) : curString.Y.Add(Num(f(2))) : curString.Z.Add(Num(f(3)))
                            curString.Codes.Add(If(f.Length > 4, f(4), curString.Code))
                        Case "SECTIONS"
                            Strings(f(1)).Sections = f.Skip(2).Select(AddressOf Num).OrderBy(Function(c) c).ToList()
                        Case "TEMPLATE"
                            curTemplate = New LanterixTemplate With {.Name = f(1)}
                            Templates(f(1)) = curTemplate : curString = Nothing : curSurface = Nothing
                        Case "C"
                            curTemplate.Codes.Add(f(1)) : curTemplate.Offsets.Add(Num(f(2))) : curTemplate.Grades.Add(Num(f(3)))
                        Case "USETEMPLATE"
                            Strings(f(1)).Template = f(2)
                            Strings(f(1)).DesignData.Add(New ardLibraries.BELVETECStringTemplate With {.templateName = f(2), .index = 0})
                        Case "SETTING"
                            Dim st As New ardLibraries.clsDesignSetting With {.fID = f(2), .startChainage = Num(f(3)), .endChainage = Num(f(4))}
                            st.values.AddRange(f.Skip(5))
                            Strings(f(1)).Settings.Add(st)
                        Case "LAYER"
                            Strings(f(1)).Layers.Add(New LanterixLayer With {.Code1 = f(2), .Code2 = f(3), .Depth = Num(f(4)), .Material = If(f.Length > 5, f(5), "")})
                        Case "SURFACE"
                            curSurface = mysurface.surfaces(mysurface.add(f(1)) - 1)
                            curSurface.surface = New ardLibraries.clsDelaunay With {.name = f(1)}
                            curSurface.isCivil3D = f.Length > 2 AndAlso f(2).ToUpperInvariant() = "CIVIL3D"
                            Surfaces.Add(f(1)) : curString = Nothing : curTemplate = Nothing
                        Case "S"
                            curSurface.surface.points.Add(New ardLibraries.BELVETECGeom.point(Num(f(1)), Num(f(2)), Num(f(3)), If(f.Length > 4, f(4), "")))
                        Case "T"
                            curSurface.surface.triangles.Add(New ardLibraries.BELVETECGeom.triangle(CInt(f(1)), CInt(f(2)), CInt(f(3))))
                        Case "MODEL"
                            Dim m As New LanterixModel With {.Name = f(1)}
                            Dim rest = f.Skip(2).ToList()
                            If rest.Count > 0 AndAlso rest(0).ToUpperInvariant() = "AUTO" Then m.IsAuto = True : rest.RemoveAt(0)
                            m.Strings.AddRange(rest)
                            Models(m.Name) = m
                        Case "SET"
                            Strings(f(1)).Values(f(2)) = Num(f(3))
                        Case "EXISTING"
                            ExistingSurface = f(1)
                        Case "PIT"
                            drains.addPit(f(1), CInt(f(2)), New RoadsDrainsCommunicator.clsCommonPit With {.pitx = Num(f(3)), .pity = Num(f(4)), .rimLevel = Num(f(5)), .sumplevel = Num(f(6)),
                                          .pitType = If(f.Length > 7 AndAlso f(7) <> "-", f(7), ""), .roadChainage = If(f.Length > 8, Num(f(8)), 0)})
                        Case "PIPE"
                            drains.pipes.Add(New RoadsDrainsCommunicator.clsCommonPipe With {.networkGUID = f(1), .pipeID = f(2), .pitUS1 = CInt(f(3)), .pitDS2 = CInt(f(4)),
                                             .usInvert1 = Num(f(5)), .dsInvert2 = Num(f(6)), .externalHeight = Num(f(7)), .pipeClass = If(f.Length > 8 AndAlso f(8) <> "-", f(8), ""),
                                             .plFlow3 = If(f.Length > 9, Num(f(9)), 0), .plVelocity6 = If(f.Length > 10, Num(f(10)), 0)})
                        Case Else
                            Throw New FormatException("unknown record " & f(0))
                    End Select
                Catch ex As Exception When Not TypeOf ex Is InvalidDataException
                    Throw New InvalidDataException(path & " line " & n & ": " & ex.Message, ex)
                End Try
            Next
            For Each p In drains.pipes
                Dim a As RoadsDrainsCommunicator.clsCommonPit = Nothing, b As RoadsDrainsCommunicator.clsCommonPit = Nothing
                If Not drains.pits.TryGetValue(p.networkGUID & "|" & p.pitUS1, a) OrElse Not drains.pits.TryGetValue(p.networkGUID & "|" & p.pitDS2, b) Then Continue For
                p.pipeLength = Math.Sqrt((b.pitx - a.pitx) ^ 2 + (b.pity - a.pity) ^ 2)
                p.plSlope4 = If(p.pipeLength = 0, 0, (p.usInvert1 - p.dsInvert2) / p.pipeLength * 100)
            Next
            For Each name In Surfaces
                Dim d = GetSurface(name)
                If d.triangles.Count = 0 Then d.triangulate()
            Next
            FileName = path : ModelsRequireRebuild = False
            ' The platform keeps its surfaces' files in the data folder's dtm folder (the plug-in writes beside them).
            Directory.CreateDirectory(ardLibraries.modPublics.zdat.filePaths.datafolder & "dtm")
            For Each s In Strings.Values
                For Each t In s.DesignData.OfType(Of ardLibraries.BELVETECStringTemplate)()
                    t.startChainage = s.StartChainage : t.endChainage = s.EndChainage
                Next
            Next
            ' The maker's library keeps its own lists of the design's alignments (with their levels as the vertical
            ' profile) and model strings: fill them too.
            For Each a In Strings.Values.Where(Function(x) x.IsAlignment)
                ardLibraries.modPublics.myalign.alignments.RemoveAll(Function(m) String.Equals(m.name, a.Name, StringComparison.OrdinalIgnoreCase))
                Dim k = ardLibraries.modPublics.myalign.add(a.Name, Enumerable.Range(0, a.X.Count).Select(Function(i) New ardLibraries.BELVETECGeom.point(a.X(i), a.Y(i), a.Z(i))).ToList(), a.StartChainage)
                ardLibraries.modPublics.myalign.alignments(k - 1).profile = New ardLibraries.clsVCCopy With {.ipChainages = a.VertexChainages(), .ipLevels = a.Z.ToList()}
            Next
            For Each m In Models.Values
                ardLibraries.modPublics.modelStrings(m.Name) = FeatureLines(m)
            Next
        End Sub

        ''' <summary>Writes the open project (strings, templates, the surfaces of zdat.mysurface, models, values, settings
        ''' and layers) to a project file in the format Load reads.</summary>
        Public Shared Sub Save(path As String)
            Dim r As New List(Of String), n As Func(Of Double, String) = Function(v) v.ToString("R", CultureInfo.InvariantCulture)
            For Each s In Strings.Values
                r.Add(String.Join(" ", {If(s.IsAlignment, "ALIGNMENT", "STRING"), s.Name, CStr(s.Type), If(s.IsAlignment, n(s.StartChainage), If(s.Alignment = "", "-", s.Alignment)), s.Code}).TrimEnd())
                For i = 0 To s.X.Count - 1
                    r.Add(String.Join(" ", {If(s.IsAlignment, "V", "P"), n(s.X(i)), n(s.Y(i)), n(s.Z(i)), s.Codes(i)}).TrimEnd())
                Next
            Next
            For Each t In Templates.Values
                r.Add("TEMPLATE " & t.Name)
                r.AddRange(Enumerable.Range(0, t.Codes.Count).Select(Function(i) String.Join(" ", "C", t.Codes(i), n(t.Offsets(i)), n(t.Grades(i)))))
            Next
            For Each s In Strings.Values
                If s.Sections.Count > 0 Then r.Add("SECTIONS " & s.Name & " " & String.Join(" ", s.Sections.Select(n)))
                If s.Template <> "" Then r.Add("USETEMPLATE " & s.Name & " " & s.Template)
                For Each st In s.Settings.OfType(Of ardLibraries.clsDesignSetting)()
                    r.Add(String.Join(" ", {"SETTING", s.Name, st.fID, n(st.startChainage), n(st.endChainage)}.Concat(st.values)))
                Next
                r.AddRange(s.Layers.Select(Function(l) String.Join(" ", "LAYER", s.Name, l.Code1, l.Code2, n(l.Depth), l.Material).TrimEnd()))
                r.AddRange(s.Values.Select(Function(v) String.Join(" ", "SET", s.Name, v.Key, n(v.Value))))
            Next
            For Each e In ardLibraries.modPublics.zdat.mysurface.surfaces
                r.Add("SURFACE " & e.name & If(e.isCivil3D, " CIVIL3D", ""))
                r.AddRange(e.surface.points.Select(Function(q) String.Join(" ", "S", n(q.X), n(q.Y), n(q.Z), q.code).TrimEnd()))
                r.AddRange(e.surface.triangles.Select(Function(t) String.Join(" ", "T", t.V1, t.V2, t.V3)))
            Next
            r.AddRange(Models.Values.Select(Function(m) ("MODEL " & m.Name & If(m.IsAuto, " AUTO", "") & " " & String.Join(" ", m.Strings)).TrimEnd()))
            If ExistingSurface <> "" Then r.Add("EXISTING " & ExistingSurface)
            For Each kv In ardLibraries.modPublics.pipeCollectionRoads.pits
                Dim k = kv.Key.Split("|"c), q = kv.Value
                r.Add(String.Join(" ", "PIT", k(0), k(1), n(q.pitx), n(q.pity), n(q.rimLevel), n(q.sumplevel), If(q.pitType = "", "-", q.pitType), n(q.roadChainage)))
            Next
            r.AddRange(ardLibraries.modPublics.pipeCollectionRoads.pipes.Select(Function(q) String.Join(" ", "PIPE", q.networkGUID, q.pipeID, q.pitUS1, q.pitDS2, n(q.usInvert1), n(q.dsInvert2),
                                                                                                         n(q.externalHeight), If(q.pipeClass = "", "-", q.pipeClass), n(q.plFlow3), n(q.plVelocity6))))
            File.WriteAllLines(path, r)
        End Sub

        ''' <summary>A model's strings as feature lines: name = the string, stringName = the road it belongs to
        ''' (itself when it has none), its code, and its points with their codes and chainages on that road.</summary>
        Friend Shared Function FeatureLines(m As LanterixModel) As List(Of ardLibraries.BELVETECGeom.featureLine)
            Dim r As New List(Of ardLibraries.BELVETECGeom.featureLine)
            For Each s In m.Strings.Select(AddressOf GetString)
                Dim road = If(s.Alignment <> "", GetString(s.Alignment), s)
                Dim f As New ardLibraries.BELVETECGeom.featureLine(s.Name) With {.stringName = road.Name, .code = s.Code}
                For i = 0 To s.X.Count - 1
                    Dim ch, off As Double
                    road.Station(s.X(i), s.Y(i), ch, off)
                    f.pointList.Add(New ardLibraries.BELVETECGeom.point(s.X(i), s.Y(i), s.Z(i), s.Codes(i)) With {.chainage = ch})
                Next
                r.Add(f)
            Next
            Return r
        End Function


        Friend Shared Function Num(s As String) As Double
            Return Double.Parse(s, NumberStyles.Float, CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function GetString(name As String) As LanterixString
            Dim s As LanterixString = Nothing
            If name IsNot Nothing AndAlso Strings.TryGetValue(name, s) Then Return s
            Throw New ArgumentException("No string named '" & name & "' in the LANTERIX project")
        End Function

        Friend Shared Function GetSurface(name As String) As ardLibraries.clsDelaunay
            Dim n = If(name Is Nothing, 0, ardLibraries.modPublics.zdat.mysurface.findSurface(name))
            If n > 0 Then Return ardLibraries.modPublics.zdat.mysurface.getSurfaceByNo(n)
            Throw New ArgumentException("No surface named '" & name & "' in the LANTERIX project")
        End Function
    End Class

End Namespace
