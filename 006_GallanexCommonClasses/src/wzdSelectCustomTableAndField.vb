' Lets the user pick one custom sub-entity table and one of its fields from the host framework.
' The constructor stores the framework, fills the table list, then fills the field list from
' whichever table is selected at that moment. The two read-only properties report the choice back
' as the table's display name and the field's alias or display name, and OK is enabled only while
' a field is selected.
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Act.Shared
Imports Gallanex.Common.Utilities
Public Class wzdSelectCustomTableAndField
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Declarations "
    Private HostFramework As Act.Framework.ActFramework

#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns the selected list entry, which is a display name, and Nothing when no row is
    ''' selected.
    ''' </summary>
    Public ReadOnly Property GetEntityName() As String
        Get
            Return lstCustomTables.SelectedItem
        End Get
    End Property

    Public ReadOnly Property GetFieldName() As String
        Get
            If Not lstFields.SelectedItem Is Nothing Then
                ' In VB a String compared with = Nothing is also true for "", so an empty alias
                ' falls back to DisplayName, e.g. Alias "" with DisplayName "Price" returns
                ' "Price".
                Return IIf(lstFields.SelectedItem.Alias = Nothing, lstFields.SelectedItem.DisplayName, lstFields.SelectedItem.Alias)
            Else
                Return String.Empty
            End If
        End Get
    End Property

#End Region

#Region " Constructors "

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework)
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostFramework = HostFramework
        ' Tables must be filled first because the field lookup reads the table list's current
        ' selection.
        PopulateCustomTables()
        PopulateCustomFields()
    End Sub

#End Region

#Region " Methods "

    Public Sub PopulateCustomTables()
        Try
            lstCustomTables.Items.Clear()
            Dim customEntities As CustomEntityDescriptor() = Me.HostFramework.CustomEntities.GetCustomSubEntities()
            For Each customEntity As CustomEntityDescriptor In customEntities
                ' Filtering is by internal Name while the list shows DisplayName.
                If customEntity.Name <> ACTData.GALLANEX_EXTENDED_ACTIVITY And customEntity.Name <> ACTData.GALLANEX_RELATION_ENTITY_NAME Then
                    lstCustomTables.Items.Add(customEntity.DisplayName)
                End If
            Next
        Catch ex As Exception
            ' Errors are logged and swallowed, leaving the list cleared or partly filled.
            LogError.Write(ex, "EditorSelectCustomTableAndField:PopulateCustomTables")
        End Try
    End Sub

    Public Sub PopulateCustomFields()
        Try
            lstFields.Items.Clear()
            Dim cedGallanexQuoteItem As Object = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, lstCustomTables.SelectedItem)
            If Not cedGallanexQuoteItem Is Nothing Then
                Dim cemGallanexQuoteItem As CustomSubEntityManager(Of CustomSubEntityGallanex) = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cedGallanexQuoteItem)
                If Not cemGallanexQuoteItem Is Nothing Then
                    Dim cefds As CustomEntityFieldDescriptor() = cemGallanexQuoteItem.GetCustomEntityFieldDescriptors()
                    For Each cefd As CustomEntityFieldDescriptor In cefds
                        ' Whole descriptors are stored so GetFieldName can read Alias and
                        ' DisplayName.
                        lstFields.Items.Add(cefd)
                    Next
                End If
            End If
            ' Makes the list show each descriptor's DisplayName rather than its ToString text.
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "EditorSelectCustomTableAndField:PopulateCustomFields")
        End Try
    End Sub
#End Region

    Private Sub lstFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.SelectedIndexChanged
        If lstFields.SelectedIndex = -1 Then
            uiBtnOK.Enabled = False
        Else
            uiBtnOK.Enabled = True
        End If
    End Sub

End Class
