Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>Items of a custom sub-entity, written and found through CustomSubEntity.</summary>
Public Class SubEntityTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>A table of projects made by CustomSubEntity (with its fixed fields, ParentEntityName holds the code); its manager from CustomSubEntity.</summary>
    Private Shared Function ProjectsManager(Framework As Act.Framework.ActFramework) As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
        Return CustomSubEntity.GetEntityManager(Framework, "PROJECTS")
    End Function

    Private Shared Function NewProject(Manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), Code As String) As CustomSubEntityGallanex
        Dim Item As CustomSubEntityGallanex = Manager.CreateCustomEntity()
        CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Manager).SetValue(Item, Code)
        Item.Update()
        Return Item
    End Function

    ''' <summary>An item written through a field CustomSubEntity created is read back by its ID.</summary>
    <Fact>
    Sub ASubEntityItemIsReadBackByItsID()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Manager = ProjectsManager(Framework)
        Dim Item As CustomSubEntityGallanex = NewProject(Manager, "P-100")

        Dim Found = CustomSubEntity.GetCustomSubEntityListByGuids(Framework, "PROJECTS", Nothing, {Item.ID})
        Assert.Equal(1, Found.Count)
        Assert.Equal("P-100", CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Manager).GetValue(Found(0))))
    End Sub

    ''' <summary>A lookup on a field's alias lists only the items whose field holds the value.</summary>
    <Fact>
    Sub ALookupOnAFieldListsTheMatchingItems()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Manager = ProjectsManager(Framework)
        NewProject(Manager, "P-100")
        Dim Wanted As CustomSubEntityGallanex = NewProject(Manager, "P-200")

        Dim Filter As Act.Framework.IFilterCriteria = CustomSubEntity.FilterCriteria(Manager, "ParentEntityName", Act.Framework.ComparisonFilterCriteria.Operation.Equals, "P-200")
        Dim Found = CustomSubEntity.GetEntityList(Manager, Nothing, {Filter})
        Assert.Equal(1, Found.Count)
        Assert.Equal(Wanted.ID, Found(0).ID)
    End Sub

    ''' <summary>A list of contacts has no sub-entity items: the contact-list lookup gives Nothing, without an error.</summary>
    <Fact>
    Sub AContactListLookupGivesNothing()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Dim Manager = ProjectsManager(Framework)
        NewProject(Manager, "P-100")
        Dim Contacts As Act.Framework.Contacts.ContactList = Framework.Contacts.GetContacts(Nothing)

        Assert.Null(CustomSubEntity.GetEntityList(Manager, Contacts, Nothing, Nothing))
    End Sub

End Class
