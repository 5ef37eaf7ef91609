Imports Xunit
Imports Gallanex.Custom.SetStartupView

Public Class SetStartupViewTests

    Private Shared Function Prefs() As Preferences
        Return New Preferences(Host.PreferenceFolder(GetType(SetStartupView)))
    End Function

    ''' <summary>"Last": the view left at one start is the view of the next start.</summary>
    <Fact>
    Public Sub LastViewIsRestoredAtNextStart()
        Dim Data As String = Host.SampleCopy()
        Prefs().SetValue("StartupRememberView", "Last")
        Using App As Act.UI.ActApplication = Host.Start(GetType(SetStartupView), Data)
            Assert.NotNull(Host.MenuItem(App, SetStartupView.ACT_URN_Name))
            Host.MenuItem(App, "act-ui://com.act/application/menu/view/calendarmonth").PerformClick()
        End Using
        Assert.Equal("Calendar.Monthly", Prefs().GetValue("StartupRememberViewName.sample"))
        Using App As Act.UI.ActApplication = Host.Start(GetType(SetStartupView), Data)
            Assert.Equal("Act.UI.ICalendarView", App.CurrentViewName)
            Assert.Equal(Act.UI.CalendarViewMode.Month, CType(App.CurrentView, Act.UI.ICalendarView).ViewMode)
        End Using
    End Sub

    ''' <summary>"Selected": the chosen view opens, and moving to another view does not change the choice.</summary>
    <Fact>
    Public Sub SelectedViewIsKept()
        Prefs().SetValue("StartupRememberView", "Selected")
        Prefs().SetValue("StartupRememberViewName.sample", "Company.List")
        Using App As Act.UI.ActApplication = Host.Start(GetType(SetStartupView), Host.SampleCopy())
            Assert.Equal("Act.UI.ICompanyListView", App.CurrentViewName)
            Host.MenuItem(App, "act-ui://com.act/application/menu/view/tasklist").PerformClick()
        End Using
        Assert.Equal("Company.List", Prefs().GetValue("StartupRememberViewName.sample"))
    End Sub

End Class
