' Replacement of NetTopologySuite.IO.ShapeFile's writer (ShapefileDataWriter, DbaseFileHeader) handing on to
' NetTopologySuite.IO.Esri.Shapefile: the header's character and numeric columns become its DBF fields.
Imports NetTopologySuite.Features
Imports NetTopologySuite.IO.Esri
Imports NetTopologySuite.IO.Esri.Dbf.Fields
Imports NetTopologySuite.IO.Esri.Shapefiles.Writers

Namespace NetTopologySuite.IO

    Public Class DbaseFieldDescriptor
        Public Property Name As String
        Public Property DbaseType As Char
        Public Property Length As Integer
        Public Property DecimalCount As Integer
    End Class

    Public Class DbaseFileHeader
        Private ReadOnly fieldList As New List(Of DbaseFieldDescriptor)
        Public Property NumRecords As Integer

        Public Sub AddColumn(fieldName As String, fieldType As Char, fieldLength As Integer, decimalCount As Integer)
            fieldList.Add(New DbaseFieldDescriptor With {.Name = fieldName, .DbaseType = Char.ToUpperInvariant(fieldType), .Length = fieldLength, .DecimalCount = decimalCount})
        End Sub

        Public ReadOnly Property Fields As DbaseFieldDescriptor()
            Get
                Return fieldList.ToArray()
            End Get
        End Property
    End Class

    Public Class ShapefileDataWriter
        Private ReadOnly shpPath As String
        Public Property Header As DbaseFileHeader

        ''' <summary>Writes fileName's .shp, .shx and .dbf (the extension given is replaced).</summary>
        Public Sub New(fileName As String, geometryFactory As Geometries.GeometryFactory)
            shpPath = System.IO.Path.ChangeExtension(fileName, ".shp")
        End Sub

        Public Shared Function GetHeader(dbFields As DbaseFieldDescriptor(), count As Integer) As DbaseFileHeader
            Dim h As New DbaseFileHeader With {.NumRecords = count}
            For Each f In dbFields : h.AddColumn(f.Name, f.DbaseType, f.Length, f.DecimalCount) : Next
            Return h
        End Function

        Public Sub Write(featureCollection As IEnumerable(Of IFeature))
            Dim features = featureCollection.ToList()
            If features.Count = 0 Then Return
            Dim fields = Header.Fields.Select(Function(f) As DbfField
                                                  If f.DbaseType = "C"c Then Return New DbfCharacterField(f.Name, f.Length)
                                                  ' Only character and numeric columns become DBF
                                                  ' fields here, and any other type throws at Write,
                                                  ' whereas NetTopologySuite's own header also takes
                                                  ' logical, date and float columns.
                                                  If f.DbaseType <> "N"c Then Throw New NotSupportedException($"DBF column type {f.DbaseType}")
                                                  If f.DecimalCount = 0 AndAlso f.Length <= 10 Then Return New DbfNumericInt32Field(f.Name, f.Length)
                                                  Return New DbfNumericDoubleField(f.Name, f.Length, f.DecimalCount)
                                              End Function).ToArray()
            Using w = Shapefile.OpenWrite(shpPath, New ShapefileWriterOptions(Shapefile.GetShapeType(features(0).Geometry), fields))
                w.Write(features)
            End Using
        End Sub
    End Class

End Namespace
