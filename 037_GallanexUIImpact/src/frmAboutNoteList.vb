' frmAboutNoteList: no folder holds this form. ImpactforACT.OpenAbout opens it for the note list's settings as it
' opens Views' frmAboutHistoryList for the history list's; written as that form is, around Views'
' usrAboutNoteList (the settings panel), with its OK, Apply and Cancel buttons and its PreferencesSaved event.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Public Class frmAboutNoteList
    Inherits System.Windows.Forms.Form

    Public Delegate Sub CustomEventArgs()
    Public Shared Event PreferencesSaved As CustomEventArgs
    Private WithEvents uiBtnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Private WithEvents uiBtnApply As New Button With {.Text = "Apply"}
    Private WithEvents uiBtnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
    Private usrAboutNoteList As Gallanex.Common.Views.usrAboutNoteList

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal oDSSubEntities As DataSet, ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal DefaultPreference As String, ByVal DefaultPreferenceTab As String, ByVal PreferencesNoteList As Preferences_View)
        Me.usrAboutNoteList = New Gallanex.Common.Views.usrAboutNoteList(HostApplication, HostFramework, PreferencesNoteList, PluginMode, ApplicationMode)
        Me.usrAboutNoteList.BackColor = Color.White
        Me.usrAboutNoteList.Dock = DockStyle.Fill
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
        buttons.Controls.AddRange(New Control() {uiBtnCancel, uiBtnApply, uiBtnOK})
        Me.Controls.Add(Me.usrAboutNoteList)
        Me.Controls.Add(buttons)
        Me.AcceptButton = uiBtnOK
        Me.CancelButton = uiBtnCancel
        Me.Size = New Size(760, 560)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = GallanexEnumorators.GetProductName(PluginMode) + " Settings"
    End Sub

    Private Sub uiBtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnApply.Click
        Me.usrAboutNoteList.SavePreferences()
        RaiseEvent PreferencesSaved()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.usrAboutNoteList.SavePreferences()
        RaiseEvent PreferencesSaved()
        Me.Close()
    End Sub
End Class
