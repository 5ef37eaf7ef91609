' Runs the wizard step where the user builds the report's group tree and keeps its preview in
' step. The Add, Remove, Move Up and Move Down handlers edit the lstChildrenSelected tree, using
' lstChildrenAvailable as the source of table names. How Add nests a node depends on ReportType.
' UpdatePicPreview reads the tree through FlattenNodes, together with _iCurrentPanel and
' ReportType, to fill the preview labels and choose a picture from imgReport. Every handler
' catches its own exceptions and passes them to LogError.Write, so a failed step leaves the tree
' as far as it got and shows no error.
Imports Gallanex.Common
Imports Gallanex.Common.Utilities

Partial Public Class frmWizard
    Inherits System.Windows.Forms.Form

#Region "Private declarations"

#End Region


#Region "Methods"

    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Try
            ' If nothing is selected in lstChildrenAvailable, reading SelectedNode.Text throws and
            ' the Catch logs it. Name and Text both get the table text; Name is what the
            ' self-child check and the preview labels read.
            Dim oNode As TreeNode = New TreeNode(lstChildrenAvailable.SelectedNode.Text)
            oNode.ImageKey = "Relationship"
            oNode.SelectedImageKey = "Relationship"
            oNode.Name = lstChildrenAvailable.SelectedNode.Text
            oNode.Text = lstChildrenAvailable.SelectedNode.Text
            ' oAdder is the target: the node the new table will go under, or, outside cascade
            ' mode, a way to reach the group it belongs to.
            Dim oAdder As TreeNode = lstChildrenSelected.SelectedNode

            'make sure a group is selected to add to
            If oAdder Is Nothing Then
                MessageBox.Show("Please add a group for this table", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                'make sure the nodes are not the same
            ElseIf oAdder.Name = oNode.Name Then
                MessageBox.Show(oNode.Name & " can not be a child of itself", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                'if report type is cascade then add it
            ElseIf ReportType = Reporting.ReportType.CascadeOneToMany Then
                ' In cascade mode the new node goes directly under the selected node and then
                ' becomes the selection, so repeated adds build a chain: with A selected, adding B
                ' gives A>B with B selected, and adding C then gives A>B>C.
                oAdder.Nodes.Add(oNode)
                oNode.EnsureVisible()
                lstChildrenSelected.SelectedNode = oNode
            Else
                Dim bAlreadyInGroup As Boolean = False 'make sure it is not already in the list
                ' For the other report types only one level is climbed: if a child such as B under
                ' group A is selected, the table is added to A. Because this branch only ever adds
                ' to a top-level node or its parent, the tree stays two levels deep.
                If Not oAdder.Parent Is Nothing Then
                    oAdder = oAdder.Parent
                End If
                ' Duplicates are detected by Text, not Name. The loop does not stop at a match, so
                ' it keeps scanning; the flag only blocks the add after the loop.
                For Each node As TreeNode In oAdder.Nodes
                    If node.Text = oNode.Text Then
                        bAlreadyInGroup = True
                        MessageBox.Show(oNode.Name & " is already in this group.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        node.EnsureVisible()
                        lstChildrenSelected.SelectedNode = node
                    End If
                Next
                If bAlreadyInGroup = False Then
                    oAdder.Nodes.Add(oNode)
                    oNode.EnsureVisible()
                    lstChildrenSelected.SelectedNode = oNode
                End If
            End If
            ' Focus moves to Next on every path, including after a warning message.
            uiBtnNext.Focus()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            ' Nodes.Count counts only top-level groups, so this blocks removing the last group but
            ' still allows removing its children. And does not short-circuit, so
            ' SelectedNode.Parent is always read; with no selection that throws and the Catch logs
            ' it.
            If lstChildrenSelected.Nodes.Count = 1 And lstChildrenSelected.SelectedNode.Parent Is Nothing Then
                MessageBox.Show(" Report must have at least one group.", "Impact Report Designer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            ' Removing a node also takes all nodes beneath it out of the tree.
            lstChildrenSelected.Nodes.Remove(lstChildrenSelected.SelectedNode)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAdd_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try 'move the selected node up 1 (-1)
            Dim oNode As TreeNode = lstChildrenSelected.SelectedNode
            ' Moves work for top-level groups and for nodes inside a group. The PrevNode check
            ' leaves the first child where it is.
            If oNode.PrevNode IsNot Nothing Then
                Dim oSiblings As TreeNodeCollection = lstChildrenSelected.Nodes
                If oNode.Parent IsNot Nothing Then oSiblings = oNode.Parent.Nodes
                ' Clone copies the node with its subtree. Example: the node at index 2 is cloned
                ' into index 1, which pushes the original to 3, and Remove then drops the
                ' original, leaving the clone at 1. The clone is not selected by this code.
                oSiblings.Insert(oNode.Index - 1, CType(oNode.Clone, TreeNode))
                oNode.Remove()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveUp_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try 'move the node down 1 (+1)
            Dim oNode As TreeNode = lstChildrenSelected.SelectedNode
            ' The NextNode check leaves the last sibling where it is.
            If oNode.NextNode IsNot Nothing Then
                Dim oSiblings As TreeNodeCollection = lstChildrenSelected.Nodes
                If oNode.Parent IsNot Nothing Then oSiblings = oNode.Parent.Nodes
                ' The insert goes at +2 because the original still occupies its slot. Example: the
                ' node at 1 with its next sibling at 2 is cloned into 3; removing the original
                ' shifts the sibling to 1 and the clone to 2. When the sibling is last, index+2
                ' equals Count and Insert appends.
                oSiblings.Insert(oNode.Index + 2, CType(oNode.Clone, TreeNode))
                oNode.Remove()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnMoveUp_Click")
        End Try
    End Sub

    Private Sub lstChildrenSelected_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "lstChildrenSelected_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub RefreshlstChildrenSelected()
        Try

        Catch ex As Exception
            LogError.Write(ex, "RefreshlstChildrenSelected")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the preview in two passes. The first sets the caption from the current wizard
    ''' panel; the second sets the report-type label and picks the preview image by report type,
    ''' node count and panel.
    ''' </summary>
    Private Sub UpdatePicPreview()
        Try
            lblPreview.Text = String.Empty
            lblPreview.Visible = True
            ' Panel 3 shows the parent table, and panels 4 to 6 show the flattened node at index 1
            ' to 3. lblPreview1 to lblPreview4 are only written, never cleared here, so they keep
            ' their last value when a panel has no node.
            Select Case _iCurrentPanel
                Case 3
                    lblPreview1.Text = lstParentTable.SelectedItem
                    lblPreview.Text = "Table:" + vbCr + vbCr + lstParentTable.SelectedItem
                Case 4
                    ' The count guard keeps Item in range. Example: with 3 nodes, panel 5 shows
                    ' Item(2), while panel 6 fails the Count > 3 test and shows an empty caption.
                    If FlattenNodes(lstChildrenSelected).Count > 1 Then
                        lblPreview2.Text = FlattenNodes(lstChildrenSelected).Item(1).Name
                        lblPreview.Text = "Table:" & vbCr & vbCr & FlattenNodes(lstChildrenSelected).Item(1).Name
                    Else
                        lblPreview.Text = String.Empty
                    End If
                Case 5
                    If FlattenNodes(lstChildrenSelected).Count > 2 Then
                        lblPreview3.Text = FlattenNodes(lstChildrenSelected).Item(2).Name
                        lblPreview.Text = "Table:" & vbCr & vbCr & FlattenNodes(lstChildrenSelected).Item(2).Name
                    Else
                        lblPreview.Text = String.Empty
                    End If
                Case 6
                    If FlattenNodes(lstChildrenSelected).Count > 3 Then
                        lblPreview4.Text = FlattenNodes(lstChildrenSelected).Item(3).Name
                        lblPreview.Text = "Table:" & vbCr & vbCr & FlattenNodes(lstChildrenSelected).Item(3).Name
                    Else
                        lblPreview.Text = String.Empty
                    End If
                Case Else
                    lblPreview.Text = String.Empty
            End Select
            ' Image keys follow a pattern: the digit is the flattened node count minus one, for
            ' counts 1 to 4. The suffix is Master for panel 3, Child1 to Child3 for panels 4 to 6,
            ' and nothing otherwise. Example: grouped, 3 nodes, panel 4 gives
            ' "Grouped_2_Child_Child1.bmp".
            Select Case ReportType
                ' Standard reports ignore the node count and only switch between the master
                ' picture and the plain picture.
                Case Reporting.ReportType.StandardOneToOne
                    lblReportType.Text = "Standard"
                    If _iCurrentPanel = 3 Then
                        picPreview.Image = (Me.imgReport.Images.Item("Grouped_0_Child_Master.bmp"))
                    Else
                        picPreview.Image = (Me.imgReport.Images.Item("Grouped_0_Child.bmp"))
                    End If
                Case Reporting.ReportType.GroupedOneToMany
                    lblReportType.Text = "Grouped 1-to-many"
                    Select Case FlattenNodes(lstChildrenSelected).Count
                        Case 1  'one report child
                            If _iCurrentPanel = 3 Then
                                picPreview.Image = (Me.imgReport.Images.Item("Grouped_0_Child_Master.bmp"))
                            Else
                                picPreview.Image = (Me.imgReport.Images.Item("Grouped_0_Child.bmp"))
                            End If
                        Case 2
                            Select Case _iCurrentPanel
                                Case 3
                                    picPreview.Image = (Me.imgReport.Images.Item("Grouped_1_Child_Master.bmp"))
                                ' With two nodes in grouped mode, panels 4 and 5 share the Child1
                                ' picture.
                                Case 4, 5
                                    picPreview.Image = (Me.imgReport.Images.Item("Grouped_1_Child_Child1.bmp"))
                                Case Else
                                    picPreview.Image = (Me.imgReport.Images.Item("Grouped_1_Child.bmp"))
                            End Select
                        Case 3
                            Select Case _iCurrentPanel
                                Case 3
                                    picPreview.Image = (Me.imgReport.Images.Item("Grouped_2_Child_Master.bmp"))
                                Case 4
                                    picPreview.Image = (Me.imgReport.Images.Item("Grouped_2_Child_Child1.bmp"))
                                Case 5
                                    picPreview.Image = (Me.imgReport.Images.Item("Grouped_2_Child_Child2.bmp"))
                                Case Else
                                    picPreview.Image = (Me.imgReport.Images.Item("Grouped_2_Child.bmp"))
                            End Select
                        ' This branch covers both a count of 0 and any count of 4 or more, so an
                        ' empty tree still gets a three-child picture.
                        Case Else
                            Select Case _iCurrentPanel
                                Case 3
                                    picPreview.Image = (Me.imgReport.Images.Item("Grouped_3_Child_Master.bmp"))
                                    ' Repeats the panel-3 caption set in the first pass.
                                    lblPreview.Text = "Table:" + vbCr + vbCr + lstParentTable.SelectedItem
                                Case 4
                                    picPreview.Image = (Me.imgReport.Images.Item("Grouped_3_Child_Child1.bmp"))
                                Case 5
                                    picPreview.Image = (Me.imgReport.Images.Item("Grouped_3_Child_Child2.bmp"))
                                Case 6
                                    picPreview.Image = (Me.imgReport.Images.Item("Grouped_3_Child_Child3.bmp"))
                                Case Else
                                    picPreview.Image = (Me.imgReport.Images.Item("Grouped_3_Child.bmp"))
                            End Select
                    End Select
                Case Reporting.ReportType.CascadeOneToMany
                    lblReportType.Text = "Cascade 1-to-many"
                    Select Case FlattenNodes(lstChildrenSelected).Count
                        Case 1  'one report child
                            If _iCurrentPanel = 3 Then
                                picPreview.Image = (Me.imgReport.Images.Item("Cascade_0_Child_Master.bmp"))
                            Else
                                picPreview.Image = (Me.imgReport.Images.Item("Cascade_0_Child.bmp"))
                            End If
                        Case 2
                            Select Case _iCurrentPanel
                                Case 3
                                    picPreview.Image = (Me.imgReport.Images.Item("Cascade_1_Child_Master.bmp"))
                                Case 4, 5
                                    picPreview.Image = (Me.imgReport.Images.Item("Cascade_1_Child_Child1.bmp"))
                                Case Else
                                    picPreview.Image = (Me.imgReport.Images.Item("Cascade_1_Child.bmp"))
                            End Select
                        Case 3
                            Select Case _iCurrentPanel
                                Case 3
                                    picPreview.Image = (Me.imgReport.Images.Item("Cascade_2_Child_Master.bmp"))
                                Case 4
                                    picPreview.Image = (Me.imgReport.Images.Item("Cascade_2_Child_Child1.bmp"))
                                Case 5
                                    picPreview.Image = (Me.imgReport.Images.Item("Cascade_2_Child_Child2.bmp"))
                                Case Else
                                    picPreview.Image = (Me.imgReport.Images.Item("Cascade_2_Child.bmp"))
                            End Select
                        Case 4
                            Select Case _iCurrentPanel
                                Case 3
                                    picPreview.Image = (Me.imgReport.Images.Item("Cascade_3_Child_Master.bmp"))
                                Case 4
                                    picPreview.Image = (Me.imgReport.Images.Item("Cascade_3_Child_Child1.bmp"))
                                Case 5
                                    picPreview.Image = (Me.imgReport.Images.Item("Cascade_3_Child_Child2.bmp"))
                                Case 6
                                    picPreview.Image = (Me.imgReport.Images.Item("Cascade_3_Child_Child3.bmp"))
                                Case Else
                                    picPreview.Image = (Me.imgReport.Images.Item("Cascade_3_Child.bmp"))
                            End Select
                        ' In cascade mode, a count of 0 or of 5 and more always shows the plain
                        ' three-child picture, whatever the panel.
                        Case Else
                            picPreview.Image = (Me.imgReport.Images.Item("Cascade_3_Child.bmp"))
                    End Select
                ' Any report type other than the three named above is shown as Compressed.
                Case Else
                    lblReportType.Text = "Compressed 1-to-many"
                    Select Case FlattenNodes(lstChildrenSelected).Count
                        Case 1  'one report child
                            If _iCurrentPanel = 3 Then
                                picPreview.Image = (Me.imgReport.Images.Item("Compressed_0_Child_Master.bmp"))
                            Else
                                picPreview.Image = (Me.imgReport.Images.Item("Compressed_0_Child.bmp"))
                            End If
                        Case 2
                            Select Case _iCurrentPanel
                                Case 3
                                    picPreview.Image = (Me.imgReport.Images.Item("Compressed_1_Child_Master.bmp"))
                                Case 4
                                    ' Unlike grouped and cascade mode, compressed mode with two
                                    ' nodes shows Child1 only on panel 4; panel 5 falls to the
                                    ' plain picture.
                                    picPreview.Image = (Me.imgReport.Images.Item("Compressed_1_Child_Child1.bmp"))
                                Case Else
                                    picPreview.Image = (Me.imgReport.Images.Item("Compressed_1_Child.bmp"))
                            End Select
                        Case 3
                            Select Case _iCurrentPanel
                                Case 3
                                    picPreview.Image = (Me.imgReport.Images.Item("Compressed_2_Child_Master.bmp"))
                                Case 4
                                    picPreview.Image = (Me.imgReport.Images.Item("Compressed_2_Child_Child1.bmp"))
                                Case 5
                                    picPreview.Image = (Me.imgReport.Images.Item("Compressed_2_Child_Child2.bmp"))
                                Case Else
                                    picPreview.Image = (Me.imgReport.Images.Item("Compressed_2_Child.bmp"))
                            End Select
                        Case 4
                            Select Case _iCurrentPanel
                                Case 3
                                    picPreview.Image = (Me.imgReport.Images.Item("Compressed_3_Child_Master.bmp"))
                                Case 4
                                    picPreview.Image = (Me.imgReport.Images.Item("Compressed_3_Child_Child1.bmp"))
                                Case 5
                                    picPreview.Image = (Me.imgReport.Images.Item("Compressed_3_Child_Child2.bmp"))
                                Case 6
                                    picPreview.Image = (Me.imgReport.Images.Item("Compressed_3_Child_Child3.bmp"))
                                Case Else
                                    picPreview.Image = (Me.imgReport.Images.Item("Compressed_3_Child.bmp"))
                            End Select
                        ' A count of 0 or of 5 and more falls back to the plain three-child
                        ' picture here as well.
                        Case Else
                            picPreview.Image = (Me.imgReport.Images.Item("Compressed_3_Child.bmp"))
                    End Select
            End Select
        Catch ex As Exception
            LogError.Write(ex, "UpdatePicPreview")
        End Try
    End Sub

    ''' <summary>
    ''' Only redraws the preview; the tree and the report type are not changed here.
    ''' </summary>
    Private Sub chkChildrenCompress_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpdatePicPreview()
    End Sub

#End Region

End Class
