Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) on the sample database, as GenericViewTests makes it
''' (usrViewGeneric.22).
''' </summary>
Public Class GenericViewGroupChildTreeTests

    ''' <summary>
    ''' A group list whose child tree is turned on (its rebinding then fails: group rows have no parent-company
    ''' column to filter on) still follows the selection: the "Selected" count changes with it.
    ''' </summary>
    <Fact>
    Public Sub AGroupListWithTheChildTreeOnFollowsTheSelection()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.Group, "Group")
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)
                Dim Preferences As Gallanex.Common.Classes.Preferences_View = DirectCast(GetType(usrViewGeneric).GetField("PreferencesEntity", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(View), Gallanex.Common.Classes.Preferences_View)
                Preferences.SetValue("ViewAndLink.Linked.Show.ChildTree", "TRUE")
                View.RefreshList(True)

                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                Grid.SelectedItems.Add(0)
                Grid.SelectedItems.Add(1)
                Assert.Equal("Selected 2", View.Controls.Find("lblSelectedText", True)(0).Text)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
