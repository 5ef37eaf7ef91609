' A dialog that looks up contacts through a chosen custom sub-entity, one of its fields, an
' operator and a typed value, then shows the matching contacts. The constructor and SetPreferences
' run the same chain: LoadPreferences fills the table list, UpdateFields fills that table's
' fields, and UpdateCriteria fills the operators for the chosen field's type. Each later step
' reads what the earlier one selected, so the order matters. The table index and each table's
' field are saved to the preferences object as the user changes them, and read back on the next
' load. Enter or the OK button runs SearchNow.
Imports Act.Framework.Mapping
Imports Act.Framework.Lookups
Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities

Imports Act.Framework.Text
Imports Act.Framework

Imports System.Windows.Forms
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Public Class frmGoTo
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact
    Private ActTableName As ACTData.ACTTableName
    Private CustomTableName As String
    ''' <summary>
    ''' Holds the field chosen in cboTableFields, since UpdateFields and
    ''' cboTableFields_SelectedIndexChanged overwrite the value passed to the constructor;
    ''' UpdateCriteria reads its field type to choose which operators to offer.
    ''' </summary>
    Private DBFieldDescriptor As DBFieldDescriptor

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal preferences As Preferences_Impact, ByVal actTableName As ACTData.ACTTableName, ByVal actFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor, ByVal customTableName As String, ByVal strLookup As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.Preferences = preferences
            Me.ActTableName = actTableName
            Me.DBFieldDescriptor = actFieldDescriptor
            Me.CustomTableName = customTableName
            ' Setting the text fires cboLookupText_TextChanged, which returns at once because
            ' cboLookupCriteria has no selection yet.
            Me.cboLookupText.Text = strLookup
            Try
                ' The subscription is to a shared event on Toolkit.Views rather than to this form,
                ' so view changes anywhere in the toolkit reach ChangeSelectedTableIndex.
                AddHandler Toolkit.Views.ViewChanged, AddressOf ToolkitCurrent_ViewChanged
            Catch ex As System.Exception
                Utilities.LogError.Write(ex, "usrNavGallanex:Addhanlder")
            End Try

            ' LoadPreferences must run first because UpdateFields reads the selected table, and
            ' UpdateCriteria reads the DBFieldDescriptor that UpdateFields sets.
            Call LoadPreferences()

            UpdateFields()


            UpdateCriteria()

        Catch ex As Exception
            Utilities.LogError.Write(ex, "usrNavLookupRadius:New")
        End Try

    End Sub

    Private Sub ToolkitCurrent_ViewChanged(ByVal sender As Object, ByVal e As Object)
        Try
            ' A generic toolkit view is identified by its EntityName, which the Case Else branch
            ' of ChangeSelectedTableIndex compares against table display names; any other view
            ' falls back to the host's current view name.
            If TypeOf (sender) Is Gallanex.Common.Views.usrViewGeneric Then
                ChangeSelectedTableIndex(CType(sender, Gallanex.Common.Views.usrViewGeneric).EntityName)
            Else
                ChangeSelectedTableIndex(HostApplication.CurrentViewName)
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "ToolkitCurrent_ViewChanged")
        End Try
    End Sub


    Friend Sub SetPreferences(ByVal Preferences As Preferences_Impact, ByVal tracefile As LogFile)
        Try
            ' Swaps in a new preferences object and rebuilds all three lists in the same order as
            ' the constructor, so the selections follow the new stored values.
            Me.Preferences = Preferences
            LoadPreferences()
            UpdateFields()
            UpdateCriteria()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "LoadPreferences")
        End Try
    End Sub

    Private Sub LoadPreferences()
        Try

            ' The handler is detached first so that clearing, refilling and selecting an index
            ' here do not write the table index back to the preferences or rebuild the fields
            ' partway through.
            RemoveHandler cboLookupTables.SelectedIndexChanged, AddressOf cboLookupTables_SelectedIndexChanged
            cboLookupTables.Items.Clear()
            For Each subEntity As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                ' Four sub-entities are left out by internal Name while the list shows
                ' DisplayName. The saved index and the fixed indexes in ChangeSelectedTableIndex
                ' are positions in this filtered list.
                If subEntity.Name <> "TOOLKITEXTENDED_OPPORTUN" And subEntity.Name <> "GALLANEX_RELATION" And subEntity.Name <> "TOOLKITEXTENDED_ACTIVITY" And subEntity.Name <> "TOOLKITEXTENDED_ACTV" Then
                    cboLookupTables.Items.Add(subEntity.DisplayName)
                End If
            Next

            ' With no stored index, the first table is chosen, or no table when the list is empty.
            ' A stored value that is not an integer or not a valid index throws, and the Catch
            ' logs it.
            If Preferences.GetValue("Lookup.Options.SelectedTable") = "" Then
                If cboLookupTables.Items.Count > 0 Then
                    cboLookupTables.SelectedIndex = 0
                Else
                    cboLookupTables.SelectedIndex = -1
                End If
            Else
                cboLookupTables.SelectedIndex = Convert.ToInt32(Preferences.GetValue("Lookup.Options.SelectedTable"))
            End If
            ' Removing before adding leaves exactly one subscription, even if LoadPreferences runs
            ' more than once.
            RemoveHandler cboLookupTables.SelectedIndexChanged, AddressOf cboLookupTables_SelectedIndexChanged
            AddHandler cboLookupTables.SelectedIndexChanged, AddressOf cboLookupTables_SelectedIndexChanged


        Catch ex As Exception
            Utilities.LogError.Write(ex, "LoadPreferences")
        End Try
    End Sub

    Private Sub cboLookupTables_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            ' The stored value is the position in the filtered table list, for example "2" for the
            ' third listed table, and LoadPreferences reads it back as an index.
            Preferences.SetValue("Lookup.Options.SelectedTable", cboLookupTables.SelectedIndex.ToString)
            Call UpdateFields()
            Call UpdateCriteria()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboLookupTables_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cboLookupText_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLookupText.LostFocus

        Try

        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboLookupText_LostFocus")
        End Try
    End Sub

    Private Sub cboLookupCriteria_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLookupCriteria.SelectedIndexChanged
        Try
            ' Operator values 101 and 100 need no typed value, so the text box is disabled and OK
            ' stays enabled. Every other operator enables OK only while some text is present.
            If DirectCast(cboLookupCriteria.SelectedItem, OperatorEnum) = CType(101, OperatorEnum) Then
                cboLookupText.Enabled = False
                btnOK.Enabled = True
            ElseIf DirectCast(cboLookupCriteria.SelectedItem, OperatorEnum) = CType(100, OperatorEnum) Then

                cboLookupText.Enabled = False
                btnOK.Enabled = True
            Else
                cboLookupText.Enabled = True
                btnOK.Enabled = IIf(cboLookupText.Text.Length = 0, False, True)

            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboLookupText_LostFocus")
        End Try
    End Sub


    Private Sub cboLookupText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLookupText.TextChanged
        Try
            ' UpdateCriteria can leave the operator list empty, for example when no field is
            ' selected, and then there is no operator to check.
            If cboLookupCriteria.SelectedItem Is Nothing Then Exit Sub
            If DirectCast(cboLookupCriteria.SelectedItem, OperatorEnum) = CType(101, OperatorEnum) Then
                btnOK.Enabled = True
            ElseIf DirectCast(cboLookupCriteria.SelectedItem, OperatorEnum) = CType(100, OperatorEnum) Then
                btnOK.Enabled = True
            Else
                btnOK.Enabled = IIf(cboLookupText.Text.Length = 0, False, True)
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboLookupText_TextChanged")
        End Try
    End Sub


    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SearchNow()
    End Sub

    Public Sub ChangeSelectedTableIndex(ByVal CurrentViewNameToolkit As String)
        Try
            ' The setting must be exactly the string "True"; any other value, including an empty
            ' one, resets the table to the first entry whatever the view.
            If Preferences.GetValue("NavBar.ChangeLookUpPerView") <> "True" Then
                Me.cboLookupTables.SelectedIndex = 0
                Exit Sub
            End If

            ' The fixed indexes depend on the order in which LoadPreferences lists the
            ' sub-entities. For example, "Act.UI.ICompanyListView" selects index 1. Each change of
            ' index fires cboLookupTables_SelectedIndexChanged, which saves the index and rebuilds
            ' the fields and operators.
            Select Case CurrentViewNameToolkit
                Case "Act.UI.IResourceView"
                    Me.cboLookupTables.SelectedIndex = 0
                Case "Act.UI.IContactListView", "Act.UI.IContactDetailView"
                    Me.cboLookupTables.SelectedIndex = 0


                Case "Act.UI.ICompanyListView", "Act.UI.ICompanyDetailView"
                    Me.cboLookupTables.SelectedIndex = 1
                Case "Act.UI.IGroupListView", "Act.UI.IGroupDetailView"
                    Me.cboLookupTables.SelectedIndex = 2
                Case "Act.UI.IOpportunityView", "Act.UI.IOpportunityDetailView"
                    Me.cboLookupTables.SelectedIndex = 3

                Case "Act.UI.ICalendarView"
                    Me.cboLookupTables.SelectedIndex = 4

                Case "Act.UI.ITaskView"
                    Me.cboLookupTables.SelectedIndex = 4

                Case "Act.UI.IReportListView"
                    Me.cboLookupTables.SelectedIndex = 1

                Case "Act.UI.IDashboardView"
                    Me.cboLookupTables.SelectedIndex = 1

                Case Else
                    Dim i As Int32 = 0

                    ' For any other view name, the first table whose display name matches ignoring
                    ' case is selected. With no match, the selection is left as it was.
                    For Each itm As String In cboLookupTables.Items
                        If itm.ToUpper = CurrentViewNameToolkit.ToUpper Then
                            cboLookupTables.SelectedIndex = i
                            Exit For
                        End If
                        i = i + 1
                    Next

            End Select
        Catch ex As Exception
            Utilities.LogError.Write(ex, "ACTAPP_CurrentViewChanged:NavBarGallanex")
        End Try
    End Sub


    Private Sub UpdateFields()
        Try

            ' Detached while the list is refilled so that selecting items here does not overwrite
            ' the saved field preference. The Finally block reattaches it even when an error is
            ' logged.
            RemoveHandler cboTableFields.SelectedIndexChanged, AddressOf cboTableFields_SelectedIndexChanged
            cboTableFields.Items.Clear()
            ' With Sorted set, items are shown alphabetically by their text, so index 0 is the
            ' alphabetically first field rather than the first descriptor returned.
            cboTableFields.Sorted = True

            ''Add the fields from the list
            Dim entitytype As String = Me.cboLookupTables.SelectedItem
            Dim customEntity As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            ' The selected table's display name picks the entity manager whose field descriptors
            ' fill the list.
            customEntity = CustomSubEntity.GetEntityManager(Me.HostFramework, entitytype)
            Dim currField = CType(cboTableFields.SelectedItem, CustomEntityFieldDescriptor)
            cboTableFields.Items.AddRange(customEntity.GetFieldDescriptors)

            ''if already selected this value
            If Not currField Is Nothing Then
                cboTableFields.SelectedItem = currField
            Else
                ''select from preferences
                cboTableFields.SelectedIndex = 0

                For Each item As CustomEntityFieldDescriptor In cboTableFields.Items

                    ' The preference key is the table display name plus ".NavBar.LookupField", and
                    ' the match ignores case. DBFieldDescriptor is set from the final selection
                    ' below.
                    If item.DisplayName.ToUpper = Preferences.GetValue(cboLookupTables.SelectedItem.ToString & ".NavBar.LookupField").ToUpper Then
                        cboTableFields.SelectedItem = item
                        Me.DBFieldDescriptor = cboTableFields.SelectedItem
                        Exit For
                    End If
                Next
            End If

            ''select first value
            If Me.cboTableFields.SelectedItem Is Nothing Then Me.cboTableFields.SelectedIndex = 0
            ' Whatever ends up selected, whether the preferred field or the first one, becomes
            ' DBFieldDescriptor for UpdateCriteria to read next.
            Me.DBFieldDescriptor = cboTableFields.SelectedItem


        Catch ex As Exception
            Utilities.LogError.Write(ex, "UpdateFields")
        Finally
            AddHandler cboTableFields.SelectedIndexChanged, AddressOf cboTableFields_SelectedIndexChanged
        End Try
    End Sub

    Private Sub SearchNow()
        Try
            cboLookupText.Focus()
            ' The white background and focus on the text box are applied before each search.
            Me.cboLookupText.BackColor = Color.White

            'find custom field
            Dim LookupColumn As CriteriaColumn = Me.HostFramework.Lookups.GetCriteriaColumn(Me.cboTableFields.SelectedItem)

            Dim searchCriteria() As Criteria = New Act.Framework.Lookups.Criteria() {New Act.Framework.Lookups.Criteria(LogicalOperator.None, 1, 1, LookupColumn, CType(cboLookupCriteria.SelectedItem, OperatorEnum), Me.cboLookupText.Text)}

            Dim entitytype As String = Me.cboLookupTables.SelectedItem
            Dim customEntity As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            ' The entity manager is resolved from the table's display name, as in UpdateFields.
            customEntity = CustomSubEntity.GetEntityManager(Me.HostFramework, entitytype)

            Dim contactFilters(0) As Act.Framework.IFilterCriteria
            ' The filter compares the selected field's display name with the typed text for
            ' equality. The single-element array is what GetCustomEntities takes as its filter
            ' list.
            contactFilters(0) = CustomSubEntity.FilterCriteria(customEntity, CType(Me.cboTableFields.SelectedItem, MutableEntityFieldDescriptor).DisplayName, ComparisonFilterCriteria.Operation.Equals, Me.cboLookupText.Text)

            Dim customEntities As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            customEntities = customEntity.GetCustomEntities(Nothing, contactFilters)

            ' The matched sub-entity records are turned into the contacts they belong to, and the
            ' result count decides what is shown next.
            Dim foundContacts As Act.Framework.Contacts.ContactList = CustomSubEntity.GetContacts(Me.HostFramework, customEntities, False)

            If Not foundContacts Is Nothing Then

                ' None found gives a message and leaves the dialog open. Exactly one opens that
                ' contact and closes the dialog. Two or more become the current contact list and
                ' switch to the list view. A Nothing result does nothing.
                Select Case foundContacts.Count

                    Case 0
                        MessageBox.Show("No contacts found.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                    Case 1
                        Me.HostApplication.UIContactManager.ShowContact(foundContacts(0))
                        Me.Close()

                    Case Else
                        Contacts.SetCurrentContactList(HostApplication, foundContacts)
                        Me.HostApplication.UIContactManager.ShowListView()
                End Select


            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "btnGo_Click")
        End Try
    End Sub


    Private Sub cboTableFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The preference key is the table display name plus ".NavBar.LookupField", so each
            ' table remembers its own field. For a table shown as "Projects" the key is
            ' "Projects.NavBar.LookupField".
            Preferences.SetValue(cboLookupTables.SelectedItem.ToString & ".NavBar.LookupField", CType(cboTableFields.SelectedItem(), Act.Framework.MutableEntities.MutableEntityFieldDescriptor).DisplayName)
            Me.DBFieldDescriptor = cboTableFields.SelectedItem
            ' The operator list depends on the field type, so it is rebuilt whenever the field
            ' changes.
            Call UpdateCriteria()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboTableFields_SelectedIndexChanged")
        End Try
    End Sub


    Private Sub UpdateCriteria()
        cboLookupCriteria.Items.Clear()
        ' With no field selected, the operator list stays empty. cboLookupText_TextChanged then
        ' exits early, and the OK button keeps whatever state it had.
        If Me.DBFieldDescriptor Is Nothing Then Exit Sub
        ' Field types are grouped by their numeric values, and each group gets its own operator
        ' list in the order it is shown to the user.
        Select Case Me.DBFieldDescriptor.ACTFieldType
            Case CType(10, Act.Framework.Database.FieldDataType), CType(11, Act.Framework.Database.FieldDataType), CType(13, Act.Framework.Database.FieldDataType)
                cboLookupCriteria.Items.Add(CType(0, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(18, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(100, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(3, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(17, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(4, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(10, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(11, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(12, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(13, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(19, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(16, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(9, OperatorEnum))

                cboLookupCriteria.Items.Add(CType(15, OperatorEnum))
            ' Types 14 and 102 offer only operator 3, and so does type 0 below.
            Case CType(14, Act.Framework.Database.FieldDataType), CType(102, Act.Framework.Database.FieldDataType)
                cboLookupCriteria.Items.Add(CType(3, OperatorEnum))
            Case CType(7, Act.Framework.Database.FieldDataType), CType(8, Act.Framework.Database.FieldDataType), CType(9, Act.Framework.Database.FieldDataType), CType(15, Act.Framework.Database.FieldDataType)

                cboLookupCriteria.Items.Add(CType(0, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(100, OperatorEnum))

                cboLookupCriteria.Items.Add(CType(5, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(6, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(7, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(8, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(4, OperatorEnum))

            Case CType(0, Act.Framework.Database.FieldDataType)

                cboLookupCriteria.Items.Add(CType(3, OperatorEnum))
            ' Every field type not matched above gets this longer list, which is the only one that
            ' includes operator 101.
            Case Else
                cboLookupCriteria.Items.Add(CType(0, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(100, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(14, OperatorEnum))

                cboLookupCriteria.Items.Add(CType(101, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(2, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(3, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(5, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(6, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(7, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(8, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(4, OperatorEnum))
                cboLookupCriteria.Items.Add(CType(1, OperatorEnum))


        End Select
        ' Operator 4 is the default choice. It appears in three of the five groups, but not in the
        ' single-operator groups. Setting it fires cboLookupCriteria_SelectedIndexChanged, which
        ' updates the text box and the OK button.
        cboLookupCriteria.SelectedItem = CType(4, OperatorEnum)
    End Sub

    Private Sub cboLookupText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboLookupText.KeyDown
        Try
            ' ModifierKeys must equal Control alone, so Ctrl+Shift+Down does not count. The index
            ' stops at the last table and does not wrap around.
            If e.KeyCode = Keys.Down And ModifierKeys = Keys.Control Then
                If cboLookupTables.SelectedIndex < cboLookupTables.Items.Count - 1 Then
                    cboLookupTables.SelectedIndex += 1
                End If
            End If

            If e.KeyCode = Keys.Up And ModifierKeys = Keys.Control Then
                'Up key
                If cboLookupTables.SelectedIndex > 0 Then
                    cboLookupTables.SelectedIndex -= 1

                End If
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboLookupText_KeyDown")
        End Try

    End Sub

    Private Sub cboLookupText_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboLookupText.KeyUp
        Try
            ' Enter searches only when some text has been typed; an empty box is ignored.
            If e.KeyCode = Keys.Enter And cboLookupText.Text.Length > 0 Then
                SearchNow()
            End If

            If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                ' Ctrl+V replaces the whole text with the clipboard text rather than inserting it
                ' at the caret, then moves the caret to the end.
                cboLookupText.Text = Clipboard.GetText()
                cboLookupText.SelectionStart = cboLookupText.Text.Length
                e.Handled = True
            End If

            If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then
                ' Ctrl+C copies only a non-empty selection, so an empty selection leaves the
                ' clipboard unchanged.
                If cboLookupText.SelectedText <> String.Empty Then Clipboard.SetText(cboLookupText.SelectedText)
                e.Handled = True
            End If
            If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then
                If cboLookupText.SelectedText <> String.Empty Then Clipboard.SetText(cboLookupText.SelectedText)
                Dim currPos As Int32 = cboLookupText.SelectionStart
                ' The selected range is removed and the caret stays where the selection began. For
                ' example, "abcdef" with a selection starting at 2 of length 3 becomes "abf" with
                ' the caret at 2.
                cboLookupText.Text = cboLookupText.Text.Remove(currPos, cboLookupText.SelectionLength)
                cboLookupText.SelectionStart = currPos
                e.Handled = True
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "cboLookupText_KeyUp")
        End Try
    End Sub


    Private Sub SplitContainer1_SplitterMoved(ByVal sender As SplitContainer, ByVal e As SplitterEventArgs)
        Try
            ' Only moves made while the form is visible are saved, so layout changes before the
            ' form is shown do not overwrite the stored splitter position.
            If Me.Visible = True Then Preferences.SetValue("NavBar.Splitter.Position", sender.SplitterDistance.ToString)
        Catch ex As Exception
            Utilities.LogError.Write(ex, "SplitContainer1_SplitterMoved")
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        SearchNow()
    End Sub
End Class
