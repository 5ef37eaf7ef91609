' A dialog that lets the user split a set of contacts between a To list and a CC list and then
' start an email addressed to them. Two private lists hold the split, and the list boxes are only
' a view of them. Every move, whether by double-click or by the move buttons, edits those lists
' and then calls PopulateLists to rebuild both boxes. On Create, each contact's business email is
' read and joined with semicolons, then passed to Email.CreateEmailviaOutLook.
Imports System.Drawing.Printing
Imports Gallanex.Common.Classes
Imports Act.UI
Imports Act.Shared
Imports Act.Framework
Imports Janus.Windows.GridEX
Imports Act.Framework.Contacts
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.Data
Imports Gallanex.Common.Classes.Utilities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views.Common
Imports Timer = System.Timers.Timer
Imports Act.Database.SQL
Imports Gallanex.Common.Utilities.Logging
Imports Act.Shared.Collections
Imports Gallanex.Common.Views

Public Class frmSendEmail
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework

    ''' <summary>
    ''' These lists decide who is in To and who is in CC, so any change must edit them and then call
    ''' PopulateLists, or the boxes will show stale entries.
    ''' </summary>
    Dim toContacts As New List(Of Contact)
    Dim ccContacts As New List(Of Contact)

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal toContacts As ContactList, ByVal ccContacts As ContactList)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        ' MultiSimple lets each click toggle an item, so several contacts can be picked for the
        ' move buttons or with Ctrl+A.
        lstCC.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        lstTo.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple

        Try
            For Each ct As Contact In ccContacts
                Me.ccContacts.Add(ct)
            Next
            ' A contact passed in both lists ends up only in To, because it is added here and
            ' removed from CC; if CC held it twice, Remove drops only one copy.
            For Each ct As Contact In toContacts
                Me.toContacts.Add(ct)
                Me.ccContacts.Remove(ct)
            Next
            PopulateLists()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub PopulateLists()
        Try
            ' Both boxes are cleared first, so this can run after every move without duplicating
            ' entries.
            lstTo.Items.Clear()
            lstCC.Items.Clear()
            For Each ct As Contact In toContacts
                lstTo.Items.Add(ct)
            Next
            For Each ct As Contact In ccContacts
                lstCC.Items.Add(ct)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnCreate_Click(sender As System.Object, e As System.EventArgs) Handles btnCreate.Click
        Dim temp As Boolean = True
        Dim frAddress As String = ""
        Dim cc As String = ""
        ' If no field has this name, no email is built and the user is only shown a message.
        Dim emailField As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL", True)
        If emailField IsNot Nothing Then
            For Each ct As Contact In toContacts
                If emailField.GetValue(ct) IsNot Nothing Then
                    ' A contact whose value is Nothing is skipped, and a semicolon is added only
                    ' once the string is non-empty; for example, values a@x and b@y give
                    ' "a@x;b@y".
                    frAddress = frAddress + (IIf(frAddress = "", "", ";")) + emailField.GetValue(ct)
                End If
            Next

            For Each ct As Contact In ccContacts
                If emailField.GetValue(ct) IsNot Nothing Then
                    cc = cc + (IIf(cc = "", "", ";")) + emailField.GetValue(ct)
                End If
            Next


            ' Either string can be empty if no contact in that list has a value.
            Email.CreateEmailviaOutLook(frAddress, cc)
        Else
            MessageBox.Show("There are no field nameed 'TBL_CONTACT.BUSINESS_EMAIL'.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Despite its name, this handles DoubleClick and moves the selected To contact into CC; only
    ''' SelectedItem moves, even when several items are selected.
    ''' </summary>
    Private Sub lstTo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTo.DoubleClick
        Dim ct As Contact = lstTo.SelectedItem

        If ct IsNot Nothing Then
            toContacts.Remove(ct)
            ccContacts.Add(ct)
        End If

        PopulateLists()
    End Sub

    Private Sub lstCC_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstCC.DoubleClick
        Dim ct As Contact = lstCC.SelectedItem

        If ct IsNot Nothing Then
            toContacts.Add(ct)
            ccContacts.Remove(ct)
        End If

        PopulateLists()
    End Sub

    Private Sub btnMoveUp_Click(sender As Object, e As EventArgs) Handles btnMoveUp.Click
        ' The loop changes only the backing lists and leaves the boxes untouched, so the
        ' SelectedItems collection being walked does not change until PopulateLists runs after the
        ' loop.
        For Each ct As Contact In lstCC.SelectedItems
            If ct IsNot Nothing Then
                toContacts.Add(ct)
                ccContacts.Remove(ct)
            End If
        Next

        PopulateLists()
    End Sub
    Private Sub btnMoveDown_Click(sender As Object, e As EventArgs) Handles btnMoveDown.Click
        ' Mirrors btnMoveUp, moving every selected To contact into CC before the boxes are
        ' rebuilt.
        For Each ct As Contact In lstTo.SelectedItems
            If ct IsNot Nothing Then
                toContacts.Remove(ct)
                ccContacts.Add(ct)
            End If
        Next

        PopulateLists()
    End Sub

    Private Sub ListBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles lstCC.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.A Then
            For i As Integer = 0 To lstCC.Items.Count - 1
                lstCC.SetSelected(i, True)
            Next
            ' Suppressing the key press stops the A from also reaching the box's own key handling
            ' once all items are selected.
            e.SuppressKeyPress = True
        End If
    End Sub
    Private Sub lstTo_KeyDown(sender As Object, e As KeyEventArgs) Handles lstTo.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.A Then
            For i As Integer = 0 To lstTo.Items.Count - 1
                lstTo.SetSelected(i, True)
            Next
            e.SuppressKeyPress = True
        End If
    End Sub

End Class
