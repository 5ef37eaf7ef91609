' Builds filter WHERE fragments for the host table, picks which layout files a generic entity grid
' loads and saves, and maps grid rows back to custom sub-entity objects. These members share
' state: EntityName, EntityViewMode, EntityTabMode, HostTableName, EntityManager and the
' Preferences store. EntityName comes from EntityManager when one is set. It feeds the layout
' keys, the column keys and the record GUID column that GetCustomSubEntity reads.
' GetCustomSubEntityList depends on GetCustomSubEntity for each record row. Failures are logged
' through LogError.Write and the member returns Nothing rather than raising.
Imports System.IO
Imports Act.Framework
Imports Act.Shared.ContentLookup
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Toolkit.Windows
Imports Gallanex.Common.Utilities

Imports Act.Framework.Contacts
Imports Act.Framework.Events
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.Occurrences
Imports Act.Shared

Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.GridEX.Export

Imports Gallanex.Common.Classes.CustomSubEntity
Imports Gallanex.Common.Classes.CustomActivity
Imports Gallanex.Common.Classes.ACTData

Imports Act.Framework.CustomEntities
Imports System.ComponentModel

Imports Janus.Windows.UI.CommandBars
Imports Act.Shared.Database.CustomDb
Imports Act.Shared.ListStatistic
Imports Specialized = System.Collections.Specialized
Imports Act.Shared.Database
Imports Action = System.Action
Imports Gallanex.Common.Classes.CustomSubEntityGallanex
Imports Act.Shared.Compatibility
Imports Act.UI
Imports Gallanex.Common.Utilities.lazyManyCheckBoxEditControl
Imports Gallanex.Common.Toolkit.Persistence
Imports Gallanex.Common.Utilities.ListView
Imports Janus.Windows.CalendarCombo
Imports System.Text.RegularExpressions
Imports Janus.Windows
Imports Gallanex.Common.Reporting
Imports ACTContainersCsla
Imports Gallanex.UI.Mail
Imports Gallanex.Common.WebService
Imports DevExpress.XtraCharts
Imports System.Net.Mail
Imports Microsoft.Win32.TaskScheduler
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.UI
Imports Gallanex.Common.Toolkit
Imports Act.UI.Core
Imports Gallanex.Common.ImportEngine.ImportEngineBuilder
Imports Gallanex.Common.Dashboards
Imports DevExpress.XtraCharts.Native
Imports DevExpress.LookAndFeel
Imports Janus.Data
Imports DevExpress.XtraRichEdit.Keyboard
Imports System.Data
Imports Gallanex.Common.Views.PartialClasses.Dashboard
Imports System.Globalization.CultureInfo
Imports System.Security.Cryptography
Imports Gallanex.Common.Views.PartialClasses
Imports Act.Shared.Compatibility.Utility
Imports Act.Framework.Notes

Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors

Imports DevExpress.XtraGauges
Imports DevExpress.XtraReports.UI
Imports DevExpress.Printing.Core.PdfExport.Metafile
Imports DevExpress.XtraEditors.ViewInfo
Imports DevComponents.UI
Imports DevExpress.Utils
Partial Public Class usrViewGeneric
    Inherits UserControl

#Region "CurrentPlugIn"

#End Region
#Region "Custom Entity"


#End Region

#Region "Custom Filterpanel Where String"
    ''' <summary>
    ''' Combines the lookup clause of the host table with the clause from the filter panels. Table
    ''' names with no branch, or a branch that never returns, leave the getter without a Return, so
    ''' callers get Nothing rather than String.Empty.
    ''' </summary>
    Private ReadOnly Property GetWhereStringFromUI(CurrentHostTableName As ACTData.ACTTableName) As String
        Get
            ' An exception in any lookup or panel conversion is logged, and the getter then yields
            ' Nothing.
            Try
                Select Case CurrentHostTableName
                    Case ACTTableName.None
                    ' For the calendar host the panel clause is kept, except in one case: a list
                    ' view inside a Contact host.
                    Case ACTTableName.ContactCalendar
                        Dim strConverted As String = GetWhereStringfromFilterPanels()

                        Select Case EntityViewMode
                            Case EntityViewMode.TabView
                            Case EntityViewMode.ListView
                                Select Case HostTableName
                                    Case ACTData.ACTTableName.Contact
                                        ' In that case the panel clause is discarded and replaced
                                        ' by a filter on the current contact's ID. Any panel
                                        ' criteria are therefore ignored in this combination, and
                                        ' CurrentContact must be set.
                                        strConverted = " (CONTACT_ACTIVITY.CONTACTID = '" & HostApplication.ApplicationState.CurrentContact.ID.ToString & "')"
                                    Case Else

                                End Select
                            Case EntityViewMode.Detail
                        End Select

                        ' TabView and Detail return the panel clause unchanged.
                        Return strConverted

                    ' GroupCalendar, Document, Project, Event, LookUpTable, UserDefinedLookup and
                    ' Home have no branch that builds a clause, so they yield Nothing.
                    Case ACTData.ACTTableName.GroupCalendar

                    Case ACTData.ACTTableName.Company
                        ' The Company, Contact, Group and Opportunity branches follow one pattern:
                        ' return whichever side is non-empty, or join both with AND. For example,
                        ' lookup "A" with panel "B" gives "A AND B".
                        Dim strCompanyLookup As String = ConvertCompanyLookupToString()
                        Dim StrCustomPanels As String = GetWhereStringfromFilterPanels()
                        If strCompanyLookup = String.Empty And StrCustomPanels = String.Empty Then
                            Return String.Empty
                        ElseIf strCompanyLookup <> String.Empty And StrCustomPanels = String.Empty Then
                            Return strCompanyLookup
                        ElseIf strCompanyLookup = String.Empty And StrCustomPanels <> String.Empty Then
                            Return StrCustomPanels
                        ElseIf strCompanyLookup <> String.Empty And StrCustomPanels <> String.Empty Then
                            ' No parentheses are added around either side, so each fragment must
                            ' already be grouped if it contains OR.
                            Return strCompanyLookup & " AND " & StrCustomPanels
                        Else
                            Return String.Empty
                        End If


                    Case ACTData.ACTTableName.Contact

                        ' Same combination rule as the Company branch, with the contact lookup as
                        ' the left operand.
                        Dim strContactLookup As String = ConvertContactLookupToString()
                        Dim StrCustomPanels As String = GetWhereStringfromFilterPanels()
                        If strContactLookup = String.Empty And StrCustomPanels = String.Empty Then
                            Return String.Empty
                        ElseIf strContactLookup <> String.Empty And StrCustomPanels = String.Empty Then
                            Return strContactLookup
                        ElseIf strContactLookup = String.Empty And StrCustomPanels <> String.Empty Then
                            Return StrCustomPanels
                        ElseIf strContactLookup <> String.Empty And StrCustomPanels <> String.Empty Then
                            Return strContactLookup & " AND " & StrCustomPanels
                        Else
                            Return String.Empty
                        End If


                    Case ACTData.ACTTableName.Document
                    Case ACTData.ACTTableName.Project
                    Case ACTData.ACTTableName.Event

                    Case ACTData.ACTTableName.Group

                        ' Same combination rule, with the group lookup as the left operand.
                        Dim strGroupLookup As String = ConvertGroupLookupToString()
                        Dim StrCustomPanels As String = GetWhereStringfromFilterPanels()
                        If strGroupLookup = String.Empty And StrCustomPanels = String.Empty Then
                            Return String.Empty
                        ElseIf strGroupLookup <> String.Empty And StrCustomPanels = String.Empty Then
                            Return strGroupLookup
                        ElseIf strGroupLookup = String.Empty And StrCustomPanels <> String.Empty Then
                            Return StrCustomPanels
                        ElseIf strGroupLookup <> String.Empty And StrCustomPanels <> String.Empty Then
                            Return strGroupLookup & " AND " & StrCustomPanels
                        Else
                            Return String.Empty
                        End If

                    Case ACTData.ACTTableName.LookUpTable
                    Case ACTData.ACTTableName.UserDefinedLookup

                    Case ACTData.ACTTableName.Opportunity
                        ' Same combination rule, with the opportunity lookup as the left operand.
                        Dim strOpportunityLookup As String = ConvertOpportunityLookupToString()
                        Dim StrCustomPanels As String = GetWhereStringfromFilterPanels()
                        If strOpportunityLookup = String.Empty And StrCustomPanels = String.Empty Then
                            Return String.Empty
                        ElseIf strOpportunityLookup <> String.Empty And StrCustomPanels = String.Empty Then
                            Return strOpportunityLookup
                        ElseIf strOpportunityLookup = String.Empty And StrCustomPanels <> String.Empty Then
                            Return StrCustomPanels
                        ElseIf strOpportunityLookup <> String.Empty And StrCustomPanels <> String.Empty Then
                            Return strOpportunityLookup & " AND " & StrCustomPanels
                        Else
                            Return String.Empty
                        End If

                    Case ACTData.ACTTableName.Home

                End Select
            Catch ex As Exception
                ' The logged tag identifies this getter, and the result is Nothing after a logged
                ' failure.
                LogError.Write(ex, "GetWhereStringFromUI")
            End Try

        End Get
    End Property

#End Region

#Region "Enums.."

#Region "Enums"

    ''' <summary>
    ''' Ensures a layout file exists at the given path and returns whether it does. It tries three
    ''' sources in order: the file already present, a copy of the shared default, and then a
    ''' DesignerShell for entity types outside the five built-in tables.
    ''' </summary>
    Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileNameAndPath As String) As Boolean
        Try
            ' An existing file is used as is and is never overwritten by the default.
            If File.Exists(CurrentLayoutFileNameAndPath) Then Return True

            ' The shared default layout is named after the entity with a .dly extension in the
            ' shared preference folder. For example, an entity "Projects" gives "Projects.dly".
            Dim DefaultLayout As String = Preferences.PreferenceFolderShared + EntityName + ".dly"
            ' File.Copy is only reached when the target is missing, so it does not hit an
            ' existing-file error.
            If Not File.Exists(CurrentLayoutFileNameAndPath) And File.Exists(DefaultLayout) Then
                File.Copy(DefaultLayout, CurrentLayoutFileNameAndPath)
            End If

            If Not File.Exists(CurrentLayoutFileNameAndPath) Then
                ' Company, Contact, Group, Opportunity and Project hosts get no designer step. If
                ' neither the file nor the default exists for them, the function returns False.
                Select Case HostTableName
                    Case ACTTableName.Company
                    Case ACTTableName.Contact
                    Case ACTTableName.Group
                    Case ACTTableName.Opportunity
                    Case ACTTableName.Project
                    Case Else
                        ' The shell is built with the target path, a new Form, the entity
                        ' descriptor and two True flags. The reference is then dropped, and
                        ' existence is rechecked below.
                        Dim DesignerShell As New Gallanex.UI.Designer.DesignerShell(CurrentLayoutFileNameAndPath, New Form, HostTableName, EntityName, HostApplication, HostFramework, GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
                        DesignerShell = Nothing
                End Select
            End If

            If File.Exists(CurrentLayoutFileNameAndPath) Then Return True

        Catch ex As Exception
            LogError.Write(ex, "CurrentlayoutFileExists")
        End Try

        ' Reached after an exception or when every source failed. The return value always reflects
        ' the file system at this point.
        Return File.Exists(CurrentLayoutFileNameAndPath)
    End Function
    ''' <summary>
    ''' Builds the full path of the grid layout file from the preference folder and the current
    ''' layout file name.
    ''' </summary>
    Public ReadOnly Property CurrentDetailsLayoutFileNameAndPath As String
        Get

            Dim _CurrentDetailsLayoutFileNameAndPath As String = String.Empty
            If Preferences.SharedPreferences Then
                ' With shared preferences, the splitter mode chooses between the both-view and
                ' list-view name properties. These resolve to the same keys except when
                ' EntityViewMode is outside TabView, Detail, ListView and Component.
                If SplitContainerGetViewMode() = SplitterMode.BothView Then
                    _CurrentDetailsLayoutFileNameAndPath = PreferencesEntity.PreferenceFolderShared + CurrentGridExLayoutFileNameBothView
                Else
                    _CurrentDetailsLayoutFileNameAndPath = PreferencesEntity.PreferenceFolderShared + CurrentGridExLayoutFileNameListView
                End If
            Else
                ' Local preferences always use the list-view name, under a folder specific to the
                ' entity.
                _CurrentDetailsLayoutFileNameAndPath = Preferences.PreferenceFolderLocal(EntityName) + CurrentGridExLayoutFileNameListView
            End If

            Return _CurrentDetailsLayoutFileNameAndPath
        End Get
    End Property

    ''' <summary>
    ''' Maps the current view mode, and for tab views the tab mode, to a key under which Preferences
    ''' stores the details layout name for this entity. The getter and setter use the same mapping,
    ''' so a value written in one mode is read back in that mode.
    ''' </summary>
    Public Property CurrentDetailsLayoutFileName As String 'Should only be set when the layout is changed or the entityview changes.

        Get
            Select Case EntityViewMode
                Case EntityViewMode.TabView
                    ' OpportunityView uses the plural key "OpportunitiesView". Any tab mode not
                    ' listed shares the "GroupsView" key.
                    Select Case EntityTabMode
                        Case EntityTabMode.CompanyView
                            Return Preferences.CurrentDetailsLayoutFileName(EntityName, "CompanyView")
                        Case EntityTabMode.ContactView
                            Return Preferences.CurrentDetailsLayoutFileName(EntityName, "ContactView")
                        Case EntityTabMode.GroupsView
                            Return Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView")
                        Case EntityTabMode.OpportunityView
                            Return Preferences.CurrentDetailsLayoutFileName(EntityName, "OpportunitiesView")
                        Case Else

                            Return Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView")

                    End Select

                ' Detail and ListView share the "ListView" key, so changing the layout in one also
                ' changes it for the other.
                Case EntityViewMode.Detail
                    'Return detailspanel view
                    Return Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView")
                Case EntityViewMode.ListView
                    'Return listpanel view
                    Return Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView")
            End Select
            ' Component and any other view mode fall through to the "ListView" key here.
            Return Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView")
        End Get
        Set(Value As String)

            ' Must stay in step with the getter's mapping, or a saved name would be written under
            ' a key the getter never reads.
            Select Case EntityViewMode

                Case EntityViewMode.TabView
                    Select Case EntityTabMode
                        Case EntityTabMode.CompanyView
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "CompanyView") = Value


                        Case EntityTabMode.ContactView
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "ContactView") = Value


                        Case EntityTabMode.GroupsView
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView") = Value


                        Case EntityTabMode.OpportunityView
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "OpportunitiesView") = Value

                        Case Else
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView") = Value
                    End Select
                Case EntityViewMode.Detail
                    Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView") = Value
                Case EntityViewMode.ListView
                    Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView") = Value
                Case Else
                    Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView") = Value
            End Select

        End Set
    End Property 'Tabview Contact Candidates Etc.], Relateview[Projects], Occurrenceview!! [activity, attachment, notes etc.]

    ''' <summary>
    ''' Grid layout file name for the list view, keyed like the details name. It adds a "Component"
    ''' key and a per-dashboard key for view modes outside the listed ones.
    ''' </summary>
    Public Property CurrentGridExLayoutFileNameListView As String 'Should only be set when the layout is changed or the entityview changes.

        Get
            Select Case EntityViewMode
                Case EntityViewMode.TabView
                    Select Case EntityTabMode
                        Case EntityTabMode.CompanyView
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView")
                        Case EntityTabMode.ContactView
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView")
                        Case EntityTabMode.GroupsView
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
                        Case EntityTabMode.OpportunityView
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView")
                        Case Else

                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")

                    End Select

                Case EntityViewMode.Detail
                    'Return detailspanel view
                    Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                Case EntityViewMode.ListView
                    'Return listpanel view
                    Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                ' Component views keep a separate grid layout from the list view of the same
                ' entity.
                Case EntityViewMode.Component
                    'Return listpanel view

                    Return Preferences.CurrentGridExLayoutFileName(EntityName, "Component")


                ' For any other view mode, dashboard grids can keep their layout under
                ' UniquePreferenceFolderName. This lets several dashboard grids of one entity each
                ' keep their own layout.
                Case Else
                    Try
                        'If this is a dashboard Grid then the uniquepreferencefolder is required.
                        If ImpactforACT Is Nothing Then
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")

                        Else
                            ' A type name counts as a dashboard grid when its first 13 characters,
                            ' upper-cased, are "DASHBOARDGRID". The Length > 12 test ensures
                            ' Substring(0, 13) has enough characters.
                            If ImpactforACT.GetType().Name.ToUpper().Length > 12 AndAlso ImpactforACT.GetType().Name.ToUpper().Substring(0, 13) = "DASHBOARDGRID" Then
                                ' An empty unique folder name falls back to the entity key, shared
                                ' with the normal list view.
                                If UniquePreferenceFolderName <> String.Empty Then

                                    Return Preferences.CurrentGridExLayoutFileName(UniquePreferenceFolderName, "ListView")
                                Else
                                    Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                                End If
                            Else
                                Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                            End If
                        End If
                    Catch ex As Exception
                        ' Any failure while inspecting the host object falls back to the entity's
                        ' list-view key.
                        Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                    End Try

            End Select

        End Get
        Set(Value As String)

            ' Mirrors the getter. AndAlso short-circuits when ImpactforACT is Nothing, so no type
            ' check is made on a null host.
            Select Case EntityViewMode

                Case EntityViewMode.TabView
                    Select Case EntityTabMode
                        Case EntityTabMode.CompanyView
                            Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView") = Value


                        Case EntityTabMode.ContactView
                            Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView") = Value


                        Case EntityTabMode.GroupsView
                            Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = Value


                        Case EntityTabMode.OpportunityView
                            Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView") = Value

                        Case Else
                            Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = Value
                    End Select
                Case EntityViewMode.Detail
                    Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = Value
                Case EntityViewMode.ListView
                    Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = Value

                Case EntityViewMode.Component
                    Preferences.CurrentGridExLayoutFileName(EntityName, "Component") = Value
                Case Else
                    If ImpactforACT IsNot Nothing AndAlso ImpactforACT.GetType().Name.ToUpper().Length > 12 AndAlso ImpactforACT.GetType().Name.ToUpper().Substring(0, 13) = "DASHBOARDGRID" Then
                        If UniquePreferenceFolderName <> String.Empty Then
                            Preferences.CurrentGridExLayoutFileName(UniquePreferenceFolderName, "ListView") = Value
                        Else
                            Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = Value
                        End If
                    Else
                        Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = Value
                    End If


            End Select

        End Set
    End Property



    ''' <summary>
    ''' Same keys as CurrentGridExLayoutFileNameListView, except that other view modes always use
    ''' the entity's "ListView" key, without the dashboard check. Both properties write to the same
    ''' Preferences entries, so setting one is visible through the other for the same mode.
    ''' </summary>
    Public Property CurrentGridExLayoutFileNameBothView As String 'Should only be set when the layout is changed or the entityview changes.

        Get
            Select Case EntityViewMode
                Case EntityViewMode.TabView
                    Select Case EntityTabMode
                        Case EntityTabMode.CompanyView
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView")
                        Case EntityTabMode.ContactView
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView")
                        Case EntityTabMode.GroupsView
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
                        Case EntityTabMode.OpportunityView
                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView")
                        Case Else

                            Return Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")


                    End Select

                Case EntityViewMode.Detail
                    'Return detailspanel view
                    Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
                Case EntityViewMode.ListView
                    'Return listpanel view
                    Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")

                Case EntityViewMode.Component
                    'Return listpanel view

                    Return Preferences.CurrentGridExLayoutFileName(EntityName, "Component")

                Case Else
                    Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")


            End Select

        End Get
        Set(Value As String)

            ' Setter mapping must match the getter above.
            Select Case EntityViewMode

                Case EntityViewMode.TabView
                    Select Case EntityTabMode
                        Case EntityTabMode.CompanyView
                            Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView") = Value


                        Case EntityTabMode.ContactView
                            Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView") = Value


                        Case EntityTabMode.GroupsView
                            Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = Value


                        Case EntityTabMode.OpportunityView
                            Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView") = Value

                        Case Else
                            Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = Value
                    End Select
                Case EntityViewMode.Detail
                    Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = Value
                Case EntityViewMode.ListView
                    Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = Value

                Case EntityViewMode.Component
                    Preferences.CurrentGridExLayoutFileName(EntityName, "Component") = Value
                Case Else
                    Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = Value


            End Select

        End Set
    End Property

#End Region

#Region "Private Enums"

#End Region

#End Region

#Region "Properties CustomEntity"
    ''' <summary>
    ''' Rebuilt and stored in the field on every read, so it always follows the current EntityName.
    ''' For example, an entity "Projects" gives "Projects ColorInList".
    ''' </summary>
    Private ReadOnly Property ColorInListColumnKey As String
        Get
            _ColorInListColumnKey = EntityName + " ColorInList"
            Return _ColorInListColumnKey
        End Get
    End Property

    Private ReadOnly Property PositionInListColumnKey As String
        Get
            ' The column key is cached. Only an empty field causes the descriptor lookup to run
            ' again.
            If _PositionInListColumnKey = String.Empty Then
                ' The field whose alias is "PositionInList" supplies the real column name. This
                ' uses the entity's own field name when the alias is mapped.
                Dim result As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias("PositionInList", EntityManager)
                If Not (result Is Nothing) Then
                    _PositionInListColumnKey = GetColumnNameFromDescriptor(result)
                Else
                    ' With no aliased field, the literal alias is used as the column key.
                    _PositionInListColumnKey = "PositionInList"
                End If
            End If

            Return _PositionInListColumnKey
        End Get
    End Property

    'OPPORTUNITY OPPORTUNITYID    GROUP GROUPID
    Private ReadOnly Property RecordGUIDColumnKey As String
        Get
            ' Grid columns are keyed as "<TABLE> <TABLE>ID". The Home host always reads the
            ' opportunity ID.
            If HostTableName = ACTTableName.Home Then
                Return "OPPORTUNITY OPPORTUNITYID"
            Else
                ' Membership entities are compared without regard to case. Under a Group host
                ' their rows are identified by the group's ID column, not by their own ID column.
                If EntityName.ToUpper = "Group_Membership".ToUpper Or EntityName.ToUpper = "Contact_Groups".ToUpper Then
                    If HostTableName = ACTTableName.Group Then
                        Return "GROUP GROUPID"
                    Else
                        Return EntityName + " " + EntityName + "ID"
                    End If

                ElseIf EntityName.ToUpper = "Company_Membership".ToUpper Or EntityName.ToUpper = "Contact_Company".ToUpper Then
                    ' Likewise, company membership entities under a Company host use the company's
                    ' ID column.
                    If HostTableName = ACTTableName.Company Then
                        Return "COMPANY COMPANYID"
                    Else
                        Return EntityName + " " + EntityName + "ID"
                    End If

                Else
                    ' Default key. For example, an entity "Projects" gives "Projects ProjectsID".
                    Return EntityName + " " + EntityName + "ID"
                End If
            End If

        End Get
    End Property


    ''' <summary>
    ''' Prefers the display name of the managed entity, and falls back to the stored name before a
    ''' manager is set.
    ''' </summary>
    Public ReadOnly Property EntityDisplayName As String
        Get
            If Not (EntityManager Is Nothing) Then
                Return EntityManager.ManagedEntity.DisplayName
            Else
                Return _EntityName
            End If
        End Get

    End Property

    ''' <summary>
    ''' The getter prefers the manager's entity name. A value set here is only returned while
    ''' EntityManager is Nothing.
    ''' </summary>
    Public Property EntityName As String
        Get
            If Not EntityManager Is Nothing Then
                Return EntityManager.ManagedEntity.Name
            Else
                Return _EntityName
            End If

        End Get
        Set(Value As String)
            _EntityName = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the manager that GetCustomSubEntity and PositionInListColumnKey use to resolve records
    ''' and field descriptors. It also overrides EntityName once set.
    ''' </summary>
    Private Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the custom entity descriptor for this view.
    ''' </summary>
    Private Property EntityDescriptor As CustomEntityDescriptor

        Get
            Return _EntityDescriptor
        End Get
        Set(Value As CustomEntityDescriptor)
            _EntityDescriptor = Value
        End Set
    End Property

#End Region

#Region "Public Functions CustomEntity"

    'OPPORTUNITY OPPORTUNITYID    GROUP GROUPID
    Public ReadOnly Property GetCustomSubEntity(cRow As GridEXRow) As CustomSubEntityGallanex

        Get


            ' Returns the sub-entity behind a grid row, or Nothing for group, header or other
            ' non-record rows and for the user-defined relate and occurrence tabs.
            If cRow Is Nothing Then Return Nothing

            If cRow.RowType <> RowType.Record Then Return Nothing

            If HostTableName = ACTTableName.UserDefinedRelateTab Then Return Nothing
            If HostTableName = ACTTableName.UserDefinedOccurrenceTab Then Return Nothing

            ' A record row without a data object is logged and treated as no entity.
            If cRow.DataRow Is Nothing Then
                LogError.Write(New Exception("GetContact:cRow=Nothing"), "GetContact:cRow=Nothing")
                Return Nothing
            End If

            Try


                ' DataRow can be one of three things: a bare Guid, a 1-based Integer position into
                ' EntityList, or a data row object indexed by the record GUID column.
                If TypeOf cRow.DataRow Is System.Guid Then
                    Return GetCustomSubEntityByGuid(DirectCast(cRow.DataRow, System.Guid), EntityManager)
                ElseIf TypeOf cRow.DataRow Is Integer Then
                    'Detailsview of custom Dynamics/tabviews with custom ContactCandidate entity for instance.
                    If Not EntityList Is Nothing Then
                        ' The position is 1-based. For example, DataRow 3 maps to EntityList item
                        ' 2, which needs Count > 2. Otherwise the result is Nothing.
                        If EntityList.Count > (cRow.DataRow - 1) Then
                            Return EntityList.Item(CType(cRow.DataRow - 1, Integer))
                        Else
                            Return Nothing
                        End If
                    End If
                    Return Nothing
                End If

                ' A null GUID column means the row has no backing record.
                If cRow.DataRow(RecordGUIDColumnKey) Is DBNull.Value Then
                    Return Nothing
                End If

                ' The column value is converted to a string and parsed as a Guid. Parse failures
                ' are caught and logged below.
                Return GetCustomSubEntityByGuid(New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString), EntityManager)

            Catch ex As Exception
                LogError.Write(ex, "GetCustomSubEntityGallanex")
            End Try

            ' Reached after any logged exception.
            Return Nothing

        End Get
    End Property

    ''' <summary>
    ''' Collects the GUIDs of the selected record rows, or of all record rows, and loads them as one
    ''' entity list. It returns Nothing when no manager is set or any step throws.
    ''' </summary>
    Public ReadOnly Property GetCustomSubEntityList(OnlySelected As Boolean) As CustomEntityList(Of CustomSubEntityGallanex)

        Get
            Try


                If EntityManager Is Nothing Then Return Nothing

                If OnlySelected = True Then

                    ' The first pass counts only record rows, because the selection can also
                    ' contain group or total rows that must not take a slot in the array.
                    Dim NumSelectedRows As Integer = 0
                    For Each item As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                        If item.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                            NumSelectedRows += 1
                        End If
                    Next

                    ' VB declares the upper bound, not the length, so the bound is
                    ' NumSelectedRows - 1. With 3 selected records the indexes run 0..2. The same
                    ' holds for the all-rows branch below.
                    Dim arrRecordGuid(NumSelectedRows - 1) As Guid
                    Dim currentRecordGuid As Integer = 0
                    For Each item As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                        If item.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                            Try
                                ' Reading the GUID straight from the row's column is tried first.
                                ' It fails when DataRow is a Guid, an Integer or lacks the column.
                                arrRecordGuid(currentRecordGuid) = item.GetRow.DataRow(RecordGUIDColumnKey)
                            Catch ex As Exception
                                ' The fallback resolves the entity from the row. If that returns
                                ' Nothing, reading ID throws, and the outer handler returns
                                ' Nothing for the whole list.
                                arrRecordGuid(currentRecordGuid) = GetCustomSubEntity(item.GetRow).ID
                            End Try

                            ' The index only advances for record rows, so it ends equal to the
                            ' count from the first pass.
                            currentRecordGuid = currentRecordGuid + 1
                        End If
                    Next

                    ' With no selected records the array is empty, and an empty GUID set is passed
                    ' to the loader. The third argument is always Nothing here.
                    Return GetCustomSubEntityListByGuids(HostFramework, EntityName, Nothing, arrRecordGuid)

                Else
                    Dim row As GridEXRow
                    Dim NumSelectedRows As Integer = 0
                    ' Walks every row the grid reports through RowCount and GetRow, again counting
                    ' only record rows before sizing the array.
                    For Indx As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                        row = usrGridExGeneric.GridEX.GetRow(Indx)
                        If row.RowType = Janus.Windows.GridEX.RowType.Record Then
                            NumSelectedRows += 1
                        End If
                    Next

                    Dim arrRecordGuid(NumSelectedRows - 1) As Guid
                    Dim currentRecordGuid As Integer = 0

                    For Indx As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
                        row = usrGridExGeneric.GridEX.GetRow(Indx)
                        If row.RowType = Janus.Windows.GridEX.RowType.Record Then
                            ' Unlike the selected branch, each row is always resolved through
                            ' GetCustomSubEntity, so each record row must map to an entity or the
                            ' whole call fails.
                            arrRecordGuid(currentRecordGuid) = GetCustomSubEntity(row).ID
                            currentRecordGuid += 1
                        End If
                    Next

                    Return GetCustomSubEntityListByGuids(HostFramework, EntityName, Nothing, arrRecordGuid)

                End If
            Catch ex As Exception
                ' Any failure in either branch is logged, and the getter then returns Nothing
                ' instead of a partial list.
                LogError.Write(ex, "GetCustomSubEntityList:GridEx")


            End Try

            Return Nothing
        End Get
    End Property

#End Region



End Class
