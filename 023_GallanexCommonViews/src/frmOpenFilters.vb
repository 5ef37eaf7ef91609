' Hosts a single generic view control inside a panel and picks the table and entity name it shows
' from the entity name passed in. The constructor copies every argument into private fields and
' only then calls AddUsrViewSubEntity, which reads those fields, so the assignments must come
' first. Any failure while the view is built is logged, and the panel may be left without a view.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.UI

Public Class frmOpenFilters
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


    ''' <summary>
    ''' Holds the one view built by AddUsrViewSubEntity, and stays Nothing if the usrViewGeneric
    ''' constructor throws.
    ''' </summary>
    Private usrViewGeneric As usrViewGeneric


    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private EntityViewMode As GallanexEnumorators.EntityViewMode
    Private EntityTabMode As GallanexEnumorators.EntityTabMode


    Private HostApplicationType As GallanexEnumorators.HostApplicationType
    Private HostDatabasesType As ACTData.ACTTableName

    Private EntityName As String
    Private Preferences As Preferences_Impact
    Private RuntimeMode As Boolean
    Private StartDataSetPath As String
    Private DisconnectedDatabaseName As String
    Private UniquePreferenceFolderName As String
    Private ApplicationMode As GallanexEnumorators.ApplicationMode

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityViewMode As GallanexEnumorators.EntityViewMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal HostApplicationType As GallanexEnumorators.HostApplicationType, ByVal HostDatabasesType As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal EntityName As String, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact, ByVal RuntimeMode As Boolean, ByVal StartDataSetPath As String, ByVal DisconnectedDatabaseName As String, ByVal UniquePreferenceFolderName As String, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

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
        Me.ApplicationMode = ApplicationMode
        AddUsrViewSubEntity()


    End Sub


    ''' <summary>
    ''' Builds the view for EntityName and docks it to fill pnlUsrViewGeneric. Each of the three
    ''' named cases maps to a fixed table and a fixed entity name, forces the runtime flag to True
    ''' and passes an empty preference folder. Every other name gets the Users table with the
    ''' caller's own name, RuntimeMode and UniquePreferenceFolderName.
    ''' </summary>
    Private Sub AddUsrViewSubEntity()


        Try

            ' Upper-casing makes the match case-insensitive, so "notes" and "Notes" both reach the
            ' NOTES case; an EntityName of Nothing makes ToUpper throw, and the Catch below logs
            ' it.
            Select Case EntityName.ToUpper

                Case "NOTES"
                    ' The plural key "NOTES" becomes the singular entity name "Note" on the Note
                    ' table.
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode, Nothing, GallanexEnumorators.ComponentStyle.None, ACTData.ACTTableName.Note, "Note", Preferences, True, String.Empty, String.Empty, String.Empty, HostApplicationType, ApplicationMode)
                    Me.pnlUsrViewGeneric.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill

                Case "HISTORIES"
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode, Nothing, GallanexEnumorators.ComponentStyle.None, ACTData.ACTTableName.Histroy, "History", Preferences, True, String.Empty, String.Empty, String.Empty, HostApplicationType, ApplicationMode)
                    Me.pnlUsrViewGeneric.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill
                Case "CONTACT_CONTACT"
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode, Nothing, GallanexEnumorators.ComponentStyle.None, ACTData.ACTTableName.RelationshipsInfluence, "Contact_Contact", Preferences, True, String.Empty, String.Empty, String.Empty, HostApplicationType, ApplicationMode)
                    Me.pnlUsrViewGeneric.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill
                Case Else
                    ' For example, "Contacts" lands here and is shown from ACTTableName.Users
                    ' under the name "Contacts".
                    usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, EntityViewMode, Nothing, GallanexEnumorators.ComponentStyle.None, ACTData.ACTTableName.Users, EntityName, Preferences, RuntimeMode, String.Empty, String.Empty, UniquePreferenceFolderName, HostApplicationType, ApplicationMode)
                    Me.pnlUsrViewGeneric.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill
            End Select
        Catch ex As Exception
            ' The exception is logged and not rethrown, so the constructor still finishes and the
            ' form opens, with an empty panel if the view was never added.
            Utilities.LogError.Write(ex, "frmOpenFilters.AddEntityGridExControl")
        End Try
    End Sub

End Class
