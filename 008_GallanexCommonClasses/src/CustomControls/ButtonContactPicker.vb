Imports System.Windows.Forms

Namespace CustomControls

    ''' <summary>
    ''' Written from its caller (CustomSubEntity.9's contact picker, which adds it to ACT!'s contact picker
    ''' dialog): no folder holds it. Opens the new-contact form (Contacts.ContactNew).
    ''' </summary>
    Public Class ButtonContactNewGallanex
        Inherits Button

        Public Sub New()
            Name = "btnNewContacts"
            Text = "New Contact"
            Width = 100
        End Sub

        Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
            MyBase.OnClick(e)
            Try
                Contacts.ContactNew(CommonPlugin.ACTAPP, CommonPlugin.ACTFM)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "ButtonContactNewGallanex")
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Written from its caller (CustomSubEntity.9's contact picker): no folder holds it. Opens the edit form
    ''' of the first contact ticked in the picker dialog it is given (contactPickerDialog).
    ''' </summary>
    Public Class ButtonContactEditGallanex
        Inherits Button

        ''' <summary>The ACT! contact picker dialog whose ticked contact is edited.</summary>
        Public Property contactPickerDialog As Object

        Public Sub New()
            Name = "btnEditContacts"
            Text = "Edit Contact"
            Width = 100
        End Sub

        Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
            MyBase.OnClick(e)
            Try
                Dim picker As Act.UI.Contacts.ContactPickerDialog = TryCast(contactPickerDialog, Act.UI.Contacts.ContactPickerDialog)
                If picker Is Nothing Then Exit Sub
                Dim chosen As Act.Framework.Contacts.ContactList = picker.SelectedContacts
                If chosen.Count = 0 Then
                    MessageBox.Show("Tick the contact to edit.", "Edit Contact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Contacts.ContactEdit(CommonPlugin.ACTAPP, CommonPlugin.ACTFM, chosen, chosen(0))
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "ButtonContactEditGallanex")
            End Try
        End Sub

    End Class

End Namespace
