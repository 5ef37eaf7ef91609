' Builds the calendar view's right-click menus and handles the commands of its filter panels.
' SetMenuConditions fills the New menu from the host framework's activity types. It then enables
' or disables the remaining items based on how many appointments the schedule that raised the menu
' has selected. SelectAll, SelectNone and the team and resource commands change the isEnabled
' column of a rule dataset and write it back to its preferences XML file. They then rebind the
' matching selector and refresh the calendar. ActivityManager sends the same panel tags to the
' host's management dialogs instead.
Imports Janus.Windows
Imports Janus.Windows.Schedule
Imports System.Data.OleDb


Imports Act.Framework
Imports Act.Framework.Administration
Imports Act.Framework.Communications
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Users
Imports Act.Framework.EmailTemplates
Imports Act.Framework.Files
Imports Act.Framework.Information
Imports Act.Shared
Imports Act.Shared.Collections

Imports Gallanex.Common.Classes.EmailUtilities
Imports Gallanex.Common.Classes.EnumsGallanex
Imports Gallanex.Common.Classes
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data

Imports Act.UI.Core

Imports System.Data.SqlClient

Imports Gallanex.Common.GridEx

Imports Act.Framework.Activities


Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Rebuilds the menu state each time a schedule asks for it, so every menu item reflects the
    ''' current selection of the schedule passed as sender.
    ''' </summary>
    Friend Sub SetMenuConditions(ByVal sender As Janus.Windows.Schedule.Schedule)
        Try
            ' The New menu is cleared first because the type commands are recreated on each call;
            ' without this, each popup would add another copy of every type.
            mnuNew.Commands.Clear()
            ' Stores the name of the schedule that raised the menu on the command manager.
            UiCommandManager1.Tag = sender.Name

            Dim oTypes() As Act.Framework.Activities.ActivityType
            oTypes = Me.HostFramework.Activities.GetActivityTypes(False)
            Dim blnAddCustom As Boolean = False

            For Each oType As Act.Framework.Activities.ActivityType In oTypes
                Dim oCmd As New Janus.Windows.UI.CommandBars.UICommand
                oCmd.Text = oType.Name
                oCmd.TagString = oType.Name
                oCmd.Tag = oType
                ' The Tag holds the ActivityType object itself, so a click handler can use it
                ' directly. The Key joins a fixed prefix to the type name.
                oCmd.Key = "mnuACT_ScheduleCustom:" + oType.Name
                oCmd.Image = oType.Image
                ' Only one separator is added, placed before the first custom type met. For types
                ' Call, Meeting, Custom1, To-do, Custom2, the separator falls between Meeting and
                ' Custom1 only, and To-do stays below it.
                If blnAddCustom = False And oType.IsCustom Then
                    blnAddCustom = True
                    Dim oCmdSep As New Janus.Windows.UI.CommandBars.UICommand
                    oCmdSep.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
                    mnuNew.Commands.Add(oCmdSep)
                End If
                mnuNew.Commands.Add(oCmd)

            Next

            ' A closing separator and the series command are always added last, even when the
            ' framework returns no activity types.
            Dim oCmdSep1 As New Janus.Windows.UI.CommandBars.UICommand
            oCmdSep1.CommandType = Janus.Windows.UI.CommandBars.CommandType.Separator
            mnuNew.Commands.Add(oCmdSep1)
            mnuNew.Commands.Add(mnuACT_Schedule_Series)

            mnuEdit.Text = "Edit"
            mnuClear.Text = "Clear"
            mnuDelete.Text = "Delete"

            ' Item-level commands are enabled only when exactly one appointment is selected, so a
            ' selection of 0 or of 2 or more disables all of them. IIf returns Object, which is
            ' converted back to InheritableBoolean on assignment.
            mnuEdit.Enabled = IIf(sender.SelectedAppointments.Count = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
            mnuClear.Enabled = IIf(sender.SelectedAppointments.Count = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
            mnuDelete.Enabled = IIf(sender.SelectedAppointments.Count = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)

            mnuColorCurrent.Enabled = IIf(sender.SelectedAppointments.Count = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
            mnuOpenStatus.Enabled = IIf(sender.SelectedAppointments.Count = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
            mnuOpenStatus.Enabled = IIf(sender.SelectedAppointments.Count = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
            mnuViewDetails.Enabled = IIf(sender.SelectedAppointments.Count = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
            mnuOpenActivity.Enabled = IIf(sender.SelectedAppointments.Count = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
            mnuSendEmails.Enabled = IIf(sender.SelectedAppointments.Count = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
            mnuMapIt.Enabled = IIf(sender.SelectedAppointments.Count = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
            mnuAttachto.Enabled = IIf(sender.SelectedAppointments.Count = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)
            ACT_Goto_contact.Enabled = IIf(sender.SelectedAppointments.Count = 1, Janus.Windows.UI.InheritableBoolean.True, Janus.Windows.UI.InheritableBoolean.False)

            ' With nothing selected, the day colour can be set and the colour pickers are hidden.
            ' The parent and series commands are disabled because there is no appointment to
            ' inspect.
            If sender.SelectedAppointments.Count = 0 Then
                mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuColorCurrent.Visible = Janus.Windows.UI.InheritableBoolean.False
                mnuColorCurrent1.Visible = Janus.Windows.UI.InheritableBoolean.False
                mnuOpenSeries1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuSetDayColor.Enabled = Janus.Windows.UI.InheritableBoolean.True

            Else
                mnuSetDayColor.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuColorCurrent.Visible = Janus.Windows.UI.InheritableBoolean.True
                mnuColorCurrent1.Visible = Janus.Windows.UI.InheritableBoolean.True
                ' This inner Try means a failure while inspecting the appointment is logged. The
                ' colour pickers below are still reset.
                Try
                    ' Only the first selected appointment is inspected. When its Tag is a Contact
                    ' or a CustomSubEntityGallanex, mnuOpenSeries1 and mnuOpenParent keep whatever
                    ' state an earlier call left them in.
                    If TypeOf sender.SelectedAppointments(0).Tag Is Contact Then

                    ElseIf TypeOf sender.SelectedAppointments(0).Tag Is CustomSubEntityGallanex Then

                    Else
                        ' The series flag is read as text and compared in upper case, so "True"
                        ' and "true" both enable Open Series. A missing value disables it.
                        If sender.SelectedAppointments(0).GetValue("ico_ActivitySeries") IsNot Nothing Then
                            If sender.SelectedAppointments(0).GetValue("ico_ActivitySeries").ToString.ToUpper = "TRUE" Then mnuOpenSeries1.Enabled = Janus.Windows.UI.InheritableBoolean.True Else mnuOpenSeries1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        Else : mnuOpenSeries1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        End If
                        ' Without a project entity manager, no parent can be opened. With one, the
                        ' menu captions take the managed entity's name in proper case.
                        If EntityManagerProject IsNot Nothing Then
                            ' The Tag is converted implicitly to an Activity. A Tag of any other
                            ' type raises an exception here, which is caught and logged by the
                            ' inner handler.
                            Dim oActivity2 As Act.Framework.Activities.Activity = sender.SelectedAppointments(0).Tag
                            If oActivity2 IsNot Nothing Then
                                ' Open Parent is enabled only when the activity is attached to a
                                ' project through the relation manager.
                                If CustomSubEntityRelations.isActivityAttachedToProject(Me.HostApplication, Me.HostFramework, EntityDataMode, oActivity2, EntityManagerProject, EntityManagerRelation) Then
                                    mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
                                Else
                                    mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                                End If
                            End If
                            mnuOpenParent.Text = "Open " & ProperCase(EntityManagerProject.ManagedEntity.Name)
                            mnuAttachToProject.Text = ProperCase(EntityManagerProject.ManagedEntity.Name) & "..."
                        Else
                            mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
                        End If
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "mnuOpenParent.Enabled")
                End Try
            End If

            ' Both colour pickers are reset to white on every call, whatever is selected.
            Dim uiForecolorPicker As Janus.Windows.EditControls.UIColorPicker = mnuColorCurrent.GetUIColorPicker
            Dim uiBackColorPicker As Janus.Windows.EditControls.UIColorPicker = mnuColorCurrent1.GetUIColorPicker
            uiForecolorPicker.SelectedColor = System.Drawing.Color.White
            uiBackColorPicker.SelectedColor = System.Drawing.Color.White

        Catch ex As Exception
            LogError.Write(ex, "SetMenuConditions")
        End Try
    End Sub

    Private Sub mnuNew_Popup(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuNew.Popup

    End Sub
    Private Sub mnuColor_Popup(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColor.Popup, mnuColor1.Popup, mnuColor2.Popup

    End Sub

    ''' <summary>
    ''' The command Tag names the filter panel. Both sides are upper-cased, so the match ignores
    ''' case. The CalendarEvents tag matches but does nothing.
    ''' </summary>
    Private Sub SelectAll(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            Dim sTag As String = e.Command.Tag.ToString.ToUpper
            If sTag = "GridEX_ColorRules".ToUpper Then
                ' isEnabled is stored as the text "TRUE" or "FALSE", not as a Boolean.
                For Each oRow As DataRow In Me.odsColorsRules.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "TRUE"
                Next
                ' The schema is written with the data so the file keeps its column definitions
                ' when it is read back. The colour-rules branch refreshes the calendar without
                ' rebinding a selector.
                Me.odsColorsRules.WriteXml(PreferencesCVP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
                RefreshCalendar()
            ElseIf sTag = "Gridex_CalendarEvents".ToUpper Then

            ElseIf sTag = "GridEX_Resources".ToUpper Then

                For Each oRow As DataRow In Me.odsResouces.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "TRUE"
                Next
                ' Each branch follows the same order: update the rows, save the XML, rebind that
                ' panel's selector, then refresh. This way the calendar is redrawn from the saved
                ' selection.
                Me.odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)
                BindResourcesCalendar()
                RefreshCalendar()

            ElseIf sTag = "GridEX_Types".ToUpper Then

                For Each oRow As DataRow In Me.odsTypes.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "TRUE"
                Next
                Me.odsTypes.WriteXml(PreferencesCVP.xmlFileNameCalendarTypes, XmlWriteMode.WriteSchema)
                BindTypes()
                RefreshCalendar()

            ElseIf sTag = "GridEX_Priorities".ToUpper Then

                For Each oRow As DataRow In Me.odsPriorities.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "TRUE"
                Next
                Me.odsPriorities.WriteXml(PreferencesCVP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
                BindPriorities()
                RefreshCalendar()

            ElseIf sTag = "GridEX_AvailUsers".ToUpper Then

                For Each oRow As DataRow In Me.odsAvailUsers.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "TRUE"
                Next
                Me.odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
                BindAvailUsersCalendar()
                RefreshCalendar()

            ElseIf sTag = "GridEX_Filters".ToUpper Then

                For Each oRow As DataRow In Me.oDSCalendarFilters.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "TRUE"
                Next
                Me.oDSCalendarFilters.WriteXml(PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)
                BindFiltersCalendar()
                RefreshCalendar()

            End If
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:mnuSelectAll1_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors SelectAll, setting every row of the tagged panel's dataset to "FALSE", then saving,
    ''' rebinding and refreshing in the same order.
    ''' </summary>
    Private Sub SelectNone(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            Dim sTag As String = e.Command.Tag.ToString.ToUpper
            If sTag = "GridEX_ColorRules".ToUpper Then
                For Each oRow As DataRow In Me.odsColorsRules.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "FALSE"
                Next
                Me.odsColorsRules.WriteXml(PreferencesCVP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
                RefreshCalendar()
            ElseIf sTag = "Gridex_CalendarEvents".ToUpper Then
            ElseIf sTag = "GridEX_Resources".ToUpper Then

                For Each oRow As DataRow In Me.odsResouces.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "FALSE"
                Next
                Me.odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)
                BindResourcesCalendar()
                RefreshCalendar()


            ElseIf sTag = "GridEX_Types".ToUpper Then

                For Each oRow As DataRow In Me.odsTypes.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "FALSE"
                Next
                Me.odsTypes.WriteXml(PreferencesCVP.xmlFileNameCalendarTypes, XmlWriteMode.WriteSchema)
                BindTypes()
                RefreshCalendar()

            ElseIf sTag = "GridEX_Priorities".ToUpper Then

                For Each oRow As DataRow In Me.odsPriorities.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "FALSE"
                Next
                Me.odsPriorities.WriteXml(PreferencesCVP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
                BindPriorities()
                RefreshCalendar()

            ElseIf sTag = "GridEX_AvailUsers".ToUpper Then

                For Each oRow As DataRow In Me.odsAvailUsers.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "FALSE"
                Next
                Me.odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
                BindAvailUsersCalendar()
                RefreshCalendar()

            ElseIf sTag = "GridEX_Filters".ToUpper Then

                For Each oRow As DataRow In Me.oDSCalendarFilters.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "FALSE"
                Next
                Me.oDSCalendarFilters.WriteXml(PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)
                BindFiltersCalendar()
                RefreshCalendar()

            End If
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:mnuSelectNone_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the available-users selection with the roster of the team named by the sender's
    ''' tag. sender is typed Object, so tag is resolved at run time.
    ''' </summary>
    Private Sub BaseTeamsCommand_Click(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            ' When the tag is Nothing, the handler does nothing and the saved selection is left
            ' unchanged.
            If Not sender.tag = Nothing Then

                ' Every user row is cleared first, so only members of the chosen team end up
                ' enabled.
                For Each oRow As DataRow In Me.odsAvailUsers.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "FALSE"
                Next

                ' The team is held as Object, so its Roster property is also resolved at run time.
                Dim oCurrentTeam As Object = Me.HostFramework.Teams.GetTeam(sender.tag)
                ' Each roster user is matched against every row by comparing the row's Key with
                ' the user ID as text. Roster users with no matching row are ignored.
                For Each oUser As Act.Framework.Users.User In oCurrentTeam.Roster
                    For Each oRow As DataRow In Me.odsAvailUsers.Tables("Rules").Rows
                        If oRow.Item("Key").ToString = oUser.ID.ToString Then
                            oRow.Item("isEnabled") = "TRUE"
                        End If
                    Next
                Next

                ' After saving, all selectors are rebound rather than just the users panel.
                Me.odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
                BindSelectorsAll()
                RefreshCalendar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "BaseTeamsCommand_Click")
        End Try


    End Sub

    ''' <summary>
    ''' Applies a saved resource selection, loaded from XML under the name in the sender's tag, to
    ''' the current resources list.
    ''' </summary>
    Private Sub BaseResourcesCommand_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            If Not sender.tag = Nothing Then

                ' All current resource rows are cleared first. Rows not enabled in the saved set
                ' therefore stay "FALSE".
                For Each oRow As DataRow In Me.odsResouces.Tables("Rules").Rows
                    oRow.Item("isEnabled") = "FALSE"
                Next
                Dim oSettings As New Gallanex.Common.GridEx.Rules()

                oSettings = Gallanex.Common.Classes.Activities.LoadCalendarResourcesFromXML(Me.HostFramework, sender.tag.ToString)

                ' For each row enabled in the saved set, the current row with the same Key is
                ' enabled. A saved key missing from the current list changes nothing.
                For Each oRow As DataRow In oSettings.Tables("Rules").Rows
                    If oRow.Item("isEnabled") = "TRUE" Then
                        For Each oRow1 In Me.odsResouces.Tables("Rules").Rows
                            If oRow.Item("Key").ToString = oRow1.Item("Key").ToString Then
                                oRow1.Item("isEnabled") = "TRUE"
                            End If
                        Next
                    End If
                Next

                Me.odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)
                BindSelectorsAll()
                RefreshCalendar()
            End If
        Catch ex As Exception
            LogError.Write(ex, "BaseTeamsCommand_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Opens the editor that belongs to the filter panel named by the command tag. The panel's
    ''' context menu is closed first so it does not stay open over the dialog.
    ''' </summary>
    Private Sub ActivityManager(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            Me.ContextMenuFilterPanels.Close()
            Dim sTag As String = e.Command.Tag.ToString.ToUpper
            If sTag = "GridEX_ColorRules".ToUpper Then
                OpenColorRules(0, 0)
            ElseIf sTag = "Gridex_CalendarEvents".ToUpper Then
            ElseIf sTag = "GridEX_Resources".ToUpper Then
                ' The calendar is refreshed after the host call returns, but the resources
                ' selector is not rebound here.
                Me.HostApplication.UIActivityManager.ManageResources("")
                RefreshCalendar()
            ElseIf sTag = "GridEX_Types".ToUpper Then
                Me.HostApplication.UIActivityManager.ManageActivityTypes("")
                RefreshCalendar()
            ElseIf sTag = "GridEX_Priorities".ToUpper Then
                ' Priorities are managed through a host command URI. Afterwards the priorities
                ' selector is rebound so it shows the changes before the refresh.
                Me.HostApplication.ExecuteCommand("act-ui://com.act/application/menu/schedule/manage/custompriorities")
                BindPriorities()
                RefreshCalendar()
            ElseIf sTag = "GridEX_AvailUsers".ToUpper Then
                Me.HostApplication.ExecuteCommand("act-ui://com.act/application/menu/tools/workgroup/manageusers")
                RefreshCalendar()
            ElseIf sTag = "GridEX_Filters".ToUpper Then
                OpenFilter()
            End If
        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:mnuSelectorRefresh_Click")
        End Try
    End Sub

End Class
