' Lets the user choose a source field and a target field from a custom sub-entity's editable
' fields. The constructor stores the entity manager and calls RefreshUI, which fills both combo
' boxes with the same field descriptors. Read-only fields and list and parent/child bookkeeping
' aliases are left out. Each combo's selection handler stores its descriptor in the matching
' property. OK is enabled only once both properties hold a descriptor, and callers then read
' FieldDescriptorFrom and FieldDescriptorInto.
Imports Act.Framework.Database

Public Class frmCopy

    ''' <summary>
    ''' Supplies the field descriptors. When it is Nothing, RefreshUI leaves both lists empty.
    ''' </summary>
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Backs FieldDescriptorFrom and is assigned by the source combo's selection handler. It stays
    ''' Nothing until the user picks an item.
    ''' </summary>
    Friend _FieldDescriptorFrom As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    Friend _FieldDescriptorInto As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

    Public Property FieldDescriptorFrom As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _FieldDescriptorFrom
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            _FieldDescriptorFrom = value
        End Set
    End Property

    Public Property FieldDescriptorInto As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _FieldDescriptorInto
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            _FieldDescriptorInto = value
        End Set
    End Property

    ''' <summary>
    ''' Needs a source field to be selected. With no selection the cast yields Nothing, and reading
    ''' ACTFieldType then throws.
    ''' </summary>
    Public ReadOnly Property FieldCopyValue As Object
        Get
            Dim dataType As FieldDataType = CType(cboFieldsFrom.SelectedItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor).ACTFieldType
            ' No branch assigns anything, so every data type falls through to the same False
            ' result.
            Select Case dataType
                Case FieldDataType.Boolean
                Case FieldDataType.Byte
                Case FieldDataType.Char
                Case FieldDataType.Currency
                Case FieldDataType.DateTime
                Case FieldDataType.Decimal
                Case FieldDataType.Double
                Case FieldDataType.Duration
                Case FieldDataType.Int16
                Case FieldDataType.Int32
                Case FieldDataType.Int64
                Case FieldDataType.Single
                Case FieldDataType.String
                Case FieldDataType.Undefined
                Case FieldDataType.VarChar
            End Select
            Return False
        End Get
    End Property

    Public Sub New(ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
        InitializeComponent()
        _EntityManager = EntityManager
        ' Must run after _EntityManager is assigned, or the lists stay empty.
        RefreshUI()
    End Sub

    Private Sub RefreshUI()
        Try
            ' WinForms throws if Items is changed while DataSource is set, so DataSource is
            ' cleared before items are added one by one.
            cboFieldsFrom.DataSource = Nothing
            cboFieldsInto.DataSource = Nothing

            If _EntityManager IsNot Nothing Then

                Dim descriptors As Act.Framework.CustomEntities.CustomEntityFieldDescriptor() =
                        _EntityManager.GetCustomEntityFieldDescriptors()

                For Each fieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In descriptors
                    If fieldDescriptor.IsReadOnly Then
                        Continue For
                    End If

                    Select Case fieldDescriptor.Alias
                        ' Skipped so these entity-structure fields can never be offered as a copy
                        ' source or target.
                        Case "ColorInList", "PositionInList", "ParentEntityID", "ParentEntityName", "ChildEntityName", "ChildEntityID"
                            Continue For
                    End Select
                    ' The per-item Try logs a failing descriptor and keeps loading the rest.
                    Try
                        cboFieldsFrom.Items.Add(fieldDescriptor)
                        cboFieldsInto.Items.Add(fieldDescriptor)

                    Catch ex As Exception
                        Utilities.LogError.Write(ex, "RefreshUI:Items:Add")
                    End Try

                Next
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "RefreshUI")
        End Try

        cboFieldsFrom.DisplayMember = "DisplayName"
        cboFieldsFrom.ValueMember = "Value"
        ' Turning sorting on after the items are added reorders them by display text. Both combos
        ' get the same items, so they show the same order.
        cboFieldsFrom.Sorted = True

        cboFieldsInto.DisplayMember = "DisplayName"
        cboFieldsInto.ValueMember = "Value"
        cboFieldsInto.Sorted = True
    End Sub


    Private Sub cboFieldFrom_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFieldsFrom.SelectedIndexChanged
        FieldDescriptorFrom = CType(CType(sender, ComboBox).SelectedItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
        ' Both sides must be chosen. If From is picked first, OK stays disabled until Into is
        ' picked. Choosing the same field in both is not prevented.
        If FieldDescriptorFrom IsNot Nothing And FieldDescriptorInto IsNot Nothing Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub

    Private Sub cboFieldINtoi_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboFieldsInto.SelectedIndexChanged
        ' Mirrors the source handler, so OK follows whichever combo changes last.
        FieldDescriptorInto = CType(CType(sender, ComboBox).SelectedItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
        If FieldDescriptorFrom IsNot Nothing And FieldDescriptorInto IsNot Nothing Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub
End Class
