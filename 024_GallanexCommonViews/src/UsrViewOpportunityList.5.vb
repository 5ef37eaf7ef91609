' Rebuilds the opportunity grid's backing DataSet from the host's opportunity list and optionally
' fills a child table with each opportunity's products. It can also filter opportunities by the
' enabled product rules. While RefreshList rewrites oDSOpportunities it detaches grid handlers and
' sets SkipRefresh. It reattaches and rebinds only after the new rows are merged, then restores
' the saved row, scroll position and grouping. It also rearms TimerRefresh and stamps
' LastRefreshDatTime. RefreshOpportunityListPlusChanges uses that stamp to fetch only
' opportunities edited since then and repopulate their rows in place by primary key.
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Products
Imports Act.Framework
Imports Act.UI.Core
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Data
Imports Act.UI.UILookupManager
Imports Gallanex.Common.GridEx.Rules
Imports Janus.Windows.GridEX

Imports DevExpress.XtraPivotGrid
Imports DevComponents.DotNetBar


Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Companion dataset that RefreshList only touches by clearing the rows of its first table, on
    ''' the non-SQL load path.
    ''' </summary>
    Public WithEvents oDSTasks As System.Data.DataSet

#Region "Refresh Data Routines"
    ''' <summary>
    ''' Full reload: captures the grid position and loads the list for the current view mode. It
    ''' asks before loading more than the cut-over count, builds result tables off to the side and
    ''' merges them in, then rebinds and restores position and groups. Any exception is logged under
    ''' RefreshList.
    ''' </summary>
    Friend Sub RefreshList()
        Try
            ' SkipRefresh stays True through the whole load (it is set again after every row) and
            ' is cleared only once handlers are back and the grid is rebound.
            SkipRefresh = True

            Dim ColIndex As Integer = 0
            Dim LastRowIndex As Integer = 0

            ' ColIndex holds the current row index and LastRowIndex the top visible row, both
            ' reapplied after rebinding.
            ColIndex = Me.usrGridExOpps.GridEX_Opps.Row
            LastRowIndex = Me.usrGridExOpps.GridEX_Opps.FirstRow

            ' The auto-refresh timer is stopped so it cannot fire mid-load; it is rearmed from
            ' preferences near the end.
            TimerRefresh.Enabled = False
            Dim ctlCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current


            ' Handlers are detached and grouping saved before the data is replaced;
            ' GridEXAddHandlers and RestoreGroupsState undo this after the merge.
            usrGridExOpps.GridEXRemoveHandlers()
            SaveGroupsState(Me.usrGridExOpps.GridEX_Opps)

            Dim HasChildren As Boolean = False
            Try
                ' Any visible column in the first child table turns on hierarchical display, and a
                ' column the Products table lacks is added under its DataMember so binding can
                ' find it. A failure here is logged and the refresh goes on.
                If Me.usrGridExOpps.GridEX_Opps.RootTable.ChildTables.Count <> 0 Then
                    For Each tempColumn As Janus.Windows.GridEX.GridEXColumn In Me.usrGridExOpps.GridEX_Opps.RootTable.ChildTables(0).Columns
                        If tempColumn.Visible = True Then
                            HasChildren = True
                            If oDSOpportunities.Tables("Products").Columns(tempColumn.DataMember) Is Nothing Then
                                oDSOpportunities.Tables("Products").Columns.Add(tempColumn.DataMember)
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                LogError.Write(ex, "Refresh:DisplayChildren")
            End Try


            ' Hierarchical reflects only visible child columns; HasChildren may later be forced
            ' True by a product filter or grouping, which changes loading but not this setting.
            Me.usrGridExOpps.GridEX_Opps.Hierarchical = HasChildren
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Me.usrGridExOpps.GridEX_Opps.RootTable.FormatConditions.Clear()

            ' The filter string is a marker followed by '::'+KEY for each enabled rule. Example:
            ' rules A on, B off, C on give '(ALLPRODUCTS)::A::C' with 2 of 3 checked, so filtering
            ' stays on and HasChildren is forced True. With every rule enabled the counts match
            ' and the string resets to '(ALLPRODUCTS)', meaning no filter.
            Dim CurrentFilterString As String = "(ALLPRODUCTS)"
            Dim PRODUCTSCHECKEDRECNumber As Integer = 0
            Dim TOTALPRODUCTSRECNumber As Integer = 0
            Try
                ' With no rules the checked count is 1 against a total of 0. The counts differ, so
                ' HasChildren becomes True while the string stays '(ALLPRODUCTS)', and the nonzero
                ' count lets the load below run. If rules exist but none is enabled, the count
                ' stays 0 and the load is skipped, leaving the previous rows.
                If Me.oDSOpportunityProductList.Tables("Rules").Rows.Count = 0 Then
                    PRODUCTSCHECKEDRECNumber = 1
                Else
                    Dim ProductRule As DataRow
                    For Each ProductRule In Me.oDSOpportunityProductList.Tables("Rules").Rows
                        If ProductRule("isEnabled") = True Then
                            CurrentFilterString = CurrentFilterString + "::" + ProductRule("KEY")
                            PRODUCTSCHECKEDRECNumber = PRODUCTSCHECKEDRECNumber + 1
                        End If
                        TOTALPRODUCTSRECNumber = TOTALPRODUCTSRECNumber + 1
                    Next
                End If


                If PRODUCTSCHECKEDRECNumber = TOTALPRODUCTSRECNumber Then
                    CurrentFilterString = "(ALLPRODUCTS)"
                Else
                    HasChildren = True
                End If
            Catch ex As Exception
                LogError.Write(ex, "Refresh:DisplayChildren:Filter")
            End Try

            Dim ReportHasProductFilter As Boolean

            Dim OpportunitySelected As Act.Framework.Opportunities.Opportunity

            Dim emptyDataRow As DataRow
            Dim RowIndex As Integer = 0

            Dim ShowOutlookTasks As Boolean
            Dim UseACTsInternalColorRules As Boolean
            Dim PullProductFields As Boolean

            ' Preferences are stored as text; only the exact string 'TRUE' counts as on.
            ShowOutlookTasks = IIf(PreferencesOLP.GetValue("Show Outlook Tasks") = "TRUE", True, False)
            UseACTsInternalColorRules = IIf(PreferencesOLP.GetValue("Use ACT's Internal Color Rules") = "TRUE", True, False)
            PullProductFields = IIf(PreferencesOLP.GetValue("PullProductFields") = "TRUE", True, False)

            ' DataMemberList starts from the color rule data members and gains each visible root
            ' column's DataMember plus a comma. It and the flags below are passed to
            ' PopulateOpportunityRowGridExMutable for every kept row.
            Dim DataMemberList As String = GetDataMembersColorRule()
            Dim ContactChecked As Boolean = False
            Dim CompanyChecked As Boolean = False
            Dim GroupChecked As Boolean = False
            Dim OpportunityActivitiesChecked As Boolean = False
            Dim AssociateGroupsChecked As Boolean = False
            Dim AssociateCompaniesChecked As Boolean = False
            Dim TotalQuantityChecked As Boolean = False
            Dim DetailsChecked As Boolean = False

            Dim tmpColumn As Janus.Windows.GridEX.GridEXColumn

            ' Tests are case-insensitive. The contact, company, group and activity flags match a
            ' prefix, the others an exact DataMember. Total quantity, product names and product
            ' item numbers all set TotalQuantityChecked.
            For Each tmpColumn In Me.usrGridExOpps.GridEX_Opps.RootTable.Columns
                If tmpColumn.Visible = True Then
                    DataMemberList = DataMemberList + tmpColumn.DataMember + ","
                    If tmpColumn.DataMember.ToString.ToUpper.StartsWith("CONTACT ".ToUpper) Then
                        ContactChecked = True
                    End If
                    If tmpColumn.DataMember.ToString.ToUpper.StartsWith("COMPANY ".ToUpper) Then
                        CompanyChecked = True
                    End If
                    If tmpColumn.DataMember.ToString.ToUpper.StartsWith("GROUP ".ToUpper) Then
                        GroupChecked = True
                    End If
                    If tmpColumn.DataMember.ToString.ToUpper.StartsWith("OPPORTUNITY Activit".ToUpper) Then
                        OpportunityActivitiesChecked = True
                    End If
                    If tmpColumn.DataMember.ToString.ToUpper = "OPPORTUNITY AssociatedGroups".ToUpper Then
                        AssociateGroupsChecked = True
                    End If
                    If tmpColumn.DataMember.ToString.ToUpper = "OPPORTUNITY AssociatedCompanies".ToUpper Then
                        AssociateCompaniesChecked = True
                    End If

                    If tmpColumn.DataMember.ToString.ToUpper = "OPPORTUNITY TotalQuantity".ToUpper Then
                        TotalQuantityChecked = True
                    End If
                    If tmpColumn.DataMember.ToString.ToUpper = "OPPORTUNITY ProductNames".ToUpper Then
                        TotalQuantityChecked = True
                    End If
                    If tmpColumn.DataMember.ToString.ToUpper = "OPPORTUNITY ProductItemNumbers".ToUpper Then
                        TotalQuantityChecked = True
                    End If
                    If tmpColumn.DataMember.ToString.ToUpper = "OPPORTUNITY Details".ToUpper Then
                        DetailsChecked = True
                    End If

                End If
            Next

            Dim ProgressBarIsVisible As Boolean = False

            ' Chooses the product field the rule keys are compared against: 'ItemNumber' in any
            ' case selects the item number, any other value the product name.
            Dim CurrentFKFilter As String = Me.PreferencesOLP.GetValue("ProductFilterField")

            Dim Opportunities As OpportunityList = Nothing


            ' Sort order is read from the grid and used only by the full-list query below.
            Dim SortCriteriaS() As SortCriteria = Gallanex.Common.Classes.Opportunities.GetSortCriteriaFromGridEx(HostFramework, Me.usrGridExOpps.GridEX_Opps)

            ' In a sub-view the list comes from the contact, company or group being shown. The
            ' opportunity tab mode leaves Opportunities as Nothing, so the tables are not reloaded
            ' and the host's list is not replaced.
            Select Case Me.EntityViewMode

                Case GallanexEnumorators.EntityViewMode.SubView
                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.Contact
                            Opportunities = GetOpportunitiesMutableforContact()

                        Case GallanexEnumorators.EntityTabMode.Company
                            Opportunities = GetOpportunitiesMutableforCompany()

                        Case GallanexEnumorators.EntityTabMode.Group
                            Opportunities = GetOpportunitiesMutableforGroup()


                        Case GallanexEnumorators.EntityTabMode.Opportunity
                            'Do Nothing
                    End Select

                Case Else

                    Opportunities = GetOpportunitiesMutable(SortCriteriaS)
            End Select

            Dim RefreshDecision As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes
            ' The cut-over count defaults to 2000; a preference value that fails to convert leaves
            ' that default because the error is swallowed.
            Dim MaximumRecs As Integer = 2000
            Try
                MaximumRecs = PreferencesOLP.GetValue("CutOverCount.VirtualMode")
            Catch ex As Exception

            End Try
            ' Above the cut-over count the user is asked first, with the count shown with group
            ' separators. Example: 2500 opportunities against the default 2000 triggers the
            ' prompt, and answering No skips the reload.
            If Not Opportunities Is Nothing AndAlso Opportunities.Count > MaximumRecs Then
                RefreshDecision = MessageBox.Show("Do you want to refresh " + (Opportunities.Count).ToString("n0") + " records? It may take a minute or two.", "Impact - Opportunity Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            If RefreshDecision = Windows.Forms.DialogResult.Yes Then

                ' Loading needs a list and a nonzero enabled-rule count. The progress bar is
                ' created only when the host's current view is the opportunity view. It is shown
                ' only above the cut-over count, with its maximum set to the list size.
                If Not Opportunities Is Nothing And PRODUCTSCHECKEDRECNumber <> 0 Then
                    oProgressBar = Nothing

                    If Not Me.HostApplication Is Nothing Then
                        If Not Me.HostApplication.CurrentViewName Is Nothing Then
                            If Me.HostApplication.CurrentViewName = "Act.UI.IOpportunityView".ToString Then
                                oProgressBar = New Gallanex.Common.Utilities.frmProgressBar()
                                oProgressBar.Text = "Impact - Opportunity Plus"

                                If Opportunities.Count > MaximumRecs Then
                                    oProgressBar.Visible = True
                                    oProgressBar.ProgressBar1.Value = 0
                                    oProgressBar.ProgressBar1.Maximum = Opportunities.Count
                                    oProgressBar.Show()
                                    oProgressBar.Refresh()
                                    ProgressBarIsVisible = True
                                End If
                            End If
                        End If
                    End If
                    ' Only the first row population failure is logged, so a bad field does not
                    ' produce one log entry per opportunity.
                    Dim StopAllErrors As Boolean = True
                    Dim CurrentCompletedIndex As Integer = 0
                    Dim CurrentPercentage As Integer = 0
                    ' SQL path: reads the OPPORTUNITY column catalog from ACT_COLUMNS, quotes each
                    ' FUNCTIONCOLUMN and aliases it as 'OPPORTUNITY ' plus its DISPLAYNAME. The
                    ' result columns then share names with the grid's data members. The select
                    ' list already starts with the ID column, so each added column is prefixed
                    ' with a comma.
                    If Me.SupportSQLSelect = True Then
                        Dim tmpSQLDB As New DataTable("ACT_COLUMNS")
                        tmpSQLDB = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, GallanexEnumorators.EntityDataMode.Local, "SELECT  ACTDATATYPE, DISPLAYNAME, FUNCTIONCOLUMN, PHYDATATYPE, VIEWNAME FROM      ACT_COLUMNS WHERE     (VIEWNAME = 'OPPORTUNITY') ORDER BY DISPLAYNAME ", "ACT_COLUMNS")
                        Dim RowSQLColumn As DataRow
                        Dim ACTCOLUMNSELLIST As String = "OPPORTUNITY.OpportunityID as 'OPPORTUNITY OpportunityID'"
                        Dim sqlColumn As String
                        For Each RowSQLColumn In tmpSQLDB.Rows
                            sqlColumn = """" + RowSQLColumn("FUNCTIONCOLUMN").ToString + """"
                            If RowSQLColumn("FUNCTIONCOLUMN").ToString.ToUpper = "xxxOPPORTUNITYID" Then
                                ACTCOLUMNSELLIST = ACTCOLUMNSELLIST + IIf(ACTCOLUMNSELLIST = String.Empty, "", ", ") + " CAST(" + "OPPORTUNITY" + "." + sqlColumn + "  as uniqueidentifier) as ParentEntityID "
                            Else
                                ACTCOLUMNSELLIST = ACTCOLUMNSELLIST + IIf(ACTCOLUMNSELLIST = String.Empty, "", ", ") + "OPPORTUNITY" + "." + sqlColumn + " as ""OPPORTUNITY " + RowSQLColumn("DISPLAYNAME") + """"
                            End If
                        Next

                        ' On this path rows come straight from the whole OPPORTUNITY table and are
                        ' merged into the existing table. The loaded list and the product rules
                        ' are not consulted.
                        Me.oDSOpportunities.Tables("Opportunities").Merge(Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, GallanexEnumorators.EntityDataMode.Local, "Select " + ACTCOLUMNSELLIST + " from OPPORTUNITY ", "Opportunities"))
                        Gallanex.Common.Classes.Opportunities.AddColumnsFromDescriptorsMutable(HostFramework, oDSOpportunities.Tables(0))
                    Else
                        ' Outside the HasChildren branch every opportunity is kept:
                        ' ReportHasProductFilter starts True and only that branch changes it.
                        ' Grouping or an active filter forces HasChildren, so products are read
                        ' for each opportunity.
                        ReportHasProductFilter = True
                        If Me.usrGridExOpps.GridEX_Opps.RootTable.Groups.Count <> 0 Or CurrentFilterString <> "(ALLPRODUCTS)" Then
                            HasChildren = True
                        End If

                        Me.oDSTasks.Tables(0).Rows.Clear()

                        ' The key is set once. DataTable column lookup by name falls back to a
                        ' case-insensitive match, and Rows.Find in
                        ' RefreshOpportunityListPlusChanges depends on this key.
                        If Me.oDSOpportunities.Tables("Opportunities").PrimaryKey.Length = 0 Then
                            Dim pk(0) As System.Data.DataColumn
                            pk(0) = Me.oDSOpportunities.Tables("Opportunities").Columns("OPPORTUNITY OPPORTUNITYID")
                            Me.oDSOpportunities.Tables("Opportunities").PrimaryKey = pk
                        End If


                        ' Links Opportunities.OpportunityID to Products.ParentID without
                        ' constraints, so product rows need no matching parent. The relation is
                        ' added only the first time children are needed, and the child grid table
                        ' binds through its name.
                        If HasChildren = True And Me.oDSOpportunities.Relations.Count = 0 Then
                            Dim relOBN As New DataRelation("ParenttoChild", Me.oDSOpportunities.Tables("Opportunities").Columns("OpportunityID"), Me.oDSOpportunities.Tables("Products").Columns("ParentID"), False)
                            Me.oDSOpportunities.Relations.Add(relOBN)
                            Me.usrGridExOpps.GridEX_Opps.RootTable.ChildTables(0).DataMember = "ParenttoChild"
                        End If

                        Dim dtResultOPP As DataTable = Nothing
                        Dim dtResultPRODUCTS As DataTable = Nothing

                        ' Clone copies schema only. Rows are built in these side tables and
                        ' swapped into the bound tables after the loop.
                        dtResultOPP = Me.oDSOpportunities.Tables("Opportunities").Clone
                        dtResultPRODUCTS = Me.oDSOpportunities.Tables("Products").Clone

                        Select Case Me.EntityViewMode
                            Case GallanexEnumorators.EntityViewMode.SubView
                                ReportHasProductFilter = True
                            Case Else
                        End Select

                        ' RowIndex advances on every opportunity, kept or not, so it stays aligned
                        ' with Opportunities.Keys for the ID lookup below. The visible progress
                        ' bar steps once per opportunity.
                        For Each OpportunitySelected In Opportunities
                            If ProgressBarIsVisible = True Then
                                ProgressBarIsVisible = True
                                CurrentPercentage = (RowIndex / Opportunities.Count) * 100
                                If Me.oProgressBar.Visible = True Then
                                    Me.oProgressBar.ProgressBar1.PerformStep()
                                    Me.oProgressBar.Show()
                                    Me.oProgressBar.Refresh()
                                End If

                                If CurrentPercentage < System.Math.Floor((RowIndex / Opportunities.Count) * 100) Then
                                    CurrentPercentage = (RowIndex / Opportunities.Count) * 100
                                    If Me.oProgressBar.Visible = True Then
                                        Me.oProgressBar.ProgressBar1.Value = RowIndex
                                        Me.oProgressBar.Show()
                                        Me.oProgressBar.Refresh()
                                    End If

                                End If

                            End If
                            If HasChildren = True Then
                                Dim CurrentLevel As Integer = 1

                                ' An opportunity with no products is kept only when no filter is
                                ' active.
                                If OpportunitySelected.GetProducts(Nothing).Count = 0 Then
                                    If CurrentFilterString = "(ALLPRODUCTS)" Then
                                        ReportHasProductFilter = True
                                    Else
                                        ReportHasProductFilter = False
                                    End If

                                Else
                                    ' Each product becomes a child row tagged with the opportunity
                                    ' ID and a level counting 1, 2, 3 within that opportunity.
                                    ' Product rows are added before the filter test, so they
                                    ' remain even when the opportunity itself is dropped.
                                    Dim ProductSelected As OpportunityProduct
                                    ReportHasProductFilter = False
                                    For Each ProductSelected In OpportunitySelected.GetProducts(Nothing)
                                        emptyDataRow = dtResultPRODUCTS.NewRow
                                        Gallanex.Common.Classes.Opportunities.PopulateProductRowGridExMutable(HostFramework, emptyDataRow, OpportunitySelected, ProductSelected, CurrentLevel)
                                        emptyDataRow("OpportunityID") = OpportunitySelected.ID
                                        dtResultPRODUCTS.Rows.Add(emptyDataRow)
                                        dtResultPRODUCTS.AcceptChanges()
                                        CurrentLevel = CurrentLevel + 1

                                        If CurrentFilterString = "(ALLPRODUCTS)" Then
                                            ReportHasProductFilter = True
                                        Else
                                            ' A product matches when '::' plus its item number or
                                            ' name occurs in the filter string. IndexOf is a
                                            ' substring test, so key '::AB' is also found inside
                                            ' '::ABC'. Leaving the loop on the first match means
                                            ' later products of that opportunity get no child row.
                                            Dim ProductCodeKey As String = "::" + ProductSelected.ItemNumber
                                            Dim ProductDescKey As String = "::" + ProductSelected.Name

                                            If CurrentFKFilter.ToUpper = "ItemNumber".ToUpper Then
                                                If CurrentFilterString.IndexOf(ProductCodeKey) <> -1 Then
                                                    ReportHasProductFilter = True
                                                    Exit For
                                                End If
                                            Else
                                                If CurrentFilterString.IndexOf(ProductDescKey) <> -1 Then
                                                    ReportHasProductFilter = True
                                                    Exit For
                                                End If
                                            End If


                                        End If
                                    Next
                                End If
                            End If

                            ' A kept opportunity gets a new row keyed by the list key at RowIndex,
                            ' and the second ID column is set only if it exists. If population
                            ' throws, the row is still added with whatever was filled.
                            If ReportHasProductFilter = True Then
                                emptyDataRow = dtResultOPP.NewRow
                                Try
                                    emptyDataRow("OpportunityID") = Opportunities.Keys(RowIndex)
                                    Try
                                        emptyDataRow("OPPORTUNITY OpportunityID") = Opportunities.Keys(RowIndex)
                                    Catch ex As Exception

                                    End Try
                                    Gallanex.Common.Classes.Opportunities.PopulateOpportunityRowGridExMutable(HostFramework, emptyDataRow, OpportunitySelected, Me.usrGridExOpps.GridEX_Opps, DataMemberList, RTFBox, OpportunityActivitiesChecked, AssociateGroupsChecked, AssociateCompaniesChecked, TotalQuantityChecked, ContactChecked, CompanyChecked, GroupChecked)
                                Catch ex As Exception
                                    If StopAllErrors = True Then
                                        LogError.Write(ex, "PopulateOpportunityRowGridEx")
                                        StopAllErrors = False
                                    End If
                                End Try
                                dtResultOPP.Rows.Add(emptyDataRow)
                            End If
                            RowIndex = RowIndex + 1
                            SkipRefresh = True
                        Next
                        ' Products is cleared before Opportunities, then both are refilled by
                        ' Merge from the built tables.
                        Me.oDSOpportunities.Tables("Products").Rows.Clear()
                        Me.oDSOpportunities.Tables("Opportunities").Rows.Clear()
                        Me.oDSOpportunities.Tables("Opportunities").Merge(dtResultOPP)
                        Me.oDSOpportunities.Tables("Products").Merge(dtResultPRODUCTS)
                    End If
                End If
                ' The bar is set to full here and closed at the end of the method.
                If Not oProgressBar Is Nothing Then
                    If oProgressBar.Visible = True Then
                        oProgressBar.ProgressBar1.Value = oProgressBar.ProgressBar1.Maximum
                    End If
                End If
                ' Handlers come back and the grid is rebound before SkipRefresh is cleared.
                usrGridExOpps.GridEXAddHandlers()
                SetGridExDataBinding()
                SkipRefresh = False
                Try
                    ' A hidden control only has its selection cleared and is then made visible.
                    ' Otherwise the saved row is restored, with a negative index falling back to
                    ' 0. A saved row past the new count selects the last row, e.g. row 40 with 25
                    ' rows loaded selects row 24. Errors here are ignored.
                    If Me.Visible = False Then
                        Me.usrGridExOpps.GridEX_Opps.SelectedItems.Clear()
                    Else
                        If Me.usrGridExOpps.GridEX_Opps.RowCount <> 0 Then
                            If ColIndex > (Me.usrGridExOpps.GridEX_Opps.RowCount) - 1 Then
                                Me.usrGridExOpps.GridEX_Opps.Row = ((Me.usrGridExOpps.GridEX_Opps.RowCount) - 1)
                            Else
                                Me.usrGridExOpps.GridEX_Opps.Row = IIf(ColIndex > -1, ColIndex, 0)
                                Me.usrGridExOpps.GridEX_Opps.FirstRow = IIf(LastRowIndex > -1, LastRowIndex, 0)
                            End If
                        End If
                    End If
                    If Me.Visible = False Then
                        Me.usrGridExOpps.GridEX_Opps.SelectedItems.Clear()
                        Me.Visible = True
                    End If
                Catch ex As Exception

                End Try
                ' Grouping saved at the start is reapplied after the rebind.
                RestoreGroupsState(Me.usrGridExOpps.GridEX_Opps)
                ' The host's current opportunity list is set to the loaded list so the host and
                ' this view share the same records; the opportunity tab mode loads none.
                If Not Me.HostApplication Is Nothing AndAlso Not Opportunities Is Nothing Then Me.HostApplication.ApplicationState.SetCurrentOpportunityList(Opportunities, New Act.UI.UILookupManager.SimpleOpportunityQuery(Nothing, Nothing, Act.UI.UILookupManager.SimpleOpportunityQuery.OpportunityQueryType.Default))
            Else
                ' The user declined the large reload: the old data stays, and only handlers and
                ' binding are restored.
                usrGridExOpps.GridEXAddHandlers()
                SetGridExDataBinding()
                SkipRefresh = False
            End If

            ' Restores the cursor captured before the wait cursor was set.
            System.Windows.Forms.Cursor.Current = ctlCursor

            Try
                ' The interval is minutes times 60000 ms, e.g. 5 minutes gives 300000. A value
                ' that fails to convert falls back to 750000 ms, which is 12.5 minutes. The timer
                ' is enabled before its interval is set.
                If PreferencesOLP.GetValue("OpportunityList.AutoRefresh") = "TRUE" Then
                    TimerRefresh.Enabled = True
                    Try
                        TimerRefresh.Interval = CDec(60000) * CDec(PreferencesOLP.GetValue("OpportunityList.AutoRefreshMinutes"))
                    Catch ex As Exception
                        TimerRefresh.Interval = CDec(750000)
                    End Try

                Else
                    TimerRefresh.Enabled = False
                End If
            Catch ex As Exception
                LogError.Write(ex, "Refresh:SetAutoRefresh")
            End Try


            Me.SetMenuConditions()

            ' UTC stamp read by RefreshOpportunityListPlusChanges as the lower bound for
            ' EDIT_DATE. It is written even when the reload was declined.
            LastRefreshDatTime = System.DateTime.UtcNow
            If Not oProgressBar Is Nothing Then oProgressBar.Close()
        Catch ex As Exception
            LogError.Write(ex, "RefreshList")
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Partial update: fetches opportunities with EDIT_DATE after the last refresh and repopulates
    ''' their existing rows in place. Each row is repopulated with every optional column flag on and
    ''' an empty data member list. Changed opportunities not already in the table are not added.
    ''' </summary>
    Public Sub RefreshOpportunityListPlusChanges()
        Try
            Dim OpportunityChangesDS As DataSet = New DataSet
            ' The stamp is embedded in the query text through its default ToString format.
            Dim sqlOppWhere As String = " WHERE  (EDIT_DATE > '" + Me.LastRefreshDatTime.ToString + "')"

            OpportunityChangesDS = Gallanex.Common.Data.SQL.GetOpportunityDataRows(Me.HostFramework, sqlOppWhere)
            If Not OpportunityChangesDS Is Nothing Then
                If OpportunityChangesDS.Tables(0).Rows.Count > 0 Then
                    Dim OpportunitySelected As Act.Framework.Opportunities.Opportunity
                    Dim OpportunityChanged As DataRow
                    Dim OpportunityID As String


                    For Each OpportunityChanged In OpportunityChangesDS.Tables(0).Rows

                        OpportunityID = OpportunityChanged("OPPORTUNITYID").ToString
                        ' A changed ID that no longer resolves to an opportunity is treated as a
                        ' deletion and hands over to RefreshOpportunityListPlus, ending this pass
                        ' before the stamp below.
                        OpportunitySelected = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(HostFramework, OpportunityID)
                        If OpportunitySelected Is Nothing Then
                            'Deleted
                            RefreshOpportunityListPlus()
                            Exit Sub
                        End If

                        ' Rows.Find relies on the primary key set up in RefreshList.
                        Dim drGridEx As DataRow = Me.oDSOpportunities.Tables("Opportunities").Rows.Find(OpportunityID)

                        If Not drGridEx Is Nothing Then
                            Gallanex.Common.Classes.Opportunities.PopulateOpportunityRowGridExMutable(Me.HostFramework, drGridEx, OpportunitySelected, Me.usrGridExOpps.GridEX_Opps, "", Me.RTFBox, True, True, True, True, True, True, True)
                        End If

                    Next

                Else

                End If
                ' The stamp advances whenever the query returned a dataset, even an empty one. A
                ' Nothing result leaves the old bound, so the same range is queried again next
                ' time.
                LastRefreshDatTime = System.DateTime.UtcNow
            Else

            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshOpportunityListPlusChangesOnly")
        End Try

    End Sub

End Class
