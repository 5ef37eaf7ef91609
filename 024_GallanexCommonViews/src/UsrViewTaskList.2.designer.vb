Partial Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityViewMode As Object, ByVal EntityTabMode As Object, ByVal UniquePreferenceFolderName As String)
        MyBase.New()

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityTabMode = CType(EntityTabMode, Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode)
        Me.EntityViewMode = CType(EntityViewMode, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode)

        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXDateRange)
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXTypes)
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXPriorities)
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXAvailUsers)
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXOptions)
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXColorRules)
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXTypesDetails)
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXOptionsDetails)

        Me.UniquePreferenceFolderName = UniquePreferenceFolderName

        Try
            Try
                Me.usrGridEXActivities = New usrGridEXActivities(Me.HostApplication, Me.HostFramework, Me)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "usrTaskListView:New:usrGridExTasks")
            End Try

            Try
                Me.usrGridEXInvitations = New usrGridEXInvitations(Me.HostApplication, Me.HostFramework, Me)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "usrTaskListView:New:usrInvitationList")
            End Try

            AddHandlersForHost()
            LoadPreferences()

            Try
                pnlGridExActivities.Controls.Add(Me.usrGridEXActivities)
                Me.usrGridEXActivities.Dock = DockStyle.Fill
                Me.usrGridEXActivities.Visible = True
                Me.usrGridEXActivities.BringToFront()
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "usrTaskListView:New:Controls.Add")
            End Try

            Try
                If Not Gallanex.Common.Utilities.Computer.FolderExists(PreferencesTLP.AppLayoutFolder) Then
                    System.IO.Directory.CreateDirectory(PreferencesTLP.AppLayoutFolder)
                End If
                If Not Gallanex.Common.Utilities.Computer.FolderExists(PreferencesTLP.AppLookupFolder) Then
                    System.IO.Directory.CreateDirectory(PreferencesTLP.AppLookupFolder)
                    Try
                        CreateDefaultLookups()
                    Catch
                        System.IO.Directory.Delete(PreferencesTLP.AppLookupFolder, True)
                        Throw
                    End Try
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "CreateDefaultLookups - " & PreferencesTLP.AppLayoutFolder)
            End Try

            Try
                Gallanex.Common.GridEx.ToolbarFunctions.ToolbarSaveLayout(PreferencesTLP.xmlFileNameToolbarLayoutFactory, UiCommandManager1)
                Gallanex.Common.GridEx.ToolbarFunctions.ToolbarLoadLayout(PreferencesTLP.xmlFileNameToolbarLayout, PreferencesTLP.xmlFileNameToolbarLayoutFactory, UiCommandManager1, CBool(IIf(Me.HostApplication Is Nothing, False, True)))
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "usrViewTaskListPlus:New:ToolbarLoadLayouts")
            End Try

            Try
                Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(PreferencesTLP.xmlFileNamePanelLayoutFactory(Me.EntityViewMode.ToString()), UiPanelManager1)
                Gallanex.Common.GridEx.PanelFunctions.PanelLoadLayouts(PreferencesTLP.xmlFileNamePanelLayout(Me.EntityViewMode.ToString()), UiPanelManager1)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "UsrViewTaskList:New:PanelLoadLayouts")
            End Try

            Try
                Gallanex.Common.GridEx.GridExFunctions.GridExSaveLayouts(PreferencesTLP.AppLayoutFolder & PreferencesTLP.xmlFileNameBaseLayoutFactory, Me.usrGridEXActivities.GridExActivities)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "UsrViewTaskList:New:GridExSaveLayouts")
            End Try

            Try
                If PreferencesTLP.GetValue("EditSwitch") = "TRUE" Then
                    Gridex_AllowEdit("TRUE")
                    mnuACT_editMode.ImageIndex = 83
                    mnuACT_editMode.ToolTipText = "Turn Edit Mode OFF"
                Else
                    Gridex_AllowEdit("FALSE")
                    mnuACT_editMode.ImageIndex = 84
                    mnuACT_editMode.ToolTipText = "Turn Edit Mode ON"
                End If

                If PreferencesTLP.GetValue("TagModeSwitch") = "TRUE" Then
                    Me.usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                    PanelTagMode.Visible = True
                    mnuACT_TagMode.ImageIndex = 85
                    mnuACT_TagMode.ToolTipText = "Turn Tag Mode OFF"
                Else
                    Me.usrGridEXActivities.GridExActivities.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
                    PanelTagMode.Visible = False
                    mnuACT_TagMode.ImageIndex = 86
                    mnuACT_TagMode.ToolTipText = "Turn Tag Mode ON"
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "UsrViewTaskList:New:ToolBarText")
            End Try

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UsrViewTaskList:New")
        End Try

        Me.EntityViewMode = Me.EntityViewMode
        Me.EntityTabMode = Me.EntityTabMode

        If Not Me.HostApplication Is Nothing Then
            RemoveHandler Me.HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
            AddHandler Me.HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
        End If

        AddHostAppplicationHandlers()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        SavePreferences()

        RemoveHostAppplicationHandlersAll()

        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


#End Region



    Friend WithEvents mnuColor2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColor1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocuments As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocumentCreate As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocumentEmail As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocumentsAdd As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocuments1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator37 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuDocumentsOpen As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuModes As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuEditMode As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuTagMode As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuery As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuerySave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryFilterRow As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuerySave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator38 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryFilterRow1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator39 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryManage1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryClear1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryManage As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQueryClear As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuQuery1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator40 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumns1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator43 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetNew1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetSave1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator41 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsCustomize1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator42 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetManager1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetNew As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetSave As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnsCustomize As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuColumnSetManager As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuOptions2 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents HEADER4 As Janus.Windows.UI.CommandBars.UICommand
End Class
