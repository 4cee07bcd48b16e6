' Stand-in of the CAD host: the drawing's text file (one object a line: handle, type, field=value ...), object snapshots and change notices.
' The file: a first line "CADSTANDIN<TAB>nextHandle=..<TAB>tables=[..]..", then one object a line:
'   handle<TAB>type full name<TAB>field=value<TAB>field=value ...
' Values: numbers and text as is (\ escapes \ [ ] , ~ = tab and line ends), ~ for nothing, [a,b,..] for a list or a
' structure (its fields in declaration order, e.g. a point [x,y,z]), <type>value where the field holds any object.
' A line may leave out fields (they keep their defaults) and may give handle 0 (it takes the next free one); an entity
' without an owner joins model space. Example: 0<TAB>Autodesk.AutoCAD.DatabaseServices.DBPoint<TAB>_Position=[1,2,3]
Imports System.Reflection
Imports System.Globalization

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Class ObjectEventArgs
        Inherits EventArgs
        Public ReadOnly Property DBObject As DBObject
        Public Sub New(o As DBObject)
            _DBObject = o
        End Sub
    End Class

    Friend Module Drawing
        Private ReadOnly inv As CultureInfo = CultureInfo.InvariantCulture
        Private ReadOnly fieldCache As New Dictionary(Of Type, FieldInfo())

        ''' <summary>After a commit: the drawing's overrules draw the changed entities and the document hears of it.</summary>
        Friend Sub RaiseChanged(db As Database, Optional changed As IEnumerable(Of DBObject) = Nothing)
            If changed IsNot Nothing Then
                For Each o In changed
                    Try
                        If TypeOf o Is Entity AndAlso Not o.IsErased Then GraphicsInterface.Display.DrawEntity(DirectCast(o, Entity), ObjectId.Null)
                    Catch ex As System.Exception
                        ' As in the host, a failing draw does not undo the change.
                        Console.Error.WriteLine("draw of " & o.Handle.ToString() & " failed: " & ex.Message)
                    End Try
                    db.OnObjectModified(o)
                Next
            End If
        End Sub

        Private Function Fields(t As Type) As FieldInfo()
            Dim r As FieldInfo() = Nothing
            If fieldCache.TryGetValue(t, r) Then Return r
            Dim l As New List(Of FieldInfo)
            Dim c = t
            While c IsNot Nothing AndAlso c IsNot GetType(Object) AndAlso c IsNot GetType(ValueType)
                For Each f In c.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                    If f.IsNotSerialized OrElse GetType([Delegate]).IsAssignableFrom(f.FieldType) OrElse f.FieldType Is GetType(Database) OrElse f.FieldType Is GetType(Transaction) Then Continue For
                    l.Add(f)
                Next
                c = c.BaseType
            End While
            r = l.ToArray()
            fieldCache(t) = r
            Return r
        End Function

        Private Function Esc(s As String) As String
            Dim sb As New Text.StringBuilder()
            For Each ch In s
                Select Case ch
                    Case "\"c : sb.Append("\\")
                    Case "["c : sb.Append("\(")
                    Case "]"c : sb.Append("\)")
                    Case ","c : sb.Append("\c")
                    Case "~"c : sb.Append("\-")
                    Case "="c : sb.Append("\e")
                    Case vbTab(0) : sb.Append("\t")
                    Case vbLf(0) : sb.Append("\n")
                    Case vbCr(0) : sb.Append("\r")
                    Case Else : sb.Append(ch)
                End Select
            Next
            Return sb.ToString()
        End Function

        Private Function Enc(v As Object, t As Type) As String
            If v Is Nothing Then Return "~"
            If t Is GetType(Object) Then Return "<" & v.GetType().FullName & ">" & Enc(v, v.GetType())
            If t Is GetType(String) Then Return Esc(CStr(v))
            If t.IsEnum Then Return Convert.ToInt64(v).ToString(inv)
            If t Is GetType(Double) Then Return CDbl(v).ToString("R", inv)
            If t Is GetType(Single) Then Return CSng(v).ToString("R", inv)
            If t.IsPrimitive OrElse t Is GetType(Decimal) Then Return Convert.ToString(v, inv)
            If t Is GetType(ObjectId) Then Return DirectCast(v, ObjectId).h.ToString(inv)
            If t.IsArray Then
                Return "[" & String.Join(",", DirectCast(v, Array).Cast(Of Object).Select(Function(x) Enc(x, t.GetElementType()))) & "]"
            End If
            If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(List(Of )) Then
                Dim et = t.GetGenericArguments()(0)
                Return "[" & String.Join(",", DirectCast(v, IList).Cast(Of Object).Select(Function(x) Enc(x, et))) & "]"
            End If
            If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(Dictionary(Of ,)) Then
                Dim a = t.GetGenericArguments()
                Dim parts As New List(Of String)
                For Each de As DictionaryEntry In DirectCast(v, IDictionary)
                    parts.Add(Enc(de.Key, a(0))) : parts.Add(Enc(de.Value, a(1)))
                Next
                Return "[" & String.Join(",", parts) & "]"
            End If
            Dim rt = v.GetType()
            Dim prefix = If(rt IsNot t, "<" & rt.FullName & ">", "")
            Return prefix & "[" & String.Join(",", Fields(rt).Select(Function(f) Enc(f.GetValue(v), f.FieldType))) & "]"
        End Function

        ' A parsed node: Nothing, a String leaf, or a Node with an optional type name and children.
        Private Class Node
            Public TypeName As String
            Public Leaf As String
            Public Items As List(Of Node)
        End Class

        Private Function Parse(s As String, ByRef i As Integer) As Node
            Dim n As New Node()
            If i < s.Length AndAlso s(i) = "<"c Then
                Dim j = s.IndexOf(">"c, i)
                n.TypeName = s.Substring(i + 1, j - i - 1)
                i = j + 1
            End If
            If i < s.Length AndAlso s(i) = "["c Then
                i += 1
                n.Items = New List(Of Node)
                If i < s.Length AndAlso s(i) = "]"c Then
                    i += 1
                    Return n
                End If
                Do
                    n.Items.Add(Parse(s, i))
                    If i >= s.Length Then Exit Do
                    If s(i) = ","c Then
                        i += 1
                    ElseIf s(i) = "]"c Then
                        i += 1
                        Exit Do
                    End If
                Loop
                Return n
            End If
            If i < s.Length AndAlso s(i) = "~"c Then
                i += 1
                Return n
            End If
            Dim sb As New Text.StringBuilder()
            While i < s.Length AndAlso s(i) <> ","c AndAlso s(i) <> "]"c
                If s(i) = "\"c AndAlso i + 1 < s.Length Then
                    i += 1
                    Select Case s(i)
                        Case "("c : sb.Append("[")
                        Case ")"c : sb.Append("]")
                        Case "c"c : sb.Append(",")
                        Case "-"c : sb.Append("~")
                        Case "e"c : sb.Append("=")
                        Case "t"c : sb.Append(vbTab)
                        Case "n"c : sb.Append(vbLf)
                        Case "r"c : sb.Append(vbCr)
                        Case Else : sb.Append(s(i))
                    End Select
                Else
                    sb.Append(s(i))
                End If
                i += 1
            End While
            n.Leaf = sb.ToString()
            Return n
        End Function

        Private Function FindType(name As String) As Type
            Return If(GetType(Drawing).Assembly.GetType(name), Type.GetType(name))
        End Function

        Private Function Dec(n As Node, t As Type, db As Database) As Object
            If n.TypeName IsNot Nothing Then t = FindType(n.TypeName)
            If n.Leaf Is Nothing AndAlso n.Items Is Nothing Then Return If(t.IsValueType, Activator.CreateInstance(t), Nothing)
            If t Is GetType(String) Then Return n.Leaf
            If t.IsEnum Then Return [Enum].ToObject(t, Long.Parse(n.Leaf, inv))
            If t.IsPrimitive OrElse t Is GetType(Decimal) Then Return Convert.ChangeType(n.Leaf, t, inv)
            If t Is GetType(ObjectId) Then
                Dim h = Long.Parse(n.Leaf, inv)
                Return If(h = 0, ObjectId.Null, New ObjectId(db, h))
            End If
            If t.IsArray Then
                Dim a = Array.CreateInstance(t.GetElementType(), n.Items.Count)
                For k = 0 To n.Items.Count - 1
                    a.SetValue(Dec(n.Items(k), t.GetElementType(), db), k)
                Next
                Return a
            End If
            If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(List(Of )) Then
                Dim l = DirectCast(Activator.CreateInstance(t), IList)
                For Each it In n.Items
                    l.Add(Dec(it, t.GetGenericArguments()(0), db))
                Next
                Return l
            End If
            If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(Dictionary(Of ,)) Then
                Dim d = DirectCast(Activator.CreateInstance(t), IDictionary), a = t.GetGenericArguments()
                For k = 0 To n.Items.Count - 2 Step 2
                    d(Dec(n.Items(k), a(0), db)) = Dec(n.Items(k + 1), a(1), db)
                Next
                Return d
            End If
            Dim fs = Fields(t)
            If t.IsValueType Then
                ' Held as ValueType so that Visual Basic does not copy the box before the fields are set.
                Dim v As ValueType = DirectCast(Activator.CreateInstance(t, True), ValueType)
                For k = 0 To Math.Min(fs.Length, n.Items.Count) - 1
                    fs(k).SetValue(v, Dec(n.Items(k), fs(k).FieldType, db))
                Next
                Return v
            End If
            Dim o = Activator.CreateInstance(t, True)
            For k = 0 To Math.Min(fs.Length, n.Items.Count) - 1
                fs(k).SetValue(o, Dec(n.Items(k), fs(k).FieldType, db))
            Next
            Return o
        End Function

        ''' <summary>A copy of the object's saved fields (lists and dictionaries copied), for Restore.</summary>
        Friend Function Snapshot(o As DBObject) As Object()
            Return Fields(o.GetType()).Select(Function(f) CopyOf(f.GetValue(o))).ToArray()
        End Function
        ''' <summary>Whether the object was erased in a snapshot of it.</summary>
        Friend Function WasErased(o As DBObject, values As Object()) As Boolean
            Return CBool(values(Array.FindIndex(Fields(o.GetType()), Function(f) f.Name = "erasedFlag")))
        End Function
        Friend Sub Restore(o As DBObject, values As Object())
            Dim fs = Fields(o.GetType())
            For k = 0 To fs.Length - 1
                fs(k).SetValue(o, CopyOf(values(k)))
            Next
        End Sub
        Private Function CopyOf(v As Object) As Object
            If v Is Nothing Then Return Nothing
            Dim t = v.GetType()
            If t.IsArray Then Return DirectCast(v, Array).Clone()
            If t.IsGenericType AndAlso (t.GetGenericTypeDefinition() Is GetType(List(Of )) OrElse t.GetGenericTypeDefinition() Is GetType(Dictionary(Of ,))) Then Return Activator.CreateInstance(t, v)
            Return v
        End Function

        ''' <summary>The object's fields as "name=value" separated by tabs.</summary>
        Friend Function Encode(o As DBObject) As String
            Return String.Join(vbTab, Fields(o.GetType()).Select(Function(f) f.Name & "=" & Enc(f.GetValue(o), f.FieldType)))
        End Function

        ''' <summary>Sets the named fields of the object from an Encode string; fields not named keep their value.</summary>
        Friend Sub DecodeInto(o As DBObject, s As String)
            Dim fs = Fields(o.GetType())
            For Each part In s.Split({vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)
                Dim eq = part.IndexOf("="c)
                If eq < 0 Then Continue For
                Dim name = part.Substring(0, eq)
                Dim f = fs.FirstOrDefault(Function(x) x.Name = name)
                If f Is Nothing Then Continue For
                Dim i = 0
                f.SetValue(o, Dec(Parse(part.Substring(eq + 1), i), f.FieldType, o.db))
            Next
        End Sub

        Friend Function CloneObject(o As DBObject) As DBObject
            Dim c = DirectCast(Activator.CreateInstance(o.GetType(), True), DBObject)
            c.db = o.db
            DecodeInto(c, Encode(o))
            c.db = Nothing : c.h = 0 : c.ownerH = 0 : c.extDictH = 0
            c.AfterClone(o)
            Return c
        End Function

        ''' <summary>
        ''' This stub keeps the drawing in its own tab-separated text format rather than the host's
        ''' DWG format, and it leaves erased objects out, so their handles no longer exist after the
        ''' file is loaded again.
        ''' </summary>
        Friend Sub Save(db As Database, path As String)
            Using w As New IO.StreamWriter(path, False, Text.Encoding.UTF8)
                w.WriteLine("CADSTANDIN" & vbTab & "nextHandle=" & db.nextHandle.ToString(inv) & vbTab & "tables=" & Enc(db.ids, db.ids.GetType()) & vbTab & "TileMode=" & db.TileMode & vbTab & "Clayer=" & db.Clayer.h.ToString(inv))
                For Each kv In db.objs.OrderBy(Function(x) x.Key)
                    If kv.Value.IsErased Then Continue For
                    w.WriteLine(kv.Key.ToString(inv) & vbTab & kv.Value.GetType().FullName & vbTab & Encode(kv.Value))
                Next
            End Using
        End Sub

        ''' <summary>Reads a file written by Save. A line may name only some fields; a handle of 0 takes the next free one.</summary>
        Friend Sub Load(db As Database, path As String)
            Dim lines = IO.File.ReadAllLines(path)
            If lines.Length = 0 OrElse Not lines(0).StartsWith("CADSTANDIN") Then Throw New Runtime.Exception(Runtime.ErrorStatus.InvalidInput)
            db.objs.Clear()
            For Each part In lines(0).Split(vbTab(0)).Skip(1)
                Dim eq = part.IndexOf("="c), key = part.Substring(0, eq), val = part.Substring(eq + 1), i = 0
                Select Case key
                    Case "nextHandle" : db.nextHandle = Long.Parse(val, inv)
                    Case "tables" : db.ids = DirectCast(Dec(Parse(val, i), db.ids.GetType(), db), Dictionary(Of String, Long))
                    Case "TileMode" : db.TileMode = Boolean.Parse(val)
                    Case "Clayer" : db.Clayer = New ObjectId(db, Long.Parse(val, inv))
                End Select
            Next
            Dim pending As New List(Of KeyValuePair(Of DBObject, String))
            For Each ln In lines.Skip(1)
                If ln.Trim() = "" OrElse ln.StartsWith("#") Then Continue For
                Dim p = ln.Split({vbTab(0)}, 3)
                Dim t = FindType(p(1))
                If t Is Nothing OrElse Not GetType(DBObject).IsAssignableFrom(t) Then Throw New Runtime.Exception(Runtime.ErrorStatus.WrongObjectType)
                Dim o = DirectCast(Activator.CreateInstance(t, True), DBObject)
                o.db = db
                o.h = Long.Parse(p(0), inv)
                If o.h = 0 Then o.h = db.nextHandle
                db.nextHandle = Math.Max(db.nextHandle, o.h + 1)
                db.objs(o.h) = o
                pending.Add(New KeyValuePair(Of DBObject, String)(o, If(p.Length > 2, p(2), "")))
            Next
            For Each kv In pending
                Dim h = kv.Key.h
                DecodeInto(kv.Key, kv.Value)
                kv.Key.h = h : kv.Key.db = db
                kv.Key.writeEnabled = False
            Next
            ' Entities written by hand without an owner join model space.
            Dim ms = db.Find(Of BlockTableRecord)(SymbolTable.Lookup(db.BlockTableId, BlockTableRecord.ModelSpace))
            For Each kv In pending
                Dim e = TryCast(kv.Key, Entity)
                If e IsNot Nothing AndAlso e.ownerH = 0 AndAlso ms IsNot Nothing Then
                    e.ownerH = ms.h
                    ms.ents.Add(e.h)
                End If
                kv.Key.OnAdded()
            Next
        End Sub
    End Module

End Namespace
