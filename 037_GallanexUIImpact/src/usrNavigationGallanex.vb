' A user control hosted in Act that shows, on tabs, a grid of past lookups, a second data grid and
' a grid of favorite lookups. The constructor stores the host application and framework and builds
' a preferences object rooted under the user's Documents folder. It then builds empty in-memory
' tables for lookup rows and sort-order rows, saves the designer grid layout as a base layout,
' loads saved grid layouts, restores the remembered tab and tab strip alignment, wires grid
' events, and focuses the grid on the chosen tab. Each stage sits in its own Try block, so a
' failure is logged and later blocks still run; inside the last block, though, a layout failure
' skips everything after it.
Imports System.ComponentModel
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Toolkit

Partial Public Class usrNavigationGallanex : Inherits System.Windows.Forms.UserControl

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework

    Dim SrtOrder As Janus.Windows.GridEX.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending
    Dim AryFilesLookupRules As ArrayList
    Dim oDSFilesACTLookups As New Rules
    Dim oDSFilesCLPLookups As New Rules
    Dim oDSFilesLookupLists As New Rules
    Dim oDSLookups As New DataSet
    Dim oDSFavorites As New DataSet
    Dim oDSSortOrder As New DataSet
    Dim currentLookup As Act.Framework.Lookups.ContactLookup
    Private AssemblyInfo As New AssemblyInfoEx
    Private Preferences As Preferences_View

    Private SwitchTheLookupManager As Boolean = True

    ''' <summary>
    ''' Every file path below is built from Preferences.PreferenceFolder, so these properties can
    ''' only be read after the constructor has assigned Preferences.
    ''' </summary>
    ReadOnly Property xmlFileNameLookupRules
        Get
            Return Preferences.PreferenceFolder & "\LookupRules.xml"
        End Get
    End Property
    ReadOnly Property xmlFileNameContactListsRules
        Get
            Return Preferences.PreferenceFolder & "\ContactListRules.xml"
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other paths, this one is a folder ending in a backslash, so callers append a file
    ''' name directly.
    ''' </summary>
    ReadOnly Property AppLookupFolder
        Get
            Return Preferences.PreferenceFolder & "\Lookups\"
        End Get
    End Property
    ReadOnly Property xmlFileNamePreviousLookups
        Get
            Return Preferences.PreferenceFolder & "\PreviousLookups.xml"
        End Get
    End Property
    ReadOnly Property xmlFileNameFavoriteLookups
        Get
            Return Preferences.PreferenceFolder & "\FavoriteLookups.xml"
        End Get
    End Property
    ReadOnly Property xmlFileNamePreviousSortOrder
        Get
            Return Preferences.PreferenceFolder & "\PreviousSortOrder.xml"
        End Get
    End Property

    ''' <summary>
    ''' InitializeComponent must run first so the grids and tab control exist before layouts, tab
    ''' settings and handlers are applied to them.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework


        ' Add any initialization after the InitializeComponent() call

        Dim PreferencePath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\"
        ' Preferences must be created here, ahead of any use of the preference-folder properties,
        ' because their getters read it.
        Preferences = New Preferences_View(PreferencePath, PreferencePath, "", "", False, "")

        Try
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++
            '   CONTACTS
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++

            Dim dt As New DataTable("Table")
            ' The lookup schema holds a Guid contact id, display strings, a lookup type and a
            ' lookup date, in a table named "Table".
            dt.Columns.Add("CONTACTID", System.Type.GetType("System.Guid"))
            dt.Columns.Add("FULLNAME", System.Type.GetType("System.String"))
            dt.Columns.Add("COMPANYNAME", System.Type.GetType("System.String"))
            dt.Columns.Add("DISPLAYNAME", System.Type.GetType("System.String"))
            dt.Columns.Add("DISPLAYTIME", System.Type.GetType("System.String"))
            dt.Columns.Add("LookupType", System.Type.GetType("System.String"))
            dt.Columns.Add("LookupDate", System.Type.GetType("System.DateTime"))

            oDSLookups.Tables.Add(dt)
            ' AcceptChanges marks the empty schema as the unchanged baseline before any rows are
            ' added.
            oDSLookups.AcceptChanges()
        Catch ex As Exception
            LogError.Write(ex, "TheLookupManager:LookupsDataset:New")
        End Try
        Try
            ' Clone copies the tables and columns but no rows, so favorites get the same columns
            ' as lookups and start empty; if the block above failed, the clone has no table.
            oDSFavorites = oDSLookups.Clone
        Catch ex As Exception
            LogError.Write(ex, "TheLookupManager:oDSFavorites:Clone")
        End Try

        Try
            ' The sort-order table holds ORDER and FIELD as string pairs.
            Dim dt2 As New DataTable("Table")
            dt2.Columns.Add("ORDER", System.Type.GetType("System.String"))
            dt2.Columns.Add("FIELD", System.Type.GetType("System.String"))
            oDSSortOrder.Tables.Add(dt2)
            oDSSortOrder.AcceptChanges()
        Catch ex As Exception
            LogError.Write(ex, "TheLookupManager:LookupsDataset:New")
        End Try

        Try
            '++++++++++++++++++++++++++++++++++++++++++++++++++++
            'Set the base layout
            '++++++++++++++++++++++++++++++++++++++++++++++++++++
            GridExFunctions.GridExSaveLayouts(Preferences.PreferenceFolder & "\BaseLayout.Layout", GridEX_Lookups, Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Runtime)


            '++++++++++++++++++++++++++++++++++++++++++++++++++++
            'Read Previous Lookups Layout
            '++++++++++++++++++++++++++++++++++++++++++++++++++++
            GridExFunctions.GridExLoadLayouts(Preferences.PreferenceFolder & "\PreviousLookups.Layout", "", GridEX_Lookups, Me.HostFramework)
            ' Each grid loads its layout from its own file under the preference folder.
            GridExFunctions.GridExLoadLayouts(Preferences.PreferenceFolder & "\FavoriteLookups.Layout", "", GridEX_Favorites, Me.HostFramework)

            Try
                ' Any exception from reading or applying the stored index is swallowed, so the tab
                ' keeps its designer value.
                UiTab1.SelectedIndex() = Preferences.GetValue("RememberLookupTabNumber")
            Catch ex As Exception

            End Try

            Try
                ' ToUpper makes the match case-insensitive, so "left" selects Left; any other text
                ' matches no case and leaves the alignment as it was, and a missing value throws
                ' on ToUpper and is logged.
                Dim RememberTheLookupTabPlacement As String = Preferences.GetValue("RememberLookupTabPlacement").ToUpper
                Select Case RememberTheLookupTabPlacement
                    Case "TOP"
                        UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Top
                    Case "BOTTOM"
                        UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Bottom
                    Case "LEFT"
                        UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Left
                    Case "RIGHT"
                        UiTab1.TabStripAlignment = Janus.Windows.UI.Tab.TabStripAlignment.Right
                End Select
            Catch ex As Exception
                LogError.Write(ex, "frmMore:New:RememberLookupTabPlacement")
            End Try

            ' Only the lookups and favorites grids get selection and double-click handlers here;
            ' GridEX_FilesDataRules gets none.
            AddHandler GridEX_Lookups.SelectionChanged, AddressOf GridEX_Lookups_SelectionChanged
            AddHandler GridEX_Favorites.SelectionChanged, AddressOf GridEX_Favorites_SelectionChanged
            AddHandler GridEX_Lookups.DoubleClick, AddressOf GridEX_Lookups_DoubleClick
            AddHandler GridEX_Favorites.DoubleClick, AddressOf GridEX_Favorites_DoubleClick

            ' Index 0 focuses the lookups grid, 1 the data-rules grid and 2 the favorites grid;
            ' any other index focuses nothing.
            Select Case UiTab1.SelectedIndex
                Case 0
                    GridEX_Lookups.Focus()
                Case 1
                    GridEX_FilesDataRules.Focus()
                Case 2
                    GridEX_Favorites.Focus()
            End Select
        Catch ex As Exception
            LogError.Write(ex, "frmMore:New")
        End Try




    End Sub

#Region ".Designer.vb"

    ''' <summary>
    ''' The designer container is disposed only when disposing is True, that is, on an explicit
    ''' Dispose rather than from a finalizer; the base control is disposed in both cases.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Designer-created controls are declared WithEvents, so they can also be wired with Handles
    ''' clauses alongside the AddHandler calls in the constructor.
    ''' </summary>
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

End Class
