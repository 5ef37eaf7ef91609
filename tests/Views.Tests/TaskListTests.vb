Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The task list (UsrViewTaskList) on the sample database, logged on as Alex Reed: with "All Dates"
''' chosen in its date ranges it lists the logged-on user's open sample activities (the user filter
''' holds only that user at first; cleared ones stay out).
''' </summary>
Public Class TaskListTests

    Private Shared Function LogOn() As Act.UI.ActApplication
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(TaskListTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Return App
    End Function

    Private Shared Function Grid(ByVal Parent As Control, ByVal Name As String) As Janus.Windows.GridEX.GridEX
        Return DirectCast(Parent.Controls.Find(Name, True)(0), Janus.Windows.GridEX.GridEX)
    End Function

    <Fact>
    Public Sub TaskListShowsTheUsersOpenSampleActivities()
        Dim App As Act.UI.ActApplication = LogOn()
        Try
            Using form As New Form
                Dim TaskList As New UsrViewTaskList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.FullSearch, GallanexEnumorators.EntityTabMode.None, "\Views.Tests-" & Guid.NewGuid().ToString("N") & "\")
                form.Controls.Add(TaskList)
                form.Show()
                TaskList.RefreshTaskListOnly()

                Dim Ranges As Janus.Windows.GridEX.GridEX = Grid(TaskList, "GridEXDateRange")
                Dim Keys As New List(Of String)
                For Each Row As Janus.Windows.GridEX.GridEXRow In Ranges.GetRows()
                    Keys.Add(CStr(Row.Cells("key").Value))
                Next
                Ranges.SelectedItems.Clear()
                Ranges.SelectedItems.Add(Keys.IndexOf("All Dates"))
                TaskList.RefreshTaskListOnly()

                ' The activity grid's rows are those of the list's Tasks table.
                Dim Shown As New List(Of String)
                For Each Row As DataRow In TaskList.oDSTasks.Tables("Tasks").Rows
                    Shown.Add(CStr(Row("ACTIVITY Regarding")))
                Next
                Assert.Equal(New String() {"Follow up on quote"}, Shown.ToArray())
                Assert.Equal(Shown.Count, Grid(TaskList, "GridExActivities").RecordCount)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Attach to › Contacts on a selected row, a contact ticked in the picker and OK with its preset Replace: the row's
    ''' activity is with that contact alone (Replace changed nothing).
    ''' </summary>
    <Fact>
    Public Sub AttachToContactsReplacesTheRowsContacts()
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(TaskListTests).Assembly.Location), "sample.xml"), File)
        Dim App As New Act.UI.ActApplication
        App.Show()
        App.Logon(File, "Alex Reed", "")
        Try
            Using form As New Form, Picker As New Timer With {.Interval = 150}
                Dim TaskList As New UsrViewTaskList(App, App.ActFramework, GallanexEnumorators.EntityViewMode.FullSearch, GallanexEnumorators.EntityTabMode.None, "\Views.Tests-" & Guid.NewGuid().ToString("N") & "\")
                form.Controls.Add(TaskList)
                form.Show()
                TaskList.RefreshTaskListOnly()
                Dim Ranges As Janus.Windows.GridEX.GridEX = Grid(TaskList, "GridEXDateRange")
                Ranges.SelectedItems.Clear()
                Ranges.SelectedItems.Add(Ranges.GetRows().ToList().FindIndex(Function(R) CStr(R.Cells("key").Value) = "All Dates"))
                TaskList.RefreshTaskListOnly()
                Grid(TaskList, "GridExActivities").SelectedItems.Add(0)

                AddHandler Picker.Tick, Sub()
                                            Dim Dialog As Act.UI.Contacts.ContactPickerDialog = Application.OpenForms.OfType(Of Act.UI.Contacts.ContactPickerDialog)().FirstOrDefault(Function(F) F.Visible)
                                            If Dialog Is Nothing Then Return
                                            Picker.Stop()
                                            Dim List As CheckedListBox = DirectCast(Dialog.Controls.Find("contacts", True)(0), CheckedListBox)
                                            List.SetItemChecked(List.Items.IndexOf("Pat Nguyen"), True)
                                            Dialog.DialogResult = DialogResult.OK
                                        End Sub
                Picker.Start()
                ' The command as the row's context menu raises it (the stand-in's context menu shows no sub-menus).
                Dim Manager As Janus.Windows.UI.CommandBars.UICommandManager = GetType(UsrViewTaskList).GetProperty("UiCommandManager1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(TaskList)
                GetType(UsrViewTaskList).GetMethod("UiCommandManager1_CommandClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(TaskList, New Object() {Manager, New Janus.Windows.UI.CommandBars.CommandEventArgs(Manager.Commands("mnuAttachToContact"))})

                Dim Row As DataRow = TaskList.oDSTasks.Tables("Tasks").Rows(0)
                Assert.Equal("Follow up on quote", CStr(Row("ACTIVITY Regarding")))
                Assert.Equal("Pat Nguyen", DirectCast(Row("ACTActivity"), Act.Framework.Activities.Activity).ScheduledWith)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
