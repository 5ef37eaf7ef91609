' A ButtonGallanex subclass whose constructor sets its caption to Cancel and fixes its size; it
' adds no other state or behaviour of its own.
Imports System.Windows.Forms
Imports System.Web


Namespace CustomControlsWeb
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
Public Class ButtonCancelGallanex
        Inherits ButtonGallanex

        Public Sub New()
            ' Fixed at 100 by 30 pixels, the same size as ButtonOKGallanex.
            Me.Text = "Cancel"
            Me.Width = 100
            Me.Height = 30
        End Sub


        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click

        End Sub
    End Class


End Namespace
