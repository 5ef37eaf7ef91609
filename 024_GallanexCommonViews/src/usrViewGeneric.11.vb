' Loads and refreshes the rows shown in this control's grid for the host's contact, company,
' group, opportunity, relationship and custom sub-entity lists. The public Refresh entry points
' check the host table, the current view name or the view mode to decide whether a reload is
' needed, and can first move the grid to a given company or group before calling RefreshList. The
' private RefreshDataSet functions build the order, select, from and where pieces of a query and
' store them in the shared SQLCurrent fields. Data.SQL.getSQLDataSet then runs those pieces.
' Failures are logged rather than rethrown, and each builder then falls back to an empty dataset.
#Region " Imports "

Imports Act.Globalisation.ExceptionTools
Imports Act.Util.Reflection
Imports Act.Shared.Collections
Imports Act.UI
Imports Gallanex.Common.Classes.Validation

Imports Act.Actions
Imports Act.Data
Imports Act.Framework
Imports Act.Framework.Actions
Imports Act.Framework.Groups
Imports Act.Framework.Users
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.UI.Actions
Imports Act.UI.Contacts
Imports Act.UI.UILookupManager

Imports Gallanex.Common.Classes
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Exceptions
Imports Gallanex.Common.Classes.ACTData

Imports Gallanex.Common.Classes.ACTInterface
Imports Gallanex.Common.Classes.CustomEmail
Imports Gallanex.Common.Classes.CustomActivity

Imports Gallanex.Common.Classes.ACTData.ACTInterface

Imports Gallanex.Common.Views.UI
Imports Gallanex.Common.Views.UI.Build

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Parent Pointers "

#End Region

#Region " Sub Contols "

#End Region

#Region " SQL String Definition "


#End Region

#Region " GRID Functions "

    ''' <summary>
    ''' Selects the given company's grid row and then reloads the list; any error is logged under
    ''' this method's name and swallowed.
    ''' </summary>
    Public Sub RefreshCompany(ByVal Company As Company)
        Try
            ' The company's position in the host's current company list is used directly as the
            ' grid row, so the row is only moved while the root table has no groupings that would
            ' insert extra rows.
            If usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                ' IndexOf returns -1 when the company is not in the current list, and in that case
                ' the grid row is left where it is.
                If HostApplication.ApplicationState.CurrentCompanyList.IndexOf(Company) > -1 Then
                    usrGridExGeneric.GridEX.Row = HostApplication.ApplicationState.CurrentCompanyList.IndexOf(Company)
                End If
            End If
            Call RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "RefreshCompany")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads only when this view is hosted on the company table, so company list changes do not
    ''' reload views bound to other tables.
    ''' </summary>
    Public Sub RefreshCompanyList()
        Try
            If HostTableName = ACTTableName.Company Then
                RefreshList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshCompanyList")
        End Try

    End Sub

    ''' <summary>
    ''' Works like RefreshCompany but looks the group up in the host's current group list.
    ''' </summary>
    Public Sub RefreshGroup(ByVal Group As Group)
        Try
            If usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                If HostApplication.ApplicationState.CurrentGroupList.IndexOf(Group) > -1 Then
                    usrGridExGeneric.GridEX.Row = HostApplication.ApplicationState.CurrentGroupList.IndexOf(Group)
                End If
            End If
            Call RefreshList()
        Catch ex As Exception
            LogError.Write(ex, "RefreshGroup")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads only when this view is hosted on the group table.
    ''' </summary>
    Public Sub RefreshGroupList()
        Try
            If HostTableName = ACTTableName.Group Then
                RefreshList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshGroupList")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads only when this view is hosted on the opportunity table.
    ''' </summary>
    Public Sub RefreshOpportunityList()
        Try
            If HostTableName = ACTTableName.Opportunity Then
                RefreshList()
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshOpportunityList")
        End Try
    End Sub

    ''' <summary>
    ''' Overload that decides whether the parameterless RefreshList should run. A forced call always
    ''' reloads after rebuilding the options UI.
    ''' </summary>
    Public Sub RefreshList(ByVal ForceRefresh As Boolean)

        If ForceRefresh Then

            ' Options are refreshed before the data so that the reload uses the current options.
            Call RefreshOptionsUI()
            Call RefreshList()

        Else

            ' check that this event needs to fire
            If Not HostApplication Is Nothing Then

                ' A popup view always reloads, whatever host view is active.
                If EntityViewMode = GallanexEnumorators.EntityViewMode.ViewPopup Then

                    Call RefreshList()

                Else

                    ' Each of the four checks pairs a host list view name with an entity name
                    ' compared in upper case. Because CurrentViewName holds one value, at most one
                    ' of them reloads. When the view does not match this entity, no reload
                    ' happens.
                    If HostApplication.CurrentViewName = "Act.UI.IContactListView" And _
                            EntityName.ToUpper = "CONTACT" Then

                        Call RefreshList()

                    End If

                    If HostApplication.CurrentViewName = "Act.UI.ICompanyListView" And _
                           EntityName.ToUpper = "COMPANY" Then

                        Call RefreshList()

                    End If

                    If HostApplication.CurrentViewName = "Act.UI.IGroupListView" And _
                           EntityName.ToUpper = "GROUP" Then

                        Call RefreshList()

                    End If

                    If HostApplication.CurrentViewName = "Act.UI.IOpportunityView" And _
                           EntityName.ToUpper = "OPPORTUNITY" Then

                        Call RefreshList()

                    End If

                End If

            Else
                ' Without a host application there is no current view to check against, so the
                ' list always reloads.
                Call RefreshList()
            End If


        End If

    End Sub

    ''' <summary>
    ''' Builds and runs the opportunity list query from the host's current opportunity query. It
    ''' returns a dataset with one empty table if anything fails.
    ''' </summary>
    Private Function RefreshDataSetOpportunity() As DataSet

        Dim ds As New DataSet

        Try

            ' The shared SQL fields are cleared first so that, if a builder below throws, the
            ' error log shows only the pieces built for this query and none left over from an
            ' earlier one.
            SQLCurrentOrder = String.Empty
            SQLCurrentSelect = String.Empty
            SQLCurrentFrom = String.Empty
            SQLCurrentWhere = String.Empty

            SQLCurrentOrder = SQLOrderStringfromACTOpportunityQuery()
            SQLCurrentSelect = get_SQLSelectStringfromGridEx("OPPORTUNITY")
            SQLCurrentFrom = "OPPORTUNITY"
            SQLCurrentWhere = SQLWhereStringfromACTOpportunityQuery()

            ' All four pieces go to the data layer together with the host framework and data mode,
            ' which decide how the query is run.
            ds = Data.SQL.getSQLDataSet( _
                HostFramework, _
                EntityDataMode, _
                SQLCurrentSelect, _
                SQLCurrentFrom, _
                SQLCurrentWhere, _
                SQLCurrentOrder)

            Return ds

        Catch ex As Exception
            ' The partly built pieces are logged so that a failing query can be rebuilt from the
            ' log.
            LogErrorRefreshData(ex, _
                    EntityDataMode, _
                    SQLCurrentSelect, _
                    SQLCurrentFrom, _
                    SQLCurrentWhere, _
                    SQLCurrentOrder)
        End Try

        ' Client Error
        ds.Tables.Add(New DataTable)
        Return ds

    End Function

    ''' <summary>
    ''' Works like the opportunity builder but for groups.
    ''' </summary>
    Private Function RefreshDataSetGroup() As DataSet

        Dim ds As New DataSet

        Try

            SQLCurrentOrder = String.Empty
            SQLCurrentSelect = String.Empty
            SQLCurrentFrom = String.Empty
            SQLCurrentWhere = String.Empty

            SQLCurrentOrder = SQLOrderStringfromACTGroupQuery()
            SQLCurrentSelect = get_SQLSelectStringfromGridEx("GROUP")
            ' GROUP is a reserved word in SQL, so the table name is bracketed here, unlike COMPANY
            ' and OPPORTUNITY.
            SQLCurrentFrom = "[GROUP]"
            SQLCurrentWhere = SQLWhereStringfromACTGroupQuery()

            ds = Data.SQL.getSQLDataSet( _
                HostFramework, _
                EntityDataMode, _
                SQLCurrentSelect, _
                SQLCurrentFrom, _
                SQLCurrentWhere, _
                SQLCurrentOrder)

            Return ds

        Catch ex As Exception
            LogErrorRefreshData(ex, _
                    EntityDataMode, _
                    SQLCurrentSelect, _
                    SQLCurrentFrom, _
                    SQLCurrentWhere, _
                    SQLCurrentOrder)
        End Try

        ' Client Error
        ds.Tables.Add(New DataTable)
        Return ds

    End Function

    ''' <summary>
    ''' Works like the opportunity builder but for companies.
    ''' </summary>
    Private Function RefreshDataSetCompany() As DataSet

        Dim ds As New DataSet

        Try

            SQLCurrentOrder = String.Empty
            SQLCurrentSelect = String.Empty
            SQLCurrentFrom = String.Empty
            SQLCurrentWhere = String.Empty

            SQLCurrentOrder = SQLOrderStringfromACTCompanyQuery()
            SQLCurrentSelect = get_SQLSelectStringfromGridEx("COMPANY")
            SQLCurrentFrom = "COMPANY"
            SQLCurrentWhere = SQLWhereStringfromACTCompanyQuery()

            ds = Data.SQL.getSQLDataSet( _
                HostFramework, _
                EntityDataMode, _
                SQLCurrentSelect, _
                SQLCurrentFrom, _
                SQLCurrentWhere, _
                SQLCurrentOrder)

            Return ds

        Catch ex As Exception
            LogErrorRefreshData(ex, _
                    EntityDataMode, _
                    SQLCurrentSelect, _
                    SQLCurrentFrom, _
                    SQLCurrentWhere, _
                    SQLCurrentOrder)
        End Try

        ' Client Error
        ds.Tables.Add(New DataTable)
        Return ds


    End Function

    ''' <summary>
    ''' Builds the contact list query. The FROM clause depends on what kind of object the host's
    ''' current contact query is.
    ''' </summary>
    Private Function RefreshDataSetContact() As DataSet

        Dim ds As New DataSet

        Try

            SQLCurrentOrder = String.Empty
            SQLCurrentSelect = String.Empty
            SQLCurrentFrom = String.Empty
            SQLCurrentWhere = String.Empty

            SQLCurrentOrder = SQLOrderStringfromACTContactQuery()
            SQLCurrentSelect = get_SQLSelectStringfromGridEx("CONTACT")

            If Not HostApplication Is Nothing Then
                ' A simple query reads CONTACT alone. A group, company or opportunity adds that
                ' object's link table to CONTACT.
                If TypeOf HostApplication.ApplicationState.CurrentContactQuery Is SimpleContactQuery Then
                    SQLCurrentFrom = "CONTACT"
                ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Group Then
                    ' In SQL92 mode the link table is joined with an explicit INNER JOIN on
                    ' CONTACTID. In the other mode it is only listed after a comma, with no join
                    ' condition in the FROM text.
                    If EntitySQLMode = GallanexEnumorators.EntitySQLStandard.SQL92 Then
                        SQLCurrentFrom = "CONTACT INNER JOIN [GROUP_CONTACT] ON CONTACT.CONTACTID = GROUP_CONTACT.CONTACTID "
                    Else
                        SQLCurrentFrom = "CONTACT, GROUP_CONTACT"
                    End If
                ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Company Then
                    If EntitySQLMode = GallanexEnumorators.EntitySQLStandard.SQL92 Then
                        SQLCurrentFrom = "CONTACT INNER JOIN [COMPANY_CONTACT] ON CONTACT.CONTACTID = COMPANY_CONTACT.CONTACTID "
                    Else
                        SQLCurrentFrom = "CONTACT, COMPANY_CONTACT"
                    End If
                ElseIf TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Opportunity Then
                    If EntitySQLMode = GallanexEnumorators.EntitySQLStandard.SQL92 Then
                        SQLCurrentFrom = "CONTACT INNER JOIN [CONTACT_OPPORTUNITY] ON CONTACT.CONTACTID = CONTACT_OPPORTUNITY.CONTACTID "
                    Else
                        SQLCurrentFrom = "CONTACT, CONTACT_OPPORTUNITY"
                    End If
                Else
                    ' An unrecognised query type, or no host at all, falls back to the plain
                    ' CONTACT table.
                    SQLCurrentFrom = "CONTACT"
                End If
            Else
                SQLCurrentFrom = "CONTACT"
            End If

            ' Popup views get no WHERE clause, so they list contacts without the host's current
            ' contact query filter.
            If EntityViewMode = GallanexEnumorators.EntityViewMode.ViewPopup Then
                SQLCurrentWhere = String.Empty
            Else
                SQLCurrentWhere = SQLWhereStringfromACTContactQuery()
            End If

            ds = Data.SQL.getSQLDataSet( _
                HostFramework, _
                EntityDataMode, _
                SQLCurrentSelect, _
                SQLCurrentFrom, _
                SQLCurrentWhere, _
                SQLCurrentOrder)

            Return ds

        Catch ex As Exception
            LogErrorRefreshData(ex, _
                    EntityDataMode, _
                    SQLCurrentSelect, _
                    SQLCurrentFrom, _
                    SQLCurrentWhere, _
                    SQLCurrentOrder)
        End Try

        ' Client Error
        ds.Tables.Add(New DataTable)
        Return ds

    End Function

    ''' <summary>
    ''' Builds the contact-to-contact relationship query. CONTACT is joined twice under the aliases
    ''' CONTACT_1 and CONTACT_2, one for each side of a CONTACT_CONTACT row.
    ''' </summary>
    Private Function RefreshDataSetRelationShips() As DataSet

        Try

            Dim ds As New DataSet

            ' An empty filter gets the WHERE keyword here, and a non-empty one is extended with
            ' AND. Either way, the two join conditions below always follow a valid connector.
            Dim SQLWhere As String = GetSQLWhereStringfromFilterPanels()

            If SQLWhere = String.Empty Then
                SQLWhere = "WHERE "
            Else
                SQLWhere &= " AND "
            End If

            SQLCurrentOrder = get_SQLSortStringfromGridEx("CONTACT_CONTACT")
            SQLCurrentSelect = get_SQLSelectStringfromGridEx("CONTACT_CONTACT")
            ' Unlike the other builders, this FROM text carries its own FROM keyword and the WHERE
            ' text carries WHERE.
            SQLCurrentFrom = "FROM CONTACT_CONTACT, CONTACT CONTACT_1, CONTACT CONTACT_2"
            SQLCurrentWhere = SQLWhere & "  (CONTACT_CONTACT.CONTACTID2 = CONTACT_2.CONTACTID) AND (CONTACT_CONTACT.CONTACTID1 = CONTACT_1.CONTACTID) "

            ds = Data.SQL.getSQLDataSet( _
                HostFramework, _
                EntityDataMode, _
                SQLCurrentSelect, _
                SQLCurrentFrom, _
                SQLCurrentWhere, _
                SQLCurrentOrder)

            ' Guarantees a first table so the duplicate pass below and the callers can index
            ' Tables(0).
            If ds.Tables.Count = 0 Then ds.Tables.Add(New DataTable)

            ' With distinct selection, only the first row for each entity ID is kept. For example,
            ' with EntityName "Contact" the key column is "Contact ContactID", and a second row
            ' with the same ID is dropped.
            If SQLSelectDistinct Then

                Dim ColumnName As String = EntityName & " " & EntityName & "ID"
                ' The dictionary is used only as a set of IDs already seen.
                Dim BadIDs As New Dictionary(Of String, String)
                ' Rows are collected here and removed after the loop, because removing rows from a
                ' collection while For Each walks it throws.
                Dim DataRowsToRemove As New ArrayList

                For Each R As DataRow In ds.Tables(0).Rows

                    Dim ID As String = R(ColumnName).ToString

                    If BadIDs.ContainsKey(ID) Then

                        DataRowsToRemove.Add(R)

                    Else

                        BadIDs.Add(ID, ID)

                    End If

                Next

                For Each DRTR As DataRow In DataRowsToRemove
                    Call ds.Tables(0).Rows.Remove(DRTR)
                Next


            End If

            Return ds

        Catch ex As Exception
            LogErrorRefreshData(ex, _
                    EntityDataMode, _
                    SQLCurrentSelect, _
                    SQLCurrentFrom, _
                    SQLCurrentWhere, _
                    SQLCurrentOrder)
        End Try

        ' Client Error
        Return New DataSet

    End Function

    ''' <summary>
    ''' Builds the rows for a custom sub-entity grid. In bound mode they come from the in-memory
    ''' EntityList; otherwise they are merged from queries on each kind of linked record.
    ''' </summary>
    Private Function RefreshDataSetCustom() As DataSet

        Try

            ' Without an entity manager, only History and Note can still be loaded. Any other
            ' entity gets Nothing instead of a dataset, so callers must check for it.
            If EntityManager Is Nothing Then

                If Not EntityName = "History" And Not EntityName = "Note" Then
                    Return Nothing
                End If

            End If

            Dim ds As New DataSet

            If EntityBoundMode Then

                ' RULE always show the FIRST Sub ID in the list
                usrGridExGeneric.GridEX.ContinuousScroll = False

                ' Bound mode builds a local table. Its key column is named entity name, space,
                ' upper-cased entity name plus ID (for example "Task TASKID") and holds a Guid.
                ds.Tables.Add(New DataTable("EntityItems"))

                Dim ID As New DataColumn(EntityName & " " & EntityName.ToUpper & "ID")
                ID.DataType = GetType(Guid)

                ds.Tables(0).Columns.Add(ID)

                ' Each visible grid column gets an empty string column named by its DataMember, so
                ' the grid's bound columns exist. Only the ID is filled in per row.
                For Each C As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                    If C.Visible Then
                        Dim DC As New DataColumn(C.DataMember)
                        DC.DataType = GetType(String)
                        ds.Tables(0).Columns.Add(DC)
                    End If
                Next


                For Each EntityItem As CustomSubEntityGallanex In EntityList


                    Dim dr As DataRow = ds.Tables(0).NewRow
                    dr(EntityName & " " & EntityName.ToUpper & "ID") = EntityItem.ID
                    ds.Tables(0).Rows.Add(dr)

                Next

                ' AcceptChanges marks the new rows as unchanged, so the table does not report them
                ' as pending additions.
                ds.AcceptChanges()

                Return ds

            Else

                ' RULE no filters means no restrictions that 
                ' can be created using the filter panels, 
                ' therefore DISABLE filter panels

                usrGridExGeneric.GridEX.ContinuousScroll = True


                ' Each flag, read through this control's default indexer, says whether entities
                ' linked to that kind of record are loaded.
                Dim ContactFlag As Boolean = Me("CONTACTS")
                Dim CompanyFlag As Boolean = Me("COMPANIES")
                Dim GroupFlag As Boolean = Me("GROUPS")
                Dim OpportunityFlag As Boolean = Me("OPPORTUNITIES")

                ' With no linked record kinds enabled, one empty EntityItems table is returned
                ' without querying.
                If Not ContactFlag And Not CompanyFlag And Not GroupFlag And Not OpportunityFlag Then
                    ds.Tables.Add(New DataTable("EntityItems"))
                    Return ds
                End If


                ds.Tables.Add("EntityItems")

                Dim EntityTab As Boolean = False
                Dim ParentTableName As String = String.Empty

                ' On the relationship table, a parent table from the grid adds a further source.
                ' EntityTab is true only when the grid names a parent table.
                If HostTableName = ACTTableName.Relationship Then

                    ParentTableName = get_ParentTableNamefromGridEx(EntityName)

                    If ParentTableName = String.Empty Then
                        EntityTab = False
                    Else
                        EntityTab = True
                    End If

                End If

                ' The original flags are copied because the branches below clear the working
                ' flags. The final parent query still needs to know which kinds were enabled.
                Dim ParentContactFlag As Boolean = ContactFlag
                Dim ParentCompanyFlag As Boolean = CompanyFlag
                Dim ParentGroupFlag As Boolean = GroupFlag
                Dim ParentOpportunityFlag As Boolean = OpportunityFlag


                SQLCurrentOrder = String.Empty
                SQLCurrentSelect = String.Empty
                SQLCurrentFrom = String.Empty
                SQLCurrentWhere = String.Empty


                Dim ContactSQLWhere As String
                Dim CompanySQLWhere As String
                Dim GroupSQLWhere As String
                Dim OpportunitySQLWhere As String

                Dim EntityTabSQLWhere As String

                ' In tab mode, items linked to the host's current record are loaded first. Their
                ' IDs are then used to restrict the later queries.
                If EntityViewMode = GallanexEnumorators.EntityViewMode.ViewTab Then

                    Select Case EntityTabMode

                        Case GallanexEnumorators.EntityTabMode.Contact

                            ContactSQLWhere = HostApplication.ApplicationState.CurrentContact.ID.ToString
                            ' The filter compares a 36-character text form of the link table's ID
                            ' with the current record's GUID string. For example, tab mode Contact
                            ' with EntityName "Site Visit" targets
                            ' [CONTACT_SiteVisit].[CONTACTID].
                            ds.Merge(RefreshDataSetCustomContacts( _
                                " (CONVERT([CHAR](36),[" & EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" & ContactSQLWhere & "')"))

                        Case GallanexEnumorators.EntityTabMode.Company
                            CompanySQLWhere = HostApplication.ApplicationState.CurrentCompany.ID.ToString
                            ds.Merge(RefreshDataSetCustomCompanies( _
                                " (CONVERT([CHAR](36),[" & EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" & CompanySQLWhere & "')"))

                        Case GallanexEnumorators.EntityTabMode.Group
                            GroupSQLWhere = HostApplication.ApplicationState.CurrentGroup.ID.ToString
                            ds.Merge(RefreshDataSetCustomGroups( _
                                " (CONVERT([CHAR](36),[" & EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" & GroupSQLWhere & "')"))

                        Case GallanexEnumorators.EntityTabMode.Opportunity
                            OpportunitySQLWhere = HostApplication.ApplicationState.CurrentOpportunity.ID.ToString
                            ds.Merge(RefreshDataSetCustomOpportunities( _
                                " (CONVERT([CHAR](36),[" & EntityTabMode.ToString.ToUpper & "_" & EntityName.Replace(" ", "") & "].[" & EntityTabMode.ToString.ToUpper & "ID]) = '" & OpportunitySQLWhere & "')"))

                    End Select

                    EntityTabSQLWhere = String.Empty

                    Dim SQLWhereCount As Integer = 0

                    ' Builds an OR list of [Entity].[EntityID] = 'id' terms from the rows loaded
                    ' so far. The count check runs after each term is added, so at most 501 terms
                    ' are built.
                    For Each dr As DataRow In ds.Tables(0).Rows

                        EntityTabSQLWhere &= _
                            IIf(EntityTabSQLWhere = String.Empty, "", " OR ") & "(" & _
                            "[" & EntityName & "]" & ".[" & EntityName & "ID]" & " = '" & _
                            dr(EntityName & " " & EntityName & "ID").ToString & "')"
                        SQLWhereCount += 1

                        If SQLWhereCount > 500 Then
                            Exit For
                        End If

                    Next

                    ' A non-empty list is wrapped in parentheses so it stays one condition when
                    ' combined with others.
                    If Not EntityTabSQLWhere Is String.Empty Then

                        EntityTabSQLWhere = "(" & EntityTabSQLWhere & ")"

                    Else

                        ' When no linked items were found, all later queries are skipped. The
                        ' dataset then holds only what the tab query returned.
                        ContactFlag = False
                        CompanyFlag = False
                        GroupFlag = False
                        OpportunityFlag = False
                        EntityTab = False


                    End If

                Else

                    ' Outside tab mode, only the first linked kind that the grid has a sort string
                    ' for is loaded here, unfiltered. Its flag is then cleared so the loads below
                    ' do not query it a second time.
                    If Not get_SQLSortStringfromGridEx("CONTACT") = String.Empty And ContactFlag Then
                        ds.Merge(RefreshDataSetCustomContacts(String.Empty))
                        ContactFlag = False
                    ElseIf Not get_SQLSortStringfromGridEx("COMPANY") = String.Empty And CompanyFlag Then
                        ds.Merge(RefreshDataSetCustomCompanies(String.Empty))
                        CompanyFlag = False
                    ElseIf Not get_SQLSortStringfromGridEx("GROUP") = String.Empty And GroupFlag Then
                        ds.Merge(RefreshDataSetCustomGroups(String.Empty))
                        GroupFlag = False
                    ElseIf Not get_SQLSortStringfromGridEx("OPPORTUNITY") = String.Empty And OpportunityFlag Then
                        ds.Merge(RefreshDataSetCustomOpportunities(String.Empty))
                        OpportunityFlag = False
                    ElseIf Not get_SQLSortStringfromGridEx(ParentTableName) = String.Empty And EntityTab Then

                        If ContactFlag Or CompanyFlag Or GroupFlag Or OpportunityFlag Then
                            ds.Merge(RefreshDataSetCustomParent(String.Empty, ParentTableName, ContactFlag, CompanyFlag, GroupFlag, OpportunityFlag))
                        End If

                        ' Clearing EntityTab stops the final parent block from loading the parent
                        ' rows again.
                        EntityTab = False
                    End If

                    ' Outside tab mode, the remaining loads run with no extra restriction.
                    EntityTabSQLWhere = String.Empty
                End If

                ' Each kind still flagged is merged in. In tab mode, the filter limits each query
                ' to the IDs found for the current record.
                If ContactFlag Then

                    ds.Merge(RefreshDataSetCustomContacts(EntityTabSQLWhere))

                End If


                If CompanyFlag Then

                    ds.Merge(RefreshDataSetCustomCompanies(EntityTabSQLWhere))

                End If

                If GroupFlag Then

                    ds.Merge(RefreshDataSetCustomGroups(EntityTabSQLWhere))

                End If

                If OpportunityFlag Then

                    ds.Merge(RefreshDataSetCustomOpportunities(EntityTabSQLWhere))

                End If

                If EntityTab Then


                    ' The parent query uses the saved original flags, because the working flags
                    ' may have been cleared above.
                    If ParentContactFlag Or ParentCompanyFlag Or ParentGroupFlag Or ParentOpportunityFlag Then
                        ds.Merge(RefreshDataSetCustomParent(EntityTabSQLWhere, ParentTableName, ParentContactFlag, ParentCompanyFlag, ParentGroupFlag, ParentOpportunityFlag))
                    End If

                End If


                ' Guarantees at least one table for callers that read Tables(0).
                If ds.Tables.Count = 0 Then ds.Tables.Add(New DataTable("EntityItems"))
                Return ds

            End If

        Catch ex As Exception


            ' Errors are logged and the method falls through to return a dataset without tables.
            LogError.Write(ex, "RefreshDataSetCustom")

        End Try

        ' Client Error
        Return New DataSet

    End Function

#End Region

#Region " Private Search Criteria Parameters "

#End Region

#Region " Private Form Bound to a Sub Entity Collection "

#End Region

End Class
