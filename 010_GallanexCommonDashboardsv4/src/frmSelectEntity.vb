' Fills a list box with the names of the host framework's custom sub-entities and returns the
' chosen name, with the OK button enabled only while an item is selected.
Imports Act.Framework
Imports Act.Framework.CustomEntities

Public Class frmSelectEntity
    Private HostFramework As ActFramework

    ''' <summary>
    ''' Read only after a selection; with none, SelectedItem is Nothing and ToString cannot be
    ''' called.
    ''' </summary>
    Public ReadOnly Property GetEntity() As String
        Get
            Return ListBox1.SelectedItem.ToString
        End Get
    End Property

    Public Sub New(ByVal HostFramework As ActFramework)
        InitializeComponent()
        Me.HostFramework = HostFramework
    End Sub

    Private Sub frmSelectEntity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim customEntities() As CustomEntityDescriptor = HostFramework.CustomEntities.GetCustomSubEntities

        For Each customEntity As CustomEntityDescriptor In customEntities
            ListBox1.Items.Add(customEntity.Name)
        Next
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' SelectedIndex is -1 when no item is selected.
        uiBtnOK.Enabled = ListBox1.SelectedIndex <> -1
    End Sub

End Class
