' Turns cross-section geometry into earthwork quantities by chaining section pairs in list order.
' Per-section steps build fill, subgrade, stripping and cut polygons from design, base and
' subregion points, clipped to the section extents. Pairwise passes then combine adjacent areas by
' average end area or the prismoidal formula over an effective distance. Totals, per-material
' dictionaries and running cumulative values are carried in class state. Those values depend on
' sections being processed in ascending index, and on CalculateAverageCentroids having filled the
' side centroids before the next-section cut path reads them.
Imports System.Runtime.Serialization
Imports ardLibraries.BELVETECGeom
Imports NetTopologySuite.Geometries
Imports LANTERIX.Core.DrawingObjects

Partial Public Class BELVETECStringSectionalVolumes


    ''' <summary>
    ''' Gives each valid section the stripping volume between it and the next one, using stripping
    ''' areas recomputed on both sections.
    ''' </summary>
    Private Sub CalculateStrippingVolumes()
        ' Runs to the second-to-last index because each step reads sections(i + 1), so the last
        ' section never has its StrippingVolume set here.
        For i As Integer = 0 To sections.Count - 2
            If sections(i).IsValid Then
                ' Reset first so a valid section without stripping ends with zero rather than a
                ' value left from an earlier run.
                sections(i).StrippingVolume = 0.0
                If sections(i).ContainsStripping Then

                    sections(i).CalculateStrippingArea()
                    Dim cStripArea As Double = sections(i).StrippingArea
                    Dim nStripArea As Double
                    Dim effectiveDistance As Double
                    Dim volume As Double

                    If sections(i + 1).ContainsStripping Then

                        sections(i + 1).CalculateStrippingArea()
                        nStripArea = sections(i + 1).StrippingArea


                        ' When both stripping polygons exist, the distance comes from their
                        ' centroid offsets. Otherwise half the chainage gap is used, e.g.
                        ' chainages 100 and 120 give 10.
                        If (Not sections(i).StrippingPolygon Is Nothing) And (Not sections(i + 1).StrippingPolygon Is Nothing) Then

                            Dim cX As Double = sections(i).StrippingPolygon.Centroid.X
                            Dim nX As Double = sections(i + 1).StrippingPolygon.Centroid.X


                            effectiveDistance = CalculateEffectiveDistance(sections(i), sections(i + 1), cX, nX, Me.ApplyCurvatureCorrection)
                        Else
                            effectiveDistance = Math.Abs(sections(i + 1).Chainage - sections(i).Chainage) / 2.0
                        End If

                        ' With areas 10 and 20 and distance 5, the prismoidal branch gives 5/3 ×
                        ' (10 + 20 + √200 ≈ 14.14) ≈ 73.6, while the average end area branch gives
                        ' 15 × 5 = 75.
                        If CalculationMethod = BELVETECSectionVolumeMethod.prismoidal Then
                            volume = ((effectiveDistance) / 3) * (cStripArea + nStripArea + Math.Sqrt(cStripArea * nStripArea))
                        Else
                            volume = ((cStripArea + nStripArea) / 2.0) * effectiveDistance
                        End If


                    Else
                        ' The next section has no stripping, so the current area is carried over
                        ' half the chainage gap. For example, area 8 between chainages 100 and 120
                        ' gives 8 × 10 = 80.
                        effectiveDistance = Math.Abs(sections(i + 1).Chainage - sections(i).Chainage) / 2
                        volume = (cStripArea) * effectiveDistance

                    End If

                    sections(i).StrippingVolume = volume

                End If

            End If


        Next

    End Sub
    ''' <summary>
    ''' Computes the volume of each subgrade material polygon between a section and the next. It
    ''' pairs polygons across the two sections by their UserData ID and keeps class-wide totals
    ''' alongside per-section totals, running cumulatives and areas.
    ''' </summary>
    Private Sub CalculateMaterialVolumes()
        ' Recreated on every run so the running sum per material starts at zero and grows in
        ' section order.
        MaterialTotals = New Dictionary(Of String, Double)
        For i As Integer = 0 To sections.Count - 2
            If sections(i).IsValid Then

                ' Only valid sections are cleared, so an invalid section keeps whatever
                ' dictionaries it had before.
                sections(i).MaterialTotals.Clear()
                sections(i).MaterialCumulative.Clear()
                sections(i).MaterialAreas.Clear()

                'Calculate material volumes for each subgrade polygon
                For Each sPolygon In sections(i).SubgradePolygons


                    ' UserData holds the material ID, which is mapped to the name used as the key
                    ' in every dictionary below.
                    Dim materialName As String = BELVETECSubUtils.GetMaterialByID(sPolygon.UserData)

                    ' Pairs this polygon with the first polygon in the next section that carries
                    ' the same ID. Nothing is returned when the material does not continue.
                    Dim matchingNextPolygon As Polygon = GetPolygonUsingID(sections(i + 1).SubgradePolygons, sPolygon.UserData)

                    Dim cArea As Double = sPolygon.Area
                    Dim nArea As Double
                    Dim effectiveDistance As Double
                    Dim volume As Double

                    If Not matchingNextPolygon Is Nothing Then

                        nArea = matchingNextPolygon.Area

                        effectiveDistance = CalculateEffectiveDistance(sections(i), sections(i + 1), sPolygon.Centroid.X, matchingNextPolygon.Centroid.X, Me.ApplyCurvatureCorrection)

                        If CalculationMethod = BELVETECSectionVolumeMethod.prismoidal Then
                            volume = ((effectiveDistance) / 3) * (cArea + nArea + Math.Sqrt(cArea * nArea))
                        Else
                            volume = ((cArea + nArea) / 2.0) * effectiveDistance
                        End If

                    Else
                        'Nothing found. Use the section area over half the distance to the next section. This should barely happen unless the geometry is severely invalid
                        effectiveDistance = Math.Abs(sections(i + 1).Chainage - sections(i).Chainage) / 2
                        volume = (cArea) * effectiveDistance

                    End If

                    ' The running total after adding this volume is stored as the section's
                    ' cumulative value. For example, 100 for "Sand" at section 0 and 50 at section
                    ' 1 give cumulatives 100 and 150.
                    Dim cumulativeToSubstract As Double = 0.0
                    If MaterialTotals.ContainsKey(materialName) Then
                        MaterialTotals(materialName) += volume
                        cumulativeToSubstract = MaterialTotals(materialName)
                    Else
                        MaterialTotals.Add(materialName, volume)
                        cumulativeToSubstract = volume
                    End If

                    ' If one section has several polygons of the same material, volumes and areas
                    ' add up, and the cumulative entry is overwritten with the latest running
                    ' total.
                    If sections(i).MaterialTotals.ContainsKey(materialName) Then
                        sections(i).MaterialTotals(materialName) += volume
                    Else
                        sections(i).MaterialTotals.Add(materialName, volume)
                    End If

                    If sections(i).MaterialCumulative.ContainsKey(materialName) Then
                        sections(i).MaterialCumulative(materialName) = cumulativeToSubstract
                    Else
                        sections(i).MaterialCumulative.Add(materialName, cumulativeToSubstract)
                    End If

                    If sections(i).MaterialAreas.ContainsKey(materialName) Then
                        sections(i).MaterialAreas(materialName) += cArea
                    Else
                        sections(i).MaterialAreas.Add(materialName, cArea)
                    End If


                Next

            End If
        Next
    End Sub

    ''' <summary>
    ''' Linear search returning the first polygon whose UserData equals ID. When none matches, the
    ''' function ends without Return and yields Nothing, which callers test for.
    ''' </summary>
    Private Function GetPolygonUsingID(polygons As List(Of Polygon), ID As String) As Polygon
        For Each polygon In polygons
            If polygon.UserData = ID Then Return polygon
        Next
    End Function

    ''' <summary>
    ''' Builds a section's fill, subgrade, subgrade-difference, stripping and cut polygons and their
    ''' areas. Any exception marks the section invalid instead of propagating.
    ''' </summary>
    Private Sub CalculateSubgradeVolumes(section As BELVETECVolumeSection, curSubSection As BELVETECSubSection)
        Dim extendedBasePoints As List(Of BELVETECGeom.point)

        Try
            ' Fill is measured against the secondary base surface when it is enabled, otherwise
            ' against the primary base.
            If Me.UseSecondaryBaseSurface Then

                extendedBasePoints = ExtendBasePoints(section.SecondaryBasePoints)


            Else
                    extendedBasePoints = ExtendBasePoints(section.BasePoints)
            End If

            Dim polygons As List(Of Polygon) = VolumeCalculator.CalculatePolygons(section.DesignPoints, extendedBasePoints)

            If polygons.Count > 0 Then

                'Filter polygons for just the area between the original surface and the subgrade, inlcuding sand and rock.
                section.FillPolygons = polygons.Where(Function(p) Me.VolumeCalculator.DeterminePolygonType(p) = "Fill").ToList

                ' Removing the stripping polygon from fill stops the same region from being
                ' counted both as fill and as stripping. This applies only to stripping that is
                ' not a level offset.
                If section.ContainsStripping And section.IsLevelOffsetStripping = False Then

                    section.FillPolygons = CalculatePolygonDifference(section.FillPolygons, New List(Of Polygon) From {section.StrippingPolygon})

                End If

                ' Subgrade polygons are rebuilt from each subregion. A failing subregion marks the
                ' section invalid but does not stop the remaining subregions from being added.
                section.SubgradePolygons.Clear()
                For Each sr In curSubSection.SubRegionList

                    Try
                        section.SubgradePolygons.AddRange(sr.GetNTSPolygons)
                    Catch ex As Exception
                        section.IsValid = False

                    End Try

                Next
                ' Clipping before the difference keeps subgrade outside the section extents from
                ' being subtracted from fill.
                ClipPolygonsToExtents(section.SubgradePolygons, section.ExtentsPolygon)

                ' The fill left after removing subgrade is what CalculateSubgradeDifferenceArea
                ' measures on the next line.
                section.SubgradeDifferencePolygons = CalculatePolygonDifference(section.FillPolygons, section.SubgradePolygons)

                section.CalculateSubgradeDifferenceArea()

                If section.ContainsStripping Then


                    ' Non-level-offset stripping has the subgrade removed from it. Level-offset
                    ' stripping is only clipped, and only when a stripping polygon exists.
                    If section.IsLevelOffsetStripping = False Then

                        section.StrippingPolygons = CalculatePolygonDifference(New List(Of Polygon) From {section.StrippingPolygon}, section.SubgradePolygons)

                        ClipPolygonsToExtents(section.StrippingPolygons, section.ExtentsPolygon)

                    Else

                        If Not section.StrippingPolygon Is Nothing Then
                            section.StrippingPolygons = New List(Of Polygon)
                            section.StrippingPolygons.Add(section.StrippingPolygon)
                            ClipPolygonsToExtents(section.StrippingPolygons, section.ExtentsPolygon)
                        End If

                    End If

                End If


                ' Cut is always measured against the primary base. When fill used the secondary
                ' surface, the base points are extended again from the primary points.
                If Me.UseSecondaryBaseSurface Then

                    extendedBasePoints = ExtendBasePoints(section.BasePoints)


                End If

                ' Cut comes from the subbase/base merge line rather than the design line, keeping
                ' only polygons classed as "Cut".
                Dim cutPolygons As List(Of Polygon) = VolumeCalculator.CalculatePolygons(section.SubbaseBaseMergePoints, extendedBasePoints)
                section.CutPolygons = cutPolygons.Where(Function(p) Me.VolumeCalculator.DeterminePolygonType(p) = "Cut").ToList
                section.CalculateCutArea()

            Else

                ' With no design-to-base polygons, the lists are emptied so later loops see empty
                ' collections rather than stale ones.
                section.CutPolygons = New List(Of Polygon)
                section.FillPolygons = New List(Of Polygon)
                section.SubgradePolygons = New List(Of Polygon)
                section.SubgradeDifferencePolygons = New List(Of Polygon)

            End If

        Catch ex As Exception
            section.IsValid = False
        End Try

    End Sub

    ''' <summary>
    ''' Plain cut/fill split for a section: design points against the extended primary base, with
    ''' each polygon sorted by its type and both areas recalculated.
    ''' </summary>
    Private Sub CalculateStandardVolumes(section As BELVETECVolumeSection)


        Dim polygons As List(Of Polygon) = VolumeCalculator.CalculatePolygons(section.DesignPoints, ExtendBasePoints(section.BasePoints))
        section.CutPolygons = polygons.Where(Function(p) Me.VolumeCalculator.DeterminePolygonType(p) = "Cut").ToList
        section.FillPolygons = polygons.Where(Function(p) Me.VolumeCalculator.DeterminePolygonType(p) = "Fill").ToList
        section.CalculateCutArea()
        section.CalculateFillArea()

    End Sub

    ''' <summary>
    ''' Replaces each polygon in the list by its intersection with the extents and copies UserData
    ''' so material IDs survive. Empty results are dropped, and multipolygon results are split into
    ''' separate entries.
    ''' </summary>
    Public Sub ClipPolygonsToExtents(ByRef polygons As List(Of Polygon), ByRef extentsPolygon As Polygon)

        ' Iterating downwards means a removal or insertion at i does not move entries still to be
        ' visited below it.
        For i As Integer = polygons.Count - 1 To 0 Step -1
            Try

                Dim polygon = polygons(i)

                ' Invalid polygons, invalid intersections, and intersections that are neither
                ' polygon nor multipolygon leave the entry unchanged. Exceptions are swallowed the
                ' same way.
                If polygon.IsValid Then
                    Dim intersection As Geometry = polygon.Intersection(extentsPolygon)

                    If intersection.IsValid Then
                        If intersection.IsEmpty Then
                            ' Remove empty intersections
                            polygons.RemoveAt(i)

                        ElseIf TypeOf intersection Is Polygon Then

                            Dim intersectedPoly As Polygon = intersection
                            ' The intersection is a new geometry, so the material ID is copied
                            ' across for GetPolygonUsingID and GetMaterialByID.
                            intersectedPoly.UserData = polygon.UserData
                            polygons(i) = intersectedPoly

                        ElseIf TypeOf intersection Is MultiPolygon Then
                            ' Parts are inserted in order starting at i, and i is advanced past
                            ' them. The descending loop then steps back through those parts, each
                            ' already inside the extents, before reaching earlier entries.
                            polygons.RemoveAt(i)
                            Dim multiPoly As MultiPolygon = intersection
                            For Each MultiPolygon As Geometry In multiPoly.Geometries
                                Dim Poly As Polygon = MultiPolygon
                                Poly.UserData = polygon.UserData
                                polygons.Insert(i, Poly)
                                i += 1
                            Next
                        End If

                    End If

                End If
            Catch ex As Exception

            End Try

        Next
    End Sub

    ''' <summary>
    ''' Single-polygon clip through the ByRef argument: an empty intersection sets it to Nothing,
    ''' and other non-polygon results leave it unchanged. Exceptions are not caught here.
    ''' </summary>
    Public Sub ClipPolygonToExtents(ByRef polygon As Polygon, ByRef extentsPolygon As Polygon)


        Dim polygonIntersection As Geometry = polygon.Intersection(extentsPolygon)

        If polygonIntersection.IsEmpty Then
            ' Remove empty intersections
            polygon = Nothing

        ElseIf TypeOf polygonIntersection Is Polygon Then

            Dim intersectedPoly As Polygon = polygonIntersection
            intersectedPoly.UserData = polygon.UserData
            polygon = intersectedPoly

        ElseIf TypeOf polygonIntersection Is MultiPolygon Then
            Dim multiPoly As MultiPolygon = polygonIntersection
            ' For a multipolygon only the first part is kept, and any other parts are discarded.
            Dim Poly As Polygon = multiPoly.Geometries(0)
            Poly.UserData = polygon.UserData
            polygon = Poly

        End If


    End Sub

    ''' <summary>
    ''' Subtracts every subgrade polygon, enlarged by 0.0012, from each fill polygon. The
    ''' enlargement means fill edges lying within that width of a subgrade edge are removed with it.
    ''' Pieces of 0.001 area or less are dropped.
    ''' </summary>
    Public Function CalculatePolygonDifference(fillPolygons As List(Of Polygon), subgradePolygons As List(Of Polygon)) As List(Of Polygon)

        ' Buffer the subgrade polygons slightly
        Dim bufferedsgPolygons As List(Of Geometry) = subgradePolygons.Select(Function(p) p.Buffer(0.0012)).ToList

        ' Create output list
        Dim output As New List(Of Polygon)

        ' For each fillPolygon, subtract each geometry one by one with bounding box checks
        For Each fPolygon As Polygon In fillPolygons
            ' Starts from the fill polygon itself, so a fill polygon that no subgrade geometry
            ' overlaps is returned as the same object.
            Dim result As Geometry = fPolygon

            For Each sgGeom As Geometry In bufferedsgPolygons
                ' Perform bounding box intersection check
                If Not result.EnvelopeInternal.Intersects(sgGeom.EnvelopeInternal) Then
                    ' Non-overlapping envelopes cannot change the result, so the costly Difference
                    ' call is skipped.
                    Continue For
                End If

                ' Perform the difference operation if geometries are intersecting
                result = result.Difference(sgGeom)

                ' Early exit if the result is empty
                If result.IsEmpty Then
                    ' Once the fill has been fully removed, further subtraction cannot restore
                    ' anything.
                    Exit For
                End If
            Next

            ' If the result is a polygon or multipolygon, add to the output
            If Not result.IsEmpty Then
                ' Only polygon or multipolygon results are kept, and multipolygons are flattened
                ' into separate polygons. Other geometry types are dropped.
                If TypeOf result Is Polygon Then
                    output.Add(result)
                ElseIf TypeOf result Is MultiPolygon Then
                    For Each geom As Geometry In CType(result, MultiPolygon).Geometries
                        output.Add(CType(geom, Polygon))
                    Next
                End If
            End If
        Next

        ' Removes slivers left by the buffered subtraction. With no subgrade polygons, this is the
        ' only filtering applied.
        Return output.Where(Function(p) p.Area > 0.001).ToList
    End Function


    ''' <summary>
    ''' Resets the run totals and computes cut and fill for each pair of adjacent valid sections
    ''' using average end areas.
    ''' </summary>
    Private Sub CalculateVolumesAverageEndArea(Optional useCurveCorrection As Boolean = False, Optional useNextSection As Boolean = False)
        totalCutVolume = 0.0
        totalFillVolume = 0.0
        cumulativeVolume = 0.0

        For i As Integer = 0 To sections.Count - 2

            Dim section1 As BELVETECVolumeSection = sections(i)
            Dim section2 As BELVETECVolumeSection = sections(i + 1)

            ' Both sections of a pair must be valid. Otherwise the pair adds nothing and
            ' section1's cumulative value is not touched.
            If section1.IsValid And section2.IsValid Then
                section1.CumulativeVolume = 0.0


                ' For subgrade runs, the string's cut and fill factors are requested at section1's
                ' chainage before the pair's volumes, which are scaled by CutFactor.
                If isSubgradeCalculation Then
                    Call LANTERIXApi.Strings.returnCutFillFactors(Me.StringName, section1.Chainage, Me.CutFactor, Me.FillFactor)
                End If


                ' Calculate cut volume
                CalculateCutVolume(section1, section2, i, useCurveCorrection, False, useNextSection)

                ' Calculate fill volume
                CalculateFillVolume(section1, section2, i, useCurveCorrection, False, useNextSection)


            End If
        Next
    End Sub

    ''' <summary>
    ''' Averages polygon centroid X offsets over all valid sections, including the last, separately
    ''' for left (X &lt; 0) and right (X ≥ 0) cut and fill. The results fill the class fields read
    ''' by the next-section cut path.
    ''' </summary>
    Private Function CalculateAverageCentroids()

        Dim totalLeftCutCentroid As Double = 0.0
        Dim totalLeftCutPolys As Integer = 0
        Dim totalRightCutCentroid As Double = 0.0
        Dim totalRightCutPolys As Integer = 0

        Dim totalLeftfillCentroid As Double = 0.0
        Dim totalLeftfillPolys As Integer = 0
        Dim totalRightfillCentroid As Double = 0.0
        Dim totalRightfillPolys As Integer = 0

        For i As Integer = 0 To sections.Count - 1
            Dim section As BELVETECVolumeSection = sections(i)
            If section.IsValid Then

                If section.CutPolygons IsNot Nothing Then
                    For Each polygon In section.CutPolygons
                        If polygon.Centroid.X < 0 Then
                            totalLeftCutPolys += 1
                            totalLeftCutCentroid += polygon.Centroid.X
                        Else
                            totalRightCutPolys += 1
                            totalRightCutCentroid += polygon.Centroid.X
                        End If
                    Next

                End If

                If section.FillPolygons IsNot Nothing Then
                    For Each polygon In section.FillPolygons
                        If polygon.Centroid.X < 0 Then
                            totalLeftfillPolys += 1
                            totalLeftfillCentroid += polygon.Centroid.X
                        Else
                            totalRightfillPolys += 1
                            totalRightfillCentroid += polygon.Centroid.X
                        End If
                    Next

                End If
            End If
        Next

        ' Math.Max(1, …) turns an empty side into an average of 0 instead of a division by zero.
        ' For example, left cut centroids −4 and −6 give −5.
        leftCutCentroid = totalLeftCutCentroid / Math.Max(1, totalLeftCutPolys)
        rightCutCentroid = totalRightCutCentroid / Math.Max(1, totalRightCutPolys)

        leftFillCentroid = totalLeftfillCentroid / Math.Max(1, totalLeftfillPolys)
        rightFillCentroid = totalRightfillCentroid / Math.Max(1, totalRightfillPolys)


    End Function

    ''' <summary>
    ''' Same pairwise driver as the average end area version, but the cut and fill calls are told to
    ''' use the prismoidal formula.
    ''' </summary>
    Private Sub CalculateVolumesPrismoidal(Optional useCurveCorrection As Boolean = False, Optional useNextSection As Boolean = False)

        totalCutVolume = 0.0
        totalFillVolume = 0.0
        cumulativeVolume = 0.0

        For i As Integer = 0 To sections.Count - 2
            Dim section1 As BELVETECVolumeSection = sections(i)
            Dim section2 As BELVETECVolumeSection = sections(i + 1)

            If section1.IsValid And section2.IsValid Then
                section1.CumulativeVolume = 0.0


                If isSubgradeCalculation Then
                    Call LANTERIXApi.Strings.returnCutFillFactors(Me.StringName, section1.Chainage, Me.CutFactor, Me.FillFactor)
                End If


                ' Calculate cut volume
                CalculateCutVolume(section1, section2, i, useCurveCorrection, True, useNextSection)

                ' Calculate fill volume
                CalculateFillVolume(section1, section2, i, useCurveCorrection, True, useNextSection)

            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds the factored cut volume between section1 and section2 to the run totals. It subtracts
    ''' that volume from the running cumulative and stores both on sections(index), which callers
    ''' pass as section1.
    ''' </summary>
    Private Sub CalculateCutVolume(section1 As BELVETECVolumeSection, section2 As BELVETECVolumeSection, index As Integer, useCurveCorrection As Boolean, Optional prismoidal As Boolean = False, Optional useNextSection As Boolean = False)

        ' Reset first because the per-polygon branch accumulates into this value with +=.
        sections(index).TotalCutVolume = 0.0

        If useNextSection = True Then

            ' Splits cut polygons by centroid side so left and right are volumed separately, each
            ' as a pooled list per section.
            Dim section1LeftPolys As List(Of Polygon) = section1.CutPolygons.Where(Function(p) p.Centroid.X < 0).ToList
            Dim section1RightPolys As List(Of Polygon) = section1.CutPolygons.Where(Function(p) p.Centroid.X >= 0).ToList

            Dim section2LeftPolys As List(Of Polygon) = section2.CutPolygons.Where(Function(p) p.Centroid.X < 0).ToList
            Dim section2RightPolys As List(Of Polygon) = section2.CutPolygons.Where(Function(p) p.Centroid.X >= 0).ToList


            ' Each side uses its averaged centroid offset for both sections, so one distance
            ' serves every polygon on that side. The side centroids must be current before this
            ' runs.
            Dim leftEffectiveDistance As Double = CalculateEffectiveDistance(section1, section2, leftCutCentroid, leftCutCentroid, useCurveCorrection)
            Dim rightEffectiveDistance As Double = CalculateEffectiveDistance(section1, section2, rightCutCentroid, rightCutCentroid, useCurveCorrection)

            Dim leftVolume As Double
            Dim rightVolume As Double

            If prismoidal Then

                leftVolume = CalculatePrismoidalVolumeWithNextSection(section1LeftPolys, section2LeftPolys, leftEffectiveDistance)
                rightVolume = CalculatePrismoidalVolumeWithNextSection(section1RightPolys, section2RightPolys, rightEffectiveDistance)

            Else
                leftVolume = CalculateAverageEndAreaVolumeWithNextSection(section1LeftPolys, section2LeftPolys, leftEffectiveDistance)
                rightVolume = CalculateAverageEndAreaVolumeWithNextSection(section1RightPolys, section2RightPolys, rightEffectiveDistance)

            End If

            ' Cut lowers the running cumulative. For example, left 30 and right 20 with CutFactor
            ' 1.1 add 55 to totalCutVolume and take 55 off cumulativeVolume.
            totalCutVolume += (leftVolume + rightVolume) * CutFactor
            cumulativeVolume -= ((leftVolume + rightVolume) * CutFactor)
            sections(index).TotalCutVolume = (leftVolume + rightVolume) * CutFactor
            sections(index).CumulativeVolume = Me.cumulativeVolume

        Else

            'Inital Implementation. Should now be deprecated.
            Dim usedPolygons As HashSet(Of Polygon) = New HashSet(Of Polygon)

            ' Greedy pairing: each polygon in section1 takes the closest section2 polygon not
            ' already paired, so one section2 polygon serves at most one match.
            For Each sPolygon In section1.CutPolygons


                Dim isLeft As Boolean = sPolygon.Centroid.X < 0

                Dim matchingNextPolygon As Polygon = FindClosestPolygon(sPolygon, section2.CutPolygons.Except(usedPolygons).ToList)


                Dim effectiveDistance As Double, volume As Double
                ' An unmatched polygon is carried over half the effective distance computed at its
                ' own centroid.
                If matchingNextPolygon Is Nothing Then

                    effectiveDistance = CalculateEffectiveDistance(section1, section2, sPolygon.Centroid.X, sPolygon.Centroid.X, useCurveCorrection) / 2
                    volume = (sPolygon.Area) * effectiveDistance

                Else

                    ' Matched polygons use the distance between their two centroid offsets. The
                    ' partner is then excluded from later matches.
                    effectiveDistance = CalculateEffectiveDistance(section1, section2, sPolygon.Centroid.X, matchingNextPolygon.Centroid.X, useCurveCorrection)
                    usedPolygons.Add(matchingNextPolygon)

                    If prismoidal Then
                        volume = CalculatePrismoidalVolumeWithDimensions(sPolygon, matchingNextPolygon, effectiveDistance)
                    Else
                        volume = CalculateAverageEndAreaVolumeWithDimensions(sPolygon, matchingNextPolygon, effectiveDistance)
                    End If


                End If

                ' Accumulated per polygon, so the section total is the factored sum over all of
                ' section1's cut polygons.
                totalCutVolume += volume * CutFactor
                cumulativeVolume -= (volume * CutFactor)
                sections(index).TotalCutVolume += (volume * CutFactor)
                sections(index).CumulativeVolume = Me.cumulativeVolume

            Next


        End If


    End Sub

End Class
