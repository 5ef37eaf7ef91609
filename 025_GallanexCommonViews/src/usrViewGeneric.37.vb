' These handlers route user actions in this control's Janus GridEX grid into the ACT! host
' application. A link click reads the clicked cell and tests it in a fixed order: GUID, text
' containing "www", text containing "@", then the column's entity prefix ("CONTACT ", "COMPANY ",
' "GROUP ", "OPPORTUNITY ", "ACTIVITY " or a custom sub-entity). It then opens the matching
' record, view, editor or shell process. The delete, edit and update handlers gate grid changes,
' and cell editing is only allowed on columns tagged MANAGER.NAME. All handlers share
' HostApplication, HostFramework and HostTableName, and each catches its own exceptions.
Imports Act.Framework
Imports Act.Framework.Histories
Imports Act.Framework.Activities
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.UI
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGauges

Imports Janus.Windows.GridEX

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI
Imports Gallanex.Common.Classes

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Grid Section - Schedule"

    ''' <summary>
    ''' The tests run in a strict order. A value that parses as a GUID never reaches the link or
    ''' prefix tests, and the "www" and "@" tests run before any column prefix is checked. So a
    ''' CONTACT column whose text contains "@" opens e-mail, not the contact.
    ''' </summary>
    Private Sub GridEX1_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try
            Dim FieldValue As String = String.Empty
            Dim ObjectValue As Object = Nothing
            ' For bound columns the text comes from the underlying DataRow, keyed by the column's
            ' DataMember. Because sender is typed Object, GetRow and Row are resolved late, at run
            ' time. If the read throws, FieldValue stays empty and ObjectValue stays Nothing.
            If e.Column.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound Then
                Try
                    If sender.GetRow(sender.row) IsNot Nothing Then
                        FieldValue = sender.GetRow(sender.row).DataRow.item(e.Column.DataMember.ToString).tostring

                    Else
                        FieldValue = sender.GetRow.DataRow.item(e.Column.DataMember.ToString).tostring

                    End If
                Catch ex As Exception
                End Try
            Else


                ' For unbound columns the cell is looked up first by DataMember and, if that
                ' throws, by the column's position. Both the display Text and the underlying Value
                ' are kept, so ObjectValue can hold a GUID while the cell shows a name.
                Try

                    FieldValue = sender.GetRow.Cells.Item(e.Column.DataMember).Text
                    ObjectValue = sender.GetRow.Cells.Item(e.Column.DataMember).Value

                Catch ex As Exception
                    FieldValue = sender.GetRow.Cells.Item(e.Column.Position).Text
                    ObjectValue = sender.GetRow.Cells.Item(e.Column.Position).Value

                End Try

            End If
            ' The underlying value is tried first. If it is a GUID, a contact is looked up by it;
            ' if no contact matches, a history is looked up instead and shown in a modal
            ' record-history form.
            If ObjectValue IsNot Nothing AndAlso Gallanex.Common.Data.SQL.IsGUID(ObjectValue.ToString) = True Then
                Cursor.Current = Cursors.WaitCursor
                Dim GotObject As Boolean = False

                ' Setting CurrentContact before ShowContact makes the host's current record the
                ' same contact that is about to be displayed.
                Dim ConAct As Contact = Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(ObjectValue.ToString))
                If ConAct IsNot Nothing Then
                    HostApplication.ApplicationState.CurrentContact = ConAct
                    Gallanex.Common.Classes.ACTAPPFunctions.ShowContact(HostApplication, ConAct)
                    GotObject = True
                End If
                If GotObject = False Then
                    Dim HisAct As Act.Framework.Histories.History = Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, New Guid(FieldValue.ToString))
                    If HisAct IsNot Nothing Then
                        ' The Using block disposes the history form once its modal ShowDialog
                        ' returns.
                        Using frmShowHistory As New frmRecordHistory(HostApplication, HostFramework, Preferences, HisAct)
                            frmShowHistory.ShowDialog()
                        End Using
                        GotObject = True
                    End If
                End If

            ElseIf FieldValue IsNot Nothing AndAlso Gallanex.Common.Data.SQL.IsGUID(FieldValue.ToString) = True Then
                Cursor.Current = Cursors.WaitCursor
                Dim GotObject As Boolean = False

                ' This branch is reached when ObjectValue is absent or is not a GUID but the
                ' display text is one. It uses the same contact-then-history order, with the text
                ' as the GUID.
                Dim ConAct As Contact = Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(FieldValue.ToString))
                If ConAct IsNot Nothing Then
                    HostApplication.ApplicationState.CurrentContact = ConAct
                    Gallanex.Common.Classes.ACTAPPFunctions.ShowContact(HostApplication, ConAct)
                    GotObject = True
                End If
                If GotObject = False Then
                    Dim HisAct As Act.Framework.Histories.History = Gallanex.Common.Classes.Histories.GetHistoryByGuid(HostFramework, New Guid(FieldValue.ToString))
                    If HisAct IsNot Nothing Then
                        Using frmShowHistory As New frmRecordHistory(HostApplication, HostFramework, Preferences, HisAct)
                            frmShowHistory.ShowDialog()
                        End Using
                        GotObject = True
                    End If
                End If
            ElseIf FieldValue.ToUpper.IndexOf("WWW") <> -1 Then
                ' The "www" test is case-insensitive because of ToUpper. An existing file or
                ' folder path is opened by the shell first. Otherwise GetWebAddress builds an http
                ' or https Uri, and if it returns Nothing nothing is launched.
                If IO.File.Exists(FieldValue) OrElse IO.Directory.Exists(FieldValue) Then
                    System.Diagnostics.Process.Start(FieldValue)
                Else
                    Dim WebAddress As Uri = GetWebAddress(FieldValue)
                    If WebAddress IsNot Nothing Then
                        System.Diagnostics.Process.Start(WebAddress.AbsoluteUri)
                    End If
                End If
            ElseIf FieldValue.IndexOf("@") <> -1 Then

                ' When the host can e-mail and the grid shows custom sub-entities, the message
                ' goes through the host's e-mail manager to the contacts linked to the current
                ' row's sub-entity. In every other case the value gets a "mailto:" prefix and is
                ' passed to the shell, which opens the default mail client.
                If Act.UI.ActEnvironment.CanEmail = True Then
                    If HostTableName = ACTData.ACTTableName.CustomSubEntities Then

                        Dim CustomSub As CustomSubEntityGallanex = GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow)
                        If CustomSub IsNot Nothing Then
                            HostApplication.UIEmailManager.CreateEmailForContactList(CustomSub.GetContacts(Nothing))
                        End If
                    Else
                        FieldValue = "mailto:" + FieldValue
                        System.Diagnostics.Process.Start(FieldValue)
                    End If
                Else
                    FieldValue = "mailto:" + FieldValue
                    System.Diagnostics.Process.Start(FieldValue)
                End If


            ElseIf e.Column.DataMember.StartsWith("CONTACT ") Then
                ' In every entity-prefix branch, a value naming an existing file opens through the
                ' shell. Only otherwise does the host table decide which editor or lookup runs.
                If IO.File.Exists(FieldValue) Then
                    System.Diagnostics.Process.Start(FieldValue)
                Else
                    Select Case HostTableName
                        Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.CustomSubEntities, ACTData.ACTTableName.Globals, ACTData.ACTTableName.Others

                            ' For CONTACT COMPANY, the row's contact is loaded and its company is
                            ' found by CompanyID. If the company exists it becomes the current
                            ' company and the company editor opens; if not, the contact editor
                            ' opens.
                            If e.Column.DataMember = "CONTACT COMPANY" Then
                                Dim OlCOnt As Act.Framework.Contacts.Contact = GetContact(usrGridExGeneric.GridEX.GetRow)
                                Dim OlCom As Act.Framework.Companies.Company = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, OlCOnt.CompanyID)
                                If OlCom IsNot Nothing Then
                                    HostApplication.ApplicationState.CurrentCompany = OlCom
                                    CompanyEdit()
                                Else
                                    ContactEdit()
                                End If
                            ElseIf e.Column.DataMember = "CONTACT CONTACT" Then
                                Dim OlCOntact As Act.Framework.Contacts.ContactList = GetContactList(usrGridExGeneric.GridEX.GetRow)
                                If OlCOntact IsNot Nothing Then
                                    ' Only the first contact of the row's contact list becomes
                                    ' current before the contact editor opens.
                                    HostApplication.ApplicationState.CurrentContact = OlCOntact.Item(0)
                                    ContactEdit()
                                End If
                            Else
                                ContactEdit()


                            End If

                        ' On activity, opportunity, note and history grids, any CONTACT column
                        ' calls LookupContacts with the same three flags.
                        Case ACTData.ACTTableName.Activities
                            LookupContacts(True, False, True)
                        Case ACTData.ACTTableName.Opportunities
                            LookupContacts(True, False, True)
                        Case ACTData.ACTTableName.Notes
                            LookupContacts(True, False, True)
                        Case ACTData.ACTTableName.Histories
                            LookupContacts(True, False, True)

                    End Select

                End If
            Else

                ' COMPANY columns follow the same pattern: file path first, then an action chosen
                ' by the host table.
                If e.Column.DataMember.StartsWith("COMPANY ") Then
                    If IO.File.Exists(FieldValue) Then
                        System.Diagnostics.Process.Start(FieldValue)
                    Else
                        Select Case HostTableName
                            Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.CustomSubEntities, ACTData.ACTTableName.Globals, ACTData.ACTTableName.Others
                                CompanyEdit()


                            Case ACTData.ACTTableName.Activities
                                If e.Column.DataMember = "COMPANY COMPANY" Then
                                    ' For COMPANY COMPANY on an activity grid, the action depends
                                    ' on the count of companies linked to the activity. Zero does
                                    ' nothing. One makes that company current and opens its detail
                                    ' view. More than one opens the company list view with that
                                    ' list as the current list.
                                    Dim OlAct As Activity = GetActivity(usrGridExGeneric.GridEX.GetRow)
                                    Dim OlComList As CompanyList = OlAct.GetCompanies
                                    If OlComList.Count = 0 Then
                                    ElseIf OlComList.Count = 1 Then

                                        HostApplication.ApplicationState.CurrentCompany = OlComList.Item(0)

                                        ACTAPPFunctions.ShowCompany(HostApplication, OlComList.Item(0))

                                        ' ImpactforACT is optional. When it exists, it is switched
                                        ' to the ACT view and its tab is selected by the view's
                                        ' interface name, so this string must match the key that
                                        ' ChangeSelectedTableIndex expects.
                                        If ImpactforACT IsNot Nothing Then
                                            ImpactforACT.ShowViewACT()
                                            ImpactforACT.ChangeSelectedTableIndex("Act.UI.ICompanyDetailView")
                                        End If

                                        AddHostAppplicationHandlers()
                                    Else
                                        ' In the list branch, RemoveHostAppplicationHandlers runs
                                        ' before ShowListView and the list assignment, and
                                        ' AddHostAppplicationHandlers runs after them. The
                                        ' single-record branch only re-adds the handlers.
                                        RemoveHostAppplicationHandlers()
                                        HostApplication.UICompanyManager.ShowListView()
                                        HostApplication.ApplicationState.CurrentCompanyList = OlComList
                                        If ImpactforACT IsNot Nothing Then
                                            ImpactforACT.ShowViewACT()
                                            ImpactforACT.ChangeSelectedTableIndex("Act.UI.ICompanyListView")
                                        End If
                                        AddHostAppplicationHandlers()
                                    End If
                                Else
                                    ActivityEdit()
                                End If
                            Case ACTData.ACTTableName.Opportunities
                                LookupCompanies(True, False, True)
                            Case ACTData.ACTTableName.Histories
                                HistoryEdit()

                            Case ACTData.ACTTableName.Notes
                                NoteEdit()

                        End Select

                    End If
                ElseIf e.Column.DataMember.StartsWith("GROUP ") Then
                    If IO.File.Exists(FieldValue) Then
                        System.Diagnostics.Process.Start(FieldValue)
                    Else
                        Select Case HostTableName
                            ' On contact-type grids, a GROUP column opens the group editor. On
                            ' activity grids, GROUP GROUP_NAME repeats the zero, one or many
                            ' pattern, using the group detail and list views.
                            Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.CustomSubEntities, ACTData.ACTTableName.Globals, ACTData.ACTTableName.Others
                                GroupEdit()
                            Case ACTData.ACTTableName.Activities
                                If e.Column.DataMember = "GROUP GROUP_NAME" Then

                                    Dim OlAct As Activity = GetActivity(usrGridExGeneric.GridEX.GetRow)
                                    Dim OlGroupList As GroupList = OlAct.GetGroups
                                    If OlGroupList.Count = 0 Then
                                    ElseIf OlGroupList.Count = 1 Then
                                        ACTAPPFunctions.ShowGroup(HostApplication, OlGroupList.Item(0))
                                        If ImpactforACT IsNot Nothing Then
                                            ImpactforACT.ShowViewACT()
                                            ImpactforACT.ChangeSelectedTableIndex("Act.UI.IGroupDetailView")
                                        End If
                                        AddHostAppplicationHandlers()

                                    Else
                                        RemoveHostAppplicationHandlers()
                                        HostApplication.UIGroupManager.ShowListView()
                                        HostApplication.ApplicationState.CurrentGroupList = OlGroupList
                                        If ImpactforACT IsNot Nothing Then
                                            ImpactforACT.ShowViewACT()
                                            ImpactforACT.ChangeSelectedTableIndex("Act.UI.IGroupListView")
                                        End If
                                        AddHostAppplicationHandlers()
                                    End If
                                Else
                                    ActivityEdit()
                                End If

                            Case ACTData.ACTTableName.Histories
                                HistoryEdit()
                            Case ACTData.ACTTableName.Notes
                                NoteEdit()


                        End Select
                    End If
                ElseIf e.Column.DataMember.StartsWith("OPPORTUNITY ") Then
                    ' OPPORTUNITY CONTACT is compared case-insensitively and skips the file-path
                    ' check. It calls LookupContacts with its last flag False, unlike the CONTACT
                    ' column branches, which pass True.
                    If e.Column.DataMember.ToUpper = "OPPORTUNITY CONTACT" Then
                        LookupContacts(True, False, False)
                    Else
                        If IO.File.Exists(FieldValue) Then
                            System.Diagnostics.Process.Start(FieldValue)
                        Else
                            Select Case HostTableName
                                Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.CustomSubEntities, ACTData.ACTTableName.Globals, ACTData.ACTTableName.Others
                                    OpportunityEdit()
                                Case ACTData.ACTTableName.Activities
                                    ' OPPORTUNITY_NAME on an activity grid uses the zero, one or
                                    ' many pattern. Note that its list-view tab key is
                                    ' "Act.UI.IOpportunityView", not a name ending in ListView.
                                    If e.Column.DataMember = "OPPORTUNITY OPPORTUNITY_NAME" Then
                                        Dim opp As Activity = GetActivity(usrGridExGeneric.GridEX.GetRow)
                                        Dim OlOppList As OpportunityList = opp.GetOpportunities
                                        If OlOppList.Count = 0 Then
                                        ElseIf OlOppList.Count = 1 Then
                                            ACTAPPFunctions.ShowOpportunity(HostApplication, OlOppList.Item(0))
                                            If ImpactforACT IsNot Nothing Then
                                                ImpactforACT.ShowViewACT()
                                                ImpactforACT.ChangeSelectedTableIndex("Act.UI.IOpportunityDetailView")
                                            End If
                                            AddHostAppplicationHandlers()
                                        Else
                                            RemoveHostAppplicationHandlers()
                                            HostApplication.UIOpportunityManager.ShowListView()
                                            HostApplication.ApplicationState.CurrentOpportunities = OlOppList
                                            If ImpactforACT IsNot Nothing Then
                                                ImpactforACT.ShowViewACT()
                                                ImpactforACT.ChangeSelectedTableIndex("Act.UI.IOpportunityView")
                                            End If
                                            AddHostAppplicationHandlers()
                                        End If

                                    Else
                                        ActivityEdit()

                                    End If

                                Case ACTData.ACTTableName.Histories
                                    HistoryEdit()

                                Case ACTData.ACTTableName.Notes
                                    NoteEdit()

                                ' On an opportunity grid, an OPPORTUNITY column does nothing. Any
                                ' table name not listed above falls through to OpportunityEdit.
                                Case ACTData.ACTTableName.Opportunities

                                Case Else
                                    OpportunityEdit()


                            End Select

                        End If

                    End If
                ElseIf e.Column.DataMember.StartsWith("ACTIVITY ") Then
                    If IO.File.Exists(FieldValue) Then
                        System.Diagnostics.Process.Start(FieldValue)
                    Else
                        Select Case HostTableName
                            ' For ACTIVITY columns, contact-type grids open OpportunityEdit,
                            ' activity grids call LookupContacts, and history and note grids open
                            ' their own editors.
                            Case ACTData.ACTTableName.Contacts, ACTData.ACTTableName.CustomSubEntities, ACTData.ACTTableName.Globals, ACTData.ACTTableName.Others
                                OpportunityEdit()
                            Case ACTData.ACTTableName.Activities
                                LookupContacts(True, False, True)

                            Case ACTData.ACTTableName.Histories
                                HistoryEdit()

                            Case ACTData.ACTTableName.Notes
                                NoteEdit()

                        End Select

                    End If
                ElseIf (EntityName + " ParentEntityName").ToUpper = e.Column.DataMember.ToUpper Or Not (e.Column.DataMember.Substring(0, e.Column.DataMember.ToUpper.IndexOf(" ")).ToUpper = EntityName.ToUpper) Then
                    ' This branch is reached in two cases: the column is "<EntityName>
                    ' ParentEntityName", or the column's prefix before its first space differs
                    ' from EntityName. Example: with EntityName "Project", the columns "project
                    ' ParentEntityName" and "Task Name" both land here, and "Project Name" does
                    ' not.
                    If IO.File.Exists(FieldValue) Then
                        System.Diagnostics.Process.Start(FieldValue)
                    Else
                        Dim CustomSub As CustomSubEntityGallanex = GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow)
                        If CustomSub IsNot Nothing Then

                            Dim GuidValue As String = String.Empty
                            Dim EntityNameValue As String = String.Empty
                            ' The parent's GUID and entity name are read through the field
                            ' descriptors aliased ParentEntityID and ParentEntityName on this
                            ' control's EntityManager. If either is Nothing or empty, the user is
                            ' told that the record has no parent.
                            If Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(CustomSub) IsNot Nothing Then
                                GuidValue = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(CustomSub).ToString
                            End If
                            If Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(CustomSub) IsNot Nothing Then
                                EntityNameValue = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(CustomSub)
                            End If

                            If GuidValue = String.Empty Or EntityNameValue = String.Empty Then
                                MessageBox.Show("This record is not attached to a parent.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                ' The parent is loaded through the entity manager named by
                                ' ParentEntityName, not through this control's own manager. It is
                                ' then edited using this control's view and tab modes.
                                Dim EntMan As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, EntityNameValue)
                                Dim CusSub As CustomSubEntityGallanex = Gallanex.Common.Classes.CustomSubEntity.GetCustomSubEntityByGuid(New Guid(GuidValue), EntMan)
                                If CusSub IsNot Nothing Then
                                    Gallanex.Common.Classes.CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, CusSub, Nothing, EntMan)
                                End If

                            End If
                        End If


                    End If

                Else
                    ' Fallback for all other columns. An existing file or folder opens through the
                    ' shell. Otherwise the first contact whose FULLNAME contains the text is
                    ' shown. If none is found, the row's sub-entity is edited and the list is
                    ' refreshed so the edits appear.
                    If IO.File.Exists(FieldValue) Then
                        System.Diagnostics.Process.Start(FieldValue)
                    ElseIf IO.Directory.Exists(FieldValue) Then
                        System.Diagnostics.Process.Start(FieldValue)
                    Else
                        Dim SearchAct As Contact = Gallanex.Common.Classes.Contacts.GetContactbyCriteria(HostApplication.ActFramework, "TBL_CONTACT", "FULLNAME", Act.Framework.Lookups.OperatorEnum.Contains, FieldValue)
                        If SearchAct IsNot Nothing Then
                            ACTAPPFunctions.ShowContact(HostApplication, SearchAct)
                        Else
                            Dim CustomSub As CustomSubEntityGallanex = GetCustomSubEntity(usrGridExGeneric.GridEX.GetRow)
                            SubItemEdit(CustomSub)
                            RefreshList()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

            ' Any exception from the dispatch is logged under the handler's name, and nothing is
            ' shown to the user.
            LogError.Write(ex, "GridEX1_LinkClicked")
        End Try
    End Sub

    Private Shared Function GetWebAddress(ByVal value As String) As Uri
        Dim address As Uri = Nothing
        Dim text As String = value.Trim
        If text.IndexOf("://", StringComparison.Ordinal) = -1 Then
            text = "http://" + text
        End If
        If Uri.TryCreate(text, UriKind.Absolute, address) AndAlso (address.Scheme = Uri.UriSchemeHttp OrElse address.Scheme = Uri.UriSchemeHttps) Then
            Return address
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' A delete is allowed only when SubItemDelete returns True. If SubItemDelete throws, the
    ''' handler's name is shown and the delete is cancelled.
    ''' </summary>
    Private Sub GridEX1_DeletingRecords(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)


        Try
            If Me.SubItemDelete = False Then
                e.Cancel = True
            End If
        Catch ex As Exception
            MessageBox.Show("GridEX1_DeletingRecords")
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' Only columns whose Tag contains MANAGER.NAME can be edited; every other column has its edit
    ''' cancelled. A column with no Tag makes ToString throw, and the Catch then shows the ACT!
    ''' limitation message and cancels.
    ''' </summary>
    Private Sub GridEX1_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs)
        Try

            Dim key As String = e.Column.Key


            Dim objOptionList As PickLists.PickList = Nothing
            If e.Column.Tag.ToString.Contains("MANAGER.NAME") = True Then
                e.Column.HasValueList = True
                e.Column.LimitToList = True
                With e.Column.ValueList
                    .Clear()
                    ' The drop-down is rebuilt on every edit. Items are numbered from 1 in the
                    ' order HostFramework.Users enumerates them and show each user's DisplayName.
                    ' LimitToList keeps entries to that list.
                    Dim userIndex As Integer = 1
                    For Each u As Act.Framework.Users.User In Me.HostFramework.Users.Users
                        .Add(New Janus.Windows.GridEX.GridEXValueListItem(userIndex, u.DisplayName))
                        userIndex += 1
                    Next
                End With
                e.Column.EditType = Janus.Windows.GridEX.EditType.DropDownList
                ' Comparing by DisplayText makes sorting and matching use the user's name rather
                ' than the item's number.
                e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.DisplayText
                e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text

            Else
                e.Cancel = True
            End If
            If objOptionList IsNot Nothing Then
                If e.Column.HasValueList = False Then
                    e.Column.HasValueList = True
                End If
                If e.Column.LimitToList = True Then
                    e.Column.LimitToList = False
                End If
                With e.Column.ValueList
                    .Clear()
                    For i As Integer = 0 To objOptionList.Items.Count - 1
                        .Add(New Janus.Windows.GridEX.GridEXValueListItem(objOptionList.Items.Item(i).Value, objOptionList.Items.Item(i).Value))
                    Next
                End With
                If e.Column.EditType <> Janus.Windows.GridEX.EditType.Combo Then
                    e.Column.EditType = Janus.Windows.GridEX.EditType.Combo
                End If
                If e.Column.CompareTarget <> Janus.Windows.GridEX.ColumnCompareTarget.DisplayText Then
                    e.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.DisplayText
                End If
                If e.Column.DefaultGroupInterval <> Janus.Windows.GridEX.GroupInterval.Text Then
                    e.Column.DefaultGroupInterval = Janus.Windows.GridEX.GroupInterval.Text
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("Due to a limitation in ACT! this field could not be edited. #EditCell 45")
            e.Cancel = True
        End Try
    End Sub

    Private Sub GridEX1_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try

            ' For manager cells, the users are scanned for one whose DisplayName equals the edited
            ' cell's text in the current row, stopping at the first match. Edits in any other
            ' column get an "unknown field" message.
            If e.Column.Tag.ToString.Contains("MANAGER.NAME") = True Then
                Dim ActUser As Act.Framework.Users.User

                For Each ActUser In Me.HostFramework.Users.Users
                    If ActUser.DisplayName = Me.usrGridExGeneric.GridEX.GetRow(Me.usrGridExGeneric.GridEX.Row).Cells.Item(e.Column).Text Then
                        Exit For
                    End If
                Next


            Else
                MessageBox.Show("Unknown ACT! field: " + e.Column.Key + ControlChars.Cr + "Can not update at this time.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If


        Catch ex As Exception
            LogError.Write(ex, "GridEX1_CellUpdated")
        End Try

    End Sub
    Private Sub GridEX1_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Try

            ' The uppercased key is searched for inside the literal "ISCLEARED,ISPRIVATE", so any
            ' substring of it passes. Example: "IsPrivate" gives 10 and continues, while
            ' "Regarding" gives -1 and exits at once.
            If "ISCLEARED,ISPRIVATE".IndexOf(e.Column.Key.ToUpper) = -1 Then
                Exit Sub
            End If


        Catch ex As Exception
            LogError.Write(ex, "GridEX1_CellValueChanged")

        End Try

    End Sub
#End Region

End Class
