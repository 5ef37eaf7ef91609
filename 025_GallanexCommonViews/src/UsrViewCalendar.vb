' Declares the state of a calendar user control: its view mode and preferences, progress forms,
' color-rule and date-range lists, the embedded schedule grid and notes controls, tooltip and
' filter state, entity managers and custom-entity field descriptors. This part holds fields only,
' with no methods, and ACTRefreshMenu is its only field declared WithEvents.
#Region " Imports "

Imports gUI = Gallanex.UI.Designer
Imports System.Drawing.Drawing2D
Imports System.Threading

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Display
Imports Act.Framework.Serialization
Imports Act.Shared.Collections

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.UI.Designer

Imports gExt = gEXTENSION.Windows.Forms
Imports gData = gEXTENSION.Data

Imports Microsoft.Win32.TaskScheduler
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI
Imports Janus.Windows.GridEX

Imports System.Globalization
Imports System.ComponentModel

#End Region


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

#Region "Events Definitions"

#End Region

#Region " Member Variables "

    ''' <summary>
    ''' Declared WithEvents, so Handles clauses attach when a schedule is assigned and detach when
    ''' the field is replaced or set to Nothing. Creating a schedule without storing it here leaves
    ''' its events unhandled.
    ''' </summary>
    ''' <summary>
    ''' Same WithEvents rule as the schedules: the timeline's handlers follow whatever instance this
    ''' field holds.
    ''' </summary>

#End Region

#Region " View Variables "

    ''' <summary>
    ''' As an enum field it starts at the enum's zero value until assigned.
    ''' </summary>
    Private ViewModeCurrent As ViewMode

    Friend PreferencesEntityExtended As Preferences_View

#End Region

#Region " Toolbar Variables "


#End Region

#Region " Members "

    Friend oProgressBar As frmProgressBar

    ''' <summary>
    ''' Untyped ArrayLists hand back Object, so readers must cast each element.
    ''' </summary>
    Friend AryColorRules As ArrayList
    Friend AryDatesRange As ArrayList


#End Region

#Region " Rules "

#End Region

    Friend usrGridExSchedule As usrGridExSchedule
    Friend usrPowerNotes As usrPowerNotes

    ''' <summary>
    ''' These three fields hold the tooltip state together: the on/off flag, the appointment being
    ''' described and its tooltip settings.
    ''' </summary>
    Private _ShowSuperToolTip As Boolean
    Private _CurrentAppointment As Janus.Windows.Schedule.ScheduleAppointment
    Private _SuperTipSettings As Janus.Windows.Common.SuperTipSettings

#Region " Filters "

    Private MyBannerFilter As Janus.Windows.Schedule.ScheduleFilterCondition
    Private CalendarViewPlusISMinimized As Boolean

#End Region

#Region " Orders "

    Private _CurrentActivitybeingAdded As Activity

#End Region

#Region " Constants "

    ''' <summary>
    ''' A Public Const is compiled into the assemblies that use it, so changing this text means
    ''' rebuilding those assemblies too.
    ''' </summary>
    Public Const UnAssignedResourceText As String = "Not Assigned"

#End Region

    Private oProgress As frmProgressBar
    ''' <summary>
    ''' Starts False until set.
    ''' </summary>
    Private isLoggingOff As Boolean
    ''' <summary>
    ''' Until assigned, this holds Date.MinValue, midnight on 1 January of year 1.
    ''' </summary>
    Private prevDate As Date
    Friend AvailViewsDataTable As Classes.ModuleOptions.AvailViewsDataTable

    Private _isToolkitInstalled As Boolean

    ''' <summary>
    ''' Handles clauses for this menu attach when a control is assigned and detach when the field is
    ''' replaced or set to Nothing.
    ''' </summary>
    Friend WithEvents ACTRefreshMenu As Act.UI.Core.CommandBarControl
    Private _TimeLineLastDate As DateTime
    ''' <summary>
    ''' A public field, so writes to it raise no notification.
    ''' </summary>
    Public EntityDataMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode

#Region " Entities & Sub Entities Managers "

    Friend _EntityManagerProject As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)

    Private _PreferencesEntity As Classes.Preferences_View
    Private frmSubEntityItemEditGallanex As frmSubEntityItemEditGallanex

#End Region

#Region " Event Entity Descriptors "

    ''' <summary>
    ''' The five descriptors start as Nothing until assigned.
    ''' </summary>
    Private StartDateFieldDescriptor As CustomEntityFieldDescriptor
    Private EndDateFieldDescriptor As CustomEntityFieldDescriptor
    Private LabelFieldDescriptor1 As CustomEntityFieldDescriptor
    Private LabelFieldDescriptor2 As CustomEntityFieldDescriptor
    Private LabelFieldDescriptor3 As CustomEntityFieldDescriptor

#End Region

    ''' <summary>
    ''' Same generic manager type as _EntityManagerProject.
    ''' </summary>
    Private _EntityManagerExtended As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)
    Private _EntityManagerRelation As CustomSubEntityManager(Of Classes.CustomSubEntityGallanex)
    Private _EntityBindingSource As BindingSource

    ''' <summary>
    ''' Nothing until a list is assigned.
    ''' </summary>
    Private collapsedGroupRows As ArrayList

End Class
