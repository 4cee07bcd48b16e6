' Keeps the shared list of object groups, saves and loads it, and adds group members to or removes
' them from an Eyeshot Design viewport. Group membership is not stored in the groups file. After
' loading, read rebuilds each objectList from AJEBclsVisObjects.ObjectList by matching each
' object's stored group GUID, and addObjectsToMV draws whatever each objectList then holds.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Public Class BELVETECVisObjectGroupManager
    Public Shared objectGroups As New List(Of BELVETECVisObjectGroup)

    Public Shared Function returnObjectGroup(ByVal GUID As String) As BELVETECVisObjectGroup
        For Each grp In objectGroups
            If grp.groupGUID = GUID Then Return grp
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the same renaming loop as the marking override manager. The group copy constructor
    ''' passes an empty guid, so any group already using the name forces a suffix.
    ''' </summary>
    Public Shared Function setUniqueNameObjectGroup(ByVal name As String, ByVal guid As String) As String
        Dim curName = name
        Dim nameUsed = False
        Dim attempt = 0
        For a = 0 To objectGroups.Count - 1
            If objectGroups(a).groupName = name And objectGroups(a).groupGUID <> guid Then
                nameUsed = True
                attempt = attempt + 1
                name = curName + " (" + attempt.ToString + ")"
                a = -1
            End If
        Next
        Return name
    End Function

    Public Shared Sub read(Optional ByVal resetObjectRotations As Boolean = True)
        Try
            Dim fullFileName = ardLibraries.modPublics.zdat.filePaths.datafolder + "VisObjectGroups.txt"
            Dim doTheOldFormat = True
            If System.IO.File.Exists(fullFileName) Then
                Try
                    objectGroups.Clear()
                    Dim objReader As New System.IO.StreamReader(fullFileName)
                    Dim numRecords As Integer
                    Dim header = objReader.ReadLine
                    ' A file starting with "V1" has the count on the next line and three animation
                    ' lines per group. An older file starts directly with the count and has no
                    ' animation lines.
                    If header = "V1" Then
                        doTheOldFormat = False
                        numRecords = objReader.ReadLine
                    End If
                    If doTheOldFormat = True Then numRecords = header

                    For a = 0 To numRecords
                        ' The stored GUID overwrites the constructor's new GUID, which keeps the
                        ' links that objects hold to this group.
                        Dim newGroup = New BELVETECVisObjectGroup("")
                        newGroup.groupName = objReader.ReadLine
                        newGroup.groupGUID = objReader.ReadLine
                        newGroup.displayed = Convert.ToBoolean(objReader.ReadLine)
                        If Not doTheOldFormat Then
                            newGroup.animateGroup = Convert.ToBoolean(objReader.ReadLine)
                            newGroup.animateReverse = Convert.ToBoolean(objReader.ReadLine)
                            newGroup.animateSpeed = objReader.ReadLine
                        End If
                        ' The position reads its lines from the same reader, so they must follow
                        ' the group's own lines in the order write emits them.
                        newGroup.position.read(objReader)
                        objectGroups.Add(newGroup)
                    Next
                    objReader.Close()
                Catch ex As Exception
                End Try
            End If
            ' This runs even when the file is missing or parsing failed, so each group's list is
            ' rebuilt from the global object list.
            For Each group In objectGroups
                group.objectList.Clear()
            Next
            For Each curobject In AJEBclsVisObjects.ObjectList
                For Each group In objectGroups
                    If group.groupGUID = curobject.position.horizontal.referenceGroupGUID Then
                        ' Rotations are reset by default. Pass False to keep the objects' current
                        ' rotations.
                        If resetObjectRotations Then
                            curobject.currentRotation = 0
                        End If
                        group.objectList.Add(curobject)
                    End If
                Next
            Next

        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub write()
        Dim fullFileName = ardLibraries.modPublics.zdat.filePaths.datafolder + "VisObjectGroups.txt"
        Try
            Dim objWriter As New System.IO.StreamWriter(fullFileName)
            objWriter.WriteLine("V1")
            ' Writes the count minus one, matching the inclusive loop in read.
            objWriter.WriteLine(objectGroups.Count - 1)
            For Each objectGroup In objectGroups
                objWriter.WriteLine(objectGroup.groupName)
                objWriter.WriteLine(objectGroup.groupGUID)
                objWriter.WriteLine(objectGroup.displayed)
                objWriter.WriteLine(objectGroup.animateGroup)
                objWriter.WriteLine(objectGroup.animateReverse)
                objWriter.WriteLine(objectGroup.animateSpeed)
                objectGroup.position.write(objWriter)
            Next
            objWriter.Close()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Copies each group's animation and visibility settings onto its objects before creating their
    ''' block references, so the group settings replace per-object ones.
    ''' </summary>
    Public Shared Sub addObjectsToMV(ByVal myVP As Design)
        Try
            Dim explodedGroups As New List(Of BELVETECVisObjectGroup)
            For Each group In objectGroups
                If group.tobeExploded Then
                    explodedGroups.Add(group)
                End If
                For Each curObject In group.objectList
                    curObject.isAnimated = group.animateGroup
                    curObject.animationSpeed = group.animateSpeed
                    curObject.animateReverse = group.animateReverse
                    curObject.visible = group.displayed
                    ' Exploding clears the object's group GUID, so a later read does not reattach
                    ' the object to any group.
                    If group.tobeExploded Then
                        curObject.position.horizontal.referenceGroupGUID = ""
                    End If
                    AJEBclsVisObjects.CreateBlockReference(curObject, myVP, False, False, False, False, True)
                Next
            Next
            ' Groups are removed after the loop because removing from objectGroups inside its own
            ' For Each would throw.
            For Each aGroup In explodedGroups
                objectGroups.Remove(aGroup)
            Next
            ' Entities collected in massBlockAdd are added in one call, and the list is cleared so
            ' the next call does not add them again.
            myVP.Entities.AddRange(AJEBclsVisObjects.massBlockAdd)
            AJEBclsVisObjects.massBlockAdd.Clear()
            Try
                myVP.Entities.Regen()
                myVP.Refresh()
                myVP.Update()
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes every object linked to any group from the viewer and from the global object list,
    ''' then saves that list.
    ''' </summary>
    Public Shared Sub removeAllGroupObjectsFromMV(ByVal myVP As Design)
        Try
            Dim objectsToRemove As New List(Of SolmeFenObject)
            For Each curObject In AJEBclsVisObjects.ObjectList
                If curObject.position.horizontal.referenceGroupGUID <> "" Then
                    AJEBclsVisObjects.removeObjectfromViewer(curObject.ID, myVP)
                    objectsToRemove.Add(curObject)
                End If
            Next
            ' Removal happens in a second pass because ObjectList is being enumerated in the
            ' first.
            For Each curObject In objectsToRemove
                AJEBclsVisObjects.ObjectList.Remove(curObject)
            Next
            AJEBclsVisObjects.SaveObjects()
            myVP.Entities.Regen()
            myVP.Refresh()
        Catch ex As Exception

        End Try
    End Sub


End Class
