' Turns point sets and raster grids into triangulated surfaces and builds the Eyeshot meshes used
' to display them. Scattered points go through triangulateSurface, then triangulateTriangleNETData
' (a Triangle.NET triangulation), then computeMesh. Raster grids go through triangulateDEMSurface,
' which builds two triangles per grid cell and then calls computeMesh. simplifySurface downsamples
' the points first, retriangulates them and keeps a copy of the result. All of these write into
' the katoSurface passed in (pointList, triangleList, codeList, smoothTriangleList, eyeShotMesh,
' status) and report failure through its status rather than throwing. updateColorShading and
' returnHoleCoord read what computeMesh stored, so they only make sense after a mesh has been
' built.
Imports Accord.MachineLearning
Imports LANTERIX.BIM.Corridor
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports TriangleNet
Imports TriangleNet.Geometry
Imports TriangleNet.Meshing
Imports TriangleNet.Smoothing
Imports TriangleNet.Topology
Partial Public Class jalvotecSurfaceUtilities
    Public Shared Sub updateSurfaceForStringEdit(ByRef curSurface As katoSurface)

    End Sub
    Public Shared Sub triangulateStrings(ByRef curSurface As katoSurface)

    End Sub
    Public Shared Sub loadSurfaceDataTypes()

    End Sub
    ''' <summary>
    ''' Recolours every triangle by the mean elevation of its three corners, looking the corners up
    ''' in pointList by the triangle's vertex indices. For corner Z values 10, 12 and 14 the mean is
    ''' 12, and returnColorFromRange(12) supplies the RGB. smoothTriangleList holds the triangles
    ''' computeMesh gave to the Eyeshot mesh, so this needs pointList and smoothTriangleList to come
    ''' from the same computeMesh call.
    ''' </summary>
    Public Shared Function updateColorShading(curSurface As katoSurface)
        For Each vTriangle As ColorSmoothTriangle In curSurface.smoothTriangleList
            Dim vZ1 As Double = curSurface.pointList(vTriangle.V1).Z
            Dim vZ2 As Double = curSurface.pointList(vTriangle.V2).Z
            Dim vZ3 As Double = curSurface.pointList(vTriangle.V3).Z
            Dim vAV As Double = (vZ1 + vZ2 + vZ3) / 3
            Dim vColor As System.Drawing.Color = curSurface.returnColorFromRange(vAV)
            vTriangle.R = vColor.R
            vTriangle.G = vColor.G
            vTriangle.B = vColor.B
        Next
    End Function
    ''' <summary>
    ''' Returns the XY centroid of the triangle at index 2 of eyeShotMesh; the mesh must already
    ''' exist and hold at least three triangles, or the indexing throws.
    ''' </summary>
    Public Shared Function returnHoleCoord(curSurface As katoSurface) As Point2D
        Dim vX As Double = curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(3 - 1).V1).X +
            curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(3 - 1).V2).X +
            curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(3 - 1).V3).X
        Dim vY As Double = curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(3 - 1).V1).Y +
            curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(3 - 1).V2).Y +
            curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(3 - 1).V3).Y
        vX /= 3
        vY /= 3
        Dim vPoint As New Point2D(vX, vY)
        Return vPoint
    End Function

    ''' <summary>
    ''' Writes the four corners of the axis-aligned box around the points, in the order (minX,maxY),
    ''' (maxX,maxY), (minX,minY), (maxX,minY). The results are appended to BoundingPoints; that list
    ''' is not cleared first.
    ''' </summary>
    Public Shared Sub returnBoundingofPoints(ByVal PointList As List(Of Point2D), ByRef BoundingPoints As List(Of Point2D))
        ' The starting extremes are ±10,000,000, so coordinates are expected within that range.
        ' With an empty list the corners come out as (10000000,-10000000), (-10000000,-10000000),
        ' (10000000,10000000) and (-10000000,10000000).
        Dim vMaxY As Double = -10000000
        Dim vMaxX As Double = -10000000
        Dim vMinY As Double = 10000000
        Dim vMinX As Double = 10000000
        ' Any exception is swallowed, so on failure BoundingPoints may hold none or only some of
        ' the corners.
        Try
            For Each vPoint In PointList
                If vPoint.Y > vMaxY Then
                    vMaxY = vPoint.Y
                End If
                If vPoint.X > vMaxX Then
                    vMaxX = vPoint.X
                End If
                If vPoint.Y < vMinY Then
                    vMinY = vPoint.Y
                End If
                If vPoint.X < vMinX Then
                    vMinX = vPoint.X
                End If
            Next
            BoundingPoints.Add(New Point2D(vMinX, vMaxY))
            BoundingPoints.Add(New Point2D(vMaxX, vMaxY))
            BoundingPoints.Add(New Point2D(vMinX, vMinY))
            BoundingPoints.Add(New Point2D(vMaxX, vMinY))
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same corner order and appending behaviour as the 2D overload, but X and Y are first shifted
    ''' by the global transform, and Z is ignored.
    ''' </summary>
    Public Shared Sub returnBoundingofPoints(ByVal PointList As List(Of Point3D), ByRef BoundingPoints As List(Of Point2D))
        Dim vMaxY As Double = -10000000
        Dim vMaxX As Double = -10000000
        Dim vMinY As Double = 10000000
        Dim vMinX As Double = 10000000
        Try
            For Each vPoint In PointList
                ' The offset is added to each point's own X and Y before it is tested, so the box
                ' is in shifted coordinates. This is the reverse of the subtraction
                ' triangulateDEMSurface applies when it stores grid points.
                vPoint.X = vPoint.X + BELVETECVisLocalMVSettings.XTransform
                vPoint.Y = vPoint.Y + BELVETECVisLocalMVSettings.YTransform
                If vPoint.Y > vMaxY Then
                    vMaxY = vPoint.Y
                End If
                If vPoint.X > vMaxX Then
                    vMaxX = vPoint.X
                End If
                If vPoint.Y < vMinY Then
                    vMinY = vPoint.Y
                End If
                If vPoint.X < vMinX Then
                    vMinX = vPoint.X
                End If
            Next
            BoundingPoints.Add(New Point2D(vMinX, vMaxY))
            BoundingPoints.Add(New Point2D(vMaxX, vMaxY))
            BoundingPoints.Add(New Point2D(vMinX, vMinY))
            BoundingPoints.Add(New Point2D(vMaxX, vMinY))
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Computes the signed area of the polygon given by the points
    ''' </summary>
    ''' <returns>signed area of the polygon</returns>
    Private Shared Function returnSignedPolygonArea(ByVal PointList As List(Of Point2D)) As Double
        ' Computes the area with the trapezoid form of the shoelace sum, accumulated in single
        ' precision. For the counter-clockwise unit square (0,0),(1,0),(1,1),(0,1), only the edge
        ' (1,1)->(0,1) contributes (1·2/2 = 1), so counter-clockwise rings give positive area.
        Dim area As Single = 0
        ' add the first point at the end.
        PointList.Add(New Point2D(PointList(0).X, PointList(0).Y))
        ' The closing copy of the first point was appended to the caller's list itself, so the
        ' list is one point longer after the call. An empty list throws at PointList(0).
        For x = 0 To PointList.Count - 2
            Dim p1 As Point2D = PointList(x)
            Dim p2 As Point2D = PointList(x + 1)
            'this is the real work, as in finding triangles below edges
            area += ((p1.X - p2.X) * (p1.Y + p2.Y)) / 2
        Next
        Return area
    End Function
    ''' <summary>
    ''' Triangulates the Triangle.NET input and replaces curSurface's triangleList, pointList and
    ''' codeList with the result. Mesh vertices with |X| &gt; 99999, and triangles touching them,
    ''' are dropped from the output. boundaryCheckOnNewTriangles, baseSurfacePolygon and
    ''' maxTriangleLength are not read here.
    ''' </summary>
    Public Shared Sub triangulateTriangleNETData(aData As Polygon, includeSegments As Boolean, ByRef curSurface As katoSurface, boundaryCheckOnNewTriangles As Boolean,
                                                 ByRef addBoundary As Boolean,
                                                 Optional ByVal surfaceBDYSegments As List(Of devDept.Geometry.Segment3D) = Nothing,
                                                 Optional ByVal baseSurfacePolygon As List(Of Polygon2D) = Nothing,
                                                 Optional ByVal maxTriangleLength As Double = 99999)
        Try
            ' Without segments the input becomes an unconstrained triangulation of the bare
            ' points.
            If Not includeSegments Then
                aData.Segments.Clear()
            End If
            ' Adds a square frame at ±1,000,001 (segment label 4) around the data, plus each
            ' boundary segment (label 9). The frame's corners lie beyond the 99999 cut-off, so
            ' they and every triangle using them are discarded below. surfaceBDYSegments must be
            ' supplied here; if it is Nothing, the loop throws and the surface is marked failed.
            If addBoundary Then
                Dim vP0 As Integer = 0
                Dim vP1 As Integer = 1
                Dim vP2 As Integer = 2
                Dim vP3 As Integer = 3
                aData.Points.Add(vert.createPoint(New Vertex(-1000001, -1000001), 0))
                aData.Points.Add(vert.createPoint(New Vertex(-1000001, 1000001), 0))
                aData.Points.Add(vert.createPoint(New Vertex(1000001, 1000001), 0))
                aData.Points.Add(vert.createPoint(New Vertex(1000001, -1000001), 0))
                aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(vP0), aData.Points(vP1), 4))
                aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(vP1), aData.Points(vP2), 4))
                aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(vP2), aData.Points(vP3), 4))
                aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(vP3), aData.Points(vP0), 4))
                ' Each boundary segment connects the two points just appended at vStartIndex and
                ' vStartIndex+1. That holds only if returnPointIndex gives the index the next
                ' added point will occupy.
                Dim vPointIndex As Integer = returnPointIndex(aData.Points)
                For x As Integer = 0 To surfaceBDYSegments.Count - 1
                    Dim vSegment As devDept.Geometry.Segment3D = surfaceBDYSegments(x)
                    Dim vStartIndex As Integer = vPointIndex
                    Dim vEndIndex As Integer = vStartIndex + 1
                    aData.Points.Add(vert.createPoint(New Vertex(vSegment.P0.X, vSegment.P0.Y), vSegment.P0.Z))
                    aData.Points.Add(vert.createPoint(New Vertex(vSegment.P1.X, vSegment.P1.Y), vSegment.P1.Z))
                    aData.Segments.Add(New TriangleNet.Geometry.Segment(aData.Points(vStartIndex), aData.Points(vEndIndex), 9))
                    vPointIndex += 2
                Next
                ' Triangle.NET removes the triangles in the segment-bounded region that contains a
                ' hole seed, so (9000, 9000) decides which region is cut away.
                Dim vHole As New Point2D(9000, 9000)
                aData.Holes.Add(New TriangleNet.Geometry.Point(vHole.X, vHole.Y))
            End If
            Dim vMesher As New GenericMesher()
            Dim vConstraints As New TriangleNet.Meshing.ConstraintOptions()
            Dim vQuality As New TriangleNet.Meshing.QualityOptions()
            vConstraints.SegmentSplitting = 0

            ' Only constraint options are passed, so no quality refinement adds Steiner points
            ' beyond what the input segments require.
            Dim vMesh As TriangleNet.Mesh = vMesher.Triangulate(aData, vConstraints)
            Dim vPointList As New List(Of Point3D)
            Dim vTriangleList As New List(Of IndexTriangle)
            Dim vCodeList As New List(Of String)
            Dim vCounter As Integer = 0
            ' Output nodes

            For Each node As Vertex In vMesh.Vertices
                Dim vZ As Double = node.Z
                ' Points beyond ±99999 in X, such as the frame corners, are left out of the output
                ' point list. Only X is tested, and the triangle loop below applies the same X
                ' test so both passes agree.
                If Math.Abs(node.X) > 99999 Then
                    Continue For
                End If
                vPointList.Add(New Point3D(node.X, node.Y, vZ))
                Dim vCode As String
                ' vCode is never assigned, so codeList gets one Nothing entry per kept vertex and
                ' stays aligned with pointList by index.
                vCodeList.Add(vCode)
                ' Z is overwritten with the vertex's position in vPointList, so the triangle pass
                ' can read each corner's output index from Z. For kept vertices A, B and a skipped
                ' frame corner F in order A, F, B, A gets 0 and B gets 1, while F keeps its
                ' original Z.
                node.Z = vCounter
                vCounter += 1
            Next
            ' Output elements
            For Each vTri As TriangleNet.Topology.Triangle In vMesh.Triangles
                Dim vV2 = vTri.GetVertex(2)
                Dim vV1 = vTri.GetVertex(1)
                Dim vV0 = vTri.GetVertex(0)
                Dim vAdded As Boolean = True
                ' Any triangle with a dropped corner is skipped, which prevents it from reading a
                ' Z that was never replaced by an index.
                If (Math.Abs(vV2.X) > 99999) Or (Math.Abs(vV1.X) > Math.Abs(99999)) Or (Math.Abs(vV0.X) > 99999) Then
                    Continue For
                End If
                If vAdded Then
                    ' The corner order (2,0,1) is a cyclic rotation of (0,1,2), so the winding
                    ' Triangle.NET produced is kept.
                    vTriangleList.Add(New IndexTriangle(vV2.Z, vV0.Z, vV1.Z))
                End If
            Next
            'remove member points before adding to curSurface triangle and pointlists
            curSurface.triangleList.Clear()
            ' The surface lists are replaced only after both passes have succeeded, so a
            ' triangulation error leaves the previous lists in place.
            curSurface.pointList.Clear()
            If curSurface.codeList IsNot Nothing Then
                curSurface.codeList.Clear()
            End If
            curSurface.triangleList.AddRange(vTriangleList)
            curSurface.pointList.AddRange(vPointList)
            If curSurface.codeList Is Nothing Then
                curSurface.codeList = New List(Of String)
            End If
            curSurface.codeList.AddRange(vCodeList)
        Catch ex As Exception
            ' Errors are recorded in the shared log and the surface status instead of being
            ' rethrown, so callers must check status.
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Error building surface (1)" & curSurface.surfaceName & ": " & ex.Message)
            curSurface.status = jalvotecEnums.status.failed
        End Try
    End Sub
    Public Shared Sub setTransform(ByVal curPoint As Point3D)
    End Sub
    ''' <summary>
    ''' Gathers points from one of three sources, reduces them by centroid downsampling,
    ''' retriangulates, and snapshots the result into simplifiedTriangleList and
    ''' simplifiedPointList. A line recording the point counts before and after and the voxel size
    ''' is appended to simplifyHistory.
    ''' </summary>
    Public Shared Sub simplifySurface(ByRef curSurface As katoSurface, simplifyRate As Double, usePointList As Boolean, applyTransform As Boolean,
                                                  Optional ByVal usePointListData As List(Of Point3D) = Nothing)
        Dim vPointList As New List(Of Point3D)
        Dim vOriginalPointCount As Integer
        Dim vFinalPointCount As Integer
        Dim vCounter As Integer = 0

        Try
            If usePointList Then
                For Each vPoint As Point3D In usePointListData
                    vPointList.Add(vPoint)
                Next
            Else
                ' DEM surfaces take their points from the raster grid, skipping NODATA cells.
                ' Cells that throw, for example Nothing cells, are skipped by the inner Try.
                If curSurface.isDEM Then
                    For i As Integer = 0 To curSurface.pointsToBeTriangulatedArray.GetLength(0) - 1
                        For j As Integer = 0 To curSurface.pointsToBeTriangulatedArray.GetLength(1) - 1
                            Try
                                If curSurface.pointsToBeTriangulatedArray(i, j).Z = curSurface.NODATA Then
                                Else
                                    vPointList.Add(New Point3D(curSurface.pointsToBeTriangulatedArray(i, j).X, curSurface.pointsToBeTriangulatedArray(i, j).Y,
                                                                  curSurface.pointsToBeTriangulatedArray(i, j).Z))
                                End If
                            Catch ex As Exception
                            End Try
                        Next
                    Next
                Else
                    ' Copies of the points are used so downsampling never touches
                    ' OriginalPointList.
                    For Each vPoint As Point3D In curSurface.OriginalPointList
                        vPointList.Add(New Point3D(vPoint.X, vPoint.Y, vPoint.Z))
                    Next
                End If
            End If
            vCounter = 0
            Dim vCloud As New PointCloud(vPointList)
            vOriginalPointCount = vPointList.Count
            Dim vPointCloud As FastPointCloud = vCloud.ConvertToFastPointCloud
            ' PointArray is read afterwards as a flat x,y,z sequence.
            Dim vData As New MyFastPointCloud(vPointCloud, BELVETECVisualisation.visform.eyeVisualisation)

            Try
                ' If downsampling throws, the error is ignored and the code continues with
                ' whatever PointArray then holds.
                vData.CentroidDownsampling(simplifyRate)
            Catch ex As Exception

            End Try
            ' Once simplified, the surface is treated as a scattered point set, so a later call
            ' without usePointList reads OriginalPointList instead of the grid.
            curSurface.isDEM = False
            vPointList.Clear()

            vCounter = 0
            ' Three array entries make one point. A PointArray with UBound 8 holds 9 values,
            ' giving (8+1)/3 = 3 points at offsets 0, 3 and 6.
            For i As Double = 0 To ((UBound(vData.PointArray) + 1) / 3) - 1
                vPointList.Add(New Point3D(vData.PointArray(vCounter), vData.PointArray(vCounter + 1), vData.PointArray(vCounter + 2)))
                vCounter += 3
            Next
            vFinalPointCount = vPointList.Count
            curSurface.simplifyHistory.Add(DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss") & ": " & vOriginalPointCount.ToString("#,###,###") & " points to " &
                                           vFinalPointCount.ToString("#,###,###") & " points. Voxel size " & simplifyRate & ".")

            curSurface.isSimplified = True
            ' The 99999 and -99999 length limits are passed through to triangulateSurface and have
            ' no effect on the triangles built there.
            triangulateSurface(vPointList, curSurface, 99999, -99999, applyTransform)
            ' The simplified lists are rebuilt as copies, so later edits to triangleList or
            ' pointList do not change this snapshot.
            curSurface.simplifiedTriangleList.Clear()
            curSurface.simplifiedPointList.Clear()
            For Each tri As IndexTriangle In curSurface.triangleList
                curSurface.simplifiedTriangleList.Add(New IndexTriangle(tri.V1, tri.V2, tri.V3))
            Next
            For Each vPoint As Point3D In curSurface.pointList
                curSurface.simplifiedPointList.Add(New Point3D(vPoint.X, vPoint.Y, vPoint.Z))
            Next
        Catch ex As Exception
            ' Unlike the triangulation paths, failures here set the status but add nothing to
            ' refreshLog.
            curSurface.status = jalvotecEnums.status.failed
        End Try
    End Sub
    ''' <summary>
    ''' Builds a regular-grid surface by splitting each grid cell into two triangles along its
    ''' upper-left to lower-right diagonal. Cells touching a missing or NODATA corner are left as
    ''' gaps. The finished point and triangle lists are then handed to computeMesh.
    ''' </summary>
    Public Shared Sub triangulateDEMSurface(ByVal pointList(,) As Point3D, ByRef curSurface As katoSurface,
                                                  ByVal pixelWidth As Double, ByVal pixelHeight As Double, ByVal rasterCols As Integer,
                                                  ByVal rasterRows As Integer, ByVal NODATA As Double)
        Dim vPointList As New List(Of Point3D)
        Dim vTriangleList As New List(Of IndexTriangle)
        Dim vCount As Integer = 0
        curSurface.isDEM = True
        ' VB array bounds are inclusive, so this array has rasterRows+1 by rasterCols+1 entries;
        ' only the first rasterRows by rasterCols are filled.
        Dim vPointNumbers(rasterRows, rasterCols) As Integer
        Dim vSetTransform As Boolean = False
        Try
            Dim vCounter As Integer = 0
            Dim vCounter2 As Integer
            For i As Integer = 0 To rasterRows - 1
                For j As Integer = 0 To rasterCols - 1
                    Try
                        ' Each valid cell gets the index its point will have in vPointList. Cells
                        ' without a point are later set to -9999 and are never used as triangle
                        ' corners.
                        vPointNumbers(i, j) = vCounter
                        Dim curPoint As Point3D = pointList(i, j)
                        If vSetTransform = False Then
                            setTransform(curPoint)
                            vSetTransform = True
                        End If
                        ' Nothing and NODATA cells do not advance vCounter, so indices stay dense.
                        ' In a 2x2 grid whose cell (0,1) is NODATA, the indices are 0, -9999, 1,
                        ' 2.
                        If curPoint Is Nothing Then
                            vPointNumbers(i, j) = -9999
                            Continue For
                        End If
                        If curPoint.Z <> NODATA Then
                            ' Stored points are shifted by the global transform;
                            ' returnBoundingofPoints for Point3D adds the same offset back.
                            vPointList.Add(New Point3D(curPoint.X - BELVETECVisLocalMVSettings.XTransform, curPoint.Y - BELVETECVisLocalMVSettings.YTransform, curPoint.Z))
                            vCounter += 1
                        Else
                            vPointNumbers(i, j) = -9999
                        End If

                    Catch ex As Exception
                    End Try
                Next
            Next

            ' Loops stop one short of each edge because every cell reads its right and lower
            ' neighbours.
            For i As Integer = 0 To rasterRows - 2
                For j As Integer = 0 To rasterCols - 2
                    Try
                        vCounter2 = 0
                        Dim pointUL As Point3D = Nothing
                        Dim pointUR As Point3D = Nothing
                        Dim pointLR As Point3D = Nothing
                        Dim pointLL As Point3D = Nothing

                        Try
                            pointUL = pointList(i, j)
                        Catch ex As Exception

                        End Try
                        Try
                            pointUR = pointList(i, j + 1)
                        Catch ex As Exception

                        End Try
                        Try
                            pointLR = pointList(i + 1, j + 1)
                        Catch ex As Exception

                        End Try
                        Try
                            pointLL = pointList(i + 1, j)
                        Catch ex As Exception

                        End Try

                        'test point 1 top left triangle
                        vCounter2 = 1
                        ' Despite the names, lowerLeftIndex holds cell (i+1,j+1) and
                        ' lowerRightIndex holds cell (i+1,j).
                        Dim topLeftIndex As Integer = vPointNumbers(i, j)
                        Dim topRightIndex As Integer = vPointNumbers(i, j + 1)
                        Dim lowerLeftIndex As Integer = vPointNumbers(i + 1, j + 1)
                        Dim lowerRightIndex As Integer = vPointNumbers(i + 1, j)
                        vCounter2 = 2
                        ' A triangle is added only when all three of its corners exist, are not
                        ' NODATA and have a valid index. The same checks are repeated for the
                        ' second triangle.
                        Dim vAdd As Boolean = True
                        If pointUL Is Nothing Then
                            vAdd = False
                        Else
                            If pointUL.Z = NODATA Or topLeftIndex = -9999 Then
                                vAdd = False
                            End If
                        End If
                        If pointUR Is Nothing Then
                            vAdd = False
                        Else
                            If pointUR.Z = NODATA Or topRightIndex = -9999 Then
                                vAdd = False
                            End If
                        End If
                        If pointLR Is Nothing Then
                            vAdd = False
                        Else
                            If pointLR.Z = NODATA Or lowerLeftIndex = -9999 Then
                                vAdd = False
                            End If
                        End If

                        vCounter2 = 3
                        If vAdd Then
                            ' Builds the triangle from corners (i+1,j+1), (i,j+1), (i,j). In a
                            ' fully valid 2x2 grid with indices 0 to 3, this gives (3,1,0).
                            vTriangleList.Add(New IndexTriangle(lowerLeftIndex, topRightIndex, topLeftIndex))
                        End If
                        vCounter2 = 4
                        'test point 2 bottom right triangle
                        vAdd = True

                        If pointUL Is Nothing Then
                            vAdd = False
                        Else
                            If pointUL.Z = NODATA Or topLeftIndex = -9999 Then
                                vAdd = False
                            End If
                        End If
                        If pointLL Is Nothing Then
                            vAdd = False
                        Else
                            If pointLL.Z = NODATA Or lowerRightIndex = -9999 Then
                                vAdd = False
                            End If
                        End If
                        If pointLR Is Nothing Then
                            vAdd = False
                        Else
                            If pointLR.Z = NODATA Or lowerLeftIndex = -9999 Then
                                vAdd = False
                            End If
                        End If
                        vCounter2 = 5

                        If vAdd Then
                            ' Builds the triangle from corners (i,j), (i+1,j), (i+1,j+1). In the
                            ' same 2x2 grid this gives (0,2,3), completing the cell.
                            vTriangleList.Add(New IndexTriangle(topLeftIndex, lowerRightIndex, lowerLeftIndex))
                        End If
                    Catch ex As Exception

                    End Try
                Next
            Next

            If curSurface.surfaceDisplay.displayType = jalvotecEnums.surfaceDisplayType.analysis Then
                computeMesh(vPointList, vTriangleList, curSurface, True)
            Else
                computeMesh(vPointList, vTriangleList, curSurface, False)
            End If

        Catch ex As Exception
            curSurface.status = jalvotecEnums.status.failed
        End Try
    End Sub
    ''' <summary>
    ''' Triangulate surface
    ''' </summary>
    Public Shared Sub triangulateSurface(ByVal pointList As List(Of Point3D), ByRef curSurface As katoSurface, ByVal maxLength As Double, ByVal minLength As Double, Optional ByVal applyTransformation As Boolean = True)
        ' Performs an unconstrained triangulation of the points, keeping each point's Z, then
        ' builds the display mesh from the surface's new lists. Only applyTransformation is
        ' unused; maxLength reaches triangulateTriangleNETData, which does not read it.
        Try
            Dim aData As Polygon = New Polygon
            For Each vPoint As Point3D In pointList
                aData.Points.Add(vert.createPoint(New Vertex(vPoint.X, vPoint.Y), vPoint.Z))
            Next
            ' No segments and no boundary frame are added, so the output covers the convex hull of
            ' the points, apart from any point beyond ±99999 in X.
            triangulateTriangleNETData(aData, False, curSurface, False, False, Nothing, Nothing, maxLength)
            If curSurface.surfaceDisplay.displayType = jalvotecEnums.surfaceDisplayType.analysis Then
                computeMesh(curSurface.pointList, curSurface.triangleList, curSurface, True)
            Else
                computeMesh(curSurface.pointList, curSurface.triangleList, curSurface, False)
            End If

        Catch ex As Exception
            curSurface.status = jalvotecEnums.status.failed
        End Try
    End Sub
    ''' <summary>
    ''' Once surface is triangulated and new value assigned to z, create ColorSmoothTriangles
    ''' from pointList and triangleList and add to current surface smoothTriangleList
    ''' </summary>
    Public Shared Sub computeMesh(ByVal pointList As List(Of Point3D), ByVal triangleList As List(Of ColorSmoothTriangle), ByRef curSurface As katoSurface, ByVal returnSmoothTriangle As Boolean,
                                           Optional ByVal codeList As List(Of String) = Nothing)
        ' Stores the given points and triangles as the surface's mesh data and creates the Eyeshot
        ' mesh that displays them, marking the surface good on success.
        Dim vPointList As New List(Of Point3D)
        Dim vNewPointList As New List(Of Point3D)
        Dim vNewTriangleList As New List(Of ColorSmoothTriangle)
        curSurface.triangleList.Clear()
        Try
            For Each curPoint As Point3D In pointList
                ' The Eyeshot mesh gets fresh Point3D copies, while pointList keeps the caller's
                ' objects, so the two do not share vertex objects.
                vPointList.Add(New Point3D(curPoint.X, curPoint.Y, curPoint.Z))
                vNewPointList.Add(curPoint)
            Next
            For Each vTriangle As ColorSmoothTriangle In triangleList
                vNewTriangleList.Add(vTriangle)
                ' triangleList gets plain index copies; the triangle objects themselves are passed
                ' to the mesh and stored in smoothTriangleList.
                curSurface.triangleList.Add(New IndexTriangle(vTriangle.V1, vTriangle.V2, vTriangle.V3))
            Next
            Dim vMesh As New devDept.Eyeshot.Entities.Mesh(vPointList.ToArray, vNewTriangleList.ToArray)
            ' Normal averaging and edge drawing are turned off, and the mesh is made lightweight
            ' and non-selectable, so it cannot be picked in the viewport.
            vMesh.NormalAveragingMode = devDept.Eyeshot.Entities.Mesh.normalAveragingType.None
            vMesh.EdgeStyle = devDept.Eyeshot.Entities.Mesh.edgeStyleType.None
            vMesh.LightWeight = True
            vMesh.Selectable = False
            ' The status is set to good before the remaining assignments; if a later step throws,
            ' the catch sets it back to failed.
            curSurface.eyeShotMesh = vMesh
            curSurface.surfaceMeshCreated = True
            curSurface.status = jalvotecEnums.status.good
            ' EntityData marks the mesh as a base or a design surface, according to isBaseSurface.
            If curSurface.isBaseSurface Then
                vMesh.EntityData = New MVSBase("", "", MVSType.BaseSurface, "", "", "")
            Else
                vMesh.EntityData = New MVSBase("", "", MVSType.DesignSurface, "", "", "")
            End If
            curSurface.pointList = vNewPointList
            curSurface.smoothTriangleList = vNewTriangleList
            ' Without a codeList, the surface keeps the codes it already had, for example those
            ' written by triangulateTriangleNETData.
            If codeList IsNot Nothing Then
                curSurface.codeList = codeList
            End If
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            ' The error text names the surface, so the shared log shows which surface failed.
            BELVETECVisLocalMVSettings.refreshLog.Add("Error building surface with analysis (2) " & curSurface.surfaceName & ": " & ex.Message)
            curSurface.status = jalvotecEnums.status.failed
        End Try

    End Sub


End Class
