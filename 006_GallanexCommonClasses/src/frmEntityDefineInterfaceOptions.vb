' Dialog that edits the interface and calendar options of one custom sub-entity, reading its
' starting state from a DataRow and an Act CustomEntityDescriptor. The constructor fills the text
' and check boxes, then PopulateCustomFields loads the date and label combo boxes from the
' entity's field descriptors and reselects the fields named in the row, and setParentEntities
' shows the parent-entity bit flags. Save pushes a changed display name or description through
' CustomSubEntity and writes every option back into the same row. Calendar fields are stored by
' display name so the next load can match them again. Parent entities are only shown and are never
' written back by this form.
Imports Gallanex.Common
Imports Gallanex.Common.Utilities

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database

Public Class frmEntityDefineInterfaceOptions
    ''' <summary>
    ''' Row the form reads its starting state from and writes its edits into: Tab, Menu, View,
    ''' CalendarSwitch, CalendarStartDate, CalendarEndDate, CalendarDescription, Description and
    ''' DisplayName.
    ''' </summary>
    Public Property drEntity As DataRow
    Public Property EntityDescriptor As CustomEntityDescriptor

    Private HostFramework As ActFramework

    Private Preferences As Preferences_Impact

    Public Sub New(ByVal HostFramework As ActFramework,
                   ByVal cEntityDescriptor As CustomEntityDescriptor,
                   ByVal cdrEntity As DataRow, ByVal Preferences As Preferences_Impact)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        Try
            ' Everything below runs inside one Try, so an exception at any step is logged and
            ' leaves the later controls unset.
            drEntity = cdrEntity
            EntityDescriptor = cEntityDescriptor
            If EntityDescriptor IsNot Nothing Then
                txtDisplayName.Text = EntityDescriptor.DisplayName
                txtDescription.Text = EntityDescriptor.Description
            End If

            uichkTab.Checked = CBool(drEntity.Item("Tab"))
            uichkMenu.Checked = CBool(drEntity.Item("Menu"))
            uichkView.Checked = CBool(drEntity.Item("View"))

            Call PopulateCustomFields()


            ' CalendarSwitch may be DBNull, and then the check box keeps its default state.
            ' Setting Checked also raises CheckedChanged.
            If Not (drEntity.Item("CalendarSwitch") Is System.DBNull.Value) Then
                uichkCalendarSwitch.Checked = CBool(drEntity.Item("CalendarSwitch"))
            End If


            ' This sets the enabled state directly because CheckedChanged does not fire when
            ' CalendarSwitch was null or left the box unchanged.
            cboStartDate.Enabled = uichkCalendarSwitch.Checked
            cboEndDate.Enabled = uichkCalendarSwitch.Checked
            cboLabel.Enabled = uichkCalendarSwitch.Checked

            ' The captions use the display name just loaded, so they show an empty name when no
            ' descriptor was passed.
            uichkView.Text = "Add '" & txtDisplayName.Text & " List' icon to the navigation bar"
            uichkTab.Text = "Add '" & txtDisplayName.Text & "' tab to the details views"
            uichkMenu.Text = "Add '" & txtDisplayName.Text & " menu"
            uichkCalendarSwitch.Text = "Display '" & txtDisplayName.Text & " on the calendar views."

            ' _EntityDescriptor is the backing field of the EntityDescriptor auto-property. With
            ' no descriptor, 0 is passed, which lists every parent entity as checked.
            If Not (_EntityDescriptor Is Nothing) Then
                Call Me.setParentEntities(_EntityDescriptor.ParentEntity)

            Else
                Call Me.setParentEntities(CType(0, ParentEntity))

            End If

        Catch ex As Exception
            LogError.Write(ex, "frmEntityDescriptorInterfaceOptions:EntityDescriptor")
        End Try
    End Sub

    Private Sub PopulateCustomFields()

        Try
            Dim SubEntityManager2 As CustomSubEntityManager(Of CustomSubEntityGallanex)

            If EntityDescriptor IsNot Nothing Then
                ' The sub-entity manager provides the entity's field descriptors. Without a
                ' descriptor all three combo boxes stay empty.
                SubEntityManager2 = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)

                cboStartDate.DisplayMember = "DisplayName"
                cboEndDate.DisplayMember = "DisplayName"
                cboLabel.DisplayMember = "DisplayName"

                If (SubEntityManager2 IsNot Nothing) Then
                    For Each _Field As CustomEntityFieldDescriptor In SubEntityManager2.GetCustomEntityFieldDescriptors
                        ' The start and end combo boxes receive the same set of fields, so either
                        ' field can be picked for both.
                        If _Field.ACTFieldType = CType(10, FieldDataType) Or _Field.ACTFieldType = CType(12, FieldDataType) Then
                            cboStartDate.Items.Add(_Field)
                            cboEndDate.Items.Add(_Field)
                        End If
                        If _Field.ACTFieldType = CType(16, FieldDataType) Or _Field.ACTFieldType = CType(1, FieldDataType) Or
                                _Field.ACTFieldType = CType(2, FieldDataType) Or _Field.ACTFieldType = CType(3, FieldDataType) Or
                                    _Field.ACTFieldType = CType(5, FieldDataType) Or _Field.ACTFieldType = CType(17, FieldDataType) Or
                                        _Field.ACTFieldType = CType(4, FieldDataType) Or _Field.ACTFieldType = CType(6, FieldDataType) Then
                            cboLabel.Items.Add(_Field)
                        End If
                    Next
                End If

            End If
            ' Sorted is set after the items are added, and setting it sorts the items already
            ' present.
            cboStartDate.Sorted = True
            cboEndDate.Sorted = True
            cboLabel.Sorted = True

            ' The stored field names are matched against DisplayName. If two fields share a name,
            ' the last match stays selected. If none matches, nothing is selected and the box's
            ' Text stays empty.
            For Each item In cboStartDate.Items
                If DirectCast(item, CustomEntityFieldDescriptor).DisplayName = drEntity("CalendarStartDate").ToString Then
                    cboStartDate.SelectedItem = item
                End If
            Next

            For Each item In cboEndDate.Items
                If DirectCast(item, CustomEntityFieldDescriptor).DisplayName = drEntity("CalendarEndDate").ToString Then
                    cboEndDate.SelectedItem = item
                End If
            Next

            For Each item In cboLabel.Items
                If DirectCast(item, CustomEntityFieldDescriptor).DisplayName = drEntity("CalendarDescription").ToString Then
                    cboLabel.SelectedItem = item
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateCustomFields")
        End Try


    End Sub
    Private Sub uibtnSave_Click(sender As Object, e As EventArgs) Handles uibtnSave.Click

        Try
            ' A null EntityDescriptor throws here. The exception is caught below, and the row is
            ' left unchanged.
            If Not EntityDescriptor.Description = txtDescription.Text.ToString Then
                ' Description and display name are pushed through CustomSubEntity only when they
                ' differ from the descriptor, and the row is updated only after that call returns.
                Call CustomSubEntity.UpdateDescription(HostFramework, EntityDescriptor, txtDescription.Text)

                drEntity.Item("Description") = txtDescription.Text

            End If

            If Not EntityDescriptor.DisplayName.ToString = txtDisplayName.Text.ToString Then
                Call CustomSubEntity.UpdateDisplayName(HostFramework, EntityDescriptor, txtDisplayName.Text)

                drEntity.Item("DisplayName") = txtDisplayName.Text
            End If


            ' The option flags and calendar settings are written on every save, whether or not
            ' they changed.
            drEntity.Item("Tab") = uichkTab.Checked
            drEntity.Item("Menu") = uichkMenu.Checked
            drEntity.Item("View") = uichkView.Checked

            drEntity.Item("CalendarSwitch") = uichkCalendarSwitch.Checked
            ' The combo box Text is the selected field's DisplayName, which is the value
            ' PopulateCustomFields matches on the next load.
            drEntity.Item("CalendarStartDate") = cboStartDate.Text
            drEntity.Item("CalendarEndDate") = cboEndDate.Text
            drEntity.Item("CalendarDescription") = cboLabel.Text

        Catch ex As Exception
            LogError.Write(ex, "uibtnSave_Click")
            ' Resetting DialogResult to None keeps a modal form from closing with a result after a
            ' failed save.
            Me.DialogResult = DialogResult.None
        End Try

    End Sub


    Private Sub chkcboParentEntity_DropDownHide(sender As Object, e As Janus.Windows.GridEX.ComboDropDownHideEventArgs)
        ' When a value was chosen, the checked flags are combined and passed to
        ' updateParentEntities, which only informs the user.
        If e.ValueSelected Then
            Call updateParentEntities(getParentEntities(chklstParentEntity))
        End If

    End Sub
    ''' <summary>
    ''' Combines the checked items into one ParentEntity value by adding their Value members.
    ''' Because each item holds a distinct bit, the sum equals a bitwise Or: for example, Contacts 1
    ''' plus Groups 2 gives 3. Returns 0 after an error.
    ''' </summary>
    Private Function getParentEntities(chkListbox As CheckedListBox) As ParentEntity
        Try
            Dim cParentEntity As ParentEntity = 0
            For Each item In chkListbox.CheckedItems
                cParentEntity += item.value
            Next
            Return cParentEntity
        Catch ex As Exception
            LogError.Write(ex, "getParentEntities")
        End Try
        Return 0
    End Function
    Private Sub setParentEntities(cParentEntity As ParentEntity)
        Try
            chklstParentEntity.Items.Clear()
            ' A nonzero value checks each item whose bit is set: for example, 5 checks Contacts
            ' (1) and Companies (4). The list is then disabled, so the stored parents are shown
            ' read-only.
            If cParentEntity <> 0 Then
                chklstParentEntity.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(1, "Contacts"), (cParentEntity And 1) = 1)
                chklstParentEntity.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(4, "Companies"), (cParentEntity And 4) = 4)
                chklstParentEntity.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(2, "Groups"), (cParentEntity And 2) = 2)

                ' Opportunities (bit 8) is offered only when the entry assembly's version is
                ' greater than 12.0.0.0.
                If Reflection.Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                    chklstParentEntity.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(8, "Opportunities"), (cParentEntity And 8) = 8)

                End If
                chklstParentEntity.Enabled = False

            Else
                ' With no stored value, every item starts checked and the list's Enabled state is
                ' left as it was.
                chklstParentEntity.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(1, "Contacts"), True)
                chklstParentEntity.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(4, "Companies"), True)
                chklstParentEntity.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(2, "Groups"), True)

                If Reflection.Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                    chklstParentEntity.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(8, "Opportunities"), True)

                End If
            End If

            chklstParentEntity.ThreeDCheckBoxes = True
            ' Items are ObjectNamed instances whose Name is shown and whose Value holds the flag
            ' bit read by getParentEntities.
            chklstParentEntity.DisplayMember = "Name"
            chklstParentEntity.ValueMember = "Value"


        Catch ex As Exception
            LogError.Write(ex, "setParentEntities")

        End Try

    End Sub
    ''' <summary>
    ''' Ignores its argument, shows a message and returns False. If showing the message fails, the
    ''' function also returns False, which is the Boolean default.
    ''' </summary>
    Private Function updateParentEntities(cParetnEntity As ParentEntity) As Boolean
        Try
            MessageBox.Show("ACT! does not support changing the parent entities after it has been saved." & vbCr _
                            & vbCr _
                            & "No changes will be made to the database.", _
                            "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return False

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Keeps the three calendar field pickers enabled only while the calendar switch is checked,
    ''' matching the state set in the constructor.
    ''' </summary>
    Private Sub uichkCalendarSwitch_CheckedChanged(sender As Object, e As EventArgs) Handles uichkCalendarSwitch.CheckedChanged
        cboStartDate.Enabled = uichkCalendarSwitch.Checked
        cboEndDate.Enabled = uichkCalendarSwitch.Checked
        cboLabel.Enabled = uichkCalendarSwitch.Checked
    End Sub

End Class
