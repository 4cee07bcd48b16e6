''' <summary>
''' Keeps every marking override in a shared list with a shared on/off flag, and saves and loads
''' both to a text file in the data folder. write and read use the same fixed layout of one value
''' per line, so they must change together. setUniqueName and returnOverride look entries up by
''' name.
''' </summary>
Public Class BELVETECVisMarkingOverrideManager
    Public Shared markingOverridesList As New List(Of BELVETECVisMarkingOverride)
    Public Shared applyOverrides As Boolean = True

    ''' <summary>
    ''' Appends " (n)" to the requested name until no override with a different guid uses it.
    ''' Setting a to -1 restarts the scan from the first entry after each rename. For example, if
    ''' "Kerb" and "Kerb (1)" are taken, the result is "Kerb (2)".
    ''' </summary>
    Public Shared Function setUniqueName(ByVal name As String, ByVal guid As String) As String
        Dim curName = name
        Dim nameUsed = False
        Dim attempt = 0
        For a = 0 To markingOverridesList.Count - 1
            If markingOverridesList(a).name = name And markingOverridesList(a).guid <> guid Then
                nameUsed = True
                attempt = attempt + 1
                name = curName + " (" + attempt.ToString + ")"
                a = -1
            End If
        Next
        Return name
    End Function

    Public Shared Function returnOverride(ByVal name As String) As BELVETECVisMarkingOverride
        For Each override In markingOverridesList
            ' Returns the first match, so an earlier entry with the same name hides later ones.
            ' Returns Nothing when none match.
            If override.name = name Then Return override
        Next
        Return Nothing
    End Function


    Public Shared Sub write()
        Dim fullFileName = ardLibraries.modPublics.zdat.filePaths.datafolder + "VisMarkingOverrides.txt"
        Try
            Dim objWriter As New System.IO.StreamWriter(fullFileName)
            objWriter.WriteLine(applyOverrides)
            ' Writes the last index rather than the count, so an empty list is stored as -1 and
            ' read loops 0 To that value.
            objWriter.WriteLine(markingOverridesList.Count - 1)
            For Each curOverride In markingOverridesList
                ' Each override takes twelve lines in this order. The guid is not written, so
                ' overrides get new GUIDs from the constructor when read.
                objWriter.WriteLine(curOverride.name)
                objWriter.WriteLine(curOverride.overrideOffset1)
                objWriter.WriteLine(curOverride.overrideOffset2)
                objWriter.WriteLine(curOverride.overrideReplace1)
                objWriter.WriteLine(curOverride.overrideReplace2)
                objWriter.WriteLine(curOverride.overrideStyle1)
                objWriter.WriteLine(curOverride.overrideStyle2)
                objWriter.WriteLine(curOverride.searchAlignment)
                objWriter.WriteLine(curOverride.searchOffsetLeft)
                objWriter.WriteLine(curOverride.searchOffsetRight)
                objWriter.WriteLine(curOverride.startChainage)
                objWriter.WriteLine(curOverride.endChainage)
            Next
            objWriter.Close()
        Catch ex As Exception

        End Try

    End Sub

    Public Shared Sub read()
        Dim fullFileName = ardLibraries.modPublics.zdat.filePaths.datafolder + "VisMarkingOverrides.txt"
        If System.IO.File.Exists(fullFileName) Then
            Try
                ' The list is cleared before parsing, so a failure part-way leaves only the
                ' entries read up to that point.
                markingOverridesList.Clear()
                Dim objReader As New System.IO.StreamReader(fullFileName)
                applyOverrides = Convert.ToBoolean(objReader.ReadLine)
                Dim numRecords As Integer = objReader.ReadLine
                ' This inclusive loop runs over the stored last index, so -1 reads no records.
                For a = 0 To numRecords
                    Dim newOverride As New BELVETECVisMarkingOverride
                    newOverride.name = objReader.ReadLine
                    newOverride.overrideOffset1 = objReader.ReadLine
                    newOverride.overrideOffset2 = objReader.ReadLine
                    newOverride.overrideReplace1 = objReader.ReadLine
                    newOverride.overrideReplace2 = objReader.ReadLine
                    newOverride.overrideStyle1 = objReader.ReadLine
                    newOverride.overrideStyle2 = objReader.ReadLine
                    newOverride.searchAlignment = objReader.ReadLine
                    newOverride.searchOffsetLeft = objReader.ReadLine
                    newOverride.searchOffsetRight = objReader.ReadLine
                    newOverride.startChainage = objReader.ReadLine
                    newOverride.endChainage = objReader.ReadLine
                    markingOverridesList.Add(newOverride)
                Next
                objReader.Close()
            Catch ex As Exception
                ' Load failures are logged and flagged in the local settings instead of being
                ' raised to the caller.
                BELVETECVisLocalMVSettings.errorsFound = True
                BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString + ": Error loading marking overrides: " + ex.Message)
            End Try
        End If
    End Sub

End Class
