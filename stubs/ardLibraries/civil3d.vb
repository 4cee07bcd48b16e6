' Stand-in of the maker's library ardLibraries: Civil 3D COGO points and surfaces as the CAD stand-in holds them.
' A COGO point is a drawing point with XData "AECC_COGO": number, raw description (code), GUID; its user-defined
' properties are XData "AJEB_UDP" (name, value pairs). A point group is an Xrecord (name -> the numbers of its
' points) in the drawing's dictionary "AECC_POINT_GROUPS", known by its handle; "_All Points" holds every point.
' Civil 3D surfaces are the surfaces of zdat.mysurface marked isCivil3D.
Imports System.IO
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports point = ardLibraries.BELVETECGeom.point

Namespace ardLibraries

    Public Module AJEBC3DCogoPointUtils
        Private Const CogoApp As String = "AECC_COGO", UdpApp As String = "AJEB_UDP", UdpClassKey As String = "AJEB_UDP_CLASS"
        ''' <summary>Set while the plug-in itself changes points, so that the change events are not taken as edits.</summary>
        Public dynamicTimerOn As Boolean
        Public cogoPointErased As Boolean
        ''' <summary>Numbers of the points edited in the drawing since the plug-in last looked.</summary>
        Public editedPointsList As New List(Of String)
        ''' <summary>Whether the points' properties are copied to the Civil 3D points as user-defined properties.</summary>
        Public applyUDPS As Boolean = True
        Private Const GroupsKey As String = "AECC_POINT_GROUPS", AllPoints As String = "_All Points"
        ''' <summary>The numbers of the points last sent to the drawing, which updateC3DPointGroup puts in a group.</summary>
        Private lastSent As New List(Of Long)
        Private watched As New HashSet(Of Database)

        ''' <summary>Each COGO point of the current drawing with its data, inside one open transaction.</summary>
        Private Iterator Function cogoPoints(tr As Transaction, mode As OpenMode) As IEnumerable(Of Tuple(Of DBPoint, Long, String, String))
            Dim db = AcApp.DocumentManager.MdiActiveDocument.Database
            Dim ms = DirectCast(tr.GetObject(db.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord)
            For Each id As ObjectId In ms
                Dim p = TryCast(tr.GetObject(id, mode), DBPoint)
                Dim xd = If(p Is Nothing, Nothing, p.GetXDataForApplication(CogoApp))
                If xd Is Nothing Then Continue For
                Dim v = xd.AsArray()
                Yield Tuple.Create(p, Convert.ToInt64(v(1).Value), CStr(v(2).Value), CStr(v(3).Value))
            Next
        End Function

        Private Sub ensureApp(tr As Transaction, name As String)
            Dim db = AcApp.DocumentManager.MdiActiveDocument.Database
            Dim apps = DirectCast(tr.GetObject(db.RegAppTableId, OpenMode.ForWrite), RegAppTable)
            If apps.Has(name) Then Return
            Dim r As New RegAppTableRecord With {.Name = name}
            apps.Add(r) : tr.AddNewlyCreatedDBObject(r, True)
        End Sub

        Private Function cogoXData(number As Long, code As String, guid As String) As ResultBuffer
            Return New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, CogoApp), New TypedValue(DxfCode.ExtendedDataInteger32, CInt(number)),
                                    New TypedValue(DxfCode.ExtendedDataAsciiString, code), New TypedValue(DxfCode.ExtendedDataAsciiString, guid))
        End Function

        ''' <summary>A point's code is "code|GUID" where the plug-in passes its GUID along.</summary>
        Private Sub splitCode(p As point, ByRef code As String, ByRef guid As String)
            Dim parts = If(p.code, "").Split("|"c)
            code = parts(0) : guid = If(parts.Length > 1, parts(1), "")
        End Sub

        ''' <summary>Adds the points to the drawing as COGO points; a point without a number takes the next free one.</summary>
        Public Sub createCivil3DPoints(pts As List(Of point), Optional addToGroups As Boolean = False, Optional zoomTo As Boolean = False)
            setCogoPointDetails(pts, False, True)
        End Sub

        ''' <summary>Moves and recodes the COGO points of the same numbers, and adds those not in the drawing.</summary>
        Public Sub setCogoPointDetails(pts As List(Of point), updatePosition As Boolean, useNumbers As Boolean)
            Dim doc = AcApp.DocumentManager.MdiActiveDocument
            Using lock = doc.LockDocument(), tr = doc.Database.TransactionManager.StartTransaction()
                ensureApp(tr, CogoApp)
                Dim existing = cogoPoints(tr, OpenMode.ForWrite).GroupBy(Function(c) c.Item2).ToDictionary(Function(g) g.Key, Function(g) g.First.Item1)
                lastSent.Clear()
                Dim nextNumber = If(existing.Count = 0, 1L, existing.Keys.Max() + 1)
                Dim ms = DirectCast(tr.GetObject(doc.Database.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord)
                For Each p In pts
                    Dim code = "", guid = ""
                    splitCode(p, code, guid)
                    Dim number = If(useNumbers AndAlso p.pointNumber > 0, p.pointNumber, nextNumber)
                    Dim dbp As DBPoint = Nothing
                    If existing.TryGetValue(number, dbp) Then
                        If updatePosition Then dbp.Position = New Point3d(p.X, p.Y, p.Z)
                    Else
                        dbp = New DBPoint(New Point3d(p.X, p.Y, p.Z))
                        ms.AppendEntity(dbp) : tr.AddNewlyCreatedDBObject(dbp, True)
                        existing(number) = dbp
                    End If
                    dbp.XData = cogoXData(number, code, guid)
                    lastSent.Add(number)
                    nextNumber = Math.Max(nextNumber, number + 1)
                Next
                tr.Commit()
            End Using
            updateAllPointGroups()
        End Sub

        ''' <summary>The point groups of the drawing (name -> Xrecord of point numbers), made when missing.</summary>
        Private Function groupDictionary(tr As Transaction) As DBDictionary
            Dim db = AcApp.DocumentManager.MdiActiveDocument.Database
            Dim nod = DirectCast(tr.GetObject(db.NamedObjectsDictionaryId, OpenMode.ForWrite), DBDictionary)
            If nod.Contains(GroupsKey) Then Return DirectCast(tr.GetObject(nod.GetAt(GroupsKey), OpenMode.ForWrite), DBDictionary)
            Dim d As New DBDictionary
            nod.SetAt(GroupsKey, d) : tr.AddNewlyCreatedDBObject(d, True)
            Return d
        End Function
        Private Iterator Function groupRecords(tr As Transaction) As IEnumerable(Of Tuple(Of String, Xrecord))
            Dim db = AcApp.DocumentManager.MdiActiveDocument.Database
            If Not DirectCast(tr.GetObject(db.NamedObjectsDictionaryId, OpenMode.ForRead), DBDictionary).Contains(GroupsKey) Then Return
            For Each en As DBDictionaryEntry In groupDictionary(tr)
                Yield Tuple.Create(en.Key, DirectCast(tr.GetObject(en.Value, OpenMode.ForWrite), Xrecord))
            Next
        End Function
        Private Function members(rec As Xrecord) As List(Of Long)
            Return If(rec.Data Is Nothing, New List(Of Long), rec.Data.AsArray().Select(Function(v) Convert.ToInt64(v.Value)).ToList())
        End Function
        Private Sub setMembers(rec As Xrecord, numbers As IEnumerable(Of Long))
            rec.Data = New ResultBuffer(numbers.Distinct().Select(Function(n) New TypedValue(DxfCode.Int32, CInt(n))).ToArray())
        End Sub

        ''' <summary>Brings the point groups up to date: "_All Points" holds every COGO point (made when there are
        ''' points), and the other groups drop the numbers of points no longer in the drawing.</summary>
        Public Sub updateAllPointGroups()
            Dim doc = AcApp.DocumentManager.MdiActiveDocument
            Using lock = doc.LockDocument(), tr = doc.Database.TransactionManager.StartTransaction()
                Dim numbers = cogoPoints(tr, OpenMode.ForRead).Select(Function(c) c.Item2).ToList()
                If numbers.Count > 0 AndAlso Not groupRecords(tr).Any(Function(g) g.Item1 = AllPoints) Then
                    Dim r As New Xrecord
                    groupDictionary(tr).SetAt(AllPoints, r) : tr.AddNewlyCreatedDBObject(r, True)
                End If
                For Each g In groupRecords(tr).ToList()
                    setMembers(g.Item2, If(g.Item1 = AllPoints, numbers, members(g.Item2).Where(Function(n) numbers.Contains(n))))
                Next
                tr.Commit()
            End Using
        End Sub

        ''' <summary>The point groups as "name|handle".</summary>
        Public Function getPointGroups() As List(Of String)
            Dim doc = AcApp.DocumentManager.MdiActiveDocument
            Using lock = doc.LockDocument(), tr = doc.Database.TransactionManager.StartTransaction()
                Dim result = groupRecords(tr).Select(Function(g) g.Item1 & "|" & g.Item2.Handle.ToString()).ToList()
                tr.Commit()
                Return result
            End Using
        End Function

        ''' <summary>Puts the points last sent to the drawing in the point group of that handle.</summary>
        Public Sub updateC3DPointGroup(groupHandle As String)
            Dim doc = AcApp.DocumentManager.MdiActiveDocument
            Using lock = doc.LockDocument(), tr = doc.Database.TransactionManager.StartTransaction()
                Dim g = groupRecords(tr).FirstOrDefault(Function(x) x.Item2.Handle.ToString() = groupHandle)
                If g IsNot Nothing Then setMembers(g.Item2, members(g.Item2).Concat(lastSent))
                tr.Commit()
            End Using
        End Sub

        ''' <summary>Gives the COGO points the numbers of the points (as in the point list) and their codes.</summary>
        Public Sub updateC3DPointNameUsingPNNumbers(pts As List(Of point))
            setCogoPointDetails(pts, False, True)
        End Sub

        ''' <summary>The points of the point group of that handle: position, number and description ("code|GUID").</summary>
        Public Function getCogoPointsUsingHandle(groupHandle As String, useNumberAsPN As Boolean) As List(Of point)
            Dim doc = AcApp.DocumentManager.MdiActiveDocument
            Using lock = doc.LockDocument(), tr = doc.Database.TransactionManager.StartTransaction()
                Dim g = groupRecords(tr).FirstOrDefault(Function(x) x.Item2.Handle.ToString() = groupHandle)
                Dim inGroup = If(g Is Nothing, New List(Of Long), members(g.Item2))
                Dim result = cogoPoints(tr, OpenMode.ForRead).Where(Function(c) inGroup.Contains(c.Item2)).
                    Select(Function(c) New point(c.Item1.Position.X, c.Item1.Position.Y, c.Item1.Position.Z, If(c.Item4 = "", c.Item3, c.Item3 & "|" & c.Item4)) With {.pointNumber = c.Item2}).ToList()
                tr.Commit()
                Return result
            End Using
        End Function

        ''' <summary>Watches the drawing: COGO points changed while the plug-in is not changing them are listed in
        ''' editedPointsList, and an erased one sets cogoPointErased.</summary>
        Public Sub updateCogoPointHandlers()
            Dim db = AcApp.DocumentManager.MdiActiveDocument.Database
            If Not watched.Add(db) Then Return
            AddHandler db.ObjectModified, Sub(sender, e)
                                              Dim xd = If(TypeOf e.DBObject Is DBPoint, e.DBObject.GetXDataForApplication(CogoApp), Nothing)
                                              If xd Is Nothing OrElse dynamicTimerOn Then Return
                                              If e.DBObject.IsErased Then cogoPointErased = True
                                              Dim n = CStr(xd.AsArray()(1).Value)
                                              If Not editedPointsList.Contains(n) Then editedPointsList.Add(n)
                                          End Sub
        End Sub

        ''' <summary>Whether the selected object is a COGO point; if so its number and position (a point's name is its
        ''' number here, so useNumberAsPN gives the same).</summary>
        Public Function isCivil3DPoint(selected As SelectedObject, ByRef pointNumber As String, useNumberAsPN As Boolean, ByRef location As point) As Boolean
            Dim doc = AcApp.DocumentManager.MdiActiveDocument
            Using tr = doc.Database.TransactionManager.StartTransaction()
                Dim p = TryCast(tr.GetObject(selected.ObjectId, OpenMode.ForRead), DBPoint)
                Dim xd = If(p Is Nothing, Nothing, p.GetXDataForApplication(CogoApp))
                If xd Is Nothing Then Return False
                Dim v = xd.AsArray()
                pointNumber = CStr(v(1).Value)
                location = New point(p.Position.X, p.Position.Y, p.Position.Z, CStr(v(2).Value))
                Return True
            End Using
        End Function

        ''' <summary>The COGO point of that number, ObjectId.Null when there is none.</summary>
        Public Function GetC3DPointObjectIdByValue(number As Long, Optional includeErased As Boolean = False, Optional select1 As Boolean = False) As ObjectId
            Dim doc = AcApp.DocumentManager.MdiActiveDocument
            Using tr = doc.Database.TransactionManager.StartTransaction()
                Dim hit = cogoPoints(tr, OpenMode.ForRead).FirstOrDefault(Function(c) c.Item2 = number)
                Return If(hit Is Nothing, ObjectId.Null, hit.Item1.ObjectId)
            End Using
        End Function

        ''' <summary>The block of each code by the description key set: code=block lines of descriptionKeys.txt in the
        ''' common folder; a code without a key uses a block of its own name.</summary>
        Public Function getCodeBlockNameFromDKS(codes As List(Of String)) As Dictionary(Of String, String)
            Dim keys As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim f = modPublics.zdat.filePaths.commonFolder & "descriptionKeys.txt"
            If File.Exists(f) Then
                For Each ln In File.ReadAllLines(f)
                    Dim kv = ln.Split("="c)
                    If kv.Length = 2 Then keys(kv(0).Trim) = kv(1).Trim
                Next
            End If
            Dim result As New Dictionary(Of String, String)
            For Each c In codes.Distinct()
                result(c) = If(keys.ContainsKey(c), keys(c), c)
            Next
            Return result
        End Function

        ''' <summary>Whether the drawing holds the class of user-defined properties.</summary>
        Public ReadOnly Property doesUDPClassExist As Boolean
            Get
                Dim db = AcApp.DocumentManager.MdiActiveDocument.Database
                Using tr = db.TransactionManager.StartTransaction()
                    Return DirectCast(tr.GetObject(db.NamedObjectsDictionaryId, OpenMode.ForRead), DBDictionary).Contains(UdpClassKey)
                End Using
            End Get
        End Property

        ''' <summary>Stores the names of the user-defined properties in the drawing.</summary>
        Public Sub createUpdateUDPClass(propertyNames As List(Of String))
            Dim doc = AcApp.DocumentManager.MdiActiveDocument
            Using lock = doc.LockDocument(), tr = doc.Database.TransactionManager.StartTransaction()
                Dim nod = DirectCast(tr.GetObject(doc.Database.NamedObjectsDictionaryId, OpenMode.ForWrite), DBDictionary)
                Dim rec As New Xrecord With {.Data = New ResultBuffer(propertyNames.Select(Function(n) New TypedValue(DxfCode.Text, n)).ToArray())}
                nod.SetAt(UdpClassKey, rec) : tr.AddNewlyCreatedDBObject(rec, True)
                tr.Commit()
            End Using
        End Sub

        ''' <summary>Writes each list's properties onto the COGO point of the same GUID.</summary>
        Public Sub syncUDP(lists As List(Of AJEBCSDUDPList))
            Dim doc = AcApp.DocumentManager.MdiActiveDocument
            Using lock = doc.LockDocument(), tr = doc.Database.TransactionManager.StartTransaction()
                ensureApp(tr, UdpApp)
                Dim byGuid = cogoPoints(tr, OpenMode.ForWrite).Where(Function(c) c.Item4 <> "").GroupBy(Function(c) c.Item4).ToDictionary(Function(g) g.Key, Function(g) g.First.Item1)
                For Each l In lists
                    Dim p As DBPoint = Nothing
                    If l Is Nothing OrElse Not byGuid.TryGetValue(l.pointGUID, p) Then Continue For
                    Dim rb As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, UdpApp))
                    For Each u In l.properties
                        rb.Add(New TypedValue(DxfCode.ExtendedDataAsciiString, u.name))
                        rb.Add(New TypedValue(DxfCode.ExtendedDataAsciiString, Convert.ToString(u.value)))
                    Next
                    p.XData = rb
                Next
                tr.Commit()
            End Using
        End Sub
    End Module

    Public Class AJEBC3DSurfaceUtils
        Public Shared Function returnCivil3DSurfaces() As List(Of String)
            Return modPublics.zdat.mysurface.surfaces.Where(Function(s) s.isCivil3D).Select(Function(s) s.name).ToList()
        End Function

        ''' <summary>The Civil 3D surface of that name, made (empty) when it is not there.</summary>
        Public Shared Sub createUpdateC3DSurface(surfaceName As String)
            Dim i = modPublics.zdat.mysurface.add(surfaceName)
            modPublics.zdat.mysurface.surfaces(i - 1).isCivil3D = True
        End Sub

        ''' <summary>Rebuilds the surface from a breakline file: a line "Sx y z ..." starts a breakline, each
        ''' following "x y z" line continues it.</summary>
        Public Shared Sub addFLTFileToSurface(surfaceName As String, fileName As String)
            Dim pts As New List(Of point), lines As New List(Of BELVETECGeom.breakline)
            Dim index As New Dictionary(Of String, Integer)
            Dim last = -1
            For Each raw In File.ReadAllLines(fileName)
                Dim ln = raw.Trim
                If ln = "" OrElse ln.StartsWith("#") Then Continue For
                Dim starts = ln.StartsWith("S", StringComparison.OrdinalIgnoreCase)
                Dim v = If(starts, ln.Substring(1), ln).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim p As New point(Double.Parse(v(0)), Double.Parse(v(1)), Double.Parse(v(2)))
                Dim k = p.X & "|" & p.Y, n As Integer
                If Not index.TryGetValue(k, n) Then pts.Add(p) : n = pts.Count - 1 : index.Add(k, n)
                If Not starts AndAlso last >= 0 AndAlso last <> n Then lines.Add(New BELVETECGeom.breakline(last, n))
                last = n
            Next
            modPublics.zdat.mysurface.addSurface(surfaceName, pts, lines, True)
        End Sub

        ''' <summary>Adds the feature lines (their vertices, joined) to the surface as breaklines and triangulates it
        ''' again; when not updating, breaklines added before are replaced.</summary>
        Public Shared Sub addBreakslinesToSurface(surfaceName As String, lines As List(Of BELVETECGeom.featureLine), isUpdating As Boolean)
            Dim i = modPublics.zdat.mysurface.add(surfaceName)
            Dim s = modPublics.zdat.mysurface.getSurfaceByNo(i)
            If Not isUpdating Then s.breaklines.Clear()
            For Each l In lines
                For k = 0 To l.pointList.Count - 1
                    s.points.Add(l.pointList(k))
                    If k > 0 Then s.breaklines.Add(New BELVETECGeom.breakline(s.points.Count - 2, s.points.Count - 1))
                Next
            Next
            s.triangulate()
        End Sub

        ''' <summary>Draws the feature lines as 3D polylines on layer layerName, each tagged with its name.</summary>
        Public Shared Sub createFeatureLines(lines As List(Of BELVETECGeom.featureLine), layerName As String)
            Dim c As New AJEBCADEntityCreator
            c.create(lines.Where(Function(l) l.pointList.Count > 1).Select(Function(l) CType(New AJEBCADEntity_Polyline3D(l.pointList, layerName, l.name), iAJEBCADEntity)))
            c.closeAndCommit()
        End Sub
    End Class

End Namespace
