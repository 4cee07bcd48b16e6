' Stand-in of devDept Eyeshot: devDept.Eyeshot.Translators, readers and writers run as work units. The scene file (WriteFile/ReadFile),
' OBJ, STL, LAS, DXF writing and ASCII DXF reading (ReadDXF, and ReadDWG of a DXF) are real; DWG writing, binary DWG reading, IFC,
' 3D PDF and WebGL are plain stand-ins that fail with NotSupportedException (the control then raises WorkFailed).
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Globalization
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Control
Imports devDept.Serialization

Namespace devDept.Eyeshot.Translators

    ''' <summary>Base of the readers: the read entities, layers, blocks and materials, and AddTo to put them in a control.</summary>
    Public MustInherit Class ReadFileAsync
        Inherits devDept.WorkUnit
        Public Property FileName As String
        Public Property Entities As Entity() = New Entity() {}
        Public Property Layers As New LayerKeyedCollection()
        Public Property Blocks As New BlockKeyedCollection()
        Public Property Materials As New MaterialKeyedCollection()
        Public Property Result As Boolean
        Public Property Log As String = ""
        Protected Sub New(fileName As String)
            Me.FileName = fileName
        End Sub
        ''' <summary>Adds what was read (layers, materials and blocks first) to the control's scene.</summary>
        Public Overridable Sub AddTo(design As Workspace)
            For Each l In Layers : design.Layers.AddOrReplace(l) : Next
            For Each m In Materials : design.Materials.AddOrReplace(m) : Next
            For Each b In Blocks : design.Blocks.AddOrReplace(b) : Next
            design.Entities.AddRange(Entities)
            design.Invalidate()
        End Sub
        Public Sub AddTo(design As Workspace, Optional regen As Boolean = True, Optional layer As String = Nothing)
            AddTo(design)
        End Sub
        ''' <summary>Adds what was read to a document.</summary>
        Public Sub AddTo(doc As Document)
            For Each l In Layers : doc.Layers.AddOrReplace(l) : Next
            For Each m In Materials : doc.Materials.AddOrReplace(m) : Next
            For Each b In Blocks : doc.Blocks.AddOrReplace(b) : Next
            doc.Entities.AddRange(Entities)
        End Sub
        ''' <summary>Adds the read materials to the control.</summary>
        Public Sub FillMaterials(design As Workspace)
            For Each m In Materials : design.Materials.AddOrReplace(m) : Next
        End Sub
        Protected Shared Function NotSupported(what As String) As Exception
            Return New NotSupportedException(what & " is not available in the Eyeshot stand-in.")
        End Function
    End Class

    ''' <summary>Base of the writers.</summary>
    Public MustInherit Class WriteFileAsync
        Inherits devDept.WorkUnit
        Public Property FileName As String
        Protected Sub New(fileName As String)
            Me.FileName = fileName
        End Sub
    End Class

    ''' <summary>What a writer takes from a scene.</summary>
    Public Class WriteParams
        Public Property Entities As IList(Of Entity)
        Public Property Layers As LayerKeyedCollection
        Public Property Blocks As BlockKeyedCollection
        Public Property Materials As MaterialKeyedCollection
        Public Property SelectedOnly As Boolean
        Public Sub New(design As Workspace, Optional selectedOnly As Boolean = False, Optional x As Boolean = False)
            Me.New(If(selectedOnly, design.Entities.Where(Function(e) e.Selected).ToList(), design.Entities.ToList()), design.Layers, design.Blocks, design.Materials)
            Me.SelectedOnly = selectedOnly
        End Sub
        Public Sub New(entities As IList(Of Entity), layers As LayerKeyedCollection, blocks As BlockKeyedCollection, Optional materials As MaterialKeyedCollection = Nothing)
            Me.Entities = entities : Me.Layers = If(layers, New LayerKeyedCollection()) : Me.Blocks = If(blocks, New BlockKeyedCollection())
            Me.Materials = If(materials, New MaterialKeyedCollection())
        End Sub
        ''' <summary>The entities with block references expanded (what the file formats write).</summary>
        Friend Function Flat() As List(Of Entity)
            Dim res As New List(Of Entity)
            For Each e In Entities
                If TypeOf e Is BlockReference Then res.AddRange(CType(e, BlockReference).GetEntities(Blocks)) Else res.Add(e)
            Next
            Return res
        End Function
    End Class

    Public Class WriteParamsWithMaterials
        Inherits WriteParams
        Public Sub New(design As Workspace, Optional selectedOnly As Boolean = False, Optional x As Boolean = False)
            MyBase.New(design, selectedOnly, x)
        End Sub
        Public Sub New(entities As IList(Of Entity), layers As LayerKeyedCollection, blocks As BlockKeyedCollection, materials As MaterialKeyedCollection)
            MyBase.New(entities, layers, blocks, materials)
        End Sub
    End Class

    Public Class WriteAutodeskParams
        Inherits WriteParamsWithMaterials
        Public Sub New(entities As IList(Of Entity), layers As LayerKeyedCollection, blocks As BlockKeyedCollection, materials As MaterialKeyedCollection, ParamArray rest As Object())
            MyBase.New(entities, layers, blocks, materials)
        End Sub
    End Class

    Public Class Write3DPdfParams
        Inherits WriteParamsWithMaterials
        Public Sub New(entities As IList(Of Entity), layers As LayerKeyedCollection, blocks As BlockKeyedCollection, materials As MaterialKeyedCollection, ParamArray rest As Object())
            MyBase.New(entities, layers, blocks, materials)
        End Sub
    End Class

    ''' <summary>What WriteFile saves: a document or loose collections, the content and the prefix style.</summary>
    Public Class WriteFileParams
        Public Property Document As Document
        Public Property Content As contentType
        Public Property SerializationMode As serializationType
        Public Property SaveThumbnail As Boolean
        Public Property Purge As Boolean
        Public Property Tag As Object
        Public Sub New(doc As Document, Optional content As contentType = contentType.GeometryAndTessellation, Optional mode As serializationType = serializationType.Binary,
                       Optional selectedOnly As Boolean = False, Optional purge As Boolean = False, Optional saveThumbnail As Boolean = False)
            Document = If(selectedOnly, New Document(New EntityList(doc.Entities.Where(Function(e) e.Selected)), doc.Layers, doc.Blocks, doc.Materials, doc.TextStyles, doc.LineTypes), doc)
            Me.Content = content : SerializationMode = mode : Me.Purge = purge : Me.SaveThumbnail = saveThumbnail
        End Sub
        Public Sub New(entities As IList(Of Entity), layers As LayerKeyedCollection, blocks As BlockKeyedCollection, materials As MaterialKeyedCollection,
                       textStyles As Object, lineTypes As Object, content As contentType, mode As serializationType, units As linearUnitsType,
                       purge As Boolean, Optional thumbnail As Object = Nothing, Optional tag As Object = Nothing)
            Document = New Document(New EntityList(entities), If(layers, New LayerKeyedCollection()), If(blocks, New BlockKeyedCollection()),
                                    If(materials, New MaterialKeyedCollection()), New TextStyleKeyedCollection(), New LineTypeKeyedCollection())
            Me.Content = content : SerializationMode = mode : Me.Purge = purge : Me.Tag = tag
        End Sub
    End Class

    ''' <summary>Saves a scene with a FileSerializer.</summary>
    Public Class WriteFile
        Inherits WriteFileAsync
        Public ReadOnly Property Params As WriteFileParams
        Public ReadOnly Property Serializer As FileSerializer
        Public Sub New(params As WriteFileParams, fileName As String, Optional serializer As FileSerializer = Nothing)
            MyBase.New(fileName)
            Me.Params = params : Me.Serializer = If(serializer, New FileSerializer())
        End Sub
        Public Overrides Sub DoWork()
            Dim doc = Params.Document
            If Params.Purge Then
                Dim used = New HashSet(Of String)(doc.Entities.Select(Function(e) e.MaterialName).Where(Function(n) n IsNot Nothing), StringComparer.OrdinalIgnoreCase)
                Dim mats As New MaterialKeyedCollection()
                mats.AddRange(doc.Materials.Where(Function(m) used.Contains(m.Name)))
                doc = New Document(doc.Entities, doc.Layers, doc.Blocks, mats, doc.TextStyles, doc.LineTypes)
            End If
            Using fs = File.Create(FileName)
                Serializer.WriteDocument(fs, doc, Params.SerializationMode = serializationType.WithLengthPrefix)
            End Using
        End Sub
    End Class

    ''' <summary>Loads a scene written by WriteFile.</summary>
    Public Class ReadFile
        Inherits ReadFileAsync
        Public ReadOnly Property Serializer As FileSerializer
        Public Property Content As contentType = contentType.GeometryAndTessellation
        Public Property Document As Document
        Public Sub New(fileName As String, serializer As FileSerializer, Optional x As Boolean = False)
            MyBase.New(fileName)
            Me.Serializer = If(serializer, New FileSerializer())
        End Sub
        Public Sub New(fileName As String, Optional x As Boolean = False, Optional content As contentType = contentType.GeometryAndTessellation)
            Me.New(fileName, New FileSerializer(content), x)
            Me.Content = content
        End Sub
        Public Overrides Sub DoWork()
            Using fs = File.OpenRead(FileName)
                Document = Serializer.ReadDocument(fs)
            End Using
            Entities = Document.Entities.ToArray() : Layers = Document.Layers : Blocks = Document.Blocks : Materials = Document.Materials
            Result = True
        End Sub
    End Class

    ''' <summary>Wavefront OBJ (vertices, faces, polylines) with an MTL file of the materials.</summary>
    Public Class WriteOBJ
        Inherits WriteFileAsync
        Private ReadOnly p As WriteParams
        Public Sub New(params As WriteParams, fileName As String)
            MyBase.New(fileName)
            p = params
        End Sub
        Public Overrides Sub DoWork()
            Dim ci = CultureInfo.InvariantCulture, sb As New StringBuilder(), mtl As New StringBuilder(), n = 0
            Dim mtlName = Path.GetFileNameWithoutExtension(FileName) & ".mtl"
            sb.AppendLine("mtllib " & mtlName)
            For Each m In p.Materials
                mtl.AppendLine("newmtl " & m.Name).AppendLine(String.Format(ci, "Kd {0:0.###} {1:0.###} {2:0.###}", m.Diffuse.R / 255, m.Diffuse.G / 255, m.Diffuse.B / 255))
                mtl.AppendLine(String.Format(ci, "d {0:0.###}", 1 - m.Transparency))
            Next
            For Each e In p.Flat()
                Dim v = e.Vertices
                sb.AppendLine("o " & e.GetType().Name & "_" & n.ToString())
                If e.MaterialName IsNot Nothing Then sb.AppendLine("usemtl " & e.MaterialName)
                Dim baseIdx = CountV + 1
                For Each q In v : sb.AppendLine(String.Format(ci, "v {0} {1} {2}", q.X, q.Y, q.Z)) : CountV += 1 : Next
                If TypeOf e Is Mesh Then
                    For Each t In CType(e, Mesh).Triangles : sb.AppendLine(String.Format("f {0} {1} {2}", t.V1 + baseIdx, t.V2 + baseIdx, t.V3 + baseIdx)) : Next
                ElseIf v.Length > 1 Then
                    sb.AppendLine("l " & String.Join(" ", Enumerable.Range(baseIdx, v.Length)))
                End If
                n += 1
            Next
            File.WriteAllText(FileName, sb.ToString())
            File.WriteAllText(Path.Combine(If(Path.GetDirectoryName(FileName), ""), mtlName), mtl.ToString())
        End Sub
        Private CountV As Integer
    End Class

    ''' <summary>Reads OBJ vertices, faces (fans) and lines.</summary>
    Public Class ReadOBJ
        Inherits ReadFileAsync
        Public Sub New(fileName As String, Optional x As Boolean = False)
            MyBase.New(fileName)
        End Sub
        Public Overrides Sub DoWork()
            Dim ci = CultureInfo.InvariantCulture, v As New List(Of Point3D), tris As New List(Of IndexTriangle), res As New List(Of Entity)
            For Each raw In File.ReadLines(FileName)
                Dim f = raw.Trim().Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If f.Length = 0 Then Continue For
                Dim idx = Function(s As String) As Integer
                              Dim k = Integer.Parse(s.Split("/"c)(0), ci)
                              Return If(k < 0, v.Count + k, k - 1)
                          End Function
                ' Only v, f and l records are read; mtllib, usemtl, normals and texture
                ' coordinates are skipped. So, unlike Eyeshot's ReadOBJ, which also loads the
                ' materials of the MTL file, this stub leaves Materials empty and puts every face
                ' into one mesh.
                Select Case f(0)
                    Case "v" : v.Add(New Point3D(Double.Parse(f(1), ci), Double.Parse(f(2), ci), If(f.Length > 3, Double.Parse(f(3), ci), 0)))
                    Case "f"
                        For k = 2 To f.Length - 2 : tris.Add(New IndexTriangle(idx(f(1)), idx(f(k)), idx(f(k + 1)))) : Next
                    Case "l" : res.Add(New LinearPath(f.Skip(1).Select(Function(s) v(idx(s))).ToList()))
                End Select
            Next
            If tris.Count > 0 Then
                Dim m As New Mesh(v, tris)
                Dim cleanT As IndexTriangle() = Nothing, cleanV As Point3D() = Nothing
                Utility.CleanTriangles(m.Triangles, m.Vertices, cleanT, cleanV)
                res.Insert(0, New Mesh(cleanV, cleanT))
            End If
            Entities = res.ToArray() : Result = True
        End Sub
    End Class

    ''' <summary>STL of every mesh's triangles (binary, or ASCII when asked).</summary>
    Public Class WriteSTL
        Inherits WriteFileAsync
        Private ReadOnly p As WriteParams
        Private ReadOnly ascii As Boolean
        Public Sub New(params As WriteParams, fileName As String, Optional ascii As Boolean = False)
            MyBase.New(fileName)
            p = params : Me.ascii = ascii
        End Sub
        Public Overrides Sub DoWork()
            Dim tris As New List(Of Point3D())
            For Each m In p.Flat().OfType(Of Mesh)()
                For i = 0 To m.Triangles.Length - 1 : tris.Add(m.TriangleVertices(i)) : Next
            Next
            Dim normal = Function(t As Point3D()) As Vector3D
                             Dim n = Vector3D.Cross(Vector3D.Subtract(t(1), t(0)), Vector3D.Subtract(t(2), t(0)))
                             n.Normalize()
                             Return n
                         End Function
            If ascii Then
                Dim ci = CultureInfo.InvariantCulture, sb As New StringBuilder("solid model" & vbLf)
                For Each t In tris
                    Dim n = normal(t)
                    sb.AppendFormat(ci, "facet normal {0} {1} {2}" & vbLf & "outer loop" & vbLf, n.X, n.Y, n.Z)
                    For Each q In t : sb.AppendFormat(ci, "vertex {0} {1} {2}" & vbLf, q.X, q.Y, q.Z) : Next
                    sb.Append("endloop" & vbLf & "endfacet" & vbLf)
                Next
                File.WriteAllText(FileName, sb.Append("endsolid model" & vbLf).ToString())
                Return
            End If
            Using w As New BinaryWriter(File.Create(FileName))
                w.Write(New Byte(79) {}) : w.Write(CUInt(tris.Count))
                For Each t In tris
                    Dim n = normal(t)
                    For Each q In {n, t(0), t(1), t(2)} : w.Write(CSng(q.X)) : w.Write(CSng(q.Y)) : w.Write(CSng(q.Z)) : Next
                    w.Write(CUShort(0))
                Next
            End Using
        End Sub
    End Class

    ''' <summary>Reads binary or ASCII STL into one mesh.</summary>
    Public Class ReadSTL
        Inherits ReadFileAsync
        Public Sub New(fileName As String, Optional x As Boolean = False)
            MyBase.New(fileName)
        End Sub
        Public Overrides Sub DoWork()
            Dim bytes = File.ReadAllBytes(FileName), v As New List(Of Point3D)
            Dim n = If(bytes.Length >= 84, BitConverter.ToUInt32(bytes, 80), 0UI)
            If bytes.Length = 84 + 50L * n Then
                For i = 0 To CInt(n) - 1
                    For k = 1 To 3
                        Dim o = 84 + 50 * i + 12 * k
                        v.Add(New Point3D(BitConverter.ToSingle(bytes, o), BitConverter.ToSingle(bytes, o + 4), BitConverter.ToSingle(bytes, o + 8)))
                    Next
                Next
            Else
                Dim ci = CultureInfo.InvariantCulture
                For Each ln In Encoding.ASCII.GetString(bytes).Split(ControlChars.Lf)
                    Dim f = ln.Trim().Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                    If f.Length = 4 AndAlso f(0) = "vertex" Then v.Add(New Point3D(Double.Parse(f(1), ci), Double.Parse(f(2), ci), Double.Parse(f(3), ci)))
                Next
            End If
            Dim m As New Mesh(v, Enumerable.Range(0, v.Count \ 3).Select(Function(i) New IndexTriangle(3 * i, 3 * i + 1, 3 * i + 2)))
            m.Weld()
            Entities = {m} : Result = True
        End Sub
    End Class

    ''' <summary>LAS 1.2 point records (format 0, or 2 with RGB) of a point cloud.</summary>
    Public Class WriteLAS
        Inherits WriteFileAsync
        Private ReadOnly cloud As FastPointCloud
        Public Sub New(cloud As Entity, fileName As String)
            MyBase.New(fileName)
            Me.cloud = TryCast(cloud, FastPointCloud)
            If Me.cloud Is Nothing AndAlso TypeOf cloud Is PointCloud Then Me.cloud = CType(cloud, PointCloud).ConvertToFastPointCloud()
        End Sub
        Public Overrides Sub DoWork()
            If cloud Is Nothing Then Throw New ArgumentException("There is no point cloud to write.")
            Dim pa = cloud.PointArray, n = pa.Length \ 3, rgb = cloud.ColorArray IsNot Nothing AndAlso cloud.ColorArray.Length >= 3 * n
            Dim mn(2) As Double, mx(2) As Double
            For k = 0 To 2
                mn(k) = If(n = 0, 0, Enumerable.Range(0, n).Min(Function(i) CDbl(pa(3 * i + k))))
                mx(k) = If(n = 0, 0, Enumerable.Range(0, n).Max(Function(i) CDbl(pa(3 * i + k))))
            Next
            Const sc = 0.001
            Using w As New BinaryWriter(File.Create(FileName))
                w.Write(Encoding.ASCII.GetBytes("LASF")) : w.Write(New Byte(19) {})
                w.Write(CByte(1)) : w.Write(CByte(2))
                w.Write(Pad("Eyeshot stand-in", 32)) : w.Write(Pad("modelViewerSuite", 32))
                w.Write(CUShort(DateTime.Now.DayOfYear)) : w.Write(CUShort(DateTime.Now.Year))
                w.Write(CUShort(227)) : w.Write(227UI) : w.Write(0UI)
                w.Write(CByte(If(rgb, 2, 0))) : w.Write(CUShort(If(rgb, 26, 20))) : w.Write(CUInt(n))
                w.Write(CUInt(n)) : w.Write(New Byte(15) {})
                For k = 0 To 2 : w.Write(sc) : Next
                For k = 0 To 2 : w.Write(mn(k)) : Next
                For k = 0 To 2 : w.Write(mx(k)) : w.Write(mn(k)) : Next
                For i = 0 To n - 1
                    For k = 0 To 2 : w.Write(CInt(Math.Round((pa(3 * i + k) - mn(k)) / sc))) : Next
                    w.Write(CUShort(0)) : w.Write(CByte(1)) : w.Write(CByte(0)) : w.Write(CByte(0)) : w.Write(CByte(0)) : w.Write(CUShort(0))
                    If rgb Then
                        For k = 0 To 2 : w.Write(CUShort(cloud.ColorArray(3 * i + k) * 257)) : Next
                    End If
                Next
            End Using
        End Sub
        Private Shared Function Pad(s As String, n As Integer) As Byte()
            Dim b(n - 1) As Byte
            Encoding.ASCII.GetBytes(s, 0, Math.Min(n, s.Length), b, 0)
            Return b
        End Function
    End Class

    ''' <summary>Reads LAS point records (formats 0-3) into a FastPointCloud; colours, intensities and classes on request.</summary>
    Public Class ReadLAS
        Inherits ReadFileAsync
        Public Enum formatType
            Pdrf0_pointcloud
            Pdrf1_pointcloud
            Pdrf2_pointcloud
            Pdrf3_pointcloud
        End Enum
        Public Property Format As formatType
        Public Property FillCoordinates As Boolean = True
        Public Property FillColors As Boolean
        Public Property FillIntensities As Boolean
        Public Property FillClassifications As Boolean
        Public Property Colors As Byte()
        Public Property Intensities As UShort()
        Public Property Classifications As Byte()
        Public Sub New(fileName As String, format As formatType)
            MyBase.New(fileName)
            Me.Format = format
        End Sub
        Public Overrides Sub DoWork()
            Dim b = File.ReadAllBytes(FileName)
            If b.Length < 227 OrElse Encoding.ASCII.GetString(b, 0, 4) <> "LASF" Then Throw New InvalidDataException("Not a LAS file: " & FileName)
            Dim offset = BitConverter.ToUInt32(b, 96), fmt = b(104) And &H3F, recLen = BitConverter.ToUInt16(b, 105), n = CInt(BitConverter.ToUInt32(b, 107))
            Dim sc = {BitConverter.ToDouble(b, 131), BitConverter.ToDouble(b, 139), BitConverter.ToDouble(b, 147)}
            Dim off = {BitConverter.ToDouble(b, 155), BitConverter.ToDouble(b, 163), BitConverter.ToDouble(b, 171)}
            n = CInt(Math.Min(n, (b.Length - offset) \ Math.Max(1, recLen)))
            Dim pts(3 * n - 1) As Single, rgbAt = If(fmt = 2, 20, If(fmt = 3, 28, -1))
            Dim cols = If(FillColors AndAlso rgbAt >= 0, New Byte(3 * n - 1) {}, Nothing)
            Intensities = If(FillIntensities, New UShort(n - 1) {}, Nothing)
            Classifications = If(FillClassifications, New Byte(n - 1) {}, Nothing)
            Dim wide = False
            If cols IsNot Nothing Then
                For i = 0 To n - 1
                    For k = 0 To 2
                        If BitConverter.ToUInt16(b, CInt(offset + i * recLen + rgbAt + 2 * k)) > 255 Then wide = True
                    Next
                Next
            End If
            For i = 0 To n - 1
                Dim r = CInt(offset + i * recLen)
                For k = 0 To 2 : pts(3 * i + k) = CSng(BitConverter.ToInt32(b, r + 4 * k) * sc(k) + off(k)) : Next
                If Intensities IsNot Nothing Then Intensities(i) = BitConverter.ToUInt16(b, r + 12)
                If Classifications IsNot Nothing Then Classifications(i) = CByte(b(r + 15) And &H1F)
                If cols IsNot Nothing Then
                    For k = 0 To 2
                        Dim c = BitConverter.ToUInt16(b, r + rgbAt + 2 * k)
                        cols(3 * i + k) = CByte(If(wide, c >> 8, c))
                    Next
                End If
            Next
            Colors = cols
            Entities = {New FastPointCloud(pts, cols)}
            Result = True
        End Sub
    End Class

    ''' <summary>Plain stand-in: WebGL export needs the product's web viewer.</summary>
    Public Class WriteWebGL
        Inherits WriteFileAsync
        Public Sub New(params As WriteParams, defaultMaterial As Material, fileName As String, Optional a As Object = Nothing, Optional b As Object = Nothing)
            MyBase.New(fileName)
        End Sub
        Public Overrides Sub DoWork()
            Throw New NotSupportedException("WebGL export is not available in the Eyeshot stand-in.")
        End Sub
    End Class

    ''' <summary>Plain stand-in: 3D PDF export is not available.</summary>
    Public Class Write3DPDF
        Inherits WriteFileAsync
        Public Sub New(params As Write3DPdfParams, fileName As String)
            MyBase.New(fileName)
        End Sub
        Public Overrides Sub DoWork()
            Throw New NotSupportedException("3D PDF export is not available in the Eyeshot stand-in.")
        End Sub
    End Class

    ''' <summary>ASCII DXF (layers; lines and paths as 3D polylines, meshes as 3DFACEs, points, texts, circles); DWG is a plain stand-in
    ''' (NotSupportedException).</summary>
    Public Class WriteAutodesk
        Inherits WriteFileAsync
        Private ReadOnly p As WriteParams
        Public Sub New(params As WriteAutodeskParams, fileName As String)
            MyBase.New(fileName)
            p = params
        End Sub
        Public Sub New(params As WriteAutodeskParams)
            Me.New(params, Nothing)
        End Sub
        Public Overrides Sub DoWork()
            If Not String.Equals(Path.GetExtension(If(FileName, "")), ".dxf", StringComparison.OrdinalIgnoreCase) Then
                ' Eyeshot's WriteAutodesk writes DWG drawings as well as DXF, but this stub throws
                ' for every file name that does not end in .dxf. That includes the Nothing file
                ' name passed by the one-argument constructor, so the work unit fails before
                ' anything is written.
                Throw New NotSupportedException("DWG export is not available in the Eyeshot stand-in; export to .dxf.")
            End If
            Dim ci = CultureInfo.InvariantCulture, sb As New StringBuilder()
            Dim g = Sub(code As Integer, v As Object) sb.Append(code.ToString()).Append(vbLf).Append(Convert.ToString(v, ci)).Append(vbLf)
            Dim pt = Sub(q As Point3D, k As Integer)
                         g(10 + k, q.X) : g(20 + k, q.Y) : g(30 + k, q.Z)
                     End Sub
            g(0, "SECTION") : g(2, "TABLES") : g(0, "TABLE") : g(2, "LAYER") : g(70, p.Layers.Count)
            For Each l In p.Layers
                g(0, "LAYER") : g(2, l.Name) : g(70, 0) : g(62, If(l.Visible, 7, -7)) : g(6, "CONTINUOUS") : g(420, l.Color.ToArgb() And &HFFFFFF)
            Next
            g(0, "ENDTAB") : g(0, "ENDSEC") : g(0, "SECTION") : g(2, "ENTITIES")
            For Each e In p.Flat()
                Dim head = Sub(kind As String)
                               g(0, kind) : g(8, If(e.LayerName, "0"))
                               If e.ColorMethod = colorMethodType.byEntity Then g(62, 7) : g(420, e.Color.ToArgb() And &HFFFFFF)
                           End Sub
                Dim v = e.Vertices
                If TypeOf e Is Mesh Then
                    For i = 0 To CType(e, Mesh).Triangles.Length - 1
                        Dim t = CType(e, Mesh).TriangleVertices(i)
                        head("3DFACE") : pt(t(0), 0) : pt(t(1), 1) : pt(t(2), 2) : pt(t(2), 3)
                    Next
                ElseIf TypeOf e Is Text Then
                    head("TEXT") : pt(v(0), 0) : g(40, CType(e, Text).Height) : g(1, CType(e, Text).TextString)
                ElseIf TypeOf e Is Circle AndAlso Math.Abs(CType(e, Circle).Plane.AxisZ.Z - 1) < 0.000000001 Then
                    head("CIRCLE") : pt(CType(e, Circle).Center, 0) : g(40, CType(e, Circle).Radius)
                ElseIf v.Length = 1 OrElse TypeOf e Is FastPointCloud OrElse TypeOf e Is PointCloud Then
                    For Each q In v : head("POINT") : pt(q, 0) : Next
                ElseIf v.Length > 1 Then
                    head("POLYLINE") : g(66, 1) : g(70, 8) : pt(New Point3D(), 0)
                    For Each q In v : g(0, "VERTEX") : g(8, If(e.LayerName, "0")) : pt(q, 0) : g(70, 32) : Next
                    g(0, "SEQEND")
                End If
            Next
            g(0, "ENDSEC") : g(0, "EOF")
            File.WriteAllText(FileName, sb.ToString())
        End Sub
    End Class

    ''' <summary>Reads a drawing: an ASCII DXF (whatever its extension) as ReadDXF does; a binary DWG is a plain stand-in
    ''' (NotSupportedException with a message that says so).</summary>
    Public Class ReadDWG
        Inherits ReadFileAsync
        Public Property SkipExternalReferences As Boolean
        Public Property SkipLayouts As Boolean
        Public Property SkipOleObjects As Boolean
        Public Property SkipProxies As Boolean
        Public Sub New(fileName As String, ParamArray rest As Object())
            MyBase.New(fileName)
        End Sub
        Public Overrides Sub DoWork()
            ' ReadDWG and ReadDXF share one reader here, so the extra constructor arguments and
            ' the Skip properties change nothing. A file named .dwg is read only when its content
            ' is ASCII DXF, whereas Eyeshot's ReadDWG reads binary DWG drawings.
            DxfReading.Read(Me)
        End Sub
    End Class

    ''' <summary>Reads an ASCII DXF: its layers (name, colour, on/off) and the entities LINE, LWPOLYLINE, POLYLINE (with its
    ''' VERTEXes), 3DFACE (one mesh a layer), POINT, CIRCLE and TEXT of the ENTITIES section, in world coordinates.</summary>
    Public Class ReadDXF
        Inherits ReadFileAsync
        Public Sub New(fileName As String, ParamArray rest As Object())
            MyBase.New(fileName)
        End Sub
        Public Overrides Sub DoWork()
            DxfReading.Read(Me)
        End Sub
    End Class

    Friend Module DxfReading
        ''' <summary>Fills the reader's Layers and Entities from the ASCII DXF file it names.</summary>
        Sub Read(r As ReadFileAsync)
            Dim bytes = File.ReadAllBytes(r.FileName)
            Dim head = Encoding.ASCII.GetString(bytes, 0, Math.Min(22, bytes.Length))
            If head.StartsWith("AC10") OrElse head.StartsWith("AutoCAD Binary DXF") Then
                Throw New NotSupportedException(Path.GetFileName(r.FileName) & " is a binary drawing: the Eyeshot stand-in reads ASCII DXF only. Save the drawing as an ASCII DXF and import that.")
            End If
            ' The file as its (group code, value) pairs.
            Dim lines = Encoding.UTF8.GetString(bytes).Replace(vbCr, "").Split(ControlChars.Lf)
            Dim pairs As New List(Of KeyValuePair(Of Integer, String))
            For i = 0 To lines.Length - 2 Step 2
                Dim code As Integer
                If Not Integer.TryParse(lines(i).Trim(), code) Then Throw New InvalidDataException(Path.GetFileName(r.FileName) & " is not an ASCII DXF file (line " & (i + 1) & "): the Eyeshot stand-in reads drawings as ASCII DXF only.")
                pairs.Add(New KeyValuePair(Of Integer, String)(code, lines(i + 1).Trim()))
            Next
            Dim ci = CultureInfo.InvariantCulture, section = "", res As New List(Of Entity), faces As New Dictionary(Of String, List(Of Point3D))
            Dim k = 0
            ' The pairs of one object: those after its 0 pair, up to the next 0 pair.
            Dim group = Function() As List(Of KeyValuePair(Of Integer, String))
                            Dim g As New List(Of KeyValuePair(Of Integer, String))
                            k += 1
                            While k < pairs.Count AndAlso pairs(k).Key <> 0
                                g.Add(pairs(k)) : k += 1
                            End While
                            Return g
                        End Function
            While k < pairs.Count
                Dim kind = pairs(k).Value, g = group()
                Dim txt = Function(code As Integer, def As String) As String
                              Dim f = g.FindIndex(Function(p) p.Key = code)
                              Return If(f < 0, def, g(f).Value)
                          End Function
                Dim num = Function(code As Integer) Double.Parse(txt(code, "0"), ci)
                Dim pt = Function(n As Integer) New Point3D(num(10 + n), num(20 + n), num(30 + n))
                Select Case kind
                    Case "SECTION" : section = txt(2, "")
                    Case "ENDSEC" : section = ""
                    Case "LAYER"
                        If section = "TABLES" Then
                            Dim aci = CInt(num(62))
                            r.Layers.AddOrReplace(New Layer(txt(2, "0"), ColourOf(g, Math.Abs(aci))) With {.Visible = aci >= 0})
                        End If
                    Case Else
                        If section <> "ENTITIES" Then Continue While
                        Dim e As Entity = Nothing, closed = (CInt(num(70)) And 1) = 1
                        Select Case kind
                            Case "LINE" : e = New Line(pt(0), pt(1))
                            Case "POINT" : e = New Entities.Point(pt(0))
                            Case "CIRCLE" : e = New Circle(pt(0), num(40))
                            Case "TEXT" : e = New Text(pt(0), txt(1, ""), num(40))
                            Case "LWPOLYLINE"
                                Dim xs = g.Where(Function(p) p.Key = 10).ToList(), ys = g.Where(Function(p) p.Key = 20).ToList()
                                Dim v = Enumerable.Range(0, xs.Count).Select(Function(i) New Point3D(Double.Parse(xs(i).Value, ci), Double.Parse(ys(i).Value, ci), num(38))).ToList()
                                If closed AndAlso v.Count > 0 Then v.Add(CType(v(0).Clone(), Point3D))
                                e = New LinearPath(v)
                            Case "POLYLINE"
                                ' A 2D polyline's vertices stand at its elevation (the 30 of its head); a 3D one's (flag 8) at their own.
                                Dim v As New List(Of Point3D), elevation = If((CInt(num(70)) And 8) = 0, num(30), 0)
                                While k < pairs.Count AndAlso pairs(k).Value = "VERTEX"
                                    Dim vg = group()
                                    Dim c = Function(code As Integer) Double.Parse(If(vg.Find(Function(p) p.Key = code).Value, "0"), ci)
                                    v.Add(New Point3D(c(10), c(20), c(30) + elevation))
                                End While
                                If k < pairs.Count AndAlso pairs(k).Value = "SEQEND" Then group()
                                If closed AndAlso v.Count > 0 Then v.Add(CType(v(0).Clone(), Point3D))
                                e = New LinearPath(v)
                            Case "3DFACE"
                                Dim layer = txt(8, "0")
                                If Not faces.ContainsKey(layer) Then faces(layer) = New List(Of Point3D)
                                Dim q = {pt(0), pt(1), pt(2), pt(3)}
                                faces(layer).AddRange({q(0), q(1), q(2)})
                                If q(3).DistanceTo(q(2)) > 0 Then faces(layer).AddRange({CType(q(0).Clone(), Point3D), CType(q(2).Clone(), Point3D), q(3)})
                        End Select
                        If e IsNot Nothing Then
                            e.LayerName = txt(8, "0")
                            If (g.Exists(Function(p) p.Key = 62) AndAlso txt(62, "") <> "256") OrElse g.Exists(Function(p) p.Key = 420) Then
                                e.ColorMethod = colorMethodType.byEntity : e.Color = ColourOf(g, CInt(num(62)))
                            End If
                            res.Add(e)
                        End If
                End Select
            End While
            For Each f In faces
                res.Add(New Mesh(f.Value, Enumerable.Range(0, f.Value.Count \ 3).Select(Function(i) New IndexTriangle(3 * i, 3 * i + 1, 3 * i + 2))) With {.LayerName = f.Key})
            Next
            For Each e In res : e.UpdateBoundingBox() : Next
            r.Entities = res.ToArray()
            r.Result = True
        End Sub

        ''' <summary>The true colour (420) where given, else the basic colour of an AutoCAD colour index (7 draws black here).</summary>
        Private Function ColourOf(g As List(Of KeyValuePair(Of Integer, String)), aci As Integer) As Color
            Dim t = g.FindIndex(Function(p) p.Key = 420)
            If t >= 0 Then Return Color.FromArgb(255, Color.FromArgb(Integer.Parse(g(t).Value, CultureInfo.InvariantCulture)))
            Dim basic = {Color.Black, Color.Red, Color.Yellow, Color.Lime, Color.Cyan, Color.Blue, Color.Magenta, Color.Black, Color.Gray, Color.Silver}
            Return If(aci >= 0 AndAlso aci < basic.Length, basic(aci), Color.Gray)
        End Function
    End Module

    ''' <summary>Plain stand-in: IFC reading is not available.</summary>
    Public Class ReadIFC
        Inherits ReadFileAsync
        Public Sub New(fileName As String, ParamArray rest As Object())
            MyBase.New(fileName)
        End Sub
        Public Overrides Sub DoWork()
            Throw NotSupported("IFC reading")
        End Sub
    End Class

End Namespace
