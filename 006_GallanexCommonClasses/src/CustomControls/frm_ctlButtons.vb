' Defines preconfigured buttons derived from ButtonGallanex. Each constructor sets a caption, a
' 120 by 30 size and a DialogResult, and each button does its work in its own Click handler. Some
' constructors attach HostApplication and HostFramework from ActApplication.Instance; the others
' depend on ButtonGallanex to provide them. The Save, OK and Cancel buttons close whatever form
' FindForm returns, and Save and OK first save when that form is one of the sub-entity edit forms.
' Open Designer either hands off to the containing edit form or picks an entity table from the
' host's current view name.
Imports System.ComponentModel
Imports Act.UI
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes.Utilities
Imports Gallanex.Common.Classes.Common
Imports Gallanex.Common.Classes.FormHelper
Imports Gallanex.Common.Classes.DAL
Imports Gallanex.Common.Classes.CustomControls

Namespace CustomControls
Public Class ButtonAdjustForm : Inherits ButtonGallanex

    ''' <summary>
    ''' The host is attached only when ActApplication.Instance exists; otherwise HostApplication
    ''' keeps whatever ButtonGallanex gives it, and that value is passed to the wizard on click.
    ''' </summary>
    Public Sub New()
        DialogResult = DialogResult.None
        ButtonText = "Adjust"
        Width = 120
        Height = 30

        If ActApplication.Instance IsNot Nothing Then
            HostApplication = ActApplication.Instance
            HostFramework = ActApplication.Instance.ActFramework
        End If
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        ' Show is modeless, so the handler returns at once and each click opens a separate wizard.
        Dim frmAdjust As New wzdAdjustForm(HostApplication)
        frmAdjust.Show()
    End Sub
End Class

Public Class ButtonSendEmail : Inherits ButtonGallanex

    Public Sub New()
        DialogResult = DialogResult.None
        ButtonText = "Email"
        Width = 120
        Height = 30
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        Dim c As Act.Framework.Contacts.Contact = Nothing
        ' The contact is read when the button is clicked, not when it is built, so it follows
        ' whatever record the host currently shows.
        c = HostApplication.ApplicationState.CurrentContact

        ' The single contact is wrapped in a contact list because the email manager call takes a
        ' list.
        HostApplication.UIEmailManager.CreateEmailForContactList(
            HostFramework.Contacts.GetContactAsContactList(c))

    End Sub
End Class

Public Class ButtonDirections : Inherits ButtonGallanex

    Public Sub New()
        DialogResult = DialogResult.None
        ButtonText = "Direction"
        Width = 120
        Height = 30
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click

    End Sub
End Class

Public Class ButtonOpenDesigner : Inherits ButtonGallanex

    Public Sub New()
        DialogResult = DialogResult.None
        ButtonText = "Open Designer"
        Width = 120
        Height = 30
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        Try

            ' The form checks run in order and each match returns, so the view-based branch runs
            ' only when the button sits on none of the three edit forms. The Products and
            ' SmartNotes forms return without opening anything.
            If TypeOf FindForm() Is frmSubEntityItemEditGallanex Then
                Dim frm As frmSubEntityItemEditGallanex = DirectCast(FindForm(), frmSubEntityItemEditGallanex)
                frm.OpenImpactDesigner()
                Return
            End If

            If TypeOf FindForm() Is frmSubEntityItemEditGallanexProducts Then
                Return
            End If

            If TypeOf FindForm() Is frmSubEntityItemEditSmartNotes Then
                Return
            End If

            ' The view name chooses the table. Both the contact detail and contact list views map
            ' to the contact table. Calendar, task and any unlisted view do nothing.
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView", "Act.UI.IContactListView"
                    ACTAPPFunctions.OpenImpactDesigner(HostApplication, ACTData.ACTTableName.TBL_CONTACT)
                Case "Act.UI.ICompanyDetailView"
                    ACTAPPFunctions.OpenImpactDesigner(HostApplication, ACTData.ACTTableName.TBL_COMPANY)

                Case "Act.UI.IGroupDetailView"
                    ACTAPPFunctions.OpenImpactDesigner(HostApplication, ACTData.ACTTableName.TBL_GROUP)

                Case "Act.UI.IOpportunityDetailView"
                    ACTAPPFunctions.OpenImpactDesigner(HostApplication, ACTData.ACTTableName.TBL_OPPORTUNITY)

                Case "Act.UI.ICalendarView"

                Case "Act.UI.ITaskView"


            End Select


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class

Public Class ButtonSaveGallanex : Inherits ButtonGallanex

    Public Sub New()
        DialogResult = DialogResult.OK
        ButtonText = "&Save"
        Width = 120
        Height = 30
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        ' The button's DialogResult is reset to None on every click, unlike ButtonOKGallanex,
        ' which keeps OK.
        DialogResult = DialogResult.None

        ' These are separate If blocks, so a form that is neither edit type is closed without any
        ' save call.
        If TypeOf FindForm() Is frmSubEntityItemEditGallanex Then
            Dim frm As frmSubEntityItemEditGallanex = DirectCast(FindForm(), frmSubEntityItemEditGallanex)
            frm.SaveChanges(True)
        End If

        If TypeOf FindForm() Is frmSubEntityItemEditGallanexProducts Then
            Dim frm As frmSubEntityItemEditGallanexProducts = DirectCast(FindForm(), frmSubEntityItemEditGallanexProducts)
            frm.SaveChanges(True)
        End If

        If TypeOf FindForm() Is frmSubEntityItemEditSmartNotes Then
        End If

        ' The containing form is closed only after any save has returned.
        FindForm().Close()
    End Sub
End Class

Public Class ButtonOKGallanex : Inherits ButtonGallanex

    Public Sub New()
        DialogResult = DialogResult.OK
        ButtonText = "&OK"
        Width = 120
        Height = 30

        If ActApplication.Instance IsNot Nothing Then
            HostApplication = ActApplication.Instance
            HostFramework = ActApplication.Instance.ActFramework
        End If
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        ' OK is set again on every click, and then the same save-then-close sequence as Save runs.
        DialogResult = DialogResult.OK

        If TypeOf FindForm() Is frmSubEntityItemEditGallanex Then
            Dim frm As frmSubEntityItemEditGallanex = DirectCast(FindForm(), frmSubEntityItemEditGallanex)
            frm.SaveChanges(True)
        End If

        If TypeOf FindForm() Is frmSubEntityItemEditGallanexProducts Then
            Dim frm As frmSubEntityItemEditGallanexProducts = DirectCast(FindForm(), frmSubEntityItemEditGallanexProducts)
            frm.SaveChanges(True)
        End If

        If TypeOf FindForm() Is frmSubEntityItemEditSmartNotes Then
        End If

        FindForm().Close()
    End Sub
End Class

Public Class ButtonCancelGallanex : Inherits ButtonGallanex

    Public Sub New()
        DialogResult = DialogResult.Cancel
        ButtonText = "Cancel"
        Width = 120
        Height = 30

        If ActApplication.Instance IsNot Nothing Then
            HostApplication = ActApplication.Instance
            HostFramework = ActApplication.Instance.ActFramework
        End If
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        ' Cancel closes the form without calling any save method.
        DialogResult = DialogResult.Cancel
        FindForm().Close()
    End Sub
End Class
End Namespace
