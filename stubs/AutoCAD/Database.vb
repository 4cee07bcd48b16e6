' Stand-in of the CAD host's Autodesk.AutoCAD.DatabaseServices core: an in-memory drawing with ids, transactions, tables and XData.
Imports System.Reflection
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Enum OpenMode
        ForRead = 0
        ForWrite = 1
        ForNotify = 2
    End Enum

    Public Structure Handle
        Public ReadOnly Property Value As Long
        Public Sub New(value As Long)
            _Value = value
        End Sub
        Public Overrides Function ToString() As String
            Return Value.ToString("X")
        End Function
        Public Shared Operator =(a As Handle, b As Handle) As Boolean
            Return a.Value = b.Value
        End Operator
        Public Shared Operator <>(a As Handle, b As Handle) As Boolean
            Return a.Value <> b.Value
        End Operator
    End Structure

    <Serializable> Public Structure ObjectId
        <NonSerialized> Friend db As Database
        Friend h As Long
        Friend Sub New(db As Database, h As Long)
            Me.db = db : Me.h = h
        End Sub
        Public Shared ReadOnly Property Null As ObjectId
            Get
                Return New ObjectId()
            End Get
        End Property
        Public ReadOnly Property IsNull As Boolean
            Get
                Return h = 0
            End Get
        End Property
        Public ReadOnly Property Handle As Handle
            Get
                Return New Handle(h)
            End Get
        End Property
        Public ReadOnly Property Database As Database
            Get
                Return db
            End Get
        End Property
        Friend ReadOnly Property Obj As DBObject
            Get
                Dim o As DBObject = Nothing
                If db IsNot Nothing Then db.objs.TryGetValue(h, o)
                Return o
            End Get
        End Property
        Public ReadOnly Property IsValid As Boolean
            Get
                Return Obj IsNot Nothing
            End Get
        End Property
        ''' <summary>In the drawing and not erased.</summary>
        Friend ReadOnly Property IsLive As Boolean
            Get
                Dim o = Obj
                Return o IsNot Nothing AndAlso Not o.IsErased
            End Get
        End Property
        Public ReadOnly Property IsErased As Boolean
            Get
                Dim o = Obj
                Return o IsNot Nothing AndAlso o.IsErased
            End Get
        End Property
        Public Shared Operator =(a As ObjectId, b As ObjectId) As Boolean
            Return a.h = b.h AndAlso (a.h = 0 OrElse a.db Is b.db)
        End Operator
        Public Shared Operator <>(a As ObjectId, b As ObjectId) As Boolean
            Return Not a = b
        End Operator
        Public Overrides Function Equals(o As Object) As Boolean
            Return TypeOf o Is ObjectId AndAlso Me = DirectCast(o, ObjectId)
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return h.GetHashCode()
        End Function
        ''' <summary>
        ''' This stub puts the handle in parentheses. AutoCAD's ObjectId.ToString shows the object's
        ''' in-memory id, not its handle.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "(" & h.ToString() & ")"
        End Function
    End Structure

    Public Class ObjectIdCollection
        Inherits ObjectModel.Collection(Of ObjectId)
        Implements IDisposable
        Public Sub New()
        End Sub
        Public Sub New(ids As ObjectId())
            If ids IsNot Nothing Then
                For Each i In ids : Add(i) : Next
            End If
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class DBObjectCollection
        Inherits ObjectModel.Collection(Of DBObject)
        Implements IDisposable
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Scale of annotations (1:Scale), for Database.Cannoscale.</summary>
    Public Class AnnotationScale
        Public Property Name As String = "1:1"
        Public Property PaperUnits As Double = 1
        Public Property DrawingUnits As Double = 1
        Public ReadOnly Property Scale As Double
            Get
                Return PaperUnits / DrawingUnits
            End Get
        End Property
    End Class

    Public Enum FindFileHint
        [Default] = 0
        FontFile = 1
        XRefDrawing = 7
    End Enum

    Public Class HostApplicationServices
        Private Shared _current As New HostApplicationServices()
        Private Shared _working As Database
        Public Shared ReadOnly Property Current As HostApplicationServices
            Get
                Return _current
            End Get
        End Property
        ''' <summary>The active document's drawing unless set otherwise.</summary>
        Public Shared Property WorkingDatabase As Database
            Get
                If _working IsNot Nothing Then Return _working
                Return ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database
            End Get
            Set(value As Database)
                _working = value
            End Set
        End Property
        ''' <summary>The full path of a file: as given, beside the drawing, or in the current folder; "" if none.</summary>
        Public Function FindFile(fileName As String, db As Database, hint As FindFileHint) As String
            Dim cands As New List(Of String) From {fileName}
            If db IsNot Nothing AndAlso Not String.IsNullOrEmpty(db.Filename) Then cands.Add(IO.Path.Combine(IO.Path.GetDirectoryName(IO.Path.GetFullPath(db.Filename)), IO.Path.GetFileName(fileName)))
            cands.Add(IO.Path.Combine(Environment.CurrentDirectory, IO.Path.GetFileName(fileName)))
            For Each c In cands
                If IO.File.Exists(c) Then Return IO.Path.GetFullPath(c)
            Next
            Return ""
        End Function
    End Class

    ''' <summary>An in-memory drawing. Objects are kept by handle; SaveAs/ReadDwgFile write and read a text file (one object a line).</summary>
    Public Class Database
        Implements IDisposable
        Friend objs As New Dictionary(Of Long, DBObject)
        Friend nextHandle As Long = 1
        Friend ids As New Dictionary(Of String, Long)
        Public ReadOnly Property TransactionManager As TransactionManager
        Public Property Filename As String = ""
        Public Property TileMode As Boolean = True
        Public Property Cannoscale As New AnnotationScale()
        Public Property Clayer As ObjectId

        Public Sub New()
            Me.New(True, True)
        End Sub
        Public Sub New(buildDefaultDrawing As Boolean, noDocument As Boolean)
            _TransactionManager = New TransactionManager(Me)
            If buildDefaultDrawing Then BuildDefault()
        End Sub
        Private Sub BuildDefault()
            Dim bt = NewTable(New BlockTable(), "BlockTable")
            bt.AddRecord(New BlockTableRecord() With {.Name = BlockTableRecord.ModelSpace})
            bt.AddRecord(New BlockTableRecord() With {.Name = BlockTableRecord.PaperSpace})
            Dim lt = NewTable(New LayerTable(), "LayerTable")
            Clayer = lt.AddRecord(New LayerTableRecord() With {.Name = "0"})
            NewTable(New RegAppTable(), "RegAppTable").AddRecord(New RegAppTableRecord() With {.Name = "ACAD"})
            NewTable(New TextStyleTable(), "TextStyleTable").AddRecord(New TextStyleTableRecord() With {.Name = "Standard"})
            Dim ltt = NewTable(New LinetypeTable(), "LinetypeTable")
            For Each n In {"ByBlock", "ByLayer", "Continuous"}
                ltt.AddRecord(New LinetypeTableRecord() With {.Name = n})
            Next
            Dim nod As New DBDictionary()
            ids("NOD") = AddObject(nod, ObjectId.Null).h
            Dim styles As New DBDictionary()
            nod.SetAt("ACAD_TABLESTYLE", styles)
            styles.SetAt("Standard", New TableStyle())
        End Sub
        Private Function NewTable(Of T As SymbolTable)(tbl As T, key As String) As T
            ids(key) = AddObject(tbl, ObjectId.Null).h
            Return tbl
        End Function
        Private Function IdOf(key As String) As ObjectId
            Dim h As Long
            Return If(ids.TryGetValue(key, h), New ObjectId(Me, h), ObjectId.Null)
        End Function
        Public ReadOnly Property BlockTableId As ObjectId
            Get
                Return IdOf("BlockTable")
            End Get
        End Property
        Public ReadOnly Property LayerTableId As ObjectId
            Get
                Return IdOf("LayerTable")
            End Get
        End Property
        Public ReadOnly Property RegAppTableId As ObjectId
            Get
                Return IdOf("RegAppTable")
            End Get
        End Property
        Public ReadOnly Property TextStyleTableId As ObjectId
            Get
                Return IdOf("TextStyleTable")
            End Get
        End Property
        Public ReadOnly Property LinetypeTableId As ObjectId
            Get
                Return IdOf("LinetypeTable")
            End Get
        End Property
        Public ReadOnly Property NamedObjectsDictionaryId As ObjectId
            Get
                Return IdOf("NOD")
            End Get
        End Property
        ''' <summary>Null while the model tab is current (TileMode True).</summary>
        Public ReadOnly Property PaperSpaceVportId As ObjectId
            Get
                Return If(TileMode, ObjectId.Null, IdOf("PaperVport"))
            End Get
        End Property
        Public ReadOnly Property CurrentSpaceId As ObjectId
            Get
                Return SymbolTable.Lookup(BlockTableId, If(TileMode, BlockTableRecord.ModelSpace, BlockTableRecord.PaperSpace))
            End Get
        End Property

        ''' <summary>Registers an object in the drawing under a new handle; the top transaction drops it again on Abort.</summary>
        Friend Function AddObject(o As DBObject, owner As ObjectId) As ObjectId
            If o.db IsNot Nothing Then Throw New Runtime.Exception(Runtime.ErrorStatus.AlreadyInDb)
            Dim h = nextHandle
            nextHandle += 1
            o.db = Me : o.h = h : o.ownerH = owner.h
            objs(h) = o
            Dim t = TransactionManager.TopTransaction
            If t IsNot Nothing Then t.AddNew(o)
            o.OnAdded()
            Return o.ObjectId
        End Function
        Friend Sub RemoveObject(o As DBObject)
            objs.Remove(o.h)
            Dim owner As DBObject = Nothing
            If objs.TryGetValue(o.ownerH, owner) Then owner.DropChild(o.ObjectId)
        End Sub
        Friend Function Find(Of T As DBObject)(id As ObjectId) As T
            Dim o As DBObject = Nothing
            If id.db Is Me Then objs.TryGetValue(id.h, o)
            Return TryCast(o, T)
        End Function

        ''' <summary>
        ''' This stub ignores createIfNotFound and identifier, so an unknown handle always throws.
        ''' In AutoCAD, createIfNotFound True gives an id for the handle instead.
        ''' </summary>
        Public Function GetObjectId(createIfNotFound As Boolean, objHandle As Handle, identifier As Integer) As ObjectId
            If objs.ContainsKey(objHandle.Value) Then Return New ObjectId(Me, objHandle.Value)
            Throw New Runtime.Exception(Runtime.ErrorStatus.UnknownHandle)
        End Function
        Public Function TryGetObjectId(objHandle As Handle, ByRef id As ObjectId) As Boolean
            If objs.ContainsKey(objHandle.Value) Then
                id = New ObjectId(Me, objHandle.Value)
                Return True
            End If
            id = ObjectId.Null
            Return False
        End Function

        ''' <summary>Copies the model space of another drawing into a block definition named blockName (replaced if there).</summary>
        Public Function Insert(blockName As String, source As Database, preserveSourceDatabase As Boolean) As ObjectId
            Dim bt = Find(Of BlockTable)(BlockTableId)
            Dim btr As BlockTableRecord
            If bt.Has(blockName) Then
                btr = Find(Of BlockTableRecord)(bt(blockName))
                For Each e In btr.ents.ToArray()
                    Dim o = Find(Of DBObject)(New ObjectId(Me, e))
                    If o IsNot Nothing Then o.Erase()
                Next
            Else
                btr = New BlockTableRecord() With {.Name = blockName}
                bt.Add(btr)
            End If
            Dim srcMs = source.Find(Of BlockTableRecord)(SymbolTable.Lookup(source.BlockTableId, BlockTableRecord.ModelSpace))
            For Each id As ObjectId In srcMs
                Dim copy = Drawing.CloneObject(id.Obj)
                btr.AppendEntity(CType(copy, Entity))
            Next
            Return btr.ObjectId
        End Function

        ''' <summary>Writes the drawing (committed state) to a text file of this stand-in: one object a line.</summary>
        Public Sub SaveAs(fileName As String, Optional version As Object = Nothing)
            Drawing.Save(Me, fileName)
            Me.Filename = fileName
        End Sub
        ''' <summary>Replaces the content of this drawing with the file written by SaveAs.</summary>
        Public Sub ReadDwgFile(fileName As String, share As IO.FileShare, allowCPConversion As Boolean, password As String)
            Drawing.Load(Me, fileName)
            Me.Filename = fileName
        End Sub
        Public Event ObjectModified As EventHandler(Of ObjectEventArgs)
        Friend Sub OnObjectModified(o As DBObject)
            RaiseEvent ObjectModified(Me, New ObjectEventArgs(o))
        End Sub
        ''' <summary>
        ''' This does nothing in this stub, while AutoCAD's Database.Dispose frees the drawing.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class TransactionManager
        Private ReadOnly db As Database
        Friend ReadOnly stack As New List(Of Transaction)
        Friend Sub New(db As Database)
            Me.db = db
        End Sub
        Public Function StartTransaction() As Transaction
            Dim t As New Transaction(db, Me)
            stack.Add(t)
            Return t
        End Function
        ''' <summary>
        ''' This stub returns an ordinary transaction that is pushed on the stack and becomes
        ''' TopTransaction. AutoCAD's open-close transaction stays off the transaction stack.
        ''' </summary>
        Public Function StartOpenCloseTransaction() As Transaction
            Return StartTransaction()
        End Function
        Public ReadOnly Property TopTransaction As Transaction
            Get
                Return If(stack.Count = 0, Nothing, stack(stack.Count - 1))
            End Get
        End Property
        ''' <summary>Tells the document that the drawing changed: the overrules draw what changed.</summary>
        Public Sub QueueForGraphicsFlush()
            Drawing.RaiseChanged(db)
        End Sub
    End Class

    ''' <summary>Commit keeps the changes; Abort (or Dispose without Commit) puts back every object opened for write and drops the new ones.</summary>
    Public Class Transaction
        Implements IDisposable
        Private ReadOnly db As Database
        Private ReadOnly tm As TransactionManager
        Friend ReadOnly added As New List(Of DBObject)
        Friend ReadOnly addedSet As New HashSet(Of DBObject)
        Friend Sub AddNew(o As DBObject)
            If addedSet.Add(o) Then added.Add(o)
        End Sub
        Friend ReadOnly snaps As New Dictionary(Of DBObject, Object())
        Private done As Boolean
        Friend Sub New(db As Database, tm As TransactionManager)
            Me.db = db : Me.tm = tm
        End Sub
        ''' <summary>
        ''' Any unfinished transaction may open objects here, and forceOpenOnLockedLayer is ignored.
        ''' AutoCAD opens objects only through the top transaction and throws when an entity on a
        ''' locked layer is opened for write without force.
        ''' </summary>
        Public Function GetObject(id As ObjectId, mode As OpenMode, Optional openErased As Boolean = False, Optional forceOpenOnLockedLayer As Boolean = False) As DBObject
            If done Then Throw New Runtime.Exception(Runtime.ErrorStatus.NotTopTransaction)
            If id.IsNull Then Throw New Runtime.Exception(Runtime.ErrorStatus.NullObjectId)
            Dim o = id.Obj
            If o Is Nothing Then Throw New Runtime.Exception(Runtime.ErrorStatus.UnknownHandle)
            If o.IsErased AndAlso Not openErased Then Throw New Runtime.Exception(Runtime.ErrorStatus.WasErased)
            o.openedBy = Me
            If mode = OpenMode.ForWrite Then Snap(o)
            o.writeEnabled = (mode = OpenMode.ForWrite)
            Return o
        End Function
        Friend Sub Snap(o As DBObject)
            If done Then
                ' Opened in a transaction that has ended: the one now running keeps the copy.
                If tm.TopTransaction IsNot Nothing Then tm.TopTransaction.Snap(o)
                Return
            End If
            If o.db Is Nothing OrElse snaps.ContainsKey(o) OrElse addedSet.Contains(o) Then Return
            snaps(o) = Drawing.Snapshot(o)
        End Sub
        Public Sub AddNewlyCreatedDBObject(o As DBObject, add As Boolean)
            If add AndAlso o.db Is db Then AddNew(o)
        End Sub
        Public Sub Commit()
            If done Then Return
            done = True
            tm.stack.Remove(Me)
            Dim outer = tm.TopTransaction
            If outer IsNot Nothing Then
                For Each kv In snaps
                    If Not outer.snaps.ContainsKey(kv.Key) AndAlso Not outer.addedSet.Contains(kv.Key) Then outer.snaps(kv.Key) = kv.Value
                Next
                For Each o In added : outer.AddNew(o) : Next
            End If
            Dim changed = snaps.Keys.Concat(added).Where(Function(o) o.db IsNot Nothing).ToList()
            For Each o In changed
                o.writeEnabled = False
                ' An erase (or unerase) is told as Erased, any other change as Modified.
                If addedSet.Contains(o) Then Continue For
                If o.erasedFlag <> Drawing.WasErased(o, snaps(o)) Then o.FireErased() Else o.FireModified()
            Next
            If changed.Count > 0 Then Drawing.RaiseChanged(db, changed)
        End Sub
        Public Sub Abort()
            If done Then Return
            done = True
            tm.stack.Remove(Me)
            For i = added.Count - 1 To 0 Step -1
                Dim o = added(i)
                If o.db Is db Then
                    db.RemoveObject(o)
                    o.db = Nothing : o.h = 0
                End If
            Next
            For Each kv In snaps
                If kv.Key.db IsNot Nothing Then Drawing.Restore(kv.Key, kv.Value)
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            If Not done Then Abort()
        End Sub
    End Class


    Public Enum DxfCode
        Invalid = -9999
        Start = 0
        Text = 1
        BlockName = 2
        AttributeTag = 2
        LayerName = 8
        XCoordinate = 10
        Real = 40
        Int16 = 70
        Int32 = 90
        Color = 62
        ExtendedDataAsciiString = 1000
        ExtendedDataRegAppName = 1001
        ExtendedDataControlString = 1002
        ExtendedDataLayerName = 1003
        ExtendedDataBinaryChunk = 1004
        ExtendedDataHandle = 1005
        ExtendedDataXCoordinate = 1010
        ExtendedDataReal = 1040
        ExtendedDataDist = 1041
        ExtendedDataScale = 1042
        ExtendedDataInteger16 = 1070
        ExtendedDataInteger32 = 1071
    End Enum

    Public Structure TypedValue
        Public ReadOnly Property TypeCode As Short
        Public ReadOnly Property Value As Object
        Public Sub New(typeCode As Integer, value As Object)
            _TypeCode = CShort(typeCode) : _Value = value
        End Sub
        Public Sub New(typeCode As Integer)
            Me.New(typeCode, Nothing)
        End Sub
        Public Overrides Function ToString() As String
            Return "(" & TypeCode & "," & Convert.ToString(Value, Globalization.CultureInfo.InvariantCulture) & ")"
        End Function
    End Structure

    Public Class ResultBuffer
        Implements IEnumerable(Of TypedValue), IDisposable
        Friend ReadOnly items As New List(Of TypedValue)
        Public Sub New()
        End Sub
        Public Sub New(ParamArray values As TypedValue())
            items.AddRange(values)
        End Sub
        Public Sub Add(v As TypedValue)
            items.Add(v)
        End Sub
        Public Function AsArray() As TypedValue()
            Return items.ToArray()
        End Function
        Public Function GetEnumerator() As IEnumerator(Of TypedValue) Implements IEnumerable(Of TypedValue).GetEnumerator
            Return items.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Base of everything held by a drawing. Drawable is its base, as in the host.</summary>
    <Serializable> Public MustInherit Class DBObject
        Inherits GraphicsInterface.Drawable
        Implements IDisposable
        <NonSerialized> Friend db As Database
        Friend h As Long
        Friend ownerH As Long
        <NonSerialized> Friend openedBy As Transaction
        <NonSerialized> Friend writeEnabled As Boolean = True
        Friend erasedFlag As Boolean
        Friend xd As New List(Of TypedValue)
        Friend extDictH As Long
        Friend dictKey As String

        Public Event Modified As EventHandler
        Friend Sub FireModified()
            RaiseEvent Modified(Me, EventArgs.Empty)
        End Sub
        Public Event Erased As EventHandler
        Friend Sub FireErased()
            RaiseEvent Erased(Me, EventArgs.Empty)
        End Sub
        ''' <summary>Called when the object joins a drawing (vertices and the like join with it).</summary>
        Friend Overridable Sub OnAdded()
        End Sub
        ''' <summary>Removes a child id from this owner's lists.</summary>
        Friend Overridable Sub DropChild(id As ObjectId)
        End Sub
        ''' <summary>Called on a copy made by CloneObject, to copy what it owns.</summary>
        Friend Overridable Sub AfterClone(src As DBObject)
        End Sub

        Public ReadOnly Property ObjectId As ObjectId
            Get
                Return If(db Is Nothing, ObjectId.Null, New ObjectId(db, h))
            End Get
        End Property
        Public Overrides ReadOnly Property Id As ObjectId
            Get
                Return ObjectId
            End Get
        End Property
        Public ReadOnly Property Handle As Handle
            Get
                Return New Handle(h)
            End Get
        End Property
        Public ReadOnly Property Database As Database
            Get
                Return db
            End Get
        End Property
        Public ReadOnly Property OwnerId As ObjectId
            Get
                Return If(db Is Nothing OrElse ownerH = 0, ObjectId.Null, New ObjectId(db, ownerH))
            End Get
        End Property
        Public ReadOnly Property IsErased As Boolean
            Get
                Return erasedFlag
            End Get
        End Property
        ''' <summary>
        ''' This never fails in this stub. AutoCAD throws when the object is already open for write.
        ''' </summary>
        Public Sub UpgradeOpen()
            openedBy?.Snap(Me)
            writeEnabled = True
        End Sub
        Public Sub [Erase]()
            [Erase](True)
        End Sub
        Public Overridable Sub [Erase](doErase As Boolean)
            If db Is Nothing Then Throw New Runtime.Exception(Runtime.ErrorStatus.NotInDatabase)
            openedBy?.Snap(Me)
            erasedFlag = doErase
        End Sub
        ''' <summary>Setting XData replaces the data of the applications it names and keeps the others.</summary>
        Public Property XData As ResultBuffer
            Get
                Return If(xd.Count = 0, Nothing, New ResultBuffer(xd.ToArray()))
            End Get
            Set(value As ResultBuffer)
                If value Is Nothing Then Return
                Dim groups = SplitXData(value.items)
                Dim mine = SplitXData(xd)
                For Each g In groups
                    Dim app = CStr(g(0).Value)
                    mine.RemoveAll(Function(m) String.Equals(CStr(m(0).Value), app, StringComparison.OrdinalIgnoreCase))
                    If g.Count > 1 Then mine.Add(g)
                Next
                xd = mine.SelectMany(Function(g) g).ToList()
            End Set
        End Property
        Private Shared Function SplitXData(items As List(Of TypedValue)) As List(Of List(Of TypedValue))
            Dim r As New List(Of List(Of TypedValue))
            For Each tv In items
                If tv.TypeCode = DxfCode.ExtendedDataRegAppName Then
                    r.Add(New List(Of TypedValue) From {tv})
                ElseIf r.Count > 0 Then
                    r(r.Count - 1).Add(tv)
                End If
            Next
            Return r
        End Function
        Public Function GetXDataForApplication(appName As String) As ResultBuffer
            Dim g = SplitXData(xd).FirstOrDefault(Function(m) String.Equals(CStr(m(0).Value), appName, StringComparison.OrdinalIgnoreCase))
            Return If(g Is Nothing, Nothing, New ResultBuffer(g.ToArray()))
        End Function
        Public ReadOnly Property ExtensionDictionary As ObjectId
            Get
                Return If(db Is Nothing OrElse extDictH = 0, ObjectId.Null, New ObjectId(db, extDictH))
            End Get
        End Property
        Public Sub CreateExtensionDictionary()
            If db Is Nothing Then Throw New Runtime.Exception(Runtime.ErrorStatus.NotInDatabase)
            If extDictH <> 0 Then Return
            openedBy?.Snap(Me)
            extDictH = db.AddObject(New DBDictionary(), ObjectId).h
        End Sub
        ''' <summary>
        ''' This does nothing in this stub, while AutoCAD's Dispose deletes an object that was never
        ''' added to a drawing.
        ''' </summary>
        Public Overridable Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>A table style, named by its entry in the ACAD_TABLESTYLE dictionary.</summary>
    Public Class TableStyle
        Inherits DBObject
        Public ReadOnly Property Name As String
            Get
                Return If(dictKey, "")
            End Get
        End Property
    End Class

    Public Class Xrecord
        Inherits DBObject
        Public Property Data As ResultBuffer
            Get
                Return New ResultBuffer(items.ToArray())
            End Get
            Set(value As ResultBuffer)
                items = If(value Is Nothing, New List(Of TypedValue), value.items.ToList())
            End Set
        End Property
        Private items As New List(Of TypedValue)
    End Class

    Public Structure DBDictionaryEntry
        Public ReadOnly Property Key As String
        Public ReadOnly Property Value As ObjectId
        Public Sub New(key As String, value As ObjectId)
            _Key = key : _Value = value
        End Sub
    End Structure

    ''' <summary>Named objects, as in the named objects dictionary and extension dictionaries.</summary>
    Public Class DBDictionary
        Inherits DBObject
        Implements IEnumerable
        Private entries As New List(Of KeyValuePair(Of String, Long))
        Private Function IndexOf(key As String) As Integer
            Return entries.FindIndex(Function(e) String.Equals(e.Key, key, StringComparison.OrdinalIgnoreCase) AndAlso New ObjectId(db, e.Value).IsLive)
        End Function
        Public Function Contains(key As String) As Boolean
            Return IndexOf(key) >= 0
        End Function
        Public Function GetAt(key As String) As ObjectId
            Dim i = IndexOf(key)
            If i < 0 Then Throw New Runtime.Exception(Runtime.ErrorStatus.KeyNotFound)
            Return New ObjectId(db, entries(i).Value)
        End Function
        Default Public ReadOnly Property Item(key As String) As ObjectId
            Get
                Return GetAt(key)
            End Get
        End Property
        ''' <summary>Adds (or replaces) an entry; a new object joins the drawing.</summary>
        Public Function SetAt(key As String, value As DBObject) As ObjectId
            If db Is Nothing Then Throw New Runtime.Exception(Runtime.ErrorStatus.NotInDatabase)
            openedBy?.Snap(Me)
            If value.db Is Nothing Then db.AddObject(value, ObjectId)
            value.dictKey = key
            Dim i = IndexOf(key)
            Dim kv = New KeyValuePair(Of String, Long)(key, value.h)
            If i >= 0 Then entries(i) = kv Else entries.Add(kv)
            Return value.ObjectId
        End Function
        Friend Overrides Sub DropChild(id As ObjectId)
            entries.RemoveAll(Function(e) e.Value = id.h)
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return entries.Where(Function(e) New ObjectId(db, e.Value).IsLive).Select(Function(e) New DBDictionaryEntry(e.Key, New ObjectId(db, e.Value))).ToList().GetEnumerator()
        End Function
    End Class

    Public MustInherit Class SymbolTableRecord
        Inherits DBObject
        Private _name As String = ""
        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' Setters in this stub never check that the object is open for write. AutoCAD
                ' throws when an object opened for read is changed.
                openedBy?.Snap(Me)
                _name = value
            End Set
        End Property
    End Class

    ''' <summary>Records by name (case-insensitive), in the order they were added.</summary>
    Public MustInherit Class SymbolTable
        Inherits DBObject
        Implements IEnumerable
        Friend recs As New List(Of Long)
        Private Function Rec(name As String) As SymbolTableRecord
            For Each hh In recs
                Dim r = TryCast(New ObjectId(db, hh).Obj, SymbolTableRecord)
                If r IsNot Nothing AndAlso Not r.IsErased AndAlso String.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase) Then Return r
            Next
            Return Nothing
        End Function
        Friend Shared Function Lookup(tableId As ObjectId, name As String) As ObjectId
            Dim t = TryCast(tableId.Obj, SymbolTable)
            Dim r = t?.Rec(name)
            Return If(r Is Nothing, ObjectId.Null, r.ObjectId)
        End Function
        Public Function Has(name As String) As Boolean
            Return Rec(name) IsNot Nothing
        End Function
        Default Public ReadOnly Property Item(name As String) As ObjectId
            Get
                Dim r = Rec(name)
                If r Is Nothing Then Throw New Runtime.Exception(Runtime.ErrorStatus.KeyNotFound)
                Return r.ObjectId
            End Get
        End Property
        Public Function Add(record As SymbolTableRecord) As ObjectId
            If db Is Nothing Then Throw New Runtime.Exception(Runtime.ErrorStatus.NotInDatabase)
            If String.IsNullOrEmpty(record.Name) Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidInput)
            If Has(record.Name) Then Throw New Runtime.Exception(Runtime.ErrorStatus.DuplicateRecordName)
            Return AddRecord(record)
        End Function
        Friend Function AddRecord(record As SymbolTableRecord) As ObjectId
            openedBy?.Snap(Me)
            db.AddObject(record, ObjectId)
            recs.Add(record.h)
            Return record.ObjectId
        End Function
        Friend Overrides Sub DropChild(id As ObjectId)
            recs.Remove(id.h)
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return recs.Select(Function(x) New ObjectId(db, x)).Where(Function(i) i.IsLive).ToList().GetEnumerator()
        End Function
    End Class

    Public Class BlockTable
        Inherits SymbolTable
    End Class
    Public Class LayerTable
        Inherits SymbolTable
    End Class
    Public Class RegAppTable
        Inherits SymbolTable
    End Class
    Public Class TextStyleTable
        Inherits SymbolTable
    End Class
    Public Class LinetypeTable
        Inherits SymbolTable
    End Class
    Public Class RegAppTableRecord
        Inherits SymbolTableRecord
    End Class
    Public Class LinetypeTableRecord
        Inherits SymbolTableRecord
    End Class
    Public Class TextStyleTableRecord
        Inherits SymbolTableRecord
    End Class

    Public Class LayerTableRecord
        Inherits SymbolTableRecord
        Public Property Color As Colors.Color = Colors.Color.FromColorIndex(Colors.ColorMethod.ByAci, 7)
        Public Property LinetypeObjectId As ObjectId
        Public Property IsPlottable As Boolean = True
        Public Property Transparency As Colors.Transparency
    End Class

    ''' <summary>A block definition: its entities in drawing order.</summary>
    Public Class BlockTableRecord
        Inherits SymbolTableRecord
        Implements IEnumerable
        Public Const ModelSpace As String = "*Model_Space"
        Public Const PaperSpace As String = "*Paper_Space"
        Friend ents As New List(Of Long)
        Private drawOrderH As Long
        Public Function AppendEntity(ent As Entity) As ObjectId
            If db Is Nothing Then Throw New Runtime.Exception(Runtime.ErrorStatus.NotInDatabase)
            openedBy?.Snap(Me)
            db.AddObject(ent, ObjectId)
            ents.Add(ent.h)
            Return ent.ObjectId
        End Function
        Friend Overrides Sub DropChild(id As ObjectId)
            ents.Remove(id.h)
        End Sub
        Public ReadOnly Property IsLayout As Boolean
            Get
                Return Name.StartsWith("*Model_Space", StringComparison.OrdinalIgnoreCase) OrElse Name.StartsWith("*Paper_Space", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
        Public ReadOnly Property HasAttributeDefinitions As Boolean
            Get
                Return Entities.OfType(Of AttributeDefinition)().Any()
            End Get
        End Property
        Friend Function Entities() As IEnumerable(Of Entity)
            Return ents.Select(Function(x) TryCast(New ObjectId(db, x).Obj, Entity)).Where(Function(e) e IsNot Nothing AndAlso Not e.IsErased)
        End Function
        Public ReadOnly Property DrawOrderTableId As ObjectId
            Get
                If drawOrderH = 0 AndAlso db IsNot Nothing Then drawOrderH = db.AddObject(New DrawOrderTable(), ObjectId).h
                Return New ObjectId(db, drawOrderH)
            End Get
        End Property
        ''' <summary>Ids of the block references that insert this block.</summary>
        Public Function GetBlockReferenceIds(directOnly As Boolean, forceValidity As Boolean) As ObjectIdCollection
            Dim r As New ObjectIdCollection()
            For Each o In db.objs.Values.OfType(Of BlockReference)()
                If Not o.IsErased AndAlso o.btrH = h Then r.Add(o.ObjectId)
            Next
            Return r
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Entities().Select(Function(e) e.ObjectId).ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>The drawing order of a block's entities (it reorders the block's own list).</summary>
    Public Class DrawOrderTable
        Inherits DBObject
        Private Function Owner() As BlockTableRecord
            Return TryCast(OwnerId.Obj, BlockTableRecord)
        End Function
        Public Sub MoveToBottom(ids As ObjectIdCollection)
            Dim b = Owner()
            b.openedBy?.Snap(b)
            Dim hs = ids.Select(Function(i) i.h).Where(Function(x) b.ents.Contains(x)).ToList()
            b.ents.RemoveAll(Function(x) hs.Contains(x))
            b.ents.InsertRange(0, hs)
        End Sub
    End Class

End Namespace
