' Geometry and export helpers, all shared methods on a partial class. returnHitPoints and
' returnHitSegments find where two Eyeshot meshes meet by passing triangle edges to
' FindClosestTriangle. triangulatePointsReturnMesh turns scattered 3D points into an Eyeshot mesh
' with Triangle.NET. getLatLng reprojects one point to WGS84 through DotSpatial, and
' exportLANTERIXModelToKML calls it for every vertex it writes as KML. runFormVideoLink looks up a
' link in a downloaded key/value list, and FormBoundary uses Orientation to trace a hull over
' square corners.
Imports DotSpatial.Projections
Imports NetTopologySuite.Features
Imports NetTopologySuite.IO.KML
Imports System.Net
Partial Public Class BELVETECUtilities

    ''' <summary>
    ''' Return a list of the points where the two meshes intersect
    ''' </summary>
    ''' <param name="baseMesh"></param>
    ''' <param name="checkingMesh"></param>
    ''' <returns></returns>
    Public Shared Function returnHitPoints(baseMesh As devDept.Eyeshot.Entities.Mesh, checkingMesh As devDept.Eyeshot.Entities.Mesh, ByRef retSegments As List(Of devDept.Geometry.Segment3D), Optional addEdgeIntersects As Boolean = True) As List(Of devDept.Geometry.Point3D)
        ' Hits accumulate here across every base-triangle and check-triangle pair, with no
        ' de-duplication; retSegments is never written, and the result is empty when
        ' addEdgeIntersects is False.
        Dim pointList As New List(Of devDept.Geometry.Point3D)
        ' Only the second segment is used: the check edge is tested against the whole base mesh,
        ' and every hit returned is added, so one pair of edges can contribute zero, one or
        ' several points.
        Dim addPoint = Sub(lp1 As devDept.Geometry.Segment3D, lp2 As devDept.Geometry.Segment3D)
                           Dim hitPt As devDept.Geometry.Point3D = Nothing
                           Dim hitPt2 As devDept.Geometry.Point3D = Nothing
                           ' Where the checking edge passes through the base mesh, the two meshes meet.
                           For Each hit In baseMesh.FindClosestTriangle(Nothing, lp2)
                               pointList.Add(hit.IntersectionPoint)
                           Next
                       End Sub


        ' Each base triangle is handled in its own Try, so a failure on one triangle drops that
        ' triangle's hits and the loop continues with the next.
        For Each triangle As devDept.Geometry.IndexTriangle In baseMesh.Triangles
            Try
                Dim V1 As devDept.Geometry.Point3D = baseMesh.Vertices(triangle.V1)
                Dim V2 As devDept.Geometry.Point3D = baseMesh.Vertices(triangle.V2)
                Dim V3 As devDept.Geometry.Point3D = baseMesh.Vertices(triangle.V3)
                ' The three edges are V1-V2, V2-V3 and V1-V3. The same three pairs are built for
                ' each check triangle below.
                Dim LineList As New List(Of devDept.Geometry.Segment3D) From {
                                    New devDept.Geometry.Segment3D(V1, V2),
                                    New devDept.Geometry.Segment3D(V2, V3),
                                    New devDept.Geometry.Segment3D(V1, V3)
                                }
                ' Every check edge is passed to addPoint once for each of the three base edges and
                ' again for each base triangle, so the same hit point repeats many times in the
                ' result.
                For Each baseTriangle As devDept.Geometry.IndexTriangle In checkingMesh.Triangles
                    Dim checkV1 As devDept.Geometry.Point3D = checkingMesh.Vertices(baseTriangle.V1)
                    Dim checkV2 As devDept.Geometry.Point3D = checkingMesh.Vertices(baseTriangle.V2)
                    Dim checkV3 As devDept.Geometry.Point3D = checkingMesh.Vertices(baseTriangle.V3)
                    Dim checkLineList As New List(Of devDept.Geometry.Segment3D) From {
                                            New devDept.Geometry.Segment3D(checkV1, checkV2),
                                            New devDept.Geometry.Segment3D(checkV2, checkV3),
                                            New devDept.Geometry.Segment3D(checkV1, checkV3)
                                        }
                    If addEdgeIntersects = True Then
                        For Each linepointBase As devDept.Geometry.Segment3D In LineList
                            For Each linepointCheck As devDept.Geometry.Segment3D In checkLineList
                                addPoint(linepointBase, linepointCheck)
                            Next
                        Next
                    End If
                    'List of triangles from one mesh to check the points 
                Next
            Catch ex As Exception
            End Try

        Next
        ' The points are in the meshes' own coordinates, with none of the X/Y settings offsets
        ' that returnHitSegments adds.
        Return pointList
    End Function

    ''' <summary>
    ''' The conversion drops Z and keeps the segment's start and end order, which projects it onto
    ''' the XY plane.
    ''' </summary>
    Private Shared Function convert3dSegmentTo2d(seg As devDept.Geometry.Segment3D) As devDept.Geometry.Segment2D
        Return New devDept.Geometry.Segment2D(New devDept.Geometry.Point2D(seg.P0.X, seg.P0.Y), New devDept.Geometry.Point2D(seg.P1.X, seg.P1.Y))
    End Function

    ''' <summary>
    ''' Fits the plane through baseV1, baseV2 and checkV1, then solves it for Z at the given XY.
    ''' Example: (0,0,0), (1,0,0) and (0,1,1) give normal (0,-1,1) and D 0, so XY (0.5,0.5) gives Z
    ''' 0.5.
    ''' </summary>
    Private Shared Function getHeightFromTriangle(baseV1 As devDept.Geometry.Point3D, baseV2 As devDept.Geometry.Point3D, checkV1 As devDept.Geometry.Point3D, intersectionPoint As devDept.Geometry.Point2D) As Double
        Dim heightResult As Double
        Dim AB As Double = baseV2.X - baseV1.X
        Dim AC As Double = baseV2.Y - baseV1.Y
        Dim AD As Double = baseV2.Z - baseV1.Z
        Dim AE As Double = checkV1.X - baseV1.X
        Dim AF As Double = checkV1.Y - baseV1.Y
        Dim AG As Double = checkV1.Z - baseV1.Z
        ' The normal is the cross product of (baseV2 - baseV1) and (checkV1 - baseV1), with
        ' components written out as mA, mB and mC.
        Dim mA As Double = AC * AG - AD * AF
        Dim mB As Double = AD * AE - AB * AG
        Dim mC As Double = AB * AF - AC * AE
        Dim planeA As Double = mA
        Dim planeB As Double = mB
        Dim planeC As Double = mC
        Dim planeD As Double = -(planeA * baseV1.X + planeB * baseV1.Y + planeC * baseV1.Z)
        ' A zero C means the plane is vertical, or the three points are collinear. Z cannot be
        ' solved then, so the Double default of 0 is returned.
        If planeC <> 0 Then
            heightResult = -(planeA * intersectionPoint.X + planeB * intersectionPoint.Y + planeD) / planeC
        Else
        End If
        Return heightResult
    End Function
    ''' <summary>
    ''' Check if the intersection point is on the triangle 
    ''' </summary>
    ''' <param name="A1"></param>
    ''' <param name="B1"></param>
    ''' <param name="C1"></param>
    ''' <param name="P1"></param>
    ''' <returns></returns>
    Private Shared Function PointInTriangle2(ByRef A1 As devDept.Geometry.Vector3D, ByRef B1 As devDept.Geometry.Vector3D, ByRef C1 As devDept.Geometry.Vector3D, ByRef P1 As devDept.Geometry.Vector3D) As Boolean
        ' Barycentric test by cross products, with r the weight along B1-A1 and t the weight along
        ' C1-A1. Both sign checks must pass and r + t must not exceed 1. Nothing is checked about
        ' whether P1 lies in the triangle's plane, and none of the ByRef arguments is modified.
        Dim vecU As devDept.Geometry.Vector3D = B1 - A1
        Dim vecV As devDept.Geometry.Vector3D = C1 - A1
        Dim vecW As devDept.Geometry.Vector3D = P1 - A1
        'The point should be moved too, so they are both
        'relative to A1 here.

        Dim uXv As devDept.Geometry.Vector3D = devDept.Geometry.Vector3D.Cross(vecV, vecW)
        ' When P1 and B1 lie on the same side of the A1-C1 line, this product's dot with the
        ' previous one is non-negative.
        Dim uXw As devDept.Geometry.Vector3D = devDept.Geometry.Vector3D.Cross(vecV, vecU)
        'Test sign of r
        If devDept.Geometry.Vector3D.Dot(uXv, uXw) < 0 Then Return False

        'Now test sign of t
        Dim vXw As devDept.Geometry.Vector3D = devDept.Geometry.Vector3D.Cross(vecU, vecW)
        ' The mirror test checks that P1 and C1 lie on the same side of the A1-B1 line.
        Dim vXu As devDept.Geometry.Vector3D = devDept.Geometry.Vector3D.Cross(vecU, vecV)
        If devDept.Geometry.Vector3D.Dot(vXw, vXu) < 0 Then Return False

        'At this point, we know that r and t and both > 0.
        'Therefore, as long as their sum is <= 1, each must
        'be less <= 1
        Dim denom As Single = CSng(vXu.Length)
        ' Example: for A (0,0,0), B (1,0,0), C (0,1,0) and P (0.25,0.25,0), denom is 1, and r and
        ' t are both 0.25, so the point is inside.
        Dim r As Single = CSng(uXv.Length / denom)
        Dim t As Single = CSng(vXw.Length / denom)

        ' A degenerate triangle makes denom zero, so r or t becomes infinity or NaN, the
        ' comparison fails, and the result is False. A point on an edge gives a sum of exactly 1
        ' and counts as inside.
        Return r + t <= 1
    End Function

    ''' <summary>
    ''' Builds a Delaunay triangulation over the points' XY positions and keeps their Z as heights.
    ''' Any exception makes the function fall out of the Try and return Nothing.
    ''' </summary>
    Public Shared Function triangulatePointsReturnMesh(pointsList As List(Of devDept.Geometry.Point3D)) As devDept.Eyeshot.Entities.Mesh
        Try
            Dim pol As New TriangleNet.Geometry.Polygon
            For Each pt In pointsList
                ' The point is built by vert.createPoint from a 2D vertex and Z. Its result must
                ' carry the Z, because the loop over mesh.Vertices below reads Z back.
                pol.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(pt.X, pt.Y), pt.Z))
            Next
            ' The Dwyer algorithm is used with default constraint options. No segments or holes
            ' are added to the polygon, so the triangulation covers the points' convex hull.
            Dim gen = New TriangleNet.Meshing.GenericMesher(New TriangleNet.Meshing.Algorithm.Dwyer)

            Dim conOp As New TriangleNet.Meshing.ConstraintOptions()
            Dim qualityOptions As New TriangleNet.Meshing.QualityOptions()
            Dim mesh As TriangleNet.Mesh = gen.Triangulate(pol, conOp)

            Dim returnList As New List(Of devDept.Geometry.Point3D)
            Dim triangleList As New List(Of devDept.Geometry.IndexTriangle)
            Dim indexNumber As Integer = 0

            ' Z is read before it is overwritten, so each output point keeps its height, and its
            ' position in returnList equals the index stored in Z.
            For Each vertext In mesh.Vertices
                'use the z value to store the index number of each vertex and use it to create a triangle list (likely to be duplicated points created by triangle.net but that's ok])
                Dim vertZ As Double = vertext.Z
                returnList.Add(New devDept.Geometry.Point3D(vertext.X, vertext.Y, vertZ))
                'Assigning z values to vertices to capture index of each vertex
                vertext.Z = indexNumber
                indexNumber += 1
            Next

            For Each ptriangle In mesh.Triangles
                Dim V1 As TriangleNet.Geometry.Vertex = ptriangle.GetVertex(0)
                Dim V2 As TriangleNet.Geometry.Vertex = ptriangle.GetVertex(1)
                Dim V3 As TriangleNet.Geometry.Vertex = ptriangle.GetVertex(2)

                ' Vertices are passed in 0, 2, 1 order. This reverses the triangulator's winding
                ' in the Eyeshot mesh.
                triangleList.Add(New devDept.Geometry.IndexTriangle(CInt(V1.Z()), CInt(V3.Z()), CInt(V2.Z())))

            Next
            'Create an Eyeshot Mesh object.
            Dim eyeshotMesh As New devDept.Eyeshot.Entities.Mesh(returnList.ToArray,
                         triangleList.ToArray)
            ' The mesh holds one vertex per triangulator vertex and one IndexTriangle per
            ' triangulator triangle.
            Return eyeshotMesh
        Catch ex As Exception

        End Try

    End Function


    ''' <summary>
    ''' Returns segments tracing where base-mesh triangles cross the check mesh, shifted in X and Y
    ''' by the settings offsets. Any exception makes it return Nothing.
    ''' </summary>
    Public Shared Function returnHitSegments(baseMesh As devDept.Eyeshot.Entities.Mesh, checkMesh As devDept.Eyeshot.Entities.Mesh) As List(Of devDept.Geometry.Segment3D)
        '- If an edge overlaps a triangle entirely then the only points returned are the edge points 
        '- If an edge overlaps ONE point only then only one of the edge points and a point from the other triangle
        Try
            Dim retSegmentsList As New List(Of devDept.Geometry.Segment3D)
            For Each triangle As devDept.Geometry.IndexTriangle In baseMesh.Triangles
                ' The lookup and the single-hit list are rebuilt for each base triangle, so no
                ' segment ever joins hits from different base triangles.
                Dim triHitLookup As New Dictionary(Of Integer, triHitSegments)
                Dim triHitList As New List(Of triHitPoint)
                'each triangle has 3 segments 
                Dim lineV1V2 As New devDept.Geometry.Segment3D(baseMesh.Vertices(triangle.V1), baseMesh.Vertices(triangle.V2))
                Dim lineV2V3 As New devDept.Geometry.Segment3D(baseMesh.Vertices(triangle.V2), baseMesh.Vertices(triangle.V3))
                Dim lineV1V3 As New devDept.Geometry.Segment3D(baseMesh.Vertices(triangle.V1), baseMesh.Vertices(triangle.V3))
                ' Each edge of the base triangle is tested against the whole check mesh, and a
                ' list is returned of the check triangles it passes through.
                Dim HitTriList As IList(Of devDept.Eyeshot.Entities.HitTriangle) = checkMesh.FindClosestTriangle(Nothing, lineV1V2)
                Dim HitTriList2 As IList(Of devDept.Eyeshot.Entities.HitTriangle) = checkMesh.FindClosestTriangle(Nothing, lineV2V3)
                Dim HitTriList3 As IList(Of devDept.Eyeshot.Entities.HitTriangle) = checkMesh.FindClosestTriangle(Nothing, lineV1V3)

                For Each hTri In HitTriList
                    ' Only X and Y get the settings offsets; Z is kept as it was hit. The other
                    ' two edges' hits are shifted the same way.
                    triHitList.Add(New triHitPoint(hTri.TriangleIndex, New devDept.Geometry.Point3D(hTri.IntersectionPoint.X + BELVETECVisLocalMVSettings.XTransform, hTri.IntersectionPoint.Y + BELVETECVisLocalMVSettings.YTransform, hTri.IntersectionPoint.Z)))
                Next
                For Each hTri In HitTriList2
                    triHitList.Add(New triHitPoint(hTri.TriangleIndex, New devDept.Geometry.Point3D(hTri.IntersectionPoint.X + BELVETECVisLocalMVSettings.XTransform, hTri.IntersectionPoint.Y + BELVETECVisLocalMVSettings.YTransform, hTri.IntersectionPoint.Z)))
                Next
                For Each hTri In HitTriList3
                    triHitList.Add(New triHitPoint(hTri.TriangleIndex, New devDept.Geometry.Point3D(hTri.IntersectionPoint.X + BELVETECVisLocalMVSettings.XTransform, hTri.IntersectionPoint.Y + BELVETECVisLocalMVSettings.YTransform, hTri.IntersectionPoint.Z)))
                Next

                ' Hits from all three edges are grouped by check triangle index, so an edge
                ' entering and leaving one check triangle gives that triangle two points.
                For Each item In triHitList
                    If triHitLookup.ContainsKey(item.triIndex) Then
                        Dim hitSegment As triHitSegments
                        triHitLookup.TryGetValue(item.triIndex, hitSegment)
                        ' Hits are grouped by check triangle index. The first hit becomes p1 and
                        ' each later hit elsewhere replaces p2 (a corner is hit by both its edges),
                        ' so with three hits on one triangle only the first and last are kept.
                        If item.hitPoint.DistanceTo(hitSegment.p1) > 0.0001 Then hitSegment.p2 = item.hitPoint
                    Else
                        Dim hitSegment As New triHitSegments
                        hitSegment.p1 = item.hitPoint
                        triHitLookup.Add(item.triIndex, hitSegment)
                    End If
                Next


                Dim hitPointList As New List(Of devDept.Geometry.Point3D)
                For Each tKeyValue In triHitLookup
                    ' A check triangle with two points more than 0.0001 apart becomes one segment
                    ' directly.
                    If tKeyValue.Value.p2 IsNot Nothing Then
                        Dim segLength As New devDept.Geometry.Segment3D(tKeyValue.Value.p1, tKeyValue.Value.p2)
                        If segLength.Length > 0.0001 Then
                            retSegmentsList.Add(New devDept.Geometry.Segment3D(tKeyValue.Value.p1, tKeyValue.Value.p2))

                        End If
                    Else
                        ' A check triangle hit at only one point is kept for the chaining pass
                        ' below.
                        If tKeyValue.Value.p1 IsNot Nothing Then
                            'this is a one intersection point item and it needs to be triangulated with other points from other lins
                            hitPointList.Add(tKeyValue.Value.p1)
                        End If
                    End If

                Next
                ' Lone hit points are joined in the order their triangles were added to the
                ' lookup, each to the next. Fewer than two such points give no segments.
                For pt = 0 To hitPointList.Count - 2
                    Dim addLine As Boolean = True
                    Dim line3D As New devDept.Geometry.Segment3D(hitPointList(pt), hitPointList(pt + 1))
                    ' Two points with the same X and Y are not joined, even when their Z values
                    ' differ.
                    If hitPointList(pt).X = hitPointList(pt + 1).X And hitPointList(pt).Y = hitPointList(pt + 1).Y Then
                        addLine = False
                    End If
                    ' Links longer than 3 or no longer than 0.0001 are dropped. Example: lone hits
                    ' at X = 0, 1 and 5 on one line give one segment from 0 to 1, and the 4-unit
                    ' link is skipped.
                    If line3D.Length > 3 Or line3D.Length <= 0.0001 Then
                        addLine = False
                    End If
                    If addLine = True Then
                        retSegmentsList.Add(line3D)
                    End If
                Next

            Next
            ' The list holds segments from every base triangle, in triangle order.
            Return retSegmentsList
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Get Lat and Long from x and y coordinates
    ''' </summary>
    ''' <param name="projCat">projection category </param>
    ''' <param name="projSystem">projection System</param>
    ''' <param name="Lat">latitude</param>
    ''' <param name="Lng">longitude</param>
    ''' <param name="X">x coordinate</param>
    ''' <param name="Y">y coordinate</param>
    Public Shared Sub getLatLng(projCat As String, projSystem As String, ByRef Lat As Double, ByRef Lng As Double, X As Double, Y As Double)
        ' Projection category and system are found by their display names, as the KML export
        ' passes them from its settings form.
        Dim projains As New ProjectedSystems
        Dim wgs84 As ProjectionInfo = KnownCoordinateSystems.Geographic.World.WGS1984
        Dim projLoc As ProjectionInfo = projains.GetCategory(projCat).GetProjection(projSystem)
        Dim testPoint(0 To 1) As Double
        testPoint(0) = X
        testPoint(1) = Y
        Dim testPointZD(0) As Double
        ' XY values are interleaved in one array, and the Z array holds a single 0. Start index 0
        ' and count 1 reproject just this point in place, from projLoc to WGS84.
        DotSpatial.Projections.Reproject.ReprojectPoints(testPoint, testPointZD, projLoc, wgs84, 0, 1)
        ' After reprojection element 0 is longitude and element 1 is latitude, so they are swapped
        ' when assigned to the ByRef outputs.
        Lat = testPoint(1)
        Lng = testPoint(0)
    End Sub
    ''' <summary>
    ''' Load teh option in teh ribbin to run a video 
    ''' </summary>
    ''' <param name="formString"></param>
    Public Shared Sub runFormVideoLink(formString As String)
        ' Looks up the link for formString and opens it with the shell. Nothing happens if the
        ' list has no entry for it or the value is not an http or https address.
        Dim linkString As String = ""
        Dim lineArray As New List(Of String)
        Dim videoDict As New Dictionary(Of String, String)
        Try

            Dim url As String = Nothing
            Dim myWebClient As New WebClient()
            url = "http://downloads.example/WelcomeScreen/FormVideos.txt"
            Dim destinationFile As String = ardLibraries.modPublics.zdat.filePaths.commonFolder & "WelcomeScreen\" & "formVideoLinks.dat"

            ' A failed download throws into the Catch, which skips the read below, so a copy saved
            ' earlier is not read and the dictionary stays empty.
            myWebClient.DownloadFile(url, destinationFile)
            If System.IO.File.Exists(destinationFile) = True Then
                Dim objReader As New System.IO.StreamReader(destinationFile)
                Do While objReader.Peek() >= 0
                    lineArray.Add(objReader.ReadLine())
                Loop
                objReader.Close()

                ' Lines are read as key/value pairs: even lines are form names and the odd line
                ' after each is its link. With an odd line count the last line is ignored, and a
                ' repeated key throws, which keeps only the pairs added before it.
                For ij = 0 To lineArray.Count - 2 Step 2
                    videoDict.Add(lineArray(ij), lineArray(ij + 1))
                Next
            End If
        Catch ex As Exception

        End Try
        ' With no match TryGetValue leaves linkString as Nothing. VB compares Nothing as equal to
        ' "", so the check below fails and no process starts.
        videoDict.TryGetValue(formString, linkString)
        If linkString <> "" AndAlso (linkString.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse linkString.StartsWith("https://", StringComparison.OrdinalIgnoreCase)) Then
            Dim SInfo As New ProcessStartInfo With {
            .FileName = linkString,
            .UseShellExecute = True
            }
            Process.Start(SInfo)
        End If

    End Sub
    ''' <summary>
    ''' Export the strings of a model to a KML file
    ''' </summary>
    ''' <param name="modelName"></param>
    Public Shared Sub exportLANTERIXModelToKML(modelName As String)
        ' The two lists run in parallel: index i of colourList holds the colour found for index i
        ' of layerNameList, so each layer's colour is looked up once.
        Dim layerNameList As New List(Of String)
        Dim colourList As New List(Of Drawing.Color)
        Dim gridShiftLoc = ardLibraries.modPublics.zdat.filePaths.commonFolder & "GridShift"
        ' Grid shift files load only when the folder exists. Missing-grid exceptions are then
        ' turned off, so reprojection goes on without them.
        If System.IO.Directory.Exists(gridShiftLoc) Then
            GridShift.InitializeExternalGrids(gridShiftLoc, False)
            ' ignore this exception 
            GridShift.ThrowGridShiftMissingExceptions = False
        End If
        ' The settings form is shown modally, and its category, system and heading text are read
        ' once it closes. The form's result is not checked.
        Dim tsFrm As New AJEBfrmCogoTransformationSettings(True)
        tsFrm.GroupBox2.Enabled = False
        Autodesk.AutoCAD.ApplicationServices.Application.ShowModalDialog(tsFrm)
        Dim writer As New KMLWriter()

        Dim KMLStringList As New System.Text.StringBuilder
        ' The heading text is written first and must supply the XML declaration and opening kml
        ' element, because only the closing </kml> is appended below.
        KMLStringList.Append(tsFrm.kmlHeading.Text & vbNewLine)
        KMLStringList.Append("<Document>" & vbNewLine)

        Dim retFeatureLineList As List(Of ardLibraries.BELVETECGeom.featureLine) = LANTERIXApi.Model.returnModelStringsAsFeatureLines(modelName, True)
        If retFeatureLineList IsNot Nothing Then
            For Each fLine In retFeatureLineList
                If fLine.pointList.Count > 1 Then
                    Dim coordinateList As New List(Of NetTopologySuite.Geometries.Coordinate)
                    For Each pt In fLine.pointList
                        Dim xCoord As Double
                        Dim yCoord As Double
                        ' xCoord receives latitude and yCoord receives longitude.
                        getLatLng(tsFrm.cboCategory.Text, tsFrm.cboSystem.Text, xCoord, yCoord, pt.X, pt.Y)

                        ' KML coordinates are longitude then latitude, so the coordinate takes
                        ' yCoord as X and xCoord as Y.
                        coordinateList.Add(New NetTopologySuite.Geometries.Coordinate(yCoord, xCoord))

                    Next
                    Dim retLayerName As ardLibraries.clsRoadLayerDisplay0
                    ' The layer is chosen from the first point's code and the line's name, and its
                    ' colour is taken from that layer.
                    ardLibraries.modPublics.zdat.localRoadCodeLayerColour.returnLayerNameForAuto(fLine.pointList.First.code, fLine.name, retLayerName)

                    Dim layerName As String = retLayerName.cboLayerForColour
                    Dim displayColour As Drawing.Color
                    Dim found As Boolean = False
                    ' The loop has no early exit. Names are added only when not found, so at most
                    ' one entry matches.
                    For i = 0 To layerNameList.Count - 1
                        If layerNameList(i) = layerName Then
                            displayColour = Drawing.Color.FromArgb(colourList(i).R, colourList(i).G, colourList(i).B)
                            found = True
                        End If
                    Next
                    If found = False Then
                        layerNameList.Add(layerName)
                        colourList.Add(AJEBCADUtilities.returnLayerColour(layerName))
                        displayColour = Drawing.Color.FromArgb(colourList.Last.R, colourList.Last.G, colourList.Last.B)
                    End If

                    ' KML colours are written as aabbggrr, so blue comes first. Example: R 255, G
                    ' 128, B 0 gives "0080FF".
                    Dim hexValue As String = String.Format("{0:X2}{1:X2}{2:X2}", displayColour.B, displayColour.G, displayColour.R)

                    ' Opacity is 100 percent, so alpha is 255, and ToString("x") writes it as
                    ' "ff"; the example colour becomes "ff0080FF".
                    Dim opacity As Double = (100 / 100) * 255
                    opacity = Math.Floor(opacity)
                    Dim alfa As Int32 = opacity
                    Dim hexAlpha As String
                    hexAlpha = alfa.ToString("x")

                    hexValue = hexAlpha & hexValue
                    Dim lineStringHex As String = hexValue
                    Dim line As New NetTopologySuite.Geometries.LineString(coordinateList.ToArray)
                    KMLStringList.Append("<Placemark>")
                    KMLStringList.Append("<name>" & fLine.code & "</name>" & vbNewLine)
                    KMLStringList.Append("<description>" & fLine.stringName & "</description>" & vbNewLine)
                    KMLStringList.Append("<Style>" & vbNewLine)
                    KMLStringList.Append("<LineStyle>" & vbNewLine)
                    KMLStringList.Append("<color>" & lineStringHex & "</color>" & vbNewLine)
                    KMLStringList.Append("<width>2</width>" & vbNewLine)
                    KMLStringList.Append("</LineStyle>" & vbNewLine)
                    KMLStringList.Append("</Style>" & vbNewLine)
                    ' KMLWriter writes only the LineString geometry element, which is placed
                    ' inside the Placemark after its style.
                    KMLStringList.Append(writer.Write(line))
                    KMLStringList.Append("</Placemark>" & vbNewLine)
                End If

            Next
            ' The document is closed, and so saved, only when feature lines were returned; a
            ' Nothing list produces no file and no message.
            KMLStringList.Append("</Document>")
            KMLStringList.Append("</kml>")

            ' Step 4: Allow the user to save the file
            Dim saveFileDialog As New SaveFileDialog()
            saveFileDialog.Filter = "KML|*.kml"
            saveFileDialog.Title = "Export KML"

            ' A cancelled save dialog discards the built KML without writing anything.
            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                My.Computer.FileSystem.WriteAllText(saveFileDialog.FileName, KMLStringList.ToString, False)

                MessageBox.Show("KML file has been exported successfully!")

                Dim filePath As String = saveFileDialog.FileName
                If System.IO.File.Exists(filePath) Then
                    Dim SInfo As New ProcessStartInfo With {
                            .FileName = filePath,
                            .UseShellExecute = True
                        }
                    ' The saved file is opened with the shell's default handler for .kml files.
                    Process.Start(SInfo)
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Remove duplicate points from list 
    ''' </summary>
    ''' <param name="points"></param>
    ''' <returns></returns>
    Public Shared Function RemoveDuplicatePoints(points As List(Of ardLibraries.BELVETECGeom.point)) As List(Of ardLibraries.BELVETECGeom.point)
        ' Keeps the first point for each exact X and Y pair and preserves input order. Each point
        ' is compared with all kept points, so the cost grows with the square of the count.
        Dim uniquePoints As New List(Of ardLibraries.BELVETECGeom.point)
        For Each pt In points
            If Not uniquePoints.Any(Function(p) p.X = pt.X AndAlso p.Y = pt.Y) Then
                uniquePoints.Add(pt)
            End If
        Next
        Return uniquePoints
    End Function
    ''' <summary>
    ''' Form the boundary of a series of squares 
    ''' </summary>
    ''' <param name="squares"></param>
    ''' <returns></returns>
    Public Shared Function FormBoundary(squares As List(Of ardLibraries.BELVETECGeom.square)) As List(Of ardLibraries.BELVETECGeom.point)
        ' Pushes each square's four corners, so shared corners of adjacent squares appear more
        ' than once until the hull pass removes them.
        Dim boundaryPoints As New List(Of ardLibraries.BELVETECGeom.point)

        For Each sq In squares
            boundaryPoints.Add(sq.TopLeft)
            boundaryPoints.Add(sq.TopRight)
            boundaryPoints.Add(sq.BottomLeft)
            boundaryPoints.Add(sq.BottomRight)

        Next

        ' Sorting by X, then Y, is what the single left-to-right hull pass below requires.
        boundaryPoints.Sort(Function(p1, p2)
                                If p1.X = p2.X Then
                                    Return p1.Y.CompareTo(p2.Y)
                                Else
                                    Return p1.X.CompareTo(p2.X)
                                End If
                            End Function)


        Dim prevHull As Stack(Of ardLibraries.BELVETECGeom.point) = New Stack(Of ardLibraries.BELVETECGeom.point)
        ' Fewer than two points throws here, so an empty squares list fails.
        prevHull.Push(boundaryPoints(0))
        prevHull.Push(boundaryPoints(1))

        For i As Integer = 2 To boundaryPoints.Count - 1
            ' ElementAt(1) is the point below the top, because a Stack enumerates from the top.
            ' Points are popped while Orientation is zero or positive. Example: (0,0), (1,1),
            ' (2,0) gives -2, so (1,1) stays and the chain keeps the upper side, while collinear
            ' and repeated points are popped.
            While prevHull.Count > 1 AndAlso Orientation(prevHull.ElementAt(1), prevHull.Peek(), boundaryPoints(i)) >= 0
                prevHull.Pop()
            End While
            prevHull.Push(boundaryPoints(i))
        Next

        Dim boundaryPts As New List(Of ardLibraries.BELVETECGeom.point)
        ' Enumerating the stack yields the rightmost point first, so the returned chain runs from
        ' right to left.
        For Each pt In prevHull
            boundaryPts.Add(pt)
        Next
        Return boundaryPts
    End Function

    Public Shared Function Orientation(p1 As ardLibraries.BELVETECGeom.point, p2 As ardLibraries.BELVETECGeom.point,
                                      p3 As ardLibraries.BELVETECGeom.point) As Integer
        ' The cross product of (p2 - p1) and (p3 - p1) is stored in an Integer. Fractional
        ' coordinates are rounded to the nearest whole number before the sign test, so a magnitude
        ' below one half counts as collinear.
        Dim val As Integer = (p2.X - p1.X) * (p3.Y - p1.Y) - (p3.X - p1.X) * (p2.Y - p1.Y)

        ' Example: p1 (0,0), p2 (1,0) and p3 (0,1) give 1, so the function returns 1. The left
        ' turn from p1 to p2 gives a positive value.
        If val > 0 Then
            ' Clockwise orientation
            Return 1
        ElseIf val < 0 Then
            ' Counter-clockwise orientation
            Return -1
        Else
            ' Collinear
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the counter-clockwise angle from the direction of p1 to the direction of p2, both
    ''' measured around referencePoint, in radians from 0 up to but not including 2π.
    ''' </summary>
    Private Shared Function GetPolarAngle(referencePoint As ardLibraries.BELVETECGeom.point, p1 As ardLibraries.BELVETECGeom.point, p2 As ardLibraries.BELVETECGeom.point) As Double
        Dim dx1 As Double = p1.X - referencePoint.X
        Dim dy1 As Double = p1.Y - referencePoint.Y
        Dim dx2 As Double = p2.X - referencePoint.X
        Dim dy2 As Double = p2.Y - referencePoint.Y

        Dim angle1 As Double = Math.Atan2(dy1, dx1)
        Dim angle2 As Double = Math.Atan2(dy2, dx2)

        Dim angleDiff As Double = angle2 - angle1
        ' The raw difference lies strictly between -2π and 2π, and one added turn moves negatives
        ' into range. Example: p1 (0,1) and p2 (1,0) around the origin give -π/2, which becomes
        ' 3π/2.
        If angleDiff < 0 Then
            angleDiff += 2 * Math.PI
        End If

        Return angleDiff
    End Function

End Class
