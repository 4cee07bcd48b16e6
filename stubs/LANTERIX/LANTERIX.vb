' Plain stand-in of the host road-design platform API (LANTERIX = CSD): the static classes the plug-in calls
' (Strings, Alignments, Surfaces, Model, Lists, PopulateControls, Utilities, onScreenPick, OpenLANTERIXCommand),
' answered from the project in memory (LanterixProject.vb).
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows.Forms
Imports ardLibraries
Imports P = ardLibraries.BELVETECGeom.point

Namespace LANTERIXApi

    ''' <summary>The API's functions called without a class (through Imports LANTERIXApi), and helpers of its classes.</summary>
    Public Module LanterixApiModule
        Public Function fuzzyDoubleEquals(a As Double, b As Double, Optional tolerance As Double = 0.000001) As Boolean
            Return Math.Abs(a - b) <= tolerance
        End Function

        Public Function returnNearestChainage(name As String, chainage As Double) As Double
            Return Strings.returnNearestChainage(name, chainage)
        End Function

        Public Function returnRoadDesignSettings(road As String) As List(Of IDataStore)
            Return Strings.returnRoadDesignSettings(road)
        End Function

        ''' <summary>Offset and level of a code across a road at a chainage, interpolated between the coded points
        ''' of the strings tied to it (the road's own points too); else from the road's template.</summary>
        Friend Function CodeAt(road As LanterixString, code As String, chainage As Double, ByRef level As Double, ByRef offset As Double) As Boolean
            Dim pts As New List(Of Double())
            For Each s In LanterixProject.Strings.Values
                If s IsNot road AndAlso Not String.Equals(s.Alignment, road.Name, StringComparison.OrdinalIgnoreCase) Then Continue For
                For i = 0 To s.X.Count - 1
                    Dim ch, off As Double
                    If String.Equals(s.Codes(i), code, StringComparison.OrdinalIgnoreCase) AndAlso road.Station(s.X(i), s.Y(i), ch, off) Then pts.Add({ch, off, s.Z(i)})
                Next
            Next
            pts = pts.OrderBy(Function(p) p(0)).ToList()
            If pts.Count = 1 AndAlso Math.Abs(pts(0)(0) - chainage) < 0.001 Then offset = pts(0)(1) : level = pts(0)(2) : Return True
            For i = 0 To pts.Count - 2
                If chainage >= pts(i)(0) - 0.000001 AndAlso chainage <= pts(i + 1)(0) + 0.000001 Then
                    Dim t = If(pts(i + 1)(0) = pts(i)(0), 0, (chainage - pts(i)(0)) / (pts(i + 1)(0) - pts(i)(0)))
                    offset = pts(i)(1) + (pts(i + 1)(1) - pts(i)(1)) * t
                    level = pts(i)(2) + (pts(i + 1)(2) - pts(i)(2)) * t
                    Return True
                End If
            Next
            Dim tp As LanterixTemplate = Nothing, x, y, z As Double
            If LanterixProject.Templates.TryGetValue(road.Template, tp) AndAlso road.PointAt(chainage, 0, x, y, z) Then
                Dim k = tp.Codes.FindIndex(Function(c) String.Equals(c, code, StringComparison.OrdinalIgnoreCase))
                If k >= 0 Then offset = tp.Offsets(k) : level = z + tp.Grades(k) * Math.Abs(tp.Offsets(k)) : Return True
            End If
            Return False
        End Function

        ''' <summary>Every code known at a chainage of a road, as (code, offset, level), ordered left to right.</summary>
        Friend Function DesignSection(road As LanterixString, chainage As Double) As List(Of Tuple(Of String, Double, Double))
            Dim codes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each s In LanterixProject.Strings.Values
                If s Is road OrElse String.Equals(s.Alignment, road.Name, StringComparison.OrdinalIgnoreCase) Then codes.UnionWith(s.Codes.Where(Function(c) c <> ""))
            Next
            Dim tp As LanterixTemplate = Nothing
            If LanterixProject.Templates.TryGetValue(road.Template, tp) Then codes.UnionWith(tp.Codes)
            Dim r As New List(Of Tuple(Of String, Double, Double))
            For Each c In codes
                Dim lv, off As Double
                If CodeAt(road, c, chainage, lv, off) Then r.Add(Tuple.Create(c, off, lv))
            Next
            ' The road's own centre line lies in its section, coded or not.
            Dim x, y, z As Double
            If Not r.Any(Function(t) Math.Abs(t.Item2) < 0.000001) AndAlso road.PointAt(chainage, 0, x, y, z) Then r.Add(Tuple.Create(road.Code, 0.0, z))
            Return r.OrderBy(Function(t) t.Item2).ToList()
        End Function

        ''' <summary>Section of a surface across a string at a chainage: where the section line crosses the
        ''' triangle edges, as points X = offset, Y = level, ordered left to right.</summary>
        Friend Function SurfaceSection(surface As clsDelaunay, str As LanterixString, chainage As Double) As List(Of P)
            Dim r As New List(Of P)
            Dim ox, oy, oz, rx, ry As Double
            If Not str.PointAt(chainage, 0, ox, oy, oz) OrElse Not str.PointAt(chainage, 1, rx, ry, oz) Then Return r
            Dim ux = rx - ox, uy = ry - oy
            Dim seen As New HashSet(Of Long)
            Dim pts = surface.points
            For Each t In surface.triangles
                For e = 0 To 2
                    Dim a = t.GetVertex(e), b = t.GetVertex((e + 1) Mod 3)
                    ' Signed distances of the edge ends from the section line.
                    Dim da = (pts(a).X - ox) * -uy + (pts(a).Y - oy) * ux
                    Dim db = (pts(b).X - ox) * -uy + (pts(b).Y - oy) * ux
                    If (da > 0 AndAlso db > 0) OrElse (da < 0 AndAlso db < 0) OrElse da = db Then Continue For
                    Dim k = CLng(Math.Min(a, b)) * 10000000L + Math.Max(a, b)
                    If Not seen.Add(k) Then Continue For
                    Dim f = da / (da - db)
                    Dim px = pts(a).X + (pts(b).X - pts(a).X) * f, py = pts(a).Y + (pts(b).Y - pts(a).Y) * f
                    r.Add(New P((px - ox) * ux + (py - oy) * uy, pts(a).Z + (pts(b).Z - pts(a).Z) * f, 0))
                Next
            Next
            Return r.OrderBy(Function(q) q.X).ToList()
        End Function

        ''' <summary>Plan point and bearing of a road's cross section at a chainage.</summary>
        Friend Sub SectionPlace(road As LanterixString, chainage As Double, section As clsSection2)
            Dim z, x1, y1 As Double
            road.PointAt(chainage, 0, section.x, section.y, z)
            road.PointAt(chainage, 1, x1, y1, z)
            section.chainage = chainage
            section.bearing = Math.Atan2(section.y - y1, x1 - section.x)
        End Sub

        ''' <summary>Subgrade layers of a road at a chainage: each LAYER under the design between its two codes,
        ''' the layers of one code pair stacked in order.</summary>
        Friend Function SubgradeLayers(road As LanterixString, chainage As Double) As List(Of clsSubgrade1)
            Dim r As New List(Of clsSubgrade1), sec = DesignSection(road, chainage), below As New Dictionary(Of String, Double)
            For n = 0 To road.Layers.Count - 1
                Dim l = road.Layers(n), key = l.Code1.ToUpperInvariant() & "|" & l.Code2.ToUpperInvariant()
                Dim a = sec.FindIndex(Function(t) String.Equals(t.Item1, l.Code1, StringComparison.OrdinalIgnoreCase))
                Dim b = sec.FindIndex(Function(t) String.Equals(t.Item1, l.Code2, StringComparison.OrdinalIgnoreCase))
                If a < 0 OrElse b < 0 Then Continue For
                Dim top = If(below.ContainsKey(key), below(key), 0.0)
                Dim g As New clsSubgrade1 With {.chainage = chainage, .material = l.Material, .layerNo = n + 1}
                g.parent.code1 = l.Code1 : g.parent.code2 = l.Code2
                SectionPlace(road, chainage, g.section)
                For i = Math.Min(a, b) To Math.Max(a, b)
                    g.rawTop.points.Add(New clsXYPoint(sec(i).Item2, sec(i).Item3 - top))
                    g.rawBottom.points.Add(New clsXYPoint(sec(i).Item2, sec(i).Item3 - top - l.Depth))
                Next
                below(key) = top + l.Depth
                r.Add(g)
            Next
            Return r
        End Function

        Friend Function Names(Of T)(d As Dictionary(Of String, T), keep As Func(Of T, Boolean), ByRef list As List(Of String), addBlank As Boolean) As List(Of String)
            If list Is Nothing Then list = New List(Of String)
            list.Clear()
            If addBlank Then list.Add("")
            list.AddRange(d.Where(Function(kv) keep(kv.Value)).Select(Function(kv) kv.Key))
            Return list
        End Function
    End Module

    Public Class Strings
        Public Shared Function returnStringType(name As String) As Integer
            Return LanterixProject.GetString(name).Type
        End Function

        Public Shared Function returnChainageListAll(name As String) As List(Of Double)
            Dim s = LanterixProject.GetString(name)
            Return s.VertexChainages().Union(s.Sections).Distinct().OrderBy(Function(c) c).ToList()
        End Function

        ''' <summary>The string's cross-section chainages (its vertex chainages when none are given).</summary>
        Public Shared Function returnChainageList(name As String) As List(Of Double)
            Dim s = LanterixProject.GetString(name)
            Return If(s.Sections.Count > 0, s.Sections.ToList(), s.VertexChainages())
        End Function

        ''' <summary>The chainages of all the string's sections, or of the named chainage list of that road in the
        ''' drawing's store, from element 1 on (element 0 left empty).</summary>
        Public Shared Sub returnChainageList(name As String, sectionsList As String, ByRef chainageList() As modStructures.makeChainageListTYPE)
            Dim chs As List(Of Double)
            If sectionsList = "" OrElse sectionsList = "All Sections" Then
                chs = returnChainageList(name)
            Else
                Dim l = ytestRoutineMod1.returnCurrentDrawing().surfaceData.returnchainagelist(name, sectionsList)
                If l Is Nothing Then Throw New ArgumentException("No chainage list '" & sectionsList & "' of " & name)
                chs = l.returnChainages()
            End If
            ReDim chainageList(chs.Count)
            For i = 0 To chs.Count - 1
                chainageList(i + 1).chainage = chs(i)
            Next
        End Sub

        Public Shared Function returnNearestChainage(name As String, chainage As Double) As Double
            Return returnChainageListAll(name).OrderBy(Function(c) Math.Abs(c - chainage)).First()
        End Function

        Public Shared Function returnStringElevation(name As String, chainage As Double) As Double
            Dim x, y, z As Double
            If LanterixProject.GetString(name).PointAt(chainage, 0, x, y, z) Then Return z
            Return Double.NaN
        End Function

        Public Shared Function returnVCGrade(name As String, chainage As Double) As Double
            Return LanterixProject.GetString(name).Grade(chainage)
        End Function

        Public Shared Sub returnCodeDetails(road As String, code As String, chainage As Double, ByRef level As Double, ByRef offset As Double)
            If Not CodeAt(LanterixProject.GetString(road), code, chainage, level, offset) Then level = Double.NaN : offset = Double.NaN
        End Sub

        Public Shared Function returnCodeOffset(road As String, code As String, chainage As Double) As Double
            Dim lv, off As Double
            returnCodeDetails(road, code, chainage, lv, off)
            Return off
        End Function

        ''' <summary>Crossfall (fraction, level change over offset) from the road centre to a code, at the
        ''' chainage of (x, y).</summary>
        Public Shared Function returnCrossfall(road As String, code As String, x As Double, y As Double) As Double
            Dim s = LanterixProject.GetString(road), ch, off, lv, cOff, px, py, pz As Double
            If Not s.Station(x, y, ch, off) OrElse Not CodeAt(s, code, ch, lv, cOff) OrElse cOff = 0 OrElse Not s.PointAt(ch, 0, px, py, pz) Then Return Double.NaN
            Return (lv - pz) / Math.Abs(cOff)
        End Function

        Public Shared Function returnNearestCode(road As String, x As Double, y As Double) As String
            Dim s = LanterixProject.GetString(road), ch, off As Double
            If Not s.Station(x, y, ch, off) Then Return ""
            Return returnNearestAtChainage(road, ch, off)
        End Function

        Public Shared Function returnNearestAtChainage(road As String, chainage As Double, offset As Double) As String
            Dim sec = DesignSection(LanterixProject.GetString(road), chainage)
            Return If(sec.Count = 0, "", sec.OrderBy(Function(t) Math.Abs(t.Item2 - offset)).First().Item1)
        End Function

        ''' <summary>Level on the design cross-section at an offset, interpolated between its codes.</summary>
        Public Shared Function returnLevelonXSect(road As String, chainage As Double, offset As Double) As Double
            Dim sec = DesignSection(LanterixProject.GetString(road), chainage)
            For i = 0 To sec.Count - 2
                If offset >= sec(i).Item2 AndAlso offset <= sec(i + 1).Item2 Then
                    Dim w = sec(i + 1).Item2 - sec(i).Item2
                    Return If(w = 0, sec(i).Item3, sec(i).Item3 + (sec(i + 1).Item3 - sec(i).Item3) * (offset - sec(i).Item2) / w)
                End If
            Next
            Return Double.NaN
        End Function

        ''' <summary>Design cross-section points (X = offset, Y = level, with their codes); inSection False gives
        ''' the same points in the world (x, y, level).</summary>
        Public Shared Function returnDesignSurfacePoints(road As String, chainage As Double, Optional inSection As Boolean = True, Optional subgrade As Boolean = False) As List(Of P)
            Return InWorld(road, chainage, DesignSection(LanterixProject.GetString(road), chainage).Select(Function(t) New P(t.Item2, t.Item3, 0) With {.code = t.Item1}).ToList(), inSection)
        End Function

        Private Shared Function InWorld(road As String, chainage As Double, section As List(Of P), inSection As Boolean) As List(Of P)
            If inSection Then Return section
            Dim s = LanterixProject.GetString(road), r As New List(Of P)
            For Each q In section
                Dim x, y, z As Double
                If s.PointAt(chainage, q.X, x, y, z) Then r.Add(New P(x, y, q.Y) With {.code = q.code})
            Next
            Return r
        End Function

        Public Shared Function returnSurfaceSectionPoints(surface As String, road As String, chainage As Double) As List(Of P)
            Return SurfaceSection(LanterixProject.GetSurface(surface), LanterixProject.GetString(road), chainage)
        End Function

        Public Shared Function returnExistingSurfacePoints(road As String, chainage As Double, Optional inSection As Boolean = True) As List(Of P)
            Return InWorld(road, chainage, returnSurfaceSectionPoints(LanterixProject.ExistingSurface, road, chainage), inSection)
        End Function

        ''' <summary>Section points on the existing surface (True) or the design (False).</summary>
        Public Shared Function returnSectionSurfacePoints(road As String, chainage As Double, existing As Boolean) As List(Of P)
            Return If(existing, returnExistingSurfacePoints(road, chainage), returnDesignSurfacePoints(road, chainage))
        End Function

        Public Shared Sub returnCutFillFactors(road As String, chainage As Double, ByRef cutFactor As Double, ByRef fillFactor As Double)
            Dim s = LanterixProject.GetString(road)
            cutFactor = s.Value("CUT", 1) : fillFactor = s.Value("FILL", 1)
        End Sub

        Public Shared Sub returnStrippingDepth(road As String, chainage As Double, ByRef depth As Double)
            depth = LanterixProject.GetString(road).Value("STRIP", 0)
        End Sub

        Public Shared Function returnTemplateList() As List(Of String)
            Return LanterixProject.Templates.Keys.ToList()
        End Function

        Private Shared Function TemplateOf(name As String) As LanterixTemplate
            Dim t As LanterixTemplate = Nothing, s As LanterixString = Nothing
            If LanterixProject.Templates.TryGetValue(name, t) Then Return t
            If LanterixProject.Strings.TryGetValue(name, s) AndAlso LanterixProject.Templates.TryGetValue(s.Template, t) Then Return t
            Throw New ArgumentException("No template named '" & name & "' in the LANTERIX project")
        End Function

        ''' <summary>Codes of a template (or of a road's template); side 0 = left, 1 = right, else both.</summary>
        Public Shared Function returnTemplateCodes(template As String, Optional side As Integer = -1) As List(Of String)
            Dim t = TemplateOf(template)
            Return Enumerable.Range(0, t.Codes.Count).Where(Function(i) side < 0 OrElse (side = 0 AndAlso t.Offsets(i) < 0) OrElse (side = 1 AndAlso t.Offsets(i) >= 0)).Select(Function(i) t.Codes(i)).ToList()
        End Function

        ''' <summary>The templates a road can use, by name (the stand-in keeps templates project-wide).</summary>
        Public Shared Function returnLocalTemplate(road As String) As List(Of String)
            Return returnTemplateList()
        End Function


        ''' <summary>Offsets and grades of a code on each side of a template (0 where the side lacks it).</summary>
        Public Shared Sub returnTemplateCodeDetails(template As String, code As String, ByRef offsetLeft As Double, ByRef offsetRight As Double, ByRef rightFraction As Double, ByRef leftFraction As Double)
            Dim t = TemplateOf(template)
            offsetLeft = 0 : offsetRight = 0 : rightFraction = 0 : leftFraction = 0
            For i = 0 To t.Codes.Count - 1
                If Not String.Equals(t.Codes(i), code, StringComparison.OrdinalIgnoreCase) Then Continue For
                If t.Offsets(i) < 0 Then offsetLeft = t.Offsets(i) : leftFraction = t.Grades(i) Else offsetRight = t.Offsets(i) : rightFraction = t.Grades(i)
            Next
        End Sub

        ' Design data (templates, variations, batters) that the plug-in adds to a string: kept in the string's list;
        ' each record's index is its place among the records of its kind.
        Private Shared Function Kind(d As IAJEBDesignData) As Integer
            Select Case d.type
                Case BELVETECDesignDataEnums.BELVETECDesignData.varTemplate : Return 0
                Case BELVETECDesignDataEnums.BELVETECDesignData.batSlope, BELVETECDesignDataEnums.BELVETECDesignData.batFixedWidth : Return 1
                Case Else : Return 2
            End Select
        End Function

        Private Shared Function DataOf(road As String, k As Integer) As List(Of IAJEBDesignData)
            Return LanterixProject.GetString(road).DesignData.Where(Function(d) Kind(d) = k).ToList()
        End Function

        Private Shared Sub Changed(road As String)
            For k = 0 To 2
                Dim d = DataOf(road, k)
                For i = 0 To d.Count - 1
                    d(i).index = i
                Next
            Next
            LanterixProject.ModelsRequireRebuild = True
        End Sub

        Public Shared Sub addDesignData(data As IAJEBDesignData, road As String, Optional insertSections As Boolean = False)
            LanterixProject.GetString(road).DesignData.Add(data) : Changed(road)
        End Sub

        Public Shared Function returnTemplateData(road As String) As List(Of IAJEBDesignData)
            Return DataOf(road, 0)
        End Function

        Public Shared Function returnBatterData(road As String) As List(Of IAJEBDesignData)
            Return DataOf(road, 1)
        End Function

        Public Shared Function returnVariationData(road As String) As List(Of IAJEBDesignData)
            Return DataOf(road, 2)
        End Function

        Private Shared Sub Delete(index As Integer, road As String, k As Integer)
            Dim d = DataOf(road, k)
            If index < 0 OrElse index >= d.Count Then Throw New ArgumentOutOfRangeException(NameOf(index))
            LanterixProject.GetString(road).DesignData.Remove(d(index)) : Changed(road)
        End Sub

        Public Shared Sub deleteVariation(index As Integer, road As String)
            Delete(index, road, 2)
        End Sub

        Public Shared Sub deleteBatter(index As Integer, road As String)
            Delete(index, road, 1)
        End Sub

        Public Shared Function returnSubgradeVariationData(road As String) As List(Of BELVETECSubgradeVariation)
            Return LanterixProject.GetString(road).SubgradeVariations.ToList()
        End Function

        Public Shared Sub setSubgradeVariationData(road As String, data As List(Of BELVETECSubgradeVariation))
            LanterixProject.GetString(road).SubgradeVariations = data.ToList() : LanterixProject.ModelsRequireRebuild = True
        End Sub

        Public Shared Function returnRoadDesignSettings(road As String) As List(Of IDataStore)
            Return LanterixProject.GetString(road).Settings.ToList()
        End Function

        ''' <summary>The road's subgrade layers at a chainage (from the project's LAYER records); none there = Nothing.</summary>
        Public Shared Function returnSubgradeData(road As String, chainage As Double) As List(Of BELVETECSectionLayer)
            Dim r = SubgradeLayers(LanterixProject.GetString(road), chainage)
            Return If(r.Count = 0, Nothing, r.Select(Function(l) New BELVETECSectionLayer With {.layerData = l}).ToList())
        End Function

        Public Shared Function returnExistingSurfaceSection(road As String, chainage As Double) As clsSection1
            Return returnSurfaceSection(LanterixProject.ExistingSurface, road, chainage)
        End Function

        ''' <summary>A surface's cross section across a road at a chainage, placed in plan.</summary>
        Public Shared Function returnSurfaceSection(surface As String, road As String, chainage As Double) As clsSection1
            Dim s = LanterixProject.GetString(road), r As New clsSection1 With {.chainage = chainage}
            SectionPlace(s, chainage, r)
            r.points.AddRange(returnSurfaceSectionPoints(surface, road, chainage).Select(Function(p) New clsXYPoint(p.X, p.Y)))
            Return r
        End Function

        ''' <summary>The stand-in holds each string as given: computing one only checks that it exists.</summary>
        Public Shared Sub computeString(road As String)
            LanterixProject.GetString(road)
        End Sub

        Public Shared Sub restoreStringSections(road As String)
            LanterixProject.GetString(road)
        End Sub

        Public Shared Sub setupSubgradeData(road As String, Optional a As Object = Nothing, Optional b As Boolean = False, Optional c As Boolean = False)
            LanterixProject.GetString(road)
        End Sub

        Public Shared Sub TrimRoadStringsTotalModel()
        End Sub
    End Class

    Public Class Alignments
        Public Shared Function returnStartChainage(name As String) As Double
            Return LanterixProject.GetString(name).StartChainage
        End Function

        Public Shared Function returnEndChainage(name As String) As Double
            Return LanterixProject.GetString(name).EndChainage
        End Function

        Public Shared Function returnChainage(name As String, x As Double, y As Double) As Double
            Dim ch, off As Double
            Return If(LanterixProject.GetString(name).Station(x, y, ch, off), ch, Double.NaN)
        End Function

        ''' <summary>Offset of (x, y) from the alignment, right positive.</summary>
        Public Shared Function returnOffset(name As String, x As Double, y As Double) As Double
            Dim ch, off As Double
            Return If(LanterixProject.GetString(name).Station(x, y, ch, off), off, Double.NaN)
        End Function

        ''' <summary>Offset from an alignment of a string's point at a chainage of that string.</summary>
        Public Shared Function returnOffset(name As String, stringName As String, chainage As Double) As Double
            Dim x, y, z As Double
            If Not LanterixProject.GetString(stringName).PointAt(chainage, 0, x, y, z) Then Return Double.NaN
            Return returnOffset(name, x, y)
        End Function

        ''' <summary>Bearing (radians, clockwise from north) of the alignment where (x, y) falls on it.</summary>
        Public Shared Function returnBearing(name As String, x As Double, y As Double) As Double
            Dim ch, off, b As Double
            Return If(LanterixProject.GetString(name).Station(x, y, ch, off, b), b, Double.NaN)
        End Function

        ''' <summary>Point at a chainage and offset (right positive), with the alignment's level; not valid off it.</summary>
        Public Shared Sub returnPoint(name As String, chainage As Double, offset As Double, ByRef point As P)
            Dim x, y, z As Double
            point = If(LanterixProject.GetString(name).PointAt(chainage, offset, x, y, z), New P(x, y, z), New P())
        End Sub

        Public Shared Function returnClosestAlignment(x As Double, y As Double, roadsOnly As Boolean, ByRef alignmentName As String, ByRef offset As Double) As Boolean
            Dim best = Double.MaxValue
            For Each s In LanterixProject.Strings.Values
                Dim ch, off As Double
                If Not s.IsAlignment OrElse (roadsOnly AndAlso s.Type <> 1) OrElse Not s.Station(x, y, ch, off) Then Continue For
                If ch < s.StartChainage - 0.000001 OrElse ch > s.EndChainage + 0.000001 Then Continue For
                If Math.Abs(off) < best Then best = Math.Abs(off) : alignmentName = s.Name : offset = off
            Next
            Return best < Double.MaxValue
        End Function

        Public Shared Function returnAlignmentIntersections(name1 As String, name2 As String) As List(Of P)
            Dim a = LanterixProject.GetString(name1), b = LanterixProject.GetString(name2), r As New List(Of P)
            For i = 0 To a.X.Count - 2
                For j = 0 To b.X.Count - 2
                    Dim dax = a.X(i + 1) - a.X(i), day = a.Y(i + 1) - a.Y(i), dbx = b.X(j + 1) - b.X(j), dby = b.Y(j + 1) - b.Y(j)
                    Dim den = dax * dby - day * dbx
                    If den = 0 Then Continue For
                    Dim t = ((b.X(j) - a.X(i)) * dby - (b.Y(j) - a.Y(i)) * dbx) / den
                    Dim u = ((b.X(j) - a.X(i)) * day - (b.Y(j) - a.Y(i)) * dax) / den
                    If t >= 0 AndAlso t <= 1 AndAlso u >= 0 AndAlso u <= 1 Then r.Add(New P(a.X(i) + dax * t, a.Y(i) + day * t, a.Z(i) + (a.Z(i + 1) - a.Z(i)) * t))
                Next
            Next
            Return r
        End Function

        ''' <summary>Start chainage, start northing and easting, and length in km of an alignment.</summary>
        Public Shared Sub returnAlignmentDetails(name As String, ByRef chainage As Double, ByRef northing As Double, ByRef easting As Double, ByRef roadKm As Double)
            Dim s = LanterixProject.GetString(name)
            chainage = s.StartChainage : easting = s.X(0) : northing = s.Y(0) : roadKm = (s.EndChainage - s.StartChainage) / 1000
        End Sub
    End Class

    ''' <summary>The design's surfaces: those of the maker's library's surface list (the project file's among them).</summary>
    Public Class Surfaces
        ''' <summary>Elevation of a surface at (x, y); -9999 outside it.</summary>
        Public Shared Function returnElevation(name As String, x As Double, y As Double) As Double
            Return LanterixProject.GetSurface(name).FindElevationAtXY(x, y)
        End Function

        Public Shared Function IsCivil3DSurface(name As String) As Boolean
            Return modPublics.zdat.mysurface.iscivil3d(name)
        End Function

        Public Shared Function isPointinLANTERIXSurface(name As String, x As Double, y As Double) As Boolean
            Return returnElevation(name, x, y) > -9999
        End Function

        ''' <summary>Corners of the surface's plan extents (lower left, lower right, upper right, upper left).</summary>
        Public Shared Function returnSurfaceExtents(name As String) As List(Of P)
            Dim s = LanterixProject.GetSurface(name).points
            Dim x0 = s.Min(Function(q) q.X), x1 = s.Max(Function(q) q.X), y0 = s.Min(Function(q) q.Y), y1 = s.Max(Function(q) q.Y)
            Return New List(Of P) From {New P(x0, y0, 0), New P(x1, y0, 0), New P(x1, y1, 0), New P(x0, y1, 0)}
        End Function

        Public Shared Sub returnSurfaceData(name As String, ByRef triangles As List(Of BELVETECGeom.triangle), ByRef points As List(Of P))
            Dim s = LanterixProject.GetSurface(name)
            triangles = s.triangles.ToList() : points = s.points.ToList()
        End Sub
    End Class

    Public Class Model
        Public Shared MeshRefinement As Boolean

        Public Shared Sub toggleMeshRefinement(isOn As Boolean)
            MeshRefinement = isOn
        End Sub

        Public Shared Function isModelAuto(name As String) As Boolean
            Dim m As LanterixModel = Nothing
            Return LanterixProject.Models.TryGetValue(name, m) AndAlso m.IsAuto
        End Function

        Public Shared Function returnStringsIncludedInModel(name As String) As List(Of String)
            Dim m As LanterixModel = Nothing
            ' The host's own total model holds every string of the project.
            If name = "TotalModel" AndAlso Not LanterixProject.Models.ContainsKey(name) Then Return LanterixProject.Strings.Keys.ToList()
            If Not LanterixProject.Models.TryGetValue(name, m) Then Throw New ArgumentException("No model named '" & name & "' in the LANTERIX project")
            Return m.Strings.ToList()
        End Function

        ''' <summary>The model's strings as feature lines of coded 3D points, each tied to its road.</summary>
        Public Shared Function returnModelStringsAsFeatureLines(name As String, Optional meshRefinement As Boolean = False) As List(Of BELVETECGeom.featureLine)
            Return LanterixProject.FeatureLines(New LanterixModel With {.Name = name, .Strings = returnStringsIncludedInModel(name)})
        End Function

        Public Shared Sub TrimStringsToModelBuilderModel(name As String)
            returnStringsIncludedInModel(name)
        End Sub

        Public Shared Sub setupSubgradeData(isAutomatic As Boolean, Optional b As Boolean = False)
        End Sub

        ''' <summary>Every road's subgrade layers, paired from each cross-section chainage to the next.</summary>
        Public Shared Function returnSubgradeData(isAutomatic As Boolean) As List(Of clsSubgrade4)
            Dim r As New List(Of clsSubgrade4)
            For Each s In LanterixProject.Strings.Values.Where(Function(x) x.Layers.Count > 0)
                Dim g As New clsSubgrade4 With {.stringName = s.Name}, chs = Strings.returnChainageList(s.Name)
                For i = 0 To chs.Count - 2
                    Dim a = SubgradeLayers(s, chs(i)), b = SubgradeLayers(s, chs(i + 1))
                    For Each l In a
                        Dim nxt = b.FirstOrDefault(Function(x) x.layerNo = l.layerNo)
                        If nxt IsNot Nothing Then g.sectionData.Add(New BELVETECSectionLayerPair With {.thisLayerData = l, .nextLayerData = nxt, .thisChainageValue = chs(i), .nextChainageValue = chs(i + 1)})
                    Next
                Next
                r.Add(g)
            Next
            Return r
        End Function
    End Class

    Public Class Lists
        Public Shared Function returnStringList(ByRef list As List(Of String), Optional addBlank As Boolean = False) As List(Of String)
            Return Names(LanterixProject.Strings, Function(s) True, list, addBlank)
        End Function

        Public Shared Function returnAlignmentList(ByRef list As List(Of String), Optional addBlank As Boolean = False) As List(Of String)
            Return Names(LanterixProject.Strings, Function(s) s.IsAlignment, list, addBlank)
        End Function

        ''' <summary>Roads: the alignments of type 1.</summary>
        Public Shared Function returnRoadList(ByRef list As List(Of String), Optional addBlank As Boolean = False) As List(Of String)
            Return Names(LanterixProject.Strings, Function(s) s.IsAlignment AndAlso s.Type = 1, list, addBlank)
        End Function

        Public Shared Function returnSurfaceList(ByRef list As List(Of String), Optional lanterixOnly As Boolean = False) As List(Of String)
            If list Is Nothing Then list = New List(Of String)
            list.Clear()
            list.AddRange(modPublics.zdat.mysurface.surfaces.Where(Function(e) Not (lanterixOnly AndAlso e.isCivil3D)).Select(Function(e) e.name))
            Return list
        End Function

        Public Shared Function returnModelList(ByRef list As List(Of String), Optional addBlank As Boolean = False) As List(Of String)
            Return Names(LanterixProject.Models, Function(m) True, list, addBlank)
        End Function

        ''' <summary>Every code used by the strings and templates, sorted.</summary>
        Public Shared Function returnCodeList(ByRef list As List(Of String), Optional addBlank As Boolean = False) As List(Of String)
            If list Is Nothing Then list = New List(Of String)
            list.Clear()
            If addBlank Then list.Add("")
            list.AddRange(LanterixProject.Strings.Values.SelectMany(Function(s) s.Codes).Concat(LanterixProject.Templates.Values.SelectMany(Function(t) t.Codes)) _
                          .Where(Function(c) c <> "").Distinct(StringComparer.OrdinalIgnoreCase).OrderBy(Function(c) c))
            Return list
        End Function
    End Class

    ''' <summary>Fills combo boxes and grid combo cells (anything with Items) from the project's lists.</summary>
    Public Class PopulateControls
        Private Shared Sub Fill(control As Object, items As List(Of String))
            control.Items.Clear()
            For Each i In items
                control.Items.Add(i)
            Next
            ' The host's lists come up with their first entry chosen.
            If items.Count > 0 AndAlso TypeOf control Is ComboBox Then control.SelectedIndex = 0
        End Sub

        Public Shared Sub PopulateSurfaceListCombo(combo As Object, Optional lanterixOnly As Boolean = False)
            Fill(combo, Lists.returnSurfaceList(Nothing, lanterixOnly))
        End Sub

        Public Shared Sub PopulateAlignmentListCombo(combo As Object, Optional addBlank As Boolean = False)
            Fill(combo, Lists.returnAlignmentList(Nothing, addBlank))
        End Sub

        Public Shared Sub PopulateStringListCombo(combo As Object, Optional addBlank As Boolean = False)
            Fill(combo, Lists.returnStringList(Nothing, addBlank))
        End Sub

        Public Shared Sub PopulateCodeListCombo(combo As Object, Optional addBlank As Boolean = False)
            Fill(combo, Lists.returnCodeList(Nothing, addBlank))
        End Sub

        Public Shared Sub PopulateRoadListCombo(combo As Object, Optional addBlank As Boolean = False)
            Fill(combo, Lists.returnRoadList(Nothing, addBlank))
        End Sub

        Public Shared Sub PopulateSurfaceListDGV(cell As Object)
            Fill(cell, Lists.returnSurfaceList(Nothing))
        End Sub

        Public Shared Sub PopulateRoadListDGV(cell As Object)
            Fill(cell, Lists.returnRoadList(Nothing))
        End Sub

        Public Shared Sub PopulateCodeListDGV(cell As Object)
            Fill(cell, Lists.returnCodeList(Nothing))
        End Sub
    End Class

    Public Class Utilities
        Public Shared Function generateGUID() As String
            Return Guid.NewGuid().ToString()
        End Function

        ''' <summary>Makes (or replaces) surface prefix+name from the points: with the given triangles (0-based), or
        ''' Delaunay-triangulated keeping the breaklines as edges. With showDialog the user names it first (name
        ''' comes back as prefix+typed name; no name cancels).</summary>
        Public Shared Sub CreateLANTERIXSurface(prefix As String, ByRef name As String, points As List(Of P), Optional triangulate As Boolean = True, Optional showDialog As Boolean = False,
                                                Optional ByRef cancelled As Boolean = False, Optional style As String = "Standard", Optional boundary As Object = Nothing,
                                                Optional breaklines As List(Of BELVETECGeom.breakline) = Nothing, Optional triangles As List(Of BELVETECGeom.triangle) = Nothing)
            Dim surfaces = modPublics.zdat.mysurface
            If showDialog Then
                Dim typed = Microsoft.VisualBasic.Interaction.InputBox("Name of the new surface (" & points.Count & " points):", "Create Surface", name).Trim()
                cancelled = typed = ""
                If cancelled Then Return
                name = prefix & typed : prefix = ""
            End If
            ' A boundary given as 3D segments is the surface's outline: its vertices join the points.
            Dim outline = TryCast(boundary, List(Of BELVETECGeom.segment))
            If outline IsNot Nothing Then points = points.Concat(outline.Select(Function(sg) sg.P0)).ToList()
            If triangulate OrElse triangles Is Nothing OrElse triangles.Count = 0 Then
                surfaces.addSurface(prefix & name, points, breaklines)
            Else
                surfaces.surfaces(surfaces.add(prefix & name) - 1).surface = New clsDelaunay With {.name = prefix & name, .points = points.ToList(), .triangles = triangles.ToList()}
            End If
            cancelled = False
        End Sub

        ''' <summary>Writes the grid's visible columns to a CSV file the user chooses.</summary>
        Public Shared Sub DataViewtoCSV(dgv As DataGridView)
            Using dlg As New SaveFileDialog With {.Filter = "CSV files (*.csv)|*.csv"}
                If dlg.ShowDialog() <> DialogResult.OK Then Return
                Dim cols = dgv.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
                Dim lines As New List(Of String) From {String.Join(",", cols.Select(Function(c) Csv(c.HeaderText)))}
                For Each r As DataGridViewRow In dgv.Rows
                    If Not r.IsNewRow Then lines.Add(String.Join(",", cols.Select(Function(c) Csv(Convert.ToString(r.Cells(c.Index).Value)))))
                Next
                IO.File.WriteAllLines(dlg.FileName, lines)
            End Using
        End Sub

        ''' <summary>Puts the grid's visible columns as a table, with the title above the headings, in the current
        ''' drawing at a picked point.</summary>
        Public Shared Sub DataViewtoACADTable(dgv As DataGridView, title As String, Optional owner As Form = Nothing)
            Dim at = onScreenPick.pick2dPoint("Select table location: ")
            If at Is Nothing Then Return
            Dim cols = dgv.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim rows = dgv.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).ToList()
            Dim t As New Autodesk.AutoCAD.DatabaseServices.Table With {.Position = New Autodesk.AutoCAD.Geometry.Point3d(at.X, at.Y, 0)}
            t.SetSize(rows.Count + 2, Math.Max(1, cols.Count))
            t.SetTextString(0, 0, title)
            For c = 0 To cols.Count - 1
                t.SetTextString(1, c, cols(c).HeaderText)
                For r = 0 To rows.Count - 1
                    t.SetTextString(r + 2, c, Convert.ToString(rows(r).Cells(cols(c).Index).Value))
                Next
            Next
            Dim db = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
            Using tr = db.TransactionManager.StartTransaction()
                Dim space = DirectCast(tr.GetObject(db.CurrentSpaceId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite), Autodesk.AutoCAD.DatabaseServices.BlockTableRecord)
                space.AppendEntity(t)
                tr.AddNewlyCreatedDBObject(t, True)
                tr.Commit()
            End Using
        End Sub

        Private Shared Function Csv(s As String) As String
            Return If(s Is Nothing, "", If(s.IndexOfAny({","c, """"c, ControlChars.Lf}) >= 0, """" & s.Replace("""", """""") & """", s))
        End Function

        Public Shared Function isModelsRequireRebuild() As Boolean
            Return LanterixProject.ModelsRequireRebuild
        End Function

        Public Shared Sub rebuildModels(Optional a As Boolean = False, Optional b As Boolean = False)
            LanterixProject.ModelsRequireRebuild = False
        End Sub

        ''' <summary>Builds the total model's design surface "TotalModel": every road's design section (its coded points) at each of its chainages.</summary>
        Public Shared Sub computeDesignModels()
            Dim pts As New List(Of P)
            For Each road In LanterixProject.Strings.Values.Where(Function(s) s.Template <> "")
                For Each ch In Strings.returnChainageListAll(road.Name)
                    For Each t In DesignSection(road, ch)
                        Dim x, y, z As Double
                        If road.PointAt(ch, t.Item2, x, y, z) Then pts.Add(New P(x, y, t.Item3, t.Item1))
                    Next
                Next
            Next
            If pts.Count > 2 Then modPublics.zdat.mysurface.addSurface("TotalModel", pts)
            LanterixProject.ModelsRequireRebuild = False
        End Sub

        Public Shared Sub regenerateDWG()
            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument?.Editor.Regen()
        End Sub

        ' Host windows (tool spaces, section windows, the viewer's host side) that the stand-in has none of.
        Public Shared Sub updateToolspaces()
        End Sub

        Public Shared Sub upDateXSectWindows()
        End Sub

        Public Shared Sub refreshModelViewer()
        End Sub

    End Class

    ''' <summary>Picks in the drawing, asked through the CAD stand-in's prompt hook.</summary>
    Public Class onScreenPick
        Private Shared Function Ask(prompt As String) As Double()
            Dim hook = Autodesk.AutoCAD.EditorInput.Editor.PromptAnswer
            Dim answer = If(hook Is Nothing, Nothing, hook(prompt))
            If String.IsNullOrWhiteSpace(answer) Then Return Nothing
            Return answer.Split(","c).Select(Function(v) LanterixProject.Num(v.Trim())).ToArray()
        End Function

        ''' <summary>A typed "x,y" point; Nothing when cancelled.</summary>
        Public Shared Function pick2dPoint(prompt As String) As P
            Dim v = Ask(prompt)
            If v Is Nothing Then Return Nothing
            If v.Length < 2 Then Throw New FormatException("A point is typed as x,y")
            Return New P(v(0), v(1), 0)
        End Function

        ''' <summary>A typed chainage, or a typed "x,y" point whose chainage on the string is taken; NaN when cancelled.</summary>
        Public Shared Function pickChainage(name As String, prompt As String) As Double
            Dim v = Ask(prompt)
            If v Is Nothing Then Return Double.NaN
            Return If(v.Length = 1, v(0), Alignments.returnChainage(name, v(0), v(1)))
        End Function
    End Class

    ''' <summary>The host's commands that open windows. Those the plug-in has a form for open it (found by name in
    ''' the loaded assemblies); the host's own windows go to Handler, which a host sets.</summary>
    Public Module OpenLANTERIXCommand
        Public Handler As Action(Of String, Object())

        Private Function Open(command As String, formName As String, ParamArray args() As Object) As Form
            If Handler IsNot Nothing Then Handler(command, args) : Return Nothing
            Dim t = If(formName = "", Nothing, AppDomain.CurrentDomain.GetAssemblies().Where(Function(a) Not a.IsDynamic).SelectMany(AddressOf TypesOf) _
                .FirstOrDefault(Function(x) x.Name = formName AndAlso GetType(Form).IsAssignableFrom(x)))
            If t Is Nothing AndAlso formName <> "" Then Throw New NotSupportedException("The LANTERIX stand-in has no window for " & command)
            If t Is Nothing Then
                ' The host's own windows (vertical geometry editor, plots, model builder): a plain window naming the command.
                Dim w As New Form With {.Text = String.Join(" ", {command}.Concat(args.Select(Function(a) CStr(a)))), .Width = 420, .Height = 120}
                w.Controls.Add(New Label With {.Text = "The host platform's window (a plain stand-in).", .Dock = DockStyle.Fill})
                w.Show()
                Return Nothing
            End If
            Dim f = DirectCast(Activator.CreateInstance(t, args), Form)
            f.Show()
            Return f
        End Function

        Private Function TypesOf(a As Reflection.Assembly) As Type()
            Try
                Return a.GetTypes()
            Catch ex As Reflection.ReflectionTypeLoadException
                Return ex.Types.Where(Function(x) x IsNot Nothing).ToArray()
            End Try
        End Function

        Public Sub openCrossSectionViewer(road As String, chainage As Double)
            Open("openCrossSectionViewer", "AJEBfrmCrossSectionDesign", road, chainage)
        End Sub

        Public Sub openVolumeReport(road As String)
            Open("openVolumeReport", "AJEBfrmSectionalStringVolumes")
        End Sub

        ''' <summary>The road's design settings in the plug-in's settings editor.</summary>
        Public Sub openDesignDataForm(road As String)
            Dim f = Open("openDesignDataForm", "MIROVANBfrmVisDesignDataEdit")
            If f IsNot Nothing Then CallByName(f, "LoadDesignData", CallType.Method, road)
        End Sub

        Public Sub openVGE(road As String)
            Open("openVGE", "", road)
        End Sub

        Public Sub openLongSectionPlot(road As String)
            Open("openLongSectionPlot", "", road)
        End Sub

        Public Sub openCrossSectionPlot(road As String)
            Open("openCrossSectionPlot", "", road)
        End Sub

        Public Sub openModelBuilder()
            Open("openModelBuilder", "")
        End Sub

        ''' <summary>The viewer tells the host it has closed; the stand-in keeps no viewer state.</summary>
        Public Sub shutDownModelViewer()
        End Sub
    End Module

End Namespace

''' <summary>The maker's licensing: this stand-in has no licence to check against, so every check refuses.</summary>
Public Class ZENRATORLicensingManager
    Public Shared Function IsValidLicense(product As String) As Boolean
        Return False
    End Function
End Class
