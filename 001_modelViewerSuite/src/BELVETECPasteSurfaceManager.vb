' Loads and saves the list of paste-surface definitions kept in the shared pasteSurfacesList,
' using a line-per-value text file named pastedSurfaces.txt in the data folder. read peeks at the
' first line through returnFileVersion and hands off to one of three readers, each of which
' rebuilds the list from scratch. write always emits the newest layout, so a file is upgraded the
' next time it is saved. returnPasteGroup and setUniqueName look up entries in the same list.
Imports System.IO
Imports ardLibraries.BELVETECGeom
Imports ardLibraries.modPublics

Public Class BELVETECPasteSurfaceManager

    ''' <summary>
    ''' The one list shared by every reader, write, lookup and name check; each reader clears it
    ''' before filling it.
    ''' </summary>
    Public Shared pasteSurfacesList As New List(Of BELVETECPastedSurface)

    Public Shared Function returnFileVersion() As String
        ' The list is cleared here as a side effect, before any reader runs.
        pasteSurfacesList.Clear()

        Dim version As String
        Dim fileName As String = zdat.filePaths.datafolder & "pastedSurfaces.txt"
        If File.Exists(fileName) Then
            Try
                Dim newFile As New StreamReader(fileName)
                version = newFile.ReadLine
                newFile.Close()

            Catch ex As System.Exception

            End Try
        End If
        ' Nothing comes back when the file is missing or its first line cannot be read, and read
        ' then treats the file as the oldest, unversioned layout.
        Return version
    End Function
    Public Shared Sub readv3()
        pasteSurfacesList.Clear()

        Dim fileName As String = zdat.filePaths.datafolder & "pastedSurfaces.txt"
        If File.Exists(fileName) Then
            Try
                ' Any parse or I/O failure jumps to the empty Catch, so the list keeps only the
                ' surfaces completed before the bad line.
                Dim newFile As New StreamReader(fileName)
                Dim version As String = newFile.ReadLine
                ' The version line is read and discarded, and the surface count is converted
                ' implicitly from the text of the next line.
                Dim counter As Integer = newFile.ReadLine
                For j As Integer = 0 To counter - 1
                    Dim newSurface As New BELVETECPastedSurface
                    newSurface.allBoundariesHide = Convert.ToBoolean(newFile.ReadLine)
                    newSurface.dontMergeSurfaces = Convert.ToBoolean(newFile.ReadLine)
                    newSurface.edgeMethod = Convert.ToBoolean(newFile.ReadLine)
                    newSurface.GUID = newFile.ReadLine
                    newSurface.name = newFile.ReadLine
                    newSurface.applyCodes = Convert.ToBoolean(newFile.ReadLine)
                    newSurface.stackedSurfaceMode = Convert.ToBoolean(newFile.ReadLine)
                    ' autoBoundary is the only per-surface line that v1.3 adds over v1.2, and it
                    ' sits just before the surface-name count.
                    newSurface.autoBoundary = Convert.ToBoolean(newFile.ReadLine)
                    Dim itemCount As Integer = newFile.ReadLine
                    For i As Integer = 0 To itemCount - 1
                        newSurface.surfaceList.Add(newFile.ReadLine)
                    Next
                    itemCount = newFile.ReadLine

                    For k As Integer = 0 To itemCount - 1
                        ' Each show point takes two consecutive lines, X first and then Y.
                        Dim X As Double = newFile.ReadLine
                        Dim Y As Double = newFile.ReadLine
                        newSurface.showPoints.Add(New point(X, Y))
                    Next

                    pasteSurfacesList.Add(newSurface)
                Next
                newFile.Close()

            Catch ex As System.Exception

            End Try
        End If
    End Sub

    Public Shared Sub readv2()
        pasteSurfacesList.Clear()

        Dim fileName As String = zdat.filePaths.datafolder & "pastedSurfaces.txt"
        If File.Exists(fileName) Then
            Try
                Dim newFile As New StreamReader(fileName)
                Dim version As String = newFile.ReadLine
                Dim counter As Integer = newFile.ReadLine
                For j As Integer = 0 To counter - 1
                    Dim newSurface As New BELVETECPastedSurface
                    newSurface.allBoundariesHide = Convert.ToBoolean(newFile.ReadLine)
                    newSurface.dontMergeSurfaces = Convert.ToBoolean(newFile.ReadLine)
                    newSurface.edgeMethod = Convert.ToBoolean(newFile.ReadLine)
                    newSurface.GUID = newFile.ReadLine
                    newSurface.name = newFile.ReadLine
                    newSurface.applyCodes = Convert.ToBoolean(newFile.ReadLine)
                    ' v1.2 has no autoBoundary line, so that field keeps the class default of
                    ' True.
                    newSurface.stackedSurfaceMode = Convert.ToBoolean(newFile.ReadLine)
                    Dim itemCount As Integer = newFile.ReadLine
                    For i As Integer = 0 To itemCount - 1
                        newSurface.surfaceList.Add(newFile.ReadLine)
                    Next
                    itemCount = newFile.ReadLine

                    For k As Integer = 0 To itemCount - 1
                        Dim X As Double = newFile.ReadLine
                        Dim Y As Double = newFile.ReadLine
                        newSurface.showPoints.Add(New point(X, Y))
                    Next

                    pasteSurfacesList.Add(newSurface)
                Next
                newFile.Close()

            Catch ex As System.Exception

            End Try
        End If
    End Sub
    Public Shared Sub readv1()
        pasteSurfacesList.Clear()

        Dim fileName As String = zdat.filePaths.datafolder & "pastedSurfaces.txt"
        If File.Exists(fileName) Then
            Try
                Dim newFile As New StreamReader(fileName)

                ' The unversioned layout starts straight with the count and has no applyCodes,
                ' stackedSurfaceMode or autoBoundary lines, so those fields keep their defaults of
                ' True.
                Dim counter As Integer = newFile.ReadLine
                For j As Integer = 0 To counter - 1
                    Dim newSurface As New BELVETECPastedSurface
                    newSurface.allBoundariesHide = Convert.ToBoolean(newFile.ReadLine)
                    newSurface.dontMergeSurfaces = Convert.ToBoolean(newFile.ReadLine)
                    newSurface.edgeMethod = Convert.ToBoolean(newFile.ReadLine)
                    newSurface.GUID = newFile.ReadLine
                    newSurface.name = newFile.ReadLine

                    Dim itemCount As Integer = newFile.ReadLine
                    For i As Integer = 0 To itemCount - 1
                        newSurface.surfaceList.Add(newFile.ReadLine)
                    Next
                    itemCount = newFile.ReadLine

                    For k As Integer = 0 To itemCount - 1
                        Dim X As Double = newFile.ReadLine
                        Dim Y As Double = newFile.ReadLine
                        newSurface.showPoints.Add(New point(X, Y))
                    Next

                    pasteSurfacesList.Add(newSurface)
                Next
                newFile.Close()

            Catch ex As System.Exception

            End Try
        End If
    End Sub
    Public Shared Sub read()
        ' "v1.2" goes to readv2, "v1.3" to readv3, and any other first line, including none, goes
        ' to readv1.
        If returnFileVersion() = "v1.2" Then
            readv2()
        Else
            If returnFileVersion() = "v1.3" Then
                readv3()
            Else
                readv1()
            End If
        End If
    End Sub
    Public Shared Sub write()

        Dim fileName As String = zdat.filePaths.datafolder & "pastedSurfaces.txt"
        Try
            Dim newFile As New StreamWriter(fileName)
            ' The line order here must match readv3 exactly, because the readers use position, not
            ' labels.
            newFile.WriteLine("v1.3")
            newFile.WriteLine(pasteSurfacesList.Count)
            For Each i As BELVETECPastedSurface In pasteSurfacesList
                newFile.WriteLine(i.allBoundariesHide)
                newFile.WriteLine(i.dontMergeSurfaces)
                newFile.WriteLine(i.edgeMethod)
                newFile.WriteLine(i.GUID)
                newFile.WriteLine(i.name)
                newFile.WriteLine(i.applyCodes)
                newFile.WriteLine(i.stackedSurfaceMode)
                newFile.WriteLine(i.autoBoundary)
                newFile.WriteLine(i.surfaceList.Count)
                For Each j As String In i.surfaceList
                    newFile.WriteLine(j)
                Next
                newFile.WriteLine(i.showPoints.Count)
                For Each j As point In i.showPoints
                    newFile.WriteLine(j.X)
                    newFile.WriteLine(j.Y)
                Next
            Next
            newFile.Close()
        Catch ex As System.Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns the first entry whose name matches exactly; if none matches, the function ends
    ''' without a Return and gives back Nothing.
    ''' </summary>
    Public Shared Function returnPasteGroup(name As String) As BELVETECPastedSurface

        For Each i As BELVETECPastedSurface In pasteSurfacesList
            If i.name = name Then Return i
        Next
    End Function


    ''' <summary>
    ''' Appends " (n)" to the name until no other entry uses it, ignoring the entry with the same
    ''' guid so that a surface never clashes with its own saved name.
    ''' </summary>
    Public Shared Function setUniqueName(name As String, guid As String) As String
        Dim originalName As String = name
        Dim exists As Boolean = False
        Dim counter As Integer = 0
        For i As Integer = 0 To pasteSurfacesList.Count - 1
            If pasteSurfacesList(i).name = name And pasteSurfacesList(i).GUID <> guid Then
                exists = True

                counter += 1
                name = originalName & " (" & counter & ")"
                ' Setting i to -1 makes Next restart the scan at 0, so each new candidate is
                ' checked against the whole list. For example, with entries "A" and "A (1)" under
                ' other GUIDs, "A" becomes "A (1)", the scan restarts, then "A (2)", which is
                ' returned.
                i = -1

            End If
        Next
        Return name
    End Function
End Class
