Option Explicit On 
Option Strict On

Imports System.Drawing
Imports System.Windows.Forms

Namespace CustomControls
<ToolboxBitmap(GetType(ListBox))> _
Public Class ListBoxCustom
    Inherits ListBox
    
    Friend WithEvents TimerKeyPress As Timer
    Private m_SearchString As String

    Public Sub New()
        MyBase.New()

        m_SearchString = String.Empty

    End Sub

    Private Sub TimerKeyPress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerKeyPress.Tick

        TimerKeyPress.Enabled = False
        m_SearchString = String.Empty

    End Sub

    Private Sub lbVisible_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            If TimerKeyPress Is Nothing Then TimerKeyPress = New Timer

            TimerKeyPress.Interval = 750
            TimerKeyPress.Enabled = True

            m_SearchString = m_SearchString & e.KeyChar

            Dim sList As Integer = FindString(m_SearchString)

            If Not (sList = -1) Then
                SelectedIndex = sList
                SetSelected(sList, True)
            End If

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
