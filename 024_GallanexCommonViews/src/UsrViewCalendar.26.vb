' Opens a calendar activity for editing and refreshes the calendar on a timer, as part of a user
' control. EditActivity rejects private activities the logged user did not organize, picks an edit
' style, then passes the activity to the shared activity editor. Each timer tick either refreshes
' at once or, when another host view is showing, only sets a flag instead.
#Region "Imports"

Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Configuration

Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities

Imports Act.UI.SubEntity

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Configuration

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.WebService.WebServiceProxy

Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Janus.Windows.Schedule

Imports DevComponents.DotNetBar2.Calendar

Imports gcalendar
Imports gextension


#End Region

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    Public Enum ScheduleMode
        DayView = 0
        MonthView = 1
        WeekView = 2
        WorkWeek = 3
    End Enum

    Public Enum ViewMode
        Schedule = 0
        Timeline = 1
    End Enum

#Region "Variables"

#End Region

#Region "Methods & Process"

    ''' <summary>
    ''' ShowSuperToolTip is turned off before the editor call and set back on after it, on the error
    ''' path as well.
    ''' </summary>
    Private Sub EditActivity(ByVal Activity As Act.Framework.Activities.Activity)
        Try
            If (Activity.IsPrivate And Activity.IsLoggedUserOrganizer = False) Then
                MessageBox.Show("This activity is private.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ShowSuperToolTip = False


            ' Extended and relation entity views always use the Custom edit style; other views
            ' look the style up from odsTypesEditForms by the activity's type name.
            If Me.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ExtendedEntity Or Me.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.RelationEntity Then
                Gallanex.Common.Classes.Activities.EditActivity(HostFramework, EntityDataMode, Activity, False, Gallanex.Common.Classes.Activities.EditStyle.Custom, EntityManagerExtended, EntityManagerRelation)
            Else
                Dim aEditStyle As Gallanex.Common.Classes.Activities.EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(odsTypesEditForms, Activity.TypeName)

                ' Holding Ctrl and Alt together overrides the looked-up style with Standard.
                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then
                    aEditStyle = Gallanex.Common.Classes.Activities.EditStyle.Standard
                End If

                Gallanex.Common.Classes.Activities.EditActivity(HostFramework, EntityDataMode, Activity, False, aEditStyle, EntityManagerExtended, EntityManagerRelation)
            End If


            ShowSuperToolTip = True
        Catch ex As Exception
            ' This restores the tooltip flag before logging, so a failed edit does not leave
            ' tooltips switched off.
            ShowSuperToolTip = True
            LogError.Write(ex, "EditActivity")
        End Try
    End Sub

#End Region

#Region "EVENTs"

    Private Sub TimerRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerRefresh.Tick
        If Me.HostApplication IsNot Nothing Then
            ' With a host, the refresh runs only while the calendar view is current; with no host,
            ' it runs on every tick.
            If Me.HostApplication.CurrentViewName = "Act.UI.ICalendarView" Then
                Me.RefreshCalendar()
            Else
                Me.NeedToRefreshCalendarViewPlus = True
            End If
        Else
            Me.RefreshCalendar()
        End If
    End Sub

#End Region

End Class
