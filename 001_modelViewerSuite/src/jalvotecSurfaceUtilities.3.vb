' Turns ordered boundary segments into closed loops and merges triangulated surfaces into a single
' mesh. The loops can come out as Eyeshot LinearPaths, as scaled segment lists, or as 2D polygons
' with the largest one flagged and placed first. The three boundary routines use the same grouping
' rule. They walk the segments in order and collect points while one segment's end X equals the
' next segment's start X. At each break they close the group with its first point, and after the
' loop they finish whatever group is still pending. Each group is handled inside its own Try, so a
' failing loop does not stop later ones. The two mesh merges append vertices, shift triangle
' indices, and rebuild the original surface (passed ByRef) through computeMesh.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.GeometriesGraph

Partial Public Class jalvotecSurfaceUtilities

    ''' <summary>
    ''' Returns one closed LinearPath per group of joined segments, optionally offset in the XY
    ''' plane with the original heights copied back.
    ''' </summary>
    Public Shared Function returnBoundaryLinearPaths(ByVal boundarySegments As List(Of Segment3D), Optional applyOffset As Double = 0) As List(Of LinearPath)
        Dim boundaryPaths As New List(Of LinearPath)
        Dim tmppoints As New List(Of Point3D)
        ' Stops one short of the end because each step compares a segment with the one after it.
        For indx = 0 To boundarySegments.Count - 2
            ' Only X is compared, so a segment ending at (1,0) followed by one starting at (1,9)
            ' still counts as joined. Each joined segment adds both endpoints, so shared corners
            ' appear twice in the point list.
            If boundarySegments(indx).P1.X = boundarySegments(indx + 1).P0.X Then
                tmppoints.Add(New Point3D(boundarySegments(indx).P0.X, boundarySegments(indx).P0.Y, boundarySegments(indx).P0.Z))
                tmppoints.Add(New Point3D(boundarySegments(indx).P1.X, boundarySegments(indx).P1.Y, boundarySegments(indx).P1.Z))
            Else
                Try
                    ' A break closes the group by repeating its first point. If no points were
                    ' collected yet, tmppoints(0) throws and the catch shows the message in a
                    ' message box.
                    tmppoints.Add(New Point3D(tmppoints(0).X, tmppoints(0).Y, tmppoints(0).Z))

                    If applyOffset <> 0 Then

                        Dim tempLin = New LinearPath(tmppoints)
                        Dim xyPlane = Plane.XY
                        ' Only the first curve that QuickOffset returns is used; its vertices
                        ' become a new path.
                        Dim offsetCurve = tempLin.QuickOffset(applyOffset, xyPlane)

                        Dim vertices2D = New List(Of Point3D)
                        vertices2D.AddRange(DirectCast(offsetCurve(0), Entity).Vertices)
                        Dim tempOffsetLinea = New LinearPath(vertices2D)
                        'map the z values
                        Dim vindx = 0
                        ' Heights are restored by position: offset vertex i takes the Z of source
                        ' point i. An offset curve with more vertices than tmppoints makes the
                        ' index throw, and the catch then skips this group.
                        For Each vert In DirectCast(tempOffsetLinea, Entity).Vertices
                            vert.Z = tmppoints(vindx).Z
                            vindx += 1
                        Next
                        boundaryPaths.Add((tempOffsetLinea))
                    Else
                        Dim tempLin = New LinearPath(tmppoints)

                        boundaryPaths.Add(tempLin)
                    End If

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                tmppoints.Clear()
            End If
        Next
        ' The pending group is finished with the last segment's endpoints and closed. With fewer
        ' than two segments the loop never runs, nothing is pending, and an empty list is
        ' returned.
        If tmppoints.Count > 0 Then
            tmppoints.Add(New Point3D(boundarySegments(boundarySegments.Count - 1).P0.X, boundarySegments(boundarySegments.Count - 1).P0.Y, boundarySegments(boundarySegments.Count - 1).P0.Z))
            tmppoints.Add(New Point3D(boundarySegments(boundarySegments.Count - 1).P1.X, boundarySegments(boundarySegments.Count - 1).P1.Y, boundarySegments(boundarySegments.Count - 1).P1.Z))
            tmppoints.Add(New Point3D(tmppoints(0).X, tmppoints(0).Y, tmppoints(0).Z))
            Try
                If applyOffset <> 0 Then

                    Dim tempLin = New LinearPath(tmppoints)
                    Dim xyPlane = Plane.XY
                    Dim offsetCurve = tempLin.QuickOffset(applyOffset, xyPlane)

                    Dim vertices2D = New List(Of Point3D)
                    vertices2D.AddRange(DirectCast(offsetCurve(0), Entity).Vertices)
                    Dim tempOffsetLinea = New LinearPath(vertices2D)
                    'map the z values
                    Dim indx = 0
                    For Each vert In DirectCast(tempOffsetLinea, Entity).Vertices
                        vert.Z = tmppoints(indx).Z
                        indx += 1
                    Next
                    boundaryPaths.Add((tempOffsetLinea))
                Else
                    Dim tempLin = New LinearPath(tmppoints)

                    boundaryPaths.Add(tempLin)
                End If

            Catch ex As Exception

            End Try
        End If

        Return boundaryPaths
    End Function
    ''' <summary>
    ''' Uses the same grouping rule, keeping only X and Y, then scales each closed group with
    ''' ScaleLinearString and returns the scaled loops as consecutive segments.
    ''' </summary>
    Public Shared Function offsetBoundarySegments(ByVal boundarySegments As List(Of ardLibraries.BELVETECGeom.segment), ByVal distance As Double, ByVal basePoint As ardLibraries.BELVETECGeom.point) As List(Of ardLibraries.BELVETECGeom.segment)
        Try
            Dim boundaryPaths As New List(Of ardLibraries.BELVETECGeom.segment)
            Dim tmppoints As New List(Of NetTopologySuite.Geometries.Coordinate)
            For indx = 0 To boundarySegments.Count - 2
                If boundarySegments(indx).P1.X = boundarySegments(indx + 1).P0.X Then
                    tmppoints.Add(New NetTopologySuite.Geometries.Coordinate(boundarySegments(indx).P0.X, boundarySegments(indx).P0.Y))
                    tmppoints.Add(New NetTopologySuite.Geometries.Coordinate(boundarySegments(indx).P1.X, boundarySegments(indx).P1.Y))
                Else
                    Try

                        tmppoints.Add(New NetTopologySuite.Geometries.Coordinate(tmppoints(0).X, tmppoints(0).Y))
                        ' An NTS LinearRing needs a closed sequence of at least four coordinates.
                        ' Shorter groups throw here and are only logged, so they contribute no
                        ' segments.
                        Dim curString As New NetTopologySuite.Geometries.LinearRing(tmppoints.ToArray())
                        ' The factor grows the ring by twice the distance relative to its
                        ' perimeter. A 10 by 10 square (length 40) with distance 2 gives 1 + 4/40
                        ' = 1.1, and a negative distance gives a factor below 1.
                        Dim scaleRate = 1 + 2 * distance / curString.Length
                        ' Scaling uses the caller's basePoint. The returned points become one
                        ' segment per adjacent pair, so n points give n - 1 segments.
                        Dim scalePoints = AJEBCADUtilities.ScaleLinearString(curString, basePoint, scaleRate)
                        For jndx = 0 To scalePoints.Count - 2
                            Dim tseg = New ardLibraries.BELVETECGeom.segment(New ardLibraries.BELVETECGeom.point(scalePoints(jndx).X, scalePoints(jndx).Y, scalePoints(jndx).Z),
                                                   New ardLibraries.BELVETECGeom.point(scalePoints(jndx + 1).X, scalePoints(jndx + 1).Y, scalePoints(jndx + 1).Z))
                            boundaryPaths.Add(tseg)
                        Next

                    Catch ex As Exception
                        ardLibraries.modStandardRoutines.debugPrintException(ex)
                    End Try
                    tmppoints.Clear()
                End If
            Next
            ' The trailing group is closed and scaled exactly as in the loop body.
            If tmppoints.Count > 0 Then
                tmppoints.Add(New NetTopologySuite.Geometries.Coordinate(boundarySegments(boundarySegments.Count - 1).P0.X, boundarySegments(boundarySegments.Count - 1).P0.Y))
                tmppoints.Add(New NetTopologySuite.Geometries.Coordinate(boundarySegments(boundarySegments.Count - 1).P1.X, boundarySegments(boundarySegments.Count - 1).P1.Y))
                tmppoints.Add(New NetTopologySuite.Geometries.Coordinate(tmppoints(0).X, tmppoints(0).Y))
                Try
                    Dim curString As New NetTopologySuite.Geometries.LinearRing(tmppoints.ToArray())
                    Dim scaleRate = 1 + 2 * distance / curString.Length
                    Dim scalePoints = AJEBCADUtilities.ScaleLinearString(curString, basePoint, scaleRate)
                    For jndx = 0 To scalePoints.Count - 2
                        Dim tseg = New ardLibraries.BELVETECGeom.segment(New ardLibraries.BELVETECGeom.point(scalePoints(jndx).X, scalePoints(jndx).Y, scalePoints(jndx).Z),
                                                   New ardLibraries.BELVETECGeom.point(scalePoints(jndx + 1).X, scalePoints(jndx + 1).Y, scalePoints(jndx + 1).Z))
                        boundaryPaths.Add(tseg)
                    Next

                Catch ex As Exception
                    ardLibraries.modStandardRoutines.debugPrintException(ex)
                End Try
            End If

            Return boundaryPaths
        Catch ex As Exception
            ' An exception outside the per-group handlers makes the whole call return Nothing
            ' instead of a partial list.
            ardLibraries.modStandardRoutines.debugPrintException(ex)
            Return Nothing
        End Try



    End Function
    ''' <summary>
    ''' For each ring vertex, finds the foot of the perpendicular onto the chord joining its two
    ''' neighbours and moves the vertex along the line toward that foot. The output has one more
    ''' point than the ring has coordinates, because the first output point is repeated at the end.
    ''' </summary>
    Public Shared Function offsetSegmentsToPoints(ByVal curString As LinearRing, ByVal offsetAmount As Double) As List(Of ardLibraries.BELVETECGeom.point)
        Dim outPoints As New List(Of ardLibraries.BELVETECGeom.point)
        Dim tot = curString.Coordinates.Count
        For indx = 0 To curString.Coordinates.Count - 1
            Dim curP As New Point2D(curString.Coordinates(indx).X, curString.Coordinates(indx).Y)
            Dim prevP As Point2D
            If indx = 0 Then
                ' The ring's last coordinate repeats the first, so index tot - 2 is the real
                ' predecessor of vertex 0. For a closed square with 5 coordinates, vertex 0 uses
                ' coordinate 3.
                prevP = New Point2D(curString.Coordinates(tot - 2).X, curString.Coordinates(tot - 2).Y)
            Else
                prevP = New Point2D(curString.Coordinates(indx - 1).X, curString.Coordinates(indx - 1).Y)
            End If
            Dim nextP As Point2D
            If indx = curString.Coordinates.Count - 1 Then
                nextP = New Point2D(curString.Coordinates(0).X, curString.Coordinates(0).Y)
            Else
                nextP = New Point2D(curString.Coordinates(indx + 1).X, curString.Coordinates(indx + 1).Y)
            End If

            Dim prevSeg As New Segment2D(prevP, nextP)
            ' Project gives a parameter along the chord, and PointAt turns it back into a point:
            ' the foot of the perpendicular from curP.
            Dim dp1 = prevSeg.Project(curP)
            Dim prevSegP = prevSeg.PointAt(dp1)
            Dim offSeg = New Segment2D(curP, prevSegP)
            ' offsetAmount goes to PointAt on a segment that starts at the vertex, so it is in the
            ' same parameter units Project produced above. A value of 0 leaves the vertex in
            ' place.
            Dim newP = offSeg.PointAt(offsetAmount)


            ' Z is taken unchanged from the input coordinate; only X and Y move.
            outPoints.Add(New ardLibraries.BELVETECGeom.point(newP.X, newP.Y, curString.Coordinates(indx).Z))

        Next
        ' Closes the output by repeating the first computed point, using the Z of the ring's first
        ' coordinate.
        outPoints.Add(New ardLibraries.BELVETECGeom.point(outPoints.First().X, outPoints.First.Y, curString.Coordinates(0).Z))
        Return outPoints
    End Function

    ''' <summary>
    ''' Builds one BELVETECBoundary per group of joined segments, either offset or optionally
    ''' simplified. The boundary with the largest bounding-rectangle diagonal is then flagged as
    ''' outer and moved to the front.
    ''' </summary>
    Public Shared Function returnBoundaryPolygons(ByVal boundarySegments As List(Of ardLibraries.BELVETECGeom.segment), Optional applyOffset As Double = 0, Optional simplify As Boolean = False, Optional simplifyRate As Double = 1) As List(Of BELVETECBoundary)
        Dim boundaryPaths As New List(Of BELVETECBoundary)
        Dim tmppoints As New List(Of Point2D)
        For indx = 0 To boundarySegments.Count - 2
            If boundarySegments(indx).P1.X = boundarySegments(indx + 1).P0.X Then
                tmppoints.Add(New Point2D(boundarySegments(indx).P0.X, boundarySegments(indx).P0.Y))
                tmppoints.Add(New Point2D(boundarySegments(indx).P1.X, boundarySegments(indx).P1.Y))
            Else
                Try
                    ' A break closes the group by repeating its first point. An empty group throws
                    ' here and the empty catch silently skips it.
                    tmppoints.Add(New Point2D(tmppoints(0).X, tmppoints(0).Y))

                    'trying to move this calculation down to the surveypoint level
                    If applyOffset <> 0 Then
                        ' The offset branch converts to 3D for Eyeshot's QuickOffset. The boundary
                        ' keeps both the 2D polygon and the offset vertex list.
                        Dim tempLin = New LinearPath(convertTo3DPointList(tmppoints))
                        Dim xyPlane = Plane.XY
                        Dim offsetCurve = tempLin.QuickOffset(applyOffset, xyPlane)

                        Dim vertices2D = New List(Of Point3D)
                        vertices2D.AddRange(DirectCast(offsetCurve(0), Entity).Vertices)


                        Dim tempPolygon2D = New Polygon2D(convertTo2DPointList(vertices2D))


                        boundaryPaths.Add(New BELVETECBoundary(tempPolygon2D, vertices2D))
                    Else
                        ' Simplification happens only on the non-offset branch; with an offset,
                        ' the QuickOffset result is used as is.
                        If simplify = True Then
                            Dim netPoints(tmppoints.Count - 1) As NetTopologySuite.Geometries.Coordinate
                            Dim indxt = 0
                            For Each p In tmppoints
                                netPoints(indxt) = New NetTopologySuite.Geometries.Coordinate(p.X, p.Y)
                                indxt += 1
                            Next
                            ' Douglas-Peucker drops vertices within simplifyRate of the simplified
                            ' line, so larger rates leave fewer points. The simplified points
                            ' replace the group before the polygon is built.
                            Dim rmh As New NetTopologySuite.Simplify.DouglasPeuckerLineSimplifier(netPoints)
                            rmh.DistanceTolerance = simplifyRate
                            Dim simplifiedPoints = rmh.Simplify
                            tmppoints.Clear()
                            For indt = 0 To UBound(simplifiedPoints)
                                tmppoints.Add(New Point2D(simplifiedPoints(indt).X, simplifiedPoints(indt).Y))
                            Next
                        End If
                        Dim tempPolygon2D = New Polygon2D(tmppoints)


                        'skip the offset call if possible
                        boundaryPaths.Add(New BELVETECBoundary(tempPolygon2D, tmppoints))
                    End If


                Catch ex As Exception

                End Try
                tmppoints.Clear()
            End If
        Next
        ' The pending group is finished with the last segment and then offset or simplified just
        ' as in the loop body.
        If tmppoints.Count > 0 Then
            tmppoints.Add(New Point2D(boundarySegments(boundarySegments.Count - 1).P0.X, boundarySegments(boundarySegments.Count - 1).P0.Y))
            tmppoints.Add(New Point2D(boundarySegments(boundarySegments.Count - 1).P1.X, boundarySegments(boundarySegments.Count - 1).P1.Y))
            tmppoints.Add(New Point2D(tmppoints(0).X, tmppoints(0).Y))
            Try
                If applyOffset <> 0 Then
                    Dim tempLin = New LinearPath(convertTo3DPointList(tmppoints))
                    Dim xyPlane = Plane.XY
                    Dim offsetCurve = tempLin.QuickOffset(applyOffset, xyPlane)

                    Dim vertices2D = New List(Of Point3D)
                    vertices2D.AddRange(DirectCast(offsetCurve(0), Entity).Vertices)

                    Dim tempPolygon2D = New Polygon2D(convertTo2DPointList(vertices2D))


                    boundaryPaths.Add(New BELVETECBoundary(tempPolygon2D, vertices2D))
                Else
                    If simplify = True Then
                        Dim netPoints(tmppoints.Count - 1) As NetTopologySuite.Geometries.Coordinate
                        Dim indxt = 0
                        For Each p In tmppoints
                            netPoints(indxt) = New NetTopologySuite.Geometries.Coordinate(p.X, p.Y)
                            indxt += 1
                        Next
                        Dim rmh As New NetTopologySuite.Simplify.DouglasPeuckerLineSimplifier(netPoints)
                        rmh.DistanceTolerance = simplifyRate
                        Dim simplifiedPoints = rmh.Simplify
                        tmppoints.Clear()
                        For indt = 0 To UBound(simplifiedPoints)
                            tmppoints.Add(New Point2D(simplifiedPoints(indt).X, simplifiedPoints(indt).Y))
                        Next
                    End If
                    Dim tempPolygon2D = New Polygon2D(tmppoints)


                    'skip the offset call if possible
                    boundaryPaths.Add(New BELVETECBoundary(tempPolygon2D, tmppoints))
                End If


            Catch ex As Exception

            End Try
        End If


        'flag the out boundary using the perimeter (can't actually determine this by area!)
        'determine outer boundary as the boundary with the largest length 
        Dim outBindx As Integer = -1000
        ' outSegI stays -1 when the list is empty or every rectangle has a zero diagonal. Indexing
        ' with -1 then throws, and the empty catch leaves the list unflagged.
        Dim outSegI = -1
        Dim sindx As Integer = 0
        Dim mlength As Double = 0
        For Each boundarySeg In boundaryPaths
            boundarySeg.boundary.UpdateBoundingRect()
            ' Size is the diagonal of each bounding rectangle: a 10 by 10 box (about 14.1) beats a
            ' 3 by 4 box (5). On equal diagonals the first boundary found wins, because the test
            ' is strictly greater.
            Dim behSeg = New Segment2D(boundarySeg.boundary.Min, boundarySeg.boundary.Max)
            If behSeg.Length > mlength Then
                mlength = behSeg.Length
                outSegI = sindx


            End If
            sindx += 1

        Next
        Try

            ' The chosen boundary is flagged and moved to index 0, while the others keep their
            ' relative order.
            Dim tbound As BELVETECBoundary = boundaryPaths(outSegI)
            tbound.outerBDY = True
            boundaryPaths.RemoveAt(outSegI)
            boundaryPaths.Insert(0, tbound)
        Catch ex As Exception

        End Try

        Return boundaryPaths
    End Function
    ''' <summary>
    ''' Appends every merge surface's mesh to the original's points and triangles, then rebuilds the
    ''' original surface through computeMesh. No return type is declared and no value is returned.
    ''' </summary>
    Public Shared Function combinedSurfacesToSingleMESH(ByRef originalSurface As katoSurface, ByVal mergeSurfaces As List(Of katoSurface))
        Dim points As New List(Of Point3D)
        Dim triangles As New List(Of IndexTriangle)
        points.AddRange(originalSurface.pointList)
        triangles.AddRange(originalSurface.triangleList)

        Try
            For Each mesh In mergeSurfaces
                ' Each mesh's indices are shifted by the point count before its vertices were
                ' appended. With 100 existing points, triangle (0,1,2) becomes (100,101,102).
                Dim pindx = points.Count
                points.AddRange(mesh.eyeShotMesh.Vertices)
                Dim newTriangles As New List(Of IndexTriangle)
                For Each t In mesh.eyeShotMesh.Triangles
                    newTriangles.Add(New IndexTriangle((t.V1 + pindx), (t.V2 + pindx), (t.V3 + pindx)))
                Next
                triangles.AddRange(newTriangles)
            Next
        Catch vex As Exception
            ' A failure only marks the surface failed; computeMesh below still runs with whatever
            ' points and triangles were gathered.
            originalSurface.status = jalvotecEnums.status.failed
        End Try

        ' The fourth argument to computeMesh is True only for the analysis display type.
        If originalSurface.surfaceDisplay.displayType = jalvotecEnums.surfaceDisplayType.analysis Then
            'generate new mesh using analysis points only, but keep details of the original points
            computeMesh(points, triangles, originalSurface, True, Nothing)
        Else
            computeMesh(points, triangles, originalSurface, False, Nothing)
        End If


    End Function
    ''' <summary>
    ''' Single-surface variant: it logs failures instead of setting status, and passes both lists
    ''' through Utility.CleanTriangles before computeMesh.
    ''' </summary>
    Public Shared Function combinedSurfacesToSingleMESH(ByRef originalSurface As katoSurface, ByVal mergeSurface As katoSurface)
        Dim points As New List(Of Point3D)
        Dim triangles As New List(Of IndexTriangle)
        points.AddRange(originalSurface.pointList)
        triangles.AddRange(originalSurface.triangleList)

        ' Captured before the vertices are appended, so this count is the offset for the merged
        ' mesh's indices.
        Dim pindx = points.Count
        Try
            points.AddRange(mergeSurface.eyeShotMesh.Vertices)

            Dim newTriangles As New List(Of IndexTriangle)
            For Each t In mergeSurface.eyeShotMesh.Triangles

                newTriangles.Add(New IndexTriangle((t.V1 + pindx), (t.V2 + pindx), (t.V3 + pindx)))
            Next
            triangles.AddRange(newTriangles)
        Catch ex As Exception
            ' The failure goes to the shared settings log with the surface name, and the rebuild
            ' below still runs.
            BELVETECVisLocalMVSettings.errorsFound = True

            BELVETECVisLocalMVSettings.refreshLog.Add("Error merging surfaces " & mergeSurface.surfaceName & ": " & ex.Message)
        End Try
        If originalSurface.surfaceDisplay.displayType = jalvotecEnums.surfaceDisplayType.analysis Then

            'generate new mesh using analysis points only, but keep details of the original points
            Dim newTriangles As IndexTriangle()
            Dim newPoints() As Point3D
            ' CleanTriangles fills new arrays that replace both lists, so computeMesh sees its
            ' output rather than the raw concatenation.
            Utility.CleanTriangles(triangles, points, newTriangles, newPoints)
            triangles = newTriangles.ToList
            points = newPoints.ToList
            computeMesh(points, triangles, originalSurface, True, Nothing)
        Else
            Dim newTriangles As IndexTriangle()
            Dim newPoints() As Point3D
            Utility.CleanTriangles(triangles, points, newTriangles, newPoints)
            triangles = newTriangles.ToList
            points = newPoints.ToList
            computeMesh(points, triangles, originalSurface, False, Nothing)
        End If


    End Function

    ''' <summary>
    ''' Removes every polygon whose UserData, read as an Integer, appears in triangleList. The ByRef
    ''' parameter is reassigned to a new list instead of being edited in place.
    ''' </summary>
    Public Shared Function removeDeletedTrianglesList(ByRef polygonList As IList(Of Polygon), ByVal triangleList As List(Of Integer))
        Dim foundTriang As New List(Of Polygon)
        For Each p In polygonList
            ' List.Contains is a linear scan, so the cost grows with polygon count times
            ' triangleList length.
            If triangleList.Contains(CType(p.UserData, Integer)) Then
                foundTriang.Add(p)

            End If
        Next

        ' Except also yields only distinct elements, so polygons the type treats as equal collapse
        ' to one entry in the result.
        Dim newList = polygonList.Except(foundTriang)
        polygonList = newList.ToList
    End Function

    ''' <summary>
    ''' Wraps each LineString's coordinates in a GeometriesGraph Edge named from its UserData
    ''' string, skipping edges whose start is degenerate.
    ''' </summary>
    Public Shared Function convertToGraphEdge(ByVal edgeList As IList(Of LineString)) As List(Of Edge)
        Dim edges As New List(Of Edge)
        For Each Edgel In edgeList
            Dim graphEdge = New Edge(Edgel.Coordinates)
            Dim topo As Boolean = False
            ' Only the first two coordinates are compared, so (3,4),(3,4),(5,6) is dropped even
            ' though its second leg has length.
            If graphEdge.Coordinates(0).X = graphEdge.Coordinates(1).X And graphEdge.Coordinates(0).Y = graphEdge.Coordinates(1).Y Then
                topo = True

            End If
            ' UserData is cast to String; the name is set before the degeneracy decision is
            ' applied.
            graphEdge.Name = CType(Edgel.UserData, String)

            If Not topo Then edges.Add(graphEdge)

        Next
        Return edges
    End Function


End Class
