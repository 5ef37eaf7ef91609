Option Strict Off

Imports System.IO
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock

' The members of UsrViewOpportunityList that the plug-in (Gallanex.UI.Impact) calls: RefreshOpportunityListPlus
' and OpenAbout as in 024's UsrViewOpportunityList.6.vb, the shared OpenDialogPrint as in 024's
' UsrViewOpportunityList.10.vb (those files also hold handlers of controls the built designer lacks), and the
' constructor the plug-in creates the view by (host, framework, view mode, tab mode), which no copy declares.
Partial Public Class UsrViewOpportunityList

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me._EntityViewMode = EntityViewMode
        Me._EntityTabMode = EntityTabMode
        InitializeComponent()
    End Sub

    Public Sub RefreshOpportunityListPlus()
        If HostFramework Is Nothing Then Exit Sub

        ' The previous root table and its columns are discarded. The new table has only the
        ' "Opportunity User3" column, with editing off at both grid and table level.
        If Me.NewRootTable Then
            Me.usrGridExOpps.GridEX_Opps.RootTable = Nothing
            Me.usrGridExOpps.GridEX_Opps.RootTable = New GridEXTable

            Dim NewColumn As Janus.Windows.GridEX.GridEXColumn = New Janus.Windows.GridEX.GridEXColumn("Opportunity User3", Janus.Windows.GridEX.ColumnType.Text, Janus.Windows.GridEX.EditType.TextBox)
            NewColumn.DataMember = "Opportunity User3"
            NewColumn.Selectable = True
            NewColumn.EditType = EditType.TextBox
            Me.usrGridExOpps.GridEX_Opps.RootTable.Columns.Add(NewColumn)

            Me.usrGridExOpps.GridEX_Opps.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
            Me.usrGridExOpps.GridEX_Opps.RootTable.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        End If

        ' Pending grid edits are committed before the table's columns are changed below.
        Me.usrGridExOpps.GridEX_Opps.UpdateData()

        ' Without SQL select support, the table's columns are added from the framework's field
        ' descriptors.
        If Not SupportSQLSelect Then
            Classes.Opportunities.AddColumnsFromDescriptorsMutable(HostFramework, Me.oDSOpportunities.Tables(0))
            ' ADO.NET will not change DataColumn.DataType once the column holds data, so the type
            ' is only assigned when it is not already Guid. This line is outside any Try, so an
            ' exception here leaves the method.
            If Not Me.oDSOpportunities.Tables(0).Columns("OPPORTUNITY OpportunityID").DataType Is GetType(System.Guid) Then Me.oDSOpportunities.Tables(0).Columns("OPPORTUNITY OpportunityID").DataType = GetType(System.Guid)
        End If

        Try
            ' SkipRefresh is a one-shot latch. A call that finds it set clears it and returns
            ' before any reload. Every BindSelectorsAll call here is preceded by setting it, so
            ' the first refresh after a rebind, wherever it comes from, is swallowed once.
            If SkipRefresh Then
                SkipRefresh = False
                Exit Sub
            End If
            If BindSelectors Then
                SkipRefresh = True
                Me.BindSelectorsAll()
                BindSelectors = False
            End If
            ' An empty date range grid forces a full rebind even when BindSelectors is False, so a
            ' refresh with no date ranges loaded populates them.
            If GridEXDateRange.RowCount = 0 Then
                SkipRefresh = True
                Me.BindSelectorsAll()
                BindSelectors = False
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshOppsList:BindSelectorsAll")
        End Try
        Try
            RefreshList()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshOppsList:RefreshOpportunityGrid")
        End Try
        ' The grid is refetched and repainted only while the filter panel is open.
        If Not Me.uiPanelFilter.Closed Then
            Me.usrGridExOpps.GridEX_Opps.Refetch()
            Me.usrGridExOpps.GridEX_Opps.Refresh()
        End If
        Try
            If Not HostApplication Is Nothing Then
                ' If the host has no matching "statusBar" control, or it is not a StatusBar, the
                ' failure lands in the Catch below. Panels(1) requires at least two panels.
                Dim oBar As StatusBar = CType(Gallanex.Common.Classes.ACTAPPFunctions.FindControl("statusBar", HostApplication), StatusBar)
                oBar.Panels(1).Text = "Impact - Opportunity Plus"
                RefreshStatusPanel()
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshStatusPanel")
        End Try
    End Sub

    Public Sub OpenAbout()
        Try

            ' Preferences are saved first so the settings dialog works on the current state. They
            ' are reloaded, and the list refreshed, only when the dialog returns OK.
            SavePreferences()
            Dim oAbout As New Gallanex.Common.Views.frmSettingsOpportunityList(Me.HostApplication, Me.HostFramework, Nothing, GallanexEnumorators.ProductMode.Opportunity, GallanexEnumorators.ApplicationMode.DetailView, String.Empty, String.Empty, GallanexEnumorators.PluginMode.None, Me.PreferencesOLP)
            If oAbout.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LoadPreferences()
                Me.RefreshOpportunityListPlus()
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenAbout")
        End Try
        ' This runs after the dialog whatever its result, including after an exception, so an
        ' empty grid gets one more refresh.
        If Me.usrGridExOpps.GridEX_Opps.RowCount = 0 Then
            Me.RefreshOpportunityListPlus()
        End If
    End Sub


    Public Shared Sub OpenDialogPrint(ByVal HostApplication As Act.UI.ActApplication, _
                                      ByVal HostFramework As Act.Framework.ActFramework, _
                                      ByVal Opportunity As Act.Framework.Opportunities.Opportunity, _
                                      ByVal Preferences As Gallanex.Common.Classes.Preferences_OpportunityList)
        Try
            ' A single-opportunity print always uses the opportunity name as the document name; no
            ' numbering is offered.
            Gallanex.Common.DocEngine.Document.OpportunityPrint(HostApplication, HostFramework, Opportunity, Opportunity.Name, Preferences)

        Catch ex As Exception
            LogError.Write(ex, "OpenDialogPrint") : Exit Sub
        End Try
    End Sub

End Class
