' Lets the user pick a source field and a target field of a custom sub-entity for a copy. The
' constructor stores the entity manager and calls RefreshUI, which fills both combo boxes from the
' same writable field descriptors. Each combo's selection handler copies its selected item into
' the matching property and enables OK only while both properties are set. Callers then read
' FieldDescriptorFrom and FieldDescriptorInto.
Imports Gallanex.Common.Utilities
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities

Public Class frmCopy

    ''' <summary>
    ''' Supplies the listed field descriptors; when Nothing, both lists stay empty.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' Set by the From combo's selection handler, and Nothing until a field is picked there.
    ''' </summary>
    Friend _FieldDescriptorFrom As CustomEntityFieldDescriptor
    Public Property FieldDescriptorFrom() As CustomEntityFieldDescriptor
        Get
            Return _FieldDescriptorFrom
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _FieldDescriptorFrom = Value
        End Set
    End Property

    Friend _FieldDescriptorInto As CustomEntityFieldDescriptor
    Public Property FieldDescriptorInto() As CustomEntityFieldDescriptor
        Get
            Return _FieldDescriptorInto
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _FieldDescriptorInto = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the type of the item selected in the From list, so a From item must be selected or the
    ''' lookup on Nothing throws. Every case branch is empty, so the getter returns False for any
    ''' field type.
    ''' </summary>
    Public ReadOnly Property FieldCopyValue() As Object
        Get
            Select Case CType(cboFieldsFrom.SelectedItem, CustomEntityFieldDescriptor).ACTFieldType
                Case CType(1, FieldDataType), CType(2, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType), CType(6, FieldDataType), CType(16, FieldDataType), CType(17, FieldDataType)
                Case CType(13, FieldDataType)
                Case CType(15, FieldDataType)
                Case CType(8, FieldDataType)
                Case CType(10, FieldDataType)
                Case CType(12, FieldDataType)
                Case CType(9, FieldDataType)
                Case CType(5, FieldDataType)
                Case CType(7, FieldDataType)
                Case CType(14, FieldDataType)
                Case CType(11, FieldDataType)
                Case CType(0, FieldDataType)
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The manager must be stored before RefreshUI runs, because RefreshUI reads it to fill the
    ''' lists.
    ''' </summary>
    Public Sub New(ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        MyBase.New()
        InitializeComponent()
        _EntityManager = EntityManager
        RefreshUI()
    End Sub

    ''' <summary>
    ''' Adds the same descriptor objects to both lists, so From and Into offer identical choices.
    ''' </summary>
    Private Sub RefreshUI()
        Dim CustomFieldDescriptor As CustomEntityFieldDescriptor
        Try
            cboFieldsFrom.DataSource = Nothing
            cboFieldsInto.DataSource = Nothing
            If _EntityManager Is Nothing = False Then
                For Each CustomFieldDescriptor In _EntityManager.GetCustomEntityFieldDescriptors
                    ' Read-only fields and the list colour, list position and parent/child link
                    ' aliases are skipped, leaving only the other writable fields.
                    If Not CustomFieldDescriptor.IsReadOnly Then
                        Select Case CustomFieldDescriptor.Alias
                            Case "ColorInList", "PositionInList"
                            Case "ParentEntityID", "ParentEntityName"
                            Case "ChildEntityName", "ChildEntityID"
                            Case Else
                                ' A failure adding one descriptor is logged and the loop goes on
                                ' to the next one.
                                Try
                                    cboFieldsFrom.Items.Add(CustomFieldDescriptor)
                                    cboFieldsInto.Items.Add(CustomFieldDescriptor)
                                Catch ex As Exception
                                    LogError.Write(ex, "RefreshUI:Items:Add")
                                End Try
                        End Select
                    End If
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshUI")
        End Try
        ' These settings are applied even when loading failed. Sorted orders each list by its item
        ' text.
        cboFieldsFrom.DisplayMember = "DisplayName"
        cboFieldsFrom.ValueMember = "Value"
        cboFieldsFrom.Sorted = True

        cboFieldsInto.DisplayMember = "DisplayName"
        cboFieldsInto.ValueMember = "Value"
        cboFieldsInto.Sorted = True

    End Sub

    ''' <summary>
    ''' A change in either list re-checks both selections, so OK is enabled only while a From field
    ''' and an Into field are both chosen. Picking the same field in both lists is allowed.
    ''' </summary>
    Private Sub cboFieldFrom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFieldsFrom.SelectedIndexChanged
        Me.FieldDescriptorFrom = CType(CType(sender, ComboBox).SelectedItem, CustomEntityFieldDescriptor)
        If Not Me.FieldDescriptorFrom Is Nothing And Not Me.FieldDescriptorInto Is Nothing Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Does the same for the target field.
    ''' </summary>
    Private Sub cboFieldINtoi_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFieldsInto.SelectedIndexChanged
        Me.FieldDescriptorInto = CType(CType(sender, ComboBox).SelectedItem, CustomEntityFieldDescriptor)
        If Not Me.FieldDescriptorFrom Is Nothing And Not Me.FieldDescriptorInto Is Nothing Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub


End Class
