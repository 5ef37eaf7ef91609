''' <summary>
''' The wizard's walks over its tree of report tables (lstChildrenSelected): the pages and the
''' preview number the tables in the order these give, and getTableInformation writes one record per
''' table in that same order, so the field lists of page N belong to the table at position N.
''' </summary>
Partial Public Class frmWizard

    ''' <summary>
    ''' Every node of the tree, each group followed by its tables, each table followed by the tables
    ''' under it (top to bottom, as the tree shows them): position 0 is the first group (the main table).
    ''' </summary>
    Private Function FlattenNodes(ByVal Tree As TreeView) As List(Of TreeNode)
        Dim Nodes As New List(Of TreeNode)
        For Each Node As TreeNode In Tree.Nodes
            Nodes.AddRange(GetChildren(Node))
        Next
        Return Nodes
    End Function

    ''' <summary>
    ''' The given node first, then every node under it in the same order as FlattenNodes.
    ''' </summary>
    Private Function GetChildren(ByVal ParentNode As TreeNode) As List(Of TreeNode)
        Dim Nodes As New List(Of TreeNode)
        Nodes.Add(ParentNode)
        For Each Child As TreeNode In ParentNode.Nodes
            Nodes.AddRange(GetChildren(Child))
        Next
        Return Nodes
    End Function

End Class
