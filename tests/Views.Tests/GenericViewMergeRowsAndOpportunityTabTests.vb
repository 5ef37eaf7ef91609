Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) on the sample database, as GenericViewTests makes it (usrViewGeneric.18
''' and .21).
''' </summary>
Public Class GenericViewMergeRowsAndOpportunityTabTests

    ''' <summary>
    ''' Collapsing duplicate rows (MergeRows) copies a value of the dropped row into the kept row where the kept row
    ''' holds a database null.
    ''' </summary>
    <Fact>
    Public Sub MergingRowsCopiesAValueWhereTheKeptRowIsNull()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact")
            Dim Table As New DataTable
            Table.Columns.Add("CONTACT City", GetType(String))
            Dim Kept As DataRow = Table.Rows.Add(DBNull.Value)
            Dim Dropped As DataRow = Table.Rows.Add("Boston")

            GetType(usrViewGeneric).GetMethod("MergeRows", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(View, {"CONTACT", Kept, Dropped})

            Assert.Equal("Boston", Kept("CONTACT City"))
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' An opportunity list in the opportunity tab, while the host has no current group, binds the host's current
    ''' opportunities.
    ''' </summary>
    <Fact>
    Public Sub OpportunityTabWithNoCurrentGroupBindsTheCurrentOpportunities()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity, "Opportunity")
                form.Controls.Add(View)
                form.Show()
                Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                GetType(usrViewGeneric).GetProperty("EntityTabMode", Flags).SetValue(View, GallanexEnumorators.EntityTabMode.Opportunity)
                App.ApplicationState.CurrentGroup = Nothing
                App.ApplicationState.CurrentOpportunities = App.ActFramework.Opportunities.GetOpportunities()

                GetType(usrViewGeneric).GetMethod("RefreshEntityList", Flags).Invoke(View, Nothing)

                Dim Source As BindingSource = DirectCast(GetType(usrViewGeneric).GetProperty("EntityBindingSource", Flags).GetValue(View), BindingSource)
                Assert.Same(App.ApplicationState.CurrentOpportunities, Source.DataSource)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
