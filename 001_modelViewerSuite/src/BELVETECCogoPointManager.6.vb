' Keeps AutoCAD drawing entities in step with the shared in-memory list of survey points. It
' erases the block references and optional companion DBPoints behind points, reacts to erase and
' modify events on those blocks, and rewrites block attribute text and visibility from each
' point's style. A shared loading flag acts as a re-entrancy guard: most methods set it before
' touching the drawing so that handlers such as blockErased and blockModified, raised by those
' same edits, return without acting, and they clear it afterwards. Points that leave pointList are
' handed to updatePointCemetery, and drawing-driven edits request follow-up work through
' checkDynamicTimer.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Partial Public Class BELVETECCogoPointManager

    ''' <summary>
    ''' Erases the drawing entities for a batch of points in one transaction, then optionally drops
    ''' the points from pointList and passes them to updatePointCemetery. Nothing happens when
    ''' loading is already set. Civil 3D points are skipped by the erase loop, but with
    ''' removeFromPointList True they are still removed from the list.
    ''' </summary>
    Public Shared Sub deletePoints(ByVal deletePointList As List(Of BELVETECCogoPoint), Optional removeFromPointList As Boolean = True)
        If loading = False Then
            Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Database = acDoc.Database
            Dim acDocEd As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
            ' Set before erasing so the erase and modify handlers fired by these erases see
            ' loading and return early.
            loading = True
            Using acDoc.LockDocument
                Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                    For Each curPoint As BELVETECCogoPoint In deletePointList
                        If curPoint.isCivil3D = False Then
                            Try
                                ' A runtime exception here, for example from an ObjectId that can
                                ' no longer be opened, is swallowed by the outer Catch. The loop
                                ' then moves to the next point, and that point's DBPoint is not
                                ' erased because it sits inside the same Try.
                                Dim curBlock As BlockReference = acTrans.GetObject(curPoint.objectIDBlock, OpenMode.ForWrite)
                                If Not curBlock Is Nothing Then
                                    curBlock.Erase()
                                End If
                                ' The companion DBPoint exists only when the style creates one,
                                ' and any failure opening it is ignored so the block erase still
                                ' stands.
                                If curPoint.style.createCADPoint Then
                                    Try
                                        Dim curDBPoint As DBPoint = acTrans.GetObject(curPoint.objectIDPoint, OpenMode.ForWrite)
                                        If Not curDBPoint Is Nothing Then
                                            curDBPoint.Erase()
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End If
                            Catch ex As Autodesk.AutoCAD.Runtime.Exception
                            End Try
                        End If
                    Next
                    ' All erases for the batch are committed together in this single call.
                    acTrans.Commit()
                End Using
            End Using
            ' Cleared once the transaction and lock are closed, so the list update below runs
            ' without the guard.
            loading = False
            ' With removeFromPointList False, only the drawing entities go and the point objects
            ' stay in pointList.
            If removeFromPointList Then
                For Each curPoint As BELVETECCogoPoint In deletePointList
                    pointList.Remove(curPoint)
                Next
                updatePointCemetery(deletePointList)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Makes the point's block the editor's pickfirst selection through SetImpliedSelection, and
    ''' Civil 3D points are ignored. The document is locked because the block is opened ForWrite.
    ''' </summary>
    Public Shared Sub SelectCogoPoint(ByVal curPoint As BELVETECCogoPoint)
        If curPoint.isCivil3D = False Then
            Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Database = acDoc.Database
            Dim acDocEd As Editor = acDoc.Editor
            Using acDoc.LockDocument
                Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                    Dim curBlock As BlockReference = acTrans.GetObject(curPoint.objectIDBlock, OpenMode.ForWrite)
                    If Not curBlock Is Nothing Then
                        ' A one-element array is built because SetImpliedSelection takes an array
                        ' of ObjectIds.
                        Dim selList(0) As ObjectId
                        selList(0) = curBlock.Id
                        acDocEd.SetImpliedSelection(selList)
                    End If
                    acTrans.Commit()
                End Using
            End Using

        End If

    End Sub
    ''' <summary>
    ''' Single-point form of deletePoints: it erases the block and optional DBPoint, removes the
    ''' point from pointList and, unless AddToCemetery is False, passes it to updatePointCemetery.
    ''' Unlike deletePoints, the block open has no Try around it, so an exception from it is not
    ''' caught here.
    ''' </summary>
    Public Shared Sub deletePoint(ByVal curPoint As BELVETECCogoPoint, Optional AddToCemetery As Boolean = True)
        If loading = False Then
            If curPoint.isCivil3D = False Then
                Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                Dim acCurDb As Database = acDoc.Database
                Dim acDocEd As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
                loading = True
                Using acDoc.LockDocument
                    Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                        Dim curBlock As BlockReference = acTrans.GetObject(curPoint.objectIDBlock, OpenMode.ForWrite)
                        If Not curBlock Is Nothing Then
                            curBlock.Erase()
                        End If
                        If curPoint.style.createCADPoint Then
                            Try
                                Dim curDBPoint As DBPoint = acTrans.GetObject(curPoint.objectIDPoint, OpenMode.ForWrite)
                                If Not curDBPoint Is Nothing Then
                                    curDBPoint.Erase()
                                End If
                            Catch ex As Exception

                            End Try

                        End If

                        acTrans.Commit()
                    End Using
                End Using
                loading = False
                ' Removal happens only for non-Civil 3D points, because it sits inside the
                ' isCivil3D check.
                pointList.Remove(curPoint)
                If AddToCemetery Then
                    ' The point is wrapped in a one-element list because updatePointCemetery takes
                    ' a list.
                    updatePointCemetery(New List(Of BELVETECCogoPoint)({curPoint}))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles a block that is already erased, as reached from blockModified. It collects every
    ''' pointList entry whose block handle matches the sender and erases each one's DBPoint in its
    ''' own transaction. It then removes the entries, clears pointFound and hands them to
    ''' updatePointCemetery. The sender is assigned to a BlockReference, so it must be one.
    ''' </summary>
    Public Shared Sub eraseBlock(sender As Object)
        ' Held for the whole routine so the DBPoint erases made here do not re-enter the event
        ' handlers.
        loading = True
        Dim removePointsList As New List(Of BELVETECCogoPoint)
        Dim block As BlockReference = sender
        For Each curPoint As BELVETECCogoPoint In pointList
            ' Points are matched by comparing handle strings of the sender and the stored block
            ' ObjectId.
            If block.ObjectId.Handle.ToString = curPoint.objectIDBlock.Handle.ToString Then
                ' Removal waits for the second loop because removing from pointList while a For
                ' Each enumerates it would throw an InvalidOperationException.
                removePointsList.Add(curPoint)
                If curPoint.style.createCADPoint Then
                    Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                    Dim acCurDb As Database = acDoc.Database
                    Dim acDocEd As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
                    Using acDoc.LockDocument
                        Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                            Try
                                Dim curDBPoint As DBPoint = acTrans.GetObject(curPoint.objectIDPoint, OpenMode.ForWrite)
                                If Not curDBPoint Is Nothing Then
                                    curDBPoint.Erase()
                                End If
                                ' Commit sits inside the Try, so if opening the DBPoint fails the
                                ' transaction is disposed uncommitted and that point's drawing
                                ' stays unchanged.
                                acTrans.Commit()
                            Catch ex As Exception

                            End Try
                        End Using
                    End Using
                End If
            End If
        Next

        For Each curPoint As BELVETECCogoPoint In removePointsList
            curPoint.pointFound = False
            pointList.Remove(curPoint)
        Next
        updatePointCemetery(removePointsList)
        loading = False
    End Sub
    ''' <summary>
    ''' Erased-event handler for point blocks, ignored while loading is set. It finds the points
    ''' whose block handle matches the sender and erases their DBPoints. It then removes those
    ''' points from pointList, calls checkDynamicTimer(1000) and passes them to updatePointCemetery.
    ''' checkDataFolder runs even when no point matches, but nothing after the loop does.
    ''' </summary>
    Public Shared Sub blockErased(ByVal sender As Object, ByVal e As EventArgs)
        Dim erasedPointList As New List(Of BELVETECCogoPoint)
        If loading = False Then
            Dim firsthalf As Boolean = True
            checkDataFolder(firsthalf)
            Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Database = acDoc.Database
            Dim acDocEd As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
            Dim curBlock As BlockReference = sender

            Dim blockFound As Boolean = False
            For Each curPoint As BELVETECCogoPoint In pointList
                If curBlock.ObjectId.Handle.ToString = curPoint.objectIDBlock.Handle.ToString Then
                    blockFound = True
                    erasedPointList.Add(curPoint)
                    ' Each matching point gets its own transaction, opened without a document
                    ' lock. The commit is inside the Try, so a failed DBPoint open leaves nothing
                    ' committed for that point.
                    Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                        If curPoint.style.createCADPoint Then
                            Try
                                Dim curDBPoint As DBPoint = acTrans.GetObject(curPoint.objectIDPoint, OpenMode.ForWrite)
                                If Not curDBPoint Is Nothing Then
                                    curDBPoint.Erase()
                                End If
                                acTrans.Commit()
                            Catch ex As Exception

                            End Try
                        End If
                    End Using

                End If
            Next

            ' Removal is done after the loop so pointList is not changed while being enumerated.
            If blockFound Then
                For Each curPoint As BELVETECCogoPoint In erasedPointList
                    pointList.Remove(curPoint)
                Next
                checkDynamicTimer(1000)
                updatePointCemetery(erasedPointList)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Linear search over the survey strings of every group in pointGroupList, returning the first
    ''' with a matching GUID. If none matches, curSurveyString is returned unassigned, carrying its
    ''' type's default value.
    ''' </summary>
    Public Shared Function returnSurveyStringGUID(GUID As String) As BELVETECSurveyString
        Dim curSurveyString As BELVETECSurveyString
        For Each curPointGroup As BELVETECCogoPointGroup In pointGroupList
            For Each testSurveyString As BELVETECSurveyString In curPointGroup.surveyStringsList
                If testSurveyString.GUID = GUID Then
                    curSurveyString = testSurveyString
                    Return curSurveyString
                End If
            Next
        Next
        Return (curSurveyString)
    End Function
    ''' <summary>
    ''' Same search keyed on Code. When strings in several groups share a code, the one in the
    ''' earliest group in pointGroupList wins.
    ''' </summary>
    Public Shared Function returnSurveyString(ByVal curCode As String) As BELVETECSurveyString
        Dim curSurveyString As BELVETECSurveyString
        For Each curPointGroup As BELVETECCogoPointGroup In pointGroupList
            For Each testSurveyString As BELVETECSurveyString In curPointGroup.surveyStringsList
                If testSurveyString.Code = curCode Then
                    curSurveyString = testSurveyString
                    Return curSurveyString
                End If
            Next
        Next
        Return (curSurveyString)
    End Function
    ''' <summary>
    ''' Returns the first point in pointList whose rowID equals the argument, or Nothing when there
    ''' is none.
    ''' </summary>
    Public Shared Function returnCOGOPoint(rowID As String) As BELVETECCogoPoint
        For Each searchPoint As BELVETECCogoPoint In pointList
            If searchPoint.rowID = rowID Then
                Return searchPoint
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Compares only X and Y, each formatted by FormatNumber to 4 decimal places, so Z is ignored.
    ''' For example, X values 10.00004 and 10.00001 both give "10.0000" and count as the same, while
    ''' 10.00004 and 10.00006 give "10.0000" and "10.0001" and do not.
    ''' </summary>
    Shared Function isSameLocation(p1 As ardLibraries.BELVETECGeom.point, p2 As ardLibraries.BELVETECGeom.point) As Boolean
        If FormatNumber(p1.X, 4) = FormatNumber(p2.X, 4) Then
            If FormatNumber(p1.Y, 4) = FormatNumber(p2.Y, 4) Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Modified-event handler for point blocks. An erased block is passed to eraseBlock. Otherwise
    ''' the first point with the block's handle is added to editedPointsList. If that point has
    ''' moved beyond 4-decimal rounding, the new position is copied into the point and its dynamic
    ''' positions. Its core properties and symbols are then rebuilt, the DBPoint is moved, and
    ''' checkDynamicTimer(250) is requested.
    ''' </summary>
    Public Shared Sub blockModified(ByVal sender As Object, ByVal e As EventArgs)
        If loading = False Then
            If Not sender Is Nothing Then
                Dim curBlock As BlockReference = sender
                Dim bErased As Boolean = curBlock.IsErased
                If bErased Then
                    ' On the erase path editPointErase is set True, while the move path below sets
                    ' it False.
                    BELVETECCogoPointManager.editPointErase = True
                    BELVETECCogoPointManager.eraseBlock(sender)
                    BELVETECCogoPointManager.checkDynamicTimer(250)
                    Exit Sub
                End If
                ' Guards against re-entry while this handler updates points and the drawing.
                loading = True
                BELVETECCogoPointManager.editPointErase = False
                Dim firsthalf As Boolean = True
                BELVETECCogoPointManager.checkDataFolder(firsthalf)
                Dim blockRebuilt As Boolean = False
                Dim curXID As String = curBlock.ObjectId.Handle.ToString
                Dim cx As Double = curBlock.Position.X
                Dim cy As Double = curBlock.Position.Y
                Dim cz As Double = curBlock.Position.Z
                If bErased = False Then
                    If Not curBlock Is Nothing Then

                        For Each curPoint As BELVETECCogoPoint In pointList
                            If curXID = curPoint.objectIDBlock.Handle.ToString Then
                                ' Recorded before the location check, so the point lands in
                                ' editedPointsList even when the block's insertion point is
                                ' unchanged.
                                BELVETECCogoPointManager.editedPointsList.Add(curPoint)
                                blockRebuilt = True
                                ' An unmoved block ends the handler here with loading reset and no
                                ' timer request. For example, stored (100.00001, 50) and block
                                ' (100.00002, 50) both round to 100.0000 and count as unmoved.
                                If isSameLocation(curPoint.pointDetails, New ardLibraries.BELVETECGeom.point(cx, cy)) Then
                                    blockRebuilt = False
                                    loading = False
                                    Exit Sub
                                End If
                                'change point location

                                curPoint.pointDetails.X = curBlock.Position.X
                                curPoint.pointDetails.Y = curBlock.Position.Y
                                curPoint.pointDetails.Z = curBlock.Position.Z

                                ' With dynamic positioning, only a manually placed horizontal
                                ' location, where dynamicReference is False, takes the new X and
                                ' Y. A referenced one is left unchanged here.
                                If curPoint.useDynamicPosition Then
                                    'check all properties
                                    If curPoint.dynamicPosition.horizontal.dynamicReference = False Then
                                        'manual x/y
                                        curPoint.dynamicPosition.horizontal.pointLocation.X = curPoint.pointDetails.X
                                        curPoint.dynamicPosition.horizontal.pointLocation.Y = curPoint.pointDetails.Y
                                    End If
                                End If
                                ' The second-elevation position always follows the new X and Y,
                                ' whatever its dynamicReference setting.
                                If curPoint.useDynamicPositionSecondElevation Then
                                    'force secondary to match position
                                    curPoint.dynamicPositionSecondElevation.horizontal.pointLocation.X = curPoint.pointDetails.X
                                    curPoint.dynamicPositionSecondElevation.horizontal.pointLocation.Y = curPoint.pointDetails.Y
                                End If
                                ' Core properties are rebuilt only after every location field is
                                ' updated, and then the multi-point symbols are refreshed from
                                ' them.
                                curPoint.setupCoreProperties()
                                AJEBMultiPointSymbolManager.CreateOrUpdateForPoint(curPoint)
                                If curPoint.style.createCADPoint Then
                                    Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                                    Dim acCurDb As Database = acDoc.Database
                                    Dim acDocEd As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
                                    Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                                        Try
                                            Dim curDBPoint As DBPoint = acTrans.GetObject(curPoint.objectIDPoint, OpenMode.ForWrite)
                                            If Not curDBPoint Is Nothing Then
                                                Dim p1 As New Point3d(curDBPoint.Position.X, curDBPoint.Position.Y, curDBPoint.Position.Z)
                                                ' The displacement is the vector from the DBPoint's
                                                ' current position to the point's new location, so
                                                ' the DBPoint lands on the block position, including
                                                ' Z.
                                                Dim translateVector As Vector3d = p1.GetVectorTo(New Point3d(curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z))
                                                curDBPoint.TransformBy(Matrix3d.Displacement(translateVector))
                                            End If
                                        Catch ex As Exception

                                        End Try
                                        ' Commit is outside the Try, so it runs even if the
                                        ' DBPoint could not be opened, in which case nothing was
                                        ' changed.
                                        acTrans.Commit()
                                    End Using

                                End If

                                ' Only the first point matching the handle is updated; later
                                ' entries with the same block handle are not.
                                Exit For
                            End If
                        Next
                    End If
                    ' Reaching here with blockRebuilt True means a matching point actually moved,
                    ' since the unmoved case has already exited.
                    If blockRebuilt = True Then
                        BELVETECCogoPointManager.checkDynamicTimer(250)
                    End If
                End If
                loading = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rewrites each attribute of the point's block from the style's formatted string for its tag.
    ''' When isSymbolOnly holds for the point's GUID, every attribute is hidden; otherwise each
    ''' attribute's visibility follows the display setting of its property. The whole call is
    ''' skipped while loading is set.
    ''' </summary>
    Public Shared Sub updatePointAttributes(curPoint As BELVETECCogoPoint)
        If loading = False Then
            loading = True
            Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Database = acDoc.Database
            Dim acDocEd As Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
            Try

                Using acDoc.LockDocument
                    Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()
                        Try
                            Dim curBlock As BlockReference = acTrans.GetObject(curPoint.objectIDBlock, OpenMode.ForWrite)
                            If Not curBlock Is Nothing Then
                                Dim curAttributes As Autodesk.AutoCAD.DatabaseServices.AttributeCollection = curBlock.AttributeCollection
                                Dim makeHidden As Boolean = BELVETECCogoPointUtilities.isSymbolOnly(curPoint.GUID)
                                For Each curID As ObjectId In curAttributes
                                    Dim curAtt As AttributeReference = TryCast(acTrans.GetObject(curID, OpenMode.ForWrite, False), AttributeReference)
                                    If Not curAtt Is Nothing Then
                                        Dim newText As String = curPoint.style.returnFormattedString(curAtt.Tag, False)
                                        ' An empty formatted string leaves the attribute's
                                        ' existing text in place rather than blanking it.
                                        If newText <> "" Then
                                            curAtt.TextString = newText
                                        End If
                                        If makeHidden = True Then
                                            curAtt.Visible = False
                                        Else
                                            Dim propertyName As String = curPoint.style.returnPropertyName(curAtt.Tag)
                                            curAtt.Visible = BELVETECPropertyDisplayManager.isPropertyVisible(propertyName)
                                        End If
                                    End If
                                    curAtt.Dispose()
                                Next
                            End If
                            curBlock.Dispose()
                        Catch ex As Exception

                        End Try
                        ' Commit is outside the inner Try, so any attribute changes made before an
                        ' exception are still committed.
                        acTrans.Commit()
                    End Using
                End Using
            Catch ex As Exception

            End Try


            ' Reached even after a failure, because the outer Catch swallows it, so the guard is
            ' always released here.
            loading = False
        End If
    End Sub
    ''' <summary>
    ''' List form of updatePointAttributes. It works in one transaction on the working database, and
    ''' each point runs in its own Try so one failure does not stop the rest. Nothing entries and
    ''' Civil 3D points are skipped. The document is locked only when frmStringTheory exists and is
    ''' visible.
    ''' </summary>
    Public Shared Sub updatePointAttributes(pointsToUpdate As List(Of BELVETECCogoPoint))
        Dim lockDoc As Boolean = False
        If Not formManager.frmStringTheory Is Nothing Then
            If formManager.frmStringTheory.Visible Then
                lockDoc = True
            End If
        End If
        ' Checked after the lock decision; when loading is already set the call returns without
        ' changing anything.
        If loading = True Then Exit Sub
        Try
            loading = True
            Dim acDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            Dim acCurDb As Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
            Dim acDocLock As DocumentLock = Nothing
            If lockDoc = True Then
                acDocLock = acDoc.LockDocument
            End If
            Using acTrans As Transaction = acCurDb.TransactionManager.StartTransaction()

                For Each curPoint In pointsToUpdate
                    Try
                        If Not curPoint Is Nothing Then
                            If curPoint.isCivil3D = False Then
                                Dim curBlock As BlockReference = acTrans.GetObject(curPoint.objectIDBlock, OpenMode.ForWrite)
                                If Not curBlock Is Nothing Then
                                    Dim modelSpaceID As ObjectId = curBlock.BlockTableRecord
                                    ' Blocks whose owner record ID is null are left untouched.
                                    If modelSpaceID.IsNull = False Then
                                        Dim curAttributes As AttributeCollection = curBlock.AttributeCollection
                                        Dim makeHidden As Boolean = BELVETECCogoPointUtilities.isSymbolOnly(curPoint.GUID)

                                        For Each curID As ObjectId In curAttributes
                                            Dim newText As String
                                            Dim refID As ObjectId = curID
                                            ' Null or erased attribute IDs are skipped before
                                            ' being opened.
                                            If Not refID.IsNull And Not refID.IsErased Then
                                                Dim curAtt As AttributeReference = TryCast(acTrans.GetObject(refID, OpenMode.ForWrite, False), AttributeReference)
                                                If Not curAtt Is Nothing Then
                                                    newText = curPoint.style.returnFormattedString(curAtt.Tag, False)
                                                    If newText <> "" Then
                                                        curAtt.TextString = newText
                                                    End If
                                                    If makeHidden = True Then
                                                        curAtt.Visible = False
                                                    Else
                                                        Dim propertyName As String = curPoint.style.returnPropertyName(curAtt.Tag)
                                                        curAtt.Visible = BELVETECPropertyDisplayManager.isPropertyVisible(propertyName)
                                                    End If
                                                End If
                                            End If
                                        Next
                                        ' Flags the block's graphics as modified so the new
                                        ' attribute text and visibility are redrawn.
                                        curBlock.RecordGraphicsModified(True)
                                    End If
                                End If
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                Next
                ' One commit covers every point, including changes made to a point before its own
                ' exception.
                acTrans.Commit()
            End Using
            ' The lock is released only after the transaction has been committed and disposed.
            If lockDoc Then
                Try
                    acDocLock.Dispose()
                Catch ex As Exception

                End Try
            End If
            loading = False
        Catch ex As Exception
            ' Resetting loading here keeps a failure from leaving later calls permanently blocked
            ' by the guard.
            loading = False
        End Try
    End Sub

End Class
