Imports System.Data
Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' CustomSubEntity (the built 006 copy) and DataSchema (008), with the host
''' logged on to the sample database where contacts or a table are needed.
''' </summary>
Public Class CustomSubEntityContactsGuidAndSchemaTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>
    ''' The text of a record's two contacts lists them with one separator between them and none
    ''' after the last (it ended with a trailing " ; ").
    ''' </summary>
    <Fact>
    Public Sub TwoContactsTextHasNoTrailingSeparator()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim List As Act.Framework.Contacts.ContactList = Framework.Contacts.GetContactsByID(Nothing,
            {New Guid("00000000-0000-0000-0002-000000000004"), New Guid("00000000-0000-0000-0002-000000000005")})
        Assert.Equal(2, List.Count)

        Assert.Equal("Lee Carter [Blue Harbor Foods] ; Pat Nguyen [Blue Harbor Foods]",
                     CustomSubEntity.GetContactListText(Framework, List, False, "", "LASTNAME"))
    End Sub

    ''' <summary>
    ''' A merge field of a unique-identifier column shows the record's ID (it gave the empty text,
    ''' the column's type being logged as unknown).
    ''' </summary>
    <Fact>
    Public Sub GuidValueIsShown()
        Dim Table As New DataTable("Orders")
        Table.Columns.Add("OrderID", GetType(Guid))
        Dim ID As Guid = Guid.NewGuid()
        Dim Row As DataRow = Table.Rows.Add(ID)

        Assert.Equal(ID.ToString(), CustomSubEntity.GetTableValue("OrderID", Row, "-"))
    End Sub

    ''' <summary>
    ''' Updating the schema of a custom table that lacks the link fields adds them and reports
    ''' success (it reported failure though the fields were added).
    ''' </summary>
    <Fact>
    Public Sub UpdatingTheSchemaReportsSuccess()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Framework.CustomEntities.CreateCustomSubEntity("PROJECTS", "Projects", Act.Framework.CustomEntities.ParentEntity.Contact, False, "Customer projects")
        Assert.False(DataSchema.RequiredFieldsExists(CustomSubEntity.GetEntityManager(Framework, "PROJECTS")))

        Assert.True(DataSchema.UpdateSchema(Framework, False))
        Assert.True(DataSchema.RequiredFieldsExists(CustomSubEntity.GetEntityManager(Framework, "PROJECTS")))
    End Sub

End Class
