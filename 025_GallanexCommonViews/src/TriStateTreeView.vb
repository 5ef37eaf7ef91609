' The process/stage tree of the opportunity list and its multiple-selection dialog (UsrViewOpportunityList.11,
' frmSelectMultiplesOLP), which no folder holds: a check-box tree whose process nodes keep a third state
' (some stages checked). A user's check raises CheckChanged for the node (and its process), then Refresh.
Public Class TriStateTreeView
    Inherits System.Windows.Forms.TreeView

    Public Event CheckChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
    Public Shadows Event Refresh(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

    Private ReadOnly States As New Dictionary(Of TreeNode, Gallanex.Common.Classes.CheckBoxState)
    Private Updating As Boolean

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityList As UsrViewOpportunityList, ByVal CheckStateImages As ImageList)
        Me.CheckBoxes = True
        Me.ImageList = CheckStateImages
    End Sub

    ''' <summary>Adds a node in the given stored state (the Value1 code: 0 unchecked, 1 undefined, 2 checked, 3 indeterminate).</summary>
    Public Function AddTreeNode(ByVal Nodes As TreeNodeCollection, ByVal Text As String, ByVal ImageIndex As Integer, ByVal State As Object) As TreeNode
        Dim Node As TreeNode = Nodes.Add(Text)
        Node.ImageIndex = ImageIndex
        Node.SelectedImageIndex = ImageIndex
        SetState(Node, CType(CInt(State), Gallanex.Common.Classes.CheckBoxState))
        Return Node
    End Function

    Public Function GetTreeNodeState(ByVal Node As TreeNode) As Gallanex.Common.Classes.CheckBoxState
        If States.ContainsKey(Node) Then Return States(Node)
        Return If(Node.Checked, Gallanex.Common.Classes.CheckBoxState.Checked, Gallanex.Common.Classes.CheckBoxState.UnChecked)
    End Function

    Private Sub SetState(ByVal Node As TreeNode, ByVal State As Gallanex.Common.Classes.CheckBoxState)
        States(Node) = State
        Updating = True
        Node.Checked = (State = Gallanex.Common.Classes.CheckBoxState.Checked)
        Updating = False
    End Sub

    Protected Overrides Sub OnAfterCheck(ByVal e As TreeViewEventArgs)
        MyBase.OnAfterCheck(e)
        If Updating OrElse e.Action = TreeViewAction.Unknown Then Exit Sub
        Dim State As Gallanex.Common.Classes.CheckBoxState = If(e.Node.Checked, Gallanex.Common.Classes.CheckBoxState.Checked, Gallanex.Common.Classes.CheckBoxState.UnChecked)
        SetState(e.Node, State)
        ' A process sets all its stages; a stage sets its process to checked, unchecked or indeterminate.
        For Each Child As TreeNode In e.Node.Nodes
            SetState(Child, State)
            RaiseEvent CheckChanged(Me, New TreeViewEventArgs(Child, e.Action))
        Next
        RaiseEvent CheckChanged(Me, e)
        Dim Parent As TreeNode = e.Node.Parent
        If Parent IsNot Nothing Then
            Dim CheckedCount As Integer = 0
            For Each Child As TreeNode In Parent.Nodes
                If Child.Checked Then CheckedCount += 1
            Next
            SetState(Parent, If(CheckedCount = Parent.Nodes.Count, Gallanex.Common.Classes.CheckBoxState.Checked, _
                              If(CheckedCount = 0, Gallanex.Common.Classes.CheckBoxState.UnChecked, Gallanex.Common.Classes.CheckBoxState.Indeterminate)))
            RaiseEvent CheckChanged(Me, New TreeViewEventArgs(Parent, e.Action))
        End If
        RaiseEvent Refresh(Me, e)
    End Sub

End Class
