Imports System.IO
Imports Gallanex.Common.Data
Imports Xunit

' The script engine's Script.CreateOpportunity: an opportunity of the name given, at the stage named
' "process:stage" (the first stage of the first process where none is found), linked to the contact
' and saved.
Public Class ScriptOpportunityTests

    <Fact>
    Public Sub An_opportunity_is_created_at_the_named_stage_for_the_contact()
        Dim file As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N"), "sample.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), file)
        Dim fw As New Act.Framework.ActFramework()
        fw.LogOn(file, "Alex Reed", "")
        Dim contact As Act.Framework.Contacts.Contact = Nothing
        For Each c As Act.Framework.Contacts.Contact In fw.Contacts.GetContacts(Nothing)
            If c.FullName = "Dana Moss" Then contact = c
        Next

        Dim opp = Script.CreateOpportunity(fw, "Renewal", "Standard Sales Process:qualified", contact)

        Assert.Equal("Qualified", opp.Stage.Name)
        Assert.Contains(fw.Opportunities.GetOpportunitiesByContact(contact.ID).Cast(Of Act.Framework.Opportunities.Opportunity)(), Function(o) o.Name = "Renewal")
    End Sub

End Class
