' Builds Eyeshot meshes for a katoSurface and supplies the 2D containment and boundary-extraction
' helpers used around those meshes. computeMesh copies the given points and triangles into a Mesh,
' can colour each triangle by its mean elevation, and writes the mesh, lists and status back onto
' the surface object. The containment helpers walk a polygon list in order: a match on the first
' polygon sets the result, and later matches can cancel it, so the order of the list changes the
' answer. The two boundary readers split one ordered segment list into closed rings wherever a
' segment's end X differs from the next segment's start X.
Partial Public Class jalvotecSurfaceUtilities

    ''' <summary>
    ''' Both branches leave curSurface holding a non-selectable Mesh tagged as a base or design
    ''' surface, plus its point and triangle lists, with status good and surfaceMeshCreated set. Any
    ''' exception is logged under the surface name and sets status to failed, even if some surface
    ''' fields were already overwritten.
    ''' </summary>
    Public Shared Sub computeMesh(ByVal pointList As List(Of devDept.Geometry.Point3D), ByVal triangleList As List(Of devDept.Geometry.IndexTriangle), ByRef curSurface As katoSurface, ByVal returnSmoothTriangle As Boolean, Optional ByVal codeList As List(Of String) = Nothing)
        Dim myPointList2 As New List(Of devDept.Geometry.Point3D)
        Dim myPointList3 As New List(Of devDept.Geometry.Point3D)
        Dim myTriangleList As New List(Of devDept.Geometry.IndexTriangle)

        Try

            ' The smooth branch swaps each IndexTriangle for a ColorSmoothTriangle that carries
            ' its own colour. The other branch keeps the caller's triangles as they are.
            If returnSmoothTriangle = True Then
                ' When no analysis is registered under the surface name, a new default item is
                ' used, so colouring still happens rather than failing.
                Dim curSAItem As BELVETECSurfaceAnalysisItem = BELVETECSurfaceAnalysisManager.GetSurfaceAnalysis(curSurface.surfaceName)
                If curSAItem Is Nothing = True Then
                    curSAItem = New BELVETECSurfaceAnalysisItem
                End If
                Dim triangleSmoothList As New List(Of devDept.Geometry.ColorSmoothTriangle)
                For Each curtriangle As devDept.Geometry.IndexTriangle In triangleList
                    ' The colour comes from the triangle's mean vertex Z. For example, vertex Z
                    ' values 10, 12 and 14 give 12, which then passes through
                    ' returnPreExaggeratedZ before the colour lookup.
                    Dim meanZ = (pointList.Item(curtriangle.V1).Z + pointList.Item(curtriangle.V2).Z + pointList.Item(curtriangle.V3).Z) / 3
                    meanZ = BELVETECVisualisation.returnPreExaggeratedZ(meanZ)
                    triangleSmoothList.Add(New devDept.Geometry.ColorSmoothTriangle(curtriangle.V1, curtriangle.V2, curtriangle.V3, curSAItem.GetColor(meanZ)))
                    myTriangleList.Add(curtriangle)
                Next

                For Each curPoint In pointList
                    ' The mesh receives fresh Point3D copies, while myPointList3 keeps the
                    ' caller's own point objects for curSurface.pointList.
                    myPointList2.Add(New devDept.Geometry.Point3D(curPoint.X, curPoint.Y, curPoint.Z))
                    myPointList3.Add(curPoint)
                Next

                ' The sizes passed here are last indices, that is count minus one, taken from
                ' UBound. The Vertices and Triangles arrays assigned below are what the mesh ends
                ' up holding.
                Dim surfaceMesh As New devDept.Eyeshot.Entities.Mesh(UBound(myPointList2.ToArray), UBound(triangleSmoothList.ToArray), devDept.Eyeshot.Entities.Mesh.natureType.Smooth)

                surfaceMesh.NormalAveragingMode = devDept.Eyeshot.Entities.Mesh.normalAveragingType.None
                surfaceMesh.EdgeStyle = devDept.Eyeshot.Entities.Mesh.edgeStyleType.None
                surfaceMesh.LightWeight = True
                surfaceMesh.Selectable = False

                surfaceMesh.Vertices = myPointList2.ToArray
                surfaceMesh.Triangles = triangleSmoothList.ToArray
                ' Only this branch stores the coloured triangle list on the surface. In the plain
                ' branch, smoothTriangleList is left as it was.
                curSurface.smoothTriangleList = triangleSmoothList
                curSurface.eyeShotMesh = surfaceMesh
                curSurface.status = jalvotecEnums.status.good
                curSurface.surfaceMeshCreated = True


                ' EntityData marks the entity as a base or design surface, so later code can tell
                ' the two apart. Every other MVSBase field is left as an empty string.
                If curSurface.isBaseSurface = True Then
                    surfaceMesh.EntityData = New MVSBase("", "", MVSType.BaseSurface, "", "", "")
                Else
                    surfaceMesh.EntityData = New MVSBase("", "", MVSType.DesignSurface, "", "", "")
                End If

                curSurface.pointList = myPointList3
                curSurface.triangleList = myTriangleList
            Else

                ' The point copying here matches the smooth branch. The triangle list is copied
                ' element by element into a new list before it is stored on the surface.
                For Each curPoint In pointList
                    myPointList2.Add(New devDept.Geometry.Point3D(curPoint.X, curPoint.Y, curPoint.Z))
                    myPointList3.Add(curPoint)
                Next
                For Each curTriangle In triangleList
                    myTriangleList.Add(curTriangle)
                Next


                Dim surfaceMesh As New devDept.Eyeshot.Entities.Mesh(UBound(myPointList2.ToArray), UBound(triangleList.ToArray), devDept.Eyeshot.Entities.Mesh.natureType.Smooth)

                surfaceMesh.NormalAveragingMode = devDept.Eyeshot.Entities.Mesh.normalAveragingType.None
                surfaceMesh.EdgeStyle = devDept.Eyeshot.Entities.Mesh.edgeStyleType.None
                surfaceMesh.LightWeight = True

                surfaceMesh.Vertices = myPointList2.ToArray
                ' The mesh is given the caller's triangles directly, whereas
                ' curSurface.triangleList receives the copied list.
                surfaceMesh.Triangles = triangleList.ToArray
                surfaceMesh.Selectable = False

                curSurface.eyeShotMesh = surfaceMesh
                curSurface.surfaceMeshCreated = True
                curSurface.status = jalvotecEnums.status.good


                If curSurface.isBaseSurface = True Then
                    surfaceMesh.EntityData = New MVSBase("", "", MVSType.BaseSurface, "", "", "")
                Else
                    surfaceMesh.EntityData = New MVSBase("", "", MVSType.DesignSurface, "", "", "")
                End If
                curSurface.pointList = myPointList3
                curSurface.triangleList = myTriangleList
                ' codeList is stored only in the plain branch and only when one is supplied.
                ' Otherwise the surface keeps its existing codeList.
                If Not codeList Is Nothing Then
                    curSurface.codeList = codeList
                End If
            End If

        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Error building surface (2) " & curSurface.surfaceName & ": " & ex.Message)
            curSurface.status = jalvotecEnums.status.failed
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as any polygon intersects the segment. An empty list, or an exception
    ''' from Intersect, gives False.
    ''' </summary>
    Public Shared Function isSegmentIntersectPolygons(ByVal seg As devDept.Geometry.Segment2D, ByVal seachPolygons As List(Of devDept.Geometry.Polygon2D)) As Boolean

        Dim first As Boolean = True
        Dim inside As Boolean = False

        Try
            For Each polyGon As devDept.Geometry.Polygon2D In seachPolygons
                Dim ans As Boolean = polyGon.Intersect(seg)
                If ans = True Then Return True
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Counts as a hit when a search polygon contains checkPolyGon, or when it crosses that
    ''' polygon's first edge, from Points(0) to Points(1). A polygon with fewer than two points
    ''' throws on Points(1), which is caught, and the result is False.
    ''' </summary>
    Public Shared Function isPolygonInsidePolygons(ByVal checkPolyGon As devDept.Geometry.Polygon2D, ByVal seachPolygons As List(Of devDept.Geometry.Polygon2D)) As Boolean

        Dim first As Boolean = True
        Dim inside As Boolean = False

        Try
            For Each polyGon As devDept.Geometry.Polygon2D In seachPolygons
                Dim ans As Boolean = polyGon.IsPolygonInside(checkPolyGon)
                If ans = True Then Return True
                Dim ans2 As Boolean = polyGon.Intersect(New devDept.Geometry.Segment2D(checkPolyGon.Points(0), checkPolyGon.Points(1)))
                If ans2 = True Then Return True
            Next
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' The result depends on order. With treatAsSurfaceBoundaries True, the answer is True only
    ''' when the first polygon contains the point and no later one does. For example, an outer ring
    ''' followed by a hole gives False for a point in the hole. With it False, the answer is True
    ''' when any polygon contains the point. An exception falls through to the default False.
    ''' </summary>
    Public Shared Function isPointInPolygons(ByVal X As Double, ByVal Y As Double, ByVal seachPolygons As List(Of NetTopologySuite.Geometries.Polygon), Optional ByVal treatAsSurfaceBoundaries As Boolean = True) As Boolean

        Dim first As Boolean = True
        Dim inside As Boolean = False

        Try
            Dim checkPoint As New NetTopologySuite.Geometries.Point(X, Y)
            For Each polyGon As NetTopologySuite.Geometries.Polygon In seachPolygons
                If first = True Then
                    Dim ans As Boolean = polyGon.Contains(checkPoint)
                    If ans = True Then inside = True
                    first = False
                Else
                    ' For later polygons, a containing match clears inside under surface-boundary
                    ' rules whatever its previous value was. Without those rules, a match sets
                    ' inside to True.
                    Dim ans As Boolean = polyGon.Contains(checkPoint)
                    If ans = True Then
                        If inside = True Then
                            If treatAsSurfaceBoundaries = True Then inside = False
                        Else
                            If treatAsSurfaceBoundaries = True Then
                                inside = False
                            Else
                                inside = True
                            End If
                        End If
                    End If
                End If
            Next
            Return inside
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Follows the same first-sets, later-clears rule as the NetTopologySuite point test above,
    ''' using IsPolygonInside. An exception ends in False.
    ''' </summary>
    Public Shared Function isPolygonInPolygons(ByVal curPoly As devDept.Geometry.Polygon2D, ByVal seachPolygons As List(Of devDept.Geometry.Polygon2D), Optional ByVal treatAsSurfaceBoundaries As Boolean = True) As Boolean

        Dim first As Boolean = True
        Dim inside As Boolean = False

        Try
            For Each polyGon As devDept.Geometry.Polygon2D In seachPolygons
                If first = True Then
                    Dim ans As Boolean = polyGon.IsPolygonInside(curPoly)
                    If ans = True Then inside = True
                    first = False
                Else
                    Dim ans As Boolean = polyGon.IsPolygonInside(curPoly)
                    If ans = True Then
                        If inside = True Then
                            If treatAsSurfaceBoundaries = True Then inside = False
                        Else
                            If treatAsSurfaceBoundaries = True Then
                                inside = False
                            Else
                                inside = True
                            End If
                        End If
                    End If
                End If
            Next
            Return inside
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Follows the same order-dependent rule again, with segment intersection as the test. Under
    ''' surface-boundary rules, a segment that crosses the first polygon and any later one gives
    ''' False.
    ''' </summary>
    Public Shared Function doesSegInterseptPolygons(ByVal seg As devDept.Geometry.Segment2D, ByVal seachPolygons As List(Of devDept.Geometry.Polygon2D), Optional ByVal treatAsSurfaceBoundaries As Boolean = True) As Boolean

        Dim first As Boolean = True
        Dim inside As Boolean = False

        Try
            For Each polyGon As devDept.Geometry.Polygon2D In seachPolygons
                If first = True Then
                    Dim ans As Boolean = polyGon.Intersect(seg)
                    If ans = True Then inside = True
                    first = False
                Else
                    Dim ans As Boolean = polyGon.Intersect(seg)
                    If ans = True Then
                        If inside = True Then
                            If treatAsSurfaceBoundaries = True Then inside = False
                        Else
                            If treatAsSurfaceBoundaries = True Then
                                inside = False
                            Else
                                inside = True
                            End If
                        End If
                    End If
                End If
            Next
            Return inside
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' This is a single-boundary test on bdy.boundary. An exception, such as one from a null
    ''' boundary, falls through to False.
    ''' </summary>
    Public Shared Function isPointInBoundary(ByVal X As Double, ByVal Y As Double, ByVal bdy As BELVETECBoundary) As Boolean

        Dim inside As Boolean = False

        Try
            Dim checkPoint As New devDept.Geometry.Point2D(X, Y)
            If bdy.boundary.IsPointInside(checkPoint) = True Then Return True Else Return False
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Works on typed boundaries whose flags can force the answer early, so the first matching
    ''' flagged boundary in list order decides.
    ''' </summary>
    Public Shared Function isPointInPolygons(ByVal X As Double, ByVal Y As Double, ByVal seachPolygons As List(Of BELVETECBoundary), Optional ByVal treatAsSurfaceBoundaries As Boolean = True) As Boolean
        Dim inside As Boolean = False
        Dim hasBrother As Boolean = False
        Dim hasSurfaceBoundary As Boolean = False

        ' hasBrother is set when any boundary in the whole list has alwaysShow. It stops an
        ' outer-boundary hit from returning True at once when the surface rules are off.
        For Each curChk In seachPolygons
            If curChk.alwaysShow = True Then hasBrother = True
        Next

        Try
            Dim checkPoint As New devDept.Geometry.Point2D(X, Y)
            For Each polyGon As BELVETECBoundary In seachPolygons
                ' Once a boundary whose BdyType is not "Surface" is met, hasSurfaceBoundary stays
                ' True. That boundary and every one after it are skipped, and inside keeps the
                ' value it had at that point.
                If polyGon.BdyType <> "Surface" Then hasSurfaceBoundary = True
                If hasSurfaceBoundary = False Then
                    ' For an outer boundary, containing the point gives False if alwaysOuter is
                    ' set and otherwise sets inside. When the point is outside an alwaysOuter
                    ' boundary, the result is True straight away.
                    If polyGon.outerBDY = True Then
                        If polyGon.boundary.IsPointInside(checkPoint) = True Then
                            If polyGon.alwaysOuter = True Then
                                Return False
                            Else
                                inside = True
                                If treatAsSurfaceBoundaries = False Then
                                    If hasBrother = False Then
                                        Return True
                                    End If
                                End If
                            End If
                        Else
                            If polyGon.alwaysOuter = True Then
                                Return True
                            End If
                        End If
                    Else
                        ' For an inner boundary that contains the point, alwaysHide forces True
                        ' and alwaysShow forces False. Otherwise the same toggle used by the other
                        ' containment helpers applies.
                        If polyGon.boundary.IsPointInside(checkPoint) = True Then
                            If polyGon.alwaysHide = True Then
                                Return True
                            ElseIf polyGon.alwaysShow = True Then
                                Return False
                            Else
                                If inside = True Then
                                    If treatAsSurfaceBoundaries = True Then inside = False
                                Else
                                    If treatAsSurfaceBoundaries = True Then
                                        inside = False
                                    Else
                                        inside = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            ' If no flag forced an early return, the accumulated value is returned. An empty list
            ' gives False.
            Return inside
        Catch ex As Exception
            ' A failure is logged as a triangle-removal error, and the function then returns the
            ' default False.
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Error building surface (triangle removal): " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Consecutive segments are chained while one segment's P1.X equals the next segment's P0.X;
    ''' only X is compared. For example, (0,0)-(1,0), (1,0)-(1,1), (1,1)-(0,0), (5,5)-... closes the
    ''' ring (0,0),(1,0),(1,0),(1,1),(0,0) when it reaches the third segment.
    ''' </summary>
    Public Shared Function returnBoundaryTopologyNetPolygons(ByVal boundarySegments As List(Of devDept.Geometry.Segment3D)) As List(Of NetTopologySuite.Geometries.Polygon)

        Dim myPolys As New List(Of NetTopologySuite.Geometries.Polygon)
        Dim myCoords As New List(Of NetTopologySuite.Geometries.Coordinate)
        ' The loop stops one short of the end because each step looks ahead to sc + 1. With zero
        ' or one segments, it never runs and an empty list is returned.
        For sc = 0 To boundarySegments.Count - 2
            If boundarySegments(sc).P1.X = boundarySegments(sc + 1).P0.X Then
                myCoords.Add(New NetTopologySuite.Geometries.Coordinate(boundarySegments(sc).P0.X, boundarySegments(sc).P0.Y))
                myCoords.Add(New NetTopologySuite.Geometries.Coordinate(boundarySegments(sc).P1.X, boundarySegments(sc).P1.Y))
            Else
                ' At a break, the segment's own endpoints are not added. The ring is closed by
                ' repeating the first coordinate, so the closing segment is represented by that
                ' repeat.
                Try
                    ' An empty run makes myCoords(0) throw, and LinearRing rejects rings that are
                    ' too short or open. Both failures are swallowed, that run is dropped, and the
                    ' buffer is still cleared.
                    myCoords.Add(New NetTopologySuite.Geometries.Coordinate(myCoords(0).X, myCoords(0).Y))
                    Dim topoRing As New NetTopologySuite.Geometries.LinearRing(myCoords.ToArray)
                    Dim topoPolygon As New NetTopologySuite.Geometries.Polygon(topoRing)
                    myPolys.Add(topoPolygon)
                Catch ex As Exception
                End Try
                myCoords.Clear()
            End If
        Next
        ' The last run adds both endpoints of the final segment and then closes. This block has no
        ' Try, so an invalid final ring raises to the caller.
        If myCoords.Count > 0 Then
            myCoords.Add(New NetTopologySuite.Geometries.Coordinate(boundarySegments(boundarySegments.Count - 1).P0.X, boundarySegments(boundarySegments.Count - 1).P0.Y))
            myCoords.Add(New NetTopologySuite.Geometries.Coordinate(boundarySegments(boundarySegments.Count - 1).P1.X, boundarySegments(boundarySegments.Count - 1).P1.Y))
            myCoords.Add(New NetTopologySuite.Geometries.Coordinate(myCoords(0).X, myCoords(0).Y))
            Dim topoRing As New NetTopologySuite.Geometries.LinearRing(myCoords.ToArray)
            Dim topoPolygon As New NetTopologySuite.Geometries.Polygon(topoRing)
            myPolys.Add(topoPolygon)
        End If
        Return myPolys
    End Function

    ''' <summary>
    ''' Builds a two-vertex polygon from the X and Y of both points. UpdateBoundingRect refreshes
    ''' its bounds so bounding-rectangle queries work on it straight away.
    ''' </summary>
    Public Shared Function returnPolygonFromPoints(ByVal point1 As devDept.Geometry.Point3D, ByVal point2 As devDept.Geometry.Point3D) As devDept.Geometry.Polygon2D
        Dim curPoly As devDept.Geometry.Polygon2D
        Dim polyGonPoints As New List(Of devDept.Geometry.Point2D)
        polyGonPoints.Add(point1)
        polyGonPoints.Add(point2)
        curPoly = New devDept.Geometry.Polygon2D(polyGonPoints)
        curPoly.UpdateBoundingRect()
        Return curPoly
    End Function

    ''' <summary>
    ''' Sets Z to 0 so the points lie on the XY plane used by QuickOffset in
    ''' returnLargestBoundaryPolygon.
    ''' </summary>
    Public Shared Function convertTo3DPointList(ByVal convertList As List(Of devDept.Geometry.Point2D)) As List(Of devDept.Geometry.Point3D)
        Dim myPointList As New List(Of devDept.Geometry.Point3D)
        For Each curItem In convertList
            myPointList.Add(New devDept.Geometry.Point3D(curItem.X, curItem.Y, 0))
        Next
        Return myPointList
    End Function

    ''' <summary>
    ''' Drops Z, which turns offset curve vertices back into 2D polygon points.
    ''' </summary>
    Public Shared Function convertTo2DPointList(ByVal convertList As List(Of devDept.Geometry.Point3D)) As List(Of devDept.Geometry.Point2D)
        Dim myPointList As New List(Of devDept.Geometry.Point2D)
        For Each curItem In convertList
            myPointList.Add(New devDept.Geometry.Point2D(curItem.X, curItem.Y))
        Next
        Return myPointList
    End Function

    ''' <summary>
    ''' Splits the segments into rings using the same X-matching rule as
    ''' returnBoundaryTopologyNetPolygons, can offset each ring, and returns the ring with the most
    ''' vertices. "Largest" here means vertex count, not area.
    ''' </summary>
    Public Shared Function returnLargestBoundaryPolygon(ByVal boundarySegments As List(Of devDept.Geometry.Segment3D), Optional applyOffset As Double = 0) As devDept.Geometry.Polygon2D
        Dim myPolys As New List(Of devDept.Geometry.Polygon2D)
        Dim myCoords As New List(Of devDept.Geometry.Point2D)
        For sc = 0 To boundarySegments.Count - 2
            If boundarySegments(sc).P1.X = boundarySegments(sc + 1).P0.X Then
                myCoords.Add(New devDept.Geometry.Point2D(boundarySegments(sc).P0.X, boundarySegments(sc).P0.Y))
                myCoords.Add(New devDept.Geometry.Point2D(boundarySegments(sc).P1.X, boundarySegments(sc).P1.Y))
            Else
                Try
                    myCoords.Add(New devDept.Geometry.Point2D(myCoords(0).X, myCoords(0).Y))
                    ' A non-zero applyOffset passes each ring through LinearPath.QuickOffset on
                    ' the XY plane. Only the first curve returned is used, and any exception drops
                    ' that ring.
                    If applyOffset <> 0 Then
                        Dim newLine = New devDept.Eyeshot.Entities.LinearPath(convertTo3DPointList(myCoords))
                        Dim selectedPlane = devDept.Geometry.Plane.XY
                        Dim offsetLines As devDept.Eyeshot.Entities.ICurve() = newLine.QuickOffset(applyOffset, selectedPlane)
                        Dim pointList As New List(Of devDept.Geometry.Point3D)
                        pointList.AddRange(CType(offsetLines(0), devDept.Eyeshot.Entities.Entity).Vertices)
                        Dim boundaryPoly = New devDept.Geometry.Polygon2D(convertTo2DPointList(pointList))
                        myPolys.Add(boundaryPoly)
                    Else
                        Dim boundaryPoly = New devDept.Geometry.Polygon2D(myCoords)
                        myPolys.Add(boundaryPoly)
                    End If
                Catch ex As Exception
                End Try
                myCoords.Clear()
            End If
        Next
        ' Unlike the Topology version, the final ring here is wrapped in a Try, so a failed offset
        ' only drops it.
        If myCoords.Count > 0 Then
            myCoords.Add(New devDept.Geometry.Point2D(boundarySegments(boundarySegments.Count - 1).P0.X, boundarySegments(boundarySegments.Count - 1).P0.Y))
            myCoords.Add(New devDept.Geometry.Point2D(boundarySegments(boundarySegments.Count - 1).P1.X, boundarySegments(boundarySegments.Count - 1).P1.Y))
            myCoords.Add(New devDept.Geometry.Point2D(myCoords(0).X, myCoords(0).Y))
            Try
                If applyOffset <> 0 Then
                    Dim newLine = New devDept.Eyeshot.Entities.LinearPath(convertTo3DPointList(myCoords))
                    Dim selectedPlane = devDept.Geometry.Plane.XY
                    Dim offsetLines As devDept.Eyeshot.Entities.ICurve() = newLine.QuickOffset(applyOffset, selectedPlane)
                    Dim pointList As New List(Of devDept.Geometry.Point3D)
                    pointList.AddRange(CType(offsetLines(0), devDept.Eyeshot.Entities.Entity).Vertices)
                    Dim boundaryPoly = New devDept.Geometry.Polygon2D(convertTo2DPointList(pointList))
                    myPolys.Add(boundaryPoly)
                Else
                    Dim boundaryPoly = New devDept.Geometry.Polygon2D(myCoords)
                    myPolys.Add(boundaryPoly)
                End If
            Catch ex As Exception
            End Try
        End If

        ' The comparison is strict, so on a tie in vertex count the earlier ring wins.
        Dim maxCount As Integer = 0
        Dim maxIdx As Integer = 0
        Dim curIdx As Integer = 0
        For Each curPoly In myPolys
            If curPoly.VertexCount > maxCount Then
                maxIdx = curIdx
                maxCount = curPoly.VertexCount
            End If
            curIdx = curIdx + 1
        Next
        ' If no ring was built, myPolys is empty and Item(0) throws ArgumentOutOfRangeException to
        ' the caller.
        myPolys.Item(maxIdx).UpdateBoundingRect()
        Return myPolys.Item(maxIdx)
    End Function

End Class
