' Shows a form that hosts one usrViewGeneric filling pnlUsrViewGeneric and picks its table and
' settings from the entity name. The constructor copies its arguments into fields and then builds
' the view straight away, so the form is complete once construction returns. Any failure while
' building the view is logged, and the form is left with an empty panel.
Imports Gallanex.Common.Utilities

Public Class frmOpenFilters
    ''' <summary>
    ''' Holds the single view created by AddUsrViewSubEntity. It stays Nothing if creation failed.
    ''' </summary>
    Private usrViewGeneric As usrViewGeneric
    Dim HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode
    Private EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode
    Private HostApplicationType As Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType
    Private HostDatabasesType As Gallanex.Common.Classes.ACTData.ACTTableName
    Private EntityName As String
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    Private RuntimeMode As Boolean
    Private StartDataSetPath As String
    Private DisconnectedDatabaseName As String
    Private UniquePreferenceFolderName As String

    ''' <summary>
    ''' Only some of the stored fields are passed on to the view. Notes, Histories and
    ''' Contact_Contact ignore RuntimeMode and UniquePreferenceFolderName.
    ''' </summary>
    Public Sub New(HostApplication As Act.UI.ActApplication, HostFramework As Act.Framework.ActFramework, EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode, EntityTabMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode, HostApplicationType As Gallanex.Common.Utilities.GallanexEnumorators.HostApplicationType, HostDatabasesType As Gallanex.Common.Classes.ACTData.ACTTableName, EntityName As String, Preferences As Gallanex.Common.Classes.Preferences_Impact, RuntimeMode As Boolean, StartDataSetPath As String, DisconnectedDatabaseName As String, UniquePreferenceFolderName As String)
        MyBase.New()
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityViewMode = EntityViewMode
        Me.EntityTabMode = EntityTabMode
        Me.HostApplicationType = HostApplicationType
        Me.HostDatabasesType = HostDatabasesType
        Me.EntityName = EntityName
        Me.Preferences = Preferences
        Me.RuntimeMode = RuntimeMode
        Me.StartDataSetPath = StartDataSetPath
        Me.DisconnectedDatabaseName = DisconnectedDatabaseName
        Me.UniquePreferenceFolderName = UniquePreferenceFolderName
        ' Runs after InitializeComponent because it adds the view to pnlUsrViewGeneric, which must
        ' already exist.
        AddUsrViewSubEntity()

    End Sub
    Private Sub AddUsrViewSubEntity()
        Try


            ' The match ignores case because EntityName is upper-cased first. A Nothing EntityName
            ' makes ToUpper throw, and the Catch below logs it.
            Select Case EntityName.ToUpper
                Case "NOTES"
                    ' For example, "notes" becomes "NOTES" and selects the Notes table with the
                    ' fixed name "Note" and True for the flag that the other branch fills from
                    ' RuntimeMode.
                    usrViewGeneric = New Gallanex.Common.Views.usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode, 0, -1, Common.Classes.ACTData.ACTTableName.Notes, "Note", Preferences, True, String.Empty, String.Empty, String.Empty, HostApplicationType)
                    pnlUsrViewGeneric.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill

                Case "HISTORIES"
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode, 0, -1, Common.Classes.ACTData.ACTTableName.Histories, "History", Preferences, True, String.Empty, String.Empty, String.Empty, HostApplicationType)
                    pnlUsrViewGeneric.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill

                Case "CONTACT_CONTACT"
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode, 0, -1, Common.Classes.ACTData.ACTTableName.Contact_Contact, "Contact_Contact", Preferences, True, String.Empty, String.Empty, String.Empty, HostApplicationType)
                    pnlUsrViewGeneric.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill

                ' Any other name, such as "Contacts", gets the Contacts table and keeps the
                ' caller's EntityName, RuntimeMode and preference folder.
                Case Else
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode, 0, -1, Common.Classes.ACTData.ACTTableName.Contacts, EntityName, Preferences, RuntimeMode, String.Empty, String.Empty, UniquePreferenceFolderName, HostApplicationType)
                    pnlUsrViewGeneric.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill
            End Select


        Catch ex As Exception
            ' The logged location string differs from this method's name. Search logs by that
            ' string.
            LogError.Write(ex, "frmOpenFilters.AddEntityGridExControl")
        End Try
    End Sub

End Class
