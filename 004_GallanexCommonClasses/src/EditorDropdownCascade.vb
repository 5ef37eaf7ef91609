' Lets the user map fields of a linked table onto fields of the panel's own entity, and edits that
' mapping as a pipe-separated "Source:Target" string. The constructor loads each eligible field of
' the linked table into an available list. It then moves the fields already named in the saved
' string into an ordered visible list, relabelled "Source   <-into->   Target". The add, remove
' and move handlers shift the same ObjectNamed items between the two ArrayLists and rebind the
' list boxes through FillAvailableList and FillVisibleList. Each item's Text is both its label and
' the data that GetFieldsString parses back into the saved format, while IsCanceled records how
' the dialog ended.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports System.Globalization

Public Class EditorDropdownCascade
    Inherits CustomControls.FormGallanex

    ''' <summary>
    ''' Starts False and is changed only by the OK and Cancel handlers, each of which sets it before
    ''' hiding the form.
    ''' </summary>
    Public IsCanceled As Boolean = False
    ''' <summary>
    ''' The panel being edited: its LinkedTable supplies the source fields, its EntityName the
    ''' target fields, and its child-control count decides whether editing is allowed.
    ''' </summary>
    Private PanelCascadeGallanex As CustomControls.PanelCascadeGallanex = Nothing
    ''' <summary>
    ''' The saved mapping string, e.g. "City:Region|Phone:Tel"; only PopulateListsVisible reads it.
    ''' </summary>
    Private CurrentValue As Object
    Private PropertyName As String
    Private HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Source fields not yet mapped, kept sorted; add and remove move an item between this list and
    ''' aryVisibleFields, so an item sits in one of them at a time.
    ''' </summary>
    Private aryAvailableFields As New ArrayList
    ''' <summary>
    ''' Mapped fields in output order; this order is the order GetFieldsString writes, so the move
    ''' buttons change the saved string.
    ''' </summary>
    Private aryVisibleFields As New ArrayList

    ''' <summary>
    ''' Manager for the custom entity named by LinkedTable; it is created even when LinkedTable is a
    ''' built-in table, but only the custom-entity branches read it.
    ''' </summary>
    Private EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
  
    ''' <summary>
    ''' cControl must be a PanelCascadeGallanex, or the assignment below throws InvalidCastException.
    ''' CurrentValue is the saved "Source:Target|..." string.
    ''' </summary>
    Public Sub New(ByVal cControl As Object, ByVal PropertyName As String, ByVal CurrentValue As Object, ByVal HostFramework As Act.Framework.ActFramework)

        InitializeComponent()

        ' Set before anything else that reads LinkedTable or EntityName, since both come from this
        ' panel.
        PanelCascadeGallanex = cControl

        Me.CurrentValue = CurrentValue
        Me.PropertyName = PropertyName
        Me.HostFramework = HostFramework

        Dim Prefix As String = String.Empty
        Dim Submenu As String = String.Empty


        ' Built from LinkedTable, so the panel must already be stored above.
        EntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, LinkedTable)

        Me.Text = LinkedTable & " cascade editor"
        ' Order matters: PopulateListsVisible matches saved source names against
        ' aryAvailableFields, so the available list must be filled first.
        PopulateListsSQL()
        PopulateListsVisible()

        ' With more than two child controls on the panel, every list and button except Cancel is
        ' disabled, so the mapping can be viewed but not changed or confirmed.
        If PanelCascadeGallanex.Controls.Count > 2 Then
            ButtonOK.Enabled = False
            uiBtnAdd.Enabled = False
            uiBtnRemove.Enabled = False
            uiBtnMoveUp.Enabled = False
            uiBtnMoveDown.Enabled = False
            uiBtnIMprtExcel.Enabled = False
            lbAvail.Enabled = False
            lbVisible.Enabled = False
        End If

    End Sub
#Region " Properties "
    ''' <summary>
    ''' Any exception while reading the panel's LinkedTable, such as a Nothing panel, yields
    ''' "Unknown". That name matches none of the built-in cases, so the custom-entity branches
    ''' handle it.
    ''' </summary>
    Private ReadOnly Property LinkedTable() As String
        Get
            Try
                LinkedTable = PanelCascadeGallanex.LinkedTable

            Catch ex As Exception
                LinkedTable = "Unknown"
            End Try
        End Get
    End Property
#End Region

#Region " Methods "

    ''' <summary>
    ''' Rebuilds the saved format from the visible list in its current order, e.g. "City
    ''' &lt;-into-&gt;   Region" then "Phone   &lt;-into-&gt;   Tel" gives "City:Region|Phone:Tel";
    ''' an empty list gives an empty string, as does any exception after it is logged.
    ''' </summary>
    Public Function GetFieldsString() As String
        Try
            Dim strFields As String = String.Empty
            For Each objNamed As Utilities.Objects.ObjectNamed In aryVisibleFields
                ' The pipe goes in only before the second and later entries; Text without the
                ' padded marker is copied unchanged.
                strFields = strFields & IIf(strFields = String.Empty, "", "|") & objNamed.Text.Replace("   <-into->   ", ":")
            Next
            Return strFields
        Catch ex As Exception
            LogError.Write(ex)
        End Try
        Return String.Empty
    End Function


    ''' <summary>
    ''' Returns the base result unchanged; whether the user confirmed is carried by IsCanceled,
    ''' because both buttons only hide the form.
    ''' </summary>
    Public Overloads Function ShowDialog() As System.Windows.Forms.DialogResult
        Return MyBase.ShowDialog()
    End Function


    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' Hiding ends the modal ShowDialog loop, so the flag must be set first to be final when
        ' ShowDialog returns.
        IsCanceled = False
        Me.Hide()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Same as OK but marks the edit as abandoned; the lists keep whatever changes were made.
        IsCanceled = True
        Me.Hide()
    End Sub


    ''' <summary>
    ''' Rebuilds the available list from the linked table's field descriptors and empties the
    ''' visible list. Calling it after construction therefore discards every mapping, and only
    ''' PopulateListsVisible puts saved ones back.
    ''' </summary>
    Public Sub PopulateListsSQL()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Clear the arraylist
            aryVisibleFields.Clear()
            aryAvailableFields.Clear()
            ' Upper-casing makes the four built-in table names match in any case; any other name
            ' is treated as a custom entity and read through EntityManager.
            Select Case LinkedTable.ToUpper
                Case "CONTACT"
                    For Each dbField As Act.Framework.ComponentModel.DBFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                        ' Only eight field types are offered: String, Date, Boolean, Currency,
                        ' Integer, Numeric, Time and Long; other types never reach the lists.
                        If dbField.ACTFieldType = Act.Framework.Database.FieldDataType.String Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Date Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Currency Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Integer Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Numeric Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Time Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Long Then
                            ' Each item wraps the descriptor and starts with the plain display
                            ' name as Text, which is what saved entries and later lookups match
                            ' on.
                            aryAvailableFields.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(dbField, dbField.DisplayName))
                        End If
                    Next
                Case "COMPANY"
                    For Each dbField As Act.Framework.ComponentModel.DBFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
                        If dbField.ACTFieldType = Act.Framework.Database.FieldDataType.String Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Date Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Currency Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Integer Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Numeric Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Time Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Long Then
                            aryAvailableFields.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(dbField, dbField.DisplayName))
                        End If
                    Next

                Case "GROUP"
                    For Each dbField As Act.Framework.ComponentModel.DBFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
                        If dbField.ACTFieldType = Act.Framework.Database.FieldDataType.String Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Date Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Currency Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Integer Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Numeric Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Time Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Long Then
                            aryAvailableFields.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(dbField, dbField.DisplayName))
                        End If
                    Next
                Case "OPPORTUNITY"
                    For Each dbField As Act.Framework.ComponentModel.DBFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                        If dbField.ACTFieldType = Act.Framework.Database.FieldDataType.String Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Date Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Currency Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Integer Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Numeric Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Time Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Long Then
                            aryAvailableFields.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(dbField, dbField.DisplayName))
                        End If
                    Next

                Case Else
                    For Each dbField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors()
                        If dbField.ACTFieldType = Act.Framework.Database.FieldDataType.String Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Date Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Currency Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Integer Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Numeric Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Time Or dbField.ACTFieldType = Act.Framework.Database.FieldDataType.Long Then
                            ' Both sides are upper-cased, so the nine built-in bookkeeping fields
                            ' of custom entities are skipped whatever their case.
                            Select Case dbField.DisplayName.ToUpper
                                Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, _
                                     "ParentEntityName".ToUpper, "Last Edited By".ToUpper, "Record Creator".ToUpper, "Record Manager".ToUpper
                                    '...we do not display these fields in the custom entity lookups
                                Case Else
                                    aryAvailableFields.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(dbField, dbField.DisplayName))
                            End Select

                        End If
                    Next
            End Select

        Catch ex As Exception
            ' The error is only logged; the list refresh and cursor reset below sit outside the
            ' Try, so they still run with whatever was loaded.
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateLists")
        End Try

        ' The visible list was cleared above, so until PopulateListsVisible runs it shows empty.
        FillAvailableList()
        FillVisibleList()
        '__ back to default        
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Rebinds lbAvail to the sorted available list and enables Add only when there is something to
    ''' add.
    ''' </summary>
    Private Sub FillAvailableList()
        Try
            ' Clearing the binding first makes the list box reload; assigning the same ArrayList
            ' instance again would otherwise leave the old items shown.
            lbAvail.DataSource = Nothing
            ' Sorts with invariant-culture rules using StringSort, so hyphens, apostrophes and
            ' other symbols sort before letters and digits instead of being ignored, and the order
            ' does not depend on the user's locale.
            Dim objNameSort As New Objects.ObjectNameSort(CultureInfo.InvariantCulture.CompareInfo, CompareOptions.StringSort)
            aryAvailableFields.Sort(objNameSort)
            lbAvail.DataSource = aryAvailableFields
            lbAvail.DisplayMember = "Text"

            If aryAvailableFields.Count > 0 Then
                uiBtnAdd.Enabled = True
            Else
                uiBtnAdd.Enabled = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillAvailableList")
        End Try

    End Sub

    ''' <summary>
    ''' Moves each field named in CurrentValue from the available to the visible list and relabels
    ''' it with its target. For example, "City:Region|Phone:Tel" with City and Phone available
    ''' yields "City   &lt;-into-&gt;   Region" and "Phone   &lt;-into-&gt;   Tel"; entries whose
    ''' source is not an available field are dropped.
    ''' </summary>
    Private Sub PopulateListsVisible()
        Try
            Dim aryCustSelectedFields As New ArrayList
            ' The outer loop runs over the saved entries, so the visible list keeps the saved
            ' order rather than the sorted available order.
            For Each item As String In CurrentValue.ToString.Split("|")
                For Each objNamed As Gallanex.Common.Utilities.Objects.ObjectNamed In aryAvailableFields
                    ' An exact, case-sensitive match of the part before the first colon against
                    ' the field's display name.
                    If objNamed.Text = item.Split(":")(0).ToString Then
                        aryCustSelectedFields.Add(objNamed)
                    End If
                Next
            Next


            If aryCustSelectedFields.Count > 0 Then

                For Each objNamed As Gallanex.Common.Utilities.Objects.ObjectNamed In aryCustSelectedFields
                    ' Taken out of the available list so the field cannot be offered twice.
                    aryAvailableFields.Remove(objNamed)
                    ' Only the text between the first and second colon becomes the target, so
                    ' "A:B:C" maps A into B. Once Text is relabelled it no longer equals the
                    ' source, so a later duplicate entry does not relabel it again. An entry whose
                    ' source matches but has no colon throws at the target lookup, which is logged
                    ' and ends the loop.
                    For Each item As String In CurrentValue.ToString.Split("|")
                        If objNamed.Text = item.Split(":")(0).ToString Then
                            objNamed.Text = item.Split(":")(0).ToString & "   <-into->   " & item.Split(":")(1).ToString
                        End If
                    Next

                    aryVisibleFields.Add(objNamed)
                Next
            End If

            ' Needed because PopulateListsSQL bound the visible list while it was still empty.
            FillVisibleList()
        Catch ex As Exception
            ' A Nothing CurrentValue fails at ToString and lands here, leaving the visible list
            ' empty.
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateListsVisible")
        End Try

    End Sub

    ''' <summary>
    ''' Rebinds lbVisible without sorting, because this list's order is the output order; Remove is
    ''' enabled only when an item exists.
    ''' </summary>
    Private Sub FillVisibleList()
        Try
            ' Same rebinding reset as in FillAvailableList.
            lbVisible.DataSource = Nothing
            If Not aryVisibleFields Is Nothing Then
                lbVisible.DataSource = aryVisibleFields
                lbVisible.DisplayMember = "Text"

            End If

            If aryVisibleFields.Count > 0 Then
                uiBtnRemove.Enabled = True
            Else
                uiBtnRemove.Enabled = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillVisibleList")
        End Try

    End Sub
#End Region

    Private Sub lbAvail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lbAvail.KeyPress
        ' Enter on the available list acts as Add, and is marked handled so the key goes no
        ' further.
        If e.KeyChar = ControlChars.Cr Then
            ' The add handler ignores sender and e, so passing Nothing is enough.
            Call uiBtnAdd_Click(Nothing, System.EventArgs.Empty)
            e.Handled = True
        End If
    End Sub


    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        ' Double-clicking an available field adds it, just as the Add button does.
        Call uiBtnAdd_Click(Nothing, System.EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        ' Double-clicking a mapped field removes it, just as the Remove button does.
        Call uiBtnRemove_Click(Nothing, System.EventArgs.Empty)
    End Sub


    ''' <summary>
    ''' Maps the selected available field to a target picked in frmSelectCustomField, checks the
    ''' target for an existing picklist, then moves the field to the end of the visible list. Cancel
    ''' or an empty choice leaves both lists untouched.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        '... add the field to the visible list
        Try
            ' Nothing selected means nothing to add.
            If lbAvail.SelectedIndex = -1 Then Exit Sub

            Dim intIndex As Integer
            Dim myObjectNamed As Utilities.Objects.ObjectNamed
            ' Get index
            intIndex = lbAvail.SelectedIndex
            ' Get the selected ObjectNamed
            myObjectNamed = CType(lbAvail.SelectedItem, Utilities.Objects.ObjectNamed)

            ' String is the fallback when the source field's descriptor cannot be found by name
            ' below.
            Dim FieldDataTypeValue As New Act.Framework.Database.FieldDataType
            FieldDataTypeValue = Act.Framework.Database.FieldDataType.String


            ' The lookup uses Text, which for an available item is still the plain display name,
            ' and mirrors the table switch in PopulateListsSQL. The type found is passed on to
            ' frmSelectCustomField together with the panel's EntityName and the source name.
            Select Case LinkedTable.ToUpper
                Case "CONTACT"
                    Dim ContactFieldDescriptorObject As Act.Framework.Contacts.ContactFieldDescriptor
                    ContactFieldDescriptorObject = Contacts.GetContactFieldDescriptorByANY(myObjectNamed.Text, HostFramework)
                    If Not ContactFieldDescriptorObject Is Nothing Then FieldDataTypeValue = ContactFieldDescriptorObject.ACTFieldType


                Case "COMPANY"
                    Dim CompanyFieldDescriptorObject As Act.Framework.Companies.CompanyFieldDescriptor
                    CompanyFieldDescriptorObject = Companies.GetCompanyFieldDescriptorByANY(myObjectNamed.Text, HostFramework)
                    If Not CompanyFieldDescriptorObject Is Nothing Then FieldDataTypeValue = CompanyFieldDescriptorObject.ACTFieldType


                Case "GROUP"

                    Dim GroupFieldDescriptorObject As Act.Framework.Groups.GroupFieldDescriptor
                    GroupFieldDescriptorObject = Groups.GetGroupFieldDescriptorByANY(myObjectNamed.Text, HostFramework)
                    If Not GroupFieldDescriptorObject Is Nothing Then FieldDataTypeValue = GroupFieldDescriptorObject.ACTFieldType

                Case "OPPORTUNITY"
                    Dim OpportunityFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, myObjectNamed.Text)
                    If Not OpportunityFieldDescriptor Is Nothing Then FieldDataTypeValue = OpportunityFieldDescriptor.ACTFieldType


                Case Else
                    Dim CustomEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(myObjectNamed.Text, EntityManager)
                    If Not CustomEntityFieldDescriptor Is Nothing Then FieldDataTypeValue = CustomEntityFieldDescriptor.ACTFieldType


            End Select
            
            '...this is a FIRST creation of the edit box...action starts below
            Dim FormselectCustomField As New frmSelectCustomField(HostFramework, FieldDataTypeValue, PanelCascadeGallanex.EntityName, myObjectNamed.Text)

            ' Only OK with a field chosen continues. Otherwise the field stays in the available list.
            If FormselectCustomField.ShowDialog = Windows.Forms.DialogResult.OK AndAlso FormselectCustomField.GetFieldName <> String.Empty Then

                ' The picklist check is on the target field, so it switches on the panel's
                ' EntityName rather than LinkedTable. That name is compared as-is against
                ' upper-case literals, unlike LinkedTable.
                Try
                    Select Case PanelCascadeGallanex.EntityName
                        Case "CONTACT"
                            Dim ContactFieldDescriptorObject As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(FormselectCustomField.GetFieldName, HostFramework)
                            ' GetPickLists is indexed by the field descriptor, and Nothing means
                            ' the field has no picklist. For the four built-in entities a picklist
                            ' only raises a warning and the add goes ahead.
                            Dim PickList As Act.Framework.ComponentModel.PickListDescriptor = HostFramework.PickLists.GetPickLists()(ContactFieldDescriptorObject)
                            If Not PickList Is Nothing Then
                                MessageBox.Show("This field " & FormselectCustomField.GetFieldName & " has a picklist defined in ACT!. This may cause inaccurate data entry since the drop down will be using two pick list values." & "The solution is to remove the picklist property from the field descriptor using ACT's 'Define Fields' option." & vbCr & vbCr & "Remove the picklist from the field property", "Impact", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                            End If

                        Case "COMPANY"
                            Dim CompanyFieldDescriptorObject As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(FormselectCustomField.GetFieldName, HostFramework)
                            Dim PickList As Act.Framework.ComponentModel.PickListDescriptor = HostFramework.PickLists.GetPickLists()(CompanyFieldDescriptorObject)
                            If Not PickList Is Nothing Then
                                MessageBox.Show("This field " & FormselectCustomField.GetFieldName & " has a picklist defined in ACT!. This may cause inaccurate data entry since the drop down will be using two pick list values." & "The solution is to remove the picklist property from the field descriptor using ACT's 'Define Fields' option." & vbCr & vbCr & "Remove the picklist from the field property", "Impact", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                            End If


                        Case "GROUP"
                            Dim GroupFieldDescriptorObject As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(FormselectCustomField.GetFieldName, HostFramework)
                            Dim PickList As Act.Framework.ComponentModel.PickListDescriptor = HostFramework.PickLists.GetPickLists()(GroupFieldDescriptorObject)
                            If Not PickList Is Nothing Then
                                MessageBox.Show("This field " & FormselectCustomField.GetFieldName & " has a picklist defined in ACT!. This may cause inaccurate data entry since the drop down will be using two pick list values." & "The solution is to remove the picklist property from the field descriptor using ACT's 'Define Fields' option." & vbCr & vbCr & "Remove the picklist from the field property", "Impact", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                            End If

                        Case "OPPORTUNITY"
                            Dim OpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FormselectCustomField.GetFieldName)
                            Dim PickList As Act.Framework.ComponentModel.PickListDescriptor = HostFramework.PickLists.GetPickLists()(OpportunityFieldDescriptor)
                            If Not PickList Is Nothing Then
                                MessageBox.Show("This field " & FormselectCustomField.GetFieldName & " has a picklist defined in ACT!. This may cause inaccurate data entry since the drop down will be using two pick list values." & "The solution is to remove the picklist property from the field descriptor using ACT's 'Define Fields' option." & vbCr & vbCr & "Remove the picklist from the field property", "Impact", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
                            End If

                        Case Else

                            ' This local hides the EntityManager field, and is built for the
                            ' target entity rather than the linked table.
                            Dim EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, PanelCascadeGallanex.EntityName)
                            Dim CustomEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(FormselectCustomField.GetFieldName, EntityManager)
                            '...this is where I determine if pick list exist for a field for the parent entity and remove it.  
                            Dim PickList As Act.Framework.ComponentModel.PickListDescriptor = HostFramework.PickLists.GetPickLists()(CustomEntityFieldDescriptor)
                            If Not PickList Is Nothing Then
                                ' No is the default button; answering No leaves the source field
                                ' in the available list with its Text unchanged.
                                If MessageBox.Show("This field " & FormselectCustomField.GetFieldName & " has a picklist defined. This may cause inaccurate data entry since the drop down will be using two pick list values." & "The solution is to remove the picklist property from the field descriptor." & vbCr & vbCr & "Remove the picklist from the field property?", "Impact", MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                    Exit Sub
                                Else
                                    ' On Yes the target field is edited through
                                    ' SubEntityFieldEdit, using the entity descriptor and the
                                    ' database field descriptor fetched here.
                                    Dim CustomEntityDescriptorObj As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)

                                    Dim FieldDescriptor As Act.Framework.Database.FieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityManager, CustomEntityFieldDescriptor)
                                    CustomSubEntity.SubEntityFieldEdit(HostFramework, FieldDescriptor, CustomEntityDescriptorObj)
                                    ' The descriptor is fetched again after the edit so the
                                    ' picklist check below sees the field's current state.
                                    CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(FormselectCustomField.GetFieldName, EntityManager)
                                    ' If the picklist is still there after the edit, the add is
                                    ' abandoned just as if the user had answered No.
                                    If Not HostFramework.PickLists.GetPickLists()(CustomEntityFieldDescriptor) Is Nothing Then ' a double check
                                        Exit Sub
                                    End If
                                End If
                            End If


                    End Select
                Catch ex As Exception
                    ' Any failure in the picklist check is only logged, and the field is still
                    ' added below.
                    LogError.Write(ex, "frmSelectColumnsSQL:uiBtnAdd_Click:PickList")
                End Try

                '... add to visible
                myObjectNamed.Text = myObjectNamed.Text & "   <-into->   " & FormselectCustomField.GetFieldName
                ' Text was relabelled just above, so the item now holds "Source   <-into->
                ' Target" and GetFieldsString will emit "Source:Target".
                aryAvailableFields.Remove(myObjectNamed)
                aryVisibleFields.Add(myObjectNamed)
                '... repopulate and resort controls
                FillVisibleList()
                FillAvailableList()
                ' The new item was appended, so it is the last visible entry and gets selected.
                lbVisible.SelectedIndex = lbVisible.DataSource.count - 1

                ' Keeps the cursor at the same position in the now shorter available list, e.g.
                ' index 5 with 5 items left selects index 4; an empty list gives -1, which clears
                ' the selection.
                If intIndex < lbAvail.Items.Count Then
                    lbAvail.SelectedIndex = intIndex
                Else
                    ' Select last
                    lbAvail.SelectedIndex = lbAvail.Items.Count - 1
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnAdd_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Reverses an add: strips the target from the label and returns the field to the sorted
    ''' available list.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        '... remove the field from the visible list
        Try
            ' Nothing selected means nothing to remove.
            If lbVisible.SelectedIndex = -1 Then Exit Sub


            ' Cutting Text at the padded marker restores the plain display name, so later lookups
            ' and re-adds match the field again.
            Dim intIndex As Integer
            Dim myObjectNamed As Utilities.Objects.ObjectNamed
            ' Get index
            intIndex = lbVisible.SelectedIndex
            ' Get the selected ObjectNamed
            myObjectNamed = CType(lbVisible.SelectedItem, Utilities.Objects.ObjectNamed)
            ' make the name the orig text
            myObjectNamed.Text = myObjectNamed.Text.Substring(0, myObjectNamed.Text.IndexOf("   <-into->   "))
            ' Remove from visible
            aryVisibleFields.Remove(myObjectNamed)
            ' Re-populate and resort controls
            FillVisibleList()
            ' Add to available
            aryAvailableFields.Add(myObjectNamed)
            ' Re-populate and resort controls
            FillAvailableList()

            ' Try to select the next item
            lbVisible.SelectedIndex = lbVisible.Items.Count - 1
            ' Keeps the same position where possible, e.g. removing index 2 of 3 leaves 2 items,
            ' and since 2 is not below 2 the last item (index 1) is selected.
            If intIndex < lbVisible.Items.Count Then
                lbVisible.SelectedIndex = intIndex
            Else
                ' Select last
                lbVisible.SelectedIndex = lbVisible.Items.Count - 1
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnRemove_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Swaps the selected mapping with the one above it, changing its place in the saved string.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        '... Move field up
        Try
            Dim intIndex As Integer
            Dim myObjectNamed As Utilities.Objects.ObjectNamed

            ' Get index
            intIndex = lbVisible.SelectedIndex
            ' Below 1 means nothing is selected (-1) or the first item is selected, which cannot
            ' move up.
            If intIndex < 1 Then Exit Sub

            ' Get the selected ObjectNamed
            myObjectNamed = CType(lbVisible.SelectedItem, Utilities.Objects.ObjectNamed)

            ' Remove from visible
            aryVisibleFields.Remove(myObjectNamed)

            ' After the removal every index above the old position shifts down by one, so
            ' inserting at intIndex - 1 places the item one slot higher, e.g. index 3 lands at 2.
            aryVisibleFields.Insert(intIndex - 1, myObjectNamed)

            ' Re-populate and resort controls
            FillVisibleList()

            If intIndex >= 1 Then
                lbVisible.SelectedIndex = intIndex - 1
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveUp_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Swaps the selected mapping with the one below it.
    ''' </summary>
    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        '... move field down
        Try
            Dim intIndex As Integer
            Dim myObjectNamed As Utilities.Objects.ObjectNamed

            ' Get index
            intIndex = lbVisible.SelectedIndex
            ' With 4 items, index 3 is last and cannot move; -1 means nothing is selected.
            If intIndex = -1 OrElse intIndex >= aryVisibleFields.Count - 1 Then Exit Sub

            ' Get the selected ObjectNamed
            myObjectNamed = CType(lbVisible.SelectedItem, Utilities.Objects.ObjectNamed)

            ' Remove from visible
            aryVisibleFields.Remove(myObjectNamed)

            ' After the removal, inserting at intIndex + 1 lands one slot lower, e.g. with 4
            ' items, index 1 lands at 2.
            aryVisibleFields.Insert(intIndex + 1, myObjectNamed)

            ' Re-populate and resort controls
            FillVisibleList()

            ' Selection follows the moved item, so repeated clicks keep moving the same field.
            lbVisible.SelectedIndex = intIndex + 1
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveDown_Click")
        End Try
    End Sub

    Private Sub uiBtnIMprtExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnIMprtExcel.Click

    End Sub
End Class
