' Fills the filter combo boxes of a user control with choices that depend on HostTableName, then
' restores each box's selection from PreferencesEntity under keys built from EntityName. Choices
' come from ACT framework field descriptors (fields with a pick list, or fields of a date or time
' type), from fixed lists for some tables, or from EntityManager for any other table name. The
' second pick-list box is filled by copying the first box, so LoadPreferencesCustomPickList_1 must
' run before LoadPreferencesCustomPickList_2. Each box's SelectedIndexChanged handler is removed
' while its selection is restored and added back afterwards. Every method catches its own
' exceptions and logs them instead of rethrowing.
Imports Gallanex.Common.Classes.ACTData

Imports Act.Framework
Imports Act.Framework.ACTBus
Imports Act.Framework.Activities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups

Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities

Imports Janus.Windows.FilterEditor

Partial Public Class usrViewGeneric

    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Builds the first pick-list choice list, with one entry for each field of the host table that
    ''' has a pick list, plus fixed entries for some tables. It then selects the entry whose Text
    ''' matches the saved preference, and otherwise falls back to the first entry.
    ''' </summary>
    Private Sub LoadPreferencesCustomPickList_1()

        Try

            ' Clearing first means repeated calls rebuild the list rather than appending
            ' duplicates.
            cboFilterPickLists1.Items.Clear()
            cboFilterPickLists1.DisplayMember = "Name"
            cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("", "<none>"))


            If HostFramework.IsLoggedOn = True Then

                Select Case HostTableName

                    Case ACTTableName.Companies, ACTTableName.Company

                        For Each DBField As CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors()
                            ' GetPickList is called twice for each qualifying field, once to test
                            ' for a pick list and once to read its Name; fields without a pick
                            ' list are left out.
                            If HostFramework.PickLists.GetPickList(DBField) IsNot Nothing Then
                                ' On a String, the VB comparison "= Nothing" is also true for "",
                                ' so an empty DisplayName falls back to Alias just as a missing
                                ' one does. IIf evaluates both arguments before choosing.
                                cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(HostFramework.PickLists.GetPickList(DBField).Name, IIf(DBField.DisplayName = Nothing, DBField.Alias, DBField.DisplayName)))
                            End If
                        Next

                    Case ACTTableName.Contacts, ACTTableName.Contact
                        For Each DBField As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors()
                            If HostFramework.PickLists.GetPickList(DBField) IsNot Nothing Then
                                cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(HostFramework.PickLists.GetPickList(DBField).Name, IIf(DBField.DisplayName = Nothing, DBField.Alias, DBField.DisplayName)))
                            End If
                        Next

                    ' Users reads the contact field descriptors, so it lists the same pick-list
                    ' fields as the Contacts case.
                    Case ACTTableName.Users
                        For Each DBField As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors()
                            If HostFramework.PickLists.GetPickList(DBField) IsNot Nothing Then
                                cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(HostFramework.PickLists.GetPickList(DBField).Name, IIf(DBField.DisplayName = Nothing, DBField.Alias, DBField.DisplayName)))
                            End If
                        Next

                    Case ACTTableName.Groups, ACTTableName.Group
                        For Each DBField As GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors()
                            If HostFramework.PickLists.GetPickList(DBField) IsNot Nothing Then
                                cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(HostFramework.PickLists.GetPickList(DBField).Name, IIf(DBField.DisplayName = Nothing, DBField.Alias, DBField.DisplayName)))
                            End If
                        Next

                    ' Activities gets two fixed entries first. Custom activity fields are added
                    ' only when EntityManagerExtended is set; otherwise just the two fixed entries
                    ' appear.
                    Case ACTTableName.Activities

                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("ACTIVITY ACTIVITY_TYPE", "Activity Types"))
                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("ACTIVITY PRIORITY", "Activity Priorities"))

                        If EntityManagerExtended IsNot Nothing Then
                            For Each DBField As CustomEntityFieldDescriptor In EntityManagerExtended.GetFieldDescriptors
                                If HostFramework.PickLists.GetPickList(DBField) IsNot Nothing Then
                                    cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(HostFramework.PickLists.GetPickList(DBField).Name, IIf(DBField.DisplayName = Nothing, DBField.Alias, DBField.DisplayName)))
                                End If
                            Next
                        End If

                    ' The three fixed opportunity entries are listed ahead of the opportunity
                    ' fields that carry a pick list.
                    Case ACTTableName.Opportunities, ACTTableName.Opportunity

                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("OPPORTUNITY STATUS", "Status"))
                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("OPPORTUNITY STAGE", "Stage"))
                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("OPPORTUNITY PROCESS", "Process"))

                        For Each DBField As MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors()
                            If HostFramework.PickLists.GetPickList(DBField) IsNot Nothing Then
                                cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(HostFramework.PickLists.GetPickList(DBField).Name, IIf(DBField.DisplayName = Nothing, DBField.Alias, DBField.DisplayName)))
                            End If
                        Next

                    ' Attachments and Notes get the same five fixed entries, with value and text
                    ' identical, and no framework lookup.
                    Case ACTTableName.Attachments

                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("Created By", "Created By"))
                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("Edited By", "Edited By"))
                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("Has Attachments", "Has Attachments"))
                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("Private", "Private"))
                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("Types", "Types"))

                    Case ACTTableName.Notes
                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("Created By", "Created By"))
                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("Edited By", "Edited By"))
                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("Has Attachments", "Has Attachments"))
                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("Private", "Private"))
                        cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("Types", "Types"))

                    ' Any table name not matched above is read through EntityManager's field
                    ' descriptors. Unlike the Activities branch, this branch has no Nothing check.
                    Case Else
                        ' ACTTableName.CustomEntities
                        For Each DBField As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors
                            If HostFramework.PickLists.GetPickList(DBField) IsNot Nothing Then
                                cboFilterPickLists1.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(HostFramework.PickLists.GetPickList(DBField).Name, IIf(DBField.DisplayName = Nothing, DBField.Alias, DBField.DisplayName)))
                            End If
                        Next

                End Select

            End If

            cboFilterPickLists1.Sorted = True

            ' Detached so that setting the restored selection below does not run the change
            ' handler.
            RemoveHandler cboFilterPickLists1.SelectedIndexChanged, AddressOf Me.cboFilterPickLists1_SelectedIndexChanged

            ' With an EntityName of "Contact", the key read here would be
            ' "Contact.Filter.CurrentCustom1FieldName".
            Dim PickListCode As String = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName")

            For Each MyObjectName As Utilities.Objects.ObjectNamed In cboFilterPickLists1.Items
                ' The saved value is compared case-insensitively with each item's Text, so a
                ' stored "status" selects the item whose Text is "Status".
                If MyObjectName.Text.ToString.ToUpper = PickListCode.ToUpper Then
                    cboFilterPickLists1.SelectedItem = MyObjectName
                    Exit For
                End If
            Next

            If cboFilterPickLists1.Items.Count = 1 Then
                cboFilterPickLists1.SelectedIndex = 0
            ElseIf cboFilterPickLists1.SelectedIndex = -1 Then
                ' No item matched the saved value, which includes an empty one. The first sorted
                ' entry is selected and the stored preference is reset to "", so a stale name is
                ' not looked up again.
                cboFilterPickLists1.SelectedIndex = 0
                PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName", "")
            End If


            ' Reattached only after the restore, so later selection changes reach the handler
            ' again.
            AddHandler cboFilterPickLists1.SelectedIndexChanged, AddressOf Me.cboFilterPickLists1_SelectedIndexChanged

        Catch ex As Exception
            ' The error is logged and swallowed, leaving the box with whatever items and selection
            ' it had when the exception occurred.
            Utilities.LogError.Write(ex, "LoadPreferencesCustomPickList1")
        End Try


    End Sub

    ''' <summary>
    ''' Gives the second pick-list box the same choices as the first, then restores its own saved
    ''' selection under a separate preference key, following the same fallback rules.
    ''' </summary>
    Private Sub LoadPreferencesCustomPickList_2()

        Try

            cboFilterPickLists2.Items.Clear()
            cboFilterPickLists2.DisplayMember = "Name"

            'copy 1 into 2
            For Each MyObjectName As Utilities.Objects.ObjectNamed In cboFilterPickLists1.Items
                ' No framework lookups happen here. The list is exactly the first box's current
                ' items, so it is empty or stale unless LoadPreferencesCustomPickList_1 has
                ' already run.
                cboFilterPickLists2.Items.Add(MyObjectName)
            Next


            ' The items already arrive in the first box's sorted order; setting Sorted also keeps
            ' later additions ordered.
            cboFilterPickLists2.Sorted = True

            RemoveHandler cboFilterPickLists2.SelectedIndexChanged, AddressOf Me.cboFilterPickLists2_SelectedIndexChanged

            ' This key differs from the first box's only in "Custom2", so the two boxes keep
            ' independent choices over the same list.
            Dim PickListCode As String = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName")

            For Each MyObjectName As Utilities.Objects.ObjectNamed In cboFilterPickLists2.Items
                If MyObjectName.Text.ToString.ToUpper = PickListCode.ToUpper Then
                    cboFilterPickLists2.SelectedItem = MyObjectName
                    Exit For
                End If
            Next

            If cboFilterPickLists2.Items.Count = 1 Then
                cboFilterPickLists2.SelectedIndex = 0
            ElseIf cboFilterPickLists2.SelectedIndex = -1 Then
                cboFilterPickLists2.SelectedIndex = 0
                PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName", "")
            End If


            ' The handler is restored only after the selection has been fixed, just as for the
            ' first box.
            AddHandler cboFilterPickLists2.SelectedIndexChanged, AddressOf Me.cboFilterPickLists2_SelectedIndexChanged

        Catch ex As Exception
            Utilities.LogError.Write(ex, "LoadPreferencesCustomPickList2")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the date-field box with the host table's date and time columns, or with fixed column
    ''' lists for activities, attachments and notes. It then restores the saved field by its value
    ''' and falls back to "Created Date", then to the first entry.
    ''' </summary>
    Private Sub LoadPreferencesDateFields()
        Try

            cboFilterDateRange.Items.Clear()
            cboFilterDateRange.DisplayMember = "Name"


            ' Declared outside the loops and overwritten for each qualifying field, so it never
            ' carries a label from one field to the next.
            Dim EntityLabel As String = String.Empty

            If HostFramework.IsLoggedOn = True Then

                Select Case HostTableName

                    ' Activities use four fixed column names rather than reading field
                    ' descriptors.
                    Case ACTTableName.Activities
                        cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed("START_DATE_TIME", "Activity Date"))
                        cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed("END_DATE_TIME", "Activity End Date"))
                        cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed("CREATE_DATE", "Created Date"))
                        cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed("EDIT_DATE", "Edit Date"))

                    Case ACTTableName.Companies, ACTTableName.Company
                        For Each DBField As CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors()
                            ' Only fields of the four date/time data types listed qualify; every
                            ' other field type is skipped.
                            If (DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBDateTime Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.UtcAware Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBDate Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBTime) Then

                                ' Only a Nothing alias falls back to ColumnName; an empty alias is
                                ' kept as the label.
                                If DBField.Alias Is Nothing Then
                                    EntityLabel = DBField.ColumnName
                                Else
                                    EntityLabel = DBField.Alias
                                End If

                                ' The value keeps the raw name while the shown text has
                                ' underscores replaced by spaces before ProperCase, e.g.
                                ' "FOLLOW_UP_DATE" is stored as is and displayed from "FOLLOW UP
                                ' DATE".
                                cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed(EntityLabel, Utilities.Strings.ProperCase(EntityLabel.Replace("_", " "))))

                            End If
                        Next


                    Case ACTTableName.Contacts, ACTTableName.Contact

                        For Each DBField As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors()
                            If (DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBDateTime Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.UtcAware Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBDate Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBTime) Then

                                If DBField.Alias Is Nothing Then
                                    EntityLabel = DBField.ColumnName
                                Else
                                    EntityLabel = DBField.Alias
                                End If

                                cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed(EntityLabel, Utilities.Strings.ProperCase(EntityLabel.Replace("_", " "))))

                            End If
                        Next

                    ' Users, like Contacts, takes its date fields from the contact field
                    ' descriptors.
                    Case ACTTableName.Users

                        For Each DBField As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors()
                            If (DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBDateTime Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.UtcAware Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBDate Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBTime) Then

                                If DBField.Alias Is Nothing Then
                                    EntityLabel = DBField.ColumnName
                                Else
                                    EntityLabel = DBField.Alias
                                End If

                                cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed(EntityLabel, Utilities.Strings.ProperCase(EntityLabel.Replace("_", " "))))

                            End If
                        Next

                    Case ACTTableName.Groups, ACTTableName.Group

                        For Each DBField As GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors()
                            If (DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBDateTime Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.UtcAware Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBDate Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBTime) Then

                                If DBField.Alias Is Nothing Then
                                    EntityLabel = DBField.ColumnName
                                Else
                                    EntityLabel = DBField.Alias
                                End If

                                cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed(EntityLabel, Utilities.Strings.ProperCase(EntityLabel.Replace("_", " "))))

                            End If
                        Next

                    Case ACTTableName.Opportunities, ACTTableName.Opportunity

                        For Each DBField As MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors()
                            If (DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBDateTime Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.UtcAware Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBDate Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBTime) Then

                                If DBField.Alias Is Nothing Then
                                    EntityLabel = DBField.ColumnName
                                Else
                                    EntityLabel = DBField.Alias
                                End If

                                cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed(EntityLabel, Utilities.Strings.ProperCase(EntityLabel.Replace("_", " "))))

                            End If
                        Next

                    ' Attachments and notes use fixed date columns. Only their third entry
                    ' differs: START_DATE_TIME for attachments, NOTE_DATE for notes. The plug-in's
                    ' history list (tHistory) has an attachment's dates (it reached the custom-table
                    ' case below, with no entity manager).
                    Case ACTTableName.Attachments, ACTTableName.tHistory
                        cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed("CREATE_DATE", "Created Date"))
                        cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed("EDIT_DATE", "Edit Date"))
                        cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed("START_DATE_TIME", "Start Date"))

                    Case ACTTableName.Notes, ACTTableName.tNote
                        cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed("CREATE_DATE", "Created Date"))
                        cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed("EDIT_DATE", "Edit Date"))
                        cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed("NOTE_DATE", "Note Date"))

                    ' Any other table name reads its date fields through EntityManager, applying
                    ' the same type filter and labelling as the framework tables.
                    Case Else
                        ' ACTTableName.CustomEntities

                        For Each DBField As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors
                            If (DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBDateTime Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.UtcAware Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBDate Or _
                                DBField.ACTFieldType = Act.Framework.Database.FieldDataType.DBTime) Then

                                If DBField.Alias Is Nothing Then
                                    EntityLabel = DBField.ColumnName
                                Else
                                    EntityLabel = DBField.Alias
                                End If

                                cboFilterDateRange.Items.Add(New Utilities.Objects.ObjectNamed(EntityLabel, Utilities.Strings.ProperCase(EntityLabel.Replace("_", " "))))

                            End If
                        Next

                End Select

            End If

            ' Sorting orders entries by their shown text, so the first entry after sorting is
            ' alphabetical and does not follow the order of the adds.
            cboFilterDateRange.Sorted = True


            'Get Date Range From Preferences
            RemoveHandler cboFilterDateRange.SelectedIndexChanged, AddressOf Me.cboFilterDateRange_SelectedIndexChanged

            ' Unlike the pick-list boxes, the saved date field is matched against each item's
            ' Value, the raw column name or alias, and not its shown text.
            Dim FieldName As String = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField")

            For Each MyObjectName As Utilities.Objects.ObjectNamed In cboFilterDateRange.Items
                If MyObjectName.Value.ToString.ToUpper = FieldName.ToUpper Then
                    cboFilterDateRange.SelectedItem = MyObjectName
                    Exit For
                End If
            Next

            ' When no saved field matched, the entry whose text is "Created Date" is preferred.
            ' That entry exists in the fixed activity, attachment and note lists, and in
            ' field-derived lists only when a label happens to format to that text.
            If cboFilterDateRange.SelectedItem Is Nothing Then
                For Each MyObjectName As Utilities.Objects.ObjectNamed In cboFilterDateRange.Items
                    If MyObjectName.Text.ToString.ToUpper = "Created Date".ToUpper Then
                        cboFilterDateRange.SelectedItem = MyObjectName
                        Exit For
                    End If
                Next
            End If

            ' As a last resort the first sorted entry is chosen. An empty list stays at -1. Unlike
            ' the pick lists, the stored preference is not rewritten here.
            If cboFilterDateRange.SelectedIndex = -1 Then
                If cboFilterDateRange.Items.Count <> 0 Then
                    cboFilterDateRange.SelectedIndex = 0
                End If

            End If

            AddHandler cboFilterDateRange.SelectedIndexChanged, AddressOf Me.cboFilterDateRange_SelectedIndexChanged

        Catch ex As Exception
            ' The log tag includes EntityName, so failures can be traced to the entity whose date
            ' fields were being loaded.
            Utilities.LogError.Write(ex, "usrGridExControl:LoadPreferences:LoadDateFields " & Me.EntityName)
        End Try

    End Sub

    ''' <summary>
    ''' Public method whose Try block holds no statements, so calling it has no effect and nothing
    ''' reaches the Catch.
    ''' </summary>
    Public Sub OpenMathFunctions()
        Try

        Catch ex As Exception
            Utilities.LogError.Write(ex, "OpenMathFunctions")
        End Try
    End Sub

End Class
