' Writes survey-string linework into the model space of the active AutoCAD drawing and tags each
' entity it creates with extended data. drawUpdateSurveyStrings walks a list of survey strings and
' erases, rebuilds or creates a 2D Polyline and a Polyline3d for each one. It stores the entity
' handles back on the string so the next call can find the same entities again.
' createPolyLineFromPoints draws a single polyline from a point list on a given layer. Both
' methods work inside a document lock and one transaction, and both register the XData application
' name in the RegAppTable before attaching XData to an entity.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports devDept.Eyeshot
Imports ardLibraries.BELVETECGeom

Partial Public Class AJEBCADUtilities

    ''' <summary>
    ''' Brings each string's drawn linework in line with its style and set table. Poly2dHandle and
    ''' Poly3dHandle link a string to its entities, and an empty handle means nothing is drawn.
    ''' Offset strings that already have linework are erased and then removed from the caller's
    ''' list. Every error is swallowed. If one occurs before Commit, the transaction is disposed
    ''' uncommitted, so the drawing changes are discarded and no strings are removed.
    ''' </summary>
    Public Shared Sub drawUpdateSurveyStrings(surveyStrings As List(Of BELVETECSurveyString), Optional onlyDrawRequiredRedraw As Boolean = False)

        Try
            ' Strings are collected here and removed only after the transaction, because removing
            ' from surveyStrings inside the For Each over it would throw
            ' InvalidOperationException. A string with both handles set is added twice.
            Dim surveyStringsListToRemove As New List(Of BELVETECSurveyString)

            Dim doc = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db = doc.Database

            ' The lock allows writes when this runs from a context without an implicit document
            ' lock, such as a modeless window. All reads and writes below share one transaction.
            Using doc.LockDocument
                Using tr = db.TransactionManager.StartTransaction

                    Dim oBlockTable = DirectCast(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
                    ' Model space is opened for write because new entities are appended to it.
                    Dim oBlockTableRecord = DirectCast(tr.GetObject(oBlockTable(BlockTableRecord.ModelSpace), OpenMode.ForWrite), BlockTableRecord)
                    ' pl and p3l are reused across iterations, so after the loop they refer to the
                    ' last entity handled.
                    Dim pl As Polyline
                    Dim p3l As Polyline3d



                    'create new polylines and polies for those survey strings that have no polys

                    For Each surveyString In surveyStrings

                        Dim drawLineWork As Boolean = True

                        ' With onlyDrawRequiredRedraw, a string that is not flagged skips the
                        ' rebuild, but the erase checks below still run for it.
                        If onlyDrawRequiredRedraw = True And surveyString.RequiresRedraw = False Then drawLineWork = False

                        'erase out the polys from each survey string that arent needing drawn - merged from another ss

                        Dim erase2dLineWork As Boolean = False
                        Dim erase3dLineWork As Boolean = False

                        ' Switching an output off in the set table removes linework of that kind,
                        ' even when the string itself is unchanged.
                        If surveyString.SurveyStringSetTable.Output2dLineWork = False Then erase2dLineWork = True
                        If surveyString.SurveyStringSetTable.Output3dLineWork = False Then erase3dLineWork = True

                        ' An offset string that already has linework is erased rather than
                        ' redrawn, and it is dropped from the list after the loop.
                        If surveyString.IsOffsetString And surveyString.Poly2dHandle <> "" Then

                            erase2dLineWork = True
                            drawLineWork = False
                            surveyStringsListToRemove.Add(surveyString)

                        End If

                        If surveyString.IsOffsetString And surveyString.Poly3dHandle <> "" Then
                            erase3dLineWork = True
                            drawLineWork = False
                            surveyStringsListToRemove.Add(surveyString)

                        End If

                        ' A string with no style keeps no linework.
                        If surveyString.SurveyStringStyle Is Nothing And surveyString.Poly2dHandle <> "" Then erase2dLineWork = True
                        If surveyString.SurveyStringStyle Is Nothing And surveyString.Poly3dHandle <> "" Then erase3dLineWork = True

                        If erase2dLineWork Then

                            Dim eraseFail As Boolean = False
                            ' The code opens and erases the entity only when returnObjectID sets
                            ' the by-ref flag to True. It clears the handle first, so the string
                            ' no longer points at an erased entity.
                            Dim objid = returnObjectID(surveyString.Poly2dHandle, eraseFail)

                            If eraseFail = True Then
                                surveyString.Poly2dHandle = ""
                                pl = tr.GetObject(objid, OpenMode.ForWrite)
                                pl.Erase()
                            End If

                        End If

                        If erase3dLineWork Then

                            Dim eraseFail As Boolean = False
                            Dim objid = returnObjectID(surveyString.Poly3dHandle, eraseFail)

                            If eraseFail = True Then
                                surveyString.Poly3dHandle = ""
                                p3l = tr.GetObject(objid, OpenMode.ForWrite)
                                p3l.Erase()
                            End If

                        End If


                        If surveyString.SurveyStringStyle IsNot Nothing Then

                            ' A polyline needs at least two points, so with zero or one DrawPoints
                            ' any existing linework is erased. The erase2dLineWork = False test
                            ' skips strings whose handle was already erased and cleared above.
                            If surveyString.DrawPoints.Count <= 1 Then

                                If surveyString.SurveyStringStyle.Create2DLinework = True And erase2dLineWork = False Then

                                    Dim eraseFail As Boolean = False
                                    Dim objid = returnObjectID(surveyString.Poly2dHandle, eraseFail)

                                    If eraseFail = True Then
                                        surveyString.Poly2dHandle = ""
                                        pl = tr.GetObject(objid, OpenMode.ForWrite)
                                        pl.Erase()
                                    End If


                                End If

                                If surveyString.SurveyStringStyle.Create3DLinework = True And erase3dLineWork = False Then

                                    Dim eraseFail As Boolean = False
                                    Dim objid = returnObjectID(surveyString.Poly3dHandle, eraseFail)

                                    If eraseFail = True Then
                                        surveyString.Poly3dHandle = ""
                                        p3l = tr.GetObject(objid, OpenMode.ForWrite)
                                        p3l.Erase()
                                    End If

                                End If

                            End If

                            ' Drawing needs two or more points and drawLineWork still True, so
                            ' offset strings and strings skipped by onlyDrawRequiredRedraw are not
                            ' rebuilt.
                            If surveyString.DrawPoints.Count > 1 And drawLineWork Then

                                If surveyString.SurveyStringStyle.Create2DLinework = True And surveyString.SurveyStringSetTable.Output2dLineWork = True Then

                                    Dim eraseFail As Boolean = False
                                    Dim objid = returnObjectID(surveyString.Poly2dHandle, eraseFail)

                                    ' An existing 2D polyline is reused: Reset(False, 0) clears
                                    ' its vertices but keeps the same entity and handle. If
                                    ' opening or resetting throws, a new Polyline is made, and
                                    ' eraseFail is set back to False so that polyline is appended
                                    ' below.
                                    If eraseFail = True Then
                                        Try
                                            pl = tr.GetObject(objid, OpenMode.ForWrite)
                                            pl.Reset(False, 0)
                                        Catch ex As Exception
                                            pl = New Polyline()
                                            eraseFail = False
                                        End Try

                                    Else
                                        pl = New Polyline()
                                    End If

                                    Dim vtxPosition = 0

                                    ' Z is dropped because a lightweight Polyline is planar.
                                    For Each vertPoint In surveyString.DrawPoints


                                        pl.AddVertexAt(vtxPosition, New Point2d(vertPoint.X, vertPoint.Y), 0, 0, 0)

                                    Next

                                    pl.Layer = surveyString.SurveyStringStyle.Layer2D

                                    ' Closure is set from IsClosed on every redraw, so a reused
                                    ' polyline is updated as well.
                                    If surveyString.IsClosed Then
                                        pl.Closed = True
                                    Else
                                        pl.Closed = False
                                    End If

                                    ' XData can only be attached for an application name
                                    ' registered in the RegAppTable. The table is opened for read
                                    ' and upgraded to write only when the name is missing.
                                    Dim regTable As RegAppTable = DirectCast(tr.GetObject(db.RegAppTableId, OpenMode.ForRead),  _
                                                                               RegAppTable)
                                    If Not regTable.Has("AJEBCSDSURVEYLINE") Then

                                        regTable.UpgradeOpen()
                                        Dim regAppTblRcd As New RegAppTableRecord()
                                        regAppTblRcd.Name = "AJEBCSDSURVEYLINE"
                                        regTable.Add(regAppTblRcd)
                                        tr.AddNewlyCreatedDBObject(regAppTblRcd, True)
                                    End If

                                    ' The tag is the registered application name followed by the
                                    ' 16-bit integer 100.
                                    pl.XData = New ResultBuffer( _
                                                    New TypedValue(CType(DxfCode.ExtendedDataRegAppName,  _
                                                                         Integer), "AJEBCSDSURVEYLINE"), _
                                                New TypedValue(CType(DxfCode.ExtendedDataInteger16, Integer),  _
                                                                       100))

                                    ' Only a new polyline is appended. A reused one is already in
                                    ' model space, and appending it again would fail.
                                    If eraseFail = False Then
                                        oBlockTableRecord.AppendEntity(pl)
                                        tr.AddNewlyCreatedDBObject(pl, True)
                                    End If

                                    ' The handle is read after appending, because a new entity
                                    ' gets its handle when it is added to the database.
                                    surveyString.Poly2dHandle = pl.Handle.ToString()

                                End If


                                ' Unlike the 2D path, the 3D path does not reuse the entity. The
                                ' old Polyline3d is erased, ignoring errors, and a new one is
                                ' always created, so Poly3dHandle changes on every redraw.
                                If surveyString.SurveyStringStyle.Create3DLinework = True And surveyString.SurveyStringSetTable.Output3dLineWork = True Then
                                    Dim eraseFail As Boolean = False
                                    Dim objectIdsToErase As New ObjectIdCollection
                                    Dim objid = returnObjectID(surveyString.Poly3dHandle, eraseFail)

                                    If eraseFail = True Then
                                        Try
                                            p3l = tr.GetObject(objid, OpenMode.ForWrite)
                                            p3l.Erase()
                                        Catch ex As Exception
                                        End Try

                                    End If

                                    'create new polyline3d object
                                    Dim vtxPoint3dCollection = New Point3dCollection

                                    For Each vertPoint In surveyString.DrawPoints

                                        vtxPoint3dCollection.Add(New Point3d(vertPoint.X, vertPoint.Y, vertPoint.Z))

                                    Next

                                    ' The polyline is built open. Closure is applied next from
                                    ' IsClosed.
                                    p3l = New Polyline3d(Poly3dType.SimplePoly, vtxPoint3dCollection, False)



                                    p3l.Layer = surveyString.SurveyStringStyle.Layer3D

                                    If surveyString.IsClosed Then
                                        p3l.Closed = True
                                    Else
                                        p3l.Closed = False
                                    End If

                                    Dim regTable As RegAppTable = DirectCast(tr.GetObject(db.RegAppTableId,  _
                                                                               OpenMode.ForRead), RegAppTable)
                                    If Not regTable.Has("AJEBCSDSURVEYLINE") Then

                                        regTable.UpgradeOpen()
                                        Dim regAppTblRcd As New RegAppTableRecord()
                                        regAppTblRcd.Name = "AJEBCSDSURVEYLINE"
                                        regTable.Add(regAppTblRcd)
                                        tr.AddNewlyCreatedDBObject(regAppTblRcd, True)
                                    End If

                                    p3l.XData = New ResultBuffer( _
                                               New TypedValue(CType(DxfCode.ExtendedDataRegAppName,  _
                                                                    Integer), "AJEBCSDSURVEYLINE"), _
                                           New TypedValue(CType(DxfCode.ExtendedDataInteger16, Integer),  _
                                                                  100))

                                    ' p3l is always new here, so it is always appended.
                                    oBlockTableRecord.AppendEntity(p3l)
                                    tr.AddNewlyCreatedDBObject(p3l, True)

                                    surveyString.Poly3dHandle = p3l.Handle.ToString()
                                End If


                            End If

                        Else

                            ' This branch runs when the string has no style. It repeats the erase
                            ' for any handle still set after the earlier erase checks.
                            If surveyString.Poly2dHandle <> "" Then
                                Dim eraseFail As Boolean = False
                                Dim objid = returnObjectID(surveyString.Poly2dHandle, eraseFail)

                                If eraseFail = True Then
                                    surveyString.Poly2dHandle = ""
                                    pl = tr.GetObject(objid, OpenMode.ForWrite)
                                    pl.Erase()
                                End If
                            End If

                            If surveyString.Poly3dHandle <> "" Then
                                Dim eraseFail As Boolean = False
                                Dim objid = returnObjectID(surveyString.Poly3dHandle, eraseFail)

                                If eraseFail = True Then
                                    surveyString.Poly3dHandle = ""
                                    p3l = tr.GetObject(objid, OpenMode.ForWrite)
                                    p3l.Erase()
                                End If
                            End If

                        End If

                        ' The flag is cleared for every string, including erased or skipped ones.
                        ' A later call with onlyDrawRequiredRedraw then ignores them until they
                        ' are flagged again.
                        surveyString.RequiresRedraw = False

                    Next

                    ' One commit covers all strings. If an exception occurs before this point,
                    ' nothing from this call persists.
                    tr.Commit()

                    ' After the commit, the wrappers of the last entities referenced are disposed,
                    ' and any errors are ignored.
                    Try
                        If Not pl Is Nothing Then
                            pl.Dispose()
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        If Not p3l Is Nothing Then
                            p3l.Dispose()
                        End If
                    Catch ex As Exception
                    End Try


                End Using

            End Using

            'now remove any ssstrings from surveystrings list
            For Each surveyString In surveyStringsListToRemove
                ' Remove deletes the first matching entry. For a string queued twice, the second
                ' call finds nothing and returns False.
                surveyStrings.Remove(surveyString)
            Next surveyString


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Draws one polyline on layerName from the points and commits it on its own. poly3d selects a
    ''' Polyline3d, which keeps Z, or a lightweight Polyline, which drops Z. The entity is tagged
    ''' with AJEBCSD XData. There is no Try, so exceptions reach the caller and the uncommitted
    ''' transaction discards the change.
    ''' </summary>
    Public Shared Sub createPolyLineFromPoints(pointList As List(Of devDept.Geometry.Point3D), poly3d As Boolean, layerName As String)

        Dim doc = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db = doc.Database

        If poly3d Then

            Using doc.LockDocument
                Using tr = db.TransactionManager.StartTransaction

                    Dim bt = DirectCast(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)

                    Dim btr = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite),  _
                                                              BlockTableRecord)
                    Dim vtxPosition = 0

                    'create new polyline3d object
                    Dim vtxPoint3dCollection = New Point3dCollection

                    For Each vertPoint In pointList

                        vtxPoint3dCollection.Add(New Point3d(vertPoint.X, vertPoint.Y, vertPoint.Z))

                    Next

                    ' Vertices follow the list order, and the polyline is left open.
                    Dim p3l As New Polyline3d(Poly3dType.SimplePoly, vtxPoint3dCollection, False)

                    ' Layer, color and other properties take the database defaults, and the layer
                    ' is then overridden.
                    p3l.SetDatabaseDefaults()
                    ' The entity is appended to model space before its layer and XData are set. It
                    ' is handed to the transaction only after that.
                    btr.AppendEntity(p3l)
                    p3l.Layer = layerName

                    Dim regTable As RegAppTable = DirectCast(tr.GetObject(db.RegAppTableId, OpenMode.ForRead),  _
                                                               RegAppTable)
                    ' The same registration rule applies as in drawUpdateSurveyStrings, but under
                    ' a different application name.
                    If Not regTable.Has("AJEBCSD") Then

                        regTable.UpgradeOpen()
                        Dim regAppTblRcd As New RegAppTableRecord()
                        regAppTblRcd.Name = "AJEBCSD"
                        regTable.Add(regAppTblRcd)
                        tr.AddNewlyCreatedDBObject(regAppTblRcd, True)
                    End If

                    p3l.XData = New ResultBuffer( _
                                   New TypedValue(CType(DxfCode.ExtendedDataRegAppName,  _
                                                        Integer), "AJEBCSD"), _
                               New TypedValue(CType(DxfCode.ExtendedDataInteger16, Integer),  _
                                                      100))
                    tr.AddNewlyCreatedDBObject(p3l, True)


                    tr.Commit()

                End Using

            End Using

        Else

            Using doc.LockDocument
                Using tr = db.TransactionManager.StartTransaction

                    Dim bt = DirectCast(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)

                    Dim btr = DirectCast(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite),  _
                                                              BlockTableRecord)
                    ' vtxPosition is incremented per point, so three points go to indices 0, 1 and
                    ' 2 and the list order is kept.
                    Dim vtxPosition = 0

                    ' The Using block disposes the managed wrapper at End Using, after the entity
                    ' has been appended and handed to the transaction.
                    Using plTemp As New Polyline()


                        For Each vertPoint In pointList

                            plTemp.AddVertexAt(vtxPosition, New Point2d(vertPoint.X, vertPoint.Y), 0, 0, 0)
                            vtxPosition += 1

                        Next

                        plTemp.Layer = layerName

                        Dim regTable As RegAppTable = DirectCast(tr.GetObject(db.RegAppTableId, OpenMode.ForRead),  _
                                                                   RegAppTable)
                        If Not regTable.Has("AJEBCSD") Then

                            regTable.UpgradeOpen()
                            Dim regAppTblRcd As New RegAppTableRecord()
                            regAppTblRcd.Name = "AJEBCSD"
                            regTable.Add(regAppTblRcd)
                            tr.AddNewlyCreatedDBObject(regAppTblRcd, True)
                        End If

                        plTemp.XData = New ResultBuffer( _
                                       New TypedValue(CType(DxfCode.ExtendedDataRegAppName,  _
                                                            Integer), "AJEBCSD"), _
                                   New TypedValue(CType(DxfCode.ExtendedDataInteger16, Integer),  _
                                                          100))

                        ' Unlike the 3D branch, this entity is appended after its layer and XData
                        ' are set.
                        btr.AppendEntity(plTemp)
                        tr.AddNewlyCreatedDBObject(plTemp, True)

                    End Using

                    ' The commit makes the new polyline and any newly registered application name
                    ' permanent together.
                    tr.Commit()

                End Using

            End Using


        End If

    End Sub

End Class
