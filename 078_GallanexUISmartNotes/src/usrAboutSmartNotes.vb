Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

' The Smart Notes settings panel that frmAboutSmartNotes shows (no folder holds it; written from its
' callers): the note rules of the shared folder in a grid, saved and read again through
' Preferences_SmartNotes.
Public Class usrAboutSmartNotes
    Inherits UserControl

    Private ReadOnly HostApplication As Act.UI.ActApplication
    Private ReadOnly HostFramework As Act.Framework.ActFramework
    Private ReadOnly PreferencesSmartNotes As Preferences_SmartNotes
    Private ReadOnly Preferences As Preferences_Impact
    Private oDSSmartRules As dsSmartNoteRules
    Private ReadOnly PluginMode As GallanexEnumorators.PluginMode
    Private ReadOnly ApplicationMode As GallanexEnumorators.ApplicationMode

    Friend WithEvents GridRules As New DataGridView

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework,
                   ByVal PreferencesSmartNotes As Preferences_SmartNotes, ByVal Preferences As Preferences_Impact,
                   ByVal oDSSmartRules As dsSmartNoteRules, ByVal PluginMode As GallanexEnumorators.PluginMode,
                   ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesSmartNotes = PreferencesSmartNotes
        Me.Preferences = Preferences
        Me.oDSSmartRules = oDSSmartRules
        Me.PluginMode = PluginMode
        Me.ApplicationMode = ApplicationMode

        GridRules.Name = "GridRules"
        GridRules.Dock = DockStyle.Fill
        Controls.Add(GridRules)
        If oDSSmartRules Is Nothing Then LoadPreferences() Else GridRules.DataSource = oDSSmartRules.dtSMartNoteRules
    End Sub

    ''' <summary>The rules as edited in the grid, written to the shared folder.</summary>
    Public Sub SavePreferences()
        GridRules.EndEdit()
        PreferencesSmartNotes.SaveRules(oDSSmartRules)
    End Sub

    ''' <summary>The rules read again from the shared folder.</summary>
    Public Sub LoadPreferences()
        oDSSmartRules = PreferencesSmartNotes.LoadRules()
        GridRules.DataSource = oDSSmartRules.dtSMartNoteRules
    End Sub

End Class
