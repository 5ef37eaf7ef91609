' Lets the user pick a source field and a target field from the editable custom fields of the
' entity manager it is given, and exposes the picks through FieldDescriptorFrom and
' FieldDescriptorInto. The constructor stores the manager and then fills both combo boxes with the
' same descriptors. Each combo's selection handler records its pick and enables OK only while both
' picks are set.
Option Strict On
Option Explicit On

Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities

Public Class frmSwap

#Region " Private Declarations "
  Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
  Friend _FieldDescriptorFrom As CustomEntityFieldDescriptor
  Public Property FieldDescriptorFrom() As CustomEntityFieldDescriptor
    Get
      Return _FieldDescriptorFrom
    End Get
    Set(ByVal value As CustomEntityFieldDescriptor)
      _FieldDescriptorFrom = value
    End Set
  End Property
  Friend _FieldDescriptorInto As CustomEntityFieldDescriptor
  Public Property FieldDescriptorInto() As CustomEntityFieldDescriptor
    Get
      Return _FieldDescriptorInto
    End Get
    Set(ByVal value As CustomEntityFieldDescriptor)
      _FieldDescriptorInto = value
    End Set
  End Property
#End Region

#Region " Constructors and Destructors "
  Public Sub New(ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
    ' This call is required by the designer.
    InitializeComponent()
    _EntityManager = EntityManager
    ' This must run after _EntityManager is assigned; if the manager is Nothing, both lists stay
    ' empty and OK can never be enabled.
    RefreshUI()
  End Sub

#End Region

  Private Sub RefreshUI()

    Try
      Me.cboFieldsFrom.DataSource = Nothing
      Me.cboFieldsInto.DataSource = Nothing
      If Not (_EntityManager Is Nothing) Then
        For Each f As CustomEntityFieldDescriptor In _EntityManager.GetCustomEntityFieldDescriptors
          If f.IsReadOnly = False Then
            Select Case f.Alias
              ' The empty Case leaves these aliases out of both lists.
              Case "ColorInList", "PositionInList", "ParentEntityID", "ParentEntityName", "ChildEntityName", "ChildEntityID"
              Case Else
                ' A failure while adding one field is logged, and the loop moves on to the next
                ' field.
                Try
                  Me.cboFieldsFrom.Items.Add(f)
                  Me.cboFieldsInto.Items.Add(f)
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

    ' These settings come after the Try, so they still apply if loading failed partway. Sorted
    ' orders the items by their display text.
    cboFieldsFrom.DisplayMember = "DisplayName"
    cboFieldsFrom.ValueMember = "Value"
    cboFieldsFrom.Sorted = True

    cboFieldsInto.DisplayMember = "DisplayName"
    cboFieldsInto.ValueMember = "Value"
    cboFieldsInto.Sorted = True

  End Sub
  Private Sub cboFieldFrom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFieldsFrom.SelectedIndexChanged
    Me.FieldDescriptorFrom = CType(DirectCast(sender, System.Windows.Forms.ComboBox).SelectedItem, CustomEntityFieldDescriptor)
    ' OK is enabled only when both combo boxes hold a non-Nothing selection.
    If Not (Me.FieldDescriptorFrom Is Nothing) And Not (Me.FieldDescriptorInto Is Nothing) Then
      Me.btnOK.Enabled = True
    Else
      Me.btnOK.Enabled = False
    End If
  End Sub
  Private Sub cboFieldINtoi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFieldsInto.SelectedIndexChanged
    ' This mirrors the From handler, so the OK button's state updates whichever combo box changes.
    Me.FieldDescriptorInto = CType(DirectCast(sender, System.Windows.Forms.ComboBox).SelectedItem, CustomEntityFieldDescriptor)
    If Not (Me.FieldDescriptorFrom Is Nothing) And Not (Me.FieldDescriptorInto Is Nothing) Then
      Me.btnOK.Enabled = True
    Else
      Me.btnOK.Enabled = False
    End If
  End Sub


End Class
