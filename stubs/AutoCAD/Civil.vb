' Stand-in of the CAD host's Civil 3D (Autodesk.Civil.*) and AEC property sets (AecPropDataMgd): objects of the same in-memory drawing.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.Aec.PropertyData
    Public Enum DataType
        [Integer] = 0
        Real = 1
        Text = 2
        TrueFalse = 3
        AutoIncrement = 4
        AlphaIncrement = 5
        List = 6
        Graphic = 7
    End Enum
End Namespace

Namespace Autodesk.Aec.PropertyData.DatabaseServices

    ''' <summary>One property of a definition; its Id is given when it joins a definition.</summary>
    Public Class PropertyDefinition
        Public Property Name As String = ""
        Public Property Id As Integer
        Public Property DataType As DataType = DataType.Text
        Public Property DefaultData As Object
    End Class

    Public Class PropertyDefinitionCollection
        Implements IEnumerable
        Private ReadOnly owner As PropertySetDefinition
        Friend Sub New(o As PropertySetDefinition)
            owner = o
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return owner.defs.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As PropertyDefinition
            Get
                Return owner.defs(index)
            End Get
        End Property
        ''' <summary>Adds the property under a new id; names are unique.</summary>
        Public Function Add(pd As PropertyDefinition) As Integer
            If owner.defs.Any(Function(d) String.Equals(d.Name, pd.Name, StringComparison.OrdinalIgnoreCase)) Then Throw New AutoCAD.Runtime.Exception(AutoCAD.Runtime.ErrorStatus.DuplicateRecordName)
            pd.Id = If(owner.defs.Count = 0, 1, owner.defs.Max(Function(d) d.Id) + 1)
            owner.defs.Add(pd)
            Return owner.defs.Count - 1
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return owner.defs.ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>A named list of properties; kept in the named objects dictionary under its name.</summary>
    Public Class PropertySetDefinition
        Inherits DBObject
        Friend defs As New List(Of PropertyDefinition)
        Private _name As String
        Public Property AlternateName As String = ""
        Public Property Description As String = ""
        Public Property IsVisible As Boolean = True
        Public Property Name As String
            Get
                Return If(_name, If(dictKey, ""))
            End Get
            Set(value As String)
                _name = value
            End Set
        End Property
        Public ReadOnly Property Definitions As PropertyDefinitionCollection
            Get
                Return New PropertyDefinitionCollection(Me)
            End Get
        End Property
        ''' <summary>Starts as an empty, visible definition that applies to every object.</summary>
        Public Sub SetToStandard(db As Database)
            defs.Clear() : IsVisible = True
        End Sub
        Public Sub SubSetDatabaseDefaults(db As Database)
        End Sub
    End Class

    ''' <summary>The value of one property in a property set.</summary>
    Public Class PropertySetData
        Private ReadOnly owner As PropertySet
        Public ReadOnly Property Id As Integer
        Friend Sub New(o As PropertySet, id As Integer)
            owner = o : _Id = id
        End Sub
        Public Function GetData() As Object
            Return owner.GetAt(Id)
        End Function
        Public Sub SetData(value As Object)
            owner.SetAt(Id, value)
        End Sub
    End Class

    ''' <summary>Property values attached to one object, laid out by a definition.</summary>
    Public Class PropertySet
        Inherits DBObject
        Friend defH As Long
        Private values As New Dictionary(Of Integer, Object)
        Public ReadOnly Property PropertySetDefinition As ObjectId
            Get
                Return New ObjectId(db, defH)
            End Get
        End Property
        Private Function Def() As Autodesk.Aec.PropertyData.DatabaseServices.PropertySetDefinition
            Return TryCast(New ObjectId(db, defH).Obj, Autodesk.Aec.PropertyData.DatabaseServices.PropertySetDefinition)
        End Function
        ''' <summary>One entry for each property of the definition as it is now.</summary>
        Public ReadOnly Property PropertySetData As List(Of Autodesk.Aec.PropertyData.DatabaseServices.PropertySetData)
            Get
                Dim d = Def()
                If d Is Nothing Then Return New List(Of Autodesk.Aec.PropertyData.DatabaseServices.PropertySetData)
                Return d.defs.Select(Function(p) New Autodesk.Aec.PropertyData.DatabaseServices.PropertySetData(Me, p.Id)).ToList()
            End Get
        End Property
        Public Function GetAt(id As Integer) As Object
            Dim v As Object = Nothing
            If values.TryGetValue(id, v) Then Return v
            Dim p = Def()?.defs.FirstOrDefault(Function(x) x.Id = id)
            If p Is Nothing Then Throw New AutoCAD.Runtime.Exception(AutoCAD.Runtime.ErrorStatus.InvalidIndex)
            ' A text property never set reads as empty text.
            Return If(p.DefaultData, If(p.DataType = DataType.Text, "", Nothing))
        End Function
        Public Sub SetAt(id As Integer, value As Object)
            If Def()?.defs.Any(Function(x) x.Id = id) <> True Then Throw New AutoCAD.Runtime.Exception(AutoCAD.Runtime.ErrorStatus.InvalidIndex)
            openedBy?.Snap(Me)
            values(id) = value
        End Sub
    End Class

    Public Class PropertyDataServices
        ''' <summary>The property sets attached to the object.</summary>
        Public Shared Function GetPropertySets(obj As DBObject) As ObjectIdCollection
            Dim r As New ObjectIdCollection()
            If obj.db Is Nothing Then Return r
            For Each o In obj.db.objs.Values.OfType(Of PropertySet)()
                If o.ownerH = obj.h AndAlso Not o.IsErased Then r.Add(o.ObjectId)
            Next
            Return r
        End Function
        ''' <summary>Attaches a new property set of the definition (the top transaction drops it on Abort).</summary>
        Public Shared Sub AddPropertySet(obj As DBObject, definitionId As ObjectId)
            If obj.db Is Nothing Then Throw New AutoCAD.Runtime.Exception(AutoCAD.Runtime.ErrorStatus.NotInDatabase)
            If Not TypeOf definitionId.Obj Is PropertySetDefinition Then Throw New AutoCAD.Runtime.Exception(AutoCAD.Runtime.ErrorStatus.WrongObjectType)
            If GetPropertySets(obj).Any(Function(i) DirectCast(i.Obj, PropertySet).defH = definitionId.h) Then Return
            obj.db.AddObject(New PropertySet() With {.defH = definitionId.h}, obj.ObjectId)
        End Sub
    End Class

End Namespace

Namespace Autodesk.Civil.DatabaseServices

    ''' <summary>A numbered survey point with a description.</summary>
    Public Class CogoPoint
        Inherits Entity
        Public Property Location As Point3d
        Public Property PointNumber As UInteger
        Public Property PointName As String = ""
        Public Property RawDescription As String = ""
        Public Property DescriptionFormat As String = "$*"
        ''' <summary>The raw description through the format ($* = all of it, $0..$9 = its words).</summary>
        Public ReadOnly Property FullDescription As String
            Get
                Dim words = RawDescription.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim s = DescriptionFormat.Replace("$*", RawDescription)
                For i = 9 To 0 Step -1
                    s = s.Replace("$" & i, If(i < words.Length, words(i), ""))
                Next
                Return s.Trim()
            End Get
        End Property
        Public Property Easting As Double
            Get
                Return Location.X
            End Get
            Set(value As Double)
                Location = New Point3d(value, Location.Y, Location.Z)
            End Set
        End Property
        Public Property Northing As Double
            Get
                Return Location.Y
            End Get
            Set(value As Double)
                Location = New Point3d(Location.X, value, Location.Z)
            End Set
        End Property
        Public Property Elevation As Double
            Get
                Return Location.Z
            End Get
            Set(value As Double)
                Location = New Point3d(Location.X, Location.Y, value)
            End Set
        End Property
        Public Overrides Sub TransformBy(m As Matrix3d)
            Location = Location.TransformBy(m)
        End Sub
        Friend Overrides Function Bounds() As IEnumerable(Of Point3d)
            Return {Location}
        End Function
    End Class

    ''' <summary>The drawing's COGO points (in model space), numbered from 1 up.</summary>
    Public Class CogoPointCollection
        Implements IEnumerable
        Private ReadOnly db As Database
        Friend Sub New(db As Database)
            Me.db = db
        End Sub
        Friend Function Points() As IEnumerable(Of CogoPoint)
            Return db.objs.Values.OfType(Of CogoPoint)().Where(Function(p) Not p.IsErased)
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return Points().Count()
            End Get
        End Property
        Public Function Add(location As Point3d, useNextPointNumSetting As Boolean) As ObjectId
            Return Add(location, "", useNextPointNumSetting)
        End Function
        Public Function Add(location As Point3d, description As String, useNextPointNumSetting As Boolean) As ObjectId
            ' useNextPointNumSetting is ignored: the new point always takes one more than the
            ' highest number in use, or 1 for the first point, whereas Civil 3D takes the number
            ' from the drawing's point-numbering settings.
            Dim n = If(Points().Any(), Points().Max(Function(p) p.PointNumber) + 1UI, 1UI)
            Dim cp As New CogoPoint() With {.Location = location, .RawDescription = description, .PointNumber = n}
            Dim ms = db.Find(Of BlockTableRecord)(SymbolTable.Lookup(db.BlockTableId, BlockTableRecord.ModelSpace))
            Return ms.AppendEntity(cp)
        End Function
        Public Function GetPointByPointNumber(pointNumber As UInteger) As ObjectId
            Dim p = Points().FirstOrDefault(Function(x) x.PointNumber = pointNumber)
            If p Is Nothing Then Throw New ArgumentException("No point " & pointNumber)
            Return p.ObjectId
        End Function
        Public Sub Remove(id As ObjectId)
            id.Obj.Erase()
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Points().Select(Function(p) p.ObjectId).ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>A named group of points chosen by number lists (e.g. "1-5,9") and raw descriptions (wildcards).</summary>
    Public Class PointGroup
        Inherits DBObject
        Public Property Name As String = ""
        Public Property Description As String = ""
        Public Property IncludeNumbers As String = ""
        Public Property IncludeRawDescriptions As String = ""
        Public Property ExcludeNumbers As String = ""
        Private Shared Function InNumbers(spec As String, n As UInteger) As Boolean
            For Each part In spec.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                Dim r = part.Split("-"c)
                Dim a, b As UInteger
                If r.Length = 1 AndAlso UInteger.TryParse(r(0).Trim(), a) AndAlso a = n Then Return True
                If r.Length = 2 AndAlso UInteger.TryParse(r(0).Trim(), a) AndAlso UInteger.TryParse(r(1).Trim(), b) AndAlso n >= a AndAlso n <= b Then Return True
            Next
            Return False
        End Function
        Public Function ContainsPoint(pointNumber As UInteger) As Boolean
            Dim p = New CogoPointCollection(db).Points().FirstOrDefault(Function(x) x.PointNumber = pointNumber)
            If p Is Nothing OrElse InNumbers(ExcludeNumbers, pointNumber) Then Return False
            If Name = "_All Points" OrElse InNumbers(IncludeNumbers, pointNumber) Then Return True
            Return IncludeRawDescriptions.Split({","c}, StringSplitOptions.RemoveEmptyEntries).Any(Function(w) p.RawDescription.ToUpperInvariant() Like w.Trim().ToUpperInvariant())
        End Function
        Public Function GetPointNumbers() As UInteger()
            Return New CogoPointCollection(db).Points().Select(Function(p) p.PointNumber).Where(Function(n) ContainsPoint(n)).OrderBy(Function(n) n).ToArray()
        End Function
        Public ReadOnly Property PointsCount As Integer
            Get
                Return GetPointNumbers().Length
            End Get
        End Property
        ''' <summary>
        ''' This is empty because ContainsPoint works out membership afresh on every query; in Civil
        ''' 3D a point group's contents change only when Update is called.
        ''' </summary>
        Public Sub Update()
        End Sub
    End Class

    Public Class PointGroupCollection
        Implements IEnumerable
        Private ReadOnly db As Database
        Friend Sub New(db As Database)
            Me.db = db
        End Sub
        Private Function Groups() As IEnumerable(Of PointGroup)
            Return db.objs.Values.OfType(Of PointGroup)().Where(Function(g) Not g.IsErased)
        End Function
        Public Function Contains(name As String) As Boolean
            Return Groups().Any(Function(g) String.Equals(g.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
        Default Public ReadOnly Property Item(name As String) As ObjectId
            Get
                Dim g = Groups().FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If g Is Nothing Then Throw New ArgumentException("No point group " & name)
                Return g.ObjectId
            End Get
        End Property
        Public Function Add(name As String) As ObjectId
            If Contains(name) Then Throw New ArgumentException("Point group exists: " & name)
            Return db.AddObject(New PointGroup() With {.Name = name}, db.NamedObjectsDictionaryId)
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return Groups().Count()
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Groups().Select(Function(g) g.ObjectId).ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>A triangulated surface (Delaunay) of its vertices, in model space.</summary>
    Public Class TinSurface
        Inherits Entity
        Public Property Name As String = ""
        Public Property Description As String = ""
        Private pts As New List(Of Point3d)
        Private tris As New List(Of Integer)
        Public Shared Function Create(db As Database, name As String) As ObjectId
            Dim ms = db.Find(Of BlockTableRecord)(SymbolTable.Lookup(db.BlockTableId, BlockTableRecord.ModelSpace))
            Return ms.AppendEntity(New TinSurface() With {.Name = name})
        End Function
        Public Sub AddVertices(points As Point3dCollection)
            pts.AddRange(points)
            Triangulate()
        End Sub
        Public ReadOnly Property Vertices As List(Of Point3d)
            Get
                Return pts.ToList()
            End Get
        End Property
        Public ReadOnly Property TriangleCount As Integer
            Get
                Return tris.Count \ 3
            End Get
        End Property
        ''' <summary>Bowyer-Watson triangulation in plan.</summary>
        Private Sub Triangulate()
            tris.Clear()
            If pts.Count < 3 Then Return
            Dim minX = pts.Min(Function(p) p.X), minY = pts.Min(Function(p) p.Y), maxX = pts.Max(Function(p) p.X), maxY = pts.Max(Function(p) p.Y)
            Dim d = Math.Max(maxX - minX, maxY - minY) * 20 + 1, cx = (minX + maxX) / 2, cy = (minY + maxY) / 2
            Dim all = pts.Select(Function(p) New Point2d(p.X, p.Y)).ToList()
            all.Add(New Point2d(cx - d, cy - d)) : all.Add(New Point2d(cx + d, cy - d)) : all.Add(New Point2d(cx, cy + d))
            Dim n = pts.Count
            Dim t As New List(Of Integer()) From {New Integer() {n, n + 1, n + 2}}
            For i = 0 To n - 1
                Dim p = all(i)
                Dim bad = t.Where(Function(tr) InCircle(all(tr(0)), all(tr(1)), all(tr(2)), p)).ToList()
                Dim edges As New List(Of Integer())
                For Each tr In bad
                    For k = 0 To 2
                        Dim a = tr(k), b = tr((k + 1) Mod 3)
                        Dim isShared = bad.Any(Function(o) o IsNot tr AndAlso o.Contains(a) AndAlso o.Contains(b))
                        If Not isShared Then edges.Add({a, b})
                    Next
                Next
                t.RemoveAll(Function(tr) bad.Contains(tr))
                For Each e In edges
                    t.Add({e(0), e(1), i})
                Next
            Next
            For Each tr In t.Where(Function(x) x.All(Function(k) k < n))
                tris.AddRange(tr)
            Next
        End Sub
        Private Shared Function InCircle(a As Point2d, b As Point2d, c As Point2d, p As Point2d) As Boolean
            Dim ax = a.X - p.X, ay = a.Y - p.Y, bx = b.X - p.X, by = b.Y - p.Y, cx = c.X - p.X, cy = c.Y - p.Y
            Dim det = (ax * ax + ay * ay) * (bx * cy - cx * by) - (bx * bx + by * by) * (ax * cy - cx * ay) + (cx * cx + cy * cy) * (ax * by - bx * ay)
            Dim orient = (b.X - a.X) * (c.Y - a.Y) - (b.Y - a.Y) * (c.X - a.X)
            Return If(orient > 0, det > 0, det < 0)
        End Function
        ''' <summary>The elevation at a plan point, from the triangle that holds it.</summary>
        Public Function FindElevationAtXY(x As Double, y As Double) As Double
            For k = 0 To tris.Count - 3 Step 3
                Dim a = pts(tris(k)), b = pts(tris(k + 1)), c = pts(tris(k + 2))
                Dim den = (b.Y - c.Y) * (a.X - c.X) + (c.X - b.X) * (a.Y - c.Y)
                If Math.Abs(den) < 1.0E-300 Then Continue For
                Dim l1 = ((b.Y - c.Y) * (x - c.X) + (c.X - b.X) * (y - c.Y)) / den
                Dim l2 = ((c.Y - a.Y) * (x - c.X) + (a.X - c.X) * (y - c.Y)) / den
                Dim l3 = 1 - l1 - l2
                If l1 >= -0.000000001 AndAlso l2 >= -0.000000001 AndAlso l3 >= -0.000000001 Then Return l1 * a.Z + l2 * b.Z + l3 * c.Z
            Next
            Throw New AutoCAD.Runtime.Exception(AutoCAD.Runtime.ErrorStatus.InvalidInput, "Point is outside the surface")
        End Function
        Friend Overrides Function Bounds() As IEnumerable(Of Point3d)
            Return pts
        End Function
        Public Overrides Sub TransformBy(m As Matrix3d)
            pts = pts.Select(Function(p) p.TransformBy(m)).ToList()
        End Sub
    End Class

End Namespace

Namespace Autodesk.Civil.ApplicationServices

    ''' <summary>The Civil view of a drawing: its points, point groups and surfaces.</summary>
    Public Class CivilDocument
        Private ReadOnly db As Database
        Friend Sub New(db As Database)
            Me.db = db
        End Sub
        Public Shared Function GetCivilDocument(db As Database) As CivilDocument
            Return New CivilDocument(db)
        End Function
        Public ReadOnly Property CogoPoints As DatabaseServices.CogoPointCollection
            Get
                Return New DatabaseServices.CogoPointCollection(db)
            End Get
        End Property
        Public ReadOnly Property PointGroups As DatabaseServices.PointGroupCollection
            Get
                Return New DatabaseServices.PointGroupCollection(db)
            End Get
        End Property
        Public Function GetSurfaceIds() As ObjectIdCollection
            Return New ObjectIdCollection(db.objs.Values.OfType(Of DatabaseServices.TinSurface)().Where(Function(s) Not s.IsErased).Select(Function(s) s.ObjectId).ToArray())
        End Function
    End Class

    Public Class CivilApplication
        Public Shared ReadOnly Property ActiveDocument As CivilDocument
            Get
                Return New CivilDocument(AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Database)
            End Get
        End Property
    End Class

End Namespace
