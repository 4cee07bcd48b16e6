' Saves and loads the loft collection as a file written with BinaryFormatter. Read sets a binder
' on the formatter before deserializing, and returns an empty collection when the file does not
' exist. Both methods swallow every exception, so a failed Write gives no sign and a failed Read
' returns Nothing.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Public Class BELVETECLoftManagerIO
    Public Sub New()
    End Sub

    Public Shared Sub Write(filePath As String, curDataStore As BELVETECLoftData)
        Try
            Dim bin As New BinaryFormatter
            ' FileMode.Create empties an existing file, and FileShare.None blocks other access
            ' while writing.
            Dim str As Stream = New FileStream(filePath, IO.FileMode.Create, FileAccess.Write, FileShare.None)

            bin.Serialize(str, curDataStore)
            str.Close()
        Catch a As Exception

        End Try
    End Sub

    Public Shared Function Read(ByVal filePath As String) As BELVETECLoftData
        Try
            If IO.File.Exists(filePath) Then
                Dim bin As New BinaryFormatter

                Dim setb As New SearchAssembliesBinder(System.Reflection.Assembly.GetExecutingAssembly, True)
                ' The binder must be set before Deserialize for type lookup to go through it.
                bin.Binder = setb

                Dim str As Stream = New FileStream(filePath, IO.FileMode.Open, FileAccess.Read, FileShare.None)
                Dim dsLoftManager As BELVETECLoftData = bin.Deserialize(str)
                str.Close()
                Return dsLoftManager
            Else
                Return New BELVETECLoftData
            End If
        Catch ex As Exception
        End Try
    End Function

End Class
