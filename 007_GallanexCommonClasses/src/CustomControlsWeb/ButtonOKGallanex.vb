Imports System.Windows.Forms
Imports System.Web


Namespace CustomControlsWeb
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
Public Class ButtonOKGallanex
        Inherits ButtonGallanex

        Public Sub New()
            ' Fixed at 100 by 30 pixels. No ampersand: a web button would show it as plain text.
            Me.Text = "OK"
            Me.Width = 100
            Me.Height = 30
        End Sub


        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click

        End Sub
    End Class

End Namespace
