' Exposes the calendar user control's settings and helpers as properties. Several of them build
' their object on first read and cache it in a backing field. Many values come from preference
' keys that start with HostFramework.CurrentDatabase, so they follow the open database. Activity
' tracking is a chain: the switch preference leads to ProjectViewsRow, then EntityNameProject,
' then EntityManagerProject, then EntityManagerProjectBitmap. VisibleStartDate and VisibleEndDate
' give the date window shown, taken from the schedule, the month calendar or the timeline
' according to the view mode and the bold-dates preference.
Imports DevExpress.XtraPivotGrid.Data
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Janus.Windows.UI
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Act.Framework
Imports Act.Framework.Views
Imports Act.Framework.Entities
Imports Act.Framework.MutableEntities
Imports Act.Framework.CalendarDelegates
Imports Act.Framework.CustomEntities
Imports Act.Framework.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows.GridEX
Imports Gallanex.Common.GridEx
Imports Act.UI.Core
Imports Act.Framework.Selectors
Imports Gallanex.Common.Toolkit
Imports Act.Framework.DataAccess
Imports Janus.Windows.Schedule
Imports Janus.Windows.Common

Partial Public Class UsrViewCalendar
    Inherits System.Windows.Forms.UserControl



    Private ReadOnly Property ImageListTrueFalsePrefs() As ImageList
        Get
            ' Built once and then cached; the two checkbox images are keyed by the strings "True"
            ' and "False".
            If _ImageListYesNoPref Is Nothing Then
                _ImageListYesNoPref = New ImageList
                _ImageListYesNoPref.Images.Add("True", Images.GetEmbeddedBitmap("CheckBox_ON.bmp"))
                _ImageListYesNoPref.Images.Add("False", Images.GetEmbeddedBitmap("CheckBox_OFF.bmp"))
            End If
            Return _ImageListYesNoPref
        End Get
    End Property

    Public Property CurrentActivity() As Act.Framework.Activities.Activity
        Get
            Return _CurrentActivity
        End Get
        Set(ByVal Value As Act.Framework.Activities.Activity)
            _CurrentActivity = Value
        End Set
    End Property


#Region " Properties "

    Public Property CalendarSchedule() As Schedule
        Get
            Return Schedule1
        End Get
        Set(ByVal Value As Schedule)
            Schedule1 = Value
        End Set
    End Property

    Public Property cdg() As CalendarDelegateGrantor
        Get
            ' Found through the accessor id of the current user's own contact record. Assigning
            ' Nothing makes the next read look the grantor up again.
            If _cdg Is Nothing Then
                _cdg = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(HostFramework.Contacts.GetMyRecord().ID)
            End If
            Return _cdg
        End Get
        Set(ByVal Value As CalendarDelegateGrantor)
            _cdg = Value
        End Set
    End Property

    Private ReadOnly Property ProjectViewsRow() As ModuleOptions.AvailViewsRow
        Get
            ' Only the exact string "TRUE" turns tracking on. Both tracking being on and the
            ' toolkit being installed are needed, otherwise Nothing is returned.
            If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then
                If isToolkitInstalled Then
                    For Each SupInfo As ModuleOptions.AvailViewsRow In AvailViewsDataTable.Rows
                        ' The first row whose display name matches the configured custom table,
                        ' ignoring case, wins.
                        If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable").ToUpper = SupInfo.ViewCustomTableDisplayName.ToUpper Then
                            Return SupInfo
                        End If
                    Next
                End If
            End If
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property EntityNameProject() As String
        Get
            ' Returns the preference text as stored, not the row's display name, and only when a
            ' matching row exists.
            If ProjectViewsRow IsNot Nothing Then
                Return Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable")
            Else
                Return Nothing
            End If
        End Get
    End Property
    Friend Property EntityNameProjectDeductField() As String
        Get
            ' Kept in PreferencesCVP, not Preferences, under a per-database key.
            Return PreferencesCVP.GetValue(HostFramework.CurrentDatabase & ".Project.Deduct.Field")
        End Get
        Set(ByVal Value As String)
            PreferencesCVP.SetValue(HostFramework.CurrentDatabase & ".Project.Deduct.Field", Value)
        End Set
    End Property
    Friend Property EntityManagerProject() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            ' A cached manager is returned even if tracking has since been switched off.
            If _EntityManagerProject IsNot Nothing Then
                Return _EntityManagerProject
            Else
                If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then
                    ' VB compares a Nothing string as equal to String.Empty, so when no project
                    ' row matched this falls to the Nothing branch.
                    If EntityNameProject <> String.Empty Then
                        If _EntityManagerProject Is Nothing Then
                            Dim tmpED As CustomEntityDescriptor = CustomSubEntityGallanex.GetCustomEntityDescriptor(HostFramework, EntityNameProject)
                            ' If no descriptor is found the field stays Nothing, and the lookup is
                            ' repeated on every read.
                            If tmpED IsNot Nothing Then _EntityManagerProject = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(tmpED)
                        End If
                        Return _EntityManagerProject
                    Else
                        'Just return nothing
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
        Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerProject = value
        End Set
    End Property
    ''' <summary>
    ''' The embedded NavBarCustomTable bitmap is the default. A workgroup file "&lt;entity
    ''' name&gt;.jpg" under Gallanex\Toolkit replaces it when a project manager exists.
    ''' </summary>
    Friend ReadOnly Property EntityManagerProjectBitmap() As Bitmap
        Get
            ' Starts with the embedded bitmap so that a missing project manager or image file
            ' still yields an image.
            Dim myBitMap As Bitmap = Nothing
            myBitMap = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp")
            If EntityManagerProject IsNot Nothing Then
                ' The file name is the managed entity's name plus .jpg, in the Gallanex\Toolkit
                ' folder under the workgroup path.
                Dim image As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityManagerProject.ManagedEntity.Name & ".jpg"
                If IO.File.Exists(image) Then
                    ' FileShare.ReadWrite lets the file be read even while another process has it
                    ' open for writing.
                    Using bckImage = New System.IO.FileStream(image, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                        Using tmpImage As Drawing.Image = Drawing.Image.FromStream(bckImage)
                            ' GDI+ needs the source stream to stay open for an image made by
                            ' Image.FromStream, so the image is copied into a new Bitmap before
                            ' both Using blocks close the stream. Each read that finds the file
                            ' returns a new copy.
                            myBitMap = New Bitmap(tmpImage)
                        End Using
                    End Using
                End If
            End If
            Return myBitMap
        End Get
    End Property
    Private Property PreferencesEntity() As Preferences_View
        Get
            Return _PreferencesEntity
        End Get
        Set(ByVal Value As Preferences_View)
            _PreferencesEntity = Value
        End Set
    End Property


    Private Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            _EntityBindingSource = Value
        End Set
    End Property

    Private Property EntityManagerExtended() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get

            ' Fetched by a fixed entity name from ACTData on first use and cached after that.
            If _EntityManagerExtended Is Nothing Then _EntityManagerExtended = CustomSubEntityGallanex.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Return _EntityManagerExtended
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerExtended = Value
        End Set
    End Property

    Private ReadOnly Property EntityManagerRelation() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get

            ' Same lazy lookup as EntityManagerExtended, but there is no setter, so the cached
            ' manager cannot be replaced from outside.
            If _EntityManagerRelation Is Nothing Then _EntityManagerRelation = CustomSubEntityGallanex.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            Return _EntityManagerRelation
        End Get

    End Property

    Public Property CurrentAppointment() As ScheduleAppointment
        Get
            Return _CurrentAppointment
        End Get
        Set(ByVal Value As ScheduleAppointment)
            ' Changing the selected appointment at once re-evaluates the menu item conditions on
            ' Schedule1.
            _CurrentAppointment = Value
            'Set Item Conditions
            SetMenuConditions(Schedule1)

        End Set

    End Property

    Public Property SuperTipSettings() As SuperTipSettings
        Get
            ' Default settings, built on first read: Windows XP style, no word wrap, the
            ' appointments image from imgMenu as footer, and no main image.
            If _SuperTipSettings Is Nothing Then
                _SuperTipSettings = New Janus.Windows.Common.SuperTipSettings
                _SuperTipSettings.ToolTipStyle = ToolTipStyle.WindowsXP
                _SuperTipSettings.WordWrap = False
                _SuperTipSettings.FooterImage = imgMenu.Images("ColumnsAppointments.bmp")
                _SuperTipSettings.Image = Nothing
            End If
            Return _SuperTipSettings

        End Get
        Set(ByVal Value As SuperTipSettings)
            _SuperTipSettings = Value
        End Set
    End Property

    Public Property ShowSuperToolTip() As Boolean
        Get
            Return _ShowSuperToolTip
        End Get
        Set(ByVal Value As Boolean)
            _ShowSuperToolTip = Value
            ' Reading SuperToolTip here creates and attaches the tooltip if it does not exist yet.
            If Value = False Then
                SuperToolTip.Enabled = False
            Else
                SuperToolTip.Enabled = True
            End If
        End Set
    End Property

    Public Property SuperToolTip() As JanusSuperTip
        Get
            If _SuperToolTip Is Nothing Then
                _SuperToolTip = New Janus.Windows.Common.JanusSuperTip
                ' The 18-point header font is larger than the 8.25-point body and footer fonts.
                _SuperToolTip.HeaderFont = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                _SuperToolTip.FooterFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                _SuperToolTip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                _SuperToolTip.ForeColor = Color.Black
                ' The delays are in milliseconds: the tip appears after 1.75 seconds and stays for
                ' 10 seconds.
                _SuperToolTip.AutoPopDelay = 10000
                _SuperToolTip.InitialDelay = 1750
                ' Only a tooltip created here is attached to Schedule1; one assigned through the
                ' setter is not attached by this property.
                _SuperToolTip.SetSuperTip(Schedule1, SuperTipSettings)
            End If
            Return _SuperToolTip
        End Get

        Set(ByVal Value As JanusSuperTip)
            _SuperToolTip = Value

        End Set
    End Property

    Public Property isToolkitInstalled() As Boolean
        Get
            Return _isToolkitInstalled
        End Get
        Set(ByVal Value As Boolean)
            _isToolkitInstalled = Value
        End Set
    End Property

    Public ReadOnly Property GridExTaskList() As Janus.Windows.GridEX.GridEX
        Get
            ' Passes through to the grid inside the task list child control.
            Return usrViewTaskList.GetGridExControl

        End Get
    End Property

#End Region

    Public Property EntityViewMode() As EntityViewMode
        Get
            Return _EntityViewMode

        End Get
        Set(ByVal Value As EntityViewMode)
            _EntityViewMode = Value

        End Set
    End Property

    Friend Property EntityTabMode() As EntityTabMode
        Get
            Return _EntityTabMode

        End Get
        Set(ByVal Value As EntityTabMode)
            _EntityTabMode = Value
        End Set
    End Property


    Private Property TimeLineLastDate() As Date
        Get
            Return _TimeLineLastDate
        End Get
        Set(ByVal Value As Date)
            _TimeLineLastDate = Value
        End Set
    End Property

    Private ReadOnly Property VisibleStartDate() As Date
        Get
            ' In schedule mode the start comes from one of three sources. With bold-dates mode on,
            ' it is the month calendar's range moved back one day. Otherwise it is the day view
            ' while the month-view panel is selected, or else Schedule1.
            If Me.ViewModeCurrent = Gallanex.Common.Views.UsrViewCalendar.ViewMode.Schedule Then
                If PreferencesCVP.GetValue("Calendar.BoldDatesMode") = "TRUE" Then
                    Return calendar1.DatesRange.Start.AddDays(-1)
                Else
                    Dim myBool As Boolean = False
                    If uiPanelDayView.Parent IsNot Nothing Then
                        ' Assumes the day view's parent is a UIPanelGroup whose selected panel is
                        ' a UIPanel. With no parent, myBool stays False and Schedule1 is used.
                        myBool = CType(CType(uiPanelDayView.Parent, Janus.Windows.UI.Dock.UIPanelGroup).SelectedPanel, Janus.Windows.UI.Dock.UIPanel).Name = "uiPanelMonthView"
                    End If
                    If myBool Then
                        ' With no dates selected, the control's single current Date is used as the
                        ' start.
                        If ScheduleDayView.Dates.Count = 0 Then
                            Return Schedule1.Date
                        Else
                            Return Me.ScheduleDayView.DateRange.Start
                        End If
                    Else
                        If Schedule1.Dates.Count = 0 Then
                            Return Schedule1.Date
                        Else
                            Return Me.Schedule1.DateRange.Start
                        End If
                    End If

                End If
            Else
                ' Timeline mode drops the time part and goes back one day; a first date of day D
                ' at 14:00 gives day D-1 at 00:00.
                Return Me.Timeline.FirstDate.Date.AddDays(-1)
            End If

        End Get
    End Property
    Private ReadOnly Property VisibleEndDate() As Date
        Get
            If Me.ViewModeCurrent = Gallanex.Common.Views.UsrViewCalendar.ViewMode.Schedule Then
                ' Bold-dates mode adds one full day to the calendar end, matching the extra day
                ' taken off the start.
                If PreferencesCVP.GetValue("Calendar.BoldDatesMode") = "TRUE" Then

                    Return calendar1.DatesRange.End.AddDays(1)
                Else
                    Dim myBool As Boolean = False
                    If uiPanelDayView.Parent IsNot Nothing Then
                        myBool = CType(CType(uiPanelDayView.Parent, Janus.Windows.UI.Dock.UIPanelGroup).SelectedPanel, Janus.Windows.UI.Dock.UIPanel).Name = "uiPanelMonthView"
                    End If

                    If myBool Then

                        If ScheduleDayView.Dates.Count = 0 Then
                            ' Adding a day and then taking away one second gives the last second
                            ' of the day; an end of D 00:00 gives D 23:59:59.
                            Return Me.ScheduleDayView.Date.AddDays(1).AddSeconds(-1)
                        Else
                            Return Me.ScheduleDayView.DateRange.End.AddDays(1).AddSeconds(-1)
                        End If

                    Else

                        If Schedule1.Dates.Count = 0 Then

                            Return Me.Schedule1.Date.AddDays(1).AddSeconds(-1)
                        Else
                            Return Me.Schedule1.DateRange.End.AddDays(1).AddSeconds(-1)
                        End If
                    End If

                End If
            Else
                ' Unlike the schedule branches, the timeline end is midnight of the following day,
                ' with no second taken off.
                Return Me.Timeline.LastDate.Date.AddDays(1)
            End If

        End Get
    End Property

    Public ReadOnly Property ActivityTableName() As String
        Get
            ' The physical table name comes from ACTData, not from a literal.
            Return ACTData.GetTableName(ACTData.ACTTableName.Activity)
        End Get
    End Property

    Private Function GetDividerCharacter() As String
        Dim tmpStr As String = PreferencesCVP.GetValue("Schedule.FieldDivider").ToString
        ' "(none)" becomes a single space; any other divider is padded on both sides, so "|"
        ' becomes " | ".
        If tmpStr = "(none)" Then
            tmpStr = " "
        Else
            tmpStr = " " & tmpStr & " "
        End If
        Return tmpStr
    End Function

    Friend Property WorkWeekDaysCount() As Integer
        Get
            Dim myCount As Integer = 5
            ' An empty preference means the default five-day work week.
            If PreferencesCVP.GetValue("Schedule.WorkWeek.DayCount") = String.Empty Then
                myCount = 5
            Else
                ' A stored value that is not a number makes Convert.ToInt32 throw FormatException.
                myCount = Convert.ToInt32(PreferencesCVP.GetValue("Schedule.WorkWeek.DayCount"))
            End If
            Return myCount
        End Get
        Set(value As Integer)
            ' Only values from 1 to 99 are stored. Anything else is silently ignored and the old
            ' preference stays.
            If value > 0 And value < 100 Then
                PreferencesCVP.SetValue("Schedule.WorkWeek.DayCount", value)
            Else

            End If
        End Set
    End Property
End Class
