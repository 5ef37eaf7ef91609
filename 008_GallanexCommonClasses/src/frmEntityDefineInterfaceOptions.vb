' Shows a dialog for editing how one custom sub-entity appears in the interface, working on a data
' row plus the entity's descriptor. The constructor copies the row's flags and the descriptor's
' names into the controls, fills the calendar field pickers and builds the parent-entity
' checklist. The save handler writes the control values back into the same row and sends name or
' description changes through CustomSubEntity. Parent entities are shown but cannot be changed
' once saved: a non-zero value locks the list, and the change path only shows a notice.
#Region " Namespaces "

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Objects

#End Region

Public Class frmEntityDefineInterfaceOptions

#Region "Declarations"

    ''' <summary>
    ''' The caller's row, read on load and updated in place on save; the calendar columns hold field
    ''' display names, not field identifiers.
    ''' </summary>
    Public Property drEntity As DataRow
    Public Property EntityDescriptor As CustomEntityDescriptor
    Dim HostFramework As Act.Framework.ActFramework
    Dim Preferences As Preferences_Impact

#End Region

#Region " Constructors "

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal cEntityDescriptor As CustomEntityDescriptor, _
                   ByVal cdrEntity As DataRow, _
                   ByVal Preferences As Preferences_Impact)

        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        ' Any exception from here on is logged and ends the setup, so the remaining controls keep
        ' their designer state.
        Try
            drEntity = cdrEntity
            EntityDescriptor = cEntityDescriptor
            If EntityDescriptor IsNot Nothing Then
                txtDisplayName.Text = EntityDescriptor.DisplayName
                txtDescription.Text = EntityDescriptor.Description
            End If
            uichkTab.Checked = drEntity("Tab")
            uichkMenu.Checked = drEntity("Menu")
            uichkView.Checked = drEntity("View")
            ' The combo boxes are filled only after drEntity is assigned, because
            ' PopulateCustomFields reads the stored calendar column values from it to preselect
            ' items.
            PopulateCustomFields()
            If drEntity("CalendarSwitch") IsNot System.DBNull.Value Then
                uichkCalendarSwitch.Checked = drEntity("CalendarSwitch")
            End If
            ' Enabling is set explicitly because the CheckedChanged handler only runs if the
            ' checkbox value actually changed during loading.
            cboStartDate.Enabled = uichkCalendarSwitch.Checked
            cboEndDate.Enabled = uichkCalendarSwitch.Checked
            cboLabel.Enabled = uichkCalendarSwitch.Checked

            ' Captions use the display name already in the text box, so they reflect the
            ' descriptor's name at load time and are not refreshed while typing.
            uichkView.Text = "Add '" & txtDisplayName.Text & " List' icon to the navigation bar"
            uichkTab.Text = "Add '" & txtDisplayName.Text & "' tab to the details views"
            uichkMenu.Text = "Add '" & txtDisplayName.Text & " menu"
            uichkCalendarSwitch.Text = "Display '" & txtDisplayName.Text & " on the calendar views."

            ' With no descriptor, 0 is passed, which gives the editable all-checked list for a new
            ' entity.
            If _EntityDescriptor IsNot Nothing Then
                setParentEntities(_EntityDescriptor.ParentEntity)
            Else
                setParentEntities(0)
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmEntityDescriptorInterfaceOptions:EntityDescriptor")
        End Try

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Fills the calendar pickers from the sub-entity manager's field descriptors and then
    ''' reselects the fields whose DisplayName matches the names stored in the row.
    ''' </summary>
    Private Sub PopulateCustomFields()
        Try
            If EntityDescriptor IsNot Nothing Then
                Dim _SubEntityManager As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
                cboStartDate.DisplayMember = "DisplayName"
                cboEndDate.DisplayMember = "DisplayName"
                cboLabel.DisplayMember = "DisplayName"
                If _SubEntityManager IsNot Nothing Then
                    For Each field As CustomEntityFieldDescriptor In _SubEntityManager.GetCustomEntityFieldDescriptors()
                        ' Only date and date-time fields can be a start or end date; a field can
                        ' appear in both of these lists and also in the label list.
                        If field.ACTFieldType = Database.FieldDataType.DateTimeField Or field.ACTFieldType = Database.FieldDataType.DateField Then
                            cboStartDate.Items.Add(field)
                            cboEndDate.Items.Add(field)
                        End If
                        If field.ACTFieldType = Database.FieldDataType.BitField Or field.ACTFieldType = Database.FieldDataType.TextField Or _
                            field.ACTFieldType = Database.FieldDataType.CharField Or field.ACTFieldType = Database.FieldDataType.CurrencyField Or _
                            field.ACTFieldType = Database.FieldDataType.SingleChoice Or field.ACTFieldType = Database.FieldDataType.FileField Or _
                            field.ACTFieldType = Database.FieldDataType.NumberField Or field.ACTFieldType = Database.FieldDataType.MemoField Then
                            cboLabel.Items.Add(field)
                        End If
                    Next
                End If
            End If
            ' Sorting runs before the matching loops, so the selection is made against the final
            ' item order.
            cboStartDate.Sorted = True
            cboEndDate.Sorted = True
            cboLabel.Sorted = True

            ' Matching is by display name, and the last item with an equal name is the one left
            ' selected.
            For Each field As Object In cboStartDate.Items
                If DirectCast(field, MutableEntities.MutableEntityFieldDescriptor).DisplayName = drEntity("CalendarStartDate").ToString Then
                    cboStartDate.SelectedItem = field
                End If
            Next
            For Each field As Object In cboEndDate.Items
                If DirectCast(field, MutableEntities.MutableEntityFieldDescriptor).DisplayName = drEntity("CalendarEndDate").ToString Then
                    cboEndDate.SelectedItem = field
                End If
            Next
            For Each field As Object In cboLabel.Items
                If DirectCast(field, MutableEntities.MutableEntityFieldDescriptor).DisplayName = drEntity("CalendarDescription").ToString Then
                    cboLabel.SelectedItem = field
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "PopulateCustomFields")
        End Try
    End Sub

    ''' <summary>
    ''' Name and description go through CustomSubEntity only when they differ from the descriptor;
    ''' every other setting is written straight into the row.
    ''' </summary>
    Private Sub uibtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uibtnSave.Click
        Try
            If EntityDescriptor.Description <> txtDescription.Text.ToString Then
                CustomSubEntity.UpdateDescription(HostFramework, EntityDescriptor, txtDescription.Text)
                drEntity("Description") = txtDescription.Text
            End If
            If EntityDescriptor.DisplayName.ToString <> txtDisplayName.Text.ToString Then
                CustomSubEntity.UpdateDisplayName(HostFramework, EntityDescriptor, txtDisplayName.Text)
                drEntity("DisplayName") = txtDisplayName.Text
            End If
            drEntity("Tab") = uichkTab.Checked
            drEntity("Menu") = uichkMenu.Checked
            drEntity("View") = uichkView.Checked
            drEntity("CalendarSwitch") = uichkCalendarSwitch.Checked
            ' The combo text, which is the field's display name, is stored so PopulateCustomFields
            ' can find the same field again by name.
            drEntity("CalendarStartDate") = cboStartDate.Text
            drEntity("CalendarEndDate") = cboEndDate.Text
            drEntity("CalendarDescription") = cboLabel.Text
        Catch ex As Exception
            LogError.Write(ex, "uibtnSave_Click")
            ' On failure the dialog result is cleared so a failed save does not return a result to
            ' the caller.
            Me.DialogResult = DialogResult.None
        End Try
    End Sub

    Private Sub chkcboParentEntity_DropDownHide(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ComboDropDownHideEventArgs)
        If e.ValueSelected Then
            updateParentEntities(getParentEntities(chklstParentEntity))
        End If
    End Sub

    ''' <summary>
    ''' Adds the Value of each checked item into one ParentEntity. Each item carries a distinct bit,
    ''' so the sum equals a bitwise OR. For example, Contacts (1) plus Groups (2) gives 3. Returns 0
    ''' if an exception is logged.
    ''' </summary>
    Private Function getParentEntities(ByVal chkListbox As System.Windows.Forms.CheckedListBox) As CustomEntities.ParentEntity
        Try
            Dim returnValue As CustomEntities.ParentEntity = 0
            For Each oParent As Object In chkListbox.CheckedItems
                ' The item is late-bound; each one is an ObjectNamed added by setParentEntities.
                returnValue += oParent.value
            Next
            Return returnValue
        Catch ex As Exception
            LogError.Write(ex, "getParentEntities")
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Rebuilds the checklist in the order Contacts, Companies, Groups and, conditionally,
    ''' Opportunities.
    ''' </summary>
    Private Sub setParentEntities(ByVal cParentEntity As CustomEntities.ParentEntity)
        Try
            chklstParentEntity.Items.Clear()
            ' A non-zero value means the entity already has parents. Each box is checked when its
            ' bit is set, and the list is locked. For example, 5 checks Contacts (5 And 1 = 1) and
            ' Companies (5 And 4 = 4) but not Groups (5 And 2 = 0).
            If cParentEntity <> 0 Then
                chklstParentEntity.Items.Add(New ObjectNamed(1, "Contacts"), _
                                 ((cParentEntity And 1) = 1))
                chklstParentEntity.Items.Add(New ObjectNamed(4, "Companies"), _
                                 ((cParentEntity And 4) = 4))

                chklstParentEntity.Items.Add(New ObjectNamed(2, "Groups"), _
                                 ((cParentEntity And 2) = 2))

                ' The Opportunities entry is offered only when the entry assembly's version is
                ' above 12.0.0.0.
                If System.Reflection.Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                    chklstParentEntity.Items.Add(New ObjectNamed(8, "Opportunities"), _
                                 ((cParentEntity And 8) = 8))
                End If

                chklstParentEntity.Enabled = False
            Else
                ' A zero value is treated as a new entity, so every parent is checked and the list
                ' stays enabled.
                chklstParentEntity.Items.Add(New ObjectNamed(1, "Contacts"), True)
                chklstParentEntity.Items.Add(New ObjectNamed(4, "Companies"), True)
                chklstParentEntity.Items.Add(New ObjectNamed(2, "Groups"), True)
                If System.Reflection.Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                    chklstParentEntity.Items.Add(New ObjectNamed(8, "Opportunities"), True)
                End If
            End If
            chklstParentEntity.ThreeDCheckBoxes = True
            chklstParentEntity.DisplayMember = "Name"
            chklstParentEntity.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "setParentEntities")
        End Try
    End Sub

    ''' <summary>
    ''' Ignores the value passed in, tells the user that parents cannot change after saving, and
    ''' returns False without touching the data.
    ''' </summary>
    Private Function updateParentEntities(ByVal cParetnEntity As CustomEntities.ParentEntity) As Boolean
        Try
            MessageBox.Show("ACT! does not support changing the parent entities after it has been saved." & ControlChars.Cr & ControlChars.Cr & _
                            "No changes will be made to the database.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False

        Catch ex As Exception
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Keeps the three calendar pickers usable only while calendar display is switched on.
    ''' </summary>
    Private Sub uichkCalendarSwitch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uichkCalendarSwitch.CheckedChanged
        cboStartDate.Enabled = uichkCalendarSwitch.Checked
        cboEndDate.Enabled = uichkCalendarSwitch.Checked
        cboLabel.Enabled = uichkCalendarSwitch.Checked
    End Sub
End Class
