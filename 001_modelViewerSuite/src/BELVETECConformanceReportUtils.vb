' Compares survey geometry (cogo point groups, lines, polylines, polygons, alignments, strings and
' surfaces) and packs each comparison into one of the plain result classes defined alongside.
' Entities are read in one of two ways: through LANTERIXApi calls by name, or through a
' BELVETECPolylineUtils instance that first loads an entity from its handle and then answers
' queries about that loaded entity until closeTransaction is called. Planar work converts points
' to NetTopologySuite coordinates and segments, which drops elevation. comparePointGroups matches
' points between two groups by putting the second group into a KdTree of BELVETECCoordinate, whose
' GUID leads back to the original cogo point.
Imports ardLibraries
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Index.KdTree

Public Class BELVETECConformanceReportUtils

    ''' <summary>
    ''' Builds a plan-only NTS segment. Both ends go through getCoordinate, so any elevation on P0
    ''' and P1 is dropped, and the Angle, Length and distances computed from the segment are 2-D.
    ''' </summary>
    Public Shared Function getLineSegment(curBELVETECSeg As BELVETECGeom.segment) As NetTopologySuite.Geometries.LineSegment
        Dim p0 As Coordinate = getCoordinate(curBELVETECSeg.P0)
        Dim p1 = getCoordinate(curBELVETECSeg.P1)

        getLineSegment = New LineSegment(p0, p1)
    End Function


    ''' <summary>
    ''' For each chainage in sections, places a point on align1's centre line (offset 0) and reports
    ''' where that point falls on align2, plus the bearing of both alignments there. Rows follow the
    ''' order of sections, and duplicate chainages give duplicate rows: sections {100, 150} gives
    ''' two rows with align1Chainage 100 and 150.
    ''' </summary>
    Public Shared Function compareAlignmentToAlignmentSection(align1 As String, align2 As String, sections As List(Of Double)) As List(Of AJEBCFResults_AlignmentToAlignmentSection)
        compareAlignmentToAlignmentSection = New List(Of AJEBCFResults_AlignmentToAlignmentSection)
        For Each c1 In sections
            'get Align2 point At chainage
            Dim newResult As AJEBCFResults_AlignmentToAlignmentSection = New AJEBCFResults_AlignmentToAlignmentSection
            newResult.align1Chainage = c1
            Dim align2Point As BELVETECGeom.point
            ' returnPoint fills align2Point through its last argument. Despite the variable's
            ' name, the point lies on align1 at chainage c1, and every later call in this loop is
            ' evaluated at that one XY.
            LANTERIXApi.Alignments.returnPoint(align1, c1, 0, align2Point)
            newResult.align2Chainage = LANTERIXApi.Alignments.returnChainage(align2, align2Point.X, align2Point.Y)
            newResult.align2Offset = LANTERIXApi.Alignments.returnOffset(align2, align2Point.X, align2Point.Y)

            'get bearings
            newResult.align1Bearing = LANTERIXApi.Alignments.returnBearing(align1, align2Point.X, align2Point.Y)
            ' Both bearings are taken at the same XY, so comparing them gives the angle between
            ' the two alignments at this section.
            newResult.align2Bearing = LANTERIXApi.Alignments.returnBearing(align2, align2Point.X, align2Point.Y)

            compareAlignmentToAlignmentSection.Add(newResult)
        Next

    End Function

    ''' <summary>
    ''' Records each alignment's chainage range and length, the first intersection point if there is
    ''' one, and the smallest and largest offset of align2 measured from points stepped along align1
    ''' every sampleRate chainage units.
    ''' </summary>
    Public Shared Function compareAlignmentToAlignment(align1 As String, align2 As String, sampleRate As Double) As AJEBCFResults_AlignmentToAlignment
        compareAlignmentToAlignment = New AJEBCFResults_AlignmentToAlignment

        compareAlignmentToAlignment.align1StartChainage = LANTERIXApi.Alignments.returnStartChainage(align1)
        compareAlignmentToAlignment.align1EndChainage = LANTERIXApi.Alignments.returnEndChainage(align1)
        compareAlignmentToAlignment.align2StartChainage = LANTERIXApi.Alignments.returnStartChainage(align2)
        compareAlignmentToAlignment.align2EndChainage = LANTERIXApi.Alignments.returnEndChainage(align2)
        ' Abs keeps the length positive even when an alignment's end chainage is below its start.
        compareAlignmentToAlignment.align2Length = Math.Abs(compareAlignmentToAlignment.align2EndChainage - compareAlignmentToAlignment.align2StartChainage)
        compareAlignmentToAlignment.align1Length = Math.Abs(compareAlignmentToAlignment.align1EndChainage - compareAlignmentToAlignment.align1StartChainage)

        Dim intersections As List(Of BELVETECGeom.point) = LANTERIXApi.Alignments.returnAlignmentIntersections(align1, align2)

        ' returnAlignmentIntersections may give Nothing or an empty list; in either case
        ' alignmentIntersection stays unset.
        If Not IsNothing(intersections) Then
            If intersections.Count > 0 Then
                compareAlignmentToAlignment.alignmentIntersection = intersections.First
            End If
        End If

        ' Sentinel values: if no sample yields a usable offset, these numbers go into the result
        ' unchanged.
        Dim minOffset As Double = 10000000
        Dim maxOffset As Double = -1000000000
        ' VB evaluates start, end and step once. With sampleRate 10 over chainages 0 to 35 the
        ' samples are 0, 10, 20 and 30, so the end chainage itself is sampled only when the range
        ' divides evenly.
        For c1 As Double = compareAlignmentToAlignment.align1StartChainage To compareAlignmentToAlignment.align1EndChainage Step sampleRate
            Dim calcPoint As BELVETECGeom.point
            LANTERIXApi.Alignments.returnPoint(align1, c1, 0, calcPoint)
            If Not IsNothing(calcPoint) Then
                Dim offset As Double = LANTERIXApi.Alignments.returnOffset(align2, calcPoint.X, calcPoint.Y)
                ' Offsets fuzzily equal to zero are left out of both min and max, so samples -2.5,
                ' 0 and 3.1 give min -2.5 and max 3.1. The sign returnOffset gives is kept, so min
                ' is the most negative value rather than the smallest distance.
                If Not LANTERIXApi.fuzzyDoubleEquals(0, offset) Then
                    If offset < minOffset Then
                        minOffset = offset
                    End If
                    If offset > maxOffset Then
                        maxOffset = offset
                    End If
                End If
            End If
        Next
        compareAlignmentToAlignment.maxOffset = maxOffset

        ' Any intersection forces minOffset to 0, because the alignments meet at that crossing
        ' even if no sample landed on it.
        If Not IsNothing(intersections) Then
            If intersections.Count > 0 Then
                compareAlignmentToAlignment.minOffset = 0
            Else
                compareAlignmentToAlignment.minOffset = minOffset
            End If
        Else
            compareAlignmentToAlignment.minOffset = minOffset
        End If

    End Function

    ''' <summary>
    ''' Loads the polyline from polyHandle, turns its vertices into an NTS polygon, and for each
    ''' point of the group records whether the point lies inside and its plan distance to the
    ''' polygon. If the handle is not a polyline, the list comes back empty.
    ''' </summary>
    Public Shared Function comparePointsToPolygon(pg As BELVETECCogoPointGroup, polyHandle As String) As List(Of AJEBCFResults_PointToPolygon)
        comparePointsToPolygon = New List(Of AJEBCFResults_PointToPolygon)

        Dim curPoly As Polygon

        Dim newResult As AJEBCFResults_PointToPolygon

        Dim curPolyUtils = New BELVETECPolylineUtils(False)
        Dim outIsPolyline As Boolean

        Try
            outIsPolyline = False
            ' Loads the entity into curPolyUtils. The later returnPointVertices(Nothing, ...) call
            ' reads that loaded polyline, so this call must come first.
            curPolyUtils.returnPolyLineFromHandle(polyHandle, True, outIsPolyline)
            If outIsPolyline <> True Then
            Else
                Dim resultCoordinateList As List(Of BELVETECGeom.point) = curPolyUtils.returnPointVertices(Nothing, True)
                If Not IsNothing(resultCoordinateList) Then
                    Dim myCoords As List(Of Coordinate) = New List(Of Coordinate)

                    For Each pointBELVETEC As BELVETECGeom.point In resultCoordinateList
                        myCoords.Add(New NetTopologySuite.Geometries.Coordinate(pointBELVETEC.X, pointBELVETEC.Y))
                    Next
                    ' NTS requires the ring to be closed (first vertex equal to last) with at
                    ' least four coordinates. Otherwise the constructor throws, the Catch below
                    ' runs, and the list is returned without rows.
                    Dim testLink1 As LinearRing = New LinearRing(myCoords.ToArray)

                    curPoly = New Polygon(testLink1)

                End If

                ' curPoly stays Nothing when no vertices were returned, and then no rows are
                ' produced.
                If Not IsNothing(curPoly) Then
                    For Each curPoint As BELVETECCogoPoint In pg.pointList
                        newResult = New AJEBCFResults_PointToPolygon
                        Dim pointCoordinate As Coordinate = getCoordinate(curPoint.pointDetails)


                        newResult.p1Number = curPoint.pointNumber
                        newResult.p1X = curPoint.pointDetails.X
                        newResult.p1Y = curPoint.pointDetails.Y
                        newResult.P1Z = curPoint.pointDetails.Z
                        ' Contains is false for a point lying exactly on the boundary, so such a
                        ' point reports as outside with a distance of 0.
                        newResult.isInsidePolygon = curPoly.Contains(New NetTopologySuite.Geometries.Point(pointCoordinate.X, pointCoordinate.Y))

                        ' Distance is 0 for any point inside or on the polygon; for an outside
                        ' point it is the plan distance to the nearest edge. For example, a square
                        ' 0..10 and point (13,4) gives 3.
                        newResult.distanceToPolygon = curPoly.Distance(New NetTopologySuite.Geometries.Point(pointCoordinate.X, pointCoordinate.Y))

                        comparePointsToPolygon.Add(newResult)
                    Next
                End If


            End If

            ' closeTransaction(False) runs on both the normal and the exception path, so the
            ' loaded entity is released either way. The Catch swallows the exception and keeps
            ' whatever rows were already added.
            curPolyUtils.closeTransaction(False)

        Catch ex As Exception
            curPolyUtils.closeTransaction(False)
        End Try


    End Function

    ''' <summary>
    ''' Scans every node for the one nearest curPoint in plan. The strict comparison keeps the first
    ''' of equally near nodes. An empty collection returns Nothing, and a node 1000000000 or more
    ''' away is never chosen.
    ''' </summary>
    Public Shared Function getClosest(curPoint As BELVETECCoordinate, pointsList As ICollection(Of KdNode(Of BELVETECCoordinate))) As KdNode(Of BELVETECCoordinate)
        Dim minDist As Double = 1000000000
        Dim retNode As KdNode(Of BELVETECCoordinate)
        For Each node In pointsList
            ' node.Coordinate is typed as Coordinate, so this distance uses X and Y only.
            Dim curDist As Double = node.Coordinate.Distance(curPoint)
            If curDist < minDist Then
                minDist = curDist
                retNode = node
            End If
        Next
        Return retNode
    End Function

    ''' <summary>
    ''' Loads two lines by handle and converts each to a plan NTS segment. It then reports angles,
    ''' lengths, closest points, intersection, separation and topological equality, plus the range
    ''' of perpendicular distances from sampled points on line1 to the infinite extension of line2.
    ''' </summary>
    Public Shared Function compareLineToLine(line1Handle As String, line2Handle As String, sampleRate As Double) As AJEBCFResults_LineToLine
        compareLineToLine = New AJEBCFResults_LineToLine
        Dim line1Segment As LineSegment
        Dim line2Segment As LineSegment
        Dim curLineUtils = New BELVETECPolylineUtils(False)
        Dim outIsLine As Boolean
        Dim curLineDetails As BELVETECGeom.segment

        Try
            outIsLine = False
            ' The same curLineUtils is reused. The second returnLineFromHandle call replaces the
            ' loaded line, so line1's details must be read before it.
            curLineUtils.returnLineFromHandle(line1Handle, True, outIsLine)
            If outIsLine Then
                curLineDetails = curLineUtils.returnLineDetails(Nothing)
                If Not IsNothing(curLineDetails) Then
                    line1Segment = getLineSegment(curLineDetails)
                End If
            End If

            curLineUtils.returnLineFromHandle(line2Handle, True, outIsLine)
            If outIsLine Then
                curLineDetails = curLineUtils.returnLineDetails(Nothing)
                If Not IsNothing(curLineDetails) Then
                    line2Segment = getLineSegment(curLineDetails)
                End If
            End If

            ' The transaction is closed before the calculations, which need only the NTS segments
            ' built above.
            curLineUtils.closeTransaction(False)

        Catch ex As Exception
            curLineUtils.closeTransaction(False)

        End Try

        'Do Calcs

        If Not IsNothing(line1Segment) And Not IsNothing(line2Segment) Then
            ' Reached only when both segments were built; otherwise every result field keeps its
            ' default. Angle is the atan2 angle in radians from -π to π, so degrees run from -180
            ' to 180: a segment from (0,0) to (0,5) gives 90.
            compareLineToLine.line1Angle = line1Segment.Angle * (180 / Math.PI)
            compareLineToLine.line1Length = line1Segment.Length
            compareLineToLine.line2Angle = line2Segment.Angle * (180 / Math.PI)
            compareLineToLine.line2Length = line2Segment.Length

            ' ClosestPoints returns two coordinates, the first on line1 and the second on line2.
            ' Their Z comes from 2-D coordinates and carries no elevation.
            Dim resultCoordinates() As Coordinate = line1Segment.ClosestPoints(line2Segment)
            compareLineToLine.closestPoint1 = New BELVETECGeom.point(resultCoordinates(0).X, resultCoordinates(0).Y, resultCoordinates(0).Z)
            compareLineToLine.closestPoint2 = New BELVETECGeom.point(resultCoordinates(1).X, resultCoordinates(1).Y, resultCoordinates(1).Z)

            ' Intersection returns Nothing when the segments do not meet. For overlapping
            ' collinear segments it gives a single point of the overlap.
            Dim resultCoordinate As Coordinate = line1Segment.Intersection(line2Segment)
            If Not IsNothing(resultCoordinate) Then
                compareLineToLine.intersectionPoint = New BELVETECGeom.point(resultCoordinate.X, resultCoordinate.Y, resultCoordinate.Z)
            End If

            compareLineToLine.distanceBetween = line1Segment.Distance(line2Segment)

            compareLineToLine.EqualsTopologically = line1Segment.EqualsTopologically(line2Segment)

            Dim minOffset As Double = 10000000
            Dim maxOffset As Double = -1000000000
            ' sampleRate is a fraction of line1's length. Length 50 with sampleRate 0.1 gives
            ' steps of 5 and samples at 0, 5, ... 50, eleven in all if rounding lets the last one
            ' through.
            Dim incrementLength As Double = line1Segment.Length * sampleRate
            Dim curLength As Double = 0
            Do Until curLength > line1Segment.Length
                Dim curFraction As Double = curLength / line1Segment.Length
                Dim calcCoordinate As Coordinate = line1Segment.PointAlong(curFraction)
                If Not IsNothing(calcCoordinate) Then
                    ' DistancePerpendicular measures to the infinite line through line2, not to
                    ' the segment. A point beyond line2's ends that sits on that line still gets a
                    ' distance near 0.
                    Dim curDist As Double = line2Segment.DistancePerpendicular(calcCoordinate)
                    If curDist < minOffset Then
                        minOffset = curDist
                    End If
                    If curDist > maxOffset Then
                        maxOffset = curDist
                    End If
                End If
                curLength += incrementLength
            Loop
            compareLineToLine.maxOffset = maxOffset

            ' An intersection forces minOffset to 0, as in compareAlignmentToAlignment.
            If Not IsNothing(compareLineToLine.intersectionPoint) Then
                compareLineToLine.minOffset = 0
            Else
                compareLineToLine.minOffset = minOffset
            End If

        End If

    End Function

    ''' <summary>
    ''' Loads a single line and makes one row per group point. Each row holds the closest point on
    ''' the line, the distance to the segment, the distance to its infinite line and the clamped
    ''' position along it.
    ''' </summary>
    Public Shared Function comparePointToLine(pg As BELVETECCogoPointGroup, lineHandle As String) As List(Of AJEBCFResults_PointToLine)
        comparePointToLine = New List(Of AJEBCFResults_PointToLine)

        Dim line1Segment As LineSegment

        Dim newResult As AJEBCFResults_PointToLine

        Dim curLineUtils = New BELVETECPolylineUtils(False)
        Dim outIsLine As Boolean
        Dim curLineDetails As BELVETECGeom.segment

        Try
            outIsLine = False
            curLineUtils.returnLineFromHandle(lineHandle, True, outIsLine)

            ' If the handle is not a line, no rows are produced at all; the point fields are
            ' filled only inside this branch.
            If outIsLine Then
                For Each curPoint As BELVETECCogoPoint In pg.pointList
                    newResult = New AJEBCFResults_PointToLine
                    newResult.p1Number = curPoint.pointNumber
                    newResult.p1X = curPoint.pointDetails.X
                    newResult.p1Y = curPoint.pointDetails.Y
                    newResult.P1Z = curPoint.pointDetails.Z

                    If outIsLine = True Then
                        ' The line details are re-read and converted for every point. A row is
                        ' still added when the details come back Nothing, carrying only the
                        ' point's own fields.
                        curLineDetails = curLineUtils.returnLineDetails(Nothing)
                        If Not IsNothing(curLineDetails) Then
                            line1Segment = getLineSegment(curLineDetails)
                            Dim pointCoordinate As Coordinate = getCoordinate(curPoint.pointDetails)

                            If Not IsNothing(line1Segment) Then
                                ' Worked example for segment (0,0)-(10,0). Point (4,3) gives
                                ' closest (4,0), distance 3, perpendicular 3, fraction 0.4. Point
                                ' (15,2) gives closest (10,0), distance about 5.385, perpendicular
                                ' 2 and fraction 1, because SegmentFraction is clamped to 0..1.
                                Dim closestPoint As Coordinate = line1Segment.ClosestPoint(pointCoordinate)
                                newResult.closestPoint = New BELVETECGeom.point(closestPoint.X, closestPoint.Y, closestPoint.Z)
                                newResult.distanceToPoint = line1Segment.Distance(pointCoordinate)
                                newResult.distancePerpToPoint = line1Segment.DistancePerpendicular(pointCoordinate)
                                newResult.fractionProjection = line1Segment.SegmentFraction(pointCoordinate)

                            End If

                        End If
                    End If

                    comparePointToLine.Add(newResult)

                Next
            End If

            curLineUtils.closeTransaction(False)

        Catch ex As Exception
            curLineUtils.closeTransaction(False)

        End Try

    End Function

    ''' <summary>
    ''' Loads a 3-D polyline and, for each group point, finds its chainage on the polyline, the
    ''' polyline elevation at that chainage, and how far the point sits above it.
    ''' </summary>
    Public Shared Function comparePointsTo3dPolyline(pg As BELVETECCogoPointGroup, polyHandle As String) As List(Of AJEBCFResults_PointTo3DPoly)

        Dim outIsPolyline As Boolean = False
        comparePointsTo3dPolyline = New List(Of AJEBCFResults_PointTo3DPoly)

        Dim newResult As AJEBCFResults_PointTo3DPoly

        Dim curPolyUtils = New BELVETECPolylineUtils(False)

        Try

            curPolyUtils.returnPolyLine3DFromHandle(polyHandle, True, outIsPolyline)
            If outIsPolyline <> True Then
            Else
                For Each curPoint As BELVETECCogoPoint In pg.pointList
                    newResult = New AJEBCFResults_PointTo3DPoly
                    newResult.p1Number = curPoint.pointNumber
                    newResult.p1X = curPoint.pointDetails.X
                    newResult.p1Y = curPoint.pointDetails.Y
                    newResult.P1Z = curPoint.pointDetails.Z
                    If outIsPolyline = True Then
                        ' Chainage is written back through a ByRef argument and then read by
                        ' returnElevation, so these two calls must stay in this order.
                        curPolyUtils.returnChainage3DPolyline(Nothing, curPoint.pointDetails, newResult.Chainage, 3)
                        newResult.polyElevation = curPolyUtils.returnElevation(Nothing, newResult.Chainage)
                        ' Positive means the point is above the polyline: Z 12.4 against a
                        ' polyline elevation of 12.1 gives 0.3.
                        newResult.elevationDifference = curPoint.pointDetails.Z - newResult.polyElevation
                    End If
                    comparePointsTo3dPolyline.Add(newResult)
                Next


            End If
            curPolyUtils.closeTransaction(False)

        Catch ex As Exception
            curPolyUtils.closeTransaction(False)
        End Try

    End Function
    ''' <summary>
    ''' Same load-then-query pattern as comparePointsTo3dPolyline, but plan only.
    ''' returnChainageOffset fills each row's Chainage and Offset through ByRef arguments.
    ''' </summary>
    Public Shared Function comparePointsTo2dPolyline(pg As BELVETECCogoPointGroup, polyHandle As String) As List(Of AJEBCFResults_PointTo2DPoly)

        Dim outIsPolyline As Boolean = False
        comparePointsTo2dPolyline = New List(Of AJEBCFResults_PointTo2DPoly)

        Dim newResult As AJEBCFResults_PointTo2DPoly

        Dim curPolyUtils = New BELVETECPolylineUtils(False)

        Try
            curPolyUtils.returnPolyLineFromHandle(polyHandle, True, outIsPolyline)
            If outIsPolyline <> True Then
            Else
                For Each curPoint As BELVETECCogoPoint In pg.pointList
                    newResult = New AJEBCFResults_PointTo2DPoly

                    newResult.p1Number = curPoint.pointNumber
                    newResult.p1X = curPoint.pointDetails.X
                    newResult.p1Y = curPoint.pointDetails.Y
                    newResult.P1Z = curPoint.pointDetails.Z
                    curPolyUtils.returnChainageOffset(Nothing, curPoint.pointDetails, newResult.Chainage, newResult.Offset, 3)
                    comparePointsTo2dPolyline.Add(newResult)
                Next


            End If
            curPolyUtils.closeTransaction(False)

        Catch ex As Exception
            curPolyUtils.closeTransaction(False)
        End Try

    End Function

    ''' <summary>
    ''' For each group point, finds its chainage along the named string and the elevation and offset
    ''' of the named code at that chainage. It reports the point's offset and height relative to
    ''' that code, plus grade, nearest code and crossfall.
    ''' </summary>
    Public Shared Function comparePointsToString(pg As BELVETECCogoPointGroup, stringName As String, codeName As String) As List(Of AJEBCFResults_PointToString)
        comparePointsToString = New List(Of AJEBCFResults_PointToString)

        Dim newResult As AJEBCFResults_PointToString

        For Each curPoint As BELVETECCogoPoint In pg.pointList
            newResult = New AJEBCFResults_PointToString
            newResult.p1Number = curPoint.pointNumber
            newResult.p1X = curPoint.pointDetails.X
            newResult.p1Y = curPoint.pointDetails.Y
            newResult.P1Z = curPoint.pointDetails.Z

            'get code chainage level offset
            newResult.Chainage = LANTERIXApi.Alignments.returnChainage(stringName, newResult.p1X, newResult.p1Y)
            ' returnCodeDetails writes the code's elevation and offset into the row. Offset is
            ' overwritten just below, so this call must run first.
            LANTERIXApi.Strings.returnCodeDetails(stringName, codeName, newResult.Chainage, newResult.stringElevation, newResult.Offset)

            'offset from string
            Dim calcOffset As Double = LANTERIXApi.Alignments.returnOffset(stringName, newResult.p1X, newResult.p1Y)
            ' Turns the code's offset into the point's offset from the code: a point offset of 7.5
            ' with a code offset of 5.0 gives 2.5.
            newResult.Offset = calcOffset - newResult.Offset

            ' Positive means the point is above the code's elevation at that chainage.
            newResult.elevationDifference = curPoint.pointDetails.Z - newResult.stringElevation

            ' These three values are read straight from the string at the point's chainage or XY,
            ' independent of the offset arithmetic above.
            newResult.vcGrade = LANTERIXApi.Strings.returnVCGrade(stringName, newResult.Chainage)
            newResult.nearestCode = LANTERIXApi.Strings.returnNearestCode(stringName, newResult.p1X, newResult.p1Y)
            newResult.xsectCrossfall = LANTERIXApi.Strings.returnCrossfall(stringName, codeName, newResult.p1X, newResult.p1Y)

            comparePointsToString.Add(newResult)

        Next

    End Function
    ''' <summary>
    ''' For each group point, reports chainage, offset and bearing against curAlignment. It then
    ''' finds whichever alignment is closest to the point and that alignment's chainage there.
    ''' </summary>
    Public Shared Function comparePointsToAlignment(pg As BELVETECCogoPointGroup, curAlignment As String) As List(Of AJEBCFResults_PointToAlignment)
        comparePointsToAlignment = New List(Of AJEBCFResults_PointToAlignment)
        For Each curPoint As BELVETECCogoPoint In pg.pointList
            Dim newResult As AJEBCFResults_PointToAlignment = New AJEBCFResults_PointToAlignment
            newResult.p1Number = curPoint.pointNumber
            newResult.p1X = curPoint.pointDetails.X
            newResult.p1Y = curPoint.pointDetails.Y
            newResult.P1Z = curPoint.pointDetails.Z

            newResult.alignmentChainage = LANTERIXApi.Alignments.returnChainage(curAlignment, newResult.p1X, newResult.p1Y)
            newResult.alignmentOffset = LANTERIXApi.Alignments.returnOffset(curAlignment, newResult.p1X, newResult.p1Y)
            newResult.alignmentBearing = LANTERIXApi.Alignments.returnBearing(curAlignment, newResult.p1X, newResult.p1Y)

            ' returnClosestAlignment fills the alignment name and its offset through ByRef
            ' arguments. The name is then used in the chainage call on the next line, so this
            ' order matters.
            LANTERIXApi.Alignments.returnClosestAlignment(newResult.p1X, newResult.p1Y, False, newResult.closestAlignment, newResult.closestAlignmentOffset)
            newResult.closestAlignmentChainage = LANTERIXApi.Alignments.returnChainage(newResult.closestAlignment, newResult.p1X, newResult.p1Y)

            comparePointsToAlignment.Add(newResult)
        Next


    End Function

    ''' <summary>
    ''' Reads the surface elevation under each group point and the difference, point minus surface.
    ''' Chainage and offset are added only when curAlignment is not empty; otherwise those fields
    ''' stay 0.
    ''' </summary>
    Public Shared Function comparePointsToSurface(pg As BELVETECCogoPointGroup, surfaceName As String, Optional curAlignment As String = "") As List(Of AJEBCFResults_PointToSurface)
        comparePointsToSurface = New List(Of AJEBCFResults_PointToSurface)
        For Each curPoint As BELVETECCogoPoint In pg.pointList
            Dim newResult As AJEBCFResults_PointToSurface = New AJEBCFResults_PointToSurface
            newResult.p1Number = curPoint.pointNumber
            newResult.p1X = curPoint.pointDetails.X
            newResult.p1Y = curPoint.pointDetails.Y
            newResult.P1Z = curPoint.pointDetails.Z
            newResult.surfaceElevation = LANTERIXApi.Surfaces.returnElevation(surfaceName, curPoint.pointDetails.X, curPoint.pointDetails.Y)
            ' Positive means the point is above the surface: point Z 55.20 over surface 55.05
            ' gives 0.15.
            newResult.elevationDiff = curPoint.pointDetails.Z - newResult.surfaceElevation
            If curAlignment <> "" Then
                newResult.alignmentChainage = LANTERIXApi.Alignments.returnChainage(curAlignment, newResult.p1X, newResult.p1Y)
                newResult.alignmentOffset = LANTERIXApi.Alignments.returnOffset(curAlignment, newResult.p1X, newResult.p1Y)
            End If

            comparePointsToSurface.Add(newResult)
        Next

    End Function

    ''' <summary>
    ''' Pairs each point of pg1 with its nearest pg2 point inside a square window of half-width
    ''' tolerance, then reports deltas, distances and equality flags. pg1 points with no pg2 point
    ''' in the window get no row, so the list can be shorter than pg1.
    ''' </summary>
    Public Shared Function comparePointGroups(pg1 As BELVETECCogoPointGroup, pg2 As BELVETECCogoPointGroup, tolerance As Double, Optional curAlignment As String = "") As List(Of AJEBCFResults_PointToPoint)

        Dim retval As List(Of AJEBCFResults_PointToPoint) = New List(Of AJEBCFResults_PointToPoint)
        ' Each tree entry's data is the BELVETECCoordinate itself, carrying the pg2 point's GUID.
        ' NTS KdTree records an exact duplicate by counting it on the existing node, so coincident
        ' pg2 points collapse to one node holding the first GUID.
        Dim pg2Tree As KdTree(Of BELVETECCoordinate) = getKDTree(getBELVETECGeomPoints(pg2))

        If Not IsNothing(pg2Tree) Then
            For Each pg1Point As BELVETECCogoPoint In pg1.pointList
                Dim pg1Coord As BELVETECCoordinate = getBELVETECCoordinate(pg1Point)
                ' With tolerance 0.5 at (100,200), the search covers X 99.5..100.5 and Y
                ' 199.5..200.5. Because the window is square, a pg2 point at (100.4,200.4), about
                ' 0.566 away, is still matched.
                Dim curEnvelope As Envelope = New Envelope(pg1Point.pointDetails.X - tolerance, pg1Point.pointDetails.X + tolerance, pg1Point.pointDetails.Y - tolerance, pg1Point.pointDetails.Y + tolerance)

                Dim resultsList As IList(Of KdNode(Of BELVETECCoordinate)) = pg2Tree.Query(curEnvelope)

                If Not IsNothing(resultsList) Then
                    ' Query returns every node in the window; getClosest then picks the one
                    ' nearest in plan.
                    Dim nearCoord As KdNode(Of BELVETECCoordinate) = getClosest(pg1Coord, resultsList)

                    If Not IsNothing(nearCoord) Then
                        Dim newResult As AJEBCFResults_PointToPoint = New AJEBCFResults_PointToPoint

                        Dim pg2Coord As BELVETECCoordinate


                        If Not IsNothing(nearCoord.Data) Then
                            ' The GUID carried in the tree leads back to the full pg2 cogo point
                            ' through BELVETECCogoPointManager. If that lookup fails, the pair is
                            ' dropped.
                            Dim pg2Point1 As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(nearCoord.Data.GUID)
                            If Not IsNothing(pg2Point1) Then
                                pg2Coord = getBELVETECCoordinate(pg2Point1)
                                newResult.p1Number = pg1Point.pointNumber
                                newResult.p2Number = pg2Point1.pointNumber

                                newResult.p1X = pg1Point.pointDetails.X
                                newResult.p1Y = pg1Point.pointDetails.Y
                                newResult.P1Z = pg1Point.pointDetails.Z
                                newResult.p2X = pg2Point1.pointDetails.X
                                newResult.p2Y = pg2Point1.pointDetails.Y
                                newResult.P2Z = pg2Point1.pointDetails.Z
                                ' Deltas are pg1 minus pg2: pg1 (10,20,5) against pg2
                                ' (9.5,20.2,5.1) gives 0.5, -0.2 and -0.1.
                                newResult.deltaEasting = pg1Point.pointDetails.X - pg2Point1.pointDetails.X
                                newResult.deltaNorthing = pg1Point.pointDetails.Y - pg2Point1.pointDetails.Y
                                newResult.deltaElevation = pg1Point.pointDetails.Z - pg2Point1.pointDetails.Z

                                Dim curSegment As BELVETECGeom.segment = New BELVETECGeom.segment(pg1Point.pointDetails, pg2Point1.pointDetails)
                                ' distance2d uses the NTS Coordinate plan distance, while
                                ' distance3d comes from the segment's 3-D length, so the two
                                ' differ only through the elevation gap.
                                newResult.distance2d = pg1Coord.Distance(pg2Coord)
                                newResult.distance3d = curSegment.get3DLength
                                ' Equals2D compares X and Y exactly, with no tolerance.
                                newResult.equals2D = pg1Coord.Equals2D(pg2Coord)
                                newResult.equals3D = False

                                ' equals3D becomes True only when X, Y and Z all match exactly.
                                If pg1Coord.Equals2D(pg2Coord) Then
                                    ' The comparison is made through BELVETECCoordinate, so this
                                    ' class's own Z field is read.
                                    If pg1Coord.Z = pg2Coord.Z Then
                                        newResult.equals3D = True
                                    End If
                                End If

                                ' Chainage and offset on the alignment are filled only when an
                                ' alignment name is given; otherwise they stay 0.
                                If curAlignment <> "" Then
                                    newResult.p1AlignmentChainage = LANTERIXApi.Alignments.returnChainage(curAlignment, newResult.p1X, newResult.p1Y)
                                    newResult.p2AlignmentChainage = LANTERIXApi.Alignments.returnChainage(curAlignment, newResult.p2X, newResult.p2Y)
                                    newResult.p1AlignmentOffset = LANTERIXApi.Alignments.returnOffset(curAlignment, newResult.p1X, newResult.p1Y)
                                    newResult.p2AlignmentOffset = LANTERIXApi.Alignments.returnOffset(curAlignment, newResult.p2X, newResult.p2Y)
                                End If

                                retval.Add(newResult)
                            End If
                        End If


                    End If
                End If
            Next
            Return retval
        End If

    End Function

    ''' <summary>
    ''' Keeps only X and Y, so every NTS geometry built through this helper is plan-only.
    ''' </summary>
    Public Shared Function getCoordinate(curPoint As BELVETECGeom.point) As Coordinate
        getCoordinate = New Coordinate(curPoint.X, curPoint.Y)
    End Function
    ''' <summary>
    ''' Unlike getCoordinate, keeps Z and the cogo point's GUID so the coordinate can be traced back
    ''' to its point.
    ''' </summary>
    Public Shared Function getBELVETECCoordinate(curPoint As BELVETECCogoPoint) As BELVETECCoordinate

        getBELVETECCoordinate = New BELVETECCoordinate(curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z, curPoint.GUID)
    End Function

    ''' <summary>
    ''' Takes each point's geometry and sets its parentguid to the owning cogo point's GUID;
    ''' getKDTree reads that field to label tree entries.
    ''' </summary>
    Public Shared Function getBELVETECGeomPoints(pg As BELVETECCogoPointGroup) As List(Of BELVETECGeom.point)

        getBELVETECGeomPoints = New List(Of BELVETECGeom.point)
        For Each curPoint In pg.pointList
            Dim newPoint As BELVETECGeom.point = curPoint.pointDetails
            newPoint.parentguid = curPoint.GUID
            getBELVETECGeomPoints.Add(newPoint)
        Next
    End Function


    ''' <summary>
    ''' Inserts each point as a BELVETECCoordinate that serves as both key and data, so a query
    ''' result's Data gives back the GUID. An empty list gives an empty tree, and comparePointGroups
    ''' then returns an empty list.
    ''' </summary>
    Public Shared Function getKDTree(pointsList As List(Of BELVETECGeom.point)) As KdTree(Of BELVETECCoordinate)

        Dim retval As KdTree(Of BELVETECCoordinate) = New KdTree(Of BELVETECCoordinate)()
        For Each curPoint In pointsList
            Dim newCoordinate As BELVETECCoordinate = New BELVETECCoordinate(curPoint.X, curPoint.Y, curPoint.Z, curPoint.parentguid)
            retval.Insert(newCoordinate, newCoordinate)
        Next

        Return retval
    End Function

End Class

''' <summary>
''' Extends the NTS coordinate with an elevation, the GUID of the source cogo point and a colour.
''' </summary>
Public Class BELVETECCoordinate
    Inherits Coordinate

    ''' <summary>
    ''' Z is stored here because each constructor passes only X and Y to the base. NTS methods that
    ''' take the value as a Coordinate, such as Distance and Equals2D, therefore work in plan.
    ''' </summary>
    Public Z As Double
    Public Sub New(x As Double, y As Double, z As Double)
        MyBase.New(x, y)
        Me.Z = z
    End Sub

    ''' <summary>
    ''' The other constructors leave PointColor at the default Drawing.Color value.
    ''' </summary>
    Public Sub New(x As Double, y As Double, z As Double, GUID As String, pointColor As Drawing.Color)
        MyBase.New(x, y)
        Me.Z = z
        Me.GUID = GUID
        Me.PointColor = pointColor
    End Sub

    Public Sub New(x As Double, y As Double, z As Double, GUID As String)
        MyBase.New(x, y)
        Me.Z = z
        Me.GUID = GUID
    End Sub

    Private _GUID As String
    Public Property GUID() As String
        Get
            Return _GUID
        End Get
        Set(ByVal Value As String)
            _GUID = Value
        End Set
    End Property

    Private _pointColor As Drawing.Color
    Public Property PointColor() As Drawing.Color
        Get
            Return _pointColor
        End Get
        Set(ByVal Value As Drawing.Color)
            _pointColor = Value
        End Set
    End Property
End Class

''' <summary>
''' Row for one section from compareAlignmentToAlignmentSection: the chainage on align1, where that
''' point lies on align2, and both bearings there.
''' </summary>
Public Class AJEBCFResults_AlignmentToAlignmentSection

    Public align1Chainage As Double

    Public align2Chainage As Double

    Public align2Offset As Double

    Public align1Bearing As Double

    Public align2Bearing As Double


End Class

''' <summary>
''' Summary from compareAlignmentToAlignment; lengths are absolute chainage spans.
''' </summary>
Public Class AJEBCFResults_AlignmentToAlignment
    Public align1StartChainage As Double

    Public align1EndChainage As Double

    Public align1Length As Double

    Public align2StartChainage As Double

    Public align2EndChainage As Double

    Public align2Length As Double

    ''' <summary>
    ''' minOffset is 0 whenever an intersection was found. Otherwise both fields keep their
    ''' sentinels, 10000000 and -1000000000, when no sample gave a non-zero offset.
    ''' </summary>
    Public minOffset As Double
    Public maxOffset As Double

    Public alignmentIntersection As BELVETECGeom.point


End Class

''' <summary>
''' Row from comparePointsToPolygon; distanceToPolygon is 0 for points inside or on the boundary.
''' </summary>
Public Class AJEBCFResults_PointToPolygon

    Public p1Number As Long
    Public p1X As Double
    Public p1Y As Double
    Public P1Z As Double

    Public isInsidePolygon As Boolean
    Public distanceToPolygon As Double

End Class

''' <summary>
''' Angles are in degrees from -180 to 180, and minOffset is 0 whenever intersectionPoint is set.
''' </summary>
Public Class AJEBCFResults_LineToLine
    Public line1Angle As Double
    Public line1Length As Double
    Public line2Angle As Double
    Public line2Length As Double
    Public minOffset As Double
    Public maxOffset As Double
    Public sampleRate As Double
    Public closestPoint1 As BELVETECGeom.point
    Public closestPoint2 As BELVETECGeom.point
    Public distanceBetween As Double
    Public EqualsTopologically As Boolean
    Public intersectionPoint As BELVETECGeom.point
End Class

''' <summary>
''' Row from comparePointToLine; only the point fields are set when the line details could not be
''' read.
''' </summary>
Public Class AJEBCFResults_PointToLine

    Public p1Number As Long
    Public p1X As Double
    Public p1Y As Double
    Public P1Z As Double

    Public closestPoint As BELVETECGeom.point
    Public distanceToPoint As Double
    Public distancePerpToPoint As Double
    ''' <summary>
    ''' Position of the point's projection along the segment, clamped to 0..1.
    ''' </summary>
    Public fractionProjection As Double

End Class

''' <summary>
''' Row from comparePointsTo3dPolyline.
''' </summary>
Public Class AJEBCFResults_PointTo3DPoly

    Public p1Number As Long
    Public p1X As Double
    Public p1Y As Double
    Public P1Z As Double

    ''' <summary>
    ''' Chainage along the 3-D polyline, filled through a ByRef argument.
    ''' </summary>
    Public Chainage As Double
    Public polyElevation As Double
    Public elevationDifference As Double

End Class

Public Class AJEBCFResults_PointTo2DPoly

    Public p1Number As Long
    Public p1X As Double
    Public p1Y As Double
    Public P1Z As Double

    Public Chainage As Double
    Public Offset As Double

End Class

''' <summary>
''' Row from comparePointsToString.
''' </summary>
Public Class AJEBCFResults_PointToString

    Public p1Number As Long
    Public p1X As Double
    Public p1Y As Double
    Public P1Z As Double

    Public Chainage As Double
    ''' <summary>
    ''' Holds the point's offset minus the code's offset, not the raw offset from the string.
    ''' </summary>
    Public Offset As Double


    Public stringElevation As Double
    Public elevationDifference As Double

    Public vcGrade As Double
    Public nearestCode As String
    Public xsectCrossfall As Double


End Class

''' <summary>
''' Row from comparePointsToAlignment.
''' </summary>
Public Class AJEBCFResults_PointToAlignment


    Public p1Number As Long
    Public p1X As Double
    Public p1Y As Double
    Public P1Z As Double

    Public alignmentChainage As Double
    Public alignmentOffset As Double
    Public alignmentBearing As Double
    ''' <summary>
    ''' Name of whichever alignment lies nearest the point, which need not be the alignment compared
    ''' above.
    ''' </summary>
    Public closestAlignment As String
    Public closestAlignmentChainage As Double
    Public closestAlignmentOffset As Double
End Class

''' <summary>
''' Row from comparePointsToSurface.
''' </summary>
Public Class AJEBCFResults_PointToSurface
    Public p1Number As Long
    Public p1X As Double
    Public p1Y As Double
    Public P1Z As Double

    ''' <summary>
    ''' Point elevation minus surface elevation.
    ''' </summary>
    Public elevationDiff As Double
    Public surfaceElevation As Double
    Public alignmentChainage As Double
    Public alignmentOffset As Double

End Class
