' This part of usrViewGeneric works out which layout file names and paths the view uses. It also
' maps grid rows back to custom sub-entity, note and history records, and turns the host
' application's current contact, company, group or opportunity query into a SQL WHERE fragment.
' The layout-name properties choose a preference key from EntityViewMode and EntityTabMode, then
' read or write it through Preferences under EntityName. Row lookups parse a GUID from the column
' named by RecordGUIDColumnKey, which is built from EntityName, so EntityName or EntityManager
' must be set before rows are resolved. The WHERE builders and CurrentLayoutFileExists log
' exceptions instead of raising them, and the builders return an empty string when that happens.
#Region "Imports"
Imports Act.Framework
Imports Act.UI
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.EditControls
Imports System.ComponentModel
Imports Gallanex.Common
Imports Gallanex.Common.Data
Imports System.Xml
Imports Act.UI.UILookupManager.SimpleContactQuery
Imports Act.Framework.Lookups
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.ActContact
Imports Act.Framework.ActGroup
Imports Act.Framework.ActCompany
Imports Act.Framework.ActOpportunity
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.UI.Designer
Imports System.IO
Imports Gallanex.Common.Classes.CustomSubEntity
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Classes.Preferences_View
Imports Gallanex.Common.Classes.Preferences_View.XMLTAGSPreferencesView
Imports Gallanex.Common.Classes.Preferences_Impact
Imports System.Security
Imports Gallanex.Common.Classes.Databases
Imports Act.Framework.Persistence
Imports System.Windows.Forms.MenuStrip
Imports Gallanex.Microsoft.Exchange.WebServices.Data
Imports Gallanex.Microsoft.Exchange.WebServices.Autodiscover
Imports Gallanex.Microsoft.Exchange.WebServices.Enumerations
Imports Gallanex.Common.Directory
Imports Gallanex.UI.CustomControls
Imports Act.Framework.CustomEntities
Imports Act.Framework.Exceptions
Imports Gallanex.Common.Views.usrControlPanel
Imports System.Net.Mail
Imports Gallanex.Common.Classes.CustomSubEntity.FieldNames
Imports System.Data.SqlClient
Imports Act.Framework.MutableEntities
Imports Janus.Windows.FilterEditor
Imports System.Text.RegularExpressions
Imports Gallanex.Common.Classes.Global
Imports Gallanex.Common.Classes.CustomEntityListDefinitions
Imports Janus.Data
Imports DevComponents.DotNetBar
Imports Gallanex.Common.Classes.Actions
Imports Gallanex.Common.Toolkit.Maths
Imports Act.Framework.CustomEntities.CustomEntityStoredProcedures
Imports Gallanex.Common.Classes.Codes
Imports Janus.Windows.TimeLine
Imports gextension
Imports gdata
Imports gcalendar
Imports gclasses

#End Region

Partial Public Class usrViewGeneric
	Inherits UserControl

#Region "Properties"

#Region "Group List Properties"

	' Class to hold user preferences for this view control.
	' Note- this class can operate in two different modes, either a standalone
	' xml file, or the gallanex preferences table. This intentional feature has been
	' introduced as the beginning of a strategy to separate the data held in xml
	' formats, and data save via sql, in the future it is hoped all prefernce data
	' will be migrated to actual sql tables to provide a distinct set of record for
	' each user.

	' the below is for xml saved in sql

#End Region

#Region "Layout Properties"

	''' <summary>
	''' Full path of the grid layout file. With shared preferences it is the shared folder plus the
	''' both-view or list-view name, chosen by splitter mode; otherwise it is the user's own folder
	''' plus the list-view name. As written, the BothView and ListView properties resolve the same
	''' preference keys, so both shared branches yield the same file name.
	''' </summary>
	Public ReadOnly Property CurrentDetailsLayoutFileNameAndPath() As String
		Get
			Dim sFileName As String = String.Empty
			If PreferencesEntity.SharedPreferences Then
				If SplitContainerGetViewMode() = SplitterMode.Both Then
					sFileName = PreferencesEntity.PreferenceFolderShared & CurrentGridExLayoutFileNameBothView
				Else
					sFileName = PreferencesEntity.PreferenceFolderShared & CurrentGridExLayoutFileNameListView
				End If
			Else
				sFileName = PreferencesEntity.PreferenceFolder & CurrentGridExLayoutFileNameListView
			End If
			Return sFileName
		End Get
	End Property

	''' <summary>
	''' Details layout name, stored per EntityName under a view key. In TabView the tab mode picks
	''' CompanyView, ContactView, GroupsView or OpportunitiesView, and any unknown tab falls back to
	''' GroupsView. ListView and every other view mode use ListView. Example: TabView with
	''' ContactTab reads Preferences.CurrentDetailsLayoutFileName(EntityName, "ContactView").
	''' </summary>
	Public Property CurrentDetailsLayoutFileName() As String
		Get
			Select Case EntityViewMode
				Case GallanexEnumorators.EntityViewMode.TabView
					Select Case EntityTabMode
						Case GallanexEnumorators.EntityTabMode.CompanyTab
							Return Preferences.CurrentDetailsLayoutFileName(EntityName, "CompanyView")
						Case GallanexEnumorators.EntityTabMode.ContactTab
							Return Preferences.CurrentDetailsLayoutFileName(EntityName, "ContactView")
						Case GallanexEnumorators.EntityTabMode.GroupTab
							Return Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView")
						Case GallanexEnumorators.EntityTabMode.OpportunityTab
							Return Preferences.CurrentDetailsLayoutFileName(EntityName, "OpportunitiesView")
						Case Else
							Return Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView")
					End Select
				Case GallanexEnumorators.EntityViewMode.ListView
					Return Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView")
				Case Else
					Return Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView")
			End Select
		End Get
		Set(ByVal value As String)
			' The value is a bare file name checked against the shared folder, not the user
			' folder. If PreferenceFolderShared & "X.dly" does not exist, the assignment is
			' dropped silently, so the file must be written before its name is stored.
			If File.Exists(Preferences.PreferenceFolderShared & value) Then
				Select Case EntityViewMode
					Case GallanexEnumorators.EntityViewMode.TabView
						Select Case EntityTabMode
							Case GallanexEnumorators.EntityTabMode.CompanyTab
								Preferences.CurrentDetailsLayoutFileName(EntityName, "CompanyView") = value
							Case GallanexEnumorators.EntityTabMode.ContactTab
								Preferences.CurrentDetailsLayoutFileName(EntityName, "ContactView") = value
							Case GallanexEnumorators.EntityTabMode.GroupTab
								Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView") = value
							Case GallanexEnumorators.EntityTabMode.OpportunityTab
								Preferences.CurrentDetailsLayoutFileName(EntityName, "OpportunitiesView") = value
							Case Else
								Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView") = value
						End Select
					Case GallanexEnumorators.EntityViewMode.ListView
						Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView") = value
					Case Else
						Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView") = value
				End Select
			End If
		End Set
	End Property

	''' <summary>
	''' Same key mapping as CurrentDetailsLayoutFileName, but against the grid layout preference.
	''' The setter also ignores names whose file is missing from the shared folder.
	''' </summary>
	Public Property CurrentGridExLayoutFileNameListView() As String
		Get
			Select Case EntityViewMode
				Case GallanexEnumorators.EntityViewMode.TabView
					Select Case EntityTabMode
						Case GallanexEnumorators.EntityTabMode.CompanyTab
							Return Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView")
						Case GallanexEnumorators.EntityTabMode.ContactTab
							Return Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView")
						Case GallanexEnumorators.EntityTabMode.GroupTab
							Return Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
						Case GallanexEnumorators.EntityTabMode.OpportunityTab
							Return Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView")
						Case Else
							Return Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
					End Select
				Case GallanexEnumorators.EntityViewMode.ListView
					Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
				Case Else
					Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
			End Select
		End Get
		Set(ByVal value As String)
			If File.Exists(Preferences.PreferenceFolderShared & value) Then
				Select Case EntityViewMode
					Case GallanexEnumorators.EntityViewMode.TabView
						Select Case EntityTabMode
							Case GallanexEnumorators.EntityTabMode.CompanyTab
								Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView") = value
							Case GallanexEnumorators.EntityTabMode.ContactTab
								Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView") = value
							Case GallanexEnumorators.EntityTabMode.GroupTab
								Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = value
							Case GallanexEnumorators.EntityTabMode.OpportunityTab
								Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView") = value
							Case Else
								Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = value
						End Select
					Case GallanexEnumorators.EntityViewMode.ListView
						Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = value
					Case Else
						Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = value
				End Select
			End If
		End Set
	End Property

	''' <summary>
	''' Reads and writes exactly the keys that CurrentGridExLayoutFileNameListView uses, so setting
	''' either property changes what the other returns.
	''' </summary>
	Public Property CurrentGridExLayoutFileNameBothView() As String
		Get
			Select Case EntityViewMode
				Case GallanexEnumorators.EntityViewMode.TabView
					Select Case EntityTabMode
						Case GallanexEnumorators.EntityTabMode.CompanyTab
							Return Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView")
						Case GallanexEnumorators.EntityTabMode.ContactTab
							Return Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView")
						Case GallanexEnumorators.EntityTabMode.GroupTab
							Return Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
						Case GallanexEnumorators.EntityTabMode.OpportunityTab
							Return Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView")
						Case Else
							Return Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView")
					End Select
				Case GallanexEnumorators.EntityViewMode.ListView
					Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
				Case Else
					Return Preferences.CurrentGridExLayoutFileName(EntityName, "ListView")
			End Select
		End Get
		Set(ByVal value As String)
			If File.Exists(Preferences.PreferenceFolderShared & value) Then
				Select Case EntityViewMode
					Case GallanexEnumorators.EntityViewMode.TabView
						Select Case EntityTabMode
							Case GallanexEnumorators.EntityTabMode.CompanyTab
								Preferences.CurrentGridExLayoutFileName(EntityName, "CompanyView") = value
							Case GallanexEnumorators.EntityTabMode.ContactTab
								Preferences.CurrentGridExLayoutFileName(EntityName, "ContactView") = value
							Case GallanexEnumorators.EntityTabMode.GroupTab
								Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = value
							Case GallanexEnumorators.EntityTabMode.OpportunityTab
								Preferences.CurrentGridExLayoutFileName(EntityName, "OpportunitiesView") = value
							Case Else
								Preferences.CurrentGridExLayoutFileName(EntityName, "GroupsView") = value
						End Select
					Case GallanexEnumorators.EntityViewMode.ListView
						Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = value
					Case Else
						Preferences.CurrentGridExLayoutFileName(EntityName, "ListView") = value
				End Select
			End If
		End Set
	End Property

#End Region

#Region "Entity Properties"

	''' <summary>
	''' Rebuilt on every read so it follows the current EntityName. Example: entity "Projects" gives
	''' "Projects ColorInList".
	''' </summary>
	Private ReadOnly Property ColorInListColumnKey() As String
		Get
			_ColorInListColumnKey = EntityName & " ColorInList"
			Return _ColorInListColumnKey
		End Get
	End Property

	''' <summary>
	''' Computed once and then kept in _PositionInListColumnKey. The PositionInList alias is
	''' resolved to its real column name through the entity manager, and the literal alias is used
	''' when no descriptor is found. A later change of entity keeps the first result. VB treats
	''' Nothing as equal to String.Empty, so an unset field also triggers the lookup.
	''' </summary>
	Private ReadOnly Property PositionInListColumnKey() As String
		Get
			If _PositionInListColumnKey = String.Empty Then
				Dim oFieldDescriptor As CustomEntityFieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("PositionInList", EntityManager)
				If oFieldDescriptor IsNot Nothing Then
					_PositionInListColumnKey = Gallanex.Common.Classes.CustomSubEntity.GetColumnNameFromDescriptor(oFieldDescriptor)
				Else
					_PositionInListColumnKey = "PositionInList"
				End If
			End If
			Return _PositionInListColumnKey
		End Get
	End Property

	''' <summary>
	''' Name of the grid column holding the record GUID: entity name, a space, then entity name plus
	''' "ID". Example: "Projects" gives "Projects ProjectsID".
	''' </summary>
	Private ReadOnly Property RecordGUIDColumnKey() As String
		Get
			Return EntityName & " " & EntityName & "ID"
		End Get
	End Property

	''' <summary>
	''' The managed entity's display name wins over _EntityName, which is only the fallback used
	''' before a manager is assigned.
	''' </summary>
	Friend ReadOnly Property EntityDisplayName() As String
		Get
			If EntityManager IsNot Nothing Then
				Return EntityManager.ManagedEntity.DisplayName
			Else
				Return _EntityName
			End If
		End Get
	End Property

	''' <summary>
	''' The getter prefers the manager's entity name, so once EntityManager is set, assigning
	''' EntityName only changes the unused fallback.
	''' </summary>
	Public Property EntityName() As String
		Get
			If EntityManager IsNot Nothing Then
				Return EntityManager.ManagedEntity.Name
			Else
				Return _EntityName
			End If
		End Get
		Set(ByVal value As String)
			_EntityName = value
		End Set
	End Property

	Private Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
		Get
			Return _EntityManager
		End Get
		Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
			_EntityManager = value
		End Set
	End Property

	Private Property EntityDescriptor() As CustomEntityDescriptor
		Get
			Return _EntityDescriptor
		End Get
		Set(ByVal value As CustomEntityDescriptor)
			_EntityDescriptor = value
		End Set
	End Property

	''' <summary>
	''' Calls RefreshList on every read, so each access reloads the list before returning it.
	''' </summary>
	Public ReadOnly Property GetCustomEntityList() As CustomEntityList(Of CustomSubEntityGallanex)
		Get
			RefreshList()
			Return EntityList
		End Get
	End Property

	''' <summary>
	''' Uses the grid's current row. The GUID cell text goes through New Guid, which throws if the
	''' text is not a GUID, and nothing in this getter catches that.
	''' </summary>
	Public ReadOnly Property GetSubEntityItem() As CustomSubEntityGallanex
		Get
			If Me.usrGridExGeneric.GridEX.GetRow(Me.usrGridExGeneric.GridEX.Row) IsNot Nothing Then
				Dim oGuid As New Guid(Me.usrGridExGeneric.GridEX.GetRow(Me.usrGridExGeneric.GridEX.Row).DataRow(RecordGUIDColumnKey).ToString())
				Return Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(oGuid, EntityManager)
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Guards run in order. A non custom sub-entity host, a missing row or a non-record row (for
	''' example a group header) returns Nothing, and a row without data is also logged. A bound Guid
	''' is used directly, an Integer row gives Nothing, and any other row object is indexed by the
	''' GUID column, but only when logged on and a manager exists. Exceptions are logged and give
	''' Nothing.
	''' </summary>
	Public ReadOnly Property GetSubEntityItem(ByVal cRow As GridEXRow) As CustomSubEntityGallanex
		Get
			If HostTableName <> ACTTableName.CustomSubEntity Then
				Return Nothing
			ElseIf cRow Is Nothing Then
				Return Nothing
			ElseIf cRow.RowType <> RowType.Record Then
				Return Nothing
			ElseIf cRow.DataRow Is Nothing Then
				LogError.Write(New Exception("CurrentSubEntityItem:cRow=Nothing"), "CurrentSubEntityItem:cRow=Nothing")
				Return Nothing
			Else
				Dim oSubEntity As CustomSubEntityGallanex = Nothing
				Try
					If TypeOf cRow.DataRow Is Guid Then
						oSubEntity = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(CType(cRow.DataRow, Guid), EntityManager)
					Else
						' An Integer row item has no GUID column to read, so it is treated as no
						' record.
						If TypeOf cRow.DataRow Is Integer Then Return Nothing
						If HostFramework.IsLoggedOn Then
							If EntityManager IsNot Nothing Then
								Dim oGuid As New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString())
								oSubEntity = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(oGuid, EntityManager)
							End If
						End If
					End If
				Catch ex As Exception
					LogError.Write(ex, "GetSubEntityItem")
				End Try
				Return oSubEntity
			End If
		End Get
	End Property

	''' <summary>
	''' Same row-resolution pattern as GetSubEntityItem, but with no host-table or manager check,
	''' and the note is fetched through the host framework. An Integer row skips both branches and
	''' reaches the final Return Nothing, as does a caught exception.
	''' </summary>
	Public ReadOnly Property GetNote(ByVal cRow As GridEXRow) As DataRow
		Get
			If cRow Is Nothing Then
				Return Nothing
			ElseIf cRow.RowType <> RowType.Record Then
				Return Nothing
			ElseIf cRow.DataRow Is Nothing Then
				LogError.Write(New Exception("GetNote:cRow=Nothing"), "GetNote:cRow=Nothing")
				Return Nothing
			Else
				Try
					If TypeOf cRow.DataRow Is Guid Then
						Return Gallanex.Common.Classes.Notes.GetNoteByGuidDataRow(HostFramework, CType(cRow.DataRow, Guid))
					End If
					If Not TypeOf cRow.DataRow Is Integer Then
						If HostFramework.IsLoggedOn Then
							Dim oGuid As New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString())
							Return Gallanex.Common.Classes.Notes.GetNoteByGuidDataRow(HostFramework, oGuid)
						End If
						Return Nothing
					End If
				Catch ex As Exception
					LogError.Write(ex, "GetNote")
				End Try
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Mirrors GetNote but fetches a history row. Its caught exceptions are written to the log
	''' under the tag "GetNote".
	''' </summary>
	Public ReadOnly Property GetHistoryAsDataRow(ByVal cRow As GridEXRow) As DataRow
		Get
			If cRow Is Nothing Then
				Return Nothing
			ElseIf cRow.RowType <> RowType.Record Then
				Return Nothing
			ElseIf cRow.DataRow Is Nothing Then
				LogError.Write(New Exception("GetHistory:cRow=Nothing"), "GetHistory:cRow=Nothing")
				Return Nothing
			Else
				Try
					If TypeOf cRow.DataRow Is Guid Then
						Return Gallanex.Common.Classes.Histories.GetHistoryByGuidDataRow(HostFramework, CType(cRow.DataRow, Guid))
					End If
					If Not TypeOf cRow.DataRow Is Integer Then
						If HostFramework.IsLoggedOn Then
							Dim oGuid As New Guid(cRow.DataRow(RecordGUIDColumnKey).ToString())
							Return Gallanex.Common.Classes.Histories.GetHistoryByGuidDataRow(HostFramework, oGuid)
						End If
						Return Nothing
					End If
				Catch ex As Exception
					LogError.Write(ex, "GetNote")
				End Try
				Return Nothing
			End If
		End Get
	End Property

#End Region

#End Region

#Region "SQL Where Strings"

	''' <summary>
	''' WHERE fragment for the contact query. SimpleContactQuery types 1, 2 and 3 become OR-ed
	''' CONTACTID tests over the current contact list, and other simple types give an empty string,
	''' meaning no filter. Example: two contacts a and b give "[CONTACT].[CONTACTID] = 'a' OR
	''' [CONTACT].[CONTACTID] = 'b'". An empty contact list also gives an empty string.
	''' </summary>
	Private Function SQLWhereStringfromACTContactQuery() As String
		Try
			Dim sWhere As String = String.Empty
			If TypeOf HostApplication.ApplicationState.CurrentContactQuery Is UILookupManager.SimpleContactQuery Then
				Select Case CType(HostApplication.ApplicationState.CurrentContactQuery, UILookupManager.SimpleContactQuery).QueryType
					Case 1, 2, 3
						For Each oContact As Contact In HostApplication.ApplicationState.CurrentContactList
							' The " OR " separator is added only once sWhere already holds a term,
							' so the first ID has no leading operator.
							sWhere = sWhere + IIf(sWhere = String.Empty, "", " OR ") + " [CONTACT].[CONTACTID] =  '" + oContact.ID.ToString() + "' "
						Next
					Case Else
						sWhere = String.Empty
				End Select
			ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is SelectedContactQuery Then
				' A selected-contacts query always becomes the ID list, whatever its type.
				For Each oContact As Contact In HostApplication.ApplicationState.CurrentContactList
					sWhere = sWhere + IIf(sWhere = String.Empty, "", " OR ") + " [CONTACT].[CONTACTID] =  '" + oContact.ID.ToString() + "' "
				Next
			ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Group Then
				' In ANSI mode only the filter on GROUP_CONTACT is emitted, so the caller's FROM
				' clause must already join that table. In the other mode the join condition is
				' placed in the WHERE text itself. Companies and opportunities below follow the
				' same rule.
				If EntitySQLMode = EntitySQLStandard.ANSI Then
					sWhere = " (GROUP_CONTACT.GROUPID = '" & CType(HostApplication.ApplicationState.CurrentContactQuery, Group).ID.ToString() & "')"
				Else
					sWhere = " CONTACT.CONTACTID = GROUP_CONTACT.CONTACTID AND (GROUP_CONTACT.GROUPID = '" & CType(HostApplication.ApplicationState.CurrentContactQuery, Group).ID.ToString() & "')"
				End If
			ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Company Then
				If EntitySQLMode = EntitySQLStandard.ANSI Then
					sWhere = "(COMPANY_CONTACT.COMPANYID = '" & CType(HostApplication.ApplicationState.CurrentContactQuery, Company).ID.ToString() & "')"
				Else
					sWhere = " CONTACT.CONTACTID = COMPANY_CONTACT.CONTACTID AND (COMPANY_CONTACT.COMPANYID = '" & CType(HostApplication.ApplicationState.CurrentContactQuery, Company).ID.ToString() & "')"
				End If
			ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Opportunity Then
				If EntitySQLMode = EntitySQLStandard.ANSI Then
					sWhere = " (CONTACT_OPPORTUNITY.OPPORTUNITYID = '" & CType(HostApplication.ApplicationState.CurrentContactQuery, Opportunity).ID.ToString() & "')"
				Else
					sWhere = " CONTACT.CONTACTID = CONTACT_OPPORTUNITY.CONTACTID AND (CONTACT_OPPORTUNITY.OPPORTUNITYID = '" & CType(HostApplication.ApplicationState.CurrentContactQuery, Opportunity).ID.ToString() & "')"
				End If
			Else
				' Any other query is cast to ContactLookup. A non-lookup object throws
				' InvalidCastException, which is caught and gives an empty string. A Nothing query
				' fails every TypeOf test, casts to Nothing and also gives an empty string. The
				' all-contacts flag is cleared before conversion in both cases.
				IsCurrentContactQueryAllContacts = False
				Dim oLookup As ContactLookup = CType(HostApplication.ApplicationState.CurrentContactQuery, ContactLookup)
				If oLookup IsNot Nothing Then
					' The lookup's criteria array is translated by
					' ConvertACTCriteriatoSQLWhereString.
					Dim oCriteria() As Criteria = oLookup.GetLookupCriteria()
					sWhere = ConvertACTCriteriatoSQLWhereString(oCriteria)
				End If
			End If
			Return sWhere
		Catch ex As Exception
			LogError.Write(ex, "SQLWhereStringfromACTContactQuery")
		End Try
		Return String.Empty
	End Function

	''' <summary>
	''' A simple company query yields no filter. Any other query is treated as a CompanyLookup and
	''' its criteria are converted, with a cast failure logged and returned as an empty string.
	''' </summary>
	Private Function SQLWhereStringfromACTCompanyQuery() As String
		Try
			Dim sWhere As String = String.Empty
			If TypeOf HostApplication.ApplicationState.CurrentCompanyQuery Is UILookupManager.SimpleCompanyQuery Then
				Return String.Empty
			End If
			Dim oLookup As CompanyLookup = CType(HostApplication.ApplicationState.CurrentCompanyQuery, CompanyLookup)
			If oLookup IsNot Nothing Then
				Dim oCriteria() As Criteria = oLookup.GetLookupCriteria()
				sWhere = ConvertACTCriteriatoSQLWhereString(oCriteria)
			End If
			Return sWhere
		Catch ex As Exception
			LogError.Write(ex, "SQLWhereStringfromACTCompanyQuery")
		End Try
		Return String.Empty
	End Function

	''' <summary>
	''' Same shape as the company builder, applied to the current group query.
	''' </summary>
	Private Function SQLWhereStringfromACTGroupQuery() As String
		Try
			Dim sWhere As String = String.Empty
			If TypeOf HostApplication.ApplicationState.CurrentGroupQuery Is UILookupManager.SimpleGroupQuery Then
				Return String.Empty
			End If
			Dim oLookup As GroupLookup = CType(HostApplication.ApplicationState.CurrentGroupQuery, GroupLookup)
			If oLookup IsNot Nothing Then
				Dim oCriteria() As Criteria = oLookup.GetLookupCriteria()
				sWhere = ConvertACTCriteriatoSQLWhereString(oCriteria)
			End If
			Return sWhere
		Catch ex As Exception
			LogError.Write(ex, "SQLWhereStringfromACTGroupQuery")
		End Try
		Return String.Empty
	End Function

	''' <summary>
	''' Same shape as the company builder, applied to the current opportunity query.
	''' </summary>
	Private Function SQLWhereStringfromACTOpportunityQuery() As String
		Try
			Dim sWhere As String = String.Empty
			If TypeOf HostApplication.ApplicationState.CurrentOpportunityQuery Is UILookupManager.SimpleOpportunityQuery Then
				Return String.Empty
			End If
			Dim oLookup As OpportunityLookup = CType(HostApplication.ApplicationState.CurrentOpportunityQuery, OpportunityLookup)
			If oLookup IsNot Nothing Then
				Dim oCriteria() As Criteria = oLookup.GetLookupCriteria()
				sWhere = ConvertACTCriteriatoSQLWhereString(oCriteria)
			End If
			Return sWhere
		Catch ex As Exception
			LogError.Write(ex, "SQLWhereStringfromACTOpportunityQuery")
		End Try
		Return String.Empty
	End Function

#End Region

#Region "Layout Files"

	''' <summary>
	''' Reports whether the layout file exists, trying to produce it first. It returns at once if
	''' the path exists. Otherwise it copies the shared "&lt;EntityName&gt;.dly" file to the path,
	''' and if the file is still missing on a custom entity table, it constructs a DesignerShell for
	''' that path before checking again.
	''' </summary>
	Private Function CurrentLayoutFileExists(ByVal CurrentLayoutFileNameAndPath As String) As Boolean
		Try
			If File.Exists(CurrentLayoutFileNameAndPath) Then Return True
			Dim sSharedLayoutFile As String = Preferences.PreferenceFolderShared & EntityName & ".dly"
			' File.Copy runs only when the target is absent, so it never meets an existing
			' destination, which its non-overwriting form would reject.
			If Not File.Exists(CurrentLayoutFileNameAndPath) And File.Exists(sSharedLayoutFile) Then File.Copy(sSharedLayoutFile, CurrentLayoutFileNameAndPath)
			If Not File.Exists(CurrentLayoutFileNameAndPath) Then
				' The empty branches mean Company, Contact, Opportunity, Group and Note tables get
				' no generated layout, so the method reports false when neither the file nor a
				' shared copy exists.
				Select Case HostTableName
					Case ACTTableName.Company
					Case ACTTableName.Contact
					Case ACTTableName.Opportunity
					Case ACTTableName.Group
					Case ACTTableName.Note
					Case Else
						Dim oDesigner As New DesignerShell(CurrentLayoutFileNameAndPath, New Form(), EntityName, HostFramework, Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), True, True)
						oDesigner = Nothing
				End Select
			End If
			If File.Exists(CurrentLayoutFileNameAndPath) Then Return True
		Catch ex As Exception
			LogError.Write(ex, "CurrentlayoutFileExists")
		End Try
		' Reached after an exception or a failed creation. It re-checks the disk so the result
		' reflects whatever file is actually present.
		Return File.Exists(CurrentLayoutFileNameAndPath)
	End Function

#End Region

End Class
