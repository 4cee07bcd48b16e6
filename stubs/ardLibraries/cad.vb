' Stand-in of the maker's library ardLibraries: what it draws in and reads from the CAD drawing, through the CAD
' stand-in (stubs/AutoCAD): entities to create (polylines, 3D polylines, texts) tagged with XData of the
' application "AJEBCSD" so they can be found and deleted again, zooming, boundaries, and the Civil 3D COGO
' points and surfaces. A Civil 3D COGO point is a drawing point carrying XData "AECC_COGO" (number, code, GUID).
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports AcApp = Autodesk.AutoCAD.ApplicationServices.Core.Application
Imports point = ardLibraries.BELVETECGeom.point

Namespace ardLibraries

    Public Interface iAJEBCADEntity
        ReadOnly Property layer As String
        ReadOnly Property tag As String
        Function createEntity() As Entity
    End Interface

    Public MustInherit Class AJEBCADEntityBase
        Implements iAJEBCADEntity
        Public ReadOnly Property layer As String Implements iAJEBCADEntity.layer
        Public ReadOnly Property tag As String Implements iAJEBCADEntity.tag
        Protected Sub New(layer As String, tag As String)
            _layer = If(String.IsNullOrEmpty(layer), "0", layer) : _tag = tag
        End Sub
        Public MustOverride Function createEntity() As Entity Implements iAJEBCADEntity.createEntity
    End Class

    ''' <summary>A plan polyline through the points (Z dropped).</summary>
    Public Class AJEBCADEntity_Polyline
        Inherits AJEBCADEntityBase
        Public points As List(Of point)
        Public Sub New(points As List(Of point), layer As String, tag As String)
            MyBase.New(layer, tag)
            Me.points = points
        End Sub
        Public Overrides Function createEntity() As Entity
            Dim pl As New Polyline()
            For i = 0 To points.Count - 1
                pl.AddVertexAt(i, New Point2d(points(i).X, points(i).Y), 0, 0, 0)
            Next
            Return pl
        End Function
    End Class

    Public Class AJEBCADEntity_Polyline3D
        Inherits AJEBCADEntityBase
        Public points As List(Of point)
        Public Sub New(points As List(Of point), layer As String, tag As String)
            MyBase.New(layer, tag)
            Me.points = points
        End Sub
        Public Overrides Function createEntity() As Entity
            Return New Polyline3d(Poly3dType.SimplePoly, New Point3dCollection(points.Select(Function(p) New Point3d(p.X, p.Y, p.Z)).ToArray()), False)
        End Function
    End Class

    ''' <summary>A text at position; rotation in radians (or degrees when inRadians is False).</summary>
    Public Class AJEBCADEntity_Text
        Inherits AJEBCADEntityBase
        Public position As point
        Public textString As String
        Public rotation, height As Double
        Public Style As String = ""
        Public centerJustify As Boolean
        ''' <summary>When SetColor is True the text takes Colour, else the colour of its layer.</summary>
        Public SetColor As Boolean
        Public Colour As Drawing.Color
        Public Sub New(position As point, text As String, rotation As Double, inRadians As Boolean, height As Double, layer As String, tag As String)
            MyBase.New(layer, tag)
            Me.position = position : textString = text : Me.height = height
            Me.rotation = If(inRadians, rotation, rotation * Math.PI / 180)
        End Sub
        Public Overrides Function createEntity() As Entity
            Dim p As New Point3d(position.X, position.Y, position.Z)
            Dim t As New DBText With {.Position = p, .AlignmentPoint = p, .TextString = textString, .Height = height, .Rotation = rotation}
            If Style <> "" Then t.TextStyleName = Style
            If SetColor Then t.Color = Autodesk.AutoCAD.Colors.Color.FromRgb(Colour.R, Colour.G, Colour.B)
            If centerJustify Then t.HorizontalMode = TextHorizontalMode.TextCenter : t.VerticalMode = TextVerticalMode.TextVerticalMid
            Return t
        End Function
    End Class

    ''' <summary>Puts entities in the model space of the current drawing in one transaction: create, then
    ''' closeAndCommit (nothing is in the drawing before the commit).</summary>
    Public Class AJEBCADEntityCreator
        Public Const AppName As String = "AJEBCSD"
        Private doc As Document, lock As DocumentLock, tr As Transaction
        Public ReadOnly created As New List(Of ObjectId)

        Public Sub create(entities As IEnumerable(Of iAJEBCADEntity))
            If tr Is Nothing Then
                doc = AcApp.DocumentManager.MdiActiveDocument
                lock = doc.LockDocument()
                tr = doc.Database.TransactionManager.StartTransaction()
            End If
            Dim db = doc.Database
            Dim ms = DirectCast(tr.GetObject(db.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord)
            Dim layers = DirectCast(tr.GetObject(db.LayerTableId, OpenMode.ForWrite), LayerTable)
            Dim apps = DirectCast(tr.GetObject(db.RegAppTableId, OpenMode.ForWrite), RegAppTable)
            If Not apps.Has(AppName) Then
                Dim r As New RegAppTableRecord With {.Name = AppName}
                apps.Add(r) : tr.AddNewlyCreatedDBObject(r, True)
            End If
            For Each e In entities
                If Not layers.Has(e.layer) Then
                    Dim l As New LayerTableRecord With {.Name = e.layer}
                    layers.Add(l) : tr.AddNewlyCreatedDBObject(l, True)
                End If
                Dim ent = e.createEntity()
                ent.Layer = e.layer
                created.Add(ms.AppendEntity(ent))
                tr.AddNewlyCreatedDBObject(ent, True)
                If Not String.IsNullOrEmpty(e.tag) Then ent.XData = New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, AppName), New TypedValue(DxfCode.ExtendedDataAsciiString, e.tag))
            Next
        End Sub

        Public Sub closeAndCommit()
            If tr Is Nothing Then Return
            tr.Commit() : tr.Dispose() : lock.Dispose()
            tr = Nothing
        End Sub
    End Class

    ''' <summary>A queue of entities to draw (entititesToCreate, drawEntites) and deleting what was drawn by its tag.</summary>
    Public Class AJEBCADManager
        Public Shared entititesToCreate As New List(Of iAJEBCADEntity)
        Public Shared Sub drawEntites()
            Dim c As New AJEBCADEntityCreator
            c.create(entititesToCreate)
            c.closeAndCommit()
            entititesToCreate.Clear()
        End Sub
        ''' <summary>Erases the entities of the current drawing's model space tagged with tag; returns how many.</summary>
        Public Shared Function deleteEntities(tag As String) As Integer
            Dim doc = AcApp.DocumentManager.MdiActiveDocument, n = 0
            Using lock = doc.LockDocument(), tr = doc.Database.TransactionManager.StartTransaction()
                Dim ms = DirectCast(tr.GetObject(doc.Database.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord)
                For Each id As ObjectId In ms
                    Dim ent = DirectCast(tr.GetObject(id, OpenMode.ForRead), Entity)
                    Dim xd = ent.GetXDataForApplication(AJEBCADEntityCreator.AppName)
                    If xd IsNot Nothing AndAlso xd.AsArray().Any(Function(v) v.TypeCode = DxfCode.ExtendedDataAsciiString AndAlso CStr(v.Value) = tag) Then
                        ent.UpgradeOpen() : ent.Erase() : n += 1
                    End If
                Next
                tr.Commit()
            End Using
            Return n
        End Function
    End Class

    ''' <summary>Zooming the CAD view, by the host's ZOOM command.</summary>
    Public Class clsACW
        Private Shared Sub send(command As String)
            AcApp.DocumentManager.MdiActiveDocument.SendStringToExecute(command, True, False, False)
        End Sub
        Public Shared Sub ZoomAll()
            send("_.ZOOM _E ")
        End Sub
        ''' <summary>lowerLeft = (x, y), upperRight = (x, y).</summary>
        Public Shared Sub ZoomWindow(lowerLeft() As Double, upperRight() As Double)
            Dim f = Function(v As Double) v.ToString(Globalization.CultureInfo.InvariantCulture)
            send("_.ZOOM _W " & f(lowerLeft(0)) & "," & f(lowerLeft(1)) & " " & f(upperRight(0)) & "," & f(upperRight(1)) & " ")
        End Sub
    End Class

    Partial Public Module modStandardRoutines
        ''' <summary>The active drawing as the automation interface sees it.</summary>
        Public Function acadDWG() As Autodesk.AutoCAD.Interop.AcadDocument
            Return New Autodesk.AutoCAD.Interop.AcadApplication().ActiveDocument
        End Function
    End Module

    ''' <summary>A plan boundary as a list of points.</summary>
    <Serializable> Public Class cls3DBoundary0
        Public points As New List(Of clsXYPoint)
        Public closed As Boolean
        Public area As Double
        Public Sub addAPoint(p As clsXYPoint)
            points.Add(p)
        End Sub
        Public Function makepointscollection() As Point3dCollection
            Return New Point3dCollection(points.Select(Function(p) New Point3d(p.x, p.y, 0)).ToArray())
        End Function
    End Class

    <Serializable> Public Class cls3DBoundaryList
        Public coordList As New List(Of cls3DBoundary0)
    End Class

    Partial Public Class surfaceList
        ''' <summary>Adds the drawing polyline of that handle as a boundary of the surface: "Outer" keeps only the
        ''' triangles inside it, "Hide" drops those inside it (a triangle goes by its centroid).</summary>
        Public Sub AJEBaddBoundary(surfaceName As String, boundaryType As String, mode As String, polylineHandle As String, description As String)
            Dim e = byName(surfaceName)
            Dim pts = cadUtils.polylinePoints(polylineHandle)
            Dim hide = boundaryType.Equals("Hide", StringComparison.OrdinalIgnoreCase)
            e.boundaries.Add(New MVC3DSurfaceBoundaries With {._Name = surfaceName, ._HideBoundary = hide, ._BDYPoints2d = pts, ._Description = description})
            Dim s = e.surface
            s.triangles.RemoveAll(Function(t) cadUtils.inside(pts, (s.points(t.V1).X + s.points(t.V2).X + s.points(t.V3).X) / 3, (s.points(t.V1).Y + s.points(t.V2).Y + s.points(t.V3).Y) / 3) = hide)
        End Sub
    End Class

    Friend Module cadUtils
        ''' <summary>The vertices of the curve with that (hexadecimal) handle in the current drawing.</summary>
        Function polylinePoints(handle As String) As List(Of point)
            Dim db = AcApp.DocumentManager.MdiActiveDocument.Database
            Dim result As New List(Of point)
            Using tr = db.TransactionManager.StartTransaction()
                Dim id = db.GetObjectId(False, New Handle(Convert.ToInt64(handle, 16)), 0)
                Dim o = tr.GetObject(id, OpenMode.ForRead)
                If TypeOf o Is Polyline Then
                    Dim pl = DirectCast(o, Polyline)
                    For i = 0 To pl.NumberOfVertices - 1
                        Dim p = pl.GetPoint3dAt(i)
                        result.Add(New point(p.X, p.Y, p.Z))
                    Next
                Else
                    For Each vid As ObjectId In DirectCast(o, IEnumerable)
                        Dim p = DirectCast(tr.GetObject(vid, OpenMode.ForRead), PolylineVertex3d).Position
                        result.Add(New point(p.X, p.Y, p.Z))
                    Next
                End If
                tr.Commit()
            End Using
            Return result
        End Function
        ''' <summary>Even-odd test of (x, y) against the polygon.</summary>
        Function inside(poly As List(Of point), x As Double, y As Double) As Boolean
            Dim c = False, j = poly.Count - 1
            For i = 0 To poly.Count - 1
                If (poly(i).Y > y) <> (poly(j).Y > y) AndAlso x < (poly(j).X - poly(i).X) * (y - poly(i).Y) / (poly(j).Y - poly(i).Y) + poly(i).X Then c = Not c
                j = i
            Next
            Return c
        End Function
    End Module

End Namespace
