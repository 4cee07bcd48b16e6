' Helpers for AutoCAD drawing work: one computes a closed 2D polyline's winding number from its
' turning angles, and others turn segment endpoints into a polyline, measure a line's angle, and
' erase or redraw the 2D and 3D polylines that belong to survey strings. The survey-string
' routines share one pattern. Each opens the active document's model space in a transaction,
' resolves each stored handle string through returnObjectID, erases or rebuilds the entity, writes
' the resulting handle back onto the survey string, and commits. The Poly2dHandle and Poly3dHandle
' properties are the only link between a survey string and its entities, so they are blanked when
' an entity is erased and refreshed after one is drawn. Exceptions are caught and dropped, so
' callers get no failure signal.
Option Explicit On
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports ardLibraries.BELVETECGeom

Partial Public Class AJEBCADUtilities


    ''' <summary>
    ''' Sums the signed turning angle around a closed polyline and divides by 2π. It returns True
    ''' with winding set when the result lies within 1e-6 of a whole number of turns. Otherwise it
    ''' returns False with winding 0.
    ''' </summary>
    Public Shared Function polyWindingNumber(ByVal pPoly As Polyline, ByRef winding As Integer) As Boolean

        ' this function is done in terms of the 2d polyline....
        ' checks that the polyline is closed 
        If pPoly.Closed = False Then
            ' An open polyline has no winding number, so the caller gets False and 0 rather than a
            ' partial sum.
            winding = 0
            Return False
        End If

        Dim totalAngle As Double = 0.0
        ' For a closed polyline the vertex count equals the segment count, and the last index is
        ' the closing segment back to vertex 0, so the loop visits every edge.
        Dim numPoints As Integer = pPoly.NumberOfVertices

        ' Index i in both collections refers to segment i: the vector used when entering that
        ' segment and the vector used when leaving it. A straight line stores the same vector in
        ' both.
        Dim vecColStart As New Vector3dCollection
        Dim vecColEnd As New Vector3dCollection

        Dim TwoPi As Double = Math.Round(2 * Math.PI, 12)

        ' goes through the polyline setting the vectors 
        For pIndex As Integer = 0 To (numPoints - 1)
            ' A segment that is neither Arc nor Line adds nothing to either collection, so the
            ' turn loop below links its neighbours directly.
            If pPoly.GetSegmentType(pIndex) = SegmentType.Arc Then
                Dim arc2d As CircularArc2d = pPoly.GetArcSegment2dAt(pIndex)

                ' gets the vector of the arc
                Dim vecStart As Vector3d
                Dim vecEnd As Vector3d

                Dim dvecstart As Vector2dCollection
                Dim dvecend As Vector2dCollection
                Dim pt As Point2d
                dvecstart = New Vector2dCollection

                dvecstart.Add(arc2d.EvaluatePoint(arc2d.StartAngle()).GetAsVector())


                Dim startDVec As Vector2d = dvecstart(0)

                dvecend = New Vector2dCollection

                pt = arc2d.EvaluatePoint(arc2d.EndAngle())
                dvecend.Add(arc2d.EvaluatePoint(arc2d.StartAngle()).GetAsVector())

                Dim endDVec As Vector2d = dvecend(0)

                vecStart = New Vector3d(startDVec.X, startDVec.Y, 0)
                vecEnd = New Vector3d(endDVec.X, endDVec.Y, 0)
                vecColStart.Add(vecStart)
                vecColEnd.Add(vecEnd)

                ' Each arc adds its own swept angle to the total, subtracted when clockwise and
                ' added otherwise, on top of the turns measured at the vertices.
                Dim arcAngle As Double = arc2d.EndAngle - arc2d.StartAngle

                If arc2d.IsClockWise Then
                    totalAngle -= arcAngle
                Else
                    totalAngle += arcAngle
                End If
            ElseIf pPoly.GetSegmentType(pIndex) = SegmentType.Line Then
                ' A straight segment's direction is its end point minus its start point, and it
                ' has no internal turn to add.
                Dim ls As LineSegment2d = pPoly.GetLineSegment2dAt(pIndex)
                Dim lvec As Vector2d = ls.EndPoint - ls.StartPoint
                Dim l3v As New Vector3d(lvec.X, lvec.Y, 0)
                vecColStart.Add(l3v)
                vecColEnd.Add(l3v)
            End If
        Next pIndex
        ' Now does the calculation of the angle
        numPoints = vecColStart.Count

        ' Measures the turn at each vertex, from the leaving vector of segment i to the entering
        ' vector of segment i+1. Mod wraps the last segment onto the first so the closing vertex
        ' is counted. GetAngleTo is unsigned, 0 to π. The Z of the cross product gives the sign:
        ' positive for a left, counterclockwise turn. For a counterclockwise unit square, each of
        ' the four turns is +π/2, for a sum of 2π.
        For pIndex As Integer = 0 To (numPoints - 1)
            Dim angleOut = vecColEnd(pIndex).GetAngleTo(vecColStart((pIndex + 1) Mod numPoints))
            Dim cPVec = vecColEnd(pIndex).CrossProduct(vecColStart((pIndex + 1) Mod numPoints))
            angleOut = If(cPVec.Z > 0, angleOut, -angleOut) ' this is fine for 2d but needs concept of plane for 3d
            totalAngle += angleOut
        Next pIndex


        ' Converts radians to turns. The counterclockwise square gives 2π / TwoPi, which is about
        ' 1.
        totalAngle = totalAngle / TwoPi

        ' an alternative method or test would be to sum up and let go around until the winding number start = 0 
        ' maybe this is just easier and more useful.
        'returns to a winding number
        Dim floortest As Double = Math.Floor(totalAngle)
        ' Tolerance is in turns, not radians, and absorbs floating-point drift from summing many
        ' angles.
        Dim tol As Double = 0.000001
        'do these checks
        'N-1 <= z < N
        If (totalAngle - floortest) < tol Then
            ' Sum just above a whole number: 1.0000004 floors to 1, the difference 4e-7 is below
            ' tol, and winding is 1.
            winding = CInt(floortest)
            'N <= z < N+1
        ElseIf ((floortest + 1) - totalAngle) < tol Then
            ' Sum just below a whole number: -1.0000001 floors to -2, so the first test fails at
            ' 0.9999999, but (-2+1) - (-1.0000001) = 1e-7 passes, and winding is -1, as for a
            ' clockwise square.
            winding = CInt(floortest + 1)
        Else
            ' A sum such as 0.5 turns is within tol of neither neighbour, so the shape is reported
            ' as unresolved.
            winding = 0
            Return False
            'indicator if the polyline is not able to be resolved.
        End If

        Return True
    End Function


    ''' <summary>
    ''' Flattens the segments into one point list, adding each segment's P0 then P1, so an endpoint
    ''' shared by two consecutive segments appears twice. poly3d and layerName pass straight through
    ''' to createPolyLineFromPoints.
    ''' </summary>
    Public Shared Sub createPolyLinesFromSegments(ByVal segmentList As List(Of devDept.Geometry.Segment3D), ByVal poly3d As Boolean, ByVal layerName As String)
        Dim existingElevationDict As New Dictionary(Of Integer, Double)

        Dim pointList As New List(Of devDept.Geometry.Point3D)
        For Each seg As devDept.Geometry.Segment3D In segmentList
            pointList.Add(seg.P0)
            pointList.Add(seg.P1)
        Next
        ' An empty segment list draws nothing.
        If pointList.Count > 0 Then
            createPolyLineFromPoints(pointList, poly3d, layerName)
        End If


    End Sub


    ''' <summary>
    ''' Builds a temporary Line in the XY plane at Z 0, never added to the database, and returns its
    ''' Angle. That is the direction from (x1,y1) to (x2,y2) in radians from the X axis, so (0,0) to
    ''' (0,1) gives π/2.
    ''' </summary>
    Public Shared Function returnLineAngle(ByVal x1 As Double, ByVal y1 As Double, _
                                           ByVal x2 As Double, ByVal y2 As Double) As Double
        Dim pLine As New Line(New Point3d(x1, y1, 0), New Point3d(x2, y2, 0))

        Return pLine.Angle()

    End Function


    ''' <summary>
    ''' Erases the 2D and 3D polylines referenced by each survey string. It locks the active
    ''' document because it writes to the database. The strings stay in the list. A handle is
    ''' blanked only when it resolves, so handles that do not resolve are left as they were.
    ''' </summary>
    Public Shared Sub deleteSurveyStrings(ByVal surveyStrings As List(Of BELVETECSurveyString))
        Dim surveyString As BELVETECSurveyString
        Dim pPoly As Polyline
        Dim pPly3d As Polyline3d
        Try
            'function deletes a list of survey strings from the drawing
            Dim ThisDrawing As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = ThisDrawing.Database
            Dim pDocLock As DocumentLock = ThisDrawing.LockDocument
            Using pDocLock
                Using pTrans As Transaction = db.TransactionManager.StartTransaction
                    Dim blockTbl As BlockTable
                    blockTbl = pTrans.GetObject(db.BlockTableId, OpenMode.ForRead)
                    Dim blockTblRec As BlockTableRecord
                    blockTblRec = pTrans.GetObject(blockTbl.Item(BlockTableRecord.ModelSpace), OpenMode.ForWrite)

                    ' go through each survey string deleting from drawing but not from list
                    For Each surveyString In surveyStrings
                        If surveyString.Poly2dHandle <> "" Then
                            Dim handleFound As Boolean = False
                            Dim pid2d As ObjectId = returnObjectID(surveyString.Poly2dHandle, handleFound)
                            ' The handle is blanked as soon as the entity is found, so the survey
                            ' string no longer points at linework that is about to be erased.
                            If handleFound Then
                                surveyString.Poly2dHandle = ""
                                pPoly = pTrans.GetObject(pid2d, OpenMode.ForWrite)
                                pPoly.Erase()
                            End If
                        End If
                        If surveyString.Poly3dHandle <> "" Then
                            Dim handleFound As Boolean = False
                            Dim pid3d As ObjectId = returnObjectID(surveyString.Poly3dHandle, handleFound)
                            If handleFound Then
                                surveyString.Poly3dHandle = ""
                                pPly3d = pTrans.GetObject(pid3d, OpenMode.ForWrite)
                                pPly3d.Erase()
                            End If
                        End If
                    Next
                    ' If anything throws before this point, the outer Catch swallows it, and the
                    ' Using disposes the transaction uncommitted, which aborts all erasures in the
                    ' batch.
                    pTrans.Commit()
                    Try
                        ' Disposal happens after the commit, and any error it raises is ignored.
                        If pPoly IsNot Nothing Then
                            pPoly.Dispose()
                        End If
                    Catch ex As System.Exception

                    End Try
                    Try
                        If pPly3d IsNot Nothing Then
                            pPly3d.Dispose()
                        End If
                    Catch ex As System.Exception

                    End Try

                End Using
            End Using
        Catch ex As System.Exception

        End Try



    End Sub

    ''' <summary>
    ''' Performs the same steps as deleteSurveyStrings: lock, erase each resolvable 2D and 3D
    ''' polyline, blank those handles, and commit, leaving the list itself unchanged.
    ''' </summary>
    Public Shared Sub deleteSurveyStringsLinework(ByVal surveyStrings As List(Of BELVETECSurveyString))

        Dim surveyString As BELVETECSurveyString
        Dim pPoly As Polyline
        Dim pPly3d As Polyline3d
        Try
            'function deletes a list of survey strings from the drawing
            Dim ThisDrawing As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = ThisDrawing.Database
            Dim pDocLock As DocumentLock = ThisDrawing.LockDocument
            Using pDocLock
                Using pTrans As Transaction = db.TransactionManager.StartTransaction
                    Dim blockTbl As BlockTable
                    blockTbl = pTrans.GetObject(db.BlockTableId, OpenMode.ForRead)
                    Dim blockTblRec As BlockTableRecord
                    blockTblRec = pTrans.GetObject(blockTbl.Item(BlockTableRecord.ModelSpace), OpenMode.ForWrite)

                    ' go through each survey string deleting from drawing but not from list
                    For Each surveyString In surveyStrings
                        If surveyString.Poly2dHandle <> "" Then
                            Dim handleFound As Boolean = False
                            Dim pid2d As ObjectId = returnObjectID(surveyString.Poly2dHandle, handleFound)
                            If handleFound Then
                                surveyString.Poly2dHandle = ""
                                pPoly = pTrans.GetObject(pid2d, OpenMode.ForWrite)
                                pPoly.Erase()
                            End If
                        End If
                        If surveyString.Poly3dHandle <> "" Then
                            Dim handleFound As Boolean = False
                            Dim pid3d As ObjectId = returnObjectID(surveyString.Poly3dHandle, handleFound)
                            If handleFound Then
                                surveyString.Poly3dHandle = ""
                                pPly3d = pTrans.GetObject(pid3d, OpenMode.ForWrite)
                                pPly3d.Erase()
                            End If
                        End If
                    Next
                    pTrans.Commit()
                    Try
                        If pPoly IsNot Nothing Then
                            pPoly.Dispose()
                        End If
                    Catch ex As System.Exception

                    End Try
                    Try
                        If pPly3d IsNot Nothing Then
                            pPly3d.Dispose()
                        End If
                    Catch ex As System.Exception

                    End Try

                End Using
            End Using
        Catch ex As System.Exception

        End Try

    End Sub

    ''' <summary>
    ''' Brings the drawing's linework in line with each survey string's style and points, taking no
    ''' document lock, unlike the delete routines above. An offset string with existing linework has
    ''' that linework erased and is removed from the caller's list after the commit. Other strings
    ''' are drawn: the 2D polyline is rebuilt in place when its handle resolves, and the 3D polyline
    ''' is always replaced. When onlyDrawRequiredRedraw is True, strings whose RequiresRedraw is
    ''' False are not drawn, but the erase steps below still apply to them.
    ''' </summary>
    Public Shared Sub drawUpdateSurveyStringsNoDocLock(surveyStrings As List(Of BELVETECSurveyString), _
                                                       Optional onlyDrawRequiredRedraw As Boolean = False)

        '**************************************************************************************
        ' DRAWING******************************************************************************
        ' draws survey strings in the list according to public properties 
        Dim pPoly3d As Autodesk.AutoCAD.DatabaseServices.Polyline3d
        Dim pPoly As Autodesk.AutoCAD.DatabaseServices.Polyline
        ' Offset strings are collected here and removed after the loop, because removing items
        ' from a List during For Each over it throws.
        Dim surveyStringsDelete As New List(Of BELVETECSurveyString)
        Try
            'no doclock
            Dim ThisDrawing As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = ThisDrawing.Database
            Using pTrans As Transaction = db.TransactionManager.StartTransaction
                Dim blockTbl As BlockTable
                blockTbl = pTrans.GetObject(db.BlockTableId, OpenMode.ForRead)
                Dim blockTblRec As BlockTableRecord
                blockTblRec = pTrans.GetObject(blockTbl.Item(BlockTableRecord.ModelSpace), OpenMode.ForWrite)

                'check if also drawing 3d linework.

                For Each surveyString As BELVETECSurveyString In surveyStrings
                    Dim drawSurveyString As Boolean = True

                    ' A string is skipped for drawing only when the caller asked for selective
                    ' redraw and the string is not flagged.
                    If onlyDrawRequiredRedraw And Not surveyString.RequiresRedraw Then
                        drawSurveyString = False
                    End If
                    'sets up booleans used for whether to draw either 2dpolyline or 3d polyline or both
                    Dim still2d As Boolean = False
                    Dim still3d As Boolean = False
                    ' possibility of creating a 2d and 3d polyline for the object and a weirdchamber...
                    If surveyString.IsOffsetString = True And surveyString.Poly2dHandle <> "" Then
                        still2d = True
                        drawSurveyString = False
                        surveyStringsDelete.Add(surveyString)
                    End If
                    If surveyString.IsOffsetString = True And surveyString.Poly3dHandle <> "" Then
                        still3d = True
                        drawSurveyString = False
                        surveyStringsDelete.Add(surveyString)
                    End If

                    ' Without a style there is nothing to draw, so any linework still referenced
                    ' is marked for erasure.
                    If surveyString.SurveyStringStyle Is Nothing And surveyString.Poly2dHandle <> "" Then
                        still2d = True
                    End If
                    If surveyString.SurveyStringStyle Is Nothing And surveyString.Poly3dHandle <> "" Then
                        still3d = True
                    End If
                    If still2d Then
                        ' Deals with linework when linework 2d not checked.....
                        ' erases the linework that exists in the drawing
                        Dim handleFound As Boolean = False
                        Dim pid2d As ObjectId = returnObjectID(surveyString.Poly2dHandle, handleFound)
                        If handleFound Then
                            surveyString.Poly2dHandle = ""
                            pPoly = pTrans.GetObject(pid2d, OpenMode.ForWrite)
                            pPoly.Erase()
                        End If
                    End If

                    If still3d Then
                        ' Deals with linework when linework 3d not checked....
                        ' erases the linework that exists in the drawing
                        Dim handleFound As Boolean = False
                        Dim pid3d As ObjectId = returnObjectID(surveyString.Poly3dHandle, handleFound)
                        If handleFound Then
                            surveyString.Poly3dHandle = ""
                            pPoly3d = pTrans.GetObject(pid3d, OpenMode.ForWrite)
                            pPoly3d.Erase()
                        End If
                    End If

                    If surveyString.SurveyStringStyle IsNot Nothing Then

                        ' Fewer than two points cannot form a polyline. The linework of each kind
                        ' the style creates is erased, unless the blocks above already erased it.
                        If surveyString.DrawPoints.Count <= 1 Then
                            'not enough points in survey string to be drawn
                            If surveyString.SurveyStringStyle.Create2DLinework And Not still2d Then
                                ' erases the linework that exists in the drawing
                                Dim handleFound As Boolean = False
                                Dim pid2d As ObjectId = returnObjectID(surveyString.Poly2dHandle, handleFound)
                                If handleFound Then
                                    surveyString.Poly2dHandle = ""
                                    pPoly = pTrans.GetObject(pid2d, OpenMode.ForWrite)
                                    pPoly.Erase()
                                End If
                            End If

                            If surveyString.SurveyStringStyle.Create3DLinework And Not still3d Then
                                ' erases the linework that exists in the drawing
                                Dim handleFound As Boolean = False
                                Dim pid3d As ObjectId = returnObjectID(surveyString.Poly3dHandle, handleFound)
                                If handleFound Then
                                    surveyString.Poly3dHandle = ""
                                    pPoly3d = pTrans.GetObject(pid3d, OpenMode.ForWrite)
                                    pPoly3d.Erase()
                                End If
                            End If

                        End If

                        ' if at least 2 drawing points 
                        If surveyString.DrawPoints.Count > 1 And drawSurveyString Then
                            ' The drawing branch needs at least two points and drawSurveyString
                            ' still True.
                            If surveyString.SurveyStringStyle.Create2DLinework Then
                                ' check for existing poly based on the poly2dhandle and if the 
                                '2d line exists then change it in place
                                Dim handleFound As Boolean = False
                                Dim pid2d As ObjectId = returnObjectID(surveyString.Poly2dHandle, handleFound)
                                If handleFound Then
                                    ' changes an existing 2dpolyline unless it fails in which case generates a new one.
                                    Try
                                        pPoly = pTrans.GetObject(pid2d, OpenMode.ForWrite)
                                        ' Reset(False, 0) removes every vertex, so the same
                                        ' entity, with the same handle, is refilled below. If
                                        ' opening the entity fails, a fresh polyline is made and
                                        ' handleFound is set False so that it gets appended.
                                        pPoly.Reset(False, 0)
                                    Catch ex As System.Exception
                                        pPoly = New Polyline
                                        handleFound = False
                                    End Try
                                Else
                                    ' appends a new 2dpolyline
                                    pPoly = New Polyline
                                End If
                                Dim pCount As Integer = 0
                                ' adds the points to the polyline
                                For Each pPoint As point In surveyString.DrawPoints
                                    ' Vertices are added in list order with Z dropped, bulge 0 and
                                    ' widths 0, so every segment is straight. Closed is never set,
                                    ' so the polyline stays open.
                                    pPoly.AddVertexAt(pCount, New Point2d(pPoint.X, pPoint.Y), 0.0, 0, 0)
                                    pCount += 1
                                Next
                                pPoly.Layer = surveyString.SurveyStringStyle.Layer2D
                                ' sets the extended data on the polyline 
                                Dim pRegAppTable As RegAppTable
                                pRegAppTable = pTrans.GetObject(db.RegAppTableId, OpenMode.ForRead)
                                ' An xdata application name must exist in the RegAppTable before
                                ' XData using it can be assigned. It is added once per drawing,
                                ' and the table is upgraded to write mode only when the name is
                                ' missing.
                                If Not pRegAppTable.Has("AJEBCSDSURVEYLINE") Then
                                    pRegAppTable.UpgradeOpen()
                                    Dim pTableRecord As New RegAppTableRecord
                                    pTableRecord.Name = "AJEBCSDSURVEYLINE"
                                    pRegAppTable.Add(pTableRecord)
                                    pTrans.AddNewlyCreatedDBObject((pTableRecord), True)
                                End If

                                ' The xdata carries group 1001 with the application name, followed
                                ' by group 1070, a 16-bit integer, with the value 100.
                                pPoly.XData = New ResultBuffer(New TypedValue(1001, "AJEBCSDSURVEYLINE"), New TypedValue(1070, 100))
                                ' A reused polyline is already owned by model space, so only a
                                ' newly created one is appended and registered with the
                                ' transaction.
                                If handleFound Then
                                Else
                                    blockTblRec.AppendEntity(pPoly)
                                    pTrans.AddNewlyCreatedDBObject(pPoly, True)
                                End If
                                ' The handle is read after appending so that a new entity has its
                                ' database handle. Handle.ToString gives the hexadecimal text that
                                ' returnObjectID resolves on the next pass.
                                surveyString.Poly2dHandle = pPoly.Handle.ToString
                            End If
                            ' for the creation of a 3d polyline
                            If surveyString.SurveyStringStyle.Create3DLinework Then
                                ' check for existing poly based on the pPoly3d handle and 
                                '3dpoly line exists then change it otherwise new.
                                Dim handleFound As Boolean = False
                                Dim idArr As New ObjectIdCollection
                                Dim pid3d As ObjectId = returnObjectID(surveyString.Poly3dHandle, handleFound)

                                ' Unlike the 2D case, the 3D polyline is always erased and
                                ' rebuilt, so its handle changes on every redraw. An erase failure
                                ' is ignored, and a new polyline is still created.
                                If handleFound Then
                                    'exists
                                    ' just delete and redraw
                                    Try
                                        pPoly3d = pTrans.GetObject(pid3d, OpenMode.ForWrite)
                                        pPoly3d.Erase()
                                        'don't think do anything else it is replaced with the write polyline3d below.                    
                                    Catch ex As System.Exception
                                    End Try

                                End If
                                ' get the 3d points from the list of draw points and replace the current entity
                                ' doesn't doesn't change it it just erases and replaces that part of the code
                                Dim pP3D As Point3d
                                Dim pP3dC As New Point3dCollection
                                For Each pPoint As point In surveyString.DrawPoints
                                    pP3D = New Point3d(pPoint.X, pPoint.Y, pPoint.Z)
                                    pP3dC.Add(pP3D)
                                Next
                                ' SimplePoly with closed set False gives an open polyline of
                                ' straight segments through every draw point, keeping Z.
                                pPoly3d = New Polyline3d(Poly3dType.SimplePoly, pP3dC, False)
                                pPoly3d.Layer = surveyString.SurveyStringStyle.Layer3D
                                Dim pRegAppTable As RegAppTable
                                pRegAppTable = pTrans.GetObject(db.RegAppTableId, OpenMode.ForRead)
                                If Not pRegAppTable.Has("AJEBCSDSURVEYLINE") Then
                                    pRegAppTable.UpgradeOpen()
                                    Dim pTableRecord As New RegAppTableRecord
                                    pTableRecord.Name = "AJEBCSDSURVEYLINE"
                                    pRegAppTable.Add(pTableRecord)
                                    pTrans.AddNewlyCreatedDBObject((pTableRecord), True)
                                End If
                                pPoly3d.XData = New ResultBuffer(New TypedValue(1001, "AJEBCSDSURVEYLINE"), New TypedValue(1070, 100))
                                blockTblRec.AppendEntity(pPoly3d)
                                pTrans.AddNewlyCreatedDBObject(pPoly3d, True)
                                surveyString.Poly3dHandle = pPoly3d.Handle.ToString
                            End If
                        End If
                    Else
                        'currently have no trace drawn deleting old traces
                        If surveyString.Poly2dHandle <> "" Then
                            Dim handleFound As Boolean = False
                            Dim pid2d As ObjectId = returnObjectID(surveyString.Poly2dHandle, handleFound)
                            If handleFound Then
                                surveyString.Poly2dHandle = ""
                                pPoly = pTrans.GetObject(pid2d, OpenMode.ForWrite)
                                pPoly.Erase()
                            End If
                        End If
                        If surveyString.Poly3dHandle <> "" Then
                            Dim handleFound As Boolean = False
                            Dim pid3d As ObjectId = returnObjectID(surveyString.Poly3dHandle, handleFound)
                            If handleFound Then
                                surveyString.Poly3dHandle = ""
                                pPoly3d = pTrans.GetObject(pid3d, OpenMode.ForWrite)
                                pPoly3d.Erase()
                            End If
                        End If
                    End If
                    ' The flag is cleared for every string, including strings that were skipped,
                    ' erased or queued for removal.
                    surveyString.RequiresRedraw = False
                Next

                'end 3d linework

                pTrans.Commit()
                ' The entity variables are disposed after the commit, and any error that raises is
                ' ignored.
                Try
                    If pPoly IsNot Nothing Then
                        pPoly.Dispose()
                    End If
                Catch ex As System.Exception
                End Try
                Try
                    If pPoly3d IsNot Nothing Then
                        pPoly3d.Dispose()
                    End If
                Catch ex As System.Exception
                End Try

            End Using
            ' This runs only after the commit and only if nothing threw. It mutates the list the
            ' caller passed in.
            For Each oneEnt As BELVETECSurveyString In surveyStringsDelete
                surveyStrings.Remove(oneEnt)
            Next
        Catch ex As System.Exception

        End Try
    End Sub


End Class
