' Hosts a Janus GridEX of custom tables, styles it at construction, and keeps the Act application
' and framework that the caller assigns. A right-click on a column header stores that column in
' CurrentGridEXColumn and opens the header menu, while a right-click anywhere else opens the
' general menu.
Imports Janus.Windows.GridEX
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Public Class usrAttachedToCustomTable
    ''' <summary>
    ''' Holds the last header that was right-clicked, because clicks elsewhere never reset it.
    ''' </summary>
    Friend CurrentGridEXColumn As GridEXColumn
    Private _HostApplication As Act.UI.ActApplication
    Private _HostFramework As Act.Framework.ActFramework

#Region "New"
    ''' <summary>
    ''' Browsable(False) hides this property from the designer's property grid.
    ''' </summary>
    <Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property

    Public Property HostApplication() As Act.UI.ActApplication
        Get
            Return _HostApplication
        End Get
        Set(ByVal value As Act.UI.ActApplication)
            _HostApplication = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This must follow InitializeComponent, because that call creates the grid being styled.
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEX_CustomTables)

        'Set The Filter Row txt
        GridEX_CustomTables.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterRowValueSelectorEmptyText) = "Enter lookup text on this line, then hit the 'Enter' key"

    End Sub
#End Region


    Public Sub GridEX_CustomTables_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridEX_CustomTables.MouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then

                ' The grid area under the pointer decides which menu opens.
                Select Case GridEX_CustomTables.HitTest(e.X, e.Y)
                    Case GridArea.ColumnHeader
                        CurrentGridEXColumn = GridEX_CustomTables.ColumnFromPoint(e.X, e.Y)
                        UiContextMenu2.Show(Me) 'HeaderContextMenu
                    Case Else
                        UiContextMenu1.Show(Me)
                End Select

            End If

        Catch ex As Exception
            ' The error is logged and swallowed, so a failed click never leaves the event handler.
            LogError.Write(ex, "GridEX_Contacts_MouseDown")
        End Try
    End Sub

End Class
