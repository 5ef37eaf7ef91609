Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The contact list's settings window (frmAboutContactList, made as the Impact plug-in's OpenAbout makes it), on the
''' sample database logged on as Alex Reed.
''' </summary>
Public Class ContactListSettingsTests

    ''' <summary>
    ''' Apply tells the listeners (the plug-in reloads its lists' preferences then) only after the settings are saved,
    ''' so a listener reads the value just ticked.
    ''' </summary>
    <Fact>
    Public Sub ContactListSettingsApplyNotifiesAfterSaving()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Dim Heard As String = Nothing
        Dim Preferences As New Preferences_View(Path.Combine(Path.GetTempPath(), "views-" & Guid.NewGuid().ToString("N")) & "\", App.ActFramework.SupplementalFileManager.Workgroup.Path.ToString(), "Sample", "CONTACT", False, String.Empty)
        Dim Listener As frmAboutContactList.CustomEventArgs = Sub() Heard = Preferences.GetValue("CurrentView.EnhanceActitityTab")
        AddHandler frmAboutContactList.PreferencesSaved, Listener
        Try
            Using Settings As New frmAboutContactList(App, App.ActFramework, GallanexEnumorators.PluginMode.Impact, Nothing, GallanexEnumorators.ProductMode.Impact, GallanexEnumorators.ApplicationMode.Designer, String.Empty, String.Empty, Preferences)
                Settings.Show()
                Dim Tick As CheckBox = DirectCast(Settings.Controls.Find("chkEnhanceActivityTab", True)(0), CheckBox)
                Tick.Checked = Not Tick.Checked
                DirectCast(Settings.Controls.Find("uiBtnApply", True)(0), Button).PerformClick()

                Assert.Equal(If(Tick.Checked, "TRUE", "FALSE"), Heard)
            End Using
        Finally
            RemoveHandler frmAboutContactList.PreferencesSaved, Listener
            App.Close()
        End Try
    End Sub

End Class
