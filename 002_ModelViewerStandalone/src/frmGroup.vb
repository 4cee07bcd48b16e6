''' <summary>
''' The object groups of the main window in a window of their own (the hidden "Group" button):
''' a copy of its object tree whose clicks show and hide the entities as the side panel's do.
''' </summary>
Public Class frmGroup
    Inherits Form

    Public Sub New(mainForm As Form1)
        Text = "Object Groups"
        Dim tree As New TreeView With {.Dock = DockStyle.Fill, .StateImageList = mainForm.treeObjectGroup.StateImageList}
        For Each node As TreeNode In mainForm.treeObjectGroup.Nodes
            tree.Nodes.Add(CType(node.Clone(), TreeNode))
        Next
        AddHandler tree.NodeMouseClick, AddressOf New ObjectGroup(mainForm).OnNodeMouseClick
        Controls.Add(tree)
    End Sub
End Class
