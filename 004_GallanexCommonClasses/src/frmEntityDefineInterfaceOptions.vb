' Edits the interface and calendar settings of one custom entity, held as a DataRow plus its
' descriptor. The constructor copies the row's flags and the descriptor's name and description
' into the controls, fills the calendar field pickers and builds the parent entity checklist. The
' save button writes every control back into the same row and sends changed names or descriptions
' to the framework. The caller keeps the row, so changes reach it only through the save handler,
' and the dialog never commits the row itself.
Imports Act.Shared
Imports Act.Framework
Imports Gallanex.UI.ImpactControls
Imports Gallanex.Common.Classes.Usr.Admin
Imports Act.Framework.CustomEntities
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Janus.Windows.GridEX
Imports System.ComponentModel
Imports Gallanex.Common.Data.Security
Imports Act.Shared.Security
Imports Gallanex.Common.Utilities

Public Class frmEntityDefineInterfaceOptions : Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    ''' <summary>
    ''' The row is shared with the caller. Reads use the columns Tab, Menu, View, CalendarSwitch,
    ''' CalendarStartDate, CalendarEndDate and CalendarDescription, and saves also write Description
    ''' and DisplayName.
    ''' </summary>
    Private _drEntity As DataRow
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Common.Classes.Preferences_Impact

    Public Property drEntity() As DataRow
        Get
            Return _drEntity
        End Get
        Set(value As DataRow)
            _drEntity = value
        End Set
    End Property

    Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value

        End Set
    End Property

    ''' <summary>
    ''' Any exception here is logged and the rest of the setup is skipped. A DBNull in Tab, Menu or
    ''' View fails the cast before the field pickers or the parent checklist are filled.
    ''' </summary>
    Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal cEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, ByVal cdrEntity As DataRow, ByVal Preferences As Common.Classes.Preferences_Impact)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        Try
            drEntity = cdrEntity
            EntityDescriptor = cEntityDescriptor
            If EntityDescriptor IsNot Nothing Then
                txtDisplayName.Text = EntityDescriptor.DisplayName
                txtDescription.Text = EntityDescriptor.Description
            End If

            uichkTab.Checked = CType(drEntity("Tab"), Boolean)
            uichkMenu.Checked = CType(drEntity("Menu"), Boolean)
            uichkView.Checked = CType(drEntity("View"), Boolean)

            ' This runs before the calendar switch is read, so the pickers hold their items and
            ' selection before their enabled state is set.
            PopulateCustomFields()

            ' CalendarSwitch may be DBNull. In that case the checkbox keeps its designer state.
            If Not drEntity("CalendarSwitch") Is System.DBNull.Value Then
                uichkCalendarSwitch.Checked = CBool(drEntity("CalendarSwitch"))
            End If
            ' Setting Checked above raises CheckedChanged only if the value actually changes, so
            ' the pickers are set explicitly here as well.
            cboStartDate.Enabled = uichkCalendarSwitch.Checked
            cboEndDate.Enabled = uichkCalendarSwitch.Checked
            cboLabel.Enabled = uichkCalendarSwitch.Checked

            ' The captions use the display name loaded above, so they must be built after it.
            uichkView.Text = "Add '" & txtDisplayName.Text & " List' icon to the navigation bar"
            uichkTab.Text = "Add '" & txtDisplayName.Text & "' tab to the details views"
            uichkMenu.Text = "Add '" & txtDisplayName.Text & " menu"
            uichkCalendarSwitch.Text = "Display '" & txtDisplayName.Text & " on the calendar views."

            ' A null descriptor goes through the zero path, which checks every parent and leaves
            ' the list editable.
            If Not _EntityDescriptor Is Nothing Then
                setParentEntities(_EntityDescriptor.ParentEntity)
            Else
                setParentEntities(CType(0, ParentEntity))
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmEntityDescriptorInterfaceOptions:EntityDescriptor")
        End Try

    End Sub

    ''' <summary>
    ''' Nothing is added when the descriptor or its sub-entity manager is null. The matching loops
    ''' then find no items and nothing is selected.
    ''' </summary>
    Private Sub PopulateCustomFields()
        'populate calendar options
        Try
            If Not EntityDescriptor Is Nothing Then

                ' The field list comes from the framework's sub-entity manager for this
                ' descriptor.
                Dim cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)

                ' Showing DisplayName means each picker's Text is the field's display name. The
                ' save handler stores that Text, and the loops below match the stored value
                ' against it.
                cboStartDate.DisplayMember = "DisplayName"
                cboEndDate.DisplayMember = "DisplayName"
                cboLabel.DisplayMember = "DisplayName"

                'custom fields to process
                If Not cEntityManager Is Nothing Then
                    Dim aFieldsArry() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = cEntityManager.GetCustomEntityFieldDescriptors()
                    For Each f As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In aFieldsArry
                        ' Only fields whose ACTFieldType is one of these two values can be start
                        ' or end dates. The same field goes into both pickers.
                        If f.ACTFieldType = CType(10, Act.Framework.Database.FieldDataType) Or f.ACTFieldType = CType(12, Act.Framework.Database.FieldDataType) Then
                            cboStartDate.Items.Add(f)
                            cboEndDate.Items.Add(f)
                        End If
                        ' Fields with any of these eight types can serve as the calendar label. A
                        ' field may appear in this picker and in the date pickers at once.
                        If f.ACTFieldType = CType(16, Act.Framework.Database.FieldDataType) Or f.ACTFieldType = CType(1, Act.Framework.Database.FieldDataType) Or f.ACTFieldType = CType(2, Act.Framework.Database.FieldDataType) Or f.ACTFieldType = CType(3, Act.Framework.Database.FieldDataType) Or f.ACTFieldType = CType(5, Act.Framework.Database.FieldDataType) Or f.ACTFieldType = CType(17, Act.Framework.Database.FieldDataType) Or f.ACTFieldType = CType(4, Act.Framework.Database.FieldDataType) Or f.ACTFieldType = CType(6, Act.Framework.Database.FieldDataType) Then
                            cboLabel.Items.Add(f)
                        End If
                    Next
                End If
            End If

            ' Sorting is turned on after the items are added, and it reorders them alphabetically
            ' by their displayed text.
            cboStartDate.Sorted = True
            cboEndDate.Sorted = True
            cboLabel.Sorted = True

            ' The stored name is compared with each field's DisplayName. If two fields share a
            ' name, the last one found is selected, and if none match the picker stays unselected.
            For Each f As Object In cboStartDate.Items
                If CType(f, CustomEntityFieldDescriptor).DisplayName = drEntity("CalendarStartDate").ToString() Then
                    cboStartDate.SelectedItem = f
                End If
            Next

            For Each f As Object In cboEndDate.Items
                If CType(f, CustomEntityFieldDescriptor).DisplayName = drEntity("CalendarEndDate").ToString() Then
                    cboEndDate.SelectedItem = f
                End If
            Next

            For Each f As Object In cboLabel.Items
                If CType(f, CustomEntityFieldDescriptor).DisplayName = drEntity("CalendarDescription").ToString() Then
                    cboLabel.SelectedItem = f
                End If
            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateCustomFields")
        End Try
    End Sub

    ''' <summary>
    ''' The row is written before the framework calls. If an update throws, the flags and picker
    ''' text are already in the row, and the error is logged and shown.
    ''' </summary>
    Private Sub uibtnSave_Click(sender As Object, e As EventArgs) Handles uibtnSave.Click
        Try
            drEntity("Tab") = uichkTab.Checked
            drEntity("Menu") = uichkMenu.Checked
            drEntity("View") = uichkView.Checked
            drEntity("CalendarSwitch") = uichkCalendarSwitch.Checked
            ' This stores the picker's Text, which is the chosen field's display name or whatever
            ' text the picker holds.
            drEntity("CalendarStartDate") = cboStartDate.Text
            drEntity("CalendarEndDate") = cboEndDate.Text
            drEntity("CalendarDescription") = cboLabel.Text

            ' If an update call throws, the later update is skipped and the row keeps its
            ' earlier name and description.
            If Not EntityDescriptor.Description = txtDescription.Text Then
                CustomSubEntity.UpdateDescription(HostFramework, EntityDescriptor, txtDescription.Text)
                drEntity("Description") = txtDescription.Text
            End If
            If Not EntityDescriptor.DisplayName.ToString = txtDisplayName.Text.ToString Then
                CustomSubEntity.UpdateDisplayName(HostFramework, EntityDescriptor, txtDisplayName.Text)
                drEntity("DisplayName") = txtDisplayName.Text
            End If

        Catch ex As Exception
            LogError.Write(ex, "uibtnSave_Click")
            System.Windows.Forms.MessageBox.Show("The table settings could not be saved." & vbCr & vbCr & ex.Message, _
                                            "Gallanex.UI.Impact.v10", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' The checklist sums to a flag value that is handed to updateParentEntities, which leaves the
    ''' database unchanged.
    ''' </summary>
    Private Sub chkcboParentEntity_DropDownHide(sender As Object, e As Janus.Windows.GridEX.ComboDropDownHideEventArgs)
        If e.ValueSelected Then
            updateParentEntities(getParentEntities(chklstParentEntity))
        End If
    End Sub

    ''' <summary>
    ''' The Value of each checked item is added together. For example, Contacts (1) and Groups (2)
    ''' checked gives 1 + 2 = 3. Any exception is logged and returns 0.
    ''' </summary>
    Private Function getParentEntities(chkListbox As CheckedListBox) As ParentEntity
        Try
            Dim PE As ParentEntity = CType(0, ParentEntity)
            For Each e In chkListbox.CheckedItems
                ' The value member is read late-bound from each checked item.
                PE += e.value
            Next
            Return PE
        Catch ex As Exception
            LogError.Write(ex, "getParentEntities")
        End Try
        Return CType(0, ParentEntity)
    End Function

    ''' <summary>
    ''' A nonzero value ticks each item whose bit is set and then locks the list. For example, 5 is
    ''' 1 And 1 = 1 for Contacts, 5 And 4 = 4 for Companies and 5 And 2 = 0 for Groups, so Groups
    ''' stays unchecked. A value of 0 ticks every item and leaves the list editable.
    ''' </summary>
    Private Sub setParentEntities(cParentEntity As ParentEntity)
        Try
            chklstParentEntity.Items.Clear()
            If Not cParentEntity = 0 Then
                chklstParentEntity.Items.Add(New Common.Classes.Objects.ObjectNamed(1, "Contacts"), ((CInt(cParentEntity) And 1) = 1))
                chklstParentEntity.Items.Add(New Common.Classes.Objects.ObjectNamed(4, "Companies"), ((CInt(cParentEntity) And 4) = 4))
                chklstParentEntity.Items.Add(New Common.Classes.Objects.ObjectNamed(2, "Groups"), ((CInt(cParentEntity) And 2) = 2))
                ' Opportunities (8) is offered only when the entry assembly's version is greater
                ' than 12.0.0.0.
                If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
                    chklstParentEntity.Items.Add(New Common.Classes.Objects.ObjectNamed(8, "Opportunities"), ((CInt(cParentEntity) And 8) = 8))
                End If
                chklstParentEntity.Enabled = False
            Else
                chklstParentEntity.Items.Add(New Common.Classes.Objects.ObjectNamed(1, "Contacts"), True)
                chklstParentEntity.Items.Add(New Common.Classes.Objects.ObjectNamed(4, "Companies"), True)
                chklstParentEntity.Items.Add(New Common.Classes.Objects.ObjectNamed(2, "Groups"), True)
                If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
                    chklstParentEntity.Items.Add(New Common.Classes.Objects.ObjectNamed(8, "Opportunities"), True)
                End If
            End If
            ' The display and value members are set after the items are added. They name the
            ' properties of each item that give its caption and value.
            chklstParentEntity.ThreeDCheckBoxes = True
            chklstParentEntity.DisplayMember = "Name"
            chklstParentEntity.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "setParentEntities")
        End Try
    End Sub

    ''' <summary>
    ''' The argument is ignored. The method always shows this notice and returns False, and nothing
    ''' is written.
    ''' </summary>
    Private Function updateParentEntities(cParetnEntity As ParentEntity) As Boolean
        Try
            System.Windows.Forms.MessageBox.Show("ACT! does not support changing the parent entities after it has been saved." & vbCr & vbCr & _
                                            "No changes will be made to the database.", _
                                            "Gallanex.UI.Impact.v10", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            Return False

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' This keeps the three calendar pickers usable only while the calendar switch is on.
    ''' </summary>
    Private Sub uichkCalendarSwitch_CheckedChanged(sender As Object, e As EventArgs) Handles uichkCalendarSwitch.CheckedChanged
        cboStartDate.Enabled = uichkCalendarSwitch.Checked
        cboEndDate.Enabled = uichkCalendarSwitch.Checked
        cboLabel.Enabled = uichkCalendarSwitch.Checked
    End Sub


End Class
