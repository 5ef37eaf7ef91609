' Builds the lookup navigation control. The constructor subscribes to the host application's
' record-change, logon and sub-entity form events and styles three grids. It then creates empty
' in-memory tables for lookups, favorites and sort order, restores saved grid layouts and reopens
' the panel stored in preferences. Dispose removes the same subscriptions and writes the Previous
' and Favorites layouts back to the preference folder, so each construction reads the layout files
' saved by the last disposal. SetPreferences replaces the preferences object, which changes the
' folder Dispose later saves into.
Imports System.ComponentModel

Imports Act.Framework.Base

Imports Act.Shared.Utilities
Imports Act.Data.Utilities
Imports Act.UI.Controls
Imports Act.Framework.Security
Imports Act.Framework.Utilities
Imports Act.Framework.Generic.PublicConstants
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Shared.Collections
Imports Act.Framework.General
Imports Act.Framework.Messages
Imports Act.Framework.Imports

Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI

Imports Gallanex.Common.GridEx.GridExFunctions

Imports DevExpress
Imports DevExpress.XtraEditors


Imports Gallanex.Common.Classes.frmSubEntityItemEditGallanex
Imports Gallanex.Common.Classes.frmSubEntityItemListGallanex
Imports Gallanex.Common.Utilities.UserMessages
Imports Gallanex.Common.GridEx

Imports Gallanex.UI.Impact.Calendar
Imports Act.UI
Imports Gallanex.Common.Hook
Imports DevExpress.Utils

Partial Public Class usrNavLookup
    Inherits System.Windows.Forms.UserControl

    Private AskUserToRestartACT As Boolean = True
    Private IsWindowsTouchScroll As Boolean = False
    Private SrtOrder As Janus.Windows.GridEX.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
    ''' <summary>
    ''' Stays Previous when the remembered panel preference matches none of the three names, because
    ''' the fallback branches in the constructor never assign it.
    ''' </summary>
    Private CurrentPanelName As PanelName = PanelName.Previous
    ''' <summary>
    ''' The three rule sets start empty.
    ''' </summary>
    Private oDSFilesACTLookups As Rules = New Rules
    Private oDSFilesCLPLookups As Rules = New Rules
    Private oDSFilesLookupLists As Rules = New Rules
    ''' <summary>
    ''' Holds one table named Table whose columns the constructor defines; the favorites dataset is
    ''' cloned from it, so both share one schema.
    ''' </summary>
    Private oDSLookups As DataSet = New DataSet
    Private oDSFavorites As DataSet = New DataSet
    Private oDSSortOrder As DataSet = New DataSet
    Private CultureDistanceUnit As DistanceUnit = DistanceUnit.Miles
    Private SwitchTheLookupManager As Boolean = True

    Public Sub New(HostApplication As Act.UI.ActApplication, HostFramework As Act.Framework.ActFramework, Preferences As Gallanex.Common.Classes.Preferences_Impact, ImpactforACT As ImpactforACT)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.ImpactforACT = ImpactforACT

        ' Each subscription here has a matching RemoveHandler in Dispose; a handler added here
        ' without one there would keep the host application holding a reference to this control
        ' after disposal.
        AddHandler HostApplication.CurrentContactChanged, New System.EventHandler(AddressOf LookupManager_CurrentContactChanged)
        AddHandler HostApplication.CurrentCompanyChanged, New System.EventHandler(AddressOf LookupManager_CurrentCompanyChanged)
        AddHandler HostApplication.CurrentGroupChanged, New System.EventHandler(AddressOf LookupManager_CurrentGroupChanged)
        AddHandler HostApplication.CurrentOpportunityChanged, New System.EventHandler(AddressOf Me.LookupManager_CurrentOpportunityChanged)
        AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, New frmSubEntityItemEditGallanex.CustomSubEntityUIEventHandler(AddressOf LookupManager_frmSubEntityItemEditGallanexOpen)
        AddHandler HostApplication.AfterLogon, AddressOf AfterLogon_PrefsChanged

        ' Radius is styled again after layouts load, since only Previous and Favorites go through
        ' the layout load that could change their appearance.
        GridExSetDefaultStyleAOS(GridEX_Previous)
        GridExSetDefaultStyleAOS(GridEX_Favorites)
        GridExSetDefaultStyleAOS(GridEX_Radius)

        ' Each setup step has its own Try, so a failure is logged and the later steps still run;
        ' the favorites clone below copies whatever columns were added before any failure.
        Try
            ' --- Initialization of the NavigationLookups Dataset

            Dim oTable As DataTable
            oTable = New DataTable("Table")

            oTable.Columns.Add("ENTITYID", System.Type.GetType("System.Guid"))
            oTable.Columns.Add("FULLNAME", System.Type.GetType("System.String"))
            oTable.Columns.Add("COMPANYNAME", System.Type.GetType("System.String"))
            oTable.Columns.Add("PHONE", System.Type.GetType("System.String"))
            oTable.Columns.Add("DISPLAYNAME", System.Type.GetType("System.String"))
            oTable.Columns.Add("DISPLAYTIME", System.Type.GetType("System.String"))
            oTable.Columns.Add("LOOKUPTYPE", System.Type.GetType("System.String"))
            ' COLORINLIST is the only integer column; ENTITYID is a Guid and LOOKUPDATE a
            ' DateTime, the rest are strings.
            oTable.Columns.Add("COLORINLIST", System.Type.GetType("System.Int32"))
            oTable.Columns.Add("LOOKUPDATE", System.Type.GetType("System.DateTime"))
            oDSLookups.Tables.Add(oTable)
            oDSLookups.AcceptChanges()
        Catch ex As Exception
            LogError.Write(ex, "TheLookupManager:LookupsDataset:New")
        End Try

        Try
            ' Clone copies the table and column definitions without rows, so favorites start empty
            ' with the lookup schema, replacing the blank DataSet the field was initialised with.
            oDSFavorites = oDSLookups.Clone
        Catch ex As Exception
            LogError.Write(ex, "TheLookupManager:oDSFavorites:Clone")
        End Try

        Try
            Dim oTable As DataTable
            oTable = New DataTable("Table")

            ' Each sort order row pairs an ORDER value with a FIELD name, both held as text.
            oTable.Columns.Add("ORDER", System.Type.GetType("System.String"))
            oTable.Columns.Add("FIELD", System.Type.GetType("System.String"))
            oDSSortOrder.Tables.Add(oTable)
            oDSSortOrder.AcceptChanges()
        Catch ex As Exception
            LogError.Write(ex, "TheLookupManager:LookupsDataset:New")
        End Try

        Try
            ' --- Retrieval of the user's Layout (if available).

            GridExSaveLayouts(Preferences.PreferenceFolder & "\" & "BasePrevious.Layout", GridEX_Previous)
            GridExSaveLayouts(Preferences.PreferenceFolder & "\" & "BaseFavorite.Layout", GridEX_Favorites)

            GridExLoadLayouts(Preferences.PreferenceFolder & "\" & "PreviousLookups.Layout", Preferences.PreferenceFolder & "\" & "BasePrevious.Layout", GridEX_Previous, HostFramework, DefaultStyleType.AOSStyle)
            GridExLoadLayouts(Preferences.PreferenceFolder & "\" & "FavoriteLookups.Layout", Preferences.PreferenceFolder & "\" & "BaseFavorite.Layout", GridEX_Favorites, HostFramework, DefaultStyleType.AOSStyle)

            GridExSetDefaultStyleAOS(GridEX_Radius)

            ' Sort keys from the loaded layout are cleared, so the previous list always opens with
            ' the newest lookup date first.
            GridEX_Previous.RootTable.SortKeys.Clear()
            GridEX_Previous.RootTable.SortKeys.Add(New GridEXSortKey(Me.GridEX_Previous.RootTable.Columns("LookupDate"), Janus.Windows.GridEX.SortOrder.Descending))

            ' Any error in this block is swallowed; the same panel choice is repeated below
            ' outside it.
            Try
                pnlPrevious.Dock = DockStyle.Fill
                pnlFavorites.Dock = DockStyle.Fill
                pnlRadius.Dock = DockStyle.Fill
                ' The comparison is exact. For example, "Radius" brings the radius panel forward
                ' and sets CurrentPanelName to Radius, while an empty or unknown value shows
                ' Previous.
                Dim currentpanelstring As String = Me.Preferences.GetValue("RememberLookupTabPanel")
                If currentpanelstring = "Previous" Then
                    pnlPrevious.BringToFront()
                    CurrentPanelName = PanelName.Previous
                ElseIf currentpanelstring = "Favorites" Then
                    pnlFavorites.BringToFront()
                    CurrentPanelName = PanelName.Favorites
                ElseIf currentpanelstring = "Radius" Then
                    pnlRadius.BringToFront()
                    CurrentPanelName = PanelName.Radius
                Else
                    pnlPrevious.BringToFront()
                End If
            Catch ex As Exception
            End Try


            ' Selection and double-click handlers are attached only after the layouts are loaded.
            AddHandler GridEX_Previous.SelectionChanged, AddressOf GridEX_Previous_SelectionChanged
            AddHandler GridEX_Favorites.SelectionChanged, AddressOf GridEX_Favorites_SelectionChanged
            AddHandler GridEX_Previous.DoubleClick, AddressOf GridEX_Previous_DoubleClick
            AddHandler GridEX_Favorites.DoubleClick, AddressOf GridEX_Favorites_DoubleClick

            ' The stored panel is read and applied again here, so the panel choice still takes
            ' effect if the inner block threw. When that block succeeded, this gives the same
            ' result.
            Dim currentpanel As String = Me.Preferences.GetValue("RememberLookupTabPanel")
            If currentpanel = "Previous" Then
                pnlPrevious.BringToFront()
                CurrentPanelName = PanelName.Previous
            ElseIf currentpanel = "Favorites" Then
                pnlFavorites.BringToFront()
                CurrentPanelName = PanelName.Favorites
            ElseIf currentpanel = "Radius" Then
                pnlRadius.BringToFront()
                CurrentPanelName = PanelName.Radius
            Else
                pnlPrevious.BringToFront()
            End If

            ' Focus follows CurrentPanelName, so the fallback case focuses the Previous grid.
            Select Case CurrentPanelName
                Case PanelName.Favorites
                    GridEX_Favorites.Focus()
                Case PanelName.Previous
                    GridEX_Previous.Focus()
                Case PanelName.Radius
                    GridEX_Radius.Focus()
            End Select

            ' Ten is the default radius. With no saved preference, ten is also written back as
            ' text.
            uitbarNumberOfUnits.Value = 10
            If Me.Preferences.GetValue("LookupManager.Radius.DistanceUnit") = String.Empty Then
                Me.Preferences.SetValue("LookupManager.Radius.DistanceUnit", CStr(10))
            Else
                ' For example, a stored "25" sets the bar to 25, while a stored "abc" makes CInt
                ' throw, the error is ignored, and the bar keeps 10.
                Try
                    uitbarNumberOfUnits.Value = CInt(Me.Preferences.GetValue("LookupManager.Radius.DistanceUnit"))
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception
            ' An error from any step inside this outer block skips the remaining steps and is
            ' logged here.
            LogError.Write(ex, "frmMore:New")
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the preferences object only; layouts already loaded are not reread, but Dispose
    ''' saves into the new object's folder.
    ''' </summary>
    Friend Sub SetPreferences(Preferences As Gallanex.Common.Classes.Preferences_Impact)
        Me.Preferences = Preferences
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Removing with a newly built delegate works because delegates compare equal when
            ' target and method match.
            RemoveHandler HostApplication.CurrentContactChanged, New System.EventHandler(AddressOf LookupManager_CurrentContactChanged)
            RemoveHandler HostApplication.CurrentCompanyChanged, New System.EventHandler(AddressOf LookupManager_CurrentCompanyChanged)
            RemoveHandler HostApplication.CurrentGroupChanged, New System.EventHandler(AddressOf LookupManager_CurrentGroupChanged)
            RemoveHandler HostApplication.CurrentOpportunityChanged, New System.EventHandler(AddressOf Me.LookupManager_CurrentOpportunityChanged)
            RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, New frmSubEntityItemEditGallanex.CustomSubEntityUIEventHandler(AddressOf LookupManager_frmSubEntityItemEditGallanexOpen)
            RemoveHandler HostApplication.AfterLogon, AddressOf AfterLogon_PrefsChanged
            ' Layouts are saved only when disposing is true, using whichever preferences object is
            ' current at that time.
            GridExSaveLayouts(Preferences.PreferenceFolder & "\" & "PreviousLookups.Layout", Me.GridEX_Previous)
            GridExSaveLayouts(Preferences.PreferenceFolder & "\" & "FavoriteLookups.Layout", Me.GridEX_Favorites)
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base class is disposed whether or not disposing is true.
        MyBase.Dispose(disposing)
    End Sub

#Region "Windows Form Designer generated code"

#End Region

    ''' <summary>
    ''' A class-level Dim declares a private field; it starts at zero.
    ''' </summary>
    Dim CurretnValue As Integer = 0

End Class
