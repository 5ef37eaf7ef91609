Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The calendar (UsrViewCalendar) on the sample database, logged on as Alex Reed, made as
''' CalendarTests makes it.
''' </summary>
Public Class CalendarFiltersPanelTests

    ''' <summary>
    ''' Select None in the Filters panel's menu turns its filters off, as Select All turns them
    ''' on: Select None had no branch for the filters and did nothing.
    ''' </summary>
    <Fact>
    Public Sub SelectNoneTurnsTheFiltersOff()
        Dim App As Act.UI.ActApplication = GenericViewTests.LogOn()
        Try
            Using form As New Form
                Dim Calendar As New UsrViewCalendar(App, App.ActFramework, GallanexEnumorators.EntityViewMode.Calendar, GallanexEnumorators.EntityTabMode.None, UsrViewCalendar.ScheduleMode.DayView)
                form.Controls.Add(Calendar)
                form.Show()
                Calendar.HostApplicationAfterLogon()
                Dim Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                Dim PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar = GetType(UsrViewCalendar).GetField("PreferencesCVP", Flags).GetValue(Calendar)
                Dim Filters As New Gallanex.Common.GridEx.Rules
                Dim Row As DataRow = Filters.Tables("Rules").NewRow()
                Row("ID") = 1
                Row("Column2") = "Calls"
                Row("isEnabled") = True
                Filters.Tables("Rules").Rows.Add(Row)
                Filters.WriteXml(PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)
                Calendar.BindFiltersCalendar()
                Dim Command As New Janus.Windows.UI.CommandBars.UICommand("mnuSelectNone")
                Command.Tag = "GridEX_Filters"

                GetType(UsrViewCalendar).GetMethod("SelectNone", Flags).Invoke(Calendar, New Object() {Calendar, New Janus.Windows.UI.CommandBars.CommandEventArgs(Command)})

                Dim Saved As Gallanex.Common.GridEx.Rules = Gallanex.Common.Classes.Activities.LoadCalendarFiltersFromXML(App.ActFramework, PreferencesCVP.xmlFileNameCalendarFilters)
                Assert.False(CBool(Saved.Tables("Rules").Rows(0)("isEnabled")))
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
