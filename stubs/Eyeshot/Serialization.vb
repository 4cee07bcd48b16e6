' Stand-in of devDept Eyeshot: devDept.Serialization, the file serializer over a protobuf-net RuntimeTypeModel that saves and
' loads a scene (entities with their data, layers, blocks, materials) in the stand-in's own protobuf layout.
Imports System.Drawing
Imports System.IO
Imports ProtoBuf
Imports ProtoBuf.Meta
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities

Namespace devDept.Serialization

    Public Enum contentType
        Geometry
        Tessellation
        GeometryAndTessellation
        GeometryAndTessellationAndDrawings
    End Enum

    Public Enum serializationType
        Binary
        WithLengthPrefix
    End Enum

    ''' <summary>Base of the project's surrogates: converts between an object and its saved form.</summary>
    Public MustInherit Class Surrogate(Of T)
        Public Tag As String
        Protected Sub New()
        End Sub
        Protected Sub New(obj As T)
            If obj IsNot Nothing Then CopyDataFromObject(obj)
        End Sub
        Protected MustOverride Function ConvertToObject() As T
        Protected MustOverride Sub CopyDataToObject(obj As T)
        Protected MustOverride Sub CopyDataFromObject(obj As T)
        Protected Overridable Sub BeforeDeserialize()
        End Sub
    End Class

    ''' <summary>Saves and loads a scene with protobuf-net. Subclasses add their own types to Model in FillModel.</summary>
    Public Class FileSerializer
        Public Property Model As RuntimeTypeModel = RuntimeTypeModel.Create()
        Public Property HeaderTag As String = "Eyeshot stand-in"
        Public Property Content As contentType = contentType.GeometryAndTessellation
        Private compiled As Boolean
        Public Sub New()
        End Sub
        Public Sub New(content As contentType)
            Me.Content = content
        End Sub
        Protected Function ModelIsCompiled() As Boolean
            Return compiled
        End Function
        ''' <summary>Adds the stand-in's saved forms of the scene to Model.</summary>
        Protected Overridable Sub FillModel()
            ' Only these five transfer types are registered here, while Eyeshot's own FillModel
            ' registers the library's scene types together with their surrogates, so an override
            ' in this stub has no Eyeshot types already in the model to build on.
            For Each t In {GetType(DocumentDto), GetType(EntityDto), GetType(LayerDto), GetType(MaterialDto), GetType(BlockDto)}
                Model.Add(t, True)
            Next
        End Sub
        ''' <summary>The type of a saved EntityData or entity class by its name: every loaded assembly is searched.</summary>
        Protected Overridable Function GetTypeForObject(typeName As String) As Type
            Dim t = Type.GetType(typeName, False, True)
            If t IsNot Nothing Then Return t
            For Each a In AppDomain.CurrentDomain.GetAssemblies()
                t = a.GetType(typeName, False, True)
                If t IsNot Nothing Then Return t
            Next
            Return Nothing
        End Function
        Private Sub EnsureModel()
            If compiled Then Return
            FillModel()
            compiled = True
        End Sub

        ''' <summary>Writes the header tag and the document.</summary>
        Public Sub WriteDocument(s As Stream, doc As Document, withLengthPrefix As Boolean)
            EnsureModel()
            Dim dto As New DocumentDto With {.Header = HeaderTag}
            dto.Layers = doc.Layers.Select(Function(l) New LayerDto With {.Name = l.Name, .Color = l.Color.ToArgb(), .Visible = l.Visible, .LineWeight = l.LineWeight, .Description = l.Description}).ToList()
            dto.Materials = doc.Materials.Select(Function(m) New MaterialDto With {.Name = m.Name, .Description = m.Description, .Diffuse = m.Diffuse.ToArgb(),
                                                     .Ambient = m.Ambient.ToArgb(), .Specular = m.Specular.ToArgb(), .Shininess = m.Shininess, .Transparency = m.Transparency,
                                                     .Texture = m.TextureImage}).ToList()
            dto.Blocks = doc.Blocks.Select(Function(b) New BlockDto With {.Name = b.Name, .BasePoint = Coords({b.BasePoint}), .Entities = b.Entities.Select(Function(e) ToDto(e)).ToList()}).ToList()
            dto.Entities = doc.Entities.Select(Function(e) ToDto(e)).ToList()
            s.Write(Magic, 0, Magic.Length) : s.WriteByte(CByte(If(withLengthPrefix, 1, 0)))
            If withLengthPrefix Then
                Model.SerializeWithLengthPrefix(s, dto, GetType(DocumentDto), PrefixStyle.Base128, 1)
            Else
                Model.Serialize(s, dto)
            End If
        End Sub

        ''' <summary>
        ''' The magic word and the flag byte after it make a layout used only by this stub, so
        ''' ReadDocument here rejects files written by Eyeshot itself, and Eyeshot cannot open files
        ''' written here.
        ''' </summary>
        Private Shared ReadOnly Magic As Byte() = System.Text.Encoding.ASCII.GetBytes("EYESTANDIN1")
        ''' <summary>Reads a document written by WriteDocument: a magic word, the prefix style, then the protobuf document.</summary>
        Public Function ReadDocument(s As Stream) As Document
            EnsureModel()
            Dim head(Magic.Length) As Byte
            If s.Read(head, 0, head.Length) <> head.Length OrElse Not head.Take(Magic.Length).SequenceEqual(Magic) Then
                Throw New devDept.EyeshotException("Not a model file of the Eyeshot stand-in.")
            End If
            Dim withLengthPrefix = head(Magic.Length) = 1
            Dim dto As DocumentDto
            If withLengthPrefix Then
                dto = CType(Model.DeserializeWithLengthPrefix(s, Nothing, GetType(DocumentDto), PrefixStyle.Base128, 1), DocumentDto)
            Else
                dto = CType(Model.Deserialize(s, Nothing, GetType(DocumentDto)), DocumentDto)
            End If
            If dto Is Nothing Then Throw New devDept.EyeshotException("The file holds no model.")
            Dim doc As New Document()
            doc.Layers.Clear()
            For Each l In dto.Layers
                doc.Layers.AddOrReplace(New Layer(l.Name, Color.FromArgb(l.Color)) With {.Visible = l.Visible, .LineWeight = l.LineWeight, .Description = l.Description})
            Next
            If Not doc.Layers.Contains("0") Then doc.Layers.Add(New Layer("0"))
            For Each m In dto.Materials
                doc.Materials.AddOrReplace(New Material(m.Name, Color.FromArgb(m.Ambient), Color.FromArgb(m.Diffuse), Color.FromArgb(m.Specular), m.Shininess, m.Transparency) With
                                           {.Description = m.Description, .TextureImage = m.Texture})
            Next
            For Each b In dto.Blocks
                Dim blk As New Block(b.Name, Points(b.BasePoint).FirstOrDefault())
                blk.Entities.AddRange(b.Entities.Select(Function(e) FromDto(e)).Where(Function(e) e IsNot Nothing))
                doc.Blocks.AddOrReplace(blk)
            Next
            doc.Entities.AddRange(dto.Entities.Select(Function(e) FromDto(e)).Where(Function(e) e IsNot Nothing))
            For Each e In doc.Entities : e.UpdateBoundingBox() : Next
            Header = dto.Header
            Return doc
        End Function
        ''' <summary>The header tag read from the last file.</summary>
        Public Property Header As String

        Private Function ToDto(e As Entity) As EntityDto
            Dim d As New EntityDto With {.TypeName = e.GetType().FullName, .Color = e.Color.ToArgb(), .ColorMethod = CInt(e.ColorMethod), .LayerName = e.LayerName,
                .Visible = e.Visible, .Selectable = e.Selectable, .MaterialName = e.MaterialName, .LineWeight = e.LineWeight, .LineWeightMethod = CInt(e.LineWeightMethod)}
            Dim bt = e.GetType()
            While bt.Assembly IsNot GetType(Entity).Assembly : bt = bt.BaseType : End While
            d.Kind = bt.Name
            If TypeOf e Is FastPointCloud Then
                d.Floats = CType(e, FastPointCloud).PointArray : d.Bytes = CType(e, FastPointCloud).ColorArray
            ElseIf TypeOf e Is BlockReference Then
                d.BlockName = CType(e, BlockReference).BlockName : d.Coords = CType(e, BlockReference).Transformation.MatrixAsVectorByRow()
            Else
                d.Coords = Coords(e.Vertices)
            End If
            Dim m = TryCast(e, Mesh)
            If m IsNot Nothing Then
                d.Ints = m.Triangles.SelectMany(Function(t) {t.V1, t.V2, t.V3}).ToArray()
                If m.Triangles.Any(Function(t) TypeOf t Is ColorSmoothTriangle) Then d.TriColors = m.Triangles.Select(Function(t) If(TypeOf t Is ColorSmoothTriangle, CType(t, ColorSmoothTriangle).Color.ToArgb(), 0)).ToArray()
            End If
            Dim tx = TryCast(e, Text)
            If tx IsNot Nothing Then d.Text = tx.TextString : d.Height = tx.Height : d.Alignment = CInt(tx.Alignment) : d.Plane = PlaneCoords(tx.Plane)
            Dim pic = TryCast(e, Picture)
            If pic IsNot Nothing Then d.Plane = PlaneCoords(pic.Plane) : d.Width = pic.Width : d.Height = pic.Height : d.Bytes = ImageBytes(pic.Image)
            Dim c = TryCast(e, Circle)
            If c IsNot Nothing Then d.Plane = PlaneCoords(c.Plane) : d.Width = c.Radius
            If e.EntityData IsNot Nothing Then
                d.DataType = e.EntityData.GetType().FullName
                If TypeOf e.EntityData Is String OrElse e.EntityData.GetType().IsPrimitive Then
                    d.DataText = Convert.ToString(e.EntityData, Globalization.CultureInfo.InvariantCulture)
                Else
                    Try
                        Using ms As New MemoryStream()
                            Model.Serialize(ms, e.EntityData)
                            d.Data = ms.ToArray()
                        End Using
                    Catch ex As InvalidOperationException
                        ' Data of a type the model holds no contract for (a plain FileSerializer's) is left out; the geometry is kept.
                        d.DataType = Nothing
                    End Try
                End If
            End If
            Return d
        End Function

        Private Function FromDto(d As EntityDto) As Entity
            Dim pts = Points(d.Coords)
            Dim e As Entity
            Select Case d.Kind
                Case "Mesh", "Brep", "Solid"
                    Dim tris As New List(Of IndexTriangle)
                    For i = 0 To d.Ints.Length - 3 Step 3
                        If d.TriColors IsNot Nothing Then
                            tris.Add(New ColorSmoothTriangle(d.Ints(i), d.Ints(i + 1), d.Ints(i + 2), Color.FromArgb(d.TriColors(i \ 3))))
                        Else
                            tris.Add(New IndexTriangle(d.Ints(i), d.Ints(i + 1), d.Ints(i + 2)))
                        End If
                    Next
                    e = If(d.Kind = "Brep", New Brep(pts, tris), If(d.Kind = "Solid", New Solid(pts, tris), New Mesh(pts, tris)))
                Case "LinearPath" : e = New LinearPath(pts)
                Case "Line" : e = New Line(pts(0), pts(1))
                Case "Point", "EyePoint" : e = If(d.Kind = "Point", New Entities.Point(pts(0)), New EyePoint(pts(0)))
                Case "Triangle" : e = New Triangle(pts(0), pts(1), pts(2))
                Case "Text"
                    Dim t As New Text(pts(0), d.Text, d.Height, CType(d.Alignment, Text.alignmentType))
                    t.Plane = ToPlane(d.Plane) : e = t
                Case "Picture"
                    Dim p As New Picture(ToPlane(d.Plane), pts(0), d.Width, d.Height, d.Bytes)
                    p.Vertices = pts : e = p
                Case "Circle" : e = New Circle(ToPlane(d.Plane), ToPlane(d.Plane).Origin, d.Width)
                Case "Region" : e = New Entities.Region(pts)
                Case "PointCloud" : e = New PointCloud(pts)
                Case "FastPointCloud" : e = New FastPointCloud(If(d.Floats, New Single() {}), d.Bytes)
                Case "BlockReference"
                    Dim t As New Transformation()
                    For i = 0 To 15 : t.Matrix(i \ 4, i Mod 4) = d.Coords(i) : Next
                    e = New BlockReference(t, d.BlockName)
                Case Else : Return Nothing
            End Select
            e.Color = Color.FromArgb(d.Color) : e.ColorMethod = CType(d.ColorMethod, colorMethodType) : e.LayerName = If(d.LayerName, "0")
            e.Visible = d.Visible : e.Selectable = d.Selectable : e.MaterialName = d.MaterialName : e.LineWeight = d.LineWeight
            e.LineWeightMethod = CType(d.LineWeightMethod, colorMethodType)
            If d.DataType IsNot Nothing Then
                Dim t = GetTypeForObject(d.DataType)
                If t Is Nothing Then
                    e.EntityData = d.DataText
                ElseIf d.Data IsNot Nothing Then
                    Using ms As New MemoryStream(d.Data)
                        e.EntityData = Model.Deserialize(ms, Nothing, t)
                    End Using
                Else
                    e.EntityData = Convert.ChangeType(d.DataText, t, Globalization.CultureInfo.InvariantCulture)
                End If
            End If
            Return e
        End Function

        Private Shared Function Coords(pts As IEnumerable(Of Point3D)) As Double()
            Return pts.SelectMany(Function(p) {p.X, p.Y, p.Z}).ToArray()
        End Function
        Private Shared Function Points(c As Double()) As Point3D()
            If c Is Nothing Then Return New Point3D() {}
            Return Enumerable.Range(0, c.Length \ 3).Select(Function(i) New Point3D(c(3 * i), c(3 * i + 1), c(3 * i + 2))).ToArray()
        End Function
        Private Shared Function PlaneCoords(p As Plane) As Double()
            Return Coords({p.Origin, p.AxisX, p.AxisY})
        End Function
        Private Shared Function ToPlane(c As Double()) As Plane
            Dim p = Points(c)
            If p.Length < 3 Then Return Plane.XY
            Return New Plane(p(0), New Vector3D(p(1)), New Vector3D(p(2)))
        End Function
        Friend Shared Function ImageBytes(img As Image) As Byte()
            If img Is Nothing Then Return Nothing
            Using ms As New MemoryStream()
                img.Save(ms, Imaging.ImageFormat.Png)
                Return ms.ToArray()
            End Using
        End Function
    End Class

    <ProtoContract>
    Public Class DocumentDto
        <ProtoMember(1)> Public Header As String
        <ProtoMember(2)> Public Layers As New List(Of LayerDto)
        <ProtoMember(3)> Public Materials As New List(Of MaterialDto)
        <ProtoMember(4)> Public Blocks As New List(Of BlockDto)
        <ProtoMember(5)> Public Entities As New List(Of EntityDto)
    End Class

    <ProtoContract>
    Public Class LayerDto
        <ProtoMember(1)> Public Name As String
        <ProtoMember(2)> Public Color As Integer
        <ProtoMember(3)> Public Visible As Boolean
        <ProtoMember(4)> Public LineWeight As Single
        <ProtoMember(5)> Public Description As String
    End Class

    <ProtoContract>
    Public Class MaterialDto
        <ProtoMember(1)> Public Name As String
        <ProtoMember(2)> Public Description As String
        <ProtoMember(3)> Public Diffuse As Integer
        <ProtoMember(4)> Public Ambient As Integer
        <ProtoMember(5)> Public Specular As Integer
        <ProtoMember(6)> Public Shininess As Single
        <ProtoMember(7)> Public Transparency As Single
        <ProtoMember(8)> Public Texture As Byte()
    End Class

    <ProtoContract>
    Public Class BlockDto
        <ProtoMember(1)> Public Name As String
        <ProtoMember(2, IsPacked:=True)> Public BasePoint As Double()
        <ProtoMember(3)> Public Entities As New List(Of EntityDto)
    End Class

    <ProtoContract>
    Public Class EntityDto
        <ProtoMember(1)> Public TypeName As String
        <ProtoMember(2)> Public Kind As String
        <ProtoMember(3, IsPacked:=True)> Public Coords As Double()
        <ProtoMember(4, IsPacked:=True)> Public Ints As Integer()
        <ProtoMember(5, IsPacked:=True)> Public TriColors As Integer()
        <ProtoMember(6, IsPacked:=True)> Public Floats As Single()
        <ProtoMember(7)> Public Bytes As Byte()
        <ProtoMember(8)> Public Color As Integer
        <ProtoMember(9)> Public ColorMethod As Integer
        <ProtoMember(10)> Public LayerName As String
        <ProtoMember(11)> Public Visible As Boolean
        <ProtoMember(12)> Public Selectable As Boolean
        <ProtoMember(13)> Public MaterialName As String
        <ProtoMember(14)> Public LineWeight As Single
        <ProtoMember(15)> Public LineWeightMethod As Integer
        <ProtoMember(16)> Public Text As String
        <ProtoMember(17)> Public Height As Double
        <ProtoMember(18)> Public Width As Double
        <ProtoMember(19)> Public Alignment As Integer
        <ProtoMember(20, IsPacked:=True)> Public Plane As Double()
        <ProtoMember(21)> Public BlockName As String
        <ProtoMember(22)> Public DataType As String
        <ProtoMember(23)> Public Data As Byte()
        <ProtoMember(24)> Public DataText As String
    End Class

End Namespace
