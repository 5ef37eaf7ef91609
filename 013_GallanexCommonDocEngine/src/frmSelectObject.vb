' Lists either activities or opportunities in one list box. Each Populate method records which
' kind of object it loaded and which property is shown as the text. Choosing an item enables the
' select button.
Imports Gallanex.Common.DocEngine.DocEngine
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities

Friend Class frmSelectObject

    Private ACTObjectType As ACTObjectType

    Private Sub frmSelectObject_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Sub PopulateActivities(ByVal cActivityList As ActivityList)
        ' The kind of object is recorded here; the text shown comes from each activity's
        ' Regarding.
        Me.ACTObjectType = ACTObjectType.Activity
        Me.ListBox1.DisplayMember = "Regarding"

        For Each Item As Activity In cActivityList
            Me.ListBox1.Items.Add(Item)
        Next
    End Sub

    Sub PopulateOpportunities(ByVal cOpportunityList As OpportunityList)
        Me.ACTObjectType = ACTObjectType.Opportunity
        Me.ListBox1.DisplayMember = "Name"

        For Each Item As Opportunity In cOpportunityList
            Me.ListBox1.Items.Add(Item)
        Next
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Any selection enables the button, and nothing here disables it again.
        Me.uibtnSelect.Enabled = True
    End Sub


End Class
