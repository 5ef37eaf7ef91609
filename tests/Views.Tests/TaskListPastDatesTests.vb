Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The task list (UsrViewTaskList) as TaskListTests makes it.
''' </summary>
Public Class TaskListPastDatesTests

    ''' <summary>
    ''' With "Past" chosen in its date ranges, the list shows an open activity of yesterday morning.
    ''' </summary>
    <Fact>
    Public Sub PastListsAnActivityOfYesterdayMorning()
        ' The sample data, its open call of Alex Reed moved to yesterday at 9:00.
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        Dim Yesterday As String = Date.Today.AddDays(-1).ToString("yyyy-MM-dd")
        Dim Data As String = IO.File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(TaskListPastDatesTests).Assembly.Location), "sample.xml")) _
            .Replace("<StartTime>2020-03-02T09:00:00</StartTime><EndTime>2020-03-02T09:30:00</EndTime>", "<StartTime>" & Yesterday & "T09:00:00</StartTime><EndTime>" & Yesterday & "T09:30:00</EndTime>")
        Assert.Contains(Yesterday & "T09:00:00", Data)
        IO.File.WriteAllText(File, Data)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Using form As New Form
                Dim TaskList As New UsrViewTaskList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.FullSearch, GallanexEnumorators.EntityTabMode.None, "\Views.Tests-" & Guid.NewGuid().ToString("N") & "\")
                form.Controls.Add(TaskList)
                form.Show()
                TaskList.RefreshTaskListOnly()

                Dim Ranges As Janus.Windows.GridEX.GridEX = DirectCast(TaskList.Controls.Find("GridEXDateRange", True)(0), Janus.Windows.GridEX.GridEX)
                Dim Keys As New List(Of String)
                For Each Row As Janus.Windows.GridEX.GridEXRow In Ranges.GetRows()
                    Keys.Add(CStr(Row.Cells("key").Value))
                Next
                Ranges.SelectedItems.Clear()
                Ranges.SelectedItems.Add(Keys.IndexOf("Past"))
                TaskList.RefreshTaskListOnly()

                Dim Shown As New List(Of String)
                For Each Row As DataRow In TaskList.oDSTasks.Tables("Tasks").Rows
                    Shown.Add(CStr(Row("ACTIVITY Regarding")))
                Next
                Assert.Contains("Follow up on quote", Shown)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
