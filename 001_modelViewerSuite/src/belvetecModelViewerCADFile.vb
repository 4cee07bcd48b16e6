' Keeps a shared list of CAD drawing files for the model viewer and saves each file's name and
' visibility flag to a text file in the data folder. load rereads that list and builds one DWG
' reader for each file that is shown, exists and is not yet loaded, copying locked files into a
' temp folder first. It keeps the readers in the shared loadList with loadIndex reset to 0, and
' starts only the first on the viewer. unLoad removes entities tagged as CAD and empties the
' in-memory list. The file also holds the list entry class and a small design-label data class.
Imports devDept.Eyeshot
Imports ardLibraries.modPublics

Public Class BELVETECVisCADManager
    Public Shared cadDataLoadedInMV As Boolean = False
    Public Shared loadingCADFilename As String
    Public Shared cadList As List(Of BELVETECVisCADFile) = New List(Of BELVETECVisCADFile)
    ''' <summary>
    ''' Holds copies of files that were locked when load ran; deleteTempCADFiles empties it.
    ''' </summary>
    Private Shared tempCADFolder As String = zdat.filePaths.commonFolder & "tempCADFiles"

    Public Shared loadList As List(Of devDept.Eyeshot.Translators.ReadDWG) = New List(Of devDept.Eyeshot.Translators.ReadDWG)
    Public Shared loadIndex As Integer = 0
    Public Shared loadingCAD As Boolean = False
    ''' <summary>
    ''' Set by GetReader: True for a .dwg reader, False for a .dxf reader.
    ''' </summary>
    Public Shared loadingCADFileIsDWG As Boolean = True
    ''' <summary>
    ''' Matches are collected first because removing from cadList inside its own For Each would
    ''' throw. The comparison is exact and case-sensitive, and every match goes. The list file is
    ''' then rewritten.
    ''' </summary>
    Public Shared Sub removeCADFile(ByVal fileName As String)
        'search for fileName in cadList
        Dim itemsToRemove As List(Of BELVETECVisCADFile) = New List(Of BELVETECVisCADFile)
        For Each cf As BELVETECVisCADFile In cadList
            If cf.fileName = fileName Then
                itemsToRemove.Add(cf)
            End If
        Next

        For Each cf As BELVETECVisCADFile In itemsToRemove
            cadList.Remove(cf)
        Next

        write()

    End Sub

    ''' <summary>
    ''' The extension of loadingCADFilename is compared without case. For example, "Plan.DXF" gives
    ''' "dxf", so this returns a ReadDXF and sets loadingCADFileIsDWG to False. Any other extension,
    ''' or none, returns Nothing and leaves the flag unchanged.
    ''' </summary>
    Public Shared Function GetReader() As devDept.Eyeshot.Translators.ReadFileAsync
        Dim reader As devDept.Eyeshot.Translators.ReadFileAsync
        Dim fileExtension As String = IO.Path.GetExtension(loadingCADFilename)
        If fileExtension IsNot Nothing Then
            fileExtension = fileExtension.TrimStart("."c).ToLower()
            Select Case fileExtension
                Case "dwg"
                    Dim cadReader = New Translators.ReadDWG(loadingCADFilename, Nothing, False, True)
                    loadingCADFileIsDWG = True
                    reader = cadReader
                    Return reader
                Case "dxf"
                    Dim cadReader = New Translators.ReadDXF(loadingCADFilename)
                    loadingCADFileIsDWG = False
                    reader = cadReader
                    Return reader
            End Select
        End If

        'if we reach here then the file that needs to be read in is not a dwg or dxf file
        'so no reader is returned
        Return Nothing
    End Function
    ''' <summary>
    ''' The name must match exactly, including case.
    ''' </summary>
    Public Shared Function cadFileNameExists(ByVal fileName As String) As Boolean
        For Each cadFile As BELVETECVisCADFile In cadList
            If cadFile.fileName = fileName Then
                Return True
            End If
        Next

        'file not found
        Return False
    End Function

    ''' <summary>
    ''' The file layout is "Version 1.00", then the entry count, then two lines per entry: fileName
    ''' and show (True/False). read expects this order. Any existing file is overwritten. Any
    ''' exception is caught and discarded.
    ''' </summary>
    Public Shared Sub write()
        Dim fileName As String = zdat.filePaths.datafolder & "VisCADFiles.txt"
        Try
            Dim myFile As New IO.StreamWriter(fileName)
            myFile.WriteLine("Version 1.00")

            myFile.WriteLine(cadList.Count)
            For Each item As BELVETECVisCADFile In cadList
                myFile.WriteLine(item.fileName)
                myFile.WriteLine(item.show)
            Next

            myFile.Close()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' cadList is cleared only when the file exists, so a missing file keeps the current list.
    ''' Rebuilt entries start with loaded and loadAsReadOnly False. The version line is read but not
    ''' checked. If a later line fails to parse, the entries read before it stay in the list.
    ''' </summary>
    Public Shared Sub read()
        Dim fileName As String = zdat.filePaths.datafolder & "VisCADFiles.txt"
        Try
            If IO.File.Exists(fileName) Then
                cadList.Clear()
                Dim myFile As New IO.StreamReader(fileName)
                Dim s As String = myFile.ReadLine 'version
                Dim numItems As Integer = CInt(myFile.ReadLine)

                For i = 0 To numItems - 1
                    Dim fName As String = myFile.ReadLine()
                    Dim show As Boolean = Convert.ToBoolean(myFile.ReadLine)
                    cadList.Add(New BELVETECVisCADFile(fName, show))
                Next

                myFile.Close()

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Entities are collected first and removed afterwards, because the collection cannot change
    ''' while it is being enumerated.
    ''' </summary>
    Public Shared Sub unLoad(ByRef myVP As devDept.Eyeshot.Control.Design)
        'remove the cad entities from the model viewer
        Dim itemsToRemove As List(Of Entities.Entity) = New List(Of Entities.Entity)

        'find the entities we want to remove
        For Each ent As Entities.Entity In myVP.Entities
            Try
                ' If EntityData is not an MVSBase, or is Nothing, an exception is thrown here and
                ' the catch skips that entity.
                Dim mts As MVSBase = CType(ent.EntityData, MVSBase)
                If mts.Type = MVSType.Cad Then
                    itemsToRemove.Add(ent)
                End If
            Catch ex As Exception

            End Try

        Next

        'now actually remove them
        For Each ent As Entities.Entity In itemsToRemove
            myVP.Entities.Remove(ent)
        Next

        myVP.Entities.Regen()

        'clear the cad list
        cadList.Clear()
        cadDataLoadedInMV = False

    End Sub


    ''' <summary>
    ''' Opening with FileShare.None fails if another process holds the file. Any other failure, such
    ''' as a missing file or denied access, also reports True.
    ''' </summary>
    Private Shared Function IsFileInUse(ByVal sFile As String) As Boolean
        Try
            Using fs As New IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
            End Using
        Catch ex As Exception
            Return True
        End Try
        Return False
    End Function
    Public Shared Sub load(ByRef myVP As devDept.Eyeshot.Control.Design)
        ' Reloads the entries from disk, which also resets their per-run flags.
        read()
        loadList.Clear()
        loadIndex = 0

        loadingCAD = False
        For Each cadFile As BELVETECVisCADFile In cadList
            Dim load As Boolean = True
            If cadFile.loaded = True Then load = False
            If cadFile.show = False Then load = False
            ' Missing files are skipped. For an existing file, the read-only flag is refreshed
            ' even when the file will not be loaded.
            If IO.File.Exists(cadFile.fileName) = False Then
                load = False
            Else
                'check it's not in use by another program
                If IsFileInUse(cadFile.fileName) Then
                    cadFile.loadAsReadOnly = True
                Else
                    cadFile.loadAsReadOnly = False
                End If
            End If

            If load Then
                Dim loadPath As String
                If cadFile.loadAsReadOnly Then
                    ' Loads from a temp copy so that the locked original is not opened.
                    copyCADFileToTemp(cadFile.fileName, loadPath)
                Else
                    loadPath = cadFile.fileName
                End If
                ' Every queued reader is a ReadDWG, whatever the extension, unlike GetReader.
                ' loadingCADFilename ends up holding the last path queued.
                Dim reader As New devDept.Eyeshot.Translators.ReadDWG(loadPath, Nothing, False, True)
                loadingCADFilename = loadPath
                reader.SkipExternalReferences = True
                reader.SkipLayouts = True
                reader.SkipOleObjects = True
                reader.SkipProxies = False

                loadList.Add(reader)
            End If
        Next

        ' The flags are set only when at least one reader was queued, and only loadList(0) is
        ' started here.
        If loadList.Count > 0 Then
            cadDataLoadedInMV = True
            loadingCAD = True
            myVP.StartWork(loadList(0))
        End If

    End Sub

    ''' <summary>
    ''' Anything that is not .dxf, including an unknown or missing extension, counts as DWG.
    ''' </summary>
    Private Shared Function IsDWG(ByVal fileName As String) As Boolean
        Dim fileExtension As String = IO.Path.GetExtension(fileName)
        If fileExtension IsNot Nothing Then
            fileExtension = fileExtension.TrimStart("."c).ToLower()
            Select Case fileExtension
                Case "dwg"
                    Return True
                Case "dxf"
                    Return False
            End Select
        End If

        Return True
    End Function


    ''' <summary>
    ''' Only the bare file name is kept, so files with the same name from different folders
    ''' overwrite each other's copy. The destination is returned through loadPath.
    ''' </summary>
    Public Shared Sub copyCADFileToTemp(ByVal fileName As String, ByRef loadPath As String)
        'first create the temp directory if it doesn't already exist
        If Not IO.Directory.Exists(tempCADFolder) Then
            IO.Directory.CreateDirectory(tempCADFolder)
        End If

        'next copy the cad file into the temp directory
        Dim onlyFile As String = IO.Path.GetFileName(fileName)

        'set the location to load from to the temporary file
        loadPath = tempCADFolder & "\" & onlyFile

        'finally copy the file to the temp directory, overwriting any existing file with the same name
        IO.File.Copy(fileName, tempCADFolder & "\" & onlyFile, True)

    End Sub

    Public Shared Sub deleteTempCADFiles()
        'deletes all the temporary files created from loading the CAD files
        If IO.Directory.Exists(tempCADFolder) Then
            Dim tempCADDirectory As New IO.DirectoryInfo(tempCADFolder)

            Dim f() As IO.FileInfo = tempCADDirectory.GetFiles
            For Each fi As IO.FileInfo In f
                ' A copy that cannot be deleted, such as one still open, is skipped silently.
                Try
                    IO.File.Delete(tempCADFolder & "\" & fi.Name.ToString)
                Catch ex As Exception

                End Try
            Next
        End If

    End Sub

End Class

''' <summary>
''' One entry in cadList. Only fileName and show are written to the list file; loaded and
''' loadAsReadOnly exist only in memory.
''' </summary>
<Serializable>
Public Class BELVETECVisCADFile
    Public fileName As String
    Public loaded As Boolean = False
    Public loadAsReadOnly As Boolean = False
    Public show As Boolean = True

    Public Sub New(ByVal fileName As String, ByVal show As Boolean)
        Me.fileName = fileName
        Me.show = show
    End Sub
End Class

Public Class BELVETECVisDesignData

    ''' <summary>
    ''' Shared by all instances; the other fields belong to each instance.
    ''' </summary>
    Public Shared xSectDesignForm As AJEBfrmCrossSectionDesign
    Public LabelIndex As Integer
    Public DesignDataIndex As Integer
    Public DesignData As New List(Of String)
    Public Chainage As String
    Public RoadName As String
    Public AlignmentIndex As Integer
    Public RoadIndex As Integer

End Class
