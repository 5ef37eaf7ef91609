' Shows and stores preferences for a settings view: a floating-form flag, an auto-refresh flag
' with its interval, and the preference folder path. The constructor keeps the host objects and
' fills the controls from PreferencesResources. The public SavePreferences writes the control
' values back as "TRUE"/"FALSE" strings and a number. Errors in either direction are logged and
' swallowed.
Imports Act.Framework
Imports Act.UI
Imports Act.UI.Core
Imports Act.Shared
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes
Public Class usrAboutResources
    Private HostApplication As ActApplication

    Private HostFramework As ActFramework
    Private PreferencesResources As Gallanex.Common.Classes.Preferences_View

#Region "New"
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal PreferencesResources As Preferences_View)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesResources = PreferencesResources

        ' This must follow the field assignments, because loading reads PreferencesResources.
        Call LoadPreferences()

    End Sub

#End Region
#Region "Preferences"
    Public Sub SavePreferences()
        Call SavePreferences(False)
    End Sub
    Private Sub SavePreferences(ByVal Refresh As Boolean)
        Try
            PreferencesResources.SetValue("FormFloat", IIf(UiChkFloat.Checked, "TRUE", "FALSE"))

            PreferencesResources.SetValue("CurrentView.AutoRefresh", IIf(chkAutoRefresh.Checked, "TRUE", "FALSE"))
            ' A zero interval is stored as 0.5 and any other trackbar value as it is, so 0 gives
            ' 0.5 and 5 gives 5.
            PreferencesResources.SetValue("CurrentView.AutoRefreshMinutes", IIf(uitbarTimerInterval.Value = 0, 0.5, uitbarTimerInterval.Value))

        Catch ex As Exception
            LogError.Write(ex, "PreferencesResources:SavePreferences")
        End Try
    End Sub


    Private Sub LoadPreferences()
        Try

            ' This only ever checks the box; any other stored value leaves the designer's default
            ' in place.
            If PreferencesResources.GetValue("FormFloat") = "TRUE" Then
                UiChkFloat.Checked = True
            End If


            ' The shared folder is shown when the shared-preference flag is True.
            If PreferencesResources.ImpactSharedPreferences = CBool("TRUE") Then
                txtNetWorkPaths.Text = PreferencesResources.PreferenceFolderShared
            Else
                txtNetWorkPaths.Text = PreferencesResources.PreferenceFolder
            End If
            '--AutoRefresh
            chkAutoRefresh.Checked = IIf(PreferencesResources.GetValue("CurrentView.AutoRefresh") = "TRUE", True, False)
            ' An empty value keeps the trackbar's current value, since CInt would throw on it.
            If PreferencesResources.GetValue("CurrentView.AutoRefreshMinutes") <> String.Empty Then
                uitbarTimerInterval.Value = CInt(PreferencesResources.GetValue("CurrentView.AutoRefreshMinutes"))
            End If


        Catch ex As Exception
            ' A failure stops loading at that step, and controls already set keep their new
            ' values.
            LogError.Write(ex, "PreferencesResources:LoadPreferences")

        End Try
    End Sub

#End Region
End Class
