' Drives the saved-query panel of a generic list view built on the Act framework and a Janus
' GridEX grid. Clicking or double-clicking a query row picks a criteria file extension from the
' host table and runs the lookup in that file, which replaces the application's current list. The
' resulting count goes into the shared dsQueries Rules table, the panel is rebound, and a matching
' saved grid layout is swapped in when one exists on disk. Other routines recount every saved
' query, toggle a query's enabled flag, open the lookup-rules dialog, and save or reload contact
' ID lists as XML. Most changes to dsQueries are written back to the queries preference file right
' after they are made.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Lookups
Imports Act.Framework.SavedSearches
Imports Act.Framework.Timeslips
Imports Act.Shared
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.Rules
Imports Gallanex.Common.UI
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


#Region "Declarations"
#Region "Load View"

    'ACT Data Sets


#End Region 'Load View

#End Region 'Declarations

#Region "Queries"

    ''' <summary>
    ''' Runs the query on the row whose button was clicked. For Timeslips or any table not listed,
    ''' the extension stays empty and neither Select below does any work, so RowCount stays 0 and
    ''' the matching rule's count becomes "0".
    ''' </summary>
    Private Sub GridEX_Queries_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_Queries.ColumnButtonClick
        Try
            Dim criteriaExt As String = String.Empty
            Select Case HostTableName
                Case ACTTableName.Contacts
                    criteriaExt = ".QRY"
                Case ACTTableName.Companies
                    criteriaExt = ".CRY"
                Case ACTTableName.Groups
                    criteriaExt = ".GRY"
                Case ACTTableName.Opportunities
                    criteriaExt = ".ORY"
                Case ACTTableName.Toolkit
                    criteriaExt = ".FLT"
                Case ACTTableName.Timeslips


            End Select
            Dim bHasRecords As Boolean = False

            ' The query row's data item is a format-condition object: its Key names the criteria
            ' file and its Value1 holds the display title, which also names the layout file.
            Dim queryKey As String = CType(GridEX_Queries.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Key
            Dim querytitle As String = CStr(CType(GridEX_Queries.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Value1)
            Dim LayoutFileName As String = String.Empty
            ' An untitled query falls back to the current list layout's name, e.g. Default.Layout
            ' gives Default. When that current name has no folder part, the comparison further
            ' down finds the same layout and nothing is reloaded.
            If querytitle = "" Then querytitle = IO.Path.GetFileNameWithoutExtension(CurrentGridExLayoutFileNameListView)

            ' Layouts are looked up in the shared preference folder when preferences are shared,
            ' otherwise in the entity's local folder, e.g. the title Hot Leads gives Hot
            ' Leads.Layout in that folder.
            If Preferences.SharedPreferences Then
                LayoutFileName = PreferencesEntity.PreferenceFolderShared & querytitle & ".Layout"
            Else
                LayoutFileName = Preferences.PreferenceFolderLocal(EntityName) & querytitle & ".Layout"
            End If

            ' Criteria file path, e.g. key A1 on the contacts table gives Queries\A1.QRY under the
            ' workgroup path; CurrentLookupFileName keeps it on the control.
            CurrentLookupFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Queries\" & queryKey & criteriaExt

            Dim RowCount As Integer = 0
            Select Case HostTableName
                Case ACTTableName.Contacts
                    ' The ApplyingFilter handler is detached while the lookup replaces the
                    ' application's current list and reattached afterwards, so
                    ' GridEXSubEntity_FilterApplied is not raised by grid changes made during the
                    ' lookup. RowCount is then read from the newly set current list.
                    RemoveHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    Dim cLookup As ContactLookup = Nothing
                    GetContactListFromCriteria(CurrentLookupFileName, cLookup)
                    AddHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    RowCount = HostApplication.ApplicationState.CurrentContactList.Count


                Case ACTTableName.Companies
                    RemoveHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    Dim coLookup As CompanyLookup = Nothing
                    GetCompanyListFromCriteria(CurrentLookupFileName, coLookup, True)
                    AddHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    RowCount = HostApplication.ApplicationState.CurrentCompanyList.Count

                Case ACTTableName.Groups
                    RemoveHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    Dim gLookup As GroupLookup = Nothing
                    GetGroupListFromCriteria(CurrentLookupFileName, gLookup, True)
                    AddHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    RowCount = HostApplication.ApplicationState.CurrentGroupList.Count

                Case ACTTableName.Opportunities
                    RemoveHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    Dim oLookup As OpportunityLookup = Nothing
                    GetOpportunityListFromCriteria(CurrentLookupFileName, oLookup)
                    AddHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    RowCount = HostApplication.ApplicationState.CurrentOpportunities.Count

                Case ACTTableName.Toolkit
                    ' Toolkit filters are read from a per-entity Toolkit folder instead of Queries
                    ' and applied to the grid directly, leaving RowCount at 0.
                    CurrentLookupFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName & "\" & queryKey & criteriaExt

                    FilterOpenAndApply(CurrentLookupFileName)
                    RefreshList()
                    bHasRecords = False

                Case ACTTableName.Timeslips

            End Select


            ' Every rules row whose key matches gets the count formatted with the current
            ' culture's group separators, e.g. 1234 becomes 1,234 under en-US.
            For Each myRulesRow As RulesRow In dsQueries.Tables("Rules").Rows
                If myRulesRow("key") = queryKey Then
                    myRulesRow("FilterCount") = RowCount.ToString("N0")
                End If
            Next

            BindQueries(PreferencesEntity.QueriesFileName)


            ' The layout is reloaded only when the query's layout name differs from the current
            ' list layout and its file exists. With shared preferences and the splitter in Top
            ' mode, the both-view layout name is set instead of the list-view one.
            If String.Compare(CurrentGridExLayoutFileNameListView, IO.Path.GetFileNameWithoutExtension(querytitle) & ".Layout") <> 0 Then
                If IO.File.Exists(LayoutFileName) Then
                    If Preferences.SharedPreferences Then
                        If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.Top Then
                            CurrentGridExLayoutFileNameBothView = querytitle & ".Layout"
                        Else
                            CurrentGridExLayoutFileNameListView = querytitle & ".Layout"
                        End If
                    Else
                        CurrentGridExLayoutFileNameListView = querytitle & ".Layout"
                    End If
                    ' The column drop-down and grid layout are reloaded from the name just set,
                    ' then the last refresh time is set three seconds back before RefreshList
                    ' runs.
                    LoadColumnDropDown()
                    LayoutLoadGridEx()
                    SetLastRefreshTime(Now.AddSeconds(-3))
                    RefreshList()
                End If
            End If

        Catch ex As Exception
            ' Any failure, including a selected row whose data item is not a format condition, is
            ' logged and ends the handler.
            LogError.Write(ex, "GridEX_Queries_ColumnButtonClick")
        End Try
    End Sub
    ''' <summary>
    ''' Asks for an .lst file name, starting in the workgroup Queries folder. Cancelling saves
    ''' nothing, and the options UI is refreshed only after a save.
    ''' </summary>
    Private Sub SaveListContact()
        Try
            Dim dialog As New SaveFileDialog()
            dialog.DefaultExt = "lst"
            dialog.FileName = ""
            dialog.Filter = "ACT List (*.lst)|*.lst"
            dialog.InitialDirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Queries\"

            dialog.Title = "I-Contact"

            If dialog.ShowDialog(Me) = DialogResult.OK Then
                SaveContactList(dialog.FileName)
                RefreshOptionsUI()
            End If
        Catch Ex As Exception
            LogError.Write(Ex, "uiBtnSaveList_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Writes one ContactID string per grid row into a single-table DataSet and saves it with its
    ''' schema, the layout LoadContactList reads back. Rows whose data item yields no ID raise
    ''' inside the inner Try and are left out rather than stopping the save; a failed write is
    ''' logged.
    ''' </summary>
    Private Sub SaveContactList(ByVal FileName As String)

        Dim ds As New DataSet
        Dim dt As New DataTable
        ds.Tables.Add(dt)
        Dim SaveKeyColumn As DataColumn = ds.Tables(0).Columns.Add("ContactID", System.Type.GetType("System.String"))
        Dim wRow As System.Int32
        For wRow = 0 To usrGridExGeneric.GridEX.RowCount - 1
            Dim SaveKeyRow As DataRow = ds.Tables(0).NewRow
            Try
                SaveKeyRow.Item("ContactID") = usrGridExGeneric.GridEX.GetRow(wRow).DataRow.ID.ToString
                ds.Tables(0).Rows.Add(SaveKeyRow)
            Catch ex As System.Exception

            End Try
        Next wRow
        Try
            ds.WriteXml(FileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SaveContactList:WriteXML")
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds a contact list from a file written by SaveContactList. The table is prepared with
    ''' the same ContactID column, the XML is read, each row's text is parsed as a Guid, and the IDs
    ''' are passed to GetContactListByIDs. Text that is not a Guid raises out of this function to
    ''' the caller.
    ''' </summary>
    Friend Function LoadContactList(ByVal FileName As String, ByVal cSavedContactList As Act.Framework.Contacts.ContactList) As ContactList
        Dim ds As New DataSet
        Dim dt As New DataTable
        ds.Tables.Add(dt)
        Dim SaveKeyColumn As DataColumn = ds.Tables(0).Columns.Add("ContactID", System.Type.GetType("System.String"))

        Dim ids() As System.Guid = New Guid(ds.Tables(0).Rows.Count) {}
        ds.ReadXml(FileName)

        Dim myRow As DataRow
        Dim cnt As Integer = 0
        For Each myRow In ds.Tables(0).Rows
            ' The array grows one slot per row, so n rows give n IDs in file order.
            ReDim Preserve ids(cnt)
            ids(cnt) = New Guid(myRow("ContactID").ToString())
            cnt = cnt + 1
        Next
        cSavedContactList = Gallanex.Common.Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, ids)
        Return cSavedContactList
    End Function
    ''' <summary>
    ''' Right-clicking any part of the query grid except the add-record and filter rows enables
    ''' select all, select none and refresh on the shared panel popup. It tags each of them with
    ''' this grid's name and shows the popup at the cursor.
    ''' </summary>
    Private Sub GridEX_Queries_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_Queries.MouseDown
        If e.Button = MouseButtons.Right Then
            Select Case GridEX_Queries.HitTest(e.X, e.Y)
                Case GridArea.AddRecord
                Case GridArea.FilterRow
                Case Else
                    bbSelectAll.Enabled = True
                    bbSelectNone.Enabled = True
                    bbSelectAll.Tag = "GridEX_Queries"
                    bbSelectNone.Tag = "GridEX_Queries"

                    bbRefreshPanels.Enabled = True
                    bbRefreshPanels.Tag = "GridEX_Queries"
                    PopupMenuPanelGeneric.ShowPopup(Control.MousePosition)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Follows the same flow as the column-button handler under a wait cursor, except that the
    ''' updated counts are also written to the queries file before the panel is rebound.
    ''' </summary>
    Private Sub GridEX_Queries_dblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_Queries.DoubleClick
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim criteriaExt As String = String.Empty
            Select Case HostTableName

                Case ACTTableName.Contacts
                    criteriaExt = ".QRY"

                Case ACTTableName.Companies
                    criteriaExt = ".CRY"

                Case ACTTableName.Groups
                    criteriaExt = ".GRY"

                Case ACTTableName.Opportunities
                    criteriaExt = ".ORY"

                Case ACTTableName.Toolkit
                    criteriaExt = ".FLT"

                Case ACTTableName.Timeslips


            End Select

            Dim bHasRecords As Boolean = False

            Dim queryKey As String = CType(GridEX_Queries.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Key
            Dim querytitle As String = CStr(CType(GridEX_Queries.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Value1)
            Dim LayoutFileName As String = String.Empty
            If querytitle = "" Then querytitle = IO.Path.GetFileNameWithoutExtension(CurrentGridExLayoutFileNameListView)

            If Preferences.SharedPreferences Then
                LayoutFileName = PreferencesEntity.PreferenceFolderShared & querytitle & ".Layout"
            Else
                LayoutFileName = Preferences.PreferenceFolderLocal(EntityName) & querytitle & ".Layout"
            End If


            CurrentLookupFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Queries\" & queryKey & criteriaExt

            Dim RowCount As Integer = 0
            Select Case HostTableName
                Case ACTTableName.Contacts
                    RemoveHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    Dim cLookup As ContactLookup = Nothing
                    GetContactListFromCriteria(CurrentLookupFileName, cLookup)
                    AddHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    RowCount = HostApplication.ApplicationState.CurrentContactList.Count


                Case ACTTableName.Companies
                    RemoveHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    Dim coLookup As CompanyLookup = Nothing
                    GetCompanyListFromCriteria(CurrentLookupFileName, coLookup, True)
                    AddHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    RowCount = HostApplication.ApplicationState.CurrentCompanyList.Count

                Case ACTTableName.Groups
                    RemoveHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    Dim gLookup As GroupLookup = Nothing
                    GetGroupListFromCriteria(CurrentLookupFileName, gLookup, True)
                    AddHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    RowCount = HostApplication.ApplicationState.CurrentGroupList.Count

                Case ACTTableName.Opportunities
                    RemoveHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    Dim oLookup As OpportunityLookup = Nothing
                    GetOpportunityListFromCriteria(CurrentLookupFileName, oLookup)
                    AddHandler usrGridExGeneric.GridEX.ApplyingFilter, AddressOf GridEXSubEntity_FilterApplied
                    RowCount = HostApplication.ApplicationState.CurrentOpportunities.Count


                Case ACTTableName.Toolkit

                    CurrentLookupFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Gallanex\Toolkit\" & EntityName & "\" & queryKey & criteriaExt

                    FilterOpenAndApply(CurrentLookupFileName)
                    RefreshList()
                    bHasRecords = False

                Case ACTTableName.Timeslips

            End Select


            For Each myrow As RulesRow In dsQueries.Tables("Rules").Rows
                If myrow("key") = queryKey Then
                    myrow("FilterCount") = RowCount.ToString("N0")
                End If
            Next

            ' The Rules table is saved with its schema so the file can be read back into the same
            ' table structure.
            dsQueries.WriteXml(PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)
            BindQueries(PreferencesEntity.QueriesFileName)


            If CurrentGridExLayoutFileNameListView <> IO.Path.GetFileNameWithoutExtension(querytitle) & ".Layout" Then
                If IO.File.Exists(LayoutFileName) Then
                    If Preferences.SharedPreferences Then
                        If SplitContainerGetViewMode() = GallanexEnumorators.SplitterMode.Top Then
                            CurrentGridExLayoutFileNameBothView = querytitle & ".Layout"
                        Else
                            CurrentGridExLayoutFileNameListView = querytitle & ".Layout"
                        End If
                    Else
                        CurrentGridExLayoutFileNameListView = querytitle & ".Layout"
                    End If
                    LoadColumnDropDown()
                    LayoutLoadGridEx()
                    SetLastRefreshTime(Now.AddSeconds(-3))
                    RefreshList()
                End If
            End If

        Catch ex As Exception
            ' Failures here are logged under the column-button handler's name.
            LogError.Write(ex, "GridEX_Queries_ColumnButtonClick")
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the query list, then shows the lookup-rules dialog with the queries, the main grid
    ''' and dsQueries. A Yes result opens the host's advanced query. Whatever the result, every
    ''' query count is recomputed afterwards and AryQueries is cleared. A binding failure is logged,
    ''' and the dialog still opens.
    ''' </summary>
    Public Sub OpenLookupRules()

        Try
            AryQueries = New ArrayList
            BindQueries(PreferencesEntity.QueriesFileName)
        Catch ex As Exception
            LogError.Write(ex, "OpenLookupRules")
        End Try

        Dim LookupForm As New frmLookup(HostApplication, HostFramework, Me, Preferences, PreferencesEntity, HostTableName, PreferencesEntity.QueriesFileName)
        LookupForm.AryConditions = AryQueries
        LookupForm.oGrid = usrGridExGeneric.GridEX
        LookupForm.oDataSetACT = dsQueries
        LookupForm.BindGrid()

        If LookupForm.ShowDialog = Windows.Forms.DialogResult.Yes Then
            HostApplication.UILookupManager.ShowAdvancedQuery(Nothing)
        End If
        LookupForm.Dispose()
        LookupCountsUpdate()
        AryQueries = New ArrayList
        RefreshOptionsUI()
    End Sub
    ''' <summary>
    ''' Blanks the count on every rule and saves the queries file.
    ''' </summary>
    Private Sub LookupCountsReset()

        Try


            For Each myRulesRow As RulesRow In dsQueries.Tables("Rules").Rows
                myRulesRow("FilterCount") = String.Empty
            Next
            dsQueries.WriteXml(PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception

            LogError.Write(ex, "UpdateLookupCountsReset")
        End Try
    End Sub
    ''' <summary>
    ''' Recounts every query row shown in the panel by loading its criteria file and running it as a
    ''' fresh lookup. Each count goes to both the grid cell and the matching rules rows, and the
    ''' queries file is saved once at the end. Toolkit and Timeslips get no extension, and rows
    ''' whose file is missing keep their old count.
    ''' </summary>
    Private Sub LookupCountsUpdate()

        Try
            Dim criteriaExt As String = String.Empty
            Select Case HostTableName
                Case ACTTableName.Contacts
                    criteriaExt = ".QRY"

                Case ACTTableName.Companies
                    criteriaExt = ".CRY"

                Case ACTTableName.Groups
                    criteriaExt = ".GRY"

                Case ACTTableName.Opportunities
                    criteriaExt = ".ORY"
            End Select


            For Each lvwitem As GridEXRow In GridEX_Queries.GetRows

                ' Each row is counted inside its own Try with an empty Catch, so an unreadable
                ' criteria file or a failing lookup skips that row and the loop goes on.
                Try

                    Dim FileName As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Queries\" & lvwitem.Cells("Key").Text & criteriaExt
                    If System.IO.File.Exists(FileName) Then

                        Dim lookupCriteria() As Act.Framework.Lookups.Criteria
                        ' Criteria are read from a stream on the same path checked above; the
                        ' Using block disposes the stream even when loading fails.
                        Using fs As New System.IO.FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Queries\" & lvwitem.Cells("Key").Text & criteriaExt, System.IO.FileMode.Open)
                            lookupCriteria = HostFramework.Lookups.LoadLookupCriteria(fs)
                            fs.Close()
                        End Using
                        ' Each criteria file is run as a lookup of the table this view shows.
                        Dim cSavedCount As Integer
                        Select Case HostTableName
                            Case ACTTableName.Companies
                                cSavedCount = HostFramework.Lookups.LookupCompaniesReplace(lookupCriteria).GetCompanies(Nothing).Count
                            Case ACTTableName.Groups
                                cSavedCount = HostFramework.Lookups.LookupGroupsReplace(lookupCriteria).GetGroups(Nothing).Count
                            Case ACTTableName.Opportunities
                                cSavedCount = HostFramework.Lookups.LookupOpportunitiesReplace(lookupCriteria).GetOpportunities(Nothing).Count
                            Case Else
                                ' Any table not listed above, including Contacts, is counted as a
                                ' contact lookup.
                                Dim lookup As ContactLookup = HostFramework.Lookups.LookupContactsReplace(lookupCriteria, True, True)
                                Dim cSavedContactList As ContactList = lookup.GetContacts(Nothing)
                                cSavedCount = cSavedContactList.Count
                        End Select
                        lvwitem.Cells("FilterCount").Text = cSavedCount.ToString("N0")


                        For Each myRulesRow As RulesRow In dsQueries.Tables("Rules").Rows
                            If myRulesRow("key") = lvwitem.Cells("Key").Text Then
                                myRulesRow("FilterCount") = cSavedCount.ToString("N0")
                            End If
                        Next

                    End If
                Catch
                End Try

            Next
            ' Written once after all rows, so a single save covers every updated count; a failed
            ' save is logged.
            dsQueries.WriteXml(PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)
            Dim lookup1 As ContactLookup = Nothing
            Dim cSavedContactList1 As ContactList = Nothing

        Catch ex As Exception

            LogError.Write(ex, "UpdateLookupCountsUpdate")
        End Try

    End Sub

    ''' <summary>
    ''' When the selector column changes, the current row's checked state is copied into isEnabled
    ''' on every rule with that key and saved at once.
    ''' </summary>
    Private Sub GridEX_Queries_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)

        Try
            If e.Column.ActAsSelector Then
                Dim Selected As Boolean = False
                Selected = GridEX_Queries.GetRow.IsChecked
                Dim qKey As String = GridEX_Queries.GetRow.DataRow.Key
                For Each drNotes As Data.DataRow In dsQueries.Tables("Rules").Rows
                    If drNotes("Key") = qKey Then
                        drNotes("isEnabled") = Selected
                    End If
                Next

                dsQueries.WriteXml(PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)

                ' The list is re-run right away unless exactly Ctrl or exactly Shift is held; in
                ' that case NeedToRefreshAfterSelectingMultiples is set instead. With Ctrl and
                ' Shift held together, neither test matches and the refresh runs now.
                If Not Control.ModifierKeys = Keys.Control And Not Control.ModifierKeys = Keys.Shift Then


                    Dim LayoutFileName As String = String.Empty
                    ' The lookups are passed as Nothing, so for companies the refresh reloads
                    ' every company; Opportunities are not refreshed here.
                    Dim cLookup As ContactLookup = Nothing
                    Dim coLookup As CompanyLookup = Nothing
                    Dim gLookup As GroupLookup = Nothing
                    Dim oLookup As OpportunityLookup = Nothing

                    Try
                        Select Case HostTableName
                            Case ACTTableName.Contacts
                                RefreshContactListActLookups(HostApplication.ApplicationState.CurrentContactList, cLookup, LayoutFileName)
                            Case ACTTableName.Companies
                                RefreshCompanytListActLookups(HostApplication.ApplicationState.CurrentCompanyList, coLookup, LayoutFileName)
                            Case ACTTableName.Groups
                                RefreshGrouptListActLookups(HostApplication.ApplicationState.CurrentGroupList, gLookup, LayoutFileName)
                            Case ACTTableName.Opportunities
                        End Select

                    Catch ex As Exception
                        LogError.Write(ex, "RefreshContactListActLookups")
                    End Try
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Queries_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the host's current company list with the results of cLookupAll, or with all
    ''' companies when it is Nothing, keeping the current list's sort criteria. It then shows the
    ''' company list view. It returns without changing anything when dsQueries has no Rules table.
    ''' </summary>
    Private Sub RefreshCompanytListActLookups(ByVal AllContactsList As Act.Framework.Companies.CompanyList, ByRef cLookupAll As Act.Framework.Lookups.CompanyLookup, ByRef LookupLayoutName As String)
        If dsQueries.Tables("Rules") Is Nothing Then Exit Sub
        If cLookupAll IsNot Nothing Then
            HostApplication.ApplicationState.CurrentCompanyList = cLookupAll.GetCompanies(HostApplication.ApplicationState.CurrentCompanyList.SortCriteria)
        Else
            HostApplication.ApplicationState.CurrentCompanyList = HostFramework.Companies.GetCompanies(HostApplication.ApplicationState.CurrentCompanyList.SortCriteria)
        End If

        HostApplication.UICompanyManager.ShowListView()
    End Sub
#End Region 'Queries
End Class
