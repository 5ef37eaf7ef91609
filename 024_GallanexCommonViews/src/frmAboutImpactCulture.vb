''' <summary>
''' A dialog for choosing where the culture setting comes from. The constructor first fills in
''' missing preference values. It then maps the stored switch value to one of four radio buttons,
''' and shows the database culture and the current thread culture for comparison. Clicking OK writes
''' the chosen switch back to the same Preferences object.
''' </summary>
Public Class frmAboutImpactCulture


    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByRef Preferences As Gallanex.Common.Classes.Preferences_Impact)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        ' Empty values are replaced in Preferences at construction time, so the defaults "en-US"
        ' and "0" are stored even if OK is never clicked.
        If Me.Preferences.GetValue("Globalization.CultureInfo") = String.Empty Then
            Me.Preferences.SetValue("Globalization.CultureInfo", "en-US")
        End If

        If Me.Preferences.GetValue("Globalization.CultureInfo.Switch") = String.Empty Then
            Me.Preferences.SetValue("Globalization.CultureInfo.Switch", "0")
        End If

        ' Any value other than "0", "1" or "2" selects the specific-culture option, so "3" and
        ' unexpected values such as "7" both end up there.
        Select Case Me.Preferences.GetValue("Globalization.CultureInfo.Switch")
            Case "0"
                radACTUI.Checked = True
            Case "1"
                radenUS.Checked = True
            Case "2"
                radACTDataBase.Checked = True
            Case Else
                radSpecific.Checked = True
        End Select
        lblActDatabaseCulture.Text = Me.HostFramework.ActDatabase.Culture.ToString
        lblApplicationCulture.Text = System.Threading.Thread.CurrentThread.CurrentCulture.ToString()
        ' The text box shows the stored culture whichever option is selected.
        txtboxSpecificCulture.Text = Me.Preferences.GetValue("Globalization.CultureInfo")

    End Sub

#Region "Properties"

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact

#End Region

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        If radACTUI.Checked Then
            Preferences.SetValue("Globalization.CultureInfo.Switch", "0")
        End If
        If radenUS.Checked Then
            Preferences.SetValue("Globalization.CultureInfo.Switch", "1")
        End If
        If radACTDataBase.Checked Then
            Preferences.SetValue("Globalization.CultureInfo.Switch", "2")
        End If
        ' Only this option saves the typed culture text, and the text is stored as entered. The
        ' other options leave the stored culture unchanged.
        If radSpecific.Checked Then
            Preferences.SetValue("Globalization.CultureInfo.Switch", "3")
            Preferences.SetValue("Globalization.CultureInfo", txtboxSpecificCulture.Text)
        End If
    End Sub

End Class
