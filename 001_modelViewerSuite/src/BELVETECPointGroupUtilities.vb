' Helpers for point groups and their editing grids. The first method removes cogo points that lie
' within a tolerance of each other, using a KD-tree to find neighbours and elevation to pick which
' one survives. Two methods mirror the Civil 3D point groups into the shared pointGroupList,
' matching existing groups by handle. The rest fill DataGridView combo cells with property names
' and comparison labels.
Imports ardLibraries.BELVETECGeom
Public Class BELVETECPointGroupUtilities
    ''' <summary>
    ''' Loads every point into the KD-tree, then for each point still unmarked looks up its
    ''' neighbours and keeps only the lowest or highest one. It marks the others by GUID and finally
    ''' deletes the marked points that can still be resolved.
    ''' </summary>
    Public Shared Sub deleteDuplicateCogoPoints(ByVal duplicatePointList As List(Of BELVETECCogoPoint), ByVal tolerance As Double, ByVal keepLowestElevation As Boolean)
        Dim deleteList As New List(Of String)
        Dim pList As New List(Of point)
        For Each curPoint In duplicatePointList
            ' The point's GUID is stored as the KD-tree point's code, which is how neighbours
            ' returned by the tree are mapped back to cogo points.
            Dim curIPoint As ardLibraries.BELVETECGeom.point = New ardLibraries.BELVETECGeom.point(curPoint.pointDetails.X, curPoint.pointDetails.Y, curPoint.pointDetails.Z, curPoint.GUID)
            pList.Add(curIPoint)
        Next
        BELVETECUtilities.addPointsToKDTree(pList, False)
        For Each curPoint In duplicatePointList
            ' Only the outer loop skips points that are already marked; neighbours are added to
            ' deleteList without that check.
            If deleteList.Contains(curPoint.GUID) = False Then
                Dim elevation As Double = curPoint.pointDetails.Z
                Dim pointGUID As String = curPoint.GUID
                ' The tree is queried around this point's position using the tolerance; a Nothing
                ' result means no neighbours and nothing is marked.
                Dim nPoints As List(Of point) = BELVETECUtilities.getPointsFromKDTree(curPoint.pointDetails, tolerance)
                If nPoints Is Nothing Then

                Else
                    For Each curNPoint As point In nPoints
                        Dim compPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curNPoint.code)
                        ' The query can return the point itself, and that entry is skipped by
                        ' comparing codes.
                        If curNPoint.code <> curPoint.GUID Then
                            ' pointGUID and elevation track the current survivor. For example,
                            ' with keepLowest, A at 10 has neighbours B at 8 and C at 12: B is
                            ' lower, so A is marked and B becomes the survivor at 8; C is not
                            ' below 8, so C is marked.
                            If keepLowestElevation = True Then
                                If compPoint.pointDetails.Z < elevation Then
                                    elevation = compPoint.pointDetails.Z
                                    deleteList.Add(pointGUID)
                                    pointGUID = curNPoint.code
                                Else
                                    ' A neighbour at exactly the same elevation is not strictly
                                    ' lower, so the current survivor is kept and the neighbour is
                                    ' marked.
                                    deleteList.Add(curNPoint.code)
                                End If
                            Else
                                If compPoint.pointDetails.Z > elevation Then
                                    elevation = compPoint.pointDetails.Z
                                    deleteList.Add(pointGUID)
                                    pointGUID = curNPoint.code
                                Else
                                    deleteList.Add(curNPoint.code)
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Next
        ' GUIDs that no longer resolve to a cogo point are dropped here, but the message below
        ' still counts every entry in deleteList.
        Dim deletePoints As New List(Of BELVETECCogoPoint)
        For Each curIPoint In deleteList
            Dim curPoint As BELVETECCogoPoint = BELVETECCogoPointManager.returnPointGUID(curIPoint)
            If curPoint Is Nothing Then

            Else
                deletePoints.Add(curPoint)
            End If
        Next
        MsgBox("Deleting " & deleteList.Count & " duplicate Cogo Points.")
        BELVETECCogoPointManager.deletePoints(deletePoints, True)
    End Sub
    ''' <summary>
    ''' Linear search that matches only groups flagged as Civil 3D, comparing the handle with the
    ''' GUID field; it returns Nothing when no group matches.
    ''' </summary>
    Public Shared Function returnCivil3DPointGroup(ByVal handle As String) As BELVETECCogoPointGroup
        For Each curPG As BELVETECCogoPointGroup In BELVETECCogoPointManager.pointGroupList
            If curPG.isCivil3D = True Then
                If curPG.GUID = handle Then
                    Return curPG
                End If
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Refreshes the Civil 3D point groups and then creates or updates one mirror group per entry
    ''' in the shared list, with its points reloaded only when requested.
    ''' </summary>
    Public Shared Sub createUpdateCivil3DPointGroups(Optional updatePointsList As Boolean = False)
        ardLibraries.AJEBC3DCogoPointUtils.updateAllPointGroups()
        Dim pgList As List(Of String) = ardLibraries.AJEBC3DCogoPointUtils.getPointGroups
        If pgList Is Nothing Then
        Else
            For Each curPGName As String In pgList
                Dim pgName As String
                Dim pgHandle As String
                ' Each entry is expected as name|handle; "Ground|ABC", for example, gives the name
                ' "Ground (Civil 3D)" and stores ABC as the GUID.
                Dim nameArray() As String = curPGName.Split({"|"}, StringSplitOptions.None)
                ' An entry that does not split into exactly two parts, such as a name that itself
                ' contains "|", is skipped.
                If nameArray.Count = 2 Then
                    pgName = nameArray(0)
                    pgHandle = nameArray(1)
                    ' Groups are matched by handle rather than by name, so a renamed Civil 3D
                    ' group updates its existing mirror group instead of creating a new one.
                    Dim curPG As BELVETECCogoPointGroup = BELVETECPointGroupUtilities.returnCivil3DPointGroup(pgHandle)
                    If curPG Is Nothing Then
                        curPG = New BELVETECCogoPointGroup(pgName & " (Civil 3D)")
                        curPG.name = pgName & " (Civil 3D)"
                        curPG.isCivil3D = True
                        curPG.GUID = pgHandle
                        If updatePointsList Then
                            curPG.updatePointsFromCivil3D("")
                        End If
                        BELVETECCogoPointManager.pointGroupList.Add(curPG)
                    Else
                        curPG.name = pgName & " (Civil 3D)"
                        curPG.isCivil3D = True
                        curPG.GUID = pgHandle
                        If updatePointsList Then
                            curPG.updatePointsFromCivil3D("")
                        End If
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the item list of the combo in column 0 of every row while trying to keep each row's
    ''' selected text.
    ''' </summary>
    Public Shared Sub updatePropertyCombos(ByRef curDGV As DataGridView, Optional propertyList As List(Of BELVETECCogoPointTypes.pointProperty) = Nothing)
        For Each gRow As DataGridViewRow In curDGV.Rows
            ' The text is saved before the items are rebuilt so it can be put back afterwards.
            Dim propertyText As String = gRow.Cells(0).Value
            Dim gTypeCombo As DataGridViewComboBoxCell
            With gRow.Cells
                gTypeCombo = .Item(0)
                populateProperty(gTypeCombo, propertyList)
                .Item(0) = gTypeCombo
            End With
            ' If the saved text is not accepted after the rebuild, the exception is swallowed and
            ' the row keeps whatever value the cell has.
            Try
                gRow.Cells(0).Value = propertyText
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Fills the combo with nine fixed point properties and then adds each extra property that has
    ''' a display name and is not already listed.
    ''' </summary>
    Public Shared Sub populateProperty(ByRef myCombo As DataGridViewComboBoxCell, Optional propertyList As List(Of BELVETECCogoPointTypes.pointProperty) = Nothing)
        myCombo.Items.Clear()
        myCombo.Items.Add("Number")
        myCombo.Items.Add("Code")
        myCombo.Items.Add("Elevation")
        myCombo.Items.Add("X")
        myCombo.Items.Add("Y")

        myCombo.Items.Add("Layer")
        myCombo.Items.Add("Style")
        myCombo.Items.Add("Format")
        myCombo.Items.Add("Point Group")
        If propertyList Is Nothing Then

        Else
            For Each cProp As BELVETECCogoPointTypes.pointProperty In propertyList
                ' In VB, a Nothing string also compares equal to "", so properties without a
                ' display name are skipped.
                If cProp.displayName = "" Then
                Else
                    ' The test uses propertyName, so an extra property whose name is already in
                    ' the list, such as "Code", is not added twice.
                    If myCombo.Items.Contains(cProp.propertyName) = False Then
                        myCombo.Items.Add(cProp.propertyName)
                    End If
                End If
            Next

        End If
    End Sub
    ''' <summary>
    ''' Replaces the combo's items with four comparison labels; any previous items are cleared
    ''' first.
    ''' </summary>
    Public Shared Sub populateTypes(ByRef myCombo As DataGridViewComboBoxCell)
        myCombo.Items.Clear()
        myCombo.Items.Add("Equals")
        myCombo.Items.Add("Greater than")
        myCombo.Items.Add("Less than")
        myCombo.Items.Add("Between")
    End Sub
End Class
