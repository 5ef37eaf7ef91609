' Handles the color-rules grid of a generic view control, and copies grid column totals into
' fields of the host application's current record. Rule rows take their checkbox from each rule's
' Enabled flag and their style from its FormatStyle. Ticking a row writes isEnabled into the Rules
' table of dsColorsRule and saves that table to the preferences XML file. It then refreshes the
' list and colors, or only sets NeedToRefreshAfterSelectingMultiples while Ctrl or Shift is held.
' RefreshMath works only in Grid view mode: it writes each bracket-tagged column's aggregate into
' the matching field of the current contact, company, group or opportunity, chosen by the host's
' current view name.
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Interfaces
Imports Act.UI.DBHelpers
Imports Act.UI.Helpers
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Toolkit
Imports Janus.Windows.UI.CommandBars

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Public Declarations "
#End Region
#Region " Private Declarations "

#End Region

#Region " Colors "
    ''' <summary>
    ''' Only a right-click over the rule rows opens the menu. Clicks that hit the column header or
    ''' the group-by box return early, so the menu never appears there.
    ''' </summary>
    Private Sub GridEX_ColorRules_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_ColorRules.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim ht As GridArea = GridEX_ColorRules.HitTest(e.X, e.Y)
            If ht = Janus.Windows.GridEX.GridArea.ColumnHeader Then
                Exit Sub
            End If
            If ht = Janus.Windows.GridEX.GridArea.GroupByBox Then
                Exit Sub
            End If

            ' Item states are set on every right-click rather than once, so the menu opened from
            ' this grid always shows select-all, select-none and refresh enabled and the teams
            ' item hidden.
            mnuSelectAll.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectNone.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectorRefresh.Enabled = Janus.Windows.UI.InheritableBoolean.True
            mnuSelectTeams.Visible = Janus.Windows.UI.InheritableBoolean.False


            ' Each item's Tag is set to this grid's name before Show, so the name is already on
            ' the items when one of them is clicked.
            mnuSelectAll.Tag = "GridEX_ColorRules"
            mnuSelectNone.Tag = "GridEX_ColorRules"
            mnuSelectorRefresh.Tag = "GridEX_ColorRules"
            ContextMenuPanelGeneric.Show(Me)
        End If
    End Sub

    Private Sub GridEX_ColorRules_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX_ColorRules.DoubleClick
        ' Passes the name TabColorRules to OpenDesigner. No hit test is made, so a double-click
        ' anywhere on the grid lands here.
        OpenDesigner("TabColorRules")
    End Sub

    ''' <summary>
    ''' Reacts only to edits in the selector (checkbox) column and ignores other columns. Both the
    ''' checked state and the rule key are read from the current row, so the edited row must be the
    ''' current one.
    ''' </summary>
    Private Sub GridEX_ColorRules_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX_ColorRules.CellValueChanged
        Try
            If e.Column.ActAsSelector Then
                Dim isChecked As Boolean = False
                isChecked = GridEX_ColorRules.GetRow.IsChecked
                Dim selectedRule As String = GridEX_ColorRules.GetRow.DataRow.Key
                ' Every row in the Rules table whose Key equals the selected key gets the new
                ' isEnabled value, so duplicate keys are switched together. When no row matches,
                ' nothing changes, but the file is still rewritten.
                For Each row As DataRow In dsColorsRule.Tables("Rules").Rows
                    If row("Key") = selectedRule Then
                        row("isEnabled") = isChecked
                    End If
                Next
                ' The whole data set is written with its schema, so column types survive a reload.
                ' If the write throws, control jumps to the catch and the refresh below is
                ' skipped.
                dsColorsRule.WriteXml(PreferencesEntity.ColorRulesFileName, System.Data.XmlWriteMode.WriteSchema)
                ' Each test compares ModifierKeys to a single key exactly. Ctrl alone or Shift
                ' alone defers the refresh, while no modifier, or Ctrl and Shift together,
                ' refreshes at once. Example: ticking three rules with Ctrl held saves the file
                ' three times, refreshes none and leaves the flag set.
                If Not ModifierKeys = Keys.Control And Not ModifierKeys = Keys.Shift Then
                    RefreshList()
                    ' RefreshColors is given the same file name the data set was just saved to,
                    ' and runs after RefreshList.
                    RefreshColors(PreferencesEntity.ColorRulesFileName, True)
                Else
                    NeedToRefreshAfterSelectingMultiples = True
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and not rethrown, so a failed toggle gives the user no message.
            LogError.Write(ex, "GridEX_ColorRules_CellValueChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Only record rows are styled, so group and total rows keep the grid's default style. The
    ''' row's DataRow must be a myGridEXFormatCondition; otherwise the cast fails, the error is
    ''' logged and that row gets no rule style.
    ''' </summary>
    Private Sub GridEX_ColorRules_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_ColorRules.FormattingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim row As GridExFunctions.myGridEXFormatCondition = e.Row.DataRow
                ' A new GridEXFormatStyle is built from the rule's FormatStyle each time a row is
                ' formatted, so each rule row shows its own formatting.
                e.Row.RowStyle = New Janus.Windows.GridEX.GridEXFormatStyle(row.FormatStyle)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GridEX_ColorRules_FormattingRow")
        End Try
    End Sub

    Private Sub GridEX_ColorRules_LoadingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX_ColorRules.LoadingRow
        Try
            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then
                Dim row As GridExFunctions.myGridEXFormatCondition = e.Row.DataRow
                ' As rows load, each checkbox takes the rule's Enabled flag. This is the
                ' counterpart of CellValueChanged, which saves ticks back to the file.
                e.Row.IsChecked = row.Enabled
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_ColorRules_LoadingRow")
        End Try
    End Sub
#End Region

#Region " Math "
    ''' <summary>
    ''' Pushes grid column totals into fields of the current host record, one column at a time.
    ''' </summary>
    Private Sub RefreshMath()
        Try
            ' Without the data set or its EntityItems table there is nothing to total, so the
            ' method exits quietly.
            If Me.oDSEntityItems Is Nothing Then Exit Sub
            If Me.oDSEntityItems.Tables("EntityItems") Is Nothing Then Exit Sub

            ' Classic mode exits at once, and any mode other than Classic or Grid matches no
            ' branch. Only Grid mode reaches the column loop.
            Select Case EntityViewMode
                Case GallanexEnumorators.EntityViewMode.Classic
                    Exit Sub
                Case GallanexEnumorators.EntityViewMode.Grid
                    For Each col As Janus.Windows.GridEX.GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                        ' Only columns with a non-empty header tooltip take part, because the
                        ' tooltip is where the target field name is kept.
                        If Not col.HeaderToolTip Is Nothing Then
                            If Not col.HeaderToolTip = String.Empty Then
                                Dim fieldName As String = String.Empty
                                Try
                                    ' Takes the text between the first [ and the first ]. Example:
                                    ' in 'Total of [Amount]' the [ is at 9 and the ] at 16, so
                                    ' Substring(10, 6) gives Amount. With no ] the length goes
                                    ' negative, the exception is swallowed and fieldName stays
                                    ' empty. With a ] but no [ the start is 0, so 'Amount]' also
                                    ' yields Amount.
                                    fieldName = col.HeaderToolTip.Substring(col.HeaderToolTip.IndexOf("[") + 1, col.HeaderToolTip.IndexOf("]") - (col.HeaderToolTip.IndexOf("[") + 1))
                                Catch ex As Exception
                                End Try
                                ' This unset filter condition is passed to every GetTotal call
                                ' made for the column.
                                Dim fcCol As Janus.Windows.GridEX.GridEXFilterCondition = New Janus.Windows.GridEX.GridEXFilterCondition
                                Dim isContact As Boolean = False
                                Dim isCompany As Boolean = False
                                Dim isGroup As Boolean = False
                                Dim isOpportunity As Boolean = False
                                ' The host's current view name sets exactly one entity flag per
                                ' column. Any view name not listed falls back to contacts.
                                Select Case Me.HostApplication.CurrentViewName
                                    Case "Act.UI.IContactListView"
                                        isContact = True
                                    Case "Act.UI.IContactDetailView"
                                        isContact = True
                                    Case "Act.UI.ICompanyListView"
                                        isCompany = True
                                    Case "Act.UI.ICompanyDetailView"
                                        isCompany = True
                                    Case "Act.UI.IGroupDetailView"
                                        isGroup = True
                                    Case "Act.UI.IGroupListView"
                                        isGroup = True
                                    Case "Act.UI.IOpportunityDetailView"
                                        isOpportunity = True
                                    Case "Act.UI.IOpportunityView"
                                        isOpportunity = True
                                    Case Else
                                        isContact = True
                                End Select

                                If isContact Then
                                    ' Matches the bracketed name to a contact field by display
                                    ' name. When none matches, the column is skipped.
                                    Dim t As Act.Framework.Contacts.ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, fieldName)
                                    If Not t Is Nothing Then
                                        ' The field's type decides the value written: Currency and
                                        ' Decimal take the Decimal total as is, Integer takes a
                                        ' rounded Int32, and every other type takes text. Each
                                        ' branch compares with the stored value first and calls
                                        ' Update only on a change, so an unchanged total causes no
                                        ' save. Several changed columns mean one Update per
                                        ' column.
                                        Select Case t.ACTFieldType
                                            Case FieldDataType.Currency
                                                ' GetTotal applies the column's own
                                                ' AggregateFunction, so a Sum column writes its sum
                                                ' and a Count column its count.
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                If t.GetValue(HostApplication.ApplicationState.CurrentContact) <> myVal1 Then
                                                    t.SetValue(HostApplication.ApplicationState.CurrentContact, myVal1)
                                                    HostApplication.ApplicationState.CurrentContact.Update()
                                                End If
                                            Case FieldDataType.Decimal
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                If t.GetValue(HostApplication.ApplicationState.CurrentContact) <> myVal1 Then
                                                    t.SetValue(HostApplication.ApplicationState.CurrentContact, myVal1)
                                                    HostApplication.ApplicationState.CurrentContact.Update()
                                                End If
                                            Case FieldDataType.Integer
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                ' Convert.ToInt32 rounds half to even, so a total of
                                                ' 2.5 is stored as 2 and 3.5 as 4. A total beyond
                                                ' the Int32 range throws; the outer handler logs it,
                                                ' and the remaining columns are not processed.
                                                If t.GetValue(HostApplication.ApplicationState.CurrentContact) <> Convert.ToInt32(myVal1) Then
                                                    t.SetValue(HostApplication.ApplicationState.CurrentContact, Convert.ToInt32(myVal1))
                                                    HostApplication.ApplicationState.CurrentContact.Update()
                                                End If
                                            Case Else
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                Try
                                                    ' Other field types receive the total as text in the
                                                    ' column's FormatString. If formatting, comparing or
                                                    ' setting throws, the plain ToString text is tried
                                                    ' instead. Example: 1234.5 with format N2 gives
                                                    ' 1,234.50 under an English culture, or 1234.5 on
                                                    ' the fallback path.
                                                    If t.GetValue(HostApplication.ApplicationState.CurrentContact) <> myVal1.ToString(col.FormatString) Then
                                                        t.SetValue(HostApplication.ApplicationState.CurrentContact, myVal1.ToString(col.FormatString))
                                                        HostApplication.ApplicationState.CurrentContact.Update()
                                                    End If
                                                Catch ex As Exception
                                                    If t.GetValue(HostApplication.ApplicationState.CurrentContact) <> myVal1.ToString Then
                                                        t.SetValue(HostApplication.ApplicationState.CurrentContact, myVal1.ToString)
                                                        HostApplication.ApplicationState.CurrentContact.Update()
                                                    End If
                                                End Try
                                        End Select
                                    End If
                                End If

                                If isCompany Then
                                    ' Follows the same steps as the contact branch, but looks the
                                    ' field up among company fields and writes to the host's
                                    ' CurrentCompany.
                                    Dim t As Act.Framework.Companies.CompanyFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByDisplayName(HostFramework, fieldName)
                                    If Not t Is Nothing Then
                                        Select Case t.ACTFieldType
                                            Case FieldDataType.Currency
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                If t.GetValue(HostApplication.ApplicationState.CurrentCompany) <> myVal1 Then
                                                    t.SetValue(HostApplication.ApplicationState.CurrentCompany, myVal1)
                                                    HostApplication.ApplicationState.CurrentCompany.Update()
                                                End If
                                            Case FieldDataType.Decimal
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                If t.GetValue(HostApplication.ApplicationState.CurrentCompany) <> myVal1 Then
                                                    t.SetValue(HostApplication.ApplicationState.CurrentCompany, myVal1)
                                                    HostApplication.ApplicationState.CurrentCompany.Update()
                                                End If
                                            Case FieldDataType.Integer
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                If t.GetValue(HostApplication.ApplicationState.CurrentCompany) <> Convert.ToInt32(myVal1) Then
                                                    t.SetValue(HostApplication.ApplicationState.CurrentCompany, Convert.ToInt32(myVal1))
                                                    HostApplication.ApplicationState.CurrentCompany.Update()
                                                End If
                                            Case Else
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                Try
                                                    If t.GetValue(HostApplication.ApplicationState.CurrentCompany) <> myVal1.ToString(col.FormatString) Then
                                                        t.SetValue(HostApplication.ApplicationState.CurrentCompany, myVal1.ToString(col.FormatString))
                                                        HostApplication.ApplicationState.CurrentCompany.Update()
                                                    End If
                                                Catch ex As Exception
                                                    If t.GetValue(HostApplication.ApplicationState.CurrentCompany) <> myVal1.ToString Then
                                                        t.SetValue(HostApplication.ApplicationState.CurrentCompany, myVal1.ToString)
                                                        HostApplication.ApplicationState.CurrentCompany.Update()
                                                    End If
                                                End Try
                                        End Select
                                    End If
                                End If

                                If isGroup Then
                                    ' Follows the same steps as the contact branch, but looks the
                                    ' field up among group fields and writes to the host's
                                    ' CurrentGroup.
                                    Dim t As Act.Framework.Groups.GroupFieldDescriptor = Classes.Groups.GetGroupFieldDescriptorByDisplayName(HostFramework, fieldName)
                                    If Not t Is Nothing Then
                                        Select Case t.ACTFieldType
                                            Case FieldDataType.Currency
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                If t.GetValue(HostApplication.ApplicationState.CurrentGroup) <> myVal1 Then
                                                    t.SetValue(HostApplication.ApplicationState.CurrentGroup, myVal1)
                                                    HostApplication.ApplicationState.CurrentGroup.Update()
                                                End If
                                            Case FieldDataType.Decimal
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                If t.GetValue(HostApplication.ApplicationState.CurrentGroup) <> myVal1 Then
                                                    t.SetValue(HostApplication.ApplicationState.CurrentGroup, myVal1)
                                                    HostApplication.ApplicationState.CurrentGroup.Update()
                                                End If
                                            Case FieldDataType.Integer
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                If t.GetValue(HostApplication.ApplicationState.CurrentGroup) <> Convert.ToInt32(myVal1) Then
                                                    t.SetValue(HostApplication.ApplicationState.CurrentGroup, Convert.ToInt32(myVal1))
                                                    HostApplication.ApplicationState.CurrentGroup.Update()
                                                End If
                                            Case Else
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                Try
                                                    If t.GetValue(HostApplication.ApplicationState.CurrentGroup) <> myVal1.ToString(col.FormatString) Then
                                                        t.SetValue(HostApplication.ApplicationState.CurrentGroup, myVal1.ToString(col.FormatString))
                                                        HostApplication.ApplicationState.CurrentGroup.Update()
                                                    End If
                                                Catch ex As Exception
                                                    If t.GetValue(HostApplication.ApplicationState.CurrentGroup) <> myVal1.ToString Then
                                                        t.SetValue(HostApplication.ApplicationState.CurrentGroup, myVal1.ToString)
                                                        HostApplication.ApplicationState.CurrentGroup.Update()
                                                    End If
                                                End Try
                                        End Select
                                    End If
                                End If

                                If isOpportunity Then
                                    ' Finds opportunity fields with
                                    ' GetOpportunityFieldDescriptorByANYMutable and writes to
                                    ' CurrentOpportunity, otherwise following the contact branch.
                                    Dim t As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, fieldName)
                                    If Not t Is Nothing Then
                                        Select Case t.ACTFieldType
                                            Case FieldDataType.Currency
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                If t.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> myVal1 Then
                                                    t.SetValue(HostApplication.ApplicationState.CurrentOpportunity, myVal1)
                                                    HostApplication.ApplicationState.CurrentOpportunity.Update()
                                                End If
                                            Case FieldDataType.Decimal
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                If t.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> myVal1 Then
                                                    t.SetValue(HostApplication.ApplicationState.CurrentOpportunity, myVal1)
                                                    HostApplication.ApplicationState.CurrentOpportunity.Update()
                                                End If
                                            Case FieldDataType.Integer
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                If t.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> Convert.ToInt32(myVal1) Then
                                                    t.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Convert.ToInt32(myVal1))
                                                    HostApplication.ApplicationState.CurrentOpportunity.Update()
                                                End If
                                            Case Else
                                                Dim myVal1 As Decimal = usrGridExGeneric.GridEX.GetTotal(col, col.AggregateFunction, fcCol)
                                                Try
                                                    If t.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> myVal1.ToString(col.FormatString) Then
                                                        t.SetValue(HostApplication.ApplicationState.CurrentOpportunity, myVal1.ToString(col.FormatString))
                                                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                                                    End If
                                                Catch ex As Exception
                                                    If t.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> myVal1.ToString Then
                                                        t.SetValue(HostApplication.ApplicationState.CurrentOpportunity, myVal1.ToString)
                                                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                                                    End If
                                                End Try
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                    Next

            End Select
        Catch ex As Act.Framework.PermissionDeniedException
            ' A permission error is shown to the user rather than logged. One handler wraps the
            ' whole loop, so this or any other error stops the remaining columns, though Update
            ' calls made for earlier columns have already run.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Catch ex As Exception
            ' Any other failure is only logged, so the user is not told that some columns were
            ' left unwritten.
            LogError.Write(ex, "RefreshMath")
        End Try
    End Sub
#End Region

End Class
