' Hosts a Janus GridEX grid alongside a filter editor panel and a graph panel, and keeps the host
' application, framework and generic view passed to the constructor. The filter panel resizes to
' follow the filter editor's height. In multi-select mode, a left click on an unselected row adds
' that row to a selection of several rows.
Imports Act.Framework
Imports Act.UI

Public Class usrGridExSubEntity

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private usrViewGeneric As usrViewGeneric

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal usrViewGeneric As usrViewGeneric)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.usrViewGeneric = usrViewGeneric

        ' This must run after InitializeComponent, which creates uiPanelGraph, so the graph panel
        ' starts out closed.
        Me.uiPanelGraph.Closed = True
    End Sub

    Private Sub FxxxilterEditor1_ClientSizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FilterEditor1.FilterConditionChanged

    End Sub

    Private Sub FilterEditor1_ClientSizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FilterEditor1.ClientSizeChanged

        ' Any failure, such as a sender that is not a FilterEditor, is caught and ignored, so a
        ' resize leaves the panel as it was.
        Try
            Dim FilterEditorConditions As Janus.Windows.FilterEditor.FilterEditor = CType(sender, Janus.Windows.FilterEditor.FilterEditor)

            ' Docking the editor to the top keeps it at the panel's top edge, and the panel is
            ' then sized to the editor's height plus 8.
            FilterEditorConditions.Dock = DockStyle.Top
            'add height to container
            uiPanelFilter.ClientSize = New Drawing.Size(FilterEditorConditions.ClientSize.Width, FilterEditorConditions.ClientSize.Height + 8)
        Catch ex As System.Exception
        End Try

    End Sub

    Private Sub GridEXSubEntity_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEXSubEntity.MouseDown

        If Me.GridEXSubEntity.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection Then

            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                'dont change item selection when right button is clicked
                Dim grid As Janus.Windows.GridEX.GridEX = CType(sender, Janus.Windows.GridEX.GridEX)
                ' Integer holds every row position the grid can return.
                Dim position As Integer = grid.RowPositionFromPoint(e.X, e.Y)

                If position >= 0 Then
                    'only do it if a row was clicked
                    'apply to item if click happened on an already selected item
                    Dim addSelection As Boolean = True
                    ' If the clicked position is already selected, the click adds nothing.
                    For Each item As Janus.Windows.GridEX.GridEXSelectedItem In Me.GridEXSubEntity.SelectedItems
                        If item.Position = position Then
                            addSelection = False
                        End If
                    Next
                    ' For example, with rows 1 and 3 selected, clicking row 5 adds it and three
                    ' rows are selected. With only one row selected, this code adds nothing.
                    If addSelection = True And Me.GridEXSubEntity.SelectedItems.Count > 1 Then
                        Me.GridEXSubEntity.SelectedItems.Add(CInt(position))
                    End If
                End If
            End If
        End If
    End Sub

End Class
