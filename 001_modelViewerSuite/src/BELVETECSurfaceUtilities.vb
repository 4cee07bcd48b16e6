' Offsets closed polylines, builds terrain from point clouds and converts surfaces into
' katoSurface meshes, then exports their points. returnOffsetSegments offsets the path on the XY
' plane with Eyeshot and takes each new vertex's height from the nearest point on the source path.
' buildTerrainFromPointCloud writes pc.txt to the common folder and can run the external CSFDemo
' ground filter, whose settings come from writeGroundClothParam, before reading back ground.txt.
' Both surface converters share BELVETECVisLocalMVSettings.XTransform/YTransform: the first
' converted point claims them while they hold -9999, so later meshes line up with it.
' outputPointFileFromSurface runs a converter untransformed and hands the points to a file format.
Imports ardLibraries
Imports ardLibraries.BELVETECGeom

Public Class BELVETECSurfaceUtilities

    ''' <summary>
    ''' The path is closed from the segments' start points plus the last end point, then offset, and
    ''' each consecutive pair of offset vertices becomes one segment. With calcWinding, a clockwise
    ''' path gets its offset sign flipped, so a given sign lands on the same side whatever the input
    ''' winding. An empty input list throws on the last-segment index and is caught, which leaves
    ''' offsetSegments as an empty list.
    ''' </summary>
    Public Shared Sub returnOffsetSegments(originalSegments As List(Of segment), ByRef offsetSegments As List(Of segment), offset As Double, Optional calcWinding As Boolean = False)
        'currently will NOT handle holes in shape.  Only handles shapes with no interior holes.

        Try
            offsetSegments = New List(Of segment)

            Dim ptList As New List(Of devDept.Geometry.Point3D)
            For Each sg As segment In originalSegments
                ptList.Add(New devDept.Geometry.Point3D(sg.P0.X, sg.P0.Y, sg.P0.Z))
            Next
            ' N segments give N+1 points. The last segment's end point closes the chain of start
            ' points.
            ptList.Add(New devDept.Geometry.Point3D(originalSegments(originalSegments.Count - 1).P1.X, originalSegments(originalSegments.Count - 1).P1.Y, originalSegments(originalSegments.Count - 1).P1.Z))

            Dim shape As New devDept.Eyeshot.Entities.LinearPath(ptList)
            ' An open chain is closed by repeating its first point. Three sides of a square,
            ' A-B-C-D, become A-B-C-D-A.
            If shape.IsClosed = False Then
                ptList.Add(New devDept.Geometry.Point3D(ptList(0).X, ptList(0).Y, ptList(0).Z))
                shape = New devDept.Eyeshot.Entities.LinearPath(ptList)
            End If

            If calcWinding Then
                Try
                    ' If the orientation test throws, the exception is swallowed and the offset
                    ' keeps the sign it was given.
                    If shape.IsOrientedClockwise(devDept.Geometry.Plane.XY) Then
                        offset = -offset
                    End If
                Catch ex As Exception

                End Try
            End If

            'build offset path
            Dim pl As devDept.Geometry.Plane = devDept.Geometry.Plane.XY       'default plane
            ' Only the first curve QuickOffset returns is used below. Any further curves are
            ' ignored.
            Dim myoffset() As devDept.Eyeshot.Entities.ICurve = shape.QuickOffset(offset, pl)

            Dim actualPointList As New List(Of devDept.Geometry.Point3D)
            actualPointList.AddRange(CType(myoffset(0), devDept.Eyeshot.Entities.Entity).Vertices)

            Dim distAlongShape As Double = 0


            ' Runs to Count - 2 because each pass pairs a vertex with the next one. Five vertices
            ' give four segments.
            For alVertices = 0 To actualPointList.Count - 2
                Dim pt As New point(CDbl(actualPointList(alVertices).X), CDbl(actualPointList(alVertices).Y), actualPointList(alVertices).Z)
                Dim pt2 As point = New point(CDbl(actualPointList(alVertices + 1).X), CDbl(actualPointList(alVertices + 1).Y), actualPointList(alVertices + 1).Z)

                Dim s As New devDept.Geometry.Segment2D(New devDept.Geometry.Point2D(pt.X, pt.Y), New devDept.Geometry.Point2D(pt2.X, pt2.Y))
                distAlongShape += s.Length

                Dim param As Double
                Dim param2 As Double

                ' The offset is computed in plan, so each endpoint takes its Z from the closest
                ' point on the original 3D path. The X and Y stay as offset.
                shape.ClosestPointTo(New devDept.Geometry.Point3D(pt.X, pt.Y, pt.Z), param)
                shape.ClosestPointTo(New devDept.Geometry.Point3D(pt2.X, pt2.Y, pt2.Z), param2)
                Dim newPt As devDept.Geometry.Point3D = shape.PointAt(param)
                pt.Z = newPt.Z
                Dim newPt1 As devDept.Geometry.Point3D = shape.PointAt(param2)
                pt2.Z = newPt1.Z

                Dim sg As New segment(pt, pt2)
                offsetSegments.Add(sg)
            Next
        Catch ex As Exception
            ' Segments added before a failure stay in offsetSegments.
            modStandardRoutines.debugPrintException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes params.cfg in the common folder, the same working directory the ground filter is
    ''' launched from. The file is only rewritten when it already exists; otherwise nothing is
    ''' written. rigidness is the integer value of filterType.
    ''' </summary>
    Private Shared Sub writeGroundClothParam(iterations As Double, clothRes As Double, filterType As BELVETECEnums.pointCloudFilterType)
        Dim paramFileName As String = zdat.filePaths.commonFolder & "params.cfg"
        Try
            If IO.File.Exists(paramFileName) Then
                Dim writer As IO.StreamWriter = New IO.StreamWriter(paramFileName)
                writer.WriteLine("terr_pointClouds_filepath=pc.txt")
                writer.WriteLine("slop_smooth=true")

                writer.WriteLine("cloth_resolution=" & clothRes)
                writer.WriteLine("rigidness=" & CInt(filterType))
                writer.WriteLine("iterations=" & iterations)
                writer.WriteLine("class_threshold=0.5")
                writer.WriteLine("time_step=0.65")
                writer.WriteLine("k_nearest_points=1")
                writer.Close()
            End If
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' PointArray is a flat list of x,y,z triples. Every triple goes to pc.txt with a fourth column
    ''' of 0.0000. Without extractGroundData, all points feed the surface. With it, only the points
    ''' read back from ground.txt do. A surface is created only if at least one point survives;
    ''' otherwise the user gets a message.
    ''' </summary>
    Public Shared Sub buildTerrainFromPointCloud(surfaceName As String, PointArray As Single(), Optional showDialog As Boolean = False)
        Dim xMin As Double = -999999
        Dim xMax As Double = 999999

        Dim yMin As Double = -999999
        Dim yMax As Double = 999999
        Dim filePath As String = zdat.filePaths.commonFolder
        Dim j As Integer
        Dim tv As Integer

        Try
            ' Removes the previous run's ground.txt so stale output cannot be read as this run's
            ' result.
            System.IO.File.Delete(filePath & "ground.txt")
        Catch ex As Exception

        End Try

        Dim ptList As New List(Of point)

        Dim myFileName As String = filePath & "pc.txt"
        Try
            Dim w As New IO.StreamWriter(myFileName)
            ' tv is the running array index, advancing three values per point.
            For j = 0 To UBound(PointArray) / 3 - 1
                Dim x As Double = PointArray(tv)
                Dim y As Double = PointArray(tv + 1)
                Dim z As Double = PointArray(tv + 2)

                w.WriteLine(x & " " & y & " " & PointArray(tv + 2) & " 0.0000")
                tv = tv + 3

                If Not (BELVETECVisPointCloud.extractGroundData) Then
                    ' Puts local coordinates back into the world frame. With x = 10, XTransform =
                    ' 5000 and xShift = 2, the point lands at X = 5008. Z is unchanged.
                    Dim p1 As New point(x + BELVETECVisLocalMVSettings.XTransform - BELVETECVisPointCloud.xShift, y + BELVETECVisLocalMVSettings.YTransform - BELVETECVisPointCloud.yShift, z)
                    ptList.Add(p1)
                End If

            Next j
            w.Close()
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        End Try

        If BELVETECVisPointCloud.extractGroundData Then
            writeGroundClothParam(BELVETECVisPointCloud.iterations, BELVETECVisPointCloud.clothResolution, BELVETECVisPointCloud.groundFilterType)

            Dim myprc As System.Diagnostics.Process
            Dim prcStrInfo As New System.Diagnostics.ProcessStartInfo()
            ' cmd /C runs CSFDemo in the common folder. Stdout is read to the end before
            ' WaitForExit so a full redirected output buffer cannot stall the child.
            prcStrInfo.FileName = "cmd.exe"
            prcStrInfo.RedirectStandardOutput = True
            prcStrInfo.UseShellExecute = False
            prcStrInfo.CreateNoWindow = True
            prcStrInfo.WorkingDirectory = filePath
            'arguments need be launched with cmd.exe
            prcStrInfo.Arguments = "/C CSFDemo"
            'start the process
            myprc = System.Diagnostics.Process.Start(prcStrInfo)
            'get output of the command line application
            Dim output As String = myprc.StandardOutput.ReadToEnd()
            myprc.WaitForExit()

            'read in the output points
            Try
                myFileName = filePath & "ground.txt"
                Dim r As IO.StreamReader = New IO.StreamReader(myFileName)
                ' Each line is split on tabs and spaces are stripped from the first three fields.
                ' A line that fails to parse is skipped by the inner catch.
                While r.Peek <> -1
                    Try
                        Dim laststr As String = r.ReadLine
                        laststr.Replace(vbTab, "")
                        Dim lineArray As String() = laststr.Split(vbTab)
                        Dim g1 As Double
                        Dim xvalue As String = lineArray(0)
                        xvalue = xvalue.Replace(" ", "")
                        g1 = CDbl(xvalue)

                        Dim g2 As Double
                        Dim yValue As String = lineArray(1)
                        yValue = yValue.Replace(" ", "")
                        g2 = CDbl(yValue)

                        Dim g3 As Double
                        Dim zValue As String = lineArray(2)
                        zValue = zValue.Replace(" ", "")
                        g3 = CDbl(zValue)

                        ' Same world-frame shift as the unfiltered points above.
                        ptList.Add(New point(g1 + BELVETECVisLocalMVSettings.XTransform - BELVETECVisPointCloud.xShift, g2 + BELVETECVisLocalMVSettings.YTransform - BELVETECVisPointCloud.yShift, g3))
                    Catch ex As Exception

                    End Try
                End While
                r.Close()

            Catch ex As Exception

            End Try
        End If

        If ptList.Count > 0 Then
            Dim endOK As Boolean
            LANTERIXApi.Utilities.CreateLANTERIXSurface("PC-", surfaceName, ptList, True, showDialog, endOK, "Standard", Nothing, Nothing, Nothing)
        Else
            MsgBox("Unable to calculate to build surface.")
        End If

        Try
            ' myFileName names ground.txt if the ground branch reached the read, and pc.txt
            ' otherwise. Only that one file is deleted.
            System.IO.File.Delete(myFileName)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Reads the named surface's points and triangles through BELVETEC_getC3DTriangles into a
    ''' katoSurface. Returns Nothing if any step throws.
    ''' </summary>
    Public Shared Function convertCivil3DSurfaceToKato(surfaceName As String, allBoundariesHide As Boolean, edgeCalculationMethod As Boolean, Optional ranShift As Boolean = False, Optional transformCoords As Boolean = True) As katoSurface
        Dim ptList As New List(Of point)
        Dim triaList As New List(Of triangle)

        Try
            Dim lowShiftx As Double = 0
            Dim lowShifty As Double = 0

            ' The same random shift is applied to X and Y of every point in this call.
            If ranShift Then
                lowShiftx = BELVETECUtilities.returnRandomLowShift()
                lowShifty = BELVETECUtilities.returnRandomLowShift()
            End If

            'this enforces counter-clockwise order for the corners of the triangle - normal standard for 3d information.
            zdat.mysurface.BELVETEC_getC3DTriangles(surfaceName, ptList, triaList, 0, 0, 1.0, 0)

            Dim testPtList As New List(Of devDept.Geometry.Point3D)
            Dim testTriList As New List(Of devDept.Geometry.IndexTriangle)

            For Each p As point In ptList
                If Not (transformCoords) Then
                    testPtList.Add(New devDept.Geometry.Point3D(p.X, p.Y, p.Z))
                Else
                    ' -9999 means no local origin has been set yet. The first point becomes the
                    ' origin, so (5000, 2000) maps to (0, 0), and that origin stays for later
                    ' conversions.
                    If BELVETECVisLocalMVSettings.XTransform = -9999 Then
                        BELVETECVisLocalMVSettings.XTransform = p.X
                        BELVETECVisLocalMVSettings.YTransform = p.Y
                    End If
                    testPtList.Add(New devDept.Geometry.Point3D(p.X - BELVETECVisLocalMVSettings.XTransform + lowShiftx, p.Y - BELVETECVisLocalMVSettings.YTransform + lowShifty, p.Z))

                End If
            Next

            For Each tr As triangle In triaList
                ' Vertex order is reversed from the order BELVETEC_getC3DTriangles gives.
                testTriList.Add(New devDept.Geometry.IndexTriangle(tr.V3, tr.V2, tr.V1))
            Next

            Dim t() As devDept.Geometry.IndexTriangle
            Dim v() As devDept.Geometry.Point3D
            ' CleanTriangles returns new arrays, and both lists are replaced so the katoSurface is
            ' built only from the cleaned mesh.
            devDept.Geometry.Utility.CleanTriangles(testTriList, testPtList, t, v)
            testTriList = t.ToList()
            testPtList = v.ToList()
            Dim pk1 As New katoSurface(surfaceName, testPtList, testTriList, False, allBoundariesHide, edgeCalculationMethod, Nothing, False)

            Return pk1
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    Public Shared Sub outputPointFileFromSurface(surfaceName As String, fileName As String, curFileFormat As BELVETECPointFileFormat)
        'fileName is the full path file name
        'curFileFormat is an instance for the type of file to be written
        Dim curSurface As katoSurface
        ' transformCoords is False for both converters, so exported points keep their original
        ' coordinates instead of the local origin.
        If zdat.mysurface.iscivil3d(surfaceName) Then
            curSurface = convertCivil3DSurfaceToKato(surfaceName, False, True, False, False)
        Else
            curSurface = convertLANTERIXSurfaceToKato(surfaceName, False, True, False, False)
        End If

        If curSurface IsNot Nothing Then
            Dim pg As New BELVETECCogoPointGroup
            For i As Integer = 0 To curSurface.pointList.Count - 1
                Dim p As New BELVETECCogoPoint
                p.style = BELVETECCogoPointStyleManager.returnDefaultPointStyle.clone()
                ' Point numbers are 1-based, following pointList order.
                p.pointNumber = i + 1
                p.pointDetails = New point
                p.pointDetails.X = curSurface.pointList(i).X
                p.pointDetails.Y = curSurface.pointList(i).Y
                p.pointDetails.Z = curSurface.pointList(i).Z

                ' codeList is read by the same index as pointList. Each code is passed through
                ' returnActualCode before it is stored.
                If curSurface.codeList IsNot Nothing Then
                    Dim curCode As String = curSurface.codeList(i)

                    BELVETECVisualisation.returnActualCode(curCode, False)

                    p.pointDetails.code = curCode
                Else
                    p.pointDetails.code = zdat.myDefaults.mexistingSUrface
                End If

                p.setupCoreProperties()

                ' Points with Z at or below zero are left out, so the numbering can have gaps.
                If p.pointDetails.Z > 0 Then pg.pointList.Add(p)
            Next

            ' Nothing is exported when no point has a positive elevation.
            If pg.pointList.Count > 0 Then
                curFileFormat.exportPointFile(pg, fileName, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the surface's point arrays and triangle table and shifts the points like the Civil 3D
    ''' converter. It keeps point names alongside the points and reverses each triangle's vertex
    ''' order. Failures while reading the surface are outside the Try; failures inside it return
    ''' Nothing.
    ''' </summary>
    Public Shared Function convertLANTERIXSurfaceToKato(surfaceName As String, allBoundariesHide As Boolean, edgeCalculationMethod As Boolean, Optional ranShift As Boolean = False, Optional transformCoords As Boolean = True) As katoSurface

        Dim trianglesfTri(,) As Integer
        Dim nooftrianglesfTri() As Integer
        Dim tris As Integer

        Dim xfTri() As Double
        Dim yfTri() As Double
        Dim zfTri() As Double
        Dim pointNames() As String

        Dim ptList As New List(Of devDept.Geometry.Point3D)
        Dim triList As New List(Of devDept.Geometry.IndexTriangle)
        Dim ptNameList As New List(Of String)

        Dim retVal As katoSurface

        Dim aSurface As New ardLibraries.clsDelaunay

        Dim myNo As Integer = zdat.mysurface.findSurface(surfaceName)

        aSurface = zdat.mysurface.getSurfaceByNo(myNo)
        aSurface.returnPoints(xfTri, yfTri, zfTri, pointNames)
        aSurface.returnTriangles(trianglesfTri, nooftrianglesfTri, False, False)

        Dim lowShiftx As Double = 0
        Dim lowShifty As Double = 0

        If ranShift Then
            lowShiftx = BELVETECUtilities.returnRandomLowShift()
            lowShifty = BELVETECUtilities.returnRandomLowShift()
        End If

        Try
            ptList.Clear()
            triList.Clear()
            ptNameList.Clear()
            Dim offset As Integer = 0
            ' The point arrays are read from index 1, so entry tris becomes list position tris -
            ' 1.
            For tris = 1 To UBound(xfTri)
                Dim newX As Double
                Dim newY As Double

                If Not (transformCoords) Then
                    newX = xfTri(tris)
                    newY = yfTri(tris)
                Else
                    If BELVETECVisLocalMVSettings.XTransform = -9999 Then
                        BELVETECVisLocalMVSettings.XTransform = xfTri(tris)
                        BELVETECVisLocalMVSettings.YTransform = yfTri(tris)
                    End If

                    newX = xfTri(tris) - BELVETECVisLocalMVSettings.XTransform + lowShiftx
                    newY = yfTri(tris) - BELVETECVisLocalMVSettings.YTransform + lowShifty
                End If

                ptList.Add(New devDept.Geometry.Point3D(newX, newY, zfTri(tris)))
                ptNameList.Add(pointNames(tris))
            Next
            ' trianglesfTri holds vertex numbers in rows 1 to 3 with one column per triangle. A
            ' triangle that throws is skipped.
            For tris = 1 To UBound(trianglesfTri, 2)
                Try
                    Dim point1(2) As Double
                    Dim point2(2) As Double
                    Dim point3(2) As Double

                    returnTriangle(tris, point1, point2, point3, xfTri, yfTri, zfTri, trianglesfTri)

                    ' Vertex numbers are 1-based and IndexTriangle is 0-based, so vertices 4, 7, 9
                    ' become IndexTriangle(8, 6, 3), with the order reversed.
                    triList.Add(New devDept.Geometry.IndexTriangle(trianglesfTri(3, tris) - 1, trianglesfTri(2, tris) - 1, trianglesfTri(1, tris) - 1))

                    offset += 3


                Catch ex As Exception

                End Try
            Next
            Dim pk1 As New katoSurface(surfaceName, ptList, triList, False, allBoundariesHide, edgeCalculationMethod, ptNameList, False)

            Return pk1
        Catch ex As Exception
            modStandardRoutines.debugPrintException(ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies the X, Y and Z of the three vertices of triangle TriangleNumber into the caller's
    ''' arrays. The vertex numbers are used directly as indexes into the 1-based coordinate arrays.
    ''' </summary>
    Public Shared Sub returnTriangle(ByVal TriangleNumber As Integer, ByRef Point1() As Double, ByRef Point2() As Double, ByRef Point3() As Double, xfTri() As Double, yfTri() As Double, zfTri() As Double, trianglesfTri(,) As Integer)

        Point1(0) = xfTri(trianglesfTri(1, TriangleNumber))
        Point1(1) = yfTri(trianglesfTri(1, TriangleNumber))
        Point1(2) = zfTri(trianglesfTri(1, TriangleNumber))

        Point2(0) = xfTri(trianglesfTri(2, TriangleNumber))
        Point2(1) = yfTri(trianglesfTri(2, TriangleNumber))
        Point2(2) = zfTri(trianglesfTri(2, TriangleNumber))

        Point3(0) = xfTri(trianglesfTri(3, TriangleNumber))
        Point3(1) = yfTri(trianglesfTri(3, TriangleNumber))
        Point3(2) = zfTri(trianglesfTri(3, TriangleNumber))


    End Sub

End Class
