' Compiled only when neither FRAMEWORK_30 nor FRAMEWORK_35 is defined, this part of the calendar
' view builds the schedule's context menu and handles the commands of the selector panels.
' SetMenuConditions rebuilds the "new" submenu from the host's activity types and sets the state
' of the event commands from the selection in the schedule passed in. SelectAll, SelectNone and
' the team and resource commands change the "isEnabled" column of the "Rules" table in one of the
' preference DataSets. They then write that DataSet with its schema to its file in PreferencesCVP,
' rebind the matching selector and refresh the calendar. ActivityManager sends the same panel tags
' to host management screens, and the non-empty methods log failures through LogError.Write
' instead of rethrowing.
#If Not (FRAMEWORK_30 Or FRAMEWORK_35) Then
Option Explicit On 

Imports System.Resources

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities

Imports Act.UI
Imports act.UI.Core
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports Janus.Windows.UI
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.EditControls
Imports Janus.Windows.Schedule
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.StatusBar
Imports Janus.Windows.UI.CommandBars
Imports Janus.Data
Imports Microsoft.Win32

Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Printing
Imports Gallanex.Common.Toolkit




Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Rebuilds menu state each time it is called, using the given schedule's current selection;
    ''' the item list in mnuNew is cleared first, so repeated calls never duplicate entries.
    ''' </summary>
    Friend Sub SetMenuConditions(ByVal sender As Janus.Windows.Schedule.Schedule)
        Try
            Dim ColorPicker As UIColorPicker
            Dim ColorPicker1 As UIColorPicker
            'Add Activities
            mnuNew.Commands.Clear()
            ' Records on the command manager the name of the schedule this menu state was built
            ' for.
            UiCommandManager1.Tag = sender.Name
            ' Each activity type becomes one command whose Key is "mnuACT_ScheduleCustom:" plus
            ' the type name and whose Tag holds the ActivityType object itself.
            Dim DataSource As ActivityType() = HostFramework.Activities.GetActivityTypes(False)
            Dim CustomBreak As Boolean = False
            For Each DataItem As ActivityType In DataSource
                Dim Entity As New Janus.Windows.UI.CommandBars.UICommand
                Entity.Text = DataItem.Name
                Entity.TagString = DataItem.Name
                Entity.Tag = DataItem
                Entity.Key = "mnuACT_ScheduleCustom:" & DataItem.Name
                Entity.Image = DataItem.Image
                ' Only one separator is added, just before the first custom type met in the
                ' array's order; for types A, B, C(custom), D(custom), E the menu reads A, B,
                ' separator, C, D, E.
                If (CustomBreak = False And DataItem.IsCustom = True) Then
                    CustomBreak = True
                    Dim EntitySep As New Janus.Windows.UI.CommandBars.UICommand
                    EntitySep.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
                    mnuNew.Commands.Add(EntitySep)
                End If

                mnuNew.Commands.Add(Entity)

            Next
            ' A closing separator and the series command always follow the activity types, even
            ' when the host returns no types.
            Dim EntitySep2 As New Janus.Windows.UI.CommandBars.UICommand
            EntitySep2.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
            mnuNew.Commands.Add(EntitySep2)
            mnuNew.Commands.Add(Me.mnuACT_Schedule_Series)



            'Event Menus
            mnuEdit.Text = "Edit"
            mnuClear.Text = "Clear"
            mnuDelete.Text = "Delete"
            ' IIf returns Object, so each result is cast back to InheritableBoolean; these
            ' commands are enabled only when exactly one appointment is selected, so zero or two
            ' or more selected disables them all.
            mnuEdit.Enabled = CType(IIf(sender.SelectedAppointments.Count() = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False), Janus.Windows.UI.InheritableBoolean)
            mnuClear.Enabled = CType(IIf(sender.SelectedAppointments.Count() = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False), Janus.Windows.UI.InheritableBoolean)
            mnuDelete.Enabled = CType(IIf(sender.SelectedAppointments.Count() = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False), Janus.Windows.UI.InheritableBoolean)
            mnuColorCurrent.Enabled = CType(IIf(sender.SelectedAppointments.Count() = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False), Janus.Windows.UI.InheritableBoolean)
            mnuOpenStatus.Enabled = CType(IIf(sender.SelectedAppointments.Count() = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False), Janus.Windows.UI.InheritableBoolean)
            mnuOpenStatus.Enabled = CType(IIf(sender.SelectedAppointments.Count() = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False), Janus.Windows.UI.InheritableBoolean)
            mnuViewDetails.Enabled = CType(IIf(sender.SelectedAppointments.Count() = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False), Janus.Windows.UI.InheritableBoolean)
            mnuOpenActivity.Enabled = CType(IIf(sender.SelectedAppointments.Count() = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False), Janus.Windows.UI.InheritableBoolean)
            mnuSendEmails.Enabled = CType(IIf(sender.SelectedAppointments.Count() = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False), Janus.Windows.UI.InheritableBoolean)
            mnuMapIt.Enabled = CType(IIf(sender.SelectedAppointments.Count() = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False), Janus.Windows.UI.InheritableBoolean)
            mnuAttachto.Enabled = CType(IIf(sender.SelectedAppointments.Count() = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False), Janus.Windows.UI.InheritableBoolean)
            ACT_Goto_contact.Enabled = CType(IIf(sender.SelectedAppointments.Count() = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False), Janus.Windows.UI.InheritableBoolean)


            ' With nothing selected, day colouring is offered and the per-event colour pickers are
            ' hidden; any selection reverses this.
            If sender.SelectedAppointments.Count() = 0 Then
                mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuColorCurrent.Visible = Janus.Windows.UI.InheritableBoolean.False
                mnuColorCurrent1.Visible = Janus.Windows.UI.InheritableBoolean.False
                mnuOpenSeries1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuSetDayColor.Enabled = Janus.Windows.UI.InheritableBoolean.True
            Else
                mnuSetDayColor.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuColorCurrent.Visible = Janus.Windows.UI.InheritableBoolean.True
                mnuColorCurrent1.Visible = Janus.Windows.UI.InheritableBoolean.True
                ' This inner Try logs inspection failures under its own label and still lets the
                ' colour pickers below be reset.
                Try
                    ' Appointments tagged with a contact, a Google calendar event or a custom
                    ' sub-entity change neither mnuOpenSeries1 nor mnuOpenParent, so those keep
                    ' whatever state an earlier call left on them.
                    If TypeOf sender.SelectedAppointments(0).Tag Is Act.Framework.Contacts.Contact Then
                    ElseIf TypeOf sender.SelectedAppointments(0).Tag Is Google.GData.Calendar.EventEntry Then
                    ElseIf TypeOf sender.SelectedAppointments(0).Tag Is Gallanex.Common.Classes.CustomSubEntityGallanex Then
                    Else
                        ' The series flag is read as text and compared after upper-casing, so
                        ' "True" or "true" enable the series command; a missing value or any other
                        ' text disables it.
                        If Not sender.SelectedAppointments(0).GetValue("ico_ActivitySeries") Is Nothing Then
                            If sender.SelectedAppointments(0).GetValue("ico_ActivitySeries").ToString.ToUpper = "TRUE" Then
                                mnuOpenSeries1.Enabled = Janus.Windows.UI.InheritableBoolean.True
                            Else
                                mnuOpenSeries1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                            End If
                        Else
                            mnuOpenSeries1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        End If
                        ' When a project manager is present, the tag is cast to an Activity; a tag
                        ' of another type makes CType throw, which the inner Catch logs, and a
                        ' null tag leaves mnuOpenParent's enabled state unchanged while the texts
                        ' below are still set.
                        If Not EntityManagerProject Is Nothing Then
                            Dim RefActivity As Act.Framework.Activities.Activity
                            RefActivity = CType(sender.SelectedAppointments(0).Tag, Act.Framework.Activities.Activity)
                            If Not RefActivity Is Nothing Then
                                If Gallanex.Common.Classes.CustomSubEntityRelations.isActivityAttachedToProject(HostApplication, HostFramework, EntityDataMode, RefActivity, EntityManagerProject) Then
                                    mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                                Else
                                    mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                                End If
                            End If
                            ' Menu texts follow the managed entity's name in proper case, so a
                            ' managed entity named "project" gives "Open Project" and
                            ' "Project...".
                            mnuOpenParent.Text = "Open " & Gallanex.Common.Utilities.Strings.ProperCase(EntityManagerProject.ManagedEntity.Name)
                            mnuAttachToProject.Text = Gallanex.Common.Utilities.Strings.ProperCase(EntityManagerProject.ManagedEntity.Name) & "..."
                        Else
                            mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        End If
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "mnuOpenParent.Enabled")
                End Try


            End If
            ' Both per-event colour pickers are reset to white on every call, whatever is
            ' selected.
            ColorPicker = mnuColorCurrent.GetUIColorPicker()
            ColorPicker1 = mnuColorCurrent1.GetUIColorPicker()

            ColorPicker.SelectedColor = Color.White
            ColorPicker1.SelectedColor = Color.White
        Catch ex As Exception
            LogError.Write(ex, "SetMenuConditions")
        End Try

    End Sub

    Private Sub mnuNew_Popup(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuNew.Popup


    End Sub

    Private Sub mnuColor_Popup(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColor1.Popup, mnuColor.Popup, mnuColor2.Popup


    End Sub

    ''' <summary>
    ''' The command's Tag is upper-cased and compared with upper-cased literals, so the match
    ''' ignores case; a command with no Tag throws here and the error is only logged.
    ''' </summary>
    Private Sub SelectAll(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try

            ' Each branch below sets every row to the string "TRUE" and writes the DataSet before
            ' any rebind or refresh runs.
            Dim Tag As String = e.Command.Tag.ToString.ToUpper
            If Tag = "GridEX_ColorRules".ToUpper Then
                For Each Row As DataRow In Me.odsColorsRules.Tables("Rules").Rows
                    Row("isEnabled") = "TRUE"
                Next
                ' WriteSchema stores the table schema inline with the rows, so the file can be
                ' read back with its column definitions.
                odsColorsRules.WriteXml(Me.PreferencesCVP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)

                ' The colour-rules branch refreshes the calendar without calling a bind method.
                RefreshCalendar()
            ElseIf Tag = "Gridex_CalendarEvents".ToUpper Then
            ElseIf Tag = "GridEX_Resources".ToUpper Then
                For Each Row As DataRow In Me.odsResouces.Tables("Rules").Rows
                    Row("isEnabled") = "TRUE"
                Next
                odsResouces.WriteXml(Me.PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)
                ' Resources, types, priorities, users and filters each rebind only their own
                ' selector before the refresh.
                BindResourcesCalendar()


                RefreshCalendar()
            ElseIf Tag = "GridEX_Types".ToUpper Then
                For Each Row As DataRow In Me.odsTypes.Tables("Rules").Rows
                    Row("isEnabled") = "TRUE"
                Next
                odsTypes.WriteXml(Me.PreferencesCVP.xmlFileNameCalendarTypes, XmlWriteMode.WriteSchema)
                BindTypes()
                RefreshCalendar()
            ElseIf Tag = "GridEX_Priorities".ToUpper Then
                For Each Row As DataRow In Me.odsPriorities.Tables("Rules").Rows
                    Row("isEnabled") = "TRUE"
                Next

                odsPriorities.WriteXml(Me.PreferencesCVP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
                BindPriorities()
                RefreshCalendar()
            ElseIf Tag = "GridEX_AvailUsers".ToUpper Then
                For Each Row As DataRow In Me.odsAvailUsers.Tables("Rules").Rows
                    Row("isEnabled") = "TRUE"
                Next

                odsAvailUsers.WriteXml(Me.PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
                BindAvailUsersCalendar()
                RefreshCalendar()
            ElseIf Tag = "GridEX_Filters".ToUpper Then
                For Each Row As DataRow In Me.oDSCalendarFilters.Tables("Rules").Rows
                    Row("isEnabled") = "TRUE"

                Next
                oDSCalendarFilters.WriteXml(Me.PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)
                BindFiltersCalendar()
                RefreshCalendar()


            End If
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:mnuSelectAll1_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Turns every row of the chosen selector off, in the same write, rebind, refresh order as
    ''' SelectAll.
    ''' </summary>
    Private Sub SelectNone(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            Dim Tag As String = e.Command.Tag.ToString.ToUpper
            If Tag = "GridEX_ColorRules".ToUpper Then
                For Each Row As DataRow In Me.odsColorsRules.Tables("Rules").Rows
                    ' Flags are stored as the strings "TRUE" and "FALSE", the same text the
                    ' resource handler compares against when applying a saved set.
                    Row("isEnabled") = "FALSE"
                Next
                odsColorsRules.WriteXml(Me.PreferencesCVP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)

                RefreshCalendar()
            ElseIf Tag = "Gridex_CalendarEvents".ToUpper Then
            ElseIf Tag = "GridEX_Resources".ToUpper Then
                For Each Row As DataRow In Me.odsResouces.Tables("Rules").Rows
                    Row("isEnabled") = "FALSE"
                Next
                odsResouces.WriteXml(Me.PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)
                BindResourcesCalendar()


                RefreshCalendar()
            ElseIf Tag = "GridEX_Types".ToUpper Then
                For Each Row As DataRow In Me.odsTypes.Tables("Rules").Rows
                    Row("isEnabled") = "FALSE"
                Next
                odsTypes.WriteXml(Me.PreferencesCVP.xmlFileNameCalendarTypes, XmlWriteMode.WriteSchema)
                BindTypes()
                RefreshCalendar()
            ElseIf Tag = "GridEX_Priorities".ToUpper Then
                For Each Row As DataRow In Me.odsPriorities.Tables("Rules").Rows
                    Row("isEnabled") = "FALSE"
                Next

                odsPriorities.WriteXml(Me.PreferencesCVP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
                BindPriorities()
                RefreshCalendar()
            ElseIf Tag = "GridEX_AvailUsers".ToUpper Then
                For Each Row As DataRow In Me.odsAvailUsers.Tables("Rules").Rows
                    Row("isEnabled") = "FALSE"
                Next
                odsAvailUsers.WriteXml(Me.PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)

                BindAvailUsersCalendar()
                RefreshCalendar()
            ElseIf Tag = "GridEX_Filters".ToUpper Then
                For Each Row As DataRow In Me.oDSCalendarFilters.Tables("Rules").Rows
                    Row("isEnabled") = "FALSE"
                Next
                oDSCalendarFilters.WriteXml(Me.PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)
                BindFiltersCalendar()
                RefreshCalendar()

            End If
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:mnuSelectNone_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the user selection with the roster of the team whose Guid is held in the sender's
    ''' Tag, then persists it and rebinds every selector.
    ''' </summary>
    Private Sub BaseTeamsCommand_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            ' On the BackOffice product tier the click changes nothing.
            If Me.HostFramework.LicenseManager.ProductTier = Act.Shared.Licensing.ProductTier.BackOffice Then

            Else
                ' Acts only when the sender carries a tag; the late-bound access relies on the
                ' sender exposing a Tag member at run time.
                If Not sender.tag = Nothing Then
                    ' All users are switched off first, so users outside the chosen team end up
                    ' disabled.
                    For Each Row As DataRow In Me.odsAvailUsers.Tables("Rules").Rows
                        Row("isEnabled") = "FALSE"

                    Next
                    ' Roster user IDs are matched to row keys as strings; with rows U1, U2 and U3
                    ' and a roster of U2 alone, only U2 is left enabled, and roster members with
                    ' no row are skipped. A tag that is not a Guid fails the cast and is logged.
                    For Each User As Act.Framework.Users.User In Me.HostFramework.Teams.GetTeam(CType(sender.tag, System.Guid)).Roster
                        For Each Row As DataRow In Me.odsAvailUsers.Tables("Rules").Rows
                            If Row("Key").ToString = User.ID.ToString Then

                                Row("isEnabled") = "TRUE"

                            End If
                        Next


                    Next

                    odsAvailUsers.WriteXml(Me.PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
                    ' Rebinds all selectors rather than only the users selector before refreshing.
                    Me.BindSelectorsAll()
                    RefreshCalendar()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "BaseTeamsCommand_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Applies a saved resource selection, named by the sender's Tag text, over the current
    ''' resource rows.
    ''' </summary>
    Private Sub BaseResourcesCommand_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)

        Try
            If Not CType(sender, Object).tag = Nothing Then
                ' Every current resource is switched off first, so only resources enabled in the
                ' saved set remain on afterwards.
                For Each Row As DataRow In Me.odsResouces.Tables("Rules").Rows
                    Row("isEnabled") = "FALSE"

                Next

                Dim RulesX As New Gallanex.Common.GridEx.Rules
                ' Loads the saved rules for that name from XML through the host framework; the
                ' table it returns must contain a "Rules" table with "Key" and "isEnabled"
                ' columns.
                RulesX = Gallanex.Common.Classes.Activities.LoadCalendarResourcesFromXML(HostFramework, sender.tag.ToString)
                For Each RowX As DataRow In RulesX.Tables("Rules").Rows
                    ' Only saved rows whose flag is exactly "TRUE" are applied, and each one is
                    ' looked up by its key among all current rows; if saved keys R1 and R3 are
                    ' enabled and the current rows are R1, R2 and R4, only R1 ends up enabled.
                    If RowX("isEnabled") = "TRUE" Then
                        'Loop through resources

                        For Each Resourse As Object In Me.odsResouces.Tables("Rules").Rows
                            If RowX("Key").ToString = CType(Resourse, Object).Item("Key").ToString Then
                                CType(Resourse, Object).Item("isEnabled") = "TRUE"
                            End If
                        Next


                    End If
                Next

                ' The merged selection is persisted, all selectors are rebound and the calendar is
                ' refreshed, in that order.
                odsResouces.WriteXml(Me.PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)
                BindSelectorsAll()
                RefreshCalendar()
            End If

        Catch ex As Exception
            LogError.Write(ex, "BaseTeamsCommand_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the host screen that manages whatever a selector panel lists, chosen by the command's
    ''' Tag in the same case-insensitive way as SelectAll.
    ''' </summary>
    Private Sub ActivityManager(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            ' The panel context menu is closed before any dialog or host command is opened.
            Me.ContextMenuFilterPanels.Close()
            Dim Tag As String = e.Command.Tag.ToString.ToUpper
            If Tag = "GridEX_ColorRules".ToUpper Then
                ' Colour rules open through OpenColorRules without a refresh here, unlike the
                ' host-managed lists below.
                OpenColorRules(0, 0)

            ElseIf Tag = "Gridex_CalendarEvents".ToUpper Then
            ElseIf Tag = "GridEX_Resources".ToUpper Then
                ' Resources and activity types are managed through the host's activity manager
                ' with an empty argument, and the calendar is refreshed once the call returns.
                HostApplication.UIActivityManager.ManageResources("")
                RefreshCalendar()
            ElseIf Tag = "GridEX_Types".ToUpper Then
                HostApplication.UIActivityManager.ManageActivityTypes("")
                RefreshCalendar()
            ElseIf Tag = "GridEX_Priorities".ToUpper Then
                ' Priorities and users are reached through host UI command strings instead of a
                ' typed API, each followed by a refresh.
                HostApplication.ExecuteCommand("act-ui://com.act/application/menu/schedule/manage/custompriorities")
                RefreshCalendar()
            ElseIf Tag = "GridEX_AvailUsers".ToUpper Then
                HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/workgroup/manageusers")
                RefreshCalendar()
            ElseIf Tag = "GridEX_Filters".ToUpper Then
                ' Filters open through this view's own OpenFilter.
                Me.OpenFilter()
            End If
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:mnuSelectorRefresh_Click")
        End Try

    End Sub
End Class
#End If
