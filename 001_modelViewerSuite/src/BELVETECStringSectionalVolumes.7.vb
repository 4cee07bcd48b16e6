' Computes fill volumes between two cross sections of a string and the along-string distance used
' for them. CalculateFillVolume has two modes. With useNextSection it splits each section's fill
' polygons (or subgrade difference polygons) into left and right of the centreline, then applies
' an end-area formula to each side's summed area. Otherwise it pairs each polygon with the nearest
' unmatched polygon of the next section. Results are scaled by FillFactor and added to the
' class-level totals and to the section at index, with distances from
' CalculateEffectiveDistanceCore.
Imports System.Runtime.Serialization
Imports ardLibraries
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports DotSpatial.Projections
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json.Linq
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO
Imports NetTopologySuite.IO.GML232
Imports NetTopologySuite.IO.Hsql
Imports NetTopologySuite.Triangulate
Imports Point = ardLibraries.BELVETECGeom.point

Partial Public Class BELVETECStringSectionalVolumes


    Private Sub CalculateFillVolume(section1 As BELVETECVolumeSection, section2 As BELVETECVolumeSection,
                                    index As Integer, useCurveCorrection As Boolean, Optional prismoidal As Boolean = False,
                                    Optional useNextSection As Boolean = False)


        ' Reset first because the per-polygon branch adds into this total with +=, so a repeated
        ' call for the same index would otherwise stack volumes.
        sections(index).TotalFillVolume = 0

        ' Holds next-section polygons already paired, so each one is matched to at most one
        ' polygon of section1.
        Dim processedPolygons As New HashSet(Of Polygon)()

        Dim fillPolygonsSection1Left, fillPolygonsSection1Right As List(Of Polygon)
        Dim fillPolygonsSection2Left, fillPolygonsSection2Right As List(Of Polygon)

        If useNextSection Then

            If isSubgradeCalculation Then
                ' A centroid X below zero counts as left; a centroid exactly on zero goes to the
                ' right list.
                fillPolygonsSection1Left = section1.SubgradeDifferencePolygons.Where(Function(p) p.Centroid.X < 0).ToList()
                fillPolygonsSection1Right = section1.SubgradeDifferencePolygons.Where(Function(p) p.Centroid.X >= 0).ToList()
                fillPolygonsSection2Left = section2.SubgradeDifferencePolygons.Where(Function(p) p.Centroid.X < 0).ToList()
                fillPolygonsSection2Right = section2.SubgradeDifferencePolygons.Where(Function(p) p.Centroid.X >= 0).ToList()
            Else
                fillPolygonsSection1Left = section1.FillPolygons.Where(Function(p) p.Centroid.X < 0).ToList()
                fillPolygonsSection1Right = section1.FillPolygons.Where(Function(p) p.Centroid.X >= 0).ToList()
                fillPolygonsSection2Left = section2.FillPolygons.Where(Function(p) p.Centroid.X < 0).ToList()
                fillPolygonsSection2Right = section2.FillPolygons.Where(Function(p) p.Centroid.X >= 0).ToList()
            End If

            ' The stored side centroid is passed as both offsets, so the averaged offset is that
            ' centroid itself and each side gets one distance.
            Dim effectiveDistanceLeft = CalculateEffectiveDistance(section1, section2, leftFillCentroid, leftFillCentroid, useCurveCorrection)

            Dim effectiveDistanceRight = CalculateEffectiveDistance(section1, section2, rightFillCentroid, rightFillCentroid, useCurveCorrection)

            Dim currentVolumeLeft As Double
            Dim currentVolumeRight As Double

            If prismoidal Then
                currentVolumeLeft = CalculatePrismoidalVolumeWithNextSection(fillPolygonsSection1Left, fillPolygonsSection2Left, effectiveDistanceLeft)
                currentVolumeRight = CalculatePrismoidalVolumeWithNextSection(fillPolygonsSection1Right, fillPolygonsSection2Right, effectiveDistanceRight)
            Else
                currentVolumeLeft = CalculateAverageEndAreaVolumeWithNextSection(fillPolygonsSection1Left, fillPolygonsSection2Left, effectiveDistanceLeft)
                currentVolumeRight = CalculateAverageEndAreaVolumeWithNextSection(fillPolygonsSection1Right, fillPolygonsSection2Right, effectiveDistanceRight)
            End If

            ' totalFillVolume and cumulativeVolume are shared running totals, so sections must be
            ' processed in chainage order for CumulativeVolume to read as a running sum.
            totalFillVolume += (currentVolumeLeft + currentVolumeRight) * FillFactor
            cumulativeVolume += (currentVolumeLeft + currentVolumeRight) * FillFactor

            ' In this mode the section total is assigned once, not accumulated.
            sections(index).TotalFillVolume = (currentVolumeLeft + currentVolumeRight) * FillFactor
            sections(index).CumulativeVolume = cumulativeVolume

        Else

            ' Subgrade runs use the subgrade difference polygons in place of fill polygons, here
            ' and for the candidates below.
            For Each polygon1 In If(isSubgradeCalculation, section1.SubgradeDifferencePolygons, section1.FillPolygons)

                Dim isLeftPolygon As Boolean = polygon1.Centroid.X < 0
                ' Candidates are rebuilt each pass without already-matched polygons; when every
                ' candidate is used or the list is empty, FindClosestPolygon returns Nothing.
                Dim closestPolygon = FindClosestPolygon(polygon1, If(isSubgradeCalculation, section2.SubgradeDifferencePolygons, section2.FillPolygons).Except(processedPolygons).ToList())

                Dim effectiveDistance, currentVolume As Double

                ' The taper case uses half the distance at the polygon's own offset, e.g. area 12
                ' over a 20 m gap gives 12 × 10 = 120 before FillFactor.
                If closestPolygon Is Nothing Then
                    ' If no matching polygon is found, calculate volume as if polygon tapers to a point
                    effectiveDistance = CalculateEffectiveDistance(section1, section2, polygon1.Centroid.X, polygon1.Centroid.X, useCurveCorrection) / 2
                    currentVolume = polygon1.Area * effectiveDistance
                Else
                    effectiveDistance = CalculateEffectiveDistance(section1, section2, polygon1.Centroid.X, closestPolygon.Centroid.X, useCurveCorrection)


                    ' Recorded only after a successful match; taper polygons consume no candidate.
                    processedPolygons.Add(closestPolygon)


                    If prismoidal Then
                        currentVolume = CalculatePrismoidalVolumeWithDimensions(polygon1, closestPolygon, effectiveDistance)
                    Else
                        currentVolume = CalculateAverageEndAreaVolumeWithDimensions(polygon1, closestPolygon, effectiveDistance)
                    End If
                End If

                totalFillVolume += currentVolume * FillFactor
                cumulativeVolume += currentVolume * FillFactor

                ' Accumulates over all polygons of section1, while CumulativeVolume is overwritten
                ' each pass so it ends at the latest running total.
                sections(index).TotalFillVolume += currentVolume * FillFactor
                sections(index).CumulativeVolume = cumulativeVolume
            Next
        End If
    End Sub

    Private Function CalculatePrismoidalVolumeWithNextSection(polygons1 As List(Of Polygon), polygons2 As List(Of Polygon),
                                                              distance As Double) As Double
        ' Sum over an empty list is 0, so a side with no polygons at one section contributes zero
        ' area at that end.
        Dim area1 = polygons1.Sum(Function(p) p.Area)
        Dim area2 = polygons2.Sum(Function(p) p.Area)
        Dim middleArea = (area1 + area2) / 2
        ' Example: end areas 10 and 20 with distance 5 give middle area 15 and 5/6 × (10 + 60 +
        ' 20) = 75.
        Return (distance / 6) * (area1 + 4 * middleArea + area2)
    End Function


    Private Function CalculateAverageEndAreaVolumeWithNextSection(polygons1 As List(Of Polygon), polygons2 As List(Of Polygon),
                                                                  distance As Double) As Double
        ' Areas of all polygons on one side are summed before averaging.
        Dim area1 = polygons1.Sum(Function(p) p.Area)
        Dim area2 = polygons2.Sum(Function(p) p.Area)
        Dim averageArea = (area1 + area2) / 2
        ' Example: end areas 10 and 20 over distance 5 give 15 × 5 = 75.
        Return averageArea * distance
    End Function

    Private Function CalculatePrismoidalVolumeWithDimensions(polygon1 As Polygon, polygon2 As Polygon, distance As Double) As Double
        ' Calculate areas using the original Polygon class's built-in Area property
        Dim area1 As Double = polygon1.Area
        Dim area2 As Double = polygon2.Area

        ' Calculate middle area
        Dim middleArea As Double = (area1 + area2) / 2

        ' Prismoidal volume formula
        Return (distance / 6) * (area1 + 4 * middleArea + area2)
    End Function

    Private Function CalculateAverageEndAreaVolumeWithDimensions(polygon1 As Polygon, polygon2 As Polygon, distance As Double) As Double
        ' Calculate areas using the original Polygon class's built-in Area property
        Dim area1 As Double = polygon1.Area
        Dim area2 As Double = polygon2.Area

        ' Average End Area volume formula
        Return ((area1 + area2) / 2) * distance
    End Function

    ''' <summary>
    ''' Closeness is measured only by horizontal centroid offset; the strict comparison keeps the
    ''' first polygon found when two are equally close.
    ''' </summary>
    Private Function FindClosestPolygon(polygon As Polygon, polygons As List(Of Polygon)) As Polygon
        Dim closestPolygon As Polygon = Nothing
        Dim minDistance As Double = Double.MaxValue

        For Each p In polygons
            ' Here, compute distance between centroids directly
            Dim distance As Double = Math.Abs(polygon.Centroid.X - p.Centroid.X)
            If distance < minDistance Then
                minDistance = distance
                closestPolygon = p
            End If
        Next

        Return closestPolygon
    End Function

    Private Function CalculateEffectiveDistance(section1 As BELVETECVolumeSection, section2 As BELVETECVolumeSection,
                                                centroidX1 As Double, centroidX2 As Double, useCurveCorrection As Boolean) As Double
        ' The offset used for curve correction is the mean of the two centroid offsets, e.g. −4
        ' and −6 give −5.
        Dim averageOffset As Double = (centroidX1 + centroidX2) / 2
        Return CalculateEffectiveDistanceCore(section1, section2, averageOffset, useCurveCorrection)
    End Function

    ' Simplified method calling the core logic without a polygon parameter
    Private Function CalculateEffectiveDistance(section1 As BELVETECVolumeSection, section2 As BELVETECVolumeSection,
                                                isLeft As Boolean, isCut As Boolean, useCurveCorrection As Boolean) As Double
        ' This overload picks one of the four stored side centroids by cut or fill and left or
        ' right, instead of taking polygon offsets.
        Dim averageOffset As Double
        If isCut And isLeft Then
            averageOffset = leftCutCentroid
        ElseIf isCut And Not isLeft Then
            averageOffset = rightCutCentroid
        ElseIf Not isCut And isLeft Then
            averageOffset = leftFillCentroid
        Else
            averageOffset = rightFillCentroid
        End If

        Return CalculateEffectiveDistanceCore(section1, section2, averageOffset, useCurveCorrection)
    End Function

    Private Function CalculateEffectiveDistanceCore(section1 As BELVETECVolumeSection, section2 As BELVETECVolumeSection, averageOffset As Double, useCurveCorrection As Boolean) As Double
        ' Absolute difference, so the result does not depend on which section comes first in
        ' chainage.
        Dim initialDistance As Double = Math.Abs(section2.Chainage - section1.Chainage)

        ' Names starting with "GR-" in any letter case always use the plain chainage difference.
        If StringName.ToUpper.StartsWith("GR-") Then
            Return initialDistance
        End If


        ' Curve correction applies only when SectionsList is "All Sections" or empty.
        If SectionsList = "All Sections" Or SectionsList = "" Then


            If useCurveCorrection AndAlso curSubString IsNot Nothing Then
                ' Radius is taken at the mid chainage of the two sections.
                Dim radius As Double = GetRadiusAtChainage((section1.Chainage + section2.Chainage) / 2)
                ' Radii under 1 or of 200000 and above in magnitude are treated as no curve,
                ' leaving the chainage difference.
                If Math.Abs(radius) >= 1 AndAlso Math.Abs(radius) < 200000 Then
                    Dim x1, y1, x2, y2 As Double

                    ' Finds the plan position at the same offset on both existing surface
                    ' sections; if either lookup fails, the chainage difference is used.
                    If Not section1.ExistingSurfaceSection.GetXYZCoordinatesByOffset(averageOffset, x1, y1) OrElse
                   Not section2.ExistingSurfaceSection.GetXYZCoordinatesByOffset(averageOffset, x2, y2) Then
                        Return initialDistance
                    End If

                    Dim p1 As New ardLibraries.BELVETECGeom.point(x1, y1)
                    Dim p2 As New ardLibraries.BELVETECGeom.point(x2, y2)
                    Dim seg As New ardLibraries.BELVETECGeom.segment(p1, p2)
                    ' Straight plan distance between the two offset points.
                    Dim actualDistance As Double = seg.getLength()

                    ' Measured distances over 1000 are discarded in favour of the chainage
                    ' difference.
                    If actualDistance > 1000 Then
                        Return initialDistance
                    End If

                    Dim arcLength As Double = CalculateArcLength(actualDistance, radius)

                    Return arcLength
                End If
            End If
        End If

        Return initialDistance
    End Function

    ''' <summary>
    ''' The radius sign is ignored via Math.Abs.
    ''' </summary>
    Private Function CalculateArcLength(actualDistance As Double, radius As Double) As Double
        ' Calculate the central angle subtended by the chord
        Dim theta As Double = actualDistance / Math.Abs(radius)

        ' Calculate the arc length
        Dim arcLength As Double = Math.Abs(radius) * theta

        Return arcLength
    End Function

    ''' <summary>
    ''' Axis-aligned plan extent; AddPoint grows it to include a point's X and Y and ignores Z.
    ''' </summary>
    Public Structure BoundingBox
        Public MinX As Double
        Public MinY As Double
        Public MaxX As Double
        Public MaxY As Double

        ''' <summary>
        ''' Fields default to 0 in a default-constructed structure, so seed the box through this
        ''' constructor when the origin should not be included.
        ''' </summary>
        Public Sub New(minX As Double, minY As Double, maxX As Double, maxY As Double)
            Me.MinX = minX
            Me.MinY = minY
            Me.MaxX = maxX
            Me.MaxY = maxY
        End Sub

        Public Sub AddPoint(point As Point3D)
            If point.X < MinX Then MinX = point.X
            If point.Y < MinY Then MinY = point.Y
            If point.X > MaxX Then MaxX = point.X
            If point.Y > MaxY Then MaxY = point.Y
        End Sub
    End Structure

    ''' <summary>
    ''' Thin generic wrapper over the NetTopologySuite STRtree, which stores items by envelope.
    ''' </summary>
    Public Class SpatialIndex(Of T)
        Private ReadOnly _index As New NetTopologySuite.Index.Strtree.STRtree(Of T)()

        Public Sub Insert(envelope As Envelope, item As T)
            _index.Insert(envelope, item)
        End Sub

        ''' <summary>
        ''' Returns items whose stored envelopes intersect the given envelope; the STRtree builds
        ''' itself on first query and does not accept inserts afterwards.
        ''' </summary>
        Public Function Query(envelope As Envelope) As IList(Of T)
            Return _index.Query(envelope)
        End Function
    End Class

End Class
