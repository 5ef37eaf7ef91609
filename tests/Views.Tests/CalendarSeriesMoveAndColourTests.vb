Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The calendar (UsrViewCalendar) and its activity series window (frmActivitySeries) on the
''' sample database, logged on as Alex Reed.
''' </summary>
Public Class CalendarSeriesMoveAndColourTests

    ''' <summary>
    ''' An item moved on the series timeline saves its own activity: the window saved the item
    ''' under the pointer, or else the selected one, so the moved activity kept its old time.
    ''' </summary>
    <Fact>
    Public Sub MovingAnItemOnTheSeriesTimelineSavesThatItem()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Dim Series As Guid = Guid.NewGuid()
            Dim Two As Act.Framework.Activities.Activity() = App.ActFramework.Activities.GetActivityList(Nothing, Nothing, Act.Framework.Activities.ActivityManager.MIN_SMALL_DATE_TIME, Act.Framework.Activities.ActivityManager.MAX_SMALL_DATE_TIME).Cast(Of Act.Framework.Activities.Activity)().Take(2).ToArray()
            For Each Activity As Act.Framework.Activities.Activity In Two
                Activity.ActivitySeriesAppliedId = Series
                Activity.Update()
            Next
            Using Window As New frmActivitySeries(App, App.ActFramework, Two(0), Nothing, Nothing)
                Window.Show()
                Dim Timeline As Janus.Windows.TimeLine.TimeLine = DirectCast(Window.Controls.Find("SplitContainer1", True)(0), SplitContainer).Panel2.Controls.OfType(Of Janus.Windows.TimeLine.TimeLine)().Single()
                Dim Moved As Janus.Windows.TimeLine.TimeLineItem = Timeline.Items.Cast(Of Janus.Windows.TimeLine.TimeLineItem)().Single(Function(I) I.Tag.ActivityId = Two(1).ActivityId)
                Timeline.SelectedItems.Add(Timeline.Items.Cast(Of Janus.Windows.TimeLine.TimeLineItem)().Single(Function(I) I.Tag.ActivityId = Two(0).ActivityId))
                Dim NewStart As Date = Moved.StartTime.AddDays(1)
                Moved.EndTime = Moved.EndTime.AddDays(1)
                Moved.StartTime = NewStart

                GetType(frmActivitySeries).GetMethod("TimeLine1_ItemChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Window, New Object() {Timeline, New Janus.Windows.TimeLine.ItemChangeEventArgs() With {.Item = Moved}})

                Dim Saved As Act.Framework.Activities.Activity = Gallanex.Common.Classes.Activities.GetActivityByGuid(App.ActFramework, Two(1).ActivityId, Act.Framework.Activities.FirstInstanceRestriction.None, True)
                Assert.Equal(NewStart, Saved.OccurTime)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Binding the calendar's selectors again, as the settings window's OK does, replaces the
    ''' schedule's colour conditions: it added them again, so a rule turned off there kept
    ''' colouring the schedule.
    ''' </summary>
    <Fact>
    Public Sub BindingTheSelectorsAgainKeepsOneSetOfColourConditions()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim Calendar As New UsrViewCalendar(App, App.ActFramework, GallanexEnumorators.EntityViewMode.Calendar, GallanexEnumorators.EntityTabMode.None, UsrViewCalendar.ScheduleMode.MonthView)
                form.Controls.Add(Calendar)
                form.Show()
                Calendar.HostApplicationAfterLogon()
                Dim Schedule As Janus.Windows.Schedule.Schedule = DirectCast(Calendar.Controls.Find("Schedule1", True)(0), Janus.Windows.Schedule.Schedule)
                Calendar.RefreshCalendar()
                Calendar.BindSelectorsAll()
                Dim Count As Integer = Schedule.FormatConditions.Count
                Assert.NotEqual(0, Count)

                Calendar.BindSelectorsAll()

                Assert.Equal(Count, Schedule.FormatConditions.Count)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
