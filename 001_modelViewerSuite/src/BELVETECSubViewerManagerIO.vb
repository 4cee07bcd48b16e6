' Saves and loads the viewer manager with BinaryFormatter. Read first tries the given file, then a
' shared default in the common folder, and if neither exists it returns a fresh manager. Both
' methods catch every exception and do nothing with it, so a failed write gives no signal and a
' failed read returns Nothing.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class BELVETECSubViewerManagerIO

    Public Shared Sub Write(filePath As String, curDataStore As BELVETECSubgradeViewerManager)
        Try
            Dim bf As New BinaryFormatter
            Dim vmStream As Stream = New FileStream(filePath, FileMode.Create, FileAccess.Write, FileShare.None)
            bf.Serialize(vmStream, curDataStore)
            vmStream.Close()
        Catch ex As Exception

        End Try


    End Sub

    Public Shared Function Read(filePath As String) As BELVETECSubgradeViewerManager
        Dim isNew As Boolean = False
        Try
            ' A missing per-project file is not treated as an error: the shared default is tried
            ' next, and isNew records that the manager came from that file.
            If File.Exists(filePath) = False Then
                filePath = ardLibraries.modPublics.zdat.filePaths.commonFolder & "subViewerManager.dat"
                isNew = True
            End If
            If File.Exists(filePath) Then

                Dim bf As New BinaryFormatter
                bf.Binder = New SearchAssembliesBinder(Reflection.Assembly.GetExecutingAssembly, True)
                Dim vmStream As Stream = New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.None)
                Dim curDataStore As BELVETECSubgradeViewerManager = bf.Deserialize(vmStream)
                ' A manager loaded from the shared default has both transforms set to -9999 before
                ' it is returned.
                If isNew = True Then
                    curDataStore.XTransform = -9999
                    curDataStore.YTransform = -9999
                End If
                vmStream.Close()
                Return curDataStore
            Else
                Return New BELVETECSubgradeViewerManager
            End If
        Catch ex As Exception

        End Try

    End Function

End Class
