' Builds and runs one SQL query for the generic entity grid, returning the rows as a DataSet with
' duplicate entity rows removed. It first decides which of the contact, company, group and
' opportunity tables to join, from the entity manager's parent flags or from the grid's visible
' columns. It then fills the shared SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLGroupBy
' and SQLCurrentOrder fields step by step, so later steps append to what earlier steps wrote. The
' membership display modes discard that FROM and WHERE and replace them with an ID list for the
' current contact. Any failure is reported or logged from those same fields, and an empty DataSet
' is returned.
Imports System.IO
Imports System.ComponentModel.Composition
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Runtime.CompilerServices

Imports Janus.Windows.GridEX
Imports Janus.Data

Imports Act.Framework
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI.Utilities

Imports Gallanex.Common.Utilities.GallanexData

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomSubEntity
Imports Gallanex.Common.Classes.FileSubEntity
Imports Gallanex.Common.Classes.MailSubEntity
Imports Gallanex.Common.Classes.CustomRelationshipEntity
Imports Gallanex.Common.Classes.FileRelationshipEntity
Imports Gallanex.Common.Classes.MailRelationshipEntity
Imports Gallanex.Common.Classes.NoteSubEntity
Imports Gallanex.Common.Classes.GridExRowEventArgs

Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.GridExButtonMenu
Imports Gallanex.Common.GridEx.GridExScheduleMenu

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities.GallanexCollections
Imports Gallanex.Common.Utilities.GallanexCriterias
Imports Gallanex.Common.Utilities.Entity
Imports Gallanex.Common.Utilities.filters
Imports Gallanex.Common.Utilities.Gridex
Imports Gallanex.Common.Utilities.NotesHistoryUtilities
Imports Gallanex.Common.Utilities.Registration
Imports Gallanex.Common.Data
Imports Gallanex.Common.Web

Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Calendar
Imports Gallanex.Common.CalendarControls
Imports Gallanex.Common.WebService

Imports Gallanex.Common.DataAnalytics


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' WhereStringForOneRecord narrows the query to a single record when it is not empty.
    ''' SQLCurrentWhere is never cleared before the appends below, so the result also keeps whatever
    ''' filter that field held before the call.
    ''' </summary>
    Private Function GetCustomDataSetUnified(ByVal WhereStringForOneRecord As String) As DataSet

        Try

            Dim IncludeContactTable As Boolean = False
            Dim IncludeCompanyTable As Boolean = False
            Dim IncludeGroupTable As Boolean = False
            Dim IncludeOpportunityTable As Boolean = False

            ' With an entity manager, ParentEntity is a bit mask and each table is included when
            ' its flag bit is set. For example, a mask of ContactTable Or CompanyTable turns on
            ' the contact and company joins only.
            If Not EntityManager Is Nothing Then

                IncludeContactTable = ((Me.EntityManager.ManagedEntity.ParentEntity And CustomEntityParentEnum.ContactTable) = CustomEntityParentEnum.ContactTable)
                IncludeCompanyTable = ((Me.EntityManager.ManagedEntity.ParentEntity And CustomEntityParentEnum.CompanyTable) = CustomEntityParentEnum.CompanyTable)
                IncludeGroupTable = ((Me.EntityManager.ManagedEntity.ParentEntity And CustomEntityParentEnum.GroupTable) = CustomEntityParentEnum.GroupTable)
                IncludeOpportunityTable = ((Me.EntityManager.ManagedEntity.ParentEntity And CustomEntityParentEnum.OpportunityTable) = CustomEntityParentEnum.OpportunityTable)
            Else
                ' Without an entity manager, the tables come from the visible grid columns. Each
                ' DataMember has the form "TABLE FIELD", and the text before the first space picks
                ' the table. A DataMember with no space makes Substring throw, which ends in the
                ' outer Catch and an empty DataSet.
                For Each CurrentColumn As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If CurrentColumn.Visible And CurrentColumn.DataMember <> "" Then

                        Select Case CurrentColumn.DataMember.Substring(0, CurrentColumn.DataMember.ToUpper.IndexOf(" "))
                            Case "CONTACT"
                                IncludeContactTable = True
                            Case "COMPANY"
                                IncludeCompanyTable = True
                            Case "GROUP"
                                IncludeGroupTable = True
                            Case "OPPORTUNITY"
                                IncludeOpportunityTable = True

                        End Select

                    End If
                Next
            End If

            Dim CurrentTab As String

            '*****************************************************************************************************

            'set sqlstring usergrouptable name to be used as reference for building  select string
            Dim UserGroupTable As String = "[" & Me.EntityName & "]"

            ' CurrentTab is the entity name with its spaces removed, used to build link table and
            ' ID column names. For example, "CUSTOMER PRODUCT" becomes "CUSTOMERPRODUCT" and gives
            ' the column CUSTOMERPRODUCTID, while UserGroupTable keeps the bracketed spaced name.
            CurrentTab = Me.EntityName.Replace(" ", "")

            'get column order which is common 
            Me.SQLCurrentOrder = GetSortStringFromCriteria(Me.HostTableName)


            ' The select list is built before any FROM text because it depends only on the grid
            ' and the include flags found above. Flags that the lookups set later do not add
            ' columns here.
            Me.SQLCurrentSelect = Me.GetSelectGroupbyStringfromGridExUnifiedv6(False, IncludeContactTable, IncludeCompanyTable, IncludeGroupTable, IncludeOpportunityTable)

            'Establish if we have sepcific record criteria passed
            If WhereStringForOneRecord <> String.Empty Then
                ' The single-record filter is added with AND only when a filter already exists, so
                ' an empty WHERE becomes just the passed clause.
                Me.SQLCurrentWhere = Me.SQLCurrentWhere & IIf(Me.SQLCurrentWhere.Length = 0, "", " AND ") & WhereStringForOneRecord
            End If

            '*****************************************************************************************************

            Dim IncludeParentJoin As Boolean = True
            Dim CustomEntityName As String = String.Empty


            ' This finds at most one related custom entity: the first visible column whose table
            ' prefix is not a standard table, an activity table or this entity itself, and for
            ' which GetEntityManager returns a manager. Exit For stops at the first match, so
            ' further custom tables in the grid are not joined.
            For Each CurrentColumn As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                If CurrentColumn.Visible And CurrentColumn.DataMember <> "" Then

                    Select Case CurrentColumn.DataMember.Substring(0, CurrentColumn.DataMember.ToUpper.IndexOf(" "))
                        Case "CONTACT"
                        Case "COMPANY"
                        Case "GROUP"
                        Case "OPPORTUNITY"
                        Case "ACTIVITY", "TOOLKITEXTENDED_ACTV"
                        Case Else
                            If CurrentColumn.DataMember.Substring(0, CurrentColumn.DataMember.ToUpper.IndexOf(" ")).ToUpper <> Me.EntityName.ToUpper Then
                                If Not GetEntityManager(HostFramework, (CurrentColumn.DataMember.Substring(0, CurrentColumn.DataMember.ToUpper.IndexOf(" ")).ToUpper)) Is Nothing Then
                                    CustomEntityName = CurrentColumn.DataMember.Substring(0, CurrentColumn.DataMember.ToUpper.IndexOf(" ")).ToUpper
                                    Exit For
                                End If
                            End If
                    End Select
                End If
            Next

            '*****************************************************************************************************

            Me.SQLCurrentFrom = "FROM " & UserGroupTable & " "

            ' The lookup chosen in lstLookups adds its filter text to the WHERE clause. When that
            ' text is not empty, it also forces the matching table to be joined, because the
            ' filter refers to that table's columns.
            Select Case Me.lstLookups.SelectedIndex

                Case GallanexEntityLookups.Contact
                    Dim ContactString As String = Me.ConvertContactLookupToString
                    If ContactString <> String.Empty Then
                        Me.SQLCurrentWhere = Me.SQLCurrentWhere & IIf(Me.SQLCurrentWhere = String.Empty, "", " AND ") & ContactString
                        IncludeContactTable = True
                    End If

                Case GallanexEntityLookups.Group
                    Dim GroupString As String = Me.ConvertGroupLookupToString

                    If GroupString <> String.Empty Then
                        Me.SQLCurrentWhere = Me.SQLCurrentWhere & IIf(Me.SQLCurrentWhere = String.Empty, "", " AND ") & GroupString
                        IncludeGroupTable = True
                    End If

                Case GallanexEntityLookups.Company
                    Dim CompanyString As String = Me.ConvertCompanyLookupToString
                    If CompanyString <> String.Empty Then
                        Me.SQLCurrentWhere = Me.SQLCurrentWhere & IIf(Me.SQLCurrentWhere = String.Empty, "", " AND ") & CompanyString
                        IncludeCompanyTable = True
                    End If

                Case GallanexEntityLookups.Opportunity
                    Dim OpportunityString As String = Me.ConvertOpportunityLookupToString
                    If OpportunityString <> String.Empty Then
                        Me.SQLCurrentWhere = Me.SQLCurrentWhere & IIf(Me.SQLCurrentWhere = String.Empty, "", " AND ") & OpportunityString
                        IncludeOpportunityTable = True
                    End If

            End Select

            ' The link table suffix is cut to 19 characters. For example, the CurrentTab
            ' "CUSTOMERPRODUCTREGISTRATION" (27 characters) gives "CUSTOMERPRODUCTREGI", so the
            ' joined table is CONTACT_CUSTOMERPRODUCTREGI. The same cut is applied to the company
            ' link table.
            Dim GroupStringLink As String = CurrentTab
            If GroupStringLink.ToString.Length > 19 Then
                GroupStringLink = CurrentTab.Substring(0, 19)
            End If

            Dim GroupStringLink2 As String = CurrentTab
            If GroupStringLink2.ToString.Length > 19 Then
                GroupStringLink2 = GroupStringLink2.Substring(0, 19)
            End If


            'add contact join string
            If IncludeContactTable = True Then

                ' For a contact host, nothing is added at this point. The contact join is appended
                ' after the opportunity joins further down, and only when the opportunity table is
                ' included.
                If HostTableName = ACTData.ACTTableName.Contact Then

                ElseIf HostTableName = ACTData.ACTTableName.Opportunity Then
                    If Not IncludeParentJoin = False Then
                        ' For an opportunity host, the joins depend on the tab mode. Opportunity
                        ' mode reaches contacts through CONTACT_OPPORTUNITY, and contact mode
                        ' through COMPANY_CONTACT.
                        If Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Opportunity Then
                            Me.SQLCurrentFrom += "  RIGHT JOIN CONTACT_OPPORTUNITY ON CONTACT.CONTACTID = CONTACT_OPPORTUNITY.CONTACTID " &
                                 " INNER JOIN OPPORTUNITY ON CONTACT_OPPORTUNITY.OPPORTUNITYID =  OPPORTUNITY.OPPORTUNITYID"
                        ElseIf Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Contact Then
                            Me.SQLCurrentFrom += "  INNER JOIN COMPANY_CONTACT ON CONTACT.CONTACTID = COMPANY_CONTACT.CONTACTID "
                        End If
                    End If
                Else
                    If Not IncludeParentJoin = False Then
                        ' For other hosts, the entity is full joined to its CONTACT_ link table on
                        ' <CurrentTab>ID, and that link table is joined to CONTACT. Full joins
                        ' keep rows that have no match on either side, so one entity row can
                        ' appear once per linked contact.
                        Me.SQLCurrentFrom += "   FULL JOIN CONTACT_" & GroupStringLink & " ON " & UserGroupTable & "." & CurrentTab & "ID = CONTACT_" & GroupStringLink & "." & CurrentTab & "ID  " &
                         "  FULL JOIN CONTACT ON CONTACT_" & GroupStringLink & ".CONTACTID = CONTACT.Contactid"
                    Else
                        Me.SQLCurrentFrom += ", CONTACT, CONTACT_" & GroupStringLink
                        Me.SQLCurrentWhere = Me.SQLCurrentWhere & " AND CUSTOMERPRODUCT.CUSTOMERPRODUCTID = CONTACT_CUSTOMERPRODUCT.CUSTOMERPRODUCTID " &
                         " AND CONTACT_CUSTOMERPRODUCT.CONTACTID = CONTACT.Contactid "
                    End If
                End If

            End If

            'add company join string
            If IncludeCompanyTable = True Then
                If Not IncludeParentJoin = False Then
                    ' In opportunity tab mode, except under an activity host, companies are
                    ' reached through COMPANY_OPPORTUNITY. Otherwise the COMPANY_ link table keyed
                    ' on the entity ID is used.
                    If HostTableName <> ACTData.ACTTableName.Activity And Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Opportunity Then
                        Me.SQLCurrentFrom += "   INNER JOIN COMPANY_OPPORTUNITY ON COMPANY.Companyid = COMPANY_OPPORTUNITY.Companyid   " &
                               " INNER JOIN OPPORTUNITY ON COMPANY_OPPORTUNITY.Opportunityid = OPPORTUNITY.Opportunityid"
                    Else
                        Me.SQLCurrentFrom += "   FULL JOIN COMPANY_" & GroupStringLink2 & " ON " & UserGroupTable & "." & CurrentTab & "ID = COMPANY_" & GroupStringLink2 & "." & CurrentTab & "ID  " &
                         "  FULL JOIN COMPANY ON COMPANY_" & GroupStringLink2 & ".COMPANYID = COMPANY.COMPANYID"
                    End If
                Else
                    Me.SQLCurrentFrom += ", COMPANY, COMPANY_" & GroupStringLink2
                    Me.SQLCurrentWhere = Me.SQLCurrentWhere & " AND COMPANY_CUSTOMERPRODUCT.CUSTOMERPRODUCTID = CUSTOMERPRODUCT.CUSTOMERPRODUCTID " &
                     " AND COMPANY_CUSTOMERPRODUCT.COMPANYID = COMPANY.Companyid "
                End If

            End If

            If IncludeGroupTable = True Then

                If Not IncludeParentJoin = False Then

                    ' The group link table uses the full CurrentTab with no length cut. GROUP is
                    ' bracketed because it is an SQL keyword.
                    Me.SQLCurrentFrom += "   FULL JOIN GROUP_" & CurrentTab & " ON GROUP_" & CurrentTab & "." & CurrentTab & "ID = " & UserGroupTable & "." & CurrentTab & "ID  " &
                     " FULL JOIN [GROUP] ON [GROUP].GROUPID = GROUP_" & CurrentTab & ".GROUPID"
                Else
                    Me.SQLCurrentFrom += ", GROUP, GROUP_" & CurrentTab
                    Me.SQLCurrentWhere = Me.SQLCurrentWhere & " AND GROUP_CUSTOMERPRODUCT.CUSTOMERPRODUCTID = CUSTOMERPRODUCT.CUSTOMERPRODUCTID " &
                     " AND GROUP_CUSTOMERPRODUCT.GROUPID = GROUP.GROUPid "
                End If

            End If

            'special case for product_servce because it needs to map back to opportunityproduct to map
            ' to indiviual opportunites that have sold a given product

            If Me.EntityName = "PRODUCT_SERVICE" Then
                ' Product/service rows reach opportunities through OPPORTUNITY_PRODUCTSERVICE, so
                ' the opportunity join is always forced for that entity.
                IncludeOpportunityTable = True
            End If

            ' Notes and histories shown as related items on an opportunity tab also need the
            ' opportunity join. Other tab modes leave the flag as it is.
            If Me.EntityName.ToUpper = "NOTE" And Me.EntityViewMode = GallanexEnumorators.EntityViewMode.RelatedItems Then
                Select Case Me.EntityTabMode
                    Case GallanexEnumorators.EntityTabMode.Opportunity
                        IncludeOpportunityTable = True
                    Case Else

                End Select

            End If

            If Me.EntityName.ToUpper = "HISTORY" And Me.EntityViewMode = GallanexEnumorators.EntityViewMode.RelatedItems Then
                Select Case Me.EntityTabMode
                    Case GallanexEnumorators.EntityTabMode.Opportunity
                        IncludeOpportunityTable = True
                    Case Else

                End Select

            End If

            If IncludeOpportunityTable = True Then

                ' The opportunity link table suffix is cut to 15 characters, shorter than the 19
                ' used for contacts and companies. For example, "CUSTOMERPRODUCTREGISTRATION"
                ' gives OPPORTUNITY_CUSTOMERPRODUCT.
                Dim OpportunityTableName As String = CurrentTab

                If OpportunityTableName.Length > 15 Then
                    OpportunityTableName = OpportunityTableName.Substring(0, 15)
                End If

                If Not IncludeParentJoin = False Then


                    ' Related notes join OPPORTUNITY_NOTE on NOTEID rather than an OPPORTUNITY_
                    ' table named from CurrentTab.
                    If Me.EntityName.ToUpper = "NOTE" And Me.EntityViewMode = GallanexEnumorators.EntityViewMode.RelatedItems Then

                        'some usages maybe confused by the fact we need to map to OPPORTUNITY_NOTE vs OPPORTUNITY_CUSTOMERNOTE
                        Me.SQLCurrentFrom += "   FULL JOIN OPPORTUNITY_NOTE ON NOTE.NOTEID = OPPORTUNITY_NOTE.NOTEID "
                    Else

                        If Me.EntityName.ToUpper = "HISTORY" And Me.EntityViewMode = GallanexEnumorators.EntityViewMode.RelatedItems Then

                            ' Histories use the generic opportunity link table only when the
                            ' host's current view is the opportunity detail view. In every other
                            ' view they use OPPORTUNITY_HISTORY keyed on HISTORYID.
                            If Me.HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                                Me.SQLCurrentFrom += "   FULL JOIN OPPORTUNITY_" & OpportunityTableName & " ON OPPORTUNITY_" & OpportunityTableName & "." & CurrentTab & "ID = " & UserGroupTable & "." & CurrentTab & "ID  " &
                                       " FULL JOIN OPPORTUNITY ON OPPORTUNITY.Opportunityid = OPPORTUNITY_" & OpportunityTableName & ".OPPORTUNITYID "
                            Else
                                Me.SQLCurrentFrom += "   FULL JOIN OPPORTUNITY_HISTORY ON HISTORY.HISTORYID = OPPORTUNITY_HISTORY.HISTORYID "
                            End If

                        Else
                            If Me.EntityName = "PRODUCT_SERVICE" Then
                                Me.SQLCurrentFrom += "  FULL JOIN OPPORTUNITY_PRODUCTSERVICE ON PRODUCT_SERVICE.PRODUCTSERVICEID = OPPORTUNITY_PRODUCTSERVICE.PRODUCTSERVICEID   FULL JOIN OPPORTUNITY ON OPPORTUNITY_PRODUCTSERVICE.OPPORTUNITYID = OPPORTUNITY.OPPORTUNITYID"
                            Else
                                Me.SQLCurrentFrom += "   FULL JOIN OPPORTUNITY_" & OpportunityTableName & " ON OPPORTUNITY_" & OpportunityTableName & "." & CurrentTab & "ID = " & UserGroupTable & "." & CurrentTab & "ID  " &
                                  " FULL JOIN OPPORTUNITY ON OPPORTUNITY.Opportunityid = OPPORTUNITY_" & OpportunityTableName & ".OPPORTUNITYID "
                            End If

                        End If
                    End If
                Else
                    Me.SQLCurrentFrom += ", OPPORTUNITY, OPPORTUNITY_" & CurrentTab
                    Me.SQLCurrentWhere = Me.SQLCurrentWhere & " AND OPPORTUNITY_CUSTOMERPRODUCT.CUSTOMERPRODUCTID = CUSTOMERPRODUCT.CUSTOMERPRODUCTID " &
                      " AND OPPORTUNITY_CUSTOMERPRODUCT.OPPORTUNITYID = OPPORTUNITY.OPPORTUNITYid "

                End If

                'for some reason the Opportunity and Contact tables must be inverted to work
                If IncludeContactTable = True Then
                    ' For a contact host, CONTACT is joined last, from OPPORTUNITY.Contactid, so
                    ' OPPORTUNITY must already be in the FROM text. That is why this join is
                    ' placed after the opportunity joins.
                    If HostTableName = ACTData.ACTTableName.Contact Then
                        Me.SQLCurrentFrom += "  INNER JOIN CONTACT ON OPPORTUNITY.Contactid = CONTACT.CONTACTID"
                    End If
                End If

            End If

            If CustomEntityName IsNot String.Empty Then
                If Not IncludeParentJoin = False Then
                    ' Both IDs are converted to 36-character text before comparing, so the custom
                    ' entity's own ID is matched against this entity's ParentEntityID as text of
                    ' the same form.
                    Me.SQLCurrentFrom += "  FULL JOIN [" & CustomEntityName & "] ON (CONVERT([CHAR](36), " & CustomEntityName & "." & CustomEntityName & "ID) = CONVERT([CHAR](36), " & Me.EntityName.ToUpper & ".ParentEntityID))"
                Else
                    Me.SQLCurrentFrom += ", " & CustomEntityName
                    Me.SQLCurrentWhere = Me.SQLCurrentWhere & " AND (CONVERT([CHAR](36), PRODUCTNUMBERS.PRODUCTNUMBERSID) = CONVERT([CHAR](36), CUSTOMERPRODUCT.ParentEntityID)) "
                End If
            End If


            Me.SQLCurrentWhere = Me.SQLCurrentWhere

            '*****************************************************************************************************
            Me.SQLGroupBy = Me.GetSelectGroupbyStringfromGridExUnified(True)

            ' The preference key combines view mode and tab mode, for example
            ' "RelatedItems.Opportunity.Show.Completed". Unless it is "TRUE", activity hosts add
            ' Completed = 0 so only open activities are returned.
            If Preferences.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed") = "TRUE" Then
            Else
                If HostTableName = ACTData.ACTTableName.Activity Then
                    Me.SQLCurrentWhere &= IIf(Me.SQLCurrentWhere = String.Empty, "", " AND ").ToString & "(" & Me.EntityName.ToUpper & ".Completed = 0)"
                End If
            End If


            ' Membership displays replace the FROM and the whole WHERE built above, so lookup,
            ' single-record and completed filters no longer apply. The WHERE becomes an OR list of
            ' the current contact's dynamic memberships, for example "[GROUP].[GROUPID] = 'a' OR
            ' [GROUP].[GROUPID] = 'b'" for two groups.
            If Me.EntityDisplayName.ToUpper = "Group_Membership".ToUpper Or Me.EntityDisplayName.ToUpper = "Company_Membership".ToUpper Then

                Me.SQLGroupBy = ""

                Me.SQLCurrentOrder = GetSortStringFromEntitySortCriteria()

                If Me.HostTableName = ACTData.ACTTableName.Group Then

                    Me.SQLCurrentFrom = "FROM [GROUP] "

                    Dim DynamicGroupList As Act.Framework.Groups.GroupList = Me.HostFramework.Groups.GetContactDynamicGroupMembership(Me.HostApplication.ApplicationState.CurrentContact, Nothing)
                    Me.SQLCurrentWhere = String.Empty

                    ' With no memberships there is nothing to list, so an empty DataSet is
                    ' returned before any query runs.
                    If DynamicGroupList.Count = 0 Then
                        Return New DataSet
                    Else

                        For Each CurrentGroup As Act.Framework.Groups.Group In DynamicGroupList
                            Me.SQLCurrentWhere &= IIf(Me.SQLCurrentWhere = String.Empty, "", " OR ") & "[GROUP].[GROUPID] = '" & CurrentGroup.ID.ToString & "'"
                        Next
                    End If

                ElseIf Me.HostTableName = ACTData.ACTTableName.Company Then
                    Me.SQLCurrentFrom = "FROM [Company] "

                    Dim DynamicCompanyList As Act.Framework.Companies.CompanyList = Me.HostFramework.Companies.GetContactDynamicCompanyMembership(Me.HostApplication.ApplicationState.CurrentContact, Nothing)
                    Me.SQLCurrentWhere = String.Empty

                    If DynamicCompanyList.Count = 0 Then
                        Return New DataSet
                    Else

                        For Each CurrentCompany As Act.Framework.Companies.Company In DynamicCompanyList
                            Me.SQLCurrentWhere &= IIf(Me.SQLCurrentWhere = String.Empty, "", " OR ") & "[COMPANY].[COMPANYID] = '" & CurrentCompany.ID.ToString & "'"
                        Next
                    End If

                End If

            End If
            'special case for contact groups when group acts as group contact group filter
            If Me.EntityDisplayName.ToUpper = "Contact_Groups".ToUpper Or Me.EntityDisplayName.ToUpper = "Contact_Company".ToUpper Then

                Me.SQLGroupBy = ""

                Me.SQLCurrentOrder = GetSortStringFromEntitySortCriteria()

                If Me.HostTableName = ACTData.ACTTableName.Group Then

                    Me.SQLCurrentFrom = "FROM [GROUP] "

                    Dim DynamicGroupList As Act.Framework.Groups.GroupList = Me.HostFramework.Groups.GetContactDynamicGroupMembership(Me.HostApplication.ApplicationState.CurrentContact, Nothing)
                    Dim StaticGroupList As Act.Framework.Groups.GroupList = Me.HostFramework.Groups.GetGroupsByStaticContact(Me.HostApplication.ApplicationState.CurrentContact, Nothing)
                    Me.SQLCurrentWhere = String.Empty

                    ' The empty result is returned only when both lists are empty. If either has
                    ' entries, the other list simply adds no terms.
                    If StaticGroupList.Count = 0 And DynamicGroupList.Count = 0 Then
                        Return New DataSet
                    Else

                        For Each CurrentGroup As Act.Framework.Groups.Group In DynamicGroupList
                            Me.SQLCurrentWhere &= IIf(Me.SQLCurrentWhere = String.Empty, "", " OR ") & "[GROUP].[GROUPID] = '" & CurrentGroup.ID.ToString & "'"
                        Next

                        For Each CurrentGroup As Act.Framework.Groups.Group In StaticGroupList
                            Me.SQLCurrentWhere &= IIf(Me.SQLCurrentWhere = String.Empty, "", " OR ") & "[GROUP].[GROUPID] = '" & CurrentGroup.ID.ToString & "'"
                        Next
                    End If

                ElseIf Me.HostTableName = ACTData.ACTTableName.Company Then
                    Me.SQLCurrentFrom = "FROM [Company] "

                    Dim DynamicCompanyList As Act.Framework.Companies.CompanyList = Me.HostFramework.Companies.GetContactDynamicCompanyMembership(Me.HostApplication.ApplicationState.CurrentContact, Nothing)
                    Dim StaticCompanyList As Act.Framework.Companies.CompanyList = Me.HostFramework.Companies.GetCompaniesByStaticContact(Me.HostApplication.ApplicationState.CurrentContact, Nothing)
                    Me.SQLCurrentWhere = String.Empty

                    If StaticCompanyList.Count = 0 And DynamicCompanyList.Count = 0 Then
                        Return New DataSet
                    Else

                        For Each CurrentCompany As Act.Framework.Companies.Company In DynamicCompanyList
                            Me.SQLCurrentWhere &= IIf(Me.SQLCurrentWhere = String.Empty, "", " OR ") & "[COMPANY].[COMPANYID] = '" & CurrentCompany.ID.ToString & "'"
                        Next

                        For Each CurrentCompany As Act.Framework.Companies.Company In StaticCompanyList
                            Me.SQLCurrentWhere &= IIf(Me.SQLCurrentWhere = String.Empty, "", " OR ") & "[COMPANY].[COMPANYID] = '" & CurrentCompany.ID.ToString & "'"
                        Next
                    End If

                End If

            End If


            '*****************************************************************************************************


            '*****************************************************************************************************
            Try

                Dim ReturnedDataset As DataSet

                ' Without a startup connection string, the query runs through the host framework.
                ' Otherwise it runs against that connection string, using the overload that takes
                ' no group-by argument.
                If StartUpConnectString = String.Empty Then

                    ReturnedDataset = SQL.getSQLDataSet(Me.HostFramework, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLGroupBy, Me.SQLCurrentOrder)
                Else
                    ReturnedDataset = SQL.getSQLDataSet(StartUpConnectString, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)
                End If

                'delete any duplicate rows that were returned from the returned dataset
                If Me.EntityDisplayName.ToUpper = "Group_Membership".ToUpper Or Me.EntityDisplayName.ToUpper = "Company_Membership".ToUpper Or Me.EntityDisplayName.ToUpper = "Contact_Groups".ToUpper Or Me.EntityDisplayName.ToUpper = "Contact_Company".ToUpper Then
                    '**********Dont execute below block of code as duplicates are being deleted prior to being returned from database 4/8/2020
                Else

                    ' The ID column is named "<EntityName> <EntityName>ID", following the "TABLE
                    ' FIELD" column naming. The full joins can return one row per linked record,
                    ' and only the first row seen for each ID is kept. For example, rows with IDs
                    ' A, B, A keep the first A and B and drop the second A.
                    Dim EntityColumn As String = Me.EntityName & " " & Me.EntityName & "ID"
                    Dim KeyTable As New Dictionary(Of String, String)
                    Dim RowstoRemove As New ArrayList

                    For Each DRow As DataRow In ReturnedDataset.Tables(0).Rows

                        Dim ID As String = DRow(EntityColumn).ToString

                        If KeyTable.ContainsKey(ID) Then
                            RowstoRemove.Add(DRow)
                        Else
                            KeyTable.Add(ID, ID)
                        End If
                    Next

                    ' Rows are removed in a second loop because changing the Rows collection while
                    ' the For Each above walks it would throw.
                    For Each DRow As DataRow In RowstoRemove
                        ReturnedDataset.Tables(0).Rows.Remove(DRow)
                    Next

                End If

                Try
                    ' The first column is made the primary key. If it holds duplicate or null
                    ' values, setting the key fails, the error is ignored, and the DataSet is
                    ' returned without a key.
                    ReturnedDataset.Tables(0).PrimaryKey = New DataColumn() {ReturnedDataset.Tables(0).Columns(0)}
                Catch ex As Exception
                    Dim x As String = ""
                End Try

                Return ReturnedDataset

            Catch ex As Exception
                ' The dialogs below are shown only when an entity manager exists. Logging happens
                ' afterward in every case.
                If Not Me.EntityManager Is Nothing Then
                    ' A custom table name with a space triggers this message, because the
                    ' bracketed and unbracketed name uses above would not match such a table.
                    If Me.EntityManager.ManagedEntity.Name.Contains(" ") = True Then

                        MessageBox.Show("Error retrieving records" & ControlChars.Cr & ControlChars.Cr &
                                        "REASON: Impact does not support spaces in custom tables names under these filtered conditions. This table was most likely created with another add-on." & ControlChars.Cr & ControlChars.Cr &
                                        "RSOLUTION: Duplicate the custom table and remove the spaces in the custom table name",
                                                       "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
                    End If


                    ' A permission-denied message from the OLE DB reader leads to an offer to
                    ' restart. If the user accepts, the restart helper starts when its file exists
                    ' in the Plugins folder, and then the host's File > Exit command closes the
                    ' application.
                    If ex.Message.Contains("DB_SEC_E_PERMISSIONDENIED") = True Then
                        MessageBox.Show("The Act! OLEDB reader returned a PERMISSIONDENIED error." & ControlChars.Cr & ControlChars.Cr &
                                       "REASON: The Act! OLEDB reader timeout out due to inactivity." & ControlChars.Cr & ControlChars.Cr &
                                       "RSOLUTION: Act! needs to be restarted.",
                                                      "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)

                        Thread.Sleep(1000)

                        If MessageBox.Show(UI.Culture.Resources.UIStrings.Restart_now, "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                            Dim ApplicationToExecute As String = Application.StartupPath & "\Plugins\Gallanex.Common.RestartACT.v12.exe"

                            If (File.Exists(ApplicationToExecute)) Then
                                System.Diagnostics.Process.Start(ApplicationToExecute)
                            End If

                            Me.HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/exit")

                        End If


                    End If

                    ' ACTOLEDB errors open a dialog that receives the exception, the FROM text and
                    ' the current database. The dialog is disposed once it closes.
                    If ex.Message.Contains("ACTOLEDB") = True Then

                        Dim msg As Data.frmErrorOLEDB = New Data.frmErrorOLEDB(Me.HostFramework, ex, Me.SQLCurrentFrom, Me.HostFramework.CurrentDatabase)
                        Dim result As DialogResult = msg.ShowDialog()
                        msg.Dispose()
                    End If

                End If


                ' The log receives the SQL fields as they stood when the failure happened, which
                ' can be partly built text.
                Me.LogErrorRefreshData(ex, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)

            End Try

        Catch ex As Exception
            ' Failures while building the query are caught here, including Substring errors and
            ' null references, and are logged with the same fields.
            Me.LogErrorRefreshData(ex, Me.EntityDataMode, Me.SQLCurrentSelect, Me.SQLCurrentFrom, Me.SQLCurrentWhere, Me.SQLCurrentOrder)

        End Try

        ' Reached only after an exception in either Try block. Each successful path returns
        ' earlier.
        Return New DataSet

    End Function

End Class
