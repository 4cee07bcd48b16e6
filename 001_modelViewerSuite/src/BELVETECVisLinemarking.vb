' Keeps the model viewer's shared line-marking state in memory: lane lines, CAD layers mapped to
' marking styles and surfaces, and line-marking ranges whose Type is "Alignment" or "Polyline".
' Ranges come from an alignment text file, from CAD polylines on the configured layers, and from
' lane lines as dynamic ranges, while override ranges are rebuilt on each UpdateAll. UpdateAll
' loads the style of each displayed range and updates it; Draw then adds their meshes to the
' Eyeshot viewport, and RemoveLineMarking takes them out again. Lane lines, layer mappings and
' user-editable alignment ranges are saved in line-based text files in the data folder, each
' starting with its item count minus one. The report and grid routines read the same shared lists
' to fill DataGridViews.
Imports ardLibraries.modStandardRoutines
Imports devDept.Eyeshot.Entities
Imports Autodesk.AutoCAD
Imports ardLibraries
Imports ardLibraries.BELVETECGeom
Imports modelViewerSuite.BELVETECGlobal
Imports modelViewerSuite.BELVETECVisLocalMVSettings
Imports ardLibraries.modPublics
Imports ardLibraries.ardVectors
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics

Public Class BELVETECVisLinemarking
    ''' <summary>
    ''' Shared by every routine here and mixes alignment, polyline, dynamic and override ranges; the
    ''' Type, isDynamicPosition, isOverrideRegion and dontDisplay flags tell them apart.
    ''' </summary>
    Public Shared LineMarkingRanges As New List(Of BELVETECLineMarkingRange)
    ''' <summary>
    ''' Each entry maps a CAD layer to a line-marking style name and a surface name;
    ''' createRangesfromLayers turns it into polyline ranges.
    ''' </summary>
    Public Shared LineMarkingLayers As New List(Of AJEBLMLayer)
    Public Shared laneLines As New List(Of BELVETECVisLaneLine)
    ''' <summary>
    ''' Returns a name no other lane line uses, ignoring the entry whose guid matches so a lane line
    ''' keeps its own name. Example: if other lane lines are named "A" and "A (1)", input "A"
    ''' clashes and becomes "A (1)", clashes again and becomes "A (2)", which is returned.
    ''' </summary>
    Public Shared Function setUniqueNameLaneLine(ByVal name As String, ByVal guid As String) As String
        Dim namecopy As String = name
        Dim conflictFound As Boolean = False
        Dim nameInt As Integer = 0
        For i = 0 To laneLines.Count - 1
            If laneLines(i).name = name And laneLines(i).guid <> guid Then
                conflictFound = True
                nameInt += 1
                name = namecopy & " (" & nameInt & ")"
                ' Setting i to -1 makes Next restart the scan at 0, so each candidate suffix is
                ' checked against the whole list again.
                i = -1
            End If
        Next
        Return name
    End Function
    ''' <summary>
    ''' Rebuilds lane-line-driven marking. It drops the old dynamic ranges, clears the selection and
    ''' the line-marking meshes, re-analyses every sight table the lane lines refer to, then builds
    ''' auto line marking for each lane line. The steps sit in separate Try blocks, so a failure in
    ''' one still lets the later ones run.
    ''' </summary>
    Public Shared Sub updateAutoLineMarking(ByVal myVP As devDept.Eyeshot.Control.Design)
        'determine dynamic ranges in existing table and
        Try
            ' Dynamic ranges are gathered first and removed in a second loop because removing from
            ' a List inside its own For Each raises an exception.
            Dim dynamicRanges As New List(Of BELVETECLineMarkingRange)
            For Each lmr As BELVETECLineMarkingRange In LineMarkingRanges
                If lmr.isDynamicPosition = True Then
                    dynamicRanges.Add(lmr)
                End If
            Next
            For Each dr As BELVETECLineMarkingRange In dynamicRanges
                LineMarkingRanges.Remove(dr)
            Next
        Catch ex As Exception

        End Try
        Try
            BELVETECUtilities.UnselectAll(myVP)
        Catch ex As Exception

        End Try
        Try
            RemoveLineMarking(myVP)
        Catch ex As Exception

        End Try
        ' Names are collected without duplicates so each shared sight table is analysed only once,
        ' even when several lane lines use it.
        Dim sightTableList As New List(Of String)
        Try
            For Each lane As BELVETECVisLaneLine In laneLines
                ' A lane line whose sightTable1 or sightTable2 is Nothing raises here; the outer
                ' Catch logs it and the rest of the update is skipped.
                If sightTableList.Contains(lane.sightTable1.name) = False Then
                    sightTableList.Add(lane.sightTable1.name)
                End If
                If sightTableList.Contains(lane.sightTable2.name) = False Then
                    sightTableList.Add(lane.sightTable2.name)
                End If
            Next
            'Update sight tables:
            For Each s As String In sightTableList
                Dim nextTable As AJEBsightTable = AJEBsightTableManager.returnSightTable(s)
                If nextTable IsNot Nothing Then
                    nextTable.analyse(myVP, True)
                End If
            Next
            For Each lameine As BELVETECVisLaneLine In laneLines
                ' The object is not kept; only its constructor runs, once for each lane line.
                Dim newAJEBlm As BELVETECVisAutoLineMarking = New modelViewerSuite.BELVETECVisAutoLineMarking(lameine, False)
                'when using a single gap or explode flag, fix the actual location of dynamic regions
                'dynamic regions are used for other calculations (e.g. Pvmt Marking AOI)
                If lameine.explode = True Then
                    ' Freezes the dynamic ranges of an exploded lane line so that later uses see a
                    ' fixed offset instead of one that follows the lane line.
                    For Each lmr As BELVETECLineMarkingRange In BELVETECVisLinemarking.LineMarkingRanges
                        If lmr.isDynamicPosition = True And lmr.LaneLineGUID = lameine.guid Then
                            Try
                                ' Samples the position 0.01 past the range start, with the range
                                ' offset applied as addedOffset, and turns that point back into an
                                ' offset from the range's alignment. Example: a returned offset of
                                ' 3.2 plus an addedOffset of 0.5 gives a stored Offset of 3.7.
                                lmr.position.horizontal.chainage = lmr.StartChainage + 0.01
                                lmr.position.horizontal.addedOffset = lmr.Offset
                                Dim rposition As ardLibraries.BELVETECGeom.point = lmr.position.returnLocation(True)
                                lmr.Offset = LANTERIXApi.Alignments.returnOffset(lmr.AlignmentName, rposition.X, rposition.Y) + lmr.position.horizontal.addedOffset
                                ' Once cleared, the range counts as a normal range, so the next
                                ' call's removal of dynamic ranges no longer picks it up.
                                lmr.isDynamicPosition = False
                            Catch ex As Exception

                            End Try
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            debugPrintException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Writes laneLines in the order readLaneLines expects: count minus one, then for each lane
    ''' line its name, guid, linePosition block, start and end chainage, two sight table names and a
    ''' lane style name. A Nothing reference is written as an empty line so the number of lines per
    ''' lane line stays fixed.
    ''' </summary>
    Public Shared Sub writeLaneLines()
        Dim filename As String = zdat.filePaths.datafolder & "VisLaneLines.txt"
        Dim file As System.IO.StreamWriter
        Try
            file = New System.IO.StreamWriter(filename)
            ' Stored as count minus one so the reader can loop For j = 0 To that value; an empty
            ' list writes -1, and the reader then reads no lane lines.
            file.WriteLine(laneLines.Count - 1)
            For Each lameine As BELVETECVisLaneLine In laneLines
                file.WriteLine(lameine.name)
                file.WriteLine(lameine.guid)
                lameine.linePosition.write(file)
                file.WriteLine(lameine.startChainage)
                file.WriteLine(lameine.endChainage)
                If lameine.sightTable1 Is Nothing Then
                    file.WriteLine("")
                Else
                    file.WriteLine(lameine.sightTable1.name)
                End If
                If lameine.sightTable2 Is Nothing Then
                    file.WriteLine("")
                Else
                    file.WriteLine(lameine.sightTable2.name)
                End If
                If lameine.laneStyle Is Nothing Then
                    file.WriteLine("")
                Else
                    file.WriteLine(lameine.laneStyle.name)
                End If
            Next
            file.Close()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Replaces laneLines with the file's contents when the file exists; if it does not, the
    ''' current list is left untouched. On any error the list keeps the lane lines read so far, and
    ''' the message goes to refreshLog with errorsFound set.
    ''' </summary>
    Public Shared Sub readLaneLines(ByVal reCalcAnalysis As Boolean, Optional ByVal addLMRegions As Boolean = True)
        Dim filename As String = zdat.filePaths.datafolder & "VisLaneLines.txt"
        Try
            If IO.File.Exists(filename) Then
                laneLines.Clear()
                Dim file As System.IO.StreamReader = New System.IO.StreamReader(filename)
                ' Implicit String-to-Integer conversion; a non-numeric first line throws into the
                ' Catch below.
                Dim jmax As Integer = file.ReadLine
                For j = 0 To jmax
                    Dim newlameine As New BELVETECVisLaneLine
                    newlameine.name = file.ReadLine
                    newlameine.guid = file.ReadLine
                    ' linePosition reads its own block of lines, so it must stay between guid and
                    ' startChainage to match writeLaneLines.
                    newlameine.linePosition.read(file)
                    newlameine.startChainage = file.ReadLine
                    newlameine.endChainage = file.ReadLine
                    Try
                        ' ReadLine runs before the lookup, so the line is consumed even when the
                        ' lookup throws and the following reads stay aligned with the file.
                        newlameine.sightTable1 = AJEBsightTableManager.returnSightTable(file.ReadLine)
                    Catch ex As Exception
                    End Try
                    Try
                        newlameine.sightTable2 = AJEBsightTableManager.returnSightTable(file.ReadLine)
                    Catch ex As Exception
                    End Try
                    Try
                        newlameine.laneStyle = BELVETECVisLaneStyleManager.returnLaneStyle(file.ReadLine)
                    Catch ex As Exception
                    End Try
                    laneLines.Add(newlameine)
                    If addLMRegions = True Then
                        ' Runs only for its constructor; reCalcAnalysis is passed through
                        ' unchanged.
                        Dim newautoLM As New BELVETECVisAutoLineMarking(newlameine, reCalcAnalysis)
                    End If
                Next
                file.Close()
            End If
        Catch ex As Exception
            errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading lane lines: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first lane line whose name matches exactly, or Nothing when none does.
    ''' </summary>
    Public Shared Function returnLaneLine(ByVal name As String) As BELVETECVisLaneLine
        For Each lameine As BELVETECVisLaneLine In laneLines
            If lameine.name = name Then
                Return lameine
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Rebuilds every "Polyline" range from the lightweight and 2D polylines on each configured
    ''' layer of the active AutoCAD drawing. The old polyline ranges are removed first, so repeated
    ''' calls do not pile up duplicates. An error on one entity skips only that entity; an error for
    ''' a layer is logged and the next layer is tried.
    ''' </summary>
    Public Shared Sub createRangesfromLayers(ByRef myVP As devDept.Eyeshot.Control.Design)
        Try
            removePolylineRegions()
        Catch ex As Exception

        End Try
        For Each polyLayer As AJEBLMLayer In LineMarkingLayers
            Dim LayerEntites As New List(Of Autodesk.AutoCAD.DatabaseServices.DBObject)
            Try
                Dim doc As Autodesk.AutoCAD.ApplicationServices.Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                Dim db As Autodesk.AutoCAD.DatabaseServices.Database = Autodesk.AutoCAD.DatabaseServices.HostApplicationServices.WorkingDatabase
                Dim Ed As Autodesk.AutoCAD.EditorInput.Editor = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor
                ' Entity ids are gathered for the layer name stored in the mapping; each id is
                ' then opened for reading inside one transaction.
                Dim objIDCol As Autodesk.AutoCAD.DatabaseServices.ObjectIdCollection = BELVETECUtilities.GetEntitiesOnLayer(polyLayer._Layer)
                Using myTrans As Autodesk.AutoCAD.DatabaseServices.Transaction = db.TransactionManager.StartTransaction
                    For Each myobjID As Autodesk.AutoCAD.DatabaseServices.ObjectId In objIDCol
                        Try
                            Dim myCadObj As Autodesk.AutoCAD.DatabaseServices.DBObject = myTrans.GetObject(myobjID, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead)
                            Dim myPolyline As Autodesk.AutoCAD.DatabaseServices.Polyline = TryCast(myCadObj, Autodesk.AutoCAD.DatabaseServices.Polyline)
                            If myPolyline IsNot Nothing Then
                                ' The style is built from the layer's style name and then loaded;
                                ' the other constructor arguments are the same fixed values used
                                ' wherever a style is created in this class.
                                Dim newS As ARDLineMarkingStyle = New ARDLineMarkingStyle(polyLayer._Style, False, 3, 9, 0.1, "White", 0.3, 0.15)
                                newS.LoadStyle()
                                ' A polyline range runs from 0 to the polyline length at offset 0
                                ' with no alignment name; the report routines use LineLength for
                                ' it instead of chainages.
                                Dim newLMB As New BELVETECLineMarkingRange("Polyline", "", polyLayer._Surface, 0, myPolyline.Length, 0, newS, False, Nothing)
                                newLMB.PolyLineObject = TryCast(myCadObj, Autodesk.AutoCAD.DatabaseServices.Polyline)
                                newLMB.PolylineObjectID = myobjID
                                newLMB.LineLength = newLMB.PolyLineObject.Length

                                LineMarkingRanges.Add(newLMB)
                            Else
                                Try
                                    ' 2D polylines are converted to a lightweight Polyline so both
                                    ' kinds end up with the same range geometry.
                                    Dim my2dPolyline As Autodesk.AutoCAD.DatabaseServices.Polyline2d = TryCast(myCadObj, Autodesk.AutoCAD.DatabaseServices.Polyline2d)
                                    If my2dPolyline IsNot Nothing Then
                                        Dim myConvareaetimate As Autodesk.AutoCAD.DatabaseServices.Polyline2d = CType(myCadObj, Autodesk.AutoCAD.DatabaseServices.Polyline2d)
                                        ' UpgradeOpen switches the entity from read to write
                                        ' access inside the transaction before the conversion.
                                        myConvareaetimate.UpgradeOpen()
                                        Using myConvarea2e As New Autodesk.AutoCAD.DatabaseServices.Polyline
                                            myConvarea2e.ConvertFrom(myConvareaetimate, False)
                                            If myConvarea2e IsNot Nothing Then
                                                Dim newS As ARDLineMarkingStyle = New ARDLineMarkingStyle(polyLayer._Style, False, 3, 9, 0.1, "White", 0.3, 0.15)
                                                newS.LoadStyle()
                                                Dim newLMB As New BELVETECLineMarkingRange("Polyline", "", polyLayer._Surface, 0, myConvarea2e.Length, 0, newS, False, Nothing)

                                                ' Vertices are copied into a fresh polyline with
                                                ' bulge and widths set to 0, so any arc segments
                                                ' become straight chords; LineLength is taken from
                                                ' this copy.
                                                Dim newp As New Autodesk.AutoCAD.DatabaseServices.Polyline
                                                For j = 0 To myConvarea2e.NumberOfVertices - 1
                                                    Dim pt As Autodesk.AutoCAD.Geometry.Point2d = myConvarea2e.GetPoint2dAt(j)
                                                    newp.AddVertexAt(j, pt, 0, 0, 0)
                                                Next
                                                newLMB.PolyLineObject = newp
                                                newLMB.PolylineObjectID = myobjID
                                                newLMB.LineLength = newLMB.PolyLineObject.Length

                                                LineMarkingRanges.Add(newLMB)
                                                newp.Dispose()
                                            End If
                                            myConvarea2e.Dispose()
                                        End Using
                                    End If
                                    my2dPolyline.Dispose()
                                Catch ex As Exception

                                End Try
                            End If
                            myCadObj.Dispose()
                            myPolyline.Dispose()
                        Catch ex As Exception

                        End Try
                    Next
                End Using
            Catch ex As Exception
                errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading polyline line-marking: " & ex.Message)
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Collects every viewport entity whose EntityData is an MVSBase of type LineMarking, removes
    ''' them in a second pass, then updates and refreshes the viewport. Entities without such data
    ''' raise in the cast or the Type check and are skipped by the Catch.
    ''' </summary>
    Public Shared Sub RemoveLineMarking(ByVal myVP As devDept.Eyeshot.Control.Design)
        Dim lmeshes As New List(Of devDept.Eyeshot.Entities.Entity)
        For Each ent As devDept.Eyeshot.Entities.Entity In myVP.Entities
            Try
                Dim myMVSBase As MVSBase = ent.EntityData
                If myMVSBase.Type = MVSType.LineMarking Then
                    lmeshes.Add(ent)
                End If
            Catch ex As Exception

            End Try
        Next
        For Each mshToRemove As devDept.Eyeshot.Entities.Entity In lmeshes
            myVP.Entities.Remove(mshToRemove)
        Next
        myVP.Update()
        myVP.Refresh()
    End Sub
    ''' <summary>
    ''' Selects the viewport mesh at the same ordinal among line-marking meshes as the range with
    ''' this GUID has in LineMarkingRanges. It depends on both lists holding one entry per range, in
    ''' the same order.
    ''' </summary>
    Public Shared Sub SelectLineMarking(ByVal GUID As String, ByVal myVP As devDept.Eyeshot.Control.Design)
        Dim meshIndex As Integer = 0
        Dim GridSelIndex As Integer = 0
        BELVETECUtilities.UnselectAll(myVP)
        Dim myIndex As Integer = 0
        For Each lm As BELVETECLineMarkingRange In LineMarkingRanges
            ' No Exit For, so the last matching range wins. If nothing matches, GridSelIndex stays
            ' 0 and the first line-marking mesh is selected.
            If lm.GUID = GUID Then
                GridSelIndex = myIndex
            End If
            myIndex += 1
        Next
        For Each lm As devDept.Eyeshot.Entities.Entity In myVP.Entities
            ' Compares the full type name, so only plain Mesh entities are counted and subclasses
            ' are ignored.
            If lm.GetType.ToString = "devDept.Eyeshot.Entities.Mesh" Then
                Dim myMVSBase As MVSBase = lm.EntityData
                If myMVSBase.Type = MVSType.LineMarking Then
                    If meshIndex = GridSelIndex Then
                        lm.Selected = True
                    End If
                    meshIndex += 1
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Removes every range with this GUID, gathering them first so the list is not changed while it
    ''' is enumerated.
    ''' </summary>
    Public Shared Sub DeleteRegion(ByVal GUID As String)
        Dim lmeshes As New List(Of BELVETECLineMarkingRange)
        Try
            For Each ent As BELVETECLineMarkingRange In LineMarkingRanges
                If GUID = ent.GUID Then
                    lmeshes.Add(ent)
                End If
            Next
        Catch ex As Exception

        End Try
        For Each mshToRemove As BELVETECLineMarkingRange In lmeshes
            LineMarkingRanges.Remove(mshToRemove)
        Next
    End Sub
    ''' <summary>
    ''' Writes the layer mappings as count minus one followed by three lines per layer (layer,
    ''' style, surface), either to the given FileName or to the default file in the data folder.
    ''' </summary>
    Public Shared Sub saveLayerList(ByVal SetFileName As Boolean, Optional ByVal FileName As String = "")
        Dim datafilename As String
        If SetFileName = True Then
            datafilename = FileName
        Else
            datafilename = zdat.filePaths.datafolder & "VisLineMarkingByLayer.txt"
        End If
        Dim file As System.IO.StreamWriter
        file = New System.IO.StreamWriter(datafilename)
        file.WriteLine(LineMarkingLayers.Count - 1)
        For Each polyLayer As AJEBLMLayer In LineMarkingLayers
            file.WriteLine(polyLayer._Layer)
            file.WriteLine(polyLayer._Style)
            file.WriteLine(polyLayer._Surface)
        Next
        file.Close()
    End Sub
    ''' <summary>
    ''' Reads the format saveLayerList writes. The list is cleared only when the file exists, so a
    ''' missing file leaves the current mappings in place.
    ''' </summary>
    Public Shared Sub loadLayerList(ByVal SetFileName As Boolean, Optional ByVal FileName As String = "")
        Dim datafilename As String
        If SetFileName = True Then
            datafilename = FileName
        Else
            datafilename = zdat.filePaths.datafolder & "VisLineMarkingByLayer.txt"
        End If
        If System.IO.File.Exists(datafilename) = True Then
            Dim file As System.IO.StreamReader
            Dim j As Integer
            Dim imax As Integer
            file = New System.IO.StreamReader(datafilename)
            ' Clearing happens after the reader opens, so a file that cannot be opened throws
            ' before the existing mappings are lost.
            LineMarkingLayers.Clear()
            imax = file.ReadLine
            For j = 0 To imax
                Dim LayerName As String = file.ReadLine
                Dim LayerStyle As String = file.ReadLine
                Dim LayerSurface As String = file.ReadLine
                Dim newLMLayer As New AJEBLMLayer(LayerName, LayerStyle, LayerSurface)
                LineMarkingLayers.Add(newLMLayer)
            Next
            file.Close()
        End If
    End Sub
    ''' <summary>
    ''' Persists only alignment ranges that are neither dynamic nor overrides. Dynamic ranges are
    ''' recreated by updateAutoLineMarking, override ranges by UpdateAll, and polyline ranges by
    ''' createRangesfromLayers, so saving them would duplicate them on reload.
    ''' </summary>
    Public Shared Sub SaveList()
        Dim TempLine As New List(Of BELVETECLineMarkingRange)
        'copy all alignment ranges that aren't dynamic or override regions
        For Each ent As BELVETECLineMarkingRange In LineMarkingRanges
            If ent.Type = "Alignment" And ent.isDynamicPosition = False Then
                If ent.isOverrideRegion = False Then
                    TempLine.Add(ent)
                End If
            End If
        Next
        Dim datafilename As String = zdat.filePaths.datafolder & "VisLineMarking.txt"
        Dim i As Integer
        Try
            Dim file As System.IO.StreamWriter
            file = New System.IO.StreamWriter(datafilename)
            ' Count minus one, then six lines per range in the order LoadList reads them:
            ' alignment, start chainage, end chainage, style name, offset, surface.
            file.WriteLine(TempLine.Count - 1)
            For Each fra As BELVETECLineMarkingRange In TempLine
                file.WriteLine(fra.AlignmentName)
                file.WriteLine(fra.StartChainage)
                file.WriteLine(fra.EndChainage)
                file.WriteLine(fra.LineMarkingStyle.Name)
                file.WriteLine(fra.Offset)
                file.WriteLine(fra.SurfaceName)
            Next
            file.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Clears every range, including polyline and dynamic ones, then reads the six-line records
    ''' SaveList writes; a read error is logged and sets errorsFound.
    ''' </summary>
    Public Shared Sub LoadList(ByVal myVP As devDept.Eyeshot.Control.Design)
        LineMarkingRanges.Clear()
        Dim datafilename As String = zdat.filePaths.datafolder & "VisLineMarking.txt"
        Dim j As Integer
        Dim i As Integer
        Dim imax As Integer
        If System.IO.File.Exists(datafilename) = True Then
            Try
                Dim file As System.IO.StreamReader
                file = New System.IO.StreamReader(datafilename)
                imax = file.ReadLine
                For j = 0 To imax
                    Dim AlignmentName As String = file.ReadLine
                    Dim StartChainage As String = file.ReadLine
                    Dim EndChainage As String = file.ReadLine
                    Dim LMStyleName As String = file.ReadLine
                    Dim Offset As String = file.ReadLine
                    Dim SurfaceName As String = file.ReadLine
                    Dim newS As ARDLineMarkingStyle = New ARDLineMarkingStyle(LMStyleName, False, 3, 9, 0.1, "White", 0.3, 0.15)
                    newS.LoadStyle()
                    ' Chainages and offset are passed as the strings read from the file and
                    ' converted implicitly; only the constructor runs here, and the returned
                    ' object is not kept.
                    Dim newFramesRange As New BELVETECLineMarkingRange("Alignment", AlignmentName, SurfaceName, StartChainage, EndChainage, Offset, newS, False, Nothing)
                Next
                file.Close()
            Catch ex As Exception
                errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error loading line-marking data: " & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Overwrites the fields of every range with this GUID and then saves the whole list. The new
    ''' style is not loaded here; UpdateAll calls LoadStyle on each displayed range before updating
    ''' it.
    ''' </summary>
    Public Shared Sub EditRange(ByVal editGUID As String, ByVal AlignmentName As String, ByVal SurfaceName As String, ByVal StartChainage As Double, ByVal EndChainage As Double, ByVal Offset As Double, ByVal LMStyleName As String)
        Try
            For Each frame As BELVETECLineMarkingRange In LineMarkingRanges
                If editGUID = frame.GUID Then
                    frame.AlignmentName = AlignmentName
                    frame.SurfaceName = SurfaceName
                    frame.StartChainage = StartChainage
                    frame.EndChainage = EndChainage
                    frame.Offset = Offset
                    Dim newS As ARDLineMarkingStyle = New ARDLineMarkingStyle(LMStyleName, False, 3, 9, 0.1, "White", 0.3, 0.15)
                    frame.LineMarkingStyle = newS
                End If
            Next

        Catch ex As Exception
        End Try
        ' Called outside the Try, so the file is rewritten even when an edit fails partway.
        SaveList()
    End Sub
    ''' <summary>
    ''' Prepares every range for display. It unhides all ranges, drops the override ranges from the
    ''' last run and, when overrides are on, applies each override to the visible ranges and appends
    ''' what it produces. Each range that is still visible then has its style loaded and its Update
    ''' called.
    ''' </summary>
    Public Shared Sub UpdateAll()

        Dim overrideRegionsList As New List(Of BELVETECLineMarkingRange)
        Try
            For Each r As BELVETECLineMarkingRange In LineMarkingRanges
                Try
                    ' Resetting dontDisplay first means each call starts from an unhidden set,
                    ' whatever earlier override passes did.
                    If r.dontDisplay = True Then
                        r.dontDisplay = False
                    End If
                    If r.isOverrideRegion Then
                        overrideRegionsList.Add(r)
                    End If
                Catch ex As Exception
                    debugPrintException(ex)
                End Try

            Next
            'remove override regions from LMRange list, update array with override regions list again if applyoverrides is true
            For Each r As BELVETECLineMarkingRange In overrideRegionsList
                LineMarkingRanges.Remove(r)
            Next
            If BELVETECVisMarkingOverrideManager.applyOverrides = True Then
                ' New ranges are added after each override finishes, so a later override also
                ' receives the ranges created by earlier ones, as long as their dontDisplay is
                ' False.
                For Each mor As BELVETECVisMarkingOverride In BELVETECVisMarkingOverrideManager.markingOverridesList
                    Dim newOverrideRangesList As New List(Of BELVETECLineMarkingRange)
                    For Each r As BELVETECLineMarkingRange In LineMarkingRanges
                        If r.dontDisplay = False Then
                            ' The collected ranges are appended only after this inner loop,
                            ' because adding to LineMarkingRanges while enumerating it would raise
                            ' an exception.
                            mor.apply(r, newOverrideRangesList)
                        End If
                    Next
                    'for easy reference, add all override ranges to current LMRanges array
                    LineMarkingRanges.AddRange(newOverrideRangesList)
                Next
            End If
        Catch ex As Exception
            BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error displaying line-marking: " & ex.Message)
        End Try
        Try
            ' Hidden ranges are skipped, so only ranges left visible after the overrides get fresh
            ' geometry.
            For Each r As BELVETECLineMarkingRange In LineMarkingRanges
                Try
                    If r.dontDisplay = False Then
                        r.LineMarkingStyle.LoadStyle()
                        r.Update()
                    End If
                Catch ex As Exception
                    debugPrintException(ex)
                End Try
            Next
        Catch ex As Exception
            BELVETECVisLocalMVSettings.refreshLog.Add(DateTime.Now.ToShortTimeString & ": Error displaying line-marking: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Drops every range of Type "Polyline", gathering them first so the list is not changed while
    ''' it is enumerated.
    ''' </summary>
    Public Shared Sub removePolylineRegions()
        Dim i As Integer = 0
        Dim lmeshes As New List(Of BELVETECLineMarkingRange)
        For Each ent As BELVETECLineMarkingRange In LineMarkingRanges
            Try
                If ent.Type = "Polyline" Then
                    lmeshes.Add(ent)
                End If
            Catch ex As Exception
            End Try
        Next
        For Each mshToRemove As BELVETECLineMarkingRange In lmeshes
            LineMarkingRanges.Remove(mshToRemove)
        Next
    End Sub
    ''' <summary>
    ''' Drops every range tied to this alignment name whatever its type, including dynamic and
    ''' override ranges.
    ''' </summary>
    Public Shared Sub ClearTable(ByVal AlignmentName As String)
        Dim i As Integer = 0
        Dim lmeshes As New List(Of BELVETECLineMarkingRange)
        For Each ent As BELVETECLineMarkingRange In LineMarkingRanges
            Try
                If ent.AlignmentName = AlignmentName Then
                    lmeshes.Add(ent)
                End If
            Catch ex As Exception

            End Try
        Next
        For Each mshToRemove As BELVETECLineMarkingRange In lmeshes
            LineMarkingRanges.Remove(mshToRemove)
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds the layer grid with one row per mapping, using three combo-box cells for layer,
    ''' style and surface. Each cell's item list is filled before its value is set.
    ''' </summary>
    Public Shared Sub PopulateLMLayersDGV(ByRef myDGV As DataGridView, ByVal IncludeSurface As Boolean)
        Dim i As Integer = 0
        myDGV.Rows.Clear()
        For Each line As AJEBLMLayer In LineMarkingLayers
            Try
                myDGV.Rows.Add(New Object() {"Blank"})
                Dim DGVRow As DataGridViewRow = myDGV.Rows(myDGV.RowCount - 1)
                Dim cb0 As DataGridViewComboBoxCell = DirectCast(DGVRow.Cells(0), DataGridViewComboBoxCell)
                Dim cb1 As DataGridViewComboBoxCell = DirectCast(DGVRow.Cells(1), DataGridViewComboBoxCell)
                Dim cb2 As DataGridViewComboBoxCell = DirectCast(DGVRow.Cells(2), DataGridViewComboBoxCell)
                BELVETECUtilities.PopulateCADLayersDGV(cb0)
                BELVETECUtilities.PopulateLineMarkingStylesDGV(cb1)
                BELVETECUtilities.PopulateSurfaceListDGV(cb2)
                ' The layer is shown only if it exists in the drawing; otherwise the cell stays
                ' unset and the row is shaded light blue.
                If AJEBCADUtilities.layerExist(line._Layer) = True Then
                    DGVRow.Cells(0).Value = line._Layer
                Else
                    DGVRow.DefaultCellStyle.BackColor = Color.LightBlue
                End If
                Try
                    DGVRow.Cells(1).Value = line._Style
                Catch ex As Exception

                End Try
                Try
                    If IncludeSurface = True Then
                        DGVRow.Cells(2).Value = line._Surface
                    End If
                Catch ex As Exception

                End Try
            Catch ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' For each coverage style, adds a row with the summed polygon area of the first geometry of
    ''' every matching range, and a count of those ranges. Hidden ranges are included, and the grid
    ''' is not cleared first.
    ''' </summary>
    Public Shared Sub ReportCoverageTotals(ByRef myDGV As DataGridView)
        Dim coverageStyles As List(Of String) = BELVETECUtilities.PopulateCoverageLineMarkingStyles
        For Each styleName As String In coverageStyles
            Dim length As Double = 0
            Dim count As Integer = 0
            For Each line As BELVETECLineMarkingRange In LineMarkingRanges
                If line.LineMarkingStyle.Name = styleName Then
                    length += BELVETECUtilities.returnPolygonArea(line.RangeGeometry(0).PointList)
                    count += 1
                End If
            Next
            myDGV.Rows.Add(New Object() {"Blank"})
            Dim DGVRow As DataGridViewRow = myDGV.Rows(myDGV.RowCount - 1)
            DGVRow.Cells(0).Value = styleName
            DGVRow.Cells(1).Value = FormatNumber(length, 2)
            DGVRow.Cells(2).Value = count
        Next
    End Sub
    ''' <summary>
    ''' Adds one row per style name with the total marked length of its visible ranges. Polyline
    ''' ranges contribute LineLength; alignment ranges contribute the absolute chainage span, so a
    ''' range from 120 to 95 adds 25.
    ''' </summary>
    Public Shared Sub ReportLinearTotals(ByRef myDGV As DataGridView)
        Dim linearStyles As List(Of String) = BELVETECUtilities.PopulateLineMarkingStyles(False)
        For Each styleName As String In linearStyles
            Dim length As Double = 0
            For Each line As BELVETECLineMarkingRange In LineMarkingRanges
                If line.LineMarkingStyle.Name = styleName Then
                    If line.dontDisplay = False Then
                        If line.Type = "Polyline" Then
                            length += line.LineLength
                        Else
                            length += Math.Abs(line.EndChainage - line.StartChainage)
                        End If
                    End If
                End If
            Next
            myDGV.Rows.Add(New Object() {"Blank"})
            Dim DGVRow As DataGridViewRow = myDGV.Rows(myDGV.RowCount - 1)
            DGVRow.Cells(0).Value = styleName
            DGVRow.Cells(1).Value = FormatNumber(length, 2)
        Next
    End Sub
    ''' <summary>
    ''' Like ReportLinearTotals but counts only polyline ranges, and includes hidden ones.
    ''' </summary>
    Public Shared Sub ReportLinearPolyline(ByRef myDGV As DataGridView)
        Dim linearStyles As List(Of String) = BELVETECUtilities.PopulateLineMarkingStyles(True)
        For Each styleName As String In linearStyles
            Dim length As Double = 0
            For Each line As BELVETECLineMarkingRange In LineMarkingRanges
                If line.Type = "Polyline" And line.LineMarkingStyle.Name = styleName Then
                    length += line.LineLength
                End If
            Next
            myDGV.Rows.Add(New Object() {"Blank"})
            Dim DGVRow As DataGridViewRow = myDGV.Rows(myDGV.RowCount - 1)
            DGVRow.Cells(0).Value = styleName
            DGVRow.Cells(1).Value = FormatNumber(length, 2)
        Next
    End Sub
    ''' <summary>
    ''' Clears the grid and lists each visible, non-hatched alignment range with its style, absolute
    ''' chainage length, alignment, offset, and start and end chainage.
    ''' </summary>
    Public Shared Sub ReportLinearAlignment(ByRef myDGV As DataGridView)
        myDGV.Rows.Clear()
        For Each line As BELVETECLineMarkingRange In LineMarkingRanges
            If line.Type = "Alignment" And (line.LineMarkingStyle.Hatch = False) Then
                If line.dontDisplay = False Then
                    myDGV.Rows.Add(New Object() {"Blank"})
                    Dim DGVRow As DataGridViewRow = myDGV.Rows(myDGV.RowCount - 1)
                    DGVRow.Cells(0).Value = line.LineMarkingStyle.Name
                    DGVRow.Cells(1).Value = FormatNumber(Math.Abs(line.EndChainage - line.StartChainage), 2)
                    DGVRow.Cells(2).Value = line.AlignmentName
                    DGVRow.Cells(3).Value = line.Offset
                    DGVRow.Cells(4).Value = line.StartChainage
                    DGVRow.Cells(5).Value = line.EndChainage
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shows the user-editable ranges of one alignment, using the same filter as SaveList. Column 5
    ''' holds the GUID that EditRange and DeleteRegion match on.
    ''' </summary>
    Public Shared Sub PopulateRangesDGV(ByVal AlignmentName As String, ByRef myDGV As DataGridView)
        myDGV.Rows.Clear()
        For Each frame As BELVETECLineMarkingRange In LineMarkingRanges
            Try
                If frame.AlignmentName = AlignmentName And frame.isDynamicPosition = False Then
                    If frame.isOverrideRegion = False Then
                        myDGV.Rows.Add(New Object() {"Blank"})
                        Dim DGVRow As DataGridViewRow = myDGV.Rows(myDGV.RowCount - 1)
                        DGVRow.Cells(0).Value = frame.StartChainage
                        DGVRow.Cells(1).Value = frame.EndChainage
                        DGVRow.Cells(2).Value = frame.Offset
                        Dim cb1 As DataGridViewComboBoxCell = DirectCast(DGVRow.Cells(3), DataGridViewComboBoxCell)
                        BELVETECUtilities.PopulateSurfaceListDGV(cb1)
                        cb1.Value = frame.SurfaceName

                        Dim cb2 As DataGridViewComboBoxCell = DirectCast(DGVRow.Cells(4), DataGridViewComboBoxCell)
                        ARDLineMarkingStyle.PopulateLMStylesDGV(cb2)
                        cb2.Value = frame.LineMarkingStyle.Name
                        DGVRow.Cells(5).Value = frame.GUID
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Adds the meshes of every visible range to the viewport in a single AddRange. It neither
    ''' removes existing line-marking meshes nor refreshes the view; RemoveLineMarking handles
    ''' removal.
    ''' </summary>
    Public Shared Sub Draw(ByVal myVP As devDept.Eyeshot.Control.Design)
        Dim lmesh As New List(Of devDept.Eyeshot.Entities.Mesh)()
        For Each linerange As BELVETECLineMarkingRange In LineMarkingRanges
            If linerange.dontDisplay = False Then
                For Each msh As devDept.Eyeshot.Entities.Mesh In linerange.RegionList
                    Try
                        ' UBound is the last index, so a mesh needs at least three triangles to be
                        ' added; a Triangles array that is Nothing raises and is logged as an
                        ' error.
                        If UBound(msh.Triangles) > 1 Then
                            lmesh.Add(msh)
                        Else
                            refreshLog.Add("Null line-marking range not added.")
                        End If
                    Catch ex As Exception
                        errorsFound = True
                        refreshLog.Add("Error adding line-marking mesh: " & ex.Message)
                    End Try
                Next
            End If
        Next
        myVP.Entities.AddRange(lmesh)
    End Sub
End Class
