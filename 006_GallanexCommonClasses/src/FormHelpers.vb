' Docks, undocks and rolls up a form through late-bound calls on the sender, which must expose
' isDocked, Tempheight, Tempwidth, TempX and TempY. DockForm saves size and position there before
' shrinking to 90 by 140 at the screen's right edge; UnDockForm restores them.
Imports Gallanex.Common.Utilities

Public Class FormHelpers

    Public Shared Sub DockForm(sender As Object, e As EventArgs)
        Try
            If sender.isDocked = False Then
                sender.Tempheight = DirectCast(sender, Form).Height
                sender.Tempwidth = DirectCast(sender, Form).Width
                sender.TempX = DirectCast(sender, Form).Bounds.Location.X
                sender.TempY = DirectCast(sender, Form).Bounds.Location.Y
                sender.Opacity = 1
                sender.Width = 90
                sender.Height = 140
                sender.isDocked = True
                ' Subtracting the new width puts the form's right edge at the primary screen's
                ' right edge.
                sender.Location = New Drawing.Point(Screen.PrimaryScreen.Bounds.Width - sender.Width, sender.Location.Y)
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormHelpers:DockForm")
        End Try
    End Sub

    Public Shared Sub UnDockForm(sender As Object, e As EventArgs)
        Try
            If sender.isDocked = True Then
                sender.Opacity = 1
                sender.isDocked = False
                sender.Location = New Drawing.Point(sender.TempX, sender.TempY)
                sender.Width = sender.Tempwidth
                sender.Height = sender.Tempheight
            End If
        Catch ex As Exception
            LogError.Write(ex, "FormHelpers:UNDockForm")
        End Try
    End Sub


    Public Shared Sub RollUpForm(sender As Object, e As EventArgs)
        ' Height 30 means rolled up; unrolling restores 140 when docked, else the saved
        ' Tempheight.
        If sender.Height = 30 Then
            sender.Opacity = 1
            If sender.isDocked = True Then
                sender.Height = 140
            Else
                sender.Height = sender.Tempheight
            End If
        Else
            ' A docked form keeps Tempheight untouched so UnDockForm still restores the pre-dock
            ' height.
            If sender.isDocked = False Then
                sender.Tempheight = sender.Height
            End If
            sender.Opacity = 0.5
            sender.Height = 30
            sender.Refresh()
        End If
    End Sub

End Class
