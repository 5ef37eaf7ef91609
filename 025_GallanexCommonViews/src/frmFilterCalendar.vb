''' <summary>
''' Filter dialog for the calendar. It offers a static filter by contact, company or group, an
''' optional field condition joined with And, and named filters stored in the Rules table of the
''' owner's XML file.
''' </summary>
Public Class frmFilterCalendar
    Inherits Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Columns of Grid sorted by caption. They back the items of the field combo after the "(None)"
    ''' entry.
    ''' </summary>
    Dim mVisibleFields As ArrayList
    Dim twoValues As Boolean
    Dim HostApplication As Act.UI.ActApplication
    Dim HostFramework As Act.Framework.ActFramework


    ''' <summary>
    ''' Grid and Schedule are not passed here. They must be set through their properties before
    ''' frmFilterFill is called.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal usrViewCalendar As UsrViewCalendar)
        MyBase.New()


        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.usrViewCalendar = usrViewCalendar

    End Sub

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The owning calendar view supplies the saved-filter DataSet, the panel manager and the file
    ''' paths this form writes to.
    ''' </summary>
    Private usrViewCalendar As UsrViewCalendar

#End Region

    Private m_Grid As Janus.Windows.GridEX.GridEX
    Private m_GridFilter As Janus.Windows.GridEX.GridEX
    Private m_Schedule As Janus.Windows.Schedule.Schedule
    ''' <summary>
    ''' The grid whose root-table columns fill the field combo and are matched when an applied
    ''' filter is restored.
    ''' </summary>
    Public Property Grid() As Janus.Windows.GridEX.GridEX
        Get
            Return m_Grid
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            m_Grid = value
        End Set
    End Property
    Public Property GridFilter() As Janus.Windows.GridEX.GridEX
        Get
            Return m_GridFilter
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            m_GridFilter = value
        End Set
    End Property
    ''' <summary>
    ''' The schedule that receives the filter. Its FilterConditionApplied is read on load to restore
    ''' the controls.
    ''' </summary>
    Public Property Schedule() As Janus.Windows.Schedule.Schedule
        Get
            Return m_Schedule
        End Get
        Set(ByVal value As Janus.Windows.Schedule.Schedule)
            m_Schedule = value
        End Set
    End Property

#Region "New Code"

    ' ======================================================================
    '    Name: frmFilterFill(Usr/Cmp) 
    ' Purpose: This is the Event Procedure that catches an form load, it will fill
    '          the cbo of the column where there are Usr/Cmp Fields
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: From <none>
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <none>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Public Sub frmFilterFill()

        ' Grid and Schedule must be assigned before this runs. The combos are filled first because
        ' the restore steps below select items in them.
        Try
            'Here I am filling the filters window data 1st
            usrViewCalendar.BindFiltersCalendar()

            'This function will take all the columns from grid and adds to the column combo box 
            FillColumnListAll(m_Grid.RootTable.Columns)
            'Since by default showing "(None)" in the combo
            cboColumn0.SelectedIndex = 0

            'This function will add the different operators available
            FillOperatorCombo()

            'Now this will retrieve the current contact, company and group
            'and will add to the combobox
            FillCurrentCombos()

            'Check to see any filters if applied
            Dim blnIsStaticFilterConditionApplied As Boolean

            ' ApplyFilterCondition tags static filters with "STATIC:" text in Value2 and puts the
            ' chosen name in Value1, so Value2 tells a static filter from a plain field condition.
            If Not m_Schedule.FilterConditionApplied Is Nothing Then
                If m_Schedule.FilterConditionApplied.Value2.ToString.ToUpper.StartsWith("STATIC", StringComparison.Ordinal) Then
                    ' Each recognised static kind clears this flag again. The field, operator and
                    ' values below are restored from the nested field condition of a recognised
                    ' static filter.
                    blnIsStaticFilterConditionApplied = True
                    Select Case m_Schedule.FilterConditionApplied.Value2.ToString.ToUpper
                        Case "STATIC:CONTACTS"
                            ' Checking the radio first lets its CheckedChanged handler bind the
                            ' contact list before Value is assigned.
                            UiRadioBtnContact.Checked = True
                            uiMCboContacts.Value = m_Schedule.FilterConditionApplied.Value1
                            blnIsStaticFilterConditionApplied = False

                        Case "STATIC:COMPANIES"
                            UiRadioBtnCompany.Checked = True
                            uiCboCompanies.Text = m_Schedule.FilterConditionApplied.Value1.ToString
                            blnIsStaticFilterConditionApplied = False

                        Case "STATIC:GROUPS"
                            UiRadioBtnGroup.Checked = True
                            uiCboGroups.Text = m_Schedule.FilterConditionApplied.Value1.ToString
                            blnIsStaticFilterConditionApplied = False
                    End Select

                    'Select the saved filter in the grid
                    GridEX_SavedFilters.Find(GridEX_SavedFilters.RootTable.Columns("Text"), Janus.Windows.GridEX.ConditionOperator.Contains, m_Schedule.FilterConditionApplied.Key, -1, Janus.Windows.GridEX.RowFindType.AnyCell)

                    If blnIsStaticFilterConditionApplied = False AndAlso m_Schedule.FilterConditionApplied.Conditions.Count = 1 Then
                        txtValue1.Text = m_Schedule.FilterConditionApplied.Conditions(0).Value1.ToString
                        txtValue2.Text = m_Schedule.FilterConditionApplied.Conditions(0).Value2.ToString
                        cboOperator.SelectedItem = m_Schedule.FilterConditionApplied.Conditions(0).ConditionOperator
                        ' Columns are matched by reference against the ObjectNamed values, so the
                        ' column must come from the same m_Grid that filled the combo. The
                        ' "(None)" item holds Nothing and never matches.
                        Dim col As Janus.Windows.GridEX.GridEXColumn = m_Grid.RootTable.Columns(m_Schedule.FilterConditionApplied.Conditions(0).Field.Key)
                        For Each item As Object In cboColumn0.Items
                            If CType(item, Classes.Objects.ObjectNamed).Value Is col Then
                                cboColumn0.SelectedItem = item
                            End If
                        Next
                    End If

                Else
                    txtValue1.Text = m_Schedule.FilterConditionApplied.Value1.ToString
                    txtValue2.Text = m_Schedule.FilterConditionApplied.Value2.ToString
                    cboOperator.SelectedItem = m_Schedule.FilterConditionApplied.ConditionOperator
                    Dim col As Janus.Windows.GridEX.GridEXColumn = m_Grid.RootTable.Columns(m_Schedule.FilterConditionApplied.Field.Key)
                    For Each item As Object In cboColumn0.Items
                        If CType(item, Classes.Objects.ObjectNamed).Value Is col Then
                            cboColumn0.SelectedItem = item
                        End If
                    Next
                End If
            Else
                txtValue1.Enabled = False
                txtValue2.Enabled = False
                cboOperator.Enabled = False
                GridEX_SavedFilters.Row = -3
            End If

            'Show in filter pane if it has already been closed.
            If usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters") Is Nothing Then
                ' Checked is set before the handler is attached below. Restoring the box here
                ' therefore neither opens or closes the panel nor rewrites the layout file.
                chkShowFilterPanel.Checked = False
            Else
                chkShowFilterPanel.Checked = usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters").Visible
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmFilterFill")
        End Try

        'Signup to checkchanged event on checkbox after checking is updated
        AddHandler chkShowFilterPanel.CheckedChanged, AddressOf chkShowFilterPanel_CheckedChanged
    End Sub

    ' ======================================================================
    '    Name: FillColumnListAll(Usr/Cmp) 
    ' Purpose: This will take all the columns from grid and add them to the combo box
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: From <none>
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <none>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Private Sub FillColumnListAll(ByVal columns As Janus.Windows.GridEX.GridEXColumnCollection)
        Try
            Dim column As Janus.Windows.GridEX.GridEXColumn

            cboColumn0.DisplayMember = "Name"
            cboColumn0.Items.Clear()
            ' Index 0 is always this placeholder with a Nothing value. frmFilterFill and
            ' uiBtnRemove_Click select index 0 to mean no field, and other handlers test its Name
            ' text, so both must stay in step.
            cboColumn0.Items.Add(New Classes.Objects.ObjectNamed(Nothing, "(None)"))

            ' The list is created once per form, and this loop only appends to it.
            If mVisibleFields Is Nothing Then
                mVisibleFields = New ArrayList
            End If

            For index As Integer = 0 To columns.Count - 1
                column = columns(index)
                mVisibleFields.Add(column)
            Next

            Dim myComp As System.Globalization.CompareInfo = System.Globalization.CultureInfo.InvariantCulture.CompareInfo
            Dim sortable As New Gallanex.Common.GridEx.Sorting.ColumnCaptionSort(myComp, System.Globalization.CompareOptions.StringSort)

            ' Captions are compared with the invariant culture so the field order does not depend
            ' on the user's locale. StringSort orders symbols such as hyphens before letters
            ' rather than ignoring them.
            mVisibleFields.Sort(sortable)

            Dim namex As New Gallanex.Common.GridEx.Sorting.ColumnCaptionSort(myComp, System.Globalization.CompareOptions.StringSort)

            If mVisibleFields Is Nothing Then Exit Sub
            For Each column In mVisibleFields
                Dim objNamed As Classes.Objects.ObjectNamed
                objNamed = New Classes.Objects.ObjectNamed(column, GridEx.Sorting.GetColumnFriendlyName(column, False, Classes.ACTData.ACTTableName.TBL_ACT_SCHEDULE.ToString))
                Me.cboColumn0.Items.Add(objNamed)
            Next
        Catch ex As Exception

            Utilities.LogError.Write(ex, "FillColumnListAll")
        End Try


    End Sub

    ' ======================================================================
    '    Name: FillCurrentCombos(Usr/Cmp) 
    ' Purpose: This will fill the comboboxes of the current contact,
    '          company and group by the names
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: From <none>
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <none>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Private Sub FillCurrentCombos()
        Try

            Dim groupCriterias(0) As Act.Shared.Collections.SortCriteria
            groupCriterias(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
            uiCboGroups.DataSource = HostFramework.Groups.GetGroups(groupCriterias)
            uiCboGroups.SelectedValue = HostApplication.ApplicationState.CurrentGroup

            Dim companyCriterias(0) As Act.Shared.Collections.SortCriteria
            companyCriterias(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Groups.GetGroupFieldDescriptor("TBL_COMPANY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
            uiCboCompanies.DataSource = HostFramework.Companies.GetCompanies(companyCriterias)
            uiCboCompanies.SelectedValue = HostApplication.ApplicationState.CurrentCompany

            If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                ' The full name is assigned as Value because the contact combo's ValueMember is
                ' the full name field. With no current contact the box is left blank.
                uiMCboContacts.Value = HostApplication.ApplicationState.CurrentContact.FullName
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FillCurrentCombos")
        End Try
    End Sub

    ' ======================================================================
    '    Name: FillOperatorCombo(Usr/Cmp) 
    ' Purpose: This will fill the combo box of operators
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: From <none>
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <none>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Private Sub FillOperatorCombo()
        Try
            'Using enum to load operator values into combobox
            Dim Operators As Array = System.Enum.GetValues(GetType(Janus.Windows.GridEX.ConditionOperator))
            cboOperator.DataSource = Operators
            ' Enum.GetValues returns values sorted by their number, so index 8 picks the ninth
            ' operator in numeric order; adding or renumbering members changes the default.
            ' Setting DataSource also raises SelectedIndexChanged, which sets up the value boxes.
            cboOperator.SelectedItem = Operators.GetValue(8)
        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "FillOperatorCombo")
        End Try
    End Sub

    ' ======================================================================
    '    Name: cboOperator_SelectedIndexChanged(Usr/Cmp) 
    ' Purpose: This will control when there are two values in the conditions,
    '           whether to show the two value textboxes or one
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: [cboOperator] ComboBox.SelectedIndexChanged
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <none>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Private Sub cboOperator_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOperator.SelectedIndexChanged
        Try

            Dim op As Janus.Windows.GridEX.ConditionOperator = CType(cboOperator.SelectedItem, Janus.Windows.GridEX.ConditionOperator)
            If op = Janus.Windows.GridEX.ConditionOperator.Between OrElse op = Janus.Windows.GridEX.ConditionOperator.NotBetween Then
                txtValue2.Visible = True
                lblValue2.Visible = True
                ' With one value the box widens to 208, so it spans the space the hidden second
                ' box used (342 + 208 = 550). With two values it shrinks to 105 to sit beside
                ' txtValue2 at 453 (342 + 105 = 447).
                txtValue1.Width = 105
                twoValues = True
            Else
                txtValue2.Visible = False
                lblValue2.Visible = False
                txtValue1.Width = 208
                twoValues = False
            End If
        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "cboOperator_SelectedIndexChanged")
        End Try
    End Sub

    ' ======================================================================
    '    Name: ParseText(Usr/Cmp) 
    ' Purpose: This will return the right type of object depending on the 
    '          column the filters are applied on
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: From <none>
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <returns object>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Private Function ParseText(ByVal text As String, ByVal column As Janus.Windows.GridEX.GridEXColumn) As Object
        Try
            'Since the Value is being passed as a string from the textboxes
            'its' type and the columns type might be incompatible
            'Thus I am checking the column type and converting
            'the value to that type
            If column.Type.Equals(Type.GetType("System.Int32")) Then
                ' These Parse calls use the current culture. For example, "1,5" reads as 1.5 for a
                ' Double only where the comma is the decimal separator, and dates follow the local
                ' day and month order. Column types not listed here keep the raw string.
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
            ' Empty text that fails to parse gives Nothing as the condition value. Other text
            ' that fails is logged, shown to the user and thrown again, so no filter is applied.
            Gallanex.Common.Utilities.LogError.Write(ex, "ParseText")
            If text <> String.Empty Then
                MessageBox.Show("'" & text & "' is not a valid value for " & column.Caption & ".", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Throw
            End If
        End Try


    End Function

    ' ======================================================================
    '    Name: ApplyFilterCondition(Usr/Cmp) 
    ' Purpose: This function will apply the static filters according to the radio
    '          buttons checked and the dynamic filters according to the saved rules
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: From <none>
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <returns boolean>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Private Function ApplyFilterCondition() As Boolean

        ' Returns True only when a filter ended up on the schedule. False means there was none
        ' (All with no field) or an error was raised before the assignment, in which case the
        ' schedule's filter is unchanged.
        ApplyFilterCondition = False
        Try
            Dim schFC As New Janus.Windows.Schedule.ScheduleFilterCondition

            If UiRadioBtnAll.Checked Then
                schFC = Nothing
            End If
            If UiRadioBtnContact.Checked Then
                ' The column is synced into the task list grid before RetrieveFields, so the
                ' refreshed field list is read after the sync. Swapping the two would read the
                ' fields first.
                Classes.Activities.SyncColumnsInGridex("ScheduledWith", usrViewCalendar.GridExTaskList)
                m_Schedule.RetrieveFields()

                ' With no fields loaded, the empty condition created above is what gets applied,
                ' and the function returns True.
                If m_Schedule.Fields.Count <> 0 Then
                    ' The static kind goes into Value2 and the contact name into Value1.
                    ' frmFilterFill reads Value2 back by exact upper-case text, so these tags must
                    ' match its Select Case. If no contact is chosen, Value is Nothing, ToString
                    ' throws, and the Catch returns False before the schedule's filter is touched.
                    schFC = New Janus.Windows.Schedule.ScheduleFilterCondition(m_Schedule.Fields("ScheduledWith"), Janus.Windows.Schedule.ConditionOperator.Contains, uiMCboContacts.Value.ToString.Trim, "STATIC:CONTACTS")
                End If
            End If
            If UiRadioBtnCompany.Checked Then
                Classes.Activities.SyncColumnsInGridex("Companies", usrViewCalendar.GridExTaskList)
                m_Schedule.RetrieveFields()
                ' Company and group filters both use the AssociatedWith field and differ only in
                ' the Value2 tag.
                schFC = New Janus.Windows.Schedule.ScheduleFilterCondition(m_Schedule.Fields("AssociatedWith"), Janus.Windows.Schedule.ConditionOperator.Contains, CType(uiCboCompanies.Text.Trim, String), "STATIC:COMPANIES")
            End If
            If UiRadioBtnGroup.Checked Then

                Classes.Activities.SyncColumnsInGridex("Groups", usrViewCalendar.GridExTaskList)
                m_Schedule.RetrieveFields()
                schFC = New Janus.Windows.Schedule.ScheduleFilterCondition(m_Schedule.Fields("AssociatedWith"), Janus.Windows.Schedule.ConditionOperator.Contains, CType(uiCboGroups.Text.Trim, String), "STATIC:GROUPS")
            End If

            If CType(cboColumn0.SelectedItem, Classes.Objects.ObjectNamed).Name <> "(None)" Then
                Dim column As Janus.Windows.GridEX.GridEXColumn
                column = cboColumn0.SelectedItem.Value

                ' The operator combo holds GridEX ConditionOperator values. This cast keeps the
                ' underlying number, so it relies on the Schedule enum numbering its operators the
                ' same way.
                Dim op As Janus.Windows.Schedule.ConditionOperator = CType(cboOperator.SelectedItem, Janus.Windows.Schedule.ConditionOperator)


                'static query is one value retrieval by a given criteria specified in the query filter
                'normally we have two types of query here..

                '1) normal filter condition where will check all the operators
                '2) static filter condition where we check for only contacts,group etc information

                If op <> Janus.Windows.Schedule.ConditionOperator.Like And op <> Janus.Windows.Schedule.ConditionOperator.NotLike _
                And op <> Janus.Windows.Schedule.ConditionOperator.DoesNotContain And op <> Janus.Windows.Schedule.ConditionOperator.Contains _
                And txtValue1.Text = String.Empty Then

                Else
                    ' Reached when Value1 has text, or when the operator is Like, NotLike,
                    ' Contains or DoesNotContain, which accept an empty value. Any other operator
                    ' with an empty Value1 adds no field condition, which leaves only the static
                    ' one.
                    Dim val1, val2 As Object
                    val1 = Me.ParseText(txtValue1.Text, column)
                    'Handle when second value is nothing: it is parsed only for Between and NotBetween
                    If twoValues Then
                        val2 = Me.ParseText(txtValue2.Text, column)
                    Else
                        val2 = String.Empty
                    End If
                    Classes.Activities.SyncColumnsInGridex(column.DataMember, usrViewCalendar.GridExTaskList)
                    m_Schedule.RetrieveFields()

                    If schFC Is Nothing Then
                        ' With All chosen there is no static condition, so the field condition
                        ' stands alone. Otherwise it is joined to the static one with And.
                        schFC = New Janus.Windows.Schedule.ScheduleFilterCondition(m_Schedule.Fields(column.DataMember), op, val1, val2)
                    Else
                        schFC.AddCondition(Janus.Windows.Schedule.LogicalOperator.And, New Janus.Windows.Schedule.ScheduleFilterCondition(m_Schedule.Fields(column.DataMember), op, val1, val2))
                    End If

                End If
            End If


            ' Assigning Nothing clears any filter already on the schedule, so All with no field
            ' both removes filtering and returns False.
            m_Schedule.FilterCondition = schFC
            If schFC Is Nothing Then
                ApplyFilterCondition = False
            Else
                ApplyFilterCondition = True
            End If

        Catch ex As Exception
            ApplyFilterCondition = False
            Gallanex.Common.Utilities.LogError.Write(ex, "ApplyFilterCondition")
        End Try

    End Function

#End Region

#Region "Button Events"

    ' ======================================================================
    '    Name: uiBtnOK_Click(Usr/Cmp) 
    ' Purpose: This event handler will apply the filters and call the function
    '          to write to xml file
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: From <none>
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <none>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        Try
            If ApplyFilterCondition() Then

                ' The applied filter takes over from any saved rule, so every saved rule is marked
                ' off before the file is written. When nothing is applied, the flags and the file
                ' are left as they were.
                For Each dr As DataRow In usrViewCalendar.oDSCalendarFilters.Tables("Rules").Rows
                    dr.Item("isEnabled") = "FALSE"
                Next

                ' WriteSchema embeds the schema, so column types survive when the file is read
                ' back.
                usrViewCalendar.oDSCalendarFilters.WriteXml(usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)

            End If
            ' The form closes whether or not a filter was applied. A failure above is logged and
            ' keeps the form open.
            Me.Close()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "FrmFilter:uiBtnOK_Click")
        End Try

    End Sub

    ' ======================================================================
    '    Name: uiBtnRemove_Click(Usr/Cmp) 
    ' Purpose: This function will clear all the filters and call the function
    '          to write to xml file
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: From <none>
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <none>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            ' Resets the schedule, the field choice and the radio to All without closing the form.
            ' The index and radio changes raise their handlers, which disable the value boxes and
            ' the lists.
            m_Schedule.FilterCondition = Nothing
            cboColumn0.SelectedIndex = 0
            UiRadioBtnAll.Checked = True

            For Each dr As DataRow In usrViewCalendar.oDSCalendarFilters.Tables("Rules").Rows
                dr.Item("isEnabled") = "FALSE"
            Next

            usrViewCalendar.oDSCalendarFilters.WriteXml(usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnRemove_Click")
        End Try
    End Sub

    ' ======================================================================
    '    Name: cboColumn0_SelectedIndexChanged(Usr/Cmp) 
    ' Purpose: This event handler will make the control application of filters on
    '          on the column selection
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: From <none>
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <none>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Private Sub cboColumn0_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboColumn0.SelectedIndexChanged
        Try
            ' Choosing a field enables both values and the operator.
            If CType(CType(sender, ComboBox).SelectedItem, Classes.Objects.ObjectNamed).Name = "(None)" Then
                txtValue1.Enabled = False
                txtValue2.Enabled = False
                cboOperator.Enabled = False
            Else
                txtValue1.Enabled = True
                txtValue2.Enabled = True
                cboOperator.Enabled = True
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "cboColumn0_SelectedIndexChanged")
        End Try
    End Sub

    ' ======================================================================
    '    Name: uiBtnCancel_Click(Usr/Cmp) 
    ' Purpose: This event handler will cancel the filter operations
    '          by closing the frmFilter window
    '          
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <none>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    '  25-Aug-08         Original Code
    ' ======================================================================
    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        ' Nothing is undone here, so a filter already applied by Save Filter stays on the
        ' schedule.
        Me.Close()
    End Sub

    ' ======================================================================
    '    Name: UiRadioButton1_CheckedChanged(Usr/Cmp) 
    ' Purpose: This event handler will fill the combo items of contacts,
    '          groups and companies
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: [UiRadioBtnAll, UiRadioBtnContact, UiRadioBtnCompany, UiRadioBtnGroup] RadioButton.CheckedChanged
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <none>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Private Sub UiRadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiRadioBtnContact.CheckedChanged, UiRadioBtnAll.CheckedChanged, UiRadioBtnCompany.CheckedChanged, UiRadioBtnGroup.CheckedChanged
        Try

            ' All lists are disabled first, and only the one for the checked option is enabled
            ' again. The handler runs for both the unchecked and the newly checked button and
            ' gives the same result each time.
            uiMCboContacts.Enabled = False
            uiCboCompanies.Enabled = False
            uiCboGroups.Enabled = False

            'Active the drop down list box based on what is selected by the user. 
            If UiRadioBtnContact.Checked Then
                uiMCboContacts.Enabled = True
                ' The contact list is bound once, the first time Contact is chosen. Display, data
                ' and value members are all the full name, so Value is the name string that
                ' ApplyFilterCondition uses.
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
            Gallanex.Common.Utilities.LogError.Write(ex, "UiRadioButton1_CheckedChanged")
        End Try
    End Sub

    ' ======================================================================
    '    Name: chkShowFilterPanel_CheckedChanged(Usr/Cmp) 
    ' Purpose: This event handler will check to see if the filter panel is
    '          currently closed or open and will deal appropriately to show it again
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: From <none>
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <none>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Private Sub chkShowFilterPanel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' When the panel no longer exists nothing is toggled, but the layout is still saved.
            If usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters") Is Nothing Then
            Else
                usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters").Closed = Not chkShowFilterPanel.Checked
                ' A floating panel is docked again, so showing it brings it back into the view.
                If (usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters").DockState = Janus.Windows.UI.Dock.PanelDockState.Floating) Then
                    usrViewCalendar.UiPanelManager1.FindPanel("uiPanelFilters").DockState = Janus.Windows.UI.Dock.PanelDockState.Docked
                End If

            End If
            ' Every toggle writes the panel layout file, so the choice persists.
            Gallanex.Common.GridEx.PanelFunctions.PanelSaveLayouts(usrViewCalendar.PreferencesCVP.xmlFileNamePanelLayout, usrViewCalendar.UiPanelManager1)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "chkShowFilterPanel_CheckedChanged")
        End Try
    End Sub

    ' ======================================================================
    '    Name: UiBtnDeleteFilter_Click(Usr/Cmp) 
    ' Purpose: This event handler will delete the filter selected in the 
    '          saved filters grid from the rules table
    '          
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: From <none>
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <none>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Private Sub UiBtnDeleteFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnDeleteFilter.Click
        Try
            ' GetRow is Nothing when no saved filter is selected, and then nothing happens.
            If Not GridEX_SavedFilters.GetRow Is Nothing Then

                'Check For the confirmation 
                Dim RuleKey As String = GridEX_SavedFilters.GetRow.DataRow.Key.ToString

                ' No is the default button, so pressing Enter does not delete.
                If (MessageBox.Show("Are you sure you want to delete this filter named : '" & RuleKey & "' ?", "Impact - Calendar View Plus", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes) Then
                    ' Deleting is allowed only for this call and switched off again, so users
                    ' cannot remove rows from the grid directly.
                    GridEX_SavedFilters.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.True
                    GridEX_SavedFilters.Delete()
                    GridEX_SavedFilters.AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False

                    ' Only the first row with this key is removed, so filters saved under the same
                    ' name leave the later ones behind. Leaving the loop at once also stops
                    ' enumerating Rows after Delete, which removes outright a row added since the
                    ' last AcceptChanges.
                    For Each DataRow As DataRow In usrViewCalendar.oDSCalendarFilters.Tables("Rules").Rows
                        If (DataRow.Item("Key") = RuleKey) Then
                            DataRow.Delete()
                            Exit For
                        End If
                    Next
                    usrViewCalendar.oDSCalendarFilters.WriteXml(usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)
                End If

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiBtnDeleteFilter_Click")
        End Try
    End Sub

    ' ======================================================================
    '    Name: UiBtnSaveFilter_Click(Usr/Cmp) 
    ' Purpose: This event handler will save the current filters into an
    '          xml file
    'Specific: frmFilter 
    '   Calls: <none>
    'Called By: From <none>
    ' ----------------------------------------------------------------------
    '   Input: <none>             
    '  Output: <none>             
    '  Throws: <none>                
    ' ----------------------------------------------------------------------
    'Modifications:
    ' ----------------------------------------------------------------------
    '  25-Aug-08 Original Code
    ' ======================================================================
    Private Sub UiBtnSaveFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiBtnSaveFilter.Click

        Try

            ' ApplyFilterCondition also sets the filter on the schedule. The filter stays applied
            ' even if the user then cancels naming it.
            If ApplyFilterCondition() Then
                If m_Schedule.FilterConditionApplied.Field Is Nothing Then
                    MessageBox.Show("No current filter conditions are applied.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                Dim frm As New Gallanex.Common.Utilities.frmDataEntryTextBox
                frm.label1.Text = "Enter Filter Name"

                ' The suggested name is the condition text with its parentheses removed, and the
                ' user can edit it.
                frm.TextBox1.Text = m_Schedule.FilterCondition.FilterCondition.ToString.Replace("(", "").Replace(")", "")
                If frm.ShowDialog = DialogResult.OK Then
                    'Write to the xml
                    If frm.TextBox1.Text <> String.Empty Then


                        ' An empty name saves nothing. Names are not checked for duplicates, so a
                        ' second save under the same name adds another row.
                        Dim oDataRow As DataRow
                        Dim dt As DataTable
                        dt = usrViewCalendar.oDSCalendarFilters.Tables("Rules")
                        oDataRow = dt.NewRow
                        oDataRow("AllowMerge") = True
                        ' Only the top-level condition's field and values are written. Conditions
                        ' joined with AddCondition are not stored in the row.
                        oDataRow("Column2") = m_Schedule.FilterCondition.FilterCondition.Field.DataMember
                        oDataRow("ConditionOperator") = CInt(m_Schedule.FilterCondition.FilterCondition.ConditionOperator)
                        oDataRow("isEnabled") = True
                        oDataRow("FormatStyle_Appearance") = "Empty"
                        oDataRow("FormatStyle_BackColor") = "-8323200"
                        oDataRow("FormatStyle_BackColorGradient") = "0"
                        oDataRow("FormatStyle_BackgroundGradientMode") = 0
                        oDataRow("FormatStyle_Blend") = -1
                        oDataRow("FormatStyle_BlendGradient") = -1
                        oDataRow("FormatStyle_Font") = "Arial"
                        oDataRow("FormatStyle_FontSize") = 8
                        oDataRow("FormatStyle_FontBold") = False
                        oDataRow("FormatStyle_FontItalic") = False
                        oDataRow("FormatStyle_FontStrikeout") = False
                        oDataRow("FormatStyle_FontUnderline") = False
                        oDataRow("FormatStyle_ForeColor") = "-16777216"
                        oDataRow("Key") = frm.TextBox1.Text
                        oDataRow("TargetColumn") = m_Schedule.FilterCondition.FilterCondition.Field.DataMember
                        oDataRow("Value1") = m_Schedule.FilterCondition.FilterCondition.Value1
                        oDataRow("Value2") = m_Schedule.FilterCondition.FilterCondition.Value2
                        dt.Rows.Add(oDataRow)

                        usrViewCalendar.oDSCalendarFilters.WriteXml(usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)

                        'Re-bind the filters
                        usrViewCalendar.BindFiltersCalendar()
                        usrViewCalendar.BindFiltersCalendar()

                        'Select the saved filter in the grid
                        GridEX_SavedFilters.Find(GridEX_SavedFilters.RootTable.Columns("Text"), Janus.Windows.GridEX.ConditionOperator.Contains, frm.TextBox1.Text, -1, Janus.Windows.GridEX.RowFindType.AnyCell)

                    End If
                End If
            Else
                MessageBox.Show("Please select some filter option before saving.", "Impact - Calendar View Plus", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "UiBtnSaveFilter_Click")
        End Try
    End Sub

    'After a dbl click from saved filters list, it deselects all others
    'and selects this filter and gets applied and closes the frmFilter form
    Private Sub GridEX_SavedFilters_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX_SavedFilters.DoubleClick
        Try
            ' Exactly the rules whose key matches the selected row end up enabled, and all others
            ' are disabled. With no row under the click GetRow is Nothing, the error is logged and
            ' the form stays open.
            For Each RuleRow As DataRow In usrViewCalendar.oDSCalendarFilters.Tables("Rules").Rows
                If (RuleRow("Key") = GridEX_SavedFilters.GetRow.DataRow.Key.ToString) Then
                    RuleRow.Item("isEnabled") = "TRUE"
                Else
                    RuleRow.Item("isEnabled") = "FALSE"
                End If
            Next
            usrViewCalendar.oDSCalendarFilters.WriteXml(usrViewCalendar.PreferencesCVP.xmlFileNameCalendarFilters, XmlWriteMode.WriteSchema)
            Me.Close()
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "GridEX_SavedFilters_DoubleClick")
        End Try
    End Sub

#End Region



End Class
