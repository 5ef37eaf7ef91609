Imports System.ComponentModel
Imports System.Windows.Forms.Design

Namespace _EditorForms
    ''' <summary>
    ''' The picker the ACTSecurity property editor shows (myFormPropertyEditor; no folder holds it,
    ''' written from its caller): the users of the database, checked for those a field control is
    ''' shown to. The list's Text is the security string the entry forms test: the checked users'
    ''' contact IDs, each followed by ";".
    ''' </summary>
    Public Class frmSecurity
        Inherits System.Windows.Forms.Form

        Friend WithEvents cklstUserList As New SecurityList()
        Friend WithEvents btnOK As New Button()
        Friend WithEvents btnCancel As New Button()

        ''' <param name="value">The current security string ("id;id;...").</param>
        Public Sub New(ByVal svc As IWindowsFormsEditorService, ByVal context As ITypeDescriptorContext, ByVal value As Object)
            Me.Text = "Security"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.StartPosition = FormStartPosition.CenterParent
            Me.MinimizeBox = False
            Me.MaximizeBox = False
            Me.ClientSize = New Size(300, 300)
            cklstUserList.SetBounds(10, 10, 280, 240)
            cklstUserList.CheckOnClick = True
            btnOK.Text = "OK"
            btnOK.DialogResult = DialogResult.OK
            btnOK.SetBounds(120, 262, 80, 24)
            btnCancel.Text = "Cancel"
            btnCancel.DialogResult = DialogResult.Cancel
            btnCancel.SetBounds(210, 262, 80, 24)
            Me.AcceptButton = btnOK
            Me.CancelButton = btnCancel
            Me.Controls.AddRange(New Control() {cklstUserList, btnOK, btnCancel})

            Dim current As String = If(value Is Nothing, String.Empty, value.ToString)
            Try
                If CommonPlugin.ACTFM IsNot Nothing Then
                    For Each c As Act.Framework.Contacts.Contact In CommonPlugin.ACTFM.Contacts.GetContactsUsers(Nothing)
                        cklstUserList.Items.Add(New SecurityList.Entry(c.ID, c.FullName), current.Contains(c.ID.ToString & ";"))
                    Next
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "frmSecurity:New")
            End Try
        End Sub

        ''' <summary>A checked list whose Text is the checked entries' IDs, each followed by ";".</summary>
        Public Class SecurityList
            Inherits CheckedListBox

            Public Class Entry
                Public ReadOnly ID As Guid
                Public ReadOnly Name As String

                Public Sub New(ByVal id As Guid, ByVal name As String)
                    Me.ID = id
                    Me.Name = name
                End Sub

                Public Overrides Function ToString() As String
                    Return Name
                End Function
            End Class

            Public Overrides Property Text As String
                Get
                    Dim s As New System.Text.StringBuilder()
                    For Each e As Object In CheckedItems
                        If TypeOf e Is Entry Then s.Append(DirectCast(e, Entry).ID.ToString).Append(";")
                    Next
                    Return s.ToString
                End Get
                Set(value As String)
                    For i As Integer = 0 To Items.Count - 1
                        Dim e As Entry = TryCast(Items(i), Entry)
                        SetItemChecked(i, e IsNot Nothing AndAlso value IsNot Nothing AndAlso value.Contains(e.ID.ToString & ";"))
                    Next
                End Set
            End Property
        End Class
    End Class
End Namespace
