' Holds the common name, description, type, layer, ID and free-text user data of a viewer object,
' and converts it to and from a surrogate for serialization. MVSDataSurrogate mirrors the six
' values as public fields, stamps itself with the serializer's file version, and rebuilds an
' MVSBase when read back. The widening CType operators let either type stand where the other is
' expected, and both map Nothing to Nothing. ConvertToSurrogate is overridable, so a derived class
' can supply its own surrogate.
Imports System.Text
Imports devDept.Serialization

Public Class MVSBase

    Public Sub New(
                   ByVal name As String,
                   ByVal description As String,
                   ByVal type As MVSType,
                   ByVal layer As String,
                   ByVal id As String,
                   Optional userData As String = "")

        Me.Name = name
        Me.Description = description
        Me.Type = type
        Me.Layer = layer
        Me.ID = id
        Me.UserData = userData

        ' VB string equality treats Nothing as "", so both an empty and a Nothing id get a fresh
        ' GUID string here.
        If id = "" Then
            Me.ID = Guid.NewGuid().ToString() ' what BELVETECUtilities.GenerateGUID returns (that class is not in the build yet)
        End If

    End Sub

    Public Property Name As String
    Public Property Description As String
    Public Property Type As MVSType
    Public Property Layer As String
    Public Property ID As String
    ''' <summary>
    ''' A plain field rather than a property, and Dump leaves it out.
    ''' </summary>
    Public UserData As String

    ''' <summary>
    ''' Writes one "key = value" line per member except UserData; the padded keys keep the equals
    ''' signs aligned.
    ''' </summary>
    Public Overridable Function Dump() As String

        Dim sb As New StringBuilder()
        sb.AppendLine("Name        = " & Me.Name)
        sb.AppendLine("Description = " & Me.Description)
        sb.AppendLine("Type        = " & Me.Type.ToString())
        sb.AppendLine("Layer       = " & Me.Layer)
        sb.AppendLine("ID          = " & Me.ID)
        Return sb.ToString()

    End Function

    Public Overridable Function ConvertToSurrogate() As MVSDataSurrogate

        Return New MVSDataSurrogate(Me)

    End Function
End Class


Public Class MVSDataSurrogate
    Inherits Surrogate(Of MVSBase)

    Public Name As String
    Public Description As String
    Public Type As MVSType
    Public Layer As String
    Public ID As String
    Public UserData As String

    Public Sub New(ByVal obj As MVSBase)
        MyBase.New(obj)

        ' Records the FileVersion current at the moment the surrogate is built.
        MyBase.Tag = MVSFileSerializer.FileVersion

    End Sub

    Protected Overrides Function ConvertToObject() As MVSBase

        ' The constructor sets every value and then CopyDataToObject writes them again, so an
        ' empty stored ID replaces the GUID the constructor made.
        Dim result As New MVSBase(Name, Description, Type, Layer, ID, UserData)
        Me.CopyDataToObject(result)
        Return result

    End Function

    Protected Overrides Sub CopyDataToObject(ByVal cd As MVSBase)

        cd.Name = Me.Name
        cd.Description = Me.Description
        cd.Type = Me.Type
        cd.Layer = Me.Layer
        cd.ID = Me.ID
        cd.UserData = Me.UserData

    End Sub

    Protected Overrides Sub CopyDataFromObject(ByVal cd As MVSBase)

        Me.Name = cd.Name
        Me.Description = cd.Description
        Me.Type = cd.Type
        Me.Layer = cd.Layer
        Me.ID = cd.ID
        Me.UserData = cd.UserData


    End Sub

    ''' <summary>
    ''' Nothing stays Nothing; otherwise the surrogate rebuilds a new MVSBase.
    ''' </summary>
    Public Overloads Shared Widening Operator CType(ByVal surrogate As MVSDataSurrogate) As MVSBase
        If surrogate Is Nothing Then Return Nothing
        Return surrogate.ConvertToObject()
    End Operator

    ''' <summary>
    ''' Goes through the overridable ConvertToSurrogate, so a derived class's override is used.
    ''' </summary>
    Public Overloads Shared Widening Operator CType(ByVal source As MVSBase) As MVSDataSurrogate
        If source Is Nothing Then Return Nothing
        Return source.ConvertToSurrogate()
    End Operator

End Class
