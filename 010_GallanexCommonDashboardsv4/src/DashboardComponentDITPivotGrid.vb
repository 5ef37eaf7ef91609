' Shows a custom-table pivot table on an Act! dashboard by docking a usrViewGeneric control, in
' dashboard mode, into this component. EntityName and ComponentID are the driving inputs: each
' setter reruns InitializeDashboard, which refreshes preferences and creates the child view only
' after the name resolves to an entity manager. The pivot mode and the Show flags persist in a
' Preferences_View keyed by ComponentID; the first load writes the defaults and every load reads
' them back. Framework attach and detach wire the Connected and Display events, keep the header
' filter text in step with the child view, and dispose the view when the component goes away.
Imports System
Imports System.Windows.Forms

Imports Act.Framework.ComponentModel.Core.Dashboard
Imports Act.Shared.Application
Imports Act.Shared.Data
Imports Act.Shared.DataDefinition
Imports Act.Shared.Utilities
Imports Act.Framework
Imports Act.Shared.DataLocation

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports System.Data.SqlClient
Imports System.Data
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes.GallanexEnums
Imports Act.Shared.DataDefinition.DataDefinitionExtender
Imports Act.Shared.Licensing
Imports Act.Framework.Actions

Imports Act.Framework.ComponentModel.Core
Imports Act.Framework.ComponentModel

Imports Act.UI
Imports Act.Shared.ComponentModel

Imports System.Drawing
Imports System.ComponentModel
''' <summary>
''' The image lookup uses this type, so "imgPivotTable.png" is found among the embedded resources
''' next to DashboardComponentDITPivotGrid.
''' </summary>
<CustomDashboardComponent(True)> _
<Designer(GetType(CustomTableDesigner))> _
<ToolboxBitmap(GetType(DashboardComponentDITPivotGrid), "imgPivotTable.png")> _
<LayoutToolboxItemFriendlyName()> _
Public Class DashboardComponentDITPivotGrid
    Inherits Act.Framework.ComponentModel.Core.Dashboard.BaseComponent
    ''' <summary>
    ''' Application singleton captured at construction; OnRefreshData and InitializeDashboard check
    ''' it for Nothing.
    ''' </summary>
    Private HostApplication As ActApplication = ActApplication.Instance
    ''' <summary>
    ''' Set by the constructor; used when looking up the entity manager and when building the child
    ''' view.
    ''' </summary>
    Private HostFramework As ActFramework

    ''' <summary>
    ''' The hosted view. It remains Nothing until the entity resolves, and detaching the framework
    ''' component disposes and clears it so a later attach recreates it.
    ''' </summary>
    Private usrViewSubGenericDashBoard As usrViewGeneric
    Private UserControlTest As UserControl

    ''' <summary>
    ''' Workgroup-based preference store given to the child view on creation and replaced on every
    ''' LoadPreferences call.
    ''' </summary>
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' Per-component store for the DashBoardMode keys; SavePreferences depends on LoadPreferences
    ''' having created it.
    ''' </summary>
    Private PreferencesEntity As Preferences_View


    ''' <summary>
    ''' Exposes the framework read in the constructor rather than the one currently attached through
    ''' FrameworkComponent.
    ''' </summary>
    Public ReadOnly Property GetACTFramework() As ActFramework
        Get
            Return HostFramework
        End Get
    End Property


    Private _EntityName As String = String.Empty
    ''' <summary>
    ''' Each assignment reruns InitializeComponent, but a view that already exists is kept, so a new
    ''' name takes effect only for a component that has no view yet.
    ''' </summary>
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
            Me.InitializeComponent()
        End Set
    End Property

    ''' <summary>
    ''' PivotChart is the starting value; it is stored only when the mode key is still empty, and
    ''' afterwards the stored value replaces it.
    ''' </summary>
    Private _EntityDashboardMode As EntityDashboardMode = EntityDashboardMode.PivotChart
    Public Property EntityDashboardMode() As EntityDashboardMode
        Get
            Return _EntityDashboardMode
        End Get
        Set(ByVal value As EntityDashboardMode)
            _EntityDashboardMode = value
        End Set
    End Property

    ''' <summary>
    ''' Flags are strings rather than Booleans, upper-cased on every write, so "false" is saved as
    ''' "FALSE"; ShowQuery, ShowPanels and ShowTotalRow work the same way.
    ''' </summary>
    Private _ShowToolbar As String = "FALSE"
    Public Property ShowToolbar() As String
        Get
            Return _ShowToolbar
        End Get
        Set(ByVal value As String)
            _ShowToolbar = value
        End Set
    End Property

    Private _ShowQuery As String = "FALSE"
    Public Property ShowQuery() As String
        Get
            Return _ShowQuery
        End Get
        Set(ByVal value As String)
            _ShowQuery = value
        End Set
    End Property

    Private _ShowPanels As String = "FALSE"
    Public Property ShowPanels() As String
        Get
            Return _ShowPanels
        End Get
        Set(ByVal value As String)
            _ShowPanels = value
        End Set
    End Property

    Private _ShowTotalRow As String = "FALSE"
    Public Property ShowTotalRow() As String
        Get
            Return _ShowTotalRow
        End Get
        Set(ByVal value As String)
            _ShowTotalRow = value
        End Set
    End Property


    Private _ComponentID As String = String.Empty
    ''' <summary>
    ''' The setter loads preferences for the new id and then rebuilds. With no EntityName yet,
    ''' nothing is shown until EntityName is assigned and a second load includes the name.
    ''' </summary>
    Public Property ComponentID() As String
        Get
            Return _ComponentID
        End Get
        Set(ByVal value As String)
            _ComponentID = value
            LoadPreferences()
            Me.InitializeComponent()
        End Set
    End Property

    ''' <summary>
    ''' FilterClick is subscribed at construction; the attach handler later removes and re-adds it
    ''' to avoid a second subscription.
    ''' </summary>
    Sub New()
        HostFramework = HostApplication.ActFramework


        Try
            Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            AddHandler Me.FilterClick, AddressOf mybase_FilterClick

        Catch ex As Exception
            LogError.Write(ex, "DashboardComponentDITPivotGrid:New")
        End Try

    End Sub
    ''' <summary>
    ''' Guarantees an id, recreates both preference stores and copies the stored mode and flags into
    ''' the properties. Any exception is logged and ends the load where it occurred.
    ''' </summary>
    Friend Sub LoadPreferences()
        Try
            ' Setting the generated id through the property triggers a nested LoadPreferences and
            ' InitializeComponent before this call goes on.
            If ComponentID = String.Empty Then
                ' Hyphens are stripped from the 36-character GUID text, so the id is
                ' "DashboardPivotTable" plus 32 hex characters.
                ComponentID = "DashboardPivotTable" + Guid.NewGuid.ToString.Replace("-", "")
            End If

            ' There is one preference location per component: the workgroup path, then
            ' Gallanex\Toolkit\, then the ComponentID.
            Preferences = New Preferences_Impact(HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\Toolkit\" + ComponentID, HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
            ' Resource folder under the current user's My Documents, separate from the shared
            ' workgroup path.
            Dim ToolkitResourceFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"

            PreferencesEntity = New Preferences_View(ToolkitResourceFolder, HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString, HostApplication.ActFramework.CurrentDatabase, EntityName, True, ComponentID)
            ' A missing mode key means the store is new. The five keys are seeded from the current
            ' properties, so stored settings override the properties on every later load.
            If PreferencesEntity.GetValue("DashBoardMode.EntityDashboardMode") = String.Empty Then
                PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode", EntityDashboardMode)
                PreferencesEntity.SetValue("DashBoardMode.ShowToolbar", Me.ShowToolbar.ToString.ToUpper)
                PreferencesEntity.SetValue("DashBoardMode.ShowQuery", ShowQuery.ToString.ToUpper)
                PreferencesEntity.SetValue("DashBoardMode.ShowPanels", ShowPanels.ToString.ToUpper)
                PreferencesEntity.SetValue("DashBoardMode.ShowTotalRow", ShowTotalRow.ToString.ToUpper)
            End If
            ' Values are read back unconditionally; on a new store this yields the defaults just
            ' written, such as ShowPanels "FALSE".
            Me.EntityDashboardMode = CType(PreferencesEntity.GetValue("DashBoardMode.EntityDashboardMode"), EntityDashboardMode)
            Me.ShowToolbar = PreferencesEntity.GetValue("DashBoardMode.ShowToolbar")
            Me.ShowQuery = PreferencesEntity.GetValue("DashBoardMode.ShowQuery")
            Me.ShowPanels = PreferencesEntity.GetValue("DashBoardMode.ShowPanels")
            Me.ShowTotalRow = PreferencesEntity.GetValue("DashBoardMode.ShowTotalRow")
        Catch ex As Exception
            LogError.Write(ex, "DashboardComponentDITPivotGrid:LoadPreferences")
        End Try


    End Sub
    ''' <summary>
    ''' Persists the mode and flags, then has the child view reload its preferences so the change
    ''' shows without recreating it.
    ''' </summary>
    Friend Sub SavePreferences()
        Try
            PreferencesEntity.SetValue("DashBoardMode.EntityDashboardMode", EntityDashboardMode)
            PreferencesEntity.SetValue("DashBoardMode.ShowToolbar", Me.ShowToolbar.ToString.ToUpper)
            PreferencesEntity.SetValue("DashBoardMode.ShowQuery", ShowQuery.ToString.ToUpper)
            PreferencesEntity.SetValue("DashBoardMode.ShowPanels", ShowPanels.ToString.ToUpper)
            PreferencesEntity.SetValue("DashBoardMode.ShowTotalRow", ShowTotalRow.ToString.ToUpper)
            If usrViewSubGenericDashBoard IsNot Nothing Then
                usrViewSubGenericDashBoard.LoadPreferences()
            End If
        Catch ex As Exception
            LogError.Write(ex, "DashboardComponentDITPivotGrid:SavePreferences")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the child view's filter dialog; the header text changes only when the dialog returns
    ''' OK.
    ''' </summary>
    Private Sub mybase_FilterClick(ByVal sender As Object, ByVal e As FilterEventArgs)
        Try
            Dim dlg As DialogResult = Me.usrViewSubGenericDashBoard.OpenDashboardFilters()
            If dlg = Windows.Forms.DialogResult.OK Then
                Me.FilterText = Me.usrViewSubGenericDashBoard.FilterText
            End If
        Catch ex As Exception
            LogError.Write(ex, "DashboardComponentDITPivotGrid:mybase_FilterClick")
        End Try
    End Sub

    ''' <summary>
    ''' A shared member, so the caption is available without creating an instance.
    ''' </summary>
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Custom Tables - Pivot Table"
        End Get
    End Property


    ''' <summary>
    ''' Unhooks the old component's events and disposes the child view, leaving the field Nothing so
    ''' that the Changed call builds a new one.
    ''' </summary>
    Protected Overrides Sub OnFrameworkDashboardComponentChanging(ByVal oldFrameworkDashboardComponent As Act.Framework.ComponentModel.Core.Dashboard.ActFrameworkDashboardComponent, ByVal newFrameworkDashboardComponent As Act.Framework.ComponentModel.Core.Dashboard.ActFrameworkDashboardComponent)
        MyBase.OnFrameworkDashboardComponentChanging(oldFrameworkDashboardComponent, newFrameworkDashboardComponent)
        Try

            If oldFrameworkDashboardComponent IsNot Nothing Then
                RemoveHandler oldFrameworkDashboardComponent.Connected, AddressOf OnRefreshData
                RemoveHandler oldFrameworkDashboardComponent.Display, AddressOf OnDisplay
                RemoveHandler Me.FilterClick, AddressOf mybase_FilterClick
                Me.usrViewSubGenericDashBoard.Dispose()
                Me.usrViewSubGenericDashBoard = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "DashboardComponentDITPivotGrid:OnFrameworkDashboardComponentChanging")
        End Try
    End Sub

    ''' <summary>
    ''' For a non-Nothing component, this wires Connected and Display, re-adds FilterClick after
    ''' removing it so exactly one subscription remains, and builds the view; for Nothing, it
    ''' unsubscribes and disposes the view.
    ''' </summary>
    Protected Overrides Sub OnFrameworkDashboardComponentChanged(ByVal frameworkDashboardComponent As Act.Framework.ComponentModel.Core.Dashboard.ActFrameworkDashboardComponent)
        MyBase.OnFrameworkDashboardComponentChanged(frameworkDashboardComponent)
        Try
            If frameworkDashboardComponent IsNot Nothing Then
                AddHandler frameworkDashboardComponent.Connected, AddressOf OnRefreshData
                AddHandler frameworkDashboardComponent.Display, AddressOf OnDisplay
                RemoveHandler Me.FilterClick, AddressOf mybase_FilterClick
                AddHandler Me.FilterClick, AddressOf mybase_FilterClick
                InitializeDashboard()

            Else
                RemoveHandler Me.FilterClick, AddressOf mybase_FilterClick
                If Me.usrViewSubGenericDashBoard IsNot Nothing Then
                    Me.usrViewSubGenericDashBoard.Dispose()
                    Me.usrViewSubGenericDashBoard = Nothing
                End If
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Handles Connected. The refresh happens when there is no framework or when the framework
    ''' reports a logged-on user; OrElse avoids reading IsLoggedOn on Nothing.
    ''' </summary>
    Protected Overridable Sub OnRefreshData()
        Try
            If Me.FrameworkComponent.Framework Is Nothing OrElse Me.FrameworkComponent.Framework.IsLoggedOn Then
                If Not Me.HostApplication Is Nothing Then
                    ' The list reloads first, then the header filter text is copied from the view
                    ' so the two agree.
                    Me.usrViewSubGenericDashBoard.RefreshList(True)
                    Me.FilterText = Me.usrViewSubGenericDashBoard.FilterText

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "DashboardComponentDITPivotGrid:OnRefreshData")
        End Try
    End Sub

    ''' <summary>
    ''' Handles Display. The filter button appears only with a live child view, since the click
    ''' handler calls that view directly.
    ''' </summary>
    Protected Overridable Sub OnDisplay()
        Try
            Me.FilterBarLocation = Act.Framework.ComponentModel.Core.Dashboard.FilterBarPlacement.Header
            If Me.usrViewSubGenericDashBoard IsNot Nothing Then
                Me.FilterText = Me.usrViewSubGenericDashBoard.FilterText
                Me.ShowFilterButton = True
            Else
                Me.FilterText = String.Empty
                Me.ShowFilterButton = False

            End If


            Me.ShowHeader = True
            ' An EntityName of "Projects" gives the header "Custom table : Projects".
            Me.Header = "Custom table : " + Me.EntityName
            ' The footer stays hidden even though its text is set.
            Me.ShowFooter = False
            Me.Footer = "Dashboard Chart Footer text"
        Catch ex As Exception
            LogError.Write(ex, "DashboardComponentDITPivotGrid:OnDisplay")
        End Try
    End Sub
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        InitializeDashboard()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Creates the view at most once. It refreshes preferences when an id is present, waits for a
    ''' non-empty EntityName, and otherwise shows either the view or a not-found label.
    ''' </summary>
    Private Sub InitializeDashboard()

        If HostApplication Is Nothing Then
            Me.usrViewSubGenericDashBoard.Dispose()
        Else
            Try
                ' Reloading here lets an EntityName that arrives after the id reach the preference
                ' store.
                If Me.ComponentID <> String.Empty Then
                    LoadPreferences()

                End If
                If Me.usrViewSubGenericDashBoard Is Nothing Then
                    If Me.EntityName = String.Empty Then
                        Exit Sub
                    End If

                    If CustomSubEntity.GetEntityManager(Me.HostFramework, Me.EntityName) Is Nothing Then
                        Dim lblCustomSubEntityNotAvailable As New Label
                        lblCustomSubEntityNotAvailable.Text = "usrViewGeneric:New: Custom table " + Me.EntityName + " was not found."
                        lblCustomSubEntityNotAvailable.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)

                        lblCustomSubEntityNotAvailable.ForeColor = Color.DarkRed
                        lblCustomSubEntityNotAvailable.BackColor = Color.Transparent
                        lblCustomSubEntityNotAvailable.Name = "lblCustomSubEntityNotAvailable"
                        ' Any label from an earlier call is disposed before the new one is added,
                        ' so only one not-found label stays in Controls.
                        If Me.Controls.ContainsKey(lblCustomSubEntityNotAvailable.Name) Then
                            Me.Controls(lblCustomSubEntityNotAvailable.Name).Dispose()
                        End If
                        Me.Controls.Add(lblCustomSubEntityNotAvailable)
                        lblCustomSubEntityNotAvailable.Dock = DockStyle.Top

                    Else
                        ' Built in dashboard mode on the custom sub-entity table, passing this
                        ' component's Preferences and ComponentID.
                        Me.usrViewSubGenericDashBoard = New usrViewGeneric(Me.HostApplication, Me.HostFramework, GallanexEnumorators.EntityViewMode.Dashboard, GallanexEnumorators.EntityTabMode.UseParentTab, GallanexEnumorators.HostApplicationType.TBS, ACTTableName.Table_Custom_SubEntity, Me.EntityName, Me.Preferences, True, String.Empty, String.Empty, Me.ComponentID)
                        Me.Controls.Add(Me.usrViewSubGenericDashBoard)
                        Me.usrViewSubGenericDashBoard.Dock = DockStyle.Fill
                        ' Bringing the view to the front keeps it above a not-found label left
                        ' from an earlier call.
                        Me.usrViewSubGenericDashBoard.BringToFront()


                    End If


                End If
            Catch ex As Exception
                LogError.Write(ex, "DashboardComponentDITPivotGrid:InitializeDashboard")
            End Try

        End If
    End Sub


End Class
