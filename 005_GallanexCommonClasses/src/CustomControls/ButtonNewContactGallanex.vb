' Opens the contact editor for the record shown on the sub-entity edit form that contains this
' button. On click it takes the host application, framework, entity item, entity manager and
' binding source from that form and passes them to Contacts.ContactEdit. Any exception is caught
' and shown in a message box prefixed "OpenAbout:", so a failed open never leaves the handler.
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.UI.Core

Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.UI.ctKeys
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Impact
Imports Gallanex.Impact.frmXdockWithMailFoler
Imports Gallanex.UI.Designer

Namespace CustomControls
    <ToolboxBitmap(GetType(Button))>
    Public Class ButtonNewContactGallanex
        Inherits ButtonGallanex
        Public Sub New()

            '(* Enable Visual Styles *)
            Me.UseVisualStyleBackColor = True

            ' With DialogResult None, pressing the button does not close a modal edit form that
            ' contains it.
            Me.DialogResult = DialogResult.None

            '(* Set Defaults *)
            Me.Text = "New Contact"
            Me.Width = 100
            Me.Height = 30
        End Sub

        '(* Button Click Event *)
        Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
            Try
                ' The button works only on a frmSubEntityItemEditGallanex. On any other form, or
                ' with no form, this line throws and the message box below reports it.
                Dim parentForm As frmSubEntityItemEditGallanex = Me.FindForm()
                Dim bDisplaySelectionDialog As Boolean = True
                Dim selContactRecID As String = ""

                ' All context comes from the parent form, and nothing is kept on the button. The
                ' second argument is Nothing and the last flag is fixed at True.
                Contacts.ContactEdit(parentForm.HostApplication, parentForm.HostFramework, Nothing,
                                     parentForm.GetEntityItem, parentForm.GetEntityManager, parentForm.GetEntityBindingSource, True)

            Catch ex As Exception
                MessageBox.Show("OpenAbout:" & ex.Message)
            End Try

        End Sub
    End Class
End Namespace
