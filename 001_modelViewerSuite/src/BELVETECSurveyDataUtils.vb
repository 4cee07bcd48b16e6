' Builds spatial indexes over one point group's survey data and answers the queries used for cross
' sections and alignment strips. On construction, each consecutive pair of a string's draw points
' becomes a BELVETECSurveyLineSegment in an STR-tree, and each cogo point becomes a coordinate in
' a KD-tree, both tagged with their CAD layer colour. The query methods turn hits into
' ardLibraries point or segment records carrying XYZ, a GUID or colour, the point code and an
' R,G,B colour string. The alignment-based methods scan the group lists directly and filter by
' offset, without using the trees.
Imports ardLibraries.BELVETECGeom
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Index.KdTree
Imports NetTopologySuite.Index.Strtree

Public Class BELVETECSurveyDataUtils

    ''' <summary>
    ''' NetTopologySuite's STRtree packs itself on the first Query and then refuses further inserts.
    ''' All edges must therefore be inserted first, as buildTree does from the constructor.
    ''' </summary>
    Public surveyLineEdges As STRtree(Of BELVETECSurveyLineSegment) = New STRtree(Of BELVETECSurveyLineSegment)
    ''' <summary>
    ''' Keyed on each point's coordinate, with a BELVETECCoordinate carrying the GUID and layer
    ''' colour as data. It is searched by envelope in the cross-section overload of getPoints.
    ''' </summary>
    Public surveyPoints As KdTree(Of BELVETECCoordinate) = New KdTree(Of BELVETECCoordinate)

    Public pointGroup As BELVETECCogoPointGroup

    Public Sub New(pointGroup As BELVETECCogoPointGroup)
        Me.pointGroup = pointGroup
        buildTree()
        buildKdTree()
    End Sub

    Public Sub buildKdTree()
        Dim layerList As New List(Of String)
        Dim layerColours As New List(Of Color)

        ' Layer colours are cached per call in two parallel lists, so
        ' AJEBCADUtilities.returnLayerColour runs once per distinct layer name. For example,
        ' points on layers A, B, A cause one lookup for A, which is then reused from index 0.
        For Each curPoint In pointGroup.pointList
            Dim layerColour As Color
            Dim hasLayer As Boolean = False
            Dim layerNo As Integer = 0
            For Each layer In layerList
                If layer = curPoint.style.layerName Then
                    layerColour = layerColours(layerNo)
                    hasLayer = True
                End If
                layerNo += 1
            Next
            If Not hasLayer Then
                ' A point with an empty layer name gets no lookup. layerColour then keeps the
                ' value from the previous pass, because a VB local declared without an initializer
                ' inside a loop is not reset; on the first point it is the default Color.
                If curPoint.style.layerName <> "" Then
                    layerColour = AJEBCADUtilities.returnLayerColour(curPoint.style.layerName)
                    layerList.Add(curPoint.style.layerName)
                    layerColours.Add(layerColour)
                End If

            End If
            Dim myCoord As New BELVETECCoordinate(curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z, curPoint.GUID, layerColour)
            surveyPoints.Insert(myCoord, myCoord)
        Next


    End Sub

    ''' <summary>
    ''' Uses DrawPoints rather than PointList, so the edges follow the drawn geometry. A string with
    ''' fewer than two draw points adds no edge, because the loop's upper bound is then negative.
    ''' </summary>
    Public Sub buildTree()
        Dim layerList As New List(Of String)
        Dim layerColours As New List(Of Color)

        For Each surveyString In pointGroup.surveyStringsList
            For i = 0 To surveyString.DrawPoints.Count - 2
                Dim centreLineSegment As New List(Of BELVETECCoordinate)
                Dim curCoord = New BELVETECCoordinate(surveyString.DrawPoints(i).X, surveyString.DrawPoints(i).Y, surveyString.DrawPoints(i).Z)
                Dim nextCoord = New BELVETECCoordinate(surveyString.DrawPoints(i + 1).X, surveyString.DrawPoints(i + 1).Y, surveyString.DrawPoints(i + 1).Z)
                centreLineSegment.Add(curCoord)
                centreLineSegment.Add(nextCoord)

                Dim layerColour As Color
                Dim hasLayer As Boolean = False
                Dim layerNo As Integer = 0
                For Each layer In layerList
                    If layer = surveyString.SurveyStringStyle.Layer2D Then
                        layerColour = layerColours(layerNo)
                        hasLayer = True
                    End If
                    layerNo += 1
                Next
                If Not hasLayer Then
                    If surveyString.SurveyStringStyle.Layer2D <> "" Then
                        layerColour = AJEBCADUtilities.returnLayerColour(surveyString.SurveyStringStyle.Layer2D)
                        layerList.Add(surveyString.SurveyStringStyle.Layer2D)
                        layerColours.Add(layerColour)
                    End If
                End If


                ' The edge stores the string's GUID as UserData and is indexed by its own bounding
                ' envelope, so a query returns any edge whose box meets the search box.
                Dim surveyEdge As New BELVETECSurveyLineSegment(centreLineSegment, surveyString, layerColour)
                surveyEdge.UserData = surveyString.GUID
                surveyLineEdges.Insert(surveyEdge.EnvelopeInternal, surveyEdge)



            Next

        Next
    End Sub
    ''' <summary>
    ''' Returns each string segment whose two endpoints both lie within searchDistance of the
    ''' alignment by absolute offset. With searchDistance 10, offsets -4 and 6 qualify, while -4 and
    ''' 12 drop the segment. Endpoints come from PointList, not DrawPoints, and each carries its
    ''' point's GUID in data.
    ''' </summary>
    Public Function getStringSegments(alignmentName As String, searchDistance As Double) As List(Of ardLibraries.BELVETECGeom.segment)
        Dim layerList As New List(Of String)
        Dim layerColours As New List(Of Color)
        Dim segments As New List(Of ardLibraries.BELVETECGeom.segment)
        Dim count As Integer = 0
        For Each surveyString In Me.pointGroup.surveyStringsList
            If surveyString.PointList.Count < 2 Then Continue For
            For i = 0 To surveyString.PointList.Count - 2
                Dim curCogoPoint As BELVETECCogoPoint = surveyString.PointList(i)
                Dim nextCogoPoint As BELVETECCogoPoint = surveyString.PointList(i + 1)
                Dim curOffset As Double = LANTERIXApi.Alignments.returnOffset(alignmentName, curCogoPoint.pointDetails.X, curCogoPoint.pointDetails.Y)
                Dim nextOffset As Double = LANTERIXApi.Alignments.returnOffset(alignmentName, nextCogoPoint.pointDetails.X, nextCogoPoint.pointDetails.Y)
                If Math.Abs(curOffset) <= searchDistance And Math.Abs(nextOffset) <= searchDistance Then
                    Dim layerColour As Color
                    Dim hasLayer As Boolean = False
                    Dim layerNo As Integer = 0

                    For Each layer In layerList
                        If layer = surveyString.SurveyStringStyle.Layer2D Then
                            layerColour = layerColours(layerNo)
                            hasLayer = True
                        End If
                        layerNo += 1
                    Next
                    If Not hasLayer Then
                        If surveyString.SurveyStringStyle.Layer2D <> "" Then
                            layerColour = AJEBCADUtilities.returnLayerColour(surveyString.SurveyStringStyle.Layer2D)
                            layerList.Add(surveyString.SurveyStringStyle.Layer2D)
                            layerColours.Add(layerColour)
                        End If
                    End If

                    Dim start As New ardLibraries.BELVETECGeom.point
                    Dim ending As New ardLibraries.BELVETECGeom.point
                    start.X = curCogoPoint.pointDetails.X
                    start.Y = curCogoPoint.pointDetails.Y
                    start.Z = curCogoPoint.pointDetails.Z
                    start.data = curCogoPoint.GUID
                    start.code = curCogoPoint.pointDetails.code
                    ' The colour is written as comma-joined channel values, e.g. 255,128,0, and
                    ' both endpoints of a segment share it.
                    start.color = layerColour.R & "," & layerColour.G & "," & layerColour.B

                    ending.X = nextCogoPoint.pointDetails.X
                    ending.Y = nextCogoPoint.pointDetails.Y
                    ending.Z = nextCogoPoint.pointDetails.Z
                    ending.data = nextCogoPoint.GUID
                    ending.code = nextCogoPoint.pointDetails.code
                    ending.color = layerColour.R & "," & layerColour.G & "," & layerColour.B
                    segments.Add(New segment(start, ending))


                End If



            Next
        Next
        Return segments
    End Function
    ''' <summary>
    ''' Returns group points within searchDistance of the alignment by absolute offset. The code is
    ''' taken from the manager's point with the same GUID rather than from the group's copy.
    ''' </summary>
    Public Function getPoints(alignmentName As String, searchDistance As Double) As List(Of ardLibraries.BELVETECGeom.point)
        Dim layerList As New List(Of String)
        Dim layerColours As New List(Of Color)
        Dim points As New List(Of ardLibraries.BELVETECGeom.point)
        ' Declared outside the loop, so a point with an empty layer name reuses the colour of the
        ' last coloured point.
        Dim layerColour As Color

        Dim count As Integer = 0
        For Each curCogoPoint In Me.pointGroup.pointList
            Dim curOffset As Double = LANTERIXApi.Alignments.returnOffset(alignmentName, curCogoPoint.pointDetails.X, curCogoPoint.pointDetails.Y)
            If Math.Abs(curOffset) <= searchDistance Then
                Dim hasLayer As Boolean = False
                Dim layerNo As Integer = 0

                For Each layer In layerList
                    If layer = curCogoPoint.style.layerName Then
                        layerColour = layerColours(layerNo)
                        hasLayer = True
                    End If
                    layerNo += 1
                Next
                If Not hasLayer Then
                    If curCogoPoint.style.layerName <> "" Then
                        layerColour = AJEBCADUtilities.returnLayerColour(curCogoPoint.style.layerName)
                        layerList.Add(curCogoPoint.style.layerName)
                        layerColours.Add(layerColour)
                    End If
                End If
                Dim matchingCP As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curCogoPoint.GUID)
                Dim curPoint As New ardLibraries.BELVETECGeom.point
                curPoint.X = curCogoPoint.pointDetails.X
                curPoint.Y = curCogoPoint.pointDetails.Y
                curPoint.Z = curCogoPoint.pointDetails.Z
                curPoint.data = curCogoPoint.GUID
                curPoint.code = matchingCP.pointDetails.code
                curPoint.color = layerColour.R & "," & layerColour.G & "," & layerColour.B
                points.Add(curPoint)


            End If


        Next
        Return points

    End Function
    ''' <summary>
    ''' Picks points for a cross section with a coarse KD-tree envelope search followed by an exact
    ''' chainage filter. The box around the section line grows by searchDistance * 20 on each side,
    ''' e.g. 10 units for 0.5. A candidate is kept only when its chainage differs from the given
    ''' chainage by strictly less than searchDistance: with chainage 100 and searchDistance 0.5, a
    ''' point at 100.4 stays and one at 100.5 does not.
    ''' </summary>
    Public Function getPoints(xsectLine As ardLibraries.clsAutocadLine, searchDistance As Double, alignmentName As String, chainage As Double) As List(Of ardLibraries.BELVETECGeom.point)
        Dim points As New List(Of ardLibraries.BELVETECGeom.point)
        Dim pt1 As New devDept.Geometry.Point2D(xsectLine.x1, xsectLine.y1)
        Dim pt2 As New devDept.Geometry.Point2D(xsectLine.x2, xsectLine.y2)
        Dim xLine As New devDept.Geometry.Segment2D(pt1, pt2)
        ' Envelope takes x1, x2, y1, y2 and orders each pair itself, so the section line may run
        ' in either direction.
        Dim env As New Envelope(xsectLine.x1, xsectLine.x2, xsectLine.y1, xsectLine.y2)
        env.ExpandBy(searchDistance * 20)
        Dim pointList = surveyPoints.Query(env)
        For Each point In pointList
            ' The code comes from the manager's point with the stored GUID; the colour comes from
            ' the layer colour stored in the tree.
            Dim curCogoPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(point.Data.GUID)
            Dim cogoPoint As New ardLibraries.BELVETECGeom.point
            cogoPoint.X = point.Data.X
            cogoPoint.Y = point.Data.Y
            cogoPoint.Z = point.Data.Z
            cogoPoint.data = point.Data.GUID
            cogoPoint.code = curCogoPoint.pointDetails.code
            cogoPoint.color = point.Data.PointColor.R & "," & point.Data.PointColor.G & "," & point.Data.PointColor.B
            Dim curChainage As Double = BELVETECUtilities.returnChainage(alignmentName, point.Data.X, point.Data.Y)

            If Math.Abs(curChainage - chainage) < searchDistance Then
                points.Add(cogoPoint)
            End If
        Next

        Return points

    End Function
    ''' <summary>
    ''' Finds where the section line crosses survey string edges and gives each crossing a height
    ''' interpolated along the edge. Any exception makes the method return Nothing instead of a
    ''' partial list.
    ''' </summary>
    Public Function getIntersectionPoints(xsectLine As ardLibraries.clsAutocadLine) As List(Of ardLibraries.BELVETECGeom.point)
        Try


            Dim points As New List(Of ardLibraries.BELVETECGeom.point)
            Dim pt1 As New devDept.Geometry.Point2D(xsectLine.x1, xsectLine.y1)
            Dim pt2 As New devDept.Geometry.Point2D(xsectLine.x2, xsectLine.y2)
            Dim xLine As New devDept.Geometry.Segment2D(pt1, pt2)
            Dim env As New Envelope(xsectLine.x1, xsectLine.x2, xsectLine.y1, xsectLine.y2)

            ' The one-unit margin gives even a horizontal or vertical section line, whose envelope
            ' has zero width, an area to query. The STR-tree hit is only a box match;
            ' Segment2D.Intersection makes the exact test.
            env.ExpandBy(1)
            If Not surveyLineEdges Is Nothing Then
                Dim edges = surveyLineEdges.Query(env)
                For Each edge In edges
                    Dim pt11 As New devDept.Geometry.Point2D(edge.StartPoint.X, edge.StartPoint.Y)
                    Dim pt12 As New devDept.Geometry.Point2D(edge.EndPoint.X, edge.EndPoint.Y)
                    Dim edg As New devDept.Geometry.Segment2D(pt11, pt12)
                    Dim pt21 As New devDept.Geometry.Point2D()

                    If devDept.Geometry.Segment2D.Intersection(xLine, edg, pt21) Then
                        Dim line3D = New devDept.Geometry.Segment3D(New devDept.Geometry.Point3D(edge.StartPoint.X, edge.StartPoint.Y, edge.startZ), New devDept.Geometry.Point3D(edge.EndPoint.X, edge.EndPoint.Y, edge.endZ))
                        ' Reading t as the 0 to 1 position of the crossing along the edge, dz =
                        ' -grad * t * length works out to (endZ - startZ) * t. For example, startZ
                        ' 10, endZ 14, length 8 and t 0.25 give grad -0.5, dz 1 and Z 11. The
                        ' point is nudged by 0.0001 in X and Y before projecting.
                        Dim t As Double = edg.Project(New devDept.Geometry.Point2D(pt21.X + 0.0001, pt21.Y + 0.0001))
                        Dim grad As Double = (edge.startZ - edge.endZ) / edg.Length
                        Dim dz As Double = -grad * (t * edg.Length)

                        Dim point As New ardLibraries.BELVETECGeom.point(pt21.X, pt21.Y)
                        point.Z = edge.startZ + dz
                        ' Here data holds the edge's colour text instead of a GUID, and the code
                        ' is the string's code, unlike the other query methods.
                        point.code = edge.code
                        point.data = edge.color.R & "," & edge.color.G & "," & edge.color.B
                        points.Add(point)

                    End If
                Next
            End If



            Return points
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

End Class
''' <summary>
''' A LineString that keeps the survey string it came from, that string's code, layer and colour,
''' and the heights of its two ends. Intersections can then be coloured and interpolated without
''' going back to the string.
''' </summary>
Public Class BELVETECSurveyLineSegment
    Inherits NetTopologySuite.Geometries.LineString
    Public curSurveyString As BELVETECSurveyString
    Public code As String
    Public layer As String
    Public color As Color
    Public surveyLineGUID As String
    Public startZ, endZ As Double
    Public Sub New(coords As List(Of BELVETECCoordinate), surveyString As BELVETECSurveyString, color As Color)
        MyBase.New(coords.ToArray)
        surveyLineGUID = surveyString.GUID
        code = surveyString.Code
        layer = surveyString.SurveyStringStyle.Layer2D
        Me.color = color
        Me.curSurveyString = surveyString
        ' Only the first two coordinates set startZ and endZ; buildTree passes exactly two.
        startZ = coords(0).Z
        endZ = coords(1).Z


    End Sub
End Class
