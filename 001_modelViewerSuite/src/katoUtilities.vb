' Traces the path a water drop takes downhill over a triangulated surface and keeps the resulting
' drops in a drawing and in a data file. The jalvotecSurfaceUtilities part computes the downhill
' bearing of a triangle from its normal, extends a segment along that bearing, finds where the
' segment leaves a triangle, and interpolates elevations inside a triangle. waterDropManager holds
' shared lists and counters: a queue of drops computed one after another for each pick, and an I/O
' list that read, updateWaterDrops and write pass between the file and the drawing. read sets
' filePath, so it must run before write.
Imports ardLibraries
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports System.Drawing
Imports System.Linq
Imports System.IO
Imports System.Drawing.Drawing2D

Partial Public Class jalvotecSurfaceUtilities
    ''' <summary>
    ''' Tests the three edges in the order V1-V2, V2-V3, V1-V3, skipping an edge whose key equals
    ''' lastEdgeKey, which is the edge the path last crossed. It returns the first hit that differs
    ''' from startPoint by more than 1e-9 in both X and Y, and stores that edge's key in
    ''' lastEdgeKey. triEdge1, triEdge2 and triEdge3 must match those vertex pairs in that order, or
    ''' the skip test is made against the wrong edge. Returns Nothing when no edge qualifies.
    ''' </summary>
    Public Shared Function returnTriangleEdgeIntersect(ByVal curSurface As katoSurface, ByVal triSeg As devDept.Geometry.Segment2D, ByVal triEdge1 As Segment2D, ByVal triEdge2 As Segment2D, ByVal triEdge3 As Segment2D, triIndex As Integer, startPoint As ardLibraries.BELVETECGeom.point, ByRef lastEdgeKey As String) As ardLibraries.BELVETECGeom.point
        Dim intChance1 As Boolean = False
        Dim iPoint As New Point2D
        Dim curEdgeKey As String
        curEdgeKey = returnEdgeKey(curSurface.triangleList(triIndex).V1, curSurface.triangleList(triIndex).V2)
        If curEdgeKey <> lastEdgeKey Then
            If Segment2D.Intersection(triSeg, triEdge1, iPoint) Then
                ' intChecks counts each successful segment intersection, including hits rejected
                ' as too close to startPoint.
                waterDropManager.intChecks = waterDropManager.intChecks + 1
                If Not iPoint Is Nothing Then
                    If Math.Abs(iPoint.X - startPoint.X) > 0.000000001 And Math.Abs(iPoint.Y - startPoint.Y) > 0.000000001 Then
                        Dim newPoint As New ardLibraries.BELVETECGeom.point
                        newPoint.X = iPoint.X
                        newPoint.Y = iPoint.Y
                        lastEdgeKey = curEdgeKey
                        Return newPoint
                    End If
                End If
            End If
        End If
        ' iPoint is cleared so that a value left from the previous edge test cannot reach this
        ' edge's test.
        iPoint = Nothing
        curEdgeKey = returnEdgeKey(curSurface.triangleList(triIndex).V2, curSurface.triangleList(triIndex).V3)
        If curEdgeKey <> lastEdgeKey Then
            If Segment2D.Intersection(triSeg, triEdge2, iPoint) And intChance1 = False Then
                waterDropManager.intChecks = waterDropManager.intChecks + 1
                If Not iPoint Is Nothing Then
                    If Math.Abs(iPoint.X - startPoint.X) > 0.000000001 And Math.Abs(iPoint.Y - startPoint.Y) > 0.000000001 Then
                        Dim newPoint As New ardLibraries.BELVETECGeom.point
                        newPoint.X = iPoint.X
                        newPoint.Y = iPoint.Y
                        lastEdgeKey = curEdgeKey
                        Return newPoint
                    End If
                End If
            End If
        End If
        iPoint = Nothing
        curEdgeKey = returnEdgeKey(curSurface.triangleList(triIndex).V1, curSurface.triangleList(triIndex).V3)
        If curEdgeKey <> lastEdgeKey Then
            If Segment2D.Intersection(triSeg, triEdge3, iPoint) And intChance1 = False Then
                waterDropManager.intChecks = waterDropManager.intChecks + 1
                If Not iPoint Is Nothing Then
                    If Math.Abs(iPoint.X - startPoint.X) > 0.000000001 And Math.Abs(iPoint.Y - startPoint.Y) > 0.000000001 Then
                        Dim newPoint As New ardLibraries.BELVETECGeom.point
                        newPoint.X = iPoint.X
                        newPoint.Y = iPoint.Y
                        lastEdgeKey = curEdgeKey
                        Return newPoint
                    End If
                End If
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' The direction is a bearing measured clockwise from +Y, the same convention calcbearing
    ''' returns, so X uses Sin and Y uses Cos. For example, direction π/2 with distance 10 from
    ''' (0,0) gives an end point of (10,0). distance is not changed here.
    ''' </summary>
    Public Shared Function returnExtendedSegment(ByVal startPoint As ardLibraries.BELVETECGeom.point, ByVal direction As Double, ByRef distance As Double) As ardLibraries.BELVETECGeom.segment
        Dim endPoint As New ardLibraries.BELVETECGeom.point
        endPoint.X = startPoint.X + (distance * Math.Sin(direction))
        endPoint.Y = startPoint.Y + (distance * Math.Cos(direction))

        Dim curSegment As New ardLibraries.BELVETECGeom.segment(startPoint, endPoint)
        Return curSegment
    End Function

    ''' <summary>
    ''' Returns the bearing in radians of a triangle's downhill direction. It reads the triangle's
    ''' vertices from pointList and uses the horizontal part of its upward normal. A flat triangle
    ''' gives 0.
    ''' </summary>
    Public Shared Function triangleDirection(ByVal curSurface As katoSurface, ByVal triIndex As Integer) As Double
        Dim x1, y1, z1, x2, y2, z2, x3, y3, z3 As Double

        x1 = curSurface.pointList(curSurface.triangleList(triIndex).V1).X
        y1 = curSurface.pointList(curSurface.triangleList(triIndex).V1).Y
        z1 = curSurface.pointList(curSurface.triangleList(triIndex).V1).Z
        x2 = curSurface.pointList(curSurface.triangleList(triIndex).V2).X
        y2 = curSurface.pointList(curSurface.triangleList(triIndex).V2).Y
        z2 = curSurface.pointList(curSurface.triangleList(triIndex).V2).Z
        x3 = curSurface.pointList(curSurface.triangleList(triIndex).V3).X
        y3 = curSurface.pointList(curSurface.triangleList(triIndex).V3).Y
        z3 = curSurface.pointList(curSurface.triangleList(triIndex).V3).Z


        Dim xn, yn, zn As Double
        ' The normal is made to point upward, so its (xn, yn) part points downhill. For the plane
        ' z = -x the normal is (1,0,1), which points toward +x, where z falls.
        gradientVector(x1, y1, z1, x2, y2, z2, x3, y3, z3, xn, yn, zn)
        triangleDirection = triangleDirection(xn, yn)
    End Function
    ''' <summary>
    ''' Takes the cross product (P2-P1)×(P3-P1) and flips all three components when zn is negative,
    ''' so the result never depends on the winding order of the vertices.
    ''' </summary>
    Private Shared Sub gradientVector(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double, ByRef xn As Double, ByRef yn As Double, ByRef zn As Double)
        xn = (y2 - y1) * (z3 - z1) - (y3 - y1) * (z2 - z1)
        yn = (z2 - z1) * (x3 - x1) - (z3 - z1) * (x2 - x1)
        zn = (x2 - x1) * (y3 - y1) - (x3 - x1) * (y2 - y1)
        If zn < 0 Then
            zn = -zn
            xn = -xn
            yn = -yn
        End If
    End Sub
    ''' <summary>
    ''' The normal's plan vector is treated as a direction from the origin. A zero plan vector, as
    ''' on a level triangle, has no bearing and maps to 0.
    ''' </summary>
    Private Shared Function triangleDirection(ByVal xn As Double, ByVal yn As Double) As Double
        Dim dirAngle As Double
        Dim x1, y1, x2, y2 As Double
        If xn = 0 And yn = 0 Then
            dirAngle = 0
        Else
            x1 = 0
            y1 = 0
            x2 = xn
            y2 = yn
            dirAngle = calcbearing(x1, y1, x2, y2)
            ' Keeps the bearing in the range [0, 2π).
            If dirAngle < 0 Then
                dirAngle = dirAngle + 2 * Math.PI
            End If
        End If
        triangleDirection = dirAngle
    End Function
    ''' <summary>
    ''' Bearing clockwise from +Y, built from Atan(dx/dy) with quadrant corrections. For example,
    ''' (1,1) gives π/4, (-1,1) gives -π/4+2π = 7π/4, (1,-1) gives -π/4+π = 3π/4, and (-1,-1) gives
    ''' π/4+π = 5π/4.
    ''' </summary>
    Private Shared Function calcbearing(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double) As Double
        Dim dx, dy, dirAngle As Double
        dx = x2 - x1
        dy = y2 - y1
        ' A zero dy is replaced by a tiny value so the division stays finite. For example, (1,0)
        ' then gives Atan(1e6), which is close to π/2.
        If dy = 0 Then dy = 0.000001
        dirAngle = Math.Atan(dx / dy)
        If dx < 0 And dy >= 0 Then
            dirAngle = dirAngle + 2 * Math.PI
        End If
        If dy < 0 Then
            dirAngle = dirAngle + Math.PI
        End If
        calcbearing = dirAngle
    End Function
    ''' <summary>
    ''' Interpolates z at (x,y) on triangle triIndex of eyeShotMesh, so triIndex must index that
    ''' mesh's Triangles and not triangleList. Returns -9999 when the point lies outside the
    ''' triangle or when any step throws.
    ''' </summary>
    Public Shared Function returnElevation(ByVal curSurface As katoSurface, ByVal triIndex As Integer, ByVal x As Double, ByVal y As Double, Optional noPointInTriCheck As Boolean = False, Optional shiftSlightly As Boolean = False) As Double
        Dim z As Double = -9999

        Try
            Dim px1, py1, pz1, px2, py2, pz2, px3, py3, pz3 As Double
            px1 = curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(triIndex).V1).X
            py1 = curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(triIndex).V1).Y
            pz1 = curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(triIndex).V1).Z
            px2 = curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(triIndex).V2).X
            py2 = curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(triIndex).V2).Y
            pz2 = curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(triIndex).V2).Z
            px3 = curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(triIndex).V3).X
            py3 = curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(triIndex).V3).Y
            pz3 = curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(triIndex).V3).Z

            ' Moves the query point a very small step along the segment toward the triangle's
            ' centroid. This brings a point lying on an edge or vertex into the triangle's
            ' interior before the inside test.
            If shiftSlightly = True Then
                Dim triPointList As New List(Of Point3D)
                triPointList.AddRange({curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(triIndex).V1), curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(triIndex).V2), curSurface.eyeShotMesh.Vertices(curSurface.eyeShotMesh.Triangles(triIndex).V3)})

                Dim cPoint As Point2D = BELVETECUtilities.returnCentroid(triPointList, False)
                Dim tSeg As New Segment2D(New Point2D(x, y), cPoint)
                Dim nPoint As Point2D = tSeg.PointAt(0.000001)
                x = nPoint.X
                y = nPoint.Y
            End If


            Dim testPointZ As New Point2D(x, y)
            Dim testPoint1 As New Point2D(px1, py1)
            Dim testPoint2 As New Point2D(px2, py2)
            Dim testPoint3 As New Point2D(px3, py3)

            Dim pointInTriangle As Boolean = False


            ' noPointInTriCheck lets callers that already know the triangle skip the test. The
            ' plane is then extrapolated even for points outside it.
            If noPointInTriCheck = True Then
                pointInTriangle = True
            Else
                Dim v1 As Vector3D = New Vector3D(testPoint1.X, testPoint1.Y)
                Dim v2 As Vector3D = New Vector3D(testPoint2.X, testPoint2.Y)
                Dim v3 As Vector3D = New Vector3D(testPoint3.X, testPoint3.Y)
                Dim p As Vector3D = New Vector3D(testPointZ.X, testPointZ.Y)
                If PointInTriangle2(v1, v2, v3, p) = True Then
                    pointInTriangle = True
                End If
            End If

            If pointInTriangle = True Then
                getHeightFromTriangle(px1, py1, pz1, px2, py2, pz2, px3, py3, pz3, x, y, z)
                returnElevation = z
            Else
                returnElevation = -9999
            End If
        Catch ex As Exception
            Return z
        End Try
    End Function
    ''' <summary>
    ''' Shifts the triangle so that (x,y) becomes the origin, then takes the plane a·x + b·y + c·z =
    ''' d through the vertices, using the normal (P1-P2)×(P3-P2). At x = y = 0 the plane gives z =
    ''' d/c. For example, a level triangle with every z = 5 has normal (0,0,±1) and d = 5c, so z =
    ''' 5. A triangle with no plan area has c = 0, and the division then gives a non-finite z.
    ''' </summary>
    Public Shared Sub getHeightFromTriangle(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double, ByVal x As Double, ByVal y As Double, ByRef z As Double)

        x1 = x1 - x
        x2 = x2 - x
        x3 = x3 - x
        y1 = y1 - y
        y2 = y2 - y
        y3 = y3 - y


        x = 0
        y = 0
        Dim a As Double
        Dim b As Double
        Dim c As Double
        Dim xx1 As Double
        Dim x32 As Double
        Dim yy1 As Double
        Dim y32 As Double
        Dim zz1 As Double
        Dim z32 As Double
        Dim aa As Double
        Dim d As Double

        xx1 = x1 - x2
        x32 = x3 - x2
        yy1 = y1 - y2
        y32 = y3 - y2
        zz1 = z1 - z2
        z32 = z3 - z2
        a = yy1 * z32 - y32 * zz1
        b = zz1 * x32 - z32 * xx1
        c = xx1 * y32 - x32 * yy1
        ' The normal is scaled to unit length. Because z = d/c uses a ratio, this scaling does not
        ' change the resulting height.
        aa = Math.Sqrt(Math.Pow(a, 2) + Math.Pow(b, 2) + Math.Pow(c, 2))
        a = a / aa
        b = b / aa
        c = c / aa
        d = a * x1 + b * y1 + c * z1
        z = d / c
    End Sub

End Class


''' <summary>
''' A Point3D that carries an extra code string. The constructor parameters are untyped, so they are
''' converted to Double and String at run time.
''' </summary>
Public Class derpPoint
    Inherits Point3D
    Public code As String
    Public Sub New(x, y, z, code)
        Me.X = x
        Me.Y = y
        Me.Z = z
        Me.code = code
    End Sub

End Class


Public Class katoUtilities
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Ranges are half-open [min, max) and are checked in list order. The first range's
    ''' useAbsoluteValue setting applies to the whole list. A value at or above the last max takes
    ''' the last colour. A value below that but at or under the first max takes the first colour,
    ''' which covers values under the first min. Anything else, such as 1.5 with ranges [0,1) and
    ''' [2,3), is white. An empty list throws at First.
    ''' </summary>
    Public Shared Function returnColorFromRange(ByVal value As Single, ByVal analysisList As List(Of jalvotecAnalysisRange)) As Color
        'if use absolute values set value to positive value
        If analysisList.First.useAbsoluteValue = True Then
            value = Math.Abs(value)
        End If

        For Each analysisRange As jalvotecAnalysisRange In analysisList
            If value >= analysisRange.min And value < analysisRange.max Then

                Return analysisRange.rangeColour
            End If
        Next
        If value >= analysisList.Last.max Then
            Return analysisList.Last.rangeColour
        Else
            If value <= analysisList.First.max Then
                Return analysisList.First.rangeColour
            Else
                Return System.Drawing.Color.White
            End If
        End If
    End Function
    Public Shared Sub returnImageWorldFile(ByVal filePath As String, ByRef scale As Double, ByRef x As Double, ByRef y As Double, ByVal readError As Boolean)
        readError = False
        Try
            Dim sr As New System.IO.StreamReader(filePath)

            Dim worldFile1 As String = sr.ReadLine
            Dim worldFile2 As String = sr.ReadLine
            Dim worldFile3 As String = sr.ReadLine
            Dim worldFile4 As String = sr.ReadLine
            Dim worldFile5 As String = sr.ReadLine
            Dim worldFile6 As String = sr.ReadLine
            scale = CDbl(worldFile1)
            x = CDbl(worldFile5)
            y = CDbl(worldFile6)
            sr.Close()
        Catch ex As Exception
            readError = True
            Exit Sub
        End Try
    End Sub

End Class

Public Class waterDropManager
    ''' <summary>
    ''' filePath is set by read, and write depends on it.
    ''' </summary>
    Public Shared filePath As String
    ''' <summary>
    ''' waterDropsToCreate counts queued drops not yet calculated, and waterDropCreateIndex points
    ''' at the next one in waterDropList to calculate.
    ''' </summary>
    Public Shared waterDropsToCreate As Integer = 0
    Public Shared waterDropCreateIndex As Integer = 0
    Public Shared waterDropList As New List(Of waterDrop)
    ''' <summary>
    ''' waterDropIOList holds the drops stored in the data file, separate from the per-pick working
    ''' list waterDropList.
    ''' </summary>
    Public Shared waterDropIOList As New List(Of waterDrop)
    Public Shared intChecks As Integer = 0
    ''' <summary>
    ''' Writes the header "V1", then the count, then seven lines for each drop. read consumes the
    ''' lines in exactly this order, so both methods must change together. Only AutoCAD runtime
    ''' exceptions are caught here.
    ''' </summary>
    Public Shared Sub write()
        Try


            Dim file As System.IO.StreamWriter
            file = New System.IO.StreamWriter(filePath)
            file.WriteLine("V1")
            file.WriteLine(waterDropIOList.Count)
            For Each curWaterDrop As waterDrop In waterDropIOList
                file.WriteLine(curWaterDrop.Is3dPoly)
                file.WriteLine(curWaterDrop.PolyID)
                file.WriteLine(curWaterDrop.MarkerID)
                file.WriteLine(curWaterDrop.StartPoint.X)
                file.WriteLine(curWaterDrop.StartPoint.Y)
                file.WriteLine(curWaterDrop.SurfaceName)
                file.WriteLine(curWaterDrop.LayerName)
            Next
            file.Close()
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
    End Sub
    Public Shared Sub read()
        Try


            ' The list is cleared only when the file exists. With no file, the drops already held
            ' are kept.
            filePath = zdat.filePaths.datafolder & "waterDrops.dat"
            If System.IO.File.Exists(filePath) Then
                waterDropIOList.Clear()
                Dim file As System.IO.StreamReader = New System.IO.StreamReader(filePath)
                'dont change!
                Dim version As String = file.ReadLine
                Dim wdCount As Integer = CInt(file.ReadLine)
                For i = 0 To wdCount - 1
                    Dim curWaterDrop As waterDrop

                    Dim is3dPoly As Boolean = Convert.ToBoolean(file.ReadLine)

                    Dim iPolyID As String = file.ReadLine
                    Dim iMarkerID As String = file.ReadLine
                    Dim px As Double = CDbl(file.ReadLine)
                    Dim py As Double = CDbl(file.ReadLine)
                    Dim surfaceName As String = file.ReadLine
                    Dim layerName As String = file.ReadLine

                    If is3dPoly Then
                        curWaterDrop = New waterDrop(New ardLibraries.BELVETECGeom.point(px, py, 0), surfaceName, layerName, jalvotecEnums.waterDropStyle.poly3d, False)
                        curWaterDrop.Is3dPoly = is3dPoly
                        curWaterDrop.PolyID = iPolyID
                        curWaterDrop.MarkerID = iMarkerID
                    Else
                        curWaterDrop = New waterDrop(New ardLibraries.BELVETECGeom.point(px, py, 0), surfaceName, layerName, jalvotecEnums.waterDropStyle.poly2d, False)
                        curWaterDrop.Is3dPoly = is3dPoly
                        curWaterDrop.PolyID = iPolyID
                        curWaterDrop.MarkerID = iMarkerID
                    End If

                    If Not curWaterDrop Is Nothing Then
                        ' Only drops whose CAD entities still exist in the drawing are kept, so
                        ' entries for deleted polylines drop out of the list and out of the next
                        ' write.
                        If curWaterDrop.doesWaterDropCADEntitiesExists(True) = True Then
                            waterDropIOList.Add(curWaterDrop)
                        End If
                    End If

                Next
                file.Close()
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception

        End Try
    End Sub
    ''' <summary>
    ''' Converts each distinct surface named by the stored drops only once, choosing the Civil 3D or
    ''' the other converter by name. It builds both STR trees before any drop is calculated against
    ''' the surface. Each drop is then recalculated with a limit of 5000 and redrawn, and the
    ''' refreshed list is written back.
    ''' </summary>
    Public Shared Sub updateWaterDrops()
        Dim surfaceNameList As New List(Of String)
        Dim katoSurfaceList As New List(Of katoSurface)
        For Each curWaterDrop As waterDrop In waterDropIOList
            If Not surfaceNameList.Contains(curWaterDrop.SurfaceName) Then
                surfaceNameList.Add(curWaterDrop.SurfaceName)
            End If
        Next
        For Each surfaceName As String In surfaceNameList
            Dim curSurface As New katoSurface
            Dim formName As String = surfaceName
            If zdat.mysurface.iscivil3d(surfaceName) Then
                curSurface = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(formName, False, True, False, False)
            Else
                curSurface = BELVETECSurfaceUtilities.convertLANTERIXSurfaceToKato(formName, False, True, False, False)
            End If
            curSurface.updateSTRTreeOriginalData()
            curSurface.updateSTRTreeEdges()
            katoSurfaceList.Add(curSurface)
        Next

        For Each curWaterDrop As waterDrop In waterDropIOList
            For Each curSurface In katoSurfaceList
                If curSurface.surfaceName = curWaterDrop.SurfaceName Then
                    curWaterDrop.calculate(curSurface, 5000)
                    curWaterDrop.draw(False, Nothing)
                End If
            Next
        Next
        write()
    End Sub
    ''' <summary>
    ''' Resets only the per-pick queue. waterDropIOList is left untouched.
    ''' </summary>
    Private Shared Sub init()
        waterDropList.Clear()
        waterDropCreateIndex = 0
        waterDropsToCreate = 0
    End Sub
    ''' <summary>
    ''' A clone is appended to the end of waterDropList and added to the pending count. A clone
    ''' added while a creation loop runs is therefore calculated later in that same loop.
    ''' </summary>
    Public Shared Sub addWaterDropFromClone(ByVal curWaterDrop As waterDrop, ByVal triIndex As Integer)
        Dim tempWaterDrop As waterDrop
        tempWaterDrop = curWaterDrop.clone(triIndex)
        If Not tempWaterDrop Is Nothing Then
            waterDropList.Add(tempWaterDrop)
            waterDropsToCreate = waterDropsToCreate + 1
        End If
    End Sub


    ''' <summary>
    ''' Temporarily raises waterDrop.maxIterationsForJig so the final path is not cut short, then
    ''' recalculates from waterDrop.curPoint. The polyline is rebuilt from the start point of each
    ''' segment, followed by the end of the last segment. Any failure, including an empty segment
    ''' list, returns Nothing.
    ''' </summary>
    Public Shared Function updateFinalWaterDrop(ByVal curSurface As katoSurface, ByRef acPoly As Autodesk.AutoCAD.DatabaseServices.Polyline, ByVal layerName As String) As waterDrop
        Try
            Dim oldIterMax As Double = waterDrop.maxIterationsForJig
            waterDrop.maxIterationsForJig = 100000000
            ' The polyline is reset so the rebuilt path replaces the vertices left from the jig.
            acPoly.Reset(False, 0)
            Dim tempWaterDrop As New waterDrop(waterDrop.curPoint, curSurface.surfaceName, layerName, jalvotecEnums.waterDropStyle.poly2d, False)
            tempWaterDrop.calculate(curSurface, CInt(waterDrop.maxIterationsForJig))
            Dim i As Integer = 0
            For Each segment In tempWaterDrop.SegmentList
                Try
                    acPoly.AddVertexAt(i, New Autodesk.AutoCAD.Geometry.Point2d(segment.P0.X, segment.P0.Y), 0, 0, 0)
                Catch ex As Exception

                End Try


            Next
            acPoly.AddVertexAt(i, New Autodesk.AutoCAD.Geometry.Point2d(tempWaterDrop.SegmentList.Last.P1.X, tempWaterDrop.SegmentList.Last.P1.Y), 0, 0, 0)
            ' The previous limit is restored so later jig previews run with their usual iteration
            ' cap.
            waterDrop.maxIterationsForJig = oldIterMax
            tempWaterDrop.Is3dPoly = False
            tempWaterDrop.PolyID = acPoly.Handle.ToString
            Return tempWaterDrop
        Catch ex As Exception

        End Try
    End Function

    Public Shared Sub createNewWaterDropCAD(ByVal surfaceName As String, ByVal layerName As String, ByVal style As jalvotecEnums.waterDropStyle)
        Dim completed As Boolean = False
        Dim curSurface As katoSurface = Nothing
        ' The drops of the drawing (and the file they are written back to) come first, redrawn as
        ' the form does (read erases them), and the drops' layer is made when the drawing lacks it.
        read()
        updateWaterDrops()
        If Not AJEBCADUtilities.layerExist(layerName) Then AJEBCADUtilities.createLayer(layerName)
        ' Keeps asking for start points until the pick returns Nothing or a point at exactly
        ' (0,0).
        While completed = False
            init()
            Dim startPoint As ardLibraries.BELVETECGeom.point = LANTERIXApi.onScreenPick.pick2dPoint("Select start point for water drop: ")
            If Not startPoint Is Nothing Then
                If startPoint.X = 0 And startPoint.Y = 0 Then
                    completed = True
                    Exit Sub
                Else
                    waterDropsToCreate = 1
                    waterDropList.Add(New waterDrop(startPoint, surfaceName, layerName, style, False))
                    ' Works through the queue in order. A drop that adds clones raises
                    ' waterDropsToCreate, so the loop ends only when no queued drop is left.
                    ' Nothing is passed as the surface.
                    While waterDropsToCreate > 0
                        waterDropList(waterDropCreateIndex).calculate(curSurface, 5000)
                        waterDropsToCreate = waterDropsToCreate - 1
                        waterDropCreateIndex = waterDropCreateIndex + 1
                    End While
                End If
            Else
                completed = True
                Exit Sub
            End If

            For Each newWaterDrop As waterDrop In waterDropList
                newWaterDrop.draw(True, Nothing)
                ' write runs after each drawn drop and saves waterDropIOList, not the working
                ' list.
                write()
            Next
        End While
    End Sub
    ''' <summary>
    ''' Handles a single start point for the model viewer. It uses layer "0" and style none, passes
    ''' True as the last argument, and draws into the given Design. A Nothing start point leaves the
    ''' queue reset and draws nothing.
    ''' </summary>
    Public Shared Sub createNewWaterDropMV(ByVal startPoint As ardLibraries.BELVETECGeom.point, ByVal surfaceName As String, Optional ByVal model As devDept.Eyeshot.Control.Design = Nothing)
        init()
        Dim curSurface As katoSurface = Nothing

        If Not startPoint Is Nothing Then
            waterDropsToCreate = 1
            waterDropList.Add(New waterDrop(startPoint, surfaceName, "0", jalvotecEnums.waterDropStyle.none, True))
            While waterDropsToCreate > 0
                waterDropList(waterDropCreateIndex).calculate(curSurface, 5000)
                waterDropsToCreate = waterDropsToCreate - 1
                waterDropCreateIndex = waterDropCreateIndex + 1
            End While
        Else
            Exit Sub
        End If

        For Each newWaterDrop As waterDrop In waterDropList
            newWaterDrop.draw(True, model)
        Next
    End Sub

End Class
