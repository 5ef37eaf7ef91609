' A user control that prepares in-memory tables for previous lookups, favorite lookups and sort
' order, then restores grid layouts and tab settings from a preferences folder under My Documents.
' The constructor does the setup in a fixed order: it stores the host application and framework,
' builds Preferences, defines the lookups table, clones that schema for favorites, defines the
' sort-order table, and then restores layouts, the selected tab, tab placement, event handlers and
' focus. Each step has its own Try block, so a failure is logged and the later steps still run.
' The read-only properties build file paths from Preferences.PreferenceFolder, so they depend on
' Preferences having been set in the constructor.
#Region " Imports "

Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Gridex
Imports Gallanex.Common.Hook
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports System.Data
Imports System.Xml
Imports Act.Framework.Lookups
Imports Gallanex.Common.DbActions


#End Region

Partial Public Class usrNavigationGallanex
    Inherits System.Windows.Forms.UserControl
#Region " Member Variables "

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework

    ''' <summary>
    ''' Starts as ascending.
    ''' </summary>
    Private SrtOrder As Janus.Windows.GridEX.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending

    Private AryFilesLookupRules As ArrayList

    Dim oDSFilesACTLookups As New Rules
    Dim oDSFilesCLPLookups As New Rules
    Dim oDSFilesLookupLists As New Rules


    ''' <summary>
    ''' Holds a single table named "Table", whose seven columns are defined in the constructor.
    ''' </summary>
    Dim oDSLookups As New DataSet
    ''' <summary>
    ''' The constructor replaces this with a clone of oDSLookups. This empty instance stays only if
    ''' the clone throws.
    ''' </summary>
    Dim oDSFavorites As New DataSet

    ''' <summary>
    ''' Receives a table with string columns ORDER and FIELD in the constructor.
    ''' </summary>
    Dim oDSSortOrder As New DataSet

    Private currentLookup As ContactLookup
    Private AssemblyInfo As New AssemblyInfoEx

    Private Preferences As Preferences_View

    Dim SwitchTheLookupManager As Boolean = True

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Builds the datasets and restores saved UI state in a set order. Errors are logged under
    ''' fixed tags instead of being thrown to the caller.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework)

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        ' Both preference arguments below are given this same My Documents based path.
        Dim StartupPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & _
                                        "Gallanex Impact V4" & "\" & _
                                        "\Gallanex.UI.Toolkit\"
        ' Must run before the layout steps and the path properties, because they all read
        ' PreferenceFolder.
        Preferences = New Preferences_View(StartupPath, StartupPath, "", "", False, "")

        Try
            'LookupsDataset
            '-----------------------------------------------------------------------------------------------------------
            Dim dtLookups As DataTable = New DataTable("Table")

            ' Type.GetType with these core type names returns the matching framework types, which
            ' gives each column a typed storage.
            dtLookups.Columns.Add("CONTACTID", System.Type.GetType("System.Guid"))
            dtLookups.Columns.Add("FULLNAME", System.Type.GetType("System.String"))
            dtLookups.Columns.Add("COMPANYNAME", System.Type.GetType("System.String"))
            dtLookups.Columns.Add("DISPLAYNAME", System.Type.GetType("System.String"))
            dtLookups.Columns.Add("DISPLAYTIME", System.Type.GetType("System.String"))
            dtLookups.Columns.Add("LookupType", System.Type.GetType("System.String"))
            dtLookups.Columns.Add("LookupDate", System.Type.GetType("System.DateTime"))

            oDSLookups.Tables.Add(dtLookups)
            ' Nothing has been added yet, so this only leaves the dataset with no pending changes.
            oDSLookups.AcceptChanges()
        Catch ex As Exception
            LogError.Write(ex, "TheLookupManager:LookupsDataset:New")
        End Try

        Try
            ' Clone copies only the structure, so the favorites get the same seven columns with no
            ' rows. If the table creation above failed, the clone has no table either.
            oDSFavorites = oDSLookups.Clone
        Catch ex As Exception
            LogError.Write(ex, "TheLookupManager:oDSFavorites:Clone")
        End Try

        Try
            'LookupsDataset
            Dim dtLookups As DataTable = New DataTable("Table")

            dtLookups.Columns.Add("ORDER", System.Type.GetType("System.String"))
            dtLookups.Columns.Add("FIELD", System.Type.GetType("System.String"))
            oDSSortOrder.Tables.Add(dtLookups)
            oDSSortOrder.AcceptChanges()


        Catch ex As Exception
            LogError.Write(ex, "TheLookupManager:LookupsDataset:New")
        End Try

        Try
            ' The base layout is handled before either stored layout is loaded, so it reflects the
            ' grid as designed and not a restored one.
            GridExFunctions.GridExSaveLayouts(Preferences.PreferenceFolder & "\BaseLayout.Layout", GridEX_Lookups)

            GridExFunctions.GridExLoadLayouts(Preferences.PreferenceFolder & "\PreviousLookups.Layout", "", GridEX_Lookups, HostFramework)
            GridExFunctions.GridExLoadLayouts(Preferences.PreferenceFolder & "\FavoriteLookups.Layout", "", GridEX_Favorites, HostFramework)

            Try
                ' The empty Catch means that a missing stored value, or one that cannot convert to
                ' an index, leaves the designer's selected tab in place.
                UiTab1.SelectedIndex = Preferences.GetValue("RememberLookupTabNumber")
            Catch ex As Exception

            End Try

            Try
                ' ToUpper makes the match ignore case, so "bottom" selects Bottom. A value outside
                ' the four cases leaves the alignment unchanged. A Nothing value throws here and
                ' is logged.
                Dim sCurrentTabStrip As String = Preferences.GetValue("RememberLookupTabPlacement").ToUpper

                If (sCurrentTabStrip = "TOP") Then
                    Me.UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Top
                ElseIf (sCurrentTabStrip = "BOTTOM") Then
                    Me.UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Bottom
                ElseIf (sCurrentTabStrip = "LEFT") Then
                    Me.UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Left
                ElseIf (sCurrentTabStrip = "RIGHT") Then
                    Me.UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Right
                End If
            Catch ex As Exception
                LogError.Write(ex, "frmMore:New:RememberLookupTabPlacement")
            End Try

            ' The handlers are attached at run time, after the layouts are loaded. Both grids
            ' share the same pattern of selection and double-click handling.
            AddHandler GridEX_Lookups.SelectionChanged, AddressOf GridEX_Lookups_SelectionChanged
            AddHandler GridEX_Favorites.SelectionChanged, AddressOf GridEX_Favorites_SelectionChanged

            AddHandler GridEX_Lookups.DoubleClick, AddressOf GridEX_Lookups_DoubleClick
            AddHandler GridEX_Favorites.DoubleClick, AddressOf GridEX_Favorites_DoubleClick

            ' Focus follows the restored tab: 0 goes to the lookups grid, 1 to the data-rules grid
            ' and 2 to the favorites grid. Any other index leaves focus where it is.
            Select Case UiTab1.SelectedIndex
                Case 0 : Me.GridEX_Lookups.Focus()
                Case 1 : Me.GridEX_FilesDataRules.Focus()
                Case 2 : Me.GridEX_Favorites.Focus()
            End Select

        Catch ex As Exception
            LogError.Write(ex, "frmMore:New")
        End Try
    End Sub

#End Region

#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit Dispose call. During finalization only the
        ' base class cleanup runs.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GridEX_Lookups As Janus.Windows.GridEX.GridEX
    Friend WithEvents UiTab1 As Janus.Windows.UI.Tab.UITab
    Friend WithEvents UiTPLookups As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiTPQueries As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents GridEX_FilesDataRules As Janus.Windows.GridEX.GridEX
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents UiTPFavorites As Janus.Windows.UI.Tab.UITabPage
    Friend WithEvents UiCommandManager1 As Janus.Windows.UI.CommandBars.UICommandManager
    Friend WithEvents mnuFavorites_Add1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuFavorites_Remove1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents Separator1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents mnuRemoveAll1 As Janus.Windows.UI.CommandBars.UICommand
    Friend WithEvents UiContextMenu As Janus.Windows.UI.CommandBars.UIContextMenu
    Friend WithEvents TopRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents BottomRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents LeftRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents RightRebar1 As Janus.Windows.UI.CommandBars.UIRebar
    Friend WithEvents mnuGrid_Add As Janus.Windows.UI.CommandBars.UICommand

#End Region

#Region "Properties"


    ''' <summary>
    ''' These properties have no declared type, so they return Object. Each one appends a fixed file
    ''' name to PreferenceFolder.
    ''' </summary>
    Public ReadOnly Property xmlFileNameLookupRules()
        Get
            Return Me.Preferences.PreferenceFolder & "\LookupRules.xml"
        End Get
    End Property

    ''' <summary>
    ''' Sits next to the lookup rules file in the same folder.
    ''' </summary>
    Public ReadOnly Property xmlFileNameContactListsRules()
        Get
            Return Me.Preferences.PreferenceFolder & "\ContactListRules.xml"
        End Get
    End Property


    ''' <summary>
    ''' Ends with a backslash so callers can append a file name directly.
    ''' </summary>
    Public ReadOnly Property AppLookupFolder()
        Get
            Return Me.Preferences.PreferenceFolder & "\Lookups\"
        End Get
    End Property

    ''' <summary>
    ''' Previous lookups data file, stored beside the PreviousLookups.Layout grid layout that the
    ''' constructor loads.
    ''' </summary>
    Public ReadOnly Property xmlFileNamePreviousLookups()
        Get
            Return Me.Preferences.PreferenceFolder & "\PreviousLookups.xml"
        End Get
    End Property


    ''' <summary>
    ''' Favorite lookups data file, stored beside the FavoriteLookups.Layout grid layout.
    ''' </summary>
    Public ReadOnly Property xmlFileNameFavoriteLookups()
        Get
            Return Me.Preferences.PreferenceFolder & "\FavoriteLookups.xml"
        End Get
    End Property

    ''' <summary>
    ''' Persisted location for the ORDER and FIELD rows that oDSSortOrder is shaped to hold.
    ''' </summary>
    Public ReadOnly Property xmlFileNamePreviousSortOrder()
        Get
            Return Me.Preferences.PreferenceFolder & "\PreviousSortOrder.xml"
        End Get
    End Property


#End Region

End Class
