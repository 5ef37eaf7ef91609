Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

Public Class ContactsTests

    ''' <summary>Logs on to a working copy of the sample data, as the host does.</summary>
    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>A contact written through the fields the Contacts class finds is read back from the database by the same fields.</summary>
    <Fact>
    Sub ContactWrittenThroughItsFieldsReadsBack()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim NewContact As Act.Framework.Contacts.Contact = Framework.Contacts.CreateContact()
        Contacts.GetContactFieldDescriptorByANY("Contact", Framework).SetValue(NewContact, "Robin Hale")
        Contacts.GetContactFieldDescriptorByANY("E-mail", Framework).SetValue(NewContact, "robin@example.net")
        NewContact.Update()

        Dim Saved As Act.Framework.Contacts.Contact = Framework.Contacts.GetContactsByID(Nothing, {NewContact.ID})(0)
        Assert.Equal("Robin Hale", Contacts.GetContactFieldDescriptorByANY("TBL_CONTACT.FULLNAME", Framework).GetValue(Saved))
        Assert.Equal("robin@example.net", Contacts.GetContactFieldDescriptorByANY("BUSINESS_EMAIL", Framework).GetValue(Saved))
    End Sub

    ''' <summary>"Contact " and "TBL_CONTACT." are cut in any case before the alias is looked for.</summary>
    <Fact>
    Sub PrefixesAreCutBeforeTheAliasLookup()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Assert.Equal("BUSINESS_PHONE", Contacts.GetContactFieldDescriptorByANY("contact Business Phone", Framework).ColumnName)
        Assert.Equal("BUSINESS_PHONE", Contacts.GetContactFieldDescriptorByANY("tbl_contact.Business Phone", Framework).ColumnName)
        Assert.Null(Contacts.GetContactFieldDescriptorByANY("Contact No Such Field", Framework))
    End Sub

    ''' <summary>Aliases are looked for before display names: a field whose alias is another field's display name wins.</summary>
    <Fact>
    Sub AnAliasWinsOverAnotherFieldsDisplayName()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
        Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor("PhoneNote", "Business Phone", Act.Framework.RecordType.Contact, Act.Framework.Database.FieldDataType.Character))
        Framework.Database.UnlockDatabase()

        Assert.Equal("BUSINESS_PHONE", Contacts.GetContactFieldDescriptorByANY("Business Phone", Framework).ColumnName)
        Assert.Equal("PhoneNote", Contacts.GetContactFieldDescriptorByDisplayName(Framework, "Business Phone").ColumnName)
    End Sub

End Class
