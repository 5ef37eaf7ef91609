Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

' The constructor the Impact plug-in calls (ImpactforACT's OpenAbout), from 024's copy of this form.
Partial Public Class frmAboutImpact

    ''' <summary>
    ''' 024's constructor: the host, the sub-entities data set, the modes, a preference name and a
    ''' preference tab name, and every view's preferences. It sets the same modes, host, names and
    ''' preferences as the constructor in frmAboutImpact.2.vb, loads the preferences and locks the
    ''' options by product mode there; this form reads its modules table from the preferences
    ''' (LoadPreferences), so the data set is not kept, and it opens on the About tab (the tab name is
    ''' for 024's module pages, which this form has not).
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSSubEntities As DataSet, ByVal AssemblyInfoEx As Object, ByVal ProductMode As GallanexEnumorators.ProductMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal DefaultPreference As String, ByVal DefaultPreferenceTab As String, ByVal Preferences As Preferences_Impact, ByVal PreferencesContactList As Preferences_View, ByVal PreferencesGroupList As Preferences_View, ByVal PreferencesCompanyList As Preferences_View, ByVal PreferencesCalendar As Preferences_Calendar, ByVal PreferencesTask As Preferences_TaskList, ByVal PreferencesOpportunityList As Preferences_OpportunityList, ByVal PreferencesReportRuntime As Preferences_View, ByVal PreferencesMemory As Preferences_Memory)
        Me.New(HostApplication, HostFramework, Nothing, AssemblyInfoEx, ProductMode, ApplicationMode, PluginMode, DefaultPreference, TabPageIndex.About, _
               Preferences, PreferencesContactList, PreferencesGroupList, PreferencesCompanyList, PreferencesCalendar, PreferencesTask, PreferencesOpportunityList, PreferencesReportRuntime, PreferencesMemory)

        ' Runtime mode locks the module grid even when licensed, but leaves Apply enabled.
        If Me.ApplicationMode = GallanexEnumorators.ApplicationMode.Runtime Then
            'Gray Out background
            GridEXModules.Enabled = False
            GridEXModules.BackColor = Color.LightGray
            GridEXModules.RowFormatStyle.BackColor = Color.LightGray
        End If
    End Sub

End Class
