' Event handlers that shrink a form to a small panel at the primary screen's right edge, restore
' it, or roll it up to a faded strip. They share late-bound sender members, where DockForm saves
' the bounds that the other two restore.
Imports System
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Act.UI.Core
Imports System.Drawing

Public Class FormHelpers

    Public Shared Sub DockForm(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Bounds are saved only when undocked, so a repeat dock can't overwrite them with
            ' 90x140.
            If sender.isDocked = False Then
                sender.Tempheight = CType(sender, Form).Height
                sender.Tempwidth = CType(sender, Form).Width
                sender.TempX = CType(sender, Form).Bounds.Location.X
                sender.TempY = CType(sender, Form).Bounds.Location.Y
                sender.Opacity = 1
                sender.Width = 90
                sender.Height = 140
                sender.isDocked = True
                ' On a 1920-pixel-wide screen, X becomes 1830 and Y is kept.
                sender.Location = New Point(Screen.PrimaryScreen.Bounds.Width - sender.Width, sender.Location.Y)

            End If

        Catch ex As Exception
            LogError.Write(ex, "FormHelpers:DockForm")
        End Try

    End Sub

    Public Shared Sub UnDockForm(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender.isDocked = True Then
                sender.Opacity = 1
                sender.isDocked = False
                sender.Location = New Point(sender.TempX, sender.TempY)
                sender.Width = sender.Tempwidth
                sender.Height = sender.Tempheight
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormHelpers:UNDockForm")
        End Try
    End Sub

    Public Shared Sub RollUpForm(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A height of exactly 30 marks the rolled-up state.
        If sender.Height = 30 Then
            sender.Opacity = 1
            If sender.isDocked = True Then
                sender.Height = 140
            Else
                sender.Height = sender.Tempheight
            End If
        Else
            ' While docked, Tempheight still holds the pre-dock height that UnDockForm needs, so
            ' it is kept.
            If sender.isDocked = False Then
                sender.Tempheight = sender.Height
            End If
            sender.Opacity = 0.5
            sender.Height = 30
            sender.Refresh()
        End If
    End Sub

End Class
