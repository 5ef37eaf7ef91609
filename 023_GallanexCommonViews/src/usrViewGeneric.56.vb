' Keeps the grid view's menu and toolbar items, its record-navigation bar, its totals row and the
' display text of each loaded row in step with the grid's data and current row. Menu state comes
' from the current row: a row that resolves to a custom sub-entity turns the record commands on,
' and any other row turns most of them off and relabels the Go To items. The menu method finishes
' by calling the navigation-bar method, so the "n of m" caption and arrow buttons follow each menu
' refresh that gets past the first row checks. Row formatting rewrites cell text only when a row
' is loaded. Every method catches its own exceptions and logs them rather than passing them to the
' caller.
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Notes
Imports Act.Framework.Communications
Imports Act.Framework.Histories
Imports Act.Framework.Calls
Imports Act.Framework.Database
Imports Act.Framework.Entities
Imports Act.Framework.Filters
Imports Act.Framework.Activities.Tasks

Imports Act.Framework.CustomEntities

Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Shared.Overrides
Imports Act.Shared.Searching
Imports Act.UI.Core
Imports DevExpress.XtraBars
Imports Gallanex
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Renderers
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.UI
Imports Gallanex.Common.WebService
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Docking

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Data


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


#Region " Janus Events "

    ''' <summary>
    ''' Sets Enabled, Caption and Visibility on the bar items from the grid's current row, its
    ''' selection and its grouping. ShowingPopup controls only the Go To Companies, Groups,
    ''' Opportunities and Contacts items in the sub-entity branch. When it is False, those items
    ''' keep whatever state and caption an earlier call gave them.
    ''' </summary>
    Friend Sub SetMenuConditionsGeneric(ByVal ShowingPopup As Boolean)
        Try
            ' The logged-off exit leaves every menu item and the navigation bar exactly as the
            ' last call left them. With no current row the record commands are disabled and the
            ' navigation bar is refreshed.
            If HostFramework.IsLoggedOn = False Then Exit Sub
            If Me.usrGridExGeneric.GridEX.GetRow Is Nothing Then
                bbEdit.Enabled = False
                bbDuplicate.Enabled = False
                bbDuplicateWithOptions.Enabled = False
                bbDelete.Enabled = False
                bbOpenParent.Enabled = False
                bbAttachToParent.Enabled = False
                bbMarkSelected.Enabled = False
                UpdateNavigationBar()
                Exit Sub
            End If

            ' The preference must be exactly "TRUE"; any other text, including a lower-case
            ' "true", gives the "Show Toolbar" caption.
            If Preferences.GetValue("Toolbar.Visible") = "TRUE" Then
                bbViewToolbar.Caption = "Hide Toolbar"
            Else
                bbViewToolbar.Caption = "Show Toolbar"
            End If

            Dim cSubNote As CustomSubEntityGallanex = Nothing
            ' The current grid row is mapped to a custom sub-entity. When that gives Nothing, the
            ' branch further down disables the record commands and switches the Go To captions to
            ' "Attached" text.
            cSubNote = GetCustomSubEntity(Me.usrGridExGeneric.GridEX.GetRow)
            If Not cSubNote Is Nothing Then
                bbEdit.Enabled = True
                bbDuplicate.Enabled = True
                bbDuplicateWithOptions.Enabled = True
                bbDelete.Enabled = True

                Dim cFieldParent As CustomEntityFieldDescriptor = Nothing
                Dim cFieldParentEntityName As CustomEntityFieldDescriptor = Nothing

                Dim cParentEntityID As String = ""
                Dim cParentEntityName As String = ""

                ' Both parent fields are looked up by alias through EntityManager. If an alias has
                ' no descriptor, its value stays the empty string, and Open Parent ends up
                ' disabled.
                cFieldParent = Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                If Not cFieldParent Is Nothing Then
                    cParentEntityID = cFieldParent.GetValue(cSubNote)
                End If
                cFieldParentEntityName = Classes.CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                If Not cFieldParentEntityName Is Nothing Then
                    cParentEntityName = cFieldParentEntityName.GetValue(cSubNote)
                End If

                ' Open Parent needs both values. An ID with an empty entity name, for example,
                ' leaves it disabled.
                If cParentEntityID <> String.Empty And cParentEntityName <> String.Empty Then
                    bbOpenParent.Enabled = True
                Else
                    bbOpenParent.Enabled = False
                End If
                bbAttachToParent.Enabled = True
                bbMarkSelected.Enabled = True
                bbEdit.Enabled = True
                bbDuplicate.Enabled = True
                bbDuplicateWithOptions.Enabled = True
                bbDelete.Enabled = True

                ' These Go To items are enabled here only while the popup is showing, even though
                ' the enable calls are not reversed when it is not.
                If ShowingPopup Then
                    bbGoToCompanies.Enabled = True
                    bbGoToGroups.Enabled = True
                    bbGoToOpportunities.Enabled = True

                    ' With more than ten selected rows, the contact lookup is skipped and Go To
                    ' Contacts is enabled without resolving any contacts. With ten or fewer, the
                    ' selected sub-entities are gathered and their contacts are resolved first.
                    If Me.usrGridExGeneric.GridEX.SelectedItems.Count > 10 Then
                        bbGoToContacts.Enabled = True
                        If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                            bbGoToContacts.Caption = "Go To " + Preferences.GetValue("ACT.Entity.Contact.Text")
                        Else
                            bbGoToContacts.Caption = "Go To Contact"
                        End If
                    Else
                        Dim cSubNotes As CustomEntityList(Of CustomSubEntityGallanex) = GetCustomSubEntityList(True)
                        Dim cContacts As Contacts.ContactList = Classes.CustomSubEntity.GetContacts(HostFramework, cSubNotes, False)
                        ' Go To Contacts ends up enabled whether the contact list is Nothing or
                        ' holds one or many entries. Only the caption depends on the preference.
                        ' When renaming is off, this path leaves the caption as it was, unlike the
                        ' path for more than ten rows, which sets "Go To Contact".
                        If cContacts Is Nothing Then
                            bbGoToContacts.Enabled = True
                            If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                                bbGoToContacts.Caption = "Go To " + Preferences.GetValue("ACT.Entity.Contact.Text")
                            End If
                        Else
                            If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                                bbGoToContacts.Caption = "Go To " + Preferences.GetValue("ACT.Entity.Contact.Text")
                            End If
                            Select Case cContacts.Count
                                Case 1
                                    bbGoToContacts.Enabled = True
                                Case Else
                                    bbGoToContacts.Enabled = True
                            End Select
                        End If
                    End If
                End If
            Else
                ' A row that is not a custom sub-entity still allows Delete, but Edit and both
                ' Duplicate items are turned off.
                bbEdit.Enabled = False
                bbDuplicate.Enabled = False
                bbDuplicateWithOptions.Enabled = False
                bbDelete.Enabled = True
                ' For the SECONDARY_CONTACT entity, Duplicate is reused as "Promote" and a set of
                ' items is hidden. No code in this method makes those items visible again, so they
                ' stay hidden on later calls.
                If Me.EntityName = "SECONDARY_CONTACT" Then
                    bbDuplicate.Enabled = True
                    bbDuplicate.Caption = "Promote"
                    bbDuplicateWithOptions.Visibility = BarItemVisibility.Never
                    bbGoToContactSingle.Visibility = BarItemVisibility.Never
                    bbGoToContacts.Visibility = BarItemVisibility.Never
                    bbOmitSelected.Visibility = BarItemVisibility.Never
                    bbLookupSelected.Visibility = BarItemVisibility.Never
                    bbLookup.Visibility = BarItemVisibility.Never
                    bbAttachTo.Visibility = BarItemVisibility.Never
                    bbMarkSelected.Visibility = BarItemVisibility.Never
                    bbResetPanels.Visibility = BarItemVisibility.Never
                    bbViewToolbar.Visibility = BarItemVisibility.Never
                End If
                bbOpenParent.Enabled = False
                bbAttachToParent.Enabled = False
                bbMarkSelected.Enabled = False
                bbGoToContacts.Enabled = False
                bbGoToCompanies.Enabled = False
                bbGoToGroups.Enabled = False
                bbGoToOpportunities.Enabled = False
                ' The captions change to "Attached …" only when renaming is on. The sub-entity
                ' branch above rewrites only the Contacts caption, so the Companies, Groups and
                ' Opportunities captions keep their "Attached" text after a switch back.
                If Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                    bbGoToContacts.Caption = "Attached " + Preferences.GetValue("ACT.Entity.Contact.Text")
                    bbGoToCompanies.Caption = "Attached " + Preferences.GetValue("ACT.Entity.Company.Text")
                    bbGoToGroups.Caption = "Attached " + Preferences.GetValue("ACT.Entity.Group.Text")
                    bbGoToOpportunities.Caption = "Attached " + Preferences.GetValue("ACT.Entity.Opportunity.Text")
                End If
            End If


            ' The expand and collapse commands appear only while the grid's root table has at
            ' least one grouping. With zero groups they are hidden.
            If Me.usrGridExGeneric.GridEX.RootTable.Groups.Count = 0 Then
                bbExpandAll.Visibility = BarItemVisibility.Never
                bbCollapseAll.Visibility = BarItemVisibility.Never
                bbCollaspe.Visibility = BarItemVisibility.Never
                bbExpand.Visibility = BarItemVisibility.Never
            Else
                bbExpandAll.Visibility = BarItemVisibility.Always
                bbCollapseAll.Visibility = BarItemVisibility.Always
                bbCollaspe.Visibility = BarItemVisibility.Always
                bbExpand.Visibility = BarItemVisibility.Always
            End If

            ' The navigation bar is refreshed last so it matches the row that the menu state was
            ' built from.
            UpdateNavigationBar()
        Catch ex As Exception
            LogError.Write(ex, Me.Name + ".SetMenuConditionsGeneric")
        End Try
    End Sub

    ''' <summary>
    ''' Derives the arrow states from the grid's current row index and its row count. Row &gt; 0
    ''' enables First and Back. RowCount &gt; Row + 1 enables Next and Last. For example, with 5
    ''' rows and Row 4, 5 &gt; 5 is false, so Next and Last are disabled; with Row 0, First and Back
    ''' are disabled.
    ''' </summary>
    Friend Sub UpdateNavigationBar()
        Try
            ' An unbound or empty grid shows "0 of 0". The width is set to exactly fit that text
            ' here, so this is the only path that can make the position item narrower.
            If Me.usrGridExGeneric.GridEX.DataSource Is Nothing Or Me.usrGridExGeneric.GridEX.RowCount = 0 Then
                bbNavFirst.Enabled = False
                bbNavBack.Enabled = False
                bbNavPosition.Caption = "0 of 0"
                bbNavNext.Enabled = False
                bbNavLast.Enabled = False
                bbNavPosition.Width = TextRenderer.MeasureText(bbNavPosition.Caption, bbNavPosition.Font).Width
            Else
                If Me.usrGridExGeneric.GridEX.Row > 0 Then
                    bbNavFirst.Enabled = True
                    bbNavBack.Enabled = True
                Else
                    bbNavFirst.Enabled = False
                    bbNavBack.Enabled = False
                End If
                If Not Me.usrGridExGeneric.GridEX.GetRow Is Nothing Then
                    If Me.usrGridExGeneric.GridEX.Row > -1 Then
                        ' The position is padded on the left to the length of the formatted record
                        ' count. With 1,234 records ("1,234", five characters) and an
                        ' AbsolutePosition of 7, the caption reads "    7 of 1,234".
                        bbNavPosition.Caption = Me.usrGridExGeneric.GridEX.GetRow.AbsolutePosition.ToString("n0").PadLeft(Me.usrGridExGeneric.GridEX.RecordCount.ToString("n0").Length) + " of " + Me.usrGridExGeneric.GridEX.RecordCount.ToString("n0")
                    Else
                        ' A negative Row, or no current row object, shows position 0 against the
                        ' full record count.
                        bbNavPosition.Caption = "0 of " + Me.usrGridExGeneric.GridEX.RecordCount.ToString("n0")
                    End If
                Else
                    bbNavPosition.Caption = "0 of " + Me.usrGridExGeneric.GridEX.RecordCount.ToString("n0")
                End If
                ' On this path the width only grows to fit the measured caption and never shrinks.
                ' This keeps the item from resizing as the position moves between shorter and
                ' longer numbers.
                If bbNavPosition.Width < TextRenderer.MeasureText(bbNavPosition.Caption, bbNavPosition.Font).Width Then
                    bbNavPosition.Width = TextRenderer.MeasureText(bbNavPosition.Caption, bbNavPosition.Font).Width
                End If
                If Me.usrGridExGeneric.GridEX.RowCount > Me.usrGridExGeneric.GridEX.Row + 1 Then
                    bbNavNext.Enabled = True
                    bbNavLast.Enabled = True
                Else
                    bbNavNext.Enabled = False
                    bbNavLast.Enabled = False
                End If
            End If
        Catch ex As Exception
            ' Errors here are logged under the tag "SetNavigationBar", not under this method's
            ' name.
            LogError.Write(ex, "SetNavigationBar")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the totals row from the first row of dtTotalRows. Only visible aggregate columns whose
    ''' DataMember starts with the upper-cased entity name are filled. Errors are logged, and a
    ''' column whose value cannot be formatted keeps its raw value.
    ''' </summary>
    Private Sub RefreshTotalRow(ByRef cRow As GridEXRow)
        Try
            Dim bChanged As Boolean = False
            If cRow Is Nothing Then Exit Sub

            ' With no totals row loaded, the grid's totals row keeps whatever text it already had.
            If dtTotalRows.Rows.Count > 0 Then
                For Each cColumn As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If cColumn.Visible And cColumn.AggregateFunction <> AggregateFunction.None Then
                        If cColumn.DataMember.StartsWith(EntityName.ToUpper) Then
                            Select Case cColumn.AggregateFunction
                                ' All six aggregate kinds are handled the same way. The
                                ' precomputed value comes from the column's DataMember in the
                                ' first totals row, not from the grid's own aggregation.
                                Case AggregateFunction.Count, AggregateFunction.Sum, AggregateFunction.Average, AggregateFunction.Max, AggregateFunction.Min, AggregateFunction.ValueCount
                                    ' A DBNull total skips the column, so its cell keeps its
                                    ' previous text.
                                    If dtTotalRows.Rows(0).Item(cColumn.DataMember) IsNot DBNull.Value Then
                                        ' The raw value is written first and then replaced by the
                                        ' formatted text. If Convert.ToDecimal throws, the raw
                                        ' value stays, the error is logged, and the columns after
                                        ' it are still filled.
                                        cRow.Cells(cColumn).Text = dtTotalRows.Rows(0).Item(cColumn.DataMember)
                                        Try
                                            ' The "D" format specifier is defined only for
                                            ' integral types, and Decimal.ToString throws on it.
                                            ' It is therefore replaced with "n0", which turns
                                            ' 12345 into "12,345" under a culture that uses
                                            ' commas.
                                            If cColumn.FormatString.ToUpper = "D" Then
                                                cRow.Cells(cColumn).Text = Convert.ToDecimal(dtTotalRows.Rows(0).Item(cColumn.DataMember)).ToString("n0", System.Globalization.CultureInfo.CurrentCulture)
                                            Else
                                                ' Any other format string is applied to the decimal
                                                ' in the current culture. An empty format string
                                                ' gives the default decimal text.
                                                cRow.Cells(cColumn).Text = Convert.ToDecimal(dtTotalRows.Rows(0).Item(cColumn.DataMember)).ToString(cColumn.FormatString, System.Globalization.CultureInfo.CurrentCulture)
                                            End If
                                        Catch ex As Exception
                                            LogError.Write(ex, Me.Name + ".RefreshTotalRow")
                                        End Try
                                    End If
                                Case AggregateFunction.None

                            End Select
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, Me.Name + ".RefreshTotalRow")
        End Try
    End Sub

    ''' <summary>
    ''' Handles row formatting by rewriting the display text of the visible cells in each record
    ''' row. History, note and opportunity objects are fetched at most once per row and cached in
    ''' these locals, so several columns can share one lookup. Activity details and custom
    ''' sub-entities are fetched again for each matching column.
    ''' </summary>
    Private Sub GridEX_FormattingRow(sender As Object, e As RowLoadEventArgs)
        Try
            ' Holding Ctrl while rows load skips all formatting, so the cells show their
            ' unconverted text.
            If My.Computer.Keyboard.CtrlKeyDown Then Exit Sub
            If Me.usrGridExGeneric.GridEX.RowCount = 0 Then Exit Sub
            ' Only data records are rewritten. Group headers and other row types pass through
            ' unchanged.
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim cActivity As Activity = Nothing
                Dim cHistory As History = Nothing
                Dim cNote As Note = Nothing
                Dim cOpportunity As Opportunity = Nothing

                For Each cColumn As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                    If cColumn.Visible Then
                        Try
                            ' Columns whose Tag is a FieldDescriptor are left alone. For any other
                            ' tag, ACTFieldType is read late-bound, and memo fields are converted
                            ' from RTF to plain text through RTFTextBox.
                            If cColumn.Tag IsNot Nothing Then
                                If TypeOf cColumn.Tag Is FieldDescriptor Then

                                Else
                                    If cColumn.Tag.ACTFieldType = FieldDataType.Memo Then
                                        e.Row.Cells(cColumn).Text = RTF.ConvertMEMOtoASC(e.Row.Cells(cColumn).Text.ToString, Me.RTFTextBox)
                                    End If
                                End If
                            End If

                            ' A close date shown as 9999-12-31, in either month-first or day-first
                            ' text, is displayed blank. Exit Try skips the remaining
                            ' column-specific cases, but the age formatting further down still
                            ' runs for this cell.
                            If cColumn.DataMember = "OPPORTUNITY ACTUAL_CLOSE_DATE" Then
                                If e.Row.Cells(cColumn).Text = "12/31/9999" Or e.Row.Cells(cColumn).Text = "31/12/9999" Then
                                    e.Row.Cells(cColumn).Text = ""
                                End If
                                Exit Try
                            End If
                            ' Activity details are matched without regard to case, while the other
                            ' DataMember checks here compare exact text.
                            If cColumn.DataMember.ToUpper = "ACTIVITY DETAILS" Then
                                e.Row.Cells(cColumn).Text = RTF.ConvertMEMOtoASC(GetActivity(e.Row).Details, Me.RTFTextBox)
                                Exit Try
                            End If
                            If cColumn.DataMember = "NOTE NOTE" Then
                                e.Row.Cells(cColumn).Text = RTF.ConvertMEMOtoASC(GetNote(e.Row).NoteText, Me.RTFTextBox)
                                Exit Try
                            End If
                            ' The inner Try swallows lookup failures, so the attachment cell keeps
                            ' its original text when the history cannot be loaded.
                            If cColumn.DataMember.ToUpper = "HISTORY Attachment".ToUpper Then
                                Try
                                    If cHistory Is Nothing Then cHistory = GetHistory(e.Row)
                                    If cHistory IsNot Nothing Then
                                        e.Row.Cells(cColumn).Text = cHistory.AttachmentDisplayName
                                    End If
                                Catch ex As Exception
                                    Dim cStop As String = ""
                                End Try
                                Exit Try
                            End If
                            If cColumn.DataMember = "HISTORY DETAILS" Then
                                Try
                                    If cHistory Is Nothing Then cHistory = GetHistory(e.Row)
                                    If cHistory IsNot Nothing Then
                                        e.Row.Cells(cColumn).Text = RTF.ConvertMEMOtoASC(cHistory.Details, Me.RTFTextBox)
                                    End If
                                Catch ex As Exception
                                    Dim cStop As String = ""
                                End Try
                                Exit Try
                            End If
                            ' The duration column is deliberately left untouched and skips the
                            ' contact handling below.
                            If cColumn.DataMember = "HISTORY DURATIONSTRING" Then
                                Exit Try
                            End If
                            ' The contact column is filled with comma-separated full names. The
                            ' loop stops after the sixth name, because iLimit reaches 6 and 6 > 5,
                            ' so at most six names are shown. Activity hosts leave the column as
                            ' loaded. Each case swallows its own errors and keeps the existing
                            ' text.
                            If cColumn.DataMember = "CONTACT CONTACT" Then
                                Select Case Me.HostTableName
                                    Case ACTData.ACTTableName.Activity

                                    Case ACTData.ACTTableName.Opportunity
                                        Try
                                            If cOpportunity Is Nothing Then cOpportunity = GetOpportunity(e.Row)
                                            Dim cContacts As Contacts.ContactList = cOpportunity.GetContacts(Nothing)
                                            If Not cContacts Is Nothing Then
                                                Dim iLimit As Integer = 0 '-- we don't care if there are 20 contacts attached
                                                Dim cValue As String = ""
                                                For Each cContact As Act.Framework.Contacts.Contact In cContacts
                                                    cValue += If(cValue.Length = 0, "", ", ") + cContact.FullName

                                                    iLimit += 1
                                                    If iLimit > 5 Then Exit For
                                                Next
                                                ' An empty contact list leaves the cell's loaded
                                                ' text in place instead of blanking it.
                                                If cContacts.Count > 0 Then
                                                    e.Row.Cells("CONTACT CONTACT").Text = cValue.ToString
                                                End If
                                            End If
                                        Catch ex As Exception

                                        End Try
                                    Case ACTData.ACTTableName.History
                                        Try
                                            If cHistory Is Nothing Then cHistory = GetHistory(e.Row)
                                            Dim cContacts As Contacts.ContactList = cHistory.ContactList
                                            If Not cContacts Is Nothing Then
                                                Dim iLimit As Integer = 0 '-- we don't care if there are 20 contacts attached
                                                Dim cValue As String = ""
                                                For Each cContact As Act.Framework.Contacts.Contact In cContacts
                                                    cValue += If(cValue.Length = 0, "", ", ") + cContact.FullName

                                                    iLimit += 1
                                                    If iLimit > 5 Then Exit For
                                                Next
                                                If cContacts.Count > 0 Then
                                                    e.Row.Cells("CONTACT CONTACT").Text = cValue.ToString
                                                End If
                                            End If
                                        Catch ex As Exception

                                        End Try

                                    Case ACTData.ACTTableName.Note
                                        Try
                                            If cNote Is Nothing Then cNote = GetNote(e.Row)
                                            Dim cContacts As Contacts.ContactList = cNote.ContactList
                                            If Not cContacts Is Nothing Then
                                                Dim iLimit As Integer = 0 '-- we don't care if there are 20 contacts attached
                                                Dim cValue As String = ""
                                                For Each cContact As Act.Framework.Contacts.Contact In cContacts
                                                    cValue += If(cValue.Length = 0, "", ", ") + cContact.FullName

                                                    iLimit += 1
                                                    If iLimit > 5 Then Exit For
                                                Next
                                                If cContacts.Count > 0 Then
                                                    e.Row.Cells("CONTACT CONTACT").Text = cValue.ToString
                                                End If
                                            End If
                                        Catch ex As Exception

                                        End Try
                                    ' Custom sub-entity rows look up their entity and its contacts
                                    ' directly, without the per-row cache used for the other
                                    ' entity kinds.
                                    Case ACTData.ACTTableName.CustomSub
                                        Try
                                            Dim cContacts As Contacts.ContactList
                                            Dim cCustomSubNote As CustomSubEntityGallanex
                                            cCustomSubNote = GetCustomSubEntity(e.Row)
                                            If Not cCustomSubNote Is Nothing Then
                                                cContacts = cCustomSubNote.GetContacts(Nothing)

                                                If Not cContacts Is Nothing Then
                                                    Dim iLimit As Integer = 0 '-- we don't care if there are 20 contacts attached
                                                    Dim cValue As String = ""
                                                    For Each cContact As Contact In cContacts
                                                        cValue += If(cValue.Length = 0, "", ", ") + cContact.FullName

                                                        iLimit += 1
                                                        If iLimit > 5 Then Exit For
                                                    Next
                                                    If cContacts.Count > 0 Then
                                                        e.Row.Cells("CONTACT CONTACT").Text = cValue.ToString
                                                    End If
                                                End If
                                            End If
                                        Catch ex As Exception

                                        End Try
                                End Select
                            End If
                        Catch ex As Exception
                            ' A failure in any special case is swallowed for that column only.
                            ' Formatting continues with the age step and then the next column.
                            Dim cStop As String = ""
                        End Try

                        ' Columns whose format string starts with "AGE:" display an age computed
                        ' from the cell's underlying Value. The letters after the colon select the
                        ' interval passed to CalculateAge: D, M, MD, Y, YM or YMD. DBNull values
                        ' and other format strings are left as they are.
                        If e.Row.Cells(cColumn).Value IsNot DBNull.Value Then
                            Select Case cColumn.FormatString
                                Case "AGE:D"
                                    e.Row.Cells(cColumn).Text = DateStrings.CalculateAge(e.Row.Cells(cColumn).Value, DateStrings.AgeInterval.Day, #1/1/1700#)
                                Case "AGE:M"
                                    e.Row.Cells(cColumn).Text = DateStrings.CalculateAge(e.Row.Cells(cColumn).Value, DateStrings.AgeInterval.Month, #1/1/1700#)
                                Case "AGE:MD"
                                    e.Row.Cells(cColumn).Text = DateStrings.CalculateAge(e.Row.Cells(cColumn).Value, DateStrings.AgeInterval.MonthDay, #1/1/1700#)
                                Case "AGE:Y"
                                    e.Row.Cells(cColumn).Text = DateStrings.CalculateAge(e.Row.Cells(cColumn).Value, DateStrings.AgeInterval.Year, #1/1/1700#)
                                Case "AGE:YM"
                                    e.Row.Cells(cColumn).Text = DateStrings.CalculateAge(e.Row.Cells(cColumn).Value, DateStrings.AgeInterval.YearMonth, #1/1/1700#)
                                Case "AGE:YMD"
                                    e.Row.Cells(cColumn).Text = DateStrings.CalculateAge(e.Row.Cells(cColumn).Value, DateStrings.AgeInterval.YearMonthDay, #1/1/1700#)
                            End Select
                        End If
                    End If
                Next

            End If
        Catch ex As Exception
            ' Any error outside the per-column handling stops formatting for the rest of the row
            ' and is logged under the control's name.
            LogError.Write(ex, Me.Name + ".GridEX_FormattingRow")
        End Try
    End Sub

#End Region

End Class
