' Lets the user choose one Act! item from a list: PopulateActivities or PopulateOpportunities
' fills ListBox1 with the objects themselves and records the kind in ACTObjectType, and choosing
' an entry enables uibtnSelect.
Imports Act.Framework.Activities

Friend Class frmSelectObject
    Dim ACTObjectType As DocEngine.ACTObjectType
    Private Sub frmSelectObject_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    Sub PopulateActivities(cActivityList As ActivityList)
        ACTObjectType = DocEngine.ACTObjectType.Activity

        ' DisplayMember only sets which property is shown as text, so each list entry still holds
        ' the whole Activity object.
        ListBox1.DisplayMember = "Regarding"

        For Each cActivity As Activity In cActivityList
            ListBox1.Items.Add(cActivity)
        Next

    End Sub
    Sub PopulateOpportunities(cOpportunityList As Act.Framework.Opportunities.OpportunityList)
        ACTObjectType = DocEngine.ACTObjectType.Opportunity

        ListBox1.DisplayMember = "Name"
        For Each cOpportunity As Act.Framework.Opportunities.Opportunity In cOpportunityList
            ListBox1.Items.Add(cOpportunity)
        Next

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        uibtnSelect.Enabled = True
    End Sub
End Class
