' A user control that shows custom tables in a Janus GridEX grid, given its default style once
' when built, with a toolbar whose visibility a property both applies and stores. A right-click
' picks a context menu by what it hits: on a column header it remembers that column and shows one
' menu, and anywhere else it shows the other.
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Public Class usrAttachedToCustomTable

    ''' <summary>
    ''' Set only by a right-click on a column header, and otherwise it keeps its last value.
    ''' </summary>
    Friend CurrentGridEXColumn As Janus.Windows.GridEX.GridEXColumn
    Private _toolBarVisible As Boolean = True

    <Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
    Public Property HostApplication() As Object

    Public Property toolBarVisible() As Boolean
        Get
            Return _toolBarVisible
        End Get
        Set(ByVal value As Boolean)
            ' The setter shows or hides the command bar before storing the flag, while the getter
            ' reads only the stored field.
            UiCommandBarAttach.Visible = value
            _toolBarVisible = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_CustomTables)
    End Sub

    Public Sub GridEX_CustomTables_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_CustomTables.MouseDown
        Try
            If e.Button = MouseButtons.Right Then
                Dim ga As Janus.Windows.GridEX.GridArea
                ga = GridEX_CustomTables.HitTest(e.X, e.Y)
                Select Case ga
                    Case Janus.Windows.GridEX.GridArea.ColumnHeader
                        CurrentGridEXColumn = GridEX_CustomTables.ColumnFromPoint(e.X, e.Y)
                        UiContextMenu2Attach.Show(Me)
                    Case Else
                        UiContextMenu1Attach.Show(Me)
                End Select
            Else
            End If
        Catch ex As Exception
            ' The error is logged and not rethrown, so a failed click leaves the control running.
            LogError.Write(ex, "GridEX_Contacts_MouseDown")
        End Try
    End Sub

End Class
