Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' ACTData and Companies (the built 006 copies), with the host logged on to the sample database.
''' </summary>
Public Class AppDataAndCompaniesTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    Private Shared Function CompanyNamed(ByVal Framework As Act.Framework.ActFramework, ByVal Name As String) As Act.Framework.Companies.Company
        For Each c As Act.Framework.Companies.Company In Framework.Companies.GetCompanies(Nothing)
            If c.Name = Name Then Return c
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Installing the contact geocoding fields leaves the database unlocked and the schema notices on, and the new
    ''' fields are reported to the schema's listeners.
    ''' </summary>
    <Fact>
    Public Sub InstallingGeocodingFieldsReportsThemAndTurnsSchemaNoticesBackOn()
        While Act.Framework.Database.DescriptorBaseManager.IsNotificationSuspended
            Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
        End While
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Refreshed As Integer = 0
        AddHandler Framework.Fields.SchemaRefreshed, Sub(S, E) Refreshed += 1

        Assert.True(ACTData.IsGeocodingFieldsInstalledContact(Framework, True))

        Assert.NotNull(Contacts.GetContactFieldDescriptorByANY("Longitude", Framework))
        Assert.False(Framework.Database.IsLocked)
        Assert.False(Act.Framework.Database.DescriptorBaseManager.IsNotificationSuspended)
        Assert.Equal(1, Refreshed)
    End Sub

    ''' <summary>
    ''' The reverse lookup of a company whose contacts are also linked to it by hand returns every other contact.
    ''' </summary>
    <Fact>
    Public Sub ReverseLookupOfACompanyWithLinkedContactsKeepsAllOthers()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Northwind As Act.Framework.Companies.Company = CompanyNamed(Framework, "Northwind Tools")
        Northwind.AppendStaticContacts(Northwind.GetContacts(Nothing))

        Dim Found As Act.Framework.Contacts.ContactList = Companies.GetContacts(Framework, Framework.Companies.GetCompanyAsCompanyList(Northwind), True)

        Dim Names As New List(Of String)
        For Each c As Act.Framework.Contacts.Contact In Found
            Names.Add(c.FullName)
        Next
        Names.Sort()
        Assert.Equal(New String() {"Lee Carter", "Pat Nguyen"}, Names.ToArray())
    End Sub

    ''' <summary>A merge field of a company's currency field shows the amount with its cents.</summary>
    <Fact>
    Public Sub CompanyCurrencyValueKeepsItsCents()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
        Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor("Budget", "Budget", Act.Framework.RecordType.Company, Act.Framework.Database.FieldDataType.Currency))
        Framework.Database.UnlockDatabase()
        Dim Northwind As Act.Framework.Companies.Company = CompanyNamed(Framework, "Northwind Tools")
        Companies.GetCompanyFieldDescriptorByANY("Budget", Framework).SetValue(Northwind, 12.34D)
        Northwind.Update()

        Assert.Equal(12.34D.ToString("c"), Companies.GetTableValue(Framework, "Budget", Northwind, "-"))
    End Sub

End Class
