Imports System.IO
Imports System.Reflection
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The edit and bulk-change forms (frmActivityChange, frmHistoryChange),
''' over a working copy of the sample data.
''' </summary>
Public Class EditAndChangeFormsTests

    ''' <summary>Logs the host on to a working copy of the sample data.</summary>
    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    ''' <summary>
    ''' The bulk change of activities with the date ticked: the 14:00-15:00 review moved to today ends
    ''' at 15:00 today, an hour after its start, not at 01:00.
    ''' </summary>
    <Fact>
    Public Sub ActivityChangeEndsTheOriginalLengthAfterTheChosenStart()
        Using App As Act.UI.ActApplication = LogOn()
            Dim Review As Act.Framework.Activities.Activity = Activities.GetActivityByGuid(App.ActFramework, New Guid("00000000-0000-0000-0006-000000000002"), Act.Framework.Activities.FirstInstanceRestriction.All, False)
            Using Change As New frmActivityChange(App, App.ActFramework, Review)
                Assert.Equal(Date.Today.AddHours(14), Change.SelectedStartDate)
                Assert.Equal(Date.Today.AddHours(15), Change.SelectedEndDate)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The bulk change of histories with the date ticked: a 09:00-09:45 history given 14:30 in the time
    ''' box starts at 14:30 and ends at 15:15.
    ''' </summary>
    <Fact>
    Public Sub HistoryChangeTakesTheTimeFromTheTimeBox()
        Using App As Act.UI.ActApplication = LogOn()
            Dim Framework As Act.Framework.ActFramework = App.ActFramework
            Dim Lee As Act.Framework.Contacts.Contact = Framework.Contacts.GetContactsByID(Nothing, {New Guid("00000000-0000-0000-0002-000000000004")})(0)
            Dim Day As New Date(2024, 5, 6)
            Dim Call1 As Act.Framework.Histories.History = Framework.Histories.CreateHistory(Lee, Guid.Empty, Framework.Histories.GetHistoryType("Call Completed"), False, Day.AddHours(9), Day.AddHours(9).AddMinutes(45), "Price check", "")
            Using Change As New frmHistoryChange(App, Framework, Call1)
                Dim TimeBox As Object = GetType(frmHistoryChange).GetProperty("CalcboTime", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Change)
                TimeBox.GetType().GetProperty("Value").SetValue(TimeBox, Day.AddHours(14).AddMinutes(30))

                Assert.Equal(Day.AddHours(14).AddMinutes(30), Change.SelectedStartDate)
                Assert.Equal(Day.AddHours(15).AddMinutes(15), Change.SelectedEndDate)
            End Using
        End Using
    End Sub

End Class
