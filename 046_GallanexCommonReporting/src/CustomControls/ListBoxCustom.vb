' Gives the list box typeahead search: each key press appends its character to a buffer and
' selects the first item whose text starts with that buffer. A 750 ms timer then clears the
' buffer, so a pause in typing starts a new search.
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports System.Drawing

Namespace CustomControls
    <ToolboxBitmap(GetType(ListBox))> _
    Public Class ListBoxCustom
        Inherits System.Windows.Forms.ListBox

        Friend WithEvents TimerKeyPress As Timer
        Dim m_SearchString As String = String.Empty

        Private Sub TimerKeyPress_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerKeyPress.Tick
            TimerKeyPress.Enabled = False
            m_SearchString = String.Empty
        End Sub

        Private Sub lbVisible_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
            Try
                ' The timer is created on the first key press; because the field is WithEvents,
                ' assigning it hooks up the Tick handler.
                If TimerKeyPress Is Nothing Then TimerKeyPress = New Timer
                TimerKeyPress.Interval = 750
                TimerKeyPress.Enabled = True
                m_SearchString = m_SearchString + e.KeyChar

                ' Typing "s" then "m" before the timer fires searches for "sm"; FindString gives
                ' -1 when nothing matches, leaving the selection as it was.
                Dim index As Integer = FindString(m_SearchString)
                If index <> -1 Then
                    SelectedIndex = index
                    SetSelected(index, True)
                End If
                ' Marking the key handled keeps the list box's own single-character search from
                ' replacing this selection.
                e.Handled = True
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Private Sub Me_Changed() Handles Me.SelectedIndexChanged
            Try
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

    End Class

End Namespace
