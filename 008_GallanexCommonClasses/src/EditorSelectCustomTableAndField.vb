' Dialog for choosing one custom sub-entity of an Act framework and one of its fields. The
' constructor fills the entity list and then the field list; picking another entity rebuilds the
' fields, and OK is enabled only while a field is selected. After the dialog closes, callers read
' GetEntityName and GetFieldName for the choice.
Imports Act.Framework
Imports Act.Framework.Authentication
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities

Public Class EditorSelectCustomTableAndField
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private HostFramework As Act.Framework.ActFramework

    Public ReadOnly Property GetEntityName() As String
        Get
            Return lstCustomTables.SelectedItem
        End Get
    End Property

    Public ReadOnly Property GetFieldName() As String
        Get
            ' Prefers the field's Alias and falls back to DisplayName when Alias is Nothing. Read
            ' it only while a field is selected: with no selection, SelectedItem is Nothing and
            ' the late-bound member access throws.
            Return IIf(lstFields.SelectedItem.Alias = Nothing, lstFields.SelectedItem.DisplayName, lstFields.SelectedItem.Alias)
        End Get
    End Property

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework)
        InitializeComponent()
        Me.HostFramework = HostFramework
        Call PopulateCustomTables()
        ' Entities must be loaded first, because the field list is built from whichever entity is
        ' selected.
        Call PopulateCustomFields()
    End Sub

    Public Sub PopulateCustomTables()
        Try
            lstCustomTables.Items.Clear()
            ' Only display names go into the list, so the selected item is a plain string that
            ' GetEntityName returns and PopulateCustomFields uses for its lookup.
            For Each item As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                lstCustomTables.Items.Add(item.DisplayName)
            Next
        Catch ex As Exception
            LogError.Write(ex, "EditorSelectCustomTableAndField:PopulateCustomTables")
        End Try
    End Sub

    Public Sub PopulateCustomFields()
        Try
            lstFields.Items.Clear()
            ' The entity is looked up by its selected display name; when no descriptor is found,
            ' the field list stays empty.
            Dim CustomEntityDescriptor As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, lstCustomTables.SelectedItem)
            If CustomEntityDescriptor IsNot Nothing Then
                Dim csem As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(CustomEntityDescriptor)
                If csem IsNot Nothing Then
                    For Each item As CustomEntityFieldDescriptor In csem.GetCustomEntityFieldDescriptors
                        lstFields.Items.Add(item)
                    Next
                End If
            End If
            ' The list holds field descriptor objects, so DisplayMember makes each one show its
            ' DisplayName.
            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "EditorSelectCustomTableAndField:PopulateCustomFields")
        End Try
    End Sub

    Private Sub lstCustomTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCustomTables.SelectedIndexChanged
        Call PopulateCustomFields()
    End Sub

    Private Sub lstFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.SelectedIndexChanged
        ' Keeps OK disabled while no field is selected, which GetFieldName depends on.
        uiBtnOK.Enabled = (lstFields.SelectedIndex <> -1)
    End Sub
End Class
