Imports System.IO
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' Opportunities (the built 008 copies), with the host logged on to the sample database.
''' </summary>
Public Class OpportunitiesMathAndUsersTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    ''' <summary>The document engine's preferences, read late-bound: the total's format is currency.</summary>
    Public Class TotalFormatPreferences
        Public Function GetValue(ByVal Name As String) As Object
            Return "c"
        End Function
        Public Sub SetValue(ByVal Name As String, ByVal Value As Object)
        End Sub
    End Class

    ''' <summary>A document merges an opportunity's whole-number field as the plain number (it showed it in the total's currency format).</summary>
    <Fact>
    Public Sub WholeNumberFieldIsMergedAsAPlainNumber()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Framework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
        Framework.Fields.Save(New Act.Framework.Database.FieldDescriptor("Visits", "Visits", Act.Framework.RecordType.Opportunity, Act.Framework.Database.FieldDataType.Int))
        Framework.Database.UnlockDatabase()
        Dim Opportunity As Act.Framework.Opportunities.Opportunity = Framework.Opportunities.GetOpportunities().Cast(Of Act.Framework.Opportunities.Opportunity)().First(Function(o) o.Name = "Tool supply 2025")
        Opportunities.GetOpportunityFieldDescriptorByANYMutable(Framework, "Visits").SetValue(Opportunity, 5)
        Opportunity.Update()

        Assert.Equal("5", Opportunities.GetValueMutable(Framework, "Visits", Opportunity, Nothing, "-", New TotalFormatPreferences))
    End Sub

    ''' <summary>A custom record's opportunities are listed by name, the name field being asked for as TBL_OPPORTUNITY.NAME (it said the field was missing).</summary>
    <Fact>
    Public Sub OpportunityListTextFindsTheTableQualifiedNameField()
        Dim Framework As Act.Framework.ActFramework = LogOn()

        Assert.Equal("Tool supply 2025 ; Kitchen fit-out", CustomSubEntity.GetOpportunityListText(Framework, Framework.Opportunities.GetOpportunities(), False))
    End Sub

End Class
