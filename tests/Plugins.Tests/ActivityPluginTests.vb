Imports Xunit

Public Class ActivityPluginTests

    Private Shared Function Activities(ByVal Data As String) As List(Of Act.Framework.Activities.Activity)
        Dim Fw As New Act.Framework.ActFramework
        Fw.LogOn(Data, "Alex Reed", "")
        Return Fw.Activities.GetActivityList(Nothing, Nothing, Date.MinValue, Date.MaxValue).Cast(Of Act.Framework.Activities.Activity).ToList()
    End Function

    Private Shared Function Click(ByVal Name As String) As Action(Of Form)
        Return Sub(F) CType(Host.Find(F, Name), Button).PerformClick()
    End Function

    ''' <summary>ActivitiesClearALL clears the open activities older than three months; later ones stay open.</summary>
    <Fact>
    Public Sub ClearAllClearsOldOpenActivities()
        Dim Data As String = Host.SampleCopy()
        Using App As Act.UI.ActApplication = Host.Start(GetType(ActivitiesClearALL.ActivitiesClearALL), Data)
            Host.OnWindows("frmAboutBox", Click("uiBtnClearAllActivities"), "MessageBox", DialogResult.Yes, "MessageBox", DialogResult.OK, "frmAboutBox", DialogResult.OK)
            Host.MenuItem(App, ActivitiesClearALL.ActivitiesClearALL.ACT_URN_Name).PerformClick()
        End Using
        Dim All = Activities(Data)
        Assert.Equal(4, All.Count)
        Assert.All(All.Where(Function(A) A.StartTime < Now), Sub(A) Assert.True(A.IsCleared))
        Assert.False(All.Single(Function(A) A.StartTime > Now).IsCleared)
    End Sub

    ''' <summary>ActivitiesClearALL deletes every activity of the range, cleared or not; answering No deletes none.</summary>
    <Fact>
    Public Sub DeleteAllDeletesOldActivitiesOnlyWhenConfirmed()
        Dim Data As String = Host.SampleCopy()
        Using App As Act.UI.ActApplication = Host.Start(GetType(ActivitiesClearALL.ActivitiesClearALL), Data)
            Host.OnWindows("frmAboutBox", Click("uiBtnDeleteAllActivities"), "MessageBox", DialogResult.No, "frmAboutBox", DialogResult.OK)
            Host.MenuItem(App, ActivitiesClearALL.ActivitiesClearALL.ACT_URN_Name).PerformClick()
            Assert.Equal(4, Activities(Data).Count)
            Host.OnWindows("frmAboutBox", Click("uiBtnDeleteAllActivities"), "MessageBox", DialogResult.Yes, "MessageBox", DialogResult.OK, "frmAboutBox", DialogResult.OK)
            Host.MenuItem(App, ActivitiesClearALL.ActivitiesClearALL.ACT_URN_Name).PerformClick()
        End Using
        Assert.Equal("Renewal call", Activities(Data).Single().Regarding)
    End Sub

    ''' <summary>CreateMultipleActivities: one activity per contact of the lookup, the chosen users taking turns.</summary>
    <Fact>
    Public Sub CreatesOneActivityPerContactForChosenUsers()
        Dim Data As String = Host.SampleCopy()
        Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.Custom.CreateMultipleActivities.SDKExample), Data)
            Host.OnWindows("frmAboutBox", New Action(Of Form)(Sub(F)
                                                                  CType(Host.Find(F, "uiChkSplit"), CheckBox).Checked = True
                                                                  Dim Users = CType(Host.Find(F, "lstUsers"), ListBox)
                                                                  Users.SetSelected(0, True) : Users.SetSelected(2, True)
                                                                  CType(Host.Find(F, "txtRegarding"), TextBox).Text = "Product launch"
                                                                  CType(Host.Find(F, "uiBtnCreateNow"), Button).PerformClick()
                                                              End Sub), "MessageBox", DialogResult.Yes, "MessageBox", DialogResult.OK, "frmAboutBox", DialogResult.OK)
            Host.MenuItem(App, Gallanex.Custom.CreateMultipleActivities.SDKExample.ACT_URN_Name).PerformClick()
        End Using
        Dim Created = Activities(Data).Where(Function(A) A.Regarding = "Product launch").ToList()
        Assert.Equal(5, Created.Count)
        Assert.Equal({"Alex Reed", "Sam Ortiz", "Alex Reed", "Sam Ortiz", "Alex Reed"}, Created.Select(Function(A) A.AccessorName).ToArray())
        Assert.Equal(5, Created.Select(Function(A) A.ActivityContacts.Count).Sum())
    End Sub

    ''' <summary>CreateMultipleActivities refuses to run with no user chosen.</summary>
    <Fact>
    Public Sub NoUserChosenCreatesNothing()
        Dim Data As String = Host.SampleCopy()
        Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.Custom.CreateMultipleActivities.SDKExample), Data)
            Host.OnWindows("frmAboutBox", New Action(Of Form)(Sub(F)
                                                                  CType(Host.Find(F, "lstUsers"), ListBox).ClearSelected()
                                                                  CType(Host.Find(F, "uiBtnCreateNow"), Button).PerformClick()
                                                              End Sub), "MessageBox", DialogResult.OK, "frmAboutBox", DialogResult.OK)
            Host.MenuItem(App, Gallanex.Custom.CreateMultipleActivities.SDKExample.ACT_URN_Name).PerformClick()
        End Using
        Assert.Equal(4, Activities(Data).Count)
    End Sub

End Class
