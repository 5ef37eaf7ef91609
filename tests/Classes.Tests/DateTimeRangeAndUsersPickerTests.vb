Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>The date-time range picker of the activity form and the users picker.</summary>
Public Class DateTimeRangeAndUsersPickerTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    Private Shared Function Review(ByVal Framework As Act.Framework.ActFramework) As Act.Framework.Activities.Activity
        Return Framework.Activities.GetActivityList(Nothing, Nothing, Act.Framework.Activities.ActivityManager.MIN_SMALL_DATE_TIME, Act.Framework.Activities.ActivityManager.MAX_SMALL_DATE_TIME).Cast(Of Act.Framework.Activities.Activity)().First(Function(A) A.Regarding = "Quarterly review")
    End Function

    ''' <summary>Focus leaving one of the range's boxes, as the form raises it.</summary>
    Private Shared Sub Leave(ByVal Range As Control, ByVal Box As String)
        GetType(Control).GetMethod("OnValidating", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Range.Controls.Find(Box, True)(0), {New System.ComponentModel.CancelEventArgs()})
    End Sub

    ''' <summary>On a 24-hour clock, a start typed as "1430" sets the activity to start at 14:30.</summary>
    <Fact>
    Sub AFourDigitStartTimeIsTakenOnA24HourClock()
        Dim Culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Try
            Using App As Act.UI.ActApplication = LogOn(), Range As New CustomControls.DateTimePickerRange
                Dim Activity As Act.Framework.Activities.Activity = Review(App.ActFramework)
                Range.Activity = Activity
                Range.AddHandles()
                Range.Controls.Find("cboStartTime", True)(0).Text = "1430"
                Leave(Range, "cboStartTime")
                Assert.Equal(New TimeSpan(14, 30, 0), Activity.OccurTime.TimeOfDay)
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ''' <summary>Clicking the only selected user again leaves no user chosen, and OK can no longer be pressed.</summary>
    <Fact>
    Sub OkIsOffOnceTheLastUserIsDeselected()
        Using Users As New frmUsers
            Dim List As ListBox = CType(Users.Controls.Find("lstUsers", True)(0), ListBox)
            List.Items.AddRange({"Alex Reed", "Lee Chan"})
            List.SetSelected(0, True)
            List.SetSelected(0, False)
            Assert.False(Users.Controls.Find("uiBtnOK", True)(0).Enabled)
        End Using
    End Sub

End Class
