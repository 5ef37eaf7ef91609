' A user control that hosts a Janus GridEX grid of custom tables, along with host framework and
' application references set by its container. The constructor builds the designer components and
' then applies the shared default grid style. A right-click chooses one of two context menus
' depending on the grid area hit. A click on a column first records that column so menu commands
' can act on it.
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Public Class usrAttachedToCustomTable
#Region "Variables"
    ''' <summary>
    ''' Set only by a right-click on a column area. It keeps its last value after other clicks and
    ''' is Nothing until the first one.
    ''' </summary>
    Friend CurrentGridEXColumn As Janus.Windows.GridEX.GridEXColumn
#End Region
#Region "Parents"

    ''' <summary>
    ''' Hidden from the designer's property grid, so it must be assigned in code.
    ''' </summary>
    <Browsable(False)>
    Public Property HostFramework As Act.Framework.ActFramework
    Public Property HostApplication As Object

#End Region
#Region "Constructors"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Must follow InitializeComponent, since the grid control exists only after the designer
        ' code creates it.
        Call Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(Me.GridEX_CustomTables)
    End Sub


#End Region
#Region "GridEX"
    Public Sub GridEX_CustomTables_MouseDown(sender As Object, e As MouseEventArgs) Handles GridEX_CustomTables.MouseDown
        Dim Area As Janus.Windows.GridEX.GridArea
        ' Errors are logged and swallowed, so a failed hit test or menu display never reaches the
        ' caller.
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Area = GridEX_CustomTables.HitTest(e.X, e.Y)
                Select Case Area
                    Case Janus.Windows.GridEX.GridArea.Column
                        Me.CurrentGridEXColumn = GridEX_CustomTables.ColumnFromPoint(e.X, e.Y)
                        Me.UiContextMenu2Attach.Show(Me)
                    Case Else
                        ' Any non-column area, including empty space, gets the general menu, and
                        ' CurrentGridEXColumn is left unchanged.
                        Me.UiContextMenu1Attach.Show(Me)
                End Select
            Else
            End If
        Catch ex As Exception
            LogError.Write(ex, "GridEX_Contacts_MouseDown")
        End Try
    End Sub

#End Region
#Region "Commandbar"
    Private Sub UiCommandBarAttach_DockChanged(sender As Object, e As EventArgs) Handles UiCommandBarAttach.DockChanged
        Dim i As String = ""
    End Sub

    Private Sub UiCommandBarAttach_ParentChanged(sender As Object, e As EventArgs) Handles UiCommandBarAttach.ParentChanged
        Dim i As String = ""
    End Sub

    Private Sub UiCommandBarAttach_VisibleChanged(sender As Object, e As EventArgs) Handles UiCommandBarAttach.VisibleChanged
        Dim i As String = ""
    End Sub

    Private Sub UiCommandBarAttach_SizeChanged(sender As Object, e As EventArgs) Handles UiCommandBarAttach.SizeChanged
        Dim i As String = ""
    End Sub

    Private Sub UiCommandBarAttach_Paint(sender As Object, e As PaintEventArgs) Handles UiCommandBarAttach.Paint
        Dim i As String = ""
    End Sub

    Private Sub UiCommandBarAttach_MarginChanged(sender As Object, e As EventArgs) Handles UiCommandBarAttach.MarginChanged
        Dim i As String = ""
    End Sub

    Private Sub UiCommandBarAttach_DockStyleChanged(sender As Object, e As Janus.Windows.UI.CommandBars.DockStyleEventArgs) Handles UiCommandBarAttach.DockStyleChanged
        Dim i As String = ""
    End Sub

    Private Sub UiCommandBarAttach_ChangingDockStyle(sender As Object, e As Janus.Windows.UI.CommandBars.DockStyleCancelEventArgs) Handles UiCommandBarAttach.ChangingDockStyle
        Dim i As String = ""
    End Sub
#End Region
End Class
