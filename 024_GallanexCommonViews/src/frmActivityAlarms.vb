' Shows alarmed activities in a ribbon-driven form whose four docked panels fill the same area,
' with one visible at a time. The constructor builds two task-list controls and fills them. The
' due view is filled from the ActivityList the caller passes in, and the all view from the
' framework's GetAlarmedActivities. After that, the due view is refilled from that same caller
' list on focus, after an edit and on the refresh command, while the all view is loaded only
' during construction. Ribbon commands switch panels, print the due grid or toggle its card/table
' layout.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Events
Imports Act.UI
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx

Public Class frmActivityAlarms
    Inherits System.Windows.Forms.Form

    ' references
    Dim UsrViewCalendar As UsrViewCalendar = Nothing
    Dim HostApplication As ActApplication
    Dim HostFramework As ActFramework
    ''' <summary>
    ''' Caller-supplied and never refetched here, so every due-list refresh replays this same
    ''' collection rather than querying for new alarms.
    ''' </summary>
    Dim ActivityAlarmedDueList As ActivityList = Nothing
    Dim ActivityAlarmedList As ActivityList = Nothing
    Friend usrViewTaskListDue As UsrViewTaskList = Nothing
    Friend usrViewTaskListAll As UsrViewTaskList = Nothing
    Friend usrPowerNotes As usrPowerNotes = Nothing
    Friend PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar
    Friend Preferences As Gallanex.Common.Classes.Preferences_Impact
    Friend PreferencesView As Gallanex.Common.Classes.Preferences_View

    ''' <summary>
    ''' Creates the manager on first read and reuses it afterwards; the property is typed Object, so
    ''' callers must cast to use it.
    ''' </summary>
    Private ReadOnly Property EntityManagerExtended As Object
        Get
            If _EntityManagerExtended Is Nothing Then
                _EntityManagerExtended = Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
            End If
            Return _EntityManagerExtended
        End Get
    End Property
    Private _EntityManagerExtended As CustomSubEntityManager(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' Same lazy pattern as EntityManagerExtended, keyed by the relation entity name instead.
    ''' </summary>
    Private ReadOnly Property EntityManagerRelation As Object
        Get
            If _EntityManagerRelation Is Nothing Then
                _EntityManagerRelation = Classes.CustomSubEntity.GetEntityManager(HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)
            End If
            Return _EntityManagerRelation
        End Get
    End Property
    Private _EntityManagerRelation As CustomSubEntityManager(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' InitializeComponent must run first because the pnl* panels it creates are used below; each
    ''' task list is filled before it is added to its panel.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal ActivityList As ActivityList, ByVal UsrViewCalendar As UsrViewCalendar, ByVal PreferencesCVP As Preferences_Calendar)
        MyBase.New()
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ActivityAlarmedDueList = ActivityList
        Me.UsrViewCalendar = UsrViewCalendar
        Me.PreferencesCVP = PreferencesCVP
        ' The two task lists share the view and tab modes and differ only in their last string
        ' argument.
        Me.usrViewTaskListDue = New UsrViewTaskList(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityViewMode.ActivityAlarmed, GallanexEnumorators.EntityTabMode.Alarms, "\AlarmsDue\")
        Me.usrViewTaskListAll = New UsrViewTaskList(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityViewMode.ActivityAlarmed, GallanexEnumorators.EntityTabMode.Alarms, "\AlarmsAll\")
        ' Highlight keeps the selected row visibly marked while the grid does not have focus.
        Me.usrViewTaskListDue.usrGridEXActivities.GridExActivities.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.usrViewTaskListAll.usrGridEXActivities.GridExActivities.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.usrViewTaskListDue.uiTaskListToolbarExtended.Visible = False
        Me.usrViewTaskListAll.uiTaskListToolbarExtended.Visible = False
        ' Only the due grid starts in card view, and only this grid is affected by the
        ' rbnOrientation toggle.
        Me.usrViewTaskListDue.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.CardView

        Call RefreshAlarmedActivitiesDueList()
        Me.pnlActivitiesDue.Controls.Add(Me.usrViewTaskListDue)
        Me.usrViewTaskListDue.Dock = DockStyle.Fill
        Me.usrViewTaskListDue.BringToFront()

        Call RefreshAlarmedActivitiesList()
        Me.pnlActivitiesALL.Controls.Add(Me.usrViewTaskListAll)
        Me.usrViewTaskListAll.Dock = DockStyle.Fill
        Me.usrViewTaskListAll.BringToFront()

        Me.usrPowerNotes = New usrPowerNotes(Me.HostApplication, Me.HostFramework, Nothing, Me.PreferencesCVP)
        Me.pnlPowerNotes.Controls.Add(Me.usrPowerNotes)
        Me.usrPowerNotes.Dock = DockStyle.Fill
        Me.usrPowerNotes.BringToFront()

        ' All four panels dock to the same fill area, so visibility alone decides which one is
        ' seen.
        Me.pnlActivitiesDue.Dock = DockStyle.Fill
        Me.pnlActivitiesALL.Dock = DockStyle.Fill
        Me.pnlPowerNotes.Dock = DockStyle.Fill
        Me.pnlAbout.Dock = DockStyle.Fill

        ' The form opens on the due panel, matching the state the rbnAlarms command sets.
        Me.pnlActivitiesDue.Visible = True
        Me.pnlActivitiesALL.Visible = False
        Me.pnlPowerNotes.Visible = False
        Me.pnlAbout.Visible = False


    End Sub

    ''' <summary>
    ''' Refreshing on focus reflects edits to the activities already in the caller's list but cannot
    ''' add newly alarmed ones.
    ''' </summary>
    Private Sub MeGotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        Call RefreshAlarmedActivitiesDueList()
    End Sub

    ''' <summary>
    ''' Clears, then copies, then redraws; if an exception occurs partway, it is logged and the view
    ''' keeps whatever was added before the failure.
    ''' </summary>
    Private Sub RefreshAlarmedActivitiesList()
        Try
            Me.usrViewTaskListAll.AryActivities.Clear()
            Me.ActivityAlarmedList = Me.HostFramework.Activities.GetAlarmedActivities
            For Each activity As Act.Framework.Activities.Activity In Me.ActivityAlarmedList
                Me.usrViewTaskListAll.AryActivities.Add(activity)
            Next
            Me.usrViewTaskListAll.RefreshTaskListArray()
        Catch ex As Exception
            LogError.Write(ex, "RefreshAlarmedActivitiesList:PopulateSchedule")
        End Try
    End Sub

    ''' <summary>
    ''' Same clear, copy and redraw sequence as the all list, but the source is the stored
    ''' ActivityAlarmedDueList instead of a fresh framework query.
    ''' </summary>
    Private Sub RefreshAlarmedActivitiesDueList()
        Try
            Me.usrViewTaskListDue.AryActivities.Clear()
            For Each activity As Act.Framework.Activities.Activity In Me.ActivityAlarmedDueList
                Me.usrViewTaskListDue.AryActivities.Add(activity)
            Next
            Me.usrViewTaskListDue.RefreshTaskListArray()
        Catch ex As Exception
            LogError.Write(ex, "RefreshAlarmedActivitiesDueList:PopulateSchedule")
        End Try
    End Sub

    ''' <summary>
    ''' Picks an edit style, opens the editor through the shared Activities helper, then refreshes
    ''' the due view.
    ''' </summary>
    Private Sub EditActivity(ByVal Activity As Act.Framework.Activities.Activity)
        Dim extentityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Dim relentityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Try
            ' Fetches fresh managers here instead of reading the cached EntityManagerExtended and
            ' EntityManagerRelation properties.
            extentityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY)
            relentityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Gallanex.Common.Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME)
            ' Or evaluates both comparisons. In calendar or unscheduled mode the style is always
            ' Default, and otherwise it is looked up by the activity's type name.
            If Me.UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.COTCalendar Or Me.UsrViewCalendar.EntityViewMode = GallanexEnumorators.EntityViewMode.ActivityUnScheduled Then
                Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle = Classes.Activities.EditStyle.Default
                ' Holding Ctrl and Alt together overrides either branch's choice with the ACT edit
                ' style.
                If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then
                    EditStyle = Classes.Activities.EditStyle.ACT
                End If
                Gallanex.Common.Classes.Activities.EditActivity(Me.HostApplication, Me.HostFramework, Me.UsrViewCalendar.EntityDataMode, Activity, False, EditStyle, extentityManager, relentityManager)
            Else
                Dim EditStyle As Gallanex.Common.Classes.Activities.EditStyle
                EditStyle = Gallanex.Common.Classes.Activities.GetEditStyle(Me.UsrViewCalendar.odsTypesEditForms, Activity.TypeName)

                If My.Computer.Keyboard.CtrlKeyDown = True And My.Computer.Keyboard.AltKeyDown = True Then
                    EditStyle = Classes.Activities.EditStyle.ACT
                End If

                Gallanex.Common.Classes.Activities.EditActivity(Me.HostApplication, Me.HostFramework, Me.UsrViewCalendar.EntityDataMode, Activity, False, EditStyle, extentityManager, relentityManager)
            End If
            ' Runs after the editor returns so that changes to the listed activities show up in
            ' the due view.
            Call RefreshAlarmedActivitiesDueList()
        Catch ex As Exception
            LogError.Write(ex, "EditActivity")
        End Try
    End Sub

    ''' <summary>
    ''' Select Case runs only the first Case whose key matches e.Command.Key; each of the four panel
    ''' commands leaves exactly one panel visible.
    ''' </summary>
    Private Sub Ribbon1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.Ribbon.CommandEventArgs) Handles Ribbon1.CommandClick
        Select Case e.Command.Key
            Case Me.rbnAlarms.Key
                Me.pnlActivitiesDue.Visible = True
                Me.pnlActivitiesALL.Visible = False
                Me.pnlPowerNotes.Visible = False
                Me.pnlAbout.Visible = False
            Case Me.rbnActivities.Key
                Me.pnlActivitiesDue.Visible = False
                Me.pnlActivitiesALL.Visible = True
                Me.pnlPowerNotes.Visible = False
                Me.pnlAbout.Visible = False
            Case Me.rbnPowerNotes.Key
                Me.pnlActivitiesDue.Visible = False
                Me.pnlActivitiesALL.Visible = False
                Me.pnlPowerNotes.Visible = True
                Me.pnlAbout.Visible = False
            Case Me.rnbAbout.Key
                Me.pnlActivitiesDue.Visible = False
                Me.pnlActivitiesALL.Visible = False
                Me.pnlPowerNotes.Visible = False
                Me.pnlAbout.Visible = True
                'menu Open
            Case Me.rbnOpen.Key

                'menu Print
            Case Me.rbnPrint.Key
                Try
                    ' A group value of 0 is passed, and the due grid is printed whichever panel is
                    ' currently showing.
                    Dim defaultGroup As Integer = 0
                    Call Gallanex.Common.GridEx.GridExFunctions.PrintPreview(Me.HostApplication, Me.usrViewTaskListDue.usrGridEXActivities.GridExActivities, defaultGroup, Me.HostFramework.CurrentDatabase)
                Catch ex As Exception
                    LogError.Write(ex, "GridExPrintPreview")
                End Try

                'menu_ _ _ _ _ _ _ _ _ _ _ Screen Layouts
            Case Me.rbnAlarms.Key
            Case Me.rbnActivities.Key

            ' Flips the due grid between CardView and TableView; any other view value is treated
            ' like TableView and becomes CardView.
            Case Me.rbnOrientation.Key
                If Me.usrViewTaskListDue.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.CardView Then
                    Me.usrViewTaskListDue.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.TableView
                Else
                    Me.usrViewTaskListDue.usrGridEXActivities.GridExActivities.View = Janus.Windows.GridEX.View.CardView
                End If
                'menu_ _ _ _ _PowerNotes
            Case Me.rbnPowerNotes.Key
                'menu Close
            Case Me.rbnClose.Key
                Me.Close()
            ' Matched by literal key and refreshes only the due view, not the all view.
            Case "cmdRefresh"
                Call RefreshAlarmedActivitiesDueList()
        End Select

    End Sub

End Class
