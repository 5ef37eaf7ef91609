' Lets the user pick two writable fields of a custom sub-entity, a source and a target, from two
' matching drop-downs. The constructor stores the entity manager and then fills both lists through
' RefreshUI, so the manager must be assigned before that call. Each selection change stores the
' chosen descriptor in FieldDescriptorFrom or FieldDescriptorInto. OK is enabled only once both
' are set. The two properties are public, so code outside the form can read the choice.
Imports Gallanex.Common.Utilities

Public Class frmSwap
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Private Member Vars"
    ''' <summary>
    ''' Supplies the field descriptors listed in both combos. When it is Nothing, RefreshUI adds no
    ''' items and both lists stay empty.
    ''' </summary>
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Friend _FieldDescriptorFrom As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    Friend _FieldDescriptorInto As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

#End Region

#Region "Constructor"
    Public Sub New(ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me._EntityManager = EntityManager
        RefreshUI()

    End Sub
#End Region

#Region "RefreshUI"
    Private Sub RefreshUI()
        Try
            ' A data-bound ComboBox rejects direct changes to its Items, so any data source is
            ' cleared before the items are filled by hand.
            Me.cboFieldsFrom.DataSource = Nothing
            Me.cboFieldsInto.DataSource = Nothing
            If Me._EntityManager IsNot Nothing Then
                ' add only the relevant fields to the combo
                For Each fld As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In _
                        Me._EntityManager.GetCustomEntityFieldDescriptors
                    If Not fld.IsReadOnly Then
                        ' make sure we're not trying to swap read only fields
                        ' or manually managed fields
                        Select Case fld.Alias
                            ' These aliases are skipped even when writable, so neither list ever
                            ' offers them.
                            Case "ColorInList", "PositionInList", "ParentEntityID", "ParentEntityName", "ChildEntityName", "ChildEntityID"
                                ' ok don't add to collection
                            Case Else
                                ' A failed add is logged and skipped, so the remaining fields
                                ' still load. If only one of the two adds fails, the lists differ
                                ' by that field.
                                Try
                                    Me.cboFieldsFrom.Items.Add(fld)
                                    Me.cboFieldsInto.Items.Add(fld)
                                Catch ex As Exception
                                    LogError.Write(ex, "RefreshUI:Items:Add")
                                End Try
                        End Select

                    End If
                Next
            End If
        Catch ex As Exception
            ' Any other failure while reading the descriptors is logged. The combos are still
            ' configured below with whatever items were already added.
            LogError.Write(ex, "RefreshUI")
        End Try

        ' Setup combo 1
        ' =============
        Me.cboFieldsFrom.DisplayMember = "DisplayName"
        Me.cboFieldsFrom.ValueMember = "Value"
        ' Setting Sorted after the items are added also sorts the items already in the list.
        Me.cboFieldsFrom.Sorted = True

        ' Setup combo 2
        ' =============
        Me.cboFieldsInto.DisplayMember = "DisplayName"
        Me.cboFieldsInto.ValueMember = "Value"
        Me.cboFieldsInto.Sorted = True
    End Sub
#End Region

#Region "Properties"
    Public Property FieldDescriptorFrom() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return Me._FieldDescriptorFrom
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            Me._FieldDescriptorFrom = value
        End Set
    End Property

    Public Property FieldDescriptorInto() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return Me._FieldDescriptorInto
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            Me._FieldDescriptorInto = value
        End Set
    End Property
#End Region

#Region "Control Event Handlers"
    Private Sub cboFieldFrom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFieldsFrom.SelectedIndexChanged
        ' SelectedItem is Nothing when the selection is cleared, so clearing either combo disables
        ' OK again.
        Me.FieldDescriptorFrom = DirectCast(sender, ComboBox).SelectedItem
        ' Either combo may change last, so each handler repeats this check that both descriptors
        ' are present.
        If Not Me.FieldDescriptorFrom Is Nothing And Not Me.FieldDescriptorInto Is Nothing Then
            Me.btnOK.Enabled = True
        Else
            Me.btnOK.Enabled = False
        End If
    End Sub

    Private Sub cboFieldINtoi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFieldsInto.SelectedIndexChanged
        ' Mirrors the From handler but stores the target field.
        Me.FieldDescriptorInto = DirectCast(sender, ComboBox).SelectedItem
        If Not Me.FieldDescriptorFrom Is Nothing And Not Me.FieldDescriptorInto Is Nothing Then
            Me.btnOK.Enabled = True
        Else
            Me.btnOK.Enabled = False
        End If
    End Sub
#End Region

End Class
