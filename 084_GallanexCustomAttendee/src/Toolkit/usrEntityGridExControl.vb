Imports Gallanex.Common.Classes
Imports Janus.Windows.UI.CommandBars

Namespace Global.Gallanex.UI.Toolkit

    ''' <summary>
    ''' The toolkit's grid of a custom entity's items, shown as a view or as a record's tab (no folder
    ''' holds it; written from Attendee's calls): the items in a grid under a toolbar that plug-ins add
    ''' buttons to. When it loads it tells UIToolkitManager (CustomTabLoaded or CustomViewLoaded); a
    ''' toolbar click is told to every subscriber of EventCommandClick.
    ''' </summary>
    Public Class usrEntityGridExControl
        Inherits UserControl

        Public Delegate Sub EventHandlerCommand(ByVal sender As Object, ByVal e As CommandEventArgs, ByVal usrEntityGridExControl As usrEntityGridExControl, ByVal canceled As Boolean)
        Public Delegate Sub EventHandlerEntity(ByVal sender As Object, ByVal e As CustomEntityItemEventArgs)

        Public Shared Event EventCommandClick As EventHandlerCommand
        Public Shared Event EventBeforeEdit As EventHandlerEntity

        Private ReadOnly _EntityName As String
        Private ReadOnly _ViewURN As String
        Private ReadOnly _IsTab As Boolean

        Friend WithEvents UiCommandBar1 As New UICommandBar With {.Name = "UiCommandBar1", .Dock = DockStyle.Top}
        Friend WithEvents GridItems As New DataGridView With {.Name = "GridItems", .Dock = DockStyle.Fill, .ReadOnly = True}

        ''' <param name="Items">The entity's items the grid shows (a list of its records).</param>
        ''' <param name="IsTab">True for a record's tab, False for a view of its own.</param>
        Public Sub New(ByVal ViewURN As String, ByVal EntityName As String, ByVal Items As Object, ByVal IsTab As Boolean)
            _ViewURN = ViewURN
            _EntityName = EntityName
            _IsTab = IsTab
            Controls.Add(GridItems)
            Controls.Add(UiCommandBar1)
            GridItems.DataSource = Items
        End Sub

        Public ReadOnly Property EntityName() As String
            Get
                Return _EntityName
            End Get
        End Property

        ''' <summary>Adds a button to the toolbar; a click raises EventCommandClick with its key.</summary>
        Public Sub AddToolBarItem(ByVal Key As String, ByVal Text As String, ByVal Icon As System.Drawing.Icon)
            Dim Command As New UICommand(Key, Text)
            If Icon IsNot Nothing Then Command.Image = Icon.ToBitmap()
            UiCommandBar1.Commands.Add(Command)
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            If _IsTab Then
                UIToolkitManager.RaiseCustomTabLoaded(Me, New CustomViewEventArgs(_ViewURN, _EntityName))
            Else
                UIToolkitManager.RaiseCustomViewLoaded(Me, New CustomViewEventArgs(_ViewURN, _EntityName))
            End If
        End Sub

        Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As CommandEventArgs) Handles UiCommandBar1.CommandClick
            RaiseEvent EventCommandClick(sender, e, Me, False)
        End Sub

    End Class

End Namespace
