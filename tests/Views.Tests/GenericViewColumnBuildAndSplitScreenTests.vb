Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) on the sample database, as GenericViewTests makes it (the built
''' copy of usrViewGeneric.40).
''' </summary>
Public Class GenericViewColumnBuildAndSplitScreenTests

    ''' <summary>
    ''' The designer's column build (LayoutAddColumnsFieldDescriptors), which finds no field descriptors for the
    ''' plug-in's contact list and fails, leaves the grid's handlers attached: the "Selected" count still follows
    ''' the selection.
    ''' </summary>
    <Fact>
    Public Sub AFailedColumnBuildLeavesTheGridHandlersAttached()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact")
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)
                GetType(usrViewGeneric).GetMethod("LayoutAddColumnsFieldDescriptors", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(View, Nothing)

                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                Grid.SelectedItems.Add(0)
                Grid.SelectedItems.Add(1)
                Assert.Equal("Selected 2", View.Controls.Find("lblSelectedText", True)(0).Text)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' In ACT!'s split screen (host ACTnext), selecting a contact row while the host has no current contact makes
    ''' that contact the current one (copy of usrViewGeneric.25).
    ''' </summary>
    <Fact>
    Public Sub SelectingAContactWithNoCurrentContactMakesItCurrent()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Dim View As usrViewGeneric = Nothing
        Try
            Using form As New Form
                Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\"
                View = New usrViewGeneric(App, App.ActFramework, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ViewAndLink, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Linked,
                                          Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType.ACTnext, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact",
                                          New Gallanex.Common.Classes.Preferences_Impact(Folder, App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString), True, String.Empty, String.Empty, String.Empty)
                View.SetSplitScreenModeContact = True
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)
                App.ApplicationState.CurrentContact = Nothing

                Dim Grid As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX", True)(0), Janus.Windows.GridEX.GridEX)
                Grid.Row = 2
                Grid.SelectedItems.Add(2)
                Assert.Equal("Lee Carter", App.ApplicationState.CurrentContact.FullName)
            End Using
        Finally
            If View IsNot Nothing Then View.SetSplitScreenModeContact = False
            App.Close()
        End Try
    End Sub

End Class
