''' <summary>
''' Lets the user choose how the application culture is picked, keeping the choice as a switch code
''' in a per-application preference store. The constructor first fills empty keys with defaults
''' ("en-US" culture, switch "0"), then checks the matching radio button and shows the current
''' thread culture. OK writes back the code of the checked option; only the specific option also
''' saves the typed culture text.
''' </summary>
Public Class frmAboutImpactCulture
    Dim PreferencesStandAlone As Preferences_StandAlone = Nothing
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The store folder sits under the user's Personal folder and adds the assembly name, so
        ' each application built on this form keeps its own settings.
        PreferencesStandAlone = New Preferences_StandAlone(System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & My.Application.Info.AssemblyName & "\")

        ' Add any initialization after the InitializeComponent() call.
        If PreferencesStandAlone.GetValue("Globalization.CultureInfo") = String.Empty Then
            PreferencesStandAlone.SetValue("Globalization.CultureInfo", "en-US")
        End If

        If PreferencesStandAlone.GetValue("Globalization.CultureInfo.Switch") = String.Empty Then
            PreferencesStandAlone.SetValue("Globalization.CultureInfo.Switch", "0")
        End If
        Dim Switch As String = PreferencesStandAlone.GetValue("Globalization.CultureInfo.Switch")
        Select Case Switch
            Case "0"
                radACTUI.Checked = True
            Case "1"
                radenUS.Checked = True
            Case "2"
                radACTDataBase.Checked = True
            ' Any code other than "0", "1" or "2" selects the specific option, including "3" and
            ' unexpected values.
            Case Else
                radSpecific.Checked = True
        End Select
        ' This shows the culture the thread runs with now, which can differ from the stored
        ' choice.
        lblApplicationCulture.Text = System.Threading.Thread.CurrentThread.CurrentCulture.ToString
        txtboxSpecificCulture.Text = PreferencesStandAlone.GetValue("Globalization.CultureInfo")
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        If radACTUI.Checked Then
            PreferencesStandAlone.SetValue("Globalization.CultureInfo.Switch", "0")
        End If
        If radenUS.Checked Then
            PreferencesStandAlone.SetValue("Globalization.CultureInfo.Switch", "1")
        End If
        If radACTDataBase.Checked Then
            PreferencesStandAlone.SetValue("Globalization.CultureInfo.Switch", "2")
        End If
        ' Other options leave the stored culture text unchanged.
        If radSpecific.Checked Then
            PreferencesStandAlone.SetValue("Globalization.CultureInfo.Switch", "3")
            PreferencesStandAlone.SetValue("Globalization.CultureInfo", txtboxSpecificCulture.Text)
        End If
    End Sub

End Class
