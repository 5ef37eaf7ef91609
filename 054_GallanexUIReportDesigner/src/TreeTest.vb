' Lets the user build a tree of nested groups by copying names from the available tree into the
' selected tree, removing them, and moving them among their siblings. The constructor fills the
' available tree with fixed entries and gives the selected tree one top-level node. The add,
' remove and move handlers all act on whatever node is selected in lstChildrenSelected. ReportType
' decides whether an added node nests under the selected node or joins its group with a duplicate
' check. Each handler catches its own exceptions and passes them to LogError.Write, and
' GetChildren walks the selected tree depth first to collect node text.
Imports Gallanex.Common.Utilities

Public Class TreeTest
    ''' <summary>
    ''' With 3, each added node goes straight under the selected node with no duplicate check; any
    ''' other value adds it to the selected node's group instead and refuses repeated text.
    ''' </summary>
    Private ReportType As Integer = 3

    Public Sub New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        PopulateTables()
        RefreshDataset()

    End Sub
    'Populate the available tables tree
    Private Sub PopulateTables()
        Try
            ' Only the available tree is cleared; the selected tree has its root appended to
            ' whatever it already holds.
            lstChildrenAvailable.Nodes.Clear()
            lstChildrenAvailable.Nodes.Add("Child1")
            lstChildrenAvailable.Nodes.Add("GrandChild")
            lstChildrenAvailable.Nodes.Add("Child2")

            lstChildrenSelected.Nodes.Add("Parent")
        Catch ex As Exception
            LogError.Write(ex, "PopulateTables")
        End Try
    End Sub

    Private Sub RefreshDataset()

    End Sub

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Try
            ' With nothing selected in the available tree, SelectedNode is Nothing and this line
            ' throws, which the Catch below logs.
            Dim child As New TreeNode(lstChildrenAvailable.SelectedNode.Text)
            ' Both keys are set so the icon stays the same when the new node is selected.
            child.ImageKey = "Relationship"
            child.SelectedImageKey = "Relationship"
            child.Name = lstChildrenAvailable.SelectedNode.Text
            child.Text = lstChildrenAvailable.SelectedNode.Text

            Dim tvNode = lstChildrenSelected.SelectedNode
            If tvNode Is Nothing Then
                MessageBox.Show("Please add a group for this table", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            'name, can't be child of itself
            If tvNode.Name = child.Name Then
                MessageBox.Show(child.Name & " can not be a child of itself", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If ReportType = 3 Then
                tvNode.Nodes.Add(child)
                child.EnsureVisible()
                lstChildrenSelected.SelectedNode = child
            Else
                Dim AlreadyAdded As Boolean = False
                ' A nested target is swapped for its parent, which keeps the tree two levels deep:
                ' with Child1 under Parent selected, adding Child2 places it beside Child1.
                If tvNode.Parent IsNot Nothing Then
                    tvNode = tvNode.Parent
                End If
                'don't allow copy
                For Each tmpNode As TreeNode In tvNode.Nodes
                    If tmpNode.Text = child.Text Then
                        AlreadyAdded = True
                        MessageBox.Show(child.Name & " is already in this group.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        tmpNode.EnsureVisible()
                        lstChildrenSelected.SelectedNode = tmpNode
                    End If
                Next
                If Not AlreadyAdded Then
                    tvNode.Nodes.Add(child)
                    child.EnsureVisible()
                    lstChildrenSelected.SelectedNode = child
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            ' And does not short-circuit, so with no selection, reading Parent throws and is
            ' logged. Only the removal of the sole top-level node is refused.
            If lstChildrenSelected.Nodes.Count = 1 And lstChildrenSelected.SelectedNode.Parent Is Nothing Then
                MessageBox.Show(" Report must have at least one group.", "Impact Report Designer", _
                 MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
                ' The collection's Remove detaches the node from whatever parent it has, so nested
                ' nodes are removed too.
                lstChildrenSelected.Nodes.Remove(lstChildrenSelected.SelectedNode)
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try
            Dim tmpNode As TreeNode
            tmpNode = lstChildrenSelected.SelectedNode
            If tmpNode.PrevNode IsNot Nothing Then
                ' The clone goes in front of the previous sibling before the original is removed.
                ' A top-level node moves among the tree's own nodes.
                Dim tmpSiblings As TreeNodeCollection = lstChildrenSelected.Nodes
                If tmpNode.Parent IsNot Nothing Then tmpSiblings = tmpNode.Parent.Nodes
                ' For a node at index 2, the clone goes in at 1, the original shifts to 3 and is
                ' removed, leaving the clone and its copied subtree at 1.
                tmpSiblings.Insert(tmpNode.Index - 1, CType(tmpNode.Clone, TreeNode))
                tmpNode.Remove()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveUp_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try
            Dim tmpNode As TreeNode
            tmpNode = lstChildrenSelected.SelectedNode
            If tmpNode.NextNode IsNot Nothing Then
                Dim tmpSiblings As TreeNodeCollection = lstChildrenSelected.Nodes
                If tmpNode.Parent IsNot Nothing Then tmpSiblings = tmpNode.Parent.Nodes
                ' The insert happens before the removal, so the clone must go past the next
                ' sibling: from index 1 it is inserted at 3, and once the original is removed it
                ' ends at 2.
                tmpSiblings.Insert(tmpNode.Index + 2, CType(tmpNode.Clone, TreeNode))
                tmpNode.Remove()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveUp_Click")
        End Try
    End Sub

    Private Sub UiButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiButton1.Click
        Try
            Dim s As String = ""
            ' Only the first top-level node is walked, and the returned list is not kept.
            GetChildren(lstChildrenSelected.Nodes(0))
        Catch ex As Exception
            Dim s As String = ""
        End Try
    End Sub

    ''' <summary>
    ''' Returns descendant text in pre-order without the starting node: for Parent holding Child1
    ''' (with GrandChild) and Child2, the result is Child1, GrandChild, Child2.
    ''' </summary>
    Public Function GetChildren(ByVal parentNode As TreeNode) As List(Of String)
        Dim nodeList As New List(Of String)()

        ' Collect the text of every node below the given node.
        GetAllChildren(parentNode, nodeList)

        Return nodeList
    End Function

    ' Adds the text of each node below the given node to the list.
    Public Sub GetAllChildren(ByVal parentNode As TreeNode, ByVal nodes As List(Of String))
        ' Examine all the nodes in the current tree level.
        For Each current As TreeNode In parentNode.Nodes
            ' Add the node to the list.
            nodes.Add(current.Text)

            ' Examine all the child nodes.
            GetAllChildren(current, nodes)
        Next
    End Sub

End Class
