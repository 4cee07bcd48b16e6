' Converts and checks geometry for a subgrade model viewer. It moves points between the
' ardLibraries BELVETECGeom types, NetTopologySuite geometries and Eyeshot Point3D, and shifts X
' and Y by the viewer's transform. It builds and queries a KdTree of design points to decide
' whether a region's two boundary points still exist in the model. It also builds pipe-separated
' breakline and region IDs, and maps cross-section points between plan and offset-elevation form.
' Breaklines go out as an FLT text file, as CAD polylines through AJEBCADManager's shared entity
' queue, or as Eyeshot LinearPaths in a viewport.
Imports NetTopologySuite.Index.KdTree
Imports NetTopologySuite.Algorithm
Imports NetTopologySuite.GeometriesGraph
Imports ardLibraries

''' <summary>
''' Every member is Shared and the class keeps no state of its own. Shared data comes only from
''' BELVETECViewerSession, BELVETECVisLocalMVSettings and AJEBCADManager.
''' </summary>
Public Class BELVETECSubUtils
    ''' <summary>
    ''' Works on the caller's polygon object rather than a copy, so Normalize changes the geometry
    ''' the caller holds.
    ''' </summary>
    Public Shared Function validate(ByVal geom As NetTopologySuite.Geometries.Polygon) As NetTopologySuite.Geometries.Geometry
        ' A valid polygon is normalized in place, which puts its rings into a standard orientation
        ' and order, and the same instance is returned.
        If geom.IsValid Then
            'may already be normalized. calling Normalize does not hurt.
            geom.Normalize()
            'referencing the passed geometry, not copy... is this correct???
            Return geom
        End If
        ' For an invalid polygon, its exterior ring and every interior ring go into a Polygonizer,
        ' so faces can be rebuilt from the noded ring linework.
        Dim polygonizer As New NetTopologySuite.Operation.Polygonize.Polygonizer
        addPolygon(geom, polygonizer)
        ' GetPolygons builds the polygons from all the linework added so far, so every ring must
        ' be added before this call.
        Dim out As Global.System.Collections.Generic.ICollection(Of NetTopologySuite.Geometries.Geometry) = polygonizer.GetPolygons
    End Function

    ''' <summary>
    ''' Adds the exterior ring first and then each interior ring by index. A polygon with no holes
    ''' contributes only its shell.
    ''' </summary>
    Public Shared Sub addPolygon(ByVal polygon As NetTopologySuite.Geometries.Polygon, ByVal polygonizer As NetTopologySuite.Operation.Polygonize.Polygonizer)
        addLineString(polygon.ExteriorRing, polygonizer)
        Dim i As Integer
        ' NumInteriorRings - 1 is -1 for a polygon without holes, so the loop body never runs in
        ' that case.
        For i = 0 To polygon.NumInteriorRings - 1

            addLineString(polygon.GetInteriorRingN(i), polygonizer)
        Next
    End Sub

    ''' <summary>
    ''' Add a linestring (in a polygon) to the Polygonizer.
    ''' </summary>
    ''' <param name="lineString">The linestring to add.</param>
    Public Shared Sub addLineString(ByVal lineString As NetTopologySuite.Geometries.LineString, ByVal polygonizer As NetTopologySuite.Operation.Polygonize.Polygonizer)


        'First, recreate the line string in case we are handling a CoordinateArrayList
        'which can contain invalid duplicate points
        lineString = lineString.Factory.CreateLineString(lineString.CoordinateSequence)

        'Then, add a point to make the linestring a ring
        Dim point As NetTopologySuite.Geometries.Point = lineString.Factory.CreatePoint(lineString.GetCoordinateN(0))

        ' The union with a point that lies on the line runs the linework through overlay. Overlay
        ' splits the line where it crosses itself, so the Polygonizer gets noded segments and can
        ' form faces.
        Dim lines As NetTopologySuite.Geometries.Geometry = lineString.Union(point)

        'Polygonizer will dedupe each linestring
        polygonizer.Add(lines)
    End Sub

    ''' <summary>
    ''' Turns the input points into a closed 2D ring and returns them as Point3D values. The output
    ''' has one more point than the input, because the first point is repeated at the end.
    ''' </summary>
    Public Shared Function FixIntersectingPointList(ByVal points As List(Of devDept.Geometry.Point3D)) As List(Of devDept.Geometry.Point3D)

        ' Any failure returns the input list unchanged. This covers an empty list, where
        ' points.First throws, and too few points for a LinearRing.
        Try
            Dim newPointList As New List(Of devDept.Geometry.Point3D)
            Dim cList As New List(Of NetTopologySuite.Geometries.Coordinate)
            'convert point list to ring
            For Each curPoint As devDept.Geometry.Point3D In points
                ' Only X and Y are carried over, so the input Z values are not used in the ring.
                cList.Add(New NetTopologySuite.Geometries.Coordinate(curPoint.X, curPoint.Y))
            Next
            'add first point to end of list
            cList.Add(New NetTopologySuite.Geometries.Coordinate(points.First.X, points.First.Y))

            ' The extra coordinate added just above closes the ring: a LinearRing needs its first
            ' and last coordinates to be equal.
            Dim lring As New NetTopologySuite.Geometries.LinearRing(cList.ToArray)

            Dim lineString As NetTopologySuite.Geometries.LineString
            Dim zDefault As Double
            ' The ring is wrapped in a Polygon and read back through ExteriorRing, and the output
            ' list is built from that ring.
            Dim polygon As New NetTopologySuite.Geometries.Polygon(lring)
            lineString = polygon.ExteriorRing
            zDefault = 0.0

            ' zDefault starts at 0 and then holds the last non-NaN Z seen. A coordinate with NaN Z
            ' is given the most recent real Z, or 0 if none has appeared yet.
            For Each c As NetTopologySuite.Geometries.Coordinate In lineString.Coordinates
                If Double.IsNaN(c.Z) Then
                    c.Z = zDefault
                Else
                    zDefault = c.Z
                End If

                newPointList.Add(New devDept.Geometry.Point3D(c.X, c.Y, c.Z))

            Next

            ' The last point equals the first, so callers get a closed point list.
            Return newPointList
        Catch ex As Exception
            'there's been a problem, just return the original points
            Return points
        End Try
    End Function

    ''' <summary>
    ''' Returns True when curEdge has more than one recorded intersection against the edges in
    ''' edgeList. Intersections among the edgeList edges themselves are not tested, because the
    ''' sweep compares the two lists only against each other.
    ''' </summary>
    Public Shared Function isEdgeIntersect(ByVal curEdge As NetTopologySuite.GeometriesGraph.Edge, ByVal edgeList As List(Of NetTopologySuite.GeometriesGraph.Edge)) As Boolean

        Dim buildingEdges As New List(Of NetTopologySuite.GeometriesGraph.Edge)
        buildingEdges.Add(curEdge)
        Dim sourceSegments As New NetTopologySuite.GeometriesGraph.Index.SimpleMCSweepLineIntersector
        Dim lineIntersector As NetTopologySuite.Algorithm.LineIntersector = New RobustLineIntersector
        ' The two flags set includeProper to True and recordIsolated to False, so proper crossings
        ' are kept and isolated intersections are not recorded.
        Dim segmentIntersector = New NetTopologySuite.GeometriesGraph.Index.SegmentIntersector(lineIntersector, True, False)

        ' The intersections found are added to each Edge's own EdgeIntersectionList. That means
        ' curEdge itself is changed, and it keeps what earlier calls recorded.
        sourceSegments.ComputeIntersections(buildingEdges, edgeList, segmentIntersector)

        For i As Integer = 0 To buildingEdges.Count - 1

            Dim edge As NetTopologySuite.GeometriesGraph.Edge = buildingEdges(i)
            Dim intersections As NetTopologySuite.GeometriesGraph.EdgeIntersectionList = edge.EdgeIntersectionList
            ' A single shared point, such as a common end vertex, gives one entry and does not
            ' count. A second entry is needed before True is returned.
            If intersections.Count > 1 Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Builds "codeA|codeB|layerIndex|isBottomBreakline|isOmitted", with the Booleans written as
    ''' True or False. For example, code1 "L2" and code2 "E1" give "E1|L2|…". An L code, in either
    ''' case and in either argument, is always moved to the second position.
    ''' </summary>
    Public Shared Function GetSubBreaklineID(ByVal code1 As String, ByVal code2 As String, ByVal layerIndex As String, ByVal isBottomBreakline As Boolean, ByVal isOmitted As Boolean) As String
        Dim id As String

        If code1.Length > 0 And code2.Length > 0 Then
            ' The L test looks at the first character of either code without regard to case. It is
            ' reached only when both codes are non-empty, because Substring(0, 1) needs at least
            ' one character.
            If code1.Substring(0, 1).ToUpper = "L" Or code2.Substring(0, 1).ToUpper = "L" Then
                id = code2 & "|" & code1 & "|" & layerIndex & "|" & isBottomBreakline & "|" & isOmitted
            Else
                id = code1 & "|" & code2 & "|" & layerIndex & "|" & isBottomBreakline & "|" & isOmitted
            End If
        End If


        Return id
    End Function

    ''' <summary>
    ''' Appends to the caller's ByRef lists rather than replacing them, so whatever they already
    ''' hold is kept.
    ''' </summary>
    Public Shared Sub ConvertBELVETECToEyeshot(ByVal triList As List(Of ardLibraries.BELVETECGeom.triangle), ByVal pointsList As List(Of ardLibraries.BELVETECGeom.point), ByRef newTriList As List(Of devDept.Geometry.IndexTriangle), ByRef newPointsList As List(Of devDept.Geometry.Point3D), ByVal performTransform As Boolean, ByVal removeIndex As Integer)

        ' The upper bound is Count - removeIndex. With 1, every triangle is copied. With 2, the
        ' last triangle is left out. With 0, the index runs one past the end and triList(i)
        ' throws.
        For i = 0 To triList.Count - removeIndex
            Dim curTri As ardLibraries.BELVETECGeom.triangle = triList(i)
            newTriList.Add(New devDept.Geometry.IndexTriangle(curTri.V1, curTri.V2, curTri.V3))
        Next

        For Each curPoint As ardLibraries.BELVETECGeom.point In pointsList
            ' Points with Z exactly 0 are not copied. The triangles still hold their original V1,
            ' V2 and V3 indices.
            If Not curPoint.Z = 0 Then
                If performTransform Then
                    ' Subtracting the viewer manager's X and Y transform moves world coordinates
                    ' into the viewer's local frame.
                    newPointsList.Add(New devDept.Geometry.Point3D(curPoint.X - BELVETECViewerSession.curViewerManager.XTransform, curPoint.Y - BELVETECViewerSession.curViewerManager.YTransform, curPoint.Z))
                Else
                    newPointsList.Add(New devDept.Geometry.Point3D(curPoint.X, curPoint.Y, curPoint.Z))
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Copies every point in order, with no filtering. By default X and Y are shifted into the
    ''' viewer frame by subtracting XTransform and YTransform. Pass False to keep world coordinates.
    ''' </summary>
    Public Shared Function ConvertAJEBGEOMPointsToPoint3D(ByVal pointsList As List(Of ardLibraries.BELVETECGeom.point), Optional ByVal transformPoints As Boolean = True) As List(Of devDept.Geometry.Point3D)
        Dim newPointsList As New List(Of devDept.Geometry.Point3D)

        For Each curPoint As ardLibraries.BELVETECGeom.point In pointsList
            If transformPoints Then
                newPointsList.Add(New devDept.Geometry.Point3D(curPoint.X - BELVETECViewerSession.curViewerManager.XTransform, curPoint.Y - BELVETECViewerSession.curViewerManager.YTransform, curPoint.Z))
            Else
                newPointsList.Add(New devDept.Geometry.Point3D(curPoint.X, curPoint.Y, curPoint.Z))
            End If

        Next

        Return newPointsList
    End Function

    ''' <summary>
    ''' The ID has exactly four pipe-separated fields, "code1|code2|layerNo|material", and
    ''' GetMaterialByID relies on that count.
    ''' </summary>
    Public Shared Function GetRegionID(ByVal regionData As BELVETECSectionLayer) As String

        Dim id As String = ""
        id = regionData.layerData.parent.code1 & "|" & regionData.layerData.parent.code2 & "|" & regionData.layerData.layerNo & "|" & regionData.layerData.material

        Return id
    End Function

    ''' <summary>
    ''' "A|B|3|Clay" splits into four parts and returns "Clay". An ID with any other number of parts
    ''' returns an empty string, and so does a material that itself contains a pipe.
    ''' </summary>
    Public Shared Function GetMaterialByID(ByVal id As String) As String
        Dim splitArray() As String = id.Split("|"c)
        ' Only an exact count of four is accepted. Sub-breakline IDs from GetSubBreaklineID have
        ' five fields and give an empty string here.
        If splitArray.Length = 4 Then
            Return splitArray(3)
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the distinct, non-empty string names in their first-seen order. Strings whose type
    ''' from LANTERIXApi.Strings.returnStringType is 2 are left out unless isModelBuilderModel is
    ''' True.
    ''' </summary>
    Public Shared Function GetIncludedLANTERIXStrings(ByVal designStrings As List(Of BELVETECGeom.featureLine), ByVal isModelBuilderModel As Boolean) As List(Of String)
        Dim includedStringsList As New List(Of String)

        For Each curString As BELVETECGeom.featureLine In designStrings
            If Not curString.stringName = "" Then
                Dim includeString As Boolean = True
                ' The type check runs before the duplicate check, but both only clear
                ' includeString, so their order does not change the result.
                If LANTERIXApi.Strings.returnStringType(curString.stringName) = 2 And isModelBuilderModel = False Then
                    includeString = False
                End If
                ' List.Contains makes this linear per string, which is fine for short design
                ' string lists.
                If includedStringsList.Contains(curString.stringName) Then
                    includeString = False
                End If
                If includeString = True Then
                    includedStringsList.Add(curString.stringName)
                End If

            End If

        Next

        Return includedStringsList

    End Function

    ''' <summary>
    ''' Puts every point of every design string into one 2D KdTree, keyed by X and Y, with each
    ''' point's code kept in UserData. IsRegionRemovedFromModel queries it through
    ''' getPointsFromKDTree.
    ''' </summary>
    Public Shared Function GetPointsModel(ByVal designStrings As List(Of BELVETECGeom.featureLine)) As KdTree(Of NetTopologySuite.Geometries.Point)
        ' A tolerance of 1e-7 means an insert within that distance of an existing node is merged
        ' into that node instead of adding a new one.
        Dim pointsModel As New KdTree(Of NetTopologySuite.Geometries.Point)(0.0000001)
        Dim lList As New List(Of BELVETECGeom.point)

        For Each curString As BELVETECGeom.featureLine In designStrings
            lList.AddRange(curString.pointList)
        Next

        For Each curPoint As BELVETECGeom.point In lList
            Dim p As New NetTopologySuite.Geometries.Point(New NetTopologySuite.Geometries.Coordinate(curPoint.X, curPoint.Y))
            ' The point code rides in UserData and is read back in getPointsFromKDTree as the code
            ' of the matched point.
            p.UserData = curPoint.code
            ' For coincident points, the first inserted Point keeps its data, so only the first
            ' point's code can be found at that location.
            Dim ptBefore = pointsModel.Insert(New NetTopologySuite.Geometries.Coordinate(curPoint.X, curPoint.Y), p)
        Next

        Return pointsModel

    End Function

    ''' <summary>
    ''' Projected points store the offset along the section in X and the elevation in Y.
    ''' section.computeXY receives that offset and the world X and Y fields to fill, and the
    ''' elevation becomes world Z.
    ''' </summary>
    Public Shared Function GetWorldPointFromProjected(ByVal section As clsSection2, ByVal curPoint As BELVETECGeom.point) As BELVETECGeom.point
        Dim worldPoint As New BELVETECGeom.point
        section.computeXY(curPoint.X, worldPoint.X, worldPoint.Y)
        worldPoint.Z = curPoint.Y
        Return worldPoint
    End Function

    ''' <summary>
    ''' Same mapping as the section-based overload, but the plan position comes from
    ''' LANTERIXApi.Alignments.returnPoint using the alignment name, the chainage and the projected
    ''' X as offset.
    ''' </summary>
    Public Shared Function GetWorldPointFromProjected(ByVal alignmentName As String, ByVal chainage As Double, ByVal curPoint As BELVETECGeom.point) As BELVETECGeom.point
        Dim worldPoint As BELVETECGeom.point
        LANTERIXApi.Alignments.returnPoint(alignmentName, chainage, curPoint.X, worldPoint)
        worldPoint.Z = curPoint.Y
        Return worldPoint
    End Function

    ''' <summary>
    ''' Returns one point per input point, as (offset, input Z, 0), so X holds a signed offset and Y
    ''' an elevation. The first point uses firstOffset, signed by leftCode. Every later point uses
    ''' offsetDistance + firstOffset, signed by leftOffset, so all later points share one offset.
    ''' </summary>
    Public Shared Function GetProjectXSectionProfile(ByVal alignmentName As String, ByVal offsetDistance As Double, ByVal pointsList As List(Of BELVETECGeom.point), ByVal leftCode As Boolean, ByVal leftOffset As Boolean, ByVal firstOffset As Double) As List(Of BELVETECGeom.point)
        ' The sign is set before the sum, so it changes the magnitude. Distance 3 and firstOffset
        ' 2 give a later offset of 5 when leftOffset is False, but -3 + 2 = -1 and then -1 when it
        ' is True.
        If leftOffset Then
            offsetDistance = -Math.Abs(offsetDistance)
        Else
            offsetDistance = Math.Abs(offsetDistance)
        End If
        Dim FirstPoint As Boolean
        FirstPoint = True
        Dim newPoint As BELVETECGeom.point
        Dim transformedPointsList As New List(Of BELVETECGeom.point)

        For Each pPoint In pointsList
            Dim useLeft As Boolean
            useLeft = True

            Dim newOffset As Double
            ' FirstPoint is True only on the first pass, so only the first point takes firstOffset
            ' alone.
            If FirstPoint Then
                newOffset = firstOffset
            Else
                newOffset = offsetDistance + firstOffset
            End If


            ' Math.Abs discards the sign of the sum and the chosen side flag sets it again.
            ' Negative means left.
            If Not FirstPoint Then
                If leftOffset Then
                    newOffset = -Math.Abs(newOffset)
                Else
                    newOffset = Math.Abs(newOffset)
                End If
            Else
                If leftCode Then
                    newOffset = -Math.Abs(newOffset)
                Else
                    newOffset = Math.Abs(newOffset)
                End If
            End If


            ' The input X and Y are not used; only Z is carried over.
            transformedPointsList.Add(New BELVETECGeom.point(newOffset, pPoint.Z, 0))

            FirstPoint = False
        Next

        Return transformedPointsList

    End Function

    ''' <summary>
    ''' Asks LANTERIXApi.Alignments.returnOffset for the signed offset of the plan point (X, Y) from
    ''' the named alignment. It returns (offset, Z, 0), the projected form that
    ''' GetWorldPointFromProjected turns back into world coordinates.
    ''' </summary>
    Public Shared Function GetProjectedPoint(ByVal alignmentName As String, ByVal curPoint As BELVETECGeom.point) As BELVETECGeom.point
        Dim transformedPointsList As New List(Of BELVETECGeom.point)
        Dim newOffset As Double

        newOffset = LANTERIXApi.Alignments.returnOffset(alignmentName, curPoint.X, curPoint.Y)
        Return New BELVETECGeom.point(newOffset, curPoint.Z, 0)

    End Function

    ''' <summary>
    ''' Returns False, meaning the region is still present, only when exactly two matches are
    ''' counted near the region's Code1 and Code2 design points within tolerance. The count is of
    ''' matches, not of design points. One match each gives 2, but two near Code1 and none near
    ''' Code2 also give 2. Any exception gives True.
    ''' </summary>
    Public Shared Function IsRegionRemovedFromModel(ByVal curRegion As BELVETECSubRegion, ByVal PointsModel As KdTree(Of NetTopologySuite.Geometries.Point), Optional ByVal tolerance As Double = 0.001) As Boolean

        Try
            Dim pointCount As Integer = 0


            Dim Code1DesignPoint As BELVETECGeom.point
            Code1DesignPoint = curRegion.GetCode1DesignPoint

            Dim Code2DesignPoint As BELVETECGeom.point
            Code2DesignPoint = curRegion.GetCode2DesignPoint

            ' A missing design point adds nothing to the count, so a region with either design
            ' point Nothing can reach 2 only through extra matches at the other point.
            If Not Code1DesignPoint Is Nothing Then
                Dim lList As List(Of BELVETECGeom.point) = getPointsFromKDTree(Code1DesignPoint, tolerance, PointsModel)
                For Each matchedPoint As BELVETECGeom.point In lList
                    If matchedPoint.code = Code1DesignPoint.code Then
                        pointCount = pointCount + 1
                    Else
                        ' A design point coded LDUM or RDUM also matches a model point coded
                        ' "C.L." at the same location.
                        If Code1DesignPoint.code = "LDUM" Or Code1DesignPoint.code = "RDUM" Then
                            If matchedPoint.code = "C.L." Then
                                pointCount = pointCount + 1
                            End If
                        End If

                    End If
                Next

            End If

            If Not Code2DesignPoint Is Nothing Then
                Dim lList As List(Of BELVETECGeom.point) = getPointsFromKDTree(Code2DesignPoint, tolerance, PointsModel)
                For Each matchedPoint As BELVETECGeom.point In lList
                    If matchedPoint.code = Code2DesignPoint.code Then
                        pointCount = pointCount + 1
                    Else
                        If Code2DesignPoint.code = "LDUM" Or Code2DesignPoint.code = "RDUM" Then
                            If matchedPoint.code = "C.L." Then
                                pointCount = pointCount + 1
                            End If
                        End If

                    End If
                Next
            End If

            ' Three or more matches, for example duplicates at one location that the KdTree did
            ' not merge, also count as removed.
            If pointCount = 2 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            ' Errors from the region accessors or the tree query are treated as removed.
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Searches a square box of half-width tolerance around curPoint. With tolerance 0.001 around
    ''' (10, 5), the box runs from (9.999, 4.999) to (10.001, 5.001). This is a box test, not a
    ''' circle, so corner points up to tolerance times √2 away still match.
    ''' </summary>
    Public Shared Function getPointsFromKDTree(ByVal curPoint As BELVETECGeom.point, ByVal tolerance As Double, ByVal KdTree As KdTree(Of NetTopologySuite.Geometries.Point)) As List(Of BELVETECGeom.point)
        Dim pList As New List(Of BELVETECGeom.point)

        Dim x1 As Double = CDbl(curPoint.X) - tolerance
        Dim x2 As Double = CDbl(curPoint.X) + tolerance
        Dim y1 As Double = CDbl(curPoint.Y) - tolerance
        Dim y2 As Double = CDbl(curPoint.Y) + tolerance

        ' Envelope normalizes the two corners, so giving the minimum corner first is not required,
        ' but tolerance must not be negative.
        Dim env As New NetTopologySuite.Geometries.Envelope(New NetTopologySuite.Geometries.Coordinate(x1, y1), New NetTopologySuite.Geometries.Coordinate(x2, y2))

        Dim ResultList As ICollection(Of NetTopologySuite.Index.KdTree.KdNode(Of NetTopologySuite.Geometries.Point))
        ResultList = KdTree.Query(env)

        For Each pn As NetTopologySuite.Index.KdTree.KdNode(Of NetTopologySuite.Geometries.Point) In ResultList
            ' X and Y come from the node. Z comes from the stored Point, which GetPointsModel
            ' builds from X and Y only. The code comes from UserData.
            pList.Add(New BELVETECGeom.point(pn.X, pn.Y, pn.Data.Z, pn.Data.UserData))
        Next

        Return pList
    End Function


    Public Shared Sub ExportSubModelIFC(ByVal modelName As String, ByVal description As String, ByVal filePath As String, ByVal originZero As Boolean)

    End Sub

    ''' <summary>
    ''' Writes two lines per breakline. The first is "S" followed by the start vertex and " SUB",
    ''' and the second is the end vertex. V1 and V2 index into pointList, so an index out of range
    ''' throws and the Using block closes the partly written file.
    ''' </summary>
    Public Shared Sub CreateFLTFile(fileName As String, pointList As List(Of BELVETECGeom.point), breaklines As List(Of BELVETECGeom.breakline))


        Using sw As New IO.StreamWriter(fileName)
            sw.WriteLine("# Breakline file created by Civil Site Design")
            For Each blCurBreakline As BELVETECGeom.breakline In breaklines
                Dim v1 = pointList(blCurBreakline.V1)
                Dim v2 = pointList(blCurBreakline.V2)

                ' Doubles are turned into text with the current culture, so the decimal separator
                ' follows the machine's locale.
                sw.WriteLine("S" & v1.X & " " & v1.Y & " " & v1.Z & " SUB")
                sw.WriteLine(v2.X & " " & v2.Y & " " & v2.Z)
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Deletes the CAD entities tagged "AJEBSUBPOLY|" plus the model name, then queues one 3D
    ''' polyline per non-omitted breakline under the same tag. It creates the layers used and then
    ''' draws. A Nothing model only clears the shared queue and draws nothing.
    ''' </summary>
    Public Shared Sub CreateUpdateCADPolylines(curModel As BELVETECSubModel, style As SubgradeLayerExportStyle)
        Dim lList As New List(Of String)
        If Not curModel Is Nothing Then
            ' Removing the old tagged polylines first keeps repeated calls from leaving duplicates
            ' in the drawing.
            ardLibraries.AJEBCADManager.deleteEntities("AJEBSUBPOLY|" + curModel.ModelName)
        End If
        ' entititesToCreate is shared across callers, so it is cleared before entities are queued
        ' for this model.
        ardLibraries.AJEBCADManager.entititesToCreate.Clear()

        If Not curModel Is Nothing Then
            ' Generated, user and surface-resolve breaklines are all handled the same way.
            For Each curSubstring In curModel.SubStringList
                Dim lAllLines As New List(Of BELVETECSubBreakline)
                lAllLines.AddRange(curSubstring.SubBreaklinesList)
                lAllLines.AddRange(curSubstring.UserSubBreaklinesList)
                lAllLines.AddRange(curSubstring.SubBreaklinesSurfaceResolveList)
                For Each curBreakline In lAllLines
                    If Not curBreakline.IsOmitted Then
                        Dim lPoints As New List(Of BELVETECGeom.point)
                        For Each curPoint As BELVETECGeom.point In curBreakline.PointsList
                            ' The viewer transform is added back here, which reverses the
                            ' subtraction in ConvertAJEBGEOMPointsToPoint3D and returns the points
                            ' to world coordinates for CAD.
                            lPoints.Add(New BELVETECGeom.point(curPoint.X + BELVETECViewerSession.curViewerManager.XTransform, curPoint.Y + BELVETECViewerSession.curViewerManager.YTransform, curPoint.Z))
                        Next

                        Dim curRegion As BELVETECSubRegion = curSubstring.GetRegionUsingID(curBreakline.RegionID)
                        If Not curRegion Is Nothing Then
                            Dim clPair As BELVETECSubCodePairStyle
                            ' Unlike GetSubBreaklineID, only Code1 is checked here, for an
                            ' uppercase L, and only when it has more than one character. Otherwise
                            ' clPair stays Nothing and the layer falls back to "0" before the
                            ' style override.
                            If curRegion.Code1.Length > 1 Then
                                If curRegion.Code1.Substring(0, 1) = "L" Then
                                    clPair = curSubstring.ParentSubModel.GetSectionStyle.GetCodePairStyle(curRegion.Code2, curRegion.Code1, curRegion.LayerIndex, False)
                                Else
                                    clPair = curSubstring.ParentSubModel.GetSectionStyle.GetCodePairStyle(curRegion.Code1, curRegion.Code2, curRegion.LayerIndex, False)
                                End If
                            End If

                            Dim clName As String = "0"
                            If Not clPair Is Nothing Then
                                clName = clPair.CadLayer
                            End If

                            ' The export style can override the layer chosen from the code pair.
                            ' An empty result falls back to "0".
                            clName = style.GetLayerName(curRegion, clName)
                            If clName = "" Then clName = "0"
                            If lList.Contains(clName) = False Then
                                lList.Add(clName)
                            End If

                            'Create polyline
                            Dim newPolyline As New ardLibraries.AJEBCADEntity_Polyline3D(lPoints, clName,
                                                                           "AJEBSUBPOLY|" + curModel.ModelName)
                            ' Breaklines without a matching region go straight onto layer "0" with
                            ' no style override. Their layer name is not added to lList.
                            ardLibraries.AJEBCADManager.entititesToCreate.Add(newPolyline)
                        Else
                            'Create polyline
                            Dim newPolyline As New ardLibraries.AJEBCADEntity_Polyline3D(lPoints, "0",
                                                                           "AJEBSUBPOLY|" + curModel.ModelName)
                            ardLibraries.AJEBCADManager.entititesToCreate.Add(newPolyline)
                        End If


                    End If
                Next
            Next
        End If


        ' Layers are created before drawing so that every queued polyline's layer exists when it
        ' is drawn.
        If ardLibraries.AJEBCADManager.entititesToCreate.Count > 0 Then
            AJEBCADUtilities.createLayers(lList)
            ardLibraries.AJEBCADManager.drawEntites()

        End If
    End Sub

    ''' <summary>
    ''' Adds one LinearPath per non-omitted breakline to the viewport, then regenerates and sets an
    ''' isometric, zoom-fitted view. The view reset runs even when curModel is Nothing. Existing
    ''' viewport entities are not removed, so repeated calls add more paths.
    ''' </summary>
    Public Shared Sub DrawInEyeshotViewport(curModel As BELVETECSubModel, flatten As Boolean, ByRef Viewport As devDept.Eyeshot.Control.Design)
        Dim linearPathsList As New List(Of devDept.Eyeshot.Entities.LinearPath)

        Dim lList As New List(Of String)
        If Not curModel Is Nothing Then
            ' The local settings file is read again on every call, and its XTransform and
            ' YTransform are used here instead of the viewer manager's transform used by the CAD
            ' export.
            BELVETECVisualisation.RefreshFilePath = ardLibraries.modPublics.zdat.filePaths.datafolder + "modelViewer.dat"
            BELVETECVisLocalMVSettings.read(BELVETECVisualisation.RefreshFilePath)

            For Each curSubstring In curModel.SubStringList
                Dim lAllLines As New List(Of BELVETECSubBreakline)
                lAllLines.AddRange(curSubstring.SubBreaklinesList)
                lAllLines.AddRange(curSubstring.UserSubBreaklinesList)
                lAllLines.AddRange(curSubstring.SubBreaklinesSurfaceResolveList)
                For Each curBreakline In lAllLines
                    If Not curBreakline.IsOmitted Then
                        Dim lPoints As New List(Of ardLibraries.BELVETECGeom.point)
                        For Each curPoint As ardLibraries.BELVETECGeom.point In curBreakline.PointsList
                            If flatten Then
                                ' When flatten is set, Z is forced to 0, giving a plan view of the
                                ' breaklines.
                                lPoints.Add(New ardLibraries.BELVETECGeom.point(curPoint.X + BELVETECVisLocalMVSettings.XTransform, curPoint.Y + BELVETECVisLocalMVSettings.YTransform, 0))

                            Else
                                lPoints.Add(New ardLibraries.BELVETECGeom.point(curPoint.X + BELVETECVisLocalMVSettings.XTransform, curPoint.Y + BELVETECVisLocalMVSettings.YTransform, curPoint.Z))
                            End If

                        Next

                        Dim curRegion As BELVETECSubRegion = curSubstring.GetRegionUsingID(curBreakline.RegionID)
                        If Not curRegion Is Nothing Then
                            Dim clPair As BELVETECSubCodePairStyle
                            ' The layer is chosen from the section style's code pair by the same
                            ' rule as the CAD export, but the export style override is not applied
                            ' here.
                            If curRegion.Code1.Length > 1 Then
                                If curRegion.Code1.Substring(0, 1) = "L" Then
                                    clPair = curSubstring.ParentSubModel.GetSectionStyle.GetCodePairStyle(curRegion.Code2, curRegion.Code1, curRegion.LayerIndex, False)
                                Else
                                    clPair = curSubstring.ParentSubModel.GetSectionStyle.GetCodePairStyle(curRegion.Code1, curRegion.Code2, curRegion.LayerIndex, False)
                                End If
                            End If

                            Dim clName As String = "0"
                            If Not clPair Is Nothing Then
                                clName = clPair.CadLayer
                            End If
                            If clName = "" Then clName = "0"
                            If lList.Contains(clName) = False Then
                                lList.Add(clName)
                            End If

                            'Create Eyeshot layer if it doesn't exist
                            Viewport.Layers.AddOrReplace(New devDept.Eyeshot.Layer(clName))
                            ' Z was already zeroed when flatten is set, so flattening again here
                            ' gives the same result.
                            Dim newPoint3DList As New List(Of devDept.Geometry.Point3D)
                            For Each curPoint In lPoints
                                If flatten Then
                                    newPoint3DList.Add(New devDept.Geometry.Point3D(curPoint.X, curPoint.Y, 0))
                                Else
                                    newPoint3DList.Add(New devDept.Geometry.Point3D(curPoint.X, curPoint.Y, curPoint.Z))
                                End If

                            Next

                            Dim linearPath = New devDept.Eyeshot.Entities.LinearPath(newPoint3DList)
                            linearPath.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
                            linearPath.Color = System.Drawing.Color.White
                            linearPath.LayerName = clName
                            linearPath.LineWeightMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
                            linearPath.LineWeight = 2

                            linearPathsList.Add(linearPath)
                        Else
                            ' Paths with no region get no LayerName, so their byLayer colour and
                            ' weight come from whatever layer the entity already has by default.
                            Dim newPoint3DList As New List(Of devDept.Geometry.Point3D)

                            For Each curPoint In lPoints
                                If flatten Then
                                    newPoint3DList.Add(New devDept.Geometry.Point3D(curPoint.X, curPoint.Y, 0))
                                Else
                                    newPoint3DList.Add(New devDept.Geometry.Point3D(curPoint.X, curPoint.Y, curPoint.Z))
                                End If
                            Next

                            Dim linearPath = New devDept.Eyeshot.Entities.LinearPath(newPoint3DList)
                            linearPath.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
                            linearPath.Color = System.Drawing.Color.White
                            linearPath.LineWeightMethod = devDept.Eyeshot.Entities.colorMethodType.byLayer
                            linearPath.LineWeight = 2

                            linearPathsList.Add(linearPath)
                        End If

                    End If
                Next
            Next
        End If
        ' The paths are added in one batch and Regen is called once, which is cheaper than adding
        ' and regenerating each path.
        Viewport.Entities.AddRange(linearPathsList)
        Viewport.Entities.Regen()
        ' The view is set and fitted after Regen, so ZoomFit uses the bounds of the new entities.
        ' Invalidate then asks for a repaint.
        Viewport.ActiveViewport.SetView(devDept.Eyeshot.viewType.Isometric)
        Viewport.ActiveViewport.ZoomFit()
        Viewport.Invalidate()

    End Sub

End Class
