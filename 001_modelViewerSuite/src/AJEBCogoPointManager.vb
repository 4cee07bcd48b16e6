' Keeps the drawing's block references in step with the shared in-memory point list. It re-reads
' block positions into each point, attaches or detaches the blocks' Modified and Erased handlers,
' and removes and re-creates points whose blocks cannot be opened. It also rotates, rescales and
' moves blocks, their attributes and optional DBPoints to match the annotation scale and the
' stored coordinates. All methods share the class-level pointList, errorList,
' blockReferenceLibrary, pointsToBeCreated and loading state. Rotation and both update routines do
' nothing while loading is True, and they set it themselves while they edit. Problems gathered in
' errorList are written out by displayErrors at the end of initialisation.
Imports System.Security.AccessControl
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports System.IO
Imports LANTERIX.Communicator
Imports LANTERIXCommon

Partial Public Class BELVETECCogoPointManager

    ''' <summary>
    ''' Writes the collected error messages to CogoPointLog.log in the data folder, then empties
    ''' errorList. It only writes when there is at least one message and fewer than three logs have
    ''' been written so far, so at most three logs are produced while the shared counter keeps its
    ''' value.
    ''' </summary>
    Public Shared Sub displayErrors()
        Dim errorListCount As Integer = 0
        Dim logFilePath = ardLibraries.modPublics.zdat.filePaths.datafolder & "CogoPointLog.log"
        Try
            If errorList.Count > 0 And userNotifiedOfErrorsCount < 3 Then
                Try
                    ' Deleting the old log first means the file holds only the current batch of
                    ' messages.
                    If File.Exists(logFilePath) Then
                        File.Delete(logFilePath)
                    End If
                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                End Try
                Using writer As New StreamWriter(logFilePath)
                    Dim header As String = "Information:" & vbCrLf & vbCrLf
                    For Each errorItem As String In errorList
                        ' Each message is followed by an extra line break, so entries are
                        ' separated by a blank line.
                        writer.WriteLine(errorItem & vbCrLf)
                        errorListCount += 1
                    Next
                    ' The counter goes up once per log written, not once per message, which is
                    ' what limits the output to three logs.
                    userNotifiedOfErrorsCount += 1
                    errorList.Clear()
                End Using
            End If
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
            ' Clearing the list on an AutoCAD runtime exception stops the same messages from being
            ' retried on the next call.
            errorList.Clear()
        End Try
    End Sub


    ''' <summary>
    ''' Detaches the Modified and Erased handlers from the block of every point that is not flagged
    ''' isCivil3D and is marked as found. Everything runs under a document lock in a single
    ''' transaction, and blocks are only opened for read.
    ''' </summary>
    Public Shared Sub removeCogoPointHandlers()
        Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Database = doc.Database
        Using doc.LockDocument
            Using tr As Transaction = db.TransactionManager.StartTransaction()
                Try
                    For Each pnt In pointList
                        If pnt.isCivil3D = False Then
                            If pnt.pointFound Then
                                Try
                                    Dim blockRef As BlockReference
                                    Try
                                        ' GetObject throws for an erased or invalid id. The
                                        ' exception is swallowed, blockRef stays Nothing, and the
                                        ' point is skipped by the check below.
                                        blockRef = CType(tr.GetObject(pnt.objectIDBlock, OpenMode.ForRead), BlockReference)
                                    Catch ex As System.Exception
                                        'block doesn't exist
                                    End Try

                                    If Not (blockRef Is Nothing) Then
                                        Try
                                            ' Removing a handler that was never attached has no
                                            ' effect, so this is harmless for blocks that were
                                            ' never registered.
                                            RemoveHandler blockRef.Modified, AddressOf blockModified
                                            RemoveHandler blockRef.Erased, AddressOf blockErased
                                        Catch ex As Autodesk.AutoCAD.Runtime.Exception
                                        End Try
                                    End If
                                Catch ex As System.Exception
                                End Try
                            End If
                        End If
                    Next


                    ' Committing ends the transaction; nothing was changed because objects were
                    ' opened read-only.
                    tr.Commit()
                Catch ex As System.Exception
                End Try
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds blockReferenceLibrary from pointList and takes each block's position as the point's
    ''' coordinates. Points whose block is missing or failing are recovered by re-creating them. The
    ''' collected messages are then written through displayErrors.
    ''' </summary>
    Public Shared Sub initialiseCOGOPoints()
        Dim removalList As New List(Of BELVETECCogoPoint)

        ' While loading is True the drawing is not scanned, so removalList stays empty and only
        ' displayErrors runs.
        If loading = False Then
            Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = doc.Database
            Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor

            ' Because the library is emptied here, the duplicate check below only compares blocks
            ' registered during this pass.
            blockReferenceLibrary.Clear()

            Using tr As Transaction = db.TransactionManager.StartTransaction()
                Try
                    For Each pnt In pointList
                        If pnt.isCivil3D = False Then
                            If pnt.pointFound Then
                                Try
                                    Dim blockRef As BlockReference
                                    Try
                                        blockRef = CType(tr.GetObject(pnt.objectIDBlock, OpenMode.ForRead), BlockReference)
                                    Catch ex As System.Exception
                                        'block doesn't exist
                                    End Try

                                    If Not (blockRef Is Nothing) Then
                                        ' The block's position overrides the stored coordinates.
                                        ' For example, a block the user dragged to (100, 200, 0)
                                        ' makes pointDetails (100, 200, 0).
                                        pnt.pointDetails.X = blockRef.Position.X
                                        pnt.pointDetails.Y = blockRef.Position.Y
                                        pnt.pointDetails.Z = blockRef.Position.Z


                                        Dim canAdd As Boolean = True
                                        ' Handles are compared so that a block shared by several
                                        ' points is registered and given handlers only once. Later
                                        ' points still get their coordinates refreshed.
                                        For Each blck As BlockReference In blockReferenceLibrary
                                            Try
                                                If blck.ObjectId.Handle.Value = pnt.objectIDBlock.Handle.Value Then
                                                    canAdd = False
                                                    Exit For
                                                End If
                                            Catch ex As System.Exception
                                            End Try
                                        Next
                                        If canAdd Then
                                            blockReferenceLibrary.Add(blockRef)
                                            Try
                                                ' Handlers are removed before being added because
                                                ' AddHandler subscribes again on every call. Without
                                                ' this, repeated initialisation would make
                                                ' blockModified and blockErased fire several times
                                                ' per event.
                                                RemoveHandler blockRef.Modified, AddressOf blockModified
                                                RemoveHandler blockRef.Erased, AddressOf blockErased
                                            Catch ex As Autodesk.AutoCAD.Runtime.Exception
                                            End Try
                                            AddHandler blockRef.Modified, AddressOf blockModified
                                            AddHandler blockRef.Erased, AddressOf blockErased
                                        End If
                                    Else
                                        If pnt.isCivil3D = False Then
                                            errorList.Add("Point removed because of null block reference: " & pnt.pointNumber)
                                            removalList.Add(pnt)
                                        End If
                                    End If
                                Catch ex As System.Exception
                                    If pnt.isCivil3D = False Then
                                        ' The message includes the stack trace so the log shows
                                        ' where opening or reading the block failed.
                                        errorList.Add("Point removed due to error: " & vbCrLf & pnt.pointNumber & ": " & ex.Message & vbCrLf & ex.StackTrace)
                                        removalList.Add(pnt)
                                    End If
                                End Try
                            Else
                                If pnt.isCivil3D = False Then
                                    ' Points not marked as found are queued for recovery in the
                                    ' same way as points with missing blocks.
                                    errorList.Add("Point removed because it was classed as 'Not Found': " & pnt.pointNumber)
                                    removalList.Add(pnt)
                                End If
                            End If
                        End If
                    Next
                    tr.Commit()
                Catch ex As System.Exception
                    ' A failure at transaction level is logged. Points handled before the failure
                    ' keep their refreshed coordinates.
                    errorList.Add("Error initialising COGO Points: " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
                End Try
            End Using
        End If

        Dim blockReferenceRemoved As Boolean = False

        ' Recovery path: queued points leave pointList, are added to pointsToBeCreated with scale
        ' reset to 0, are drawn again, and the point file is rewritten.
        If removalList.Count > 0 Then
            blockReferenceRemoved = True
            errorList.Add(">>>> An attempt has been made to recover Cogo Points, so it is possible that the issues above have been resolved. <<<<")
            pointsToBeCreated.AddRange(removalList)
            For Each pnt In removalList
                pointList.Remove(pnt)
                pnt.scale = 0
            Next
            ' Runs only after the points have been queued in pointsToBeCreated and taken out of
            ' pointList.
            drawCOGOPoints()
            Dim writeFilePath As String = ardLibraries.modPublics.zdat.filePaths.datafolder & "cogoPoints.dat"
            ' Saves the updated point set to cogoPoints.dat in the data folder.
            writePoints(writeFilePath, Nothing, False)
            ' The count is captured before removalList is cleared so it can be used in the summary
            ' message.
            Dim removedCount As Integer = removalList.Count
            removalList.Clear()
            ' This discards the per-point messages and the recovery note added above. The log then
            ' contains only the summary line added below.
            errorList.Clear()

            Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            ' SendStringToExecute queues the overrule initialisation command to run when AutoCAD
            ' is idle. The trailing space acts as Enter to submit it.
            doc.SendStringToExecute("arduv7AJEBInitOverrules ", True, False, True)
            errorList.Add(removedCount & " COGO Points have been removed from the database, because the software can't find the associated CAD Block References in the drawing.")
        End If
        If blockReferenceRemoved = False Then
            For Each pnt In removalList
                If pnt.isCivil3D = False Then
                    pointList.Remove(pnt)
                End If
            Next
        End If
        ' Writes whatever is in errorList now: either the single summary line or the per-point
        ' messages when nothing was removed.
        displayErrors()
    End Sub

    ''' <summary>
    ''' Sets the block's absolute rotation from an angle in degrees and records the resulting
    ''' radians in currentRotation. For example, 90 becomes π/2 ≈ 1.5708. It is skipped if loading
    ''' is already set.
    ''' </summary>
    Public Shared Sub rotateCOGOPoint(curPoint As BELVETECCogoPoint, rotation As Double)
        If loading = False Then
            loading = True
            Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = doc.Database
            Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
            Using doc.LockDocument
                Using tr As Transaction = db.TransactionManager.StartTransaction()
                    Try
                        ' The block is opened for write inside the document lock, which editing
                        ' from outside a command context requires.
                        Dim lBlk As BlockReference = tr.GetObject(curPoint.objectIDBlock, OpenMode.ForWrite)
                        If Not lBlk Is Nothing Then
                            Dim rot As Double = rotation * (Math.PI / 180)
                            lBlk.Rotation = rot
                            curPoint.currentRotation = lBlk.Rotation
                        End If
                        lBlk.Dispose()
                    Catch ex As System.Exception

                    End Try
                    ' Commit runs even after a swallowed exception, so any change made before the
                    ' failure is kept.
                    tr.Commit()
                End Using
            End Using
            loading = False
        End If
    End Sub

    ''' <summary>
    ''' Scales the block about its insertion point by the given factor. Each attribute is then
    ''' scaled by the inverse about the stored point coordinates. For example, with scale 2 the
    ''' block doubles in size and the attributes are halved back, so their text keeps its size when
    ''' the stored point matches the insertion point. Unlike the rotation and update routines, this
    ''' neither checks nor sets loading.
    ''' </summary>
    Public Shared Sub scaleCOGOPoint(curPoint As BELVETECCogoPoint, scale As Double)
        If IsNumeric(scale) Then
            Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = doc.Database
            Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
            Dim ucs As Matrix3d = doc.Editor.CurrentUserCoordinateSystem
            Dim ucs3d As CoordinateSystem3d = ucs.CoordinateSystem3d
            Using doc.LockDocument
                Using tr As Transaction = db.TransactionManager.StartTransaction()
                    Try
                        Dim lBlk As BlockReference = tr.GetObject(curPoint.objectIDBlock, OpenMode.ForWrite)
                        If Not lBlk Is Nothing Then
                            lBlk.TransformBy(Matrix3d.Scaling(scale, lBlk.Position))
                            Dim attCollection As AttributeCollection = lBlk.AttributeCollection
                            For Each attId As ObjectId In attCollection
                                Dim attRef As AttributeReference = TryCast(tr.GetObject(attId, OpenMode.ForWrite), AttributeReference)
                                If Not attRef Is Nothing Then
                                    ' A zero factor skips the inverse scaling, which avoids
                                    ' dividing by zero.
                                    If scale <> 0 Then
                                        Dim newPos As Point3d = New Point3d(curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z)
                                        attRef.TransformBy(Matrix3d.Scaling(1 / scale, newPos))
                                    End If
                                End If
                                attRef.Dispose()
                            Next
                        End If
                        lBlk.Dispose()
                    Catch ex As System.Exception

                    End Try
                    tr.Commit()
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Brings one point's block into line with the current annotation scale, its dynamic rotation
    ''' and its stored coordinates. It also updates the optional DBPoint and the multi-point symbol.
    ''' </summary>
    Public Shared Sub updateCOGOPointScaleAndPosition(curPoint As BELVETECCogoPoint)
        If loading = False Then
            loading = True
            Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = doc.Database
            ' The target scale is the inverse of the annotation scale, rounded to two places. For
            ' example, 1:500 gives Cannoscale.Scale 0.002 and a target of 500, and 1:3 gives 3.0
            ' after rounding.
            Dim scale As Double = Math.Round(1 / db.Cannoscale.Scale, 2)
            Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
            Dim ucs As Matrix3d = doc.Editor.CurrentUserCoordinateSystem
            Dim ucs3d As CoordinateSystem3d = ucs.CoordinateSystem3d
            Try
                Using doc.LockDocument
                    Using tr As Transaction = db.TransactionManager.StartTransaction()
                        Try
                            Dim lBlk As BlockReference = tr.GetObject(curPoint.objectIDBlock, OpenMode.ForWrite)
                            If curPoint.style.fixedSize = False Then
                                Try
                                    ' Undoes the previous scale and applies the new one, each
                                    ' about the insertion point. For example, going from 250 to
                                    ' 500 applies 1/250 and then 500, a net factor of 2.
                                    lBlk.TransformBy(Matrix3d.Scaling(1 / curPoint.scale, lBlk.Position))
                                    lBlk.TransformBy(Matrix3d.Scaling(scale, lBlk.Position))

                                    curPoint.scale = scale
                                    curPoint.setPropertyValue("Scale", scale)
                                Catch ex As Autodesk.AutoCAD.Runtime.Exception
                                    curPoint.scale = scale
                                    curPoint.setPropertyValue("Scale", scale)
                                End Try
                            End If

                            ' The factor 0.0174533 is about π/180, which converts the dynamic
                            ' rotation from degrees to radians. Subtracting currentRotation first
                            ' makes the turn relative. For example, a current rotation of 0.5 rad
                            ' and a dynamic rotation of 90° turn the block by about 1.0708 rad,
                            ' about the UCS Z axis at the insertion point.
                            If curPoint.useDynamicPosition Then lBlk.TransformBy(Matrix3d.Rotation(-curPoint.currentRotation + curPoint.dynamicPosition.horizontal.rotation * 0.0174533, ucs3d.Zaxis, lBlk.Position))
                            ' Reads back the block's actual rotation so the next relative turn
                            ' starts from the real value.
                            curPoint.currentRotation = lBlk.Rotation
                            Dim intPt As Point3d = New Point3d(lBlk.Position.X, lBlk.Position.Y, lBlk.Position.Z)
                            ' The vector runs from the current insertion point to the stored
                            ' coordinates, so displacing by it puts the block exactly on the
                            ' point. For example, a block at (10, 5, 0) with a stored point of
                            ' (12, 5, 1) moves by (2, 0, 1).
                            Dim vt As Vector3d = intPt.GetVectorTo(New Point3d(curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z))
                            lBlk.TransformBy(Matrix3d.Displacement(vt))
                            ' The optional DBPoint is moved the same way. A failure here is
                            ' swallowed so that the block changes are still committed.
                            If curPoint.style.createCADPoint Then
                                Try
                                    Dim pt As DBPoint = tr.GetObject(curPoint.objectIDPoint, OpenMode.ForWrite)
                                    If Not (pt Is Nothing) Then
                                        intPt = New Point3d(pt.Position.X, pt.Position.Y, pt.Position.Z)
                                        vt = intPt.GetVectorTo(New Point3d(curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z))
                                        pt.TransformBy(Matrix3d.Displacement(vt))
                                    End If
                                Catch ex As System.Exception
                                End Try
                            End If

                            ' The symbol is updated inside the same transaction, after the block
                            ' has reached its final position and rotation.
                            AJEBMultiPointSymbolManager.CreateOrUpdateForPoint(curPoint)
                            lBlk.Dispose()
                        Catch ex As System.Exception

                        End Try
                        tr.Commit()
                    End Using
                End Using
            Catch ex As System.Exception

            End Try
            ' The outer Try ensures loading is cleared even if the lock or the transaction itself
            ' fails.
            loading = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the same scale, rotation and position update to every point in pointsToEdit, or to
    ''' all of pointList when no list is given, in one transaction. Each point has its own Try, so a
    ''' failure stops only the rest of that point's work. This overload also sets visibility, and
    ''' its scale is not rounded, so 1:3 gives 3.000…03 rather than 3.
    ''' </summary>
    Public Shared Sub updateCOGOPointScaleAndPosition(Optional pointsToEdit As List(Of BELVETECCogoPoint) = Nothing)
        If pointsToEdit Is Nothing Then pointsToEdit = pointList
        If loading = False Then
            Dim doc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim db As Database = doc.Database
            Dim scale As Double = 1 / db.Cannoscale.Scale
            Dim ed As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
            Dim ucs As Matrix3d = doc.Editor.CurrentUserCoordinateSystem
            Dim ucs3d As CoordinateSystem3d = ucs.CoordinateSystem3d
            loading = True
            Using doc.LockDocument
                Using tr As Transaction = db.TransactionManager.StartTransaction()
                    Try
                        For Each pnt As BELVETECCogoPoint In pointsToEdit
                            Try
                                Dim lBlk As BlockReference = tr.GetObject(pnt.objectIDBlock, OpenMode.ForWrite)
                                ' Visibility is reapplied on every pass from the point's GUID,
                                ' before any geometry changes.
                                lBlk.Visible = BELVETECCogoPointUtilities.isPointVisible(pnt.GUID)
                                If pnt.style.fixedSize = False Then
                                    lBlk.TransformBy(Matrix3d.Scaling(1 / pnt.scale, lBlk.Position))
                                    lBlk.TransformBy(Matrix3d.Scaling(scale, lBlk.Position))

                                    pnt.scale = scale
                                    pnt.setPropertyValue("Scale", scale)
                                End If
                                If pnt.useDynamicPosition Then lBlk.TransformBy(Matrix3d.Rotation(-pnt.currentRotation + pnt.dynamicPosition.horizontal.rotation * 0.0174533, ucs3d.Zaxis, lBlk.Position))
                                pnt.currentRotation = lBlk.Rotation

                                Dim intPt As Point3d = New Point3d(lBlk.Position.X, lBlk.Position.Y, lBlk.Position.Z)
                                Dim vt As Vector3d = intPt.GetVectorTo(New Point3d(pnt.pointDetails.X, pnt.pointDetails.Y, pnt.pointDetails.Z))

                                If IsNumeric(pnt.pointDetails.X) And IsNumeric(pnt.pointDetails.Y) And IsNumeric(pnt.pointDetails.Z) Then lBlk.TransformBy(Matrix3d.Displacement(vt))

                                ' For fixed-size points the block keeps its size, and only its
                                ' attributes get the undo-then-apply scaling about the insertion
                                ' point. For example, going from 250 to 500 doubles the attribute
                                ' text while the symbol stays the same.
                                If pnt.style.fixedSize Then
                                    If Not lBlk Is Nothing Then
                                        Dim newPos As Point3d = New Point3d(pnt.pointDetails.X, pnt.pointDetails.Y, pnt.pointDetails.Z)
                                        Dim attCollection As AttributeCollection = lBlk.AttributeCollection
                                        For Each attId As ObjectId In attCollection
                                            ' Passing False for openErased means erased attributes
                                            ' are not opened, so they yield Nothing.
                                            Dim attRef As AttributeReference = TryCast(tr.GetObject(attId, OpenMode.ForWrite, False), AttributeReference)
                                            If Not attRef Is Nothing Then
                                                attRef.TransformBy(Matrix3d.Scaling(1 / pnt.scale, lBlk.Position))
                                                attRef.TransformBy(Matrix3d.Scaling(scale, lBlk.Position))
                                            End If
                                            attRef.Dispose()
                                        Next
                                    End If

                                    ' The new scale is recorded so the next pass can undo it.
                                    ' Without this, the attributes would grow on every call.
                                    pnt.scale = scale
                                    pnt.setPropertyValue("Scale", scale)
                                End If

                                If pnt.style.createCADPoint Then
                                    Try
                                        Dim pntPt As DBPoint = tr.GetObject(pnt.objectIDPoint, OpenMode.ForWrite)
                                        If Not (pntPt Is Nothing) Then
                                            intPt = New Point3d(pntPt.Position.X, pntPt.Position.Y, pntPt.Position.Z)
                                            vt = intPt.GetVectorTo(New Point3d(pnt.pointDetails.X, pnt.pointDetails.Y, pnt.pointDetails.Z))
                                            If IsNumeric(pnt.pointDetails.X) And IsNumeric(pnt.pointDetails.Y) And IsNumeric(pnt.pointDetails.Z) Then pntPt.TransformBy(Matrix3d.Displacement(vt))
                                        End If
                                    Catch ex As System.Exception
                                    End Try
                                End If

                                ' The symbol is updated after the block has been moved, so it uses
                                ' the final position.
                                AJEBMultiPointSymbolManager.CreateOrUpdateForPoint(pnt)

                                lBlk.Dispose()
                            Catch ex As System.Exception
                            End Try
                        Next
                    Catch ex As System.Exception
                    End Try
                    ' One commit covers all points, so changes made to points before any failure
                    ' are kept.
                    tr.Commit()
                End Using
            End Using
            ' Clearing loading lets the next rotation or update call run.
            loading = False
        End If
    End Sub

End Class
