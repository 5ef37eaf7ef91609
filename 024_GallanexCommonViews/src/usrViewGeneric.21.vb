' Keeps the view's context menu and navigation toolbar in step with the grid, and rewrites cell
' text as each grid row loads. SetMenuConditionsGeneric reads preference values, panel visibility,
' grid settings and the sub-entity behind the current row to set menu captions and enabled states.
' It then calls UpdateNavigationBar so the position text and the first, back, next and last
' commands match the current row. GridEX1_LoadingRow does its work only while the grid's filter
' panel is closed. In entity-bound mode it first fills the row from the host table's records, then
' formats visible cells by each column's FormatString. Every method here writes exceptions to
' LogError instead of rethrowing them.
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities

Imports Janus.Windows.UI

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes


Partial Public Class usrViewGeneric
    Inherits UserControl

#Region " Internal Common Methodes "

#Region " Check Context Menu Checkbox Methodes "

    ''' <summary>
    ''' Each caption describes the action the command will take, so it states the opposite of the
    ''' current state. Entity commands are enabled only when the current grid row resolves to a
    ''' sub-entity. An exception at any step is logged, and every later step is skipped, including
    ''' the navigation bar refresh.
    ''' </summary>
    Friend Sub SetMenuConditionsGeneric()
        Try
            ' The preference value must be exactly the string "TRUE". Any other value, including
            ' other casing or an empty value, leaves the caption as "Show Toolbar".
            If PreferencesEntity.GetValue("Toolbar.Visible") = "TRUE" Then
                mnuViewToolbar.Text = "Hide Toolbar"
            Else
                mnuViewToolbar.Text = "Show Toolbar"
            End If

            ' mnuHeader gets the same "Open Group By" text in both branches; only mnuGroupBy and
            ' mnuHeader1 flip between Show and Hide.
            If usrGridExGeneric.GridEX.GroupByBoxVisible Then
                mnuGroupBy.Text = "Hide Group By"
                mnuGroupBy.ToolTipText = "Hide Group By"
                mnuHeader.Text = "Open Group By"
                mnuHeader.ToolTipText = "Open Group By"
                mnuHeader1.Text = "Hide Group By"
                mnuHeader1.ToolTipText = "Hide Group By"
            Else
                mnuGroupBy.Text = "Show Group By"
                mnuGroupBy.ToolTipText = "Show Group By"
                mnuHeader.Text = "Open Group By"
                mnuHeader.ToolTipText = "Open Group By"
                mnuHeader1.Text = "Show Group By"
                mnuHeader1.ToolTipText = "Show Group By"
            End If

            If Not uiPanelChart.Closed Then
                mnuShowChart.Text = "Hide Chart"
            Else
                mnuShowChart.Text = "Show Chart"
            End If

            If Not usrGridExGeneric.uiPanelFilter.Closed Then
                mnuShowQuery.Text = "Hide Query"
            Else
                mnuShowQuery.Text = "Show Query"
            End If

            ' TotalRow is an InheritableBoolean, so both False and Default fall to the Else branch
            ' and offer "Show Totals".
            If usrGridExGeneric.GridEX.TotalRow = Janus.Windows.GridEX.InheritableBoolean.True Then
                mnuShowTotalRow.Text = "Hide Totals"
            Else
                mnuShowTotalRow.Text = "Show Totals"
            End If

            Dim subEntity As CustomSubEntityGallanex = Nothing
            ' A Nothing result from GetSubEntityItem, for whatever reason it is returned, sends
            ' the method into the Else branch, which disables every entity, attach, go-to and
            ' lookup command.
            subEntity = GetSubEntityItem(usrGridExGeneric.GridEX.GetRow())

            If subEntity IsNot Nothing Then
                mnuEntityEdit.Enabled = InheritableBoolean.True
                mnuEntityDuplicate.Enabled = InheritableBoolean.True
                mnuEntityDelete.Enabled = InheritableBoolean.True
                ' mnuColorApply is set to True again further down in this branch, and that later
                ' value is the one that stands.
                mnuColorApply.Enabled = InheritableBoolean.False

                ' Both parent fields are looked up by alias. If a descriptor is not found, its
                ' value stays an empty string. CStr of a Nothing value gives a string that VB
                ' compares as equal to String.Empty, so it also counts as empty.
                Dim parentIdField As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                Dim parentId As String = String.Empty
                Dim parentName As String = String.Empty
                If parentIdField IsNot Nothing Then parentId = CStr(parentIdField.GetValue(subEntity))
                Dim parentNameField As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                If parentNameField IsNot Nothing Then parentName = CStr(parentNameField.GetValue(subEntity))

                ' Open Parent needs both the parent ID and the parent name to be non-empty. For
                ' example, an ID of "12" with an empty name disables the command.
                If parentId <> String.Empty And parentName <> String.Empty Then
                    mnuOpenParent.Enabled = InheritableBoolean.True
                Else
                    mnuOpenParent.Enabled = InheritableBoolean.False
                End If

                mnuAttachToParent.Enabled = InheritableBoolean.True
                mnuMarkSelected.Enabled = InheritableBoolean.True
                mnuEntityEdit.Enabled = InheritableBoolean.True
                mnuEntitySave1.Enabled = InheritableBoolean.True
                mnuColorApply1.Enabled = InheritableBoolean.False
                mnuColorApply.Enabled = InheritableBoolean.True
                mnuGoto.Enabled = InheritableBoolean.True
                mnuCreateLookup.Enabled = InheritableBoolean.True
                mnuEntityEdit.Enabled = InheritableBoolean.True
                mnuEntityDuplicate.Enabled = InheritableBoolean.True
                mnuEntityDelete.Enabled = InheritableBoolean.True

                ' ParentEntity is read as a bit mask: bit 1 allows contacts, bit 4 companies and
                ' bit 2 groups. For example, a value of 5 gives 5 And 1 = 1 (contacts on), 5 And 4
                ' = 4 (companies on) and 5 And 2 = 0 (groups off). The cast requires EntityManager
                ' to be a CustomEntityManager(Of CustomSubEntityGallanex). Otherwise the cast
                ' exception is caught below, and the rest of the menu is left unchanged.
                Dim attachContacts As InheritableBoolean = If((CInt(CType(EntityManager, CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.ParentEntity) And 1) = 1, InheritableBoolean.True, InheritableBoolean.False)
                Dim attachCompanies As InheritableBoolean = If((CInt(CType(EntityManager, CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.ParentEntity) And 4) = 4, InheritableBoolean.True, InheritableBoolean.False)
                Dim attachGroups As InheritableBoolean = If((CInt(CType(EntityManager, CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.ParentEntity) And 2) = 2, InheritableBoolean.True, InheritableBoolean.False)

                ' Each of the three flags drives a whole family of commands: attach, go-to,
                ' attached lookup and not-attached lookup. This keeps every menu copy of a command
                ' in agreement.
                mnuAttachToContact.Enabled = attachContacts
                mnuAttachToContact1.Enabled = attachContacts
                mnuAttachToContact2.Enabled = attachContacts
                mnuAttachToCompanies.Enabled = attachCompanies
                mnuAttachToCompanies1.Enabled = attachCompanies
                mnuAttachToCompanies2.Enabled = attachCompanies
                mnuAttachToGroups.Enabled = attachGroups
                mnuAttachToGroups1.Enabled = attachGroups
                mnuAttachToGroups2.Enabled = attachGroups

                mnuGoToContact.Enabled = attachContacts
                mnuGotoContact1.Enabled = attachContacts
                mnuGoToContact2.Enabled = attachContacts
                mnuGoToCompanies.Enabled = attachCompanies
                mnuGoToCompanies1.Enabled = attachCompanies
                mnuGotoGroups.Enabled = attachGroups
                mnuGotoGroups1.Enabled = attachGroups

                mnuCreateLookupContacts.Enabled = attachContacts
                mnuCreateLookupContacts1.Enabled = attachContacts
                mnuCreateLookupCompanies.Enabled = attachCompanies
                mnuCreateLookupCompanies1.Enabled = attachCompanies
                mnuCreateLookupGroups.Enabled = attachGroups
                mnuCreateLookupGroups1.Enabled = attachGroups

                mnuCreateLooupReversedContact.Enabled = attachContacts
                mnuCreateLooupReversedCompanies.Enabled = attachCompanies
                mnuCreateLooupReversedGroups.Enabled = attachGroups
            Else
                mnuEntityEdit.Enabled = InheritableBoolean.False
                mnuEntityDuplicate.Enabled = InheritableBoolean.False
                mnuEntityDelete.Enabled = InheritableBoolean.False
                mnuColorApply.Enabled = InheritableBoolean.False
                mnuOpenParent.Enabled = InheritableBoolean.False
                mnuAttachToParent.Enabled = InheritableBoolean.False
                mnuMarkSelected.Enabled = InheritableBoolean.False
                mnuEntityEdit.Enabled = InheritableBoolean.False
                mnuEntitySave1.Enabled = InheritableBoolean.False
                mnuColorApply1.Enabled = InheritableBoolean.False
                mnuColorApply.Enabled = InheritableBoolean.False
                mnuGoto.Enabled = InheritableBoolean.False
                mnuCreateLookup.Enabled = InheritableBoolean.False
                mnuEntityEdit.Enabled = InheritableBoolean.False
                mnuEntitySave1.Enabled = InheritableBoolean.False
                mnuColorApply1.Enabled = InheritableBoolean.False

                mnuAttachToContact.Enabled = InheritableBoolean.False
                mnuAttachToContact1.Enabled = InheritableBoolean.False
                mnuAttachToContact2.Enabled = InheritableBoolean.False
                mnuAttachToCompanies.Enabled = InheritableBoolean.False
                mnuAttachToCompanies1.Enabled = InheritableBoolean.False
                mnuAttachToCompanies2.Enabled = InheritableBoolean.False
                mnuAttachToGroups.Enabled = InheritableBoolean.False
                mnuAttachToGroups1.Enabled = InheritableBoolean.False
                mnuAttachToGroups2.Enabled = InheritableBoolean.False

                mnuGoToContact.Enabled = InheritableBoolean.False
                mnuGotoContact1.Enabled = InheritableBoolean.False
                mnuGoToContact2.Enabled = InheritableBoolean.False
                mnuGoToCompanies.Enabled = InheritableBoolean.False
                mnuGoToCompanies1.Enabled = InheritableBoolean.False
                mnuGotoGroups.Enabled = InheritableBoolean.False
                mnuGotoGroups1.Enabled = InheritableBoolean.False

                mnuCreateLookupContacts.Enabled = InheritableBoolean.False
                mnuCreateLookupContacts1.Enabled = InheritableBoolean.False
                mnuCreateLookupCompanies.Enabled = InheritableBoolean.False
                mnuCreateLookupCompanies1.Enabled = InheritableBoolean.False
                mnuCreateLookupGroups.Enabled = InheritableBoolean.False
                mnuCreateLookupGroups1.Enabled = InheritableBoolean.False

                mnuCreateLooupReversedContact.Enabled = InheritableBoolean.False
                mnuCreateLooupReversedCompanies.Enabled = InheritableBoolean.False
                mnuCreateLooupReversedGroups.Enabled = InheritableBoolean.False
            End If

            ' Captions are rebuilt on both paths from the entity display names held in
            ' Preferences. With a name such as "Contact", the four contact commands read
            ' "Contact...", "Contact", "Attached Contact" and "Not Attached Contact".
            mnuAttachToContact.Text = Preferences.GetValue("ACT.Entity.Contact.Text") & "..."
            mnuAttachToCompanies.Text = Preferences.GetValue("ACT.Entity.Company.Text") & "..."
            mnuAttachToGroups.Text = Preferences.GetValue("ACT.Entity.Group.Text") & "..."

            mnuGoToContact.Text = Preferences.GetValue("ACT.Entity.Contact.Text")
            mnuGoToCompanies.Text = Preferences.GetValue("ACT.Entity.Company.Text")
            mnuGotoGroups.Text = Preferences.GetValue("ACT.Entity.Group.Text")

            mnuCreateLookupContacts.Text = "Attached " & Preferences.GetValue("ACT.Entity.Contact.Text")
            mnuCreateLookupCompanies.Text = "Attached " & Preferences.GetValue("ACT.Entity.Company.Text")
            mnuCreateLookupGroups.Text = "Attached " & Preferences.GetValue("ACT.Entity.Group.Text")

            mnuCreateLooupReversedContact.Text = "Not Attached " & Preferences.GetValue("ACT.Entity.Contact.Text")
            mnuCreateLooupReversedCompanies.Text = "Not Attached " & Preferences.GetValue("ACT.Entity.Company.Text")
            mnuCreateLooupReversedGroups.Text = "Not Attached " & Preferences.GetValue("ACT.Entity.Group.Text")

            ' The Tag Mode caption follows the visibility of PanelTagMode, not a stored flag.
            If PanelTagMode.Visible Then
                mnuTagMode.Text = "Close Tag Mode"
                mnuTagMode.ToolTipText = "Turn Tag Mode OFF"
            Else
                mnuTagMode.Text = "Open Tag Mode"
                mnuTagMode.ToolTipText = "Turn Tag Mode ON"
            End If

            ' Expand and Collapse are reached through ContextMenuGeneric.Commands by key and
            ' hidden rather than disabled. They appear only while the root table has at least one
            ' grouping.
            If usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                ContextMenuGeneric.Commands(mnuExpand.Key).Visible = InheritableBoolean.False
                ContextMenuGeneric.Commands(mnuCollapse.Key).Visible = InheritableBoolean.False
            Else
                ContextMenuGeneric.Commands(mnuExpand.Key).Visible = InheritableBoolean.True
                ContextMenuGeneric.Commands(mnuCollapse.Key).Visible = InheritableBoolean.True
            End If

            ' The navigation bar is refreshed last, so it reflects the same current row the menu
            ' was just set up for.
            UpdateNavigationBar()
        Catch ex As Exception
            LogError.Write(ex, "SetMenuConditionsGeneric")
        End Try
    End Sub

#End Region

#Region " Class Navigation Related "

    ''' <summary>
    ''' Derives the toolbar state from the grid's zero-based Row index, RowCount and RecordCount. No
    ''' row position is stored between calls, so this must be called again whenever the current row
    ''' or data changes.
    ''' </summary>
    Friend Sub UpdateNavigationBar()
        Try
            ' Either a missing data source or an empty grid shows "0 of 0" and disables all four
            ' navigation commands. Because Or does not short-circuit, RowCount is read even when
            ' DataSource is Nothing.
            If usrGridExGeneric.GridEX.DataSource Is Nothing Or usrGridExGeneric.GridEX.RowCount = 0 Then
                mnuNavFirst.Enabled = InheritableBoolean.False
                mnuNavBack.Enabled = InheritableBoolean.False
                uiToolbarV4.Commands(mnuNavPositiontext.Key).Text = "0 of 0"
                mnuNavNext.Enabled = InheritableBoolean.False
                mnuNavLast.Enabled = InheritableBoolean.False
            Else
                ' Row is zero-based, so only an index above 0 has a row before it. A Row of -1 (no
                ' current row) also disables First and Back.
                If usrGridExGeneric.GridEX.Row > 0 Then
                    mnuNavFirst.Enabled = InheritableBoolean.True
                    mnuNavBack.Enabled = InheritableBoolean.True
                Else
                    mnuNavFirst.Enabled = InheritableBoolean.False
                    mnuNavBack.Enabled = InheritableBoolean.False
                End If

                ' The position text uses the current row's AbsolutePosition and the grid's
                ' RecordCount, both formatted with "n0" for the current culture's group
                ' separators, e.g. "1,204 of 3,500". With no current row it reads "0 of" plus the
                ' count.
                If usrGridExGeneric.GridEX.Row > -1 Then
                    uiToolbarV4.Commands(mnuNavPositiontext.Key).Text = usrGridExGeneric.GridEX.GetRow().AbsolutePosition.ToString("n0") & " of " & usrGridExGeneric.GridEX.RecordCount.ToString("n0")
                Else
                    uiToolbarV4.Commands(mnuNavPositiontext.Key).Text = "0 of " & usrGridExGeneric.GridEX.RecordCount.ToString("n0")
                End If

                ' Next and Last are enabled only when a row follows the current one. With RowCount
                ' 10, Row 9 gives 10 > 10, which is False, so both are disabled. Row -1 gives 10 >
                ' 0, which is True, so both are enabled.
                If usrGridExGeneric.GridEX.RowCount > usrGridExGeneric.GridEX.Row + 1 Then
                    mnuNavNext.Enabled = InheritableBoolean.True
                    mnuNavLast.Enabled = InheritableBoolean.True
                Else
                    mnuNavNext.Enabled = InheritableBoolean.False
                    mnuNavLast.Enabled = InheritableBoolean.False
                End If
            End If
        Catch ex As Exception
            ' Errors here are logged under the tag "SetNavigationBar", which is the name to search
            ' for in the log.
            LogError.Write(ex, "SetNavigationBar")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Runs once for each row the grid loads. It first optionally fills the row from entity data,
    ''' then changes only cell display text. The exception is memo cells, whose plain text is also
    ''' written back into the underlying data row.
    ''' </summary>
    Private Sub GridEX1_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        ' While the filter panel is open, rows load with no population or formatting at all, so
        ' dates, ages, memos and contact lists show their raw values.
        If usrGridExGeneric.uiPanelFilter.Closed Then
            Try
                ' PopulateGridExRow takes ten arguments, and the host table decides which single
                ' slot gets a value. For example, a History table passes only GetHistoryAsDataRow
                ' in the seventh position. User rows use the contact list, the same as Contact
                ' rows. Tables not listed skip population but still get the cell formatting below.
                If EntityBoundMode Then
                    Select Case HostTableName
                        Case Classes.ACTData.ACTTableName.Company
                            PopulateGridExRow(e.Row, Nothing, Nothing, GetCompanyList(e.Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Case Classes.ACTData.ACTTableName.Contact
                            PopulateGridExRow(e.Row, Nothing, GetContactList(e.Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Case Classes.ACTData.ACTTableName.User
                            PopulateGridExRow(e.Row, Nothing, GetContactList(e.Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Case Classes.ACTData.ACTTableName.SubEntity
                            PopulateGridExRow(e.Row, GetSubEntityItem(e.Row), Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                        Case Classes.ACTData.ACTTableName.Group
                            PopulateGridExRow(e.Row, Nothing, Nothing, Nothing, GetGroupList(e.Row), Nothing, Nothing, Nothing, Nothing, Nothing)
                        Case Classes.ACTData.ACTTableName.History
                            PopulateGridExRow(e.Row, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, GetHistoryAsDataRow(e.Row), Nothing, Nothing)
                        Case Classes.ACTData.ACTTableName.Note
                            PopulateGridExRow(e.Row, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, GetNote(e.Row), Nothing)
                        Case Classes.ACTData.ACTTableName.Opportunity
                            PopulateGridExRow(e.Row, Nothing, Nothing, Nothing, Nothing, GetOpportunityList(e.Row), Nothing, Nothing, Nothing, Nothing)
                    End Select
                End If

                ' Hidden columns are skipped entirely, including the contact-name columns.
                For Each cell As Janus.Windows.GridEX.GridEXCell In e.Row.Cells
                    If cell.Column.Visible Then
                        ' Null and DBNull values skip value formatting. The contact-name Select
                        ' below still runs for them, because it builds its text from the
                        ' sub-entity, not from the cell value.
                        If cell.Value IsNot DBNull.Value And cell.Value IsNot Nothing Then
                            Select Case cell.Column.FormatString
                                ' Each AGE variant passes DateStrings.CalculateAge a set of
                                ' interval flags combined with Or; for example, "AGE:YM" passes
                                ' Years Or Months. A value that is not a date leaves the cell text
                                ' unchanged.
                                Case "AGE:D"
                                    If IsDate(cell.Value) Then cell.Text = DateStrings.CalculateAge(CDate(cell.Value), DateStrings.AgeInterval.Days, #1/1/1700#)
                                Case "AGE:M"
                                    If IsDate(cell.Value) Then cell.Text = DateStrings.CalculateAge(CDate(cell.Value), DateStrings.AgeInterval.Months, #1/1/1700#)
                                Case "AGE:MD"
                                    If IsDate(cell.Value) Then cell.Text = DateStrings.CalculateAge(CDate(cell.Value), DateStrings.AgeInterval.Months Or DateStrings.AgeInterval.Days, #1/1/1700#)
                                Case "AGE:Y"
                                    If IsDate(cell.Value) Then cell.Text = DateStrings.CalculateAge(CDate(cell.Value), DateStrings.AgeInterval.Years, #1/1/1700#)
                                Case "AGE:YM"
                                    If IsDate(cell.Value) Then cell.Text = DateStrings.CalculateAge(CDate(cell.Value), DateStrings.AgeInterval.Years Or DateStrings.AgeInterval.Months, #1/1/1700#)
                                Case "AGE:YMD"
                                    If IsDate(cell.Value) Then cell.Text = DateStrings.CalculateAge(CDate(cell.Value), DateStrings.AgeInterval.Years Or DateStrings.AgeInterval.Months Or DateStrings.AgeInterval.Days, #1/1/1700#)
                                ' The memo value is treated as RTF and converted to plain text
                                ' through RTFTextBox. The plain text is stored in the bound data
                                ' row as well as the cell, so the underlying data no longer holds
                                ' the RTF afterwards.
                                Case "Memo"
                                    Dim memoText As String = String.Empty
                                    memoText = RTF.ConvertRTFtoTXT(cell.Value.ToString(), RTFTextBox)
                                    e.Row.DataRow.row.item(cell.Column.DataMember) = memoText
                                    cell.Text = memoText
                                ' Picture columns are deliberately left as the grid renders them.
                                Case "Picture"
                                ' Any other non-empty FormatString is applied only to date values,
                                ' using .NET date formatting; for example, "yyyy-MM-dd" shows a
                                ' date as year-month-day. Values that are not dates keep the
                                ' grid's own text.
                                Case Else
                                    If cell.Column.FormatString <> String.Empty Then
                                        If IsDate(cell.Value) Then
                                            cell.Text = CDate(cell.Value).ToString(cell.Column.FormatString)
                                        End If
                                    End If
                            End Select
                        End If

                        ' This second Select is separate from the one above, so these two formats
                        ' are handled even when the cell value is null.
                        Select Case cell.Column.FormatString
                            Case "CONTACT Contacts - No Users"
                                Dim contactNames As String = String.Empty
                                If GetSubEntityItem(e.Row) IsNot Nothing Then
                                    ' GetSubEntityItem is called again here. The names of contacts
                                    ' whose ContactType is Contact are joined with ", ", and the
                                    ' user-only case below does the same for ContactType.User.
                                    For Each contact As Contact In GetSubEntityItem(e.Row).GetContacts(Nothing)
                                        If contact.ContactType = ContactType.Contact Then
                                            ' In VB, a string compared with Nothing treats Nothing
                                            ' as an empty string, so blank names take the Else
                                            ' path and add only a separator. For example, names
                                            ' "A", "" and "B" give "A, , B", while a blank first
                                            ' name adds nothing.
                                            If contact.FullName <> Nothing Then
                                                contactNames = IIf(contactNames = String.Empty, "", contactNames & ", ") + contact.FullName
                                            Else
                                                contactNames = IIf(contactNames = String.Empty, "", contactNames & ", ") + String.Empty
                                            End If
                                        End If
                                    Next
                                    ' CompareTarget is set to Text so that sorting and comparing
                                    ' this column use the composed names rather than the cell's
                                    ' underlying value.
                                    cell.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
                                    cell.Text = contactNames
                                End If
                            Case "CONTACT Contacts - User Only"
                                Dim userNames As String = String.Empty
                                If GetSubEntityItem(e.Row) IsNot Nothing Then
                                    For Each user As Contact In GetSubEntityItem(e.Row).GetContacts(Nothing)
                                        If user.ContactType = ContactType.User Then
                                            If user.FullName <> Nothing Then
                                                userNames = IIf(userNames = String.Empty, "", userNames & ", ") + user.FullName
                                            Else
                                                userNames = IIf(userNames = String.Empty, "", userNames & ", ") + String.Empty
                                            End If
                                        End If
                                    Next
                                    cell.Column.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
                                    cell.Text = userNames
                                End If
                        End Select
                    End If
                Next
            Catch ex As Exception
                ' An exception stops formatting for the remaining cells of this row only. It is
                ' logged, and later rows still load and are formatted normally.
                LogError.Write(ex, "GridEX1_LoadingRow")
            End Try
        End If
    End Sub

#End Region

End Class
