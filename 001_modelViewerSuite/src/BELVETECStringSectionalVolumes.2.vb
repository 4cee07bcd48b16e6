' Builds the cross-section geometry of one string at a given chainage for volume work. Design and
' base point lists are fetched from the LANTERIXApi, cleaned, checked and resolved against an
' extended base. In a subgrade calculation it also applies the stripping depth, works out left and
' right extents from the ExtentRanges list, trims the design to them, and builds subbase/base
' merge points from the matching sub-section before resolving those too. GetExtents,
' GetSubbasePointX and SplitCodeString turn an extents rule into an offset, while
' TrimPointsToExtents, GetHeightAtX and InterpolatePointAtX cut and sample point lists by X.
' Results are written onto the passed section, whose IsValid flag reports any failure.
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization
Imports NetTopologySuite
Imports NetTopologySuite.Geometries
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.modPublics
Partial Public Class BELVETECStringSectionalVolumes

#Region "String Properties"

#End Region

#Region "Section Point Extraction"

    ''' <summary>
    ''' Updates the leftExtents and rightExtents based on extents ranges and chainage.
    ''' </summary>
    ''' <param name="section">The section volume object containing design points.</param>
    ''' <param name="subbasePoints">The subbase points to retrieve boundary positions.</param>
    ''' <param name="leftExtents">Reference to the left extents offset to be updated.</param>
    ''' <param name="rightExtents">Reference to the right extents offset to be updated.</param>
    Public Sub GetExtents(section As BELVETECVolumeSection, subbasePoints As List(Of ardLibraries.BELVETECGeom.point), ByRef leftExtents As Double, ByRef rightExtents As Double, ByRef isLeftInCut As Boolean, ByRef isRightInCut As Boolean, ByRef baseLine As LineString)
        ' The ±100000 defaults act as "no limit": they lie beyond any real offset, so trimming
        ' against them keeps every point and adds no interpolated ends.
        leftExtents = -100000
        rightExtents = 100000
        ' At least three design points are needed because the cut tests read the second and the
        ' second-to-last design points. With fewer, only the defaults are set, and baseLine,
        ' isLeftInCut and isRightInCut keep whatever the caller passed.
        If section.DesignPoints.Count > 2 Then
            Dim geometryFactory As New GeometryFactory()
            ' The base line is returned ByRef so the caller can repeat cut tests on later point
            ' lists against the same base.
            baseLine = geometryFactory.CreateLineString(
                VolumeCalculator.ConvertToCoordinateList(section.BasePoints, 0).ToArray())

            ' The cut state of each side is judged one point in from each end of the design list,
            ' not at the end points.
            isLeftInCut = IsPointInCut(section.DesignPoints(1), baseLine)
            isRightInCut = IsPointInCut(section.DesignPoints(section.DesignPoints.Count - 2), baseLine)
            ' Ranges are applied in list order, so a later matching range overwrites the offset
            ' set by an earlier one on the same side.
            For Each extentsRange As BELVETECSectionalStringExtents In ExtentRanges
                ' The offset is worked out for every range, even one whose chainage window
                ' excludes this section; only the window test below decides whether it is used.
                Dim curExtentOffset As Double = GetExtents(subbasePoints, extentsRange, section.Chainage)
                ' Height is sampled on the design before the nudge below. GetHeightAtX returns 0
                ' where the offset lies outside the design.
                Dim height As Double = GetHeightAtX(section.DesignPoints, curExtentOffset)
                ' The private GetExtents pushed the offset 0.0011 outward, and moving it 0.001
                ' back inward leaves it 0.0001 outside the raw value. Example: a right Width of 5
                ' becomes 5.0011, then 5.0001 here.
                If extentsRange.Side = "Left" Then
                    curExtentOffset += 0.001
                Else
                    curExtentOffset -= 0.001
                End If
                Dim isExtentsInCut As Boolean = IsPointInCut(New BELVETECGeom.point(curExtentOffset,
                                                                       height),
                                                             baseLine)

                ' The window includes StartChainage and excludes EndChainage, so two adjoining
                ' ranges that share a chainage do not both apply at it.
                If section.Chainage >= extentsRange.StartChainage And section.Chainage < extentsRange.EndChainage Then
                    ' A range takes effect only when its Condition matches the state at its
                    ' extents point: "Cut" needs the point in cut and "Fill" needs it not in cut.
                    ' Any other Side or Condition text is ignored.
                    If extentsRange.Side = "Left" And
                           extentsRange.Condition = "Cut" And
                           isExtentsInCut Then

                        leftExtents = curExtentOffset
                    End If
                    If extentsRange.Side = "Right" And
                           extentsRange.Condition = "Cut" And
                           isExtentsInCut Then

                        rightExtents = curExtentOffset
                    End If

                    If extentsRange.Side = "Left" And
                           extentsRange.Condition = "Fill" And
                           Not isExtentsInCut Then

                        leftExtents = curExtentOffset
                    End If
                    If extentsRange.Side = "Right" And
                           extentsRange.Condition = "Fill" And
                           Not isExtentsInCut Then

                        rightExtents = curExtentOffset
                    End If
                End If
            Next
        Else
            leftExtents = -100000
            rightExtents = 100000
        End If
    End Sub
    ''' <summary>
    ''' Turns one extents rule into a horizontal offset. "Full" gives ±100000, "Code" reads a
    ''' subbase breakline code (with an " (Outer)" or " (Inner)" suffix) or else the string's code
    ''' offset, "Alignment" the offset to another alignment, and "Width" the stored width unchanged
    ''' in sign. An unknown Type leaves the default 0 before the outward push. A code with no
    ''' matching subbase point yields NaN.
    ''' </summary>
    Private Function GetExtents(ByRef subbasePoints As List(Of ardLibraries.BELVETECGeom.point), extentsRange As BELVETECSectionalStringExtents,
                                chainage As Double) As Double
        If extentsRange.Type = "Full" Then
            If extentsRange.Side = "Left" Then
                GetExtents = -100000
            Else
                GetExtents = 100000
            End If
        End If

        If extentsRange.Type = "Code" Then
            Dim foundOuter = False
            Dim foundInner = False
            Dim codeToUse As String

            ' The suffix picks which breakline field of a subbase point is matched: Outer matches
            ' the second field and Inner the first.
            If extentsRange.Code.Contains(" (Outer)") Then
                codeToUse = extentsRange.Code.Replace(" (Outer)", "")
                foundOuter = True
                GetExtents = GetSubbasePointX(subbasePoints, True, codeToUse)
            End If
            If extentsRange.Code.Contains(" (Inner)") Then
                codeToUse = extentsRange.Code.Replace(" (Inner)", "")
                foundInner = True
                GetExtents = GetSubbasePointX(subbasePoints, False, codeToUse)
            End If
            ' Codes without either suffix are looked up as code offsets on this string at this
            ' chainage.
            If Not foundInner And Not foundOuter Then
                GetExtents = LANTERIXApi.Strings.returnCodeOffset(StringName, extentsRange.Code, chainage)
            End If
        End If

        If extentsRange.Type = "Alignment" Then
            GetExtents = LANTERIXApi.Alignments.returnOffset(extentsRange.Alignment, StringName, chainage)
        End If
        If extentsRange.Type = "Width" Then
            GetExtents = extentsRange.Width
        End If

        ' The extent is widened by 0.0011 on its own side, so -3 on the left becomes -3.0011 and 4
        ' on the right becomes 4.0011. Any Side other than "Left" is treated as right.
        If extentsRange.Side = "Left" Then
            GetExtents -= 0.0011
        Else
            GetExtents += 0.0011
        End If
    End Function

    ''' <summary>
    ''' Returns the X of the matching subbase point with the highest layer index. Outer matches the
    ''' second code field and inner the first. The layer index is parsed from the fourth "|" field;
    ''' points with fewer fields get -1, which never beats the starting maximum of -1, so they are
    ''' never chosen. Example: codes "A|B|x|2" at X 3 and "A|B|x|5" at X 7 with outer code "B" give
    ''' 7. NaN is returned when nothing matches, and a non-numeric fourth field makes Integer.Parse
    ''' throw.
    ''' </summary>
    Private Function GetSubbasePointX(subbasePoints As List(Of ardLibraries.BELVETECGeom.point), isOuter As Boolean, code As String) As Double
        Dim maxLayerIndex As Integer = -1
        Dim curPointX As Double = Double.NaN

        For Each p As BELVETECGeom.point In subbasePoints
            Dim breaklineCode1 As String
            Dim breaklineCode2 As String
            Dim layerIndex As String

            ' Only the two breakline codes from SplitCodeString are used here. The layer index it
            ' returns is the third field, while the comparison below reads the fourth.
            SplitCodeString(p.code, breaklineCode1, breaklineCode2, layerIndex)

            Dim layerIndexInt = 0
            Dim parts As String() = p.code.Split("|"c)
            If parts.Length >= 4 Then
                layerIndexInt = Integer.Parse(parts(3))
            Else
                layerIndexInt = -1
            End If

            ' The strict greater-than keeps the first point met when two points share the top
            ' layer index.
            If isOuter AndAlso breaklineCode2 = code AndAlso layerIndexInt > maxLayerIndex Then
                maxLayerIndex = layerIndexInt
                curPointX = p.X
            ElseIf Not isOuter AndAlso breaklineCode1 = code AndAlso layerIndexInt > maxLayerIndex Then
                maxLayerIndex = layerIndexInt
                curPointX = p.X
            End If
        Next

        Return curPointX
    End Function

    ''' <summary>
    ''' Splits a "|" separated code into trimmed first, second and third fields. With fewer than
    ''' three fields, all three outputs are empty strings.
    ''' </summary>
    Private Sub SplitCodeString(inputString As String, ByRef code1 As String, ByRef code2 As String, ByRef layerIndex As String)

        Dim parts As String() = inputString.Split("|"c)

        If parts.Length >= 3 Then
            code1 = parts(0).Trim()
            code2 = parts(1).Trim()
            layerIndex = parts(2).Trim()
        Else
            code1 = String.Empty
            code2 = String.Empty
            layerIndex = String.Empty
        End If
    End Sub

    ''' <summary>
    ''' Cleans a section point list in place. If the last point repeats the first within 0.0011 in
    ''' both X and Y, the last point is dropped once. The walk then drops any point more than 200
    ''' from the point kept before it, and compares that same point with its new neighbour, so a run
    ''' of far points is removed together. Example: X 0, 500, 510, 5 with equal Y keeps 0 and 5.
    ''' Empty and single-point lists pass through unchanged.
    ''' </summary>
    Private Sub FixPointLists(ByRef pointList As List(Of ardLibraries.BELVETECGeom.point))
        If pointList.Count > 1 Then
            Dim first = pointList.First
            Dim last = pointList.Last
            If Math.Abs(first.X - last.X) < 0.0011 AndAlso
               Math.Abs(first.Y - last.Y) < 0.0011 Then

                pointList.RemoveAt(pointList.Count - 1)
            End If
        End If
        Dim i = 0
        Do While i < pointList.Count - 1
            Dim current As BELVETECGeom.point = pointList(i)
            Dim nextItem As BELVETECGeom.point = pointList(i + 1)

            Dim distance As Double = Math.Sqrt((nextItem.X - current.X) ^ 2 + (nextItem.Y - current.Y) ^ 2)

            ' On a removal i is not advanced, so the next comparison is again made from the
            ' current point.
            If distance > 200 Then
                pointList.RemoveAt(i + 1)
            Else
                i += 1
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Fills the section's design, base and (for subgrade) merge point lists at its chainage and
    ''' resolves them against the base. Any exception, a failed IsSectionDataValid check, or a
    ''' chainage with no sub-section sets IsValid to False and returns without setting
    ''' RequiresUpdate. RequiresUpdate is set True only when every step finishes. curSubSection is
    ''' handed back to the caller when the subgrade path finds one.
    ''' </summary>
    Public Sub CalculateSectionPointsAndResolve(ByRef section As BELVETECVolumeSection, Optional ByRef curSubSection As BELVETECSubSection = Nothing)
        Try
            Dim leftInCut As Boolean = False
            Dim rightInCut As Boolean = False
            ' At a subgrade region end both sides start as "extend base in cut" and are cleared
            ' later for any side found not in cut. Elsewhere they start False.
            Dim isLeftExtendBaseInCut As Boolean = IsSubgradeRegionEnd
            Dim isRightExtendBaseInCut As Boolean = IsSubgradeRegionEnd

            Dim geometryFactory As New GeometryFactory()
            ' Clearing the lists and resetting IsValid first means the section keeps no points or
            ' failure state from an earlier call.
            section.DesignPoints.Clear()
            section.BasePoints.Clear()
            section.SubbaseBaseMergePoints.Clear()
            section.IsValid = True

            If isSubgradeCalculation Then
                ' The fourth argument is the inverse of IsTrimNetworkStrings; the other arguments
                ' are the same in both calls.
                If StringCalculationOptions.IsTrimNetworkStrings Then
                    section.DesignPoints = LANTERIXApi.Strings.returnDesignSurfacePoints(StringName, section.Chainage, True, False)
                Else
                    section.DesignPoints = LANTERIXApi.Strings.returnDesignSurfacePoints(StringName, section.Chainage, True, True)
                End If

                ' Names are compared upper-cased, so the default existing surface is recognised
                ' regardless of letter case and is read through the existing-surface calls instead
                ' of the named-surface ones.
                If BaseSurfaceName.ToUpper = zdat.myDefaults.mexistingSUrface.ToUpper Then
                    section.BasePoints = LANTERIXApi.Strings.returnExistingSurfacePoints(StringName, section.Chainage, True)
                    section.ExistingSurfaceSection = LANTERIXApi.Strings.returnExistingSurfaceSection(StringName, section.Chainage)
                Else
                    section.BasePoints = LANTERIXApi.Strings.returnSurfaceSectionPoints(BaseSurfaceName, StringName, section.Chainage)
                    section.ExistingSurfaceSection = LANTERIXApi.Strings.returnSurfaceSection(BaseSurfaceName, StringName, section.Chainage)
                End If
                If UseSecondaryBaseSurface Then
                    If SecondaryBaseSurface.ToUpper = zdat.myDefaults.mexistingSUrface.ToUpper Then
                        section.SecondaryBasePoints = LANTERIXApi.Strings.returnExistingSurfacePoints(StringName, section.Chainage, True)
                    Else
                        section.SecondaryBasePoints = LANTERIXApi.Strings.returnSurfaceSectionPoints(SecondaryBaseSurface, StringName, section.Chainage)
                    End If
                    ' Secondary base points are cleaned here, but the stripping below lowers only
                    ' BasePoints.
                    FixPointLists(section.SecondaryBasePoints)
                End If

                FixPointLists(section.DesignPoints)
                FixPointLists(section.BasePoints)
                If Not IsSectionDataValid(section) Then
                    section.IsValid = False
                    Exit Sub
                End If

                If isSubgradeCalculation Then
                    Dim stripValue As Double
                    LANTERIXApi.Strings.returnStrippingDepth(StringName, section.Chainage, stripValue)
                    ' A non-zero stripping depth lowers every base point in place by that depth,
                    ' after clones of the original levels are kept in OgBasePoints. Example: a
                    ' base point at 102.5 with stripValue 0.3 moves to 102.2, while its clone
                    ' keeps 102.5.
                    If stripValue <> 0 Then
                        section.ContainsStripping = True
                        section.IsLevelOffsetStripping = StringCalculationOptions.IsLevelOffsetStripping
                        section.OgBasePoints.Clear()
                        For Each point In section.BasePoints
                            section.OgBasePoints.Add(point.clone)
                            point.Y = point.Y - stripValue
                        Next
                    Else
                        section.ContainsStripping = False
                    End If
                End If

                ' The sub-section is looked up on curSubString at this chainage; Nothing means no
                ' subgrade definition applies here.
                curSubSection = curSubString.GetSubSection(section.Chainage)
                If IsNothing(curSubSection) Then
                    section.IsValid = False
                    Exit Sub
                End If
                Dim subbasePoints As List(Of BELVETECGeom.point) = curSubSection.GetBottomRegionPoints()
                Dim leftExtents, rightExtents As Double
                Dim baseLine As LineString = Nothing
                ' GetExtents reads the stripped base and the untrimmed design points. It also
                ' returns the base line and the per-side cut states used further down.
                GetExtents(section, subbasePoints, leftExtents, rightExtents, leftInCut, rightInCut, baseLine)

                ' The design points are trimmed before ResolvePoints sees them and before
                ' designLine is built from them.
                TrimPointsToExtents(section.DesignPoints, leftExtents, rightExtents)

                ' The extents polygon is a vertical band between the two extents, reaching ±10000
                ' in level.
                section.ExtentsPolygon = CreateExtentsPolygon(leftExtents, rightExtents, -10000, 10000)

                If UseSecondaryBaseSurface Then
                    ' When enabled, the secondary base replaces the main base as the surface that
                    ' both the design points and the merge points are resolved against.
                    section.DesignPoints = ResolvePoints(False, section.DesignPoints,
                                                         ExtendBasePoints(section.SecondaryBasePoints),
                                                         section.LeftResolveDesign,
                                                         section.RightResolveDesign)
                Else
                    section.DesignPoints = ResolvePoints(False, section.DesignPoints,
                                                         ExtendBasePoints(section.BasePoints),
                                                         section.LeftResolveDesign,
                                                         section.RightResolveDesign)
                End If
                Dim designLine As LineString = geometryFactory.CreateLineString(
                VolumeCalculator.ConvertToCoordinateList(section.DesignPoints, 0).ToArray())

                ' At a region end, a side keeps "extend base in cut" only if GetExtents found that
                ' side of the design in cut.
                If IsSubgradeRegionEnd Then
                    If Not leftInCut Then isLeftExtendBaseInCut = False
                    If Not rightInCut Then isRightExtendBaseInCut = False
                End If
                section.SubbaseBaseMergePoints =
                    curSubSection.GetBottomRegionPoints(designLine, isLeftExtendBaseInCut,
                                                        isRightExtendBaseInCut, leftExtents,
                                                        rightExtents)
                ' After the merge points are clipped, the cut states are taken again from their
                ' second and second-to-last points against the same base line; at a region end
                ' this can turn a side's flag back on. Fewer than two merge points makes these
                ' reads throw, and the Catch then marks the section invalid.
                If ClipSubgradeAtExtents Then
                    TrimPointsToExtents(section.SubbaseBaseMergePoints, leftExtents, rightExtents)
                    leftInCut = IsPointInCut(section.SubbaseBaseMergePoints(1), baseLine)
                    rightInCut = IsPointInCut(section.SubbaseBaseMergePoints(section.SubbaseBaseMergePoints.Count - 2), baseLine)
                    If IsSubgradeRegionEnd Then
                        If Not leftInCut Then isLeftExtendBaseInCut = False Else isLeftExtendBaseInCut = True
                        If Not rightInCut Then isRightExtendBaseInCut = False Else isRightExtendBaseInCut = True
                    End If
                End If

                ' Away from a region end, design points are appended to the merge points on both
                ' sides. At a region end only sides not in cut receive them.
                If Not IsSubgradeRegionEnd Then
                    AppendDesignPointsToSubbasePoints(section.DesignPoints,
                                            section.SubbaseBaseMergePoints,
                                            BELVETECSectionSide.left)
                    AppendDesignPointsToSubbasePoints(section.DesignPoints,
                                                     section.SubbaseBaseMergePoints,
                                                     BELVETECSectionSide.right)
                Else
                    Dim isAppended As Boolean = False
                    If Not isLeftExtendBaseInCut Then
                        AppendDesignPointsToSubbasePoints(section.DesignPoints,
                                                         section.SubbaseBaseMergePoints,
                                                         BELVETECSectionSide.left)
                        isAppended = True
                    End If
                    If Not isRightExtendBaseInCut Then
                        AppendDesignPointsToSubbasePoints(section.DesignPoints,
                                                         section.SubbaseBaseMergePoints,
                                                         BELVETECSectionSide.right)
                        isAppended = True
                    End If
                    ' When neither side received design points, the merge points are sorted by X
                    ' here instead.
                    If Not isAppended Then
                        section.SubbaseBaseMergePoints = section.SubbaseBaseMergePoints.OrderBy(Function(point) point.X).ToList()
                    End If

                End If

                If UseSecondaryBaseSurface Then
                    section.SubbaseBaseMergePoints = ResolvePoints(True, section.SubbaseBaseMergePoints,
                                                                   ExtendBasePoints(section.SecondaryBasePoints),
                                                                   section.LeftResolveDatum,
                                                                   section.RightResolveDatum)
                Else
                    ' Merge points are resolved with the datum resolve settings and True as the
                    ' first argument, where design resolving uses the design settings and False.
                    section.SubbaseBaseMergePoints = ResolvePoints(True, section.SubbaseBaseMergePoints,
                                                                   ExtendBasePoints(section.BasePoints),
                                                                   section.LeftResolveDatum,
                                                                   section.RightResolveDatum)
                End If
                ' Final cleanup can drop a closing duplicate or far-off points produced by merging
                ' and resolving.
                FixPointLists(section.SubbaseBaseMergePoints)
            Else
                ' Outside subgrade calculations the design comes from the surface named
                ' designName, with no stripping, extents or merge points.
                section.DesignPoints = LANTERIXApi.Strings.returnSurfaceSectionPoints(designName, StringName, section.Chainage)
                If BaseSurfaceName.ToUpper = zdat.myDefaults.mexistingSUrface.ToUpper Then
                    section.BasePoints = LANTERIXApi.Strings.returnExistingSurfacePoints(StringName, section.Chainage, True)
                    section.ExistingSurfaceSection = LANTERIXApi.Strings.returnExistingSurfaceSection(StringName, section.Chainage)
                Else
                    section.BasePoints = LANTERIXApi.Strings.returnSurfaceSectionPoints(BaseSurfaceName, StringName, section.Chainage)
                    section.ExistingSurfaceSection = LANTERIXApi.Strings.returnSurfaceSection(BaseSurfaceName, StringName, section.Chainage)
                End If

                FixPointLists(section.DesignPoints)
                FixPointLists(section.BasePoints)
                If Not IsSectionDataValid(section) Then
                    section.IsValid = False
                    Exit Sub
                End If

                section.DesignPoints = ResolvePoints(False, section.DesignPoints,
                                                     ExtendBasePoints(section.BasePoints),
                                                     section.LeftResolveDesign,
                                                     section.RightResolveDesign)

            End If

            section.RequiresUpdate = True

        Catch ex As Exception
            section.IsValid = False
        End Try
    End Sub

    ''' <summary>
    ''' Returns a vertical band spanning the X range of both lists together, using fixed levels of
    ''' -10000 to 10000 rather than the lists' own Y range. If both lists are empty, Min throws.
    ''' </summary>
    Private Function CreateExtentsPolygonFromPoints(topPoints As List(Of ardLibraries.BELVETECGeom.point), bottomPoints As List(Of ardLibraries.BELVETECGeom.point)) As Polygon
        Dim allPoints As New List(Of BELVETECGeom.point)(topPoints)
        allPoints.AddRange(bottomPoints)

        Dim minX As Double = allPoints.Min(Function(p) p.X)
        Dim maxX As Double = allPoints.Max(Function(p) p.X)
        Dim minY As Double = allPoints.Min(Function(p) p.Y)
        Dim maxY As Double = allPoints.Max(Function(p) p.Y)
        Dim coords As New List(Of Coordinate) From {
            New Coordinate(minX, -10000),
            New Coordinate(minX, 10000),
            New Coordinate(maxX, 10000),
            New Coordinate(maxX, -10000),
            New Coordinate(minX, -10000)
        }

        Dim polygon As New Polygon(New LinearRing(coords.ToArray()))
        Return polygon
    End Function
    ''' <summary>
    ''' Example: extents -5 and 7 with levels ±10000 give a band 12 wide. Repeating the first
    ''' coordinate closes the ring, which LinearRing requires.
    ''' </summary>
    Private Function CreateExtentsPolygon(leftExtent As Double, rightExtent As Double, minY As Double, maxY As Double) As Polygon

        Dim coords As New List(Of Coordinate) From {
        New Coordinate(leftExtent, minY),
        New Coordinate(leftExtent, maxY),
        New Coordinate(rightExtent, maxY),
        New Coordinate(rightExtent, minY),
        New Coordinate(leftExtent, minY)
    }

        Dim polygon As New Polygon(New LinearRing(coords.ToArray()))
        Return polygon
    End Function


    ''' <summary>
    ''' The outline runs along the top points in order, then back along the bottom points in
    ''' reverse, then returns to the first top point to close the ring. Example: top A,B and bottom
    ''' C,D give A,B,D,C,A. An empty top list makes topPoints(0) throw.
    ''' </summary>
    Private Function CreateClosedPolygon(topPoints As List(Of ardLibraries.BELVETECGeom.point), bottomPoints As List(Of ardLibraries.BELVETECGeom.point)) As Polygon
        Dim coords As New List(Of Coordinate)

        For Each p In topPoints
            coords.Add(New Coordinate(p.X, p.Y))
        Next

        For i = bottomPoints.Count - 1 To 0 Step -1
            coords.Add(New Coordinate(bottomPoints(i).X, bottomPoints(i).Y))
        Next
        coords.Add(New Coordinate(topPoints(0).X, topPoints(0).Y))

        Dim linearRing As New LinearRing(coords.ToArray())
        Dim polygon As New Polygon(linearRing)

        Return polygon
    End Function

    ''' <summary>
    ''' Keeps the points whose X lies within the extents, inclusive, and by default adds one
    ''' interpolated point just outside each extent the list crosses. Each added point takes the
    ''' level at the extent itself but sits 0.0011 beyond it in X; it is inserted first on the left
    ''' and appended last on the right, which assumes the list runs left to right. Example: a list
    ''' from X -10 to 10 with extents -5 and 5 gains end points at -5.0011 and 5.0011, at the levels
    ''' found at -5 and 5. The caller's list is replaced by a new one.
    ''' </summary>
    Private Sub TrimPointsToExtents(ByRef points As List(Of ardLibraries.BELVETECGeom.point), leftExtent As Double, rightExtent As Double, Optional addInterpolationPoints As Boolean = True)
        Dim trimmedPoints As New List(Of BELVETECGeom.point)

        For Each p In points
            If p.X >= leftExtent And p.X <= rightExtent Then
                trimmedPoints.Add(p)
            End If
        Next

        ' Add interpolated points at extents if needed
        If addInterpolationPoints Then
            ' An extent is interpolated only when points lie on both sides of it, so the ±100000
            ' defaults add nothing.
            If points.Any(Function(p) p.X < leftExtent) AndAlso points.Any(Function(p) p.X > leftExtent) Then
                Dim interpData As BELVETECGeom.point = InterpolatePointAtX(points, leftExtent)
                trimmedPoints.Insert(0, New BELVETECGeom.point(interpData.X - 0.0011, interpData.Y))
            End If

            If points.Any(Function(p) p.X < rightExtent) AndAlso points.Any(Function(p) p.X > rightExtent) Then
                Dim interpData As BELVETECGeom.point = InterpolatePointAtX(points, rightExtent)
                trimmedPoints.Add(New BELVETECGeom.point(interpData.X + 0.0011, interpData.Y))
            End If
        End If

        points = trimmedPoints
    End Sub

    ''' <summary>
    ''' Interpolates the level linearly at targetX on the first segment, in list order, whose ends
    ''' bracket targetX in either direction. Example: segment (0,10) to (4,14) at X 1 gives t 0.25
    ''' and a level of 11. When no segment brackets targetX, 0 is returned as the level.
    ''' </summary>
    Private Function GetHeightAtX(pointsForSection As List(Of ardLibraries.BELVETECGeom.point), targetX As Double) As Double
        Dim lowerPoint As BELVETECGeom.point = Nothing
        Dim upperPoint As BELVETECGeom.point = Nothing

        For i = 0 To pointsForSection.Count - 2
            If (pointsForSection(i).X <= targetX AndAlso pointsForSection(i + 1).X >= targetX) OrElse
               (pointsForSection(i).X >= targetX AndAlso pointsForSection(i + 1).X <= targetX) Then
                lowerPoint = pointsForSection(i)
                upperPoint = pointsForSection(i + 1)
                Exit For
            End If
        Next

        ' Check if both points are found
        If lowerPoint IsNot Nothing AndAlso upperPoint IsNot Nothing Then
            ' Calculate the parameter t based on the x-coordinates
            Dim t As Double = (targetX - lowerPoint.X) / (upperPoint.X - lowerPoint.X)

            ' Linearly interpolate the Y value
            Dim interpolatedY As Double = lowerPoint.Y + t * (upperPoint.Y - lowerPoint.Y)

            Return interpolatedY
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Uses the same bracket search and interpolation as GetHeightAtX but returns the point at
    ''' targetX. An unbracketed X gets level 0.
    ''' </summary>
    Private Function InterpolatePointAtX(points As List(Of ardLibraries.BELVETECGeom.point), targetX As Double) As ardLibraries.BELVETECGeom.point
        Dim lowerPoint As BELVETECGeom.point = Nothing
        Dim upperPoint As BELVETECGeom.point = Nothing

        For i = 0 To points.Count - 2
            If (points(i).X <= targetX AndAlso points(i + 1).X >= targetX) OrElse
               (points(i).X >= targetX AndAlso points(i + 1).X <= targetX) Then
                lowerPoint = points(i)
                upperPoint = points(i + 1)
                Exit For
            End If
        Next

        If lowerPoint IsNot Nothing AndAlso upperPoint IsNot Nothing Then
            Dim t As Double = (targetX - lowerPoint.X) / (upperPoint.X - lowerPoint.X)
            Dim interpolatedY As Double = lowerPoint.Y + t * (upperPoint.Y - lowerPoint.Y)

            Return New BELVETECGeom.point(targetX, interpolatedY)
        Else
            Return New BELVETECGeom.point(targetX, 0)
        End If
    End Function

#End Region

End Class
