Imports Xunit
Imports Gallanex.Custom.AutoRefresh

Public Class AutoRefreshTests

    ''' <summary>With the timer on and "save first", a tick saves the contact being edited and refreshes the view.</summary>
    <Fact>
    Public Sub TimerSavesCurrentContactAndRefreshesView()
        Dim Prefs As New Preferences(Host.PreferenceFolder(GetType(AutoRefresh)))
        Prefs.SetValue("Timer.AutoRefresh", "TRUE")
        Prefs.SetValue("Timer.AutoRefreshMinutes", "0.05")
        Prefs.SetValue("Timer.SaveBeforeRefresh", "TRUE")
        Prefs.SetValue("Timer.IdleRefresh", "FALSE")
        Dim Data As String = Host.SampleCopy()
        Using App As Act.UI.ActApplication = Host.Start(GetType(AutoRefresh), Data)
            Assert.NotNull(Host.MenuItem(App, AutoRefresh.Gallanex_URN_ViewName))
            Dim Box As Control = Host.Find(App.CurrentView, "FullName")
            Box.Text = "Alex Reed-Smith"
            Host.Pump(7500)
            Assert.NotSame(Box, Host.Find(App.CurrentView, "FullName"))
        End Using
        Dim Saved As New Act.Framework.ActFramework
        Saved.LogOn(Data, "Alex Reed", "")
        Assert.Equal("Alex Reed-Smith", Saved.Contacts.GetMyRecord().FullName)
    End Sub

    ''' <summary>The settings dialog from the menu item saves the Timer.* preferences.</summary>
    <Fact>
    Public Sub SettingsDialogSavesTimerPreferences()
        Dim Prefs As New Preferences(Host.PreferenceFolder(GetType(AutoRefresh)))
        Prefs.SetValue("Timer.AutoRefresh", "FALSE")
        Using App As Act.UI.ActApplication = Host.Start(GetType(AutoRefresh), Host.SampleCopy())
            Host.OnWindows("frmAboutBox", New Action(Of Form)(Sub(F)
                                                                  F.Controls.OfType(Of CheckBox).First(Function(C) C.Text.StartsWith("Refresh the view")).Checked = True
                                                                  F.Controls.OfType(Of NumericUpDown).First().Value = 2.5D
                                                                  F.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                                                              End Sub))
            Host.MenuItem(App, AutoRefresh.Gallanex_URN_ViewName).PerformClick()
        End Using
        Prefs = New Preferences(Host.PreferenceFolder(GetType(AutoRefresh)))
        Assert.Equal("TRUE", Prefs.GetValue("Timer.AutoRefresh"))
        Assert.Equal(2.5D, CDec(Prefs.GetValue("Timer.AutoRefreshMinutes")))
    End Sub

End Class
