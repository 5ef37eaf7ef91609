Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

' The constructor SmartNotesLicense.OpenAbout calls (039's plug-in class passes the assembly info and the
' e-mail alert schedule too; this form's settings panel uses neither).
Partial Public Class frmAboutSmartNotes

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework,
                   ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal oDSSubEntities As DataSet, ByVal AssemblyInfo As AssemblyInfoEx,
                   ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode,
                   ByVal DefaultPreference As String, ByVal DefaultPreferenceTab As String,
                   ByVal Preferences As Preferences_Impact, ByVal PreferencesSmartNotes As Preferences_SmartNotes,
                   ByVal oDSSmartRules As dsSmartNoteRules, ByVal ScheduleEmailAlerts As Janus.Windows.Schedule.Schedule)
        Me.New(HostApplication, HostFramework, PluginMode, oDSSubEntities, ProductMode, ApplicationMode,
               DefaultPreference, DefaultPreferenceTab, Preferences, PreferencesSmartNotes, oDSSmartRules)
    End Sub

End Class
