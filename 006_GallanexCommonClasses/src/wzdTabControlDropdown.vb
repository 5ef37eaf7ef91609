' A dialog that lists the custom sub-entity fields of one entity that have a pick list, then shows
' the selected field's pick-list items as page entries. The constructor stores the framework and
' entity name and fills the field list. Selecting a field enables OK and reloads the page list
' from that field's pick list. Callers read the chosen field name and the page values through the
' two read-only properties.
Imports Gallanex.Common.Utilities

Public Class wzdTabControlDropdown
    Inherits CustomControls.FormGallanex

    Public ReadOnly Property GetFieldName() As String
        Get
            If lstFields.SelectedItem IsNot Nothing Then _
            Return IIf(lstFields.SelectedItem.Alias = Nothing, lstFields.SelectedItem.DisplayName, lstFields.SelectedItem.Alias)
            Return String.Empty
        End Get

    End Property

    Private HostFramework As Act.Framework.ActFramework
    Private Entityname As String

    Public ReadOnly Property GetPageNames() As ArrayList
        Get
            Dim pl As New ArrayList
            ' Values come back in list order; with no field selected the page list is empty,
            ' giving an empty ArrayList.
            For Each pli As Act.Framework.PickLists.PickListItem In lstTabPages.Items
                pl.Add(pli.Value)
            Next

            Return pl


        End Get

    End Property
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Entityname As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.Entityname = Entityname


        ' The field list is filled here so it is ready before the form is shown.
        PopulateCustomFields()
    End Sub

    Public Sub PopulateCustomFields()
        Try

            ' Clearing first keeps repeated calls from adding the same fields twice.
            lstFields.Items.Clear()


            Dim tempDO As Object = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Entityname)
            If tempDO IsNot Nothing Then

                Dim manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(tempDO)

                If manager IsNot Nothing Then
                    For Each cef As Act.Framework.CustomEntities.CustomEntityFieldDescriptor In manager.GetCustomEntityFieldDescriptors()
                        ' Only fields backed by a pick list are offered, since the page list is
                        ' built from that pick list.
                        If HostFramework.PickLists.GetPickList(cef) IsNot Nothing Then
                            lstFields.Items.Add(cef)
                        ElseIf cef.DisplayName = "Record Manager" Then
                        End If
                    Next
                End If


            End If

            lstFields.DisplayMember = "DisplayName"
            lstFields.ValueMember = "Value"
        Catch ex As Exception
            ' Errors are logged and swallowed, so the list may stay partly filled.
            LogError.Write(ex, "EditorSelectCustomTableAndField:PopulateCustomFields")
        End Try
    End Sub


    Private Sub lstCustomTables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)


        PopulateCustomFields()
    End Sub

    Private Sub lstFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, which keeps OK disabled.
        uiBtnOK.Enabled = lstFields.SelectedIndex <> -1

        PopulateTabPages()
    End Sub
    Private Sub PopulateTabPages()
        Try
            ' Cleared before the lookup, so a failed lookup leaves the page list empty rather than
            ' showing stale items.
            lstTabPages.Items.Clear()
            Dim field = CType(lstFields.SelectedItem, Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            Dim pickList = HostFramework.PickLists.GetPickList(field)

            If pickList IsNot Nothing Then
                For Each pli As Act.Framework.PickLists.PickListItem In pickList.Items
                    lstTabPages.Items.Add(pli)
                Next
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateTabPages")
        End Try

    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnOK.Click


    End Sub

    Private Sub EditorTabControlDropdown_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load


    End Sub
End Class
