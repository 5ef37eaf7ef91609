Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The calendar's activity series window (frmActivitySeries), which the calendar's Open Series
''' opens for the selected activity, on the sample database logged on as Alex Reed.
''' </summary>
Public Class ActivitySeriesPrivateActivityTests

    ''' <summary>
    ''' A private activity shows on the series timeline as "[P] Regarding"; moving it there saved
    ''' that text, prefix and all, as its Regarding.
    ''' </summary>
    <Fact>
    Public Sub MovingAPrivateActivityOnTheSeriesTimelineKeepsItsRegarding()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Dim Activity As Act.Framework.Activities.Activity = App.ActFramework.Activities.GetActivityList(Nothing, Nothing, Act.Framework.Activities.ActivityManager.MIN_SMALL_DATE_TIME, Act.Framework.Activities.ActivityManager.MAX_SMALL_DATE_TIME).Cast(Of Act.Framework.Activities.Activity)().First(Function(A) A.Regarding = "Follow up on quote")
            Activity.IsPrivate = True
            Activity.ActivitySeriesAppliedId = Guid.NewGuid()
            Activity.Update()
            Using Series As New frmActivitySeries(App, App.ActFramework, Activity, Nothing, Nothing)
                Series.Show()
                Dim Timeline As Janus.Windows.TimeLine.TimeLine = DirectCast(Series.Controls.Find("SplitContainer1", True)(0), SplitContainer).Panel2.Controls.OfType(Of Janus.Windows.TimeLine.TimeLine)().Single()
                Assert.Equal("[P] Follow up on quote", Timeline.Items(0).Text)
                Timeline.SelectedItems.Add(Timeline.Items(0))

                GetType(frmActivitySeries).GetMethod("TimeLine1_ItemChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Series, New Object() {Timeline, New Janus.Windows.TimeLine.ItemChangeEventArgs()})

                Dim Saved As Act.Framework.Activities.Activity = Gallanex.Common.Classes.Activities.GetActivityByGuid(App.ActFramework, Activity.ActivityId, Act.Framework.Activities.FirstInstanceRestriction.None, True)
                Assert.Equal("Follow up on quote", Saved.Regarding)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
