' Fills the controls of the activity edit form with data and connects them to it, walking the
' control tree depth-first from whatever control it is given. Each control first receives the
' form's host and entity context through properties it exposes by name. Its own ACTField,
' ACTBindable and ACTPropertyName values then decide what happens next. Activity fields, marked by
' a "TBL_ACTIVITY " or "ACTIVITY " prefix or the exact name "PRIVATE", are loaded by hand from
' Activity, or from ActivityTemplate when Activity is Nothing. Any other non-empty field is looked
' up as a custom entity field and may be data-bound to EntityBindingSource. Fields with an
' ACTField value also get validation and formula-recalculation handlers, and errors are logged
' rather than thrown.
Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing


Imports Act
Imports Act.Shared
Imports Act.Shared.Utilities

Imports Act.Controls

Imports Act.Framework
Imports Act.Framework.Objects

Imports Act.Framework.Forms

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.Objects


Imports Act.Framework.Interfaces
Imports Act.Framework.EntityDescriptors
Imports Act.Framework.Queries
Imports Act.Framework.EntityProviders
Imports Act.Framework.MutableEntities
Imports System.ComponentModel

Imports Act.Framework.CustomEntities

Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API
Imports DevExpress.XtraRichEdit.API.Native




Partial Public Class frmSubEntityItemEditGallanexActivities

    Inherits Gallanex.Common.Classes.CustomControls.FormDataEntryGallanex

#Region "Methods"

    ''' <summary>
    ''' Called once per control and then on its children, so a single call on a container configures
    ''' everything below it. It reads the form's context (HostFramework, EntityManager, Activity,
    ''' ActivityTemplate and the rest) and changes only the control passed in and its descendants.
    ''' </summary>
    Private Sub BindControl(ByVal cControl As Control)

        ' Every recursive call has its own Try, so an exception in one child is logged at that
        ' child's level and the loop over its siblings carries on. An exception in the parent
        ' before the recursion step skips all of that parent's children.
        Try
            'Render Controls
            If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
                ' Properties are found by name through TypeDescriptor and not through a shared
                ' base type. Any control that declares a property with one of these names gets the
                ' form's value, and controls without it are skipped without error.
                TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, HostFramework)
            End If

            If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, HostApplication)
            End If

            If TypeDescriptor.GetProperties(cControl)("ParentEntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, ParentEntityManager)
            End If

            If TypeDescriptor.GetProperties(cControl)("ParentEntityItem") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, ParentEntityItem)
            End If

            ' The same EntityBindingSource handed to the control here is the data source for the
            ' Binding created further down, so both refer to one current entity.
            If TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, EntityBindingSource)
            End If

            If TypeDescriptor.GetProperties(cControl)("EntityDescriptor") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, EntityDescriptor)
            End If

            If TypeDescriptor.GetProperties(cControl)("EntityManager") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, EntityManager)
            End If

            If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
                TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, EntityName)
            End If

            'Get the ACT Field-
            Dim strACTField As String = String.Empty
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                ' ACTField drives everything below: the prefix check, the special user-name check,
                ' handler registration and the descriptor lookup. It stays empty for controls that
                ' don't declare it, and GetValue can also leave it Nothing.
                strACTField = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
            End If

            ' The flag is held as a String, so the False literal becomes the text "False". It is
            ' compared with True and passed to CBool later through Visual Basic's implicit
            ' conversion, so controls without ACTBindable count as not bindable.
            Dim strACTBindable As String = False
            If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
                strACTBindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)
            End If

            ' Controls that don't name a target property are bound through Text when a binding is
            ' created.
            Dim strACTPropertyName As String = "Text"
            If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
                strACTPropertyName = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)
            End If

            'SpecialFieldsMeta
            If strACTField IsNot Nothing Then
                ' These three user-name fields are always forced to non-bindable, whatever the
                ' control declares. The comparison ignores case, so "EditUserName" matches as well
                ' and never gets a Binding in the tagged-field path.
                If strACTField.ToString.ToUpper = "CREATEUSERNAME" _
                    Or strACTField.ToString.ToUpper = "EDITUSERNAME" _
                    Or strACTField.ToString.ToUpper = "MANAGERUSERNAME" Then
                    strACTBindable = False
                End If
            End If

            'Set Default Organizer
            If (TypeOf (cControl) Is ACTUsersDropDown) AndAlso ((CType(cControl, ACTUsersDropDown)).ACTField.ToString.ToUpper = "Record Manager".ToUpper) Then
                ' Applies only to an ACTUsersDropDown whose ACTField is "Record Manager" in any
                ' case. The loop picks the first listed user whose ID equals the organizer's
                ' ContactId and leaves the selection unchanged if none matches.
                For Each nUser As Act.Framework.Users.User In CType(cControl, ACTUsersDropDown).Items
                    ' The same rule runs through the whole method: a Nothing Activity means a new
                    ' item, so every value is read from ActivityTemplate instead.
                    If Activity Is Nothing Then
                        If nUser.ID = ActivityTemplate.Organizer.ContactId Then
                            CType(cControl, ACTUsersDropDown).SelectedItem = nUser
                            Exit For
                        End If
                    Else
                        If nUser.ID = Activity.Organizer.ContactId Then
                            CType(cControl, ACTUsersDropDown).SelectedItem = nUser
                            Exit For
                        End If
                    End If
                Next
            End If

            '/////////////////////////////////////////////////////////////
            'Register Field Change Events.....
            If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
                ' The field name is read again here, so the handler block depends only on the
                ' control's own property and not on the earlier special-field handling.
                Dim dStrACTField As String = String.Empty

                dStrACTField = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
                If dStrACTField <> String.Empty Then
                    ' Handlers are added only for controls with a non-empty field. Delegates run
                    ' in the order they were attached, so cControl_Validated runs before the
                    ' CalculateMathFunctions handlers added below.
                    AddHandler cControl.Validated, AddressOf cControl_Validated
                    AddHandler cControl.Validating, AddressOf cControl_Validating

                    ' FieldCalculationType maps the field name to its role in a formula. That role
                    ' decides whether losing focus triggers recalculation and which background
                    ' marks the control.
                    Select Case Me.FieldCalculationType(dStrACTField)
                        Case GallanexEnumorators.FieldCalculationType.Formula
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            ' Only a control still at plain white is recoloured, so a background
                            ' set in the designer is kept. Formula inputs and formula results use
                            ' two separate preference colours.
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaFieldActiveBackground
                            End If
                        Case GallanexEnumorators.FieldCalculationType.ResultOfCalculation
                            AddHandler cControl.Validated, AddressOf CalculateMathFunctions
                            If cControl.BackColor.ToArgb = Color.White.ToArgb Then
                                cControl.BackColor = PreferencesNetwork.FormulaResultsActiveBackground
                            End If
                        ' Fields that only take part in a math function get the validation
                        ' handlers above but no recalculation handler and no recolouring.
                        Case GallanexEnumorators.FieldCalculationType.PartOfMathFunction
                    End Select
                End If
            End If

            '/////////////////////////////////////////////////////////////
            'Set By FRAMEWORK PROPERTIES
            'Field - TBL_ACTIVITY 
            If strACTField IsNot Nothing Then
                ' StartsWith is case-sensitive, so the prefix must be upper case exactly as
                ' written. All other non-empty fields go to the tagged-field branch further down.
                If strACTField.StartsWith("TBL_ACTIVITY ") _
                    Or strACTField.StartsWith("ACTIVITY ") _
                    Or strACTField = "PRIVATE" Then

                    ' Both prefixes are stripped, so "TBL_ACTIVITY Location" becomes "Location",
                    ' and "PRIVATE" passes through unchanged to match the Private case.
                    Dim strFieldName As String = strACTField.Replace("TBL_ACTIVITY ", "")
                    strFieldName = strFieldName.Replace("ACTIVITY ", "")

                    ' This flag is set only by cases that fully load a control. When it stays
                    ' False, the control keeps its design-time visibility, enabled state and Tag.
                    Dim bolACTField As Boolean = False

                    ' The comparison is done on upper-case text, so only the prefix is
                    ' case-sensitive. For example, "ACTIVITY location" and "ACTIVITY Location"
                    ' both reach the Location case.
                    Select Case strFieldName.ToUpper
                        Case "Recurrence Pattern".ToUpper

                            ' The recurrence control receives the whole activity or template
                            ' object and not single values. This case leaves bolACTField False.
                            If Activity Is Nothing Then
                                CType(cControl, usrRecurrencePattern).ActivityTemplate = ActivityTemplate
                            Else
                                CType(cControl, usrRecurrencePattern).Activity = Activity
                            End If

                        Case "OccurTime".ToUpper
                            If Activity Is Nothing Then
                                ' All four values are assigned before AddHandles is called. Like
                                ' the recurrence case, this case doesn't set bolACTField.
                                CType(cControl, DateTimePickerRange).StartDateTime = ActivityTemplate.OccurTime
                                CType(cControl, DateTimePickerRange).EndDateTime = ActivityTemplate.OccurEndTime
                                CType(cControl, DateTimePickerRange).UseBanner = ActivityTemplate.UseAllDayBanner
                                CType(cControl, DateTimePickerRange).IsTimeless = ActivityTemplate.IsTimeless
                                CType(cControl, DateTimePickerRange).AddHandles()
                            Else
                                CType(cControl, DateTimePickerRange).StartDateTime = Activity.OccurTime
                                CType(cControl, DateTimePickerRange).EndDateTime = Activity.OccurEndTime
                                CType(cControl, DateTimePickerRange).UseBanner = Activity.UseAllDayBanner
                                CType(cControl, DateTimePickerRange).IsTimeless = Activity.IsTimeless
                                CType(cControl, DateTimePickerRange).AddHandles()
                            End If
                            ' A duration change on usrDateTimePickerRange also triggers formula
                            ' recalculation, in the same way as a Validated event on a formula
                            ' field.
                            AddHandler usrDateTimePickerRange.DurationChanged, AddressOf CalculateMathFunctions

                        Case "Project".ToUpper
                            ' Both preference keys are prefixed with the current database name, so
                            ' each database can point to its own project table and name field.
                            Dim projTable As String = PreferencesNetwork.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.CustomTable")
                            Dim prokjField As String = PreferencesNetwork.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.ProjectName.Field")

                            Dim newProjectEntity As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

                            ' When no entity manager exists for the configured table, the dropdown
                            ' is disabled below instead of being filled.
                            newProjectEntity = CustomSubEntity.GetEntityManager(HostFramework, projTable)
                            If newProjectEntity IsNot Nothing Then
                                ' The query returns only rows whose Private column is 0, so
                                ' private projects never appear in the list.
                                Dim dsProjects As DataSet = Gallanex.Common.Data.SQL.GetEntityDataSet(HostFramework,
                                                                                                    GallanexEnumorators.EntityDataMode.SQLConnection,
                                                                                                    newProjectEntity,
                                                                                                    GallanexEnumorators.ACTParentEntityMode.None,
                                                                                                    String.Empty,
                                                                                                    Nothing,
                                                                                                    " ([Private] = 0) ",
                                                                                                    False,
                                                                                                    Nothing)

                                ' If the query returns no table, the control is left untouched and
                                ' bolACTField stays False.
                                If dsProjects.Tables.Count <> 0 Then
                                    Dim newProjRow As DataRow = dsProjects.Tables(0).NewRow
                                    ' An empty row is appended to give the list a blank choice.
                                    ' AcceptChanges marks it as unchanged, so the table does not
                                    ' report it as a pending insert.
                                    dsProjects.Tables(0).Rows.Add(newProjRow)

                                    dsProjects.Tables(0).AcceptChanges()

                                    CType(cControl, DropDownListGallanex).DataSource = dsProjects.Tables(0)
                                    ' The display column name joins table and field with a space.
                                    ' For example, table "Proj" and field "Name" display the
                                    ' column "Proj Name".
                                    CType(cControl, DropDownListGallanex).DisplayMember = projTable & " " & prokjField
                                    bolACTField = True

                                End If
                            Else
                                CType(cControl, DropDownListGallanex).Enabled = False
                            End If

                        Case "Type".ToUpper
                            With CType(cControl, DropDownListGallanex)
                                ' Activity types are matched to the current type by Name text and
                                ' not by object identity. If no name matches, nothing is selected.
                                .Items.AddRange(HostFramework.Activities.GetActivityTypes(False))
                                .DisplayMember = "Name"

                                If Activity Is Nothing Then
                                    For Each currentType As Object In .Items
                                        If currentType.name.ToString = ActivityTemplate.Type.Name.ToString Then
                                            .SelectedItem = currentType
                                            Exit For
                                        End If
                                    Next
                                Else
                                    For Each currentType As Object In .Items
                                        If currentType.name.ToString = Activity.Type.Name.ToString Then
                                            .SelectedItem = currentType
                                            Exit For
                                        End If
                                    Next
                                End If
                            End With
                            bolACTField = True

                        Case "StartTime".ToUpper
                            If Activity Is Nothing Then
                                ' StartTime and EndTime show the same OccurTime and OccurEndTime
                                ' values that the range picker uses, each in a single date picker.
                                CType(cControl, DateTimePickerGallanex).SetDateValue(ActivityTemplate.OccurTime)
                            Else
                                CType(cControl, DateTimePickerGallanex).SetDateValue(Activity.OccurTime)
                            End If
                            bolACTField = True

                        Case "EndTime".ToUpper
                            If Activity Is Nothing Then
                                CType(cControl, DateTimePickerGallanex).SetDateValue(ActivityTemplate.OccurEndTime)
                            Else
                                CType(cControl, DateTimePickerGallanex).SetDateValue(Activity.OccurEndTime)
                            End If
                            bolACTField = True


                        Case "IsTimeless".ToUpper
                            If Activity Is Nothing Then
                                ' IsTimeless, UseAllDayBanner, Private and Cleared all copy one
                                ' Boolean straight into a check box in the same way.
                                CType(cControl, CheckBoxGallanex).Checked = ActivityTemplate.IsTimeless
                            Else
                                CType(cControl, CheckBoxGallanex).Checked = Activity.IsTimeless
                            End If
                            bolACTField = True


                        Case "UseAllDayBanner".ToUpper
                            If Activity Is Nothing Then
                                CType(cControl, CheckBoxGallanex).Checked = ActivityTemplate.UseAllDayBanner
                            Else
                                CType(cControl, CheckBoxGallanex).Checked = Activity.UseAllDayBanner
                            End If
                            bolACTField = True

                        Case "Regarding".ToUpper
                            ' A text box only receives the Regarding text. A combo box also
                            ' receives the text and then gets its item list from a picklist
                            ' specific to the activity type.
                            If TypeOf (cControl) Is TextBoxGallanex Then
                                If Activity Is Nothing Then
                                    CType(cControl, MaskedTextBox).Text = ActivityTemplate.Regarding
                                Else
                                    CType(cControl, MaskedTextBox).Text = Activity.Regarding
                                End If

                            ElseIf TypeOf (cControl) Is ComboBoxGallanex Then

                                If Activity Is Nothing Then
                                    CType(cControl, ComboBox).Text = ActivityTemplate.Regarding
                                Else
                                    CType(cControl, ComboBox).Text = Activity.Regarding
                                End If

                                '/////////////////////////////////////////////
                                'Hard Coded
                                Dim strPicklist As String
                                Dim strPicklistName As String

                                If Activity Is Nothing Then
                                    ' For an activity type named "Call", the framework picklist
                                    ' looked up is "Regarding for Call", and the database picklist
                                    ' used to seed it is "Call Regarding".
                                    strPicklist = ActivityTemplate.TypeName & " Regarding"
                                    strPicklistName = "Regarding for " & ActivityTemplate.TypeName
                                Else
                                    strPicklist = Activity.TypeName & " Regarding"
                                    strPicklistName = "Regarding for " & Activity.TypeName
                                End If

                                ' The framework picklist is looked up by name first, so the
                                ' database is queried only when that lookup returns Nothing.
                                Dim Picklist As Act.Framework.PickLists.PickList = HostFramework.PickLists.GetPickLists().Item(strPicklistName)

                                If Picklist Is Nothing Then
                                    Dim dtPickList As DataTable = Nothing

                                    ' Single quotes in the name are doubled before it is placed
                                    ' inside the SQL string literal. Only the first matching
                                    ' PICKLIST row is used.
                                    dtPickList = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, GallanexEnumorators.EntityDataMode.SQLConnection, "SELECT PICKLIST.Name, PICKLIST.Picklistid FROM PICKLIST WHERE PICKLIST.Name = '" & strPicklist.Replace("'", "''") & "'", "PickList")
                                    If dtPickList.Rows.Count > 0 Then

                                        Dim drPicklist As String

                                        drPicklist = dtPickList.Rows(0)("Picklistid").ToString
                                        dtPickList = Nothing
                                        ' Every item row of that picklist id is read, and each
                                        ' row's Name becomes one entry in the new framework
                                        ' picklist.
                                        dtPickList = Gallanex.Common.Data.SQL.getSQLDataTable(HostFramework, GallanexEnumorators.EntityDataMode.SQLConnection, "SELECT PICKLIST_ITEM.Picklistid, PICKLIST_ITEM.Name FROM PICKLIST_ITEM WHERE PICKLIST_ITEM.Picklistid = '" & drPicklist.Replace("'", "''") & "'", "PickListItems")

                                        Picklist = HostFramework.PickLists.CreatePickList(CType(1, Act.Framework.PickLists.PickListType), strPicklistName, strPicklistName, False, False)

                                        For Each dr As DataRow In dtPickList.Rows
                                            Dim strName As String
                                            strName = dr("Name").ToString
                                            Picklist.Items.Add(New Act.Framework.PickLists.PickListItem(strName))
                                        Next

                                        ' After UpdatePickList saves the new picklist, it is read
                                        ' back by name so that the code below uses the stored
                                        ' version. If no database picklist existed, this lookup
                                        ' can still return Nothing and the combo keeps its
                                        ' existing items.
                                        HostFramework.PickLists.UpdatePickList(Picklist)

                                    End If
                                    Picklist = HostFramework.PickLists.GetPickLists().Item(strPicklistName)

                                End If
                                If Picklist IsNot Nothing Then
                                    ' SuggestAppend lets typed text both complete and filter
                                    ' against the loaded items.
                                    CType(cControl, ComboBoxGallanex).AutoCompleteMode = AutoCompleteMode.SuggestAppend
                                    CType(cControl, ComboBoxGallanex).Items.Clear()

                                    ' An empty first entry lets the user choose no Regarding
                                    ' value. Existing items are cleared first, so the list holds
                                    ' only this entry and the picklist items.
                                    Dim newRegarding As New ObjectNamed("", "")
                                    CType(cControl, ComboBoxGallanex).Items.Add(newRegarding)
                                    For Each _item As Act.Framework.PickLists.PickListItem In Picklist.Items
                                        Dim newObjectNamed As New ObjectNamed(_item.ToString, _item.Value.ToString)
                                        CType(cControl, ComboBoxGallanex).Items.Add(newObjectNamed)
                                    Next
                                End If

                            End If

                            bolACTField = True

                        Case "Resources".ToUpper
                            Dim chkLst As CheckedListBoxGallanex = (CType(cControl, CheckedListBoxGallanex))

                            chkLst.CheckOnClick = True
                            chkLst.ThreeDCheckBoxes = True
                            chkLst.DisplayMember = "Text"
                            chkLst.ValueMember = "Value"

                            ' Every resource defined in the framework is listed. A resource is
                            ' checked when the activity or template holds a resource with the same
                            ' Name, so matching is by name and not by reference.
                            For Each Resource As Act.Framework.ActivityResources.ActivityResource In HostFramework.ActivityResources.GetResources
                                Dim blnMatchFound As Boolean = False

                                If Activity Is Nothing Then
                                    For Each actResource As Act.Framework.ActivityResources.ActivityResource In ActivityTemplate.Resources
                                        If actResource.Name = Resource.Name Then
                                            blnMatchFound = True
                                        End If
                                    Next
                                Else
                                    For Each actResource As Act.Framework.ActivityResources.ActivityResource In Activity.Resources
                                        If actResource.Name = Resource.Name Then
                                            blnMatchFound = True
                                        End If
                                    Next
                                End If
                                ' The checked state is passed along with the item, so
                                ' pre-selection happens as the list is built. With CheckOnClick
                                ' set, one click toggles an item.
                                chkLst.Items.Add(New ObjectNamed(Resource, Resource.Name.ToString), blnMatchFound)
                            Next

                            bolACTField = True

                        Case "Location".ToUpper
                            If Activity Is Nothing Then
                                ' Location is written through the MaskedTextBox type, so the
                                ' control bound to this field must be a MaskedTextBox.
                                CType(cControl, MaskedTextBox).Text = ActivityTemplate.Location
                            Else
                                CType(cControl, MaskedTextBox).Text = Activity.Location
                            End If
                            bolACTField = True

                        Case "Priority".ToUpper
                            With CType(cControl, DropDownListGallanex)
                                ' Priorities are matched to the current priority by Name text, in
                                ' the same way as activity types.
                                .Items.AddRange(HostFramework.Activities.GetActivityPriorities(True))
                                .DisplayMember = "Name"

                                If Activity Is Nothing Then
                                    For Each currentType As Object In .Items
                                        If currentType.name.ToString = ActivityTemplate.Priority.Name.ToString Then
                                            .SelectedItem = currentType
                                            Exit For
                                        End If
                                    Next
                                Else
                                    For Each currentType As Object In .Items
                                        If currentType.name.ToString = Activity.Priority.Name.ToString Then
                                            .SelectedItem = currentType
                                            Exit For
                                        End If
                                    Next
                                End If

                                'Set First Item Selected
                                If CType(cControl, ComboBox).SelectedIndex < 0 Then
                                    ' When no priority name matched, the first entry is selected.
                                    ' If the list were empty, setting index 0 would throw, and the
                                    ' outer Catch would log it.
                                    CType(cControl, ComboBox).SelectedIndex = 0
                                End If
                            End With
                            bolACTField = True
                        Case "Alarm".ToUpper

                            With CType(cControl, DropDownListGallanex)
                                ' Values are lead times in minutes, such as 1440 * 7 = 10080 for
                                ' "7 days". "No alarm" and "0 minutes" both carry 0, so only their
                                ' position tells them apart.
                                .Items.Add(New ObjectNamed(0, "No alarm"))
                                .Items.Add(New ObjectNamed(0, "0 minutes"))
                                .Items.Add(New ObjectNamed(5, "5 minutes"))
                                .Items.Add(New ObjectNamed(10, "10 minutes"))
                                .Items.Add(New ObjectNamed(15, "15 minutes"))
                                .Items.Add(New ObjectNamed(30, "30 minutes"))
                                .Items.Add(New ObjectNamed(60, "1 hour"))
                                .Items.Add(New ObjectNamed(1440, "1 day"))
                                .Items.Add(New ObjectNamed(1440 * 5, "5 days"))
                                .Items.Add(New ObjectNamed(1440 * 7, "7 days"))
                                .Items.Add(New ObjectNamed(1440 * 30, "30 days"))
                                ' The DropDown style allows free text, which the fallback below
                                ' relies on when the lead time is not one of the listed entries.
                                .DropDownStyle = ComboBoxStyle.DropDown
                                .DisplayMember = "DisplayName"

                                If Activity Is Nothing Then
                                    ' Index 0 is the "No alarm" entry, so an activity without an
                                    ' alarm always shows it, whatever its lead minutes are.
                                    If ActivityTemplate.IsAlarmed = False Then
                                        CType(cControl, ComboBox).SelectedIndex = 0
                                    Else
                                        For Each currentLead As Object In .Items
                                            ' The lead time is turned into text such as "15
                                            ' minutes" and compared with each item's name. When
                                            ' nothing matches, SelectedItem stays Nothing and the
                                            ' fallback text below is used.
                                            If currentLead.name.ToString = ActivityTemplate.LeadMinutes.ToString & " minutes" Then
                                                .SelectedItem = currentLead
                                                Exit For
                                            End If
                                        Next

                                        ' This inner Try logs alarm errors under "SET:Alarm"
                                        ' without leaving the rest of the Alarm case, and
                                        ' bolACTField is still set.
                                        Try
                                            If CType(cControl, ComboBox).SelectedItem Is Nothing Then
                                                ' The fallback text keeps the largest unit that
                                                ' divides the lead evenly. 1440 minutes gives "1
                                                ' days", 2000 gives "2000 minutes", 90 gives "90
                                                ' minutes" and 120 gives "2 hours".
                                                If New TimeSpan(0, ActivityTemplate.LeadMinutes, 0).Days > 0 AndAlso ActivityTemplate.LeadMinutes Mod 1440 = 0 Then
                                                    CType(cControl, ComboBox).Text = New TimeSpan(0, ActivityTemplate.LeadMinutes, 0).Days.ToString & " days"
                                                Else
                                                    If ActivityTemplate.LeadMinutes >= 60 AndAlso ActivityTemplate.LeadMinutes Mod 60 = 0 Then
                                                        CType(cControl, ComboBox).Text = (ActivityTemplate.LeadMinutes \ 60).ToString & " hours"
                                                    Else
                                                        CType(cControl, ComboBox).Text = ActivityTemplate.LeadMinutes.ToString & " minutes"
                                                    End If
                                                End If
                                            End If
                                        Catch ex As Exception
                                            LogError.Write(ex, "SET:Alarm")
                                        End Try
                                    End If
                                Else
                                    If Activity.IsAlarmed = False Then
                                        CType(cControl, ComboBox).SelectedIndex = 0
                                    Else
                                        For Each currentLead As Object In .Items
                                            If currentLead.name.ToString = Activity.LeadMinutes.ToString & " minutes" Then
                                                .SelectedItem = currentLead
                                                Exit For
                                            End If
                                        Next

                                        Try
                                            If CType(cControl, ComboBox).SelectedItem Is Nothing Then
                                                ' The same fallback as the template branch: 2880
                                                ' minutes shows "2 days", 180 shows "3 hours" and 45
                                                ' shows "45 minutes".
                                                If New TimeSpan(0, Activity.LeadMinutes, 0).Days > 0 AndAlso Activity.LeadMinutes Mod 1440 = 0 Then
                                                    CType(cControl, ComboBox).Text = New TimeSpan(0, Activity.LeadMinutes, 0).Days.ToString & " days"
                                                Else
                                                    If Activity.LeadMinutes >= 60 AndAlso Activity.LeadMinutes Mod 60 = 0 Then
                                                        CType(cControl, ComboBox).Text = (Activity.LeadMinutes \ 60).ToString & " hours"
                                                    Else
                                                        CType(cControl, ComboBox).Text = Activity.LeadMinutes.ToString & " minutes"
                                                    End If
                                                End If
                                            End If
                                        Catch ex As Exception
                                            LogError.Write(ex, "SET:Alarm")
                                        End Try
                                    End If
                                End If
                            End With
                            bolACTField = True

                        Case "BannerColor".ToUpper
                            If Activity Is Nothing Then
                                ' The colour is copied straight from the activity or template into
                                ' the colour button.
                                CType(cControl, ColorButtonGallanex).SelectedColor = ActivityTemplate.BannerColor
                            Else
                                CType(cControl, ColorButtonGallanex).SelectedColor = Activity.BannerColor
                            End If
                            bolACTField = True

                        ' These two case labels are empty, so ScheduledFor and RecurPattern
                        ' controls are left as designed and bolACTField stays False.
                        Case "ScheduledFor".ToUpper
                        Case "RecurPattern".ToUpper

                        Case "Details".ToUpper
                            If Activity Is Nothing Then
                                ' The format is detected by how the text starts, in order: RTF is
                                ' loaded as RTF, text starting with an HTML doctype is converted
                                ' to plain text, any text containing a closing span tag is
                                ' converted, and anything else is shown as it is. RTF containing
                                ' "</span>" therefore still takes the RTF path.
                                If ActivityTemplate.Details.StartsWith("{\rtf") Then
                                    CType(cControl, RichTextBoxGallanex).TextRTF = ActivityTemplate.Details
                                ElseIf ActivityTemplate.Details.StartsWith("<!DOCTYPE html") Then
                                    CType(cControl, RichTextBoxGallanex).Text = RTF.ConvertHTMLtoTXT(ActivityTemplate.Details)
                                ElseIf ActivityTemplate.Details.ToString.Contains("</span>") Then
                                    CType(cControl, RichTextBoxGallanex).Text = RTF.ConvertSpantoTXT(ActivityTemplate.Details)
                                Else
                                    CType(cControl, RichTextBoxGallanex).Text = ActivityTemplate.Details
                                End If
                            Else
                                ' Same detection as the template branch, applied to the saved
                                ' activity's Details.
                                If Activity.Details.StartsWith("{\rtf") Then
                                    CType(cControl, RichTextBoxGallanex).TextRTF = Activity.Details
                                ElseIf Activity.Details.StartsWith("<!DOCTYPE html") Then
                                    CType(cControl, RichTextBoxGallanex).Text = RTF.ConvertHTMLtoTXT(Activity.Details)
                                ElseIf Activity.Details.ToString.Contains("</span>") Then
                                    CType(cControl, RichTextBoxGallanex).Text = RTF.ConvertSpantoTXT(Activity.Details)
                                Else
                                    CType(cControl, RichTextBoxGallanex).Text = Activity.Details
                                End If
                            End If
                            bolACTField = True

                        Case "Attachment".ToUpper
                            If Activity Is Nothing Then
                                ' With no attachment, the file picker keeps whatever text it
                                ' already had. When there is one, only its display name is shown.
                                If ActivityTemplate.Attachment IsNot Nothing Then
                                    Dim attFile As String = ActivityTemplate.Attachment.DisplayName
                                    CType(cControl, FilePickerGallanex).Text = attFile
                                End If
                            Else
                                If Activity.Attachment IsNot Nothing Then
                                    Dim attFile As String = Activity.Attachment.DisplayName
                                    CType(cControl, FilePickerGallanex).Text = attFile
                                End If
                            End If
                            bolACTField = True

                        ' Only the exact upper-case name "PRIVATE" reaches this case without a
                        ' prefix, because of the prefix check above.
                        Case "Private".ToUpper
                            If Activity Is Nothing Then
                                CType(cControl, CheckBoxGallanex).Checked = ActivityTemplate.IsPrivate
                            Else
                                CType(cControl, CheckBoxGallanex).Checked = Activity.IsPrivate
                            End If
                            bolACTField = True

                        Case "Cleared".ToUpper

                            If Activity Is Nothing Then
                                CType(cControl, CheckBoxGallanex).Checked = ActivityTemplate.IsCleared
                            Else
                                CType(cControl, CheckBoxGallanex).Checked = Activity.IsCleared
                            End If
                            bolACTField = True

                        Case "OriginalTime".ToUpper
                            If Activity Is Nothing Then
                                CType(cControl, CalendarComboGallanex).Value = ActivityTemplate.OriginalTime
                            Else
                                CType(cControl, CalendarComboGallanex).Value = Activity.OriginalTime
                            End If
                            ' The original time is display-only, so the calendar is made read-only
                            ' after its value is set.
                            CType(cControl, CalendarComboGallanex).IsReadOnly = True
                            bolACTField = True

                    End Select

                    ' Every fully loaded activity control is forced visible and enabled, which
                    ' overrides design-time settings. Tag keeps the complete field string,
                    ' including its prefix, such as "TBL_ACTIVITY Location".
                    If bolACTField = True Then
                        cControl.Visible = True
                        cControl.Enabled = True
                        cControl.Tag = strACTField
                    End If

                Else
                'Tagged Fields
                If strACTField <> String.Empty Then

                    ' Non-activity fields are looked up as custom entity field aliases in the
                    ' current EntityManager. A Nothing result means the field is not one of that
                    ' entity's fields.
                    Dim CustomEntityFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(strACTField, EntityManager)


                    If CustomEntityFieldDescriptor IsNot Nothing Then
                        ' A read-only custom field disables its control. The call is late-bound
                        ' through CObj.
                        If CustomEntityFieldDescriptor.IsReadOnly Then
                            CObj(cControl).Enabled = False
                        End If
                    Else
                        ' A field the entity doesn't know is disabled only when it is declared
                        ' bindable. The four AttachedTo text controls are exempt and stay enabled.
                        If Not (TypeOf (cControl) Is AttachedToTextContact _
                        Or TypeOf (cControl) Is AttachedToTextCompany _
                        Or TypeOf (cControl) Is AttachedToTextGroup _
                        Or TypeOf (cControl) Is AttachedToTextOpportunity) Then

                            If strACTField <> String.Empty Then
                                If strACTBindable = True Then
                                    CObj(cControl).Enabled = False
                                End If
                            End If

                        End If
                    End If


                    ' A Binding is made only when the field is bindable, a target property is
                    ' named and the descriptor exists. And evaluates all three parts, so CBool
                    ' always runs.
                    If CBool(strACTBindable) And strACTPropertyName <> String.Empty And CustomEntityFieldDescriptor IsNot Nothing Then
                        ' A WinForms control throws if the same property is bound twice. Skipping
                        ' any control that already has bindings lets BindControl run again on the
                        ' same tree.
                        If cControl.DataBindings.Count = 0 Then
                            cControl.DataBindings.Add(New Binding(strACTPropertyName, EntityBindingSource, strACTField))
                        End If
                    End If

                End If
                End If
            End If

            ' Children are handled after their parent, so any context or state set on a container
            ' is in place before its contents are configured.
            If cControl.HasChildren Then
                For Each _cControl As Control In cControl.Controls
                    BindControl(_cControl)
                Next
            End If

        Catch ex As MutableEntityMetaDataArgumentException
            ' When entity metadata rejects an argument, the control's ReadOnly property is set to
            ' False through late binding instead of the error being logged.
            CObj(cControl).ReadOnly = False
        Catch ex As Exception
            ' All other errors are logged under "SetBinding". The control is left partly
            ' configured, and its children are skipped if the error came before the recursion
            ' step.
            LogError.Write(ex, "SetBinding")
        End Try
    End Sub
#End Region

End Class
