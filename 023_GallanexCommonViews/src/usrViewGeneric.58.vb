' Handles clicks on hyperlink cells in the generic grid and turns the clicked value into an action
' in the host Act application. GridEX1_LinkClicked first reads the clicked text, and sometimes a
' separate cell value, from the grid row. It then tries these in order: a GUID looked up as a
' contact, company, opportunity, group or the row's history; a web address checked by
' GetWebLinkUri; an e-mail address; and finally a choice made from the column's data-member prefix
' and HostTableName. Most branches hand off to the class's edit, show and lookup members, and
' several set HostApplication.ApplicationState before a view is shown. Exceptions are logged and
' not passed back to the grid.
Imports System.IO
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.ACTAPPFunctions
Imports Gallanex.Common.DocEngine.Email

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Link-click handler for the grid. The sender is cast to a GridEX throughout, so it must be
    ''' raised by a GridEX. Each column's DataMember is expected to be an upper-case table prefix, a
    ''' space, and a field name, such as "CONTACT COMPANY". Several branches depend on that prefix.
    ''' </summary>
    Private Sub GridEX1_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        'Called from GridEX
        Try
            ' Links do nothing while the grid is editable. Any AllowEdit value other than True,
            ' including Default, lets the click through, so a click in edit mode edits the cell
            ' instead of navigating.
            If Not usrGridExGeneric.GridEX.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True Then

                ' Holds the clicked cell's text. An empty string means nothing has been found yet,
                ' and the fallbacks below key off that.
                Dim longString As String = String.Empty
                ' Declared without a type, so it is an Object. It only receives a cell Value in
                ' the fallback path. When the bound lookup succeeds it stays Nothing, and the GUID
                ' test then uses longString instead.
                Dim longGUID = Nothing

                ' Only bound columns have a DataRow field to read. Unbound columns go straight to
                ' the cell-based fallback.
                If e.Column.BoundMode = Janus.Windows.GridEX.ColumnBoundMode.Bound Then
                    'Try first to bind the hyperlink to the current or selected row.
                    'In case of a linkClick from unselected row, then this will get the current row value
                    Try
                        ' sender.row is resolved late-bound on the Object parameter. When a row is
                        ' found there, its DataRow value for the column wins; otherwise the
                        ' current row is used.
                        If CType(sender, Janus.Windows.GridEX.GridEX).GetRow(sender.row) IsNot Nothing Then
                            ' Reads the raw field from the underlying DataRow by the column's
                            ' DataMember rather than the formatted cell text, so the value is what
                            ' the data source holds.
                            longString = CType(sender, Janus.Windows.GridEX.GridEX).GetRow(sender.row).DataRow.item(e.Column.DataMember.ToString).ToString
                        Else
                            'Current row
                            longString = CType(sender, Janus.Windows.GridEX.GridEX).GetRow().DataRow.item(e.Column.DataMember.ToString).ToString
                        End If
                    Catch ex As Exception

                    End Try

                End If

                ' Fallback when the bound read failed or gave an empty value. The cell is read by
                ' column position, and both its displayed Text and its Value are taken. A cell can
                ' show a name while its Value carries an id, which is why both are kept.
                If longString = String.Empty Then
                    'Otherwise, get value of current (selected) row
                    longString = CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells(e.Column.Position).Text
                    ' This Value is what the first GUID branch below tests, separately from the
                    ' displayed text.
                    longGUID = CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells(e.Column.Position).Value
                    ' If the positional cell is still empty, the cell is looked up by DataMember
                    ' key instead. The try block swallows a failure here so the handler can end
                    ' quietly at the next check.
                    If longString = String.Empty Then
                        'Could be a hidden column?
                        Try
                            longString = CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells(e.Column.DataMember).Text
                            longGUID = CType(sender, Janus.Windows.GridEX.GridEX).GetRow.Cells(e.Column.DataMember).Value
                        Catch ex As Exception

                        End Try

                    End If
                End If

                ' An empty value after all lookups means there is nothing to act on, so the click
                ' is ignored.
                If longString = String.Empty Then Exit Sub

                ' The cell Value is tested before the text. For example, a cell whose Text is a
                ' person's name but whose Value is a GUID takes this branch, while the same GUID
                ' held only in longString takes the ElseIf below.
                If longGUID IsNot Nothing AndAlso SQL.IsGUID(longGUID.ToString) Then

                    ' The lookups below query the database, so the wait cursor is shown while they
                    ' run.
                    Cursor.Current = Cursors.WaitCursor
                    ' Each lookup below runs only while lookupFound is still False. The first
                    ' record type whose GUID lookup gives a non-Nothing result wins, and the later
                    ' ones are skipped.
                    Dim lookupFound As Boolean = False
                    Dim tmpContact As Act.Framework.Contacts.Contact = Nothing
                    ' The order is contact, company, opportunity, group. For example, a company's
                    ' GUID gives Nothing for the contact lookup, then a company. CurrentCompany is
                    ' set, ShowCompany runs, and the opportunity and group lookups are skipped.
                    tmpContact = Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(longGUID.ToString))
                    If tmpContact IsNot Nothing Then
                        ' The application's current record is set before the view is shown, so the
                        ' shown view and the application state point at the same record.
                        HostApplication.ApplicationState.CurrentContact = tmpContact
                        ShowContact(HostApplication, tmpContact)
                        lookupFound = True
                    End If

                    If Not lookupFound Then
                        Dim tmpCompany As Act.Framework.Companies.Company = Nothing
                        tmpCompany = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, New Guid(longGUID.ToString))
                        If tmpCompany IsNot Nothing Then
                            HostApplication.ApplicationState.CurrentCompany = tmpCompany
                            ShowCompany(HostApplication, tmpCompany)
                            lookupFound = True
                        End If
                    End If

                    If Not lookupFound Then
                        Dim tmpOpp As Act.Framework.Opportunities.Opportunity = Nothing
                        tmpOpp = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(HostFramework, New Guid(longGUID.ToString))
                        If tmpOpp IsNot Nothing Then
                            HostApplication.ApplicationState.CurrentOpportunity = tmpOpp
                            ShowOpportunity(HostApplication, tmpOpp)
                            lookupFound = True
                        End If
                    End If

                    If Not lookupFound Then
                        Dim tmpGroup As Act.Framework.Groups.Group = Nothing
                        tmpGroup = Gallanex.Common.Classes.Groups.GetGroupByGuid(HostFramework, New Guid(longGUID.ToString))
                        If tmpGroup IsNot Nothing Then
                            HostApplication.ApplicationState.CurrentGroup = tmpGroup
                            ShowGroup(HostApplication, tmpGroup)
                            lookupFound = True
                        End If
                    End If

                    ' When the GUID matches none of the four record types, the row itself is
                    ' treated as a history record. GetHistory reads the current grid row, not the
                    ' GUID.
                    If Not lookupFound Then

                        Dim currentHistory As Act.Framework.Histories.History = GetHistory(Me.usrGridExGeneric.GridEX.GetRow)
                        If currentHistory IsNot Nothing Then
                            ' The history form is shown modally. Using disposes it once the dialog
                            ' closes.
                            Using frmrec As New frmRecordHistory(HostApplication, HostFramework, Preferences, currentHistory)
                                frmrec.ShowDialog()
                            End Using
                            lookupFound = True
                        End If

                    End If

                ElseIf longString IsNot Nothing AndAlso SQL.IsGUID(longString.ToString) Then

                    Cursor.Current = Cursors.WaitCursor
                    Dim lookupFound As Boolean = False
                    Dim tmpContact As Act.Framework.Contacts.Contact = Nothing
                    ' New Guid parses the same text again for each record type. SQL.IsGUID has
                    ' already accepted it, so the parse is expected to succeed.
                    tmpContact = Gallanex.Common.Classes.Contacts.GetContactByGuid(HostFramework, New Guid(longString.ToString))
                    If tmpContact IsNot Nothing Then
                        HostApplication.ApplicationState.CurrentContact = tmpContact
                        ShowContact(HostApplication, tmpContact)
                        lookupFound = True
                    End If

                    If Not lookupFound Then
                        Dim tmpCompany As Act.Framework.Companies.Company = Nothing
                        tmpCompany = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, New Guid(longString.ToString))
                        If tmpCompany IsNot Nothing Then
                            HostApplication.ApplicationState.CurrentCompany = tmpCompany
                            ShowCompany(HostApplication, tmpCompany)
                            lookupFound = True
                        End If
                    End If

                    If Not lookupFound Then
                        Dim tmpOpp As Act.Framework.Opportunities.Opportunity = Nothing
                        tmpOpp = Gallanex.Common.Classes.Opportunities.GetOpportunityByGuid(HostFramework, New Guid(longString.ToString))
                        If tmpOpp IsNot Nothing Then
                            HostApplication.ApplicationState.CurrentOpportunity = tmpOpp
                            ShowOpportunity(HostApplication, tmpOpp)
                            lookupFound = True
                        End If
                    End If

                    If Not lookupFound Then
                        Dim tmpGroup As Act.Framework.Groups.Group = Nothing
                        tmpGroup = Gallanex.Common.Classes.Groups.GetGroupByGuid(HostFramework, New Guid(longString.ToString))
                        If tmpGroup IsNot Nothing Then
                            HostApplication.ApplicationState.CurrentGroup = tmpGroup
                            ShowGroup(HostApplication, tmpGroup)
                            lookupFound = True
                        End If
                    End If

                    If Not lookupFound Then
                        ' The last resort matches the first branch: the current row is opened as a
                        ' history record when the GUID matched no contact, company, opportunity or
                        ' group.
                        Dim currentHistory As Act.Framework.Histories.History = GetHistory(Me.usrGridExGeneric.GridEX.GetRow)

                        If currentHistory IsNot Nothing Then
                            Using frmrec As New frmRecordHistory(HostApplication, HostFramework, Preferences, currentHistory)
                                frmrec.ShowDialog()
                            End Using
                            lookupFound = True
                        End If

                    End If

                ElseIf longString.ToUpper.IndexOf("WWW") <> -1 Or longString.ToUpper.IndexOf("HTTP") <> -1 Then
                    ' Text that looked like a link but does not parse as an absolute http or https
                    ' address gives Nothing, and the click is then ignored.
                    Dim webLink As Uri = GetWebLinkUri(longString)
                    If webLink IsNot Nothing Then
                        System.Diagnostics.Process.Start(webLink.AbsoluteUri)
                    End If
                ElseIf longString.IndexOf("@") <> -1 Then

                    ' All three paths below make the same choice. When the host's e-mail manager
                    ' can send mail, CreateEmailviaOutLook is used; otherwise a "mailto:" URI is
                    ' handed to the shell.
                    If Act.UI.ActEnvironment.CanEmail() Then

                        ' When hosted on a custom sub-entity table, e-mail is only started if the
                        ' current row resolves to a custom sub-entity record. Otherwise the click
                        ' does nothing.
                        If HostTableName = ACTTableName.CustomSubEntity Then
                            Dim cse As CustomSubEntityGallanex = GetCustomSubEntity(Me.usrGridExGeneric.GridEX.GetRow)
                            If cse IsNot Nothing Then
                                If HostApplication.UIEmailManager.CanEmail Then
                                    CreateEmailviaOutLook(longString)
                                Else
                                    System.Diagnostics.Process.Start("mailto:" & longString)
                                End If

                            End If
                        Else
                            If HostApplication.UIEmailManager.CanEmail Then
                                CreateEmailviaOutLook(longString)
                            Else
                                System.Diagnostics.Process.Start("mailto:" & longString)
                            End If
                        End If
                    Else
                        If HostApplication.UIEmailManager.CanEmail Then
                            CreateEmailviaOutLook(longString)
                        Else
                            System.Diagnostics.Process.Start("mailto:" & longString)
                        End If
                    End If

                ElseIf e.Column.DataMember.StartsWith("CONTACT ") Then 'Email links do not get highlighted as hyperlink
                    If File.Exists(longString) Then
                        System.Diagnostics.Process.Start(longString)
                    Else

                        ' What a contact column does depends on which table this view hosts.
                        Select Case HostTableName

                            Case ACTTableName.Contact, ACTTableName.Individual, ACTTableName.ContactList, ACTTableName.CustomEntity

                                ' On the company column, the row's contact is read and its
                                ' CompanyID is used to look up the company. If a company is found
                                ' it becomes current and is edited; otherwise the contact editor
                                ' opens.
                                If e.Column.DataMember = "CONTACT COMPANY" Then
                                    Dim tmpContact As Act.Framework.Contacts.Contact = GetContact(Me.usrGridExGeneric.GridEX.GetRow)
                                    Dim tmpCompany As Act.Framework.Companies.Company = Gallanex.Common.Classes.Companies.GetCompanyByGuid(HostFramework, tmpContact.CompanyID)

                                    If tmpCompany IsNot Nothing Then
                                        HostApplication.ApplicationState.CurrentCompany = tmpCompany
                                        CompanyEdit(tmpCompany)
                                    Else
                                        ContactEdit()
                                    End If

                                ElseIf e.Column.DataMember = "CONTACT CONTACT" Then
                                    ' On the contact-name column, the first contact of the row's
                                    ' contact list becomes the current contact before ContactEdit
                                    ' runs.
                                    Dim tmpContactList As Act.Framework.Contacts.ContactList = GetContactList(Me.usrGridExGeneric.GridEX.GetRow)

                                    If tmpContactList IsNot Nothing Then
                                        HostApplication.ApplicationState.CurrentContact = tmpContactList.Item(0)
                                        ContactEdit()
                                    End If

                                ElseIf DirectCast(e.Column.Tag, MutableEntityFieldDescriptor).ACTFieldType = Act.Framework.Database.FieldDataType.PhoneNumber Then
                                    ' Dialling is handed to whatever the system has registered for
                                    ' the "tel:" scheme. UseShellExecute is set because a URI is
                                    ' not an executable file, and only the shell can route it to
                                    ' that handler.
                                    Dim externalCallersPath As String = "tel:" & longString
                                    Dim p As New ProcessStartInfo()
                                    p.UseShellExecute = True
                                    p.FileName = externalCallersPath
                                    Process.Start(p)

                                    ' Default history type. It is used unchanged when no history
                                    ' type of the Call activity is named "Call Attempted"
                                    ' (compared case-insensitively).
                                    Dim ht As New Act.Framework.Histories.HistoryType(0)
                                    Dim activityType As Act.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityType(Act.Framework.Activities.StandardActivityType.Call)
                                    'get the status
                                    For Each History As Act.Framework.Histories.HistoryType In HostApplication.ActFramework.Histories.GetHistoryTypes(activityType)
                                        If History.Name.ToUpper = "CALL ATTEMPTED" Then
                                            ht = History
                                            Exit For
                                        End If
                                    Next

                                    Dim hist As Act.Framework.Histories.History = Nothing
                                    Dim cont As Act.Framework.Contacts.Contact = GetContact(Me.usrGridExGeneric.GridEX.GetRow)
                                    ' Opens the extended history form for the row's contact with
                                    ' the chosen call type, so the call can be logged. The history
                                    ' argument is Nothing, and the form is shown non-modally,
                                    ' owned by HostApplication.
                                    Dim frecord As New frmRecordHistoryExtended(HostApplication, HostApplication.ActFramework, Preferences, ht, HostFramework.Contacts.GetContactAsContactList(cont), Nothing, hist, "")
                                    frecord.Show(HostApplication)

                                Else
                                    ContactEdit()
                                End If
                            ' In an activity view, a phone column dials and then calls
                            ' ActivityClear. Other contact columns open the activity editor.
                            Case ACTTableName.Activity

                                If DirectCast(e.Column.Tag, MutableEntityFieldDescriptor).ACTFieldType = Act.Framework.Database.FieldDataType.PhoneNumber Then
                                    Dim externalCallersPath As String = "tel:" & longString
                                    Dim p As New ProcessStartInfo()
                                    p.UseShellExecute = True
                                    p.FileName = externalCallersPath
                                    Process.Start(p)
                                    ActivityClear()
                                Else
                                    ActivityEdit()
                                End If
                            ' When the view hosts companies, a contact phone column dials and
                            ' opens the call-history form the same way as the contact case. Other
                            ' contact columns go to LookupContacts.
                            Case ACTTableName.Company
                                If DirectCast(e.Column.Tag, MutableEntityFieldDescriptor).ACTFieldType = Act.Framework.Database.FieldDataType.PhoneNumber Then
                                    Dim externalCallersPath As String = "tel:" & longString
                                    Dim p As New ProcessStartInfo()
                                    p.UseShellExecute = True
                                    p.FileName = externalCallersPath
                                    Process.Start(p)

                                    Dim ht As New Act.Framework.Histories.HistoryType(0)
                                    Dim activityType As Act.Framework.Activities.ActivityType = HostFramework.Activities.GetActivityType(Act.Framework.Activities.StandardActivityType.Call)
                                    'get the status
                                    For Each History As Act.Framework.Histories.HistoryType In HostApplication.ActFramework.Histories.GetHistoryTypes(activityType)
                                        If History.Name.ToUpper = "CALL ATTEMPTED" Then
                                            ht = History
                                            Exit For
                                        End If
                                    Next

                                    Dim hist As Act.Framework.Histories.History = Nothing
                                    Dim cont As Act.Framework.Contacts.Contact = GetContact(Me.usrGridExGeneric.GridEX.GetRow)
                                    Dim frecord As New frmRecordHistoryExtended(HostApplication, HostApplication.ActFramework, Preferences, ht, HostFramework.Contacts.GetContactAsContactList(cont), Nothing, hist, "")
                                    frecord.Show(HostApplication)

                                Else
                                    LookupContacts(True, False, False)
                                End If

                            ' In note, history and custom sub-entity views, every non-file contact
                            ' column goes to LookupContacts with the same three flags.
                            Case ACTTableName.Note
                                LookupContacts(True, False, True)
                            Case ACTTableName.History
                                LookupContacts(True, False, True)
                            Case ACTTableName.CustomSubEntity
                                LookupContacts(True, False, True)
                        End Select

                    End If

                ElseIf e.Column.DataMember.StartsWith("COMPANY ") Then 'Email links do not get highlighted as hyperlink
                    If File.Exists(longString) Then
                        System.Diagnostics.Process.Start(longString)
                    Else
                        Select Case HostTableName
                            Case ACTTableName.Contact, ACTTableName.Company, ACTTableName.Individual, ACTTableName.ContactList
                                If DirectCast(e.Column.Tag, MutableEntityFieldDescriptor).ACTFieldType = Act.Framework.Database.FieldDataType.PhoneNumber Then
                                    Dim externalCallersPath As String = "tel:" & longString
                                    Dim p As New ProcessStartInfo()
                                    p.UseShellExecute = True
                                    p.FileName = externalCallersPath
                                    Process.Start(p)
                                    ' After dialling a company phone, history is recorded against
                                    ' the row's company through the host's history manager,
                                    ' instead of opening the call-history form.
                                    HostApplication.UIHistoryManager.RecordCompanyHistory(GetCompany(Me.usrGridExGeneric.GridEX.GetRow))
                                Else
                                    CompanyEdit()
                                End If

                            ' This inner test is always True, because the enclosing branch was
                            ' entered only for "COMPANY " data members.
                            Case ACTTableName.Activity
                                'Activity related to company or contact?

                                If e.Column.DataMember.StartsWith("COMPANY ") Then

                                    ' The action depends on how many companies the row's activity
                                    ' is linked to: zero does nothing, one opens that company's
                                    ' detail view, and more than one shows them as a company list.
                                    Dim tmpAct As Act.Framework.Activities.Activity = GetActivity(Me.usrGridExGeneric.GridEX.GetRow)
                                    Dim tmpComps As Act.Framework.Companies.CompanyList = tmpAct.GetCompanies
                                    If tmpComps.Count = 0 Then
                                        'no action
                                    ElseIf tmpComps.Count = 1 Then
                                        HostApplication.ApplicationState.CurrentCompany = tmpComps.Item(0)
                                        ShowCompany(HostApplication, tmpComps.Item(0))

                                        If ImpactforACT IsNot Nothing Then
                                            ImpactforACT.ShowViewACT()
                                            'There is no way to make selected by [name] so use the interface name
                                            ImpactforACT.ChangeSelectedTableIndex("Act.UI.ICompanyDetailView")
                                        End If

                                        ' Handlers are reattached after the host view has changed.
                                        AddHostAppplicationHandlers()
                                    Else
                                        ' The host-application handlers are detached while the
                                        ' company list view is shown and CurrentCompanyList is
                                        ' replaced, then reattached afterwards. Keep these calls
                                        ' paired around any new state changes here.
                                        RemoveHostAppplicationHandlers()
                                        HostApplication.UICompanyManager.ShowListView()
                                        HostApplication.ApplicationState.CurrentCompanyList = tmpComps

                                        If ImpactforACT IsNot Nothing Then
                                            ImpactforACT.ShowViewACT()
                                            'There is no way to make selected by [name] so use the interface name
                                            ImpactforACT.ChangeSelectedTableIndex("Act.UI.ICompanyListView")
                                        End If

                                        AddHostAppplicationHandlers()
                                    End If

                                Else
                                    ActivityEdit()
                                End If

                            Case ACTTableName.Note
                                NoteEdit()
                            Case ACTTableName.History
                                HistoryEdit()
                            Case ACTTableName.CustomSubEntity
                                LookupCompanies(True, False, True)
                        End Select
                    End If

                ElseIf e.Column.DataMember.StartsWith("GROUP ") Then 'Email links do not get highlighted as hyperlink
                    If File.Exists(longString) Then
                        System.Diagnostics.Process.Start(longString)
                    Else
                        Select Case HostTableName
                            Case ACTTableName.Contact, ACTTableName.Company, ACTTableName.Individual, ACTTableName.ContactList
                                If DirectCast(e.Column.Tag, MutableEntityFieldDescriptor).ACTFieldType = Act.Framework.Database.FieldDataType.PhoneNumber Then
                                    Dim externalCallersPath As String = "tel:" & longString
                                    Dim p As New ProcessStartInfo()
                                    p.UseShellExecute = True
                                    p.FileName = externalCallersPath
                                    Process.Start(p)
                                    ' After dialling, history is recorded against the row's group
                                    ' through the host's history manager.
                                    HostApplication.UIHistoryManager.RecordGroupHistory(GetGroup(Me.usrGridExGeneric.GridEX.GetRow))
                                Else
                                    GroupEdit()
                                End If

                            Case ACTTableName.Activity
                                'Activity related to company or contact?

                                If e.Column.DataMember = "GROUP GROUP_NAME" Then

                                    ' Zero linked groups does nothing, one opens that group
                                    ' directly, and several replace CurrentGroupList and show the
                                    ' group list view. Handlers are detached around that change.
                                    Dim tmpAct As Act.Framework.Activities.Activity = GetActivity(Me.usrGridExGeneric.GridEX.GetRow)
                                    Dim tmpGroups As Act.Framework.Groups.GroupList = tmpAct.GetGroups
                                    If tmpGroups.Count = 0 Then
                                        'no action
                                    ElseIf tmpGroups.Count = 1 Then
                                        ShowGroup(HostApplication, tmpGroups.Item(0))

                                        If ImpactforACT IsNot Nothing Then
                                            ImpactforACT.ShowViewACT()
                                            'There is no way to make selected by [name] so use the interface name
                                            ImpactforACT.ChangeSelectedTableIndex("Act.UI.IGroupDetailView")
                                        End If

                                        AddHostAppplicationHandlers()
                                    Else
                                        RemoveHostAppplicationHandlers()
                                        HostApplication.UIGroupManager.ShowListView()
                                        HostApplication.ApplicationState.CurrentGroupList = tmpGroups

                                        If ImpactforACT IsNot Nothing Then
                                            ImpactforACT.ShowViewACT()
                                            'There is no way to make selected by [name] so use the interface name
                                            ImpactforACT.ChangeSelectedTableIndex("Act.UI.IGroupListView")
                                        End If

                                        AddHostAppplicationHandlers()
                                    End If

                                Else
                                    ActivityEdit()
                                End If


                            Case ACTTableName.Note
                                NoteEdit()
                            Case ACTTableName.History
                                HistoryEdit()
                            Case ACTTableName.CustomSubEntity
                                LookupGroups(True, False, True)
                        End Select
                    End If

                ElseIf e.Column.DataMember.StartsWith("OPPORTUNITY ") Then
                    ' The opportunity's contact column is checked before the file test, so it
                    ' always runs the contact lookup, even if the value names an existing file.
                    If e.Column.DataMember.ToUpper = "OPPORTUNITY CONTACT" Then
                        LookupContacts(True, False, False)
                    Else
                        If File.Exists(longString) Then
                            System.Diagnostics.Process.Start(longString)
                        Else
                            Select Case HostTableName
                                Case ACTTableName.Contact, ACTTableName.Company, ACTTableName.Individual, ACTTableName.ContactList
                                    OpportunityEdit()
                                Case ACTTableName.Activity
                                    'Activity related to company or contact?

                                    If e.Column.DataMember = "OPPORTUNITY OPPORTUNITY_NAME" Then

                                        ' Same count-based choice as companies and groups. One
                                        ' linked opportunity opens it; several replace
                                        ' CurrentOpportunities and show the opportunity list view.
                                        Dim tmpAct As Act.Framework.Activities.Activity = GetActivity(Me.usrGridExGeneric.GridEX.GetRow)

                                        Dim tmpOpps As Act.Framework.Opportunities.OpportunityList = tmpAct.GetOpportunities
                                        If tmpOpps.Count = 0 Then
                                            'no action
                                        ElseIf tmpOpps.Count = 1 Then
                                            ShowOpportunity(HostApplication, tmpOpps.Item(0))

                                            If ImpactforACT IsNot Nothing Then
                                                ImpactforACT.ShowViewACT()
                                                'There is no way to make selected by [name] so use the interface name
                                                ImpactforACT.ChangeSelectedTableIndex("Act.UI.IOpportunityDetailView")
                                            End If

                                            AddHostAppplicationHandlers()
                                        Else
                                            RemoveHostAppplicationHandlers()
                                            HostApplication.UIOpportunityManager.ShowListView()
                                            HostApplication.ApplicationState.CurrentOpportunities = tmpOpps

                                            If ImpactforACT IsNot Nothing Then
                                                ImpactforACT.ShowViewACT()
                                                'There is no way to make selected by [name] so use the interface name
                                                ImpactforACT.ChangeSelectedTableIndex("Act.UI.IOpportunityView")
                                            End If

                                            AddHostAppplicationHandlers()
                                        End If

                                    Else
                                        ActivityEdit()
                                    End If

                                Case ACTTableName.Note
                                    NoteEdit()
                                Case ACTTableName.History
                                    HistoryEdit()
                                Case ACTTableName.CustomSubEntity
                                    LookupOpportunities(True, False, True)
                                ' This is the only prefix branch with a Case Else. Host tables not
                                ' listed still open the opportunity editor.
                                Case Else
                                    OpportunityEdit()
                            End Select
                        End If
                    End If

                ElseIf e.Column.DataMember.StartsWith("ACTIVITY ") Then 'Email links do not get highlighted as hyperlink
                    If File.Exists(longString) Then
                        System.Diagnostics.Process.Start(longString)
                    Else
                        Select Case HostTableName
                            Case ACTTableName.Contact, ACTTableName.Company, ACTTableName.Individual, ACTTableName.ContactList
                                ActivityEdit()
                            Case ACTTableName.Activity
                                LookupContacts(True, False, True)
                            Case ACTTableName.Note
                                NoteEdit()
                            Case ACTTableName.History
                                HistoryEdit()
                        End Select
                    End If

                ElseIf e.Column.DataMember.StartsWith("HISTORY ") Then
                    ' An existing file path in a history column is opened and then a duplicate
                    ' prompt appears. Yes is the default button, and answering Yes calls
                    ' HistoryDuplicate(True).
                    If File.Exists(longString) Then
                        System.Diagnostics.Process.Start(longString)
                        If System.Windows.Forms.MessageBox.Show("Duplicate this history record?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            HistoryDuplicate(True)
                        End If

                    ElseIf e.Column.DataMember = "HISTORY REGARDING" Then

                        ' The "Regarding" column opens the row's history attachment file, if there
                        ' is one, and offers the same duplicate prompt. Without an attachment the
                        ' history editor opens.
                        If GetHistory(Me.usrGridExGeneric.GridEX.GetRow).Attachment IsNot Nothing Then 'there is an attachment
                            System.Diagnostics.Process.Start(GetHistory(Me.usrGridExGeneric.GridEX.GetRow).Attachment.FileName)
                            If System.Windows.Forms.MessageBox.Show("Duplicate this history record?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                HistoryDuplicate(True)
                            End If

                        Else

                            HistoryEdit()

                        End If

                    Else
                        HistoryEdit()

                    End If
                Else
                    ' Reached for columns of custom entities. The first test is a case-insensitive
                    ' match of the whole data member against EntityName plus " ParentEntityName".
                    ' The second compares the text before the first space with EntityName. For
                    ' example, with EntityName "Project", "PROJECT PARENTENTITYNAME" and "ORDER
                    ' NAME" both enter this branch, while "PROJECT TITLE" goes to the Else.
                    If (EntityName & " ParentEntityName").ToUpper = e.Column.DataMember.ToUpper Or e.Column.DataMember.Substring(0, e.Column.DataMember.ToUpper.IndexOf(" ")).ToUpper <> EntityName.ToUpper Then
                        If File.Exists(longString) Then
                            System.Diagnostics.Process.Start(longString)
                        Else
                            ' Parent navigation needs the row to resolve to a custom sub-entity.
                            ' Without one, only an "Activity" entity has a fallback, through
                            ' OpenParent.
                            Dim cse As CustomSubEntityGallanex = GetCustomSubEntity(Me.usrGridExGeneric.GridEX.GetRow)
                            If cse IsNot Nothing Then

                                Dim ParentID As String = String.Empty
                                Dim ParentName As String = String.Empty

                                ' The parent's id and its entity name are read through the field
                                ' descriptors aliased "ParentEntityID" and "ParentEntityName".
                                ' Each stays empty when the field value is Nothing.
                                If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(cse) IsNot Nothing Then
                                    ParentID = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager), MutableEntityFieldDescriptor).GetValue(cse).ToString
                                End If
                                If CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(cse) IsNot Nothing Then
                                    ParentName = CType(CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager), MutableEntityFieldDescriptor).GetValue(cse), String)
                                End If

                                ' Both parent values are needed: the name selects the entity
                                ' manager and the id selects the record. If either is empty, the
                                ' user is told the record has no parent.
                                If ParentID = String.Empty Or ParentName = String.Empty Then
                                    System.Windows.Forms.MessageBox.Show("This record is not attached to a parent.", "Impact Suite", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                                Else
                                    ' The parent's manager is looked up by its entity name. New
                                    ' Guid throws if ParentID is not GUID-formatted, and the outer
                                    ' Catch then logs it.
                                    Dim cseManager = CustomSubEntity.GetEntityManager(HostFramework, ParentName)
                                    Dim cse1 As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(New Guid(ParentID), cseManager)
                                    If cse1 IsNot Nothing Then
                                        ' Opens the parent record's editor with this view's
                                        ' current EntityViewMode and EntityTabMode. If no record
                                        ' matches the id, nothing happens.
                                        CustomSubEntity.SubEntityItemEdit(HostApplication, HostFramework, EntityViewMode, EntityTabMode, cse1, Nothing, cseManager)
                                    End If

                                End If

                            Else

                                If EntityName = "Activity" Then
                                    OpenParent()

                                End If

                            End If

                        End If
                    Else
                        ' Columns of this view's own entity: an existing file or folder path is
                        ' opened through the shell, which starts the file's associated program or
                        ' opens the folder.
                        If File.Exists(longString) Then
                            System.Diagnostics.Process.Start(longString)
                        Else
                            'Try finding matching contact name
                            If IO.Directory.Exists(longString) Then
                                System.Diagnostics.Process.Start(longString)
                            Else
                                ' Otherwise the value is treated as a name. A contact whose
                                ' FULLNAME contains the clicked text is looked up and shown if one
                                ' is returned.
                                Dim tmpContact As Act.Framework.Contacts.Contact = Gallanex.Common.Classes.Contacts.GetContactbyCriteria(HostApplication.ActFramework, "TBL_CONTACT", "FULLNAME", Act.Framework.Lookups.OperatorEnum.Contains, longString)

                                If tmpContact IsNot Nothing Then
                                    ShowContact(HostApplication, tmpContact)
                                Else

                                    'Just edit the current selected face value
                                    Dim cse As CustomSubEntityGallanex = GetCustomSubEntity(Me.usrGridExGeneric.GridEX.GetRow)
                                    ' With no matching contact, the row's own custom sub-entity is
                                    ' edited, and the list is refreshed so any edits appear in the
                                    ' grid.
                                    SubItemEdit(cse)
                                    RefreshList()
                                End If
                            End If
                        End If
                    End If


                End If

            End If
        Catch ex As Exception
            ' Exceptions from any branch, including failed casts, parses and lookups, are logged
            ' under the handler's name. The click then ends without any further action.
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX1_LinkClicked")
        End Try
    End Sub

    ''' <summary>
    ''' Turns link-like text into an absolute http or https Uri, or Nothing. The result is Nothing
    ''' for text that does not parse or that uses any other scheme.
    ''' </summary>
    Private Shared Function GetWebLinkUri(ByVal value As String) As Uri
        ' Surrounding spaces are removed first, so padded cell text still parses.
        Dim candidate As String = value.Trim()
        If candidate.StartsWith("www.", StringComparison.OrdinalIgnoreCase) Then
            candidate = "http://" & candidate
        End If
        Dim result As Uri = Nothing
        If Uri.TryCreate(candidate, UriKind.Absolute, result) AndAlso (result.Scheme = Uri.UriSchemeHttp OrElse result.Scheme = Uri.UriSchemeHttps) Then
            Return result
        End If
        Return Nothing
    End Function

End Class
