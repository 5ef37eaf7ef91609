' Hosts one usrViewGeneric control inside pnlUsrViewGeneric, choosing its table, entity name and
' options from the entity name given to the form. The constructor copies every argument into
' fields and then calls AddUsrViewSubEntity, which reads those fields, so the copies must come
' first. The panel exists only after InitializeComponent, so that call must also come before the
' control is added. Any exception while building the view is logged and swallowed, which leaves
' the panel empty.
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Views.ProductModes

Public Class frmOpenFilters
    ''' <summary>
    ''' The single hosted view, set only by AddUsrViewSubEntity and left Nothing if that method
    ''' fails.
    ''' </summary>
    Private usrViewGeneric As usrViewGeneric
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' May be changed from ShowGroupFilterValues to List for entities other than the three named
    ''' ones.
    ''' </summary>
    Private EntityViewMode As EntityViewMode
    Private EntityTabMode As EntityTabMode
    Private HostApplicationType As HostApplicationType
    Private HostDatabasesType As ACTTableName
    Private EntityName As String
    Private Preferences As Preferences_Impact
    Private RuntimeMode As Boolean
    Private StartDataSetPath As String
    Private DisconnectedDatabaseName As String
    Private UniquePreferenceFolderName As String


    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityViewMode As EntityViewMode, ByVal EntityTabMode As EntityTabMode, ByVal HostApplicationType As HostApplicationType, ByVal HostDatabasesType As ACTTableName, ByVal EntityName As String, ByVal Preferences As Preferences_Impact, ByVal RuntimeMode As Boolean, ByVal StartDataSetPath As String, ByVal DisconnectedDatabaseName As String, ByVal UniquePreferenceFolderName As String)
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
        AddUsrViewSubEntity()
    End Sub
    Private Sub AddUsrViewSubEntity()
        Try
            ' ToUpper makes the match case-insensitive, so "Notes" selects the NOTES branch; a
            ' Nothing name throws here and ends in the Catch.
            Select Case EntityName.ToUpper
                Case "NOTES"
                    ' Every branch passes EntityTabMode.Main and HostApplicationType.Act rather
                    ' than the constructor's values, and the three named entities also force
                    ' runtime mode True and empty path, database and folder arguments.
                    Me.usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Me.EntityViewMode, EntityTabMode.Main, HostApplicationType.Act, ACTTableName.ACT_Note, "Note", Preferences, True, String.Empty, String.Empty, String.Empty)
                    Me.pnlUsrViewGeneric.Controls.Add(Me.usrViewGeneric)
                    Me.usrViewGeneric.Dock = DockStyle.Fill
                Case "HISTORIES"
                    Me.usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Me.EntityViewMode, EntityTabMode.Main, HostApplicationType.Act, ACTTableName.ACT_Activity_History, "History", Preferences, True, String.Empty, String.Empty, String.Empty)
                    Me.pnlUsrViewGeneric.Controls.Add(Me.usrViewGeneric)
                    Me.usrViewGeneric.Dock = DockStyle.Fill
                Case "CONTACT_CONTACT"
                    Me.usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Me.EntityViewMode, EntityTabMode.Main, HostApplicationType.Act, ACTTableName.ACT_Contact_Contact, "Contact_Contact", Preferences, True, String.Empty, String.Empty, String.Empty)
                    Me.pnlUsrViewGeneric.Controls.Add(Me.usrViewGeneric)
                    Me.usrViewGeneric.Dock = DockStyle.Fill
                Case Else
                    ' The unqualified EntityViewMode here is the field, so the switch to List
                    ' lasts for the form's lifetime.
                    If Me.EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ShowGroupFilterValues Then EntityViewMode = GallanexEnumorators.EntityViewMode.List
                    Me.usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, EntityViewMode, EntityTabMode.Main, HostApplicationType.Act, ACTTableName.All_Others, Me.EntityName, Preferences, RuntimeMode, String.Empty, String.Empty, UniquePreferenceFolderName)
                    Me.pnlUsrViewGeneric.Controls.Add(Me.usrViewGeneric)
                    Me.usrViewGeneric.Dock = DockStyle.Fill
                    ' Only the general branch opens the filter panels and refreshes the list,
                    ' passing True to RefreshList.
                    Me.usrViewGeneric.ShowOpenFilterPanels()
                    Me.usrViewGeneric.RefreshList(True)
            End Select
        Catch ex As Exception
            LogError.Write(ex, "frmOpenFilters.AddEntityGridExControl")
        End Try
    End Sub



End Class
