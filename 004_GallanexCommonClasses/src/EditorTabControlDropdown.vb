' A dialog lists the custom sub-entity fields of one named entity that have a pick list, and shows
' the chosen field's pick list items. The constructor stores the framework and entity name, then
' fills the field list. Picking a field enables OK and refills the page list from that field's
' pick list. Callers then read the chosen field name and the page values through the two read-only
' properties.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.ComponentModel
Imports System.ComponentModel
Imports Act.Framework.PickLists
Imports Gallanex.Common.Utilities

Public Class EditorTabControlDropdown

    Private HostFramework As ActFramework

    Private Entityname As String

    Public ReadOnly Property GetFieldName() As String
        Get
            If Not lstFields.SelectedItem Is Nothing Then
                ' Prefers the Alias and falls back to DisplayName; in VB a string equals Nothing
                ' when it is empty too, so an empty Alias also falls back.
                Return IIf(lstFields.SelectedItem.Alias = Nothing, lstFields.SelectedItem.DisplayName, lstFields.SelectedItem.Alias)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty list when no field is selected or the field has no pick list.
    ''' </summary>
    Public ReadOnly Property GetPageNames() As ArrayList
        Get
            Dim result As New ArrayList

            For Each item As PickListItem In lstTabPages.Items
                result.Add(item.Value)
            Next

            Return result
        End Get
    End Property

    Public Sub New(ByVal HostFramework As ActFramework, ByVal Entityname As String)
        InitializeComponent()
        ' Both fields must be set before PopulateCustomFields runs, since it reads them.
        Me.HostFramework = HostFramework
        Me.Entityname = Entityname

        PopulateCustomFields()
    End Sub

    Public Sub PopulateCustomFields()

        Try
            ' Clearing first keeps repeated calls from duplicating entries.
            lstFields.Items.Clear()

            Dim CustomEntityDesc = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.Entityname)

            ' With no descriptor for the entity name, the list stays empty.
            If CustomEntityDesc IsNot Nothing Then
                Dim subEntityManger As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(CustomEntityDesc)

                If subEntityManger IsNot Nothing Then
                    Dim FieldDescriptorArray = subEntityManger.GetCustomEntityFieldDescriptors()

                    For Each FieldDescriptor In FieldDescriptorArray
                        ' Only fields that resolve to a pick list are offered.
                        If Me.HostFramework.PickLists.GetPickList(FieldDescriptor) IsNot Nothing Then
                            lstFields.Items.Add(FieldDescriptor)
                        ElseIf FieldDescriptor.DisplayName = "Record Manager" Then

                        End If
                    Next
                End If
            End If

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"

        Catch ex As Exception
            ' Errors are logged and swallowed, so the list may be left partly filled.
            LogError.Write(ex, "EditorSelectCustomTableAndField:PopulateCustomFields")
        End Try
    End Sub

    Private Sub lstCustomTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PopulateCustomFields()
    End Sub

    Private Sub lstFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, which disables OK.
        uiBtnOK.Enabled = lstFields.SelectedIndex <> -1
        PopulateTabPages()
    End Sub

    Private Sub PopulateTabPages()

        Try
            lstTabPages.Items.Clear()

            Dim selectedFieldDesc As CustomEntityFieldDescriptor = lstFields.SelectedItem
            Dim pickList As PickList = Me.HostFramework.PickLists.GetPickList(selectedFieldDesc)

            If pickList IsNot Nothing Then
                For Each item As PickListItem In pickList.Items
                    ' Items are stored as PickListItem objects, which GetPageNames casts back to
                    ' read Value.
                    lstTabPages.Items.Add(item)
                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateTabPages")
        End Try
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

    End Sub
End Class
