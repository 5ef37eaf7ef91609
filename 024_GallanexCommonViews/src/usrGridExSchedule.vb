' Hosts a Janus GridEX task grid tied to an Act application, framework and calendar view, and
' applies a default grid style once the designer controls exist. The current column and sort
' orders are Shared fields, so every instance reads and writes the same values.
Imports Janus.Windows
Imports Act.Shared
Imports Gallanex.Common.Classes
Imports Act.Shared.MiscFunctions
Imports Act.UI
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Gallanex.Common.Utilities.MiscFunctions
Imports Gallanex.Common.Utilities
Imports Act.Framework

Public Class usrGridExSchedule
    Public Shared CurrentGridEXColumn As Janus.Windows.GridEX.GridEXColumn

    ''' <summary>
    ''' Each sort order starts ascending, and a change made through one instance is seen by all the
    ''' others.
    ''' </summary>
    Public Shared SrtOrderPriority As Janus.Windows.GridEX.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
    Public Shared SrtOrderOccurDate As Janus.Windows.GridEX.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
    Public Shared SrtOrderType As Janus.Windows.GridEX.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending



#Region " Declarations "

#Region " Rules "
    ''' <summary>
    ''' A single Rules object is shared by all instances rather than created per grid.
    ''' </summary>
    Friend Shared oDSTaskActivityID As New Gallanex.Common.GridEx.Rules

#End Region

#End Region

#Region " Enumerations "
#End Region

#Region " Constructors "

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private ViewCalendar As UsrViewCalendar
    Private PreferencesCVP As Preferences_Calendar

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal calendarView As UsrViewCalendar, ByVal VisualStyle As Janus.Windows.GridEX.VisualStyle)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ViewCalendar = calendarView
        PreferencesCVP = PreferencesCVP

        ' This must run after InitializeComponent, because GridEXTasks is still Nothing until the
        ' designer code builds it.
        GridExSetDefaultStyle(Me.GridEXTasks)


    End Sub


#End Region


End Class
