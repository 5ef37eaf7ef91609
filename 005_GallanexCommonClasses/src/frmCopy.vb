' Lists the writable custom-entity fields of the supplied manager in two sorted combo boxes: one
' for the field to copy from and one for the field to copy into. The constructor stores the
' manager and then fills both lists through RefreshUI. Each combo's selection change writes the
' chosen descriptor into the matching property. The OK button is enabled only once both a source
' and a destination are chosen, and the two descriptor properties hold those choices for callers
' to read.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities

''' <summary>
''' UI that gathers info on what fields to copy
''' </summary>
Public Class frmCopy
    Inherits FormGallanex

#Region " Private Variables "
    ''' <summary>
    ''' Source of the field descriptors shown in both lists; it is set once in the constructor and
    ''' may be Nothing, in which case both lists stay empty.
    ''' </summary>
    Dim _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Backs FieldDescriptorFrom; the selection handler writes through that property, so this field
    ''' always matches the current source selection.
    ''' </summary>
    Friend _FieldDescriptorFrom As CustomEntityFieldDescriptor
    Friend _FieldDescriptorInto As CustomEntityFieldDescriptor
#End Region

#Region " Public Variables "
    Public Property FieldDescriptorFrom() As CustomEntityFieldDescriptor
        Get
            Return _FieldDescriptorFrom
        End Get
        Set(value As CustomEntityFieldDescriptor)
            _FieldDescriptorFrom = value
        End Set
    End Property
    Public Property FieldDescriptorInto() As CustomEntityFieldDescriptor
        Get
            Return _FieldDescriptorInto
        End Get
        Set(value As CustomEntityFieldDescriptor)
            _FieldDescriptorInto = value
        End Set
    End Property
    Public ReadOnly Property FieldCopyValue() As Object
        Get
            Select Case CType(cboFieldsFrom.SelectedItem, CustomEntityFieldDescriptor).ACTFieldType
                Case Act.Framework.Database.FieldDataType.TinyInt
                Case Act.Framework.Database.FieldDataType.BigInt
                Case Act.Framework.Database.FieldDataType.Int
                Case Act.Framework.Database.FieldDataType.SmallInt
                Case Act.Framework.Database.FieldDataType.LongVarChar
                Case Act.Framework.Database.FieldDataType.LongVarCharMemo
                Case Act.Framework.Database.FieldDataType.NVarChar
                Case Act.Framework.Database.FieldDataType.VarChar
                Case Act.Framework.Database.FieldDataType.WChar
                Case Act.Framework.Database.FieldDataType.Unsupported
            End Select

            Return False
        End Get
    End Property
#End Region

#Region " Constructor "
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="EntityManager"></param>
    ''' <remarks></remarks>
    Public Sub New(EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        InitializeComponent()
        ' This has to be assigned before RefreshUI runs, because RefreshUI reads it to build the
        ' lists.
        _EntityManager = EntityManager
        RefreshUI()
    End Sub
#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Populate the fields lists from the entity manager
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshUI()
        Try
            ' The lists are filled through Items rather than by binding, and a ComboBox with a
            ' DataSource set rejects direct Items changes.
            cboFieldsFrom.DataSource = Nothing
            cboFieldsInto.DataSource = Nothing
            If _EntityManager Is Nothing = False Then
                For Each item As CustomEntityFieldDescriptor In _EntityManager.GetCustomEntityFieldDescriptors
                    ' Only writable fields are offered, and the same filter applies to both lists.
                    If item.IsReadOnly = False Then
                        Select Case item.Alias
                            ' Fields with these aliases are left out of both lists.
                            Case "ColorInList", "PositionInList", "ParentEntityID", "ParentEntityName", "ChildEntityName", "ChildEntityID"
                            Case Else
                                If True Then
                                    Try
                                        ' The same descriptor object goes into both lists, so the
                                        ' same field can be chosen on each side. A failure here is
                                        ' logged and the loop moves on to the next field.
                                        cboFieldsFrom.Items.Add(item)
                                        cboFieldsInto.Items.Add(item)
                                    Catch ex As Exception
                                        LogError.Write(ex, "RefreshUI:Items:Add")
                                    End Try
                                End If
                        End Select
                    End If
                Next
            End If
        Catch ex As Exception
            ' Errors are logged instead of raised, so the display setup below still runs and the
            ' form opens with whatever items were added.
            LogError.Write(ex, "RefreshUI")
        End Try

        cboFieldsFrom.DisplayMember = "DisplayName"
        cboFieldsFrom.ValueMember = "Value"
        ' Sorting orders the items by their displayed text, so neither list keeps the manager's
        ' order.
        cboFieldsFrom.Sorted = True

        cboFieldsInto.DisplayMember = "DisplayName"
        cboFieldsInto.ValueMember = "Value"
        cboFieldsInto.Sorted = True

    End Sub

#End Region

    Private Sub cboFieldFrom_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFieldsFrom.SelectedIndexChanged
        FieldDescriptorFrom = CType(sender, ComboBox).SelectedItem
        ' The same test appears in both handlers, so OK turns on when the second field is picked,
        ' whichever list is used first, and turns off if either selection is cleared.
        If FieldDescriptorFrom Is Nothing = False And FieldDescriptorInto Is Nothing = False Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub

    Private Sub cboFieldINtoi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFieldsInto.SelectedIndexChanged
        ' SelectedItem is typed as Object and is converted to a descriptor on assignment.
        FieldDescriptorInto = CType(sender, ComboBox).SelectedItem
        If FieldDescriptorFrom Is Nothing = False And FieldDescriptorInto Is Nothing = False Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub
End Class
