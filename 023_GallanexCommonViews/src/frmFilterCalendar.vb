' Builds a filter for a Janus Schedule from two parts and manages the saved filter rules kept in
' the calendar view's filter dataset. The first part is an optional contact, company or group
' match; the second is an optional single column condition. frmFilterFill must run after the Grid
' and Schedule properties are set: it fills the column, operator and lookup combos, then copies
' Schedule.FilterConditionApplied back into the controls. ApplyFilterCondition turns the controls
' into a ScheduleFilterCondition and tags the contact, company or group part through Value2, so
' frmFilterFill can recognise that part later. The OK, remove, save, delete and double-click
' actions edit the Rules table of usrViewCalendar.oDSCalendarFilters and write it straight to the
' preferences XML file, switching rules on and off through their isEnabled flag.
Imports System.Collections
Imports System.Globalization
Imports System.ComponentModel
Imports Janus.Windows.GridEX
Imports System.Resources
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.Groups
Imports Act.UI
Imports Janus.Windows.Schedule
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx.Sorting
Imports Gallanex.Common.Classes.Contacts
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms

Public Class frmFilterCalendar

#Region " Constructor"
    ''' <summary>
    ''' Keeps the host application, the framework and the owning calendar view; the Grid and
    ''' Schedule properties are set separately and must be assigned before frmFilterFill is called.
    ''' </summary>
    Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal usrViewCalendar As UsrViewCalendar)
        MyBase.New()
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.usrViewCalendar = usrViewCalendar
    End Sub

    ''' <summary>
    ''' Columns of Grid's root table in sorted order, from which FillColumnListAll builds the column
    ''' combo.
    ''' </summary>
    Private mVisibleFields As ArrayList
    ''' <summary>
    ''' True while the selected operator is Between or NotBetween; set by
    ''' cboOperator_SelectedIndexChanged and read by ApplyFilterCondition to decide whether
    ''' txtValue2 is parsed.
    ''' </summary>
    Private twoValues As Boolean
    ''' <summary>
    ''' Supplies the current group, company, contact and contact list used as defaults and as the
    ''' contact combo's data.
    ''' </summary>
    Private HostApplication As ActApplication
    ''' <summary>
    ''' Source of the group and company lists shown in the lookup combos.
    ''' </summary>
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Owning view: holds the filters dataset, the preference file names, the panel manager and the
    ''' task list grid whose columns are synced before a schedule field is used.
    ''' </summary>
    Private usrViewCalendar As UsrViewCalendar

#End Region


#Region "Properties"
    ''' <summary>
    ''' Grid whose root-table columns fill the column combo and are matched by key to the field of a
    ''' restored condition.
    ''' </summary>
    Private m_Grid As Janus.Windows.GridEX.GridEX
    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return m_Grid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            m_Grid = Value
        End Set
    End Property

    Private m_GridFilter As Janus.Windows.GridEX.GridEX
    Public Property GridFilter() As Janus.Windows.GridEX.GridEX
        Get
            Return m_GridFilter
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            m_GridFilter = Value
        End Set
    End Property

    ''' <summary>
    ''' Schedule whose FilterCondition this dialog sets and whose FilterConditionApplied it reads
    ''' back.
    ''' </summary>
    Private m_Schedule As Janus.Windows.Schedule.Schedule
    Public Property Schedule() As Janus.Windows.Schedule.Schedule
        Get
            Return m_Schedule
        End Get
        Set(ByVal Value As Janus.Windows.Schedule.Schedule)
            m_Schedule = Value
        End Set
    End Property

#End Region

#Region "Frm Fill "
    ''' <summary>
    ''' Loads the dialog from the condition currently applied to Schedule. Any exception ends the
    ''' fill early and is logged.
    ''' </summary>
    Public Sub frmFilterFill()
        ' The fill order matters: saved filters are bound before the grid search below, the column
        ' list must hold the (None) item before index 0 is selected, and the combos are filled
        ' before the applied condition is copied into them. Selecting index 0 fires
        ' cboColumn0_SelectedIndexChanged, which disables the value and operator controls until a
        ' column is restored.
        Try
            usrViewCalendar.BindFiltersCalendar()
            FillColumnListAll(Grid.RootTable.Columns)
            cboColumn0.SelectedIndex = 0
            FillOperatorCombo()
            FillCurrentCombos()

            If Not Schedule.FilterConditionApplied Is Nothing Then
                ' A Value2 tag starting with STATIC marks a condition built by
                ' ApplyFilterCondition from a contact, company or group choice; any other
                ' condition is a single field condition restored in the Else branch. Example:
                ' company text North with Subject Contains call gives an outer condition with
                ' Value1 North, Value2 STATIC:COMPANIES and one nested condition, so the company
                ' radio, its text and the Subject condition are all restored.
                If Schedule.FilterConditionApplied.Value2.ToString.ToUpper.StartsWith("STATIC", StringComparison.Ordinal) Then
                    Dim SetToAll As Boolean = True
                    Select Case Schedule.FilterConditionApplied.Value2.ToString.ToUpper
                        Case "STATIC:CONTACTS"
                            UiRadioBtnContact.Checked = True
                            ' Value1 holds the contact's full name, which is also the contact
                            ' combo's value member.
                            uiMCboContacts.Value = Schedule.FilterConditionApplied.Value1
                            SetToAll = False
                        Case "STATIC:COMPANIES"
                            UiRadioBtnCompany.Checked = True
                            uiCboCompanies.Text = Schedule.FilterConditionApplied.Value1.ToString
                            SetToAll = False
                        Case "STATIC:GROUPS"
                            UiRadioBtnGroup.Checked = True
                            uiCboGroups.Text = Schedule.FilterConditionApplied.Value1.ToString
                            SetToAll = False
                    End Select

                    ' Selects the saved-filter row whose Text contains the applied condition's
                    ' Key.
                    GridEX_SavedFilters.Find(GridEX_SavedFilters.RootTable.Columns("Text"), Janus.Windows.GridEX.ConditionOperator.Contains, Schedule.FilterConditionApplied.Key, -1, 1)

                    ' SetToAll stays True only when the tag matched none of the three kinds.
                    ' Otherwise the field condition is loaded from the first nested condition, and only
                    ' when there is exactly one.
                    If Not SetToAll Then
                        If Schedule.FilterConditionApplied.Conditions.Count = 1 Then

                            txtValue1.Text = Schedule.FilterConditionApplied.Conditions(0).Value1.ToString
                            txtValue2.Text = Schedule.FilterConditionApplied.Conditions(0).Value2.ToString
                            ' Setting the operator fires cboOperator_SelectedIndexChanged, which
                            ' shows or hides txtValue2 for Between and NotBetween.
                            cboOperator.SelectedItem = Schedule.FilterConditionApplied.Conditions(0).ConditionOperator
                            ' Relies on the nested condition's field key naming a column of Grid's
                            ' root table, since the combo items hold Grid columns.
                            Dim oColumn As GridEXColumn =
                                                Grid.RootTable.Columns(Schedule.FilterConditionApplied.Conditions.Item(0).Field.Key)
                            Dim oObject As Object
                            ' Items are matched by reference to the column object, so a match is
                            ' found only when the item was built from this same Grid column
                            ' collection.
                            For Each oObject In cboColumn0.Items
                                If CType(oObject, ObjectNamed).Value Is oColumn Then
                                    cboColumn0.SelectedItem = oObject
                                End If
                            Next
                        End If
                    End If
                Else
                    ' A condition without the STATIC tag is a single field condition whose values,
                    ' operator and field sit on the condition itself.
                    txtValue1.Text = Schedule.FilterConditionApplied.Value1.ToString
                    txtValue2.Text = Schedule.FilterConditionApplied.Value2.ToString
                    cboOperator.SelectedItem = Schedule.FilterConditionApplied.ConditionOperator
                    Dim oColumn As GridEXColumn = Grid.RootTable.Columns(Schedule.FilterConditionApplied.Field.Key)
                    Dim oObject As Object
                    For Each oObject In cboColumn0.Items
                        If CType(oObject, ObjectNamed).Value Is oColumn Then
                            cboColumn0.SelectedItem = oObject
                        End If
                    Next
                End If
            Else 'had to add else because when applying filter there was a null exception.
                txtValue1.Enabled = False
                txtValue2.Enabled = False
                cboOperator.Enabled = False
                GridEX_SavedFilters.Row = -3
            End If

            ' The filters panel may not exist in the view's panel manager; the checkbox then shows
            ' unchecked, otherwise it mirrors the panel's visibility.
            If Me.usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters") Is Nothing Then
                chkShowFilterPanel.Checked = False
            Else
                chkShowFilterPanel.Checked = Me.usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters").Visible
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmFilterFill")
        End Try
        ' The handler is attached only after the checkbox has been set, so loading its state does
        ' not close, dock or save the panel layout. It is attached even when the fill above
        ' failed.
        AddHandler chkShowFilterPanel.CheckedChanged, AddressOf chkShowFilterPanel_CheckedChanged

    End Sub

    ''' <summary>
    ''' Rebuilds the column combo: a (None) entry at index 0 followed by one ObjectNamed per column,
    ''' pairing the column with its display text. Other handlers test for the Name (None) to tell
    ''' "no column" from a real one.
    ''' </summary>
    Private Sub FillColumnListAll(ByVal columns As Janus.Windows.GridEX.GridEXColumnCollection)
        Try
            Dim column As GridEXColumn
            Dim i As Integer

            cboColumn0.DisplayMember = "Name"
            cboColumn0.Items.Clear()
            cboColumn0.Items.Add(New ObjectNamed(Nothing, "(None)"))
            If mVisibleFields Is Nothing Then
                mVisibleFields = New ArrayList
            End If

            For i = 0 To columns.Count - 1
                column = columns(i)
                mVisibleFields.Add(column)
            Next

            ' Invariant-culture comparison with StringSort keeps the order independent of the
            ' user's culture, with hyphens and apostrophes sorted as symbols rather than given
            ' special weight.
            Dim comparer As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
            Dim sorter As New ColumnCaptionSort(comparer, System.Globalization.CompareOptions.StringSort)
            mVisibleFields.Sort(sorter)

            Dim obj As Object
            Dim [Object] As ObjectNamed
            Dim sorter2 As New ColumnCaptionSort(comparer, System.Globalization.CompareOptions.StringSort)

            If mVisibleFields Is Nothing Then
                Return
            End If
            For Each obj In mVisibleFields
                column = obj
                ' Item text comes from GetColumnFriendlyName and is shown through DisplayMember
                ' Name; Value keeps the column itself for later lookups.
                [Object] = New ObjectNamed(column, GetColumnFriendlyName(column, True, ACTTableName.Group.ToString))
                cboColumn0.Items.Add([Object])
            Next

        Catch ex As Exception
            LogError.Write(ex, "FillColumnListAll")
        End Try
    End Sub

    ''' <summary>
    ''' Binds the group and company combos to lists sorted ascending by name and preselects the
    ''' host's current group, company and contact, so a radio choice starts on what the user is
    ''' working with. A failure in one part skips the rest.
    ''' </summary>
    Private Sub FillCurrentCombos()
        Try
            Dim SortList(0) As SortCriteria
            Dim descriptor As GroupFieldDescriptor = HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.NAME", True)
            Dim criteria As New SortCriteria(descriptor, ListSortDirection.Ascending)
            SortList(0) = criteria
            uiCboGroups.DataSource = HostFramework.Groups.GetGroups(SortList)
            uiCboGroups.SelectedValue = HostApplication.ApplicationState.CurrentGroup

            Dim SortListCom(0) As SortCriteria
            Dim descriptorCom As GroupFieldDescriptor = HostFramework.Groups.GetGroupFieldDescriptor("TBL_COMPANY.NAME", True)
            Dim criteriaCom As New SortCriteria(descriptorCom, ListSortDirection.Ascending)
            SortListCom(0) = criteriaCom
            uiCboCompanies.DataSource = HostFramework.Companies.GetCompanies(SortListCom)
            uiCboCompanies.SelectedValue = HostApplication.ApplicationState.CurrentCompany

            ' With no current contact the contact combo keeps its existing value.
            If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                uiMCboContacts.Value = HostApplication.ApplicationState.CurrentContact.FullName
            End If
        Catch ex As Exception
            LogError.Write(ex, "FillCurrentCombos")
        End Try

    End Sub

    ''' <summary>
    ''' Binds every ConditionOperator value to the operator combo; the default is the element at
    ''' index 8 of the array GetValues returns, so the default moves if the enumeration changes.
    ''' </summary>
    Private Sub FillOperatorCombo()
        Try
            Dim oArray As Array = System.Enum.GetValues(Janus.Windows.GridEX.ConditionOperator.Equal.GetType)
            cboOperator.DataSource = oArray
            cboOperator.SelectedItem = oArray.GetValue(8)
        Catch ex As Exception
            LogError.Write(ex, "FillOperatorCombo")
        End Try
    End Sub

#End Region

#Region "Operator Selection"
    ''' <summary>
    ''' Between and NotBetween need two values: txtValue2 and its label are shown and txtValue1
    ''' narrows to 105 to share the row. Any other operator hides them and widens txtValue1 to 208.
    ''' twoValues records the state for ApplyFilterCondition.
    ''' </summary>
    Private Sub cboOperator_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOperator.SelectedIndexChanged
        Try
            Dim currentOperator As Janus.Windows.GridEX.ConditionOperator = CType(cboOperator.SelectedItem, Janus.Windows.GridEX.ConditionOperator)
            If currentOperator = Janus.Windows.GridEX.ConditionOperator.Between OrElse currentOperator = Janus.Windows.GridEX.ConditionOperator.NotBetween Then
                txtValue2.Visible = True
                lblValue2.Visible = True
                txtValue1.Width = 105
                twoValues = True
            Else
                txtValue2.Visible = False
                lblValue2.Visible = False
                txtValue1.Width = 208
                twoValues = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboOperator_SelectedIndexChanged")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Numbers and dates are parsed with the current culture. Other column types are returned as
    ''' text. A failed parse of empty text gives Nothing as the value; a failed parse of other text
    ''' is logged, shown to the user and thrown again.
    ''' </summary>
    Private Function ParseText(ByVal text As String, ByVal column As GridEXColumn) As Object
        Try
            ' Type.GetType with these names gives the core types, so the tests compare the
            ' column's data type exactly, and any other type is returned as text. Example: on an
            ' Int32 column, 12 gives the integer 12, empty text fails in Int32.Parse and gives
            ' Nothing, and abc is reported and rethrown.
            If column.Type.Equals(Type.GetType("System.Int32")) Then
                Return Int32.Parse(text)
            ElseIf column.Type.Equals(Type.GetType("System.DateTime")) Then
                Return DateTime.Parse(text)
            ElseIf column.Type.Equals(Type.GetType("System.Int16")) Then
                Return Int16.Parse(text)
            ElseIf column.Type.Equals(Type.GetType("System.Double")) Then
                Return Double.Parse(text)
            Else
                Return text
            End If
        Catch ex As Exception
            LogError.Write(ex, "ParseText")
            If text <> String.Empty Then
                MessageBox.Show("'" & text & "' is not a valid value for " & column.Caption & ".", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Rethrowing lets ApplyFilterCondition's catch end the build before
                ' Schedule.FilterCondition is assigned, so the schedule keeps its existing filter.
                Throw
            End If
        End Try
        Return Nothing
    End Function

#Region " Apply Filter "

    ''' <summary>
    ''' Returns True only when a condition was assigned to Schedule.FilterCondition, and False for
    ''' All with no column condition or on any failure. The radio part becomes an outer condition
    ''' tagged in Value2. The column part is either the whole filter or is joined to it with And as
    ''' its single nested condition, which is the shape frmFilterFill reads back.
    ''' </summary>
    Private Function ApplyFilterCondition() As Boolean
        ApplyFilterCondition = False
        Try

            Dim ggschedulefilter As New ScheduleFilterCondition
            ' Filter by Contact
            If UiRadioBtnAll.Checked Then
                ggschedulefilter = Nothing
            End If

            If UiRadioBtnContact.Checked Then
                ' Each sync of a column into the task list grid is followed by RetrieveFields, so
                ' Schedule.Fields is refreshed before a field is looked up by name. The contact
                ' condition is built only when the schedule has fields; the company and group ones
                ' are built without that check.
                Gallanex.Common.Classes.Activities.SyncColumnsInGridex("ScheduledWith", usrViewCalendar.GridExTaskList)
                Schedule.RetrieveFields()
                If Schedule.Fields.Count <> 0 Then
                    ggschedulefilter = New ScheduleFilterCondition(Schedule.Fields("ScheduledWith"), Janus.Windows.Schedule.ConditionOperator.Contains, uiMCboContacts.Value.ToString.Trim, "STATIC:CONTACTS")
                End If
            End If

            If UiRadioBtnCompany.Checked Then
                Gallanex.Common.Classes.Activities.SyncColumnsInGridex("Companies", usrViewCalendar.GridExTaskList)
                Schedule.RetrieveFields()
                ' Company and group filters both match on the AssociatedWith field and differ only
                ' in the text matched and the tag in Value2.
                ggschedulefilter = New ScheduleFilterCondition(Schedule.Fields("AssociatedWith"), Janus.Windows.Schedule.ConditionOperator.Contains, uiCboCompanies.Text.Trim, "STATIC:COMPANIES")
            End If

            If UiRadioBtnGroup.Checked Then
                Gallanex.Common.Classes.Activities.SyncColumnsInGridex("Groups", usrViewCalendar.GridExTaskList)
                Schedule.RetrieveFields()
                ggschedulefilter = New ScheduleFilterCondition(Schedule.Fields("AssociatedWith"), Janus.Windows.Schedule.ConditionOperator.Contains, uiCboGroups.Text.Trim, "STATIC:GROUPS")
            End If

            'check Second Condition


            ' ********************************************************************************************
            If CType(cboColumn0.SelectedItem, ObjectNamed).Name = "(None)" Then
            Else
                Dim column0 As GridEXColumn = cboColumn0.SelectedItem.Value
                ' The combo holds GridEX operator values; CType converts them to the Schedule
                ' enumeration by underlying number, so both enumerations must number their
                ' operators alike.
                Dim currentOperator0 As Janus.Windows.Schedule.ConditionOperator = CType(cboOperator.SelectedItem, Janus.Windows.Schedule.ConditionOperator)
                ' A column condition is added when the operator can work without a value or when
                ' txtValue1 has text. Example: Equal with empty text adds nothing, while IsEmpty
                ' with empty text on a number or date column adds a condition whose first value is
                ' Nothing, because ParseText returns Nothing for that case.
                If (currentOperator0 = Janus.Windows.Schedule.ConditionOperator.IsNull _
                        Or currentOperator0 = Janus.Windows.Schedule.ConditionOperator.IsEmpty _
                        Or currentOperator0 = Janus.Windows.Schedule.ConditionOperator.NotContains _
                        Or currentOperator0 = Janus.Windows.Schedule.ConditionOperator.Contains) _
                        Or txtValue1.Text <> String.Empty Then
                    Dim value0 As Object = ParseText(txtValue1.Text, column0)
                    Dim value1 As Object = Nothing
                    ' The second value is parsed only for Between and NotBetween. Otherwise it is
                    ' an empty string.
                    If twoValues Then
                        value1 = ParseText(txtValue2.Text, column0)
                    Else
                        value1 = String.Empty
                    End If
                    ' The column is synced by its DataMember, and the schedule field is then
                    ' looked up by that same DataMember.
                    Gallanex.Common.Classes.Activities.SyncColumnsInGridex(column0.DataMember, usrViewCalendar.GridExTaskList)
                    Schedule.RetrieveFields()
                    If ggschedulefilter Is Nothing Then
                        ggschedulefilter = New ScheduleFilterCondition(Schedule.Fields(column0.DataMember), currentOperator0, value0, value1)
                    Else
                        ggschedulefilter.AddCondition(Janus.Windows.Schedule.LogicalOperator.And, _
                            New ScheduleFilterCondition(Schedule.Fields(column0.DataMember), _
                                                         currentOperator0, value0, value1))
                    End If

                End If
            End If

            ' Assigning Nothing clears any filter on the schedule.
            Schedule.FilterCondition = ggschedulefilter
            If ggschedulefilter Is Nothing Then
                Return False
            Else
                Return True

            End If

        Catch ex As Exception
            ApplyFilterCondition = False
            LogError.Write(ex, "ApplyFilterCondition")
        End Try

    End Function
#End Region

#Region " Buttons"

    ''' <summary>
    ''' Only a successful apply disables every saved rule and writes the rules file with schema, so
    ''' no saved rule stays enabled beside the new filter. The dialog closes whether or not the
    ''' apply succeeded, including after a parse error message.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Try

            If ApplyFilterCondition() Then
                For Each drr As DataRow In usrViewCalendar.oDSCalendarFilters.Tables("Rules").Rows
                    drr.Item("isEnabled") = "FALSE"
                Next

                usrViewCalendar.oDSCalendarFilters.WriteXml(usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, System.Data.XmlWriteMode.WriteSchema)
            End If


            Me.Close()
        Catch ex As Exception
            LogError.Write(ex, "FrmFilter:uiBtnOK_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Clears the schedule filter and resets the dialog. Index 0 selects (None), which disables the
    ''' column controls through cboColumn0_SelectedIndexChanged, and checking All disables the
    ''' lookup combos. All saved rules are disabled and the file is rewritten, while the dialog
    ''' stays open.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            Schedule.FilterCondition = Nothing
            cboColumn0.SelectedIndex = 0
            UiRadioBtnAll.Checked = True

            For Each drr As DataRow In Me.usrViewCalendar.oDSCalendarFilters.Tables("Rules").Rows
                drr.Item("isEnabled") = "FALSE"
            Next
            usrViewCalendar.oDSCalendarFilters.WriteXml(usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, System.Data.XmlWriteMode.WriteSchema)

        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub
    ''' <summary>
    ''' The operator and value boxes can be used only while a real column is chosen.
    ''' </summary>
    Private Sub cboColumn0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColumn0.SelectedIndexChanged
        Try
            If CType(CType(sender, ComboBox).SelectedItem, ObjectNamed).Name = "(None)" Then

                txtValue1.Enabled = False
                txtValue2.Enabled = False
                cboOperator.Enabled = False
            Else
                txtValue1.Enabled = True
                txtValue2.Enabled = True
                cboOperator.Enabled = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "cboColumn0_SelectedIndexChanged")
        End Try
    End Sub
    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Handles all four radio buttons and reads their Checked states rather than the sender. The
    ''' unchecked and checked events of one switch therefore end in the same state: only the combo
    ''' for the checked kind is enabled and focused.
    ''' </summary>
    Private Sub UiRadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiRadioBtnAll.CheckedChanged, UiRadioBtnCompany.CheckedChanged, UiRadioBtnContact.CheckedChanged, UiRadioBtnGroup.CheckedChanged
        Try
            uiMCboContacts.Enabled = False
            uiCboCompanies.Enabled = False
            uiCboGroups.Enabled = False
            If UiRadioBtnContact.Checked Then
                uiMCboContacts.Enabled = True
                ' The contact list is bound the first time Contact is chosen. Display, data and
                ' value members are all the full name, so Value is the name string that
                ' ApplyFilterCondition matches with Contains and frmFilterFill restores.
                If uiMCboContacts.DataSource Is Nothing Then
                    uiMCboContacts.DataSource = HostApplication.ApplicationState.CurrentContactList
                    uiMCboContacts.DisplayMember = "TBL_CONTACT.FULLNAME"
                    uiMCboContacts.DataMember = "TBL_CONTACT.FULLNAME"
                    uiMCboContacts.ValueMember = "TBL_CONTACT.FULLNAME"
                End If
                uiMCboContacts.Focus()
            End If
            If UiRadioBtnCompany.Checked Then
                uiCboCompanies.Enabled = True
                uiCboCompanies.Focus()
            End If
            If UiRadioBtnGroup.Checked Then
                uiCboGroups.Enabled = True
                uiCboGroups.Focus()
            End If
        Catch ex As Exception
            LogError.Write(ex, "UiRadioButton1_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Shows or closes the filters panel to match the checkbox, and docks an auto-hidden panel so
    ''' it appears. The panel layout file is saved even when the panel is not found.
    ''' </summary>
    Private Sub chkShowFilterPanel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not Me.usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters") Is Nothing Then
                Me.usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters").Closed = Not chkShowFilterPanel.Checked
                If Me.usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters").DockState = Janus.Windows.UI.Dock.PanelDockState.AutoHidden Then
                    Me.usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters").DockState = Janus.Windows.UI.Dock.PanelDockState.Docked
                End If
            End If

            Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(Me.usrViewCalendar.PreferencesCVP.xmlFileNamePanelLayout, Me.usrViewCalendar.UiPanelManager1)

        Catch ex As Exception
            LogError.Write(ex, "chkShowFilterPanel_CheckedChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected saved filter after a confirmation whose default button is No. Grid
    ''' deletion is switched on only around the Delete call, so it stays off the rest of the time.
    ''' </summary>
    Private Sub UiBtnDeleteFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnDeleteFilter.Click
        Try
            If Not GridEX_SavedFilters.GetRow Is Nothing Then
                Dim sThrown As String
                sThrown = GridEX_SavedFilters.GetRow.DataRow.Key.ToString
                If MessageBox.Show("Are you sure you want to delete this filter named : " + "'" + sThrown + "'" + " ?", "I-Calendar", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    GridEX_SavedFilters.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[True]
                    GridEX_SavedFilters.Delete()
                    GridEX_SavedFilters.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.[False]

                    ' The matching rule is found by its Key, the filter name shown in the grid.
                    ' Exit For removes only the first match and stops before the loop goes on over
                    ' rows that Delete may have changed.
                    For Each drr As DataRow In usrViewCalendar.oDSCalendarFilters.Tables("Rules").Rows
                        If drr.Item("Key") = sThrown Then
                            drr.Delete()
                            Exit For
                        End If
                    Next

                    usrViewCalendar.oDSCalendarFilters.WriteXml(usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, System.Data.XmlWriteMode.WriteSchema)
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "UiBtnDeleteFilter_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Applies the dialog's filter and then, if the user gives a name, stores it as a new enabled
    ''' rule in the Rules table with a fixed format style and rewrites the file. The proposed name
    ''' is the condition's text with parentheses removed. An empty name or Cancel saves nothing, but
    ''' the filter stays applied.
    ''' </summary>
    Private Sub UiBtnSaveFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnSaveFilter.Click
        Try
            If ApplyFilterCondition() Then
                ' Saving is refused when the applied condition has no field.
                If Schedule.FilterConditionApplied.Field Is Nothing Then
                    MessageBox.Show("No current filter conditions are applied.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else

                    Dim dlgbox As Utilities.frmDataEntryTextBox = New Utilities.frmDataEntryTextBox
                    dlgbox.label1.Text = "Enter Filter Name"
                    dlgbox.TextBox1.Text = Schedule.FilterCondition.FilterCondition.ToString.Replace("(", "").Replace(")", "")
                    If dlgbox.ShowDialog = DialogResult.OK Then
                        If Not dlgbox.TextBox1.Text = String.Empty Then
                            Dim oDataTable As DataTable = usrViewCalendar.oDSCalendarFilters.Tables("Rules")
                            Dim dr As DataRow = oDataTable.NewRow
                            ' Column2 and TargetColumn both take the field's DataMember, and the
                            ' operator is stored as its integer value.
                            dr.Item("AllowMerge") = True
                            dr.Item("Column2") = Schedule.FilterCondition.FilterCondition.Field.DataMember
                            ' The format values are fixed and are not taken from the dialog.
                            dr.Item("ConditionOperator") = CInt(Schedule.FilterCondition.FilterCondition.ConditionOperator)
                            dr.Item("isEnabled") = True
                            dr.Item("FormatStyle_Appearance") = "Empty"
                            dr.Item("FormatStyle_BackColor") = "-8323200"
                            dr.Item("FormatStyle_BackColorGradient") = "0"
                            dr.Item("FormatStyle_BackgroundGradientMode") = 0
                            dr.Item("FormatStyle_Blend") = -1
                            dr.Item("FormatStyle_BlendGradient") = -1
                            dr.Item("FormatStyle_Font") = "Arial"
                            dr.Item("FormatStyle_FontSize") = 8
                            dr.Item("FormatStyle_FontBold") = False
                            dr.Item("FormatStyle_FontItalic") = False
                            dr.Item("FormatStyle_FontStrikeout") = False
                            dr.Item("FormatStyle_FontUnderline") = False
                            dr.Item("FormatStyle_ForeColor") = "-16777216"
                            dr.Item("Key") = dlgbox.TextBox1.Text
                            dr.Item("TargetColumn") = Schedule.FilterCondition.FilterCondition.Field.DataMember
                            dr.Item("Value1") = Schedule.FilterCondition.FilterCondition.Value1
                            dr.Item("Value2") = Schedule.FilterCondition.FilterCondition.Value2
                            oDataTable.Rows.Add(dr)
                            usrViewCalendar.oDSCalendarFilters.WriteXml(usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, System.Data.XmlWriteMode.WriteSchema)
                            ' The saved-filters grid is rebound so the new row can be found by
                            ' name below.
                            usrViewCalendar.BindFiltersCalendar()
                            usrViewCalendar.BindFiltersCalendar()

                            'finds the filter that is maybe set the same as another
                            GridEX_SavedFilters.Find(GridEX_SavedFilters.RootTable.Columns("Text"), Janus.Windows.GridEX.ConditionOperator.Contains, dlgbox.TextBox1.Text, -1, 1)
                        End If
                    End If
                End If
            Else
                ' Reached when the apply returned False, which covers All with no column condition
                ' as well as a parse or other error.
                MessageBox.Show("Please select some filter option before saving.", "I-Calendar", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "UiBtnSaveFilter_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Makes the double-clicked saved filter the only enabled rule: rows whose Key equals the
    ''' clicked row's key are set to TRUE and all others to FALSE. The file is written and the
    ''' dialog closes, without this handler assigning Schedule.FilterCondition.
    ''' </summary>
    Private Sub GridEX_SavedFilters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_SavedFilters.DoubleClick
        Try
            For Each drr As DataRow In Me.usrViewCalendar.oDSCalendarFilters.Tables("Rules").Rows
                If drr.Item("Key") = GridEX_SavedFilters.GetRow.DataRow.Key.ToString Then
                    drr.Item("isEnabled") = "TRUE"
                Else
                    drr.Item("isEnabled") = "FALSE"
                End If
            Next

            usrViewCalendar.oDSCalendarFilters.WriteXml(usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, System.Data.XmlWriteMode.WriteSchema)
            Me.Close()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_SavedFilters_DoubleClick")
        End Try
    End Sub
End Class
