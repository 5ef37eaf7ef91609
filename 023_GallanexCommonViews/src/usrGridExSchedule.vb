' A user control that shows a Janus GridEX task grid. The constructor builds the designer
' controls, keeps the host application, framework and calendar view it is given, then applies the
' default grid style. The sort-order fields are Shared, so every instance reads and changes the
' same values.
Imports Act.UI
Imports Act.Framework
Imports System.ComponentModel
Imports Gallanex.Common
Imports Gallanex.Common.GridEX
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.Formatting
Imports Gallanex.Common.Data

Public Class usrGridExSchedule
    Inherits System.Windows.Forms.UserControl

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private usrViewCalendar As UsrViewCalendar
    Private PreferencesCVP As Preferences_Calendar
    ''' <summary>
    ''' Shared, so one Rules object serves every instance and any code in the assembly.
    ''' </summary>
    Friend Shared oDSTaskActivityID As New Rules

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal usrViewCalendar As UsrViewCalendar)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.usrViewCalendar = usrViewCalendar
        Me.PreferencesCVP = PreferencesCVP
        ' This runs after InitializeComponent, because designer controls such as GridEXTasks exist
        ' only once that call has finished.
        GridExSetDefaultStyle(Me.GridEXTasks)
    End Sub

    ''' <summary>
    ''' These Shared fields keep column and sort state across all instances. Each sort order starts
    ''' as Ascending.
    ''' </summary>
    Public Shared CurrentGridEXColumn As Janus.Windows.GridEX.GridEXColumn
    Public Shared SrtOrderPriority As Janus.Windows.GridEX.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
    Public Shared SrtOrderOccurDate As Janus.Windows.GridEX.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
    Public Shared SrtOrderType As Janus.Windows.GridEX.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending

End Class
