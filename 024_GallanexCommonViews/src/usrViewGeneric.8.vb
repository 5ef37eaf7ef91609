' Turns rows of the view's Janus grid into Act framework records (histories, contacts, companies,
' groups, opportunities, activities) or into one-item lists of them. Each row-based property
' follows the same steps. It returns Nothing for a null or non-record row, and logs and returns
' Nothing when DataRow is missing. Otherwise it branches on what DataRow holds: a Guid is used as
' the record ID, an Integer as a position in the host application's current list, and anything
' else is read through the column named by RecordGUIDColumnKey, but only while HostFramework is
' logged on. Exceptions are logged and become Nothing, so callers must test for Nothing rather
' than catch errors.
Option Explicit On
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Accounts
Imports Act.Framework.Questions
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.Shared.Collections
Imports Act.Framework

Partial Public Class usrViewGeneric
  Inherits System.Windows.Forms.UserControl

#Region " Data Related "

#Region " History "
  ''' <summary>
  ''' Group headers, totals and other non-record rows return Nothing without logging. Only a record
  ''' row with no DataRow is logged before the Try, so a silent Nothing usually means a non-record
  ''' row.
  ''' </summary>
  Public ReadOnly Property GetHistory(ByVal cRow As GridEXRow) As Act.Framework.Histories.History
    Get
      If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then Return Nothing
      If cRow.DataRow Is Nothing Then
        LogError.Write(New Exception("GetHistory:cRow=Nothing"), "GetHistory:cRow=Nothing")
        Return Nothing
      End If
      Try
        If TypeOf cRow.DataRow Is Guid Then Return Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, CType(cRow.DataRow, Guid))
        If TypeOf cRow.DataRow Is Integer Then Return Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, CType(cRow.DataRow, Guid))
        ' The column value is turned into text and parsed into a Guid. A blank or malformed value
        ' throws, lands in the Catch and is logged under "GetHistory".
        If HostFramework.IsLoggedOn Then Return Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, New Guid(cRow.DataRow(Me.RecordGUIDColumnKey).ToString))
        Return Nothing
      Catch ex As Exception
        LogError.Write(ex, "GetHistory")
      End Try
      ' Reached only after a caught exception, because every path inside the Try returns.
      Return Nothing
    End Get
  End Property
#End Region
#Region " Contact "
  Public ReadOnly Property GetContact(ByVal cRow As GridEXRow) As Act.Framework.Contacts.Contact
    Get
      If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then Return Nothing
      If cRow.DataRow Is Nothing Then
        LogError.Write(New Exception("GetContact:cRow=Nothing"), "GetContact:cRow=Nothing")
        Return Nothing
      End If
      Try
        If TypeOf cRow.DataRow Is Guid Then Return Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, CType(cRow.DataRow, Guid))
        ' An Integer DataRow is a position in CurrentContactList, so it only points at the right
        ' contact while that list still matches the rows the grid was filled from. Any exception
        ' from this lookup is logged and yields Nothing.
        If TypeOf cRow.DataRow Is Integer Then Return Me.HostApplication.ApplicationState.CurrentContactList(CInt(cRow.DataRow))
        If HostFramework.IsLoggedOn Then Return Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(cRow.DataRow(Me.RecordGUIDColumnKey).ToString))
        Return Nothing
      Catch ex As Exception
        LogError.Write(ex, "GetContact")
      End Try
      Return Nothing
    End Get
  End Property
  ''' <summary>
  ''' Wraps one row's contact in a ContactList so that list-based callers can act on a single row.
  ''' Guid and column rows pass a one-element ID array to GetContactListByIDs with Nothing as the
  ''' second argument. Integer rows convert the indexed contact through GetContactAsContactList.
  ''' </summary>
  Public ReadOnly Property GetContactList(ByVal cRow As GridEXRow) As Act.Framework.Contacts.ContactList
    Get
      If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then Return Nothing
      If cRow.DataRow Is Nothing Then
        LogError.Write(New Exception("GetContactList:cRow=Nothing"), "GetContactList:cRow=Nothing")
        Return Nothing
      End If
      Try
        If TypeOf cRow.DataRow Is Guid Then Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, New Guid() {CType(cRow.DataRow, Guid)})
        If TypeOf cRow.DataRow Is Integer Then Return HostFramework.Contacts.GetContactAsContactList(Me.HostApplication.ApplicationState.CurrentContactList(CInt(cRow.DataRow)))
        ' Unlike GetHistory and GetContact, the column value is cast straight to Guid instead of
        ' being parsed from text, so the column must hold a Guid value. A string there throws and
        ' is logged.
        If HostFramework.IsLoggedOn Then Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, New Guid() {CType(cRow.DataRow(Me.RecordGUIDColumnKey), Guid)})
        Return Nothing
      Catch ex As Exception
        LogError.Write(ex, "GetContactList")
      End Try
      Return Nothing
    End Get
  End Property
  ''' <summary>
  ''' Returns a list of the rows selected in the embedded grid by handing that grid to the GridEX
  ''' overload.
  ''' </summary>
  Public ReadOnly Property GetContactListSelected() As Act.Framework.Contacts.ContactList
    Get
      Return GetContactList(Me.usrGridExGeneric.GridEX)
    End Get
  End Property
  ''' <summary>
  ''' Makes two passes over SelectedItems. The first counts record rows to size the array, and the
  ''' second fills it with each row's contact ID in selection order, skipping group headers.
  ''' </summary>
  Public ReadOnly Property GetContactList(ByVal cGridEX As GridEX) As Act.Framework.Contacts.ContactList
    Get
      Try
        If cGridEX Is Nothing Then Return Nothing
        Dim i As Integer = 0
        For Each S As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
          If S.GetRow.RowType = RowType.Record Then i += 1
        Next
        ' The upper bound is i - 1. Three selected items of which one is a group header give i = 2
        ' and an array of two Guids. An empty selection gives bound -1, which is a zero-length
        ' array.
        Dim G() As Guid = New Guid(i - 1) {}
        Dim iRow As Integer = 0
        For Each S As GridEXSelectedItem In Me.usrGridExGeneric.GridEX.SelectedItems
          If S.GetRow.RowType = RowType.Record Then
            ' GetContact returns Nothing for a row it cannot resolve, and reading .ID on Nothing
            ' throws. The whole call is then logged as "GetContactList:GridEx" and returns
            ' Nothing, never a partial list.
            G(iRow) = GetContact(S.GetRow).ID
            iRow += 1
          End If
        Next
        ' All collected IDs are fetched in one call rather than one lookup per row.
        Return Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, G)
      Catch ex As Exception
        LogError.Write(ex, "GetContactList:GridEx")
      End Try
      Return Nothing
    End Get
  End Property
#End Region
#Region " Company "
  ''' <summary>
  ''' Works like GetContact. Integer rows index CurrentCompanyList, while Guid and column rows go
  ''' through GetCompanyByGuid, with the column value cast directly to Guid.
  ''' </summary>
  Public ReadOnly Property GetCompany(ByVal cRow As GridEXRow) As Act.Framework.Companies.Company
    Get
      If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then Return Nothing
      If cRow.DataRow Is Nothing Then
        LogError.Write(New Exception("GetCompany:cRow=Nothing"), "GetCompany:cRow=Nothing")
        Return Nothing
      End If
      Try
        If TypeOf cRow.DataRow Is Guid Then Return Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, CType(cRow.DataRow, Guid))
        If TypeOf cRow.DataRow Is Integer Then Return Me.HostApplication.ApplicationState.CurrentCompanyList(CInt(cRow.DataRow))
        If HostFramework.IsLoggedOn Then Return Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, CType(cRow.DataRow(Me.RecordGUIDColumnKey), Guid))
        Return Nothing
      Catch ex As Exception
        LogError.Write(ex, "GetCompany")
      End Try
      Return Nothing
    End Get
  End Property
  ''' <summary>
  ''' Uses the grid's current row (GetRow) rather than its selection, so at most one company is
  ''' returned even when several rows are selected.
  ''' </summary>
  Public ReadOnly Property GetCompanyList() As Act.Framework.Companies.CompanyList
    Get
      Return GetCompanyList(Me.usrGridExGeneric.GridEX.GetRow)
    End Get
  End Property
  ''' <summary>
  ''' Follows the same dispatch as the single-row GetContactList and yields a one-element
  ''' CompanyList, built either from the ID or from the indexed company through
  ''' GetCompanyAsCompanyList.
  ''' </summary>
  Public ReadOnly Property GetCompanyList(ByVal cRow As GridEXRow) As Act.Framework.Companies.CompanyList
    Get
      If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then Return Nothing
      If cRow.DataRow Is Nothing Then
        LogError.Write(New Exception("GetCompanyList:cRow=Nothing"), "GetCompanyList:cRow=Nothing")
        Return Nothing
      End If
      Try
        If TypeOf cRow.DataRow Is Guid Then Return Gallanex.Common.Classes.Companies.GetCompanyListByIDs(HostFramework, Nothing, New Guid() {CType(cRow.DataRow, Guid)})
        If TypeOf cRow.DataRow Is Integer Then Return HostFramework.Companies.GetCompanyAsCompanyList(Me.HostApplication.ApplicationState.CurrentCompanyList(CInt(cRow.DataRow)))
        If HostFramework.IsLoggedOn Then Return Gallanex.Common.Classes.Companies.GetCompanyListByIDs(HostFramework, Nothing, New Guid() {CType(cRow.DataRow(Me.RecordGUIDColumnKey), Guid)})
        Return Nothing
      Catch ex As Exception
        LogError.Write(ex, "GetCompanyList")
      End Try
      Return Nothing
    End Get
  End Property
#End Region
#Region " Group "
  ''' <summary>
  ''' Group version of the row lookup. Integer rows index CurrentGroupList, and the GUID column
  ''' value must already be a Guid for the cast to succeed.
  ''' </summary>
  Public ReadOnly Property GetGroup(ByVal cRow As GridEXRow) As Act.Framework.Groups.Group
    Get
      If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then Return Nothing
      If cRow.DataRow Is Nothing Then
        LogError.Write(New Exception("GetGroup:cRow=Nothing"), "GetGroup:cRow=Nothing")
        Return Nothing
      End If
      Try
        If TypeOf cRow.DataRow Is Guid Then Return Gallanex.Common.Classes.Groups.GetGroupByGuid(HostFramework, CType(cRow.DataRow, Guid))
        If TypeOf cRow.DataRow Is Integer Then Return Me.HostApplication.ApplicationState.CurrentGroupList(CInt(cRow.DataRow))
        If HostFramework.IsLoggedOn Then Return Gallanex.Common.Classes.Groups.GetGroupByGuid(HostFramework, CType(cRow.DataRow(Me.RecordGUIDColumnKey), Guid))
        Return Nothing
      Catch ex As Exception
        LogError.Write(ex, "GetGroup")
      End Try
      Return Nothing
    End Get
  End Property
  ''' <summary>
  ''' Yields a one-element GroupList for the row, so group actions that take lists can be driven
  ''' from a single grid row.
  ''' </summary>
  Public ReadOnly Property GetGroupList(ByVal cRow As GridEXRow) As Act.Framework.Groups.GroupList
    Get
      If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then Return Nothing
      If cRow.DataRow Is Nothing Then
        LogError.Write(New Exception("GetGroupList:cRow=Nothing"), "GetGroupList:cRow=Nothing")
        Return Nothing
      End If
      Try
        If TypeOf cRow.DataRow Is Guid Then Return Gallanex.Common.Classes.Groups.GetGroupListByIDs(HostFramework, Nothing, New Guid() {CType(cRow.DataRow, Guid)})
        If TypeOf cRow.DataRow Is Integer Then Return HostFramework.Groups.GetGroupAsGroupList(Me.HostApplication.ApplicationState.CurrentGroupList(CInt(cRow.DataRow)))
        If HostFramework.IsLoggedOn Then Return Gallanex.Common.Classes.Groups.GetGroupListByIDs(HostFramework, Nothing, New Guid() {CType(cRow.DataRow(Me.RecordGUIDColumnKey), Guid)})
        Return Nothing
      Catch ex As Exception
        LogError.Write(ex, "GetGroupList")
      End Try
      Return Nothing
    End Get
  End Property
#End Region
#Region " Opportunity "
  ''' <summary>
  ''' Opportunity version of the row lookup. Integer rows index the application's
  ''' CurrentOpportunities list.
  ''' </summary>
  Public ReadOnly Property GetOpportunity(ByVal cRow As GridEXRow) As Act.Framework.Opportunities.Opportunity
    Get
      If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then Return Nothing
      If cRow.DataRow Is Nothing Then
        LogError.Write(New Exception("GetOpportunity:cRow=Nothing"), "GetOpportunity:cRow=Nothing")
        Return Nothing
      End If
      Try
        ' DataRow and, below, the column value are passed to GetOpportunityByGuid as Object with
        ' no cast here, so any conversion happens inside that helper.
        If TypeOf cRow.DataRow Is Guid Then Return Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(HostFramework, cRow.DataRow)
        If TypeOf cRow.DataRow Is Integer Then Return Me.HostApplication.ApplicationState.CurrentOpportunities(CInt(cRow.DataRow))
        If HostFramework.IsLoggedOn Then Return Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(Me.HostFramework, cRow.DataRow(Me.RecordGUIDColumnKey))
        Return Nothing
      Catch ex As Exception
        LogError.Write(ex, "GetOpportunity")
      End Try
      Return Nothing
    End Get
  End Property
  ''' <summary>
  ''' Yields a one-element OpportunityList through GetOpportunityListByIDs or
  ''' GetOpportunityAsOpportunityList, matching the other list properties.
  ''' </summary>
  Public ReadOnly Property GetOpportunityList(ByVal cRow As GridEXRow) As Act.Framework.Opportunities.OpportunityList
    Get
      If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then Return Nothing
      If cRow.DataRow Is Nothing Then
        LogError.Write(New Exception("GetOpportunityList:cRow=Nothing"), "GetOpportunityList:cRow=Nothing")
        Return Nothing
      End If
      Try
        If TypeOf cRow.DataRow Is Guid Then Return Gallanex.Common.Classes.Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, New Guid() {CType(cRow.DataRow, Guid)})
        If TypeOf cRow.DataRow Is Integer Then Return HostFramework.Opportunities.GetOpportunityAsOpportunityList(Me.HostApplication.ApplicationState.CurrentOpportunities(CInt(cRow.DataRow)))
        If HostFramework.IsLoggedOn Then Return Gallanex.Common.Classes.Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, New Guid() {CType(cRow.DataRow(Me.RecordGUIDColumnKey), Guid)})
        Return Nothing
      Catch ex As Exception
        LogError.Write(ex, "GetOpportunityList")
      End Try
      Return Nothing
    End Get
  End Property
#End Region
#Region " Activity "
  ''' <summary>
  ''' Activities have only a list property here. GetActivityListByGuids receives a one-element Guid
  ''' array together with True as its third argument.
  ''' </summary>
  Public ReadOnly Property GetActivityList(ByVal cRow As GridEXRow) As Act.Framework.Activities.ActivityList
    Get
      If cRow Is Nothing OrElse cRow.RowType <> RowType.Record Then Return Nothing
      If cRow.DataRow Is Nothing Then
        LogError.Write(New Exception("GetActivityList:cRow=Nothing"), "GetActivityList:cRow=Nothing")
        Return Nothing
      End If
      Try
        If TypeOf cRow.DataRow Is Guid Then Return Gallanex.Common.Classes.Activities.GetActivityListByGuids(HostFramework, New Guid() {CType(cRow.DataRow, Guid)}, True)
        ' Integer rows have no application-state list to index for activities, so they return
        ' Nothing without logging.
        If TypeOf cRow.DataRow Is Integer Then Return Nothing
        If HostFramework.IsLoggedOn Then Return Gallanex.Common.Classes.Activities.GetActivityListByGuids(HostFramework, New Guid() {CType(cRow.DataRow(Me.RecordGUIDColumnKey), Guid)}, True)
        Return Nothing
      Catch ex As Exception
        LogError.Write(ex, "GetActivityList")
      End Try
      Return Nothing
    End Get
  End Property
#End Region


#End Region

End Class
