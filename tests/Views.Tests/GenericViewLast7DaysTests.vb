Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The generic view (usrViewGeneric) on the sample database, as GenericViewTests makes it (the built
''' copy of usrViewGeneric.42).
''' </summary>
Public Class GenericViewLast7DaysTests

    ''' <summary>
    ''' In the task view, away from UTC, "Today and Last 7 days" takes the same (universal) time basis as
    ''' "Today and Last 30 days": it ends where that one ends and starts 23 days after it.
    ''' </summary>
    <Fact>
    Public Sub TaskViewLast7DaysTakesTheTimeBasisOfLast30Days()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim View As usrViewGeneric = GenericViewTests.NewView(App, Gallanex.Common.Classes.ACTData.ACTTableName.CONTACT, "Contact")
                form.Controls.Add(View)
                form.Show()
                View.RefreshList(True)
                App.UIActivityManager.DefaultView()
                Assert.Equal("Act.UI.ITaskView", App.CurrentViewName)

                Dim Ranges As Janus.Windows.GridEX.GridEX = DirectCast(View.Controls.Find("GridEX_DateRange", True)(0), Janus.Windows.GridEX.GridEX)
                Dim GetDate As Reflection.MethodInfo = GetType(usrViewGeneric).GetMethod("GetDateFromUI", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                Dim Range = Function(Key As String) As Date()
                                Dim Index As Integer = Enumerable.Range(0, Ranges.RowCount).First(Function(I) CStr(Ranges.GetRow(I).DataRow.Key) = Key)
                                Ranges.SelectedItems.Clear()
                                Ranges.SelectedItems.Add(Index)
                                Return {CDate(GetDate.Invoke(View, {1})), CDate(GetDate.Invoke(View, {2}))}
                            End Function

                ' Nine hours east of UTC (no summer time), for the two reads only.
                Dim Zone As String = Environment.GetEnvironmentVariable("TZ")
                Dim Last7 As Date(), Last30 As Date()
                Environment.SetEnvironmentVariable("TZ", "Asia/Tokyo")
                TimeZoneInfo.ClearCachedData()
                Try
                    Assert.Equal(TimeSpan.FromHours(9), TimeZoneInfo.Local.BaseUtcOffset)
                    Last7 = Range("Today and Last 7 days")
                    Last30 = Range("Today and Last 30 days")
                Finally
                    Environment.SetEnvironmentVariable("TZ", Zone)
                    TimeZoneInfo.ClearCachedData()
                End Try

                Assert.Equal(Last30(1), Last7(1))
                Assert.Equal(Last30(0).AddDays(23), Last7(0))
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
