' Shared helpers for survey strings in the current point group: they fill and refresh a
' segment-length histogram grid, pick free string numbers for a string code, find strings and
' points by GUID, code or position, and flag strings for redraw. Geometry work goes through
' NetTopologySuite: string points become LineStrings for chainage lookups and two-point Edges for
' the sweep-line crossing test, which feeds the crossing breaklines grid and its warning labels.
' The segment report needs setupSegmentLengthReport to run before updateSegmentLengthReport,
' because the update reads its bucket bounds back from the grid. Several methods read
' SurveyStringManager.curPointGroup directly, so they act on whichever group is current at call
' time. A second class carries an ID with two point lists and converts them to 3D points.
Imports LANTERIX.Core
Public Class SurveyStringUtilities
    ''' <summary>
    ''' Builds six rows whose column 1 holds the upper bound of a length bucket: 5, 10, 20, 30, 40
    ''' and 1000. When the country is "U.S.A." each bound is multiplied by 3.28, giving 16.4, 32.8,
    ''' 65.6, 98.4, 131.2 and 3280. Column 0 is left for the counts written later.
    ''' </summary>
    Public Shared Sub setupSegmentLengthReport(ByRef dgvReport As DataGridView)
        Dim convFactor As Double = 1.0
        Dim curCountry As String = ardLibraries.modPublics.country.returnCOuntry
        If curCountry = "U.S.A." Then convFactor = 3.28
        ' Clearing first keeps a repeated setup at exactly six rows.
        dgvReport.Rows.Clear()

        Dim curRow As DataGridViewRow
        dgvReport.Rows.Add()
        curRow = dgvReport.Rows(dgvReport.RowCount - 1)
        curRow.Cells(1).Value = 5 * convFactor

        dgvReport.Rows.Add()
        curRow = dgvReport.Rows(dgvReport.RowCount - 1)
        curRow.Cells(1).Value = 10 * convFactor

        dgvReport.Rows.Add()
        curRow = dgvReport.Rows(dgvReport.RowCount - 1)
        curRow.Cells(1).Value = 20 * convFactor


        dgvReport.Rows.Add()
        curRow = dgvReport.Rows(dgvReport.RowCount - 1)
        curRow.Cells(1).Value = 30 * convFactor

        dgvReport.Rows.Add()
        curRow = dgvReport.Rows(dgvReport.RowCount - 1)
        curRow.Cells(1).Value = 40 * convFactor

        dgvReport.Rows.Add()
        curRow = dgvReport.Rows(dgvReport.RowCount - 1)
        curRow.Cells(1).Value = 1000 * convFactor
    End Sub
    ''' <summary>
    ''' Counts the string's segments into the buckets defined by the grid's column 1 and writes the
    ''' counts to column 0. It returns the longest segment length through maxDistance, which is 0
    ''' when the string has fewer than two points.
    ''' </summary>
    Public Shared Sub updateSegmentLengthReport(ByRef dgvReport As DataGridView, curString As BELVETECSurveyString, ByRef maxDistance As Double)
        Dim segmentMaxLength As Double = 0.0
        Dim rangeList As New List(Of segmentRange)
        Dim currentPos As Double = 0
        ' Each bucket runs from the previous row's bound (0 for the first row) up to this row's
        ' bound, lower inclusive and upper exclusive. With the default bounds a length of 10 lands
        ' in the 10 to 20 row, not the 5 to 10 row, and a length of 1000 or more is counted in no
        ' row.
        For Each curRow As DataGridViewRow In dgvReport.Rows
            Dim curPos As Double = CDbl(curRow.Cells(1).Value)
            rangeList.Add(New segmentRange(currentPos, curPos))
            currentPos = curPos
        Next
        ' Segments join consecutive points, so n points give n-1 segments. A segment whose
        ' construction or length throws is skipped, so it counts toward neither a bucket nor the
        ' maximum.
        For segmentCount As Integer = 0 To curString.PointList.Count - 2
            Try
                Dim firstPoint As BELVETECCogoPoint = curString.PointList(segmentCount)
                Dim secondPoint As BELVETECCogoPoint = curString.PointList(segmentCount + 1)
                Dim curSegment As New ardLibraries.BELVETECGeom.segment(firstPoint.pointDetails, secondPoint.pointDetails)
                Dim segmentLength As Double = curSegment.getLength
                If segmentLength > segmentMaxLength Then segmentMaxLength = segmentLength
                For Each curRange In rangeList
                    If segmentLength >= curRange.Lower And segmentLength < curRange.Higher Then curRange.Count += 1
                Next
            Catch ex As Exception

            End Try
        Next
        maxDistance = segmentMaxLength

        ' Row y takes the count of bucket y, which lines up because rangeList was built from the
        ' same rows in the same order. Rows with at least one segment are shaded light blue, the
        ' others white.
        For y = 0 To dgvReport.Rows.Count - 1
            Try
                Dim curRow As DataGridViewRow = dgvReport.Rows(y)
                curRow.Cells(0).Value = rangeList(y).Count
                If rangeList(y).Count > 0 Then
                    curRow.DefaultCellStyle.BackColor = Color.LightBlue
                Else
                    curRow.DefaultCellStyle.BackColor = Color.White
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Returns the numbers 1 to 100 that no string of the same type in the current group already
    ''' uses, in ascending order. With used numbers {1, 2, 5} the result is 3, 4, 6 and so on up to
    ''' 100, which is 97 values.
    ''' </summary>
    Public Shared Function returnNext100AvailableStringNumber(code As String) As List(Of Integer)
        Dim outList As New List(Of Integer)
        ' Asterisks are removed before any comparison.
        code = code.Replace("*", "")
        Dim numberCount As Integer = 1
        Dim reuseNumbers As Boolean = False
        Dim invalidNumbers As New List(Of Integer)
        Dim stringCode As String = code
        For Each curString In SurveyStringManager.curPointGroup.surveyStringsList
            ' The input code is stripped using each candidate string's own style code, so the type
            ' comparison on the next line is made under that style's numbering rules.
            code = BELVETECCogoPointUtilities.returnRemovedStringNumber(curString.SurveyStringStyle.Code, stringCode)
            If BELVETECCogoPointUtilities.returnRemovedStringNumber(curString.SurveyStringStyle.Code, curString.Code) = code Then 'found a string of same type
                Try 'the string contains numbers
                    ' A code that yields no number throws and is ignored. Only positive numbers
                    ' mark a slot as taken, and the Contains check keeps each number once.
                    Dim stringNum As Integer = BELVETECCogoPointUtilities.returnStringNumber(curString.SurveyStringStyle.Code, curString.Code)
                    If Not invalidNumbers.Contains(stringNum) Then
                        If stringNum > 0 Then invalidNumbers.Add(stringNum)
                    End If
                Catch ex As Exception

                End Try
            End If
        Next

        If invalidNumbers.Count > 0 Then 'check for valid restart point
            For x = 1 To 100
                If Not invalidNumbers.Contains(x) Then
                    outList.Add(x)
                    invalidNumbers.Add(x)
                End If
            Next
        Else
            For x = 1 To 100
                outList.Add(x)
            Next
        End If
        Return outList
    End Function
    ''' <summary>
    ''' Matches by GUID rather than by reference and returns the first string in list order that
    ''' holds the point, or Nothing.
    ''' </summary>
    Public Shared Function getStringContainingPoint(ByVal curPointGroup As BELVETECCogoPointGroup, ByVal curPoint As BELVETECCogoPoint) As BELVETECSurveyString
        For Each curSurveyString In curPointGroup.surveyStringsList
            For Each stringPoint In curSurveyString.PointList
                If stringPoint.GUID = curPoint.GUID Then
                    Return curSurveyString
                End If
            Next
        Next

        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the first string whose code equals curCode or is contained in it, so list order
    ''' decides between overlapping codes. For curCode "ABC12", a string coded "ABC1" earlier in the
    ''' list wins over one coded "ABC12" later. An empty curCode returns Nothing.
    ''' </summary>
    Public Shared Function getStringContainingPoint(ByVal curPointGroup As BELVETECCogoPointGroup, ByVal curCode As String) As BELVETECSurveyString
        If curCode = "" Then Return Nothing
        For Each curSurveyString In curPointGroup.surveyStringsList 'check if curCode matches or contains the string code
            If curCode = curSurveyString.Code Then Return curSurveyString
            If curCode.Contains(curSurveyString.Code) Then Return curSurveyString
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Pads single-digit numbers with a leading zero only when the code itself is numeric. Code
    ''' "12" with number 7 gives "07", code "FENCE" with 7 gives "7", and number 12 stays "12"
    ''' either way. Negative single digits have two characters and are not padded.
    ''' </summary>
    Public Shared Function getFormattedNumericStringNumber(code As String, stringNumber As Integer) As String
        If code = "" Then
        Else
            If IsNumeric(code) Then
                Select Case stringNumber.ToString.Length
                    Case 1 : Return "0" & stringNumber.ToString
                End Select
            End If
        End If
        Return stringNumber
    End Function
    ''' <summary>
    ''' Returns the lowest positive number not already used by a same-type string in the current
    ''' group, also treating every number in exceptList as taken.
    ''' </summary>
    Public Shared Function returnNextAvailableStringNumber(code As String, Optional exceptList As List(Of Integer) = Nothing) As Integer
        If code = "" Then
        Else
            code = code.Replace("*", "")
            Dim numberCount As Integer = 1
            Dim reuseNumbers As Boolean = False
            Dim invalidNumbers As New List(Of Integer)
            If exceptList IsNot Nothing Then invalidNumbers.AddRange(exceptList)
            Dim stringCode As String = code
            For Each curString In SurveyStringManager.curPointGroup.surveyStringsList
                ' Strings without a style are left out of the comparison.
                If curString.SurveyStringStyle IsNot Nothing Then
                    code = BELVETECCogoPointUtilities.returnRemovedStringNumber(curString.SurveyStringStyle.Code, stringCode)
                    If BELVETECCogoPointUtilities.returnRemovedStringNumber(curString.SurveyStringStyle.Code, curString.Code) = code Then 'found a string of same type
                        Try 'the string contains numbers
                            Dim stringNum As Integer = BELVETECCogoPointUtilities.returnStringNumber(curString.SurveyStringStyle.Code, curString.Code)
                            If Not invalidNumbers.Contains(stringNum) Then
                                If stringNum > 0 Then invalidNumbers.Add(stringNum)
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                End If
            Next
            ' Sorting lets the scan below find the first gap by walking up from 1.
            invalidNumbers.Sort()

            ' numberCount advances while it equals the next used number and stops at the first
            ' mismatch. Used {1, 2, 4} returns 3 and used {2, 3} returns 1. Used {1, 2, 3} has no
            ' gap, so the largest plus one, 4, is returned.
            If invalidNumbers.Count > 0 Then 'check for valid restart point
                For x = 0 To invalidNumbers.Count - 1
                    If numberCount = invalidNumbers(x) Then 'if numbercount is in invalid numbers
                        numberCount += 1  'increment counter
                    Else
                        Return numberCount
                    End If
                Next
                If Not reuseNumbers Then 'all numbers are already used
                    Return invalidNumbers.Last + 1
                Else

                End If
            Else 'no numbers are used
                ' No used numbers means the type starts at 1.
                Return 1
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the position of the point in the string's list, comparing points by GUID.
    ''' </summary>
    Public Shared Function returnPointIndex(curString As BELVETECSurveyString, selPoint As BELVETECCogoPoint) As Integer
        For x = 0 To curString.PointList.Count - 1
            Dim curPoint As BELVETECCogoPoint = curString.PointList(x)
            If curPoint.GUID = selPoint.GUID Then
                Return x
            End If
        Next
    End Function
    ''' <summary>
    ''' The template from point parameters takes priority. Only when it is empty and the string has
    ''' a style does the style's template apply, and the style value "None" means no template. Any
    ''' exception yields an empty string.
    ''' </summary>
    Public Shared Function returnStringTemplate(curString As BELVETECSurveyString) As String
        Try 'check for string template
            'check if defined by point parameters
            Dim pointParamTemplate As String = BELVETECCogoPointManager.pointParameters.getTemplate(curString)
            If pointParamTemplate = "" And curString.SurveyStringStyle IsNot Nothing Then 'check for string template in style
                If curString.SurveyStringStyle.LANTERIXTemplate = "None" Then
                    Return ""
                End If
                Return curString.SurveyStringStyle.LANTERIXTemplate
            End If
            Return pointParamTemplate 'return default string template in point parameters
        Catch ex As Exception
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Points come from draw.getPointsSingleString rather than from the string's own PointList, so
    ''' the edges and intersections below follow those computed points.
    ''' </summary>
    Public Shared Function returnStringCalculatedPoints(curString As BELVETECSurveyString) As List(Of ardLibraries.BELVETECGeom.point)
        Dim pointList As List(Of ardLibraries.BELVETECGeom.point) = draw.getPointsSingleString(curString)
        Return pointList
    End Function
    ''' <summary>
    ''' Turns each consecutive pair of calculated points into a two-coordinate Edge, giving n-1
    ''' edges for n points. A Nothing point list yields an empty list, and only X and Y are kept.
    ''' </summary>
    Public Shared Function returnStringEdgeList(curString As BELVETECSurveyString) As List(Of NetTopologySuite.GeometriesGraph.Edge)
        Dim edgeList As New List(Of NetTopologySuite.GeometriesGraph.Edge)
        Dim pointList As List(Of ardLibraries.BELVETECGeom.point) = returnStringCalculatedPoints(curString)
        If pointList IsNot Nothing Then
            For x = 0 To pointList.Count - 2
                Dim firstPoint As ardLibraries.BELVETECGeom.point = pointList(x)
                Dim secondPoint As ardLibraries.BELVETECGeom.point = pointList(x + 1)
                Dim coords As New List(Of NetTopologySuite.Geometries.Coordinate)
                coords.Add(New NetTopologySuite.Geometries.Coordinate(firstPoint.X, firstPoint.Y))
                coords.Add(New NetTopologySuite.Geometries.Coordinate(secondPoint.X, secondPoint.Y))
                Dim curEdge As New NetTopologySuite.GeometriesGraph.Edge(coords.ToArray)
                edgeList.Add(curEdge)
            Next
        End If
        Return edgeList
    End Function
    ''' <summary>
    ''' Builds the LineString in X and Y from the string's own points in list order, dropping
    ''' height.
    ''' </summary>
    Public Shared Function returnLineStringFromSurveyLine(curString As BELVETECSurveyString) As NetTopologySuite.Geometries.LineString
        Dim coords As New List(Of NetTopologySuite.Geometries.Coordinate)
        For Each curPoint In curString.PointList
            coords.Add(New NetTopologySuite.Geometries.Coordinate(curPoint.pointDetails.X, curPoint.pointDetails.Y))
        Next
        Dim curLine As New NetTopologySuite.Geometries.LineString(coords.ToArray)
        Return curLine
    End Function
    ''' <summary>
    ''' Snaps position to the nearest location on the string's line and returns the distance along
    ''' the line from its first point to that location. For a line (0,0), (10,0), (10,10) and
    ''' position (12,5), the nearest location is (10,5) and the chainage is 15.
    ''' </summary>
    Public Shared Function returnChainage(curString As BELVETECSurveyString, position As ardLibraries.BELVETECGeom.point) As Double
        Dim curLine As NetTopologySuite.Geometries.LineString = returnLineStringFromSurveyLine(curString) ' create a LineString
        Dim curCoord As New NetTopologySuite.Geometries.Coordinate(position.X, position.Y) ' create a point for the coordinate
        Dim linLoc As NetTopologySuite.LinearReferencing.LinearLocation = NetTopologySuite.LinearReferencing.LocationIndexOfPoint.IndexOf(curLine, curCoord)
        Dim chainage = NetTopologySuite.LinearReferencing.LengthLocationMap.GetLength(curLine, linLoc)
        Return chainage
    End Function
    ''' <summary>
    ''' Returns the list index of the point with the smallest pointNumber, and ties keep the
    ''' earliest index. An empty list, or one whose numbers are all at or above 99999999, gives 0.
    ''' </summary>
    Public Shared Function returnLowestPointNumberIndex(curString As BELVETECSurveyString) As Long
        Dim index As Long = 0
        Dim lowestNumber As Long = 99999999
        For y = 0 To curString.PointList.Count - 1
            Dim curPoint As BELVETECCogoPoint = curString.PointList(y)
            If curPoint.pointNumber < lowestNumber Then
                index = y
                lowestNumber = curPoint.pointNumber
            End If
        Next
        Return index
    End Function
    ''' <summary>
    ''' Flags every string in the list for redraw.
    ''' </summary>
    Public Shared Sub SetSurveyStringRedrawON(ByRef stringList As List(Of BELVETECSurveyString))
        For Each curString In stringList
            curString.RequiresRedraw = True
        Next
    End Sub
    ''' <summary>
    ''' Maps each edited point to the instance with the same GUID in the current group's point list,
    ''' keeping the order of editedPoints. Points with no match are left out, so the result can be
    ''' shorter than the input.
    ''' </summary>
    Public Shared Function SyncPoints(editedPoints As List(Of BELVETECCogoPoint)) As List(Of BELVETECCogoPoint)
        Dim resyncPointList As New List(Of BELVETECCogoPoint)
        For Each curPoint In editedPoints
            For Each found In SurveyStringManager.curPointGroup.pointList
                If found.GUID = curPoint.GUID Then
                    resyncPointList.Add(found)
                    Exit For
                End If
            Next
        Next
        Return resyncPointList
    End Function
    ''' <summary>
    ''' When pointsList is Nothing, every string is flagged. Otherwise all flags are cleared first,
    ''' then only strings holding at least one point whose GUID is in pointsList are set, so flags
    ''' left by an earlier call do not carry over.
    ''' </summary>
    Public Shared Sub SetSurveyStringRedrawWhenContainingPoints(pointsList As List(Of BELVETECCogoPoint), ByRef stringList As List(Of BELVETECSurveyString))
        If pointsList IsNot Nothing Then
            ' GUIDs are gathered once so that each string point is tested against a plain list of
            ' strings.
            Dim searchList As New List(Of String)
            For Each curPoint In pointsList
                Try
                    searchList.Add(curPoint.GUID)
                Catch ex As Exception

                End Try
            Next

            For Each curString In stringList
                Try
                    curString.RequiresRedraw = False
                Catch ex As Exception

                End Try
            Next

            ' The inner loop exits at the first matching point, since one match is enough to flag
            ' the string.
            For Each curSurveyString In stringList
                Try
                    For Each stringPoint In curSurveyString.PointList
                        Try
                            If searchList.Contains(stringPoint.GUID) Then
                                curSurveyString.RequiresRedraw = True
                                Exit For
                            Else
                                If curSurveyString.PointList.Count = 0 Then
                                    curSurveyString.RequiresRedraw = True
                                End If
                            End If
                        Catch ex As Exception

                        End Try

                    Next
                Catch ex As Exception

                End Try
            Next
        Else
            For Each curString In stringList
                Try
                    curString.RequiresRedraw = True
                Catch ex As Exception

                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns the start point of the segment whose chainage range contains the chainage of
    ''' position. On the line (0,0), (10,0), (10,10) the vertex chainages are 0, 10 and 20, so a
    ''' position at chainage 15 returns the point at (10,0). A chainage of exactly 0 returns
    ''' Nothing.
    ''' </summary>
    Public Shared Function returnCogoPointFromSurveyString(curString As BELVETECSurveyString, position As ardLibraries.BELVETECGeom.point) As BELVETECCogoPoint
        Dim polyLine As NetTopologySuite.Geometries.LineString = returnLineStringFromSurveyLine(curString) ' create a LineString
        Dim curChainage = returnChainage(curString, position)
        If curChainage = 0 Then

        Else
            For x = 0 To curString.PointList.Count - 2
                Dim firstPoint As BELVETECCogoPoint = curString.PointList(x)
                Dim secondPoint As BELVETECCogoPoint = curString.PointList(x + 1)
                Dim chainage1 = returnChainage(curString, firstPoint.pointDetails)
                Dim chainage2 = returnChainage(curString, secondPoint.pointDetails)

                ' Both ends are inclusive, so a position exactly at a shared vertex returns the
                ' earlier segment's start point.
                If curChainage >= chainage1 And curChainage <= chainage2 Then
                    Return firstPoint
                End If
            Next
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Finds every point where a breakline string that is not an offset string crosses any other
    ''' breakline string in the current group. It shows warning labels at those points and lists
    ''' them in the grid as the two codes plus easting and northing to two decimals.
    ''' </summary>
    Public Shared Sub updateCrossingBreaklinesReport(ByRef curDGV As DataGridView)
        Try
            Dim breaklineCrossList As New List(Of crossingBreakline)
            Dim alreadyLoggedList As New List(Of String)
            Dim crossSegmentPoints As New List(Of ardLibraries.BELVETECGeom.point)
            For Each curString In SurveyStringManager.curPointGroup.surveyStringsList
                If curString.SurveyStringStyle.AddAsBreakline And curString.IsOffsetString = False Then
                    For Each testString In SurveyStringManager.curPointGroup.surveyStringsList
                        ' The test string may itself be an offset string; only curString is
                        ' restricted.
                        If testString.GUID <> curString.GUID And testString.SurveyStringStyle.AddAsBreakline Then
                            Dim intersections As List(Of ardLibraries.BELVETECGeom.point) = returnStringIntersections(testString, curString)
                            For Each point In intersections
                                Dim cb As New crossingBreakline(testString.Code, curString.Code, point.X, point.Y)
                                ' returnKeyCode decides which crossings count as duplicates. A
                                ' crossing whose key was already seen is dropped from both the
                                ' grid list and the label points.
                                If Not alreadyLoggedList.Contains(cb.returnKeyCode) Then
                                    alreadyLoggedList.Add(cb.returnKeyCode)
                                    breaklineCrossList.Add(cb)
                                    crossSegmentPoints.Add(point)
                                End If
                            Next
                        End If
                    Next
                End If
            Next
            If crossSegmentPoints.Count > 0 Then
                ' Labels are added only when at least one crossing was found.
                draw.addWarningLabels(crossSegmentPoints, formManager.frmStringTheory.Model1, Enums.warningSymbolStyle.AllStringCross, True)
            End If


            ' The grid is cleared only after the search has finished, so an exception during the
            ' search leaves the previous rows in place.
            curDGV.Rows.Clear()
            For Each cb In breaklineCrossList

                curDGV.Rows.Add()
                Dim curRow As DataGridViewRow = curDGV.Rows(curDGV.RowCount - 1)
                curRow.Cells(0).Value = cb.String1
                curRow.Cells(1).Value = cb.String2
                curRow.Cells(2).Value = FormatNumber(cb.Easting, 2)
                curRow.Cells(3).Value = FormatNumber(cb.Northing, 2)
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs a sweep-line intersection between the edges of the two strings; the SegmentIntersector
    ''' arguments include proper crossings and do not record isolated ones. Results are read from
    ''' string1's edges, where each edge collects the points at which it meets string2. An exception
    ''' returns whatever points were read before it.
    ''' </summary>
    Public Shared Function returnStringIntersections(string1 As BELVETECSurveyString, string2 As BELVETECSurveyString) As List(Of ardLibraries.BELVETECGeom.point)
        Dim interPointList As New List(Of ardLibraries.BELVETECGeom.point)
        Dim edgeList1 As List(Of NetTopologySuite.GeometriesGraph.Edge) = returnStringEdgeList(string1)
        Dim edgeList2 As List(Of NetTopologySuite.GeometriesGraph.Edge) = returnStringEdgeList(string2)
        If edgeList1 IsNot Nothing And edgeList2 IsNot Nothing Then
            Try
                Dim curIndex As New NetTopologySuite.GeometriesGraph.Index.SimpleMCSweepLineIntersector
                Dim lineIntersector As NetTopologySuite.Algorithm.LineIntersector = New NetTopologySuite.Algorithm.RobustLineIntersector
                Dim segmentIntersector As NetTopologySuite.GeometriesGraph.Index.SegmentIntersector = New NetTopologySuite.GeometriesGraph.Index.SegmentIntersector(lineIntersector, True, False)
                curIndex.ComputeIntersections(edgeList1, edgeList2, segmentIntersector)
                For x As Integer = 0 To edgeList1.Count - 1
                    Dim curEdge = edgeList1(x)
                    For Each edgeIntersection As NetTopologySuite.GeometriesGraph.EdgeIntersection In curEdge.EdgeIntersectionList
                        interPointList.Add(New ardLibraries.BELVETECGeom.point(edgeIntersection.Coordinate.X, edgeIntersection.Coordinate.Y))
                    Next
                Next
            Catch ex As Exception

            End Try
        End If

        Return interPointList
    End Function
End Class
''' <summary>
''' Holds an ID and two point lists, both starting empty, and converts either list to Point3D
''' values.
''' </summary>
Public Class BELVETECLinearBreaklineData
    Public Sub New(id As String)
        _ID = id
    End Sub
    Private _code1PointsList As New List(Of ardLibraries.BELVETECGeom.point)
    Private _code2PointsList As New List(Of ardLibraries.BELVETECGeom.point)
    Private _ID As String
    Public Property Code1PointsList As List(Of ardLibraries.BELVETECGeom.point)
        Get
            Return _code1PointsList
        End Get
        Set(value As List(Of ardLibraries.BELVETECGeom.point))
            _code1PointsList = value
        End Set
    End Property
    Public Property Code2PointsList As List(Of ardLibraries.BELVETECGeom.point)
        Get
            Return _code2PointsList
        End Get
        Set(value As List(Of ardLibraries.BELVETECGeom.point))
            _code2PointsList = value
        End Set
    End Property
    Public Property ID As String
        Get
            Return _ID
        End Get
        Set(value As String)
            _ID = value
        End Set
    End Property
    ''' <summary>
    ''' Copies the X, Y and Z of each point into a new list, keeping the original order; the method
    ''' below does the same for the second list.
    ''' </summary>
    Public Function GetEyeshotPointsCode1() As List(Of devDept.Geometry.Point3D)
        Dim vectorList As New List(Of devDept.Geometry.Point3D)
        For Each curPoint In Code1PointsList
            vectorList.Add(New devDept.Geometry.Point3D(curPoint.X, curPoint.Y, curPoint.Z))
        Next
        Return vectorList
    End Function
    Public Function GetEyeshotPointsCode2() As List(Of devDept.Geometry.Point3D)
        Dim vectorList As New List(Of devDept.Geometry.Point3D)
        For Each curPoint In Code2PointsList
            vectorList.Add(New devDept.Geometry.Point3D(curPoint.X, curPoint.Y, curPoint.Z))
        Next
        Return vectorList
    End Function
End Class
