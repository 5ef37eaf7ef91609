Imports Act.UI

' Handlers of usrViewGeneric that its files attach and no folder holds (written): ACT!'s Sort menu item while the
' view shows, and the sub-entity editor's layout change.
Partial Public Class usrViewGeneric

    ''' <summary>
    ''' ACT!'s Edit > Sort menu item: the view's own sort dialog, where the view shows.
    ''' </summary>
    Private Sub ACTMenuSortEventHandler(ByVal sender As Object, ByVal e As EventArgs)
        If Me.Visible AndAlso Me.Parent IsNot Nothing AndAlso Me.Parent.Visible Then OpenSort()
    End Sub

    ''' <summary>
    ''' The earlier handler of ACT!'s Sort menu item (only detached now): the view's sort dialog, as ACTMenuSortEventHandler.
    ''' </summary>
    Private Sub ACTFilter(ByVal sender As Object, ByVal e As EventArgs)
        ACTMenuSortEventHandler(sender, e)
    End Sub

    ''' <summary>
    ''' The sub-entity editor rebuilt its controls for the layout the user chose: it is laid out over its panel again.
    ''' </summary>
    Private Sub UsrSubEntityItemEditGallanex_LayoutChangedByUser(ByVal sender As Object, ByVal e As EventArgs)
        If usrSubEntityItemEditGallanex Is Nothing Then Exit Sub
        usrSubEntityItemEditGallanex.Dock = DockStyle.Fill
        usrSubEntityItemEditGallanex.BringToFront()
    End Sub

    ''' <summary>
    ''' The grid's sort as ACT! sort criteria, by which 024's UpdateSortOrderACT sorts the host's list (025's
    ''' GetSortCriteriaFromGridEx makes them).
    ''' </summary>
    Private ReadOnly Property SortCriteriaACT() As Act.Shared.Collections.SortCriteria()
        Get
            Return GetSortCriteriaFromGridEx()
        End Get
    End Property

End Class

''' <summary>
''' The activity types a view falls back to (written: the views name it, no folder declares it); the values are the
''' positions of ACT!'s standard types (Call, Meeting, To-do), which GetActivityType takes.
''' </summary>
Public Enum DefaultActivityTypes As Integer
    [Call] = 0
    Meeting = 1
    ToDo = 2
End Enum
