' Builds a lookup dialog in which the user picks an entity table, then a field of that table, then
' an operator suited to the field's data type and a value; Enter or OK calls SearchNow. Control
' runs in a chain: LoadPreferences fills and preselects the table list, and each table change
' calls UpdateFields. UpdateFields fills the sorted field list, picks a field and calls
' UpdateCriteria, which lists the operators and selects the first one. That selection then sets
' whether the value box and OK button are enabled. The DBFieldDescriptor field is the state these
' steps share and replace as the selection moves. Preferences keep the per-table field index, the
' splitter position and the all-fields option, and toolkit view changes move the table selection.
Imports System.Windows.Forms

Public Class frmLookup
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    ''' <summary>
    ''' Host application; its CurrentViewName is the fallback view name when a view change does not
    ''' come from a generic toolkit view.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Settings store read for labels and options and written when the user changes the field, the
    ''' all-fields box or the splitter.
    ''' </summary>
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' Read only in LoadPreferences, to choose which built-in table entry is selected first.
    ''' </summary>
    Private ActTableName As ACTData.ACTTableName
    Private CustomTableName As String
    ''' <summary>
    ''' The field currently being searched. It starts as the constructor argument and is replaced
    ''' whenever a field is picked in cboTableFields. It drives the picklist values, the operator
    ''' list and the preselection of a matching column when the table changes.
    ''' </summary>
    Private DBFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal actTableName As ACTData.ACTTableName, ByVal actFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor, ByVal customTableName As String, ByVal strLookup As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Try

            ' Inside this constructor VB resolves Preferences to the parameter of that name
            ' without regard to case, so the field gets the passed settings object.
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.Preferences = Preferences
            Me.ActTableName = actTableName
            Me.DBFieldDescriptor = actFieldDescriptor
            Me.CustomTableName = customTableName
            ' The text is set before any operator exists, so cboLookupText_TextChanged returns
            ' early here; the OK state is worked out once UpdateCriteria selects its first
            ' operator.
            cboLookupText.Text = strLookup

            Try
                ' Subscribes to a shared toolkit event, so any view change while the form exists
                ' moves the table selection. A failure here is logged on its own so the lists
                ' below are still filled.
                AddHandler Gallanex.Common.Toolkit.Views.ViewChanged, AddressOf Me.ToolkitCurrent_ViewChanged
            Catch e As Exception
                Gallanex.Common.Utilities.LogError.Write(e, "usrNavGallanex:Addhanlder")
            End Try


            ' LoadPreferences selects the table, which through its handler fills the fields and
            ' may replace DBFieldDescriptor. UpdateCriteria then rebuilds the operators for
            ' whichever descriptor is current.
            Me.LoadPreferences()
            Me.UpdateCriteria()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "usrNavLookupRadius:New")
        End Try
    End Sub

    ''' <summary>
    ''' Generic toolkit views report their EntityName, which ChangeSelectedTableIndex can only match
    ''' by list text. Every other view falls back to the host's current view name, which the Select
    ''' Case maps by interface name.
    ''' </summary>
    Private Sub ToolkitCurrent_ViewChanged(ByVal sender As Object, ByVal e As Object)
        Try
            If TypeOf (sender) Is Gallanex.Common.Views.usrViewGeneric Then
                ChangeSelectedTableIndex(CType(sender, Gallanex.Common.Views.usrViewGeneric).EntityName)
            Else
                ChangeSelectedTableIndex(HostApplication.CurrentViewName)
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ToolkitCurrent_ViewChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Swaps in a new settings object and rebuilds both lists from it, so renamed labels and the
    ''' all-fields option take effect on a form that is already open.
    ''' </summary>
    Friend Sub SetPreferences(ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal tracefile As Gallanex.Common.Utilities.LogFile)
        Try
            Me.Preferences = Preferences

            LoadPreferences()

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadPreferences")

        End Try
    End Sub

    Private Sub LoadPreferences()
        Dim picklist As Act.Framework.PickLists.PickList
        Try
            ' The handler is detached while the list is cleared and refilled, so those changes do
            ' not run UpdateFields against a half-built list.
            RemoveHandler cboLookupTables.SelectedIndexChanged, AddressOf cboLookupTables_SelectedIndexChanged
            cboLookupTables.Items.Clear()
            ' With the switch on, the first four entries are the renamed labels from preferences
            ' instead of the defaults; UpdateFields accepts either text for each built-in entity.
            If Me.Preferences.GetValue("RenameViewsSwitch") = "TRUE" Then
                cboLookupTables.Items.Add(Me.Preferences.GetValue("ACT.Entity.Contact.Text"))
                cboLookupTables.Items.Add(Me.Preferences.GetValue("ACT.Entity.Group.Text"))
                cboLookupTables.Items.Add(Me.Preferences.GetValue("ACT.Entity.Company.Text"))
                cboLookupTables.Items.Add(Me.Preferences.GetValue("ACT.Entity.Opportunity.Text"))

            Else
                cboLookupTables.Items.Add("Contact")
                cboLookupTables.Items.Add("Group")
                cboLookupTables.Items.Add("Company")
                cboLookupTables.Items.Add("Opportunity")
            End If

            ' Tasks is always the fifth entry, so index 4 is where ChangeSelectedTableIndex sends
            ' calendar and task views.
            cboLookupTables.Items.Add("Tasks")
            ' Clearing the selection while detached means the assignment in the Select Case below
            ' counts as a change and fires the handler once.
            cboLookupTables.SelectedIndex = -1
            ' Removing before adding keeps exactly one subscription even when LoadPreferences runs
            ' again from SetPreferences.
            RemoveHandler cboLookupTables.SelectedIndexChanged, AddressOf cboLookupTables_SelectedIndexChanged
            AddHandler cboLookupTables.SelectedIndexChanged, AddressOf cboLookupTables_SelectedIndexChanged

            ' Each built-in table selects its entry, and that fires UpdateFields. Any other table
            ' name leaves nothing selected, so the field list stays as it was.
            Select Case Me.ActTableName
                Case ACTData.ACTTableName.TBL_CONTACT
                    cboLookupTables.SelectedIndex = 0
                Case ACTData.ACTTableName.TBL_GROUP
                    cboLookupTables.SelectedIndex = 1
                Case ACTData.ACTTableName.TBL_COMPANY
                    cboLookupTables.SelectedIndex = 2
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    cboLookupTables.SelectedIndex = 3
            End Select

            ' Runs after the table selection above, so it uses the descriptor UpdateFields may
            ' have just put in place. The picklist values become suggestions in the value combo,
            ' and the combo is left empty when the field has no picklist.
            picklist = Me.HostFramework.PickLists.GetPickList(Me.DBFieldDescriptor)

            Me.cboLookupText.Items.Clear()
            If picklist IsNot Nothing Then
                For Each item As Act.Framework.PickLists.PickListItem In picklist.Items
                    Me.cboLookupText.Items.Add(item.Value)
                Next
            End If

            ' Only turns the box on. A stored FALSE leaves the box in whatever state it already
            ' has.
            If Me.Preferences.GetValue("Lookup.Options.AllFields") = "TRUE" Then
                Me.chlAllFields.Checked = True
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadPreferences")

        End Try
    End Sub

    Private Sub cboLookupTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Every table change, whether from the user, the keyboard or a view change, rebuilds
            ' the field list and then the operators.
            UpdateFields()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cboLookupTables_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cboLookupText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLookupText.LostFocus
        Try
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cboLookupText_LostFocus")
        End Try
    End Sub

    Private Sub cboLookupCriteria_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLookupCriteria.SelectedIndexChanged
        Try
            ' Empty and not-empty tests need no value, so the value box is disabled and OK is
            ' allowed at once. For any other operator OK waits for text; for example, BEGINS with
            ' an empty box leaves OK disabled until a character is typed.
            If CType(Me.cboLookupCriteria.SelectedItem, Act.Framework.Lookups.OperatorEnum) = Act.Framework.Lookups.OperatorEnum.IS_NOTEMPTY Then
                Me.cboLookupText.Enabled = False
                Me.btnOK.Enabled = True
            ElseIf CType(Me.cboLookupCriteria.SelectedItem, Act.Framework.Lookups.OperatorEnum) = Act.Framework.Lookups.OperatorEnum.IS_EMPTY Then
                Me.cboLookupText.Enabled = False
                Me.btnOK.Enabled = True
            Else
                Me.cboLookupText.Enabled = True
                Me.btnOK.Enabled = IIf(Me.cboLookupText.Text.Length = 0, False, True)
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cboLookupText_LostFocus")
        End Try
    End Sub

    Private Sub cboLookupText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLookupText.TextChanged
        Try
            ' No operator is listed until UpdateCriteria has run, so text typed or set before that
            ' point changes nothing here.
            If Me.cboLookupCriteria.SelectedItem Is Nothing Then Return

            If CType(Me.cboLookupCriteria.SelectedItem, Act.Framework.Lookups.OperatorEnum) = Act.Framework.Lookups.OperatorEnum.IS_NOTEMPTY Then
                Me.btnOK.Enabled = True
            ElseIf CType(Me.cboLookupCriteria.SelectedItem, Act.Framework.Lookups.OperatorEnum) = Act.Framework.Lookups.OperatorEnum.IS_EMPTY Then
                Me.btnOK.Enabled = True
            Else
                ' Same rule as the criteria handler, worked from the value side: OK follows
                ' whether the box holds any text.
                Me.btnOK.Enabled = IIf(Me.cboLookupText.Text.Length = 0, False, True)
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cboLookupText_TextChanged")
        End Try
    End Sub

    Private Sub btnGo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SearchNow()
    End Sub

    ''' <summary>
    ''' Picks the table entry for a view name. The preference must be exactly "True" for per-view
    ''' switching. Otherwise the first entry (contacts) is forced on every call.
    ''' </summary>
    Public Sub ChangeSelectedTableIndex(ByVal CurrentViewNameToolkit As String)
        Try
            If Me.Preferences.GetValue("NavBar.ChangeLookUpPerView") <> "True" Then
                Me.cboLookupTables.SelectedIndex = 0
            Else
                Select Case CurrentViewNameToolkit
                    ' Known view interfaces map to fixed positions: 0 contacts, 1 groups, 2
                    ' companies, 3 opportunities, 4 tasks. Report and dashboard views also land on
                    ' the group entry.
                    Case "Act.UI.IResourceView", "Act.UI.IContactListView", "Act.UI.IContactDetailView"
                        Me.cboLookupTables.SelectedIndex = 0
                    Case "Act.UI.ICompanyListView", "Act.UI.ICompanyDetailView"
                        Me.cboLookupTables.SelectedIndex = 2
                    Case "Act.UI.IGroupListView", "Act.UI.IGroupDetailView"
                        Me.cboLookupTables.SelectedIndex = 1
                    Case "Act.UI.IOpportunityView", "Act.UI.IOpportunityDetailView"
                        Me.cboLookupTables.SelectedIndex = 3
                    Case "Act.UI.ICalendarView", "Act.UI.ITaskView"
                        Me.cboLookupTables.SelectedIndex = 4
                    Case "Act.UI.IReportListView", "Act.UI.IDashboardView"
                        Me.cboLookupTables.SelectedIndex = 1
                    ' Unknown names, such as a custom entity name from a generic view, are matched
                    ' against the list text without regard to case. If nothing matches, the
                    ' selection stays as it is.
                    Case Else
                        Dim indx As Integer = 0
                        For Each name As String In Me.cboLookupTables.Items
                            If name.ToUpper = CurrentViewNameToolkit.ToUpper Then
                                Me.cboLookupTables.SelectedIndex = indx
                                Exit For
                            End If
                            indx = indx + 1
                        Next
                End Select
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_CurrentViewChanged:NavBarGallanex")
        End Try

    End Sub

    ''' <summary>
    ''' Fills cboTableFields for the selected table and chooses a field, then hands the result to
    ''' UpdateCriteria. Each branch fetches that entity's field descriptors from the framework. It
    ''' first tries index 0, then the first descriptor whose ColumnName equals the current one, so
    ''' switching tables keeps the same column where the new table has it.
    ''' </summary>
    Private Sub UpdateFields()
        Try
            ' The handler is detached so that filling and preselecting a field does not save the
            ' index. The descriptor and operators are updated once at the end. The Finally block
            ' reattaches it even after an exception.
            RemoveHandler cboTableFields.SelectedIndexChanged, AddressOf cboTableFields_SelectedIndexChanged
            cboTableFields.Items.Clear()
            ' With sorting on, index 0 and the stored index below refer to positions in
            ' alphabetical order of the descriptors' display text, not the framework's order.
            cboTableFields.Sorted = True


            Dim tableSelected As Object = cboLookupTables.SelectedItem
            ' The comparison accepts both the default name and the renamed label, so the branch
            ' works whether or not RenameViewsSwitch is on.
            If tableSelected = "Contact" OrElse tableSelected = Me.Preferences.GetValue("ACT.Entity.Contact.Text") Then
                Dim field As Act.Framework.Contacts.ContactFieldDescriptor = CType(cboTableFields.SelectedItem, Act.Framework.Contacts.ContactFieldDescriptor)
                cboTableFields.Items.AddRange(Me.HostFramework.Contacts.GetFieldDescriptors())

                If field IsNot Nothing Then
                    cboTableFields.SelectedItem = field
                Else
                    cboTableFields.SelectedIndex = 0

                    For Each item As Act.Framework.Contacts.ContactFieldDescriptor In cboTableFields.Items
                        If item.ColumnName = Me.DBFieldDescriptor.ColumnName Then
                            cboTableFields.SelectedItem = item
                            Exit For
                        End If
                    Next
                End If
            ElseIf tableSelected = "Company" OrElse tableSelected = Me.Preferences.GetValue("ACT.Entity.Company.Text") Then
                Dim field As Act.Framework.Companies.CompanyFieldDescriptor = CType(cboTableFields.SelectedItem, Act.Framework.Companies.CompanyFieldDescriptor)
                cboTableFields.Items.AddRange(Me.HostFramework.Companies.GetFieldDescriptors())
                If field IsNot Nothing Then
                    cboTableFields.SelectedItem = field
                Else
                    cboTableFields.SelectedIndex = 0

                    For Each item As Act.Framework.Companies.CompanyFieldDescriptor In cboTableFields.Items
                        If item.ColumnName = Me.DBFieldDescriptor.ColumnName Then
                            cboTableFields.SelectedItem = item
                            Exit For
                        End If
                    Next

                End If
            ElseIf tableSelected = "Group" OrElse tableSelected = Me.Preferences.GetValue("ACT.Entity.Group.Text") Then
                Dim field As Act.Framework.Groups.GroupFieldDescriptor = CType(cboTableFields.SelectedItem, Act.Framework.Groups.GroupFieldDescriptor)
                cboTableFields.Items.AddRange(Me.HostFramework.Groups.GetFieldDescriptors())
                If field IsNot Nothing Then
                    cboTableFields.SelectedItem = field
                Else
                    cboTableFields.SelectedIndex = 0

                    For Each item As Act.Framework.Groups.GroupFieldDescriptor In cboTableFields.Items
                        If item.ColumnName = Me.DBFieldDescriptor.ColumnName Then
                            cboTableFields.SelectedItem = item
                            Exit For
                        End If
                    Next

                End If

            ElseIf tableSelected = "Opportunity" OrElse tableSelected = Me.Preferences.GetValue("ACT.Entity.Opportunity.Text") Then

                Dim field As Act.Framework.Opportunities.OpportunityFieldDescriptor = CType(cboTableFields.SelectedItem, Act.Framework.Opportunities.OpportunityFieldDescriptor)
                cboTableFields.Items.AddRange(Me.HostFramework.Opportunities.GetFieldDescriptors())

                If field IsNot Nothing Then
                    cboTableFields.SelectedItem = field
                Else
                    cboTableFields.SelectedIndex = 0

                    For Each item As Act.Framework.Opportunities.OpportunityFieldDescriptor In cboTableFields.Items
                        If item.ColumnName = Me.DBFieldDescriptor.ColumnName Then
                            cboTableFields.SelectedItem = item
                            Exit For
                        End If
                    Next
                End If

            Else

                Dim CustomEntityName As String = CType(cboLookupTables.SelectedItem, String)
                Dim cmeCustomEntity As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
                cmeCustomEntity = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, CustomEntityName)

                Dim field As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CType(cboTableFields.SelectedItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                cboTableFields.Items.AddRange(cmeCustomEntity.GetFieldDescriptors())

                If field IsNot Nothing Then
                    cboTableFields.SelectedItem = field
                Else
                    cboTableFields.SelectedIndex = 0

                    For Each item As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In cboTableFields.Items
                        If item.ColumnName = Me.DBFieldDescriptor.ColumnName Then
                            cboTableFields.SelectedItem = item
                            Exit For
                        End If
                    Next

                End If

            End If

            ' When no field was chosen above, the index last saved for this table is used. The key
            ' is the table text plus ".NavBar.LookupField", for example
            ' "Contact.NavBar.LookupField" holding 5. A value that will not convert to an integer
            ' lands in the Catch.
            If Me.cboTableFields.SelectedItem Is Nothing Then
                If Me.Preferences.GetValue(Me.cboLookupTables.SelectedItem.ToString & ".NavBar.LookupField") <> String.Empty Then
                    Dim SelNumber = Me.Preferences.GetValue(Me.cboLookupTables.SelectedItem.ToString & ".NavBar.LookupField")
                    If Not Convert.ToInt32(SelNumber) > Me.cboTableFields.Items.Count Then Me.cboTableFields.SelectedIndex = Convert.ToInt32(SelNumber)
                End If
            End If

            ' The descriptor is replaced only when a field ended up selected; otherwise the
            ' previous descriptor and its operators stay in force.
            If Me.cboTableFields.SelectedItem IsNot Nothing Then
                Me.DBFieldDescriptor = CType(Me.cboTableFields.SelectedItem, Act.Framework.ComponentModel.DBFieldDescriptor)
                Me.UpdateCriteria()
            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UpdateFields")
        Finally
            ' Reattaching in Finally means a failed fill still leaves user picks saved and acted
            ' on.
            AddHandler cboTableFields.SelectedIndexChanged, AddressOf cboTableFields_SelectedIndexChanged
        End Try
    End Sub

    ''' <summary>
    ''' A user pick is saved by position under the table's key, so it is read back by UpdateFields
    ''' for that same table. The pick then becomes the working descriptor and rebuilds the
    ''' operators.
    ''' </summary>
    Private Sub cboTableFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Preferences.SetValue(Me.cboLookupTables.SelectedItem.ToString & ".NavBar.LookupField", Me.cboTableFields.SelectedIndex)
            Me.DBFieldDescriptor = CType(Me.cboTableFields.SelectedItem, Act.Framework.ComponentModel.DBFieldDescriptor)
            Me.UpdateCriteria()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cboTableFields_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the operator list from the descriptor's data type. Text and memo fields get
    ''' fourteen operators; date, date-time and Boolean fields get only IS_IN_LIST; numeric types
    ''' get seven; any other type gets twelve. This method has no Try, so a missing descriptor or a
    ''' framework error goes to the caller's Catch.
    ''' </summary>
    Private Sub UpdateCriteria()
        Me.cboLookupCriteria.Items.Clear()
        Select Case Me.DBFieldDescriptor.ACTFieldType
            Case Act.Framework.Database.FieldDataType.ALPHA, Act.Framework.Database.FieldDataType.ALPHANUMERIC, Act.Framework.Database.FieldDataType.MEMO
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_EQUAL_TO)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.FULLTEXT_CONTAINS)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_EMPTY)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_IN_LIST)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.CONTAINS)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_SENSITIVE)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.BACK_IN_TIME)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.DOES_NOT_CONTAIN)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.EQUAL_TO_LIST_ITEM)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.DOES_NOT_EQUAL_LIST_ITEM)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.NOT_FULLTEXT_CONTAINS)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.BEGINS)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_LAST_MONTHS)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.ENDS)
            Case Act.Framework.Database.FieldDataType.DATE, Act.Framework.Database.FieldDataType.DATETIME
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_IN_LIST)
            Case Act.Framework.Database.FieldDataType.DECIMAL, Act.Framework.Database.FieldDataType.INTEGER, Act.Framework.Database.FieldDataType.NUMERIC, Act.Framework.Database.FieldDataType.CRITERIA
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_EQUAL_TO)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_EMPTY)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.GREATER)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.LESS)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.GREATER_EQUAL)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.LESS_EQUAL)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_SENSITIVE)
            Case Act.Framework.Database.FieldDataType.BOOLEAN
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_IN_LIST)
            Case Else
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_EQUAL_TO)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_EMPTY)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.MULTI_LOOKUP)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_NOTEMPTY)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_NOT_EQUAL_TO)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_IN_LIST)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.GREATER)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.LESS)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.GREATER_EQUAL)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.LESS_EQUAL)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.IS_SENSITIVE)
                Me.cboLookupCriteria.Items.Add(Act.Framework.Lookups.OperatorEnum.EXISTS_SIMILAR)
        End Select

        ' The all-fields box is shown only for email and phone fields, and its caption names that
        ' kind. Its checked state and saved preference stay unchanged while it is hidden.
        Select Case Me.DBFieldDescriptor.ACTFieldType
            Case Act.Framework.Database.FieldDataType.EMAIL
                Me.chlAllFields.Visible = True
                Me.chlAllFields.Text = "In all email fields"
            Case Act.Framework.Database.FieldDataType.PHONE
                Me.chlAllFields.Visible = True
                Me.chlAllFields.Text = "In all phone fields"
            Case Else
                Me.chlAllFields.Visible = False
        End Select


        ' Selecting the first operator fires cboLookupCriteria_SelectedIndexChanged, which sets
        ' the value box and OK state for the new field.
        Me.cboLookupCriteria.SelectedIndex = 0

    End Sub

    Private Sub cboLookupText_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboLookupText.KeyDown
        Try
            ' Ctrl+Down and Ctrl+Up step through the table list without leaving the value box, and
            ' stop at the first and last entries. The match needs Ctrl alone, so Ctrl+Shift+Down
            ' does nothing here.
            If e.KeyCode = Keys.Down And ModifierKeys = Keys.Control Then
                If Me.cboLookupTables.SelectedIndex < Me.cboLookupTables.Items.Count - 1 Then Me.cboLookupTables.SelectedIndex = Me.cboLookupTables.SelectedIndex + 1
            End If
            If e.KeyCode = Keys.Up And ModifierKeys = Keys.Control Then
                If Me.cboLookupTables.SelectedIndex > 0 Then Me.cboLookupTables.SelectedIndex = Me.cboLookupTables.SelectedIndex - 1
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cboLookupText_KeyDown")
        End Try
    End Sub

    Private Sub cboLookupText_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboLookupText.KeyUp
        Try
            ' Enter starts the search only when some value has been typed.
            If e.KeyCode = Keys.Enter And Me.cboLookupText.Text.Length > 0 Then
                Me.SearchNow()
            End If


            ' Paste replaces the whole value with the clipboard text rather than inserting it at
            ' the caret, then moves the caret to the end.
            If e.KeyCode = Keys.V And e.Modifiers = Keys.Control Then
                Me.cboLookupText.Text = Clipboard.GetText()
                Me.cboLookupText.SelectionStart = Me.cboLookupText.Text.Length
                e.Handled = True
            End If

            If e.KeyCode = Keys.C And e.Modifiers = Keys.Control Then
                If Me.cboLookupText.SelectedText <> String.Empty Then Clipboard.SetText(Me.cboLookupText.SelectedText)
                e.Handled = True
            End If

            ' Cut copies a non-empty selection and removes the selected range. For example,
            ' "abcdef" with the selection starting at 2 and length 3 becomes "abf" with the caret
            ' back at 2.
            If e.KeyCode = Keys.X And e.Modifiers = Keys.Control Then
                If Me.cboLookupText.SelectedText <> String.Empty Then Clipboard.SetText(Me.cboLookupText.SelectedText)
                Dim Indx As Integer = Me.cboLookupText.SelectionStart
                Me.cboLookupText.Text = Me.cboLookupText.Text.Remove(Indx, Me.cboLookupText.SelectionLength)
                Me.cboLookupText.SelectionStart = Indx
                e.Handled = True
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cboLookupText_KeyUp")
        End Try
    End Sub

    Private Sub SplitContainer1_SplitterMoved(ByVal sender As System.Windows.Forms.SplitContainer, ByVal e As System.Windows.Forms.SplitterEventArgs)
        Try
            ' The position is saved only while the form is visible, so layout changes during
            ' loading or hiding do not overwrite the stored value.
            If Me.Visible Then
                Me.Preferences.SetValue("NavBar.Splitter.Position", sender.SplitterDistance.ToString)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "SplitContainer1_SplitterMoved")
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.SearchNow()
    End Sub

    Private Sub chlAllFields_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chlAllFields.CheckedChanged
        ' Stores the same "TRUE" or "FALSE" text that LoadPreferences tests when the form is built
        ' again.
        Me.Preferences.SetValue("Lookup.Options.AllFields", IIf(Me.chlAllFields.Checked, "TRUE", "FALSE"))
    End Sub


End Class
