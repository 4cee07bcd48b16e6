' Shapes cross-section point profiles for volume sections and draws the sections on a grid in an
' Eyeshot design viewport. AppendDesignPointsToSubbasePoints merges selected design points into a
' subbase list in place. ResolvePoints trims or extends a profile's two ends onto a base line, a
' NetTopologySuite LineString, using the left and right resolve settings; InterpolateYOnLine and
' CalculateDistance decide whether each end needs work. DrawSectionsOnGrid walks the shared
' Me.sections list column by column and hands each section to DrawSectionInGrid, which draws it
' through DrawSectionForGrid and adds a chainage label under its bounds.
Option Infer On
Option Explicit On
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.AJEBop
Imports ardLibraries.AJEBmath
Imports devDept.Geometry
Imports NetTopologySuite.Geometries
Imports ardLibraries
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities

Partial Public Class BELVETECStringSectionalVolumes

    ''' <summary>
    ''' Changes subbasePoints in place and leaves designPoints unchanged. No duplicates are removed,
    ''' so a design point already in the subbase list appears twice after the merge.
    ''' </summary>
    Private Sub AppendDesignPointsToSubbasePoints(designPoints As List(Of BELVETECGeom.point), subbasePoints As List(Of BELVETECGeom.point), appendSide As BELVETECSectionSide)
        Dim distance As Func(Of BELVETECGeom.point, BELVETECGeom.point, Double) = Function(p1, p2) Math.Sqrt(Math.Pow(p1.X - p2.X, 2) + Math.Pow(p1.Y - p2.Y, 2))
        Dim tolerance As Double = 0.0001

        ' Initialize subbasePoints if empty
        If subbasePoints.Count = 0 Then
            subbasePoints.AddRange(designPoints)
        Else
            ' Filter design points based on the provided code
            Dim leftX As Double = subbasePoints.Min(Function(p) p.X) - 0.00111
            Dim rightX As Double = subbasePoints.Max(Function(p) p.X) + 0.00111


            Dim filteredPoints = designPoints.Where(Function(p) p.X >= leftX And p.X <= rightX).ToList

            ' Only points whose code contains "L10" anywhere are merged, and the match is
            ' case-sensitive.
            Dim codeFilteredPoints = filteredPoints.Where(Function(p) p.code.Contains("L10")).ToList

            ' Left keeps only negative X and right keeps only positive X, so a point at exactly X
            ' = 0 is dropped on both sides. Any other side value applies no side filter.
            If appendSide = BELVETECSectionSide.left Then
                codeFilteredPoints = codeFilteredPoints.Where(Function(p) p.X < 0).ToList
            ElseIf appendSide = BELVETECSectionSide.right Then
                codeFilteredPoints = codeFilteredPoints.Where(Function(p) p.X > 0).ToList
            End If

            ' Combine the points and sort them by X-coordinate
            Dim newPoints As List(Of BELVETECGeom.point) = (subbasePoints.Concat(codeFilteredPoints)).ToList
            ' OrderBy is a stable sort, so points with equal X keep their order, with subbase
            ' points ahead of added design points.
            newPoints = newPoints.OrderBy(Function(p) p.X).ToList

            subbasePoints.Clear()
            subbasePoints.AddRange(newPoints)
        End If


    End Sub

    ''' <summary>
    ''' Plain 2D distance that ignores Z. Used as the minimum-gap test before an end point is
    ''' inserted.
    ''' </summary>
    Private Function CalculateDistance(point1 As BELVETECGeom.point, point2 As BELVETECGeom.point) As Double
        Return Math.Sqrt(Math.Pow(point2.X - point1.X, 2) + Math.Pow(point2.Y - point1.Y, 2))
    End Function

    ''' <summary>
    ''' Returns a new list and leaves points unchanged. The left end is handled first and the right
    ''' end second. After the left step inserts points at index 0, the right step still reads only
    ''' the last point, so the two ends do not interfere. isSubbase changes only the final end
    ''' padding.
    ''' </summary>
    Private Function ResolvePoints(isSubbase As Boolean, points As List(Of BELVETECGeom.point), basePoints As List(Of BELVETECGeom.point),
                                   leftResolveDetails As BELVETECVolumeSectionResolveDetails,
                                   rightResolveDetails As BELVETECVolumeSectionResolveDetails) As List(Of BELVETECGeom.point)

        ' Working copy: all insertions happen here, never in the caller's list.
        Dim currentPoints As New List(Of BELVETECGeom.point)(points)
        Dim geometryFactory As New GeometryFactory

        Dim baseLine As LineString = geometryFactory.CreateLineString(VolumeCalculator.ConvertToCoordinateList(basePoints, 0).ToArray)

        Dim ptTolerance As Double = 0.001

        If currentPoints.Any() AndAlso basePoints.Any() Then
            Dim firstPoint As BELVETECGeom.point = currentPoints.First()
            Dim nullableBaseY As Double? = InterpolateYOnLine(baseLine, firstPoint.X)

            ' The left-end gap test is tighter when the first point's code is exactly "C.L.". This
            ' value also carries over to the right-end test below.
            If firstPoint.code = "C.L." Then
                ptTolerance = 0.00001
            Else
                ptTolerance = 0.001
            End If
            ' An end already within tolerance of the base line, or lying outside the base line's X
            ' range (interpolation gives Nothing), is left unresolved.
            If nullableBaseY.HasValue AndAlso Math.Abs(firstPoint.Y - nullableBaseY.Value) > ptTolerance Then
                ' The flag is true when the point's Y is below the base Y at the same X. It
                ' selects the Cut settings when true and the Fill settings otherwise.
                Dim isAboveBase As Boolean = firstPoint.Y < nullableBaseY.Value
                Dim applyLeft As Boolean = (isAboveBase AndAlso leftResolveDetails.ApplyLeftCut) OrElse (Not isAboveBase AndAlso leftResolveDetails.ApplyLeftFill)

                Dim extensionSlope As Double = If(isAboveBase, leftResolveDetails.ExtensionSlopeCut, leftResolveDetails.ExtensionSlopeFill)
                Dim extensionDistance As Double = If(isAboveBase, leftResolveDetails.ExtensionDistanceCut, leftResolveDetails.ExtensionDistanceFill)
                Dim resolveSlope As Double = If(isAboveBase, leftResolveDetails.ResolveSlopeCut, leftResolveDetails.ResolveSlopeFill)
                Dim useCurrentSlope As Boolean = If(isAboveBase, leftResolveDetails.UseCurrentSlopeCut, leftResolveDetails.UseCurrentSlopeFill)

                ' On the left the resolve slope is forced to zero or negative. With Y = firstY -
                ' 10000*(slope/100), a negative slope makes the first trial line rise going left.
                If resolveSlope > 0 Then resolveSlope = -resolveSlope  '' automatically corrects the resolve slope polarity for user  

                If applyLeft Then

                    If extensionDistance > 0 Then

                        Dim currentSlope As Double = CalculateCurrentSlope(firstPoint, currentPoints(1))
                        ' The extension runs left by extensionDistance at a percent grade. For
                        ' first point (-5, 10), distance 2 and slope 50, the point is (-7, 11).
                        ' The current slope is negated because the step runs in negative X.
                        ' currentPoints(1) is read here, so the list needs at least two points.
                        Dim extensionY As Double = firstPoint.Y + extensionDistance * (If(useCurrentSlope, -currentSlope, extensionSlope) / 100.0)
                        Dim extensionX As Double = firstPoint.X - extensionDistance
                        Dim extensionPoint As New BELVETECGeom.point(extensionX, extensionY, 0, "LEXT")
                        Dim extensionLine As LineString = geometryFactory.CreateLineString({New Coordinate(firstPoint.X, firstPoint.Y), New Coordinate(extensionX, extensionY)})

                        ' If the short extension already meets the base line, the meeting point
                        ' (coded LRES) replaces the extension point.
                        Dim extensionIntersection As Geometry = baseLine.Intersection(extensionLine)

                        If extensionIntersection IsNot Nothing AndAlso Not extensionIntersection.IsEmpty AndAlso extensionIntersection.Coordinates.Length > 0 Then
                            Dim intersectionPoint As New BELVETECGeom.point(extensionIntersection.Coordinate.X, extensionIntersection.Coordinate.Y, 0, "LRES")
                            currentPoints.Insert(0, intersectionPoint)
                        Else

                            ' An extension shorter than 0.001 is not inserted, so no
                            ' near-duplicate first point is added.
                            If CalculateDistance(firstPoint, extensionPoint) > 0.001 Then
                                currentPoints.Insert(0, extensionPoint)
                            End If

                        End If

                    End If

                    If resolveSlope <> 0 Then


                        Dim firstCurrentPoint As BELVETECGeom.point = currentPoints.First()
                        ' A 10000-unit run stands in for an unbounded ray. Slope input 50 becomes
                        ' -50, so the trial end is (x - 10000, y + 5000).
                        Dim resolveX As Double = firstCurrentPoint.X - 10000
                        Dim resolveY As Double = firstCurrentPoint.Y - 10000 * (resolveSlope / 100.0)
                        Dim resolveLine As LineString = geometryFactory.CreateLineString({New Coordinate(firstCurrentPoint.X, firstCurrentPoint.Y), New Coordinate(resolveX, resolveY)})

                        Dim resolveIntersection As Geometry = baseLine.Intersection(resolveLine)

                        If resolveIntersection IsNot Nothing AndAlso Not resolveIntersection.IsEmpty AndAlso resolveIntersection.Coordinates.Length > 0 Then
                            ' The last coordinate of the intersection geometry is used. When the
                            ' line crosses the base more than once, the choice depends on the
                            ' coordinate order NetTopologySuite returns.
                            Dim intersectionPoint As New BELVETECGeom.point(resolveIntersection.Coordinates.Last.X, resolveIntersection.Coordinates.Last.Y, 0, "LRES")
                            If CalculateDistance(firstCurrentPoint, intersectionPoint) > 0.001 Then
                                currentPoints.Insert(0, intersectionPoint)
                            End If
                        Else

                            ' If the first direction never reaches the base, the mirrored grade is
                            ' tried. The same slope then gives (x - 10000, y - 5000). This retry
                            ' uses a smaller 0.0001 gap test.
                            resolveX = firstCurrentPoint.X - 10000
                            resolveY = firstCurrentPoint.Y + 10000 * (resolveSlope / 100.0)
                            resolveLine = geometryFactory.CreateLineString({New Coordinate(firstCurrentPoint.X, firstCurrentPoint.Y), New Coordinate(resolveX, resolveY)})

                            resolveIntersection = baseLine.Intersection(resolveLine)
                            If resolveIntersection IsNot Nothing AndAlso Not resolveIntersection.IsEmpty AndAlso resolveIntersection.Coordinates.Length > 0 Then
                                Dim intersectionPoint As New BELVETECGeom.point(resolveIntersection.Coordinates.Last.X, resolveIntersection.Coordinates.Last.Y, 0, "LRES")
                                If CalculateDistance(firstCurrentPoint, intersectionPoint) > 0.0001 Then
                                    currentPoints.Insert(0, intersectionPoint)
                                End If
                            End If

                        End If

                    End If


                End If
            End If
        End If

        If currentPoints.Any() AndAlso basePoints.Any() Then
            Dim lastPoint As BELVETECGeom.point = currentPoints.Last()
            Dim nullableBaseY As Double? = InterpolateYOnLine(baseLine, lastPoint.X)
            ' The right end reuses ptTolerance from the left check: 0.00001 when the first point
            ' was coded "C.L.", else 0.001. It stays 0.001 when the left block was skipped.
            If nullableBaseY.HasValue AndAlso Math.Abs(lastPoint.Y - nullableBaseY.Value) > ptTolerance Then
                Dim isAboveBase As Boolean = lastPoint.Y < nullableBaseY.Value
                Dim applyRight As Boolean = (isAboveBase AndAlso rightResolveDetails.ApplyRightCut) OrElse (Not isAboveBase AndAlso rightResolveDetails.ApplyRightFill)

                Dim extensionSlope As Double = If(isAboveBase, rightResolveDetails.ExtensionSlopeCut, rightResolveDetails.ExtensionSlopeFill)
                Dim extensionDistance As Double = If(isAboveBase, rightResolveDetails.ExtensionDistanceCut, rightResolveDetails.ExtensionDistanceFill)
                Dim resolveSlope As Double = If(isAboveBase, rightResolveDetails.ResolveSlopeCut, rightResolveDetails.ResolveSlopeFill)
                Dim useCurrentSlope As Boolean = If(isAboveBase, rightResolveDetails.UseCurrentSlopeCut, rightResolveDetails.UseCurrentSlopeFill)

                ' On the right the resolve slope is forced to zero or positive. Y = lastY -
                ' 10000*(slope/100) makes the first trial line fall going right, and the fallback
                ' below tries it rising.
                If resolveSlope < 0 Then resolveSlope = Math.Abs(resolveSlope)

                If applyRight Then

                    If extensionDistance > 0 Then

                        Dim extensionX As Double = lastPoint.X + extensionDistance
                        ' Mirrors the left extension toward positive X. The current slope is taken
                        ' from the last point back to the second-to-last one and is not negated,
                        ' and the right step also needs at least two points.
                        Dim extensionY As Double = lastPoint.Y + extensionDistance * (If(useCurrentSlope, CalculateCurrentSlope(lastPoint, currentPoints(currentPoints.Count - 2)), extensionSlope) / 100.0)
                        Dim extensionPoint As New BELVETECGeom.point(extensionX, extensionY, 0, "REXT")
                        Dim extensionLine As LineString = geometryFactory.CreateLineString({New Coordinate(lastPoint.X, lastPoint.Y), New Coordinate(extensionX, extensionY)})

                        Dim extensionIntersection As Geometry = baseLine.Intersection(extensionLine)

                        If extensionIntersection IsNot Nothing AndAlso Not extensionIntersection.IsEmpty AndAlso extensionIntersection.Coordinates.Length > 0 Then
                            Dim intersectionPoint As New BELVETECGeom.point(extensionIntersection.Coordinates.Last.X, extensionIntersection.Coordinates.Last.Y, 0, "RRES")
                            currentPoints.Add(intersectionPoint)
                        Else

                            If CalculateDistance(lastPoint, extensionPoint) > 0.001 Then
                                currentPoints.Add(extensionPoint)
                            End If

                        End If


                    End If


                    If resolveSlope <> 0 Then


                        Dim lastCurrentPoint As BELVETECGeom.point = currentPoints.Last
                        Dim resolveX As Double = lastCurrentPoint.X + 10000
                        ' For slope 30, the first trial end is (x + 10000, y - 3000) and the
                        ' fallback end is (x + 10000, y + 3000). Hits are appended with code RRES
                        ' if farther than 0.001.
                        Dim resolveY As Double = lastCurrentPoint.Y - 10000 * (resolveSlope / 100.0)
                        Dim resolveLine As LineString = geometryFactory.CreateLineString({New Coordinate(lastCurrentPoint.X, lastCurrentPoint.Y), New Coordinate(resolveX, resolveY)})

                        Dim resolveIntersection As Geometry = baseLine.Intersection(resolveLine)

                        If resolveIntersection IsNot Nothing AndAlso Not resolveIntersection.IsEmpty AndAlso resolveIntersection.Coordinates.Length > 0 Then
                            Dim intersectionPoint As New BELVETECGeom.point(resolveIntersection.Coordinates.Last.X, resolveIntersection.Coordinates.Last.Y, 0, "RRES")
                            If CalculateDistance(lastCurrentPoint, intersectionPoint) > 0.001 Then
                                currentPoints.Add(intersectionPoint)
                            End If
                        Else

                            resolveX = lastCurrentPoint.X + 10000
                            resolveY = lastCurrentPoint.Y + 10000 * (resolveSlope / 100.0)
                            resolveLine = geometryFactory.CreateLineString({New Coordinate(lastCurrentPoint.X, lastCurrentPoint.Y), New Coordinate(resolveX, resolveY)})

                            resolveIntersection = baseLine.Intersection(resolveLine)
                            If resolveIntersection IsNot Nothing AndAlso Not resolveIntersection.IsEmpty AndAlso resolveIntersection.Coordinates.Length > 0 Then
                                Dim intersectionPoint As New BELVETECGeom.point(resolveIntersection.Coordinates.Last.X, resolveIntersection.Coordinates.Last.Y, 0, "RRES")
                                If CalculateDistance(lastCurrentPoint, intersectionPoint) > 0.001 Then
                                    currentPoints.Add(intersectionPoint)
                                End If
                            End If
                        End If

                    End If
                End If
            End If
        End If

        ' will add a little extension to make sure the sections are enclosed
        If currentPoints.Count > 1 Then

            Dim tolerance As Double = 0.001

            ' Both ends are pushed outward along their end segments by 0.001, or by 0.005 for
            ' subbase profiles. The slight overrun lets section outlines meet and close.
            If isSubbase Then tolerance = tolerance * 5

            Dim firstPoint As BELVETECGeom.point = currentPoints(0)
            Dim secondPoint As BELVETECGeom.point = currentPoints(1)
            Dim leftAngle As Double = Math.Atan2(secondPoint.Y - firstPoint.Y, secondPoint.X - firstPoint.X)

            ' The step backs off along the first segment's direction. For first point (0, 0) and
            ' second point (1, 0), the angle is 0 and the new first point is (-0.001, 0). The
            ' replacement is built from X and Y only, so the old code and Z are not passed on.
            currentPoints(0) = New BELVETECGeom.point(firstPoint.X - tolerance * Math.Cos(leftAngle), firstPoint.Y - tolerance * Math.Sin(leftAngle))

            Dim lastPoint As BELVETECGeom.point = currentPoints(currentPoints.Count - 1)
            Dim secondLastPoint As BELVETECGeom.point = currentPoints(currentPoints.Count - 2)
            Dim rightAngle As Double = Math.Atan2(lastPoint.Y - secondLastPoint.Y, lastPoint.X - secondLastPoint.X)

            ' The same rule forward along the last segment. For last segment (2, 0) to (2, 1), the
            ' angle is pi/2 and the last point becomes (2, 1.001).
            currentPoints(currentPoints.Count - 1) = New BELVETECGeom.point(lastPoint.X + tolerance * Math.Cos(rightAngle), lastPoint.Y + tolerance * Math.Sin(rightAngle))

        End If

        Return currentPoints
    End Function

    ''' <summary>
    ''' The same three-part test that ResolvePoints writes inline for each intersection: a geometry
    ''' that is present, not empty, and has coordinates.
    ''' </summary>
    Private Function IsValidIntersection(intersection As Geometry) As Boolean
        Return intersection IsNot Nothing AndAlso Not intersection.IsEmpty AndAlso intersection.Coordinates.Length > 0
    End Function

    ''' <summary>
    ''' Returns a copy of the base points with one far point added beyond each end, 10000 units out
    ''' along the end segment's direction. A list with fewer than two points is returned copied
    ''' without extension.
    ''' </summary>
    Private Function ExtendBasePoints(basePoints As List(Of BELVETECGeom.point)) As List(Of BELVETECGeom.point)

        Dim extendedPoints As New List(Of BELVETECGeom.point)

        extendedPoints.AddRange(basePoints)

        If basePoints.Count > 1 Then
            ' Extend the first line segment
            Dim firstPoint As BELVETECGeom.point = basePoints(0)
            Dim secondPoint As BELVETECGeom.point = basePoints(1)
            Dim firstVector As New Vector3D(secondPoint.X - firstPoint.X,
                                            secondPoint.Y - firstPoint.Y, 0)
            ' Check if the first vector is vertical
            If Math.Abs(firstVector.Y / firstVector.X) > 10 Then
                ' Segments steeper than a rise/run ratio of 10 are extended horizontally instead,
                ' so the far point does not shoot up or down.
                firstVector = New Vector3D(1, 0, 0)
            End If

            firstVector.Normalize()
            ' For first point (0, 0) and second point (3, 4), the unit vector is (0.6, 0.8) and
            ' the added point is (-6000, -8000). Direction is taken from the segment, so a segment
            ' running toward negative X extends the other way.
            Dim extendedFirstPoint As New BELVETECGeom.point(firstPoint.X - 10000 * firstVector.X, firstPoint.Y - 10000 * firstVector.Y)
            extendedPoints.Insert(0, extendedFirstPoint)

            ' Extend the last line segment
            Dim lastPoint As BELVETECGeom.point = basePoints(basePoints.Count - 1)
            Dim secondLastPoint As BELVETECGeom.point = basePoints(basePoints.Count - 2)
            Dim lastVector As New Vector3D(lastPoint.X - secondLastPoint.X,
                                           lastPoint.Y - secondLastPoint.Y, 0)

            ' Check if the second last vector is vertical
            If Math.Abs(lastVector.Y / lastVector.X) > 10 Then
                lastVector = New Vector3D(1, 0, 0)
            End If

            lastVector.Normalize()
            Dim extendedLastPoint As New BELVETECGeom.point(lastPoint.X + 10000 * lastVector.X, lastPoint.Y + 10000 * lastVector.Y)
            extendedPoints.Add(extendedLastPoint)
        End If

        Return extendedPoints

    End Function

    ''' <summary>
    ''' Scans the line's segments in order and interpolates at the first segment whose X span
    ''' contains x, in either direction. Later segments covering the same X are ignored.
    ''' </summary>
    Private Function InterpolateYOnLine(line As LineString, x As Double) As Double?
        For i As Integer = 0 To line.Coordinates.Length - 2
            Dim coord1 As Coordinate = line.Coordinates(i)
            Dim coord2 As Coordinate = line.Coordinates(i + 1)
            If (coord1.X <= x AndAlso coord2.X >= x) OrElse (coord1.X >= x AndAlso coord2.X <= x) Then
                ' Linear interpolation to find y-coordinate
                Dim t As Double = (x - coord1.X) / (coord2.X - coord1.X)
                ' For the segment (0, 0) to (10, 5) at x = 4, t = 0.4 and y = 2.
                Dim y As Double = coord1.Y + t * (coord2.Y - coord1.Y)
                Return y
            End If
        Next

        ' Nothing means x lies outside every segment's X span. Callers treat that as no resolving
        ' needed.
        Return Nothing ' No interpolation found
    End Function

    ''' <summary>
    ''' Replaces everything in the viewport with the current sections. Fills the grid column-major:
    ''' column 0 rows 0..rows-1 first, then column 1, and so on. Sections beyond rows*columns are
    ''' not drawn.
    ''' </summary>
    Public Sub DrawSectionsOnGrid(curString As BELVETECSubString, viewport As devDept.Eyeshot.Control.Design, settings As BELVETECSectionalVolumesGridViewSettings, Optional zoomExtents As Boolean = True)

        viewport.Entities.Clear()


        Dim rows As Integer = settings.GridRows
        Dim columns As Integer = settings.GridColumns
        Dim verticalExaggeration As Double = settings.VerticalExaggeration
        Dim xSpacing As Double = settings.XSpacing
        Dim ySpacing As Double = settings.YSpacing
        Dim paddingDistance As Double = settings.PaddingDistance


        ' Fixed nominal cell size. The configured padding and spacing are added to it for the grid
        ' pitch.
        Dim sectionWidth As Double = 25
        Dim sectionHeight As Double = 5

        Dim sections As List(Of BELVETECVolumeSection) = Me.sections

        Dim allEntities As New List(Of Entity)
        Dim sectionIndex As Integer = 0



        For colIndex As Integer = 0 To columns - 1
            For rowIndex As Integer = 0 To rows - 1

                ' This check leaves only the row loop. The matching check after the row loop then
                ' leaves the column loop.
                If sectionIndex >= sections.Count Then
                    Exit For
                End If

                Dim sectionData As BELVETECVolumeSection = sections(sectionIndex)

                ' With padding 2 and xSpacing 3, the pitch is 25 + 2 + 3 = 30, so column 1 starts
                ' at X = 30.
                Dim baseX As Double = colIndex * (sectionWidth + paddingDistance + xSpacing)
                Dim baseY As Double = (rowIndex * (sectionHeight + paddingDistance + ySpacing))

                Dim designCenterY = sectionData.GetDesignCenterPointY

                ' Subtracting the exaggerated design-centre Y means baseY +
                ' designCenterY*verticalExaggeration equals the row's plain offset. Each section's
                ' design centre therefore sits at the same height in its row.
                baseY -= (designCenterY * verticalExaggeration)

                If sectionData IsNot Nothing Then
                    allEntities.AddRange(DrawSectionInGrid(curString, sectionData, settings, baseX, baseY))
                    allEntities.Add(DrawVerticalLineAtCenter(baseX, baseY, designCenterY, verticalExaggeration))
                    sectionIndex += 1
                End If

            Next

            If sectionIndex >= sections.Count Then
                Exit For
            End If
        Next

        viewport.Entities.AddRange(allEntities)

        ' ZoomFit runs only when something was drawn and zoomExtents is set, and uses a margin of
        ' 50. Invalidate and Update repaint either way.
        If allEntities.Count > 0 And zoomExtents = True Then
            viewport.ZoomFit(allEntities, False, 50)
        End If
        viewport.Invalidate()
        viewport.Update()

    End Sub

    ''' <summary>
    ''' Returns the drawn section entities plus one chainage label. A Nothing section gives an empty
    ''' list.
    ''' </summary>
    Private Function DrawSectionInGrid(curString As BELVETECSubString, sectionData As BELVETECVolumeSection, settings As BELVETECSectionalVolumesGridViewSettings, baseX As Double, baseY As Double) As List(Of Entity)


        Dim sectionEntities As New List(Of Entity)

        ' Center the section horizontally

        If sectionData IsNot Nothing Then
            sectionEntities.AddRange(DrawSectionForGrid(curString, sectionData, settings, baseX, baseY))

            ' Calculate the center of the section in X and get the bottom Y coordinate
            Dim minX As Double = Double.MaxValue
            Dim minY As Double = Double.MaxValue
            Dim maxX As Double = Double.MinValue
            Dim maxY As Double = Double.MinValue

            ' Only LinearPath vertices count toward the bounds. Other entity types returned for
            ' the section do not move the label.
            For Each ent As Entity In sectionEntities
                If TypeOf ent Is LinearPath Then
                    Dim polyline As LinearPath = TryCast(ent, LinearPath)
                    For Each vertex As Point3D In polyline.Vertices
                        minX = Math.Min(minX, vertex.X)
                        minY = Math.Min(minY, vertex.Y)
                        maxX = Math.Max(maxX, vertex.X)
                        maxY = Math.Max(maxY, vertex.Y)
                    Next
                End If
            Next

            Dim centerX As Double = (minX + maxX) / 2
            ' The label is centred on the bounds' X midpoint and hangs ChainagePadding below the
            ' lowest vertex.
            Dim textBaseY As Double = minY - settings.ChainagePadding

            ' Prepare the chainage text
            Dim chainageText As String = $"{settings.ChainagePrefix}{sectionData.Chainage.ToString("0.000")}{settings.ChainageSuffix}"

            ' Create the Text entity
            Dim chainageTextEntity As New devDept.Eyeshot.Entities.Text(New Point3D(centerX, textBaseY, 0), chainageText, settings.ChainageTextSize)
            ' Top-centre alignment puts the label's top edge at textBaseY, so it grows downward
            ' away from the section.
            chainageTextEntity.Alignment = devDept.Eyeshot.Entities.Text.alignmentType.TopCenter
            chainageTextEntity.Color = settings.ChainageTextColor
            chainageTextEntity.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
            ' Add the chainage text to the drawing
            sectionEntities.Add(chainageTextEntity)



        End If

        Return sectionEntities


    End Function


End Class
