Partial Class frmSidekick
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Friend WithEvents uiPanelOpportunities As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelOpportunityListContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelHome As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelHomeContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uipNavigatorCaptionContainer As Janus.Windows.UI.Dock.UIPanelCaptionContainer
    Friend WithEvents tmrAlarm As System.Windows.Forms.Timer
    Friend WithEvents uiPanelNotes As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelNotesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelHistories As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelHistoryContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents mnuEditFind As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEditFind1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator9 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents uiPanelCompanies As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelCompaniesContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents uiPanelGroups As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelGroupsContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbDatabases As System.Windows.Forms.ListBox
    Friend WithEvents uiBtnRemove As System.Windows.Forms.Button
    Friend WithEvents uiBtnLocate As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlWelcome As System.Windows.Forms.Panel
    Friend WithEvents pnlDatabaseList As System.Windows.Forms.Panel
    Friend WithEvents chkShowPath As System.Windows.Forms.CheckBox
    Friend WithEvents uiBtnLogin As System.Windows.Forms.Button
    Friend WithEvents mnuViewWelcome1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewContacts1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCompanies1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewGroups1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewOpportunities1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewTasks1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCValendar1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewContacts As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewHome As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCompanies As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewGroups As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewOpportunities As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewTasks As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCalendar As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCalendarDaily As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCalendarWeekly As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCalendarWorkWeek As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCalendarMonthly As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCalendarToday As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCalendarToday1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator4 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCalendarDaily1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCalendarWorkWeek1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCalendarWeekly1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCalendarMonthly1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator5 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator10 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator11 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewHistories1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewNotes1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewHistories As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewNotes As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCalendarTimeLine1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewCalendarTimeLine As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiStatusBar1 As Janus.Windows.UI.StatusBar.UIStatusBar
    Friend WithEvents uiPanelReports As Janus.Windows.UI.Dock.UIPanel
    Friend WithEvents uiPanelReportsContainer As Janus.Windows.UI.Dock.UIPanelInnerContainer
    Friend WithEvents Separator12 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewReports1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuViewReports As Janus.Windows.UI.CommandBars.UICommand
#End Region

    Private Property DisconnectedDatabaseName() As String
        Get
            If HostFramework.IsLoggedOn Then
                Return HostFramework.CurrentDatabase
            Else
                Dim details As String = PreferencesStandAlone.GetValue("Disconnected.DatabaseName")
                If details = String.Empty Then details = "CurrentDatabase"
                Return details
            End If
        End Get
        Set(ByVal value As String)
            PreferencesStandAlone.SetValue("Disconnected.DatabaseName", value)
        End Set
    End Property

    Friend Property CurrentViewMode() As ViewMode
        Get
            Return _ViewMode
        End Get
        Set(ByVal value As ViewMode)
            _ViewMode = value
            PreferencesStandAlone.SetValue("StartupViewName", value.ToString())
        End Set
    End Property

    Friend Property CurrentEntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
            PreferencesStandAlone.SetValue("StartupViewName", CurrentViewMode.ToString())
            PreferencesStandAlone.SetValue("StartupEntityName", value)
        End Set
    End Property

    Private ReadOnly Property XMLContactFile()
        Get
            Return Application.StartupPath & "\Contacts.xml"
        End Get
    End Property

    Private ReadOnly Property GetContactFileName()
        Get
            If System.IO.File.Exists(XMLContactFile) Then
                Return XMLContactFile
            End If
            Return String.Empty
        End Get
    End Property

End Class
