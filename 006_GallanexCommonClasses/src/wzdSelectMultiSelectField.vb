' Shows a dialog listing the multi-select picklist fields of one ACT record type (contact,
' company, group, opportunity or a custom sub-entity) so the caller can pick a field and set
' display options for it. The constructor stores the table, entity and field name, seeds the
' check-style, multi-column and colour controls, and gets an entity manager only for custom
' tables. It then fills the list through PopulateFields, and the Load handler preselects the item
' whose Name matches the passed field name. OK or a double-click on the list closes the dialog
' with DialogResult.OK, after which the caller reads the Get properties. The New button adds a
' field through the framework and refills the list.
Imports DevExpress.XtraEditors

Public Class wzdSelectMultiSelectField

#Region " Declarations "
    ''' <summary>
    ''' Framework connection used to read field descriptors and picklists and to add new fields.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Entity name from the caller, used only to look up the entity manager when TableName is
    ''' TBL_CUSTOM.
    ''' </summary>
    Private CustomTableName As String = String.Empty
    ''' <summary>
    ''' Field chosen earlier by the caller; the Load handler compares it with each item's Name to
    ''' restore that selection.
    ''' </summary>
    Private FieldName As String = String.Empty
    ''' <summary>
    ''' Set only for TBL_CUSTOM and left Nothing otherwise; uiBtnNew_Click_1 uses that Nothing check
    ''' to choose between the custom-entity path and the per-table path.
    ''' </summary>
    Private EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Chooses which branch PopulateFields and uiBtnNew_Click_1 take.
    ''' </summary>
    Private TableName As ACTData.ACTTableName
#End Region

#Region " Properites "

    Public ReadOnly Property GetFieldName() As String
        Get
            ' PopulateFields builds each item with the display name as both name and value, so
            ' this returns the selected field's display name; it needs a selected item to read
            ' from.
            Return lstFields.SelectedItem.Value.ToString()
        End Get
    End Property

    Public ReadOnly Property GetColumnName() As String
        Get
            Return lstFields.SelectedItem.Value.ToString()
        End Get
    End Property

    Public ReadOnly Property GetActField() As String
        Get
            Return lstFields.SelectedItem.ToString
        End Get
    End Property

    Public ReadOnly Property GetMultiColumns() As Boolean
        Get
            ' Starts as the lchkMultiColumn value passed to the constructor unless the user
            ' changes it.
            Return Me.chkMultiColumn.Checked
        End Get
    End Property

    Public ReadOnly Property GetCheckStyle() As String
        Get
            Return Me.cboCheckStyle.SelectedValue.ToString()
        End Get
    End Property

    Public ReadOnly Property GetSelectedColor() As System.Drawing.Color
        Get
            ' Starts as the bckColor passed to the constructor.
            Return Me.edtBackColor.Color
        End Get
    End Property

#End Region
    Sub New(ByVal hostFramework As Act.Framework.ActFramework, ByVal tableName As ACTData.ACTTableName, _
        ByVal entityName As String, ByVal fieldName As String, ByVal lchkMultiColumn As Boolean, _
        ByVal bckColor As System.Drawing.Color, ByVal chkStyle As String)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = hostFramework
        Me.TableName = tableName
        Me.CustomTableName = entityName
        Me.FieldName = fieldName

        ' The order of these items matters: index 0 is "Checked" and index 1 is "Radio", matching
        ' the indexes set just below.
        Me.cboCheckStyle.Items.Add("Checked")
        Me.cboCheckStyle.Items.Add("Radio")

        ' Only the exact string "Radio" selects index 1; any other value, an empty string
        ' included, falls back to "Checked".
        If chkStyle = "Radio" Then
            Me.cboCheckStyle.SelectedIndex = 1
        Else
            Me.cboCheckStyle.SelectedIndex = 0
        End If

        Me.chkMultiColumn.Checked = lchkMultiColumn
        Me.edtBackColor.Color = bckColor

        If Me.TableName = ACTData.ACTTableName.TBL_CUSTOM Then
            Me.EntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.CustomTableName)
        End If

        Me.lstFields.IncrementalSearch = True
        ' Filled here, before the form loads, so the Load handler has items to match against
        ' FieldName.
        Me.PopulateFields(False)

    End Sub

    Private Sub lstCustomTables_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' For the standard record types, each descriptor's DisplayName is looked up in the framework's
    ''' field collection, and the field is kept only when it has a PickListAttr marked
    ''' IsMultiSelect. Custom fields must also point to a picklist that can be resolved. Any
    ''' exception is shown in a message box, which can leave the list partly filled.
    ''' </summary>
    Private Sub PopulateFields(ByVal allFields As Boolean)
        Try
            ' Cleared first so the refills after adding a field do not add duplicate entries.
            Me.lstFields.Items.Clear()
            ' Display and value both read the item's Value, which holds the field's display name.
            Me.lstFields.DisplayMember = "Value"
            Me.lstFields.ValueMember = "Value"
            Select Case Me.TableName

                Case ACTData.ACTTableName.TBL_CONTACT
                    Dim lContactFields() As Act.Framework.ComponentModel.DBFieldDescriptor
                    lContactFields = Me.HostFramework.Contacts.GetFieldDescriptors()

                    For Each lField As Act.Framework.ComponentModel.DBFieldDescriptor In lContactFields
                        Dim lAttributes As Act.Framework.Database.FieldDescriptor.FieldDescriptorAttributeCollection = Nothing
                        ' The field collection is indexed by display name; a descriptor with no
                        ' matching field is skipped.
                        If Me.HostFramework.Fields.GetFields(Act.Framework.RecordType.Contact)(lField.DisplayName) Is Nothing = False Then
                            lAttributes = Me.HostFramework.Fields.GetFields(Act.Framework.RecordType.Contact)(lField.DisplayName).Attributes

                            ' The cast yields Nothing when the field has no picklist attribute,
                            ' and such fields are skipped.
                            If CType(lAttributes.Item(Act.Framework.Database.FieldProperty.PickListAttr), Act.Framework.Database.PickListAttribute) Is Nothing = False Then
                                Dim lPickListAttr As Act.Framework.Database.PickListAttribute = CType(lAttributes.Item(Act.Framework.Database.FieldProperty.PickListAttr), Act.Framework.Database.PickListAttribute)
                                If lPickListAttr.IsMultiSelect = True Then
                                    Me.lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(lField.DisplayName, lField.DisplayName))
                                End If
                            End If

                        End If
                    Next

                Case ACTData.ACTTableName.TBL_COMPANY
                    Dim lCompanyFields() As Act.Framework.ComponentModel.DBFieldDescriptor
                    lCompanyFields = Me.HostFramework.Companies.GetFieldDescriptors()

                    For Each lField As Act.Framework.ComponentModel.DBFieldDescriptor In lCompanyFields
                        Dim lAttributes As Act.Framework.Database.FieldDescriptor.FieldDescriptorAttributeCollection = Nothing
                        ' Same filter as the contact branch, applied to company fields.
                        If Me.HostFramework.Fields.GetFields(Act.Framework.RecordType.Company)(lField.DisplayName) IsNot Nothing Then
                            lAttributes = Me.HostFramework.Fields.GetFields(Act.Framework.RecordType.Company)(lField.DisplayName).Attributes
                            If CType(lAttributes.Item(Act.Framework.Database.FieldProperty.PickListAttr), Act.Framework.Database.PickListAttribute) IsNot Nothing Then
                                Dim lPickListAttr As Act.Framework.Database.PickListAttribute = CType(lAttributes.Item(Act.Framework.Database.FieldProperty.PickListAttr), Act.Framework.Database.PickListAttribute)
                                If lPickListAttr.IsMultiSelect = True Then
                                    Me.lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(lField.DisplayName, lField.DisplayName))
                                End If
                            End If
                        End If
                    Next
                Case ACTData.ACTTableName.TBL_GROUP
                    Dim lSDAFields() As Act.Framework.ComponentModel.DBFieldDescriptor
                    lSDAFields = Me.HostFramework.Groups.GetFieldDescriptors()
                    For Each lField As Act.Framework.ComponentModel.DBFieldDescriptor In lSDAFields
                        Dim lAttributes As Act.Framework.Database.FieldDescriptor.FieldDescriptorAttributeCollection = Nothing
                        ' Group fields are looked up under RecordType.SDA.
                        If Me.HostFramework.Fields.GetFields(Act.Framework.RecordType.SDA)(lField.DisplayName) IsNot Nothing Then
                            lAttributes = Me.HostFramework.Fields.GetFields(Act.Framework.RecordType.SDA)(lField.DisplayName).Attributes
                            If CType(lAttributes.Item(Act.Framework.Database.FieldProperty.PickListAttr), Act.Framework.Database.PickListAttribute) IsNot Nothing Then
                                Dim lPickListAttr As Act.Framework.Database.PickListAttribute = CType(lAttributes.Item(Act.Framework.Database.FieldProperty.PickListAttr), Act.Framework.Database.PickListAttribute)
                                If lPickListAttr.IsMultiSelect = True Then
                                    Me.lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(lField.DisplayName, lField.DisplayName))
                                End If
                            End If
                        End If
                    Next
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    Dim lOppFields() As Act.Framework.ComponentModel.DBFieldDescriptor
                    lOppFields = Me.HostFramework.Opportunities.GetFieldDescriptors()
                    For Each lField As Act.Framework.ComponentModel.DBFieldDescriptor In lOppFields
                        Dim lAttributes As Act.Framework.Database.FieldDescriptor.FieldDescriptorAttributeCollection = Nothing
                        If Me.HostFramework.Fields.GetFields(Act.Framework.RecordType.Opportunity)(lField.DisplayName) IsNot Nothing Then
                            lAttributes = Me.HostFramework.Fields.GetFields(Act.Framework.RecordType.Opportunity)(lField.DisplayName).Attributes
                            If CType(lAttributes.Item(Act.Framework.Database.FieldProperty.PickListAttr), Act.Framework.Database.PickListAttribute) IsNot Nothing Then
                                Dim lPickListAttr As Act.Framework.Database.PickListAttribute = CType(lAttributes.Item(Act.Framework.Database.FieldProperty.PickListAttr), Act.Framework.Database.PickListAttribute)
                                If lPickListAttr.IsMultiSelect = True Then
                                    Me.lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(lField.DisplayName, lField.DisplayName))
                                End If
                            End If
                        End If
                    Next
                Case ACTData.ACTTableName.TBL_CUSTOM
                    ' The custom entity descriptor is fetched once before the loop and reused to
                    ' convert each mutable field descriptor.
                    Dim lDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)
                    Dim lMutableFieldDescriptors As Act.Framework.MutableEntities.MutableEntityFieldDescriptor() = EntityManager.GetMutableEntityFieldDescriptors()
                    For Each lMutableEntityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In lMutableFieldDescriptors
                        Dim lFieldDesc As Act.Framework.Database.FieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, lDescriptor, lMutableEntityFieldDescriptor)
                        If lFieldDesc IsNot Nothing Then
                            If lFieldDesc.Attributes.Contains(Act.Framework.Database.FieldProperty.PickListAttr) Then
                                Dim lAttr As Act.Framework.Database.PickListAttribute = CType(lFieldDesc.Attributes.Item(Act.Framework.Database.FieldProperty.PickListAttr), Act.Framework.Database.PickListAttribute)
                                Dim lPicklist As Act.Framework.PickLists.PickList = Nothing
                                ' An empty picklist ID leaves lPicklist as Nothing, so the field
                                ' is skipped even when it is flagged multi-select.
                                If lAttr.PickListID <> System.Guid.Empty Then
                                    lPicklist = Me.HostFramework.PickLists.GetPickList(CType(lAttr.PickListID, System.Guid))
                                End If

                                If lPicklist IsNot Nothing Then
                                    If lAttr.IsMultiSelect = True Then
                                        Me.lstFields.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(lMutableEntityFieldDescriptor.DisplayName, lMutableEntityFieldDescriptor.DisplayName))
                                    End If
                                End If
                            End If
                        End If
                    Next
                ' Activity tables add no items, and neither does any table value without a branch,
                ' so the list stays empty for them.
                Case ACTData.ACTTableName.TBL_ACTIVITY

            End Select

            ' Sorted after filling, so index 0 below is the alphabetically first field name.
            Me.lstFields.SortOrder = Windows.Forms.SortOrder.Ascending
            ' Gives the Get properties a selection even when the Load handler finds no item
            ' matching FieldName.
            Me.lstFields.SelectedIndex = 0

        Catch ex As Exception
            ' Errors are shown rather than rethrown, so the constructor still completes and the
            ' dialog can open.
            MessageBox.Show(ex.Message, "PopulateFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private _FieldDescriptor As Act.Framework.Database.FieldDescriptor

    Public Property FieldDescriptor() As Act.Framework.Database.FieldDescriptor
        Get
            Return _FieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDescriptor)
            _FieldDescriptor = value
        End Set
    End Property

    Private Sub lstFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The Handles clause ties this to lstFields.DoubleClick, so a double-click on a field confirms
    ''' it and closes the dialog.
    ''' </summary>
    Private Sub ListBoxFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lstFields_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstFields.KeyUp

    End Sub

    ''' <summary>
    ''' Runs after the constructor has filled the list. The first item whose Name equals FieldName
    ''' becomes the selection; with no match, the index-0 selection from PopulateFields remains. The
    ''' loop treats every item as an ObjectNamed, which is the only type PopulateFields adds.
    ''' </summary>
    Private Sub wzdSelectCustomField_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            For Each lObj As Gallanex.Common.Utilities.Objects.ObjectNamed In Me.lstFields.Items
                If lObj.Name = FieldName Then
                    Me.lstFields.SelectedItem = lObj
                    Exit For
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "wzdSelectCustomField_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub uiBtnNew_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNew.Click
        Try
            ' A non-Nothing EntityManager means TableName is TBL_CUSTOM, since the constructor
            ' sets it only then.
            If Me.EntityManager IsNot Nothing Then
                Dim lFieldDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing

                lFieldDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityManager.ManagedEntity.Name)

                ' Adds a Character field with an empty name to the custom entity and refills the
                ' list only when the add returns a result.
                If CustomSubEntity.SubEntityFieldAdd(Me.HostFramework, lFieldDescriptor, Act.Framework.Database.FieldDataType.Character, "", Me.TableName) IsNot Nothing Then
                    Me.PopulateFields(True)
                End If
            Else
                Select Case Me.TableName
                    Case ACTData.ACTTableName.TBL_CONTACT
                        Dim lNewFieldDescriptor As Act.Framework.Database.FieldDescriptor = Nothing
                        ' Contacts use their own helper with a Character type and an empty name,
                        ' while the other standard types go through ACTAPPFunctions.AddField with
                        ' a record type.
                        Contacts.ContactFieldAdd(Me.HostFramework, lNewFieldDescriptor, Act.Framework.Database.FieldDataType.Character, "")
                    Case ACTData.ACTTableName.TBL_ACTIVITY
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        ACTAPPFunctions.AddField(Me.HostFramework, Act.Framework.RecordType.Opportunity)
                    Case ACTData.ACTTableName.TBL_COMPANY
                        ACTAPPFunctions.AddField(Me.HostFramework, Act.Framework.RecordType.Company)
                    Case ACTData.ACTTableName.TBL_GROUP
                        ' Groups map to RecordType.SDA here as well, matching the lookup in
                        ' PopulateFields.
                        ACTAPPFunctions.AddField(Me.HostFramework, Act.Framework.RecordType.SDA)
                    Case Else
                        ' The message for an unsupported table is titled "PopulateFields", and the
                        ' list is still refilled afterwards.
                        MessageBox.Show("Not supported.", "PopulateFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
                ' The new field appears only if it passes the multi-select picklist filter in
                ' PopulateFields.
                Me.PopulateFields(True)
            End If

        Catch ex As Exception
            ' Errors here are written to the log instead of being shown in a message box as the
            ' other handlers do.
            Gallanex.Common.Utilities.LogError.Write(ex, "FieldNew")
        End Try
    End Sub
End Class
