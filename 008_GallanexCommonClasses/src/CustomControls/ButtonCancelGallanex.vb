' Closes its form with a Cancel result; the constructor's DialogResult also gives a modally shown
' form that result.
Imports Gallanex.Common.Classes.CustomControls
Imports Act.UI
Imports Act.UI.Core
Imports Act.Shared.Collections
Namespace CustomControls
''' <summary>
''' Cancel button.
''' </summary>
''' <remarks></remarks>
<System.Drawing.ToolboxBitmapAttribute(GetType(System.Windows.Forms.Button))> _
Public Class ButtonCancelGallanex
    Inherits ButtonGallanex

    Public Sub New()

        UseVisualStyleBackColor = True
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Text = "Cancel"
        Me.Width = 100
        Me.Height = 30
    End Sub
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

        DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' FindForm returns Nothing when the button is not on a form, which makes this line throw.
        FindForm.Close()

    End Sub
End Class
End Namespace
