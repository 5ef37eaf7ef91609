' Builds the calendar's right-click menu and handles bulk changes to the rule tables that drive
' what the calendar shows. SetMenuConditions runs for the schedule control that raised the popup.
' It rebuilds the "New" submenu from the host's activity types and enables the per-appointment
' commands only when exactly one appointment is selected. It then uses the first selection's Tag
' type to decide the series and parent commands. SelectAll, SelectNone and BaseTeamsCommand_Click
' set the "isEnabled" column of a "Rules" table, save it as XML with schema to a preferences path,
' rebind the matching selector and refresh the calendar.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports System.ComponentModel
Imports System.Diagnostics

Imports Act.Framework.Users
Imports Act.Shared.Licensing.ProductTier
Imports System.Runtime.InteropServices
Imports Gallanex.Common.Utilities
Imports Janus.Windows.Schedule
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Google.GData.Calendar
Imports Act.Framework.Resources
Imports Gallanex.Common.Classes.CustomSubEntityRelations
Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region " Component Designer generated code "

#End Region

#Region "Menus"
#End Region

#Region "Init Menus Items"

#End Region
    ''' <summary>
    ''' When Nothing, the parent-open command is disabled and the project lookup is skipped;
    ''' otherwise the name of its ManagedEntity supplies the captions of the parent and attach
    ''' commands.
    ''' </summary>
    Friend Property EntityManagerProject As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)

    ''' <summary>
    ''' Rebuilds menu state each time a schedule popup opens, so it reflects the current selection
    ''' of the given schedule. Errors anywhere are logged and leave the menu partly updated.
    ''' </summary>
    Friend Sub SetMenuConditions(ByVal sender As Janus.Windows.Schedule.Schedule)
        Try
            ' Each call appends new commands, so clearing first stops repeated popups from
            ' stacking duplicate entries under "New".
            mnuNew.Commands.Clear()
            ' Records the name of the schedule control that raised the popup on the command
            ' manager.
            Me.UiCommandManager1.Tag = CType(sender, System.Windows.Forms.Control).Name

            Dim activityPlugins() = HostFramework.Activities.GetActivityTypes(True)
            Dim NeedSeparator As Boolean = False
            For Each activityplugin As Act.Framework.Activities.ActivityType In activityPlugins

                Dim mnu As New Janus.Windows.UI.CommandBars.UICommand()
                mnu.Text = activityplugin.Name
                mnu.TagString = activityplugin.Name
                mnu.Tag = activityplugin
                ' The key combines a fixed prefix with the activity type name, so two types with
                ' the same name would get the same key.
                mnu.Key = "mnuACT_ScheduleCustom:" + activityplugin.Name
                mnu.Image = activityplugin.Image
                ' Inserts one separator just before the first custom type met in the loop; types
                ' Call, Meeting, CustomA, CustomB give Call, Meeting, separator, CustomA, CustomB.
                ' A standard type listed after a custom one would fall below the separator.
                If Not NeedSeparator And activityplugin.IsCustom Then
                    NeedSeparator = True
                    Dim Sep As New Janus.Windows.UI.CommandBars.UICommand()
                    Sep.CommandType = CommandType.Separator
                    mnuNew.Commands.Add(Sep)
                End If
                mnuNew.Commands.Add(mnu)
            Next
            ' A closing separator and the series command always end the submenu, after every
            ' activity type.
            Dim mnuSeparator As New Janus.Windows.UI.CommandBars.UICommand()
            mnuSeparator.CommandType = CommandType.Separator
            mnuNew.Commands.Add(mnuSeparator)

            mnuNew.Commands.Add(Me.mnuACT_Schedule_Series)

            mnuEdit.Text = "Edit"
            mnuClear.Text = "Clear"
            mnuDelete.Text = "Delete"
            ' Commands that act on one appointment are enabled only for a selection count of
            ' exactly 1, so both an empty selection and a multi-selection disable them. IIf
            ' returns Object, which is converted to InheritableBoolean.
            mnuEdit.Enabled = IIf(sender.SelectedAppointments.Count = 1, InheritableBoolean.True, InheritableBoolean.False)
            mnuClear.Enabled = IIf(sender.SelectedAppointments.Count = 1, InheritableBoolean.True, InheritableBoolean.False)
            mnuDelete.Enabled = IIf(sender.SelectedAppointments.Count = 1, InheritableBoolean.True, InheritableBoolean.False)
            mnuColorCurrent.Enabled = IIf(sender.SelectedAppointments.Count = 1, InheritableBoolean.True, InheritableBoolean.False)
            mnuOpenStatus.Enabled = IIf(sender.SelectedAppointments.Count = 1, InheritableBoolean.True, InheritableBoolean.False)
            mnuOpenStatus.Enabled = IIf(sender.SelectedAppointments.Count = 1, InheritableBoolean.True, InheritableBoolean.False)
            mnuViewDetails.Enabled = IIf(sender.SelectedAppointments.Count = 1, InheritableBoolean.True, InheritableBoolean.False)
            mnuOpenActivity.Enabled = IIf(sender.SelectedAppointments.Count = 1, InheritableBoolean.True, InheritableBoolean.False)
            mnuSendEmails.Enabled = IIf(sender.SelectedAppointments.Count = 1, InheritableBoolean.True, InheritableBoolean.False)

            mnuMapIt.Enabled = IIf(sender.SelectedAppointments.Count = 1, InheritableBoolean.True, InheritableBoolean.False)
            mnuAttachto.Enabled = IIf(sender.SelectedAppointments.Count = 1, InheritableBoolean.True, InheritableBoolean.False)
            ACT_Goto_contact.Enabled = IIf(sender.SelectedAppointments.Count = 1, InheritableBoolean.True, InheritableBoolean.False)

            ' With nothing selected, only the whole-day colour applies. The pickers for the
            ' current appointment are hidden rather than disabled.
            If sender.SelectedAppointments.Count = 0 Then
                mnuOpenParent.Enabled = InheritableBoolean.False

                mnuColorCurrent.Visible = InheritableBoolean.False
                mnuColorCurrent1.Visible = InheritableBoolean.False
                mnuOpenSeries1.Enabled = InheritableBoolean.False
                mnuSetDayColor.Enabled = InheritableBoolean.True

            Else
                ' For one or more selected appointments, only the first selected appointment
                ' decides the series and parent commands below.
                mnuSetDayColor.Enabled = InheritableBoolean.False
                mnuColorCurrent.Visible = InheritableBoolean.True
                mnuColorCurrent1.Visible = InheritableBoolean.True

                Dim tmpActivity As Activity

                Try
                    ' Contact, EventEntry and custom sub-entity tags set neither mnuOpenSeries1
                    ' nor mnuOpenParent here, so those commands keep whatever state the previous
                    ' popup gave them.
                    If TypeOf (sender.SelectedAppointments(0).Tag) Is Contact Then

                    ElseIf TypeOf (sender.SelectedAppointments(0).Tag) Is EventEntry Then

                    ElseIf TypeOf (sender.SelectedAppointments(0).Tag) Is Gallanex.Common.Classes.CustomSubEntityGallanex Then

                    Else
                        ' The series flag is read as text and compared in upper case, so "True"
                        ' and "TRUE" both enable the series command. A missing value or any other
                        ' text disables it.
                        If Not sender.SelectedAppointments(0).GetValue("ico_ActivitySeries") Is Nothing Then
                            If sender.SelectedAppointments(0).GetValue("ico_ActivitySeries").ToString.ToUpper = "TRUE" Then
                                mnuOpenSeries1.Enabled = InheritableBoolean.True
                            Else
                                mnuOpenSeries1.Enabled = InheritableBoolean.False
                            End If
                        Else
                            mnuOpenSeries1.Enabled = InheritableBoolean.False
                        End If
                        If Not EntityManagerProject Is Nothing Then
                            ' CType on a reference throws InvalidCastException when the Tag holds
                            ' some other type. The inner Catch logs that and leaves mnuOpenParent
                            ' unchanged.
                            tmpActivity = CType(CType(sender.SelectedAppointments(0).Tag, Activity), Activity)

                            If Not tmpActivity Is Nothing Then
                                ' Opening the parent is offered only when the activity is already
                                ' attached to a record of the managed project entity, as decided
                                ' by isActivityAttachedToProject.
                                If isActivityAttachedToProject(HostFramework, EntityDataMode, tmpActivity, EntityManagerProject) Then
                                    mnuOpenParent.Enabled = InheritableBoolean.True
                                Else
                                    mnuOpenParent.Enabled = InheritableBoolean.False
                                End If
                            End If
                            ' Captions follow the managed entity's name in proper case, giving
                            ' "Open <Name>" and "<Name>..."; they are set even when the tag cast
                            ' above fails to produce an activity.
                            mnuOpenParent.Text = "Open " & Strings.ProperCase(EntityManagerProject.ManagedEntity.Name)
                            mnuAttachToProject.Text = Strings.ProperCase(EntityManagerProject.ManagedEntity.Name) & "..."
                        Else
                            mnuOpenParent.Enabled = InheritableBoolean.False
                        End If

                    End If

                Catch ex As Exception
                    ' The inner handler keeps a failure in the tag checks from skipping the
                    ' colour-picker reset that follows.
                    LogError.Write(ex, "mnuOpenParent.Enabled")
                End Try


            End If

            ' Both pickers are reset to white on every popup so that a colour picked earlier is not
            ' shown as the current one.
            Dim s As Janus.Windows.EditControls.UIColorPicker = mnuColorCurrent.GetUIColorPicker
            Dim t As Janus.Windows.EditControls.UIColorPicker = mnuColorCurrent1.GetUIColorPicker

            s.SelectedColor = System.Drawing.Color.White
            t.SelectedColor = System.Drawing.Color.White

        Catch ex As Exception
            LogError.Write(ex, "SetMenuConditions")
        End Try

    End Sub
    Private Sub mnuNew_Popup(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuNew.Popup

    End Sub
    Private Sub mnuColor_Popup(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuColor.Popup, mnuColor1.Popup, mnuColor2.Popup

    End Sub

    ''' <summary>
    ''' The command's Tag chooses the dataset. Both sides are upper-cased, so the match ignores
    ''' case, and a tag that matches no case does nothing. Each case marks every row enabled with
    ''' the string "TRUE" and writes the table with its schema to that dataset's preferences file.
    ''' It then rebinds the matching selector and refreshes. The colour-rule case only refreshes,
    ''' and the calendar-events tag is accepted but ignored. A command with no Tag throws on
    ''' ToString, which is caught and logged.
    ''' </summary>
    Private Sub SelectAll(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            Select Case e.Command.Tag.ToString.ToUpper
                Case "GridEX_ColorRules".ToUpper
                    For Each foundRow As DataRow In odsColorsRules.Tables("Rules").Rows
                        foundRow("isEnabled") = "TRUE"
                    Next
                    ' The schema is written along with the data so the file carries the table's
                    ' column definitions together with the rows.
                    odsColorsRules.WriteXml(PreferencesCVP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
                    RefreshCalendar()
                Case "Gridex_CalendarEvents".ToUpper
                    'Not valid
                Case "GridEX_Resources".ToUpper
                    For Each foundRow As DataRow In odsResouces.Tables("Rules").Rows
                        foundRow("isEnabled") = "TRUE"
                    Next
                    odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)
                    BindResourcesCalendar()
                    RefreshCalendar()
                Case "GridEX_Types".ToUpper
                    For Each foundRow As DataRow In odsTypes.Tables("Rules").Rows
                        foundRow("isEnabled") = "TRUE"
                    Next
                    odsTypes.WriteXml(PreferencesCVP.xmlFileNameCalendarTypes, XmlWriteMode.WriteSchema)
                    BindTypes()
                    RefreshCalendar()
                Case "GridEX_Priorities".ToUpper
                    For Each foundRow As DataRow In odsPriorities.Tables("Rules").Rows
                        foundRow("isEnabled") = "TRUE"
                    Next
                    odsPriorities.WriteXml(PreferencesCVP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
                    BindPriorities()
                    RefreshCalendar()
                Case "GridEX_AvailUsers".ToUpper
                    For Each foundRow As DataRow In odsAvailUsers.Tables("Rules").Rows
                        foundRow("isEnabled") = "TRUE"
                    Next
                    odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
                    BindAvailUsersCalendar()
                    RefreshCalendar()
                Case "GridEX_Options".ToUpper
                    For Each foundRow As DataRow In oDSCalendarOptions.Tables("Rules").Rows
                        foundRow("isEnabled") = "TRUE"
                    Next
                    oDSCalendarOptions.WriteXml(PreferencesCVP.xmlFileNameCalendarOptions, XmlWriteMode.WriteSchema)
                    BindOptionsCalendar()
                    RefreshCalendar()
                Case "GridEX_Filters".ToUpper
                    For Each foundRow As DataRow In oDSCalendarFilters.Tables("Rules").Rows
                        foundRow("isEnabled") = "TRUE"
                    Next
                    oDSCalendarFilters.WriteXml(PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)
                    BindFiltersCalendar()
                    RefreshCalendar()
            End Select


        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:mnuSelectAll1_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Mirror of SelectAll that writes "FALSE" to every row, with the same tag matching,
    ''' persistence, rebinding and refresh for each dataset.
    ''' </summary>
    Private Sub SelectNone(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Try
            Select Case e.Command.Tag.ToString.ToUpper
                Case "GridEX_ColorRules".ToUpper
                    For Each foundRow As DataRow In odsColorsRules.Tables("Rules").Rows
                        foundRow("isEnabled") = "FALSE"
                    Next

                    odsColorsRules.WriteXml(PreferencesCVP.xmlFileNameColorRules, XmlWriteMode.WriteSchema)
                    RefreshCalendar()
                Case "Gridex_CalendarEvents".ToUpper
                    'Not valid
                Case "GridEX_Resources".ToUpper
                    For Each foundRow As DataRow In odsResouces.Tables("Rules").Rows
                        foundRow("isEnabled") = "FALSE"
                    Next
                    odsResouces.WriteXml(PreferencesCVP.xmlFileNameCalendarResources, XmlWriteMode.WriteSchema)
                    BindResourcesCalendar()
                    RefreshCalendar()
                Case "GridEX_Types".ToUpper
                    For Each foundRow As DataRow In odsTypes.Tables("Rules").Rows
                        foundRow("isEnabled") = "FALSE"
                    Next
                    odsTypes.WriteXml(PreferencesCVP.xmlFileNameCalendarTypes, XmlWriteMode.WriteSchema)
                    BindTypes()
                    RefreshCalendar()
                Case "GridEX_Priorities".ToUpper
                    For Each foundRow As DataRow In odsPriorities.Tables("Rules").Rows
                        foundRow("isEnabled") = "FALSE"
                    Next
                    odsPriorities.WriteXml(PreferencesCVP.xmlFileNameCalendarPriorities, XmlWriteMode.WriteSchema)
                    BindPriorities()
                    RefreshCalendar()
                Case "GridEX_AvailUsers".ToUpper
                    For Each foundRow As DataRow In odsAvailUsers.Tables("Rules").Rows
                        foundRow("isEnabled") = "FALSE"
                    Next
                    odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
                    BindAvailUsersCalendar()
                    RefreshCalendar()
                Case "GridEX_Options".ToUpper
                    For Each foundRow As DataRow In oDSCalendarOptions.Tables("Rules").Rows
                        foundRow("isEnabled") = "FALSE"
                    Next
                    oDSCalendarOptions.WriteXml(PreferencesCVP.xmlFileNameCalendarOptions, XmlWriteMode.WriteSchema)
                    BindOptionsCalendar()
                    RefreshCalendar()
                Case "GridEX_Filters".ToUpper
                    For Each foundRow As DataRow In oDSCalendarFilters.Tables("Rules").Rows
                        foundRow("isEnabled") = "FALSE"
                    Next
                    ' The filters case alone also clears the schedule's FilterCondition, so no
                    ' filter condition remains set on the schedule once every filter row is
                    ' disabled.
                    Schedule1.FilterCondition = Nothing
                    oDSCalendarFilters.WriteXml(PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)
                    BindFiltersCalendar()
                    RefreshCalendar()
            End Select


        Catch ex As Exception
            LogError.Write(ex, "UsrViewCalendar:mnuSelectNone_Click")
        End Try

    End Sub


    ''' <summary>
    ''' Limits the available-users list to one team: every user row is first disabled, then rows
    ''' whose Key equals a roster member's ID are re-enabled. For a roster of users A and C out of
    ''' listed users A, B and C, only A and C end up "TRUE". Roster members without a row are
    ''' skipped. The whole action is skipped on the Express product tier.
    ''' </summary>
    Private Sub BaseTeamsCommand_Click(ByVal sender As Object, ByVal e As CommandEventArgs)
        Try
            If HostFramework.LicenseManager.ProductTier <> Express Then
                ' A command without a tag does nothing, so the saved user selection stays as it
                ' was.
                If Not sender.tag = Nothing Then
                    For Each foundRow As DataRow In odsAvailUsers.Tables("Rules").Rows
                        foundRow("isEnabled") = "FALSE"
                    Next

                    Dim availUsers() As User
                    ' The command's tag must hold the team's Guid. Any other value fails the
                    ' conversion and is logged by the outer Catch.
                    availUsers = HostFramework.Teams.GetTeam(CType(sender.tag, System.Guid)).Roster
                    For Each rosterUser As User In availUsers
                        For Each foundRow As DataRow In odsAvailUsers.Tables("Rules").Rows
                            ' IDs are compared as strings against the Key column, so the Key must
                            ' hold the user ID in the same text form that Guid.ToString produces.
                            If foundRow.Item("Key").ToString = rosterUser.ID.ToString Then
                                foundRow("isEnabled") = "TRUE"
                            End If
                        Next
                    Next

                    ' The file is saved before every selector is rebound and the calendar
                    ' refreshed. This handler rebinds all selectors, whereas SelectAll and
                    ' SelectNone rebind only the one they changed.
                    odsAvailUsers.WriteXml(PreferencesCVP.xmlFileNameCalendarAvailUsers, XmlWriteMode.WriteSchema)
                    BindSelectorsAll()
                    RefreshCalendar()

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "BaseTeamsCommand_Click")
        End Try

    End Sub


End Class
