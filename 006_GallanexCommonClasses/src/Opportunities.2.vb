' Shared helpers around the Act.Framework opportunity API. They read the OPPORTUNITY table's
' column layout over OleDb, delete opportunities, and reassign or reschedule the rows selected in
' a Janus GridEX. They also turn the grid's sort keys into framework sort criteria and move the
' host application's UI to an opportunity's contacts, companies or groups. Many methods resolve an
' opportunity by Guid through GetOpportunityByGuid, act on the returned entity, and persist edits
' with Update. The host application is passed as Object, so its UI managers and ApplicationState
' are reached by late binding at run time. Most methods rethrow exceptions to the caller, while
' GotoOpportunityContact and GetSortCriteriaFromGridEx report failure as False or Nothing.
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Act.Framework.Users
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class Opportunities

#Region "Methods"

#Region "GetDataTableSchemaOnly"
    ''' <summary>
    ''' Builds an empty DataTable named OPPORTUNITY whose columns mirror the database table's column
    ''' names, types and nullability, without reading any data rows.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As System.Data.DataTable
        Dim dbReqest As New System.Data.OleDb.OleDbConnection
        Dim rdr As System.Data.OleDb.OleDbDataReader = Nothing
        Try

            Dim dbComm As New System.Data.OleDb.OleDbCommand
            Dim dt As DataTable

            dbReqest.ConnectionString = CurrentConnectionString
            dbReqest.Open()
            dbComm.Connection = dbReqest
            dbComm.CommandText = "SELECT * FROM OPPORTUNITY"
            ' SchemaOnly makes the provider return column metadata only, so no opportunity rows
            ' are fetched.
            rdr = dbComm.ExecuteReader(CommandBehavior.SchemaOnly)
            ' GetSchemaTable returns one row per result column, with fields such as ColumnName,
            ' DataType, IsUnique, AllowDBNull and IsAutoIncrement that the loop below copies.
            dt = rdr.GetSchemaTable()

            Dim objDT As New System.Data.DataTable("OPPORTUNITY")
            Dim columns As New List(Of DataColumn)

            If Not (dt Is Nothing) Then
                For Each r As DataRow In dt.Rows
                    Dim columnName As String = Convert.ToString(r("ColumnName"))
                    Dim column As New DataColumn(columnName, r("DataType"))
                    column.Unique = CBool(r("IsUnique"))
                    column.AllowDBNull = CBool(r("AllowDBNull"))
                    column.AutoIncrement = CBool(r("IsAutoIncrement"))
                    columns.Add(column)
                    ' If a column name repeats, only the first column with that name is added to
                    ' the table, so later duplicates are skipped instead of making Columns.Add
                    ' throw.
                    If objDT.Columns(columnName) Is Nothing Then
                        objDT.Columns.Add(column)
                    End If
                Next
            End If

            rdr.Close()
            dbReqest.Close()
            Return objDT
        Catch ex As Exception
            Throw ex
        Finally
            ' The Finally block also runs on the exception path, so the reader and connection are
            ' closed even when Open or ExecuteReader fails partway.
            If rdr IsNot Nothing Then rdr.Close()
            dbReqest.Close()
        End Try
    End Function


#End Region
#Region "GotoOpportunityContact"

    ''' <summary>
    ''' Returns True when the UI was moved to the opportunity's contacts. It returns False when the
    ''' opportunity has no contacts or when anything fails, including a lookup that yields Nothing,
    ''' because GetContacts then throws and the catch turns that into False.
    ''' </summary>
    Public Shared Function GotoOpportunityContact(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal OpportunityGuid As Guid) As Boolean

        Dim cOpportunity As Opportunity
        Try
            cOpportunity = GetOpportunityByGuid(HostFramework, OpportunityGuid)
            Dim CL As ContactList = cOpportunity.GetContacts()

            If CL.Count = 0 Then
                Return False
            End If

            ' A single contact is opened directly, while two or more are shown as the current
            ' contact list in list view.
            If CL.Count = 1 Then
                ACTAPPFunctions.ShowContact(HostApplication, CL(0))
            Else
                ' The list view is shown before the list is assigned, so the host switches views
                ' first and then loads the new set into it.
                HostApplication.UIContactManager.ShowListView()
                Contacts.SetCurrentContactList(HostApplication, CL)
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

#Region "DeleteOpportunityMutable"
    ''' <summary>
    ''' Deletes through a late-bound call to DeleteMutableEntity on the framework's opportunity
    ''' manager, passing the entity as the only argument. A Nothing opportunity gives False without
    ''' calling the framework.
    ''' </summary>
    Public Shared Function DeleteOpportunityMutable(ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity) As Boolean

        Try

            If Not cOpportunity Is Nothing Then
                CallByName(HostFramework.Opportunities, "DeleteMutableEntity", CallType.Method, cOpportunity)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Resolves the Guid to an entity first and delegates to the entity overload. An unknown Guid
    ''' that resolves to Nothing returns False.
    ''' </summary>
    Public Shared Function DeleteOpportunityMutable(ByVal HostFramework As ActFramework, ByVal cOpportunityGuid As Guid) As Boolean

        Try

            Dim cOpportunity = GetOpportunityByGuid(HostFramework, cOpportunityGuid)
            If Not cOpportunity Is Nothing Then
                DeleteOpportunityMutable(HostFramework, cOpportunity)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Each item is deleted by its ID, so every opportunity is looked up again before deletion. If
    ''' any deletion throws, the loop stops and rethrows, and deletions already done are not undone.
    ''' </summary>
    Public Shared Function DeleteOpportunitiesMutable(ByVal HostFramework As ActFramework, ByVal cOpportunityList As OpportunityList) As Boolean

        Try

            For Each opp As Opportunity In cOpportunityList
                DeleteOpportunityMutable(HostFramework, opp.ID)
            Next
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#Region "DeleteOpportunity"
    ''' <summary>
    ''' Behaves the same as the Guid overload of DeleteOpportunityMutable.
    ''' </summary>
    Public Shared Function DeleteOpportunity(ByVal HostFramework As ActFramework, ByVal cOpportunityGuid As Guid) As Boolean

        Try

            Dim cOpportunity = GetOpportunityByGuid(HostFramework, cOpportunityGuid)
            If Not cOpportunity Is Nothing Then
                DeleteOpportunityMutable(HostFramework, cOpportunity)
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Unlike DeleteOpportunitiesMutable, this passes each listed entity straight to the entity
    ''' overload without looking it up again. As there, the first failure ends the loop.
    ''' </summary>
    Public Shared Function DeleteOpportunities(ByVal HostFramework As ActFramework, ByVal cOpportunityList As OpportunityList) As Boolean

        Try

            For Each opp As Opportunity In cOpportunityList
                DeleteOpportunityMutable(HostFramework, opp)
            Next
            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function


#End Region

    Public Shared Function DuplicateOpportunity(ByVal HostFramework As ActFramework, ByVal OpportunityToDuplicate As Opportunity, ByVal OpportunityName As String) As Boolean

        Try

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Lets the user pick a User in frmUsers and makes that user the record manager of every
    ''' opportunity selected in the grid.
    ''' </summary>
    Public Shared Sub ReassignOpportunity(ByVal HostFramework As ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX)

        Try

            Dim DlgUsers As New frmUsers
            If mGrid.SelectedItems.Count = 1 Then
                DlgUsers.Text = "Reassign this 1 ?"
            Else
                ' The title carries the selection count, e.g. 3 selected rows give "Reassign these
                ' 3?".
                DlgUsers.Text = "Reassign these " + mGrid.SelectedItems.Count.ToString + "?"
            End If
            For Each U As User In HostFramework.Users.Users
                DlgUsers.lstUsers.Items.Add(U)
            Next

            If DlgUsers.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The array is sized to the selection count, so 3 selected rows give indices 0 to
                ' 2, filled in selection order by the counter i.
                Dim mGuidList(mGrid.SelectedItems.Count - 1) As Guid
                Dim i As Integer
                For Each objSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                    With objSelectedItem.GetRow
                        ' Each selected grid row must be bound to a DataRow that has an
                        ' OpportunityId column holding a Guid.
                        mGuidList(i) = .DataRow.Item("OpportunityId")

                    End With
                    i = i + 1
                Next
                ' All selected opportunities are fetched in one call, with Nothing as the sort
                ' criteria, instead of one lookup per row.
                Dim allOps = CType(HostFramework.Opportunities.GetOpportunities(mGuidList, Nothing), OpportunityList)
                For Each opp As Opportunity In allOps
                    ' SetRecordManager only changes the entity in memory, and Update then saves
                    ' each opportunity on its own.
                    opp.SetRecordManager(CType(DlgUsers.lstUsers.SelectedItem, User))
                    opp.Update()
                Next
            End If
            DlgUsers.Dispose()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Sets the estimated close date of every grid-selected opportunity to the date the user picks
    ''' in frmCalendar, saving each with Update.
    ''' </summary>
    Public Shared Sub RescheduleOpportunity(ByVal HostFramework As ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX)

        Try

            Dim DlgCalendar As New frmCalendar

            DlgCalendar.SetLblText("Reset estimate close date on these " + mGrid.SelectedItems.Count.ToString + " opportunities?")
            DlgCalendar.SetbtnText("Reschedule")

            If DlgCalendar.ShowDialog = Windows.Forms.DialogResult.OK Then
                For Each objSelectedItem As Janus.Windows.GridEX.GridEXSelectedItem In mGrid.SelectedItems
                    ' Unlike ReassignOpportunity, each row is resolved separately through
                    ' GetOpportunityByGuid, and rows whose lookup gives Nothing are skipped.
                    Dim cOpportunity As Opportunity = GetOpportunityByGuid(HostFramework, objSelectedItem.GetRow.DataRow.Item("OpportunityID"))

                    If Not cOpportunity Is Nothing Then
                        ' SelectionStart is the first day of the calendar's selected range, so a
                        ' multi-day selection still sets a single date.
                        cOpportunity.EstimatedCloseDate = DlgCalendar.MonthCalendar1.SelectionStart
                        cOpportunity.Update()
                    End If
                Next

            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' Converts the grid's sort keys into Act sort criteria, one entry per key at the key's Index.
    ''' Nothing is the result whenever any key cannot be mapped to an opportunity field.
    ''' </summary>
    Public Shared Function GetSortCriteriaFromGridEx(ByVal HostFramework As ActFramework, ByVal mGrid As Janus.Windows.GridEX.GridEX) As Act.Shared.Collections.SortCriteria()

        Try
            ' The array has one slot per sort key. With no sort keys it is empty, so the
            ' criteria(0) check below throws and the Catch returns Nothing.
            Dim criteria(mGrid.RootTable.SortKeys.Count - 1) As Act.Shared.Collections.SortCriteria
            Dim SortCriterium As Act.Shared.Collections.SortCriteria
            For Each ColumnSortKey As Janus.Windows.GridEX.GridEXSortKey In mGrid.RootTable.SortKeys
                ' A column can only be sorted by the framework when it has both a Key and a Tag.
                ' Otherwise the whole result is dropped.
                If Not ColumnSortKey.Column.Key Is Nothing And Not ColumnSortKey.Column.Tag Is Nothing Then

                    Dim FDesc As Act.Framework.Opportunities.OpportunityFieldDescriptor = Nothing

                    ' Tag is expected in the form table.field. A tag without a dot leaves FDesc as
                    ' Nothing, which ends the loop with no criteria.
                    If ColumnSortKey.Column.Tag.indexof(".") = -1 Then
                    Else
                        'get field by tag value
                        Dim tablePart = ColumnSortKey.Column.Tag.substring(0, ColumnSortKey.Column.Tag.indexof("."))
                        ' For a tag such as OPPORTUNITY.NAME, the text after the first dot, NAME,
                        ' is looked up as a field's column name.
                        FDesc = GetOpportunityFieldDescriptorByColumnName(HostFramework, ColumnSortKey.Column.Tag.substring(ColumnSortKey.Column.Tag.indexof(".") + 1))

                        ' If no field has that column name, the lookup falls back to the grid
                        ' column's Key as a display name, together with the same field text.
                        If FDesc Is Nothing Then FDesc = GetOpportunityFieldDescriptorByDisplayName(HostFramework, ColumnSortKey.Column.Key, ColumnSortKey.Column.Tag.substring(ColumnSortKey.Column.Tag.indexof(".") + 1))
                    End If

                    If Not FDesc Is Nothing Then
                        If ColumnSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                            SortCriterium = New Act.Shared.Collections.SortCriteria(FDesc, ListSortDirection.Ascending)
                        Else
                            SortCriterium = New Act.Shared.Collections.SortCriteria(FDesc, ListSortDirection.Descending)
                        End If


                        'now if the array is already initiated then put the sort ctiterium in the array
                        If criteria Is Nothing Then
                            criteria = {New Act.Shared.Collections.SortCriteria(FDesc, IIf(ColumnSortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending, ListSortDirection.Ascending, ListSortDirection.Descending))}
                        Else
                            criteria(ColumnSortKey.Index) = SortCriterium
                        End If

                    Else
                        ' Setting criteria to Nothing here makes criteria(0) below throw, so the
                        ' Catch returns Nothing for the whole grid.
                        criteria = Nothing
                        Exit For
                    End If
                Else
                    criteria = Nothing
                    Exit For
                End If
            Next
            ' If the first slot is still empty, no usable first sort key was mapped, and the
            ' caller gets Nothing.
            If criteria(0) Is Nothing Then criteria = Nothing
            Return criteria
        Catch
            Return Nothing
        End Try

    End Function


#Region "ui get/set opportunity (company,contact,etc)"


    ''' <summary>
    ''' Returns the first of the opportunity's contacts, or Nothing if it has none. When SetCurrent
    ''' is True, it also makes all of them the host's current contact list in list view.
    ''' </summary>
    Public Shared Function GetOpportunityContact(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity, ByVal SetCurrent As Boolean) As Contact


        Try

            Dim cnt As Act.Framework.Contacts.Contact
            ' The array holds one slot per linked contact, e.g. 2 contacts give arCont(1). With no
            ' contacts it is empty.
            Dim arCont(cOpportunity.GetContacts.Count - 1) As System.Guid
            Dim i As Integer = 0
            For Each cnt In cOpportunity.GetContacts
                arCont(i) = cnt.ID
                i = i + 1
            Next

            ' The contacts are fetched again from the framework by ID, with no sort criteria, so
            ' the returned list comes from the contact manager.
            Dim CL As ContactList = HostFramework.Contacts.GetContactsByID(Nothing, arCont)
            If SetCurrent Then
                HostApplication.UIContactManager.ShowListView()
                Contacts.SetCurrentContactList(HostApplication, CL)
            End If


            If CL.Count = 0 Then Return Nothing
            Return CL.Item(0)


        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Returns the opportunity's contacts as they are. When SetCurrent is True, exactly one contact
    ''' opens in detail view, and zero or several open in list view.
    ''' </summary>
    Public Shared Function GetOpportunityContacts(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity, ByVal SetCurrent As Boolean) As Act.Framework.Contacts.ContactList

        Try

            Dim CL As Act.Framework.Contacts.ContactList = cOpportunity.GetContacts
            If SetCurrent Then
                If CL.Count = 1 Then
                    Dim ShowAsListView As Boolean = False
                    HostApplication.UIContactManager.ShowDetailView()
                    Contacts.SetCurrentContactList(HostApplication, CL)
                Else
                    HostApplication.UIContactManager.ShowListView()
                    Contacts.SetCurrentContactList(HostApplication, CL)
                End If
            End If

            Return CL

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Collects the company of each linked contact and returns those companies. When SetCurrent is
    ''' True, a single company is opened directly, otherwise the list becomes current and is shown
    ''' in list view.
    ''' </summary>
    Public Shared Function GetOpportunityContactCompanies(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity, ByVal SetCurrent As Boolean) As Act.Framework.Companies.CompanyList

        Try

            ' Passes False so that fetching the contacts does not move the UI before the companies
            ' are shown.
            Dim cContacts As ContactList = GetOpportunityContacts(HostApplication, HostFramework, cOpportunity, False)
            Dim arCont(cContacts.Count - 1) As System.Guid
            Dim i As Integer = 0
            For Each C As Contact In cContacts
                ' Contacts at the same company add the same ID more than once to the array.
                arCont(i) = C.CompanyID
                i = i + 1
            Next

            Dim CL As Act.Framework.Companies.CompanyList = Companies.GetCompanyListByIDs(HostFramework, Nothing, arCont)
            If SetCurrent Then
                If CL.Count = 1 Then
                    HostApplication.UICompanyManager.ShowCompany(CL(0))
                Else
                    ' The current company list is assigned before the list view is shown, so the
                    ' view opens on these companies.
                    HostApplication.ApplicationState.CurrentCompanyList = CL
                    HostApplication.UICompanyManager.ShowListView()
                End If
            End If

            Return CL

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Uses the companies linked to the opportunity itself, not those of its contacts. In both
    ''' branches the current company list is assigned before a view is shown.
    ''' </summary>
    Public Shared Function GetOpportunityCompanies(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity, ByVal SetCurrent As Boolean) As Act.Framework.Companies.CompanyList

        Try

            Dim CL As Act.Framework.Companies.CompanyList = cOpportunity.GetCompanies
            If SetCurrent Then
                If CL.Count = 1 Then
                    Dim ShowAsListView As Boolean = False
                    HostApplication.ApplicationState.CurrentCompanyList = CL
                    HostApplication.UICompanyManager.ShowDetailView()
                Else
                    HostApplication.ApplicationState.CurrentCompanyList = CL
                    HostApplication.UICompanyManager.ShowListView()
                End If
            End If

            Return CL

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Shows a message box and returns Nothing. A failure inside MessageBox.Show is rethrown.
    ''' </summary>
    Public Shared Function GetOpportunityCompanyFirstOnly(ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity) As Act.Framework.Companies.Company

        Try

            MessageBox.Show("Unsupported feature: GetOpportunityCompanyFirstOnly")
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Works like GetOpportunityCompanies but with the opportunity's groups, the current group list
    ''' and the group manager's views.
    ''' </summary>
    Public Shared Function GetOpportunityGroups(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity, ByVal SetCurrent As Boolean) As Act.Framework.Groups.GroupList

        Try

            Dim CL As Act.Framework.Groups.GroupList = cOpportunity.GetGroups
            If SetCurrent Then
                If CL.Count = 1 Then
                    Dim ShowAsListView As Boolean = False
                    HostApplication.ApplicationState.CurrentGroupList = CL
                    HostApplication.UIGroupManager.ShowDetailView()
                Else
                    HostApplication.ApplicationState.CurrentGroupList = CL
                    HostApplication.UIGroupManager.ShowListView()
                End If
            End If

            Return CL

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Shows a message box and returns Nothing, just as GetOpportunityCompanyFirstOnly does for
    ''' companies.
    ''' </summary>
    Public Shared Function GetOpportunityGroupsFirstOnly(ByVal HostFramework As ActFramework, ByVal cOpportunity As Opportunity) As Act.Framework.Groups.Group

        Try

            MessageBox.Show("Unsupported feature: GetOpportunityGroupsFirstOnly")

        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Passes through to the framework. SortCriteria may be Nothing, which is also what
    ''' GetSortCriteriaFromGridEx returns when the grid's sort cannot be mapped.
    ''' </summary>
    Public Shared Function GetOpportunityListByIDs(ByVal HostFramework As ActFramework, ByVal SortCriteria() As Act.Shared.Collections.SortCriteria, ByVal OpportunityIDs() As System.Guid) As Act.Framework.Opportunities.OpportunityList
        Try
            Return HostFramework.Opportunities.GetOpportunities(OpportunityIDs, SortCriteria)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region
End Class
