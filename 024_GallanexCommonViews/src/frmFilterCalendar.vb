' Builds and applies a filter for a calendar schedule from a dialog, and manages named filter
' rules that are saved to an XML file. The caller sets Grid and Schedule, then calls
' frmFilterFill, which loads the column, operator, group and company lists and puts the schedule's
' current filter back into the controls. ApplyFilterCondition turns the radio choice (all,
' contact, company or group) plus an optional column condition into one ScheduleFilterCondition
' and assigns it to the schedule. The save, delete, double-click, OK and remove handlers all edit
' the "Rules" table of the calendar view's filter dataset, then rewrite its XML file. The calendar
' view passed to the constructor provides that dataset, the file paths, the panel manager and the
' task grid whose columns are synced before each condition is built.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.GridEx.Sorting
Imports Act.Framework.Groups
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports System.Globalization
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.GridEX.EditControls


Public Class frmFilterCalendar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds every column of Grid, sorted by caption, and backs the column combo. It is created
    ''' once and only added to, so each fill appends the grid's columns again.
    ''' </summary>
    Private mVisibleFields As ArrayList
    ''' <summary>
    ''' Set by cboOperator_SelectedIndexChanged for Between and NotBetween. ApplyFilterCondition
    ''' parses the second box only while this is True.
    ''' </summary>
    Private twoValues As Boolean
    ''' <summary>
    ''' Provides the current group, company, contact and contact list that preset and feed the
    ''' entity combos.
    ''' </summary>
    Private HostApplication As ActApplication
    ''' <summary>
    ''' Source of the sorted group and company lists shown in the combos.
    ''' </summary>
    Private HostFramework As ActFramework


#Region "Properties"
    ''' <summary>
    ''' Supplies the columns offered in the column combo, and is used to turn a restored condition's
    ''' field key back into a column.
    ''' </summary>
    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return m_Grid
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            m_Grid = Value
        End Set
    End Property

    Private m_Grid As Janus.Windows.GridEX.GridEX

    Public Property GridFilter() As Janus.Windows.GridEX.GridEX
        Get
            Return m_GridFilter
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            m_GridFilter = Value
        End Set
    End Property

    Private m_GridFilter As Janus.Windows.GridEX.GridEX

    ''' <summary>
    ''' The schedule whose FilterConditionApplied is read back by frmFilterFill and whose
    ''' FilterCondition is replaced by ApplyFilterCondition and uiBtnRemove_Click. Other methods use
    ''' the m_Schedule field directly.
    ''' </summary>
    Public Property Schedule() As Janus.Windows.Schedule.Schedule
        Get
            Return m_Schedule
        End Get
        Set(ByVal Value As Janus.Windows.Schedule.Schedule)
            m_Schedule = Value
        End Set
    End Property

    Private m_Schedule As Janus.Windows.Schedule.Schedule


#End Region

#Region "Methods"

    ''' <summary>
    ''' Only stores the host objects and the calendar view. Grid and Schedule are not set here, so
    ''' they must be assigned before frmFilterFill runs.
    ''' </summary>
    Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal usrViewCalendar As UsrViewCalendar)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.usrViewCalendar = usrViewCalendar


    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' The owning calendar view. It holds the oDSCalendarFilters dataset, the preference file
    ''' names, UiPanelManager1 and GridExTaskList, which the handlers read and write.
    ''' </summary>
    Private usrViewCalendar As UsrViewCalendar

    ''' <summary>
    ''' Loads the lists and shows the schedule's current filter. Grid and Schedule must be set
    ''' first. Any exception is logged and ends the fill, and later controls keep their designer
    ''' values.
    ''' </summary>
    Public Sub frmFilterFill()
        Try

            ' Binds the saved-filter grid first so that the Find calls below have rows to search.
            usrViewCalendar.BindFiltersCalendar()
            FillColumnListAll(Grid.RootTable.Columns)
            Me.cboColumn0.SelectedIndex = 0
            FillOperatorCombo()
            FillCurrentCombos()

            If Not Schedule.FilterConditionApplied Is Nothing Then

                ' A Value2 starting with "STATIC" marks a contact, company or group filter built
                ' by ApplyFilterCondition, which passes the "STATIC:..." tag as the condition's
                ' second value.
                If Schedule.FilterConditionApplied.Value2.ToString().ToUpper().StartsWith("STATIC", StringComparison.Ordinal) Then
                    ' Each of the three known tags sets this to False. Only a STATIC tag not
                    ' listed below keeps it True and has its single nested condition copied into
                    ' the column controls.
                    Dim AppliedSaved As Boolean = True
                    Select Case Schedule.FilterConditionApplied.Value2.ToString().ToUpper()

                        Case "STATIC:CONTACTS"
                            UiRadioBtnContact.Checked = True
                            ' Value1 holds the trimmed text that was chosen in that combo when the
                            ' condition was built, so the same text selects it again.
                            uiMCboContacts.Value = Schedule.FilterConditionApplied.Value1
                            AppliedSaved = False

                        Case "STATIC:COMPANIES"
                            UiRadioBtnCompany.Checked = True
                            uiCboCompanies.Text = Schedule.FilterConditionApplied.Value1.ToString()
                            AppliedSaved = False

                        Case "STATIC:GROUPS"
                            UiRadioBtnGroup.Checked = True
                            uiCboGroups.Text = Schedule.FilterConditionApplied.Value1.ToString()


                            AppliedSaved = False
                    End Select

                    ' Selects the saved-filter row whose Text contains the applied condition's
                    ' Key, if one exists.
                    GridEX_SavedFilters.Find(GridEX_SavedFilters.RootTable.Columns("Text"), Janus.Windows.GridEX.ConditionOperator.Contains, Schedule.FilterConditionApplied.Key, -1, 1)
                    If AppliedSaved Then

                        If Schedule.FilterConditionApplied.Conditions.Count = 1 Then

                            Me.txtValue1.Text = Schedule.FilterConditionApplied.Conditions(0).Value1.ToString()
                            Me.txtValue2.Text = Schedule.FilterConditionApplied.Conditions(0).Value2.ToString()
                            Me.cboOperator.SelectedItem = Schedule.FilterConditionApplied.Conditions(0).ConditionOperator

                            ' Try to find the column in the column combo
                            Dim col As Janus.Windows.GridEX.GridEXColumn = Grid.RootTable.Columns(Schedule.FilterConditionApplied.Conditions(0).Field.Key)

                            ' Matches by object reference against each ObjectNamed.Value. The loop
                            ' does not stop at a match, so the last match is selected.
                            For Each value As Object In cboColumn0.Items
                                If DirectCast(value, Gallanex.Common.Classes.Objects.ObjectNamed).Value Is col Then
                                    cboColumn0.SelectedItem = value
                                End If
                            Next

                        End If

                    End If

                Else
                    ' A plain column condition: both values and the operator are copied back as
                    ' they are.
                    Me.txtValue1.Text = Schedule.FilterConditionApplied.Value1.ToString()
                    Me.txtValue2.Text = Schedule.FilterConditionApplied.Value2.ToString()
                    Me.cboOperator.SelectedItem = Schedule.FilterConditionApplied.ConditionOperator

                    ' Try to find the column in the column combo
                    Dim col As Janus.Windows.GridEX.GridEXColumn = Grid.RootTable.Columns(Schedule.FilterConditionApplied.Field.Key)

                    For Each value As Object In cboColumn0.Items
                        If DirectCast(value, Gallanex.Common.Classes.Objects.ObjectNamed).Value Is col Then
                            cboColumn0.SelectedItem = value
                        End If
                    Next

                End If
            Else

                ' No filter is applied, so the value boxes and operator stay disabled until a
                ' column is chosen.
                txtValue1.Enabled = False
                txtValue2.Enabled = False
                cboOperator.Enabled = False
                Me.GridEX_SavedFilters.Row = -3
            End If


            ' The checkbox reflects whether the view's filter panel is visible, and it is
            ' unchecked when that panel does not exist.
            If usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters") Is Nothing Then Me.chkShowFilterPanel.Checked = False Else Me.chkShowFilterPanel.Checked = usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters").Visible
            ' The handler is attached only after the initial Checked value is set, so loading the
            ' form does not run the panel reset, show the prompt or save the layout.
            AddHandler chkShowFilterPanel.CheckedChanged, AddressOf chkShowFilterPanel_CheckedChanged

        Catch ex As Exception
            LogError.Write(ex, "frmFilterFill")
        End Try
    End Sub

 
    ''' <summary>
    ''' Fills the column combo with a "(None)" entry and then one entry per column, sorted by
    ''' caption. "(None)" is added before the sorted entries, so it stays at index 0, which
    ''' frmFilterFill and uiBtnRemove_Click select.
    ''' </summary>
    Private Sub FillColumnListAll(ByVal columns As Janus.Windows.GridEX.GridEXColumnCollection)
        Try
            cboColumn0.DisplayMember = "Name"

            Me.cboColumn0.Items.Clear()

            ' "(None)" carries no column. Other handlers detect it by its Name and not by its
            ' Value.
            Me.cboColumn0.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Nothing, "(None)"))
            If (mVisibleFields Is Nothing) Then
                mVisibleFields = New ArrayList
            End If

            Dim index As Integer
            For index = 0 To columns.Count - 1
                Dim column As Janus.Windows.GridEX.GridEXColumn
                column = columns(index)
                mVisibleFields.Add(column)
            Next

            Dim ci As CompareInfo = CultureInfo.InvariantCulture.CompareInfo
            ' Sorts with invariant-culture StringSort comparison so the order does not depend on
            ' the user's locale.
            Dim comparer As New ColumnCaptionSort(ci, CompareOptions.StringSort)

            mVisibleFields.Sort(comparer)

            Dim col As Janus.Windows.GridEX.GridEXColumn
            Dim sortComparer As New ColumnCaptionSort(ci, CompareOptions.StringSort)
            If Not mVisibleFields Is Nothing Then
                For Each col In mVisibleFields
                    ' Each entry keeps the column object as its Value, which ApplyFilterCondition
                    ' reads, and shows a name built for the calendar table.
                    Dim emp As New Gallanex.Common.Classes.Objects.ObjectNamed(col, GetColumnFriendlyName(col, False, Gallanex.Common.Classes.ACTData.ACTTableName.CALENDAR.ToString))
                    cboColumn0.Items.Add(emp)

                Next

            End If
        Catch ex As System.Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FillColumnListAll")
        End Try
    End Sub

    ''' <summary>
    ''' Binds the group and company combos to lists sorted by name, ascending, and presets all three
    ''' entity combos to the application's current group, company and contact.
    ''' </summary>
    Private Sub FillCurrentCombos()

        Try

            Dim Groups(0) As SortCriteria
            Dim GroupsSort As GroupFieldDescriptor = HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.NAME", True)
            Groups(0) = New SortCriteria(GroupsSort, ComponentModel.ListSortDirection.Ascending)
            uiCboGroups.DataSource = HostFramework.Groups.GetGroups(Groups)
            uiCboGroups.SelectedValue = HostApplication.ApplicationState.CurrentGroup


            Dim Companies(0) As SortCriteria
            Dim CompaniesSort As GroupFieldDescriptor = HostFramework.Groups.GetGroupFieldDescriptor("TBL_COMPANY.NAME", True)
            Companies(0) = New SortCriteria(CompaniesSort, ComponentModel.ListSortDirection.Ascending)
            uiCboCompanies.DataSource = HostFramework.Companies.GetCompanies(Companies)
            uiCboCompanies.SelectedValue = HostApplication.ApplicationState.CurrentCompany

            ' With no current contact, the contact combo keeps its designer value.
            If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                uiMCboContacts.Value = HostApplication.ApplicationState.CurrentContact.FullName
            End If

        Catch ex As Exception

            LogError.Write(ex, "FillCurrentCombos")


        End Try

    End Sub

    ''' <summary>
    ''' Lists every GridEX ConditionOperator value and preselects the one at index 8 of the array
    ''' from Enum.GetValues.
    ''' </summary>
    Private Sub FillOperatorCombo()

        Try

            Dim ops As Array = System.Enum.GetValues((New Janus.Windows.GridEX.ConditionOperator).GetType)

            cboOperator.DataSource = ops

            cboOperator.SelectedItem = ops.GetValue(8)

        Catch ex As Exception

            LogError.Write(ex, "FillOperatorCombo")


        End Try

    End Sub

    ''' <summary>
    ''' Shows the second value box only for range operators. Example: choosing Between shows
    ''' txtValue2, narrows txtValue1 to 105 and sets twoValues, while Contains hides txtValue2 and
    ''' widens txtValue1 to 208.
    ''' </summary>
    Private Sub cboOperator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOperator.SelectedIndexChanged
        Try
            Select Case CType(Me.cboOperator.SelectedItem, Janus.Windows.GridEX.ConditionOperator)
                Case Janus.Windows.GridEX.ConditionOperator.Between, Janus.Windows.GridEX.ConditionOperator.NotBetween
                    ' show the second value
                    Me.txtValue2.Visible = True
                    Me.lblValue2.Visible = True
                    Me.txtValue1.Width = 105
                    Me.twoValues = True
                Case Else
                    ' hide the second value
                    Me.txtValue2.Visible = False
                    Me.lblValue2.Visible = False
                    Me.txtValue1.Width = 208
                    Me.twoValues = False
            End Select

        Catch ex As Exception

            LogError.Write(ex, "cboOperator_SelectedIndexChanged")


        End Try
    End Sub

    ''' <summary>
    ''' Converts box text to the column's type so the condition compares typed values. For example,
    ''' "12" on an Int16 column becomes an Int16 of 12, and any type other than Int32, DateTime,
    ''' Int16 or Double keeps the raw string. A parse failure, such as "abc" on an Int32 column, is
    ''' logged and returns Nothing, which then becomes the condition value.
    ''' </summary>
    Private Function ParseText(ByVal text As String, ByVal column As Janus.Windows.GridEX.GridEXColumn) As Object
        Try
            ' parse the text to column's type
            If column.Type.Equals(System.Type.GetType("System.Int32")) Then
                Return Int32.Parse(text)
            ElseIf column.Type.Equals(System.Type.GetType("System.DateTime")) Then
                Return DateTime.Parse(text)
            ElseIf column.Type.Equals(System.Type.GetType("System.Int16")) Then
                Return Int16.Parse(text)
            ElseIf column.Type.Equals(System.Type.GetType("System.Double")) Then
                Return Double.Parse(text)
            End If

            Return text

        Catch ex As Exception

            LogError.Write(ex, "ParseText")

            Return Nothing

        End Try
    End Function

    ''' <summary>
    ''' Builds the schedule filter from the form and assigns it, returning True when a condition
    ''' (possibly empty) was assigned. It returns False when nothing was assigned (the schedule
    ''' filter is cleared) and when an exception is caught.
    ''' </summary>
    Private Function ApplyFilterCondition() As Boolean
        Dim res As Boolean = False
        Try
            ' Starts as an empty condition, so a selected contact option whose Fields collection
            ' is empty still yields a non-Nothing result.
            Dim fc As New Janus.Windows.Schedule.ScheduleFilterCondition
            ' test if the user did selected any column
            If (UiRadioBtnAll.Checked) Then
                ' "All" means no entity filter. If no column is chosen either, fc stays Nothing
                ' and the schedule filter is removed.
                fc = Nothing
            End If

            If (UiRadioBtnContact.Checked) Then

                ' Each branch syncs the needed column into the task grid and then calls
                ' RetrieveFields, so that the named schedule field exists before it is looked up.
                Gallanex.Common.Classes.Activities.SyncColumnsInGridex("ScheduledWith", Me.usrViewCalendar.GridExTaskList)

                m_Schedule.RetrieveFields()
                ' With an empty Fields collection this branch builds nothing, and fc stays the
                ' empty condition created above.
                If Me.m_Schedule.Fields.Count <> 0 Then
                    fc = New Janus.Windows.Schedule.ScheduleFilterCondition(Me.m_Schedule.Fields("ScheduledWith"), Janus.Windows.Schedule.ConditionOperator.Contains, Me.uiMCboContacts.Value.ToString.Trim, "STATIC:CONTACTS")

                End If

            End If

            If (UiRadioBtnCompany.Checked) Then

                Gallanex.Common.Classes.Activities.SyncColumnsInGridex("Companies", Me.usrViewCalendar.GridExTaskList)

                m_Schedule.RetrieveFields()
                ' Companies and groups both filter the "AssociatedWith" field with Contains on the
                ' combo text. For example, a company chosen in the combo matches activities whose
                ' AssociatedWith text contains its name.
                fc = New Janus.Windows.Schedule.ScheduleFilterCondition(Me.m_Schedule.Fields("AssociatedWith"), Janus.Windows.Schedule.ConditionOperator.Contains, Me.uiCboCompanies.Text.Trim, "STATIC:COMPANIES")


            End If

            If (UiRadioBtnGroup.Checked) Then

                Gallanex.Common.Classes.Activities.SyncColumnsInGridex("Groups", Me.usrViewCalendar.GridExTaskList)

                m_Schedule.RetrieveFields()
                fc = New Janus.Windows.Schedule.ScheduleFilterCondition(Me.m_Schedule.Fields("AssociatedWith"), Janus.Windows.Schedule.ConditionOperator.Contains, Me.uiCboGroups.Text.Trim, "STATIC:GROUPS")

            End If

            ' A column condition is added only when a real column is chosen. It can be combined
            ' with the entity condition built above.
            If Not DirectCast(cboColumn0.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Name = "(None)" Then


                Dim Column As Janus.Windows.GridEX.GridEXColumn
                Column = cboColumn0.SelectedItem.Value
                Dim op As Janus.Windows.Schedule.ConditionOperator
                op = cboOperator.SelectedItem
                Dim Value1 As Object
                Dim Value2 As Object


                ' The empty branch skips the column condition when the operator needs a value and
                ' the first box is empty. IsNull, IsEmpty, Contains and NotContains go ahead even
                ' with an empty box.
                If Not op = Janus.Windows.Schedule.ConditionOperator.IsNull _
                        And Not op = Janus.Windows.Schedule.ConditionOperator.IsEmpty _
                        And Not op = Janus.Windows.Schedule.ConditionOperator.NotContains _
                                    And Not op = Janus.Windows.Schedule.ConditionOperator.Contains _
                                    And txtValue1.Text = String.Empty Then

                Else
                    Value1 = ParseText(txtValue1.Text, Column)
                    Value2 = Nothing

                    ' Example: Between on an Int32 column with "5" and "10" gives Value1 = 5 and
                    ' Value2 = 10. Contains gives Value1 from the first box and Value2 =
                    ' String.Empty.
                    If txtValue2.Enabled AndAlso Me.twoValues Then
                        Value2 = ParseText(Me.txtValue2.Text, Column)
                    Else
                        ' With the second box disabled or hidden, Value2 is an empty string, not Nothing.
                        Value2 = String.Empty
                    End If

                    Gallanex.Common.Classes.Activities.SyncColumnsInGridex(Column.DataMember, Me.usrViewCalendar.GridExTaskList)

                    m_Schedule.RetrieveFields()
                    ' With no entity condition, the column condition stands alone. Otherwise it is
                    ' joined with And, so both must match.
                    If fc Is Nothing Then

                        fc = New Janus.Windows.Schedule.ScheduleFilterCondition(m_Schedule.Fields(Column.DataMember), op, Value1, Value2)
                    Else
                        fc.AddCondition(Janus.Windows.Schedule.LogicalOperator.And, New Janus.Windows.Schedule.ScheduleFilterCondition(m_Schedule.Fields(Column.DataMember), op, Value1, Value2))
                    End If

                End If

            End If

            m_Schedule.FilterCondition = fc
            If fc Is Nothing Then
                Return False
            Else
                Return True
            End If


        Catch ex As Exception

            res = False

            LogError.Write(ex, "ApplyFilterCondition")

        End Try

        Return res
    End Function

    ''' <summary>
    ''' Applies the filter and, when a condition was assigned, turns off every saved rule and
    ''' rewrites the filter file so the dialog's filter replaces any enabled saved rule. The form
    ''' closes whether or not a condition was assigned.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Try

            If ApplyFilterCondition() Then

                For Each row As DataRow In Me.usrViewCalendar.oDSCalendarFilters.Tables("Rules").Rows

                    row("isEnabled") = "FALSE"

                Next
                Me.usrViewCalendar.oDSCalendarFilters.WriteXml(Me.usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)

            End If

            Me.Close()

        Catch ex As Exception

            LogError.Write(ex, "FrmFilter:uiBtnOK_Click")


        End Try
    End Sub


    ''' <summary>
    ''' Clears the schedule filter and resets the form. Selecting index 0 ("(None)") and checking
    ''' "All" fire their handlers, which disable the value and entity controls. Every saved rule is
    ''' also disabled in the file.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try

            m_Schedule.FilterCondition = Nothing
            cboColumn0.SelectedIndex = 0

            Me.UiRadioBtnAll.Checked = True

            For Each row As DataRow In Me.usrViewCalendar.oDSCalendarFilters.Tables("Rules").Rows

                row("isEnabled") = "FALSE"

            Next

            Me.usrViewCalendar.oDSCalendarFilters.WriteXml(Me.usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)


        Catch ex As Exception

            LogError.Write(ex, "uiBtnRemove_Click")


        End Try
    End Sub

    ''' <summary>
    ''' Enables the operator and both value boxes for any real column, even when txtValue2 is
    ''' hidden. ApplyFilterCondition checks twoValues as well as Enabled before reading the second
    ''' box.
    ''' </summary>
    Private Sub cboColumn0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboColumn0.SelectedIndexChanged
        Try

            If DirectCast(DirectCast(sender, System.Windows.Forms.ComboBox).SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Name = "(None)" Then
                Me.txtValue1.Enabled = False
                Me.txtValue2.Enabled = False
                Me.cboOperator.Enabled = False

            Else
                Me.txtValue1.Enabled = True
                Me.txtValue2.Enabled = True
                Me.cboOperator.Enabled = True

            End If

        Catch ex As Exception

            LogError.Write(ex, "cboColumn0_SelectedIndexChanged")


        End Try

    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared by all four radio buttons: it disables every entity combo and then enables and
    ''' focuses only the one that matches the checked option.
    ''' </summary>
    Private Sub UiRadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiRadioBtnAll.CheckedChanged, UiRadioBtnCompany.CheckedChanged, UiRadioBtnContact.CheckedChanged, UiRadioBtnGroup.CheckedChanged
        Try
            uiMCboContacts.Enabled = False
            uiCboCompanies.Enabled = False
            uiCboGroups.Enabled = False

            If UiRadioBtnContact.Checked Then
                uiMCboContacts.Enabled = True

                ' The contact list is bound only the first time the contact option is chosen. Full
                ' name serves as both display and value, so Value is the name text that
                ' ApplyFilterCondition trims and frmFilterFill restores.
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
    ''' Shows or hides the calendar view's filter panel. If the panel does not exist, the user can
    ''' reload the factory panel layouts to create it, and the current layout is saved afterwards
    ''' whether or not a change was made.
    ''' </summary>
    Private Sub chkShowFilterPanel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters") Is Nothing Then
                Dim str As String = "Your panels need to be reset to add the 'Filter' panel. Reset panels now?"
                If MessageBox.Show(str, "Impact - Calendar View Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    PanelFunctions.PanelLoadLayouts(usrViewCalendar.PreferencesCVP.xmlFileNamePanelLayoutFactory, usrViewCalendar.UiPanelManager1)
                    MessageBox.Show("The 'Filter' panels has been added.", "Impact - Calendar View Plus", MessageBoxButtons.OK)
                End If
            End If
            If Not usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters") Is Nothing Then
                ' Closed is the inverse of the checkbox. An auto-hidden panel is also docked so
                ' that showing it makes it visible right away.
                usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters").Closed = Not Me.chkShowFilterPanel.Checked

                If usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters").DockState = Janus.Windows.UI.Dock.PanelDockState.AutoHide Then
                    usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters").DockState = Janus.Windows.UI.Dock.PanelDockState.Docked
                End If

            End If
            PanelFunctions.PanelSaveLayouts(usrViewCalendar.PreferencesCVP.xmlFileNamePanelLayout, usrViewCalendar.UiPanelManager1)
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "chkShowFilterPanel_CheckedChanged")
        End Try

    End Sub


    ''' <summary>
    ''' Deletes the selected saved filter after a Yes/No prompt that defaults to No. It removes the
    ''' grid row, then the first Rules row with the same Key, and rewrites the file.
    ''' </summary>
    Private Sub UiBtnDeleteFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnDeleteFilter.Click
        Try
            If Not Me.GridEX_SavedFilters.GetRow Is Nothing Then

                Dim FilterName As String = Me.GridEX_SavedFilters.GetRow.DataRow.Key.ToString()

                If System.Windows.Forms.MessageBox.Show("Are you sure you want to delete this filter named : '" + FilterName + "' ?", "Impact - Calendar View Plus", Windows.Forms.MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' Delete is allowed only for this call and is then turned off again, so the
                    ' grid cannot delete rows by any other route.
                    Me.GridEX_SavedFilters.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                    Me.GridEX_SavedFilters.Delete()
                    Me.GridEX_SavedFilters.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False

                    For Each row As DataRow In Me.usrViewCalendar.oDSCalendarFilters.Tables("Rules").Rows
                        If row("Key") = FilterName Then

                            row.Delete()
                            Exit For

                        End If
                    Next

                    Me.usrViewCalendar.oDSCalendarFilters.WriteXml(Me.usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)

                End If
            End If
        Catch ex As Exception

            LogError.Write(ex, "UiBtnDeleteFilter_Click")


        End Try


    End Sub

    ''' <summary>
    ''' Applies the current form filter and stores it as a new named, enabled rule in the Rules
    ''' table. If no condition was assigned, it prompts the user to choose an option first.
    ''' </summary>
    Private Sub UiBtnSaveFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnSaveFilter.Click


        Try

            If ApplyFilterCondition() Then


                ' Only an applied condition with a field is saved; an empty condition gets this
                ' error.
                If Me.m_Schedule.FilterConditionApplied.Field Is Nothing Then

                    System.Windows.Forms.MessageBox.Show("No current filter conditions are applied.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                Else


                    Dim getName As New frmDataEntryTextBox()
                    getName.label1.Text = "Enter Filter Name"
                    ' The suggested name is the condition's text with all parentheses removed. An
                    ' empty name entered by the user saves nothing.
                    getName.TextBox1.Text = Me.m_Schedule.FilterCondition.FilterCondition.ToString.Replace("(", "").Replace(")", "")

                    If getName.ShowDialog = Windows.Forms.DialogResult.OK Then
                        If Not getName.TextBox1.Text = String.Empty Then

                            Dim StandardDT As DataTable = Me.usrViewCalendar.oDSCalendarFilters.Tables("Rules")
                            Dim dr1 As DataRow = StandardDT.NewRow()
                            ' The rule's column, operator and values come from the schedule
                            ' condition's FilterCondition. The operator is stored as its integer
                            ' value, and the remaining fields are fixed default formatting.
                            dr1.Item("AllowMerge") = True
                            dr1.Item("Column2") = Me.m_Schedule.FilterCondition.FilterCondition.Field.DataMember
                            dr1.Item("ConditionOperator") = CInt(Me.m_Schedule.FilterCondition.FilterCondition.ConditionOperator)
                            dr1.Item("isEnabled") = True
                            dr1.Item("FormatStyle_Appearance") = "Empty"

                            dr1.Item("FormatStyle_BackColor") = "-8323200"


                            dr1.Item("FormatStyle_BackColorGradient") = "0"
                            dr1.Item("FormatStyle_BackgroundGradientMode") = 0

                            dr1.Item("FormatStyle_Blend") = -1
                            dr1.Item("FormatStyle_BlendGradient") = -1


                            dr1.Item("FormatStyle_Font") = "Arial"
                            dr1.Item("FormatStyle_FontSize") = CInt(8)
                            dr1.Item("FormatStyle_FontBold") = False
                            dr1.Item("FormatStyle_FontItalic") = False
                            dr1.Item("FormatStyle_FontStrikeout") = False
                            dr1.Item("FormatStyle_FontUnderline") = False
                            dr1.Item("FormatStyle_ForeColor") = "-16777216"


                            ' Key is the user's name. Delete and double-click match rules by this
                            ' Key, and frmFilterFill and the Find call below locate the row by it.
                            dr1.Item("Key") = getName.TextBox1.Text


                            dr1.Item("TargetColumn") = Me.m_Schedule.FilterCondition.FilterCondition.Field.DataMember
                            dr1.Item("Value1") = Me.m_Schedule.FilterCondition.FilterCondition.Value1
                            dr1.Item("Value2") = Me.m_Schedule.FilterCondition.FilterCondition.Value2
                            StandardDT.Rows.Add(dr1)
                            ' The file is written before the view rebinds, so the grid shows the
                            ' new rule and Find can select it.
                            Me.usrViewCalendar.oDSCalendarFilters.WriteXml(Me.usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)
                            usrViewCalendar.BindFiltersCalendar()
                            usrViewCalendar.BindFiltersCalendar()

                            Me.GridEX_SavedFilters.Find(Me.GridEX_SavedFilters.RootTable.Columns("Text"), Janus.Windows.GridEX.ConditionOperator.Contains, getName.TextBox1.Text, -1, 1)


                        End If

                    End If

                End If


            Else

                System.Windows.Forms.MessageBox.Show("Please select some filter option before saving.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception

            LogError.Write(ex, "UiBtnSaveFilter_Click")


        End Try
    End Sub

    ''' <summary>
    ''' Makes the double-clicked saved filter the only enabled rule. Every other rule is set to
    ''' "FALSE", the file is rewritten and the form closes.
    ''' </summary>
    Private Sub GridEX_SavedFilters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_SavedFilters.DoubleClick

        Try

            For Each row As DataRow In Me.usrViewCalendar.oDSCalendarFilters.Tables("Rules").Rows
                If row("Key") = GridEX_SavedFilters.GetRow.DataRow.Key.ToString() Then

                    row("isEnabled") = "TRUE"

                Else
                    row("isEnabled") = "FALSE"
                End If
            Next

            Me.usrViewCalendar.oDSCalendarFilters.WriteXml(Me.usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)
            Close()

        Catch ex As Exception

            LogError.Write(ex, "GridEX_SavedFilters_DoubleClick")


        End Try
    End Sub
#End Region


End Class
