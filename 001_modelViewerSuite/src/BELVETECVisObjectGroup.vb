' Defines a named group of placed objects that share one position and one set of animation
' settings. A group is filled from grid rows of chainage, scale and file name, or copied from
' another group with a fresh name, a fresh GUID and cloned objects. Each object carries the
' group's GUID, which the group manager uses to relink objects to groups on load.
Imports devDept.Eyeshot.Control

Public Class BELVETECVisObjectGroup
    Public groupName As String
    Public groupGUID As String
    Public displayed As Boolean = True
    Public position As New BELVETECPosition
    Public objectList As New List(Of SolmeFenObject)
    Public animateGroup As Boolean = False
    Public animateSpeed As Double = 60
    Public animateReverse As Boolean = False
    ''' <summary>
    ''' BELVETECVisObjectGroupManager.addObjectsToMV reads this flag, detaches the group's objects
    ''' and drops the group.
    ''' </summary>
    Public tobeExploded As Boolean = False

    Public Sub New(ByVal groupName As String)
        Me.groupName = groupName
        groupGUID = BELVETECUtilities.GenerateGUID()
    End Sub

    ''' <summary>
    ''' Copies a group under a new name and GUID, and adds the copy to
    ''' BELVETECVisObjectGroupManager.objectGroups. The other constructor does not add the group to
    ''' the list.
    ''' </summary>
    Public Sub New(ByVal source As BELVETECVisObjectGroup)
        groupName = BELVETECVisObjectGroupManager.setUniqueNameObjectGroup(source.groupName, "")
        groupGUID = BELVETECUtilities.GenerateGUID()
        displayed = source.displayed
        source.position.clone(position)
        animateGroup = source.animateGroup
        animateSpeed = source.animateSpeed
        animateReverse = source.animateReverse
        For Each curObj In source.objectList
            Dim newObj = AJEBclsVisObjects.cloneVisObject(curObj)
            objectList.Add(newObj)
        Next
        BELVETECVisObjectGroupManager.objectGroups.Add(Me)
    End Sub

    ''' <summary>
    ''' Replaces objectList with one object per grid row whose chainage lies within the group's
    ''' start and end chainage. Column 0 holds the chainage, column 1 a uniform scale and column 2
    ''' the file name.
    ''' </summary>
    Public Sub createObjectsFromDGV(ByVal curDGV As DataGridView)
        Dim startChainage = position.horizontal.returnStartChainage
        Dim endChainage = position.horizontal.returnEndChainage
        objectList.Clear()
        ' This is set before cloning, so every new object's position carries this group's GUID.
        position.horizontal.referenceGroupGUID = groupGUID
        Dim index = 0
        For Each row As DataGridViewRow In curDGV.Rows
            ' A non-numeric chainage is written back into the grid as 0, and the row is then kept
            ' only if 0 is within the span.
            If Not IsNumeric(row.Cells(0).Value) Then
                row.Cells(0).Value = 0
            End If
            Dim curChainage As Double = row.Cells(0).Value
            If curChainage >= startChainage And curChainage <= endChainage Then
                Dim newObject As New SolmeFenObject
                newObject.ID = BELVETECUtilities.GenerateGUID()
                position.clone(newObject.position)
                newObject.position.horizontal.chainage = row.Cells(0).Value
                newObject.ScaleX = row.Cells(1).Value
                newObject.ScaleY = row.Cells(1).Value
                newObject.ScaleZ = row.Cells(1).Value
                newObject.Filename = row.Cells(2).Value
                ' index counts only accepted rows. For example, rows at 5, 50 and 20 with span
                ' 10–60 give indices 0 and 1.
                newObject.position.horizontal.referenceGroupIndex = index
                newObject.BlockName = BELVETECUtilities.GenerateGUID()
                newObject.isAnimated = animateGroup
                newObject.animationSpeed = animateSpeed
                newObject.animateReverse = animateReverse
                objectList.Add(newObject)
                index = index + 1
            End If
        Next
    End Sub
End Class
