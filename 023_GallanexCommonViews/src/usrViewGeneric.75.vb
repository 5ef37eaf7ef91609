' Keeps a generic grid view in step with the host application's current record and with the user's
' color rules. RefreshMath reads each grid column's aggregate total and writes it back into a
' field of the current contact, company, group or opportunity. The target record type comes from
' the host's active view name, and a record is saved only when the value changed. RefreshColors
' rebuilds row-format conditions from the color rules table, applies the enabled, complete ones to
' the grid, adds a cleared-activity condition for the activities table, and rebinds the rules
' panel. Both methods work on members shared across the partial class: the entity dataset, the
' grid control, the rules dataset and the two rule lists.
Imports System.Globalization
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ACTData
Imports Act.UI
Imports Act.Framework
Imports Act.Shared.Collections
Imports Act.Framework.Database
Imports Janus.Windows.GridEX
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#End Region

    ''' <summary>
    ''' Writes the grid's column totals back into the current record. A column takes part only if
    ''' its header tooltip names a field in square brackets. The total uses the column's own
    ''' aggregate function, and the record is updated only when its stored value differs, so
    ''' repeated refreshes don't save unchanged records. Only Single mode does any work; Unknown and
    ''' Multiple fall straight through.
    ''' </summary>
    Private Sub RefreshMath()
        Try
            ' Without the loaded entity items there is nothing to total, so the method leaves
            ' before touching any record.
            If oDSEntityItems Is Nothing = True Then Exit Sub
            If oDSEntityItems.Tables("EntityItems") Is Nothing = True Then Exit Sub

            Select Case EntityViewMode
                Case GallanexEnumorators.EntityViewMode.Unknown
                Case GallanexEnumorators.EntityViewMode.Single
                    ' Any exception not caught inside this loop ends it at the outer handler, so
                    ' columns after a failing one are not written on that pass.
                    For Each oColumn As Janus.Windows.GridEX.GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                        If oColumn.HeaderToolTip Is Nothing = False Then
                            If oColumn.HeaderToolTip <> String.Empty Then
                                Dim sColumnName As String = String.Empty

                                Try
                                    ' Takes the text between the first '[' and the first ']'. For
                                    ' 'Total [Amount]', '[' is at 6 and ']' at 13, so Substring(7,
                                    ' 6) gives 'Amount'. With no brackets the length is -1,
                                    ' Substring throws, and sColumnName stays empty. With only a
                                    ' ']' the start is 0 and the text before ']' is taken.
                                    sColumnName = oColumn.HeaderToolTip.Substring(oColumn.HeaderToolTip.IndexOf("[") + 1,
                                                                                   oColumn.HeaderToolTip.IndexOf("]") - (oColumn.HeaderToolTip.IndexOf("[") + 1))
                                Catch ex As Exception

                                End Try

                                ' A fresh, unset condition is what each GetTotal call below
                                ' receives as its filter.
                                Dim fltr As New GridEXFilterCondition
                                Dim bContacts As Boolean = False
                                Dim bCompanies As Boolean = False
                                Dim bGroups As Boolean = False
                                Dim bOpportunities As Boolean = False

                                ' Exactly one entity flag is set from the host's current view
                                ' name. Any view not listed is treated as a contact view, so its
                                ' totals go to the current contact.
                                Select Case Me.HostApplication.CurrentViewName
                                    Case "Act.UI.IContactListView", "Act.UI.IContactDetailView"
                                        bContacts = True
                                    Case "Act.UI.ICompanyListView", "Act.UI.ICompanyDetailView"
                                        bCompanies = True
                                    Case "Act.UI.IGroupDetailView", "Act.UI.IGroupListView"
                                        bGroups = True
                                    Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                                        bOpportunities = True
                                    Case Else
                                        bContacts = True
                                End Select

                                ' Only one of these four blocks runs per column: the one whose
                                ' flag was set above.
                                If bContacts Then
                                    ' The bracketed name is looked up as a contact field display
                                    ' name; when no field matches, fd is Nothing and the column is
                                    ' skipped.
                                    Dim fd As Act.Framework.Contacts.ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByDisplayName(Me.HostFramework, sColumnName)
                                    If Not fd Is Nothing Then
                                        Select Case fd.ACTFieldType
                                            Case FieldDataType.Currency
                                                ' Currency and Double fields take the total as a
                                                ' Decimal. Comparing first keeps Update from being
                                                ' called when the value is already stored.
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                If fd.GetValue(HostApplication.ApplicationState.CurrentContact) <> dTot Then
                                                    fd.SetValue(HostApplication.ApplicationState.CurrentContact, dTot)
                                                    ' Update saves the record right after each changed
                                                    ' field, so a view with several totalled columns may
                                                    ' save the same record once per changed column.
                                                    HostApplication.ApplicationState.CurrentContact.Update()
                                                End If
                                            Case FieldDataType.Double
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                If fd.GetValue(HostApplication.ApplicationState.CurrentContact) <> dTot Then
                                                    fd.SetValue(HostApplication.ApplicationState.CurrentContact, dTot)
                                                    HostApplication.ApplicationState.CurrentContact.Update()
                                                End If
                                            Case FieldDataType.Integer
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                ' Integer fields get the total through
                                                ' Convert.ToInt32, which rounds half to even: 2.5
                                                ' becomes 2 and 3.5 becomes 4. A total beyond Int32
                                                ' range throws into the outer handler.
                                                If fd.GetValue(HostApplication.ApplicationState.CurrentContact) <> Convert.ToInt32(dTot) Then
                                                    fd.SetValue(HostApplication.ApplicationState.CurrentContact, Convert.ToInt32(dTot))
                                                    HostApplication.ApplicationState.CurrentContact.Update()
                                                End If
                                            Case Else
                                                ' Any other field type stores the total as text. The
                                                ' first attempt formats it with the column's
                                                ' FormatString. If anything in that attempt throws,
                                                ' including the read, write or save, the plain
                                                ' ToString form is compared and written instead.
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                Try
                                                    If fd.GetValue(HostApplication.ApplicationState.CurrentContact) <> dTot.ToString(oColumn.FormatString) Then
                                                        fd.SetValue(HostApplication.ApplicationState.CurrentContact, dTot.ToString(oColumn.FormatString))
                                                        HostApplication.ApplicationState.CurrentContact.Update()
                                                    End If
                                                Catch ex As Exception
                                                    If fd.GetValue(HostApplication.ApplicationState.CurrentContact) <> dTot.ToString Then
                                                        fd.SetValue(HostApplication.ApplicationState.CurrentContact, dTot.ToString)
                                                        HostApplication.ApplicationState.CurrentContact.Update()
                                                    End If
                                                End Try
                                        End Select
                                    End If
                                End If

                                If bCompanies Then
                                    ' Same steps as the contact branch, aimed at the current
                                    ' company and looked up among company field display names.
                                    Dim fd As Act.Framework.Companies.CompanyFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByDisplayName(Me.HostFramework, sColumnName)
                                    If Not fd Is Nothing Then
                                        Select Case fd.ACTFieldType
                                            Case FieldDataType.Currency
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                If fd.GetValue(HostApplication.ApplicationState.CurrentCompany) <> dTot Then
                                                    fd.SetValue(HostApplication.ApplicationState.CurrentCompany, dTot)
                                                    HostApplication.ApplicationState.CurrentCompany.Update()
                                                End If
                                            Case FieldDataType.Double
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                If fd.GetValue(HostApplication.ApplicationState.CurrentCompany) <> dTot Then
                                                    fd.SetValue(HostApplication.ApplicationState.CurrentCompany, dTot)
                                                    HostApplication.ApplicationState.CurrentCompany.Update()
                                                End If
                                            Case FieldDataType.Integer
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                If fd.GetValue(HostApplication.ApplicationState.CurrentCompany) <> Convert.ToInt32(dTot) Then
                                                    fd.SetValue(HostApplication.ApplicationState.CurrentCompany, Convert.ToInt32(dTot))
                                                    HostApplication.ApplicationState.CurrentCompany.Update()
                                                End If
                                            Case Else
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                Try
                                                    If fd.GetValue(HostApplication.ApplicationState.CurrentCompany) <> dTot.ToString(oColumn.FormatString) Then
                                                        fd.SetValue(HostApplication.ApplicationState.CurrentCompany, dTot.ToString(oColumn.FormatString))
                                                        HostApplication.ApplicationState.CurrentCompany.Update()
                                                    End If
                                                Catch ex As Exception
                                                    If fd.GetValue(HostApplication.ApplicationState.CurrentCompany) <> dTot.ToString Then
                                                        fd.SetValue(HostApplication.ApplicationState.CurrentCompany, dTot.ToString)
                                                        HostApplication.ApplicationState.CurrentCompany.Update()
                                                    End If
                                                End Try
                                        End Select
                                    End If
                                End If

                                If bGroups Then
                                    ' Same steps again for the current group, using group field
                                    ' display names.
                                    Dim fd As Act.Framework.Groups.GroupFieldDescriptor = Classes.Groups.GetGroupFieldDescriptorByDisplayName(Me.HostFramework, sColumnName)
                                    If Not fd Is Nothing Then
                                        Select Case fd.ACTFieldType
                                            Case FieldDataType.Currency
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                If fd.GetValue(HostApplication.ApplicationState.CurrentGroup) <> dTot Then
                                                    fd.SetValue(HostApplication.ApplicationState.CurrentGroup, dTot)
                                                    HostApplication.ApplicationState.CurrentGroup.Update()
                                                End If
                                            Case FieldDataType.Double
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                If fd.GetValue(HostApplication.ApplicationState.CurrentGroup) <> dTot Then
                                                    fd.SetValue(HostApplication.ApplicationState.CurrentGroup, dTot)
                                                    HostApplication.ApplicationState.CurrentGroup.Update()
                                                End If
                                            Case FieldDataType.Integer
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                If fd.GetValue(HostApplication.ApplicationState.CurrentGroup) <> Convert.ToInt32(dTot) Then
                                                    fd.SetValue(HostApplication.ApplicationState.CurrentGroup, Convert.ToInt32(dTot))
                                                    HostApplication.ApplicationState.CurrentGroup.Update()
                                                End If
                                            Case Else
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                Try
                                                    If fd.GetValue(HostApplication.ApplicationState.CurrentGroup) <> dTot.ToString(oColumn.FormatString) Then
                                                        fd.SetValue(HostApplication.ApplicationState.CurrentGroup, dTot.ToString(oColumn.FormatString))
                                                        HostApplication.ApplicationState.CurrentGroup.Update()
                                                    End If
                                                Catch ex As Exception
                                                    If fd.GetValue(HostApplication.ApplicationState.CurrentGroup) <> dTot.ToString Then
                                                        fd.SetValue(HostApplication.ApplicationState.CurrentGroup, dTot.ToString)
                                                        HostApplication.ApplicationState.CurrentGroup.Update()
                                                    End If
                                                End Try
                                        End Select
                                    End If
                                End If

                                If bOpportunities Then
                                    ' Opportunity fields are found through a separate lookup that
                                    ' returns a mutable-entity descriptor; the type handling and
                                    ' write-back match the other branches.
                                    Dim fd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, sColumnName)
                                    If Not fd Is Nothing Then
                                        Select Case fd.ACTFieldType
                                            Case FieldDataType.Currency
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                If fd.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> dTot Then
                                                    fd.SetValue(HostApplication.ApplicationState.CurrentOpportunity, dTot)
                                                    HostApplication.ApplicationState.CurrentOpportunity.Update()
                                                End If
                                            Case FieldDataType.Double
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                If fd.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> dTot Then
                                                    fd.SetValue(HostApplication.ApplicationState.CurrentOpportunity, dTot)
                                                    HostApplication.ApplicationState.CurrentOpportunity.Update()
                                                End If
                                            Case FieldDataType.Integer
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                If fd.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> Convert.ToInt32(dTot) Then
                                                    fd.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Convert.ToInt32(dTot))
                                                    HostApplication.ApplicationState.CurrentOpportunity.Update()
                                                End If
                                            Case Else
                                                Dim dTot As Decimal = CDec(usrGridExGeneric.GridEX.GetTotal(oColumn, oColumn.AggregateFunction, fltr))
                                                Try
                                                    If fd.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> dTot.ToString(oColumn.FormatString) Then
                                                        fd.SetValue(HostApplication.ApplicationState.CurrentOpportunity, dTot.ToString(oColumn.FormatString))
                                                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                                                    End If
                                                Catch ex As Exception
                                                    If fd.GetValue(HostApplication.ApplicationState.CurrentOpportunity) <> dTot.ToString Then
                                                        fd.SetValue(HostApplication.ApplicationState.CurrentOpportunity, dTot.ToString)
                                                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                                                    End If
                                                End Try
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                    Next

                ' Multiple mode, like Unknown, leaves every record untouched.
                Case GallanexEnumorators.EntityViewMode.Multiple
            End Select

        Catch ex As Act.Framework.PermissionDeniedException
            ' A denied write is shown to the user rather than logged, and it also stops the
            ' remaining columns.
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            ' Any other failure is logged under the method name, and the refresh ends quietly.
            LogError.Write(ex, "RefreshMath")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the color rules and reapplies them. Each rules table row becomes one format
    ''' condition, added to both AryColorRules (for the grid) and AryColorRulesPanel (for the rules
    ''' panel), so the two lists share the same condition objects. The grid receives only enabled
    ''' conditions that have a Value1 and a column. The panel is rebound to every condition that
    ''' could be built.
    ''' </summary>
    Private Sub RefreshColors(ByVal ColorFilename As String, ByVal lUpdateSchedule As Boolean)
        Try

            ' The rules are loaded from the file named by PreferencesEntity.ColorRulesFileName,
            ' and dsColorsRule is read right after this call.
            LoadXMLFile_ColorRules(PreferencesEntity.ColorRulesFileName)

            ' Fresh lists on each call keep rules from an earlier refresh from piling up. If the
            ' load above throws, these lines never run, and the panel is later rebound to the
            ' earlier list.
            AryColorRules = New ArrayList
            AryColorRulesPanel = New ArrayList

            ' A rule that can't be turned into a condition is switched off in its row and skipped,
            ' so one bad row doesn't stop the rest.
            For Each dataRow As DataRow In dsColorsRule.Tables("Rules").Rows
                Try
                    Dim oColor As GridExFunctions.myGridEXFormatCondition
                    oColor = GridExFunctions.GridExBaseCon(usrGridExGeneric.GridEX, dataRow, 0)
                    AryColorRules.Add(oColor)
                    AryColorRulesPanel.Add(oColor)
                Catch ex As Exception

                    'Find the Rule and change to disabled
                    dataRow.Item("isEnabled") = False
                    ' AcceptChanges marks the disabled row as unchanged, so the edit is not left
                    ' pending as a row modification in the dataset.
                    dataRow.AcceptChanges()

                    LogError.Write(ex, "AryColorRules.Add")
                End Try
            Next

            Dim oComp As CompareInfo = CultureInfo.InvariantCulture.CompareInfo
            Dim colSort As New Sorting.ColumnKeySort(oComp, CompareOptions.StringSort)
            ' Sorting with ColumnKeySort on the invariant culture's comparer and string-sort
            ' options keeps the order the same whatever the user's culture.
            AryColorRules.Sort(colSort)
            '
            Dim oCompPanel As CompareInfo = CultureInfo.InvariantCulture.CompareInfo
            Dim colSortPanel As New Sorting.ColumnKeySort(oComp, CompareOptions.StringSort)
            ' The panel list is sorted by the same invariant comparer, so it shows the rules in
            ' the grid list's order.
            AryColorRulesPanel.Sort(colSortPanel)
            '
            If usrGridExGeneric.GridEX.RootTable IsNot Nothing Then
                ' Existing conditions are cleared first; without this, each refresh would add
                ' another copy of every rule.
                usrGridExGeneric.GridEX.RootTable.FormatConditions.Clear()

                For Each oColor As GridExFunctions.myGridEXFormatCondition In AryColorRules
                    Try
                        ' Disabled rules, including any switched off above, stay in the panel list
                        ' but are not applied to the grid.
                        If CType(oColor, Janus.Windows.GridEX.GridEXFormatCondition).Enabled = True Then

                            ' A rule whose Value1 is Nothing is skipped here and never reaches the
                            ' grid.
                            If CType(oColor, Janus.Windows.GridEX.GridEXFormatCondition).Value1 IsNot Nothing Then

                                ' Every rule, an IsNull rule with its blank Value1 too, goes on
                                ' to the column check.
                                If Not (CType(oColor, Janus.Windows.GridEX.GridEXFormatCondition).Column Is Nothing) Then
                                    ' The rule's column is set to compare on the underlying cell
                                    ' value rather than the displayed text.
                                    CType(oColor, Janus.Windows.GridEX.GridEXFormatCondition).Column.CompareTarget = ColumnCompareTarget.Value

                                    usrGridExGeneric.GridEX.RootTable.FormatConditions.Add(CType(oColor, Janus.Windows.GridEX.GridEXFormatCondition))
                                End If
                            End If
                        End If

                    Catch Ex As Exception
                        ' Errors are told apart by their exact message text. Those two messages
                        ' are dropped and any other is logged; either way the loop moves on to the
                        ' next rule.
                        Dim Msg = Ex.Message
                        If Msg = "Value does not fall within the expected range." Then
                            'do nothing
                        ElseIf Ex.Message = "Collection was modified; enumeration operation may not execute." Then
                            'do nothing
                        Else
                            LogError.Write(Ex, "GridExBindArray:oDSFilesColors")
                        End If
                    End Try

                Next
            End If

            ' Table-specific conditions are added after the rule conditions, so they come last in
            ' FormatConditions.
            Select Case HostTableName
                Case ACTTableName.Activities
                    Try

                        ' The cleared column is created when the grid lacks it, so the cleared
                        ' condition has a column to test. If RootTable is Nothing, this throws and
                        ' is logged below.
                        If usrGridExGeneric.GridEX.RootTable.Columns("ACTIVITY IsCleared") Is Nothing = True Then
                            GridExFunctions.GridExColumnCreate(usrGridExGeneric.GridEX, FieldDataType.Text, "ACTIVITY", "IsCleared", "IsCleared", "Cleared", True)
                        End If

                        ' Made visible on each refresh, whether or not it was just created.
                        usrGridExGeneric.GridEX.RootTable.Columns("ACTIVITY IsCleared").Visible = True

                        Dim oClearedColumn As Janus.Windows.GridEX.GridEXColumn = usrGridExGeneric.GridEX.RootTable.Columns("ACTIVITY IsCleared")
                        ' The user's Scheduling/ClearingActivities preference string is passed
                        ' unchanged to GridExBaseConCleared, which builds the condition for the
                        ' cleared column.
                        Dim sValue As String = HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities")
                        ' This column compares on its displayed text, unlike the rule columns set
                        ' to Value above.
                        oClearedColumn.CompareTarget = ColumnCompareTarget.Text
                        usrGridExGeneric.GridEX.RootTable.FormatConditions.Add(GridExFunctions.GridExBaseConCleared(usrGridExGeneric.GridEX, sValue, oClearedColumn))

                    Catch ex As Exception
                        LogError.Write(ex, "ACTIVITY IsCleared ")
                    End Try

                ' Outlook e-mail and every other table get no extra condition.
                Case ACTTableName.OutlookEmail

            End Select

        Catch ex As Exception
            ' A collection-modified error is dropped silently; any other is logged with the
            ' filename passed in.
            If ex.Message = "Collection was modified; enumeration operation may not execute." Then
                'Don't write an error
            Else
                LogError.Write(ex, "BindColorsGridEx : " & ColorFilename)
            End If
        End Try

        ' Runs after the Try block, so the panel is rebound even when the refresh failed part way.
        GridEX_ColorRules.SetDataBinding(AryColorRulesPanel, "")

    End Sub

End Class
