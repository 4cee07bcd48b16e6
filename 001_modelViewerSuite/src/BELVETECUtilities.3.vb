' Shared helpers for the BELVETECUtilities partial class. They cover intersection segments between
' two named surfaces, point-in-surface tests, alignment chainage and offset lookups, interactive
' point picks in the AutoCAD editor, collecting polylines from a layer, window zooming and
' vertex-average centroids. The surface routines read the shared zdat.mysurface collection, and
' the chainage routines scan the shared myalign collection by 1-based index with a
' case-insensitive name match. The pick routines take the active document's editor and prompt for
' a point, then read its coordinates inside a document lock and a transaction. Most routines
' swallow exceptions in empty Catch blocks and return whatever value they held at that moment,
' often 0 or an empty or partial result.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports ardLibraries
Imports ardLibraries.ctrl_csc_viewportAPI
Imports NetTopologySuite.Features
Imports LANTERIX.Versioning
Partial Public Class BELVETECUtilities
    ''' <summary>
    ''' Each surface is converted to a katoSurface by the Civil 3D or LANTERIX converter, chosen per
    ''' name, with identical flags. Every triangle of the second surface's Eyeshot mesh is tested
    ''' against the first surface. When a triangle may cross it, the hit points plus the triangle's
    ''' corners are re-triangulated and the crossing segments are appended. An exception ends the
    ''' loop early and returns the segments gathered so far.
    ''' </summary>
    Public Shared Function returnMeshIntersects(surface1 As String, surface2 As String) As List(Of Segment3D)
        Dim myReturn As New List(Of Segment3D)
        Try
            Dim msurface1 As katoSurface
            If zdat.mysurface.iscivil3d(surface1) Then
                msurface1 = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(surface1, False, True, False, True)
            Else
                msurface1 = BELVETECSurfaceUtilities.convertLANTERIXSurfaceToKato(surface1, False, True, False, True)
            End If
            Dim msurface2 As katoSurface
            If zdat.mysurface.iscivil3d(surface2) Then
                msurface2 = BELVETECSurfaceUtilities.convertCivil3DSurfaceToKato(surface2, False, True, False, True)
            Else
                msurface2 = BELVETECSurfaceUtilities.convertLANTERIXSurfaceToKato(surface2, False, True, False, True)
            End If
            ' The temporary surface is built from the first surface's original points and
            ' triangles, and its spatial tree is filled so each triangle query below can
            ' pre-filter candidate triangles instead of scanning the whole surface.
            Dim tempkato As New katoSurface("MeshIntersect", msurface1.OriginalPointList, msurface1.OriginalTriangleList, False, False, True, Nothing, False)
            tempkato.updateSTRTree(msurface1.OriginalTriangleList, msurface1.OriginalPointList, Nothing)
            For Each iT As IndexTriangle In msurface2.eyeShotMesh.Triangles
                Dim P1 As Point3D = msurface2.eyeShotMesh.Vertices(iT.V1)
                Dim P2 As Point3D = msurface2.eyeShotMesh.Vertices(iT.V2)
                Dim P3 As Point3D = msurface2.eyeShotMesh.Vertices(iT.V3)
                Dim triangleMesh As Mesh = Nothing
                ' triangleMesh is filled by reference by the test, so it is checked for Nothing
                ' before use even when the test passes.
                If tempkato.doesTrianglePossibleIntersectSurface(P1, P2, P3, triangleMesh) Then
                    If triangleMesh IsNot Nothing Then
                        ' The source triangle is wrapped as a one-triangle mesh with indices 0,1,2
                        ' so it can be intersected against the returned candidate mesh.
                        Dim hitPoints As List(Of Point3D) = returnHitPoints(New Mesh(New Point3D() {P1, P2, P3}, New IndexTriangle() {New IndexTriangle(0, 1, 2)}), triangleMesh, myReturn, True)
                        ' The three corners are appended so the re-triangulation spans the whole
                        ' source triangle, not only the hit points.
                        hitPoints.AddRange(New Point3D() {P1, P2, P3})
                        Dim uniqueMesh As Mesh = triangulatePointsReturnMesh(hitPoints)
                        If uniqueMesh IsNot Nothing Then
                            myReturn.AddRange(returnHitSegments(uniqueMesh, triangleMesh))
                        End If
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        Return myReturn

    End Function
    ''' <summary>
    ''' Two phases run in order. First, the non-Civil 3D surfaces are scanned, and the first whose
    ''' resolved name equals Name answers directly with its own XY containment test. Otherwise,
    ''' every boundary record with that name must accept the point: a hide boundary rejects points
    ''' inside it and an outer boundary rejects points outside it. If no boundary record matches,
    ''' including an empty list, the result is True. An exception in the second phase returns False.
    ''' </summary>
    Public Shared Function isPointinSurface(Name As String, X As Double, Y As Double, C3DSurfaceBoundaries As List(Of MVC3DSurfaceBoundaries), Optional useElevation As Boolean = False) As Boolean

        Dim surfaceWriteName As String
        Dim I As Integer, localSurfaceNo As Integer
        Dim localSurface As New clsDelaunay

        Try
            ' Surface indices run from 1 to count, and names that are blank after trimming are
            ' skipped.
            For I = 1 To zdat.mysurface.count
                surfaceWriteName = zdat.mysurface.name(I)
                If Trim(surfaceWriteName) <> vbNullString Then
                    If Not zdat.mysurface.iscivil3d(I) Then
                        ' GUID-named surfaces are compared by the grading name that roadBridge
                        ' maps them to, not by the GUID itself.
                        If isGUID(surfaceWriteName) Then
                            surfaceWriteName = roadBridge.nameForGradingGUID(surfaceWriteName)
                        End If
                        If surfaceWriteName = Name Then
                            localSurfaceNo = zdat.mysurface.findSurface(Name)
                            localSurface = zdat.mysurface.getSurfaceByNo(localSurfaceNo)
                            Return localSurface.isXYinSurface(X, Y)
                        End If
                    End If
                End If

            Next
        Catch ex As Exception

        End Try

        Try
            ' Each matching record is checked independently. For example, an outer boundary
            ' containing the point followed by a hide boundary also containing it yields False at
            ' the second record.
            For Each surface In C3DSurfaceBoundaries
                If surface._Name = Name Then
                    Dim polygonPoints As New List(Of devDept.Geometry.Point2D)
                    For Each pt In surface._BDYPoints2d
                        polygonPoints.Add(New Point2D(pt.X, pt.Y))
                    Next
                    Dim DXFPolygon As New devDept.Geometry.Polygon2D(polygonPoints)
                    DXFPolygon.UpdateBoundingRect()
                    Dim XYInPolygon As Boolean = DXFPolygon.IsPointInside(New Point2D(X, Y))
                    ' An outer boundary containing the point and a hide boundary not containing it
                    ' fall through, so the loop continues to the next record.
                    If surface._HideBoundary And XYInPolygon Then
                        Return False
                    ElseIf Not surface._HideBoundary And Not XYInPolygon Then
                        Return False
                    End If
                End If

            Next
            Return True
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' The alignment name is first resolved through returnGUIDAlignmentName and then matched
    ''' case-insensitively. The first match's ending station is rounded to two decimals, so 1234.567
    ''' becomes 1234.57. If no alignment matches or an exception occurs, the result is 0.
    ''' </summary>
    Public Shared Function returnEndChainage(AlignmentName As String) As Double

        Dim endChainage As Double
        Try

            AlignmentName = returnGUIDAlignmentName(AlignmentName)
            For i As Integer = 1 To myalign.count
                If myalign.name(i).ToUpper = AlignmentName.ToUpper Then
                    endChainage = myalign.endingStation(i)
                    ' FormatNumber produces a grouped string such as "1,234.57", which is
                    ' converted back to Double here. The commas are stripped from the text form
                    ' before the final CDbl.
                    endChainage = FormatNumber(endChainage, 2)
                    Dim xData As String = endChainage
                    xData = xData.Replace(",", "")
                    endChainage = CDbl(xData)
                    Exit For
                End If
            Next i
        Catch ex As Exception

        End Try
        Return endChainage
    End Function
    ''' <summary>
    ''' The alignment's stationOffset fills chainage, offset and elevation by reference, and only
    ''' the chainage is kept. The result is 0 when no alignment matches or when an exception makes
    ''' the function fall through without a Return.
    ''' </summary>
    Public Shared Function returnChainage(AlignmentName As String, X As Double, Y As Double) As Double
        Try
            AlignmentName = returnGUIDAlignmentName(AlignmentName)
            Dim myreturn As Double
            For i As Integer = 1 To myalign.count
                If myalign.name(i).ToUpper = AlignmentName.ToUpper Then
                    Dim localchainage As Double
                    Dim localoffset As Double
                    Dim localElevation As Double
                    myalign.stationOffset(i, X, Y, localchainage, localoffset, localElevation)
                    myreturn = localchainage
                    Exit For
                End If
            Next i
            Return myreturn
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' The user picks a point, and its plan X and Y are passed to returnOffset for the named
    ''' alignment. The offset stays 0 if the pick or the computation throws.
    ''' </summary>
    Public Shared Function pickOffset(alignmentName As String, prompt As String) As Double
        Dim returnPoint As New devDept.Geometry.Point2D
        Dim offset As Double

        ' Get the current document and database
        Dim acDoc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase

        ' Get the current document editor
        Dim acDocEd As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim x As String
        Dim y As String

        Dim currentPoint As Autodesk.AutoCAD.EditorInput.PromptPointResult
        Dim userInput As Autodesk.AutoCAD.EditorInput.PromptPointOptions
        userInput = New Autodesk.AutoCAD.EditorInput.PromptPointOptions(prompt)
        Try
            currentPoint = acDocEd.GetPoint(userInput)

            If currentPoint.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
            End If
            Dim p As Autodesk.AutoCAD.Geometry.Point3d = currentPoint.Value
            Try
                ' The document is locked and a transaction opened around the offset computation.
                ' The transaction is committed without any database writes shown here.
                Using acLckDoc As DocumentLock = acDoc.LockDocument()

                    Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                        ' The coordinates pass through the String variables x and y and are
                        ' converted back to Double when the Point2D is built.
                        x = p.X
                        y = p.Y
                        returnPoint = New Point2D(x, y)

                        offset = returnOffset(alignmentName, returnPoint.X, returnPoint.Y)

                        acTrans.Commit()

                    End Using

                End Using
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        Return offset
    End Function
    ''' <summary>
    ''' The picked coordinates are rounded to three decimals. For example, 1234.5678 becomes
    ''' "1,234.568" and then "1234.568" once the grouping comma is stripped, so the string converts
    ''' cleanly into the Point2D. A failure returns a default Point2D.
    ''' </summary>
    Public Shared Function pickPoint(prompt As String) As Point2D
        Dim returnPoint As New Point2D

        ' Get the current document and database
        Dim acDoc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim acCurDb As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase

        ' Get the current document editor
        Dim acDocEd As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
        Dim x As String
        Dim y As String
        Dim currentPoint As Autodesk.AutoCAD.EditorInput.PromptPointResult
        Dim userInput As Autodesk.AutoCAD.EditorInput.PromptPointOptions
        userInput = New Autodesk.AutoCAD.EditorInput.PromptPointOptions(prompt)
        Try
            currentPoint = acDocEd.GetPoint(userInput)

            If currentPoint.Status <> Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
            End If
            Dim p As Autodesk.AutoCAD.Geometry.Point3d = currentPoint.Value
            Try
                Using acLckDoc As DocumentLock = acDoc.LockDocument()

                    Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                        x = FormatNumber(p.X, 3)
                        y = FormatNumber(p.Y, 3)
                        x = x.Replace(",", "")
                        y = y.Replace(",", "")
                        returnPoint = New Point2D(x, y)
                        acTrans.Commit()

                    End Using

                End Using
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        Return returnPoint
    End Function
    ''' <summary>
    ''' The user is prompted with a fixed text, the picked point is projected onto the alignment,
    ''' and its chainage is returned rounded to three decimals. Unlike returnChainage, the name is
    ''' compared as given, without GUID resolution.
    ''' </summary>
    Public Shared Function pickChainage(AlignmentName As String) As Double
        Dim myreturn As Double
        Dim X As Double, Y As Double
        Try
            Dim acDoc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
            Dim acDocEd As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

            Dim ptRes As Autodesk.AutoCAD.EditorInput.PromptPointResult
            Dim ptOpts As Autodesk.AutoCAD.EditorInput.PromptPointOptions
            ptOpts = New Autodesk.AutoCAD.EditorInput.PromptPointOptions(vbLf & "Select chainage:")
            ptRes = acDocEd.GetPoint(ptOpts)

            If Not ptRes.Status = Autodesk.AutoCAD.EditorInput.PromptStatus.OK Then
            End If

            Dim p As Autodesk.AutoCAD.Geometry.Point3d = ptRes.Value

            ' If this inner block throws, X and Y keep their default of 0, and the chainage below
            ' is then computed for the origin.
            Try
                Using acLckDoc As DocumentLock = acDoc.LockDocument()
                    Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                        X = p.X
                        Y = p.Y
                        acTrans.Commit()
                    End Using
                End Using
            Catch ex As Exception

            End Try
            Dim i As Integer
            For i = 1 To myalign.count
                If myalign.name(i).ToUpper = AlignmentName.ToUpper Then
                    Dim localchainage As Double
                    Dim localoffset As Double

                    Dim localElevation As Double
                    myalign.stationOffset(i, X, Y, localchainage, localoffset, localElevation)
                    myreturn = localchainage
                    myreturn = FormatNumber(myreturn, 3)
                    Exit For
                End If
            Next i
            Return myreturn
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Object IDs come from GetEntitiesOnLayer and are opened for read one at a time. Each entity
    ''' has its own Try, so one failure skips only that entity. Lightweight polylines are added
    ''' directly.
    ''' </summary>
    Public Shared Function returnPolylinesinLayer(layerName As String) As List(Of Polyline)
        ' Get the current document and database
        Try
            Dim myReturn As New List(Of Polyline)
            Dim acDoc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
            Dim acDocEd As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

            Dim acObjIdColl As ObjectIdCollection
            acObjIdColl = GetEntitiesOnLayer(layerName)
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()

                For Each Id In acObjIdColl
                    Try
                        Dim objinfo As DBObject = acTrans.GetObject(CType(Id, ObjectId), OpenMode.ForRead)
                        ' A message box shows each entity's type, so this routine blocks once per
                        ' entity on the layer.
                        MsgBox(objinfo.GetType.ToString)
                        Dim testPoly As Autodesk.AutoCAD.DatabaseServices.Polyline = TryCast(objinfo, Autodesk.AutoCAD.DatabaseServices.Polyline)
                        If testPoly IsNot Nothing Then
                            myReturn.Add(testPoly)
                        Else
                            'it could be a 2d pline
                            Try
                                ' A 2D polyline is upgraded to write mode and converted into a new
                                ' lightweight Polyline with ConvertFrom. The True argument asks
                                ' AutoCAD to move the original entity's ObjectId to the new one.
                                Dim testPoly2d As Polyline2d = TryCast(objinfo, Polyline2d)
                                If testPoly2d IsNot Nothing Then
                                    testPoly2d.UpgradeOpen()
                                    Using tempPoly As New Polyline
                                        tempPoly.ConvertFrom(testPoly2d, True)
                                        myReturn.Add(tempPoly)
                                    End Using

                                End If
                            Catch ex As Exception

                            End Try

                        End If


                    Catch ex As Exception

                    End Try

                Next
            End Using
            Return myReturn

        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Selects every entity in the drawing whose layer matches layerName through a single DXF
    ''' layer-name filter. It returns an empty collection when the selection status is not OK, such
    ''' as when nothing is on that layer.
    ''' </summary>
    Public Shared Function GetEntitiesOnLayer(ByVal layerName As String) As ObjectIdCollection

        Dim acDoc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim acDocEd As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

        Dim acTypValAr(0 To 0) As Autodesk.AutoCAD.DatabaseServices.TypedValue
        acTypValAr(0) = New Autodesk.AutoCAD.DatabaseServices.TypedValue(DxfCode.LayerName, layerName)

        ' Assign the filter criteria to a SelectionFilter object.
        Dim acSelFtr As Autodesk.AutoCAD.EditorInput.SelectionFilter
        acSelFtr = New Autodesk.AutoCAD.EditorInput.SelectionFilter(acTypValAr)

        Dim selectionResult As PromptSelectionResult = acDocEd.SelectAll(acSelFtr)

        ' Check the status of the selection result
        If selectionResult.Status = PromptStatus.OK Then
            Return New ObjectIdCollection(selectionResult.Value.GetObjectIds())
        Else
            ' Handle the case when selection is not successful
            Return New ObjectIdCollection()
        End If
    End Function
    ''' <summary>
    ''' The padded corners are passed in split form: X holds the bottom-left corner and Y holds the
    ''' top-right corner. For example, bottomLeft (100,200), topRight (150,260) and offset 10 give X
    ''' = {90,190,0} and Y = {160,270,0}. The third slot of each array stays 0.
    ''' </summary>
    Public Shared Sub zoomWindow(bottomLeft As BELVETECGeom.point, topRight As BELVETECGeom.point, offset As Double)

        Dim X(2) As Double
        Dim Y(2) As Double
        X(0) = bottomLeft.X - offset
        X(1) = bottomLeft.Y - offset
        Y(0) = topRight.X + offset
        Y(1) = topRight.Y + offset

        clsACW.ZoomWindow(X, Y)

    End Sub
    ''' <summary>
    ''' Distances at or beyond the polyline length are clamped to its end point. A negative distance
    ''' is not clamped, and any exception leaves retPoint as it was passed in.
    ''' </summary>
    Public Shared Sub returnPointPolyline(PolyLineObject As Autodesk.AutoCAD.DatabaseServices.Polyline, SurfaceName As String, Chainage As Double, ByRef retPoint As BELVETECGeom.point)
        'returns a point using the polyline and a chainage
        'the chainage is INDEPENDANT of the alignment ie radii, ref lines etc


        Try

            Dim pt As Autodesk.AutoCAD.Geometry.Point3d

            If Chainage >= PolyLineObject.Length Then
                pt = PolyLineObject.GetPointAtDist(PolyLineObject.Length)
            Else
                pt = PolyLineObject.GetPointAtDist(Chainage)
            End If

            Dim elev As Double

            ' elev is never assigned, so the returned point's Z is 0.
            retPoint = New BELVETECGeom.point(pt.X, pt.Y, elev)
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Returns the arithmetic mean of the vertices, not an area centroid. For example, (0,0), (4,0)
    ''' and (4,2) give (8/3, 2/3). With Transform set, the global X and Y transform is subtracted
    ''' from every point, so the result equals the plain mean minus that shift. An empty list
    ''' divides 0 by 0 and yields NaN coordinates.
    ''' </summary>
    Public Shared Function returnCentroid(myPoints As List(Of Point2D), Optional Transform As Boolean = False) As Point2D
        Dim XSum As Double
        Dim YSum As Double
        Dim count As Integer

        For Each pt In myPoints
            If Transform Then
                XSum = XSum + pt.X - BELVETECVisLocalMVSettings.XTransform
                YSum = YSum + pt.Y - BELVETECVisLocalMVSettings.YTransform
            Else
                XSum += pt.X
                YSum += pt.Y
            End If

            count += 1
        Next

        Dim X As Double = XSum / count
        Dim Y As Double = YSum / count

        Return New Point2D(X, Y)
    End Function
    ''' <summary>
    ''' Same vertex mean as the Point2D overload, with Z averaged as well. Transform shifts only X
    ''' and Y and never Z.
    ''' </summary>
    Public Shared Function returnCentroid(myPoints As List(Of BELVETECGeom.point), Optional Transform As Boolean = False) As BELVETECGeom.point
        Dim XSum As Double
        Dim YSum As Double
        Dim ZSum As Double
        Dim count As Integer

        For Each pt In myPoints
            If Transform Then
                XSum = XSum + pt.X - BELVETECVisLocalMVSettings.XTransform
                YSum = YSum + pt.Y - BELVETECVisLocalMVSettings.YTransform
                ZSum += pt.Z
            Else
                XSum += pt.X
                YSum += pt.Y
                ZSum += pt.Z
            End If

            count += 1
        Next

        Dim X As Double = XSum / count
        Dim Y As Double = YSum / count
        Dim z As Double = ZSum / count


        Return New BELVETECGeom.point(X, Y, z)
    End Function
    ''' <summary>
    ''' Plain 3D vertex mean with no transform option. An empty list yields NaN in all three
    ''' coordinates.
    ''' </summary>
    Public Shared Function return3DCentroid(myPoints As List(Of Point3D)) As Point3D
        Dim XSum As Double = 0
        Dim YSum As Double = 0
        Dim ZSum As Double = 0
        Dim count As Integer = 0

        For Each pt In myPoints
            XSum += pt.X
            YSum += pt.Y
            ZSum += pt.Z
            count += 1
        Next

        Dim X As Double = XSum / count
        Dim Y As Double = YSum / count
        Dim z As Double = ZSum / count


        Return New Point3D(X, Y, z)
    End Function
    ''' <summary>
    ''' Averages 3D points but returns only X and Y, so Z is dropped. Transform behaves as in the
    ''' other overloads.
    ''' </summary>
    Public Shared Function returnCentroid(myPoints As List(Of Point3D), Optional Transform As Boolean = False) As Point2D
        Dim XSum As Double
        Dim YSum As Double

        Dim count As Integer

        For Each pt In myPoints
            If Transform Then
                XSum = XSum + pt.X - BELVETECVisLocalMVSettings.XTransform
                YSum = YSum + pt.Y - BELVETECVisLocalMVSettings.YTransform
            Else
                XSum += pt.X
                YSum += pt.Y

            End If

            count += 1
        Next

        Dim X As Double = XSum / count
        Dim Y As Double = YSum / count

        Return New Point2D(X, Y)
    End Function

End Class
