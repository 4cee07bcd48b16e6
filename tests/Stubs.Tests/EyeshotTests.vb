Imports System.Drawing
Imports System.IO
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Serialization

''' <summary>The Eyeshot stand-in's scene file: what WriteFile saves, ReadFile gives back. The serializer below is built the way
''' part 001's MVSFileSerializer builds its own (surrogate, numbered fields, callback, no constructor), which can't compile yet.</summary>
Public Class EyeshotTests

    Public Class Tagged
        Public Property Name As String
        Public Property Kind As Integer
    End Class

    Public Class TaggedSurrogate
        Inherits Surrogate(Of Tagged)
        Public Name As String
        Public Kind As Integer
        Public Sub New(t As Tagged)
            MyBase.New(t)
        End Sub
        Protected Overrides Function ConvertToObject() As Tagged
            Dim t As New Tagged()
            CopyDataToObject(t)
            Return t
        End Function
        Protected Overrides Sub CopyDataToObject(t As Tagged)
            t.Name = Name : t.Kind = Kind
        End Sub
        Protected Overrides Sub CopyDataFromObject(t As Tagged)
            Name = t.Name : Kind = t.Kind
        End Sub
        Public Shared Widening Operator CType(s As TaggedSurrogate) As Tagged
            Return If(s Is Nothing, Nothing, s.ConvertToObject())
        End Operator
        Public Shared Widening Operator CType(t As Tagged) As TaggedSurrogate
            Return If(t Is Nothing, Nothing, New TaggedSurrogate(t))
        End Operator
    End Class

    Public Class TaggedSerializer
        Inherits FileSerializer
        Protected Overrides Sub FillModel()
            If ModelIsCompiled() Then Exit Sub
            MyBase.FillModel()
            Model.Add(GetType(Tagged), False).SetSurrogate(GetType(TaggedSurrogate))
            Dim at = Model(GetType(TaggedSurrogate)).Add(1, "Name").Add(2, "Kind")
            at.SetCallbacks(Nothing, Nothing, "BeforeDeserialize", Nothing)
            at.UseConstructor = False
        End Sub
    End Class

    <Fact>
    Public Sub WriteFile_then_ReadFile_gives_back_entities_layers_materials_and_data()
        Dim doc As New Document()
        doc.Layers.Add(New Layer("Road", Color.Red))
        doc.Materials.Add(New Material("Asphalt", Color.DimGray))
        Dim mesh As New Mesh({New Point3D(0, 0, 1), New Point3D(10, 0, 2), New Point3D(0, 10, 3)}, {New IndexTriangle(0, 1, 2)})
        mesh.LayerName = "Road" : mesh.MaterialName = "Asphalt" : mesh.EntityData = New Tagged With {.Name = "kerb", .Kind = 7}
        Dim path As New LinearPath({New Point3D(0, 0, 0), New Point3D(5, 5, 0)})
        path.ColorMethod = colorMethodType.byEntity : path.Color = Color.Blue : path.EntityData = "note"
        doc.Entities.AddRange({mesh, path})
        Dim file = IO.Path.GetTempFileName()
        Try
            Call New WriteFile(New WriteFileParams(doc, contentType.GeometryAndTessellation, serializationType.WithLengthPrefix, False, True, False), file, New TaggedSerializer()).DoWork()
            Dim reader As New ReadFile(file, New TaggedSerializer(), False)
            reader.DoWork()

            Assert.True(reader.Result)
            Assert.Equal(Color.Red.ToArgb(), reader.Layers("Road").Color.ToArgb())
            Assert.Equal(Color.DimGray.ToArgb(), reader.Materials("Asphalt").Diffuse.ToArgb())
            Dim m = Assert.IsType(Of Mesh)(reader.Entities(0))
            Assert.Equal(3.0, m.Vertices(2).Z)
            Assert.Equal(2, m.Triangles(0).V3)
            Assert.Equal("Road", m.LayerName)
            Dim data = Assert.IsType(Of Tagged)(m.EntityData)
            Assert.Equal("kerb", data.Name) : Assert.Equal(7, data.Kind)
            Dim p = Assert.IsType(Of LinearPath)(reader.Entities(1))
            Assert.Equal(Color.Blue.ToArgb(), p.Color.ToArgb())
            Assert.Equal("note", p.EntityData)
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

End Class
