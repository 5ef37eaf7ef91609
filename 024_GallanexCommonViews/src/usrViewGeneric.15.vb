#Region "Imports"

Imports Act.UI
Imports Act.Framework

Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit

#End Region

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region "Declarations"



#End Region

#Region "Gallanex Views Date Subs"
    ''' <summary>
    ''' Returns the start or end date of the date range selected in the date range grid.
    ''' Will return a Null date value if the date type is not valid or if an error occurs.
    ''' </summary>
    ''' <param name="iDateType">1=Start Date, 2=End Date</param>
    Friend Function GetDateFromUI(ByVal iDateType As Integer) As Date
        Try
            Dim dteEnd As DateTime = Date.Now
            Dim dteStart As DateTime = Date.Now

            'Default text values for dates, will be updated later if not using these
            Dim strStartDate As String = "1753-01-01T00:00:00"
            Dim strEndDate As String = "9999-01-01T23:59:59"

            '************************************
            'Custom Code Section
            If GridEX_DateRange.SelectedItems.Count = 0 Then
                ' With no selection, the first row is selected so a range is still resolved. With
                ' an empty grid, start and end both stay at the current time.
                If GridEX_DateRange.RowCount <> 0 Then
                    'Force the select
                    GridEX_DateRange.SelectedItems.Add(0)
                End If
            End If
            'End Custom Code Section
            '***************************************

            If GridEX_DateRange.SelectedItems.Count <> 0 Then
                ' A key not matched below leaves start and end at the current time.
                Dim strListName As String = GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString
                'The first three choices have absolute dates, so they are handled differently
                If strListName = "All Dates" OrElse strListName = "" Then
                    dteStart = DateTime.Parse(strStartDate)
                    dteEnd = DateTime.Parse(strEndDate)
                ElseIf strListName = "Today" Then
                    dteStart = Date.Today
                    ' End is one tick before tomorrow's midnight, the last tick of today. For 10
                    ' June that is 10 June 23:59:59.9999999.
                    dteEnd = Date.Today.AddDays(1) - New TimeSpan(1)
                ElseIf strListName = "Tomorrow" Then
                    dteStart = Date.Today.AddDays(1)
                    dteEnd = Date.Today.AddDays(2) - New TimeSpan(1)
                ElseIf strListName = "Yesterday" Then
                    dteStart = Date.Today.AddDays(-1)
                    dteEnd = Date.Today - New TimeSpan(1)
                    'Past thru Today and Today thru Future are the same.  When using the date range control, these choices in .NET end up with
                    'absolute date start & enddate
                ElseIf strListName = "Past" Then
                    dteStart = DateTime.Parse(strStartDate)
                    ' Past ends at midnight at the start of today, so today itself is excluded.
                    dteEnd = Date.Today
                ElseIf strListName = "Future" Then
                    ' Future starts at midnight tomorrow, so today is excluded.
                    dteStart = Date.Today.AddDays(1)
                    dteEnd = DateTime.Parse(strEndDate)
                ElseIf strListName = "Today and Future" Then
                    dteStart = Date.Today
                    dteEnd = DateTime.Parse(strEndDate)
                ElseIf strListName = "Today and Past" Then
                    dteStart = DateTime.Parse(strStartDate)
                    dteEnd = Date.Today.AddDays(1) - New TimeSpan(1)
                ElseIf strListName = "Today and Next 7 days" Then
                    dteStart = Date.Today
                    dteEnd = Date.Today.AddDays(8) - New TimeSpan(1)
                ElseIf strListName = "Today and Next 30 days" Then
                    dteStart = Date.Today
                    dteEnd = Date.Today.AddDays(31) - New TimeSpan(1)
                ElseIf strListName = "Today and Last 7 days" Then
                    ' Start is midnight seven days back. For 10 June the start is
                    ' 3 June 00:00:00 and the end is the last tick of 10 June.
                    dteStart = Date.Today.AddDays(-7)
                    dteEnd = Date.Today.AddDays(1) - New TimeSpan(1)
                ElseIf strListName = "Today and Last 30 days" Then
                    ' Same pattern with 30 days. For 10 June the start is 11 May 00:00:00.
                    dteStart = Date.Today.AddDays(-30)
                    dteEnd = Date.Today.AddDays(1) - New TimeSpan(1)

                    'The following uses the DateRange functional to determine the absolute dates start & enddate
                ElseIf strListName = "Last Week" Then

                    ' The host's current-week bounds are shifted back seven days.
                    HostApplication.UIActivityManager.CurrentWeek(dteStart, dteEnd)

                    dteStart = dteStart.AddDays(-7)
                    dteEnd = dteEnd.AddDays(-7)

                ElseIf strListName = "Last Month" Then
                    dteStart = New DateTime(DateTime.Now.Year, DateTime.Now.Month, 1).AddMonths(-1)
                    ' End is one second, not one tick, before the first of this month. In March it
                    ' is the last day of February at 23:59:59.
                    dteEnd = New DateTime(DateTime.Now.Year, DateTime.Now.Month, 1).AddSeconds(-1)
                ElseIf strListName = "Current Week" Then
                    HostApplication.UIActivityManager.CurrentWeek(dteStart, dteEnd)
                ElseIf strListName = "Current Month" Then
                    HostApplication.UIActivityManager.CurrentMonth(dteStart, dteEnd)

                ElseIf strListName = "Next Week" Then
                    ' The host's current-week bounds are shifted forward seven days.
                    HostApplication.UIActivityManager.CurrentWeek(dteStart, dteEnd)
                    dteStart = dteStart.AddDays(7)
                    dteEnd = dteEnd.AddDays(7)
                ElseIf strListName = "Next Month" Then
                    dteStart = New DateTime(Date.Today.Year, Date.Today.Month, 1).AddMonths(1)
                    ' One tick before the first of the month after next, so the end falls on next
                    ' month's last tick. In January it is 28 or 29 February 23:59:59.9999999.
                    dteEnd = New DateTime(Date.Today.Year, Date.Today.Month, 1).AddMonths(2) - New TimeSpan(1)

                    'The following should use the PreferenceData object.
                    ' Dates will be stored only for the 'Custom...' items,
                    ' but will store both START & END date strings in ONE preference,
                    ' as either date used only in conjunction with the other.
                ElseIf strListName = "Custom..." Then
                    Try
                        ' And (not AndAlso) always reads both preferences. Both must be non-empty,
                        ' or the full default range is used.
                        If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeStart") <> String.Empty And PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeEnd") <> String.Empty Then
                            dteStart = Date.Parse(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeStart"))
                            dteEnd = Date.Parse(PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRangeEnd"))
                        Else
                            dteStart = Date.Parse(strStartDate)
                            dteEnd = Date.Parse(strEndDate)
                        End If
                    Catch ex As Exception
                        'While in Design mode, this 'Error' is normal, catch the error
                        dteStart = Date.Parse(strStartDate)
                        dteEnd = Date.Parse(strEndDate)
                    End Try
                End If

            End If

            'Setup to return Start(1) or End(2) Date  
            Select Case iDateType
                ' Any value other than 1 or 2 returns Nothing, which for a Date is 1/1/0001.
                Case 1
                    Return dteStart
                Case 2
                    Return dteEnd
                Case Else
                    'Bad value, should not be here.
                    Return Nothing
            End Select


        Catch ex As Exception
            LogError.Write(ex, "GetDates - " + Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key)
        End Try
        ' Reached only after an exception. It returns 1/1/0001.
        Return Nothing
    End Function


#End Region


    Sub SubItemSave()
        Try
            Select Case HostTableName
                Case ACTTableName.Contact
                Case ACTTableName.Accommodation
                Case ACTTableName.UsersRooms
                Case ACTTableName.CLients_fee
                Case ACTTableName.ContractProposal
                Case ACTTableName.ContractActivity
                Case ACTTableName.Other
            End Select
        Catch ex As Exception
            LogError.Write(ex, "SubItemSave")
        End Try
    End Sub

    Sub SubItemSave(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Cursor.Current = Cursors.WaitCursor

            Select Case HostTableName
                Case ACTTableName.Contact

                Case ACTTableName.CustomDefinedEntity
                    If Not usrSubEntityItemEditGallanex Is Nothing Then
                        If Not EntityBindingSource.Current Is Nothing Then
                            ' Validation runs before the entity state is read and the record
                            ' saved.
                            Me.usrSubEntityItemEditGallanex.Validate()

                            ' Only the Added, Deleted and Modified states lead to a save. Any
                            ' other state skips it and leaves the row as it is.
                            If CType(EntityBindingSource.Current, CustomSubEntityGallanex).State = Act.Framework.EntityState.Added Or _
                               CType(EntityBindingSource.Current, CustomSubEntityGallanex).State = Act.Framework.EntityState.Deleted Or _
                               CType(EntityBindingSource.Current, CustomSubEntityGallanex).State = Act.Framework.EntityState.Modified Then

                                Dim Cancel As Boolean = usrSubEntityItemEditGallanex.SaveChanges(True)

                                ' The grid row is refreshed only when SaveChanges returns True.
                                If Cancel = True Then
                                    Me.RefreshRow(usrGridExGeneric.GridEX.Row)
                                End If
                            End If
                        End If
                    End If
            End Select
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "SubItemSave:Sender")

        End Try
    End Sub

End Class
