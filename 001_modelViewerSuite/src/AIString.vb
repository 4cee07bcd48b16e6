' Builds one candidate point string for a genetic search, either from a UInt16 chromosome or from
' an existing point list, and then scores it. Evaluation walks the points in order and builds one
' two-point edge per step. Each new edge is tested against the earlier, non-adjacent edges with a
' NetTopologySuite sweep-line intersector. Points around each crossing get tagged in geneStatus,
' and crossing edges are counted. A LineString of all points then supplies length and closure, and
' these become a fitness value where a shorter string with fewer crossing edges scores higher.
' returnChromosome writes the string back in the layout the first constructor reads.
Imports System.Math
Imports NetTopologySuite
Imports NetTopologySuite.Precision
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Features
Imports NetTopologySuite.IO
Imports NetTopologySuite.Operation
Imports NetTopologySuite.GeometriesGraph
Imports NetTopologySuite.Algorithm
Imports System.Reflection.Assembly

Imports NetTopologySuite.Index.Strtree
Imports NTSEvaluator
Imports ardLibraries
Imports ardLibraries.AJEBGeom
Public Class AIString
    ''' <summary>
    ''' Order in this list is the order of the string; index 0 is its start, and edge names refer to
    ''' these indexes.
    ''' </summary>
    Public pointList As New List(Of BELVETECCogoPoint)
    ''' <summary>
    ''' Reciprocal of the penalised length set by calculateFitnessValue, so larger means better.
    ''' </summary>
    Public fitnessValue As Double
    Public stringLength As Double
    Public isClosed As Boolean = False
    Public averageSegmentLength As Double = 0.0
    ''' <summary>
    ''' Counts new edges that crossed at least one earlier edge, not individual crossing points.
    ''' </summary>
    Public intersectionCount As Integer = 0
    Public hasIntersections As Boolean = False
    ''' <summary>
    ''' One entry per crossing coordinate that the intersector records.
    ''' </summary>
    Public intersectionList As New List(Of AJEBGeom.point)
    Public startingIndex As Integer = 0

    Private stringGeom As LineString
    Private edgeList As New List(Of NetTopologySuite.GeometriesGraph.Edge)
    Private edgesThatCausedIntersections As New List(Of NetTopologySuite.GeometriesGraph.Edge)

    ''' <summary>
    ''' Marks the boundary in a chromosome between the point-number section and the gene-code
    ''' section.
    ''' </summary>
    Const uShortPointStop As UShort = 65534
    ''' <summary>
    ''' Expects point numbers first, then 65534, then one gene code per point in the same order. For
    ''' example {12, 7, 30, 65534, 42, 42, 42} gives points 12, 7 and 30, each read with first digit
    ''' 4. Evaluation runs once all elements are read.
    ''' </summary>
    Public Sub New(ByVal chromosome() As UInt16, ByVal sourcePointList As List(Of BELVETECCogoPoint), Optional ByVal startIndex As Integer = 0)

        startingIndex = startIndex
        Dim segInstruction As Boolean = True
        Dim i As Integer = 0
        pointList.Clear()
        Try

            ' The inner Try makes a failing element get skipped while the loop goes on with the
            ' next one.
            For Each curBit As UInt16 In chromosome
                Try
                    If curBit = uShortPointStop Then
                        segInstruction = False
                        'After stop, new section of chromosome that consists of paired bits, one pair for each point that corresponds to the point
                        'geneDecision and geneConstraint in the point
                    ElseIf segInstruction = True Then
                        'Segment instructions (point numbers)
                        Dim newPoint As BELVETECCogoPoint = returnCogoPointFromSource(curBit, sourcePointList)
                        ' A point number with no match in sourcePointList adds Nothing here,
                        ' keeping positions aligned with the chromosome.
                        pointList.Add(newPoint)
                    Else
                        'Gene instructions
                        Dim geneDecision As BELVETECCogoPoint.enumGeneDecision = BELVETECCogoPoint.enumGeneDecision.notSet
                        ' These defaults stay when no digit below matches, for example a first
                        ' digit of 7, 8, 9 or 0.
                        Dim geneConstraint As BELVETECCogoPoint.enumGeneDecision = BELVETECCogoPoint.enumGeneDecision.randomRemaining

                        'Series of conditional statements that sets values for geneDecision and geneConstraint when passing a genetic string back to the point
                        Dim geneCode As String = curBit.ToString
                        If geneCode.First = "1" Then geneDecision = BELVETECCogoPoint.enumGeneDecision.closest
                        If geneCode.First = "2" Then geneDecision = BELVETECCogoPoint.enumGeneDecision.secondClosest
                        If geneCode.First = "3" Then geneDecision = BELVETECCogoPoint.enumGeneDecision.thirdClosest
                        If geneCode.First = "4" Then geneDecision = BELVETECCogoPoint.enumGeneDecision.nextPointNumber
                        If geneCode.First = "5" Then geneDecision = BELVETECCogoPoint.enumGeneDecision.randomRemaining
                        If geneCode.First = "6" Then geneDecision = BELVETECCogoPoint.enumGeneDecision.notSet
                        If geneCode.Last = "1" Then geneConstraint = BELVETECCogoPoint.enumGeneDecision.secondClosest
                        If geneCode.Last = "2" Then geneConstraint = BELVETECCogoPoint.enumGeneDecision.closest
                        If geneCode.Last = "3" Then geneConstraint = BELVETECCogoPoint.enumGeneDecision.thirdClosest
                        If geneCode.Last = "4" Then geneConstraint = BELVETECCogoPoint.enumGeneDecision.nextPointNumber
                        If geneCode.Last = "5" Then geneConstraint = BELVETECCogoPoint.enumGeneDecision.randomRemaining
                        'Assign values to the geneDecision and geneConstraint variables in each point upon reading a genetic string
                        pointList.Item(i).geneDecision = geneDecision
                        pointList.Item(i).geneStatus = geneConstraint
                        i = i + 1

                    End If
                Catch ex As Exception

                End Try
            Next
            'Finished putting the chromosome into the data structure
            'Now evaluate it and save in the fitness structure
            evaluate()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Copies each non-Nothing point into a new BELVETECCogoPoint carrying only X, Y and point
    ''' number, so tagging during evaluate changes the copies and not the caller's points. With two
    ''' or fewer points nothing is copied or evaluated and fitnessValue stays 0.
    ''' </summary>
    Public Sub New(ByVal pointListFromString As List(Of BELVETECCogoPoint), Optional ByVal startIndex As Integer = 0, Optional ByVal frmCrossOver As Boolean = False)
        startingIndex = startIndex
        pointList.Clear()
        If pointListFromString.Count > 2 Then
            For Each curPoint As BELVETECCogoPoint In pointListFromString
                If curPoint Is Nothing Then
                    'Do nothing
                Else
                    Dim newPoint As New BELVETECCogoPoint(curPoint.pointDetails.X, curPoint.pointDetails.Y, 0, BELVETECCogoPointStyleManager.returnDefaultPointStyle, False)
                    newPoint.pointNumber = curPoint.pointNumber
                    ' Only a notSet decision is carried over, as nextPointNumber; any other
                    ' decision is not copied, and the new point keeps whatever its constructor
                    ' gave it.
                    If curPoint.geneDecision = BELVETECCogoPoint.enumGeneDecision.notSet Then
                        newPoint.geneDecision = BELVETECCogoPoint.enumGeneDecision.nextPointNumber
                    Else
                    End If
                    pointList.Add(newPoint)
                End If
            Next
            evaluate()
        Else
            'Not enough points in point string
        End If


    End Sub

    ''' <summary>
    ''' Linear search returning the first point with this number, or Nothing when none matches.
    ''' </summary>
    Private Function returnCogoPointFromSource(ByVal pointNumber As Integer, ByVal sourcePointList As List(Of BELVETECCogoPoint)) As BELVETECCogoPoint
        'First look for the point
        For Each curPoint As BELVETECCogoPoint In sourcePointList
            If curPoint.pointNumber = pointNumber Then
                'First, just look though pointlist
                Return curPoint
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Same first-match search, but over this string's own points.
    ''' </summary>
    Private Function returnCogoPoint(ByVal pointNumber As Integer) As BELVETECCogoPoint
        'First look for the point
        For Each curPoint As BELVETECCogoPoint In pointList
            If curPoint.pointNumber = pointNumber Then
                'First, just look though pointlist
                Return curPoint
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Edge names have the form "a|b" with pointList indexes; the parts become Integers through
    ''' implicit String conversion.
    ''' </summary>
    Private Sub returnEdgePointIndex(ByVal edgeName As String, ByRef firstPointIndex As Integer, ByRef secondPointIndex As Integer)
        Dim names() As String = edgeName.Split("|")
        firstPointIndex = names(0)
        secondPointIndex = names(1)

    End Sub
    ''' <summary>
    ''' Joins the point at curIndex - 1 to curPoint, so curIndex must be at least 1. The check runs
    ''' before the edge is appended, so the new edge is never tested against itself.
    ''' </summary>
    Private Sub addEdge(ByVal curIndex As Integer, ByRef curPoint As BELVETECCogoPoint, ByVal checkIntersections As Boolean, Optional ByRef newEdgeIntersects As Boolean = False)
        Dim tmpArray As New List(Of Coordinate)
        Dim prevCogo As BELVETECCogoPoint = pointList.Item(curIndex - 1)
        Dim coordPrev As New Coordinate(prevCogo.pointDetails.X, prevCogo.pointDetails.Y)
        Dim coordCur As New Coordinate(curPoint.pointDetails.X, curPoint.pointDetails.Y)
        tmpArray.Add(coordPrev)
        tmpArray.Add(coordCur)
        Dim newEdge As New NetTopologySuite.GeometriesGraph.Edge(tmpArray.ToArray)
        newEdge.Name = (curIndex - 1) & "|" & curIndex

        If checkIntersections Then
            updateIntersections(curIndex, newEdge, newEdgeIntersects)
        End If
        edgeList.Add(newEdge)
    End Sub
    ''' <summary>
    ''' Records where the new edge crosses earlier edges and tags points in the affected stretch.
    ''' Every existing edge is rebuilt as a fresh Edge, so intersection lists filled by earlier
    ''' checks do not carry over into this count.
    ''' </summary>
    Private Sub updateIntersections(ByVal curIndex As Integer, ByVal newEdge As NetTopologySuite.GeometriesGraph.Edge, ByRef newEdgeIntersects As Boolean)
        Try
            Dim firstPointIndex As Integer
            Dim secondPointIndex As Integer
            returnEdgePointIndex(newEdge.Name, firstPointIndex, secondPointIndex)

            ' Starts far above any index and drops to the first index of the earliest crossed
            ' edge.
            Dim minIndexOfIntersect As Integer = 1000000
            Dim lastIntersectIndex As Integer = secondPointIndex
            newEdgeIntersects = False
            Dim checkEdge As New List(Of NetTopologySuite.GeometriesGraph.Edge)
            checkEdge.Add(newEdge)
            Dim testEdgeList As New List(Of NetTopologySuite.GeometriesGraph.Edge)
            For Each testEdge As NetTopologySuite.GeometriesGraph.Edge In edgeList
                Dim tmpArray As New List(Of Coordinate)
                tmpArray.Add(testEdge.Coordinates(0))
                tmpArray.Add(testEdge.Coordinates(1))
                Dim newCompEdge As New NetTopologySuite.GeometriesGraph.Edge(tmpArray.ToArray)
                newCompEdge.Name = testEdge.Name
                testEdgeList.Add(newCompEdge)
            Next
            Dim lsi2 As NetTopologySuite.GeometriesGraph.Index.SimpleMCSweepLineIntersector = New NetTopologySuite.GeometriesGraph.Index.SimpleMCSweepLineIntersector()
            Dim li2 As LineIntersector = New NetTopologySuite.Algorithm.RobustLineIntersector()
            Dim si2 As NetTopologySuite.GeometriesGraph.Index.SegmentIntersector = New NetTopologySuite.GeometriesGraph.Index.SegmentIntersector(li2, True, False)
            ' Intersections found between the new edge and each copy are added to that copy's
            ' EdgeIntersectionList.
            lsi2.ComputeIntersections(testEdgeList, checkEdge, si2)
            ' Stops one short of the end, skipping the most recent edge. That edge shares its end
            ' point with the new edge, and the shared vertex would otherwise always count as a
            ' crossing.
            For i As Integer = 0 To testEdgeList.Count - 2
                Dim compEdge As NetTopologySuite.GeometriesGraph.Edge = testEdgeList(i)
                returnEdgePointIndex(compEdge.Name, firstPointIndex, secondPointIndex)
                If compEdge.EdgeIntersectionList.Count > 0 Then
                    For Each edgeIntersect As EdgeIntersection In compEdge.EdgeIntersectionList
                        intersectionList.Add(New AJEBGeom.point(edgeIntersect.Coordinate.X, edgeIntersect.Coordinate.Y))
                    Next

                    newEdgeIntersects = True
                    hasIntersections = True
                    If firstPointIndex < minIndexOfIntersect Then
                        'Keep track of where intersection occured
                        minIndexOfIntersect = firstPointIndex
                    End If
                End If
            Next

            ' Example: new edge 6|7 crossing edge 2|3 gives minIndexOfIntersect 2, so point 2
            ' becomes the start of a poor region and points 3 to 6 become intersected. Earlier
            ' causedIntersect or start tags are left as they are.
            If newEdgeIntersects Then
                'Try this to highlight area where intersections are
                For i As Integer = 0 To curIndex - 1
                    If i = minIndexOfIntersect Then
                        pointList.Item(i).geneStatus = BELVETECCogoPoint.enumGeneStatus.wasStartOfPoorSegmentRegion
                    End If
                    If (i > minIndexOfIntersect) And (i <= lastIntersectIndex) Then
                        If pointList.Item(i).geneStatus <> BELVETECCogoPoint.enumGeneStatus.causedIntersect And pointList.Item(i).geneStatus <> BELVETECCogoPoint.enumGeneStatus.wasStartOfPoorSegmentRegion Then
                            pointList.Item(i).geneStatus = BELVETECCogoPoint.enumGeneStatus.wasIntersectedByOtherSegment
                        End If
                    End If
                Next

                ' Incremented once per offending edge, however many edges it crosses.
                intersectionCount += 1

                ' Tags the last point of the whole list, not the point at curIndex; during
                ' evaluate the list is already complete.
                pointList.Last.geneStatus = BELVETECCogoPoint.enumGeneStatus.causedIntersect
                edgesThatCausedIntersections.Add(newEdge)

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Edges ending at index 1 or 2 are not checked, because the only earlier edge they could meet
    ''' is the adjacent one, which is always skipped.
    ''' </summary>
    Private Sub addSegment(ByVal index As Integer, ByRef curPoint As BELVETECCogoPoint, ByRef newSegmentIntersectsString As Boolean)
        newSegmentIntersectsString = False
        If index > 2 Then
            addEdge(index, curPoint, True, newSegmentIntersectsString)
        Else

            addEdge(index, curPoint, False)
        End If
    End Sub

    ''' <summary>
    ''' Point 0 keeps its status, and every later point is reset to good just before its own edge is
    ''' added. Edges added later can still retag it. edgeList, intersectionList and
    ''' intersectionCount are not cleared here, so a second call adds to the first call's results.
    ''' </summary>
    Public Sub evaluate()
        For i As Integer = 1 To pointList.Count - 1
            Dim newSegmentIntersectsString As Boolean = False
            Dim curPoint As BELVETECCogoPoint = pointList.Item(i)
            curPoint.geneStatus = BELVETECCogoPoint.enumGeneStatus.good
            addSegment(i, curPoint, newSegmentIntersectsString)

        Next
        'Add string geometric
        updateStringGeom()
        'calculate fitness value
        calculateFitnessValue()
    End Sub
    ''' <summary>
    ''' Builds the LineString from every point in order. averageSegmentLength divides by point
    ''' count, so 4 points with total length 30 give 7.5. isClosed is true when the first and last
    ''' coordinates match.
    ''' </summary>
    Public Sub updateStringGeom()
        Dim tmpArray As New List(Of Coordinate)
        For Each pt As BELVETECCogoPoint In pointList
            Dim coordNew As New Coordinate(pt.pointDetails.X, pt.pointDetails.Y)

            tmpArray.Add(coordNew)
        Next
        stringGeom = New LineString(tmpArray.ToArray)
        stringLength = stringGeom.Length
        averageSegmentLength = stringLength / pointList.Count
        isClosed = stringGeom.IsClosed
    End Sub
    ''' <summary>
    ''' Example: length 100 with 2 crossing edges gives metric 100 × 3 × 1.5 = 450 and fitness about
    ''' 0.00222. With no crossings the fitness is 1 / 100 = 0.01. metric is a String, and VB
    ''' converts it to and from Double.
    ''' </summary>
    Public Sub calculateFitnessValue()
        'use linelength with a penalty for each intersection

        Dim metric As String = stringLength
        If intersectionCount > 0 Then
            metric = stringLength * (intersectionCount + 1) * 1.5
            fitnessValue = 1 / metric
        Else

            fitnessValue = 1 / metric

        End If


    End Sub

    ''' <summary>
    ''' Writes point numbers, then 65534, then one code per point from returnGeneDetails. For
    ''' example, decision nextPointNumber with status good gives "42" and so 42. Convert.ToUInt16
    ''' throws for point numbers outside 0 to 65535.
    ''' </summary>
    Public Function returnChromosome() As UInt16()
        Try
            Dim retList As New List(Of UInt16)
            For Each curPoint As BELVETECCogoPoint In pointList
                retList.Add(Convert.ToUInt16(curPoint.pointNumber))
            Next
            retList.Add(uShortPointStop)
            For Each curPoint As BELVETECCogoPoint In pointList
                Dim tmpChromosome As String = ""
                returnGeneDetails(curPoint, tmpChromosome)
                retList.Add(Convert.ToUInt16(tmpChromosome))
            Next

            Return retList.ToArray
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Appends one digit for geneDecision and one for geneStatus. If neither value matches a
    ''' branch, the text stays empty and the caller's Convert.ToUInt16 throws.
    ''' </summary>
    Private Sub returnGeneDetails(ByVal curPoint As BELVETECCogoPoint, ByRef retChromosome As String)
        If curPoint.geneDecision = BELVETECCogoPoint.enumGeneDecision.closest Then retChromosome = retChromosome & "1"
        If curPoint.geneDecision = BELVETECCogoPoint.enumGeneDecision.secondClosest Then retChromosome = retChromosome & "2"
        If curPoint.geneDecision = BELVETECCogoPoint.enumGeneDecision.thirdClosest Then retChromosome = retChromosome & "3"
        If curPoint.geneDecision = BELVETECCogoPoint.enumGeneDecision.nextPointNumber Then retChromosome = retChromosome & "4"
        If curPoint.geneDecision = BELVETECCogoPoint.enumGeneDecision.randomRemaining Then retChromosome = retChromosome & "5"
        If curPoint.geneDecision = BELVETECCogoPoint.enumGeneDecision.notSet Then retChromosome = retChromosome & "6"
        If curPoint.geneStatus = BELVETECCogoPoint.enumGeneStatus.causedIntersect Then retChromosome = retChromosome & "1"
        If curPoint.geneStatus = BELVETECCogoPoint.enumGeneStatus.good Then retChromosome = retChromosome & "2"
        If curPoint.geneStatus = BELVETECCogoPoint.enumGeneStatus.wasIntersectedByOtherSegment Then retChromosome = retChromosome & "3"
        If curPoint.geneStatus = BELVETECCogoPoint.enumGeneStatus.wasStartOfPoorSegmentRegion Then retChromosome = retChromosome & "4"
        If curPoint.geneStatus = BELVETECCogoPoint.enumGeneStatus.notSet Then retChromosome = retChromosome & "5"
    End Sub
    Public Function chromosomeString() As String

    End Function
    ''' <summary>
    ''' Puts "|" after every value, trailing one included, so {12, 7} gives "12|7|".
    ''' </summary>
    Public Function chromosomeString(ByVal val() As UInt16) As String
        Dim tmpString As String = ""
        For Each number In val
            tmpString = tmpString & number & "|"
        Next
        Return tmpString
    End Function

End Class
