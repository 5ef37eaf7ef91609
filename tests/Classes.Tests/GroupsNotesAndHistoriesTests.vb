Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' Groups (the built 007/008 copies), with the host logged on to the sample
''' database: a reverse group lookup and a group's currency value shown.
''' </summary>
Public Class GroupsNotesAndHistoriesTests

    ''' <summary>Logs on to a working copy of the sample data, each given text (old, new, ...) replaced first.</summary>
    Private Shared Function LogOn(ByVal ParamArray Replacements() As String) As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Text As String = IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"))
        For I As Integer = 0 To Replacements.Length - 2 Step 2
            Text = Text.Replace(Replacements(I), Replacements(I + 1))
        Next
        IO.File.WriteAllText(File, Text)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>
    ''' The contacts outside the Staff group (whose three members come back both as its contacts and as
    ''' its static contacts) are the two customers, both of them.
    ''' </summary>
    <Fact>
    Public Sub ReverseLookupOfAGroupGivesEveryContactOutsideIt()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Staff As Act.Framework.Groups.GroupList = Framework.Groups.GetGroupsByID(Nothing, {New Guid("00000000-0000-0000-0004-000000000002")})

        Dim Names As New List(Of String)
        For Each Outside As Act.Framework.Contacts.Contact In Groups.GetContacts(Framework, Staff, True)
            Names.Add(Outside.FullName)
        Next
        Names.Sort()
        Assert.Equal({"Lee Carter", "Pat Nguyen"}, Names.ToArray())
    End Sub

    ''' <summary>A group's currency field holding cents is shown with its cents.</summary>
    <Fact>
    Public Sub CurrencyFieldOfAGroupIsShownWithItsCents()
        Dim Framework As Act.Framework.ActFramework = LogOn(
            "<Created>2024-03-11T09:00:00</Created></Group>", "<Created>2024-03-11T09:00:00</Created><Budget>1234.56</Budget></Group>",
            "<Column>Created</Column><DisplayName>Create Date</DisplayName><Alias>CREATE_DATE</Alias></Field>" & vbLf & "  <Field><ID>00000000-0000-0000-0007-000000000024</ID>",
            "<Column>Created</Column><DisplayName>Create Date</DisplayName><Alias>CREATE_DATE</Alias></Field>" & vbLf &
            "  <Field><ID>00000000-0000-0000-0007-000000000089</ID><Table>Group</Table><Column>Budget</Column><DisplayName>Budget</DisplayName><DataType>Currency</DataType></Field>" & vbLf &
            "  <Field><ID>00000000-0000-0000-0007-000000000024</ID>")
        Dim Customers As Act.Framework.Groups.Group = Framework.Groups.GetGroupsByID(Nothing, {New Guid("00000000-0000-0000-0004-000000000001")})(0)
        Dim Budget As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByColumnName(Framework, "Budget")

        Assert.Equal(1234.56D.ToString("c"), Groups.GetTableValue(Framework, Budget.Name, Customers, String.Empty))
    End Sub

End Class
