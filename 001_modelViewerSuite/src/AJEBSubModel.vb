''' <summary>
''' Keeps a shared list of sub-models with lookups by GUID or by name, and saves or loads such a
''' list as a binary-serialized file. Read returns a new list and does not fill the shared list, so
''' a caller must assign the result there before the lookups can find it.
''' </summary>
<Serializable()>
Public Class BELVETECSubModelManager

    ''' <summary>
    ''' Shared by all instances, and the only list the lookups search.
    ''' </summary>
    Public Shared subModelList As New List(Of BELVETECSubModel)


    Public Sub New()

    End Sub

    ''' <summary>
    ''' Scans the list in order and returns the first model whose GUID equals the argument, or
    ''' Nothing if none does.
    ''' </summary>
    Public Shared Function GetSubModelGUID(GUID As String) As BELVETECSubModel
        For Each curModel As BELVETECSubModel In subModelList
            If curModel.GUID = GUID Then
                Return curModel
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' Same scan by ModelName: with duplicate names, the earliest entry wins.
    ''' </summary>
    Public Shared Function GetSubModel(name As String) As BELVETECSubModel
        For Each curModel As BELVETECSubModel In subModelList
            If curModel.ModelName = name Then
                Return curModel
            End If
        Next
        Return Nothing
    End Function

End Class

Public Class BELVETECSubModelsIO

    Public Shared Sub Write(ByVal filePath As String, ByVal curDataStore As List(Of BELVETECSubModel))
        Dim binaryFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        ' FileMode.Create truncates any existing file, and any error thrown by Serialize is caught
        ' and ignored.
        Using s As New System.IO.FileStream(filePath, System.IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            Try
                binaryFormatter.Serialize(s, curDataStore)
            Catch ex As Exception
            End Try
        End Using
    End Sub

    Public Shared Function Read(ByVal filePath As String) As List(Of BELVETECSubModel)
        Dim curDataStore As New List(Of BELVETECSubModel)
        ' A missing file yields an empty list, never Nothing.
        If (Not IO.File.Exists(filePath)) Then Return curDataStore
        Dim binaryFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        binaryFormatter.Binder = New SearchAssembliesBinder(System.Reflection.Assembly.GetExecutingAssembly, True)
        Using s As New System.IO.FileStream(filePath, System.IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
            Try
                ' If deserialization throws, the empty list created above is returned.
                curDataStore = CType(binaryFormatter.Deserialize(s), List(Of BELVETECSubModel))
            Catch ex As Exception
            End Try
        End Using
        Return curDataStore
    End Function

End Class
