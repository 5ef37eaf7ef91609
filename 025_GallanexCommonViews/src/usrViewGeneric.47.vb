' Keeps a grid of saved Act lookup query files in step with the host list view, with each row of
' the "Rules" table in dsQueries naming one query file by its Key and holding an isEnabled flag
' and a FilterCount. BindQueries first calls LoadXMLFile_Queries, which reads the table from the
' preferences XML file and reconciles it with the files in the workgroup Queries folder, and then
' binds sorted wrapper objects to GridEX_Queries. When a row's check box changes, its flag is
' written back and the dataset is saved. Unless Ctrl or Shift is held, every enabled query for the
' host table is then run and each row's count is stored. The Get…ListFromCriteria functions load
' criteria from a file and run them; for companies and groups they also build a combined lookup
' through a ByRef parameter, which becomes the host's current list.
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Lookups
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes.ACTData

Partial Public Class usrViewGeneric
    Inherits UserControl


#Region "Members"

#End Region

#Region "Events - GridEX_Queries"

    ''' <summary>
    ''' Only the selector (check box) column is acted on. The key of the current grid row picks out
    ''' the matching Rules rows, their isEnabled takes the row's checked state, and the whole
    ''' dataset is saved with its schema so the flag survives the next load.
    ''' </summary>
    Private Sub GridEX_Queries_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            If e.Column.ActAsSelector Then
                Dim IsSelectedBefore As Boolean = False
                IsSelectedBefore = GridEX_Queries.GetRow().IsChecked

                Dim strKey As String = GridEX_Queries.GetRow().DataRow.Key
                Dim row As DataRow
                For Each row In dsQueries.Tables("Rules").Rows
                    ' The loop does not stop at the first match, so if several rows share a key
                    ' they all receive the same flag.
                    If row("Key") = strKey Then
                        row("isEnabled") = IsSelectedBefore
                    End If
                Next

                'Save the CheckBox to the XML-Settings File
                dsQueries.WriteXml(PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)


                ' This compares the exact modifier value. Ctrl or Shift held alone defers the
                ' refresh so several boxes can be ticked first. Ctrl+Shift together gives
                ' Keys.Control Or Keys.Shift, which equals neither value, so the refresh still
                ' runs.
                If (Control.ModifierKeys <> Keys.Control) And (Control.ModifierKeys <> Keys.Shift) Then

                    'Refresh the lookups for the current list
                    Dim LookupLayoutName As String = String.Empty

                    ' These start as Nothing so that the first enabled query creates the combined
                    ' lookup and later queries add to it.
                    Dim cLookupAllContacts As ContactLookup = Nothing
                    Dim cLookupAllCompanies As CompanyLookup = Nothing
                    Dim cLookupAllGroups As GroupLookup = Nothing
                    Dim cLookupAllOpportunities As OpportunityLookup = Nothing


                    Try
                        ' Any host table other than these three, Opportunities included, falls
                        ' through without a refresh.
                        Select Case HostTableName

                            Case ACTTableName.Contacts
                                Me.RefreshContactListActLookups(HostApplication.ApplicationState.CurrentContactList, cLookupAllContacts, LookupLayoutName)

                            Case ACTTableName.Companies
                                Me.RefreshCompanytListActLookups(HostApplication.ApplicationState.CurrentCompanyList, cLookupAllCompanies, LookupLayoutName)

                            Case ACTTableName.Groups
                                Me.RefreshGrouptListActLookups(HostApplication.ApplicationState.CurrentGroupList, cLookupAllGroups, LookupLayoutName)

                        End Select

                    Catch ex As Exception
                        LogError.Write(ex, "RefreshContactListActLookups")
                    End Try

                Else
                    ' Records that a refresh was skipped while the modifier key was held.
                    Me.NeedToRefreshAfterSelectingMultiples = True
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_Queries_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Each enabled row runs the .cry file named by its Key and stores the number of companies
    ''' found, and each disabled row gets an empty count. After the counts are saved, the host's
    ''' current company list is replaced by the combined lookup, or by all companies if no query
    ''' produced one, and the list view is shown again.
    ''' </summary>
    Private Overloads Sub RefreshCompanytListActLookups(ByVal AllContactsList As CompanyList, ByRef cLookupAll As CompanyLookup, ByRef LookupLayoutName As String)

        If Me.dsQueries.Tables("Rules") Is Nothing = False Then

            For Each row As DataRow In Me.dsQueries.Tables("Rules").Rows
                ' Rows read back from XML are compared with True through late binding, so the
                ' column value must convert to Boolean.
                If row("IsEnabled") = True Then
                    Dim mycontactlist As CompanyList
                    ' The Key is trimmed, so a Key of " Active " opens
                    ' "<workgroup>\Queries\Active.cry". Passing False leaves the host UI lookup
                    ' alone for each single query, so only the final combined list is shown.
                    mycontactlist = GetCompanyListFromCriteria(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & row("KEY").trim & ".cry", cLookupAll, False)
                    If mycontactlist Is Nothing Then
                        ' Nothing covers a missing or unreadable file, invalid criteria and an
                        ' empty lookup, and is shown as "0". This keeps it distinct from "" for
                        ' disabled rows.
                        row("FilterCount") = "0"
                    Else
                        row("FilterCount") = mycontactlist.Count
                    End If
                Else
                    row("FilterCount") = ""
                End If
            Next
            'Save the File-Count
            Me.dsQueries.WriteXml(PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)

            ' cLookupAll is still Nothing when every row is disabled or every enabled query
            ' failed, and the fallback then lists every company.
            If cLookupAll Is Nothing = False Then
                ' Reuses the sort criteria of the list being replaced, so the ordering the user
                ' chose carries over.
                HostApplication.ApplicationState.CurrentCompanyList = cLookupAll.GetCompanies(HostApplication.ApplicationState.CurrentCompanyList.SortCriteria)
            Else
                HostApplication.ApplicationState.CurrentCompanyList = HostFramework.Companies.GetCompanies(HostApplication.ApplicationState.CurrentCompanyList.SortCriteria)
            End If

            HostApplication.UICompanyManager.ShowListView()

        End If

    End Sub

    ''' <summary>
    ''' Reads the criteria array from the file and runs it as a fresh company lookup, then returns
    ''' that lookup's companies sorted like the current list. The same criteria are folded into
    ''' cLookupAll, replacing it on the first call and appending to it afterwards. When
    ''' UpdateCurrentCompanyList is True, the host UI lookup manager applies the criteria as well.
    ''' Every caught failure returns Nothing.
    ''' </summary>
    Private Function GetCompanyListFromCriteria(ByVal cFilename As String, ByRef cLookupAll As CompanyLookup, ByVal UpdateCurrentCompanyList As Boolean) As CompanyList

        Dim MyUILookupCompany As CompanyLookup = Nothing
        Dim MyCompanyList As CompanyList = Nothing

        Try
            Dim c() As Act.Framework.Lookups.Criteria
            ' FileMode.Open throws when the file is missing. That exception is not a
            ' LoadLookupException, so it lands in the last Catch, is logged, and gives Nothing.
            Using fs As New System.IO.FileStream(cFilename, System.IO.FileMode.Open)
                c = HostFramework.Lookups.LoadLookupCriteria(fs)
            End Using

            'test criteria to see if it throws an error
            Try
                ' A CriteriaValidationException here is swallowed silently. cLookupAll stays as it
                ' was and the query counts as "0" without any message.
                MyUILookupCompany = HostFramework.Lookups.LookupCompaniesReplace(c)
                If UpdateCurrentCompanyList Then
                    HostApplication.UILookupManager.LookupCompanies(c)
                End If

                Try
                    ' Display the table of results held by the primary list containers
                    If MyUILookupCompany Is Nothing = False Then
                        If cLookupAll Is Nothing Then
                            ' The combined lookup is built from the same criteria. It is a
                            ' separate lookup from MyUILookupCompany, which only supplies this
                            ' query's own list and count.
                            cLookupAll = HostFramework.Lookups.LookupCompaniesReplace(c)
                        Else
                            cLookupAll = HostFramework.Lookups.LookupCompaniesAppend(c, cLookupAll)
                        End If
                        MyCompanyList = MyUILookupCompany.GetCompanies(HostApplication.ApplicationState.CurrentCompanyList.SortCriteria)
                    Else
                        MyCompanyList = Nothing
                    End If

                Catch ex As Act.Framework.Lookups.CriteriaValidationException
                    'Nothing
                Catch ex As Exception
                    LogError.Write(ex, "GetCompanyListFromCriteria:cLookup.GetCompanies")
                End Try

            Catch ex As Act.Framework.Lookups.CriteriaValidationException
                'Nothing
            Catch ex As Exception
                LogError.Write(ex, "GetCompanyListFromCriteria:cLookup")
            End Try

        Catch ex As Act.Framework.Lookups.LoadLookupException
            ' Load errors are shown only while the control is visible. When it is hidden, the
            ' function just returns Nothing. The message joins the file path, the exception text
            ' and, when present, the inner exception text.
            If Me.Visible Then
                MessageBox.Show(cFilename & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.Message.ToString & If(ex.InnerException Is Nothing, "", " : " & ex.InnerException.Message.ToString) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "HINT: This lookup could be from another database.", "Impact - Contact List Plus", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetCompanyListFromCriteria:LoadLookupException")
        End Try

        Return MyCompanyList

    End Function

    ''' <summary>
    ''' Same flow as the company version, but with .gry files and group lookups. At the end, the
    ''' host's current group list becomes the combined result, or all groups when no lookup was
    ''' built.
    ''' </summary>
    Private Overloads Sub RefreshGrouptListActLookups(ByVal AllContactsList As GroupList, ByRef cLookupAll As GroupLookup, ByRef LookupLayoutName As String)

        If Me.dsQueries.Tables("Rules") Is Nothing = False Then

            For Each row As DataRow In Me.dsQueries.Tables("Rules").Rows
                If row("IsEnabled") = True Then
                    Dim mycontactlist As GroupList
                    ' As for companies, a Key of "Clients" resolves to
                    ' "<workgroup>\Queries\Clients.gry". Passing False keeps the per-query run out
                    ' of the host UI.
                    mycontactlist = GetGroupListFromCriteria(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & row("KEY").trim & ".gry", cLookupAll, False)
                    If mycontactlist Is Nothing Then
                        row("FilterCount") = "0"
                    Else
                        row("FilterCount") = mycontactlist.Count
                    End If
                Else
                    row("FilterCount") = ""
                End If
            Next
            'Save the File-Count
            Me.dsQueries.WriteXml(PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)


            ' Falls back to every group when all rows are disabled or every enabled query failed
            ' to produce a lookup.
            If cLookupAll Is Nothing = False Then
                HostApplication.ApplicationState.CurrentGroupList = cLookupAll.GetGroups(HostApplication.ApplicationState.CurrentGroupList.SortCriteria)
            Else
                HostApplication.ApplicationState.CurrentGroupList = HostFramework.Groups.GetGroups(HostApplication.ApplicationState.CurrentGroupList.SortCriteria)
            End If

            HostApplication.UIGroupManager.ShowListView()
        End If

    End Sub

    ''' <summary>
    ''' Group counterpart of GetCompanyListFromCriteria. It returns this query's groups, merges the
    ''' criteria into cLookupAll (replace first, append after), and returns Nothing on any caught
    ''' failure.
    ''' </summary>
    Private Function GetGroupListFromCriteria(ByVal cFilename As String, ByRef cLookupAll As GroupLookup, ByVal UpdateCurrentGroupList As Boolean) As GroupList

        Dim MyUILookupGroup As GroupLookup = Nothing
        Dim MyGroupList As GroupList = Nothing

        Try
            Dim c() As Act.Framework.Lookups.Criteria
            Using fs As New System.IO.FileStream(cFilename, System.IO.FileMode.Open)
                c = HostFramework.Lookups.LoadLookupCriteria(fs)
            End Using

            'test criteria to see if it throws an error
            Try
                ' Validation failures raised here are ignored without a message, so the row's
                ' count becomes "0".
                MyUILookupGroup = HostFramework.Lookups.LookupGroupsReplace(c)
                If UpdateCurrentGroupList Then
                    HostApplication.UILookupManager.LookupGroups(c)
                End If

                Try
                    ' Display the table of results held by the primary list containers
                    If MyUILookupGroup Is Nothing = False Then
                        If cLookupAll Is Nothing Then
                            cLookupAll = HostFramework.Lookups.LookupGroupsReplace(c)
                        Else
                            cLookupAll = HostFramework.Lookups.LookupGroupsAppend(c, cLookupAll)
                        End If
                        MyGroupList = MyUILookupGroup.GetGroups(HostApplication.ApplicationState.CurrentGroupList.SortCriteria)
                    Else
                        MyGroupList = Nothing
                    End If

                Catch ex As Act.Framework.Lookups.CriteriaValidationException
                    'Nothing
                Catch ex As Exception
                    LogError.Write(ex, "GetGroupListFromCriteria:cLookup.GetGroups")
                End Try

            Catch ex As Act.Framework.Lookups.CriteriaValidationException
                'Nothing
            Catch ex As Exception
                LogError.Write(ex, "GetGroupListFromCriteria:cLookup")
            End Try

        Catch ex As Act.Framework.Lookups.LoadLookupException
            ' Only a visible control shows the load error, and the hint text is the same as for
            ' companies.
            If Me.Visible Then
                MessageBox.Show(cFilename & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.Message.ToString & If(ex.InnerException Is Nothing, "", " : " & ex.InnerException.Message.ToString) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "HINT: This lookup could be from another database.", "Impact - Contact List Plus", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetGroupListFromCriteria:LoadLookupException")
        End Try

        Return MyGroupList

    End Function

    ''' <summary>
    ''' Unlike the company and group paths, each enabled .qry file goes through the host UI lookup
    ''' manager. Each count is read from the host's current contact list after that lookup succeeds.
    ''' No combined lookup is built here, and the host list is neither reset nor re-shown after the
    ''' loop.
    ''' </summary>
    Private Overloads Sub RefreshContactListActLookups(ByVal AllContactsList As ContactList, ByRef cLookupAll As ContactLookup, ByRef LookupLayoutName As String)

        If Me.dsQueries.Tables("Rules") Is Nothing = False Then

            For Each row As DataRow In Me.dsQueries.Tables("Rules").Rows
                If row("IsEnabled") = True Then
                    Dim mycontactlist As ContactList
                    ' Contact queries use the .qry extension, matching the ".QRY" used when
                    ' LoadXMLFile_Queries scans the folder.
                    mycontactlist = GetContactListFromCriteria(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" & row("KEY").trim & ".qry", cLookupAll)
                    If mycontactlist Is Nothing Then
                        row("FilterCount") = "0"
                    Else
                        row("FilterCount") = mycontactlist.Count
                    End If
                Else
                    row("FilterCount") = ""
                End If
            Next
            'Save the File-Count
            Me.dsQueries.WriteXml(PreferencesEntity.QueriesFileName, XmlWriteMode.WriteSchema)


        End If

    End Sub

    ''' <summary>
    ''' Loads the criteria and asks the UI lookup manager to run a contact lookup. When that returns
    ''' True, the host's current contact list is returned; otherwise the result is Nothing. Here a
    ''' CriteriaValidationException is shown as a warning box instead of being ignored.
    ''' </summary>
    Private Function GetContactListFromCriteria(ByVal cFilename As String, ByRef cLookupAll As ContactLookup) As ContactList

        Try
            Dim c() As Act.Framework.Lookups.Criteria
            Using fs As New System.IO.FileStream(cFilename, System.IO.FileMode.Open)
                c = HostFramework.Lookups.LoadLookupCriteria(fs)
            End Using

            'test criteria to see if it throws an error
            Try
                If HostApplication.UILookupManager.LookupContact(c) Then
                    Return HostApplication.ApplicationState.CurrentContactList
                Else
                    Return Nothing
                End If

            Catch ex As Act.Framework.Lookups.CriteriaValidationException
                MessageBox.Show(ex.Message, "Criteria", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch ex As Exception
                LogError.Write(ex, "GetContactListFromCriteria:cLookup")
            End Try

        Catch ex As Act.Framework.Lookups.LoadLookupException
            If Me.Visible Then
                ' This hint points at field read permission, unlike the company and group
                ' versions.
                MessageBox.Show(cFilename & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.Message.ToString & If(ex.InnerException Is Nothing, "", " : " & ex.InnerException.Message.ToString) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "HINT: You may not have permission to read one of the fields in the query.", "Impact - Contact List Plus", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetContactListFromCriteria:LoadLookupException")
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Opportunity counterpart of GetContactListFromCriteria. It runs the criteria through
    ''' LookupOpportunities and returns the host's current opportunities on success, or Nothing
    ''' after any caught failure.
    ''' </summary>
    Private Function GetOpportunityListFromCriteria(ByVal cFilename As String, ByRef cLookupAll As OpportunityLookup) As OpportunityList

        Try
            Dim c() As Act.Framework.Lookups.Criteria
            Using fs As New System.IO.FileStream(cFilename, System.IO.FileMode.Open)
                c = HostFramework.Lookups.LoadLookupCriteria(fs)
            End Using

            'test criteria to see if it throws an error
            Try
                If HostApplication.UILookupManager.LookupOpportunities(c) Then
                    Return HostApplication.ApplicationState.CurrentOpportunities
                Else
                    Return Nothing
                End If

            Catch ex As Act.Framework.Lookups.CriteriaValidationException
                MessageBox.Show(ex.Message, "Criteria", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch ex As Exception
                LogError.Write(ex, "GetOpportunityListFromCriteria:cLookup")
            End Try

        Catch ex As Act.Framework.Lookups.LoadLookupException
            If Me.Visible Then
                MessageBox.Show(cFilename & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.Message.ToString & If(ex.InnerException Is Nothing, "", " : " & ex.InnerException.Message.ToString) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "HINT: You may not have permission to read one of the fields in the query.", "Impact - Contact List Plus", MessageBoxButtons.OK)
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetOpportunityListFromCriteria:LoadLookupException")
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Group and header rows are skipped. For record rows, the check box is restored from the
    ''' Enabled property of the bound object that BindQueries created, so this cast throws if a
    ''' different item type is bound.
    ''' </summary>
    Private Sub GridEX_Queries_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_Queries.LoadingRow
        If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
            e.Row.IsChecked = CType(e.Row.DataRow, GridEx.GridExFunctions.myGridEXFormatCondition).Enabled
        End If
    End Sub

#End Region

#Region "Procedures - Queries"

    ''' <summary>
    ''' Reloads dsQueries through LoadXMLFile_Queries and clears every isEnabled so all queries
    ''' start unchecked. Each row is wrapped with Key as its key, and the wrappers are sorted and
    ''' bound. The cleared flags live only in memory until the next save. If an exception is logged,
    ''' Nothing is returned instead of the list.
    ''' </summary>
    Friend Function BindQueries(ByVal TypesFilename As String) As ArrayList

        Try
            'Load a new dataset
            Me.LoadXMLFile_Queries(Me.PreferencesEntity.QueriesFileName)

            Me.AryQueries = New ArrayList

            For Each row As DataRow In Me.dsQueries.Tables("Rules").Rows
                row("isEnabled") = False
                Me.AryQueries.Add(GridEx.GridExFunctions.GridExBase(Me.GridEX_Queries, CType(row, DataRow), GridEx.GridExFunctions.GridExRowType.ContactViewRules, "Key", Nothing))
            Next


            ' Orders the wrappers by Key across the full range 0 to Count - 1, so the grid order
            ' does not depend on the order in the file.
            Utilities.Arrays.SortObjectCol(Me.AryQueries, 0, Me.AryQueries.Count - 1, "Key")
            Me.GridEX_Queries.SetDataBinding(Me.AryQueries, "")

            Return Me.AryQueries

        Catch ex As Exception
            LogError.Write(ex, "BindQueries")
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Rebuilds the Rules table from the XML file and then syncs it with the Queries folder. Rows
    ''' whose query file is gone are dropped, new files are added as disabled rows, and the result
    ''' is saved. Nothing happens unless the host framework is logged on.
    ''' </summary>
    Private Sub LoadXMLFile_Queries(ByVal QueryFilename As String)

        If Me.HostFramework.IsLoggedOn = False Then
            Exit Sub
        End If

        ' Clearing first keeps ReadXml from adding file rows next to rows left from an earlier
        ' load.
        Me.dsQueries.Tables("Rules").Rows.Clear()

        Dim QueryExtension As String

        Try

            'Set Extension
            QueryExtension = ".QRY"

            ' The host table picks the extension. Any other table exits with the table already
            ' cleared and the file untouched.
            Select Case Me.HostTableName
                Case ACTTableName.Contacts
                    QueryExtension = ".QRY"
                Case ACTTableName.Companies
                    QueryExtension = ".CRY"
                Case ACTTableName.Groups
                    QueryExtension = ".GRY"
                Case ACTTableName.Opportunities
                    QueryExtension = ".ORY"
                Case Else
                    Exit Sub
            End Select

            ' A missing preferences file is created by writing the current, now empty, dataset
            ' with its schema.
            If System.IO.File.Exists(QueryFilename) Then
                Try
                    ' Parse errors are swallowed, and the method continues with whatever rows were
                    ' read.
                    Me.dsQueries.ReadXml(QueryFilename)

                    For Each row As DataRow In Me.dsQueries.Tables(0).Rows
                        ' Only the first row with a null KEY is deleted. Leaving the loop right
                        ' after the delete stops the enumeration from running on over a changed
                        ' collection.
                        If row("KEY") Is System.DBNull.Value Then row.Delete() : Exit For
                    Next

                Catch ex As Exception
                End Try
            Else
                Me.dsQueries.WriteXml(QueryFilename, XmlWriteMode.WriteSchema)
            End If


            'Remove the rules whose query file no longer exists
            Dim MyRowQueries As New ArrayList

            ' Stale rows are collected first and removed in a second loop, because rows cannot be
            ' removed while For Each is enumerating them. For a Companies host, Key "Active" is
            ' kept only if "<workgroup>\Queries\Active.CRY" exists.
            For Each obj As Object In Me.dsQueries.Tables("Rules").Rows
                'Check File exist
                If System.IO.File.Exists(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\" + obj("Key") + QueryExtension) = False Then
                    MyRowQueries.Add(obj)
                End If
            Next

            For rowIndex As Integer = 0 To MyRowQueries.Count - 1
                Me.dsQueries.Tables("Rules").Rows.Remove(MyRowQueries(rowIndex))
            Next

            ' Commits the removals and the earlier delete, so no rows stay in the Deleted state
            ' during the folder scan or in the saved file.
            Me.dsQueries.Tables("Rules").AcceptChanges()

            'Look for query files that are not in the list yet
            Dim dirAllWhiteSheetsFolder As New System.IO.DirectoryInfo(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
            ' The pattern picks every file with this host's extension in the workgroup Queries
            ' folder.
            Dim aryAllQueryfiles As System.IO.FileInfo() = dirAllWhiteSheetsFolder.GetFiles("*" & QueryExtension)
            Dim QueryCount As Integer

            For Each QueryFile As System.IO.FileInfo In aryAllQueryfiles
                QueryCount = 0
                For Each RuleRow As DataRow In Me.dsQueries.Tables("Rules").Rows
                    ' Drops the last four characters, the dot plus three-letter extension, so
                    ' "Active.CRY" is compared as "Active".
                    If RuleRow("Key") = QueryFile.Name.Substring(0, QueryFile.Name.Length - 4) Then
                        QueryCount = 1
                        Exit For
                    End If
                Next

                'Can't find the file so add it to the Dataset
                If QueryCount = 0 Then
                    ' A file without a row gets a new disabled row keyed by its base name, with
                    ' FilterType "Lookup-!" and no FilterCount yet.
                    Dim NewRuleRow As DataRow = Me.dsQueries.Tables("Rules").NewRow
                    NewRuleRow("isEnabled") = False
                    NewRuleRow("Key") = QueryFile.Name.Substring(0, QueryFile.Name.Length - 4)
                    NewRuleRow("FilterType") = "Lookup-!"
                    Me.dsQueries.Tables("Rules").Rows.Add(NewRuleRow)
                End If
            Next

            'Save the File-Count
            Me.dsQueries.WriteXml(QueryFilename, XmlWriteMode.WriteSchema)


        Catch ex As Exception
            ' Any failure during the sync is logged, and the table keeps whatever state it had
            ' reached.
            LogError.Write(ex, "LoadXMLFile_Queries")
        End Try

    End Sub

#End Region

End Class
