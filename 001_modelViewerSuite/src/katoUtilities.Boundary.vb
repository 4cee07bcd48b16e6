' Builds the outline segments of a surface's triangulation. returnBoundaries feeds the chosen
' triangle list into a polygon builder, strips shared sides and joins the remaining sides into
' polygons of point indices. It then turns each polygon into consecutive 3D segments that carry
' optional point codes and are written into the caller's MySegments list. Problems are reported
' through BELVETECVisLocalMVSettings.errorsFound and refreshLog instead of being thrown.
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Public Class katoUtilitiesBoundary

    Public Const largeNum As Double = 1.0E+30

    ''' <summary>
    ''' Routine to replace and return list of polygons
    ''' </summary>
    ''' <param name="curSurface"></param>
    ''' <remarks></remarks>

    Public Shared Sub returnBoundaries(ByRef curSurface As katoSurface, ByRef MySegments As List(Of ardLibraries.BELVETECGeom.segment), useOriginalTriangles As Boolean, applyMinLengthCheck As Boolean, Optional minLength As Double = -9999, Optional dontAddCodes As Boolean = False)
        ' Class to work out the polygon system of the surface,
        ' then create segments around them
        ' take the triangles, and look for common two sides, and remove them 
        ' so that only boundary edges remain

        Dim myNewPoly As New AJEBclsPolygonFromTriangles2 ' hold the triangles
        Dim curPoly As New List(Of Integer) ' combine the bounding triangles
        Dim nPt As Integer = 0

        ' 1.7b7
        Dim polygonTriangleList As New List(Of IndexTriangle)
        Dim polygonPointList As New List(Of Point3D)
        Dim codeList As New List(Of String)

        ' Codes are attached only when the surface has a non-empty codeList and dontAddCodes is
        ' False. Otherwise curCode stays an empty string for every point.
        Dim useCodes As Boolean = True
        Dim curCode As String = ""
        If curSurface.codeList Is Nothing Then
            useCodes = False
        Else
            If curSurface.codeList.Count = 0 Then
                useCodes = False
            End If
        End If
        If dontAddCodes Then useCodes = False

        ' Both outputs are emptied first, so a call that finds no triangles or too many polygons
        ' leaves them empty.
        curSurface.boundarySegments.Clear()
        MySegments.Clear()
        ' Points and triangles come from the same set, original or current, so triangle vertex
        ' indices stay valid for polygonPointList.
        If useOriginalTriangles Then
            polygonTriangleList.AddRange(curSurface.OriginalTriangleList)
            polygonPointList.AddRange(curSurface.OriginalPointList)
        Else
            polygonTriangleList.AddRange(curSurface.triangleList)
            polygonPointList.AddRange(curSurface.pointList)
        End If

        ' make the polygonal structure of triangles
        For Each myTriangle As IndexTriangle In polygonTriangleList
            myNewPoly.addTriangle(myTriangle, nPt)
            nPt += 1
        Next

        ' An empty triangulation is logged as missing surface data, and no segments are produced.
        If polygonTriangleList.Count = 0 Then
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("No surface data: " & curSurface.surfaceName)
        Else

            Dim myNewPolygons As New List(Of AJEBclsPolygonFromTriangles3) ' hold the polygons - only use one really for hss purposes
            myNewPoly.removeCommonSidesCall1()
            myNewPolygons = myNewPoly.joinUpCall2() ' exract the polygons from the local triangles


            ' Add polygon lines (for now)
            Dim i As Integer = 0
            Dim x As Double = 9999
            Dim y As Double = 9999
            Dim nSkipped As Integer = 0
            Try
                ' Surfaces that break into 100 or more polygons are logged and not traced.
                If myNewPolygons.Count < 100 Then


                    For Each myPoly As AJEBclsPolygonFromTriangles3 In myNewPolygons
                        Dim myBoundaryPoints As New List(Of ardLibraries.BELVETECGeom.point) ' dummy to hold points around boundary
                        ' Polygons of three or fewer point indices produce no segments.
                        If myPoly.polygon.Count > 3 Then
                            ' Each value is used as an index into both polygonPointList and
                            ' curSurface.codeList, so codeList must line up with whichever point
                            ' list was chosen.
                            For Each myTriangleIndex As Integer In myPoly.polygon
                                Dim includeInList As Boolean = True
                                ' A point is dropped when its XY distance to the last kept point
                                ' is below minLength. x and y start at 9999 and carry over between
                                ' polygons. No length falls below the default minLength of -9999,
                                ' so by default nothing is dropped. Example: with minLength 0.5, a
                                ' point 0.3 from the previous kept point is skipped, and x and y
                                ' stay at the earlier point.
                                If applyMinLengthCheck Then
                                    Dim testSeg2D As New Segment2D(New Point2D(polygonPointList(myTriangleIndex).X, polygonPointList(myTriangleIndex).Y), New Point2D(x, y))
                                    If testSeg2D.Length < minLength Then
                                        includeInList = False
                                    End If
                                End If
                                If includeInList Then
                                    If useCodes Then curCode = curSurface.codeList(myTriangleIndex)
                                    myBoundaryPoints.Add(New ardLibraries.BELVETECGeom.point(polygonPointList(myTriangleIndex).X, polygonPointList(myTriangleIndex).Y, polygonPointList(myTriangleIndex).Z, curCode))
                                    x = polygonPointList(myTriangleIndex).X
                                    y = polygonPointList(myTriangleIndex).Y
                                Else
                                    nSkipped += 1
                                End If
                            Next
                            If useCodes Then curCode = curSurface.codeList(myPoly.polygon(0))
                            ' The first index is appended again without the length check, so every
                            ' ring closes on its starting point.
                            myBoundaryPoints.Add(New ardLibraries.BELVETECGeom.point(polygonPointList(myPoly.polygon(0)).X, polygonPointList(myPoly.polygon(0)).Y, polygonPointList(myPoly.polygon(0)).Z, curCode))
                            ' Consecutive points become segments, so n stored points give n - 1
                            ' segments. For example, a four-index polygon with all points kept
                            ' stores five points and yields four segments.
                            For i = 0 To myBoundaryPoints.Count - 2
                                Dim p1Z As Double = myBoundaryPoints(i).Z
                                Dim p2Z As Double = myBoundaryPoints(i + 1).Z
                                ' Add new segments between pt 1 and pt 2
                                MySegments.Add(New ardLibraries.BELVETECGeom.segment( _
                                               New ardLibraries.BELVETECGeom.point(myBoundaryPoints(i).X, myBoundaryPoints(i).Y, p1Z, myBoundaryPoints(i).code), _
                                               New ardLibraries.BELVETECGeom.point(myBoundaryPoints(i + 1).X, myBoundaryPoints(i + 1).Y, p2Z, myBoundaryPoints(i + 1).code)))
                            Next
                        End If
                    Next
                Else
                    BELVETECVisLocalMVSettings.errorsFound = True
                    BELVETECVisLocalMVSettings.refreshLog.Add("Unable to calculate boundary for " & curSurface.surfaceName & ".")
                End If
            Catch ex As Exception
                ' An exception stops the remaining polygons but keeps the segments already added,
                ' and its message is logged with the surface name.
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add("Unable to calculate boundary for " & curSurface.surfaceName & ": " & ex.Message)
            End Try
        End If
    End Sub
End Class
