' Hosts a custom-table dashboard that splits into six panels. The panel at the top left holds a
' usrViewGeneric list of the entity's records, and the other five can each hold a grid, chart or
' pivot table. Per-panel modes and SQL settings are read from and written to a per-entity
' Preferences_View store, which LoadPreferences must create first. When the framework component
' changes, the old panels are disposed and event handlers are hooked again. On Connected,
' InitializeDashboard builds the layout once, and RefreshDataSet then passes the list's data set
' to every registered panel.
Option Strict On

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Views
Imports Act.Framework.ComponentModel.Core.Dashboard
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Persistence
Imports Act.Framework.ComponentModel
Imports Gallanex.Common.Utilities
Imports Act.Framework.SupplementalFileManagement
Imports System.Windows.Forms

Imports Act.Shared.ComponentModel
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Collections
Imports System.ComponentModel
Imports System.ComponentModel.Design


<System.ComponentModel.Designer(GetType(CustomTableDesigner)), LayoutToolboxItemFriendlyName(), CustomDashboardComponent(True), ToolboxBitmap(GetType(DashboardComponentDITPivotGrid), "img6by6.png")> Partial Public Class DashboardComponent6by6

#Region " Member Variables "

    ' ReSharper disable InconsistentNaming
    Private HostApplication As ActApplication = ActApplication.Instance
    ''' <summary>
    ''' Taken from ActApplication.Instance in the constructor; passed to each panel control and used
    ''' to look up the entity manager.
    ''' </summary>
    Private HostFramework As ActFramework
    ''' <summary>
    ''' List view in the top-left panel. It supplies the data set, filter dialog and filter text for
    ''' the whole dashboard, and stays Nothing until InitializeDashboard builds it.
    ''' </summary>
    Private usrViewSubGenericDashBoard As usrViewGeneric
    ''' <summary>
    ''' Workgroup-level preferences under Gallanex\Toolkit\&lt;ComponentID&gt;; handed to the list
    ''' view and grid panels.
    ''' </summary>
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' Per-entity preference store behind every mode and SQL property; it is Nothing until
    ''' LoadPreferences runs with a non-empty EntityName, so reading those properties earlier raises
    ''' an exception.
    ''' </summary>
    Private PreferencesEntity As Preferences_View
    Private _EntityName As String = String.Empty ' The entity that is displayed within the dashboard at the moment!.

    ' ReSharper restore InconsistentNaming
    Private _ComponentID As String = String.Empty

#End Region

#Region " Properties "

    ''' <summary>
    ''' Exposes the framework captured in the constructor; AddDashboardsToPanels passes it to grid
    ''' panels.
    ''' </summary>
    Public ReadOnly Property GetACTFramework() As ActFramework
        Get
            Return HostFramework
        End Get
    End Property


    ''' <summary>Property determines the Entity which is to be displayed within the dashboard is set. It's type can be easily changed </summary>
    ''' <value>String</value>
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            ' The field is written before LoadPreferences so that the new preference store is
            ' keyed by the new entity.
            _EntityName = value
            LoadPreferences() 'Load local workgroup preferences, state of grids, charts, grids
            InitializeComponent()
        End Set
    End Property


#Region " Panel Item 1 "


    ''' <summary>
    ''' Last data set fetched from the list view; it is Nothing until the first RefreshDataSet and
    ''' is reset to Nothing when the framework component changes.
    ''' </summary>
    Private _dashDataset As DataSet
    Private Property dashDataSet() As DataSet
        Get
            Return _dashDataset
        End Get
        Set(ByVal value As DataSet)
            _dashDataset = value
        End Set
    End Property


#End Region

#Region " Panel Item 2 "

    ''' <summary>
    ''' Stored as a string code: "0" Gridex, "1" Chart, "2" PivotTable, and "-1" for NULL. Reading
    ''' maps an empty value, "-1" or any unknown text back to NULL, so setting PivotTable writes "2"
    ''' and reading returns PivotTable again. InitializeDashboard reads modes 2 to 6 for the five
    ''' panels beside the list.
    ''' </summary>
    Public Property EntityDashboardMode() As GallanexEnums.EntityDashboardMode
        Get
            Dim strDashBoardMode As String = PreferencesEntity.GetValue("DashBoardMode.EntityDashboardMode")
            Select Case strDashBoardMode
                Case String.Empty
                    Return GallanexEnums.EntityDashboardMode.NULL
                Case "0"
                    Return GallanexEnums.EntityDashboardMode.Gridex
                Case "1"
                    Return GallanexEnums.EntityDashboardMode.Chart
                Case "2"
                    Return GallanexEnums.EntityDashboardMode.PivotTable
                Case Else
                    Return GallanexEnums.EntityDashboardMode.NULL
            End Select
        End Get
        Set(ByVal value As GallanexEnums.EntityDashboardMode)
            Select Case value
                Case GallanexEnums.EntityDashboardMode.Chart
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode", "1")

                Case GallanexEnums.EntityDashboardMode.Gridex
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode", "0")

                Case GallanexEnums.EntityDashboardMode.PivotTable
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode", "2")

                Case GallanexEnums.EntityDashboardMode.NULL
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode", "-1")

                Case Else
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode", "-1")

            End Select
        End Set
    End Property

    ''' <summary>
    ''' Same string coding as EntityDashboardMode, under its own key; it picks the control type for
    ''' Panel2, the right half of the top split.
    ''' </summary>
    Public Property EntityDashboardMode2() As GallanexEnums.EntityDashboardMode
        Get
            Dim strDashBoardMode As String = PreferencesEntity.GetValue("DashBoardMode.EntityDashboardMode2")
            Select Case strDashBoardMode
                Case String.Empty
                    Return GallanexEnums.EntityDashboardMode.NULL
                Case "0"
                    Return GallanexEnums.EntityDashboardMode.Gridex
                Case "1"
                    Return GallanexEnums.EntityDashboardMode.Chart
                Case "2"
                    Return GallanexEnums.EntityDashboardMode.PivotTable
                Case Else
                    Return GallanexEnums.EntityDashboardMode.NULL
            End Select
        End Get
        Set(ByVal value As GallanexEnums.EntityDashboardMode)
            Select Case value
                Case GallanexEnums.EntityDashboardMode.Chart
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode2", "1")

                Case GallanexEnums.EntityDashboardMode.Gridex
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode2", "0")

                Case GallanexEnums.EntityDashboardMode.PivotTable
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode2", "2")

                Case GallanexEnums.EntityDashboardMode.NULL
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode2", "-1")

                Case Else
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode2", "-1")

            End Select
        End Set
    End Property


    ''' <summary>
    ''' Mode for Panel3, the left half of the middle split; same coding and NULL fallback as the
    ''' other modes.
    ''' </summary>
    Public Property EntityDashboardMode3() As GallanexEnums.EntityDashboardMode
        Get
            Dim strDashBoardMode As String = PreferencesEntity.GetValue("DashBoardMode.EntityDashboardMode3")
            Select Case strDashBoardMode
                Case String.Empty
                    Return GallanexEnums.EntityDashboardMode.NULL
                Case "0"
                    Return GallanexEnums.EntityDashboardMode.Gridex
                Case "1"
                    Return GallanexEnums.EntityDashboardMode.Chart
                Case "2"
                    Return GallanexEnums.EntityDashboardMode.PivotTable
                Case Else
                    Return GallanexEnums.EntityDashboardMode.NULL
            End Select
        End Get
        Set(ByVal value As GallanexEnums.EntityDashboardMode)
            Select Case value
                Case GallanexEnums.EntityDashboardMode.Chart
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode3", "1")

                Case GallanexEnums.EntityDashboardMode.Gridex
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode3", "0")

                Case GallanexEnums.EntityDashboardMode.PivotTable
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode3", "2")

                Case GallanexEnums.EntityDashboardMode.NULL
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode3", "-1")

                Case Else
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode3", "-1")

            End Select
        End Set
    End Property


    ''' <summary>
    ''' Mode for Panel4, the right half of the middle split.
    ''' </summary>
    Public Property EntityDashboardMode4() As GallanexEnums.EntityDashboardMode
        Get
            Dim strDashBoardMode As String = PreferencesEntity.GetValue("DashBoardMode.EntityDashboardMode4")
            Select Case strDashBoardMode
                Case String.Empty
                    Return GallanexEnums.EntityDashboardMode.NULL
                Case "0"
                    Return GallanexEnums.EntityDashboardMode.Gridex
                Case "1"
                    Return GallanexEnums.EntityDashboardMode.Chart
                Case "2"
                    Return GallanexEnums.EntityDashboardMode.PivotTable
                Case Else
                    Return GallanexEnums.EntityDashboardMode.NULL
            End Select
        End Get
        Set(ByVal value As GallanexEnums.EntityDashboardMode)
            Select Case value
                Case GallanexEnums.EntityDashboardMode.Chart
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode4", "1")

                Case GallanexEnums.EntityDashboardMode.Gridex
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode4", "0")

                Case GallanexEnums.EntityDashboardMode.PivotTable
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode4", "2")

                Case GallanexEnums.EntityDashboardMode.NULL
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode4", "-1")

                Case Else
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode4", "-1")

            End Select
        End Set
    End Property


    ''' <summary>
    ''' Mode for Panel5, the left half of the bottom split.
    ''' </summary>
    Public Property EntityDashboardMode5() As GallanexEnums.EntityDashboardMode
        Get
            Dim strDashBoardMode As String = PreferencesEntity.GetValue("DashBoardMode.EntityDashboardMode5")
            Select Case strDashBoardMode
                Case String.Empty
                    Return GallanexEnums.EntityDashboardMode.NULL
                Case "0"
                    Return GallanexEnums.EntityDashboardMode.Gridex
                Case "1"
                    Return GallanexEnums.EntityDashboardMode.Chart
                Case "2"
                    Return GallanexEnums.EntityDashboardMode.PivotTable
                Case Else
                    Return GallanexEnums.EntityDashboardMode.NULL
            End Select
        End Get
        Set(ByVal value As GallanexEnums.EntityDashboardMode)
            Select Case value
                Case GallanexEnums.EntityDashboardMode.Chart
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode5", "1")

                Case GallanexEnums.EntityDashboardMode.Gridex
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode5", "0")

                Case GallanexEnums.EntityDashboardMode.PivotTable
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode5", "2")

                Case GallanexEnums.EntityDashboardMode.NULL
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode5", "-1")

                Case Else
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode5", "-1")

            End Select
        End Set
    End Property

    ''' <summary>
    ''' Mode for Panel6, the right half of the bottom split.
    ''' </summary>
    Public Property EntityDashboardMode6() As GallanexEnums.EntityDashboardMode
        Get
            Dim strDashBoardMode As String = PreferencesEntity.GetValue("DashBoardMode.EntityDashboardMode6")
            Select Case strDashBoardMode
                Case String.Empty
                    Return GallanexEnums.EntityDashboardMode.NULL
                Case "0"
                    Return GallanexEnums.EntityDashboardMode.Gridex
                Case "1"
                    Return GallanexEnums.EntityDashboardMode.Chart
                Case "2"
                    Return GallanexEnums.EntityDashboardMode.PivotTable
                Case Else
                    Return GallanexEnums.EntityDashboardMode.NULL
            End Select
        End Get
        Set(ByVal value As GallanexEnums.EntityDashboardMode)
            Select Case value
                Case GallanexEnums.EntityDashboardMode.Chart
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode6", "1")

                Case GallanexEnums.EntityDashboardMode.Gridex
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode6", "0")

                Case GallanexEnums.EntityDashboardMode.PivotTable
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode6", "2")

                Case GallanexEnums.EntityDashboardMode.NULL
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode6", "-1")

                Case Else
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode6", "-1")

            End Select
        End Set
    End Property

    ''' <summary>
    ''' Default indexed property keyed by panel name. "Panel2" to "Panel6" each map to their own
    ''' numbered key, and any other name, such as "Panel1" or an empty string, reads and writes the
    ''' Panel2 key.
    ''' </summary>
    Default Public Property EntityDashboardSQLStatment(ByVal strPanel As String) As String
        Get
            Select Case strPanel
                Case "Panel2"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLStatment2")
                Case "Panel3"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLStatment3")
                Case "Panel4"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLStatment4")
                Case "Panel5"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLStatment5")
                Case "Panel6"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLStatment6")
                Case Else
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLStatment2")
            End Select

        End Get
        Set(ByVal value As String)
            Select Case strPanel
                Case "Panel2"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLStatment2", value)
                Case "Panel3"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLStatment3", value)
                Case "Panel4"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLStatment4", value)
                Case "Panel5"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLStatment5", value)
                Case "Panel6"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLStatment6", value)
                Case Else
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLStatment2", value)
            End Select

        End Set
    End Property

    ''' <summary>
    ''' WHERE-clause text per panel, using the same name-to-key mapping and Panel2 fallback as
    ''' EntityDashboardSQLStatment.
    ''' </summary>
    Public Property EntityDashboardSQLWhere(ByVal strPanel As String) As String
        Get
            Select Case strPanel
                Case "Panel2"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLWhere2")
                Case "Panel3"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLWhere3")
                Case "Panel4"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLWhere4")
                Case "Panel5"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLWhere5")
                Case "Panel6"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLWhere6")
                Case Else
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLWhere2")
            End Select

        End Get
        Set(ByVal value As String)
            Select Case strPanel
                Case "Panel2"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLWhere2", value)
                Case "Panel3"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLWhere3", value)
                Case "Panel4"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLWhere4", value)
                Case "Panel5"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLWhere5", value)
                Case "Panel6"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLWhere6", value)
                Case Else
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLWhere2", value)
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Table name per panel, with the same Panel2 fallback for unrecognised panel names.
    ''' </summary>
    Public Property EntityDashboardSQLTable(ByVal strPanel As String) As String
        Get
            Select Case strPanel
                Case "Panel2"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLTable2")
                Case "Panel3"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLTable3")
                Case "Panel4"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLTable4")
                Case "Panel5"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLTable5")
                Case "Panel6"
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLTable6")
                Case Else
                    Return PreferencesEntity.GetValue("DashBoardMode.EntityDashboardSQLTable2")
            End Select

        End Get
        Set(ByVal value As String)
            Select Case strPanel
                Case "Panel2"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLTable2", value)
                Case "Panel3"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLTable3", value)
                Case "Panel4"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLTable4", value)
                Case "Panel5"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLTable5", value)
                Case "Panel6"
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLTable6", value)
                Case Else
                    PreferencesEntity.SetValue("DashBoardMode.EntityDashboardSQLTable2", value)
            End Select

        End Set
    End Property


    ''' <summary>
    ''' Linear search of the registered panels; returns the first control whose name matches. It
    ''' returns Nothing for a panel left empty in NULL mode, and for every panel after a component
    ''' change has cleared the list and before the dashboard is rebuilt.
    ''' </summary>
    Friend Function GetPanelControl(ByVal panelName As String) As Object
        For Each item As ObjectNamed In CustomDashboardArray
            If item.Name = panelName Then
                Return item.Value
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Holds ObjectNamed pairs of a panel control and its panel name, filled by
    ''' AddDashboardsToPanels; RefreshDataSet and the disposal loop walk it.
    ''' </summary>
    Private CustomDashboardArray As New ArrayList

    ''' <summary>
    ''' Setting the ID reloads preferences, because the workgroup path and the Preferences_View
    ''' store both include the component ID.
    ''' </summary>
    Public Property ComponentID() As String
        Get
            Return _ComponentID
        End Get
        Set(ByVal value As String)
            _ComponentID = value
            LoadPreferences()
            InitializeComponent()
        End Set
    End Property


    ''' <summary>
    ''' The framework reference is captured here, before any preference or panel code can use
    ''' HostFramework.
    ''' </summary>
    Public Sub New()
        HostFramework = HostApplication.ActFramework
        CustomDashboardArray = New ArrayList
        Try
            Me.BorderStyle = BorderStyle.FixedSingle
        Catch ex As Exception
            LogError.Write(ex, "DashboardComponent6by6:New")
        End Try
    End Sub

    ''' <summary> Load the users user preferences that were used to through switching PC's using the network </summary>
    Friend Sub LoadPreferences()
        Try

            ' Assigning through the property, not the field, runs the setter, which calls
            ' LoadPreferences again, this time with the generated ID ("DashboardMultiple" followed
            ' by 32 hex digits). That ID is then persisted in the preference paths.
            If ComponentID = String.Empty Then ComponentID = "DashboardMultiple" & Guid.NewGuid.ToString.Replace("-", "")

            ' Without an entity there is no per-entity store to build, so Preferences and
            ' PreferencesEntity keep their previous values, which may be Nothing.
            If EntityName = String.Empty Then Exit Sub

            ' Workgroup-level preferences live under the workgroup path in
            ' Gallanex\Toolkit\<ComponentID>, so each dashboard instance has its own shared
            ' folder. Per-user entity preferences go under the user's Documents folder.
            Preferences = New Preferences_Impact(HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & ComponentID, HostFramework.SupplementalFileManager.Workgroup.Path.ToString)

            'Client use. Set to personal folder.
            Dim preferenceFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\"
            ' The store reads from the user's Documents folder and from the workgroup path, and is
            ' scoped to the current database, the entity and this component's ID, so two
            ' dashboards on the same entity keep separate panel settings.
            PreferencesEntity = New Preferences_View(preferenceFolder, _
                                                     HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString, _
                                                     HostApplication.ActFramework.CurrentDatabase, _
                                                     EntityName, _
                                                     True, _
                                                     ComponentID)

        Catch ex As Exception
            LogError.Write(ex, "DashboardComponent6by6:LoadPreferences")
        End Try
    End Sub

    ''' <summary> Save the users user preferences that were used </summary>
    Friend Sub SavePreferences()
        Try
            ' Only the list view's preferences are saved here, with False passed through; the
            ' panel controls are not asked to save.
            If Not usrViewSubGenericDashBoard Is Nothing Then
                usrViewSubGenericDashBoard.SavePreferences(False)
            End If
        Catch ex As Exception
            LogError.Write(ex, "DashboardComponent6by6:SavePreferences")
        End Try
    End Sub

    Private Sub mybase_FilterClick(sender As Object, e As FilterEventArgs)
        Try
            ' Nothing changes if the dialog is cancelled. On OK, the header filter text is updated
            ' before RefreshDataSet, so the caption and the panel data reflect the same filter.
            If usrViewSubGenericDashBoard.OpenDashboardFilters() = System.Windows.Forms.DialogResult.OK Then
                Me.FilterText = usrViewSubGenericDashBoard.FilterText
                RefreshDataSet()
            End If
        Catch ex As Exception
            LogError.Write(ex, "DashboardComponent6by6:mybase_FilterClick")
        End Try
    End Sub

#End Region

#End Region

#Region " Friends "
    ''' <summary>
    ''' Shared caption used for the toolbox entry of this component.
    ''' </summary>
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Custom Tables - Multiple Panels"
        End Get
    End Property

#End Region

#Region " Overrides "

    ''' <summary> Respond to the Framework component change event </summary>
    ''' <param name="oldFrameworkDashboardComponent">The old Framework component</param>
    ''' <param name="newFrameworkDashboardComponent">The new Framework component</param>
    ''' <remarks>
    ''' Before the component updates, then, if possible, disconnect the component's events
    ''' </remarks>
    Protected Overrides Sub OnFrameworkDashboardComponentChanging(ByVal oldFrameworkDashboardComponent As ActFrameworkDashboardComponent, ByVal newFrameworkDashboardComponent As ActFrameworkDashboardComponent)
        ' The base class is told of the change first, then this class releases everything bound to
        ' the old component.
        MyBase.OnFrameworkDashboardComponentChanging(oldFrameworkDashboardComponent, newFrameworkDashboardComponent)
        Try
            If Not oldFrameworkDashboardComponent Is Nothing Then

                ' Disconnect the Framework component events ...
                ' if the Framework event's have been handled
                RemoveHandler oldFrameworkDashboardComponent.Connected, AddressOf OnRefreshData
                ' Handlers are removed only when an old component exists;
                ' OnFrameworkDashboardComponentChanged adds them back for the new one.
                RemoveHandler oldFrameworkDashboardComponent.Display, AddressOf OnDisplay
                RemoveHandler FilterClick, AddressOf mybase_FilterClick


                ' Each panel type is cast and disposed on its own; an entry of any other type
                ' would be skipped.
                If Not CustomDashboardArray Is Nothing Then
                    For Each item As ObjectNamed In CustomDashboardArray
                        If TypeOf item.Value Is usrPivotTable Then
                            DirectCast(item.Value, usrPivotTable).Dispose()
                        ElseIf TypeOf item.Value Is usrChartControl Then
                            DirectCast(item.Value, usrChartControl).Dispose()
                        ElseIf TypeOf item.Value Is usrGridEx Then
                            DirectCast(item.Value, usrGridEx).Dispose()
                        End If
                    Next
                End If
                ' Emptied, so RefreshDataSet updates no disposed panel and a rebuild adds the new ones.
                CustomDashboardArray = New ArrayList

                ' Handlers are removed before disposal, so the list view raises no events into
                ' this class while it is being torn down.
                If Not usrViewSubGenericDashBoard Is Nothing Then
                    usrViewSubGenericDashBoard.RemoveAllHandlers()
                    usrViewSubGenericDashBoard.Dispose()
                    usrViewSubGenericDashBoard = Nothing
                End If
                ' Fields are cleared directly rather than through the EntityName and ComponentID
                ' setters, because those setters would call LoadPreferences and
                ' InitializeComponent again during teardown.
                Preferences = Nothing
                PreferencesEntity = Nothing
                _EntityName = Nothing
                _ComponentID = Nothing
                _dashDataset = Nothing
                usr6by6.Dispose()
            End If
        Catch ex As Exception
            LogError.Write(ex, "DashboardComponent6by6:OnFrameworkDashboardComponentChanging")
        End Try
    End Sub

    ''' <summary> Handle the Framework component change event </summary>
    ''' <param name="frameworkDashboardComponent">The new Framework component</param>
    ''' <remarks> Once the component has changed, then update any dependent fields and properties </remarks>
    Protected Overrides Sub OnFrameworkDashboardComponentChanged(ByVal frameworkDashboardComponent As ActFrameworkDashboardComponent)
        ' Base first, so that FrameworkComponent is current before handlers are attached and the
        ' dashboard is built.
        MyBase.OnFrameworkDashboardComponentChanged(frameworkDashboardComponent)

        Try
            ' Connected leads to OnRefreshData, which builds and fills the dashboard, and
            ' Display sets the header and filter button.
            If Not frameworkDashboardComponent Is Nothing Then

                ' Connect the Framework component events ...
                ' update the UI component when the Framework component data changes
                AddHandler frameworkDashboardComponent.Connected, AddressOf OnRefreshData

                ' Display the Framework component ...
                ' when the Framework application displays the host (this) application
                AddHandler frameworkDashboardComponent.Display, AddressOf OnDisplay
                ' Removing before adding keeps a single FilterClick subscription even if this
                ' method runs several times, so one click opens one filter dialog.
                RemoveHandler FilterClick, AddressOf mybase_FilterClick
                AddHandler FilterClick, AddressOf mybase_FilterClick

                ' Builds the layout right away, rather than waiting for Connected, whenever an
                ' entity name is already set.
                InitializeDashboard()

            Else
                ' Disconnect the Framework component events ...
                ' if the Framework event's have been handled
                RemoveHandler FilterClick, AddressOf mybase_FilterClick

                ' With no component the list view is disposed and cleared; the next
                ' InitializeDashboard sees Nothing and builds a fresh layout.
                If Not usrViewSubGenericDashBoard Is Nothing Then
                    usrViewSubGenericDashBoard.Dispose()
                    usrViewSubGenericDashBoard = Nothing
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "DashboardComponent6by6:OnFrameworkDashboardComponentChanged")
        End Try

    End Sub

    ''' <summary> Handle the Framework component data changing event </summary>
    Protected Overridable Sub OnRefreshData()
        ' Data is loaded when there is no framework or the user is logged on. The list is
        ' refreshed first, then its filter text is copied, then its data set is sent to the
        ' panels; any exception along the way is logged and the dashboard keeps its previous
        ' state.
        Try

            ' ReSharper disable PossibleNullReferenceException
            InitializeDashboard()
            ' ReSharper restore PossibleNullReferenceException

            If FrameworkComponent.Framework Is Nothing OrElse FrameworkComponent.Framework.IsLoggedOn = True Then
                If Not HostApplication Is Nothing Then
                    ' RefreshList(True) must run before GetDataSet in RefreshDataSet, so the
                    ' panels receive the list's freshly loaded rows.
                    If usrViewSubGenericDashBoard.IsDisposed = False Then
                        usrViewSubGenericDashBoard.RefreshList(True)
                        Me.FilterText = usrViewSubGenericDashBoard.FilterText
                        RefreshDataSet()
                    End If

                End If
            End If

        Catch ex As Exception
            ' swallow any exceptions
            LogError.Write(ex, "DashboardComponent6by6:OnRefreshData")
        End Try
    End Sub

    Private Sub RefreshDataSet()
        Try
            ' One fetch per refresh; every panel below is handed this same dashDataSet value, so
            ' all panels show the list's current filter.
            dashDataSet = usrViewSubGenericDashBoard.GetDataSet


            ' Each control type exposes the data under a different property name, so the loop
            ' dispatches on type; NULL-mode panels have no entry and are skipped.
            If Not CustomDashboardArray Is Nothing Then
                For Each item As ObjectNamed In CustomDashboardArray
                    If TypeOf item.Value Is usrPivotTable Then
                        DirectCast(item.Value, usrPivotTable).pivotDataSet = dashDataSet
                    ElseIf TypeOf item.Value Is usrChartControl Then
                        DirectCast(item.Value, usrChartControl).chartDataSet = dashDataSet
                    ElseIf TypeOf item.Value Is usrGridEx Then
                        DirectCast(item.Value, usrGridEx).gridexDataSet = dashDataSet
                    End If
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "DashboardComponent6by6:RefreshDataSet")
        End Try
    End Sub

    ''' <summary> Handle the Framework component display event </summary>
    ''' <remarks>Display DashBoarded Items</remarks>
    Protected Overridable Sub OnDisplay()

        Try
            ' The built-in filter bar is hidden; filtering goes through the filter button and
            ' mybase_FilterClick, which is offered only once the list view exists.
            FilterBarLocation = FilterBarPlacement.None
            If Not usrViewSubGenericDashBoard Is Nothing Then
                Me.FilterText = usrViewSubGenericDashBoard.FilterText
                ShowFilterButton = True
            Else
                Me.FilterText = String.Empty
                ShowFilterButton = False
            End If

            ' The header always names the current entity, for example "Custom table : Projects"
            ' when EntityName is "Projects".
            ShowHeader = True : Header = "Custom table : " & EntityName
            ShowFooter = False : Footer = "Dashboard Chart Footer text"

        Catch ex As Exception
            LogError.Write(ex, "DashboardComponent6by6:OnDisplay")
        End Try

    End Sub

#End Region

#Region " Workgroup Loop "

    Friend Sub InitializeDashboard()

        ' With no host application the method stops before building anything.
        If HostApplication Is Nothing Then
            usrViewSubGenericDashBoard.Dispose()
            Exit Sub
        End If

        Try

            ' Preferences are reloaded on each call while an ID is set, so mode and SQL properties
            ' read the stored values of the current entity.
            If ComponentID <> String.Empty Then LoadPreferences()
            If EntityName = String.Empty Then Exit Sub

            ' A missing custom table gets a red label docked at the top instead of panels, and the
            ' rest of the build is skipped.
            If CustomSubEntity.GetEntityManager(HostFramework, EntityName) Is Nothing Then
                ' The name check keeps repeated refreshes from stacking more than one label.
                If Me.Controls.ContainsKey("lblEntityNotFound") Then Exit Sub
                Dim label As New Label
                label.Name = "lblEntityNotFound"
                label.Text = "usrViewGeneric:New: Custom table " & EntityName & " was not found."
                label.Font = New Font("Microsoft Sans Serif", 14)
                label.ForeColor = Color.DarkRed
                label.BackColor = Color.Transparent

                Me.Controls.Add(label)
                label.Dock = DockStyle.Top
                Exit Sub
            End If

            ' A non-null Container is taken as the sign of design mode; the flag is passed to each
            ' panel call.
            Dim isDesignMode As Boolean = False
            If Me.Container IsNot Nothing Then isDesignMode = True

            ' The layout is built once per list view; later calls only reload preferences, so
            ' changed panel modes take effect after a component change disposes and clears the
            ' list view.
            If usrViewSubGenericDashBoard Is Nothing Then

                ' The list view gets the workgroup Preferences and this ComponentID, so its saved
                ' state is kept apart from other dashboard instances.
                usrViewSubGenericDashBoard = New usrViewGeneric(HostApplication, HostFramework, GallanexEnumorators.EntityViewMode.DashboardVersion, GallanexEnumorators.EntityTabMode.NULL, GallanexEnumorators.HostApplicationType.DashboardControl, ACTData.ACTTableName.NULL, EntityName, Preferences, True, String.Empty, String.Empty, ComponentID)
                usr6by6 = New usr6by6

                ' The list fills the top-left panel; BringToFront puts it above any other control
                ' in that panel.
                usr6by6.SplitTop.Panel1.Controls.Add(usrViewSubGenericDashBoard)
                usrViewSubGenericDashBoard.Dock = DockStyle.Fill
                usrViewSubGenericDashBoard.BringToFront()


                ' The five remaining split panels are filled in the fixed order Panel2 to Panel6.
                ' Each call reads the matching mode property, so a mode of NULL leaves that panel
                ' empty.
                AddDashboardsToPanels(EntityDashboardMode2, usr6by6.SplitTop.Panel2, "Panel2", isDesignMode)
                AddDashboardsToPanels(EntityDashboardMode3, usr6by6.SplitMiddle.Panel1, "Panel3", isDesignMode)
                AddDashboardsToPanels(EntityDashboardMode4, usr6by6.SplitMiddle.Panel2, "Panel4", isDesignMode)
                AddDashboardsToPanels(EntityDashboardMode5, usr6by6.SplitBottom.Panel1, "Panel5", isDesignMode)
                AddDashboardsToPanels(EntityDashboardMode6, usr6by6.SplitBottom.Panel2, "Panel6", isDesignMode)

                ' The container is added and docked last, after all panels are in place, and
                ' brought in front of the form's other controls.
                Me.Controls.Add(usr6by6)
                usr6by6.Dock = DockStyle.Fill
                usr6by6.BringToFront()

            End If

        Catch ex As Exception
            LogError.Write(ex, "DashboardComponent6by6:InitializeDashboard")
        End Try
    End Sub

    ''' <summary>
    ''' Assigns value to target and returns the same value, which lets an assignment appear inside
    ''' an expression.
    ''' </summary>
    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, value As T) As T
        target = value
        Return value
    End Function

    ''' <summary>
    ''' Creates one control for the given mode, docks it to fill the splitter panel, and registers
    ''' it under panelName so RefreshDataSet and GetPanelControl can find it. Errors are logged,
    ''' leaving that panel empty.
    ''' </summary>
    Private Sub AddDashboardsToPanels(ByVal EntityDashboardMode As GallanexEnums.EntityDashboardMode, ByVal splitterpanel As SplitterPanel, ByVal panelName As String, ByVal isDesignMode As Boolean)
        Try
            Select Case EntityDashboardMode
                Case GallanexEnums.EntityDashboardMode.Chart
                    ' The chart receives the per-entity store and panel name rather than a layout
                    ' file, and gets its data later from RefreshDataSet.
                    Dim usrChartControl As New usrChartControl(HostFramework, PreferencesEntity, panelName)
                    splitterpanel.Controls.Add(usrChartControl)
                    usrChartControl.Dock = DockStyle.Fill
                    CustomDashboardArray.Add(New ObjectNamed(usrChartControl, panelName))

                Case GallanexEnums.EntityDashboardMode.Gridex
                    ' The grid layout path is the shared preference folder plus the panel name,
                    ' for example ending in "Panel3.grd", so each panel keeps its own layout.
                    ' dashDataSet may still be Nothing at this point; RefreshDataSet supplies the
                    ' data later.
                    Dim usrGridEx As New usrGridEx(GetACTFramework, PreferencesEntity, Preferences, EntityName, PreferencesEntity.PreferenceFolderShared & panelName & ".grd", dashDataSet)
                    splitterpanel.Controls.Add(usrGridEx)
                    usrGridEx.Dock = DockStyle.Fill
                    CustomDashboardArray.Add(New ObjectNamed(usrGridEx, panelName))

                Case GallanexEnums.EntityDashboardMode.PivotTable
                    ' Pivot layouts use the same naming scheme with ".piv", such as "Panel5.piv",
                    ' in the shared preference folder.
                    Dim usrPivotTable As New usrPivotTable(HostFramework, PreferencesEntity.PreferenceFolderShared & panelName & ".piv", dashDataSet)
                    splitterpanel.Controls.Add(usrPivotTable)
                    usrPivotTable.Dock = DockStyle.Fill
                    CustomDashboardArray.Add(New ObjectNamed(usrPivotTable, panelName))

                ' NULL creates no control and registers nothing, so the splitter panel stays
                ' blank.
                Case GallanexEnums.EntityDashboardMode.NULL


            End Select
        Catch ex As Exception
            LogError.Write(ex, "DashboardComponent6by6:AddDashboardsToPanels")
        End Try
    End Sub

    ''' <summary>
    ''' Returns a Janus GridEX bound to a small in-memory table rather than to the entity data.
    ''' </summary>
    Private Function myGridExControl() As Janus.Windows.GridEX.GridEX
        Dim eControl As New Janus.Windows.GridEX.GridEX

        ' Three columns: a series name, a year held as text, and a numeric value.
        Dim myTable As New DataTable()

        'Add  the necessary  columns  to the Table object.
        myTable.Columns.Add("SeriesName", GetType([String]))
        myTable.Columns.Add("Date", GetType([String]))
        myTable.Columns.Add("Value", GetType([Double]))

        ' Add some rows to it.

        myTable.Rows.Add("Series1", Now.Date.AddYears(-2).Year.ToString, 120)
        ' Each of three series gets one row for two years ago, last year and this year, giving
        ' nine rows; when the current year is 2024, Series1 reads 2022 = 120, 2023 = 113 and 2024
        ' = 97.
        myTable.Rows.Add("Series1", Now.Date.AddYears(-1).Year.ToString, 113)
        myTable.Rows.Add("Series1", Now.Date.AddYears(+0).Year.ToString, 97)
        myTable.Rows.Add("Series2", Now.Date.AddYears(-2).Year.ToString, 130)
        myTable.Rows.Add("Series2", Now.Date.AddYears(-1).Year.ToString, 155)
        myTable.Rows.Add("Series2", Now.Date.AddYears(+0).Year.ToString, 168)
        myTable.Rows.Add("Series3", Now.Date.AddYears(-2).Year.ToString, 110)
        myTable.Rows.Add("Series3", Now.Date.AddYears(-1).Year.ToString, 125)
        myTable.Rows.Add("Series3", Now.Date.AddYears(+0).Year.ToString, 147)


        ' An empty data member binds the table itself, and RetrieveStructure then builds the grid
        ' columns from the table's three columns.
        eControl.SetDataBinding(myTable, "")
        eControl.RetrieveStructure()


        Return eControl
    End Function

#End Region

End Class
