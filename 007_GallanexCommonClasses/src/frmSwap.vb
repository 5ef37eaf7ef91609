' Dialog that lets the user choose a source field and a target field of a custom sub-entity from
' two combo boxes. The constructor fills both boxes from the same manager's field descriptors.
' Each box's selection handler stores its pick in a public property and enables OK only when both
' picks are set. The caller reads FieldDescriptorFrom and FieldDescriptorInto once the dialog
' closes.
Imports Act.Framework
Imports Act.Framework.CustomEntities

Public Class frmSwap

    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

    Friend _FieldDescriptorFrom As CustomEntityFieldDescriptor
    Friend _FieldDescriptorInto As CustomEntityFieldDescriptor

    ''' <summary>
    ''' The manager may be Nothing, in which case both lists stay empty.
    ''' </summary>
    Public Sub New(ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        Me.InitializeComponent()
        _EntityManager = EntityManager
        ' Must follow InitializeComponent, because RefreshUI fills the combo boxes that
        ' InitializeComponent creates.
        Me.RefreshUI()

    End Sub

    Private Sub RefreshUI()

        Try
            ' Clearing DataSource is needed because WinForms refuses direct Items.Add on a bound
            ' combo box.
            Me.cboFieldsFrom.DataSource = Nothing
            Me.cboFieldsInto.DataSource = Nothing

            If _EntityManager IsNot Nothing Then

                For Each FieldDescriptor As CustomEntityFieldDescriptor In _EntityManager.GetCustomEntityFieldDescriptors()

                    ' The cast assumes every descriptor is a MutableEntityFieldDescriptor; any
                    ' other type throws here, the outer handler logs it, and loading stops.
                    If Not CType(FieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).IsReadOnly Then
                        Select Case CType(FieldDescriptor, MutableEntities.MutableEntityFieldDescriptor).Alias

                            ' List-display fields and parent/child link fields are excluded from
                            ' both lists.
                            Case "ColorInList", "PositionInList"
                                'Don't do anything
                                Continue For

                            Case "ParentEntityID", _
                                 "ParentEntityName", _
                                 "ChildEntityName", _
                                 "ChildEntityID"

                                Continue For

                            Case Else

                        End Select

                        ' A failed add is logged for that descriptor alone, so the loop goes on to
                        ' the next field.
                        Try
                            Me.cboFieldsFrom.Items.Add(FieldDescriptor)
                            Me.cboFieldsInto.Items.Add(FieldDescriptor)
                        Catch ex As Exception
                            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI:Items:Add")
                        End Try
                    End If

                Next

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI")
        End Try
        ' These settings run even if loading failed. Sorted orders both lists by their displayed
        ' text.
        Me.cboFieldsFrom.DisplayMember = "DisplayName"
        Me.cboFieldsFrom.ValueMember = "Value"
        Me.cboFieldsFrom.Sorted = True

        Me.cboFieldsInto.DisplayMember = "DisplayName"
        Me.cboFieldsInto.ValueMember = "Value"
        Me.cboFieldsInto.Sorted = True

    End Sub

    Public Property FieldDescriptorFrom As CustomEntityFieldDescriptor
        Get
            Return Me._FieldDescriptorFrom
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            Me._FieldDescriptorFrom = Value
        End Set
    End Property

    Public Property FieldDescriptorInto As CustomEntityFieldDescriptor
        Get
            Return Me._FieldDescriptorInto
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            Me._FieldDescriptorInto = Value
        End Set
    End Property

    Private Sub cboFieldFrom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFieldsFrom.SelectedIndexChanged
        ' SelectedItem is Nothing when the box has no selection, which leaves OK disabled.
        Me.FieldDescriptorFrom = CType(CType(sender, System.Windows.Forms.ComboBox).SelectedItem, CustomEntityFieldDescriptor)

        ' Both handlers repeat this check, so OK is enabled only once each box has a selection,
        ' whichever box is chosen first.
        If Me.FieldDescriptorFrom IsNot Nothing And _
           Me.FieldDescriptorInto IsNot Nothing Then

            Me.btnOK.Enabled = True
        Else
            Me.btnOK.Enabled = False
        End If
    End Sub

    Private Sub cboFieldINtoi_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFieldsInto.SelectedIndexChanged
        Me.FieldDescriptorInto = CType(CType(sender, System.Windows.Forms.ComboBox).SelectedItem, CustomEntityFieldDescriptor)

        If Me.FieldDescriptorFrom IsNot Nothing And _
           Me.FieldDescriptorInto IsNot Nothing Then

            Me.btnOK.Enabled = True
        Else
            Me.btnOK.Enabled = False
        End If
    End Sub
End Class
