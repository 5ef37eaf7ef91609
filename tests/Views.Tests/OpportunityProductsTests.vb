Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The view controls on the sample database: the opportunity's line items
''' (usrOpportunityProducts).
''' </summary>
Public Class OpportunityProductsTests

    ''' <summary>
    ''' Move Down on the last line item leaves its position as it is (it became the line count plus one).
    ''' </summary>
    <Fact>
    Public Sub MoveDownOnTheLastLineKeepsItsPosition()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim Folder As String = Path.Combine(Path.GetTempPath(), "products-" & Guid.NewGuid().ToString("N")) & "\"
                Dim Preferences As New Gallanex.Common.Classes.Preferences_View(Folder, Folder, "Sample", "Product_Service", False, String.Empty)
                Dim Lines As New usrOpportunityProducts(App, App.ActFramework, Preferences, GallanexEnumorators.HostApplicationType.BaseComponent)
                form.Controls.Add(Lines)
                form.Show()
                App.ApplicationState.CurrentOpportunity = App.ActFramework.Opportunities.GetOpportunities(Nothing).Cast(Of Act.Framework.Opportunities.Opportunity)().First(Function(O) O.GetProducts.Count > 0)
                Lines.RefreshProductList()
                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(Lines.Controls.Find("GridEX_LineItems", True)(0), Janus.Windows.GridEX.GridEX)
                Grid.Row = Grid.RowCount - 1
                GetType(usrOpportunityProducts).GetMethod("LineItemMoveDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Lines, Nothing)
                Assert.Equal(Grid.RowCount, CInt(Grid.GetRow.DataRow.Item("OPPORTUNITYPRODUCT Position")))
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
