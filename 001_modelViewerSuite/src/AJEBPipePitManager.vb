' Keeps shared state for pipe network display: pipes and pits from the roads drainage data, the
' networks with their display settings, and the meshes and labels built for the viewer. Settings
' persist in VisNetworks.txt in the data folder. write always saves the v2 layout, and read
' chooses the v1 or v2 reader from the first line. initialise refreshes the pipe data, reloads the
' saved settings and then groups pipes into networks by guid. buildAll checks the global display
' flag, reinitialises, has each displayed network create meshes into meshToBeAdded and adds them
' to the viewport.
Imports ardLibraries.modPublics
Imports RoadsDrainsCommunicator

Public Class BELVETECPipePitManager
    Public Shared pipesCollection As New Dictionary(Of String, clsCommonPipe)
    Public Shared pitsCollection As New Dictionary(Of String, clsCommonPit)
    Public Shared networkCollection As New List(Of AJEBPipeNetwork)
    ''' <summary>
    ''' Global on/off for pipe display, stored as the first setting after the version tag and saved
    ''' by write. When it is False, buildAll builds nothing.
    ''' </summary>
    Public Shared displayed As Boolean = False
    Public Shared meshToBeAdded As New List(Of devDept.Eyeshot.Entities.Mesh)
    Public Shared labelList As New List(Of BELVETECVisLabel)

    ''' <summary>
    ''' Returns name unchanged unless a network with a different guid already uses it. On each clash
    ''' the counter grows and the scan restarts, so with Main and Main (1) taken by others the
    ''' result is Main (2).
    ''' </summary>
    Public Shared Function setUniqueName(ByVal name As String, ByVal guid As String) As String
        Dim newName As String = name
        Dim unique As Boolean = False
        Dim counter As Integer = 0
        For j = 0 To networkCollection.Count - 1
            With networkCollection(j)
                If .name = name And .guid <> guid Then
                    unique = True
                    counter += 1
                    name = newName & " (" & counter & ")"
                    ' Setting j to -1 makes Next resume at 0, so each new candidate is rechecked
                    ' against every network, including those already passed.
                    j = -1
                End If
            End With
        Next

        Return name
    End Function

    Public Shared Sub initialise()
        Try
            ardLibraries.AJEBUpdatePipeNetworks.update()
            networkCollection.Clear()
            pipeCollectionRoads.listPipes()

            pipesCollection = pipeCollectionRoads.returnListOfPipes
            pitsCollection = pipeCollectionRoads.returnListOfPits

            read()
            ' Grouping needs both pipesCollection and the networks loaded by read, so these steps
            ' keep this order.
            setupNetworks()
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add("Error initialising pipe networks: " & ex.Message)
        End Try
    End Sub

    Public Shared Sub buildAll(ByVal showInViewer As Boolean,
                               ByVal myVP As devDept.Eyeshot.Control.Design,
                               Optional modelViewType As BELVETECEnums.eyeshotModelType = BELVETECEnums.eyeshotModelType.modelViewer)
        Try
            ' This read is only to learn the saved global display flag; initialise reads the file
            ' again.
            read()
            If displayed Then
                initialise()
                meshToBeAdded.Clear()
                labelList.Clear()
                For Each curNetwork In networkCollection
                    If curNetwork.displayed Then
                        ' The per-network catch logs a failing network while the others still
                        ' build.
                        Try
                            curNetwork.create()
                        Catch ex As Exception
                            BELVETECVisLocalMVSettings.errorsFound = True
                            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Unable to display data for " & curNetwork.name)
                        End Try
                    End If
                Next
                If showInViewer Then
                    ' In the subgrade editor, each mesh gets its own entity certificate with a
                    ' fresh GUID and goes on the pipeNetworks layer before being added.
                    If modelViewType = BELVETECEnums.eyeshotModelType.subgradeEditor Then
                        For Each curMesh In meshToBeAdded
                            curMesh.EntityData = New BELVETECEntityCertificate(BELVETECUtilities.GenerateGUID(), BELVETECSubEnums.entityType.pipeNetwork, "")
                            curMesh.LayerName = "pipeNetworks"
                        Next
                    End If
                    myVP.Entities.AddRange(meshToBeAdded)
                    If meshToBeAdded.Count > 0 Then
                        BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Loading pipe/pit data...")
                    End If


                End If
            End If
        Catch ex As Exception
            BELVETECVisLocalMVSettings.errorsFound = True
            BELVETECVisLocalMVSettings.refreshLog.Add(Date.Now.ToShortTimeString & ": Error loading pipe/pit data: " & ex.Message)
        End Try
    End Sub

    Public Shared Function returnVersion() As String
        ' Returns the file's first line, or Nothing when the file is missing or unreadable; read
        ' treats that as v1.
        Dim fileName As String = zdat.filePaths.datafolder & "VisNetworks.txt"
        Dim version As String
        Try
            If IO.File.Exists(fileName) Then
                Dim instr As New IO.StreamReader(fileName)
                version = instr.ReadLine
                instr.Close()
            End If
        Catch ex As Exception
        End Try
        Return version
    End Function
    ''' <summary>
    ''' Any first line other than v2 goes to readV1. With no file, both readers just leave the
    ''' collection empty.
    ''' </summary>
    Public Shared Sub read()
        If returnVersion() = "v2" Then
            readV2()
        Else
            readV1()
        End If
    End Sub

    Public Shared Sub readV2()
        networkCollection.Clear()
        Dim fileName As String = zdat.filePaths.datafolder & "VisNetworks.txt"

        Try
            If IO.File.Exists(fileName) Then
                Dim instr As New IO.StreamReader(fileName)
                ' The version tag is read only to skip past it.
                Dim version = instr.ReadLine
                displayed = Convert.ToBoolean(instr.ReadLine())
                ' The stored count is the last index (write saves Count - 1), so the inclusive
                ' loop reads n + 1 networks. A saved -1 reads none.
                Dim numberOfNetworks As Integer = instr.ReadLine()
                For index = 0 To numberOfNetworks
                    Dim network As New AJEBPipeNetwork
                    network.cubeStructure = Convert.ToBoolean(instr.ReadLine())
                    Dim r As Integer = instr.ReadLine()
                    Dim g As Integer = instr.ReadLine()
                    Dim b As Integer = instr.ReadLine()
                    ' Only red, green and blue are stored, so colours come back fully opaque.
                    network.displayColour = Color.FromArgb(r, g, b)
                    network.showMaterial = Convert.ToBoolean(instr.ReadLine())
                    network.material = instr.ReadLine()
                    network.displayed = Convert.ToBoolean(instr.ReadLine())
                    network.guid = instr.ReadLine()
                    network.name = instr.ReadLine()
                    ' Numeric lines convert implicitly. A malformed line throws, the catch logs
                    ' it, and networks read before it stay in the collection.
                    network.outletElevation = instr.ReadLine()
                    network.pipeLabelStyle = instr.ReadLine()
                    network.showClashDetection = Convert.ToBoolean(instr.ReadLine())
                    network.showPipeLabels = Convert.ToBoolean(instr.ReadLine())
                    network.showStructureLabels = Convert.ToBoolean(instr.ReadLine())
                    network.structureHeight = instr.ReadLine()
                    network.structureLabelStyle = instr.ReadLine()
                    network.structureRadius = instr.ReadLine()
                    network.structureWidth = instr.ReadLine()
                    networkCollection.Add(network)
                Next
                instr.Close()
            End If
        Catch ex As Exception
            ardLibraries.modStandardRoutines.debugPrintException(ex)
        End Try
    End Sub

    Public Shared Sub readV1()
        networkCollection.Clear()
        Dim fileName As String = zdat.filePaths.datafolder & "VisNetworks.txt"
        Try
            If IO.File.Exists(fileName) Then
                Dim instr As New IO.StreamReader(fileName)
                ' v1 files have no version line and no showMaterial or material lines. Those
                ' fields keep the constructor defaults of False and empty.
                displayed = Convert.ToBoolean(instr.ReadLine())
                Dim numberOfNetworks As Integer = instr.ReadLine()
                For index = 0 To numberOfNetworks
                    Dim network As New AJEBPipeNetwork
                    network.cubeStructure = Convert.ToBoolean(instr.ReadLine())
                    Dim r As Integer = instr.ReadLine()
                    Dim g As Integer = instr.ReadLine()
                    Dim b As Integer = instr.ReadLine()
                    network.displayColour = Color.FromArgb(r, g, b)
                    network.displayed = Convert.ToBoolean(instr.ReadLine())
                    network.guid = instr.ReadLine()
                    network.name = instr.ReadLine()
                    network.outletElevation = instr.ReadLine()
                    network.pipeLabelStyle = instr.ReadLine()
                    network.showClashDetection = Convert.ToBoolean(instr.ReadLine())
                    network.showPipeLabels = Convert.ToBoolean(instr.ReadLine())
                    network.showStructureLabels = Convert.ToBoolean(instr.ReadLine())
                    network.structureHeight = instr.ReadLine()
                    network.structureLabelStyle = instr.ReadLine()
                    network.structureRadius = instr.ReadLine()
                    network.structureWidth = instr.ReadLine()
                    networkCollection.Add(network)
                Next
                instr.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub write()

        Dim fileName As String = zdat.filePaths.datafolder & "VisNetworks.txt"
        Try
            ' Line order must match readV2 exactly, so a field added here needs the same position
            ' there.
            Dim outstr As New IO.StreamWriter(fileName)
            outstr.WriteLine("v2")
            outstr.WriteLine(displayed)
            outstr.WriteLine(networkCollection.Count - 1)
            For Each network In networkCollection
                outstr.WriteLine(network.cubeStructure)
                outstr.WriteLine(CInt(network.displayColour.R))
                outstr.WriteLine(CInt(network.displayColour.G))
                outstr.WriteLine(CInt(network.displayColour.B))
                outstr.WriteLine(network.showMaterial)
                outstr.WriteLine(network.material)
                outstr.WriteLine(network.displayed)
                outstr.WriteLine(network.guid)
                outstr.WriteLine(network.name)
                outstr.WriteLine(network.outletElevation)
                outstr.WriteLine(network.pipeLabelStyle)
                outstr.WriteLine(network.showClashDetection)
                outstr.WriteLine(network.showPipeLabels)
                outstr.WriteLine(network.showStructureLabels)
                outstr.WriteLine(network.structureHeight)
                outstr.WriteLine(network.structureLabelStyle)
                outstr.WriteLine(network.structureRadius)
                outstr.WriteLine(network.structureWidth)
            Next
            outstr.Close()
        Catch ex As Exception
            ardLibraries.modStandardRoutines.debugPrintException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets retNetwork to the first network with the guid and returns True. On False, retNetwork is
    ''' left as passed.
    ''' </summary>
    Private Shared Function returnNetwork(ByVal guid As String, ByRef retNetwork As AJEBPipeNetwork) As Boolean
        For Each curN In networkCollection
            If curN.guid = guid Then
                retNetwork = curN
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Each pipe becomes an element of the network matching its networkGUID, and a guid with no
    ''' saved settings gets a new default network. Saved networks that receive no pipe keep exists
    ''' False and are removed, so the next write no longer saves them.
    ''' </summary>
    Private Shared Sub setupNetworks()
        For Each pipe In pipesCollection
            Dim curPipe As clsCommonPipe = pipe.Value
            Dim reShape As New AJEBVisPipePit(curPipe)
            Dim curNetwork As AJEBPipeNetwork
            If returnNetwork(curPipe.networkGUID, curNetwork) Then
                'Add current pipe to network
                curNetwork.elementList.Add(reShape)
                curNetwork.exists = True
            Else
                curNetwork = New AJEBPipeNetwork(curPipe.networkGUID)
                curNetwork.exists = True
                curNetwork.elementList.Add(reShape)
                networkCollection.Add(curNetwork)
            End If
        Next

        ' Removal goes through a separate list because the collection cannot change while it is
        ' being enumerated.
        Dim deleteList As New List(Of AJEBPipeNetwork)
        For Each curNetwork In networkCollection
            If curNetwork.exists = False Then
                deleteList.Add(curNetwork)
            End If
        Next
        For Each network In deleteList
            networkCollection.Remove(network)
        Next

        setOutletElevations()
    End Sub
    Private Shared Sub setOutletElevations()
        For Each network In networkCollection
            ' Takes the smallest dsInvert2 over the network's pipes: with inverts 12.4, 11.9 and
            ' 13.0, the outlet is 11.9. The start value of 100000 remains only if every invert is
            ' at or above it.
            Dim lowestElevation As Double = 100000
            For Each element In network.elementList
                If element.LANTERIXPipe.dsInvert2 < lowestElevation Then
                    lowestElevation = element.LANTERIXPipe.dsInvert2
                End If
            Next
            network.outletElevation = lowestElevation
        Next
    End Sub

    Public Shared Function returnUSPit(ByVal curPipe As clsCommonPipe) As clsCommonPit
        ' Looks up the pit by network guid and pit number. The dictionary indexer throws
        ' KeyNotFoundException when the pit is not in pitsCollection.
        Dim retPit As clsCommonPit = pitsCollection(makepitkey(curPipe.networkGUID, curPipe.pitUS1))
        Return retPit
    End Function

    Public Shared Function returnDSPit(ByVal curPipe As clsCommonPipe) As clsCommonPit
        Dim retPit As clsCommonPit = pitsCollection(makepitkey(curPipe.networkGUID, curPipe.pitDS2))
        Return retPit
    End Function

    ''' <summary>
    ''' Joining guid and pit number gives equal pit numbers in different networks different keys,
    ''' for example abc with 3 gives abc|3.
    ''' </summary>
    Public Shared Function makepitkey(ByVal networkGUID As String, ByVal pitID As Integer) As String
        Return networkGUID & "|" & pitID.ToString
    End Function
End Class
