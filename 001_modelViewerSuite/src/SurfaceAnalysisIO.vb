' Saves and loads the surface analysis list as a single BinaryFormatter object graph in a binary
' file.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class SurfaceAnalysisIO
    Public Shared Sub Write(filePath As String, curDataStore As List(Of BELVETECSurfaceAnalysisItem))
        Try
            Dim myStream As Stream = Nothing
            Dim binFormatter As New BinaryFormatter
            ' FileMode.Create overwrites any earlier file, and FileShare.None keeps other handles
            ' out while it is written; any exception is caught without telling the caller.
            myStream = New FileStream(filePath, FileMode.Create, FileAccess.Write, FileShare.None)
            binFormatter.Serialize(myStream, curDataStore)
            myStream.Close()
        Catch ex As Exception

        End Try
    End Sub
    Public Shared Function Read(filePath As String) As List(Of BELVETECSurfaceAnalysisItem)
        Try
            Dim curDataStore As List(Of BELVETECSurfaceAnalysisItem)
            ' A missing file gives an empty list; a caught exception leads to the final Nothing.
            If File.Exists(filePath) Then
                Dim binFormatter As New BinaryFormatter
                ' The binder is set before Deserialize so that type lookups during reading go
                ' through SearchAssembliesBinder, built from the executing assembly.
                binFormatter.Binder = New SearchAssembliesBinder(System.Reflection.Assembly.GetExecutingAssembly, True)
                Dim myStream = New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.None)
                curDataStore = CType(binFormatter.Deserialize(myStream),
                    List(Of BELVETECSurfaceAnalysisItem))
                myStream.Close()
                Return curDataStore
            Else
                curDataStore = New List(Of BELVETECSurfaceAnalysisItem)()
                Return curDataStore
            End If
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

End Class
