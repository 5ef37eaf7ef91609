Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports Act.Framework
Imports Act.Framework.ACTApplication
Imports Act.Framework.Globals.Systems

Imports Act.Framework.Globals
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Microsoft.Win32
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports System.Drawing
Imports System.Windows.Forms
Imports Act.Shared
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Toolkit.Components
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    Private _EntityBindingSource As System.Windows.Forms.BindingSource

#Region "Properties"
#Region "Private Variables"

    ''' <summary>
    ''' Each handler is removed before it is added, so calling this repeatedly leaves one
    ''' subscription per list, not a growing stack. Each list is checked for Nothing on its own, so
    ''' a missing list skips only its own pair.
    ''' </summary>
    Private Sub ACTSortChangedHandlers()
        Try

            If (HostApplication.ApplicationState.CurrentContactList IsNot Nothing) Then RemoveHandler HostApplication.ApplicationState.CurrentContactList.Sorted, AddressOf RefreshContactListSorted
            If (HostApplication.ApplicationState.CurrentCompanyList IsNot Nothing) Then RemoveHandler HostApplication.ApplicationState.CurrentCompanyList.Sorted, AddressOf RefreshCompanyList
            If (HostApplication.ApplicationState.CurrentGroupList IsNot Nothing) Then RemoveHandler HostApplication.ApplicationState.CurrentGroupList.Sorted, AddressOf RefreshGroupList
            If (HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing) Then RemoveHandler HostApplication.ApplicationState.CurrentOpportunities.Sorted, AddressOf RefreshOpportunityList
            If (HostApplication.ApplicationState.CurrentContactList IsNot Nothing) Then AddHandler HostApplication.ApplicationState.CurrentContactList.Sorted, AddressOf RefreshContactListSorted
            If (HostApplication.ApplicationState.CurrentCompanyList IsNot Nothing) Then AddHandler HostApplication.ApplicationState.CurrentCompanyList.Sorted, AddressOf RefreshCompanyList
            If (HostApplication.ApplicationState.CurrentGroupList IsNot Nothing) Then AddHandler HostApplication.ApplicationState.CurrentGroupList.Sorted, AddressOf RefreshGroupList
            If (HostApplication.ApplicationState.CurrentOpportunities IsNot Nothing) Then AddHandler HostApplication.ApplicationState.CurrentOpportunities.Sorted, AddressOf RefreshOpportunityList

        Catch ex As Exception
            LogError.Write(ex, "ACTSortChangedHandlers")
        End Try
    End Sub

    Private Sub ACTMenuDefineFields()

        'check that a command is called only when the UserControl is Visible
        If Not Me.Visible Then Exit Sub

       
    End Sub
#End Region


#End Region

#Region "Methods"

#Region "Public Methods"
#Region "GetDateFromUI"
    ''' <summary>
    ''' iDateType 1 returns the start of the chosen range and 2 returns the end. Any other value, or
    ''' an exception caught below, gives the default Date rather than a range bound.
    ''' </summary>
    Friend Function GetDateFromUI(ByVal iDateType As Integer) As Date
        'This function takes the value in the Date Range Combo Box and returns a valid date (start and end).
        'This function does not refresh the list data.
        Try
            ' Both bounds start at the current moment. If the selected key matches none of the
            ' branches, the result is this instant for both start and end.
            Dim dtStartDate As Date = Date.Now 'Initialise to Today's date just to avoid the bug if the Combo Box items get messed up
            Dim dtEndDate As DateTime = Date.Now
            Dim sDateRange As String
            ' With nothing selected but rows present, the first row is selected. An empty
            ' date-range grid falls through to the default bounds.
            If Me.GridEX_DateRange.SelectedItems.Count = 0 AndAlso Me.GridEX_DateRange.RowCount <> 0 Then Me.GridEX_DateRange.SelectedItems.Add(0)
            Dim sMinStartDate As String = HostFramework.Activities.MIN_SMALL_DATE_TIME
            Dim sMaxEndDate As String = HostFramework.Activities.MAX_SMALL_DATE_TIME

            If Me.GridEX_DateRange.SelectedItems.Count <> 0 Then


                sDateRange = Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString

                ' An empty key is treated like "All Dates", giving the widest range the framework
                ' allows.
                If sDateRange = "All Dates" OrElse sDateRange = "" Then
                    dtStartDate = Date.Parse(sMinStartDate)
                    dtEndDate = Date.Parse(sMaxEndDate)
                ElseIf sDateRange = "Today" Then
                    'If we are in the task view then we procedure the Local date and time is important)
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso (PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME") Then
                        dtStartDate = Date.Today.ToUniversalTime
                        ' The end is the start of today plus one day minus one tick. For example,
                        ' at UTC+2 local midnight becomes 22:00 UTC the previous day, and the end
                        ' is 21:59:59.9999999 UTC.
                        dtEndDate = Date.Today.ToUniversalTime.AddDays(1).Subtract(New TimeSpan(1))
                    Else
                        dtStartDate = Date.Today
                        dtEndDate = Date.Today.AddDays(1).Subtract(New TimeSpan(1)) 'adds 24 hours and minuses 1 tick to get the end of today
                    End If


                ElseIf sDateRange = "Tomorrow" Then
                    'If we are in the task view then we procedure the Local date and time is important)
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso (PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME") Then
                        dtStartDate = Date.Today.AddDays(1).ToUniversalTime
                        dtEndDate = Date.Today.ToUniversalTime.AddDays(2).Subtract(New TimeSpan(1)) 'adds 48 hours and minuses 1 tick to get the end of tomorrow
                    Else
                        dtStartDate = Date.Today.AddDays(1)
                        dtEndDate = Date.Today.AddDays(2).Subtract(New TimeSpan(1)) 'adds 48 hours and minuses 1 tick to get the end of tomorrow
                    End If


                ElseIf sDateRange = "Yesterday" Then
                    'If we are in the task view then we procedure the Local date and time is important)
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso (PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME") Then
                        dtStartDate = Date.Today.AddDays(-1).ToUniversalTime
                        dtEndDate = Date.Today.ToUniversalTime.Subtract(New TimeSpan(1))

                    Else
                        dtStartDate = Date.Today.AddDays(-1)
                        dtEndDate = Date.Today.Subtract(New TimeSpan(1))

                    End If
                ElseIf sDateRange = "Past" Then
                    'If we are in the task view then we procedure the Local date and time is important)
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso (PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME") Then
                        dtStartDate = Date.Parse(sMinStartDate)
                        ' The end is the start of today, not the last tick of yesterday.
                        dtEndDate = Date.Today.ToUniversalTime

                    Else
                        dtStartDate = Date.Parse(sMinStartDate)
                        dtEndDate = Date.Today
                    End If
                ElseIf sDateRange = "Future" Then
                    'If we are in the task view then we procedure the Local date and time is important)
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso (PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME") Then
                        dtStartDate = Date.Today.AddDays(1).ToUniversalTime
                        dtEndDate = Date.Parse(sMaxEndDate)

                    Else
                        dtStartDate = Date.Today.AddDays(1)
                        dtEndDate = Date.Parse(sMaxEndDate)

                    End If
                ElseIf sDateRange = "Today and Future" Then
                    'If we are in the task view then we procedure the Local date and time is important)
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso (PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME") Then
                        dtStartDate = Date.Today.ToUniversalTime
                        dtEndDate = Date.Parse(sMaxEndDate)

                    Else
                        dtStartDate = Date.Today
                        dtEndDate = Date.Parse(sMaxEndDate)

                    End If
                ElseIf sDateRange = "Today and Past" Then
                    'If we are in the task view then we procedure the Local date and time is important)
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso (PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME") Then
                        dtStartDate = Date.Parse(sMinStartDate)
                        dtEndDate = Date.Today.ToUniversalTime.AddDays(1).Subtract(New TimeSpan(1)) 'adds 24 hours and minuses 1 tick to get the end of today

                    Else
                        dtStartDate = Date.Parse(sMinStartDate)
                        dtEndDate = Date.Today.AddDays(1).Subtract(New TimeSpan(1)) 'adds 24 hours and minuses 1 tick to get the end of today

                    End If
                ElseIf sDateRange = "Today and Next 7 days" Then
                    'I don't think that including yesterday where the local time is ahead of the universal time in favour of the local time
                    'and capturing all of tomorrow where the start time is only just past midnight creates the right result.
                    'For this reason, and for consistency, I have changed the little timezone condition here (and where it's applicable throughout the code).
                    'Account for difference between local time and universal time.
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso (PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME") Then
                        dtStartDate = Date.Today.ToUniversalTime
                        ' Adding eight days minus a tick covers today plus seven full days. If
                        ' today is the 10th, the end is the 17th at 23:59:59.9999999.
                        dtEndDate = Date.Today.ToUniversalTime.AddDays(8).Subtract(New TimeSpan(1))
                    Else
                        dtStartDate = Date.Today
                        dtEndDate = Date.Today.AddDays(8).Subtract(New TimeSpan(1))
                    End If


                ElseIf sDateRange = "Today and Next 30 days" Then
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso (PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME") Then
                        dtStartDate = Date.Today.ToUniversalTime
                        ' Adding 31 days minus a tick covers today plus thirty full days.
                        dtEndDate = Date.Today.ToUniversalTime.AddDays(31).Subtract(New TimeSpan(1))
                    Else
                        dtStartDate = Date.Today
                        dtEndDate = Date.Today.AddDays(31).Subtract(New TimeSpan(1))
                    End If


                ElseIf sDateRange = "Today and Last 7 days" Then
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso (PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME") Then
                        dtStartDate = Date.Today.ToUniversalTime.AddDays(-7)
                        dtEndDate = Date.Today.ToUniversalTime.AddDays(1).Subtract(New TimeSpan(1))
                    Else
                        dtStartDate = Date.Today.AddDays(-7)
                        dtEndDate = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                    End If

                ElseIf sDateRange = "Today and Last 30 days" Then
                    If HostApplication.CurrentViewName = "Act.UI.ITaskView" AndAlso (PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField").ToUpper <> "START_DATE_TIME") Then
                        ' Starting at midnight thirty days back includes that whole day.
                        dtStartDate = Date.Today.ToUniversalTime.AddDays(-30)
                        dtEndDate = Date.Today.ToUniversalTime.AddDays(1).Subtract(New TimeSpan(1))
                    Else
                        dtStartDate = Date.Today.AddDays(-30)
                        dtEndDate = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                    End If


                ElseIf sDateRange = "Last Week" Then
                    ' CurrentWeek fills both dates by reference. The week is then moved back seven
                    ' days while keeping its length.
                    Call HostApplication.UIActivityManager.CurrentWeek(dtStartDate, dtEndDate)
                    dtStartDate = dtStartDate.AddDays(-7)
                    dtEndDate = dtEndDate.AddDays(-7)

                ElseIf sDateRange = "Last Month" Then
                    ' New Date drops the time of day. On the 15th of March this gives 1 February
                    ' 00:00:00 to the end of February at 23:59:59. In January, AddMonths rolls
                    ' back to December of the previous year.
                    dtStartDate = (New Date(Date.Now.Year, Date.Now.Month, 1)).AddMonths(-1)
                    dtEndDate = (New Date(Date.Now.Year, Date.Now.Month, 1)).AddSeconds(-1)

                ElseIf sDateRange = "Current Week" Then
                    Call HostApplication.UIActivityManager.CurrentWeek(dtStartDate, dtEndDate)

                ElseIf sDateRange = "Current Month" Then
                    Call HostApplication.UIActivityManager.CurrentMonth(dtStartDate, dtEndDate)

                ElseIf sDateRange = "Next Week" Then
                    Call HostApplication.UIActivityManager.CurrentWeek(dtStartDate, dtEndDate)
                    dtStartDate = dtStartDate.AddDays(7)
                    dtEndDate = dtEndDate.AddDays(7)

                ElseIf sDateRange = "Next Month" Then
                    ' In December this becomes 1 January of the next year. The end is the last
                    ' tick of the month after the current one.
                    dtStartDate = (New Date(Date.Today.Year, Date.Today.Month, 1)).AddMonths(1) 'This is the first day of the next month.
                    dtEndDate = (New Date(Date.Today.Year, Date.Today.Month, 1)).AddMonths(2).Subtract(New TimeSpan(1))

                ElseIf sDateRange = "Custom..." Then
                    'Try to sense somethign in the preferences table for the custom range
                    Try

                        ' A custom range is used only when both the start and end preferences are
                        ' non-empty. Otherwise the full allowed range applies.
                        If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeStart") <> String.Empty And PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeEnd") <> String.Empty Then
                            dtStartDate = Date.Parse(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeStart"))
                            ' The stored end is a day value, so one day minus one second is added
                            ' to include the whole end day. A stored end D becomes D at 23:59:59.
                            dtEndDate = Date.Parse(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeEnd")).AddDays(1).AddSeconds(-1)
                        Else
                            dtStartDate = Date.Parse(sMinStartDate)
                            dtEndDate = Date.Parse(sMaxEndDate)
                        End If

                    Catch ex As Exception
                        ' A preference that cannot be parsed falls back to the full range instead
                        ' of failing the whole lookup.
                        dtStartDate = Date.Parse(sMinStartDate)
                        dtEndDate = Date.Parse(sMaxEndDate)
                    End Try
                Else
                    'do nothing
                End If

            End If
            Select Case iDateType
                Case 1
                    'Return the start date
                    Return dtStartDate

                Case 2
                    'Return the end date
                    Return dtEndDate
                ' Nothing here is the default Date value, not a null reference.
                Case Else
                    Return Nothing
            End Select
        Catch ex As Exception
            LogError.Write(ex, "GetDates - " + GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key)
        End Try
    End Function

#End Region

#Region "Sub Entities"


    Public Sub SubItemSave()
        'This Sub is called from the callback of the new EntityUserControl.  It saves changes to the db.
        Try
            Select Case HostTableName
                Case ACTTableName.blank
                Case ACTTableName.Contact
                Case ACTTableName.Company
                Case ACTTableName.Group
                Case ACTTableName.Opportunity
                Case ACTTableName.Mailout
            End Select
        Catch ex As Exception
            LogError.Write(ex, "SubItemSave")
        End Try
    End Sub

    ''' <summary>
    ''' This overload handles the sub-entity table. The other table names reach no action.
    ''' </summary>
    Public Sub SubItemSave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Cursor.Current = Cursors.WaitCursor
            Select Case HostTableName
                Case ACTTableName.blank
                Case ACTTableName.SubEntity
                    ' Both the editor and a current bound record must exist. Otherwise nothing is
                    ' validated or saved.
                    If usrSubEntityItemEditGallanex IsNot Nothing AndAlso EntityBindingSource.Current IsNot Nothing Then

                        'First we need to retreive the sub item user control and handle the localized save
                        DirectCast(usrSubEntityItemEditGallanex, ContainerControl).Validate()

                        'Then we can check the state of the entity and call the Save on the EntityObject by conditionally determining if the sub entity should be saved
                        Dim im As MutableEntity = DirectCast(EntityBindingSource.Current, CustomSubEntityGallanex)
                        ' Records in any other state, such as unchanged ones, are not saved.
                        If im.State = EntityState.New Or im.State = EntityState.Modified Or im.State = EntityState.Deleted Then
                            ' The grid row is refreshed only when SaveChanges reports success, so
                            ' a failed save leaves the row as it was.
                            If usrSubEntityItemEditGallanex.SaveChanges(True) Then RefreshRow(Me.usrGridExGeneric.GridEX.Row)
                        End If
                    End If
            End Select
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "SubItemSave:Sender")
        End Try
    End Sub


#End Region
#End Region
#End Region

End Class
