' Lets the user drag pbPulldown to move SplitContainer1's splitter, and double-click to swap the
' container between horizontal and vertical layout. A left-button MouseDown sets m_Moving and
' shows a split cursor that matches the orientation. While m_Moving is set, MouseMove shifts
' SplitterDistance by the pointer's offset, and MouseUp clears the flag and restores the default
' cursor.
Imports System.Drawing.Drawing2D

Public Class Form1
    Private Sub SplitContainer1_DoubleClick(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles SplitContainer1.DoubleClick, pbPulldown.DoubleClick
        If SplitContainer1.Orientation = Orientation.Horizontal Then
            SplitContainer1.Orientation = Orientation.Vertical
            If SplitContainer1.SplitterDistance > 0 Then
            End If
        Else
            SplitContainer1.Orientation = Orientation.Horizontal
        End If
    End Sub
    ''' <summary>
    ''' True only between a left-button MouseDown and the next MouseUp on pbPulldown; MouseMove
    ''' ignores movement otherwise.
    ''' </summary>
    Dim m_Moving As Boolean

    Private Sub pbPulldown_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbPulldown.MouseMove
        If m_Moving Then

            If SplitContainer1.Orientation = Orientation.Horizontal Then

                ' e.Location is relative to pbPulldown, so adding the current SplitterDistance
                ' shifts the splitter by the pointer's offset; the test is false only when that
                ' offset is zero. Example: a distance of 120 with Y = -15 moves the splitter to
                ' 105.
                If SplitContainer1.SplitterDistance <> e.Location.Y + SplitContainer1.SplitterDistance Then
                    ' A pointer above the container's top pins the splitter at 0, which Panel1MinSize of 0
                    ' permits.
                    If e.Location.Y + SplitContainer1.SplitterDistance < 0 Then
                        SplitContainer1.SplitterDistance = 0
                    Else
                        SplitContainer1.SplitterDistance = e.Location.Y + SplitContainer1.SplitterDistance
                    End If
                End If
            Else
                ' The same rule on the X axis when the container is vertical, including the clamp
                ' at 0.
                If SplitContainer1.SplitterDistance <> e.Location.X + SplitContainer1.SplitterDistance Then
                    If e.Location.X + SplitContainer1.SplitterDistance < 0 Then
                        SplitContainer1.SplitterDistance = 0
                    Else
                        SplitContainer1.SplitterDistance = e.Location.X + SplitContainer1.SplitterDistance
                    End If
                End If
            End If


        End If
    End Sub

    Private Sub pbPulldown_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbPulldown.MouseUp
        m_Moving = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbPulldown.MouseLeave
    End Sub

    Private Sub pbPulldown_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbPulldown.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If SplitContainer1.Orientation = Orientation.Horizontal Then
                ' HSplit for a horizontal layout, where the drag runs up and down; VSplit for
                ' vertical.
                Me.Cursor = Cursors.HSplit
            Else
                Me.Cursor = Cursors.VSplit
            End If
            m_Moving = True
        End If


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub
End Class
