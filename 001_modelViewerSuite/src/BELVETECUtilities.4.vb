' Shared helpers for a model viewer hosted in AutoCAD. They turn an Eyeshot mesh's outer edges
' into hatched CAD outlines, measure polygon and triangle areas, and sample points along
' alignments and polylines with elevations read from named surfaces. They also query surfaces,
' their model-viewer visibility and style, and write a regular elevation grid to a TIFF. Alignment
' lookups walk myalign by 1-based index and match names case-insensitively, after
' returnGUIDAlignmentName has swapped "GR-" grading names for their GUIDs. Surface lookups walk
' zdat.mysurface, and BELVETECVisLocalMVSettings supplies the X/Y transforms and per-surface
' settings. Results are added to lists the caller passes in or to AJEBCADUtilities.CADEntities,
' and many methods swallow exceptions and return type defaults.
Imports ardLibraries
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports LANTERIXApi
Imports devDept.Geometry
Imports System.IO

Partial Public Class BELVETECUtilities

    ''' <summary>
    '''   01/07/2018
    ''' </summary>
    Public Shared Sub createCADMeshBoundary(ByVal curMesh As devDept.Eyeshot.Entities.Mesh)
        Dim pBArea As BELVETECBoundary
        ' The surface manager's items are cleared before the Try, so they are gone even when the
        ' mesh is skipped or the conversion later throws.
        jalvotecSurfaceManager.items.Clear()
        Try
            ' A mesh whose material name is "None" produces no outlines at all.
            If (curMesh.MaterialName.ToString <> "None") Then
                Dim iTriangles As List(Of IndexTriangle) = curMesh.Triangles.ToList
                Dim iVertices As List(Of Point3D) = curMesh.Vertices.ToList
                Dim cTriangles As IndexTriangle() = curMesh.Triangles.ToArray
                Dim cVertices As Point3D() = curMesh.Vertices.ToArray
                ' Copies of the triangles and vertices, as both lists and arrays, are handed to
                ' Utility.CleanTriangles, and the mesh itself is not reassigned afterwards.
                Utility.CleanTriangles(iTriangles, iVertices, cTriangles, cVertices)

                ' A throwaway surface named "temp" is built from the mesh's own vertex and
                ' triangle collections, and its boundarySegments feed the polygon search below.
                Dim tMesh = New katoSurface("temp", curMesh.Vertices.ToList, curMesh.Triangles.ToList, False, False, False, Nothing, False)
                Dim BoundaryList As List(Of BELVETECBoundary) = New List(Of BELVETECBoundary)
                ' The message boxes are modal, so each boundary pauses the host until the user
                ' dismisses them.
                MsgBox("Segment count: " & tMesh.boundarySegments.Count)
                ' The first BELVETECBoundary list created above is replaced here by the list that
                ' returnBoundaryPolygons returns.
                BoundaryList = jalvotecSurfaceUtilities.returnBoundaryPolygons(tMesh.boundarySegments, 0, False, 1)
                For Each curBoundary As BELVETECBoundary In BoundaryList
                    Dim myList As List(Of BELVETECGeom.point) = New List(Of BELVETECGeom.point)
                    For Each curPoint As Point2D In curBoundary.boundary.Points
                        ' Boundary points come back in the viewer's local frame, and adding the
                        ' XTransform/YTransform offsets moves them into drawing coordinates. For
                        ' example, a local point (5, 2) with transforms (1000, 500) becomes (1005,
                        ' 502).
                        myList.Add(New BELVETECGeom.point(curPoint.X + BELVETECVisLocalMVSettings.XTransform, curPoint.Y + BELVETECVisLocalMVSettings.YTransform))
                    Next
                    MsgBox("Point count: " & myList.Count)
                    ' Only boundaries with four or more points become entities. Shorter ones are
                    ' dropped without notice.
                    If (myList.Count > 3) Then
                        Dim nObj As AJEBCADEntity = New AJEBCADEntity
                        nObj._PointList = myList
                        nObj._isClosed = True
                        nObj._Type = "MeshAreas"
                        nObj._isHatched = True
                        nObj._Layer = "0"
                        ' Each outline is queued as a closed, hatched "MeshAreas" entity on layer
                        ' "0" in the shared CADEntities list. Nothing is drawn here.
                        AJEBCADUtilities.CADEntities.Add(nObj)
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any failure is only logged, and entities added before the failure stay in
            ' CADEntities.
            modStandardRoutines.debugPrintException(ex)
        End Try
    End Sub

    ''' <summary>
    '''   4/19/2018 - Return polygon area
    ''' </summary>
    Public Shared Function returnPolygonArea(ByVal PointList As List(Of ardLibraries.BELVETECGeom.point)) As Double
        ' Takes the magnitude of the signed area, so the winding direction does not matter. A unit
        ' square given clockwise or counter-clockwise gives 1.
        returnPolygonArea = System.Math.Abs(SignedPolygonArea(PointList))
    End Function
    ''' <summary>
    ''' Heron's formula on the three 3D edge lengths, so the result is the true area in 3D rather
    ''' than a plan area. Edges 3, 4 and 5 give s = 6 and sqrt(6*3*2*1) = 6.
    ''' </summary>
    Public Shared Function returnTriangleArea(ByVal pt1 As Point3D, ByVal pt2 As Point3D, ByVal pt3 As Point3D) As Double
        Dim ab As Double = pt1.DistanceTo(pt2)
        Dim bc As Double = pt2.DistanceTo(pt3)
        Dim ca As Double = pt3.DistanceTo(pt1)
        Dim s As Double = (ab + bc + ca) / 2
        returnTriangleArea = System.Math.Sqrt(s * (s - ab) * (s - bc) * (s - ca))
    End Function
    Private Shared Function SignedPolygonArea(ByVal PointList As List(Of ardLibraries.BELVETECGeom.point)) As Double
        ' The sum is accumulated in a Single, so large coordinates keep fewer significant digits
        ' than the Double inputs.
        Dim area As Single = 0
        ' Appends a copy of the first point to close the ring. This changes the caller's list,
        ' which is one point longer after each call.
        PointList.Add(New BELVETECGeom.point(PointList(0).X, PointList(0).Y))
        Dim i As Integer
        For i = 0 To PointList.Count - 2
            Dim ptStart As BELVETECGeom.point = PointList(i)
            Dim ptEnd As BELVETECGeom.point = PointList(i + 1)
            ' Each edge adds (x1 - x2) * (y1 + y2) / 2. For the square (0,0),(1,0),(1,1),(0,1)
            ' only the edge (1,1)->(0,1) contributes, giving (1 - 0) * 2 / 2 = 1, positive for
            ' counter-clockwise order.
            area = area + ((ptStart.X - ptEnd.X) * (ptStart.Y + ptEnd.Y) / 2)
        Next i
        SignedPolygonArea = area

    End Function


    Public Shared Sub returnPointsPolyline(ByVal PolyLineObject As Polyline, _
                                     ByVal SurfaceName As String, _
                                     ByVal Increment As Double, _
                                     ByVal IncrementCount As Integer, _
                                     ByRef retPoints As List(Of Point3D))

        ' chainageCount starts at the Double default of 0, so the first sample is the polyline's
        ' start point.
        Dim z As Integer, chainageCount As Double
        Dim curPt As Autodesk.AutoCAD.Geometry.Point3d
        ' The loop is inclusive, so IncrementCount + 1 points are added. With Increment 10 and
        ' IncrementCount 3 the distances are 0, 10, 20 and 30. retPoints is only appended to,
        ' never cleared.
        For z = 0 To IncrementCount
            curPt = PolyLineObject.GetPointAtDist(chainageCount)
            ' Each plan point takes its Z from the named surface, whatever elevation the polyline
            ' itself has there.
            Dim Elevation As Double = returnElevation(SurfaceName, curPt.X, curPt.Y)
            retPoints.Add(New Point3D(curPt.X, curPt.Y, Elevation))
            chainageCount = chainageCount + Increment
        Next

    End Sub
    Public Shared Sub returnPointNoZ(ByVal AlignmentName As String, ByVal SurfaceName As String, _
                                    ByVal Chainage As String, _
                                    ByVal Offset As Double, _
                                    ByRef retPoint As Point3D)
        ' A "GR-" grading name is resolved to its GUID first, so both forms find the same
        ' alignment.
        AlignmentName = returnGUIDAlignmentName(AlignmentName)
        Dim Z As Integer, X As Double, Y As Double, elev As Double

        ' Every alignment whose name matches rewrites retPoint, so the last match wins. With no
        ' match, retPoint keeps whatever the caller passed in.
        Dim cnt As Integer = myalign.count
        For Z = 1 To cnt
            If myalign.name(Z).ToUpper = AlignmentName.ToUpper Then
                myalign.pointLocation(Z, Chainage, Offset, X, Y, 0)
                ' elev is never assigned, so the point's Z is always the Double default of 0.
                retPoint = New Point3D(X, Y, elev)
            End If
        Next


    End Sub
    Public Shared Function GenerateGUID() As String
        GenerateGUID = System.Guid.NewGuid.ToString()
    End Function
    Public Shared Function returnRandomLowShift() As Double
        ' Ceiling(Rnd() * 9) is 0 to 9, so lowPart ranges from 1 to 10 and, after the division,
        ' from 1e-8 to 1e-7. For example, Rnd() = 0.5 gives Ceiling(4.5) + 1 = 6, which becomes
        ' 6e-8.
        Dim lowPart As Double = Math.Ceiling(Rnd() * 9) + 1
        Dim plus As Integer = Math.Ceiling(Rnd() * 3) + 1
        lowPart = lowPart / 100000000
        ' plus ranges from 1 to 4 and is 2 only when Rnd() falls in (0, 1/3], so the shift is
        ' negative about a third of the time.
        If (plus = 2) Then
            Return -lowPart
        Else
            Return lowPart
        End If
    End Function

    Public Shared Function returnGUIDAlignmentName(alignmentName As String) As String
        Try
            ' Only names longer than three characters that start with "GR-" are translated. A name
            ' of exactly "GR-" or anything shorter passes through unchanged. A Nothing argument
            ' throws on .Length, is caught, and the function returns Nothing.
            If alignmentName.Length > 3 Then
                If Mid(alignmentName, 1, 3) = "GR-" Then
                    alignmentName = roadBridge.GUIDForGradingName(alignmentName)
                    Return alignmentName
                Else
                    Return alignmentName
                End If
            Else
                Return alignmentName
            End If
        Catch ex As Exception

        End Try
    End Function

    Public Shared Sub returnPoint(ByVal AlignmentName As String, _
                                ByVal Chainage As Double, _
                                ByVal Offset As Double, _
                                ByRef retPoint As ardLibraries.BELVETECGeom.point)

        ' Plan-only overload: it gives X/Y at the chainage and offset as a BELVETECGeom.point
        ' without Z. As in the other overloads, the last matching alignment wins and no match
        ' leaves retPoint untouched.
        AlignmentName = returnGUIDAlignmentName(AlignmentName)
        Dim Z As Integer, X As Double, Y As Double


        Dim cnt As Integer = myalign.count
        For Z = 1 To cnt
            If myalign.name(Z).ToUpper = AlignmentName.ToUpper Then
                myalign.pointLocation(Z, Chainage, Offset, X, Y, 0)
                retPoint = New ardLibraries.BELVETECGeom.point(X, Y)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same lookup as the overload above, but the result is an Eyeshot Point2D.
    ''' </summary>
    Public Shared Sub returnPoint(ByVal AlignmentName As String, _
                            ByVal Chainage As Double, _
                            ByVal Offset As Double, _
                            ByRef retPoint As Point2D)

        AlignmentName = returnGUIDAlignmentName(AlignmentName)
        Dim Z As Integer, X As Double, Y As Double


        Dim cnt As Integer = myalign.count
        For Z = 1 To cnt
            If myalign.name(Z).ToUpper = AlignmentName.ToUpper Then
                myalign.pointLocation(Z, Chainage, Offset, X, Y, 0)
                retPoint = New Point2D(X, Y)
            End If
        Next
    End Sub
    Public Shared Sub returnPoint(ByVal AlignmentName As String, _
                         ByVal SurfaceName As String, _
                         ByVal Chainage As Double, _
                         ByVal Offset As Double, _
                         ByRef retPoint As Point3D)
        ' Unlike returnPointNoZ, this overload reads Z from SurfaceName at the computed plan
        ' position.
        AlignmentName = returnGUIDAlignmentName(AlignmentName)
        Dim Z As Integer, X As Double, Y As Double, elev As Double

        Dim cnt As Integer = myalign.count
        For Z = 1 To cnt
            If myalign.name(Z).ToUpper = AlignmentName.ToUpper Then
                myalign.pointLocation(Z, Chainage, Offset, X, Y, 0)
                elev = returnElevation(SurfaceName, X, Y)
                retPoint = New Point3D(X, Y, elev)
            End If
        Next

    End Sub
    Public Shared Sub returnPoint(ByVal AlignmentName As String, _
                             ByVal SurfaceName As String, _
                             ByVal Chainage As Double, _
                             ByVal Offset As Double, _
                             ByRef retPoint As ardLibraries.BELVETECGeom.point)
        ' Same as the Point3D overload above, with the elevation stored as the Z of a
        ' BELVETECGeom.point.
        AlignmentName = returnGUIDAlignmentName(AlignmentName)
        Dim Z As Integer, X As Double, Y As Double, elev As Double

        Dim cnt As Integer = myalign.count
        For Z = 1 To cnt
            If myalign.name(Z).ToUpper = AlignmentName.ToUpper Then
                myalign.pointLocation(Z, Chainage, Offset, X, Y, 0)
                elev = returnElevation(SurfaceName, X, Y)
                retPoint = New ardLibraries.BELVETECGeom.point(X, Y, elev)
            End If
        Next

    End Sub

    Public Shared Function returnPointsatInterval(ByVal AlignmentName As String, _
                                                ByVal SurfaceName As String, _
                                                ByVal StartChainage As Double, _
                                                ByVal EndChainage As Double, _
                                                ByVal Interval As Double) As List(Of Point3D)
        ' Unlike the other alignment lookups, this one does not pass AlignmentName through
        ' returnGUIDAlignmentName, so a "GR-" name is compared as written.
        Dim Z As Integer, c As Integer
        Dim returnPoints As New List(Of Point3D)
        Dim numIntervals As Double
        Dim newChainage As Double, X As Double, Y As Double, Elev As Double
        Dim cnt As Integer = myalign.count
        For Z = 1 To cnt

            If myalign.name(Z).ToUpper = AlignmentName.ToUpper Then
                ' The step count comes from the ending station divided by Interval. The loop bound
                ' numIntervals - 1 is a Double that VB rounds to the Integer counter. An ending
                ' station of 100 with Interval 20 gives c = 0 to 4, which is the start station
                ' plus 0, 20, 40, 60 and 80.
                numIntervals = myalign.endingStation(Z) / Interval
                ' An exception ends sampling of this alignment only. Points already added stay,
                ' and later alignments are still checked.
                Try
                    For c = 0 To numIntervals - 1
                        If c = 0 Then
                            newChainage = myalign.startIngStation(Z)
                            ' On the first step the caller's EndChainage is overwritten with the
                            ' alignment's ending station, so the upper limit used by the filter is
                            ' always the alignment's own end.
                            EndChainage = myalign.endingStation(Z)
                        Else
                            newChainage = myalign.startIngStation(Z) + c * Interval
                        End If
                        ' The lower bound is exclusive, so a sample exactly at StartChainage is
                        ' skipped. The upper bound is inclusive. Points lie on the centreline
                        ' (offset 0).
                        If newChainage > StartChainage And newChainage <= EndChainage Then
                            myalign.pointLocation(Z, newChainage, 0, X, Y, 0)
                            Elev = returnElevation(SurfaceName, X, Y)
                            returnPoints.Add(New Point3D(X, Y, Elev))
                        End If
                    Next
                Catch ex As Exception

                End Try
            End If

        Next
        returnPointsatInterval = returnPoints
    End Function

    ''' <summary>
    ''' This and the next few string and alignment queries pass their arguments unchanged to
    ''' LANTERIXApi, returning its result or filling the ByRef outputs it sets.
    ''' </summary>
    Public Shared Function returnVCGrade(ByVal stringName As String, ByVal chainage As Double) As Double

        returnVCGrade = LANTERIXApi.Strings.returnVCGrade(stringName, chainage)

    End Function
    Public Shared Sub returnCodeDetails(ByVal stringName As String, ByVal code As String, ByVal chainage As Double, ByRef level As Double, ByRef offset As Double)
        LANTERIXApi.Strings.returnCodeDetails(stringName, code, chainage, level, offset)
    End Sub
    Public Shared Function returnStringElevation(ByVal stringName As String, ByVal chainage As Double) As Double

        returnStringElevation = LANTERIXApi.Strings.returnStringElevation(stringName, chainage)

    End Function
    ''' <summary>
    ''' There is no As clause, so the function returns Object. The name and offset come back through
    ''' the ByRef arguments.
    ''' </summary>
    Public Shared Function returnClosestAlignment(ByVal X As Double, _
                                                    ByVal Y As Double, _
                                                    ByVal RoadsOnly As Boolean, _
                                                    ByRef returnALignmentName As String, _
                                                    ByRef returnOffset As Double)

        Return LANTERIXApi.Alignments.returnClosestAlignment(X, Y, RoadsOnly, returnALignmentName, returnOffset)

    End Function
    Public Shared Function returnBearing(ByVal AlignmentName As String, _
                                          ByVal X As Double, _
                                          ByVal Y As Double) As Double
        ' Z is not declared here, so it relies on the project's Option settings to create the loop
        ' variable.
        Dim newCH As Double, newOS As Double, newBR As Double, returnValue = 0.0, cnt As Integer

        AlignmentName = returnGUIDAlignmentName(AlignmentName)
        Try
            cnt = myalign.count
            For Z = 1 To cnt
                If myalign.name(Z).ToUpper = AlignmentName.ToUpper Then
                    ' stationOffset gives the chainage, offset and bearing of (X, Y) for the first
                    ' matching alignment, and only the bearing is returned. With no match or on an
                    ' exception the function falls through and returns 0.
                    myalign.stationOffset(Z, X, Y, newCH, newOS, newBR)
                    returnValue = newBR
                    Return newBR
                End If
            Next
        Catch ex As Exception

        End Try

    End Function
    Public Shared Function returnOffset(ByVal AlignmentName As String, _
                                         ByVal X As Double, _
                                         ByVal Y As Double) As Double

        ' The GUID form of a "GR-" name is what LANTERIXApi receives.
        AlignmentName = returnGUIDAlignmentName(AlignmentName)

        Dim returnValue As Double
        returnValue = LANTERIXApi.Alignments.returnOffset(AlignmentName, X, Y)
        Return returnValue

    End Function
    Public Shared Function returnLevelDifference(ByVal SurfaceName1 As String, _
                                                ByVal SurfaceName2 As String, _
                                                ByVal X As Double, _
                                                ByVal Y As Double) As Double
        Dim Level1 As Double, Level2 As Double
        Level1 = returnElevation(SurfaceName1, X, Y)
        Level2 = returnElevation(SurfaceName2, X, Y)
        Try
            ' Positive when SurfaceName1 is higher. Levels of 12.5 and 10.0 give 2.5. Any failure
            ' in returnElevation happens before the Try and reaches the caller.
            Dim Difference As Double = Level1 - Level2
            Return Difference
        Catch ex As Exception

        End Try

    End Function
    Public Shared Function returnLevelonXSect(ByVal stringName As String, _
                                          ByVal chainage As Double, _
                                          ByVal offset As Double) As Double

        returnLevelonXSect = LANTERIXApi.Strings.returnLevelonXSect(stringName, chainage, offset)

    End Function
    Public Shared Function returnNearestCode(ByVal RoadName As String, _
                                              ByVal X As Double, _
                                              ByVal Y As Double) As String
        Return LANTERIXApi.Strings.returnNearestCode(RoadName, X, Y)
    End Function


    Public Shared Function returnCodeOffset(ByVal RoadName As String, _
                                            ByVal Code As String, _
                                            ByVal Chainage As Double) As Double
        Return LANTERIXApi.Strings.returnCodeOffset(RoadName, Code, Chainage)
    End Function
    Public Shared Function returnCrossfall(ByVal RoadName As String, _
                                            ByVal Code1 As String, _
                                            ByVal X As Double, _
                                            ByVal Y As Double) As Double

        Return LANTERIXApi.Strings.returnCrossfall(RoadName, Code1, X, Y)
    End Function
    Public Shared Function SurfaceExists(ByVal Name As String) As Boolean
        Dim Z As Integer, surfName As String, Exists As Boolean = False, myX As clsDelaunay
        myX = New clsDelaunay

        Try
            ' First pass: exact, case-sensitive match among non-Civil 3D surfaces, skipping blank
            ' names. An exception here does not stop the second pass.
            Dim cnt As Integer = zdat.mysurface.count
            For Z = 1 To cnt
                surfName = zdat.mysurface.name(Z)

                If Trim(surfName) <> "" Then
                    If zdat.mysurface.iscivil3d(Z) = False Then
                        If surfName = Name Then Exists = True : Return Exists
                    End If
                End If

            Next Z
        Catch ex As Exception

        End Try

        ' Second pass: the same match among Civil 3D surfaces. False is returned when neither pass
        ' matches, and also if this pass throws.
        Try
            Dim cnt As Integer = zdat.mysurface.count
            For Z = 1 To cnt
                surfName = zdat.mysurface.name(Z)
                If Trim(surfName) <> "" Then
                    If zdat.mysurface.iscivil3d(Z) = True Then
                        If surfName = Name Then Exists = True : Return Exists
                    End If
                End If
            Next Z
            Return Exists
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Samples a rectangular grid of elevations between minPoint and maxPoint at Spacing, adds
    ''' every grid point to pointList and writes the grid to TIF_Filename.
    ''' </summary>
    Public Shared Sub HecRasOutput(ByVal PrimarySurface As String, _
                                    ByVal BaseSurface As String, _
                                    ByVal adiSurface As List(Of String), _
                                    ByVal minPoint As ardLibraries.BELVETECGeom.point, _
                                    ByVal maxPoint As ardLibraries.BELVETECGeom.point, _
                                    ByVal Spacing As Double, _
                                    ByVal pointList As List(Of ardLibraries.BELVETECGeom.point), _
                                    ByVal TIF_Filename As String)
        ' As the other host calls do, the viewer's settings are read first, so that the X/Y transforms below are current.
        BELVETECVisLocalMVSettings.read(zdat.filePaths.datafolder & "modelViewer.dat")
        ' The grid origin is the top-left corner: minimum X with maximum Y. Rows then run
        ' downward.
        Dim minPt As Point2D = New Point2D(minPoint.X, maxPoint.Y)
        Dim adiBase As Double = minPoint.Y
        Dim gridMaxX As Double = maxPoint.X
        Dim c3dExists As Boolean = False

        Dim returnList As New List(Of ardLibraries.BELVETECGeom.point)
        Dim ptX As Double, ptY As Double
        ptX = minPt.X
        ptY = minPt.Y
        Dim numColumns As Integer
        ' Column and row counts are the extents divided by Spacing, rounded to Integer. minPoint
        ' (0,0), maxPoint (100,50) and Spacing 10 give 10 columns and 5 rows, with rows at Y = 50,
        ' 40, 30, 20, 10 and columns at X = 0 to 90.
        numColumns = ((maxPoint.X - ptX) / Spacing)

        Dim numRows As Integer
        numRows = ((ptY - minPoint.Y) / Spacing)

        ' VB upper bounds are inclusive, so each array has (numRows + 1) x (numColumns + 1) cells.
        ' The loops fill only indexes 0 to numRows - 1 and 0 to numColumns - 1.
        Dim returnA(numRows, numColumns) As Double
        Dim curPointListArray(numRows, numColumns) As Double


        Dim curTIF As BELVETECTiffCreate
        Dim myZ As Integer
        Dim cnt As Integer = zdat.mysurface.count
        For myZ = 1 To cnt
            ' The Civil 3D fallback grid is built only when BaseSurface is a Civil 3D surface of
            ' that exact name.
            If BaseSurface = zdat.mysurface.name(myZ) And zdat.mysurface.iscivil3d(myZ) = True Then
                c3dExists = True
            End If

        Next myZ

        If c3dExists = True Then
            Dim Z As Integer, c As Integer
            ' Points are listed row by row from the top-left, in the same order as the main loop
            ' below. This lets the height grid returned for the list line up with
            ' curPointListArray(row, column).
            For Z = 0 To numRows - 1
                For c = 0 To numColumns - 1
                    returnList.Add(New ardLibraries.BELVETECGeom.point(ptX + BELVETECVisLocalMVSettings.XTransform, ptY + BELVETECVisLocalMVSettings.YTransform, 0))
                    ptX = ptX + Spacing
                Next c
                ptY = ptY - Spacing
                ptX = minPoint.X
            Next Z
            ' The heights are requested at transformed (drawing) coordinates, while the stacked
            ' lookups below use untransformed ones.
            zdat.mysurface.BELVETEC_getC3DHeightGrid(BaseSurface, returnList, curPointListArray, numColumns, numRows)

        End If

        Try
            ptX = minPt.X : ptY = minPt.Y
            Dim elev As Double = returnElevationStacked(PrimarySurface, BaseSurface, adiSurface, ptX, ptY, c3dExists)

            ' When the stacked lookup returns -9998, the Civil 3D grid value for the same cell is
            ' used. Without a Civil 3D base that array is still all zero, so the cell gets 0.
            If elev = -9998 Then elev = curPointListArray(0, 0)
            pointList.Add(New ardLibraries.BELVETECGeom.point(ptX + BELVETECVisLocalMVSettings.XTransform, ptY + BELVETECVisLocalMVSettings.YTransform, elev))
            returnA(0, 0) = elev
        Catch ex2 As Exception

        End Try

        Try

            Dim Z As Integer, c As Integer
            ' Every other cell of the grid, row by row from the top-left, cell (0, 0) being set above.
            For Z = 0 To numRows - 1
                ' Row Y is recomputed from the origin on each pass rather than decremented, so one
                ' failed row cannot shift the rows after it. An exception still ends the whole
                ' fill, leaving later cells at 0.
                ptY = minPt.Y - Z * Spacing
                For c = If(Z = 0, 1, 0) To numColumns - 1
                    ptX = minPt.X + c * Spacing
                    Dim Elev As Double = returnElevationStacked(PrimarySurface, BaseSurface, adiSurface, ptX, ptY, c3dExists)
                    ' Same -9998 fallback as the first cell, indexed by this row and column.
                    If Elev = -9998 Then Elev = curPointListArray(Z, c)
                    pointList.Add(New ardLibraries.BELVETECGeom.point(ptX + BELVETECVisLocalMVSettings.XTransform, ptY + BELVETECVisLocalMVSettings.YTransform, Elev))
                    returnA(Z, c) = Elev
                Next c
                ptX = minPoint.X
            Next Z
        Catch ex As Exception

        End Try

        ' The TIFF gets the elevation array, the cell size and the transformed top-left corner as
        ' its placement.
        curTIF = New BELVETECTiffCreate(TIF_Filename, numColumns, numRows, Spacing, returnA, minPt.X + BELVETECVisLocalMVSettings.XTransform, minPt.Y + BELVETECVisLocalMVSettings.YTransform)
        curTIF.CreateTiff()

    End Sub
    Public Shared Function returnCurrentDWGDirectory() As String

        Try

            Dim dwgFiler As DirectoryInfo
            Dim CurrentDwg As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim DwgHostApp As HostApplicationServices = HostApplicationServices.Current
            ' FindFile resolves the active drawing's name to a full path on disk. Its parent
            ' folder is the result.
            Dim FullPath As String = DwgHostApp.FindFile(CurrentDwg.Name, CurrentDwg.Database, FindFileHint.Default)
            Dim DwgName As String = Path.GetFileNameWithoutExtension(FullPath)

            ' DWG File Path
            dwgFiler = Directory.GetParent(FullPath)
            ' The trailing separator lets callers append a file name directly. Any failure returns
            ' Nothing.
            returnCurrentDWGDirectory = dwgFiler.FullName() & Path.DirectorySeparatorChar
        Catch ex As Exception

        End Try
    End Function

    Public Shared Function returnDesignSurface(ByVal X As Double, ByVal Y As Double) As String
        Dim Z As Integer, Design As Boolean = False, surfName As String

        Dim cnt As Integer = zdat.mysurface.count
        For Z = 1 To cnt
            ' Blank names and Civil 3D surfaces are skipped.
            Design = False
            surfName = zdat.mysurface.name(Z)
            If Trim(surfName) <> "" Then
                If zdat.mysurface.iscivil3d(Z) = False Then
                    ' The base-surface check compares the raw stored name, before any GUID is
                    ' translated.
                    If BELVETECVisLocalMVSettings.baseSurface.SurfaceName <> surfName Then
                        ' Surfaces stored under a grading GUID are looked up by their grading name
                        ' for the visibility test and the return value.
                        If isGUID(surfName) = True Then
                            surfName = roadBridge.nameForGradingGUID(surfName)
                            Design = True
                        End If

                        ' The first visible surface containing (X, Y), in collection order, is
                        ' returned. If none qualifies the function returns Nothing.
                        If isSurfaceVisibleMV(surfName) = True Then
                            If isPointinLANTERIXSurface(surfName, X, Y) = True Then
                                Return surfName

                            End If
                        End If
                    End If
                End If
            End If

        Next Z

    End Function
    Public Shared Function isSurfaceVisibleMV(ByVal SurfaceName As String) As Boolean
        Dim curSurf As VisSurface
        ' Primary is checked before base, and base before the additional list. All comparisons are
        ' exact and case-sensitive.
        If SurfaceName = BELVETECVisLocalMVSettings.primarySurface.SurfaceName Then
            Return BELVETECVisLocalMVSettings.primarySurface.Visible
        ElseIf SurfaceName = BELVETECVisLocalMVSettings.baseSurface.SurfaceName Then
            Return BELVETECVisLocalMVSettings.baseSurface.Visible
        Else
            For Each curSurf In BELVETECVisLocalMVSettings.additionalSurfaces
                If curSurf.SurfaceName = SurfaceName Then
                    Return curSurf.Visible
                End If
            Next
        End If
        ' Nothing converts to False for a Boolean, so an unknown surface counts as hidden.
        Return Nothing
    End Function
    Public Shared Function returnAssignedModelStyle(ByVal SurfaceName As String) As String
        Dim curSurf As VisSurface
        ' Primary and base match case-insensitively and only when visible. A hidden primary or
        ' base falls through to the next check.
        If BELVETECVisLocalMVSettings.primarySurface.SurfaceName.ToUpper = SurfaceName.ToUpper And BELVETECVisLocalMVSettings.primarySurface.Visible = True Then
            Return BELVETECVisLocalMVSettings.primarySurface.Style
        ElseIf BELVETECVisLocalMVSettings.baseSurface.SurfaceName.ToUpper = SurfaceName.ToUpper And BELVETECVisLocalMVSettings.baseSurface.Visible = True Then
            Return BELVETECVisLocalMVSettings.baseSurface.Style
        Else
            ' Additional surfaces match case-sensitively and return their style whether or not
            ' they are visible.
            For Each curSurf In BELVETECVisLocalMVSettings.additionalSurfaces
                If curSurf.SurfaceName = SurfaceName Then
                    Return curSurf.Style
                End If
            Next
        End If
        ' With no match the style is Nothing.
        Return Nothing
    End Function
    Public Shared Sub getPointfromDrawing(ByVal myPrompt As String, ByRef retX As Double, ByRef retY As Double, ByRef retZ As Double)
        Dim curDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim tmpDB As Autodesk.AutoCAD.DatabaseServices.Database = HostApplicationServices.WorkingDatabase
        Dim tmpEditor As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim myPointOptions As PromptPointOptions = New PromptPointOptions(myPrompt)
        ' The prompt runs on the active document's editor, and the picked value is the point that
        ' GetPoint reports.
        Dim myPointResult As PromptPointResult = tmpEditor.GetPoint(myPointOptions)

        ' On cancel or any other non-OK status, retX, retY and retZ keep the caller's values.
        If myPointResult.Status <> PromptStatus.OK Then
            Exit Sub
        End If

        Dim myPoint As Autodesk.AutoCAD.Geometry.Point3d = myPointResult.Value
        With curDoc
            ' The coordinates are copied inside a document lock and a committed transaction.
            ' Nothing is read from or written to the database there.
            Try
                Using .LockDocument()
                    Using tmpTransaction As Transaction = tmpDB.TransactionManager.StartTransaction
                        retX = myPoint.X
                        retY = myPoint.Y
                        retZ = myPoint.Z
                        tmpTransaction.Commit()
                    End Using
                End Using
            Catch ex As Exception

            End Try
        End With

    End Sub
    Public Shared Sub returnPointsIntervalAlignment(ByVal Interval As Double, ByVal Offset As Double, _
                            ByVal AlignmentName As String, _
                        ByRef PointList As List(Of Point3D), _
                        ByVal StartChainage As Double, ByVal EndChainage As Double)
        Dim curPoint As Point3D, newPointList As New List(Of Point3D)

        ' Names starting with "GR-" are resolved to their GUIDs, and createAlignmentList is called
        ' before myalign.count is read.
        AlignmentName = returnGUIDAlignmentName(AlignmentName)
        myalign.createAlignmentList()
        Dim Z As Integer, c As Integer, numIntervals As Integer
        Dim newChainage As Double, X As Double, Y As Double
        Try
            Dim cnt As Integer = myalign.count
            For Z = 1 To cnt
                If myalign.name(Z).ToUpper = AlignmentName.ToUpper Then
                    ' numIntervals is an Integer here, so the division is rounded once. An ending
                    ' station of 100 with Interval 20 gives steps 0 to 4, that is start, start+20,
                    ' up to start+80.
                    numIntervals = myalign.endingStation(Z) / Interval
                    For c = 0 To numIntervals - 1
                        If c = 0 Then
                            newChainage = myalign.startIngStation(Z)
                        Else
                            newChainage = myalign.startIngStation(Z) + c * Interval
                        End If
                        ' Both bounds are exclusive, unlike returnPointsatInterval where the end
                        ' is inclusive. The caller's EndChainage is used as given.
                        If newChainage > StartChainage And newChainage < EndChainage Then
                            curPoint = New Point3D
                            myalign.pointLocation(Z, newChainage, Offset, X, Y, 0)
                            curPoint = New Point3D(X, Y, 0)
                            ' Points take the requested Offset from the alignment and Z = 0. They
                            ' are appended to the caller's list, which is not replaced.
                            PointList.Add(curPoint)
                        End If
                    Next
                End If

            Next
        Catch ex As Exception

        End Try


    End Sub
    Public Shared Sub LoadImage(ByVal ImageName As String, ByVal myPictureBox As PictureBox)
        Dim path As String

        Try
            ' The folder comes from the "Images" entry of the ini file, with \Images\BELVETEC\
            ' appended. A missing file is swallowed, and the picture box keeps its current image.
            iniHandler.findItem("Images", path)
            path = path & "\Images\BELVETEC\" & ImageName
            ' Image.FromFile keeps the file open for as long as the returned image exists.
            myPictureBox.Image = Image.FromFile(path)

        Catch ex As Exception

        End Try
    End Sub
End Class
