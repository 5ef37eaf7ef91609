Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) on the sample database, as GenericViewTests makes it.
''' </summary>
Public Class GenericViewVirtualModeTests

    ''' <summary>
    ''' An opportunity list in virtual mode, while the host has no current opportunity list yet, fetches all
    ''' opportunities and lists each of them.
    ''' </summary>
    <Fact>
    Public Sub VirtualOpportunityListWithNoHostListFetchesAllOpportunities()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.Opportunity, "Opportunity")
                form.Controls.Add(View)
                form.Show()
                View.GetPreferencesEntity.SetValue(GallanexEnumorators.EntityViewMode.ViewAndLink.ToString & "." & GallanexEnumorators.EntityTabMode.Linked.ToString & ".VirtualMode.Preference", CInt(GallanexEnumorators.VirtualMode.ForceON).ToString)
                View.LoadPreferences()
                App.ApplicationState.CurrentOpportunities = Nothing

                View.RefreshList(True)

                Assert.True(View.VirtualMode)
                Assert.NotNull(App.ApplicationState.CurrentOpportunities)
                Assert.Equal(2, DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX).RowCount)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
