' Fills the date-range filter combo for the host table and picks its starting entry, and also
' holds entry points that open a filters dialog and forward a print request.
' LoadPreferencesDateFields clears cboFilterDateRange and adds ObjectNamed items, taken either
' from fixed column names or from the field descriptors of the matching framework collection. It
' then sorts them and chooses a selection from a per-table default, a stored preference or the
' first item. The selection is made with the SelectedIndexChanged handler detached, and the
' handler is attached again at the end. OpenDashboardFilters shows frmOpenFilters modally and,
' only on OK, reloads preferences and refreshes the options UI and the list.
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports System.Drawing

Imports Act.Framework
Imports Act.Framework.Base
Imports Act.Framework.Collections
Imports Act.Framework.Comments.Data
Imports Act.Framework.ComponentModel
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.Scheduling
Imports Act.Framework.MutableEntities
Imports Act.Framework.Security
Imports Act.Framework.Utilitys
Imports Act.Framework.Database
Imports Act.Framework.Documents

Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraReports.Design
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Menu

Imports Janus
Imports Janus.Windows
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Tab
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.FilterEditor
Imports DevComponents.DotNetBar


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Enumerations"
#End Region

    ''' <summary>
    ''' Rebuilds the combo's items from scratch on every call, so calling it again replaces the list
    ''' rather than appending to it. The item set depends on HostTableName, and the selection rules
    ''' below depend on it again. Any exception is logged and swallowed, so callers never see a
    ''' failure from here.
    ''' </summary>
    Private Sub LoadPreferencesDateFields()
        Try

            ' Clearing drops the previous selection as well as the items, which is why the
            ' SelectedIndex check further down normally finds -1.
            Me.cboFilterDateRange.Items.Clear()
            ' Items show their Name property, while the selection code below matches on their
            ' Value property.
            Me.cboFilterDateRange.DisplayMember = "Name"

            Dim strFieldName As String = String.Empty

            ' When the framework is not logged on, no items are added. The count check below then
            ' skips all selection logic and leaves the combo empty.
            If HostFramework.IsLoggedOn = True Then
                Select Case HostTableName
                    ' Activities use a fixed list of four column names instead of reading
                    ' descriptors.
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.ACTActivities
                        Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("START_DATE_TIME", "Activity Date"))
                        Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("END_DATE_TIME", "Activity End Date"))
                        Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("CREATE_DATE", "Created Date"))
                        Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("EDIT_DATE", "Edit Date"))
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Companies
                        ' Descriptor-driven tables keep only the fields whose ACTFieldType is one
                        ' of the codes 10, 11, 12 or 13. The same filter is repeated for every
                        ' descriptor loop below.
                        For Each Field As CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
                            ' VB's Or does not short-circuit, so all four comparisons are
                            ' evaluated for each field. The result matches any one of the four
                            ' codes.
                            If Field.ACTFieldType = CType(10, FieldDataType) Or Field.ACTFieldType = CType(12, FieldDataType) Or Field.ACTFieldType = CType(13, FieldDataType) Or Field.ACTFieldType = CType(11, FieldDataType) Then
                                ' A field's alias is preferred when it has one; the raw column
                                ' name is used only when Alias is Nothing. strFieldName is reused
                                ' across iterations and is reassigned for each matching field.
                                If Field.Alias Is Nothing Then
                                    strFieldName = Field.ColumnName
                                Else
                                    strFieldName = Field.Alias
                                End If

                                ' The same string serves as the item's value and, after
                                ' underscores become spaces, as its display text. For example, a
                                ' column "EDIT_DATE" with no alias becomes "EDIT DATE" before
                                ' ProperCase is applied.
                                Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(strFieldName, Gallanex.Common.Utilities.Strings.ProperCase(strFieldName.Replace("_", " "))))
                            End If
                        Next
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Contacts
                        For Each Field As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                            If Field.ACTFieldType = CType(10, FieldDataType) Or Field.ACTFieldType = CType(12, FieldDataType) Or Field.ACTFieldType = CType(13, FieldDataType) Or Field.ACTFieldType = CType(11, FieldDataType) Then
                                If Field.Alias Is Nothing Then
                                    strFieldName = Field.ColumnName
                                Else
                                    strFieldName = Field.Alias
                                End If

                                Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(strFieldName, Gallanex.Common.Utilities.Strings.ProperCase(strFieldName.Replace("_", " "))))
                            End If
                        Next
                    ' Users read their fields from the Contacts descriptors, so they get the same
                    ' candidate fields as Contacts.
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Users
                        For Each Field As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                            If Field.ACTFieldType = CType(10, FieldDataType) Or Field.ACTFieldType = CType(12, FieldDataType) Or Field.ACTFieldType = CType(13, FieldDataType) Or Field.ACTFieldType = CType(11, FieldDataType) Then
                                If Field.Alias Is Nothing Then
                                    strFieldName = Field.ColumnName
                                Else
                                    strFieldName = Field.Alias
                                End If

                                Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(strFieldName, Gallanex.Common.Utilities.Strings.ProperCase(strFieldName.Replace("_", " "))))
                            End If
                        Next
                    ' Leads likewise read their fields from the Contacts descriptors.
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Leads
                        For Each Field As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                            If Field.ACTFieldType = CType(10, FieldDataType) Or Field.ACTFieldType = CType(12, FieldDataType) Or Field.ACTFieldType = CType(13, FieldDataType) Or Field.ACTFieldType = CType(11, FieldDataType) Then
                                If Field.Alias Is Nothing Then
                                    strFieldName = Field.ColumnName
                                Else
                                    strFieldName = Field.Alias
                                End If

                                Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(strFieldName, Gallanex.Common.Utilities.Strings.ProperCase(strFieldName.Replace("_", " "))))
                            End If
                        Next
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Groups
                        For Each Field As GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
                            If Field.ACTFieldType = CType(10, FieldDataType) Or Field.ACTFieldType = CType(12, FieldDataType) Or Field.ACTFieldType = CType(13, FieldDataType) Or Field.ACTFieldType = CType(11, FieldDataType) Then
                                If Field.Alias Is Nothing Then
                                    strFieldName = Field.ColumnName
                                Else
                                    strFieldName = Field.Alias
                                End If

                                Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(strFieldName, Gallanex.Common.Utilities.Strings.ProperCase(strFieldName.Replace("_", " "))))
                            End If
                        Next
                    ' Contact opportunities read the Opportunities descriptors, and the
                    ' ESTIMATED_CLOSE_DATE default below can only match if that name comes out of
                    ' this loop.
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.ContactOpportunities
                        For Each Field As MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                            If Field.ACTFieldType = CType(10, FieldDataType) Or Field.ACTFieldType = CType(12, FieldDataType) Or Field.ACTFieldType = CType(13, FieldDataType) Or Field.ACTFieldType = CType(11, FieldDataType) Then
                                If Field.Alias Is Nothing Then
                                    strFieldName = Field.ColumnName
                                Else
                                    strFieldName = Field.Alias
                                End If

                                Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(strFieldName, Gallanex.Common.Utilities.Strings.ProperCase(strFieldName.Replace("_", " "))))
                            End If
                        Next
                    ' OrderHeaders also read the Opportunities descriptors, so they list the same
                    ' candidate fields as contact opportunities.
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.OrderHeaders
                        For Each Field As MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                            If Field.ACTFieldType = CType(10, FieldDataType) Or Field.ACTFieldType = CType(12, FieldDataType) Or Field.ACTFieldType = CType(13, FieldDataType) Or Field.ACTFieldType = CType(11, FieldDataType) Then
                                If Field.Alias Is Nothing Then
                                    strFieldName = Field.ColumnName
                                Else
                                    strFieldName = Field.Alias
                                End If

                                Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(strFieldName, Gallanex.Common.Utilities.Strings.ProperCase(strFieldName.Replace("_", " "))))
                            End If
                        Next
                    ' Contact notes get three fixed entries, and START_DATE_TIME is the one picked
                    ' as their default further down.
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.ContactNotes
                        Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("CREATE_DATE", "Created Date"))
                        Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("EDIT_DATE", "Edit Date"))
                        Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("START_DATE_TIME", "Start Date"))
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Notes
                        Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("CREATE_DATE", "Created Date"))
                        Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("EDIT_DATE", "Edit Date"))
                        Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("NOTE_DATE", "Note Date"))
                    ' Documents get a single entry whose value is the display text itself,
                    ' including the space. The selection Case Else then picks it as index 0.
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Documents
                        Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("Date Modified", "Date Modified"))
                    ' The Opportunities table adds nothing here and does not fall into Case Else,
                    ' so its combo stays empty and no selection is made.
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities
                    Case Else
                        ' Every other table, Histories included, takes its fields from
                        ' EntityManager's custom-entity descriptors, using the same type-code and
                        ' alias rules as above.
                        For Each Field As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors
                            If Field.ACTFieldType = CType(10, FieldDataType) Or Field.ACTFieldType = CType(12, FieldDataType) Or Field.ACTFieldType = CType(13, FieldDataType) Or Field.ACTFieldType = CType(11, FieldDataType) Then
                                If Field.Alias Is Nothing Then
                                    strFieldName = Field.ColumnName
                                Else
                                    strFieldName = Field.Alias
                                End If

                                Me.cboFilterDateRange.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(strFieldName, Gallanex.Common.Utilities.Strings.ProperCase(strFieldName.Replace("_", " "))))
                            End If
                        Next
                End Select
            End If

            ' Sorting reorders the items after they are added. Index 0 in the fallbacks below is
            ' therefore the first item in sorted order, not the first one added.
            Me.cboFilterDateRange.Sorted = True

            ' The handler is detached so that setting SelectedItem or SelectedIndex below does not
            ' run cboFilterDateRange_SelectedIndexChanged during loading. It is attached again at
            ' the end of the Try block.
            RemoveHandler Me.cboFilterDateRange.SelectedIndexChanged, AddressOf cboFilterDateRange_SelectedIndexChanged

            ' A default is chosen only when nothing is selected. After the Clear above this is the
            ' normal case.
            If Me.cboFilterDateRange.SelectedIndex = -1 Then
                ' With an empty list, setting SelectedIndex to 0 would fail, so the whole
                ' selection step is skipped.
                If Me.cboFilterDateRange.Items.Count <> 0 Then
                    Select Case HostTableName
                        ' Matching is case-insensitive because both sides are uppercased before
                        ' comparison. The loop stops at the first hit.
                        Case Gallanex.Common.Classes.ACTData.ACTTableName.Notes
                            For Each Field As Gallanex.Common.Utilities.Objects.ObjectNamed In Me.cboFilterDateRange.Items
                                If Field.Value.ToString.ToUpper = "NOTE_DATE".ToUpper Then
                                    Me.cboFilterDateRange.SelectedItem = Field
                                    Exit For
                                End If
                            Next
                        Case Gallanex.Common.Classes.ACTData.ACTTableName.ContactNotes
                            For Each Field As Gallanex.Common.Utilities.Objects.ObjectNamed In Me.cboFilterDateRange.Items
                                If Field.Value.ToString.ToUpper = "START_DATE_TIME".ToUpper Then
                                    Me.cboFilterDateRange.SelectedItem = Field
                                    Exit For
                                End If
                            Next
                        ' The hard-coded default is applied first, and a stored preference can
                        ' then replace it. The same two-step pattern is used for Contacts and
                        ' Histories.
                        Case Gallanex.Common.Classes.ACTData.ACTTableName.ContactOpportunities
                            For Each Field As Gallanex.Common.Utilities.Objects.ObjectNamed In Me.cboFilterDateRange.Items
                                If Field.Value.ToString.ToUpper = "ESTIMATED_CLOSE_DATE".ToUpper Then
                                    Me.cboFilterDateRange.SelectedItem = Field
                                    Exit For
                                End If
                            Next

                            ' The preference key is EntityName followed by
                            ' ".Filter.CurrentDateField". If the stored name is no longer in the
                            ' list, the loop finds nothing and the earlier default stays selected.
                            If Me.PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField") <> "" Then
                                For Each Field As Gallanex.Common.Utilities.Objects.ObjectNamed In Me.cboFilterDateRange.Items
                                    If Field.Value.ToString.ToUpper = Me.PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField").ToUpper Then
                                        Me.cboFilterDateRange.SelectedItem = Field
                                        Exit For
                                    End If
                                Next
                            End If
                        ' Contacts default to CREATE_DATE, which is selected only if the contact
                        ' descriptors produced a field by that name.
                        Case Gallanex.Common.Classes.ACTData.ACTTableName.Contacts
                            For Each Field As Gallanex.Common.Utilities.Objects.ObjectNamed In Me.cboFilterDateRange.Items
                                If Field.Value.ToString.ToUpper = "CREATE_DATE".ToUpper Then
                                    Me.cboFilterDateRange.SelectedItem = Field
                                    Exit For
                                End If
                            Next

                            If Me.PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField") <> "" Then
                                For Each Field As Gallanex.Common.Utilities.Objects.ObjectNamed In Me.cboFilterDateRange.Items
                                    If Field.Value.ToString.ToUpper = Me.PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField").ToUpper Then
                                        Me.cboFilterDateRange.SelectedItem = Field
                                        Exit For
                                    End If
                                Next
                            End If
                        ' Users default to CREATE_DATE but do not consult the stored preference,
                        ' unlike Contacts.
                        Case Gallanex.Common.Classes.ACTData.ACTTableName.Users
                            For Each Field As Gallanex.Common.Utilities.Objects.ObjectNamed In Me.cboFilterDateRange.Items
                                If Field.Value.ToString.ToUpper = "CREATE_DATE".ToUpper Then
                                    Me.cboFilterDateRange.SelectedItem = Field
                                    Exit For
                                End If
                            Next
                        ' Histories take their items from the custom-entity descriptors loaded in
                        ' Case Else above, and those items are searched here for CREATE_DATE and
                        ' then for the stored preference.
                        Case Gallanex.Common.Classes.ACTData.ACTTableName.Histories
                            For Each Field As Gallanex.Common.Utilities.Objects.ObjectNamed In Me.cboFilterDateRange.Items
                                If Field.Value.ToString.ToUpper = "CREATE_DATE".ToUpper Then
                                    Me.cboFilterDateRange.SelectedItem = Field
                                    Exit For
                                End If
                            Next

                            If Me.PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField") <> "" Then
                                For Each Field As Gallanex.Common.Utilities.Objects.ObjectNamed In Me.cboFilterDateRange.Items
                                    If Field.Value.ToString.ToUpper = Me.PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField").ToUpper Then
                                        Me.cboFilterDateRange.SelectedItem = Field
                                        Exit For
                                    End If
                                Next
                            End If
                        ' Tables without a named default simply take the first sorted item.
                        Case Else
                            Me.cboFilterDateRange.SelectedIndex = 0
                    End Select

                    ' This catches every named default that was not found in the list. For
                    ' example, if Contacts has no CREATE_DATE and no stored preference, the first
                    ' sorted item is selected.
                    If Me.cboFilterDateRange.SelectedIndex = -1 Then Me.cboFilterDateRange.SelectedIndex = 0
                End If
            End If

            ' The handler is attached again only on the normal path. User selection changes after
            ' loading then reach cboFilterDateRange_SelectedIndexChanged again.
            AddHandler Me.cboFilterDateRange.SelectedIndexChanged, AddressOf cboFilterDateRange_SelectedIndexChanged
        Catch ex As Exception
            ' Errors are written to the log with EntityName appended, and the method then returns
            ' normally.
            Gallanex.Common.Utilities.LogError.Write(ex, "usrGridExControl:LoadPreferences:LoadDateFields " & EntityName)
        End Try
    End Sub

    Public Sub OpenMathFunctions()
        Try

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpenMathFunctions")
        End Try
    End Sub

    ''' <summary>
    ''' The return value is OK only after a confirmed dialog. On any other result, or when an
    ''' exception is logged, the function reaches its end and returns DialogResult's default value,
    ''' None.
    ''' </summary>
    Public Function OpenDashboardFilters() As DialogResult
        Try
            ' The dialog gets this control's host context, preferences and mode settings through
            ' its constructor. The Using block disposes it whatever the outcome.
            Using objFilters As New frmOpenFilters(HostApplication, HostFramework, EntityViewMode, EntityTabMode, HostApplicationType, HostTableName, EntityName, Preferences, RuntimeMode, StartUpDataSetPath, DisconnectedDatabaseName, UniquePreferenceFolderName, ApplicationMode)

                ' Reloading and refreshing happen only when the dialog is closed with OK, so a
                ' cancelled dialog leaves the view as it was.
                If objFilters.ShowDialog = DialogResult.OK Then
                    ' The dialog is hidden before the reload, so it is off screen while
                    ' preferences, the options UI and the list are refreshed in that order.
                    objFilters.Hide()
                    LoadPreferences()
                    RefreshOptionsUI()
                    RefreshList()
                    Return DialogResult.OK
                End If
            End Using
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "OpenFilters")
        End Try
    End Function

    ''' <summary>
    ''' The parameterless form exists so that callers without an argument can still use the print
    ''' path.
    ''' </summary>
    Public Function OpenDialogPrint() As DialogResult

        ' Forwards to the overload that takes an argument, passing 0. That call's result is not
        ' returned from this function.
        OpenDialogPrint(0)

    End Function

End Class
