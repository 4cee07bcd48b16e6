' Provides helpers that link the surfaces held in zdat.mysurface with the CAD drawing and the
' Eyeshot model viewer, and writes a DataGridView out as an HTML table. Elevation lookups first
' search the non-Civil 3D surfaces, with GUID names mapped through roadBridge.nameForGradingGUID,
' and then the Civil 3D surfaces, matching by exact name. Misses are reported as sentinel heights
' rather than exceptions. The coordinate converters subtract the viewer's XTransform/YTransform
' offsets and exaggerate Z, while returnElevationStacked adds those offsets back before it
' queries. Cut lines between two surfaces are built from mesh intersections, merged with
' NetTopologySuite, and then sent to CAD polylines, the viewer, or both.
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Interaction
Imports Accord.MachineLearning
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.Geometry
Imports ardLibraries

Partial Public Class BELVETECUtilities


    ''' <summary>
    ''' Writes a header row from each column's HeaderText, then one table row per grid row, into an
    ''' already open writer; the caller writes the surrounding HTML document.
    ''' </summary>
    Public Shared Sub datagridviewToHTML(ByRef objWriter As System.IO.StreamWriter, ByVal curDGV As DataGridView)

        Dim curString As String
        ' Every literal uses "#" in place of a double quote and is passed through Replace("#",
        ' Chr(34)) before writing, so class=#auto-style7# is written as class="auto-style7".
        curString = "<table cellpadding=#2# Class=#auto-style7# style=#width: 100%#>"
        objWriter.WriteLine(curString.Replace("#", Chr(34)))
        objWriter.WriteLine("<tr>")

        For a As Integer = 0 To curDGV.ColumnCount - 1

            curString = "<td class=#auto-style7#>" & curDGV.Columns(a).HeaderText & "</td>"

            objWriter.WriteLine(curString.Replace("#", Chr(34)))
        Next a

        objWriter.WriteLine("</tr>")

        ' Rows also contains the grid's uncommitted new row when adding rows is allowed, and that
        ' row is written as a row of empty cells.
        For Each rowIndex As DataGridViewRow In curDGV.Rows

            objWriter.WriteLine("<tr>")

            For i As Integer = 0 To curDGV.ColumnCount - 1


                ' Rows highlighted LightBlue get the auto-style22 class so the highlight carries
                ' into the HTML; a cell whose Value is Nothing concatenates as an empty string.
                If rowIndex.DefaultCellStyle.BackColor = Color.LightBlue Then
                    curString = "<td class=#auto-style22#>" & rowIndex.Cells(i).Value & "</td>"

                    objWriter.WriteLine(curString.Replace("#", Chr(34)))
                Else
                    curString = "<td class=#auto-style7#>" & rowIndex.Cells(i).Value & "</td>"

                    objWriter.WriteLine(curString.Replace("#", Chr(34)))

                End If
            Next


            objWriter.WriteLine("</tr>")
        Next

        objWriter.WriteLine("</table>")

    End Sub

    ''' <summary>
    ''' Copies the boundary of one surface onto another. It draws fromSurface's boundary segments as
    ''' CAD polylines on a border layer, then registers each created polyline as a boundary of
    ''' toSurface.
    ''' </summary>
    Public Shared Sub addBoundaryFromOtherSurface(ByVal fromSurface As String, ByVal toSurface As String)


        ' The border layer name is derived from fromSurface, and the layer is created on first use
        ' so the drawing step has a target.
        Dim LayerName As String = zdat.layerNameMaker.returnFullLayerName(modEnums.LayerCreationPlaces.BELVETEC_Surface_Borders, fromSurface)

        If Not AJEBCADUtilities.layerExist(LayerName) Then AJEBCADUtilities.createLayer(LayerName)

        Dim boundaries As New List(Of BELVETECGeom.segment)
        Dim polyline As New List(Of BELVETECGeom.segment)

        Dim myDT As New clsDelaunay
        Dim no As Integer = zdat.mysurface.findSurface(fromSurface)
        myDT = zdat.mysurface.getSurfaceByNo(no)

        ' returnBoundaries fills the list passed to it with the boundary segments of the Delaunay
        ' surface.
        myDT.returnBoundaries(boundaries)

        '2 --------- put into polyLine
        AJEBCADUtilities.CADEntities.Clear()

        For Each seg As BELVETECGeom.segment In boundaries
            Dim P0 As BELVETECGeom.point = New BELVETECGeom.point(seg.P0.X, seg.P0.Y, seg.P0.Z)
            Dim P1 As BELVETECGeom.point = New BELVETECGeom.point(seg.P0.X, seg.P0.Y, seg.P0.Z)
            polyline.Add(New BELVETECGeom.segment(P0, P1))
        Next

        ' CADEntities was cleared just above, so only this surface's segments are queued for
        ' drawing.
        AJEBCADUtilities.addCADEntity(polyline, LayerName)

        ' drawEntities must run before the loop below, which reads the handles of the polylines it
        ' creates.
        AJEBCADUtilities.drawEntities(False, False, "SightDistance")

        ' The queue is emptied again so these segments are not drawn a second time by a later
        ' call.
        AJEBCADUtilities.CADEntities.Clear()


        Dim first As Boolean = True

        ' The first created polyline becomes the Outer boundary and every later one is added as a
        ' Hide boundary, all of them with the Fuzzy option.
        For Each g As String In AJEBCADUtilities.createdPolylineHandles

            If first Then
                zdat.mysurface.AJEBaddBoundary(toSurface, "Outer", "Fuzzy", g, "Added from " & fromSurface)
                first = False
            Else
                zdat.mysurface.AJEBaddBoundary(toSurface, "Hide", "Fuzzy", g, "Added from " & fromSurface)
            End If

        Next

        ' Saves toSurface's settings with its current labelling so the added boundaries persist.
        zdat.mysurface.saveDTMSettingsDefinition(toSurface, zdat.mysurface.AJEBreturnDTMLabelling(toSurface))

    End Sub


    ''' <summary>
    ''' Writes heights into the Z of each point in PointList in place. Lookups on a non-Civil 3D
    ''' surface apply a sentinel cleanup, then the optional Increment, then exaggeration; Civil 3D
    ''' surfaces apply only the Increment and exaggeration.
    ''' </summary>
    Public Shared Sub returnElevationPointList(ByVal Name As String, ByRef PointList As List(Of BELVETECGeom.point), Optional ByVal Increment As Double = 0)

        Dim i As Integer
        Dim curName As String
        Dim curZ As Double
        Dim OutsideBoundaries As Boolean


        Dim myDT As New clsDelaunay


        'first look for LANTERIX surface


        Try
            ' Surface indices are 1-based, and blank names are skipped.
            For i = 1 To zdat.mysurface.count
                curName = zdat.mysurface.name(i)
                If Not Trim(curName) = "" Then

                    If Not zdat.mysurface.iscivil3d(i) Then
                        If isGUID(curName) Then
                            curName = roadBridge.nameForGradingGUID(curName)
                        End If

                        If curName = Name Then

                            Dim no As Integer = zdat.mysurface.findSurface(Name)
                            myDT = zdat.mysurface.getSurfaceByNo(no)

                            For Each curPoint As BELVETECGeom.point In PointList

                                ' Example: a point outside the boundaries gets 0; a height of
                                ' -6000 also gets 0; a height of 12.3 with Increment 0.5 becomes
                                ' 12.8 before exaggeration.
                                curZ = myDT.FindElevationAtXY(curPoint.X, curPoint.Y, OutsideBoundaries)

                                If OutsideBoundaries Then curZ = 0
                                If curZ < -5000 Then curZ = 0
                                If Not Increment = 0 Then curZ = curZ + Increment

                                curPoint.Z = returnExaggeratedZ(curZ)
                            Next

                        End If
                    End If
                End If

            Next i
        Catch ex As Exception

        End Try

        ' The Civil 3D pass runs even if the first pass matched or threw, because each pass
        ' swallows its own exceptions.
        Try


            For i = 1 To zdat.mysurface.count
                curName = zdat.mysurface.name(i)
                If Not Trim(curName) = "" Then
                    If (zdat.mysurface.iscivil3d(i)) Then

                        If curName = Name Then
                            ' The Civil 3D call fills the Z values of the whole list; the loop
                            ' below then offsets and exaggerates them.
                            zdat.mysurface.BELVETEC_getC3DHeightPointList(Name, PointList)

                            For Each curPoint As BELVETECGeom.point In PointList

                                If Not Increment = 0 Then curPoint.Z = curPoint.Z + Increment
                                curPoint.Z = returnExaggeratedZ(curPoint.Z)
                            Next

                        End If
                    End If
                End If

            Next i

        Catch ex As Exception

        End Try



    End Sub


    ''' <summary>
    ''' Returns the exaggerated height at X,Y on the named surface. Non-Civil 3D surfaces are
    ''' searched first, and -5000 means outside the surface, not found, or failed.
    ''' </summary>
    Public Shared Function returnElevation(ByVal Name As String, ByVal X As Double, ByVal Y As Double) As Double

        Dim i As Integer
        Dim curName As String
        Dim curZ As Double
        Dim OutsideBoundaries As Boolean


        Dim myDT As New clsDelaunay


        'first look for LANTERIX surface


        Try
            For i = 1 To zdat.mysurface.count
                curName = zdat.mysurface.name(i)
                If Not Trim(curName) = "" Then

                    If Not zdat.mysurface.iscivil3d(i) Then
                        If isGUID(curName) Then
                            curName = roadBridge.nameForGradingGUID(curName)
                        End If

                        If curName = Name Then

                            Dim no As Integer = zdat.mysurface.findSurface(Name)
                            myDT = zdat.mysurface.getSurfaceByNo(no)

                            curZ = myDT.FindElevationAtXY(X, Y, OutsideBoundaries)

                            ' An outside point is set to -5000 before exaggeration, and the result
                            ' is then clamped, so any exaggerated value at or below -5000 comes
                            ' back as exactly -5000.
                            If OutsideBoundaries Then curZ = -5000
                            curZ = returnExaggeratedZ(curZ)
                            If curZ <= -5000 Then curZ = -5000

                            Return curZ
                        End If
                    End If
                End If

            Next i
        Catch ex As Exception
            ' An exception in the first pass returns at once, so the Civil 3D pass is not tried.
            Return -5000
        End Try

        Try


            For i = 1 To zdat.mysurface.count
                curName = zdat.mysurface.name(i)
                If Not Trim(curName) = "" Then
                    If (zdat.mysurface.iscivil3d(i)) Then

                        If curName = Name Then
                            ' Civil 3D heights are taken by index i directly, without the
                            ' findSurface lookup used above.
                            curZ = zdat.mysurface.getHeight(i, X, Y)
                            curZ = returnExaggeratedZ(curZ)

                            If curZ <= -5000 Then curZ = -5000

                            Return curZ
                        End If
                    End If
                End If

            Next i
        Catch ex As Exception
            Return -5000
        End Try

        ' Reached only when no surface carries the name.
        Return -5000
    End Function

    ''' <summary>
    ''' Tries the primary surface, then each additional surface in list order, then the base
    ''' surface, and returns the first height above zero. X and Y are viewer coordinates.
    ''' </summary>
    Public Shared Function returnElevationStacked(ByVal PrimarySurface As String, ByVal BaseSurface As String, ByVal adiSurface As List(Of String), ByVal X As Double, ByVal Y As Double, ByVal BaseSurfaceC3D As Boolean) As Double

        Dim curZ As Double = 0

        If PrimarySurface = "" Then

        Else
            ' The viewer offsets are added back to turn viewer X,Y into drawing coordinates before
            ' the lookup.
            curZ = BELVETECUtilities.returnElevation(PrimarySurface, X + BELVETECVisLocalMVSettings.XTransform, Y + BELVETECVisLocalMVSettings.YTransform)

            ' Only positive heights count as hits, so the -5000 sentinel and any real height at or
            ' below zero both fall through to the next surface.
            If curZ > 0 Then Return curZ
        End If


        For Each curSurf As String In adiSurface
            curZ = BELVETECUtilities.returnElevation(curSurf, X + BELVETECVisLocalMVSettings.XTransform, Y + BELVETECVisLocalMVSettings.YTransform)

            If curZ > 0 Then Return curZ

        Next


        If BaseSurface = "" Then

        Else
            If BaseSurfaceC3D Then
                ' A Civil 3D base surface is not queried here; -9998 tells the caller to resolve
                ' it some other way.
                Return -9998
            Else

                curZ = BELVETECUtilities.returnElevation(BaseSurface, X + BELVETECVisLocalMVSettings.XTransform, Y + BELVETECVisLocalMVSettings.YTransform)
                If curZ > 0 Then Return curZ

            End If
        End If

        ' -9999 means no surface gave a positive height.
        Return -9999
    End Function

    ''' <summary>
    ''' Looks up an alignment's starting station by case-insensitive name after resolving its GUID
    ''' name, and returns it rounded to two decimals.
    ''' </summary>
    Public Shared Function returnStartChainage(ByVal AlignmentName As String) As Double
        Try

            AlignmentName = returnGUIDAlignmentName(AlignmentName)
            For i As Integer = 1 To myalign.count
                If myalign.name(i).ToUpper = AlignmentName.ToUpper Then
                    Dim StartChainage As Double = myalign.startIngStation(i)
                    ' FormatNumber rounds to two decimals and may add group separators, for
                    ' example 1234.567 becoming "1,234.57"; any commas are stripped before the
                    ' string is converted back to the Double result.
                    StartChainage = FormatNumber(StartChainage, 2)
                    Dim a As String = StartChainage
                    a = a.Replace(",", "")
                    Return a
                End If
            Next
        Catch ex As Exception
        End Try
        ' Returned when no alignment matches or the lookup throws.
        Return 0

    End Function

    ''' <summary>
    ''' Checks only non-Civil 3D surfaces and returns the result of isXYinSurface on the first one
    ''' whose resolved name matches.
    ''' </summary>
    Public Shared Function isPointinLANTERIXSurface(ByVal Name As String, ByVal X As Double, ByVal Y As Double) As Boolean

        Dim i As Integer
        Dim curName As String
        Dim curZ As Double
        Dim OutsideBoundaries As Boolean


        Dim myDT As New clsDelaunay


        'first look for LANTERIX surface


        Try
            For i = 1 To zdat.mysurface.count
                curName = zdat.mysurface.name(i)
                If Not Trim(curName) = "" Then

                    If Not zdat.mysurface.iscivil3d(i) Then
                        If isGUID(curName) Then
                            curName = roadBridge.nameForGradingGUID(curName)
                        End If

                        If curName = Name Then

                            Dim no As Integer = zdat.mysurface.findSurface(Name)
                            myDT = zdat.mysurface.getSurfaceByNo(no)


                            Return myDT.isXYinSurface(X, Y)

                        End If
                    End If
                End If

            Next i
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Converts drawing points to viewer points by subtracting the viewer offsets, exaggerating Z
    ''' and lifting it by 0.025. For example, X 1000 with XTransform 900 becomes 100.
    ''' </summary>
    Public Shared Function transformToMVCoords(ByVal pointList As List(Of devDept.Geometry.Point3D)) As List(Of devDept.Geometry.Point3D)

        Dim newPointList As New List(Of devDept.Geometry.Point3D)
        For Each curPoint As devDept.Geometry.Point3D In pointList
            newPointList.Add(New devDept.Geometry.Point3D(curPoint.X - BELVETECVisLocalMVSettings.XTransform, curPoint.Y - BELVETECVisLocalMVSettings.YTransform, BELVETECVisualisation.returnExaggeratedZ(curPoint.Z) + 0.025))
        Next

        Return newPointList

    End Function

    ''' <summary>
    ''' Same conversion as the Point3D overload, for BELVETECGeom points.
    ''' </summary>
    Public Shared Function transformToMVCoords(ByVal pointList As List(Of BELVETECGeom.point)) As List(Of BELVETECGeom.point)

        Dim newPointList As New List(Of BELVETECGeom.point)
        For Each curPoint As BELVETECGeom.point In pointList
            newPointList.Add(New BELVETECGeom.point(curPoint.X - BELVETECVisLocalMVSettings.XTransform, curPoint.Y - BELVETECVisLocalMVSettings.YTransform, BELVETECVisualisation.returnExaggeratedZ(curPoint.Z) + 0.025))
        Next

        Return newPointList

    End Function

    ''' <summary>
    ''' Same offsets, exaggeration and 0.025 lift, applied while converting AutoCAD points to
    ''' Eyeshot points.
    ''' </summary>
    Public Shared Function convertToEyeshotPoint3d(ByVal pointList As List(Of Autodesk.AutoCAD.Geometry.Point3d)) As List(Of devDept.Geometry.Point3D)

        Dim newPointList As New List(Of devDept.Geometry.Point3D)
        For Each curPoint As Autodesk.AutoCAD.Geometry.Point3d In pointList
            newPointList.Add(New devDept.Geometry.Point3D(curPoint.X - BELVETECVisLocalMVSettings.XTransform, curPoint.Y - BELVETECVisLocalMVSettings.YTransform, BELVETECVisualisation.returnExaggeratedZ(curPoint.Z) + 0.025))
        Next

        Return newPointList

    End Function

    ''' <summary>
    ''' Computes the lines where two surfaces intersect. The intersection segments are chained into
    ''' point groups using tolerance, merged into the longest continuous lines, and then drawn as 3D
    ''' and/or 2D CAD polylines and, when requested, as orange viewer lines.
    ''' </summary>
    Public Shared Sub calculateSurfaceCutLines(ByVal surface1 As String, ByVal surface2 As String, ByVal create2DPoly As Boolean, ByVal create3DPoly As Boolean, ByVal layer2D As String, ByVal layer3D As String, ByVal tolerance As Double, ByVal loadedFromModelViewer As Boolean)

        Try


            ' tolerance controls how close segment ends must be for convertSegmentsToPointLists to
            ' join them into one group.
            Dim newSegList As List(Of devDept.Geometry.Segment3D) = modelViewerSuite.BELVETECUtilities.returnMeshIntersects(surface1, surface2)
            Dim pointList As New List(Of BELVETECUtilities.polyGroup)
            BELVETECUtilities.convertSegmentsToPointLists(newSegList, pointList, tolerance)

            '------------------- begin geo work

            Dim lineMerger As New NetTopologySuite.Operation.Linemerge.LineMerger()

            ' Each group becomes a LineString; LineMerger joins strings that meet end to end, so
            ' pieces left split by tolerance grouping become single lines.
            For Each grp In pointList
                ' Convert each point list to a LineString and add it to the merger
                Dim coordinates As IEnumerable(Of NetTopologySuite.Geometries.Coordinate) =
                    grp.pointList.Select(Function(p) New NetTopologySuite.Geometries.CoordinateZ(p.X, p.Y, p.Z))
                lineMerger.Add(New NetTopologySuite.Geometries.LineString(coordinates.ToArray()))
            Next

            ' Perform the merge operation
            Dim mergedLines As IList(Of NetTopologySuite.Geometries.Geometry) = lineMerger.GetMergedLineStrings()

            ' Process the merged lines back into polyGroups
            pointList = mergedLines.Select(Function(geom) New polyGroup(
                                                            geom.Coordinates.Select(Function(coord) New devDept.Geometry.Point3D(coord.X, coord.Y, coord.Z)).ToList()
                                                        )).ToList()

            '----------------- end geo work


            If create3DPoly Then

                ' Groups flagged beenMerged are skipped; the groups rebuilt from the merge result
                ' are created through the polyGroup constructor.
                For Each ptlist In pointList

                    If Not ptlist.beenMerged Then
                        modelViewerSuite.AJEBCADUtilities.createPolyLineFromPoints(ptlist.pointList, True, layer3D)
                    End If

                Next

            End If

            If create2DPoly Then


                For Each ptlist In pointList

                    If Not ptlist.beenMerged Then
                        ' False asks for a flat 2D polyline on layer2D, where the 3D branch passes
                        ' True.
                        modelViewerSuite.AJEBCADUtilities.createPolyLineFromPoints(ptlist.pointList, False, layer2D)
                    End If

                Next
            End If

            ' This must run after the CAD polylines are created, because ProcessGroupForMV shifts
            ' the group points in place into viewer coordinates.
            If loadedFromModelViewer Then
                ' update eyeshot geometry for model viewer
                Dim eyeLines As List(Of devDept.Eyeshot.Entities.LinearPath) = pointList.Select(Function(grp) ProcessGroupForMV(grp)).
    Where(Function(lp) lp IsNot Nothing).
    ToList()

                ' The new lines are added to the viewer's existing entities, and Refresh redraws
                ' the view.
                BELVETECVisualisation.visform.eyeVisualisation.Entities.AddRange(eyeLines)
                BELVETECVisualisation.visform.eyeVisualisation.Refresh()
            End If


        Catch ex As Exception

            ' Any failure ends the whole operation after logging, so CAD polylines already created
            ' stay in the drawing.
            debugPrintException(ex)

        End Try

    End Sub
    ''' <summary>
    ''' Moves a group's points into viewer space in place and wraps them in an orange LinearPath of
    ''' weight 5. It returns Nothing for paths of negligible length or on error, and the caller
    ''' filters those out.
    ''' </summary>
    Private Shared Function ProcessGroupForMV(grp As polyGroup) As devDept.Eyeshot.Entities.LinearPath
        Try
            ' Adjust each point
            For Each curPoint In grp.pointList
                curPoint.X -= BELVETECVisLocalMVSettings.XTransform
                curPoint.Y -= BELVETECVisLocalMVSettings.YTransform
                ' Unlike transformToMVCoords, Z is neither exaggerated nor lifted by 0.025; it
                ' gets only a 0.01 lift.
                curPoint.Z += 0.01
            Next

            ' Create a LinearPath object
            Dim polyline As New devDept.Eyeshot.Entities.LinearPath(grp.pointList)

            ' Check if the length of the path is greater than 0
            If polyline.Length > 0.0001 Then

                ' Only paths longer than 0.0001 are styled and returned, which drops degenerate
                ' groups such as a single repeated point.
                With polyline
                    .ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
                    .Color = Color.Orange
                    .LineWeightMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
                    .LineWeight = 5
                End With

                Return polyline


            End If

        Catch ex As Exception
        End Try

        Return Nothing ' Return nothing if no valid entity was created
    End Function


    ''' <summary>
    ''' Draws a small colored sphere with radius 0.05 at curPoint. The point must already be in
    ''' viewer coordinates, since no offset or exaggeration is applied here.
    ''' </summary>
    Public Shared Sub addPointToMV(ByVal curPoint As BELVETECGeom.point, ByVal color As Color)
        ' Define the radius for the sphere
        Dim radius As Double = 0.05

        ' Create a spherical mesh with the specified radius, number of slices, and number of stacks
        Dim sphere As devDept.Eyeshot.Entities.Mesh = devDept.Eyeshot.Entities.Mesh.CreateSphere(radius, 10, 10, devDept.Eyeshot.Entities.Mesh.natureType.Smooth)
        sphere.ColorMethod = devDept.Eyeshot.Entities.colorMethodType.byEntity
        sphere.Color = color

        ' Define the target position of the sphere
        Dim initialPosition As New devDept.Geometry.Point3D(curPoint.X, curPoint.Y, curPoint.Z)

        ' ------------------------ Place sphere on the monitor
        ' Step 1: Define a translation vector from the origin to the new location
        Dim newLocation As New devDept.Geometry.Point3D(0, 0, 0)
        ' The sphere is built at the origin, so the vector from the origin to the point equals the
        ' point's coordinates, and translating by it centres the sphere on the point.
        Dim translationVector As devDept.Geometry.Vector3D = devDept.Geometry.Vector3D.Subtract(initialPosition, newLocation)

        ' Step 2: Apply the translation to the sphere
        sphere.Translate(translationVector)

        ' Step 3: Add the translated sphere to the workspace
        BELVETECVisualisation.visform.eyeVisualisation.Entities.Add(sphere)

    End Sub


End Class
