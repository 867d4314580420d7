Friend Class TreeViewWrapper

    ' Members
    Private WithEvents mtvw As TreeView    ' Treeview for GUI

    ''' <summary>
    ''' All lookups and clearing act on this TreeView's Nodes collection.
    ''' </summary>
    Public Sub New(ByVal tvw As TreeView)
        mtvw = tvw
    End Sub

    ' GetTopMostParent.
    ' Given a TreeNode, recursively go up the parent tree until we get to root element.
    Public Function GetTopMostParent(ByVal node As TreeNode) As TreeNode

        ' Nothing in gives Nothing back, and a root node returns itself.
        If node Is Nothing Then Return node
        If node.Parent Is Nothing Then Return node
        Return GetTopMostParent(node.Parent)

    End Function

    ' NodeHasNodeAsParent.
    ' Given two nodes and a parent, recursively go up the parent tree until we find out if the parent is actually a parent node.
    Public Function NodeHasNodeAsParent(ByVal node As TreeNode, ByVal parent As TreeNode) As Boolean

        ' Matches any ancestor, not only the direct parent, by reference. A node is never its
        ' own parent, and a root always gives False.
        If node Is Nothing Then Return False
        If node.Parent Is Nothing Then Return False
        If node.Parent Is parent Then Return True
        Return NodeHasNodeAsParent(node.Parent, parent)

    End Function

    ' GetRootNode.
    ' Returns a root tree node for the given text label.
    ' Searches the root node collection for the first match of non-case based text.
    Public Function GetRootNode(ByVal sRootNodeText As String) As TreeNode

        ' Searches only top-level nodes. The match ignores case and leading or trailing
        ' spaces, so " Edit " finds "edit". Passing Nothing throws on Trim.
        For Each nodeRoot As TreeNode In mtvw.Nodes
            If nodeRoot.Text.Trim().ToLower().CompareTo(sRootNodeText.Trim().ToLower()) = 0 Then
                Return nodeRoot
            End If
        Next nodeRoot
        Return Nothing

    End Function


    ' ClearCheckboxes.
    ' Unchecks the checkboxes for all nodes in the treeview.
    Public Sub ClearCheckboxes()

        Dim node As TreeNode
        ' Roots are unchecked here because ClearChildNodeCheckboxes only clears descendants.
        ' Recursion depth equals tree depth.
        For Each node In mtvw.Nodes
            node.Checked = False
            ClearChildNodeCheckboxes(node)
        Next node
        ' We must call refresh as the last statement of this routine. It needs to be called from the 
        ' widest scoped member that represents the work we've done. Failure to do so will create artifacts
        ' in the GUI.
        mtvw.Refresh()

    End Sub

    ' ClearChildNodeCheckboxes.
    ' Unchecks the checkboxes for all nodes below (in hierarchy) the given parent.
    Public Sub ClearChildNodeCheckboxes(ByVal nodeParent As TreeNode)

        Dim node As TreeNode
        ' Does not uncheck nodeParent itself and does not refresh. ClearCheckboxes refreshes
        ' once after the whole pass.
        For Each node In nodeParent.Nodes
            node.Checked = False
            ClearChildNodeCheckboxes(node)
        Next node

    End Sub

End Class
