' Builds a two-level check-box tree from the entities of mainForm.MainDesign and keeps entity
' visibility in step with the check states. ShowTreeView puts entities carrying an MVSBase under
' one root node per MVSType. It gives every other entity a generated "Object N" string and gathers
' those under an "Others" root. Node Tags hold the MVSBase, the MVSType or that string, and the
' Refresh methods match entities against them by reference, by type or by string. The click and
' AfterCheck handlers pass a parent's state down to its children, recompute a parent from its
' children, and then redraw the design; StateImageIndex 0, 1 and 2 mark unchecked, checked and
' partly checked.
Imports devDept.Eyeshot.Entities
Imports modelViewerSuite

Public Class ObjectGroup

    Private mainForm As Form1 = Nothing
    ''' <summary>
    ''' Each MVSBase found on an entity, mapped to that entity's Visible flag; filled by
    ''' ShowTreeView and read when the child nodes are added.
    ''' </summary>
    Private objectDict As Dictionary(Of MVSBase, Boolean) = Nothing
    Private objectTypeSet As HashSet(Of MVSType) = Nothing
    ''' <summary>
    ''' Generated "Object N" labels of entities without an MVSBase, mapped to their Visible flag, in
    ''' the order the entities were found.
    ''' </summary>
    Private otherObjectDict As Dictionary(Of String, Boolean) = Nothing

    Sub New(mainForm As Form1)
        Me.mainForm = mainForm

        objectDict = New Dictionary(Of MVSBase, Boolean)
        objectTypeSet = New HashSet(Of MVSType)
        otherObjectDict = New Dictionary(Of String, Boolean)
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch, and the other methods read the nodes it creates. It writes
    ''' EntityData on entities that lack an MVSBase, so a later call finds those strings, takes the
    ''' non-MVSBase branch, and numbers them from 1 again; the labels come out the same while the
    ''' entity order is unchanged.
    ''' </summary>
    Public Sub ShowTreeView()
        ' Clear previous data
        objectDict.Clear()
        objectTypeSet.Clear()
        otherObjectDict.Clear()

        ' Group objects based on their MVSBase items
        Dim objectCount As Integer = 1
        For Each ent As Entity In mainForm.MainDesign.Entities
            If ent.EntityData Is Nothing Then
                ent.EntityData = $"Object {objectCount}"
                otherObjectDict.Add($"Object {objectCount}", ent.Visible)
                objectCount += 1
                Continue For
            End If

            If Not TypeOf ent.EntityData Is MVSBase Then
                ent.EntityData = $"Object {objectCount}"
                otherObjectDict.Add($"Object {objectCount}", ent.Visible)
                objectCount += 1
                Continue For
            End If

            Dim baseObj As MVSBase = ent.EntityData
            ' Dictionary.Add throws if the same MVSBase instance is attached to two entities.
            objectDict.Add(baseObj, ent.Visible)
            objectTypeSet.Add(baseObj.Type)
        Next

        ' Clear the TreeView before populating it
        mainForm.treeObjectGroup.Nodes.Clear()

        ' Populate the treeview
        For Each type As MVSType In objectTypeSet
            Dim newNode As New TreeNode
            ' Inserts a space wherever a lowercase letter is followed by an uppercase one, so a
            ' value named FooBar is shown as "Foo Bar". Name keeps the raw string so that Find can
            ' locate the node later.
            newNode.Text = System.Text.RegularExpressions.Regex.Replace(type.ToString(), "([a-z])([A-Z])", "$1 $2")
            newNode.Tag = type
            newNode.Name = type.ToString
            ' Provisional; the last loop of this method sets the final state from the children.
            newNode.Checked = True

            ' Add the node to the TreeView
            mainForm.treeObjectGroup.Nodes.Add(newNode)
        Next

        ' Add others object
        If otherObjectDict.Count > 0 Then
            Dim newParentNode As New TreeNode
            newParentNode.Text = "Others"
            newParentNode.Tag = "Others"
            newParentNode.Name = "Others"
            newParentNode.Checked = True

            ' Add the node to the TreeView
            For Each item In otherObjectDict
                Dim newNode As New TreeNode
                newNode.Text = item.Key
                newNode.Tag = item.Key
                newNode.Name = item.Key
                newNode.Checked = item.Value
                newNode.StateImageIndex = If(item.Value, 1, 0)

                ' Add the node to the parent node
                newParentNode.Nodes.Add(newNode)
            Next

            mainForm.treeObjectGroup.Nodes.Add(newParentNode)
        End If

        ' Add object as child node
        For Each item In objectDict.Keys
            ' Falls back to ID for display only when the object has no name; the node Name stays
            ' the possibly empty Name.
            Dim itemName As String = If(item.Name = "", item.ID, item.Name)
            Dim itemVisible As Boolean = objectDict(item)
            Dim newNode As New TreeNode
            newNode.Text = itemName
            newNode.Tag = item
            newNode.Name = item.Name
            newNode.Checked = itemVisible
            newNode.StateImageIndex = If(itemVisible, 1, 0)

            ' Find the parent node
            Dim parentNode As TreeNode = mainForm.treeObjectGroup.Nodes.Find(item.Type.ToString, True).First
            parentNode.Nodes.Add(newNode)
        Next

        ' Asign checked parent node
        For Each parentNode In mainForm.treeObjectGroup.Nodes
            Dim countCheckedNode As Integer = 0
            Dim totalNode As Integer = parentNode.Nodes.Count
            For Each childNode In parentNode.Nodes
                If childNode.Checked Then
                    countCheckedNode += 1
                End If
            Next

            If countCheckedNode = 0 Then
                parentNode.Checked = False
                parentNode.StateImageIndex = 0
            ElseIf countCheckedNode = totalNode Then
                parentNode.Checked = True
                parentNode.StateImageIndex = 1
            Else
                parentNode.StateImageIndex = 2
            End If
        Next

    End Sub

    ''' <summary>
    ''' Copies each child node's check state to the first entity whose EntityData is the very
    ''' MVSBase instance in its Tag.
    ''' </summary>
    Sub RefreshVisibility()
        ' Based on selection nodes, set the visibility of the entities
        For Each parentNode In mainForm.treeObjectGroup.Nodes
            For Each childNode In parentNode.Nodes
                Dim baseObj As MVSBase
                ' Children of "Others" carry a String Tag, so the conversion to MVSBase throws and
                ' the node is skipped.
                Try
                    baseObj = childNode.Tag
                Catch ex As Exception
                    Continue For
                End Try

                baseObj = childNode.Tag
                For Each ent As Entity In mainForm.MainDesign.Entities
                    If ent.EntityData Is baseObj Then
                        ent.Visible = childNode.checked
                        Exit For
                    End If
                Next
            Next
        Next

        mainForm.Invalidate()
    End Sub

    Public Sub OnNodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs)
        Dim node As TreeNode = e.Node
        ' The check box is taken to be 16 pixels wide, 2 pixels left of the node's text bounds;
        ' clicks elsewhere on the node do nothing here.
        Dim checkBoxWidth As Integer = 16
        Dim checkBoxRect As New Rectangle(node.Bounds.Left - checkBoxWidth - 2, node.Bounds.Top, checkBoxWidth, node.Bounds.Height)

        ' Check if the mouse click is within the checkbox area
        If e.Button = MouseButtons.Left AndAlso checkBoxRect.Contains(e.Location) Then
            ' The checkbox was clicked
            node.Checked = Not node.Checked

            ' A leaf stands for one entity, while a node with children stands for a whole type
            ' group or the Others group.
            If node.Nodes.Count = 0 Then
                ' Update parent node check state and StateImageIndex
                node.StateImageIndex = If(node.Checked, 1, 0)

                If node.Parent IsNot Nothing Then
                    UpdateParentCheckState(node.Parent)
                End If

                RefreshChildVisibility(node)
            Else
                ' If the node is a parent, check/uncheck all child nodes
                If node.Checked Then
                    CheckAllChildNodes(node, True)
                    node.StateImageIndex = 1 ' Checked state
                Else
                    CheckAllChildNodes(node, False)
                    node.StateImageIndex = 0 ' Unchecked state
                End If

                RefreshFamilyVisibility(node)
            End If
        End If
    End Sub

    Public Sub OnAfterCheck(sender As Object, e As TreeViewEventArgs)

        ' Temporarily remove the event handler to prevent recursion
        RemoveHandler mainForm.treeObjectGroup.AfterCheck, AddressOf OnAfterCheck

        Dim node As TreeNode = e.Node

        ' Check child nodes and update the parent node
        If node.Nodes.Count > 0 Then
            If node.Checked Then
                CheckAllChildNodes(node, True)
            Else
                CheckAllChildNodes(node, False)
            End If

            RefreshFamilyVisibility(node)
        Else
            If node.Parent IsNot Nothing Then
                UpdateParentCheckState(node.Parent)
            End If

            RefreshChildVisibility(node)
        End If

        ' Add the event handler back after processing
        AddHandler mainForm.treeObjectGroup.AfterCheck, AddressOf OnAfterCheck
    End Sub

    ''' <summary>
    ''' Finds the entity behind a leaf node and applies the node's check state to it, stopping after
    ''' the first match.
    ''' </summary>
    Private Sub RefreshChildVisibility(childNode As TreeNode)
        ' Set the visibility of the entity
        For Each ent As Entity In mainForm.MainDesign.Entities
            Dim baseObj As MVSBase
            Try
                ' A String EntityData cannot convert to MVSBase, so the catch handles Others
                ' entities by comparing that string with the node's String Tag. An entity with no
                ' EntityData converts to Nothing and matches no MVSBase Tag.
                baseObj = ent.EntityData
            Catch ex As Exception
                If childNode.Tag.GetType Is GetType(String) Then
                    If ent.EntityData = childNode.Tag Then
                        ent.Visible = childNode.Checked
                        mainForm.MainDesign.Invalidate()
                        Return
                    End If
                End If

                Continue For
            End Try

            If baseObj Is childNode.Tag Then
                ent.Visible = childNode.Checked
                mainForm.MainDesign.Invalidate()
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies a root node's state to every entity in its group. For Others that means entities
    ''' whose EntityData is a String; otherwise it means entities whose MVSBase Type equals the
    ''' MVSType in the Tag.
    ''' </summary>
    Private Sub RefreshFamilyVisibility(parentNode As TreeNode)
        ' Set the visibility of the entity
        If (parentNode.Name = "Others") Then
            For Each ent As Entity In mainForm.MainDesign.Entities
                If ent.EntityData.GetType Is GetType(String) Then
                    ent.Visible = parentNode.Checked
                End If
            Next
        Else
            For Each ent As Entity In mainForm.MainDesign.Entities
                Dim baseObj As MVSBase
                Try
                    baseObj = ent.EntityData
                Catch ex As Exception
                    Continue For
                End Try

                If baseObj Is Nothing Then Continue For

                If baseObj.Type = parentNode.Tag Then
                    ent.Visible = parentNode.Checked
                End If
            Next
        End If

        mainForm.MainDesign.Invalidate() ' Mono's Refresh reaches only the form's own children, not the nested view
        mainForm.Refresh()
    End Sub

    ''' <summary>
    ''' Descends to any depth, setting StateImageIndex together with Checked so the two stay
    ''' consistent.
    ''' </summary>
    Private Sub CheckAllChildNodes(node As TreeNode, isChecked As Boolean)
        ' Recursively check or uncheck all child nodes
        For Each childNode As TreeNode In node.Nodes
            childNode.Checked = isChecked
            childNode.StateImageIndex = If(isChecked, 1, 0) ' Update checkbox display

            If childNode.Nodes.Count > 0 Then
                CheckAllChildNodes(childNode, isChecked)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Derives a parent's state from its direct children. With 3 children and 2 checked, neither
    ''' first branch matches, so index 2 is shown and Checked keeps its previous value. A parent
    ''' with no children counts as unchecked, because 0 = 0 takes the first branch.
    ''' </summary>
    Private Sub UpdateParentCheckState(parentNode As TreeNode)
        ' Check the state of all sibling nodes
        Dim checkedCount As Integer = 0
        Dim totalCount As Integer = parentNode.Nodes.Count

        For Each siblingNode As TreeNode In parentNode.Nodes
            If siblingNode.Checked Then
                checkedCount += 1
            End If
        Next

        ' Determine the state of the parent node
        If checkedCount = 0 Then
            parentNode.Checked = False
            parentNode.StateImageIndex = 0 ' Unchecked state

        ElseIf checkedCount = totalCount Then
            parentNode.Checked = True
            parentNode.StateImageIndex = 1 ' Checked state

        Else
            parentNode.StateImageIndex = 2 ' Indeterminate state
        End If
    End Sub

    ''' <summary>
    ''' Recomputes only the root nodes, which covers the two-level tree that ShowTreeView builds.
    ''' </summary>
    Public Sub UpdateAllNodesCheckState()
        For Each parentNode In mainForm.treeObjectGroup.Nodes
            UpdateParentCheckState(parentNode)
        Next
    End Sub

End Class
