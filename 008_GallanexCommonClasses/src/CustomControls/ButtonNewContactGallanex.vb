' Opens frmNewContactValnotix as a modal dialog owned by the ACT! application window. It passes
' the hosting frmSubEntityItemEditGallanex and that form's host application and framework, and it
' reports any error in a message box.
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Utilities

Namespace CustomControls
    <ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
    Public Class ButtonNewContactGallanex
        Inherits ButtonGallanex

        Public Sub New()

            MyBase.New()

            Me.UseVisualStyleBackColor = True
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Text = "New Contact"
            Me.Width = 100
            Me.Height = 30

        End Sub

        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click

            Try
                ' The button must sit on a frmSubEntityItemEditGallanex. On any other form this
                ' line fails, and the message box shows the error.
                Dim mform As Gallanex.Common.Classes.frmSubEntityItemEditGallanex = Me.FindForm
                ' The new dialog receives the editing form itself, plus the host objects taken
                ' from that form rather than from this button.
                Dim newform As New Gallanex.Common.Classes.frmNewContactValnotix(mform, mform.HostApplication, mform.HostFramework)
                ' ShowDialog blocks until the dialog closes.
                newform.ShowDialog(mform.HostApplication)

            Catch ex As Exception
                MessageBox.Show("OpenAbout:" & ex.Message)
            End Try

        End Sub

    End Class
End Namespace
