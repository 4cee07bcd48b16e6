' Saves and loads StringTheorySettings with BinaryFormatter as a file named StringerSettings.dat.
' Write goes to filePaths.datafolder unless setAsGlobal picks filePaths.commonFolder. Read prefers
' the datafolder copy, falls back to the commonFolder one, and returns fresh defaults when neither
' can be read.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Reflection
Imports ardLibraries.modPublics.zdat

Public Class SettingsIO
    Public Shared Sub Write(curDataStore As StringTheorySettings, Optional setAsGlobal As Boolean = False)
        Dim stringFile As String = filePaths.datafolder & "StringerSettings.dat"
        If setAsGlobal = True Then
            stringFile = filePaths.commonFolder & "StringerSettings.dat"
        End If
        ' FileMode.Create replaces any existing file. Any exception is caught and discarded, so
        ' callers get no sign that the save failed.
        Try
            Dim formatter As New BinaryFormatter

            Dim stream As Stream = New FileStream(stringFile, FileMode.Create, FileAccess.Write, FileShare.None)
            formatter.Serialize(stream, curDataStore)
            stream.Close()
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Function Read() As StringTheorySettings
        Dim stringFile As String = filePaths.datafolder & "StringerSettings.dat"

        ' The fallback applies only when the datafolder file is absent. A datafolder copy that
        ' exists but fails to deserialize therefore yields defaults, not the global copy.
        If File.Exists(stringFile) = False Then
            stringFile = filePaths.commonFolder & "StringerSettings.dat"
        End If

        Try
            If File.Exists(stringFile) = True Then
                Dim formatter As New BinaryFormatter
                formatter.Binder = New SearchAssembliesBinder(Assembly.GetExecutingAssembly, True)
                Dim stream As Stream = New FileStream(stringFile, FileMode.Open, FileAccess.Read, FileShare.None)
                Dim prefData As StringTheorySettings = CType(formatter.Deserialize(stream), StringTheorySettings)
                stream.Close()
                Return prefData
            Else
                Dim prefData As New StringTheorySettings
                Return prefData
            End If
        Catch ex As Exception
            Dim prefData As New StringTheorySettings
            Return prefData
        End Try

    End Function
End Class
