' Handles the grid and menu events of a control that lists custom sub-entity records in a Janus
' GridEX and links them to Act contacts, companies, groups and opportunities. Double-clicks and
' the entity menu commands call the SubItem routines for new, edit, remove, delete and duplicate,
' and then refresh the view through RefreshUI(EntityBindingSource). Link clicks look at the cell
' text first: a web address, an email address, a file or a folder is opened directly; any other
' text makes the column name choose which related Act record to show. Selection changes and the
' menu popup enable or disable the edit and delete items to match the current selection. Layout
' commands such as sort, group, filter, sums and appearance call Savelayouts(False) afterwards so
' the grid layout is saved, and every handler writes caught exceptions to LogError with its own
' name.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities

Imports Act.UI
Imports Act.UI.CommandManagement
Imports Act.UI.StringUtilities

Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomEntityComponent


Namespace CustomControls
    Partial Public Class AttachedToCustomTable
        Inherits Gallanex.Common.Classes.CustomControls.usrAttachedToCustomTable


#Region " UI Event "  ' Events Handlers

        ' private variables

#Region " Main Context Menu Item "


#End Region


#End Region


        ''' <summary>
        ''' Double-clicking the grid edits the current record, or starts a new sub-item when the
        ''' grid has no row at its current position.
        ''' </summary>
        Private Sub GridEX_CustomTables_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_CustomTables.DoubleClick
            ' Edite entity under current record
            Try
                ' Reaching this point with no row object starts creation instead of editing, and
                ' skips the rest of the handler.
                If sender.GetRow(sender.row) Is Nothing Then
                    SubItemNew()
                    Exit Sub
                Else

                    ' Only rows backed by a data row can be edited, so clicks on other rows do
                    ' nothing.
                    If sender.GetRow(sender.row).datarow IsNot Nothing Then
                        ' UpdateData commits pending cell edits to the data source, so the editor
                        ' works with the values the user has just typed.
                        CType(sender, Janus.Windows.GridEX.GridEX).UpdateData()

                        ' A group header or other non-record row cannot be edited, so the current
                        ' position is moved to a record first.
                        If Not (sender.GetRow(sender.row).RowType = Janus.Windows.GridEX.RowType.Record) Then

                            'Go to previous has to very first row with a record
                            Dim i As Integer = 0
                            ' Steps the current row up by one until it lands on a record row.
                            Do While Not (sender.GetRow(sender.row).RowType = Janus.Windows.GridEX.RowType.Record)
                                sender.Row = sender.Row - 1
                                i += 1
                                ' The 10000-step cap ends the loop when no record row is found,
                                ' and SubItemEdit then runs with whatever row is current at that
                                ' point.
                                If i = 10000 Then
                                    Exit Do
                                End If
                            Loop
                        End If

                        SubItemEdit(CType(sender, Janus.Windows.GridEX.GridEX))

                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "GridEX_CustomTables_DoubleClick")
            End Try
        End Sub

        ''' <summary>
        ''' Keeps the edit, remove and delete items in both menus in step with the selection: all of
        ''' them off when nothing is selected, all of them on otherwise, whatever the row type.
        ''' </summary>
        Private Sub GridEX_CustomTables_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_CustomTables.SelectionChanged
            If Me.GridEX_CustomTables.SelectedItems.Count = 0 Then
                Me.mnuEntityEdit1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuEntityEdit2.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuRemove1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuEntityDelete1.Enabled = Janus.Windows.UI.InheritableBoolean.False
                Me.mnuEntityDelete2.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                Me.mnuEntityEdit1.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuEntityEdit2.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuRemove1.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuEntityDelete1.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Me.mnuEntityDelete2.Enabled = Janus.Windows.UI.InheritableBoolean.True
            End If
        End Sub

        ''' <summary>
        ''' Chooses what to open from the clicked cell's text, in this order: web address, email
        ''' address, existing file, existing folder, and finally a related Act record picked by the
        ''' column's DataMember prefix.
        ''' </summary>
        Private Sub GridEX1_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_CustomTables.LinkClicked
            Try
                ' Reads the displayed text of the clicked column in the current row, using the
                ' column's DataMember as the cell key.
                Dim sText As String = sender.GetRow(sender.row).cells(e.Column.DataMember.ToString).text
                Dim webUri As Uri = Nothing
                ' The text must contain "WWW" in any case and must also parse as an http or https
                ' address; text that fails to parse falls through to the email and file checks.
                If sText.ToUpper.IndexOf("WWW") <> -1 AndAlso TryGetWebUri(sText, webUri) Then 'URLs start with www.
                    Diagnostics.Process.Start(webUri.AbsoluteUri)                      'run the internet address
                ElseIf sText.IndexOf("@") <> -1 Then                                    'Emails contain an @ sign

                    ' When Act can send email itself, the message is addressed to the contacts
                    ' attached to this row's sub-entity, not to the text that was clicked.
                    If ActEnvironment.CanEmail Then                                     'Can we email without "confirmation"
                        Dim SubEntity As CustomSubEntityGallanex                                      'Yes, lets get subentity to email person
                        'get recordguid                

                        Dim gRecordGuid As New Guid
                        ' Takes the record Guid from the row's RecordGUIDColumnKey column; a
                        ' Nothing value becomes the default Guid value.
                        Dim rg As Object = sender.GetRow(sender.row).DataRow.item(Me.RecordGUIDColumnKey)
                        If rg Is Nothing Then
                            gRecordGuid = CType(Nothing, Guid)
                        Else
                            gRecordGuid = CType(rg, Guid)
                        End If

                        ' The sub-entity is looked up through ChildEntityManager, and no email is
                        ' created when the lookup returns Nothing.
                        SubEntity = CustomSubEntity.GetCustomSubEntityByGuid(gRecordGuid, Me.ChildEntityManager)

                        If Not SubEntity Is Nothing Then

                            HostApplication.UIEmailManager.CreateEmailForContactList(SubEntity.GetContacts(Nothing))
                        End If

                    Else                                                                'No, so lets use "outlook"
                        ' Prefixing mailto: makes the shell open the default mail client with the
                        ' clicked address.
                        sText = "mailto:" & sText                   'instead of just the email address
                        Diagnostics.Process.Start(sText)

                    End If
                ElseIf System.IO.File.Exists(sText) Then
                    ' An existing file path is handed to the shell, which opens it with the
                    ' program associated with it.
                    Diagnostics.Process.Start(sText)

                ElseIf System.IO.Directory.Exists(sText) Then
                    ' An existing folder path opens in the shell's folder view.
                    Diagnostics.Process.Start(sText)

                Else
                    ' The Guid is parsed from the cell's string form; text that is not a Guid
                    ' throws, and the catch below logs it.
                    Dim recordGuid As New Guid(sender.GetRow(sender.row).DataRow.item(Me.RecordGUIDColumnKey).ToString)

                    Dim entity As CustomSubEntityGallanex
                    entity = CustomSubEntity.GetCustomSubEntityByGuid(recordGuid, Me.ChildEntityManager)


                    If Not entity Is Nothing Then
                        ' Column names such as "CONTACT ..." show the attached contacts. "CONTACT
                        ' COMPANY" also begins with "CONTACT ", which is why it is tested inside
                        ' this branch.
                        If e.Column.DataMember.ToString.ToUpper.StartsWith("CONTACT ") Then
                            Dim entityContacts As ContactList = entity.GetContacts(Nothing)

                            If e.Column.DataMember.ToString.ToUpper.StartsWith("CONTACT COMPANY") Then
                                ' Uses the company of the first attached contact only; with no
                                ' contacts the result is Nothing and the contact fallback below
                                ' runs.
                                Dim contactCompany As Company = If(entityContacts.Count > 0, Companies.GetCompanyByGuid(HostFramework, entityContacts.Item(0).CompanyID), Nothing)
                                If Not contactCompany Is Nothing Then
                                    ACTAPPFunctions.ShowCompany(HostApplication, contactCompany)
                                Else
                                    ' When no company is found, the link behaves like a contact
                                    ' link: a message for 0 contacts, the contact record for 1,
                                    ' and the contact list view for more than 1.
                                    Select Case entityContacts.Count
                                        Case 0
                                            MessageBox.Show("No contacts(s) attached.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                        Case 1
                                            ACTAPPFunctions.ShowContact(HostApplication, entityContacts(0))

                                        Case Else
                                            If Not HostApplication Is Nothing Then
                                                HostApplication.UIContactManager.ShowListView()
                                                ' Makes the attached contacts the current contact
                                                ' list in the list view that was just shown, using a
                                                ' defined contact query.
                                                HostApplication.ApplicationState.SetCurrentContactList(entityContacts, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, UILookupManager.SimpleContactQuery.ContactQueryType.Defined), False)
                                            End If
                                    End Select
                                End If
                            Else
                                Select Case entityContacts.Count
                                    Case 0
                                        MessageBox.Show("No contacts(s) attached.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)

                                    Case 1
                                        ACTAPPFunctions.ShowContact(HostApplication, entityContacts(0))

                                    Case Else
                                        If Not HostApplication Is Nothing Then
                                            HostApplication.UIContactManager.ShowListView()
                                            HostApplication.ApplicationState.SetCurrentContactList(entityContacts, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, UILookupManager.SimpleContactQuery.ContactQueryType.Defined), False)
                                        End If
                                End Select
                            End If


                        ElseIf e.Column.DataMember.ToString.ToUpper.StartsWith("COMPANY ") Then
                            ' Company, group and opportunity columns each open only the first
                            ' attached item, even when several are attached. Columns with other
                            ' prefixes do nothing.
                            Dim entityCompanies As CompanyList = entity.GetCompanies(Nothing)
                            If entityCompanies.Count = 0 Then
                                MessageBox.Show("No companies attached.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                ACTAPPFunctions.ShowCompany(HostApplication, entityCompanies.Item(0))
                            End If


                        ElseIf e.Column.DataMember.ToString.ToUpper.StartsWith("GROUP ") Then
                            Dim entityGroups As GroupList = entity.GetGroups(Nothing)
                            If entityGroups.Count = 0 Then
                                MessageBox.Show("No groups attached.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                ACTAPPFunctions.ShowGroup(HostApplication, entityGroups.Item(0))
                            End If

                        ElseIf e.Column.DataMember.ToString.ToUpper.StartsWith("OPPORTUNITY ") Then
                            Dim entityOpportunities As OpportunityList = entity.GetOpportunities(Nothing)
                            If entityOpportunities.Count = 0 Then
                                MessageBox.Show("No opportunities attached.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                ACTAPPFunctions.ShowOpportunity(HostApplication, entityOpportunities.Item(0))
                            End If
                        End If


                    End If

                End If
            Catch ex As Exception
                ' Errors from shell launches, Guid parsing or Act lookups end up here, so a failed
                ' link click is logged and not raised.
                LogError.Write(ex, "GridEX1_LinkClicked")
            End Try
        End Sub


        Private Shared Function TryGetWebUri(ByVal text As String, ByRef webUri As Uri) As Boolean
            webUri = Nothing
            If String.IsNullOrWhiteSpace(text) Then Return False
            Dim candidate As String = text.Trim()
            If candidate.IndexOf("://", StringComparison.Ordinal) = -1 Then
                candidate = Uri.UriSchemeHttp & "://" & candidate
            End If
            Dim parsed As Uri = Nothing
            If Uri.TryCreate(candidate, UriKind.Absolute, parsed) AndAlso
               (parsed.Scheme = Uri.UriSchemeHttp OrElse parsed.Scheme = Uri.UriSchemeHttps) AndAlso
               Not String.IsNullOrEmpty(parsed.Host) Then
                webUri = parsed
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Before the entity menu opens, edit, duplicate and delete are enabled only when something
        ''' is selected and the current row is a record row. Group rows and other non-record rows
        ''' disable them.
        ''' </summary>
        Private Sub mnuEntity_Popup(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles mnuEntity.Popup
            If GridEX_CustomTables.SelectedItems.Count = 0 Then
                mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.False
                mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
            Else
                If GridEX_CustomTables.GetRow.RowType = Janus.Windows.GridEX.RowType.Record Then
                    mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.True
                    mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.True
                Else
                    mnuEntityEdit.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuEntityDuplicate.Enabled = Janus.Windows.UI.InheritableBoolean.False
                    mnuEntityDelete.Enabled = Janus.Windows.UI.InheritableBoolean.False
                End If
            End If

        End Sub


#Region " UI Click "
        ''' <summary>
        ''' Clicks from the command manager are passed to the context menu handler, so both share a
        ''' single command dispatch.
        ''' </summary>
        Private Sub UiCommandManagerAttach_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManagerAttach.CommandClick

            UiContextMenu1_CommandClick(sender, e)

        End Sub

        ''' <summary>
        ''' Dispatches the column context menu commands by key. The first Case that matches is the
        ''' one that runs.
        ''' </summary>
        Private Sub UiContextMenu2_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiContextMenu2Attach.CommandClick
            Select Case e.Command.Key
                Case mnuSortAscending.Key
                    SortAscending()
                Case mnuSortDescending.Key
                    SortDescending()
                Case mnuBestFitAll.Key
                    ColumnsBestFitAll()
                Case mnuAutoFit.Key
                    ColumnsAutoFit()
                Case mnuAddColumn.Key
                    ColumnsAddNew()
                Case mnuFreeze.Key
                    ColumnsPinned(mnuFreeze.Text)
                Case mnuEditColumn.Key
                    ColumnEditDetails()
                Case mnuAddColumn.Key
                    ColumnsAddNew()
            End Select
        End Sub


        ''' <summary>
        ''' Dispatches the main entity and layout commands by key. Entity changes are followed by
        ''' RefreshUI, and layout changes by Savelayouts(False), so the grid and its saved layout
        ''' stay up to date.
        ''' </summary>
        Private Sub UiContextMenu1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiContextMenu1Attach.CommandClick
            Select Case e.Command.Key
                ' The top-level entity command and the New command both create an item. FormOpen
                ' is set only after SubItemNew returns.
                Case mnuEntity.Key, mnuEntityNew.Key
                    SubItemNew()
                    FormOpen = True
                    RefreshUI(EntityBindingSource)

                Case mnuEntityEdit.Key
                    SubItemEdit(GridEX_CustomTables)
                    RefreshUI(EntityBindingSource)

                Case mnuEntityRemove.Key
                    ' Remove and delete refresh the view only when the SubItem routine returns
                    ' True.
                    If SubItemRemove(GridEX_CustomTables) Then
                        RefreshUI(EntityBindingSource)
                    End If

                Case mnuEntityDelete.Key

                    If SubItemDelete(GridEX_CustomTables) Then
                        RefreshUI(EntityBindingSource)
                    End If

                Case mnuEntityDuplicate.Key
                    SubItemDuplicate(GridEX_CustomTables)
                    ' The duplicate may change the grid, so the layout is saved before the
                    ' refresh.
                    Savelayouts(False)
                    RefreshUI(EntityBindingSource)

                Case mnuCustomizeColumns_save.Key
                    Savelayouts(True)

                Case mnuCustomizeColumns_Manager.Key
                    OpenColumnLayouts(False)

                Case mnuCustomizeColumns_new.Key
                    OpenColumnLayouts(True)

                Case mnuCustomizeColumns.Key, mnuCustomizeColumns_Customize.Key
                    OpenCustomizeColumns()

                Case mnuFilterRow.Key
                    ' Toggles the filter row between Automatic and None, and the layout save below
                    ' keeps the new mode.
                    If GridEX_CustomTables.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                        GridEX_CustomTables.FilterMode = Janus.Windows.GridEX.FilterMode.None
                    Else
                        GridEX_CustomTables.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                    End If
                    Savelayouts(False)
                Case mnuMathSums.Key
                    OpenMathSums()
                    Savelayouts(False)
                Case mnuAppearances.Key
                    OpenAppearance()
                    Savelayouts(False)

                Case mnuExportto.Key
                    GridExExportClick()

                Case mnuExportToExcel.Key
                    Export2Excel()

                Case mnuSort.Key
                    OpenSort()
                    Savelayouts(False)

                Case mnuGroupBy.Key
                    OpenGroupBy()
                    Savelayouts(False)

                Case mnuPrint.Key
                    OpenPrintPreview()

            End Select
        End Sub

#End Region



#Region "Private Methods "
        ''' <summary>
        ''' Shows a print preview of the grid owned by the parent form, using the entity preferences
        ''' and the current Act database.
        ''' </summary>
        Public Sub OpenPrintPreview()
            Try
                PrintPreview(Me.ParentForm, GridEX_CustomTables, Me.PreferencesEntity, HostFramework.CurrentDatabase)
            Catch ex As Exception
                LogError.Write(ex, "OpenPrintPreview")
            End Try
        End Sub

        ''' <summary>
        ''' Opens the sort dialog for the custom table. On OK, its keys replace the existing sort
        ''' keys entirely, and Refetch plus Refresh reapply them to the grid.
        ''' </summary>
        Public Sub OpenSort()
            Try

                Dim frmSort2 As New frmSort(ACTData.ACTTableName.TBL_CUSTOM, Me.GridEX_CustomTables, Nothing)
                If frmSort2.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.GridEX_CustomTables.RootTable.SortKeys.Clear()
                    Me.GridEX_CustomTables.RootTable.SortKeys.AddRange(frmSort2.GetSortKeys)
                    Me.GridEX_CustomTables.Refetch()
                    Me.GridEX_CustomTables.Refresh()
                End If
            Catch ex As Exception
                LogError.Write(ex, "OpenSort")
            End Try

        End Sub

        Public Sub OpenGroupBy()
            Try
                Dim frm As New frmGroupBy(Me.GridEX_CustomTables)


                ' Abort clears all grouping, OK replaces the groups with the ones chosen in the
                ' dialog, and any other result leaves the grouping unchanged.
                Select Case frm.ShowDialog()
                    Case Windows.Forms.DialogResult.Abort
                        Me.GridEX_CustomTables.RootTable.Groups.Clear()
                        Me.GridEX_CustomTables.Refetch()
                        Me.GridEX_CustomTables.Refresh()

                    Case Windows.Forms.DialogResult.OK
                        Me.GridEX_CustomTables.RootTable.Groups.Clear()
                        Me.GridEX_CustomTables.RootTable.Groups.AddRange(frm.getGroups)
                        Me.GridEX_CustomTables.Refetch()
                        Me.GridEX_CustomTables.Refresh()

                End Select

            Catch ex As Exception
                LogError.Write(ex, "OpenGroupBy")
            End Try

        End Sub



#End Region

    End Class
End Namespace
