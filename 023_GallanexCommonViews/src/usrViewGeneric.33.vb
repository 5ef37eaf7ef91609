' Builds SQL text for this user control's entity grid, runs it through SQL.getSQLDataSet and
' returns a DataSet. Each function writes its SELECT, FROM, WHERE and ORDER pieces into the shared
' SQLCurrent fields before querying. LogErrorRefreshData records those same fields when a
' function-level failure is caught, and the function then returns an empty DataSet instead of
' throwing. Sort, select and filter text come from the grid, its filter editor and entity
' preferences; joins depend on the host table, the parent-entity flags or the visible grid
' columns. Two functions collapse results to one row per entity ID, and most queries use
' StartUpConnectString when it is set, otherwise HostFramework.
Imports Act.Framework
Imports Act.Framework.Lookups
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data

Imports Act.Framework.DeliveryTypes
Imports Act.Framework.Contacts

Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.Framework.Casetracking
Imports Act.Framework.Definitions
Imports Act.Framework.ValueTransferObjects

Imports Act.UI
Imports Act.UI.Core

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Private Instance Variables"

  ' /// Entity's View Preferences (Group/Filter/Sort)
  '/// The CRM/Entity table on which this view is based
  ' /// Working variables for on-the-fly queries
  ' /// Live or Offline
#End Region

#Region "Public Properties"

#End Region

#Region "Sub GetCustomDataSet"

  ''' <summary>
  ''' Joins the entity table to a contact, company, group or opportunity link table, passing through
  ''' ParentTableName when it differs from the entity, then keeps one row per entity ID. Each flag
  ''' that is set runs its own query into ds. When several flags are set, the last query that
  ''' succeeds supplies the result. When none is set, ds keeps only the empty EntityItems table.
  ''' </summary>
  Private Function GetCustomDataSetParent(ByVal WhereStringForOneRecord As String, ByVal ParentTableName As String, ByVal lGetContact As Boolean, ByVal lGetCompany As Boolean, ByVal lGetGroup As Boolean, ByVal lGetOpportunities As Boolean) As DataSet

    Try

      ' set sort criteria from gridEX using parenttable name as the key for the criteria
      SQLCurrentOrder = get_SQLSortStringfromGridExforParent(ParentTableName)

      ' set select list
      SQLCurrentSelect = get_GetSelectStringfromGridEx(HostTableName, ParentTableName)

      ' get from string
      SQLCurrentFrom = "FROM  [" & EntityName & "], [" & ParentTableName & "], COMPANY_" & EntityName & " "
      ' Every flag branch below replaces this FROM and WHERE pair, so it stays in the shared
      ' fields only when no flag is set.
      SQLCurrentWhere = " [" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID] AND [" & EntityName & "].[" & EntityName & "ID] = [COMPANY_" & EntityName & "].[" & EntityName & "ID]"

      Try

        Dim ds As New DataSet
        ' Makes sure Tables(0) exists when no flag is set or every query fails, so the collapse
        ' loop below has a table to walk, even an empty one.
        ds.Tables.Add("EntityItems")


        If lGetContact = True Then
          ' if parent table = entity table then do one instance of INNER JOIN
          ' else do two instances of INNER JOIN
          If ParentTableName.ToUpper = EntityName.ToUpper Then
            ' ToUpper makes the comparison case-insensitive, so a ParentTableName of 'project'
            ' against EntityName 'Project' still takes the single-join form.
            SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN [CONTACT_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [CONTACT_" & EntityName & "].[" & EntityName & "ID]"
          Else
            SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN " & ParentTableName & " ON [" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]  INNER JOIN [CONTACT_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [CONTACT_" & EntityName & "].[" & EntityName & "ID]"
          End If
          ' Rows with an empty ParentEntityID are excluded. A one-record criterion, when given, is
          ' ANDed on as raw SQL text: ' ([X].[ParentEntityID] <> '') AND <criterion>'.
          SQLCurrentWhere = " ([" & EntityName & "].[ParentEntityID] <> '')"

          If WhereStringForOneRecord <> String.Empty Then SQLCurrentWhere = SQLCurrentWhere & " AND " & WhereStringForOneRecord

          Try

            ' An empty StartUpConnectString sends the query through the host framework connection;
            ' otherwise the stored connect string is used.
            If StartUpConnectString = String.Empty Then
              ds = SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            Else
              ds = SQL.getSQLDataSet(StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End If

          Catch ex As Exception
            ' A failed query is logged and skipped, leaving ds as it was before this branch, so
            ' later flags or the placeholder table carry on.
            LogError.Write(ex, "CONTACT:RefreshDataSetCustomParent")
          End Try
        End If ' con't

        ' Same pattern as the contact branch, using the COMPANY_ link table; when it succeeds, its
        ' result replaces any contact result in ds.
        If lGetCompany = True Then
          ' if parent table = entity table then do one instance of INNER JOIN
          ' else do two instances of INNER JOIN

          If ParentTableName.ToUpper = EntityName.ToUpper Then
            SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN [COMPANY_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [COMPANY_" & EntityName & "].[" & EntityName & "ID]"
          Else
            SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN " & ParentTableName & " ON [" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]  INNER JOIN [COMPANY_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [COMPANY_" & EntityName & "].[" & EntityName & "ID]"
          End If

          SQLCurrentWhere = " ([" & EntityName & "].[ParentEntityID] <> '')"

          If WhereStringForOneRecord <> String.Empty Then SQLCurrentWhere = SQLCurrentWhere & " AND " & WhereStringForOneRecord

          Try

            If StartUpConnectString = String.Empty Then
              ds = SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            Else
              ds = SQL.getSQLDataSet(StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End If

          Catch ex As Exception
            LogError.Write(ex, "COMPANY:RefreshDataSetCustomParent")
          End Try
        End If ' Con't

        ' Group link table variant; when it succeeds, it overwrites ds again.
        If lGetGroup = True Then
          ' if parent table = entity table then do one instance of INNER JOIN
          ' else do two instances of INNER JOIN
          If ParentTableName.ToUpper = EntityName.ToUpper Then
            SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN [GROUP_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [GROUP_" & EntityName & "].[" & EntityName & "ID]"
          Else
            SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN " & ParentTableName & " ON [" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]  INNER JOIN [GROUP_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [GROUP_" & EntityName & "].[" & EntityName & "ID]"
          End If

          SQLCurrentWhere = " ([" & EntityName & "].[ParentEntityID] <> '')"

          If WhereStringForOneRecord <> String.Empty Then SQLCurrentWhere = SQLCurrentWhere & " AND " & WhereStringForOneRecord

          Try

            If StartUpConnectString = String.Empty Then
              ds = SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            Else
              ds = SQL.getSQLDataSet(StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End If

          Catch ex As Exception
            LogError.Write(ex, "GROUP:RefreshDataSetCustomParent")
          End Try
        End If ' con't

        ' Opportunity link table variant. It is the last query, so its result is kept whenever it
        ' succeeds.
        If lGetOpportunities = True Then
          ' if parent table = entity table then do one instance of INNER JOIN
          ' else do two instances of INNER JOIN
          If ParentTableName.ToUpper = EntityName.ToUpper Then
            SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN [OPPORTUNITY_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [OPPORTUNITY_" & EntityName & "].[" & EntityName & "ID]"
          Else
            SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN " & ParentTableName & " ON [" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]  INNER JOIN [OPPORTUNITY_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [OPPORTUNITY_" & EntityName & "].[" & EntityName & "ID]"
          End If

          SQLCurrentWhere = " ([" & EntityName & "].[ParentEntityID] <> '')"

          If WhereStringForOneRecord <> String.Empty Then SQLCurrentWhere = SQLCurrentWhere & " AND " & WhereStringForOneRecord

          Try

            If StartUpConnectString = String.Empty Then
              ds = SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            Else
              ds = SQL.getSQLDataSet(StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End If

          Catch ex As Exception
            LogError.Write(ex, "OPPORTUNITY:RefreshDataSetCustomParent")
          End Try
        End If ' con't

        ' This is the key column name the select list produces: entity name and ID field joined by
        ' a space. For EntityName 'Project' it is 'Project ProjectID'.
        Dim sFieldMain As String = EntityName & " " & EntityName & "ID"

        ' /// Dictionary Constructor is not working in this situation
        Dim IncomingCriteriaHasEntityName As Boolean
        ' This flag only decides whether the progress form is shown. It is True when more than
        ' 1000 rows came back, so 1500 rows shows the form and 800 rows does not.
        IncomingCriteriaHasEntityName = IIf(ds.Tables(0).Rows.Count > 1000, True, False)
        ' /// Ul and Criteria Code
        Dim frmProgress As New Gallanex.Common.Utilities.frmProgressBar
        frmProgress.Text = "Collapsing Rows (Show one row per record is ON)"

        If IncomingCriteriaHasEntityName = True Then

          ' The bar's maximum equals the row count, and the loop makes one PerformStep call per
          ' row.
          frmProgress.ProgressBar1.Maximum = ds.Tables(0).Rows.Count
          frmProgress.Visible = True
          frmProgress.Show()
          frmProgress.Refresh()

        End If

        Dim randomLookup As New Dictionary(Of String, String)
        Dim deleteList As New ArrayList
        Try
          ' /// Take the first occurance of the entity record and flag the duplicate as 
          ' /// ready for delete from the DataSet
          For Each dRow As DataRow In ds.Tables(0).Rows
            If IncomingCriteriaHasEntityName = True Then
              frmProgress.ProgressBar1.PerformStep()
              ' DoEvents lets the progress form repaint while this long loop runs on the UI
              ' thread.
              Application.DoEvents()
            End If
            Dim entityId As String = dRow.Item(sFieldMain).ToString
            ' The first row seen for each entity ID is kept and later ones are queued. With IDs A,
            ' B, A, C, the third row is removed. A DBNull ID converts to an empty string, so all
            ' null-ID rows collapse into one.
            If randomLookup.ContainsKey(entityId) Then
              deleteList.Add(dRow)
            Else
              randomLookup.Add(entityId, entityId)
            End If
          Next

          ' /// Remove rows flagged for delete
          For Each rowToDelete As DataRow In deleteList
            ' Removal happens only after enumeration, because changing the Rows collection while
            ' For Each walks it would throw.
            ds.Tables(0).Rows.Remove(rowToDelete)
          Next

        Finally
          ' The form is closed only if it was shown, but Dispose runs either way, even when the
          ' loop throws.
          If IncomingCriteriaHasEntityName = True Then
            frmProgress.Close()
          End If
          frmProgress.Dispose()
        End Try

        If ds.Tables.Count > 0 Then
          If ds.Tables(0).Columns.Count > 0 Then
            ' Column 0 becomes the primary key, which enables lookups such as Rows.Find. Setting
            ' it throws if column 0 holds duplicate values; the Catch below logs that case.
            ds.Tables(0).PrimaryKey = New DataColumn() {ds.Tables(0).Columns(0)}
          End If
        End If

        Return ds

      Catch ex As Exception
        ' Both catch levels log the same shared SQL fields, so the log shows whichever statement
        ' was built last.
        LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
      End Try

    Catch ex As Exception
      LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
    End Try

    ' Any function-level failure ends here with an empty DataSet that has no tables at all, not
    ' even the EntityItems placeholder.
    Return New DataSet
  End Function

  ''' <summary>
  ''' Runs the single-table query for the host entity with the user's filter. History and note views
  ''' with a wide stored date range first ask for confirmation. The sort, select and where parts
  ''' come from grid and UI helpers and are left in the shared fields.
  ''' </summary>
  Private Function GetCustomDataSet(ByVal WhereString As String) As DataSet

    Try

      ' Translate sort criteria from Gridex into generic SQL SORT syntax.
      SQLCurrentOrder = GetSortStringFromCriteria(HostTableName)

      'Get columns visible to user and mapped to db column
      SQLCurrentSelect = get_GetSelectStringfromGridEx(HostTableName, "")

      ' Get relationship structure from ACT
      If HostTableName = ACTData.ACTTableName.Product Then
        ' Products are reached only through their opportunity links. These inner joins therefore
        ' return no product without an opportunity, and a product on two opportunities appears
        ' twice.
        SQLCurrentFrom = "FROM PRODUCT_SERVICE INNER JOIN OPPORTUNITY_PRODUCTSERVICE ON PRODUCT_SERVICE.PRODUCTSERVICEID = OPPORTUNITY_PRODUCTSERVICE.PRODUCTSERVICEID INNER JOIN OPPORTUNITY ON OPPORTUNITY_PRODUCTSERVICE.OPPORTUNITYID = OPPORTUNITY.OPPORTUNITYID"
      Else
        ' The brackets let entity names containing spaces work as table names.
        SQLCurrentFrom = "FROM [" & EntityName & "] "
      End If

      ' Get where criteria
      SQLCurrentWhere = get_SQLWhereStringfromUI(WhereString)

      Try

        ' /// Manage Display All Dates Warning
        Dim sDisplayAllDatesValue As String = "0"
        Try
          ' If reading the preference throws, the value stays '0', which skips the warning
          ' entirely.
          sDisplayAllDatesValue = PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRange")
        Catch ex As Exception
        End Try

        ' The outer test excludes '0', so the prompt can only appear for stored values '4' or
        ' '11'. It also requires a history or note view and DisplayAllDatesQueryWarning still
        ' being True.
        If sDisplayAllDatesValue <> "0" Then
          If DisplayAllDatesQueryWarning = True Then
            ' checl for entity here - make conditional?
            If HostTableName = ACTData.ACTTableName.History Or HostTableName = ACTData.ACTTableName.Note Then
              ' check for all dates or custom and all dates is showing
              If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRange") = "0" Or PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRange") = "4" Or PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateRange") = "11" Then
                Dim iResp As Integer
                ' Button2 (No) is the default button, so pressing Enter cancels the query.
                iResp = MessageBox.Show("Running this " & EntityName.ToUpper & " query could take a few minutes and return tens of thousands or records." & vbCr & vbCr & "Do you want to continue?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If iResp = System.Windows.Forms.DialogResult.No Then
                  ' Cancelling returns an empty DataSet without running the query.
                  Return New DataSet
                Else
                  ' Answering Yes clears the flag, so later refreshes skip the prompt for as long
                  ' as it stays False.
                  DisplayAllDatesQueryWarning = False
                End If
              End If
            End If
          End If
        End If
        ' /// Get Datalist
        Dim ds As DataSet

        If StartUpConnectString = String.Empty Then
          ds = SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        Else
          ds = SQL.getSQLDataSet(StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End If
        ' This assumes the query returned a table with at least one column; otherwise the
        ' exception is logged below and an empty DataSet is returned. Column 0 must hold unique
        ' values for the key to be set.
        ds.Tables(0).PrimaryKey = New DataColumn() {ds.Tables(0).Columns(0)}

        Return ds
      Catch ex As Exception
        LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
      End Try
    Catch ex As Exception
      LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
    End Try

    Return New DataSet

  End Function

  ''' <summary>
  ''' Lists the secondary contacts of the application's current contact, returning every column of
  ''' SECONDARY_CONTACT sorted by the entity sort criteria. It runs through HostFramework only.
  ''' </summary>
  Private Function GetCustomDataSetUnifiedSecondary(ByVal WhereStringForOneRecord As String) As DataSet

    Try

      ' reset variables
      SQLCurrentSelect = String.Empty
      ' Clearing every shared SQL field, including SQLGroupBy, keeps parts of an earlier query out
      ' of this statement and out of the error log.
      SQLCurrentFrom = String.Empty
      SQLCurrentWhere = String.Empty
      SQLGroupBy = String.Empty
      SQLCurrentOrder = String.Empty

      ' set select list
      SQLCurrentSelect = " * "


      ' get from string
      SQLCurrentFrom = "  SECONDARY_CONTACT "
      ' The contact ID is embedded as a quoted string. If there is no current contact, reading its
      ' ID throws, and the outer Catch returns an empty DataSet.
      SQLCurrentWhere = " (PRIMARY_CONTACTID = '" & HostApplication.ApplicationState.CurrentContact.ID.ToString & "')"
      SQLCurrentOrder = GetSortStringFromEntitySortCriteria()

      Try
        Dim ds As DataSet
        ds = SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        Return ds
      Catch ex As Exception
        LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
      End Try

    Catch ex As Exception
      LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
    End Try

    Return New DataSet

  End Function

  ''' <summary>
  ''' Builds a contact-centred query that can join company, group, opportunity, activity, note or
  ''' history tables, so one grid can show contact fields beside related-record fields. For a
  ''' managed custom entity, its parent-entity flags choose the joins. Otherwise the prefixes of the
  ''' grid's visible columns choose them. A preference can collapse the rows to one per entity ID.
  ''' </summary>
  Private Function GetCustomDataSetUnifiedContacts(ByVal WhereStringForOneRecord As String) As DataSet

    Try
      ' get relationship structure from ACT
      ' ACT relationship navigation fails when relationship table = pimary table.
      Dim IsParentContact, IsParentCompany, IsParentGroup, IsParentOpportunity, IsParentActivity As Boolean
      IsParentContact = False
      IsParentCompany = False
      IsParentGroup = False
      IsParentOpportunity = False
      IsParentActivity = False

      ' get fields in the ViewGrid
      If EntityManager Is Nothing = False Then
        ' /// Fields from a CustomEntity - Silver or Higher
        Dim EntityStructure As Gallanex.Common.Classes.CustomSubEntityGallanex = EntityManager.ManagedEntity
        ' /// Determine where values can be returned from 
        IsParentContact = CBool(EntityStructure.ParentEntity And ParentEntityTypes.Contact)
        ' ParentEntity is a bit mask: And isolates one flag, and CBool turns any nonzero result
        ' into True. With a mask of Contact Or Group, only IsParentContact and IsParentGroup
        ' become True. IsParentActivity always stays False on this path.
        IsParentCompany = CBool(EntityStructure.ParentEntity And ParentEntityTypes.Company)
        IsParentGroup = CBool(EntityStructure.ParentEntity And ParentEntityTypes.Group)
        IsParentOpportunity = CBool(EntityStructure.ParentEntity And ParentEntityTypes.Opportunity)
      Else
        ' /// Fields from a Core Entity. Product Entity=8
        For Each Column As Janus.Windows.GridEX.GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
          ' Only visible columns bound to a data member count, so hidden columns add no joins.
          If Column.Visible = True And Column.DataMember <> String.Empty Then
            ' The table name is the DataMember text before its first space; 'COMPANY Name' gives
            ' 'COMPANY'. A DataMember with no space makes IndexOf return -1 and Substring throw,
            ' which the outer Catch logs before returning an empty DataSet.
            Select Case Column.DataMember.Substring(0, Column.DataMember.ToUpper.IndexOf(" "))
              Case "CONTACT"
                IsParentContact = True
              Case "COMPANY"
                IsParentCompany = True
              Case "GROUP"
                IsParentGroup = True
              Case "OPPORTUNITY"
                IsParentOpportunity = True
              Case "ACTIVITY"
                IsParentActivity = True
            End Select
          End If
        Next
      End If

      ' reset variables()
      SQLCurrentSelect = String.Empty
      SQLCurrentFrom = String.Empty
      SQLCurrentWhere = String.Empty
      SQLGroupBy = String.Empty
      SQLCurrentOrder = String.Empty

      ' /// Sort For Unify can only come form Sort Entity Criteria
      ' /// The GridEX does not return sorts for these Concatinated fields
      SQLCurrentOrder = GetSortStringFromEntitySortCriteria()

      ' set select list
      SQLCurrentSelect = get_GetSelectGroupbyStringfromGridEx(ACTData.ACTTableName.Contact, "CONTACT", False)
      Dim cleanEntityName As String = Me.EntityName.Replace(" ", "")

      ' get from string
      SQLCurrentFrom = "FROM " & get_GetFromStringFromACT(ACTData.ACTTableName.Contact) & " "

      ' LEFT JOINs keep contacts that have no company, group or opportunity. A contact in two
      ' groups or on two opportunities returns one row per link, and the OneRowPerRecord collapse
      ' below can remove those extra rows.
      If IsParentCompany = True Then SQLCurrentFrom = SQLCurrentFrom & " LEFT JOIN COMPANY ON CONTACT.COMPANYID = COMPANY.COMPANYID"
      ' GROUP is bracketed because it is an SQL reserved word.
      If IsParentGroup = True Then SQLCurrentFrom = SQLCurrentFrom & " LEFT JOIN GROUP_CONTACT ON CONTACT.CONTACTID = GROUP_CONTACT.CONTACTID LEFT JOIN [GROUP] ON [GROUP].GROUPID = GROUP_CONTACT.GROUPID"
      If IsParentOpportunity = True Then SQLCurrentFrom = SQLCurrentFrom & " LEFT Join CONTACT_OPPORTUNITY On CONTACT.CONTACTID = CONTACT_OPPORTUNITY.CONTACTID LEFT Join OPPORTUNITY ON CONTACT_OPPORTUNITY.OPPORTUNITYID = OPPORTUNITY.OPPORTUNITYID"
      ' /// Incase of Criteria created from Grid Filed, the Activity table has been join to the main table
      If HostApplicationType = GallanexEnumorators.HostApplicationType.WinDesktop Then
      Else
        ' The desktop host never adds the activity join. Other hosts skip it when the contact view
        ' is driven by a company, group, opportunity or selected-contact query. Otherwise they add
        ' it when an ACTIVITY column is visible, and as an INNER JOIN it drops contacts that have
        ' no activity.
        If EntityDisplayName.ToUpper = "CONTACT" And (TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Company _
          Or TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Group _
          Or TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Opportunity _
          Or TypeOf HostApplication.ApplicationState.CurrentContactQuery Is SelectedContactQuery) Then
          ' //do nothing

        Else
          ' /// Unified with Activities
          If IsParentActivity = True Then SQLCurrentFrom = SQLCurrentFrom & " INNER JOIN CONTACT_ACTIVITY ON CONTACT.CONTACTID = CONTACT_ACTIVITY.CONTACTID INNER JOIN ACTIVITY ON CONTACT_ACTIVITY.ACTIVITYID = ACTIVITY.Activityid"
        End If
      End If

      ' /// NOTE
      If HostTableName = ACTData.ACTTableName.Note Then
        ' The RIGHT JOIN keeps every contact-note link, and the INNER JOIN then keeps only links
        ' whose note exists. A note shared by several contacts yields one row per contact.
        SQLCurrentFrom = SQLCurrentFrom & " RIGHT JOIN CONTACT_NOTE ON CONTACT.CONTACTID = CONTACT_NOTE.CONTACTID INNER JOIN NOTE ON CONTACT_NOTE.NOTEID = NOTE.NOTEID"
        ' /// HISTORY
      ElseIf HostTableName = ACTData.ACTTableName.History Then
        ' In bidirectional tab mode, the FROM built so far, including any company, group or
        ' opportunity joins, is discarded. It is replaced by a company-to-contact-to-history chain
        ' of inner joins.
        If Me.EntityTabMode = GallanexEnumorators.EntityTabMode.BiDirectional And HostTableName = ACTData.ACTTableName.History Then
          SQLCurrentFrom = "FROM COMPANY "
          SQLCurrentFrom = SQLCurrentFrom & " INNER JOIN COMPANY_CONTACT ON COMPANY.COMPANYID = COMPANY_CONTACT.COMPANYID " & _
          " INNER JOIN CONTACT ON CONTACT.CONTACTID = COMPANY_CONTACT.CONTACTID " & _
          " INNER JOIN CONTACT_HISTORY ON CONTACT_HISTORY.CONTACTID = CONTACT.CONTACTID" & _
          " INNER JOIN HISTORY ON HISTORY.HISTORYID = CONTACT_HISTORY.HISTORYID"
        Else
          ' Otherwise history is attached through CONTACT_HISTORY, the same way notes are.
          SQLCurrentFrom = SQLCurrentFrom & "  RIGHT JOIN CONTACT_HISTORY ON CONTACT.CONTACTID = CONTACT_HISTORY.CONTACTID INNER JOIN HISTORY ON CONTACT_HISTORY.HISTORYID = HISTORY.HISTORYID"
        End If
      End If
      '  '----where string--
      ' If Resend is true, then get the where string from the caller
      ' if not being called to resend this view, then use the Filter.
      If WhereStringForOneRecord <> String.Empty Then
        ' A caller-supplied criterion takes precedence over the grid filter and also skips the
        ' activity completion filter below.
        SQLCurrentWhere = get_SQLWhereStringfromUI(WhereStringForOneRecord)
      Else
        ' funnel check to find empty criteria properly
        Try
          ' FilterMode 0 reads the filter editor's condition; any other mode reads the grid's
          ' filter row.
          If CInt(Me.usrGridExGeneric.GridEX.FilterMode) = 0 Then
            SQLCurrentWhere = get_SQLWhereStringfromUI(ConvertFilterConditionToString(FilterEditorJanus.FilterCondition, True))
          Else
            SQLCurrentWhere = get_SQLWhereStringfromUI(ConvertFilterRowToStringDataSet(Me.usrGridExGeneric.GridEX))
          End If

          ' /// Add Activity Filter
          If IsParentActivity = True Then
            If Preferences.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.Completed") = "TRUE" Then
            Else
              ' Unless the Show.Completed preference is exactly 'TRUE', only uncleared activities
              ' are kept. IIf avoids a leading AND when the where string is empty, giving just '
              ' ACTIVITY.Cleared = 'NO''.
              SQLCurrentWhere = IIf(SQLCurrentWhere = "", "", SQLCurrentWhere & " AND ") + " ACTIVITY.Cleared = 'NO'"
            End If
          End If
        Catch ex As Exception
          ' If building the filter throws, the generic contact where string is used instead, and
          ' no activity completion filter is applied.
          SQLCurrentWhere = get_GetWhereStringFromUI(ACTData.ACTTableName.Contact)
        End Try
      End If

      ' run query and return data
      Try

        Dim ds As DataSet

        If StartUpConnectString = String.Empty Then
          ds = SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        Else
          ds = SQL.getSQLDataSet(StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End If

        '-- Remove Duplicates From Returned Data
        If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.OneRowPerRecord") = "True" Then

          ' Collapses on the same '<Entity> <Entity>ID' column as GetCustomDataSetParent, keeping
          ' the first row per ID. It runs only when the preference string is exactly 'True'.
          Dim sFieldMain As String = EntityName & " " & EntityName & "ID"

          ' /// Dictionary Constructor is not working in this situation
          Dim randomLookup As New Dictionary(Of String, String)
          Dim deleteList As New ArrayList
          ' /// Take the first occurance of the entity record and flag the duplicate as 
          ' /// ready for delete from the DataSet
          For Each dRow As DataRow In ds.Tables(0).Rows
            Dim entityId As String = dRow.Item(sFieldMain).ToString
            If randomLookup.ContainsKey(entityId) Then
              deleteList.Add(dRow)
            Else
              randomLookup.Add(entityId, entityId)
            End If
          Next
          ' /// Remove rows flagged for delete
          For Each rowToDelete As DataRow In deleteList
            ' Rows are removed after the scan because changing Rows inside its own For Each would
            ' throw.
            ds.Tables(0).Rows.Remove(rowToDelete)
          Next

        End If
        Try
          ' Setting the key throws if column 0 has duplicates, for example when rows were not
          ' collapsed. That error is ignored, and the DataSet is returned without a primary key.
          ds.Tables(0).PrimaryKey = New DataColumn() {ds.Tables(0).Columns(0)}
        Catch ex As Exception
        End Try
        Return ds
      Catch ex As Exception
        LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
      End Try
    Catch ex As Exception
      LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
    End Try
    ' Reached only after a logged failure.
    Return New DataSet
  End Function

#End Region

End Class
