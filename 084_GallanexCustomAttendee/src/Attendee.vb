Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.UI
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes.CustomEntityCodeValueGallanex
Imports Gallanex.Common.Classes.CustomSubEntityGallanex
Imports Gallanex.Common.Classes
Imports Gallanex.UI.Toolkit

''' <summary>
''' Plugin that adds Enrollment and Mark Attendance buttons to the two custom entity tabs named in
''' the per-database preferences, and an About entry to the Tools menu.
''' </summary>
Public Class Attendee
    Implements IPlugin

    'All the usual variable types defined
    Friend Shared AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' The same URN is used to add the menu item at logon and to remove it at logoff.
    ''' </summary>
    Public Const Gallanex_URN_ViewName As String = "act-ui://com.act/application/menu/tools/GallanexSDK_Custom_Attendee"

    Friend Shared ACTAPP As ActApplication
    Friend Shared ACTFM As ActFramework

    Friend Shared Preferences As Preferences_GallanexSDK_Custom

    Friend Shared _EntityManagerEnrollment As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Friend Shared Property EntityNameEnrollment As String
        Get
            ' The key is prefixed with the current database, so each database keeps its own entity
            ' name.
            Return Preferences.GetValue(ACTAPP.ActFramework.CurrentDatabase & ".EntityNameEnrollment")
        End Get
        Set(value As String)
            Preferences.SetValue(ACTAPP.ActFramework.CurrentDatabase & ".EntityNameEnrollment", value)
        End Set
    End Property
    Friend Shared Property EntityManagerEnrollment As CustomSubEntityManager(Of CustomSubEntityGallanex)

        Get
            ' The manager is created on first use and cached. If no entity matches the saved name,
            ' it stays Nothing and the lookup is tried again on the next access.
            If _EntityManagerEnrollment Is Nothing Then
                Dim CustomEntityDescriptor = GetCustomEntityDescriptor(ACTAPP.ActFramework, EntityNameEnrollment)
                If Not CustomEntityDescriptor Is Nothing Then
                    _EntityManagerEnrollment = ACTAPP.ActFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(CustomEntityDescriptor)
                End If
            End If
            Return _EntityManagerEnrollment
        End Get
        Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerEnrollment = value
        End Set

    End Property

    Friend Shared _EntityManagerAttendance As CustomSubEntityManager(Of CustomSubEntityGallanex)

    Friend Shared Property EntityNameAttendance As String
        Get
            Return Preferences.GetValue(ACTAPP.ActFramework.CurrentDatabase & ".EntityNameAttendance")
        End Get
        Set(value As String)
            Preferences.SetValue(ACTAPP.ActFramework.CurrentDatabase & ".EntityNameAttendance", value)
        End Set
    End Property
    Friend Shared Property EntityManagerAttendance As CustomSubEntityManager(Of CustomSubEntityGallanex)

        Get
            If _EntityManagerAttendance Is Nothing Then
                Dim CustomEntityDescriptor = GetCustomEntityDescriptor(ACTAPP.ActFramework, EntityNameAttendance)
                If Not CustomEntityDescriptor Is Nothing Then
                    _EntityManagerAttendance = ACTAPP.ActFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(CustomEntityDescriptor)
                End If
            End If
            Return _EntityManagerAttendance
        End Get
        Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerAttendance = value
        End Set

    End Property

    'When loading the assembly
    Friend Sub OnLoad(ByVal App As ActApplication) Implements IPlugin.OnLoad
        ACTAPP = App

        'Add an event handler to add menu items
        AddHandler ACTAPP.AfterLogon, AddressOf ACTAPP_AfterLogon
        ' Add an event handler to remove menu item (clear up afterwards)
        AddHandler ACTAPP.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff

        'Load the preferences file
        Try
            ' The preferences folder is per assembly, under the user's Documents folder. Errors
            ' are logged here so OnLoad does not throw.
            Preferences = New Preferences_GallanexSDK_Custom(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Computing\" & AssemblyInfo.AsmName & "\")
        Catch ex As Exception
            LogError.Write(ex, "OnLoad:PreferencesDataSet:New")
        End Try
    End Sub

    Public Sub OnUnLoad() Implements IPlugin.OnUnLoad
    End Sub

    ''' <summary>
    ''' After logon, add an entry for the About Box to the Tools menu and open it if the enrollment entity is missing
    ''' </summary>
    Private Sub ACTAPP_AfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)

        ''Add an entry for About Box to the Tools menu
        Call Gallanex.Common.Classes.ACTAPPFunctions.AddMenuItem(Gallanex_URN_ViewName, AssemblyInfo.Product & "...", AddressOf OpenAbout, ACTAPP, 0, True, Nothing)

        ' Try to get the custom entity that we want
        Try
            ' Reading the property triggers the lookup. Nothing means no entity exists under the
            ' saved name for this database, so the About box is shown.
            If EntityManagerEnrollment Is Nothing Then
                OpenAbout("")
            End If
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_AfterLogon")
        End Try
        'reload the handlers
        AddHandlers()

    End Sub

    ''' <summary>
    ''' Remove the menu item
    ''' </summary>
    Private Sub ACTAPP_BeforeLogoff(ByVal Sender As Object, ByVal e As System.EventArgs)

        Call Gallanex.Common.Classes.ACTAPPFunctions.RemoveMenuItem(Gallanex_URN_ViewName, ACTAPP)
        ' Clearing the cache makes the next logon look up the enrollment and attendance entities
        ' again under that database's saved names.
        EntityManagerEnrollment = Nothing
        EntityManagerAttendance = Nothing

    End Sub

    ''' <summary>
    ''' Handlers are removed before being added, so logging on again does not attach each handler a
    ''' second time. A second attachment would add duplicate toolbar buttons and run clicks twice.
    ''' </summary>
    Private Sub AddHandlers()
        'reset any control handlers 
        RemoveHandlers()

        'add the handlers here for the usual 
        AddHandler UIToolkitManager.CustomViewBeforeNew, AddressOf Toolkit_CustomViewBeforeNew
        AddHandler UIToolkitManager.CustomTabBeforeNew, AddressOf Toolkit_CustomTabBeforeNew
        AddHandler UIToolkitManager.CustomViewLoaded, AddressOf Toolkit_CustomViewLoaded
        AddHandler UIToolkitManager.CustomTabLoaded, AddressOf Toolkit_CustomTabLoaded
        AddHandler usrEntityGridExControl.EventCommandClick, AddressOf Toolkit_EventCommandClick
        AddHandler usrEntityGridExControl.EventBeforeEdit, AddressOf Toolkit_CustomEntityItemBeforeEdit

    End Sub

    Private Sub RemoveHandlers()
        RemoveHandler UIToolkitManager.CustomViewBeforeNew, AddressOf Toolkit_CustomViewBeforeNew
        RemoveHandler UIToolkitManager.CustomTabBeforeNew, AddressOf Toolkit_CustomTabBeforeNew
        RemoveHandler UIToolkitManager.CustomViewLoaded, AddressOf Toolkit_CustomViewLoaded
        RemoveHandler UIToolkitManager.CustomTabLoaded, AddressOf Toolkit_CustomTabLoaded
        RemoveHandler usrEntityGridExControl.EventCommandClick, AddressOf Toolkit_EventCommandClick
        RemoveHandler usrEntityGridExControl.EventBeforeEdit, AddressOf Toolkit_CustomEntityItemBeforeEdit
    End Sub

    Private Sub Toolkit_CustomEntityItemBeforeEdit(sender As Object, e As CustomEntityItemEventArgs)
        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Toolkit_CustomViewBeforeNew(ByVal sender As Object, ByVal e As CustomViewEventArgs)

    End Sub

    Private Sub Toolkit_CustomTabBeforeNew(ByVal sender As Object, ByVal e As CustomViewEventArgs)

    End Sub

    Private Sub Toolkit_CustomViewLoaded(ByVal sender As Object, ByVal e As CustomViewEventArgs)
        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Toolkit_CustomTabLoaded(ByVal sender As Object, ByVal e As CustomViewEventArgs)
        'This code adds a new toolbar button to a custom entity screen
        'This is useful if you want to add a button that manipulates the data in the entity screen

        Try
            'Retrieve a reference to the CustomEntityGridEX control 
            Dim ctl = DirectCast(sender, usrEntityGridExControl)

            'if entity name = name of the entity you want to monitor, add the button
            If ctl.EntityName = EntityNameEnrollment Then
                'Call the toolkits AddtoolBarItem function, supply it with 
                'A unique key (must be unique not just for your entity, but EVERY entity
                'The name of the button
                'the image for the button

                Dim ButtonIcon As Icon = Nothing
                'Read the icon from the dll resources into an icon type
                Dim st As Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Custom.Attendee.Enroll.ico")
                'create my new icon, by reading the stream as a memory object and converting to icon
                If Not st Is Nothing Then
                    ' If the resource is missing, the button is added without an icon.
                    ButtonIcon = New Icon(st)

                End If
                ' This key must match the Case in Toolkit_EventCommandClick. It is built from the
                ' current saved name, so a button added before the name changes no longer matches.
                ctl.AddToolBarItem(AssemblyInfo.AsmName & EntityNameEnrollment, "Enrollment", ButtonIcon)
            End If

            'if entity name = name of the entity you want to monitor, add the button
            If ctl.EntityName = EntityNameAttendance Then
                'Call the toolkits AddtoolBarItem function, supply it with 
                'A unique key (must be unique not just for your entity, but EVERY entity
                'The name of the button
                'the image for the button

                Dim ButtonIcon As Icon = Nothing
                'Read the icon from the dll resources into an icon type
                Dim st As Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Custom.Attendee.Attend.ico")
                'create my new icon, by reading the stream as a memory object and converting to icon
                If Not st Is Nothing Then
                    ButtonIcon = New Icon(st)

                End If
                ' If both saved names are equal, both buttons get the same key, and the click
                ' handler takes the attendance branch because that Case comes first.
                ctl.AddToolBarItem(AssemblyInfo.AsmName & EntityNameAttendance, "Mark Attendance", ButtonIcon)
            End If
        Catch ex As Exception
            LogError.Write(ex, "Toolkit_CustomTabLoaded")

        End Try
    End Sub

    Private Sub Toolkit_EventCommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs, ByVal usrEntityGridExControl As usrEntityGridExControl, ByVal canceled As Boolean)
        'This code goes and launches the custom menu item
        'If the command text is the same as the unique command text as specified in the AddToolBarItem command

        Try

            Select Case e.Command.Key
                Case AssemblyInfo.AsmName & EntityNameAttendance
                    Dim Form As New frmAttendance
                    If Form.ShowDialog() = DialogResult.OK Then
                        Dim CustomSubItem As CustomSubEntityGallanex = Nothing
                        CustomSubItem = Form.getSelectSubItem
                        If Not CustomSubItem Is Nothing Then
                            Dim CustomSubEntity As CustomSubEntityGallanex = Nothing
                            Dim ContactList As ContactList = CommonPlugin.ACTFM.Contacts.GetContactAsContactList(ACTAPP.ApplicationState.CurrentContact)

                            Dim CustomEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                            Dim FilterCriteriaList(0) As IFilterCriteria
                            ' Finds attendance records whose parent is the selected enrollment
                            ' item. The next call limits them to the current contact.
                            FilterCriteriaList(0) = FilterCriteria(EntityManagerAttendance, "ParentEntityID", ComparisonFilterCriteria.Operation.Equals, CustomSubItem.ID.ToString)
                            CustomEntityList = GetEntityList(EntityManagerAttendance, ACTAPP.ApplicationState.CurrentContact, Nothing, FilterCriteriaList)
                            ' With no existing record, a new one is created and saved before it is
                            ' opened for editing.
                            If CustomEntityList.Count = 0 Then
                                CustomSubEntity = SubEntityItemAdd(ACTAPP.ActFramework, EntityNameAttendance, ContactList, CustomSubItem, EntityNameEnrollment)
                                CustomSubEntity.Update()
                            Else
                                ' No is the default button, so pressing Enter edits the existing
                                ' record instead of creating a duplicate.
                                If System.Windows.Forms.MessageBox.Show("This contact has an attendance record for " & EntityNameEnrollment & "." & Chr(13) & Chr(13) & "Create a second attendance record?", AssemblyInfo.Product, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                    CustomSubEntity = SubEntityItemAdd(ACTAPP.ActFramework, EntityNameAttendance, ContactList, CustomSubItem, EntityNameEnrollment)
                                    CustomSubEntity.Update()
                                Else
                                    ' When several records exist, only the first one returned is
                                    ' edited.
                                    CustomSubEntity = CustomEntityList(0)
                                End If
                            End If
                            Dim CustomEntityList2 As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                            ' The editor binds to a list, so the single record is wrapped as a
                            ' one-item list.
                            CustomEntityList2 = GetCustomSubEntityAsCustomEntityList(CustomSubEntity, EntityManagerAttendance)
                            Dim BindingSource2 As New BindingSource With {
                                .DataSource = CustomEntityList2
                            }
                            SubEntityItemEdit(ACTAPP, ACTAPP.ActFramework, CustomSubEntity, EntityManagerAttendance, BindingSource2, True)
                        End If
                    End If

                Case AssemblyInfo.AsmName & EntityNameEnrollment
                    Dim Form As New frmEnrollment
                    If Form.ShowDialog() = DialogResult.OK Then
                        Dim CustomSubItem As CustomSubEntityGallanex = Nothing
                        CustomSubItem = Form.getSelectSubItem
                        If Not CustomSubItem Is Nothing Then
                            ' The item is saved only when the contact was actually added.
                            If AddContactToEntity(ACTAPP.ActFramework, CustomSubItem, ACTAPP.ApplicationState.CurrentContact) Then
                                CustomSubItem.Update()
                            End If
                        End If
                    End If

                Case "mnuEntity"
                Case "mnuEntityNew"
                Case "mnuEntityDuplicate"
                Case "mnuEntityDelete"
                Case "mnuViewToolbar"
            End Select

        Catch ex As Exception
            LogError.Write(ex, "Toolkit_EventCommandClick")

        End Try
    End Sub

    Public Sub OpenAbout(Text As String)
        Try
            Dim Form As New frmAboutBox
            Form.Show(ACTAPP)
            ' Form.Show is modeless, so the cached managers are cleared right away, not when the box
            ' closes. The next access looks up the entity again under whatever name is saved by
            ' then.
            EntityManagerEnrollment = Nothing
            EntityManagerAttendance = Nothing
        Catch ex As Exception
            LogError.Write(ex, "OpenAbout")
        End Try
    End Sub

End Class
