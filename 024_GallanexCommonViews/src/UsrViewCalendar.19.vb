' Adjusts the calendar control's toolbar and panels, and rebuilds the schedule's owner columns
' from user preferences. The toolbar resize handler is attached through a remove-then-add pair and
' switches commands to image-only as the bar narrows. CalendarMultipleColumns reads PreferencesCVP
' keys to set drag behaviour. Depending on the view and the chosen grouping, it fills
' Schedule1.Owners from the enabled rows of the users, resources, types or priorities rule table,
' then restores the previously current owner by its value. PanelStatesDashBoard opens the two
' panel groups and closes each detail panel.
Imports Gallanex.Common.Utilities
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data.SqlClient
Imports Gallanex.Common.Classes
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports System.Drawing
Imports System.Data
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI
Imports Gallanex.Common.GridEx
Imports Act.Shared.Collections
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Toolkit.Console_Utilities
Imports Janus.Windows.ButtonBar
Imports Janus.Windows.EditControls
Imports Gallanex.Common.Classes.Schedule
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraCharts.Designer.Native
Imports DevExpress.XtraCharts.Designer
Imports System.IO.File
Imports Gallanex_Common_Classes
Imports Gallanex.Common.DocEngine
Imports System.Runtime.CompilerServices

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

#Region "HANDLERS:NotInUse"

    Private Sub AddHandlersToolbar()
        ' Removing before adding means repeated calls leave a single Resize subscription instead
        ' of stacking duplicates.
        RemoveHandlersToolbar()
        AddHandler uicalendarToolbar.Resize, AddressOf uicalendarToolbar_Resize
    End Sub
    Private Sub RemoveHandlersToolbar()
        RemoveHandler uicalendarToolbar.Resize, AddressOf uicalendarToolbar_Resize
    End Sub
    ''' <summary>
    ''' Resets every listed command to Default, then applies width thresholds cumulatively. For
    ''' example, a width of 750 is below 1000, 860 and 825, so help, print, export, settings,
    ''' columns and view mode become image-only. It is not below 720 or 700, so documents and query
    ''' keep their Default style.
    ''' </summary>
    Private Sub uicalendarToolbar_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim w As Integer

            ' A bar with no width leaves every command style untouched.
            If CType(sender, Janus.Windows.UI.CommandBars.UICommandBar).Width = 0 Then Return
            ' The handler is detached while styles change, so any Resize raised meanwhile does not
            ' re-enter it. It is reattached at the end. If an exception occurs, the empty Catch
            ' skips that step and the handler stays detached.
            RemoveHandlersToolbar()
            RemoveHandler uicalendarToolbar.Resize, AddressOf uicalendarToolbar_Resize

            ' Starting from Default for all commands lets a widening bar restore text that an
            ' earlier, narrower pass had hidden.
            mnuHelp.CommandStyle = CommandStyle.Default
            PRINT.CommandStyle = CommandStyle.Default
            EXPORT2EXCEL.CommandStyle = CommandStyle.Default
            REFRESHTASKS3.CommandStyle = CommandStyle.Default
            mnuSettings.CommandStyle = CommandStyle.Default
            mnuColumns.CommandStyle = CommandStyle.Default
            mnuViewMode.CommandStyle = CommandStyle.Default
            mnuQuery1.CommandStyle = CommandStyle.Default
            mnuDocuments1.CommandStyle = CommandStyle.Default
            mnuQuery.CommandStyle = CommandStyle.Default
            mnuDocuments.CommandStyle = CommandStyle.Default
            mnuColor2.CommandStyle = CommandStyle.Default

            w = CType(sender, Janus.Windows.UI.CommandBars.UICommandBar).Width

            If w < 1000 Then
                mnuHelp.CommandStyle = CommandStyle.Image
                PRINT.CommandStyle = CommandStyle.Image
                EXPORT2EXCEL.CommandStyle = CommandStyle.Image
            End If

            If w < 860 Then
                mnuSettings.CommandStyle = CommandStyle.Image
            End If

            If w < 825 Then
                mnuColumns.CommandStyle = CommandStyle.Image
                mnuViewMode.CommandStyle = CommandStyle.Image
            End If

            If w < 720 Then
                mnuColumns.CommandStyle = CommandStyle.Image
                mnuViewMode.CommandStyle = CommandStyle.Image
            End If

            If w < 700 Then
                mnuDocuments.CommandStyle = CommandStyle.Image
                mnuQuery.CommandStyle = CommandStyle.Image
            End If

            AddHandlersToolbar()
        Catch ex As Exception
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Discards and recreates all owner columns, so it can be rerun whenever the view or grouping
    ''' preferences change. A failure partway through is logged and leaves whatever owners were
    ''' added up to that point.
    ''' </summary>
    Private Sub CalendarMultipleColumns()
        Try
            ' The current owner is captured before Owners is cleared, because the old owner object
            ' is not part of the rebuilt collection.
            Dim oCurrentOwner As Janus.Windows.Schedule.ScheduleAppointmentOwner = Schedule1.CurrentOwner
            Dim oNewOwner As Janus.Windows.Schedule.ScheduleAppointmentOwner
            If Schedule1.Owners.Count <> 0 Then Schedule1.Owners.Clear()

            ' Only the exact string "TRUE" disables dragging. Any other value, including a missing
            ' setting, enables it with the combined flag value 15 (1+2+4+8).
            If Me.PreferencesCVP.GetValue("Schedule.StopMouseDrag") = "TRUE" Then
                Schedule1.AllowAppointmentDrag = 0
            Else
                Schedule1.AllowAppointmentDrag = CType(1 + 2 + 4 + 8, Janus.Windows.Schedule.AllowAppointmentDrag)
            End If

            Dim isMonthly As Boolean = True
            ' Only for views with enum values 1 and 2 does the Monthly preference decide whether
            ' columns are split. Every other view keeps isMonthly True and goes on to the grouping
            ' choice.
            If Schedule1.View = CType(2, Janus.Windows.Schedule.ScheduleView) Or _
               Schedule1.View = CType(1, Janus.Windows.Schedule.ScheduleView) Then
                If Me.PreferencesCVP.GetValue("Calendar.MultipleColumns.Monthly") = "TRUE" Then
                    isMonthly = True
                Else
                    isMonthly = False
                End If
            Else
                isMonthly = True
            End If

            If isMonthly = False Then
                Schedule1.MultiOwner = False
            Else
                ' The grouping preference picks which rule table supplies the columns. Each table
                ' is read in SortID order, and only rows whose isEnabled is True become owners, so
                ' column order follows SortID.
                Select Case Me.PreferencesCVP.GetValue("Calendar.MultipleColumns")
                    Case "USER"
                        Schedule1.MultiOwner = True

                        Dim dvUsers As DataView = New DataView()
                        dvUsers.Table = Me.odsAvailUsers.Tables("Rules")
                        dvUsers.Sort = "SortID"
                        For Each drv As DataRowView In dvUsers
                            If drv.Row("isEnabled") = True Then
                                ' The row's Column2 text serves as both the owner's value and its
                                ' caption, and 5 (1+4) is passed as the third argument. The key
                                ' comes from the row's Key column.
                                oNewOwner = New Janus.Windows.Schedule.ScheduleAppointmentOwner(drv.Row("Column2"), drv.Row("Column2"), 1 + 4)
                                oNewOwner.Key = drv.Row("Key")
                                ' Any appointments already attached to the owner's schedule are
                                ' cleared. The check avoids touching a schedule that is not set.
                                If oNewOwner.Schedule IsNot Nothing Then
                                    oNewOwner.Schedule.Appointments.Clear()
                                End If
                                ' An ImageIndex of -1 leaves the column header without an image.
                                oNewOwner.ImageIndex = -1
                                Schedule1.Owners.Add(oNewOwner)
                            End If
                        Next


                    Case "RESOURCE"
                        Schedule1.MultiOwner = True

                        ' Optional column for appointments without a resource
                        If Me.PreferencesCVP.GetValue("Calendar.DisplayUnAssignedColumn") = "TRUE" Then
                            ' This column is added before the resource owners, so it precedes them
                            ' in Owners. Its random GUID key cannot match a resource key, because
                            ' resource keys are Column2 names.
                            Dim defaultString As String = "(None)"
                            oNewOwner = New Janus.Windows.Schedule.ScheduleAppointmentOwner(defaultString, defaultString, 1 + 4)
                            oNewOwner.Key = Guid.NewGuid.ToString
                            If oNewOwner.Schedule IsNot Nothing Then
                                oNewOwner.Schedule.Appointments.Clear()
                            End If
                            oNewOwner.ImageIndex = -1
                            Schedule1.Owners.Add(oNewOwner)
                        End If

                        Dim dvResource As DataView = New DataView()
                        dvResource.Table = Me.odsResouces.Tables("Rules")
                        dvResource.Sort = "SortID"
                        For Each drv As DataRowView In dvResource
                            If drv.Row("isEnabled") = True Then
                                oNewOwner = New Janus.Windows.Schedule.ScheduleAppointmentOwner(drv.Row("Column2"), drv.Row("Column2"), 1 + 4)
                                ' Resource owners use their Column2 name as the key, so the key
                                ' equals the displayed caption.
                                oNewOwner.Key = drv.Row("Column2")
                                If oNewOwner.Schedule IsNot Nothing Then
                                    oNewOwner.Schedule.Appointments.Clear()
                                End If
                                oNewOwner.ImageIndex = -1
                                Schedule1.Owners.Add(oNewOwner)
                            End If
                        Next


                    Case "TYPE"
                        Schedule1.MultiOwner = True

                        Dim dvTypes As DataView = New DataView()
                        dvTypes.Table = Me.odsTypes.Tables("Rules")
                        dvTypes.Sort = "SortID"
                        For Each drv As DataRowView In dvTypes
                            If drv.Row("isEnabled") = True Then
                                oNewOwner = New Janus.Windows.Schedule.ScheduleAppointmentOwner(drv.Row("Column2"), drv.Row("Column2"), 1 + 4)
                                ' Type owners take their key from the column at position 21 of the
                                ' view row rather than from a named column. The same applies to
                                ' priority owners.
                                oNewOwner.Key = drv.Item(21)
                                If oNewOwner.Schedule IsNot Nothing Then
                                    oNewOwner.Schedule.Appointments.Clear()
                                End If
                                oNewOwner.ImageIndex = -1
                                Schedule1.Owners.Add(oNewOwner)
                            End If
                        Next

                    Case "PRIORITYNAME"
                        Schedule1.MultiOwner = True

                        Dim dvPriorities As DataView = New DataView()
                        dvPriorities.Table = Me.odsPriorities.Tables("Rules")
                        dvPriorities.Sort = "SortID"
                        For Each drv As DataRowView In dvPriorities
                            If drv.Row("isEnabled") = True Then
                                oNewOwner = New Janus.Windows.Schedule.ScheduleAppointmentOwner(drv.Row("Column2"), drv.Row("Column2"), 1 + 4)
                                oNewOwner.Key = drv.Item(21)
                                If oNewOwner.Schedule IsNot Nothing Then
                                    oNewOwner.Schedule.Appointments.Clear()
                                End If
                                oNewOwner.ImageIndex = -1
                                Schedule1.Owners.Add(oNewOwner)
                            End If
                        Next

                    ' Any unrecognised grouping value returns the calendar to a single owner and
                    ' clears OwnerMember.
                    Case Else
                        Schedule1.MultiOwner = False
                        Schedule1.OwnerMember = ""
                End Select
            End If

            ' reset the CurrentOwner
            If Not oCurrentOwner Is Nothing Then
                If Schedule1.Owners.Count > 0 Then
                    ' The previous owner is looked up by its value among the rebuilt owners. This
                    ' only happens when at least one owner was added.
                    Schedule1.CurrentOwner = Schedule1.Owners(oCurrentOwner.Value)
                End If
            End If

        Catch ex As Exception
            ' Errors are logged under the method name and not rethrown, so callers continue with
            ' whatever owners exist.
            LogError.Write(ex, "CalendarMultipleColumns")
        End Try
    End Sub

#Region "PANELSTATES"

    ''' <summary>
    ''' Opens the two panel groups and closes each listed detail panel, leaving only the group
    ''' shells visible. Unlike the other methods here, it rethrows errors to the caller.
    ''' </summary>
    Private Sub PanelStatesDashBoard(ByVal PanelManager As UIPanelManager)
        Try
            UiPanelGroup1.Closed = False
            UiPanelGroupSideBar.Closed = False

            Me.uiPanelOptions.Closed = True
            Me.uiPanelGridExTasks.Closed = True
            Me.uiPanelPowerNotes.Closed = True
            Me.uiPanelTypes.Closed = True
            Me.uiPanelUsers.Closed = True
            Me.uiPanelColorRules.Closed = True
            Me.uiPanelFilters.Closed = True
            Me.uiPanelPriority.Closed = True
            Me.uiPanelResources.Closed = True
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

End Class
