' Closes its form with an OK result, first telling any of the three known edit forms to save its
' changes.
Imports Gallanex.Common.Classes.CustomControls
Imports Act.UI
Imports Act.UI.Core
Imports Act.Shared.Collections
Namespace CustomControls
''' <summary>
''' OK button.
''' </summary>
''' <remarks></remarks>
<System.Drawing.ToolboxBitmapAttribute(GetType(System.Windows.Forms.Button))> _
Public Class ButtonOKGallanex
    Inherits ButtonGallanex


    Public Sub New()

        UseVisualStyleBackColor = True
        DialogResult = System.Windows.Forms.DialogResult.OK
        ' The ampersand makes O the access key, so Alt+O presses the button.
        Text = "&OK"
        Me.Width = 100
        Me.Height = 30
    End Sub
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

        DialogResult = System.Windows.Forms.DialogResult.OK
        If TypeOf (Me.FindForm) Is frmSubEntityItemEditGallanex Then
            ' Saving comes before Close, while the form is still open; if SaveChanges throws,
            ' Close is never reached and the form stays open.
            CType(Me.FindForm, frmSubEntityItemEditGallanex).SaveChanges(True)
        End If

        If TypeOf (Me.FindForm) Is frmSubEntityItemEditGallanexProducts Then
          CType(Me.FindForm, frmSubEntityItemEditGallanexProducts).SaveChanges(True)
        End If

        If TypeOf (Me.FindForm) Is frmSubEntityItemEditSmartNotes Then
            CType(Me.FindForm, frmSubEntityItemEditSmartNotes).SaveChanges(True)
        End If
        FindForm.Close()

    End Sub
End Class
End Namespace
