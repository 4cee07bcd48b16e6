' Builds and draws AutoCAD output from the visualisation data. Settings copied from the output
' form are held in shared fields, and those fields decide which entity descriptions go into
' CADEntities: line-marking ranges, sight lines from sight tables, and 3D objects placed as
' blocks. saveForm must run before setupEntities, because SightDistanceOutput is only assigned
' there and the sight-line path reads it. setupEntities clears and refills CADEntities, and
' drawEntities turns a list of entities into drawing objects. The geometry helpers chain segments
' into boundaries, offset a boundary through a temporary polyline, insert block definitions from
' external DWG files and turn 2D polylines into lightweight ones.
Imports ardLibraries

Partial Public Class AJEBCADUtilities
    ''' <summary>
    ''' Assigned only by saveForm; setupEntities reads its sightTableList and the sight-line
    ''' addCADEntity reads its visible and obstructed layer names.
    ''' </summary>
    Public Shared SightDistanceOutput As AJEBSDOutput
    ''' <summary>
    ''' Shared working list of entity descriptions, refilled by setupEntities through the
    ''' addCADEntity overloads and emptied by deleteALL.
    ''' </summary>
    Public Shared CADEntities As New List(Of AJEBCADEntity)
    ''' <summary>
    ''' These three output flags start True; saveForm forces a flag to False whenever its checkbox
    ''' is disabled.
    ''' </summary>
    Public Shared OutputLinemarking As Boolean = True
    Public Shared OutputSightDistance As Boolean = True
    Public Shared OutputObjects As Boolean = True
    Public Shared LineMarkingOutput As New List(Of AJEBLMOutput)
    Public Shared ObjectOutput As New List(Of BELVETECObjectOutput)
    Public Shared AutoUpdate As Boolean = False
    Public Shared FileLoaded As Boolean = False
    ''' <summary>
    ''' Emptied at the start of every drawEntities call.
    ''' </summary>
    Public Shared createdPolylineHandles As New List(Of String)

    ''' <summary>
    ''' Overwrites the shared settings instead of merging them: both output lists are cleared and
    ''' rebuilt from the grids, and a new SightDistanceOutput replaces the old one.
    ''' </summary>
    Public Shared Sub saveForm(ByVal myform As AJEBfrmVisCADOutput) 'This saves the settings made on the form to this main class
        '1.  Check Boxes
        AutoUpdate = myform.chkAutoUpdate.Checked
        ' A disabled checkbox counts as off whatever its Checked state, so a leftover tick on a
        ' disabled box cannot turn output on.
        If myform.chkLineMarking.Enabled = False Then
            OutputLinemarking = False
        Else
            OutputLinemarking = myform.chkLineMarking.Checked
        End If
        If myform.chkSightDistance.Enabled = False Then
            OutputSightDistance = False
        Else
            OutputSightDistance = myform.chkSightDistance.Checked
        End If
        If myform.chkObjects.Enabled = False Then
            OutputObjects = False
        Else
            OutputObjects = myform.chkObjects.Checked
        End If

        '2.  Sight Distance

        SightDistanceOutput = New AJEBSDOutput(myform.cboVisibleLayer.Text, myform.cboObstructedLayer.Text, myform.dgvSightTables)

        'Line Marking
        LineMarkingOutput.Clear()
        ' If the grid allows users to add rows, its blank new row is part of Rows and is passed to
        ' the constructor as well.
        For Each row As DataGridViewRow In myform.dgvLMTable.Rows
            ' Constructor argument order is cell 1, cell 2, then cell 0 last, so the grid's first
            ' column becomes the third argument.
            LineMarkingOutput.Add(New AJEBLMOutput(row.Cells(1).Value, row.Cells(2).Value, row.Cells(0).Value))
        Next
        'Objects
        ObjectOutput.Clear()
        For Each row As DataGridViewRow In myform.dgvObjTable.Rows
            ' Cells go in as 1, 2, 3, 0, 4, so the first grid column is the fourth constructor
            ' argument.
            ObjectOutput.Add(New BELVETECObjectOutput(row.Cells(1).Value, row.Cells(2).Value, row.Cells(3).Value, row.Cells(0).Value, row.Cells(4).Value))
        Next


    End Sub
    ''' <summary>
    ''' Removes every entity from CADEntities by iterating a snapshot copy, because removing items
    ''' from a List while For Each walks that same list throws. Remove drops one matching occurrence
    ''' per call, so a reference listed twice is also in the snapshot twice and both copies go. Only
    ''' the list changes here.
    ''' </summary>
    Private Shared Sub deleteALL()
        Dim tempCADEntities As New List(Of AJEBCADEntity)
        'Add a copy of the entity list to the temp list
        For Each ent As AJEBCADEntity In CADEntities
            tempCADEntities.Add(ent)
        Next
        For Each ent1 As AJEBCADEntity In tempCADEntities
            CADEntities.Remove(ent1)
        Next

    End Sub
    ''' <summary>
    ''' Builds a square window with half-width offset around the point. For example, point (100, 50)
    ''' with offset 20 gives corners (80, 30) and (120, 70). The offset is also passed on as
    ''' zoomWindow's third argument.
    ''' </summary>
    Public Shared Sub zoomToPoint(ByVal curPoint As ardLibraries.BELVETECGeom.point, ByVal offset As Double)
        Dim pt1, pt2 As New ardLibraries.BELVETECGeom.point
        'Calculate corner points
        pt1.X = curPoint.X - offset
        pt1.Y = curPoint.Y - offset
        pt2.X = curPoint.X + offset
        pt2.Y = curPoint.Y + offset
        BELVETECUtilities.zoomWindow(pt1, pt2, offset)

    End Sub
    ''' <summary>
    ''' Rebuilds CADEntities in a fixed order: line markings, then sight lines, then objects.
    ''' deleteEntities is called with False and "SightDistance" before deleteALL empties the list.
    ''' Each output type is skipped entirely when its flag is False.
    ''' </summary>
    Public Shared Sub setupEntities(Optional updateSightDistance As Boolean = True)
        Dim tmpSightDistanceTable As AJEBsightTable

        deleteEntities(False, "SightDistance")
        Call deleteALL()
        If OutputLinemarking Then
            For Each LMrange As BELVETECLineMarkingRange In BELVETECVisLinemarking.LineMarkingRanges
                ' Ranges flagged dontDisplay contribute no entities.
                If LMrange.dontDisplay = False Then
                    addCADEntity(LMrange)
                End If
            Next
        End If
        If OutputSightDistance Then
            For Each sightTable As BELVETECSightTableCADEntry In SightDistanceOutput.sightTableList
                If sightTable.outputCAD = True Then
                    ' Looks the table up by name; when none is found the entry is skipped
                    ' silently.
                    tmpSightDistanceTable = AJEBsightTableManager.returnSightTable(sightTable.name)
                    If Not tmpSightDistanceTable Is Nothing Then
                        ' With updateSightDistance False the table's existing sightCheck results
                        ' are reused without running the analysis again.
                        If updateSightDistance = True Then tmpSightDistanceTable.analyse(BELVETECVisualisation.visform.eyeVisualisation, False)
                        For Each curSightLine As SightLine In tmpSightDistanceTable.sightCheck
                            addCADEntity(curSightLine)
                        Next
                    End If
                End If
            Next
        End If
        If OutputObjects Then
            For Each obj As BELVETECObjectOutput In ObjectOutput
                If obj._Output Then
                    Try
                        ' The block file path is commonFolder & "Visualisation\Blocks\" & name &
                        ' ".dwg", so block "Sign" resolves to ...\Visualisation\Blocks\Sign.dwg.
                        ' Only AutoCAD runtime exceptions are logged and passed over; any other
                        ' exception leaves setupEntities.
                        addBlocktoDrawing(ardLibraries.modPublics.zdat.filePaths.commonFolder & "Visualisation\Blocks\" & obj._BlockName & ".dwg", obj._BlockName)
                    Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        ardLibraries.modStandardRoutines.debugPrintException(ex)

                    End Try

                End If
            Next
            ' Every visualisation object is offered to the object overload, which adds entities
            ' only for enabled output rows whose name matches the object's file name.
            For Each curObject As SolmeFenObject In AJEBclsVisObjects.ObjectList
                addCADEntity(curObject)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Scans the whole list without stopping at a match and returns True if any entity's _ID equals
    ''' the object's ID.
    ''' </summary>
    Private Shared Function ObjectExists(ByVal curObject As SolmeFenObject) As Boolean
        ObjectExists = False
        For Each curCADobject As AJEBCADEntity In CADEntities
            If curCADobject._ID = curObject.ID Then ObjectExists = True

        Next

    End Function

    ''' <summary>
    ''' Reads the DWG into a side database and copies it into the active drawing as a block
    ''' definition named blockName. Every existing reference to that block, nested ones included, is
    ''' then marked graphics-modified so it redraws. A missing file makes the call do nothing. The
    ''' document lock is needed because the database is changed from application context rather than
    ''' inside a command.
    ''' </summary>
    Public Shared Sub addBlocktoDrawing(fileName As String, blockName As String)

        Dim doc As Autodesk.AutoCAD.ApplicationServices.Document
        Dim db As Autodesk.AutoCAD.DatabaseServices.Database
        Dim Extdb As Autodesk.AutoCAD.DatabaseServices.Database
        If IO.File.Exists(fileName) Then
            doc = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            db = doc.Database
            ' The arguments request no default drawing contents and no document, giving an empty
            ' database that ReadDwgFile can fill.
            Extdb = New Autodesk.AutoCAD.DatabaseServices.Database(False, True)
            Using doc.LockDocument
                ' Arguments: share read access, allow code-page conversion, and an empty password.
                Extdb.ReadDwgFile(fileName, IO.FileShare.Read, True, "")
                Using t As Autodesk.AutoCAD.DatabaseServices.Transaction = db.TransactionManager.StartTransaction
                    Dim blocktable As Autodesk.AutoCAD.DatabaseServices.BlockTable
                    blocktable = t.GetObject(db.BlockTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead, False, True)
                    Dim IdBtr As Autodesk.AutoCAD.DatabaseServices.ObjectId
                    ' Insert returns the ObjectId of the block table record it created or
                    ' redefined; a Null id skips the refresh.
                    IdBtr = db.Insert(blockName, Extdb, True)

                    If IdBtr <> Autodesk.AutoCAD.DatabaseServices.ObjectId.Null Then
                        Dim BTR As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord
                        BTR = t.GetObject(IdBtr, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead, False, True)

                        ' directOnly False includes references nested inside other blocks, and
                        ' forceValidity True makes the returned ids valid.
                        Dim blockRefIds As Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection = BTR.GetBlockReferenceIds(False, True)
                        For Each eId As Autodesk.AutoCAD.DatabaseServices.ObjectId In blockRefIds
                            Dim br As Autodesk.AutoCAD.DatabaseServices.BlockReference = t.GetObject(eId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite, False, True)
                            ' Flags each reference so its display is regenerated from the new
                            ' definition.
                            br.RecordGraphicsModified(True)
                        Next
                    End If
                    t.Commit()
                End Using
                Extdb.Dispose()
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Copies the layer, block name and rotate flag from newEnt onto every ObjectOutput row whose
    ''' _ObjectName equals sourceEnt's. Several matching rows are all updated, and no match changes
    ''' nothing.
    ''' </summary>
    Private Shared Sub updateBlockCADEntity(ByVal sourceEnt As BELVETECObjectOutput, ByVal newEnt As BELVETECObjectOutput)

        For Each CADObject As BELVETECObjectOutput In ObjectOutput
            If CADObject._ObjectName = sourceEnt._ObjectName Then
                CADObject._Layer = newEnt._Layer
                CADObject._BlockName = newEnt._BlockName
                CADObject._Rotate = newEnt._Rotate
            End If
        Next


    End Sub
    ''' <summary>
    ''' Compares only the file-name part of the object's path with _ObjectName, so
    ''' "C:\models\tree.obj" matches a row named "tree.obj". One entity is made per matching enabled
    ''' row, so duplicate rows give duplicate entities. The insertion point is shifted by XTransform
    ''' and YTransform with Z fixed at 0.
    ''' </summary>
    Private Shared Sub addCADEntity(ByVal curObject As SolmeFenObject)
        For Each CADObject As BELVETECObjectOutput In ObjectOutput
            If CADObject._ObjectName = IO.Path.GetFileName(curObject.Filename) And CADObject._Output = True Then
                Dim objEnt As New AJEBCADEntity
                objEnt._Type = "3dObject"
                objEnt._Layer = CADObject._Layer
                objEnt._BlockName = CADObject._BlockName
                objEnt._ID = curObject.ID
                objEnt._PointList.Add(New ardLibraries.BELVETECGeom.point(curObject.InsertionX + BELVETECVisLocalMVSettings.XTransform, curObject.InsertionY + BELVETECVisLocalMVSettings.YTransform, 0))
                ' Without _Rotate the entity keeps its default rotation.
                If CADObject._Rotate Then
                    objEnt._Rotation = curObject.currentRotation
                End If
                CADEntities.Add(objEnt)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Walks consecutive segment pairs and keeps one boundary going while a segment's end X exactly
    ''' equals the next segment's start X. Only X is compared. Any other pair starts a new boundary,
    ''' which is appended to coordList before it gets points. The first boundary is therefore listed
    ''' up front and can stay empty, and one segment alone yields a single empty boundary.
    ''' </summary>
    Public Shared Sub addToBoundaryList(ByRef MySegments As List(Of ardLibraries.BELVETECGeom.segment), ByRef boundaryClass As cls3DBoundaryList)

        Dim counter1 As Integer
        Dim MyCount As Integer = 0
        Dim CurrentBoundary As New cls3DBoundary0
        CurrentBoundary.closed = True
        CurrentBoundary.area = 10
        boundaryClass.coordList.Add(CurrentBoundary)
        Dim BackStop As Boolean = False
        Dim SeenP1 As Boolean
        SeenP1 = False
        ' Stops at Count - 2 because each step reads the following segment, so the last segment is
        ' only handled after the loop.
        For counter1 = 0 To MySegments.Count - 2
            Try
                If MySegments(counter1).P1.X = MySegments(counter1 + 1).P0.X Then
                    If SeenP1 = True Then
                        'End Boundary
                        CurrentBoundary.addAPoint(New ardLibraries.clsXYPoint(MySegments(counter1).P0.X, MySegments(counter1).P0.Y))
                        CurrentBoundary.addAPoint(New ardLibraries.clsXYPoint(MySegments(counter1).P1.X, MySegments(counter1).P1.Y))
                        MyCount = MyCount + 1
                        SeenP1 = False
                    Else
                        If BackStop = False Then
                            ' A gap of 0.255 or less between this segment's start and the next
                            ' segment's end sets BackStop and skips this segment. The next chained
                            ' segment then clears BackStop and sets SeenP1 without being added,
                            ' and the one after that is added. For example, starts and ends 0.224
                            ' apart, such as (0,0) and (0.1,0.2), drop two segments.
                            If BELVETECUtilities.DistanceBetween(MySegments(counter1).P0.X, MySegments(counter1).P0.Y, MySegments(counter1 + 1).P1.X, MySegments(counter1 + 1).P1.Y) > 0.255 Then
                                'Add point to boundaryList
                                CurrentBoundary.addAPoint(New ardLibraries.clsXYPoint(MySegments(counter1).P0.X, MySegments(counter1).P0.Y))
                                CurrentBoundary.addAPoint(New ardLibraries.clsXYPoint(MySegments(counter1).P1.X, MySegments(counter1).P1.Y))
                                MyCount = MyCount + 1
                            Else
                                BackStop = True
                            End If
                        Else
                            BackStop = False
                            SeenP1 = True

                        End If
                    End If
                Else
                    ' Every new boundary gets closed True and area 10, like the first one, and
                    ' MyCount restarts so the final append depends only on the current boundary.
                    CurrentBoundary = New ardLibraries.cls3DBoundary0
                    CurrentBoundary.closed = True
                    CurrentBoundary.area = 10
                    BackStop = False
                    boundaryClass.coordList.Add(CurrentBoundary)
                    MyCount = 0

                End If
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
            End Try
        Next
        ' Appends the last segment only if the current boundary already received points.
        If MyCount > 0 Then
            CurrentBoundary.addAPoint(New ardLibraries.clsXYPoint _
                (MySegments(MySegments.Count - 1).P0.X, MySegments(MySegments.Count - 1).P0.Y))
            CurrentBoundary.addAPoint(New ardLibraries.clsXYPoint _
                (MySegments(MySegments.Count - 1).P1.X, MySegments(MySegments.Count - 1).P1.Y))
        End If


    End Sub
    ''' <summary>
    ''' Builds a closed lightweight polyline from the boundary's points, offsets it, and returns the
    ''' vertices of the first resulting curve as a new closed boundary with area 10. Bulges are not
    ''' carried over. Every exception is swallowed, so a failure returns an empty or partial
    ''' boundary. The polyline is never appended to model space.
    ''' </summary>
    Public Shared Function offsetPointCollection(bdy As ardLibraries.cls3DBoundary0, ByVal offsetAmount As Double) As ardLibraries.cls3DBoundary0

        Dim doc As Autodesk.AutoCAD.ApplicationServices.Document
        Dim Ctr As Integer
        doc = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
        Dim db As Autodesk.AutoCAD.DatabaseServices.Database
        db = doc.Database

        Dim ptCollection As New Autodesk.AutoCAD.Geometry.Point3dCollection
        ptCollection = bdy.makepointscollection
        Dim returnBoundary As New ardLibraries.cls3DBoundary0
        returnBoundary.closed = True
        returnBoundary.area = 10

        Try
            Using dl As Autodesk.AutoCAD.ApplicationServices.DocumentLock = doc.LockDocument
                Using t As Autodesk.AutoCAD.DatabaseServices.Transaction = db.TransactionManager.StartTransaction
                    Dim bt As Autodesk.AutoCAD.DatabaseServices.BlockTable
                    bt = t.GetObject(db.BlockTableId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                    Dim btr As Autodesk.AutoCAD.DatabaseServices.BlockTableRecord
                    btr = t.GetObject(bt(Autodesk.AutoCAD.DatabaseServices.BlockTableRecord.ModelSpace), Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)

                    Dim pline As New Autodesk.AutoCAD.DatabaseServices.Polyline
                    Using pline

                        For Each pt As Autodesk.AutoCAD.Geometry.Point3d In ptCollection
                            pline.AddVertexAt(Ctr, New Autodesk.AutoCAD.Geometry.Point2d(pt.X, pt.Y), 0.0, 0.0, 0.0)
                            Ctr = Ctr + 1

                        Next
                        pline.Closed = True
                        Dim clockwise As Integer
                        ' The sign is chosen from the winding so that a given sign of offsetAmount
                        ' means the same side whatever the vertex order. For example, 0.5 stays
                        ' 0.5 when clockwise is 1 and becomes -0.5 otherwise, while -0.5 goes the
                        ' opposite way.
                        Call polyWindingNumber(pline, clockwise)
                        If offsetAmount < 0 Then
                            offsetAmount = Math.Abs(offsetAmount)
                            If clockwise = 1 Then
                                offsetAmount = -offsetAmount
                            Else
                                offsetAmount = offsetAmount
                            End If
                        Else
                            offsetAmount = Math.Abs(offsetAmount)
                            If clockwise = 1 Then
                                offsetAmount = offsetAmount
                            Else
                                offsetAmount = -offsetAmount
                            End If
                        End If
                        ' GetOffsetCurves can return several curves; only the first is read, and
                        ' it is skipped if it is not a Polyline.
                        Dim curves As Autodesk.AutoCAD.DatabaseServices.DBObjectCollection = pline.GetOffsetCurves(offsetAmount)
                        Dim first As Boolean = True
                        For Each curve As Autodesk.AutoCAD.DatabaseServices.Entity In curves
                            If first = True Then
                                Dim newpline As New Autodesk.AutoCAD.DatabaseServices.Polyline
                                newpline = TryCast(curve, Autodesk.AutoCAD.DatabaseServices.Polyline)
                                Using newpline
                                    If Not newpline Is Nothing Then
                                        Dim NumVertices As Integer = newpline.NumberOfVertices
                                        For i As Integer = 0 To NumVertices - 1
                                            Dim pt As Autodesk.AutoCAD.Geometry.Point2d = newpline.GetPoint2dAt(i)
                                            returnBoundary.addAPoint(New ardLibraries.clsXYPoint(pt.X, pt.Y))
                                            Ctr = Ctr + 1
                                        Next
                                    End If
                                End Using
                                first = False
                            End If
                        Next

                        Try
                            pline.Erase()
                        Catch ex As Exception
                        End Try
                    End Using
                    t.Commit()
                End Using
            End Using
        Catch ex As Exception
        End Try
        Return returnBoundary


    End Function

    ''' <summary>
    ''' Uses the same segment-chaining walk as addToBoundaryList but builds AJEBCADEntity entries
    ''' directly in CADEntities, each marked closed, unhatched and offset. The first entity gets
    ''' +offset and every later one gets -offset. An entity is added at each X break even if it has
    ''' no points. Adding a point pair or setting BackStop also resets SeenP1, unlike the boundary
    ''' version.
    ''' </summary>
    Public Shared Sub addCADEntity(ByRef MySegments As List(Of ardLibraries.BELVETECGeom.segment), ByVal layerName As String, Optional ByVal offset As Double = 0.1)

        Dim counter1 As Integer
        Dim AJEBcurCADEntity As New AJEBCADEntity
        AJEBcurCADEntity._isClosed = True
        AJEBcurCADEntity._isHatched = False
        AJEBcurCADEntity._Type = ""
        AJEBcurCADEntity._Layer = layerName
        AJEBcurCADEntity._OffsetPoly = True
        AJEBcurCADEntity._Offset = offset
        Dim MyCount As Integer = 0
        Dim BackStop As Boolean = False
        Dim SeenP1 As Boolean
        SeenP1 = False
        For counter1 = 0 To MySegments.Count - 2
            Try
                If MySegments(counter1).P1.X = MySegments(counter1 + 1).P0.X Then
                    If SeenP1 = True Then
                        'End Boundary
                        AJEBcurCADEntity._PointList.Add(New ardLibraries.BELVETECGeom.point(MySegments(counter1).P0.X, MySegments(counter1).P0.Y))
                        AJEBcurCADEntity._PointList.Add(New ardLibraries.BELVETECGeom.point(MySegments(counter1).P1.X, MySegments(counter1).P1.Y))
                        MyCount = MyCount + 1
                        SeenP1 = False
                    Else
                        If BackStop = False Then
                            If BELVETECUtilities.DistanceBetween(MySegments(counter1).P0.X, MySegments(counter1).P0.Y, MySegments(counter1 + 1).P1.X, MySegments(counter1 + 1).P1.Y) > 0.255 Then
                                AJEBcurCADEntity._PointList.Add(New ardLibraries.BELVETECGeom.point(MySegments(counter1).P0.X, MySegments(counter1).P0.Y))
                                AJEBcurCADEntity._PointList.Add(New ardLibraries.BELVETECGeom.point(MySegments(counter1).P1.X, MySegments(counter1).P1.Y))
                                MyCount = MyCount + 1
                                SeenP1 = False
                            Else
                                BackStop = True
                                SeenP1 = False
                            End If
                        Else
                            BackStop = False
                            SeenP1 = True

                        End If
                    End If
                Else
                    CADEntities.Add(AJEBcurCADEntity)
                    AJEBcurCADEntity = New AJEBCADEntity
                    MyCount = 0
                    BackStop = False
                    AJEBcurCADEntity._isClosed = True
                    AJEBcurCADEntity._isHatched = False
                    AJEBcurCADEntity._Type = ""
                    AJEBcurCADEntity._Layer = layerName
                    AJEBcurCADEntity._OffsetPoly = True
                    AJEBcurCADEntity._Offset = -offset

                End If
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
            End Try
        Next
        ' Checks the point count rather than MyCount, so the final segment is appended whenever
        ' the current entity holds any points.
        If AJEBcurCADEntity._PointList.Count > 0 Then
            AJEBcurCADEntity._PointList.Add(New ardLibraries.BELVETECGeom.point(MySegments(MySegments.Count - 1).P0.X, MySegments(MySegments.Count - 1).P0.Y))
            AJEBcurCADEntity._PointList.Add(New ardLibraries.BELVETECGeom.point(MySegments(MySegments.Count - 1).P1.X, MySegments(MySegments.Count - 1).P1.Y))
            CADEntities.Add(AJEBcurCADEntity)
        End If

    End Sub
    ''' <summary>
    ''' Produces an open two-point entity shifted by XTransform and YTransform, on the obstructed or
    ''' the visible layer. SightDistanceOutput must already be set by saveForm.
    ''' </summary>
    Private Shared Sub addCADEntity(ByVal curSightLine As SightLine)
        Dim AJEBcurCADEntity As New AJEBCADEntity
        AJEBcurCADEntity._isClosed = False
        AJEBcurCADEntity._isHatched = False
        AJEBcurCADEntity._Type = "SightDistance"
        AJEBcurCADEntity._PointList.Add(New ardLibraries.BELVETECGeom.point(curSightLine.StartPoint.X + BELVETECVisLocalMVSettings.XTransform, curSightLine.StartPoint.Y + BELVETECVisLocalMVSettings.YTransform))
        AJEBcurCADEntity._PointList.Add(New ardLibraries.BELVETECGeom.point(curSightLine.EndPoint.X + BELVETECVisLocalMVSettings.XTransform, curSightLine.EndPoint.Y + BELVETECVisLocalMVSettings.YTransform))
        If curSightLine.Obstructed = True Then
            AJEBcurCADEntity._Layer = SightDistanceOutput._ObstructedLayer
        Else
            AJEBcurCADEntity._Layer = SightDistanceOutput._VisibleLayer
        End If
        ' Lines marked NotValid are built but never added.
        If curSightLine.NotValid = False Then CADEntities.Add(AJEBcurCADEntity)
    End Sub
    ''' <summary>
    ''' For each enabled output row whose _Style equals the range's style name, adds one closed,
    ''' hatched "LineMarking" entity per geometry part. Rows sharing a style give duplicates. Unlike
    ''' sight lines and objects, no XTransform or YTransform is added to these points.
    ''' </summary>
    Private Shared Sub addCADEntity(ByVal LMRange As BELVETECLineMarkingRange)
        For Each LMoutput As AJEBLMOutput In LineMarkingOutput
            Try
                If LMoutput._Style = LMRange.LineMarkingStyle.Name And LMoutput._Output = True Then
                    For Each rangePart As LMGeometryLIst In LMRange.RangeGeometry
                        Dim AJEBcurCADEntity As New AJEBCADEntity
                        AJEBcurCADEntity._PointList = rangePart.PointList
                        AJEBcurCADEntity._isClosed = True
                        AJEBcurCADEntity._Type = "LineMarking"
                        AJEBcurCADEntity._isHatched = True
                        AJEBcurCADEntity._Layer = LMoutput._Layer
                        CADEntities.Add(AJEBcurCADEntity)
                    Next
                End If
            Catch ex As Autodesk.AutoCAD.Runtime.Exception
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Only "3dObject" entities are checked. A matched entity has its first point reset to the
    ''' object's shifted insertion point, while rotation is left unchanged. An unmatched entity goes
    ''' to deleteEntity and is dropped from the list after the loop, since the list cannot change
    ''' during For Each.
    ''' </summary>
    Private Shared Sub removeDeletedObjectsandUpdateCoords()
        'Removes objects in the CADEntities List that can no longer be found in the ObjectList (e.g. have been removed from the table)
        'Also updates the coordinates of any CAD entities that occupy the same position in the table whose x, y position has changed from the CAD Entity.
        Try 'Remove any entries that no longer have a 3d object associated with them.
            Dim removeEntitiesList As New List(Of AJEBCADEntity) 'Temporary list of Entities that are no longer referenced in the 3DObjectList.
            Dim foundObject As Boolean
            For Each curCADEntity As AJEBCADEntity In CADEntities
                foundObject = False
                If curCADEntity._Type = "3dObject" Then
                    For Each visObject As SolmeFenObject In AJEBclsVisObjects.ObjectList
                        If visObject.ID = curCADEntity._ID Then
                            foundObject = True
                            curCADEntity._PointList.Item(0).X = visObject.InsertionX + BELVETECVisLocalMVSettings.XTransform
                            curCADEntity._PointList.Item(0).Y = visObject.InsertionY + BELVETECVisLocalMVSettings.YTransform
                        End If
                    Next
                    If foundObject = False Then
                        Try
                            deleteEntity(curCADEntity, curCADEntity._NotFound)
                        Catch ex As Autodesk.AutoCAD.Runtime.Exception
                        End Try

                        removeEntitiesList.Add(curCADEntity)
                    End If
                End If


            Next
            For Each Ent As AJEBCADEntity In removeEntitiesList
                CADEntities.Remove(Ent)
            Next
        Catch ex As Autodesk.AutoCAD.Runtime.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns a Polyline argument unchanged. A Polyline2d is converted, and its vertices are
    ''' copied into a fresh polyline with zero bulge and width, so arcs become straight chords and
    ''' the closed flag is not copied. Any other type or any exception returns Nothing, and the
    ''' transaction is disposed without Commit.
    ''' </summary>
    Public Shared Function returnStandardPolyline(ByVal obj As Autodesk.AutoCAD.DatabaseServices.DBObject) As Autodesk.AutoCAD.DatabaseServices.Polyline
        Dim sourceDB As Autodesk.AutoCAD.DatabaseServices.Database
        sourceDB = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
        Dim trans As Autodesk.AutoCAD.DatabaseServices.Transaction
        trans = sourceDB.TransactionManager.StartTransaction
        Using trans
            Dim ent As Autodesk.AutoCAD.DatabaseServices.Polyline
            ent = TryCast(obj, Autodesk.AutoCAD.DatabaseServices.Polyline)
            If Not ent Is Nothing Then
                Return ent
            End If
            Try
                Dim ent2d As Autodesk.AutoCAD.DatabaseServices.Polyline2d
                ent2d = TryCast(obj, Autodesk.AutoCAD.DatabaseServices.Polyline2d)
                If Not ent2d Is Nothing Then
                    Dim en2d As Autodesk.AutoCAD.DatabaseServices.Polyline2d = DirectCast(obj, Autodesk.AutoCAD.DatabaseServices.Polyline2d)
                    en2d.UpgradeOpen()
                    Using newentity As New Autodesk.AutoCAD.DatabaseServices.Polyline
                        newentity.ConvertFrom(en2d, False)
                        If Not newentity Is Nothing Then
                            Dim newline As New Autodesk.AutoCAD.DatabaseServices.Polyline
                            Dim NumVertices As Integer = newentity.NumberOfVertices
                            For i As Integer = 0 To NumVertices - 1
                                Dim pt As Autodesk.AutoCAD.Geometry.Point2d = newentity.GetPoint2dAt(i)
                                newline.AddVertexAt(i, pt, 0.0, 0.0, 0.0)
                            Next
                            Return newline
                        End If
                    End Using
                End If
            Catch ex As Exception
            End Try
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Draws entities in list order with createEntity and refreshes the screen once after all of
    ''' them rather than after each one.
    ''' </summary>
    Public Shared Sub drawEntities(belvetecTMPCADEntities As List(Of AJEBCADEntity))


        createdPolylineHandles.Clear()
        For Each curCADEntity As AJEBCADEntity In belvetecTMPCADEntities
            createEntity(curCADEntity)

        Next
        updateScreen()

    End Sub
End Class
