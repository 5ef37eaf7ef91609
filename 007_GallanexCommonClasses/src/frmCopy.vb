' A dialog for choosing a source field and a destination field of a custom sub-entity for a copy.
' The constructor stores the entity manager and fills both combo boxes with the same writable
' field descriptors, leaving out list-layout and parent/child link fields. Each combo's selection
' handler stores the chosen descriptor in its property and enables OK only once both are set.
Imports System.Windows.Forms
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities

Public Class frmCopy


#Region "Instance Variables & Properties"
    ''' <summary>
    ''' Set once by the constructor before RefreshUI reads it; when it is Nothing, both lists stay
    ''' empty.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' These backing fields are written by the selection handlers and stay Nothing until the user
    ''' picks an item in the matching list.
    ''' </summary>
    Friend _FieldDescriptorFrom As CustomEntityFieldDescriptor
    Friend _FieldDescriptorInto As CustomEntityFieldDescriptor

    Public Property FieldDescriptorFrom() As CustomEntityFieldDescriptor
        Get
            Return _FieldDescriptorFrom
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _FieldDescriptorFrom = Value
        End Set
    End Property

    Public Property FieldDescriptorInto() As CustomEntityFieldDescriptor
        Get
            Return _FieldDescriptorInto
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _FieldDescriptorInto = Value
        End Set
    End Property

    Public ReadOnly Property FieldCopyValue() As Object
        Get

            Select Case DirectCast(cboFieldsFrom.SelectedItem, CustomEntityFieldDescriptor).ACTFieldType
                Case FieldDataType.ACTString, FieldDataType.ACTPicklist, FieldDataType.ACTHtmlString, _
                        FieldDataType.ACTFileName, FieldDataType.ACTInteger, FieldDataType.ACTPassword

                Case FieldDataType.ACTBoolean

                Case FieldDataType.ACTComment

                Case FieldDataType.ACTCurrency

                Case FieldDataType.ACTDate


                Case FieldDataType.ACTDecimal
                Case FieldDataType.ACTEntityCollection
                Case FieldDataType.ACTEntityList
                Case FieldDataType.ACTMoney
                Case FieldDataType.ACTPercentage
                Case FieldDataType.ACTReport
                Case FieldDataType.ACTUnknown

            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Public Interface"
    Public Sub New(ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        MyBase.New()
        InitializeComponent()
        _EntityManager = EntityManager
        RefreshUI()
    End Sub
#End Region

#Region "GUI Updates"
    Private Sub RefreshUI()
        Try

            ' Any data source is cleared first, because items cannot be added directly to a combo
            ' box while it is bound to a data source.
            cboFieldsFrom.DataSource = Nothing
            cboFieldsInto.DataSource = Nothing

            If Not _EntityManager Is Nothing Then

                For Each _fieldDescriptor As CustomEntityFieldDescriptor In _
                    _EntityManager.GetCustomEntityFieldDescriptors

                    ' Read-only fields cannot take a copied value, so they are never offered in
                    ' either list.
                    If _fieldDescriptor.IsReadOnly Then Continue For

                    Select Case _fieldDescriptor.Alias

                        ' These aliases have an empty branch, so layout and parent/child link
                        ' fields are left out of both lists.
                        Case "ColorInList", "PositionInList", "ParentEntityID", "ParentEntityName", _
                            "ChildEntityName", "ChildEntityID"

                        Case Else
                            ' If one descriptor fails to add, the error is logged and the loop
                            ' goes on to the next field.
                            Try
                                cboFieldsFrom.Items.Add(_fieldDescriptor)
                                cboFieldsInto.Items.Add(_fieldDescriptor)
                            Catch e As Exception
                                LogError.Write(e, "RefreshUI:Items:Add")
                            End Try

                    End Select

                Next
            End If
        Catch e As Exception
            LogError.Write(e, "RefreshUI")
        End Try

        ' This runs outside the Try, so the display settings apply even if loading failed; items
        ' show their DisplayName, and Sorted keeps the list in alphabetical order.
        cboFieldsFrom.DisplayMember = "DisplayName"
        cboFieldsFrom.ValueMember = "Value"
        cboFieldsFrom.Sorted = True

        cboFieldsInto.DisplayMember = "DisplayName"
        cboFieldsInto.ValueMember = "Value"
        cboFieldsInto.Sorted = True

    End Sub
#End Region

#Region "GUI Events"
    Private Sub cboFieldFrom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFieldsFrom.SelectedIndexChanged
        Me.FieldDescriptorFrom = DirectCast(sender, ComboBox).SelectedItem
        ' OK stays disabled until both lists have a selection; for example, picking a source while
        ' no destination is chosen leaves it off.
        If Not Me.FieldDescriptorFrom Is Nothing And Not Me.FieldDescriptorInto Is Nothing Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub

    Private Sub cboFieldINtoi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFieldsInto.SelectedIndexChanged
        ' This mirrors the source handler, so OK is enabled once both lists have a selection,
        ' whichever is chosen first.
        Me.FieldDescriptorInto = DirectCast(sender, ComboBox).SelectedItem
        If Not Me.FieldDescriptorFrom Is Nothing And Not Me.FieldDescriptorInto Is Nothing Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub
#End Region

End Class
