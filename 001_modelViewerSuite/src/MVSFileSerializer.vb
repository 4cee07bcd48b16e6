' Extends the devDept file serializer so that MVSBase objects can be written and read through
' MVSDataSurrogate. FillModel registers the surrogate and numbers its six fields. GetTypeForObject
' resolves stored type names, trying the runtime first and then the base class.
Imports System.ComponentModel

Imports devDept.Serialization

Public Class MVSFileSerializer

    Inherits devDept.Serialization.FileSerializer

    Public Shared FileVersion As String = "1.0"

    Public Sub New()
        ' Only this constructor stamps the header with FileVersion; the contentType one leaves it
        ' to the base.
        Me.HeaderTag = FileVersion
    End Sub

    Public Sub New(contentType As devDept.Serialization.contentType)
        MyBase.New(contentType)
    End Sub

    ' Overrides this method to add custom serialization info
    Protected Overrides Sub FillModel()
        ' Skips the work once the model is compiled, so the types are never registered twice.
        If ModelIsCompiled() Then Exit Sub

        MyBase.FillModel()


        Me.Model.Add(GetType(MVSBase), False).SetSurrogate(GetType(MVSDataSurrogate))

        Dim at As ProtoBuf.Meta.MetaType

        ' These numbers are the stored field keys; renumbering them breaks reading of existing
        ' files.
        at = Me.Model(GetType(MVSDataSurrogate)).Add(1, "Name").
        Add(2, "Description").
        Add(3, "Type").
        Add(4, "Layer").
        Add(5, "ID").
        Add(6, "UserData"
        )

        at.SetCallbacks(Nothing, Nothing, "BeforeDeserialize", Nothing)

        ' The surrogate is created without calling its constructor.
        at.UseConstructor = False

    End Sub


    Protected Overrides Function GetTypeForObject(typeName As String) As Type

        ' The lookup ignores case and returns Nothing rather than throwing when the name is not
        ' found.
        Dim tempType As Type = Type.GetType(typeName, False, True)

        If tempType IsNot Nothing Then
            Return tempType
        Else
            Return MyBase.GetTypeForObject(typeName)
        End If

    End Function

End Class
