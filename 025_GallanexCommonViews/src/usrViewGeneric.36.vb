' Keyboard and cell-event handling for the Janus GridEX that usrGridExGeneric hosts inside
' usrViewGeneric. GridEX1_KeyDown first tries the activity shortcuts. These apply only when the
' host table is Activities and the rescheduling preference is "TRUE": Alt+digit sets a priority on
' each selected activity, and Ctrl+digit reads a reschedule amount from a per-key preference and
' hands it to RescheduleSelectedActivities. Errors there are logged and swallowed, and then the
' shortcuts shared by every list run: Enter, copy, select-all, deselect and Up/Down navigation.
' Every priority change or reschedule ends with RefreshList so the grid reloads. The cell handlers
' call GridExFunctions.ApplyFilter when the sender's Row is -2, and commit custom edits made in
' the filter row with UpdateData.
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


#Region " GridEX1 Events"


    ''' <summary>
    ''' There is no Handles clause, so this runs only once attached with AddHandler. The Try block
    ''' covers only the activity shortcuts. Both Exit Try and any exception land after End Try, so
    ''' the list-wide handlers below run on every key press.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Try


            If Me.HostTableName = ACTTableName.Activities Then

                ' The preference is compared with the exact string "TRUE"; any other value
                ' switches off both the Alt and the Ctrl shortcuts below.
                If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeys") = "TRUE" Then

                    ' This leaves only the activity part. While the preference is on and no
                    ' row is selected, Enter, copy, select-all and arrow navigation below
                    ' still run.
                    If usrGridExGeneric.GridEX.SelectedItems.Count() = 0 Then Exit Try


                    '-----------------------------------------------------------------
                    ' Jump Ahead - Send to Top
                    '-----------------------------------------------------------------
                    If e.Modifiers = Keys.Alt Then

                        ' Digits map to GetActivityPriority arguments out of key order: Alt+1
                        ' gives 0, Alt+2 gives 3, Alt+3 gives 1, Alt+4 gives 4 and Alt+5 gives 2.
                        ' Top-row and numpad digits act the same.
                        If e.KeyCode = Keys.D1 Or e.KeyCode = Keys.NumPad1 Then

                            ' Each activity is written with its own Update call. If one throws,
                            ' the activities before it stay saved, RefreshList is skipped and the
                            ' error goes to the Catch below.
                            For Each activity As Act.Framework.Activities.Activity In GetActivityListSelected(True)

                                activity.Priority = HostFramework.Activities.GetActivityPriority(0)
                                activity.Update()

                            Next

                            ' The list reloads once after the loop, not once per activity, so the
                            ' grid shows the saved priorities.
                            RefreshList()

                        ElseIf e.KeyCode = Keys.D2 Or e.KeyCode = Keys.NumPad2 Then

                            For Each activity As Act.Framework.Activities.Activity In GetActivityListSelected(True)

                                activity.Priority = HostFramework.Activities.GetActivityPriority(3)
                                activity.Update()

                            Next

                            RefreshList()

                        ElseIf e.KeyCode = Keys.D3 Or e.KeyCode = Keys.NumPad3 Then

                            For Each activity As Act.Framework.Activities.Activity In GetActivityListSelected(True)

                                activity.Priority = HostFramework.Activities.GetActivityPriority(1)
                                activity.Update()

                            Next

                            RefreshList()

                        ElseIf e.KeyCode = Keys.D4 Or e.KeyCode = Keys.NumPad4 Then

                            For Each activity As Act.Framework.Activities.Activity In GetActivityListSelected(True)

                                activity.Priority = HostFramework.Activities.GetActivityPriority(4)
                                activity.Update()

                            Next

                            RefreshList()

                        ElseIf e.KeyCode = Keys.D5 Or e.KeyCode = Keys.NumPad5 Then
                            For Each activity As Act.Framework.Activities.Activity In GetActivityListSelected(True)

                                activity.Priority = HostFramework.Activities.GetActivityPriority(2)
                                activity.Update()

                            Next

                            RefreshList()
                        End If

                    End If

                    '-----------------------------------------------------------------
                    ' Jump Ahead - Send Forward
                    '-----------------------------------------------------------------
                    If e.Modifiers = Keys.Control Then

                        ' All five amounts start at zero on each press. RescheduleAmount receives
                        ' them with the preference text for the pressed digit, and whatever they
                        ' hold afterwards is what RescheduleSelectedActivities applies.
                        Dim years As Int32 = 0
                        Dim months As Int32 = 0
                        Dim weeks As Int32 = 0
                        Dim days As Int32 = 0
                        Dim hours As Int32 = 0

                        Dim isBusinessDays As Boolean = False

                        ' The preference is read on every Ctrl press, so changing it takes effect
                        ' on the next key without reloading the view.
                        If Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysBusinessDays") = "TRUE" Then
                            isBusinessDays = True
                        End If

                        ' Ten keys each read their own preference, CTRL1 through CTRL9 and then
                        ' CTRL0 for the zero key, and both top-row and numpad digits are accepted.
                        ' Ctrl with any other key falls through and reschedules nothing here.
                        If e.KeyCode = Keys.D1 Or e.KeyCode = Keys.NumPad1 Then

                            RescheduleAmount(years, months, weeks, days, hours, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL1"))

                            RescheduleSelectedActivities(years, months, weeks, days, hours, isBusinessDays)

                        ElseIf e.KeyCode = Keys.D2 Or e.KeyCode = Keys.NumPad2 Then

                            RescheduleAmount(years, months, weeks, days, hours, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL2"))

                            RescheduleSelectedActivities(years, months, weeks, days, hours, isBusinessDays)

                        ElseIf e.KeyCode = Keys.D3 Or e.KeyCode = Keys.NumPad3 Then

                            RescheduleAmount(years, months, weeks, days, hours, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL3"))

                            RescheduleSelectedActivities(years, months, weeks, days, hours, isBusinessDays)

                        ElseIf e.KeyCode = Keys.D4 Or e.KeyCode = Keys.NumPad4 Then

                            RescheduleAmount(years, months, weeks, days, hours, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL4"))

                            RescheduleSelectedActivities(years, months, weeks, days, hours, isBusinessDays)

                        ElseIf e.KeyCode = Keys.D5 Or e.KeyCode = Keys.NumPad5 Then

                            RescheduleAmount(years, months, weeks, days, hours, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL5"))

                            RescheduleSelectedActivities(years, months, weeks, days, hours, isBusinessDays)

                        ElseIf e.KeyCode = Keys.D6 Or e.KeyCode = Keys.NumPad6 Then

                            RescheduleAmount(years, months, weeks, days, hours, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL6"))

                            RescheduleSelectedActivities(years, months, weeks, days, hours, isBusinessDays)

                        ElseIf e.KeyCode = Keys.D7 Or e.KeyCode = Keys.NumPad7 Then
                            RescheduleAmount(years, months, weeks, days, hours, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL7"))

                            RescheduleSelectedActivities(years, months, weeks, days, hours, isBusinessDays)

                        ElseIf e.KeyCode = Keys.D8 Or e.KeyCode = Keys.NumPad8 Then
                            RescheduleAmount(years, months, weeks, days, hours, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL8"))

                            RescheduleSelectedActivities(years, months, weeks, days, hours, isBusinessDays)

                        ElseIf e.KeyCode = Keys.D9 Or e.KeyCode = Keys.NumPad9 Then

                            RescheduleAmount(years, months, weeks, days, hours, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL9"))

                            RescheduleSelectedActivities(years, months, weeks, days, hours, isBusinessDays)

                        ElseIf e.KeyCode = Keys.D0 Or e.KeyCode = Keys.NumPad0 Then

                            RescheduleAmount(years, months, weeks, days, hours, Preferences.GetValue("TaskList.RescheduleActivitiesWithKeysCTRL0"))

                            RescheduleSelectedActivities(years, months, weeks, days, hours, isBusinessDays)

                        End If

                    End If

                    ' This second Alt block also runs for the same Alt+1 to Alt+5 press, after the
                    ' block above has already saved and refreshed. Each selected activity is
                    ' therefore updated twice, and the priority taken here is the one left on it.
                    ' Here the index follows key order, so Alt+1 takes element 0 of
                    ' GetActivityPriorities(True).
                    If e.Modifiers = Keys.Alt Then

                        If e.KeyCode = Keys.D1 Or e.KeyCode = Keys.NumPad1 Then
                            ' The Length check skips a key whose index lies past the end; with
                            ' three priorities, Alt+4 and Alt+5 change nothing here.
                            ' GetActivityPriorities(True) is called again for the check and for
                            ' every activity.
                            If HostFramework.Activities.GetActivityPriorities(True).Length > 0 Then

                                For Each activity As Act.Framework.Activities.Activity In GetActivityListSelected(True)

                                    activity.Priority = HostFramework.Activities.GetActivityPriorities(True)(0)
                                    activity.Update()

                                Next

                                ' Focus returns to the grid before the reload, unlike the block
                                ' above, which only refreshes.
                                usrGridExGeneric.GridEX.Focus()
                                RefreshList()
                            End If

                        ElseIf e.KeyCode = Keys.D2 Or e.KeyCode = Keys.NumPad2 Then
                            If HostFramework.Activities.GetActivityPriorities(True).Length > 1 Then

                                For Each activity As Act.Framework.Activities.Activity In GetActivityListSelected(True)
                                    activity.Priority = HostFramework.Activities.GetActivityPriorities(True)(1)
                                    activity.Update()
                                Next

                                usrGridExGeneric.GridEX.Focus()
                                RefreshList()
                            End If
                        ElseIf e.KeyCode = Keys.D3 Or e.KeyCode = Keys.NumPad3 Then
                            If HostFramework.Activities.GetActivityPriorities(True).Length > 2 Then

                                For Each activity As Act.Framework.Activities.Activity In GetActivityListSelected(True)
                                    activity.Priority = HostFramework.Activities.GetActivityPriorities(True)(2)
                                    activity.Update()
                                Next
                                usrGridExGeneric.GridEX.Focus()
                                RefreshList()
                            End If

                        ElseIf e.KeyCode = Keys.D4 Or e.KeyCode = Keys.NumPad4 Then
                            If HostFramework.Activities.GetActivityPriorities(True).Length > 3 Then

                                For Each activity As Act.Framework.Activities.Activity In GetActivityListSelected(True)
                                    activity.Priority = HostFramework.Activities.GetActivityPriorities(True)(3)
                                    activity.Update()
                                Next

                                usrGridExGeneric.GridEX.Focus()
                                RefreshList()
                            End If

                        ElseIf e.KeyCode = Keys.D5 Or e.KeyCode = Keys.NumPad5 Then
                            If HostFramework.Activities.GetActivityPriorities(True).Length > 4 Then

                                For Each activity As Act.Framework.Activities.Activity In GetActivityListSelected(True)

                                    activity.Priority = HostFramework.Activities.GetActivityPriorities(True)(4)
                                    activity.Update()

                                Next

                                usrGridExGeneric.GridEX.Focus()
                                RefreshList()
                            End If
                        End If
                    End If
                End If

            End If

        Catch ex As Exception
            ' A logged error under this tag means an activity shortcut stopped partway. The key
            ' press still goes on to the list-wide handlers below.
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX1_KeyDown:ActivityJumpAhead")
        End Try


        ' Enter acts like a double-click on the selection for every host table, including the
        ' Activities list when nothing is selected.
        If e.KeyCode = Keys.Enter Then
            GridEX1_DoubleClickSelected(sender, New EventArgs)
        End If

        '-----------------------------------------------------------------
        ' Standard Handlers
        '-----------------------------------------------------------------

        '' Handlers which apply for all lists

        ' Copy
        If e.Control AndAlso e.KeyCode = Keys.C Then
            ' e.Control is true whenever Ctrl is held, so Ctrl+Shift+C and Ctrl+Alt+C copy as
            ' well.
            Clipboard.SetDataObject(usrGridExGeneric.GridEX.GetClipString())
        End If

        ' Paste
        If e.Control AndAlso e.KeyCode = Keys.V Then
        End If

        ' Ctrl+A and Ctrl+D still reach these checks on the Activities list, because A and D are
        ' not among the digits the Ctrl block handles.
        If e.Control AndAlso e.KeyCode = Keys.A Then
            ' Select All
            GridEXSelectAll(usrGridExGeneric.GridEX)
        End If

        If e.Control AndAlso e.KeyCode = Keys.D Then
            ' Deselect All
            usrGridExGeneric.GridEX.SelectedItems.Clear()

        End If


        ' Navigation Shortcuts
        If ((Control.ModifierKeys <> Keys.Shift) AndAlso (e.KeyCode = Keys.Down)) Then
            ' The check reads Control.ModifierKeys, the live keyboard state, rather than
            ' e.Modifiers. Only Shift alone is excluded, so Shift+Down is left to the grid while
            ' Ctrl+Shift+Down still moves, because Control plus Shift does not equal Shift.
            NavigationMoveNext()
            ' Handled is set so the grid is told this key was dealt with here, after
            ' NavigationMoveNext has moved.
            e.Handled = True
        End If

        ' Up follows the same Shift rule as Down, but moves with NavigationMoveBack.
        If ((Control.ModifierKeys <> Keys.Shift) AndAlso (e.KeyCode = Keys.Up)) Then
            NavigationMoveBack()
            e.Handled = True
        End If
    End Sub

#End Region

#Region " Grid Functions Generic Standard "

    ''' <summary>
    ''' In edit mode, Ctrl+A selects the text of the current cell instead of rows, and with
    ''' SelectionMode None it does nothing. Otherwise each row index from 0 to RowCount - 1 is
    ''' added: 0, 1 and 2 when RowCount is 3, and none when the grid is empty.
    ''' </summary>
    Private Sub GridEXSelectAll(ByVal grid As Janus.Windows.GridEX.GridEX)
        If grid.EditMode = Janus.Windows.GridEX.EditMode.EditOn Then
            grid.SelectCurrentCellText()
        ElseIf grid.SelectionMode = Janus.Windows.GridEX.SelectionMode.None Then
        Else
            ' The rows are added between GridEXRemoveHandlers and GridEXAddHandlers, so whatever
            ' those detach stays off while rows are added one at a time. The two calls must stay
            ' paired around the loop.
            GridEXRemoveHandlers()
            grid.Row = 0
            For i As Int32 = 0 To grid.RowCount - 1
                grid.SelectedItems.Add(i)
            Next
            GridEXAddHandlers()
        End If
    End Sub

    Private Sub GridEX1_GroupsChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.GroupsChangedEventArgs)

        Try

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_GroupsChanged")
        End Try
    End Sub

    Private Sub GridEX1_SelectionChanged2(ByVal sender As Object, ByVal e As System.EventArgs)
        ' On an editable grid, each selection change leaves no current column; grids that disallow
        ' editing keep theirs.
        If usrGridExGeneric.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True Then
            usrGridExGeneric.GridEX.CurrentColumn = Nothing
        End If
    End Sub

#End Region

    Private Sub GridEX1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' sender is late-bound here, so Row is read at run time, and only a value of -2 reapplies
        ' the filter.
        If sender.Row = -2 Then
            GridExFunctions.ApplyFilter(usrGridExGeneric.GridEX)
        End If

    End Sub

    Private Sub GridEX1_CurrentCellChanging(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.CurrentCellChangingEventArgs)
        ' This is the same check as in GridEX1_CurrentCellChanged, run in the changing event
        ' before the current cell moves.
        If sender.Row = -2 Then
            GridExFunctions.ApplyFilter(usrGridExGeneric.GridEX)
        End If
    End Sub

    Private Sub GridEX1_InitCustomEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.InitCustomEditEventArgs)

        Try

            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_InitCustomEdit")
        End Try

    End Sub

    Private Sub GridEX1_EndCustomEdit(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EndCustomEditEventArgs)

        Try


            ' A custom edit ending in the filter row commits its value with UpdateData. The
            ' DirectCast requires sender to be a GridEX; otherwise the cast throws and the Catch
            ' below logs it.
            If e.Row.RowType = Janus.Windows.GridEX.RowType.FilterRow Then
                DirectCast(sender, Janus.Windows.GridEX.GridEX).UpdateData()
            End If

            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX1_EndCustomEdit")
        End Try

    End Sub

    ''' <summary>
    ''' Reschedules the selected activities by the amounts a Ctrl+digit key gives. Framework notifications stay
    ''' suspended while the selection is rescheduled and the list reloads, and resume after RefreshList (also when
    ''' either fails), so the refresh runs before any notification arrives.
    ''' </summary>
    Private Sub RescheduleSelectedActivities(ByVal years As Int32, ByVal months As Int32, ByVal weeks As Int32, ByVal days As Int32, ByVal hours As Int32, ByVal isBusinessDays As Boolean)
        HostFramework.Activities.SuspendNotification()
        Try
            ' The five amounts and the business-day flag pass through unchanged, along with
            ' HostFramework and the current selection, to the shared RescheduleActivities.
            Gallanex.Common.Classes.Activities.RescheduleActivities(HostFramework, GetActivityListSelected(True), years, months, weeks, days, hours, isBusinessDays)
            RefreshList()
        Finally
            HostFramework.Activities.ResumeNotification()
        End Try
    End Sub

End Class
