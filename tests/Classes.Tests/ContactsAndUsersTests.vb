Imports System.Data
Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' Contacts (the built 006 copies), with the host logged on to the sample
''' database: a deleted contact's records restored from the tables its backup file holds.
''' </summary>
Public Class ContactsAndUsersTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    Private Shared Function Contact(ByVal App As Act.UI.ActApplication, ByVal Number As Integer) As Act.Framework.Contacts.Contact
        Return App.ActFramework.Contacts.GetContactsByID(Nothing, {New Guid("00000000-0000-0000-0002-00000000000" & Number)})(0)
    End Function

    ''' <summary>
    ''' A deleted opportunity with two products is backed up as two rows with the same ID: restored,
    ''' it comes back once, under its own name, linked to the contact.
    ''' </summary>
    <Fact>
    Public Sub OpportunityWithTwoProductRowsIsRestoredOnceWithItsName()
        Dim App As Act.UI.ActApplication = LogOn()
        Dim Lee As Act.Framework.Contacts.Contact = Contact(App, 4)
        Dim Table As New DataTable("OPPORTUNITY")
        Table.Columns.Add("OPPORTUNITYID", GetType(Guid))
        Table.Columns.Add("Opportunity Name", GetType(String))
        Dim DeletedID As Guid = Guid.NewGuid()
        Table.Rows.Add(DeletedID, "Harbor storage")
        Table.Rows.Add(DeletedID, "Harbor storage")

        Contacts.RestoreOpportunity(App, App.ActFramework, Table, Lee)

        Dim Names As New List(Of String)
        For Each Restored As Act.Framework.Opportunities.Opportunity In App.ActFramework.Opportunities.GetOpportunitiesByContact(Lee.ID)
            Names.Add(Restored.Name)
        Next
        Assert.Single(Names.FindAll(Function(Name) Name = "Harbor storage"))
    End Sub

    ''' <summary>
    ''' A contact's two activities, restored into the sample database (which holds activities), both
    ''' come back, each with its own Regarding.
    ''' </summary>
    <Fact>
    Public Sub BothActivitiesAreRestoredEachWithItsRegarding()
        Dim App As Act.UI.ActApplication = LogOn()
        Dim Pat As Act.Framework.Contacts.Contact = Contact(App, 5)
        Dim Table As New DataTable("ACTIVITY")
        Table.Columns.Add("ACTIVITYID", GetType(Guid))
        Table.Columns.Add("ACTIVITY_TYPE", GetType(Integer))
        Table.Columns.Add("REGARDING", GetType(String))
        Table.Rows.Add(Guid.NewGuid(), 0, "Price list")
        Table.Rows.Add(Guid.NewGuid(), 1, "Site visit")

        Contacts.RestoreActivity(App, App.ActFramework, Table, Pat)

        Dim Regardings As New List(Of String)
        For Each Restored As Act.Framework.Activities.Activity In App.ActFramework.Activities.GetActivitiesForContact(Pat)
            Regardings.Add(Restored.Regarding)
        Next
        Assert.Contains("Price list", Regardings)
        Assert.Contains("Site visit", Regardings)
    End Sub

    ''' <summary>A field named as table.column is found by its column.</summary>
    <Fact>
    Public Sub FieldNamedAsTableDotColumnIsFoundByItsColumn()
        Dim App As Act.UI.ActApplication = LogOn()

        Assert.Equal("BUSINESS_EMAIL", Contacts.GetContactFieldDescriptorByANY("CONTACT.BUSINESS_EMAIL", App.ActFramework).ColumnName)
    End Sub

End Class
