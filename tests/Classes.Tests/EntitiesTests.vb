Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

Public Class EntitiesTests

    ''' <summary>Logs on to a working copy of the sample data, as the host does.</summary>
    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>The contacts of a list of companies, found through the Companies class, are those of its companies, each once.</summary>
    <Fact>
    Sub ContactsOfACompanyListAreItsCompaniesContacts()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Northwind As Act.Framework.Companies.Company = Nothing
        For Each c As Act.Framework.Companies.Company In Framework.Companies.GetCompanies(Nothing)
            If c.Name = "Northwind Tools" Then Northwind = c
        Next

        Dim Found As Act.Framework.Contacts.ContactList = Companies.GetContacts(Framework, Framework.Companies.GetCompanyAsCompanyList(Northwind), False)

        Dim Names As New List(Of String)
        For Each c As Act.Framework.Contacts.Contact In Found
            Names.Add(c.FullName)
        Next
        Names.Sort()
        Assert.Equal(New String() {"Alex Reed", "Dana Moss", "Sam Ortiz"}, Names.ToArray())
    End Sub

End Class
