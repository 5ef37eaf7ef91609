Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The opportunity products component (ComponentsBaseOppProductGallanex) as a layout places it: once
''' its style is set it builds the product line list, which shows the current opportunity's lines.
''' </summary>
Public Class ProductsComponentTests

    <Fact>
    Public Sub ComponentListsTheCurrentOpportunitysProductLines()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Try
            Using Component As New Gallanex.Common.Components.ComponentsBaseOppProductGallanex
                Component.Name = "OppProducts1"  ' a layout names each component it places
                CallByName(Component, "Style", CallType.Set, 0)  ' ComponentStyle.List
                Dim Opportunity As Act.Framework.Opportunities.Opportunity = App.ActFramework.Opportunities.GetOpportunities().Cast(Of Act.Framework.Opportunities.Opportunity)().First(Function(o) o.ID = New Guid("00000000-0000-0000-0005-000000000001"))
                App.ApplicationState.CurrentOpportunity = Opportunity
                Dim Grid As Control = Component.Controls.Find("GridEX_LineItems", True)(0)
                Assert.Equal(1, CInt(CallByName(Grid, "RowCount", CallType.Get)))  ' the sample's Cordless drill line
            End Using
        Finally
            App.Dispose()
        End Try
    End Sub
End Class
