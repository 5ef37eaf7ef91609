Imports System.Data
Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' CustomSubEntity (the built 006 copy), with the host logged on to the sample
''' database where a table is needed.
''' </summary>
Public Class CustomSubEntityTableSortAndMoneyTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>
    ''' Creating a table suspends the schema notices while it works; once it is made they are on
    ''' again, so later field changes are reported.
    ''' </summary>
    <Fact>
    Public Sub CreatingATableTurnsSchemaNoticesBackOn()
        While Act.Framework.Database.DescriptorBaseManager.IsNotificationSuspended
            Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
        End While
        Dim Framework As Act.Framework.ActFramework = LogOn()

        Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
        Assert.False(Act.Framework.Database.DescriptorBaseManager.IsNotificationSuspended)

        Assert.NotNull(CustomSubEntity.UpdatedSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
        Assert.False(Act.Framework.Database.DescriptorBaseManager.IsNotificationSuspended)
    End Sub

    ''' <summary>A sort on two fields of a table keeps both fields, in the order given.</summary>
    <Fact>
    Public Sub SortOnTwoFieldNamesKeepsBoth()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Assert.NotNull(CustomSubEntity.NewSubEntity(Framework, "PROJECTS", "Projects", Nothing, True, "Customer projects", Nothing))
        Dim Manager = CustomSubEntity.GetEntityManager(Framework, "PROJECTS")

        Dim Sort = CustomSubEntity.GetSortCriteriaFromACTFields({"ParentEntityName", "ParentEntityID"}, Manager, System.ComponentModel.ListSortDirection.Ascending)

        Assert.NotNull(Sort)
        Assert.Equal(2, Sort.Length)
        Assert.All(Sort, Sub(S) Assert.NotNull(S))
    End Sub

    ''' <summary>A merge field of a money column shows the amount with its cents, and a small amount is not left out.</summary>
    <Fact>
    Public Sub MoneyValueKeepsItsCents()
        Dim Table As New DataTable("Orders")
        Table.Columns.Add("Amount", GetType(Decimal))
        Dim Row As DataRow = Table.Rows.Add(12.34D)
        Dim Small As DataRow = Table.Rows.Add(0.4D)

        Assert.Equal(12.34D.ToString("c"), CustomSubEntity.GetTableValue("Amount", Row, "-"))
        Assert.Equal(0.4D.ToString("c"), CustomSubEntity.GetTableValue("Amount", Small, "-"))
    End Sub

End Class
