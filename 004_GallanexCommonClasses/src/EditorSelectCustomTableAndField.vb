' Lets the user choose a custom sub-entity table and one of its fields. The constructor stores the
' framework, then fills the table list and after it the field list. Changing the table reloads the
' fields, and selecting a field enables OK. The caller then reads GetEntityName and GetFieldName.
Imports Act.Framework.CustomEntities

Public Class EditorSelectCustomTableAndField


    Public ReadOnly Property GetEntityName() As String

        Get
            ' Table entries are the DisplayName strings added by PopulateCustomTables.
            Return CStr(lstCustomTables.SelectedItem)
        End Get
    End Property


    Public ReadOnly Property GetFieldName() As String

        Get
            If Not lstFields.SelectedItem Is Nothing Then
                ' Uses the field's Alias, falling back to DisplayName when Alias = Nothing, which
                ' in VB also matches an empty string.
                Return CStr(IIf(lstFields.SelectedItem.Alias = Nothing, lstFields.SelectedItem.DisplayName, lstFields.SelectedItem.Alias))
            Else
                Return String.Empty
            End If
        End Get
    End Property

#Region " Constructors "

    ''' <summary>
    ''' Must be assigned before either populate call, since both read its CustomEntities.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework

        ' Tables must be filled first because the field list is built from the selected table.
        PopulateCustomTables()
        PopulateCustomFields()

    End Sub

#End Region


#Region "PopulateCustomTables"
    Public Sub PopulateCustomTables()
        Try
            Me.lstCustomTables.Items.Clear()

            Dim m As CustomEntityDescriptor

            For Each m In Me.HostFramework.CustomEntities.GetCustomSubEntities

                ' Only names are kept, so the descriptor is looked up again by name later.
                Me.lstCustomTables.Items.Add(m.DisplayName)

            Next



        Catch ex As Exception
            ' Errors are logged and swallowed, which can leave the list partly filled.
            Gallanex.Common.Utilities.LogError.Write(ex, "EditorSelectCustomTableAndField:PopulateCustomTables")
        End Try
    End Sub
#End Region

    Public Sub PopulateCustomFields()
        Try
            Me.lstFields.Items.Clear()

            Dim cusdes As Object = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, CStr(Me.lstCustomTables.SelectedItem))

            If Not cusdes Is Nothing Then

                Dim manCust As CustomSubEntityManager(Of CustomSubEntityGallanex) = CType(Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cusdes), CustomSubEntityManager(Of CustomSubEntityGallanex))

                If Not manCust Is Nothing Then

                    Dim ct As CustomEntityFieldDescriptor

                    For Each ct In manCust.GetCustomEntityFieldDescriptors

                        ' Whole descriptors are stored so GetFieldName can read Alias and
                        ' DisplayName.
                        Me.lstFields.Items.Add(ct)
                    Next

                End If
            End If

            Me.lstFields.DisplayMember = "DisplayName"
            Me.lstFields.ValueMember = "Value"

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "EditorSelectCustomTableAndField:PopulateCustomFields")
        End Try
    End Sub

    Private Sub lstCustomTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCustomTables.SelectedIndexChanged
        ' Clearing and refilling the fields also drops any field selection.
        PopulateCustomFields()
    End Sub

    Private Sub lstFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.SelectedIndexChanged
        ' An index of -1 means no field is selected, so OK is disabled.
        Me.uiBtnOK.Enabled = Not (Me.lstFields.SelectedIndex = -1)
    End Sub

End Class
