Imports System.Data
Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' Opportunities (the built 008 copies), with the host logged on to the sample database.
''' </summary>
Public Class OpportunitiesAndProductsTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    Private Shared Function ToolSupply(ByVal Framework As Act.Framework.ActFramework) As Act.Framework.Opportunities.Opportunity
        Return Framework.Opportunities.GetOpportunities().Cast(Of Act.Framework.Opportunities.Opportunity)().First(Function(o) o.Name = "Tool supply 2025")
    End Function

    ''' <summary>A merge field of an opportunity's currency field shows the amount with its cents.</summary>
    <Fact>
    Public Sub OpportunityCurrencyValueKeepsItsCents()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
        Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor("Budget", "Budget", Act.Framework.RecordType.Opportunity, Act.Framework.Database.FieldDataType.Currency))
        Framework.Database.UnlockDatabase()
        Dim Opportunity As Act.Framework.Opportunities.Opportunity = ToolSupply(Framework)
        Opportunities.GetOpportunityFieldDescriptorByANYMutable(Framework, "Budget").SetValue(Opportunity, 12.34D)
        Opportunity.Update()

        Assert.Equal(12.34D.ToString("c"), Opportunities.GetTableValue(Framework, "Budget", Opportunity, "-"))
    End Sub

    ''' <summary>Removing an opportunity's product rows also removes the rows just added to the table.</summary>
    <Fact>
    Public Sub RemovingProductRowsTakesOutNewlyAddedRows()
        Dim Opportunity As Act.Framework.Opportunities.Opportunity = ToolSupply(LogOn())
        Dim Table As New DataTable
        Table.Columns.Add("ParentID", GetType(Guid))
        Table.Columns.Add("Name", GetType(String))
        Table.Rows.Add(Opportunity.ID, "Cordless drill")
        Table.Rows.Add(Opportunity.ID, "Drill bits")
        Table.Rows.Add(Guid.NewGuid(), "Kitchen sink")

        Opportunities.RemoveProductRows(Table, Opportunity)

        Assert.Equal(1, Table.Rows.Count)
        Assert.Equal("Kitchen sink", Table.Rows(0)("Name"))
    End Sub

End Class
