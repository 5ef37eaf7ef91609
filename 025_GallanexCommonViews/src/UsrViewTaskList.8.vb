' Supplies the task-list control's data queries and its toolbar, menu and panel actions. GetEvents
' turns the row picked in the date-range grid into a start/end window and asks the host's lookup
' service for contacts whose given event field falls inside it. The activity getters pass the
' shared type, priority and user selections, plus three flags read from the preference store, to a
' shared helper, scoped to the host's current contact, company, group or opportunity.
' BindSelectorsAll loads each selector from its own XML preference file. GetEvents and the four
' scoped getters log a failure and return Nothing rather than throw.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Common
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Lookups
Imports Act.Shared
Imports Act.Shared.Collections
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Janus.Data
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.Selector

Imports System.Diagnostics
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32
Imports Gallanex.Common.GridEx
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies

Partial Public Class UsrViewTaskList

    Inherits System.Windows.Forms.UserControl
#Region " Windows Form Designer generated code "

#End Region


    ''' <summary>
    ''' Builds a date window from the key of the selected date-range row and returns the contacts
    ''' whose cFieldDescrip value falls in it; returns Nothing when the range grid has no rows or
    ''' when any step throws.
    ''' </summary>
    Friend Function GetEvents(ByVal cFieldDescrip As ContactFieldDescriptor, ByVal lAnnualEvent As Boolean) As ContactList
        Dim oC As ContactList
        Try
            Dim current As DateTime = DateTime.Now
            Dim current1 As DateTime = DateTime.Now
            Dim str As String = "1/1/1753 12:00:00 AM"
            Dim str1 As String = "1/1/9999 11:59:59 PM"
            ' With nothing selected, the first row is selected so that the key can be read below;
            ' an empty grid ends the call at once with Nothing.
            If Me.GridEXDateRange.SelectedItems.Count = 0 Then
                If Not Me.GridEXDateRange.RowCount = 0 Then
                    Me.GridEXDateRange.SelectedItems.Add(0)
                Else
                    oC = Nothing
                    Return oC
                End If
            End If

            ' Each key maps to an inclusive window whose end is usually one tick before a
            ' midnight, so "Today" on day 10 spans day 10 00:00 through 23:59:59.9999999. A key
            ' not listed leaves both bounds at DateTime.Now, which gives a zero-length window.
            Select Case Me.GridEXDateRange.SelectedItems(0).GetRow.DataRow.key
                Case Is = "All Dates", _
                    ""
                    ' The two literal dates act as open-ended bounds, and a blank key is treated
                    ' the same as "All Dates".
                    current = DateTime.Parse(str)
                    current1 = DateTime.Parse(str1)
                Case Is = "Today"
                    current = DateTime.Today
                    current1 = DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
                Case Is = "Tomorrow"
                    current = DateTime.Today.AddDays(1)
                    current1 = DateTime.Today.AddDays(2).Subtract(New TimeSpan(1))
                Case Is = "Yesterday"
                    current = DateTime.Today.AddDays(-1)
                    current1 = DateTime.Today.Subtract(New TimeSpan(1))
                ' "Past" stops at today's midnight and so leaves out today, while "Today and Past"
                ' runs to the last tick of today.
                Case Is = "Past"
                    current = DateTime.Parse(str)
                    current1 = DateTime.Today
                Case Is = "Future"
                    ' "Future" starts at tomorrow's midnight, so today is left out; "Today and
                    ' Future" below starts at today's midnight instead.
                    current = DateTime.Today.AddDays(1)
                    current1 = DateTime.Parse(str1)
                Case Is = "Today and Future"
                    current = DateTime.Today
                    current1 = DateTime.Parse(str1)
                Case Is = "Today and Past"
                    current = DateTime.Parse(str)
                    current1 = DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
                Case Is = "Today and Next 7 days"
                    current = DateTime.Today
                    ' AddDays(8) minus one tick covers today plus the seven days after it: on day
                    ' 10 the window runs from day 10 00:00 to day 17 23:59:59.9999999.
                    current1 = DateTime.Today.AddDays(8).Subtract(New TimeSpan(1))
                Case Is = "Today and Next 30 days"
                    current = DateTime.Today
                    ' Same pattern with 31: today plus the thirty days that follow.
                    current1 = DateTime.Today.AddDays(31).Subtract(New TimeSpan(1))
                Case Is = "Today and Last 7 days"
                    ' The start is midnight seven days back: if today is day 10, the window starts
                    ' at day 3 00:00.
                    current = DateTime.Today.AddDays(-7)
                    current1 = DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
                Case Is = "Today and Last 30 days"
                    ' Starts at midnight thirty days back and ends at the last tick of today, so
                    ' on day 31 the window begins on day 1.
                    current = DateTime.Today.AddDays(-30)
                    current1 = DateTime.Today.AddDays(1).Subtract(New TimeSpan(1))
                Case Is = "Last Week"
                    ' The week bounds come from the host activity manager, and both are then moved
                    ' back seven days, so the window keeps the length of a week.
                    Me.HostApplication.UIActivityManager.CurrentWeek(current, current1)
                    current = current.AddDays(-7)
                    current1 = current1.AddDays(-7)
                Case Is = "Last Month"
                    ' On 15 March this gives 1 February 00:00 to 28 or 29 February 23:59:59; the
                    ' end is one second, not one tick, before the first of the current month.
                    current = (New DateTime(DateTime.Now.Year, DateTime.Now.Month, 1)).AddMonths(-1)
                    current1 = (New DateTime(DateTime.Now.Year, DateTime.Now.Month, 1)).AddSeconds(-1)
                Case Is = "Current Week"
                    Me.HostApplication.UIActivityManager.CurrentWeek(current, current1)
                Case Is = "Current Month"
                    Me.HostApplication.UIActivityManager.CurrentMonth(current, current1)
                Case Is = "Next Week"
                    Me.HostApplication.UIActivityManager.CurrentWeek(current, current1)
                    current = current.AddDays(7)
                    current1 = current1.AddDays(7)
                Case Is = "Next Month"
                    ' On 15 March this gives 1 April 00:00 through the last tick of 30 April,
                    ' because it counts two months from the first of the current month.
                    current = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(1)
                    current1 = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(2).Subtract(New TimeSpan(1))
                Case Is = "Custom..."
                    Try
                        ' Saved custom bounds are used only when both are non-empty; an empty
                        ' value or a parse failure falls back to the full open-ended span.
                        If (PreferencesTLP.GetValue("CurrentDateRangeStart") <> String.Empty) And (PreferencesTLP.GetValue("CurrentDateRangeEnd") <> String.Empty) Then
                            current = DateTime.Parse(PreferencesTLP.GetValue("CurrentDateRangeStart"))
                            current1 = DateTime.Parse(PreferencesTLP.GetValue("CurrentDateRangeEnd"))
                        Else
                            current = DateTime.Parse(str)
                            current1 = DateTime.Parse(str1)

                        End If
                    Catch ex As Exception
                        current = DateTime.Parse(str)
                        current1 = DateTime.Parse(str1)
                    End Try

            End Select
            ' The lookup takes a collection of field descriptors, so the single field is wrapped
            ' in a one-element array.
            Dim cFieldDescriptors As ContactFieldDescriptor() = New ContactFieldDescriptor() {cFieldDescrip}
            Dim annualEventLookup As AnnualEventLookup = Me.HostFramework.Lookups.LookupAnnualEvent(CType(cFieldDescriptors, ICollection), current, current1)
            ' Contacts are fetched without sort criteria.
            oC = annualEventLookup.GetContacts(DirectCast(Nothing, SortCriteria()))

        Catch ex As Exception
            ' The log entry is tagged with the key of the selected range row.
            LogError.Write(ex, "GetEvents - " + Me.GridEXDateRange.SelectedItems(0).GetRow.DataRow.key)
            oC = Nothing
        End Try
        Return oC
    End Function

    ''' <summary>
    ''' Act's general API for retrieving activities
    ''' </summary>
    ''' <returns>ActivityList</returns>
    ''' <remarks></remarks>
    Friend Function GetActivities() As ActivityList
        ' Both date arguments are DateTime.MinValue. Each flag is True only when its stored
        ' preference text equals "TRUE", so a missing or other value counts as False.
        Return GetActivities(DateTime.MinValue, _
                             DateTime.MinValue, _
                             oDSTasksTypes, _
                             oDSTasksPriorities, _
                             oDSTasksAvailUsers, _
                             PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE", _
                             PreferencesTLP.GetValue("Show Private") = "TRUE", _
                             PreferencesTLP.GetValue("Only Show Timeless") = "TRUE")
    End Function

    ''' <summary>
    ''' Uses the host's current contact. The framework's smallest and largest small-date-time values
    ''' are passed as bounds, so no date narrows the result; the call asks for all first instances,
    ''' no sort field and ascending order. The return type is not declared, so callers receive
    ''' Object.
    ''' </summary>
    Friend Function GetActivitiesforContact()
        Try
            Return Gallanex.Common.Classes.Activities.GetActivitiesForContact(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentContact, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, oDSTasksTypes, oDSTasksPriorities, oDSTasksAvailUsers, PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE", PreferencesTLP.GetValue("Show Private") = "TRUE", PreferencesTLP.GetValue("Only Show Timeless") = "TRUE", FirstInstanceRestriction.All, Nothing, System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforContacts")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same query as GetActivitiesforContact, scoped to the host's current company.
    ''' </summary>
    Friend Function GetActivitiesforCompany()
        Try
            Return Gallanex.Common.Classes.Activities.GetActivitiesforCompany(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentCompany, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, oDSTasksTypes, oDSTasksPriorities, oDSTasksAvailUsers, PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE", PreferencesTLP.GetValue("Show Private") = "TRUE", PreferencesTLP.GetValue("Only Show Timeless") = "TRUE", FirstInstanceRestriction.All, Nothing, System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforCompany")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same query, scoped to the host's current group.
    ''' </summary>
    Friend Function GetActivitiesforGroup()
        Try
            Return Gallanex.Common.Classes.Activities.GetActivitiesforGroup(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentGroup, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, oDSTasksTypes, oDSTasksPriorities, oDSTasksAvailUsers, PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE", PreferencesTLP.GetValue("Show Private") = "TRUE", PreferencesTLP.GetValue("Only Show Timeless") = "TRUE", FirstInstanceRestriction.All, Nothing, System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforGroup")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same query, scoped to the host's current opportunity.
    ''' </summary>
    Friend Function GetActivitiesforOpportunity()
        Try
            Return Gallanex.Common.Classes.Activities.GetActivitiesforOpportunity(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentOpportunity, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, oDSTasksTypes, oDSTasksPriorities, oDSTasksAvailUsers, PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE", PreferencesTLP.GetValue("Show Private") = "TRUE", PreferencesTLP.GetValue("Only Show Timeless") = "TRUE", FirstInstanceRestriction.All, Nothing, System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforOpportunity")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Rebuilds the list through RefreshTaskList so that it follows the newly selected opportunity.
    ''' </summary>
    Private Sub HostApplication_CurrentOpportunityChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshTaskList()
    End Sub

    Private Sub StatusBar1_PanelClick(ByVal sender As Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs)
        Try
            ' Only the panel at index 1 reacts to a click, and its text is handed to the shell to
            ' open; an exception raised while opening it is caught here.
            If (e.StatusBarPanel Is StatusBar.Panels(1)) Then
                System.Diagnostics.Process.Start(StatusBar.Panels(1).Text)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Treats a grid as hierarchical only when its root table has at least one child table and the
    ''' first child table shows at least one visible column. A grid with no root table, or an
    ''' exception, yields False.
    ''' </summary>
    Private Function isHierarchical(ByVal Gridex As Janus.Windows.GridEX.GridEX) As Boolean
        Try
            Dim lHierarchical As Boolean = False
            If Gridex.RootTable Is Nothing = False Then
                If Gridex.RootTable.ChildTables.Count <> 0 Then
                    For Each col As GridEXColumn In Gridex.RootTable.ChildTables(0).Columns
                        If col.Visible = True Then
                            lHierarchical = True
                            Exit For
                        End If
                    Next
                End If
            End If
            Return lHierarchical
        Catch ex As Exception
            LogError.Write(ex, "isHierarchical")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Public entry point for the first binding. It wraps BindSelectorsAll so that an error is
    ''' logged rather than passed to the caller.
    ''' </summary>
    Public Sub BindSelectorsFirstTime()
        Try
            BindSelectorsAll()
        Catch ex As Exception
            LogError.Write(ex, "BindSelectorsFirstTime")
        End Try
    End Sub

    ''' <summary>
    ''' Each binder runs in its own Try, so a failure in one XML file is logged with that file's
    ''' name and the remaining selectors still bind. The order is task options, colour rules,
    ''' priorities, types, events, users and then the date range.
    ''' </summary>
    Friend Sub BindSelectorsAll()
        Try
            BindTaskOptions(PreferencesTLP.xmlFileNameTaskOptions)
        Catch ex As Exception
            LogError.Write(ex, "BindTaskOptions:" & PreferencesTLP.xmlFileNameTaskOptions)
        End Try
        Try
            BindColorsGridEx(PreferencesTLP.xmlFileNameColorRules, True)
        Catch ex As Exception
            LogError.Write(ex, "BindColors:" & PreferencesTLP.xmlFileNameColorRules)
        End Try
        Try
            BindPriorities(PreferencesTLP.xmlFileNameTaskPriorities)
        Catch ex As Exception
            LogError.Write(ex, "BindPriorities:" & PreferencesTLP.xmlFileNameTaskPriorities)
        End Try
        Try
            BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
        Catch ex As Exception
            LogError.Write(ex, "BindTypes:" & PreferencesTLP.xmlFileNameTaskTypes)
        End Try
        Try
            BindEvents(PreferencesTLP.xmlFileNameTaskEvents)
        Catch ex As Exception
            LogError.Write(ex, "BindEvetns:" & PreferencesTLP.xmlFileNameTaskEvents)
        End Try
        Try
            BindAvailUsers(PreferencesTLP.xmlFileNameTaskAvailUsers)
        Catch ex As Exception
            LogError.Write(ex, "BindAvailUser:" & PreferencesTLP.xmlFileNameTaskAvailUsers)
        End Try
        Try
            BindDateRange(PreferencesTLP.xmlFileNameTaskDates, True)
        Catch ex As Exception
            LogError.Write(ex, "BindDateRange:" & PreferencesTLP.xmlFileNameTaskDates)
        End Try
    End Sub

    Public Sub OpenFilters()
        Try
            MessageBox.Show("Not implemeneted yet")
        Catch ex As Exception
            LogError.Write(ex, "OpenFilters")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current preferences, and logs any error instead of raising it.
    ''' </summary>
    Public Sub OpenAbout()
        Try

            SavePreferences()
        Catch ex As Exception
            LogError.Write(ex, "OpenAbout")
        End Try
    End Sub



    Private Sub OpenHelp()
        System.Diagnostics.Process.Start("http://www.vendor.example/Help.aspx")
    End Sub

    ''' <summary>
    ''' Gathers two contact lists, one built from the activities grid and one holding the current
    ''' user's own record, and shows the map form non-modally with both.
    ''' </summary>
    Public Sub OpenMapit()
        Try
            Dim oCL As ContactList
            Dim oCLGridEx As ContactList
            oCLGridEx = Gallanex.Common.Classes.Activities.CreateLookupGridEx(Me.HostApplication, Me.HostFramework, False, Me.usrGridEXActivities.GridExActivities, False, False)
            oCL = HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord)

            Dim form As New frmMapit(Me.HostApplication, Me.HostFramework, oCL, oCLGridEx)
            form.Show()

        Catch ex As Exception
            LogError.Write(ex, "OpenMapit")
        End Try


    End Sub


    Private Sub OpenHelpPDF()
        ' Looks for the help PDF in the plugin folder under the application's startup path and
        ' opens it with its associated program if found.
        Dim helpFile As String = Application.StartupPath & "\\Plugins\Gallanex Computing\" & "Impact Suite.PDF"
        If File.Exists(helpFile) Then
            System.Diagnostics.Process.Start(helpFile)
        Else
            ' When the PDF is missing, the user is told and then offered a file dialog preset to
            ' that folder and file name; a file is opened only if the dialog returns OK, and the
            ' dialog is disposed either way.
            Dim Message As String
            Message = "Help file named 'Gallanex.UI.Impact.v5.pdf' was not found." & vbNewLine & _
            "Please locate it on the next window."
            MessageBox.Show(Message, "Gallanex.UI.Impact.v5.chm", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Dim dlg As New OpenFileDialog
            dlg.DefaultExt = "pdf"
            dlg.InitialDirectory = Application.StartupPath & "\Plugins\Gallanex Computing\"
            dlg.FileName = "Gallanex.UI.Impact.v5.pdf"
            dlg.Filter = "Help Files|*.PDF|All Files| *.*"
            dlg.Title = "Gallanex.UI.Impact.v5.pdf"
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                System.Diagnostics.Process.Start(dlg.FileName)
            End If
            dlg.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Sets the Closed state of every panel in UiPanelManager1 to the given value; any exception is
    ''' thrown again to the caller.
    ''' </summary>
    Private Sub PanelStates(ByVal Closed As Boolean, ByVal PanelManager As UIPanelManager)
        Dim panel As Janus.Windows.UI.Dock.UIPanelBase
        Try
            For Each panel In UiPanelManager1.Panels
                panel.Closed = Closed
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Shows the options dialog modally. If the dialog's date-range row equals the current one, the
    ''' list is refreshed here; otherwise the new row is copied into GridEXDateRange instead. The
    ''' dialog is disposed only after its row has been read.
    ''' </summary>
    Private Sub UiBtnMoreOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiBtnMoreOptions.Click
        Try
            Dim frmselectMultiples As New frmSelectMultiplesTLP(Me, PreferencesTLP)
            frmselectMultiples.ShowDialog()
            If GridEXDateRange.Row = frmselectMultiples.GridEX_DateRange.Row Then
                RefreshTaskListPlus()
            Else
                GridEXDateRange.Row = frmselectMultiples.GridEX_DateRange.Row
            End If
            frmselectMultiples.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "UiBtnMoreOptions_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Print preview is delegated to GridExPrintPreview with the menu's sender and arguments, and
    ''' any error is logged.
    ''' </summary>
    Private Sub mnuPrint_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuPrint.Click
        Try
            GridExPrintPreview(sender, e)
        Catch ex As Exception
            LogError.Write(ex, "UsrViewTaskList:mnuPrint_Click")
        End Try
    End Sub

    Private Sub uiACTToolbar_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) _
    Handles uiTaskListToolbarExtended.CommandClick
        Dim ActivityStatus As String = e.Command.Key
    End Sub

End Class
