''' <summary>
''' The drop end of the wizard's drag and drop (ItemDrag, DragEnter and DragOver are in
''' frmWizard.6.vb): a table dragged from the available tables is added to the report as the Add
''' button adds it; a table dragged within the report's tables moves under the node it is dropped on.
''' </summary>
Partial Public Class frmWizard

    Private Sub lstChildrenSelected_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles lstChildrenSelected.DragDrop
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = False Then Exit Sub
            Dim MovingNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
            Dim TargetNode As TreeNode = lstChildrenSelected.GetNodeAt(lstChildrenSelected.PointToClient(New Point(e.X, e.Y)))

            If MovingNode.TreeView Is lstChildrenAvailable Then
                ' Add reads the two selections, so the dropped table and the node under the drop
                ' point become them; its checks (a group chosen, no table under itself, no
                ' repeat in a group) apply as for the button.
                lstChildrenAvailable.SelectedNode = MovingNode
                If TargetNode IsNot Nothing Then lstChildrenSelected.SelectedNode = TargetNode
                uiBtnAdd_Click(uiBtnAdd, EventArgs.Empty)

            ElseIf MovingNode.TreeView Is lstChildrenSelected Then
                ' A drop on empty space, on the node itself or into its own subtree moves nothing
                ' (DragOver refuses the last already).
                If TargetNode Is Nothing OrElse TargetNode Is MovingNode Then Exit Sub
                Dim Parent As TreeNode = TargetNode
                Do Until Parent Is Nothing
                    If Parent Is MovingNode Then Exit Sub
                    Parent = Parent.Parent
                Loop
                ' Outside cascade reports tables sit one level under a group, as Add keeps them.
                If ReportType <> Gallanex.Common.Reporting.ReportType.CascadeOneToMany AndAlso TargetNode.Parent IsNot Nothing Then
                    TargetNode = TargetNode.Parent
                End If
                If MovingNode.Parent Is TargetNode Then Exit Sub
                MovingNode.Remove()
                TargetNode.Nodes.Add(MovingNode)
                MovingNode.EnsureVisible()
                lstChildrenSelected.SelectedNode = MovingNode
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "lstChildrenSelected_DragDrop")
        End Try
    End Sub

End Class
