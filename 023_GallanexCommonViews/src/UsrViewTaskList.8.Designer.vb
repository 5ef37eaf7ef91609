Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Janus.Windows.TimeLine
Imports Gallanex.Common.Dashboards
Imports Janus.Windows
Imports Act.UI.Core
Imports Gallanex.Common.Reporting
Imports DevExpress.Utils.AppearanceObjectExtensions
Partial Public Class UsrViewTaskList

    Inherits System.Windows.Forms.UserControl

    Private ApplicationMode As GallanexEnumorators.ApplicationMode


    Friend HostApplication As ActApplication

    Private Sub AddHostAppplicationHandlers()
        RemoveHostAppplicationHandlers()
    End Sub

    Friend Sub RemoveHostAppplicationHandlers()
    End Sub

    Private Sub RemoveHostAppplicationHandlersAll()
        RemoveHostAppplicationHandlers()
        If Not HostApplication Is Nothing Then
            RemoveHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
            RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
        End If
    End Sub


    Private Sub AddHandlersForHost()
        RemoveHandlersForHost()
        If Not HostApplication Is Nothing Then
            AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
            AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
            AddHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
            AddHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
            ACTRefreshMenu = HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/view/refresh")
        End If
    End Sub

    Private Sub RemoveHandlersForHost()
        If Not HostApplication Is Nothing Then
            RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
            RemoveHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
            RemoveHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
            RemoveHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
        End If
    End Sub

    Public Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)
        LoadPreferences()
        Call BindSelectorsAll()
        odsTypesEditForms = Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
        odsTypesProjects = Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesProjects, True)
        EntityManagerExtended = Nothing
        EntityManagerProject = Nothing
        EntityManagerRelation = Nothing
    End Sub

    Private Sub HostApplicationBeforeLogoff(ByVal sender As Object, ByVal e As System.EventArgs)
        If isLoggingOff Then Return
        SavePreferences()
        RemoveHandlersForHost()
        RemoveHandlersToolbar()
        RemoveHostAppplicationHandlers()
        RemoveHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff
        RemoveHandler HostApplication.AfterLogoff, AddressOf HostApplicationBeforeLogoff
        RemoveHandler HostApplication.UIClosing, AddressOf HostApplicationUIClosing
        RemoveHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
        EntityManagerExtended = Nothing
        EntityManagerProject = Nothing
        EntityManagerRelation = Nothing
        usrGridEXActivities.Dispose()
        usrGridEXActivities = Nothing
        isLoggingOff = True
    End Sub

    Private Sub HostApplicationUIClosing(ByVal sender As Object, ByVal e As System.EventArgs)
        If isLoggingOff Then Return
        SavePreferences()
        RemoveHandlersForHost()
        RemoveHandlersToolbar()
        RemoveHostAppplicationHandlers()
        RemoveHandler GridEXDateRange.SelectionChanged, AddressOf GridEXDateRange_SelectionChanged
        isLoggingOff = True
    End Sub

    Private Sub HostApplication_CurrentViewChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        If Not HostApplication Is Nothing Then
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.ITaskView"
                    If NeedToRefreshTaskListPlus Then
                        NeedToRefreshTaskListPlus = False
                        RefreshTaskListPlus()
                    End If
            End Select
        Else
            RefreshTaskListPlus()
        End If
    End Sub

    Private Sub SavePreferencesMessage(ByVal lDisplayMessge As Boolean)
        If SavePreferences() = True Then
            System.Windows.Forms.MessageBox.Show("The current column set named '" & PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode) & "' has been saved.", "Gallanex.UI.Impact.TaskList.v12", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information, System.Windows.Forms.MessageBoxDefaultButton.Button1)
        End If
    End Sub
    Public Sub LoadPreferences()
        Try
            _EntityManagerProject = Nothing
            Dim PageName As String = String.Empty
            PreferencesTLP = New Preferences_TaskList(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.Views.TaskList\" & PageName, HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase.ToString, UniquePreferenceFolderName)
            If EntityViewMode = GallanexEnumorators.EntityViewMode.GallanexCustomer Then PreferencesTLP.SharedPreferences = False
        Catch ex As Exception
            LogError.Write(ex, "usrTaskListView:LoadPreferences:NewPreferences")
        End Try
        Try

            Preferences = New Preferences_Impact(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
            Preferences.CurrentDatabaseName = HostFramework.CurrentDatabase
            AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework)
        Catch ex As Exception
            LogError.Write(ex, "New:NewPreferencesDIT")
        End Try
        Try
            uiTaskListToolbarExtended.Visible = True
        Catch ex As Exception
            LogError.Write(ex, "New:SetToolbar")
        End Try

        Try
            odsTypesEditForms = Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
            odsTypesProjects = Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesProjects, False)

            PreferencesTLP.xmlFileNameTaskListsRules = PreferencesTLP.AppLookupFolder & "\" & HostFramework.CurrentDatabase & "\TaskListRules.xml"

            If Computer.FolderExists(PreferencesTLP.AppLookupFolder & "\" & HostFramework.CurrentDatabase & "\") = False Then IO.Directory.CreateDirectory(PreferencesTLP.AppLookupFolder & "\" & HostFramework.CurrentDatabase & "\")
            PreferencesTLP.AppLayoutFolder = PreferencesTLP.PreferenceFolder & "\Column Layouts\" & HostFramework.CurrentDatabase & "\"
            If Computer.FolderExists(PreferencesTLP.AppLayoutFolder) = False Then
                IO.Directory.CreateDirectory(PreferencesTLP.AppLayoutFolder)
                Dim di As IO.DirectoryInfo = New IO.DirectoryInfo(PreferencesTLP.PreferenceFolder & "\Column Layouts\")
                Dim aryFi As IO.FileInfo() = di.GetFiles()
                Dim fi As IO.FileInfo
                For Each fi In aryFi
                    If fi.Extension.ToUpper = ".LAYOUT" Then
                        If IO.File.Exists(PreferencesTLP.AppLayoutFolder & fi.Name) = False Then
                            IO.File.Copy(PreferencesTLP.PreferenceFolder & "\Column Layouts\" & fi.Name, PreferencesTLP.AppLayoutFolder & fi.Name, True)
                        End If

                    End If
                Next fi
            End If

            If IO.File.Exists(PreferencesTLP.AppLayoutFolder & "BaseLayout.Layout") = False Then
                CreateBaseLayout(usrGridEXActivities.GridExActivities)
                Gallanex.Common.GridEx.GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayout, String.Empty, usrGridEXActivities.GridExActivities, HostFramework, String.Empty, ACTData.ACTTableName.Task, EntityManagerProject)
                Gallanex.Common.GridEx.GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode.ToString()), String.Empty, usrGridEXActivities.GridExActivities, HostFramework, String.Empty, ACTData.ACTTableName.Task, EntityManagerProject)
            End If
            If IO.File.Exists(PreferencesTLP.AppLayoutFolder & "BaseLayoutContacts.Layout") = False Then
                CreateBaseLayoutContacts(usrGridEXActivities.GridExActivities)
                Gallanex.Common.GridEx.GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutContacts, String.Empty, usrGridEXActivities.GridExActivities, HostFramework, String.Empty, ACTData.ACTTableName.Task, EntityManagerProject)
                Gallanex.Common.GridEx.GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutContacts, String.Empty, usrGridEXActivities.GridExActivities, HostFramework, String.Empty, ACTData.ACTTableName.Task, EntityManagerProject)
            End If


            PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode.ToString()) = PreferencesTLP.GetValue("CurrentLayout")
            Gallanex.Common.GridEx.GridExFunctions.GridExLoadLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode.ToString()), String.Empty, usrGridEXActivities.GridExActivities, HostFramework, String.Empty, ACTData.ACTTableName.Task, EntityManagerProject)

            PreferencesTLP.xmlFileNameTaskPriorities = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskPriorities.xml"
            PreferencesTLP.xmlFileNameTaskTypes = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskTypes.xml"
            PreferencesTLP.xmlFileNameTaskEvents = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskEvents.xml"
            PreferencesTLP.xmlFileNameTaskDates = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskDates.xml"
            PreferencesTLP.xmlFileNameTaskAvailUsers = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskAvailUsers.xml"
            PreferencesTLP.xmlFileNameTaskOptions = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskOptions.xml"
            PreferencesTLP.xmlFileNameCalendarResources = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\CalendarResources.xml"
            PreferencesTLP.xmlFileNameCalendarPriorities = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\CalendarPriorities.xml"
            PreferencesTLP.xmlFileNameCalendarTypes = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\CalendarTypes.xml"
            PreferencesTLP.xmlFileNameCalendarEvents = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\CalendarEvents.xml"
            PreferencesTLP.xmlFileNameCalendarAvailUsers = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\CalendarAvailUsers.xml"
            PreferencesTLP.xmlFileNameCalendarOptions = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\CalendarOptions.xml"
            PreferencesTLP.xmlFileNameActivityID = PreferencesTLP.AppLookupFolder & HostFramework.CurrentDatabase & "\TaskActivityID.xml"

            RemoveHandler cboFilterDateRange.SelectedIndexChanged, AddressOf cboFilterDateRange_SelectedIndexChanged
            cboFilterDateRange.Items.Clear()
            cboFilterDateRange.DisplayMember = "Name"
            cboFilterDateRange.Items.Add(New ObjectNamed("START_DATE_TIME", "Activity Date"))
            cboFilterDateRange.Items.Add(New ObjectNamed("END_DATE_TIME", "Activity End Date"))
            cboFilterDateRange.Items.Add(New ObjectNamed("CREATE_DATE", "Created Date"))
            cboFilterDateRange.Items.Add(New ObjectNamed("EDIT_DATE", "Edit Date"))
            If PreferencesTLP.GetValue("Activity.Filter.CurrentDateField") = String.Empty Then PreferencesTLP.SetValue("Activity.Filter.CurrentDateField", "START_DATE_TIME")

            Dim BoundField As String = PreferencesTLP.GetValue("Activity.Filter.CurrentDateField")
            For Each nmed As ObjectNamed In cboFilterDateRange.Items
                If nmed.Value.ToString.ToUpper = BoundField.ToUpper Then
                    cboFilterDateRange.SelectedItem = nmed
                    Exit For
                End If
            Next
            If cboFilterDateRange.SelectedItem Is Nothing Then
                For Each nmed As ObjectNamed In cboFilterDateRange.Items
                    If nmed.Text.ToString.ToUpper = "Created Date".ToUpper Then
                        cboFilterDateRange.SelectedItem = nmed
                        Exit For
                    End If
                Next
            End If
            If cboFilterDateRange.SelectedIndex = -1 Then
                If Not cboFilterDateRange.Items.Count = 0 Then cboFilterDateRange.SelectedIndex = 0
            End If
            AddHandler cboFilterDateRange.SelectedIndexChanged, AddressOf cboFilterDateRange_SelectedIndexChanged
            AddHandlersToolbar()


            If Not Me.usrGridEXActivities.GridExActivities.RootTable.FilterApplied Is Nothing Then
                UpdateQueryPanelUI(False)
            End If
        Catch ex As Exception
            LogError.Write(ex, "TaskListPlus:UpdateActivityComplete:AddMenus")
        End Try
    End Sub

    Public Function SavePreferences(ByVal isClosing As Boolean) As Boolean
        Return SavePreferences()
    End Function
    Private Function SavePreferences() As Boolean
        Try
            PanelFunctions.PanelSaveLayouts(PreferencesTLP.xmlFileNamePanelLayout(EntityViewMode.ToString()), UiPanelManager1)
            GridExFunctions.GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameCurrentLayout(EntityViewMode.ToString()), usrGridEXActivities.GridExActivities, ApplicationMode)
            Return True
        Catch ex As Exception
            LogError.Write(ex, "usrTaskListView:SavePreferences")
            Return False
        End Try
    End Function

    Private Sub cboFilterDateRange_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            PreferencesTLP.SetValue("Activity.Filter.CurrentDateField", (CType(cboFilterDateRange.SelectedItem, ObjectNamed).Value).ToString)
            If cboFilterDateRange.SelectedIndex <> 0 Then
                Me.GridEXDateRange.RowFormatStyle.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
                Me.GridEXDateRange.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
            Else
                Me.GridEXDateRange.RowFormatStyle.BackColor = System.Drawing.Color.White
                Me.GridEXDateRange.BackColor = System.Drawing.Color.White
            End If
            Me.RefreshTaskList()
        Catch ex As Exception
            LogError.Write(ex, "cboFilterDateRange_SelectedIndexChanged")
        End Try
    End Sub

    Public Sub RefreshTaskList()
        If Not Me.Visible Then Return
        RefreshTaskListGridEx()
    End Sub
    Public Sub RefreshTaskListOnly()
        RefreshTaskListGridEx()
    End Sub

    Public Sub RefreshFirstTime()
        BindSelectorsFirstTime()
        RefreshTaskListPlus()
    End Sub

    Friend Sub RefreshTaskListPlus()
        If PreferencesTLP.GetValue("MasterSwitch") <> "TRUE" Then Return
        RefreshTaskListGridEx()
    End Sub


End Class
