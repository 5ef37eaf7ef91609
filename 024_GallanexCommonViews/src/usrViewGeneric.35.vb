#Region " Imports "

Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.TypeConverters
Imports Gallanex.Common.Utilities.classExtensions

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Variables "

    'Flag - If any boxes are ticked, then when button disabled - we
    'Backup the disabled state (whatever it was)

#Region " Datastores "

#End Region

#Region " Common Data "

#End Region

#Region " Controls "

#End Region

#End Region

#Region " Events "

#Region " Contact EVENTS "

#Region " Queries TAB [EVENTS] "

#Region " Generic Event Handlers "

    ''' <summary>
    ''' Runs on MouseDown. Only the right button goes on to the menu.
    ''' </summary>
    Private Sub GridEX_Queries_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Queries.MouseDown
        'Must be right mouse click
        If e.Button <> Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If

        'Right Click
        Select Case GridEX_Queries.HitTest(e.X, e.Y)
            ' Area 14 matches this empty case, so no menu is shown there.
            Case CType(14, Janus.Windows.GridEX.GridArea)

            Case CType(4, Janus.Windows.GridEX.GridArea)  'Exit on Header/Total - Dont want to show SpecialColumns Menu
                Exit Sub
            Case Else
                mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
                mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True

                ' The Tag records that this grid opened the shared context menu.
                mnuSelectAll.Tag = "GridEX_Queries"
                mnuSelectNone.Tag = "GridEX_Queries"
                mnuSelectorRefresh.Tag = "GridEX_Queries"

                ContextMenuPanelGeneric.Show(Me)
        End Select

    End Sub

    Private Sub GridEX_Queries_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Queries.DoubleClick
        ' The key of the clicked row is passed along, with current and first row set to 0.
        GridEX_QueriesShowLookupRules(sender.GetRow(sender.row).datarow.Key.ToString, 0, 0)
    End Sub

    ''' <summary>
    ''' Opens the query editor modally, sharing the query list, the result grid and the rules
    ''' dataset. Yes hands over to the host's advanced query. The options UI is refreshed after
    ''' every close, whatever the result.
    ''' </summary>
    Public Sub GridEX_QueriesShowLookupRules(ByVal cFilename As String, ByVal CurrentRow As Integer, ByVal FirstRow As Integer)

        Dim Frm As New frmLookup(HostApplication, HostFramework, Me, PreferencesEntity)

        Frm.AryConditions = AryQueries
        Frm.oGrid = usrGridExGeneric.GridEX
        Frm.CurrentRow = CurrentRow
        Frm.FirstRow = FirstRow
        Frm.oDataSetACT = oDSQueries
        Frm.BindGrid()

        If Frm.ShowDialog = Windows.Forms.DialogResult.Yes Then
            HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)
        End If

        RefreshOptionsUI()

    End Sub

    Private Sub GridEX_Queries_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Queries.CellValueChanged
        Dim oRule As DataRow
        Dim isQueryEnabled As Boolean
        Dim aKey As String
        Dim lookup As Act.Framework.Lookups.CompanyLookup
        Dim groupLookup As Act.Framework.Lookups.GroupLookup
        Dim contactLookup As Act.Framework.Lookups.ContactLookup
        Dim opportunityLookup As Act.Framework.Lookups.OpportunityLookup
        Dim LookupLayoutName As String

        ' Errors are logged here and not raised out of the grid event.
        Try
            'Is This the Checkbox Column for the active GridEX
            If e.Column.ActAsSelector Then

                'Get Button State and Original Button State
                isQueryEnabled = False 'Are we enabling or disabling
                ' By the time CellValueChanged fires, IsChecked already holds the new tick
                ' state.
                isQueryEnabled = GridEX_Queries.GetRow.IsChecked

                aKey = GridEX_Queries.GetRow.DataRow.Key

                'Scan through the rules file and switch the given rule to enabled or disabled.

                For Each oRule In oDSQueries.Tables("Rules").Rows

                    'Enables/Disables the Checkbox for the selected list
                    If oRule.Item("Key") = aKey Then
                        ' DataRow column names are matched without regard to case, so
                        ' "isEnabled" and "IsEnabled" reach the same column. Every row sharing
                        ' the key is switched, not just the first.
                        oRule.Item("isEnabled") = isQueryEnabled
                    End If

                Next

                'Save the XML File
                oDSQueries.WriteXml(PreferencesEntity.QueriesFileName, System.Data.XmlWriteMode.WriteSchema)


                'Do not execute while the user is ticking lots of other Boxes
                If Not Control.ModifierKeys = Keys.Control And Not Control.ModifierKeys = Keys.Shift Then

                    'If Control Key is pressed or mouse drug over several cells - hold up execution.
                    LookupLayoutName = String.Empty

                    ' Every lookup starts as Nothing so the first enabled query replaces and
                    ' later ones append. Reusing an earlier lookup would keep queries that
                    ' have since been unticked.
                    contactLookup = Nothing
                    lookup = Nothing
                    groupLookup = Nothing
                    opportunityLookup = Nothing

                    'Not a multiple value being changed.

                    Try
                        ' For opportunities the tick is saved but no counts are recomputed.
                        Select Case HostTableName
                            Case ACTData.ACTTableName.ContactsTable
                                RefreshContactListActLookups(HostApplication.ApplicationState.CurrentContactList, contactLookup, LookupLayoutName)
                            Case ACTData.ACTTableName.CompaniesTable
                                RefreshCompanytListActLookups(HostApplication.ApplicationState.CurrentCompanyList, lookup, LookupLayoutName)
                            Case ACTData.ACTTableName.GroupsTable
                                RefreshGrouptListActLookups(HostApplication.ApplicationState.CurrentGroupList, groupLookup, LookupLayoutName)
                            Case ACTData.ACTTableName.OpportunitiesTable 'No Lookups Yet
                        End Select
                    Catch ex As Exception
                        LogError.Write(ex, "RefreshContactListActLookups")
                    End Try
                Else
                    ' The flag is set only when exactly Ctrl or exactly Shift is held. Ctrl
                    ' and Shift together match neither test, so the lookups run at once.
                    NeedToRefreshAfterSelectingMultiples = True
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Queries_CellValueChanged")
        End Try

    End Sub

#End Region

#Region " Radio Selectors "

    ''' <summary>
    ''' Runs every enabled company query and stores each one's own match count in FilterCount,
    ''' then saves the rules file. It then shows the combined result, or every company when no
    ''' query succeeded. Nothing happens when the Rules table is missing.
    ''' </summary>
    Private Sub RefreshCompanytListActLookups(ByVal AllContactsList As Act.Framework.Companies.CompanyList, ByRef cLookupAll As Act.Framework.Lookups.CompanyLookup, ByRef LookupLayoutName As String)

        Dim drRule As DataRow
        Dim oCompanyList As Act.Framework.Companies.CompanyList

        'Picks up the Criteria within your criteria listbox

        If Not oDSQueries.Tables("Rules") Is Nothing Then

            'Loop Through the Records doing the Queries enabled
            For Each drRule In oDSQueries.Tables("Rules").Rows

                'If Record is Checked to be Enabled - then selected its saved query
                If drRule.Item("IsEnabled") = True Then

                    ' Example: Key "Leads " gives the workgroup path followed by
                    ' \Queries\Leads.cry.
                    oCompanyList = GetCompanyListFromCriteria(HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + drRule.Item("KEY").trim + ".cry", cLookupAll, False)

                    ' A failed load or validation also gives Nothing, so such a query shows
                    ' "0" just like one with no matches. Disabled queries get an empty string
                    ' instead.
                    If Not oCompanyList Is Nothing Then

                        'Set the Rules Filter Count Column to the Count of itemn that it holds
                        drRule.Item("FilterCount") = oCompanyList.Count

                    Else
                        'Set the Rules Filter Count Column to the Count of itemn that it holds
                        drRule.Item("FilterCount") = "0"
                    End If
                Else
                    'Set the Rules Filter Count Column to the Count of itemn that it holds
                    drRule.Item("FilterCount") = ""

                End If

            Next

            'Save File
            oDSQueries.WriteXml(PreferencesEntity.QueriesFileName, System.Data.XmlWriteMode.WriteSchema)

            'Execute a ReLookup
            If Not cLookupAll Is Nothing Then
                ' The sort order is read from the current list before that list is replaced,
                ' so the new list keeps the user's sort.
                HostApplication.ApplicationState.CurrentCompanyList = cLookupAll.GetCompanies(HostApplication.ApplicationState.CurrentCompanyList.SortCriteria)
            Else
                'No Criteria selected - return the entire company list
                HostApplication.ApplicationState.CurrentCompanyList = HostFramework.Companies.GetCompanies(HostApplication.ApplicationState.CurrentCompanyList.SortCriteria)
            End If

            'Show List View
            HostApplication.UICompanyManager.ShowListView()
        End If

    End Sub

    ''' <summary>
    ''' Loads one saved criteria file and folds it into cLookupAll. It returns only this query's
    ''' companies, which gives the per-query count. It returns Nothing when the file fails to
    ''' load, the criteria fail validation or no lookup results. cLookupAll is updated before
    ''' GetCompanies runs, so it keeps this query even if that call then fails.
    ''' </summary>
    Private Function GetCompanyListFromCriteria(ByVal cFilename As String, ByRef cLookupAll As Act.Framework.Lookups.CompanyLookup, ByVal UpdateCurrentCompanyList As Boolean) As Act.Framework.Companies.CompanyList
        Dim oStream As IO.FileStream
        Dim oCriteriaCollection() As Act.Framework.Lookups.Criteria
        Dim cLookup As Act.Framework.Lookups.CompanyLookup = Nothing

        'Test Criteria
        Try

            ' With FileMode.Open, a missing file raises an exception that the outer catch
            ' logs, and the rule then shows "0".
            oStream = New IO.FileStream(cFilename, IO.FileMode.Open)
            Try
                oCriteriaCollection = HostFramework.Lookups.LoadLookupCriteria(oStream)
            Finally
                oStream.Close()
            End Try

            'Test for validation issues on lookups through the API
            Try

                'Set the Crtieria Statement
                cLookup = HostFramework.Lookups.LookupCompaniesReplace(oCriteriaCollection)

                ' The refresh loop passes False, so no single query replaces the host's view
                ' while the queries are still being combined.
                If UpdateCurrentCompanyList Then
                    'Update the current on-view lookups
                    HostApplication.UILookupManager.LookupCompanies(oCriteriaCollection)
                End If

                'GetCurrentContactList
                Try

                    'Return a new list of contacts to the calling procedure so we can get a count for the filter column.
                    If Not cLookup Is Nothing Then
                        ' The first query that succeeds creates the combined lookup with
                        ' Replace. Later ones go through LookupCompaniesAppend together with
                        ' the lookup built so far.
                        If cLookupAll Is Nothing Then
                            'Use the first record to create
                            cLookupAll = HostFramework.Lookups.LookupCompaniesReplace(oCriteriaCollection)
                        Else
                            'Add to the lookup (eg: MULTIPLE LOOKUPS IN ATTACHMENTS(Companies)
                            cLookupAll = HostFramework.Lookups.LookupCompaniesAppend(oCriteriaCollection, cLookupAll)
                        End If

                        'Since we're adding lots of lookups to cLookupall, let's return all the matched entities in that one to the user.
                        'NOTE: Dont process the UI here for selecting multiple checkboxes on the grid.  The code drops out in a loop 
                        'when the ENTER key is pressed. eg: when selecting Individual ACT Lookups from a popup.
                        Return cLookup.GetCompanies(HostApplication.ApplicationState.CurrentCompanyList.SortCriteria)
                    Else
                        Return Nothing
                    End If
                Catch exValidate As Act.Framework.Lookups.CriteriaValidationException

                Catch ex As Exception
                    LogError.Write(ex, "GetCompanyListFromCriteria:cLookup.GetCompanies")
                End Try
            Catch exValidate As Act.Framework.Lookups.CriteriaValidationException

            Catch ex As Exception
                LogError.Write(ex, "GetCompanyListFromCriteria:cLookup")
            End Try

        Catch exHost As Act.Framework.Lookups.LoadLookupException
            ' The message box appears only while the panel is visible. Loads while it is
            ' hidden fail without a prompt.
            If Me.Visible Then
                MessageBox.Show(cFilename & vbNewLine & vbNewLine & exHost.Message.ToString + If(exHost.InnerException Is Nothing, "", " : " + exHost.InnerException.Message.ToString) & vbNewLine & vbNewLine & "HINT: This lookup could be from another database.", "Impact - Contact List Plus", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetCompanyListFromCriteria:LoadLookupException")
        End Try

    End Function

    ''' <summary>
    ''' Same steps as the company version, using .gry files and the group list.
    ''' </summary>
    Private Sub RefreshGrouptListActLookups(ByVal AllContactsList As Act.Framework.Groups.GroupList, ByRef cLookupAll As Act.Framework.Lookups.GroupLookup, ByRef LookupLayoutName As String)

        Dim drRule As DataRow
        Dim oGroupList As Act.Framework.Groups.GroupList

        'Picks up the Criteria within your criteria listbox

        If Not oDSQueries.Tables("Rules") Is Nothing Then

            'Loop Through the Records doing the Queries enabled
            For Each drRule In oDSQueries.Tables("Rules").Rows

                'If Record is Checked to be Enabled - then selected its saved query
                If drRule.Item("IsEnabled") = True Then

                    oGroupList = GetGroupListFromCriteria(HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + drRule.Item("KEY").trim + ".gry", cLookupAll, False)

                    If Not oGroupList Is Nothing Then

                        'Set the Rules Filter Count Column to the Count of itemn that it holds
                        drRule.Item("FilterCount") = oGroupList.Count

                    Else
                        'Set the Rules Filter Count Column to the Count of itemn that it holds
                        drRule.Item("FilterCount") = "0"

                    End If
                Else
                    'Set the Rules Filter Count Column to the Count of itemn that it holds
                    drRule.Item("FilterCount") = ""

                End If

            Next

            'Save File
            oDSQueries.WriteXml(PreferencesEntity.QueriesFileName, System.Data.XmlWriteMode.WriteSchema)

            'Execute a ReLookup
            If Not cLookupAll Is Nothing Then
                HostApplication.ApplicationState.CurrentGroupList = cLookupAll.GetGroups(HostApplication.ApplicationState.CurrentGroupList.SortCriteria)
            Else
                'No Criteria selected - return the entire Group list
                HostApplication.ApplicationState.CurrentGroupList = HostFramework.Groups.GetGroups(HostApplication.ApplicationState.CurrentGroupList.SortCriteria)
            End If

            'Show List View
            HostApplication.UIGroupManager.ShowListView()

        End If

    End Sub

    ''' <summary>
    ''' Same as GetCompanyListFromCriteria for groups: it returns this query's groups, appends
    ''' to cLookupAll and returns Nothing on failure.
    ''' </summary>
    Private Function GetGroupListFromCriteria(ByVal cFilename As String, ByRef cLookupAll As Act.Framework.Lookups.GroupLookup, ByVal UpdateCurrentGroupList As Boolean) As Act.Framework.Groups.GroupList
        Dim oStream As IO.FileStream
        Dim oCriteriaCollection() As Act.Framework.Lookups.Criteria
        Dim cLookup As Act.Framework.Lookups.GroupLookup = Nothing

        'Test Criteria
        Try

            oStream = New IO.FileStream(cFilename, IO.FileMode.Open)
            Try
                oCriteriaCollection = HostFramework.Lookups.LoadLookupCriteria(oStream)
            Finally
                oStream.Close()
            End Try

            'Test for validation issues on lookups through the API
            Try

                'Set the Crtieria Statement
                cLookup = HostFramework.Lookups.LookupGroupsReplace(oCriteriaCollection)

                If UpdateCurrentGroupList Then
                    'Update the current on-view lookups
                    HostApplication.UILookupManager.LookupGroups(oCriteriaCollection)
                End If

                'GetCurrentContactList
                Try

                    'Return a new list of contacts to the calling procedure so we can get a count for the filter column.
                    If Not cLookup Is Nothing Then
                        If cLookupAll Is Nothing Then
                            'Use the first record to create
                            cLookupAll = HostFramework.Lookups.LookupGroupsReplace(oCriteriaCollection)
                        Else
                            'Add to the lookup (eg: MULTIPLE LOOKUPS IN ATTACHMENTS(Groups)
                            cLookupAll = HostFramework.Lookups.LookupGroupsAppend(oCriteriaCollection, cLookupAll)
                        End If

                        'Since we're adding lots of lookups to cLookupall, let's return all the matched entities in that one to the user.
                        'NOTE: Dont process the UI here for selecting multiple checkboxes on the grid.  The code drops out in a loop 
                        'when the ENTER key is pressed. eg: when selecting Individual ACT Lookups from a popup.
                        Return cLookup.GetGroups(HostApplication.ApplicationState.CurrentGroupList.SortCriteria)
                    Else
                        Return Nothing
                    End If
                Catch exValidate As Act.Framework.Lookups.CriteriaValidationException

                Catch ex As Exception
                    LogError.Write(ex, "GetGroupListFromCriteria:cLookup.GetGroups")
                End Try
            Catch exValidate As Act.Framework.Lookups.CriteriaValidationException

            Catch ex As Exception
                LogError.Write(ex, "GetGroupListFromCriteria:cLookup")
            End Try

        Catch exHost As Act.Framework.Lookups.LoadLookupException
            If Me.Visible Then
                MessageBox.Show(cFilename & vbNewLine & vbNewLine & exHost.Message.ToString + If(exHost.InnerException Is Nothing, "", " : " + exHost.InnerException.Message.ToString) & vbNewLine & vbNewLine & "HINT: This lookup could be from another database.", "Impact - Contact List Plus", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetGroupListFromCriteria:LoadLookupException")
        End Try

    End Function

    Private Sub RefreshContactListActLookups(ByVal AllContactsList As Act.Framework.Contacts.ContactList, ByRef cLookupAll As Act.Framework.Lookups.ContactLookup, ByRef LookupLayoutName As String)

        Dim drRule As DataRow
        Dim oContactList As Act.Framework.Contacts.ContactList

        'Picks up the Criteria within your criteria listbox

        If Not oDSQueries.Tables("Rules") Is Nothing Then

            'Loop Through the Records doing the Queries enabled
            For Each drRule In oDSQueries.Tables("Rules").Rows

                'If Record is Checked to be Enabled - then selected its saved query
                If drRule.Item("IsEnabled") = True Then

                    ' Contact queries run through the host's UI lookup one at a time and never
                    ' build a combined lookup, so cLookupAll stays as passed. Unlike the
                    ' company and group paths, this routine does not set the current list or
                    ' show a list view after the loop.
                    oContactList = GetContactListFromCriteria(HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + drRule.Item("KEY").trim + ".qry", cLookupAll)

                    If Not oContactList Is Nothing Then

                        'Set the Rules Filter Count Column to the Count of itemn that it holds
                        drRule.Item("FilterCount") = oContactList.Count

                    Else
                        'Set the Rules Filter Count Column to the Count of itemn that it holds
                        drRule.Item("FilterCount") = "0"
                    End If
                Else
                    'Set the Rules Filter Count Column to the Count of itemn that it holds
                    drRule.Item("FilterCount") = ""

                End If

            Next

            'Save File
            oDSQueries.WriteXml(PreferencesEntity.QueriesFileName, System.Data.XmlWriteMode.WriteSchema)

        End If

    End Sub

    Private Function GetContactListFromCriteria(ByVal cFilename As String, ByRef cLookupAll As Act.Framework.Lookups.ContactLookup) As Act.Framework.Contacts.ContactList
        Dim oStream As IO.FileStream
        Dim oCriteriaCollection() As Act.Framework.Lookups.Criteria

        'Test Criteria
        Try

            oStream = New IO.FileStream(cFilename, IO.FileMode.Open)
            Try
                oCriteriaCollection = HostFramework.Lookups.LoadLookupCriteria(oStream)
            Finally
                oStream.Close()
            End Try

            'Test for validation issues on lookups through the API
            Try

                ' The count comes from the host's current contact list after this lookup has
                ' run. Each enabled query therefore changes what the host is showing.
                If HostApplication.UILookupManager.LookupContact(oCriteriaCollection) Then
                    Return HostApplication.ApplicationState.CurrentContactList
                Else
                    Return Nothing
                End If

            Catch ex2 As Act.Framework.Lookups.CriteriaValidationException
                ' Validation errors are shown to the user here. The company and group versions
                ' swallow them silently and return Nothing.
                MessageBox.Show(ex2.Message, "Criteria", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch ex As Exception
                LogError.Write(ex, "GetContactListFromCriteria:cLookup")
            End Try

        Catch exHost As Act.Framework.Lookups.LoadLookupException
            If Me.Visible Then
                MessageBox.Show(cFilename & vbNewLine & vbNewLine & exHost.Message.ToString + If(exHost.InnerException Is Nothing, "", " : " + exHost.InnerException.Message.ToString) & vbNewLine & vbNewLine & "HINT: You may not have permission to read one of the fields in the query.", "Impact - Contact List Plus", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetContactListFromCriteria:LoadLookupException")
        End Try

        ' Reached only after an error has been caught.
        Return Nothing
    End Function
#End Region

#Region " QUERIES GRID EVENT HANDLERS "

    Private Sub GridEX_Queries_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Queries.FormattingRow

    End Sub

    Private Sub GridEX_Queries_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Queries.LoadingRow
        'Tick the ones that are enabled
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            ' The bound items must be myGridEXFormatCondition, or this cast fails on every
            ' record row. The tick comes from the item's Enabled value, not from the Rules
            ' table.
            e.Row.IsChecked = CType(e.Row.DataRow, GridExFunctions.myGridEXFormatCondition).Enabled
        End If

    End Sub
#End Region

#Region " Private Methods/Function's [QUERIES/RULES] "

    ''' <summary>
    ''' Every isEnabled flag is cleared before the grid is built, so all queries load unticked
    ''' and no lookup runs for ticks left over from the last session. This method does not save
    ''' the file, so the cleared flags reach disk only on the next write.
    ''' </summary>
    Private Sub BindQueries(ByVal TypesFilename As String)
        Dim drRow As DataRow
        Dim oData As Guid

        Try

            'Load xml file into our Datastore
            LoadXMLFile_Queries(PreferencesEntity.QueriesFileName)

            'Initialise a New Collection
            AryQueries = New ArrayList


            For Each drRow In oDSQueries.Tables("Rules").Rows

                'Note: We dont want to process a click event when binding, so clear this
                'Ans MUST be Cleared when we load!!! For the Whole List to be Unticked on load.
                drRow.Item("isEnabled") = False

                'Arraylist stores the RULES datastore for LOOKUPS
                AryQueries.Add(GridExFunctions.GridExBase(GridEX_Queries, drRow, ACTFileType.ContactLookup, "Key", oData))
            Next

            ' The list is sorted by Key before binding, so the grid follows key order rather
            ' than the order in the file.
            Gallanex.Common.Utilities.Arrays.SortObjectCol(AryQueries, 0, AryQueries.Count - 1, "Key")

            GridEX_Queries.SetDataBinding(AryQueries, "")

        Catch ex As Exception
            LogError.Write(ex, "BindQueries")
        End Try
    End Sub

#End Region


#End Region

#End Region

#End Region

#Region " CONTEXT MENU EVENT HANDLER's and properties "

    ''' <summary>
    ''' Exports the ID of every row in the result grid as a one-column table written with its
    ''' schema. Rows whose ID cannot be read are skipped silently. An empty grid still writes
    ''' the schema with no rows. Write errors are logged and not raised.
    ''' </summary>
    Private Sub SaveContactList(ByVal FileName As String)
        Dim newDataSet As New System.Data.DataSet()
        Dim newDataTable As New System.Data.DataTable()
        newDataSet.Tables.Add(newDataTable)
        Dim MyCol As DataColumn

        'Create DataColumn object
        MyCol = newDataSet.Tables(0).Columns.Add("ContactID", Type.GetType("System.String"))

        For r As Integer = 0 To usrGridExGeneric.GridEX.RowCount - 1
            Dim newDataRow As DataRow
            newDataRow = newDataSet.Tables(0).NewRow()

            Try
                newDataRow.Item("ContactID") = usrGridExGeneric.GridEX.GetRow(r).DataRow.ID.ToString
                newDataSet.Tables(0).Rows.Add(newDataRow)
            Catch exRowAdd As Exception

            End Try

        Next

        Try
            newDataSet.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveContactList:WriteXML")
        End Try

    End Sub

#End Region

End Class
