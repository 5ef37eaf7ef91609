' A user control that fills its container and hosts one usrViewGeneric, chosen by the entity name
' given to its constructor. The constructor stores the host application, framework, preferences
' and mode, turns an optional bitmap into an icon, docks itself and then builds the inner view.
' The names for notes, histories and contact-to-contact links map to fixed tables. Any other name
' is looked up as a custom sub-entity, and it gets a view only when both its descriptor and its
' sub-entity manager are found. LoadPreferences, DisposeView and CurrentViewGeneric all work
' through that inner view, so they depend on it having been created.
#Region " Imported Namespaces "

Imports System.ComponentModel

Imports Act.UI
Imports Act.Framework


Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.Classes.ACTData


#End Region

Partial Public Class usrCustomViewControl

#Region " Private Variables "

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' This is read only for custom sub-entities, where it decides the boolean flag passed to
    ''' usrViewGeneric.
    ''' </summary>
    Private ApplicationMode As ApplicationMode

#End Region


#Region " Public Properties "

    ''' <summary>
    ''' Returns Nothing when no inner view was built, either because the name matched nothing or
    ''' because construction threw and was logged.
    ''' </summary>
    Public ReadOnly Property CurrentViewGeneric() As usrViewGeneric
        Get
            Return usrViewGeneric
        End Get
    End Property

    Private _ViewURN As String = String.Empty
    Public Property ViewURN() As String
        Get
            Return _ViewURN
        End Get
        Set(ByVal Value As String)
            _ViewURN = Value
        End Set
    End Property


    Private _EntityName As String = String.Empty
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property

    Private _EntityBitMap As Bitmap = Nothing
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal Value As Bitmap)
            _EntityBitMap = Value
        End Set
    End Property

    Private _EntityIcon As System.Drawing.Icon = Nothing
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal Value As System.Drawing.Icon)
            _EntityIcon = Value
        End Set
    End Property

    Private _oldname As String = String.Empty

#End Region


#Region " Private Variables "

    Private PopulateListOnVisible As Boolean = False


#End Region

    Public Sub New(ByVal HostApplication As ActApplication, _
                   ByVal HostFramework As ActFramework, _
                   ByVal Preferences As Preferences_Impact, _
                   ByVal ApplicationMode As ApplicationMode, _
                   ByVal sViewURN As String, _
                   ByVal sEntityName As String, _
                   ByVal lPopulateListOnVisible As Boolean, _
                   ByVal EntityBitMap As Bitmap)


        ' InitializeComponent runs before the fields are assigned, so the designer's controls
        ' exist before the inner view is added to Me.Controls.
        MyBase.New()
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        Me.ApplicationMode = ApplicationMode
        Me.ViewURN = sViewURN
        Me.EntityName = sEntityName
        Me.PopulateListOnVisible = lPopulateListOnVisible
        '3.4
        If (Not EntityBitMap Is Nothing) Then

            Me.EntityIcon = Gallanex.Common.Utilities.Images.ConvertBitmaptoIcon(EntityBitMap)
            Me.EntityBitMap = EntityBitMap
        End If

        ' Filling the parent lets the inner view, which is also docked Fill, take the whole
        ' available area.
        MyBase.Dock = DockStyle.Fill

        ' This must come last, because AddUsrViewSubEntity reads EntityName, HostFramework,
        ' Preferences and ApplicationMode, all of which are assigned above.
        AddUsrViewSubEntity()

    End Sub

    ''' <summary>
    ''' This forwards to the inner view, so it throws if no view was built for the entity name.
    ''' </summary>
    Public Sub LoadPreferences()

        usrViewGeneric.LoadPreferences()

    End Sub

    ''' <summary>
    ''' Only the hosted view is disposed; this control itself and its other children stay alive.
    ''' </summary>
    Public Sub DisposeView()

        usrViewGeneric.Dispose()

    End Sub

    ''' <summary>
    ''' This is assigned at most once, in AddUsrViewSubEntity, and stays Nothing when no branch
    ''' creates a view.
    ''' </summary>
    Private usrViewGeneric As usrViewGeneric


    ''' <summary>
    ''' Builds the inner view for EntityName. The first three cases pass a fixed table with its
    ''' display name. The last case resolves a custom entity at run time and passes the entity name
    ''' itself as the display name.
    ''' </summary>
    Private Sub AddUsrViewSubEntity()
        Dim objSubEntity As Act.Framework.CustomEntities.CustomEntityDescriptor
        Dim submanager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)

        Try
            ' ToUpper makes the match case-insensitive, so "Notes" and "notes" both select the
            ' first case. An empty name falls through to Case Else. A Nothing name throws here,
            ' and the Catch below logs it.
            Select Case EntityName.ToUpper
                Case "NOTES"
                    ' The fixed cases share the same ribbon-view, tab-view and impact settings and
                    ' differ only in the table and display name. Each of them always passes True
                    ' for the flag after Preferences.
                    Me.usrViewGeneric = New usrViewGeneric(HostApplication, _
                                                            HostFramework, _
                                                            Nothing, _
                                                            EntityViewMode.RibbonView, _
                                                            EntityTabMode.TabViews, _
                                                            ComponentStyle.NotSet, _
                                                            ACTTableName.Note, _
                                                            "Note", _
                                                            Preferences, _
                                                            True, _
                                                            String.Empty, _
                                                            String.Empty, _
                                                            String.Empty, _
                                                            HostApplicationType.Impact)

                    ' The view is added to Controls before it is docked, so docking applies inside
                    ' this control.
                    Me.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill

                Case "HISTORIES"

                    Me.usrViewGeneric = New usrViewGeneric(HostApplication, _
                                                            HostFramework, _
                                                            Nothing, _
                                                            EntityViewMode.RibbonView, _
                                                            EntityTabMode.TabViews, _
                                                            ComponentStyle.NotSet, _
                                                            ACTTableName.History, _
                                                            "History", _
                                                            Preferences, _
                                                            True, _
                                                            String.Empty, _
                                                            String.Empty, _
                                                            String.Empty, _
                                                            HostApplicationType.Impact)

                    Me.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill

                Case "CONTACT_CONTACT"

                    Me.usrViewGeneric = New usrViewGeneric(HostApplication, _
                                                            HostFramework, _
                                                            Nothing, _
                                                            EntityViewMode.RibbonView, _
                                                            EntityTabMode.TabViews, _
                                                            ComponentStyle.NotSet, _
                                                            ACTTableName.Contact_Contact, _
                                                            "Contact_Contact", _
                                                            Preferences, _
                                                            True, _
                                                            String.Empty, _
                                                            String.Empty, _
                                                            String.Empty, _
                                                            HostApplicationType.Impact)

                    Me.Controls.Add(usrViewGeneric)
                    usrViewGeneric.Dock = DockStyle.Fill

                Case Else


                    ' Every name not listed above is treated as a custom sub-entity. If no
                    ' descriptor is found, no view is created and the control stays empty.
                    objSubEntity = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName)

                    If Not objSubEntity Is Nothing Then
                        ' A manager typed to CustomSubEntityGallanex is requested. If it comes
                        ' back Nothing, the control likewise stays without a view.
                        submanager = HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(objSubEntity)

                        If Not submanager Is Nothing Then
                            ' Unlike the fixed cases, the flag here is True only when
                            ' ApplicationMode is Entity and False in any other mode. For example,
                            ' an Entity-mode control for a custom entity named "Projects" passes
                            ' CustomTables, "Projects" and True.
                            Me.usrViewGeneric = New usrViewGeneric(HostApplication, _
                                                                    HostFramework, _
                                                                   Nothing, _
                                                                   EntityViewMode.RibbonView, _
                                                                   EntityTabMode.TabViews, _
                                                                   ComponentStyle.NotSet, _
                                                                   ACTTableName.CustomTables, _
                                                                   EntityName, _
                                                                   Preferences, _
                                                                   IIf(ApplicationMode = ApplicationMode.Entity, True, False), _
                                                                  String.Empty, _
                                                                  String.Empty, _
                                                                  String.Empty, _
                                                                  HostApplicationType.Impact)

                            Me.Controls.Add(usrViewGeneric)
                            usrViewGeneric.Dock = DockStyle.Fill
                        End If
                    End If
            End Select

        Catch ex As Exception

            ' Any exception from the lookup or from constructing the view is logged and swallowed
            ' rather than rethrown. If the usrViewGeneric constructor throws, the field stays
            ' Nothing. If a later step throws, the view may already be assigned but not added or
            ' docked.
            LogError.Write(ex, "usrEntityGridExControl.AddEntityGridExControl")

        End Try

    End Sub

End Class
