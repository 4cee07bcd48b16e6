' Builds the display meshes for one line-marking range that runs along either a named alignment or
' an AutoCAD polyline. Update clears the outputs and calls either CreateHatchMarking or
' CreateLineMarking. Both sample points at chainages along the path and give them surface
' elevations, then optionally weed them. They keep an un-shifted XY copy of each outline in
' RangeGeometry, shift the points into viewer coordinates by XTransform/YTransform, and pass them
' to Triangulate. Triangulate meshes each outline with TriangleNet and appends the triangles to
' ALL_dv/ALL_dt, which every builder clears first and then turns into a single Eyeshot mesh added
' to RegionList. Polyline geometry is read inside a drawing transaction that each builder opens
' and closes itself.
Imports Autodesk.AutoCAD.DatabaseServices
Imports TerrainCreationLibrary
Imports TriangleNet
Imports Autodesk.AutoCAD.Internal
Imports Autodesk.AutoCAD.EditorInput
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Serialization
Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports modelViewerSuite.BELVETECVisualisation
Imports modelViewerSuite.BELVETECUtilities

''' <summary>
''' Holds one range's definition (path, chainages, offset, style, surface) together with the
''' geometry generated from it. Type is compared exactly against the strings "Alignment" and
''' "Polyline".
''' </summary>
Public Class BELVETECLineMarkingRange
    Public Type As String '- Alignment or Polyline
    Public PolyLineObject As Autodesk.AutoCAD.DatabaseServices.Polyline
    Public PolylineObjectID As Autodesk.AutoCAD.DatabaseServices.ObjectId
    Public LineLength As Double
    Public AlignmentName As String
    Public StartChainage As Double
    Public EndChainage As Double
    Public Offset As Double
    Public calculatedOffset As Double
    Public LineMarkingStyle As ARDLineMarkingStyle
    Public SurfaceName As String
    Public LMMesh As New devDept.Eyeshot.Entities.Mesh
    ''' <summary>
    ''' Vertex buffer filled by Triangulate; each triangle adds three vertices of its own, so no
    ''' vertex is shared and indices run consecutively.
    ''' </summary>
    Private ALL_dv As New List(Of devDept.Geometry.Point3D)
    ''' <summary>
    ''' Index triangles paired with ALL_dv; together they form the mesh that each builder adds to
    ''' RegionList.
    ''' </summary>
    Private ALL_dt As List(Of devDept.Geometry.IndexTriangle) = New List(Of devDept.Geometry.IndexTriangle)
    ''' <summary>
    ''' One entry per outline built, holding its XY in un-shifted drawing coordinates, recorded
    ''' before the viewer shift is applied.
    ''' </summary>
    Public RangeGeometry As New List(Of LMGeometryLIst)
    ''' <summary>
    ''' Output meshes; Update empties it before each rebuild, so calling Update again replaces the
    ''' meshes instead of adding to them.
    ''' </summary>
    Public RegionList As New List(Of devDept.Eyeshot.Entities.Mesh)
    Public isOverrideRegion As Boolean = False
    Public dontDisplay As Boolean = False
    ''' <summary>
    ''' When True, alignment points come from position.horizontal instead of returnPointNoZ, and
    ''' gapped dashes also pick up position.vertical.addedElevation.
    ''' </summary>
    Public isDynamicPosition As Boolean = False
    Public position As BELVETECPosition = New BELVETECPosition
    Public LaneLineGUID As String
    Public GUID As String


    ''' <summary>
    ''' Copies only the definition fields. PolylineObjectID, generated geometry, display flags and
    ''' LaneLineGUID are not copied, and the copy gets a new GUID and is not added to
    ''' LineMarkingRanges.
    ''' </summary>
    Public Sub New(ByVal copyRegion As BELVETECLineMarkingRange)
        AlignmentName = copyRegion.AlignmentName
        StartChainage = copyRegion.StartChainage
        EndChainage = copyRegion.EndChainage
        Offset = copyRegion.Offset
        LineMarkingStyle = copyRegion.LineMarkingStyle
        SurfaceName = copyRegion.SurfaceName
        Type = copyRegion.Type
        Me.isDynamicPosition = copyRegion.isDynamicPosition
        ' The source position's clone is given this instance's own field-initialised position as
        ' its argument.
        If copyRegion.position IsNot Nothing Then copyRegion.position.clone(position)
        ' Ranges that are not dynamic always end up with a fresh position, so no position object
        ' is shared with the source.
        If isDynamicPosition = False Then position = New BELVETECPosition
        GUID = GenerateGUID()

    End Sub

    ''' <summary>
    ''' Only alignment ranges where StartChainage is less than EndChainage join
    ''' BELVETECVisLinemarking.LineMarkingRanges. When isDynamicPosition is True, a position must be
    ''' supplied.
    ''' </summary>
    Public Sub New(ByVal _Type As String, ByVal _AlignmentName As String, ByVal _SurfaceName As String, ByVal _StartChainage As Double, ByVal _EndChainage As Double, ByVal _Offset As Double, ByVal _LineMarkingStyle As ARDLineMarkingStyle, Optional ByVal isDynamicPosition As Boolean = False, Optional ByVal position As BELVETECPosition = Nothing)
        AlignmentName = _AlignmentName
        StartChainage = _StartChainage
        EndChainage = _EndChainage
        Offset = _Offset
        LineMarkingStyle = _LineMarkingStyle
        SurfaceName = _SurfaceName
        Type = _Type
        Me.isDynamicPosition = isDynamicPosition
        Me.position = position
        ' Any position passed in is discarded unless the range is dynamic.
        If isDynamicPosition = False Then Me.position = New BELVETECPosition
        ' Registration happens only in this constructor; zero-length or reversed alignment ranges
        ' and all polyline ranges stay out of the list.
        If Type = "Alignment" Then
            If StartChainage < EndChainage Then
                BELVETECVisLinemarking.LineMarkingRanges.Add(Me)
            End If
        End If

        GUID = GenerateGUID()

    End Sub

    ''' <summary>
    ''' Hatch styles produce a single filled area, and every other style produces dashes or a
    ''' continuous strip. Only the line path is wrapped here, so exceptions from CreateHatchMarking
    ''' reach the caller.
    ''' </summary>
    Public Sub Update()
        RegionList.Clear()
        RangeGeometry.Clear()

        If LineMarkingStyle.Hatch = True Then
            CreateHatchMarking(Type)

        Else
            Try
                CreateLineMarking(Type)

            Catch ex As Exception
                ' A failed build is recorded in the settings log and flag instead of being thrown,
                ' leaving RegionList empty for this range.
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add("Error creating line-marking: " & ex.Message & " - " & ex.StackTrace)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Builds one filled area for a hatch style. A single offset string of points is sampled along
    ''' the path, draped and shifted, and then triangulated with surface grid points from inside its
    ''' bounding polygon as interior vertices.
    ''' </summary>
    Private Sub CreateHatchMarking(ByVal Type As String)
        Dim pointList As New List(Of point)

        ALL_dv.Clear()
        ALL_dt.Clear()

        Dim offsetDistance As Double
        Dim LineLength As Double
        Dim LMVertex As Integer
        Dim IncrementCountLM As Double
        Dim prevChainage As Double
        Dim VertexCount As Integer = 0

        Dim acCurDb As Database
        Dim acTrans As Transaction
        acCurDb = HostApplicationServices.WorkingDatabase
        ' The transaction is disposed by the Using block, and the polyline is opened read-only
        ' inside it.
        acTrans = acCurDb.TransactionManager.StartTransaction

        Dim acadObj As DBObject


        Using acTrans
            LineLength = LineMarkingStyle.LineLength

            If Type = "Polyline" Then
                Try
                    acadObj = acTrans.GetObject(PolylineObjectID, OpenMode.ForRead)
                    PolyLineObject = AJEBCADUtilities.returnStandardPolyline(acadObj)
                Catch ex As Exception

                End Try
                ' For polylines the range always runs to the full polyline length, overwriting the
                ' stored EndChainage.
                EndChainage = PolyLineObject.Length

                ' The division result is assigned to an Integer, so VB rounds it half-to-even: a
                ' 25 m range with LineLength 10 gives 2.5, which becomes 2, and 35 m gives 3.5,
                ' which becomes 4.
                LMVertex = (EndChainage - StartChainage) / LineLength

            Else
                LMVertex = (EndChainage - StartChainage) / LineLength

            End If

            ' This becomes the per-step sample count once it is rounded into
            ' calcOffsetStringPoints' Integer parameter. LineLength 3 with CalculationInterval 0.5
            ' gives 6, so samples fall at 0, 0.5 … 3.0 from each step start.
            IncrementCountLM = (LineMarkingStyle.LineLength) / LineMarkingStyle.CalculationInterval

            offsetDistance = Offset + LineMarkingStyle.Width / 2

            If Type = "Alignment" Then
                ' The clamp writes back to the public EndChainage, so it persists for later
                ' updates. LMVertex has already been computed from the unclamped value.
                If EndChainage > returnEndChainage(AlignmentName) Then
                    EndChainage = returnEndChainage(AlignmentName)
                End If

            End If


            ' A continuous polyline hatch takes the polyline's vertex positions directly, with no
            ' offset and no sampling.
            If Type = "Polyline" And LineMarkingStyle.GapLength = 0 Then
                For LMVertex = 0 To PolyLineObject.NumberOfVertices - 1
                    pointList.Add(New point(PolyLineObject.GetPoint2dAt(LMVertex).X, PolyLineObject.GetPoint2dAt(LMVertex).Y, 0))
                Next
            Else

                ' The upper bound is evaluated once, before the loop variable is reset to 0, so
                ' the loop runs the old LMVertex count of times: a value of 3 gives steps 0, 1 and
                ' 2.
                For LMVertex = 0 To LMVertex - 1
                    'Step 4 - Calculate the interval point in the Alignment at the CurChainage

                    If LMVertex = 0 Then
                        ' Both branches give StartChainage + LMVertex * LineLength, because the
                        ' second term is zero on the first step.
                        prevChainage = StartChainage
                    Else
                        prevChainage = StartChainage + LMVertex * LineLength
                    End If
                    If Type = "Alignment" Then
                        ' With GapLength 0 each step contributes one point; otherwise it
                        ' contributes IncrementCountLM + 1 samples starting at prevChainage.
                        calcOffsetStringPoints(LMVertex, prevChainage, IncrementCountLM, offsetDistance, pointList)
                    Else
                        calcOffsetStringPoints(PolyLineObject, LMVertex, prevChainage, IncrementCountLM, offsetDistance, pointList)
                    End If

                Next
            End If

        End Using
        Dim RangePoints As New List(Of point)
        Dim ProjectedPoints As New List(Of point)
        Dim lmgeomList As New LMGeometryLIst

        ' Elevations are assigned before weeding and before the viewer shift, so the surface is
        ' queried in drawing coordinates.
        BELVETECUtilities.returnElevationPointList(SurfaceName, pointList, LineMarkingStyle.VerticalOffset)

        If LineMarkingStyle.applyWeeding = True Then
            weedPointList(pointList, LineMarkingStyle.elevationWeed, LineMarkingStyle.angleWeed, LineMarkingStyle.distanceWeed)
        End If


        ' RangePoints keeps the drawing XY, while the point itself is moved into viewer space: X
        ' 512300.0 with XTransform 512000 becomes 300.0.
        For Each pp In pointList
            RangePoints.Add(New point(pp.X, pp.Y))
            pp.X -= BELVETECVisLocalMVSettings.XTransform
            pp.Y -= BELVETECVisLocalMVSettings.YTransform
        Next
        lmgeomList.PointList = RangePoints
        RangeGeometry.Add(lmgeomList)

        Dim boundingPoly As New List(Of point)
        getBoundingofPoints(RangePoints, boundingPoly)
        ' Interior grid points are computed from the un-shifted RangePoints, so the loop below has
        ' to apply the same shift for them to fall inside the shifted outline.
        ProjectedPoints = BELVETECUtilities.returnGridPointstinPolygon(boundingPoly, RangePoints, SurfaceName, True, 1)

        For Each pCent In ProjectedPoints
            pCent.X -= BELVETECVisLocalMVSettings.XTransform
            pCent.Y -= BELVETECVisLocalMVSettings.YTransform
            ' The same VerticalOffset is added so the interior points sit at the same height as
            ' the draped outline.
            pCent.Z += LineMarkingStyle.VerticalOffset
        Next

        Dim plist1 As New List(Of devDept.Geometry.Point3D)
        Dim plist2 As New List(Of devDept.Geometry.Point3D)
        For Each pp In pointList
            plist1.Add(New devDept.Geometry.Point3D(pp.X, pp.Y, pp.Z))
        Next

        For Each pp In ProjectedPoints
            plist2.Add(New devDept.Geometry.Point3D(pp.X, pp.Y, pp.Z))
        Next

        ' The 0 is a literal, so the ByRef counter is not written back. The zero centroid and
        ' isEnclosed False mean no hole is cut, and the whole outline is filled around the
        ' interior points.
        Triangulate(plist1, 0, New devDept.Geometry.Point2D(0, 0), False, plist2)

        Dim lineMesh As New devDept.Eyeshot.Entities.Mesh(ALL_dv.ToArray, ALL_dt.ToArray)
        ' The entity is tagged as a line marking with empty identifiers, so the viewer can tell
        ' these meshes apart from other entities.
        lineMesh.EntityData = New MVSBase("", "", MVSType.LineMarking, "", "", "")

        lineMesh.Selectable = True

        BELVETECVisualisation.ApplyMaterial(lineMesh, LineMarkingStyle.MaterialName, False)

        RegionList.Add(lineMesh)

        ' Only the polyline path opened drawing objects, so only that path disposes them.
        If Type = "Polyline" Then
            acadObj.Dispose()
            PolyLineObject.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Finds one point at a chainage and offset on the alignment, with Z left at 0 because
    ''' elevations are applied later to the whole list. Any exception is swallowed and the point is
    ''' still appended, so each call adds exactly one point.
    ''' </summary>
    Private Sub calcIncrementPoint(ByVal curChainage As Double, ByVal OffsetDistance As Double, ByRef Points3d As List(Of point))
        Dim projectedPoint As New Point3D()
        Try
            If isDynamicPosition Then
                position.horizontal.chainage = curChainage
                ' The dynamic position's own offset is saved and restored around the evaluation.
                ' With addedOffset 1.5 and OffsetDistance 0.075 the point is found at 1.575 and
                ' the field goes back to 1.5, though chainage stays at curChainage afterwards.
                Dim offsetStore As Double = position.horizontal.addedOffset
                position.horizontal.addedOffset = position.horizontal.addedOffset + OffsetDistance
                position.horizontal.update()
                position.horizontal.addedOffset = offsetStore
                projectedPoint.X = position.horizontal.pointLocation.X
                projectedPoint.Y = position.horizontal.pointLocation.Y
                projectedPoint.Z = 0
            Else
                returnPointNoZ(AlignmentName, SurfaceName, curChainage, OffsetDistance, projectedPoint)
            End If


        Catch ex As Exception

        End Try

        Points3d.Add(New point(projectedPoint.X, projectedPoint.Y, projectedPoint.Z))

    End Sub
    ''' <summary>
    ''' Finds the point at distance curChainage along CalcPoly using returnPointPolyline. Unlike the
    ''' alignment overload, a failure here appends nothing, so the list can come out shorter than
    ''' the number of samples requested.
    ''' </summary>
    Private Sub calcIncrementPoint(ByVal CalcPoly As Autodesk.AutoCAD.DatabaseServices.Polyline, ByVal curChainage As Double, ByVal OffsetDistance As Double, ByRef Points3d As List(Of point))
        Try
            Dim projectedPoint As New point(0, 0, 0)
            returnPointPolyline(CalcPoly, SurfaceName, curChainage, projectedPoint)

            projectedPoint.X = projectedPoint.X
            projectedPoint.Y = projectedPoint.Y
            projectedPoint.Z = 0

            Points3d.Add(New point(projectedPoint.X, projectedPoint.Y, projectedPoint.Z))


        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Samples one dash along the alignment. GapLength 0 yields only the dash's start point,
    ''' because consecutive calls build the continuous line. Otherwise it yields IncrementCountLM +
    ''' 1 points spaced by CalculationInterval from CurrentChainage.
    ''' </summary>
    Private Sub calcOffsetStringPoints(ByVal Index As Integer, ByVal CurrentChainage As Double, ByVal IncrementCountLM As Integer, ByVal OffsetDistance As Double, ByRef Points3d As List(Of point))
        Try

            Dim curChainage As Double
            If LineMarkingStyle.GapLength = 0 Then
                Try
                    curChainage = CurrentChainage
                    calcIncrementPoint(curChainage, OffsetDistance, Points3d)
                Catch ex As Exception

                End Try

            Else

                ' The inclusive bound places a sample exactly at the dash end: 6 intervals of 0.5
                ' from chainage 109 give points at 109.0 through 112.0.
                For LMPoint = 0 To IncrementCountLM
                    Try
                        If LMPoint = 0 Then
                            curChainage = CurrentChainage
                        Else
                            curChainage = CurrentChainage + LMPoint * LineMarkingStyle.CalculationInterval

                        End If
                        calcIncrementPoint(curChainage, OffsetDistance, Points3d)
                    Catch ex As Exception

                    End Try

                Next
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Polyline counterpart of the alignment sampler, with the same counting rules. Each sample's
    ''' errors are caught in the callee or inside the loop.
    ''' </summary>
    Private Sub calcOffsetStringPoints(ByVal CalcPoly As Autodesk.AutoCAD.DatabaseServices.Polyline, ByVal Index As Integer, ByVal CurrentChainage As Double, ByVal IncrementCountLM As Integer, ByVal OffsetDistance As Double, ByRef Points3d As List(Of point))

        Dim curChainage As Double
        If LineMarkingStyle.GapLength = 0 Then

            curChainage = CurrentChainage
            calcIncrementPoint(CalcPoly, curChainage, OffsetDistance, Points3d)

        Else

            For LMPoint = 0 To IncrementCountLM
                Try
                    If LMPoint = 0 Then
                        curChainage = CurrentChainage
                    Else
                        curChainage = CurrentChainage + LMPoint * LineMarkingStyle.CalculationInterval

                    End If
                    calcIncrementPoint(CalcPoly, curChainage, OffsetDistance, Points3d)
                Catch ex As Exception

                End Try

            Next
        End If


    End Sub

    ''' <summary>
    ''' Steps a distance along PolyLineObject and takes the unit tangent there scaled to 2. It
    ''' rotates that a quarter turn about the polyline normal and builds a 4-unit cross line centred
    ''' on the point, then returns its first intersection with offsetPoly. With no intersection,
    ''' indexing ptcol throws and the default Point3d is returned.
    ''' </summary>
    Private Function offsetChainagePoint(ByVal offsetPoly As Autodesk.AutoCAD.DatabaseServices.Polyline, ByVal curChainage As Double) As Autodesk.AutoCAD.Geometry.Point3d
        Try
            Dim pt_start As Autodesk.AutoCAD.Geometry.Point3d = PolyLineObject.GetPointAtDist((curChainage))
            Dim drvv As Autodesk.AutoCAD.Geometry.Vector3d = PolyLineObject.GetFirstDerivative(PolyLineObject.GetParameterAtPoint(pt_start))
            drvv = drvv.GetNormal() * 2.0
            drvv = drvv.TransformBy(Autodesk.AutoCAD.Geometry.Matrix3d.Rotation(Math.PI / 2, PolyLineObject.Normal, Autodesk.AutoCAD.Geometry.Point3d.Origin))
            Dim pr As Autodesk.AutoCAD.Geometry.Point3d = pt_start + drvv
            Dim pl As Autodesk.AutoCAD.Geometry.Point3d = pt_start - drvv
            Dim tmpline As New Autodesk.AutoCAD.DatabaseServices.Line(pl, pr)
            Dim ptcol As New Autodesk.AutoCAD.Geometry.Point3dCollection
            tmpline.IntersectWith(offsetPoly, Intersect.OnBothOperands, ptcol, IntPtr.Zero, IntPtr.Zero)
            Return ptcol(0)

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Maps a distance on the centre polyline to the distance along offsetPoly at the nearest
    ''' point, because offset curves are shorter on the inside of bends and longer on the outside. A
    ''' failure returns 0.
    ''' </summary>
    Private Function offsetChainage(ByVal offsetPoly As Autodesk.AutoCAD.DatabaseServices.Polyline, ByVal curChainage As Double) As Double
        Try
            Dim pt_start As Autodesk.AutoCAD.Geometry.Point3d = PolyLineObject.GetPointAtDist((curChainage))
            Dim pt_start2tmp As Autodesk.AutoCAD.Geometry.Point3d = offsetPoly.GetClosestPointTo(pt_start, False)
            Return (offsetPoly.GetDistAtPoint(pt_start2tmp))

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Measures how long a dash of LineLength on the centre polyline becomes on offsetPoly, using
    ''' the distance between the nearest points of its two ends. On an arc of radius 30 offset 1 m
    ''' inward, a 3.0 dash gives 3.0 × 29/30 = 2.9. A failure returns 0.
    ''' </summary>
    Private Function getOffsetLength(ByVal offsetPoly As Autodesk.AutoCAD.DatabaseServices.Polyline, ByVal curChainage As Double, ByVal LineLength As Double) As Double
        ' FormatNumber rounds to 4 decimals and returns text, which is converted back to Double
        ' when assigned.
        curChainage = FormatNumber(curChainage, 4)
        Try
            Dim ds As Double
            Dim de As Double
            Dim pt_start As Autodesk.AutoCAD.Geometry.Point3d = PolyLineObject.GetPointAtDist((curChainage))
            Dim pt_startOFFSET As Autodesk.AutoCAD.Geometry.Point3d = offsetPoly.GetClosestPointTo(pt_start, False)

            ' When the dash would run past offsetPoly's length, its end is taken at that length on
            ' the centre polyline.
            If curChainage + LineLength >= offsetPoly.Length Then
                pt_start = PolyLineObject.GetPointAtDist(offsetPoly.Length)
            Else
                pt_start = PolyLineObject.GetPointAtDist((curChainage + LineLength))

            End If

            Dim pt_end2tmp As Autodesk.AutoCAD.Geometry.Point3d = offsetPoly.GetClosestPointTo(pt_start, False)
            ds = (offsetPoly.GetDistAtPoint(pt_startOFFSET))
            de = (offsetPoly.GetDistAtPoint(pt_end2tmp))
            Return de - ds
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Builds dashed or continuous line markings as strips between two offset strings at Offset ±
    ''' Width/2. Gapped styles close and triangulate each dash as it is built. Continuous styles
    ''' collect every left and right sample and triangulate one strip after the loop.
    ''' </summary>
    Private Sub CreateLineMarking(ByVal Type As String)
        Dim dA As Double
        Dim dB As Double

        Dim polyLCreate As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim polyRCreate As Autodesk.AutoCAD.DatabaseServices.Polyline

        Dim LineLengthWithGap As Double
        Dim LMVertex As Long
        Dim IncrementCountLM As Double
        Dim vNum As Integer
        Dim pointList As New List(Of point)
        Dim pointListStart As New List(Of point)
        Dim pointListEnd As New List(Of point)

        Dim NoGapFullLine As Boolean = False

        Dim pt0 As point = New point()
        Dim pt2 As point = New point()

        ALL_dv.Clear()
        ALL_dt.Clear()

        Dim curChainage As Double
        Dim VertexCount As Integer = 0

        ' One dash-plus-gap period: a 3 m line with a 9 m gap repeats every 12 m.
        LineLengthWithGap = (LineMarkingStyle.LineLength + LineMarkingStyle.GapLength)

        Dim acCurDb As Database
        Dim acTrans As Transaction
        acCurDb = HostApplicationServices.WorkingDatabase
        acTrans = acCurDb.TransactionManager.StartTransaction

        ' The first dash begins one gap after the range start, so with StartChainage 100 and
        ' GapLength 9 the dashes start at 109, 121, 133 …
        curChainage = StartChainage + LineMarkingStyle.GapLength

        Dim acadObj As DBObject

        Using acTrans
            If Type = "Polyline" Then
                acadObj = acTrans.GetObject(PolylineObjectID, OpenMode.ForRead)
                PolyLineObject = AJEBCADUtilities.returnStandardPolyline(acadObj)
                EndChainage = PolyLineObject.Length
                ' LMVertex is a Long, so the period count is rounded: a 50 m range with a 12 m
                ' period gives 4.17, which becomes 4.
                LMVertex = (EndChainage - StartChainage) / LineLengthWithGap
            Else
                LMVertex = (EndChainage - StartChainage) / LineLengthWithGap

            End If

            IncrementCountLM = (LineMarkingStyle.LineLength) / LineMarkingStyle.CalculationInterval


            ' Left and right edges of the marking: Offset 2.0 and Width 0.15 give 1.925 and 2.075.
            dA = Offset - LineMarkingStyle.Width / 2
            dB = Offset + LineMarkingStyle.Width / 2

            If Type = "Alignment" Then
                Try
                    If EndChainage > returnEndChainage(AlignmentName) Then
                        EndChainage = returnEndChainage(AlignmentName)
                    End If


                    ' Closed-loop test: the alignment's end point and its chainage-0 point are
                    ' compared at zero offset to two decimals. Only continuous styles (GapLength
                    ' 0) can count as a full loop.
                    returnPoint(AlignmentName, "<SURFACE>", EndChainage, 0, pt0)

                    returnPoint(AlignmentName, "<SURFACE>", 0, 0, pt2)

                    If FormatNumber(pt0.X, 2) = FormatNumber(pt2.X, 2) And FormatNumber(pt0.Y, 2) = FormatNumber(pt2.Y, 2) And LineMarkingStyle.GapLength = 0 Then
                        NoGapFullLine = True
                    End If
                Catch ex As Exception
                    ' A failed loop test or clamp is logged and NoGapFullLine stays False, so the
                    ' build carries on as an open line.
                    BELVETECVisLocalMVSettings.refreshLog.Add("Error initialising line-marking region: " & ex.Message)
                End Try


            End If

            If Type = "Polyline" Then

                Dim LeftCurves As Autodesk.AutoCAD.DatabaseServices.DBObjectCollection
                ' Only the first curve of each offset result is used. From here on EndChainage is
                ' the left offset's length, not the centre polyline's.
                LeftCurves = PolyLineObject.GetOffsetCurves(dA)

                Dim Data As Autodesk.AutoCAD.DatabaseServices.Polyline
                Data = LeftCurves.Item(0)
                polyLCreate = Data

                EndChainage = polyLCreate.Length

                Dim RightCurves As Autodesk.AutoCAD.DatabaseServices.DBObjectCollection
                RightCurves = PolyLineObject.GetOffsetCurves(dB)

                Dim DataR As Autodesk.AutoCAD.DatabaseServices.Polyline
                DataR = RightCurves.Item(0)
                polyRCreate = DataR

                returnPointPolyline(PolyLineObject, SurfaceName, PolyLineObject.Length, pt0)

                returnPointPolyline(PolyLineObject, SurfaceName, 0, pt2)

                ' Same two-decimal closure test as the alignment case, comparing the polyline's
                ' end and start.
                If FormatNumber(pt0.X, 2) = FormatNumber(pt2.X, 2) And FormatNumber(pt0.Y, 2) = FormatNumber(pt2.Y, 2) And LineMarkingStyle.GapLength = 0 Then
                    NoGapFullLine = True
                End If

                Try
                    LeftCurves.Dispose()
                    RightCurves.Dispose()

                Catch ex As Exception

                End Try
            End If

            ' The loop runs LMVertex + 1 times and relies on the fit test below to drop any dash
            ' that would run past the end.
            For vNum = 0 To LMVertex
                Try
                    Dim pointListL As New List(Of point)
                    Dim pointListR As New List(Of point)
                    Dim IsProjected As Boolean = False
                    Dim segChainage As Double
                    If vNum = 0 Then
                        segChainage = (curChainage)
                    Else
                        segChainage = (curChainage + vNum * LineLengthWithGap)
                    End If


                    If segChainage + LineLengthWithGap <= EndChainage + LineMarkingStyle.GapLength Then

                        If Type = "Alignment" Then
                            calcOffsetStringPoints(vNum, segChainage, IncrementCountLM, dA, pointListL)
                        Else
                            ' For polylines the sample count is recomputed from the dash's length
                            ' on the offset curve, and its start is moved onto that curve, so both
                            ' edges span the same dash.
                            IncrementCountLM = getOffsetLength(polyLCreate, segChainage, LineMarkingStyle.LineLength) / LineMarkingStyle.CalculationInterval

                            segChainage = offsetChainage(polyLCreate, segChainage)
                            calcOffsetStringPoints(polyLCreate, vNum, segChainage, IncrementCountLM, dA, pointListL)

                        End If

                        ' segChainage is reset because the polyline branch above replaced it with
                        ' a distance along the left offset.
                        If vNum = 0 Then
                            segChainage = (curChainage)
                        Else
                            segChainage = (curChainage + vNum * LineLengthWithGap)
                        End If

                        If Type = "Alignment" Then
                            calcOffsetStringPoints(vNum, segChainage, IncrementCountLM, dB, pointListR)

                        Else
                            ' EndChainage is overwritten with the right offset's length, so the
                            ' fit test for later dashes uses that length.
                            EndChainage = polyRCreate.Length

                            IncrementCountLM = getOffsetLength(polyRCreate, segChainage, LineMarkingStyle.LineLength) / LineMarkingStyle.CalculationInterval
                            segChainage = offsetChainage(polyRCreate, segChainage)
                            calcOffsetStringPoints(polyRCreate, vNum, segChainage, IncrementCountLM, dB, pointListR)

                        End If

                        Dim pointListArea As New List(Of point)
                        Dim pointCentreArea As New point
                        Dim combinedArea As List(Of point)
                        If LineMarkingStyle.GapLength <> 0 Then
                            If NoGapFullLine = True Then
                                pointCentreArea = returnCentroid(pointListL, True)
                            End If

                            ' Reversing the right edge makes the outline run out along the left
                            ' edge and back along the right edge, forming a ring that does not
                            ' cross itself. combinedArea is the same list object as pointListL, so
                            ' that list now holds the whole outline.
                            pointListR.Reverse()

                            combinedArea = pointListL
                            combinedArea.AddRange(pointListR)

                            Dim elevationOffset As Double = LineMarkingStyle.VerticalOffset
                            If isDynamicPosition = True Then
                                ' Only gapped dashes on dynamic ranges add the position's added
                                ' elevation; the continuous strip below uses VerticalOffset alone.
                                elevationOffset += position.vertical.addedElevation
                            End If
                            returnElevationPointList(SurfaceName, combinedArea, elevationOffset)

                            If LineMarkingStyle.applyWeeding = True Then
                                weedPointList(combinedArea, LineMarkingStyle.elevationWeed, LineMarkingStyle.angleWeed, LineMarkingStyle.distanceWeed)
                            End If

                            Dim lmgeomList As New LMGeometryLIst

                            For Each pp In combinedArea
                                pointListArea.Add(New point(pp.X, pp.Y))
                                pp.X -= BELVETECVisLocalMVSettings.XTransform
                                pp.Y -= BELVETECVisLocalMVSettings.YTransform
                            Next
                            lmgeomList.PointList = pointListArea
                            RangeGeometry.Add(lmgeomList)
                        End If

                        ' On the iteration vNum = LMVertex - 1, an open continuous polyline line
                        ' gets a final sample at each offset curve's full length, so the strip
                        ' reaches the polyline end.
                        If vNum = LMVertex - 1 Then
                            If Type = "Alignment" Then
                            Else

                                If LineMarkingStyle.GapLength = 0 And NoGapFullLine = False Then
                                    calcOffsetStringPoints(polyLCreate, vNum, polyLCreate.Length, IncrementCountLM, dA, pointListL)

                                    calcOffsetStringPoints(polyRCreate, vNum, polyRCreate.Length, IncrementCountLM, dB, pointListR)
                                End If
                            End If
                        End If

                        ' For continuous lines, samples from every dash accumulate into two edge
                        ' lists that are closed into one strip after the loop.
                        If LineMarkingStyle.GapLength = 0 Then
                            pointListStart.AddRange(pointListL)

                            pointListEnd.AddRange(pointListR)


                        Else

                            Dim ALL_dvs As New List(Of devDept.Geometry.Point3D)
                            Dim plist1 As New List(Of devDept.Geometry.Point3D)
                            For Each pp In combinedArea
                                plist1.Add(New devDept.Geometry.Point3D(pp.X, pp.Y, pp.Z))
                            Next
                            ' The empty ALL_dvs means a dash gets no interior points. VertexCount
                            ' is passed ByRef and advanced by Triangulate, so each dash's indices
                            ' follow those of the dashes before it in ALL_dv.
                            Triangulate(plist1, VertexCount, New devDept.Geometry.Point3D(pointCentreArea.X, pointCentreArea.Y, pointCentreArea.Z), NoGapFullLine, ALL_dvs)


                        End If
                    End If
                Catch ex As Exception
                    BELVETECVisLocalMVSettings.refreshLog.Add("Error building line-marking region: " & ex.Message)
                End Try

            Next

        End Using

        If LineMarkingStyle.GapLength = 0 Then

            If NoGapFullLine = True Then
                ' For a closed loop the first sample is repeated on each edge so that both rings
                ' close. The centroid of the left ring then becomes a hole, which leaves only the
                ' band between the edges filled.
                pointListStart.Add(New point(pointListStart(0).X, pointListStart(0).Y, pointListStart(0).Z))

                pointListEnd.Add(New point(pointListEnd(0).X, pointListEnd(0).Y, pointListEnd(0).Z))
            End If

            Dim pointListAreaC As New List(Of point)
            Dim pointCentreAreaC As point
            If NoGapFullLine = True Then
                pointCentreAreaC = returnCentroid(pointListStart, True)
            Else
                pointCentreAreaC = New point
            End If
            pointListEnd.Reverse()

            Dim combinedAreaC As List(Of point) = pointListStart
            combinedAreaC.AddRange(pointListEnd)

            returnElevationPointList(SurfaceName, combinedAreaC, LineMarkingStyle.VerticalOffset)

            If LineMarkingStyle.applyWeeding = True Then
                weedPointList(combinedAreaC, LineMarkingStyle.elevationWeed, LineMarkingStyle.angleWeed, LineMarkingStyle.distanceWeed)
            End If

            Dim lmgeomList As New LMGeometryLIst

            For Each pp In combinedAreaC
                pointListAreaC.Add(New point(pp.X, pp.Y))
                pp.X -= BELVETECVisLocalMVSettings.XTransform
                pp.Y -= BELVETECVisLocalMVSettings.YTransform
            Next
            lmgeomList.PointList = pointListAreaC
            RangeGeometry.Add(lmgeomList)

            Dim ALL_dvs As New List(Of devDept.Geometry.Point3D)
            Dim plist As New List(Of devDept.Geometry.Point3D)
            For Each pp In combinedAreaC
                plist.Add(New devDept.Geometry.Point3D(pp.X, pp.Y, pp.Z))
            Next
            ' Starting the indices at 0 is correct here because the loop triangulated nothing on
            ' the continuous path, so ALL_dv is still empty.
            Triangulate(plist, 0, New devDept.Geometry.Point3D(pointCentreAreaC.X, pointCentreAreaC.Y, pointCentreAreaC.Z), NoGapFullLine, ALL_dvs)

        End If


        Dim lineMesh As New devDept.Eyeshot.Entities.Mesh(ALL_dv.ToArray, ALL_dt.ToArray)
        lineMesh.EntityData = New MVSBase("", "", MVSType.LineMarking, "", "", "")

        lineMesh.Selectable = True

        BELVETECVisualisation.ApplyMaterial(lineMesh, LineMarkingStyle.MaterialName, False)

        RegionList.Add(lineMesh)
        ' Disposal errors are ignored so that they cannot undo a mesh already added to RegionList.
        Try
            If Type = "Polyline" Then
                PolyLineObject.Dispose()
                acadObj.Dispose()
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Polyline-only continuous strip built from the offset curves' vertices instead of sampled
    ''' chainages. Its closure test compares end and start coordinates exactly, without the
    ''' two-decimal rounding used in CreateLineMarking.
    ''' </summary>
    Private Sub CreateLineMarkingPolyContinuous()
        Dim dA As Double
        Dim dB As Double

        Dim polyLCreate As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim polyRCreate As Autodesk.AutoCAD.DatabaseServices.Polyline


        Dim vNum As Integer
        Dim pointList As New List(Of point)
        Dim pointListEnd As New List(Of point)

        Dim IsProjected As Boolean = False

        Dim pt0 As point = New point()
        Dim pt2 As point = New point()

        ALL_dv.Clear()
        ALL_dt.Clear()

        Dim VertexCount As Integer = 0

        Dim acCurDb As Database
        Dim acTrans As Transaction
        acCurDb = HostApplicationServices.WorkingDatabase
        acTrans = acCurDb.TransactionManager.StartTransaction

        Dim acadObj As DBObject

        Using acTrans
            acadObj = acTrans.GetObject(PolylineObjectID, OpenMode.ForRead)

            ' TryCast is used here, unlike the returnStandardPolyline conversion in the other
            ' builders.
            PolyLineObject = TryCast(acadObj, Autodesk.AutoCAD.DatabaseServices.Polyline)

            dA = Offset - LineMarkingStyle.Width / 2
            dB = Offset + LineMarkingStyle.Width / 2

            ' Create the left and right offsets
            Dim LeftCurves As Autodesk.AutoCAD.DatabaseServices.DBObjectCollection
            LeftCurves = PolyLineObject.GetOffsetCurves(dA)

            Dim Data As Autodesk.AutoCAD.DatabaseServices.Polyline
            Data = LeftCurves.Item(0)

            polyLCreate = Data

            Dim RightCurves As Autodesk.AutoCAD.DatabaseServices.DBObjectCollection
            RightCurves = PolyLineObject.GetOffsetCurves(dB)

            Dim DataR As Autodesk.AutoCAD.DatabaseServices.Polyline
            DataR = RightCurves.Item(0)

            polyRCreate = DataR

            returnPointPolyline(PolyLineObject, SurfaceName, PolyLineObject.Length, pt0)

            returnPointPolyline(PolyLineObject, SurfaceName, 0, pt2)

            If pt0.X = pt2.X And pt0.Y = pt2.Y And LineMarkingStyle.GapLength = 0 Then
                IsProjected = True
            End If

            For vNum = 0 To polyLCreate.NumberOfVertices - 1
                pointList.Add(New point(polyLCreate.GetPoint2dAt(vNum).X, polyLCreate.GetPoint2dAt(vNum).Y, 0))
            Next


            ' Repeating the first vertex closes each edge ring when the polyline returns to its
            ' start.
            If IsProjected = True Then
                pointList.Add(New point(polyLCreate.GetPoint2dAt(0).X, polyLCreate.GetPoint2dAt(0).Y, 0))
            End If


            For vNum = 0 To polyRCreate.NumberOfVertices - 1
                pointListEnd.Add(New point(polyRCreate.GetPoint2dAt(vNum).X, polyRCreate.GetPoint2dAt(vNum).Y, 0))
            Next

            If IsProjected = True Then
                pointListEnd.Add(New point(polyRCreate.GetPoint2dAt(0).X, polyRCreate.GetPoint2dAt(0).Y, 0))
            End If

            ' The right edge is reversed so the joined outline runs left forward and right
            ' backward.
            pointListEnd.Reverse()
        End Using

        Dim pointListArea As New List(Of point)
        Dim pointCentreArea As point

        If IsProjected = True Then
            pointCentreArea = returnCentroid(pointList, True)
        Else
            pointCentreArea = New point
        End If


        Dim combinedArea As List(Of point) = pointList
        combinedArea.AddRange(pointListEnd)


        Dim pointListtt As New List(Of devDept.Geometry.Point3D)
        For Each pp In combinedArea
            pointListtt.Add(New devDept.Geometry.Point3D(pp.X, pp.Y, pp.Z))
        Next

        returnElevationPointList(SurfaceName, combinedArea, LineMarkingStyle.VerticalOffset)

        If LineMarkingStyle.applyWeeding = True Then
            weedPointList(combinedArea, LineMarkingStyle.elevationWeed, LineMarkingStyle.angleWeed, LineMarkingStyle.distanceWeed)
        End If

        Dim lmgeomList As New LMGeometryLIst

        For Each pp In combinedArea
            pointListArea.Add(New point(pp.X, pp.Y))
            pp.X -= BELVETECVisLocalMVSettings.XTransform
            pp.Y -= BELVETECVisLocalMVSettings.YTransform
        Next
        lmgeomList.PointList = pointListArea
        RangeGeometry.Add(lmgeomList)

        Dim ALL_dvs As New List(Of devDept.Geometry.Point3D)
        Dim plist As New List(Of devDept.Geometry.Point3D)
        For Each pp In combinedArea
            plist.Add(New devDept.Geometry.Point3D(pp.X, pp.Y, pp.Z))
        Next
        ' For a closed polyline the centroid of the left ring is the hole seed, so only the band
        ' between the rings is meshed.
        Triangulate(plist, 0, New devDept.Geometry.Point3D(pointCentreArea.X, pointCentreArea.Y, pointCentreArea.Z), IsProjected, ALL_dvs)


        Dim lineMesh As New devDept.Eyeshot.Entities.Mesh(ALL_dv.ToArray, ALL_dt.ToArray)
        lineMesh.EntityData = New MVSBase("", "", MVSType.LineMarking, "", "", "")

        lineMesh.Selectable = True

        BELVETECVisualisation.ApplyMaterial(lineMesh, LineMarkingStyle.MaterialName, False)

        RegionList.Add(lineMesh)

    End Sub
    ''' <summary>
    ''' Meshes one outline and unrolls every triangle into three new vertices in ALL_dv, with
    ''' indices from VertexCount upward. With VertexCount 0, a dash of 10 triangles adds 30 vertices
    ''' and leaves VertexCount at 30, so the next dash begins with (30, 31, 32).
    ''' </summary>
    Private Sub Triangulate(ByVal RegionPoints As List(Of devDept.Geometry.Point3D), ByRef VertexCount As Integer, ByVal PointCentroid As devDept.Geometry.Point2D, ByVal isEnclosed As Boolean, ByVal internalPoints As List(Of devDept.Geometry.Point3D))
        Try

            Dim tMesh As devDept.Eyeshot.Entities.Mesh = triangulateLineMarking(RegionPoints, PointCentroid, isEnclosed, internalPoints)
            Dim vertices() As devDept.Geometry.Point3D = tMesh.Vertices.ToArray
            Dim triangles() As devDept.Geometry.IndexTriangle = tMesh.Triangles.ToArray

            ' UBound of an empty array is -1, so a mesh with no triangles adds nothing.
            Dim ttcount As Integer = UBound(triangles)
            For i = 0 To ttcount
                ALL_dv.Add(New devDept.Geometry.Point3D(vertices(triangles(i).V1).X, vertices(triangles(i).V1).Y, vertices(triangles(i).V1).Z))
                ALL_dv.Add(New devDept.Geometry.Point3D(vertices(triangles(i).V2).X, vertices(triangles(i).V2).Y, vertices(triangles(i).V2).Z))
                ALL_dv.Add(New devDept.Geometry.Point3D(vertices(triangles(i).V3).X, vertices(triangles(i).V3).Y, vertices(triangles(i).V3).Z))

                ALL_dt.Add(New devDept.Geometry.IndexTriangle(VertexCount + 0, VertexCount + 1, VertexCount + 2))
                VertexCount += 3
            Next


        Catch ex As Exception
            ' If triangulateLineMarking returned Nothing, reading its vertices throws and ends up
            ' here, so that outline adds nothing and the error is logged.
            BELVETECVisLocalMVSettings.refreshLog.Add("Error triangulating line-marking region: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Builds a TriangleNet polygon made of a large four-corner frame (segment marker 4), the
    ''' outline chained point to point (marker 5) and loose interior points. It meshes the polygon
    ''' with the Dwyer algorithm and keeps only triangles that touch no frame corner. Each kept
    ''' triangle gets its own three vertices.
    ''' </summary>
    Private Function triangulateLineMarking(ByVal RegionPoints As List(Of devDept.Geometry.Point3D), ByVal pointCentroid As devDept.Geometry.Point2D, ByVal isEnclosed As Boolean, ByVal internalPoints As List(Of devDept.Geometry.Point3D)) As devDept.Eyeshot.Entities.Mesh
        Dim dim_out As devDept.Eyeshot.Entities.Mesh
        Try

            Dim VertexCount As Integer
            Dim myMeshPoly As New TriangleNet.Geometry.Polygon

            Dim dv As New List(Of devDept.Geometry.Point3D)
            Dim dt As New List(Of devDept.Geometry.IndexTriangle)

            Dim di0 As Integer = 0
            ' VertexCount is still its default 0 here, so the frame corners take indices 0 to 3.
            Dim di1 As Integer = VertexCount + 1
            Dim di2 As Integer = VertexCount + 2
            Dim di3 As Integer = VertexCount + 3

            myMeshPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(-1000001, -10000001), 0))
            myMeshPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(-1000001, 1000001), 0))
            myMeshPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(1000001, 1000001), 0))
            myMeshPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(1000001, -1000001), 0))

            myMeshPoly.Segments.Add(New TriangleNet.Geometry.Segment(myMeshPoly.Points(di0), myMeshPoly.Points(di1), 4))
            myMeshPoly.Segments.Add(New TriangleNet.Geometry.Segment(myMeshPoly.Points(di1), myMeshPoly.Points(di2), 4))
            myMeshPoly.Segments.Add(New TriangleNet.Geometry.Segment(myMeshPoly.Points(di2), myMeshPoly.Points(di3), 4))
            myMeshPoly.Segments.Add(New TriangleNet.Geometry.Segment(myMeshPoly.Points(di3), myMeshPoly.Points(di0), 4))
            ' 3 is the index of the last frame corner. After the first outline point is added at
            ' index 4 the counter becomes 4, and each later point is joined to the one before it.
            VertexCount = 3

            Try
                If isEnclosed = False Then

                    ' Adding the first point again closes the ring with a final segment. This adds
                    ' to the caller's list as well, since the same List object is passed in.
                    RegionPoints.Add(New devDept.Geometry.Point3D(RegionPoints(0).X, RegionPoints(0).Y, RegionPoints(0).Z))
                End If

                myMeshPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(RegionPoints(0).X, RegionPoints(0).Y), RegionPoints(0).Z))


                VertexCount += 1

            Catch ex As Exception

            End Try


            ' Point i goes in at index VertexCount + 1 and is joined by a segment to the point at
            ' VertexCount, which chains the outline in order.
            For i = 1 To RegionPoints.Count - 1
                Try
                    myMeshPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(RegionPoints(i).X, RegionPoints(i).Y), RegionPoints(i).Z))


                    myMeshPoly.Segments.Add(New TriangleNet.Geometry.Segment(myMeshPoly.Points(VertexCount), myMeshPoly.Points(VertexCount + 1), 5))
                    VertexCount += 1

                Catch ex As Exception

                End Try


            Next

            Try

                ' Interior points are added without segments, so they only refine the triangles
                ' inside the outline.
                For Each p In internalPoints
                    myMeshPoly.Points.Add(vert.createPoint(New TriangleNet.Geometry.Vertex(p.X, p.Y), p.Z))
                Next
            Catch ex As Exception

            End Try

            ' Each hole point makes the mesher remove the triangles around it up to the nearest
            ' enclosing segments.
            myMeshPoly.Holes.Add(New TriangleNet.Geometry.Point(9000, 9000))

            If isEnclosed = True Then
                ' For enclosed rings the centroid seed removes the inside of the inner ring,
                ' leaving only the marking band.
                myMeshPoly.Holes.Add(New TriangleNet.Geometry.Point(pointCentroid.X, pointCentroid.Y))
            End If

            Dim m1_new As TriangleNet.Meshing.GenericMesher
            m1_new = New TriangleNet.Meshing.GenericMesher(New TriangleNet.Meshing.Algorithm.Dwyer)

            Dim curMesh As TriangleNet.Mesh = m1_new.Triangulate(myMeshPoly)

            Dim index_count As Integer = 0

            For Each ed In curMesh.Triangles
                Try

                    Dim pp1 As TriangleNet.Geometry.Vertex = ed.GetVertex(0)
                    Dim pp2 As TriangleNet.Geometry.Vertex = ed.GetVertex(1)
                    Dim pp3 As TriangleNet.Geometry.Vertex = ed.GetVertex(2)

                    ' The frame corners lie beyond |X| 99999, so every triangle that touches the
                    ' frame is discarded and only the marking area is left.
                    If Math.Abs(pp1.X) > 99999 Or Math.Abs(pp2.X) > Math.Abs(99999) Or Math.Abs(pp3.X) > 99999 Then
                    Else


                        dv.Add(New devDept.Geometry.Point3D(pp1.X, pp1.Y, pp1.Z))
                        dv.Add(New devDept.Geometry.Point3D(pp2.X, pp2.Y, pp2.Z))
                        dv.Add(New devDept.Geometry.Point3D(pp3.X, pp3.Y, pp3.Z))
                        ' Each kept triangle gets three new vertices, matching the unrolled layout
                        ' that Triangulate copies into ALL_dv.
                        dt.Add(New devDept.Geometry.IndexTriangle(index_count, index_count + 1, index_count + 2))
                        index_count += 3

                    End If

                Catch ex As Exception

                End Try


            Next

            dim_out = New devDept.Eyeshot.Entities.Mesh(dv.ToArray, dt.ToArray)

        Catch ex As Exception
            ' On failure dim_out is still Nothing and is returned as Nothing, which Triangulate
            ' then logs when it reads the mesh.
            debugPrintException(ex)
        End Try

        Return dim_out

    End Function
End Class
