' Hosts an AttachedToList control inside an Act! layout and ties its life cycle to the host's
' layout events. Assigning Style drives everything. In the designer it shows a
' ComponentListPlaceHolder. At run time it calls AddComponent, which reloads preferences, builds
' the list once with the ShowContacts, ShowCompanies and ShowGroups flags, and subscribes to four
' ApplicationState layout events. LayoutLoading discards the list when the incoming layout type
' matches the parent form's title, so a later Style assignment builds a fresh one. Disposal
' detaches the handlers and removes the list, and preferences are kept per component Name.
Imports System.ComponentModel
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports Act.UI

Imports Act.Shared.ComponentModel
Imports Act.UI.LayoutDesigner

Imports Gallanex.Common.Classes.CustomControls

<Act.Shared.ComponentModel.CustomControl(False)> _
<Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName()> _
Public Class ComponentsBaseOppGallanex
    Implements Act.Shared.ComponentModel.IHostControlBoundComponent

#Region "Component Variables"
    ''' <summary>
    ''' Both host references come from the ActApplication singleton in the constructor. Preference
    ''' paths and event subscriptions below all use them.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private ProductMode As GallanexEnumorators.ProductMode = GallanexEnumorators.ProductMode.NONE
    Private SessionType As GallanexEnumorators.SessionType = GallanexEnumorators.SessionType.None

    ''' <summary>
    ''' Rebuilt on every LoadPreferences call while Name is set. Style and EntityTabMode read and
    ''' write their keys through it.
    ''' </summary>
    Private _PreferencesComponent As Gallanex.Common.Classes.Preferences_Component
    Private _PreferencesImpact As Preferences_Impact

#End Region

    ''' <summary>
    ''' Captures the running application and framework before any property is set, because the Style
    ''' setter, LoadPreferences and the event subscriptions all use them.
    ''' </summary>
    Sub New()
        HostApplication = Act.UI.ActApplication.Instance
        HostFramework = Act.UI.ActApplication.Instance.ActFramework
        Me.BorderStyle = Windows.Forms.BorderStyle.None

    End Sub

    ''' <summary>
    ''' Runs RemoveComponent on disposal. Without it, the ApplicationState events would keep holding
    ''' delegates to this control after it is gone, and the list would stay in Controls.
    ''' </summary>
    Public Sub Me_Disposed() Handles Me.Disposed
        RemoveComponent()
    End Sub

#Region "ACT! Component Properties"
    Private _HostControl As Windows.Forms.Control
    ''' <summary>
    ''' The control that hosts this component, stored as assigned by the host.
    ''' </summary>
    Public Property HostControl() As Windows.Forms.Control Implements IHostControlBoundComponent.HostControl
        Get
            Return _HostControl
        End Get
        Set(ByVal value As Windows.Forms.Control)
            _HostControl = value
        End Set
    End Property

#End Region

#Region "Properties"
    ''' <summary>
    ''' Read only when AddComponent first creates the AttachedToList. Changing these afterwards does
    ''' not reach a list control that already exists.
    ''' </summary>
    Private lShowContacts As Boolean = True
    Private lShowCompanies As Boolean = True
    Private lShowGroups As Boolean = True

    <Browsable(True)> _
    <Category("Design")> _
    <DefaultValue(True)> _
    Public Property ShowContacts() As Boolean
        Get
            Return lShowContacts
        End Get
        Set(ByVal value As Boolean)
            lShowContacts = value
        End Set
    End Property

    <Browsable(True)> _
    <Category("Design")> _
    <DefaultValue(True)> _
    Public Property ShowCompanies() As Boolean
        Get
            Return lShowCompanies
        End Get
        Set(ByVal value As Boolean)
            lShowCompanies = value
        End Set
    End Property

    <Browsable(True)> _
    <Category("Design")> _
    <DefaultValue(True)> _
    Public Property ShowGroups() As Boolean
        Get
            Return lShowGroups
        End Get
        Set(ByVal value As Boolean)
            lShowGroups = value
        End Set
    End Property

    <Browsable(False)> _
    <Category("ACT!")> _
    Public ReadOnly Property GetACTFramework() As Act.Framework.ActFramework
        Get
            Return HostFramework
        End Get
    End Property

    <Browsable(False)> _
    <Category("ACT!")> _
    Public ReadOnly Property GetACTApplication() As ActApplication
        Get
            Return HostApplication
        End Get
    End Property

    <Browsable(False)> _
    <Category("ACT!")> _
    Public Property PreferencesComponent() As Gallanex.Common.Classes.Preferences_Component
        Get
            Return _PreferencesComponent
        End Get
        Set(ByVal value As Gallanex.Common.Classes.Preferences_Component)
            _PreferencesComponent = value
        End Set
    End Property

    <Browsable(False)> _
    <Category("ACT!")> _
    Public Property PreferencesImpact() As Preferences_Impact
        Get
            ' Built on first read from the user preference path, the support folder and the
            ' Gallanex.UI.Toolkit subfolder, together with the workgroup path and current
            ' database. An instance assigned through the setter is returned instead.
            If _PreferencesImpact Is Nothing Then
                _PreferencesImpact = New Preferences_Impact(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
            End If
            Return _PreferencesImpact
        End Get
        Set(ByVal value As Preferences_Impact)
            _PreferencesImpact = value
        End Set
    End Property

#End Region

#Region "Design Mode Properties"
    ''' <summary>
    ''' Design-time placeholder, created at most once by the Style setter and then only restyled.
    ''' </summary>
    Private usrComponentGenericDesignMode As ComponentListPlaceHolder


    ''' <summary>
    ''' Runtime list control. It is Nothing until AddComponent runs outside the designer, and it is
    ''' reset to Nothing by RemoveComponent or a matching LayoutLoading so that the next
    ''' AddComponent builds a new one.
    ''' </summary>
    Private usrComponentControlGeneric As AttachedToList

    Private _ComponentID As String = String.Empty

    Private _EntityComponentMode As GallanexEnumorators.ComponentStyle
    ''' <summary>
    ''' Setting Style is what makes the component appear. In the designer it creates or restyles the
    ''' placeholder; at run time it calls AddComponent. The style is saved under
    ''' Entity.ComponentMode only when preferences already exist, which at run time holds after
    ''' AddComponent's LoadPreferences if Name is set.
    ''' </summary>
    <Browsable(True) _
    , Category("Data") _
    > Public Property Style() As GallanexEnumorators.ComponentStyle
        Get
            Return _EntityComponentMode
        End Get
        Set(ByVal Value As GallanexEnumorators.ComponentStyle)
            _EntityComponentMode = Value
            If Me.DesignMode Then
                If usrComponentGenericDesignMode Is Nothing Then
                    usrComponentGenericDesignMode = New ComponentListPlaceHolder
                    Me.Controls.Add(usrComponentGenericDesignMode)
                    usrComponentGenericDesignMode.Dock = System.Windows.Forms.DockStyle.Fill
                    usrComponentGenericDesignMode.BringToFront()
                End If
                usrComponentGenericDesignMode.SetStyle(Me.Style, "TableName")
            Else
                AddComponent()
            End If

            If PreferencesComponent IsNot Nothing Then
                PreferencesComponent.SetValue("Entity.ComponentMode", _EntityComponentMode.ToString)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolves the record type from the view name stored under Entity.EntityTabMode. An empty
    ''' value is first seeded with the host's current view name and saved, so later reads reuse it
    ''' instead of following the current view. For example, an empty value while the host shows
    ''' Act.UI.IGroupDetailView stores that name and returns Group. Any name outside the four listed
    ''' falls back to Contact.
    ''' </summary>
    Friend ReadOnly Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            If PreferencesComponent.GetValue("Entity.EntityTabMode") = String.Empty Then
                PreferencesComponent.SetValue("Entity.EntityTabMode", HostApplication.CurrentViewName)
            End If

            Select Case PreferencesComponent.GetValue("Entity.EntityTabMode")
                Case "Act.UI.IContactDetailView" : Return Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Contact
                Case "Act.UI.ICompanyDetailView" : Return Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Company
                Case "Act.UI.IGroupDetailView" : Return Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Group
                Case "Act.UI.IOpportunityDetailView" : Return Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Opportunity
                Case Else : Return Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Contact
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Detaches the layout handlers before dropping the list. Because this runs from the Disposed
    ''' handler, any failure is logged rather than thrown.
    ''' </summary>
    Private Sub RemoveComponent()
        Try
            DetachLayoutHandlers()
            If usrComponentControlGeneric IsNot Nothing Then
                usrComponentControlGeneric.RemoveAllHandlers()
                Me.Controls.Remove(usrComponentControlGeneric)
                usrComponentControlGeneric = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "removeControl")
        End Try

    End Sub

    ''' <summary>
    ''' RemoveHandler for a delegate that is not attached does nothing, so this can run both before
    ''' subscribing and on teardown.
    ''' </summary>
    Private Sub DetachLayoutHandlers()
        RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
        RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
    End Sub
    ''' <summary>
    ''' Builds the runtime list only once, but reloads preferences on every call, even when the list
    ''' already exists.
    ''' </summary>
    Private Sub AddComponent()
        Try
            If Me.DesignMode Then Return

            LoadPreferences()

            If usrComponentControlGeneric Is Nothing Then
                usrComponentControlGeneric = New AttachedToList

                usrComponentControlGeneric.ACTDisplayContacts = Me.ShowContacts
                usrComponentControlGeneric.ACTDisplayCompanies = Me.ShowCompanies
                usrComponentControlGeneric.ACTDisplayGroups = Me.ShowGroups


                Me.Controls.Add(usrComponentControlGeneric)
                usrComponentControlGeneric.Dock = System.Windows.Forms.DockStyle.Fill
                usrComponentControlGeneric.BringToFront()
                ' Clearing first keeps one subscription per event when the list is rebuilt after
                ' LayoutLoading discarded it, since that teardown leaves these handlers attached.
                DetachLayoutHandlers()
                AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
                AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
                AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
                AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

            End If
        Catch ex As Exception
            ' The gray background makes a failed build visible in the layout, while the exception
            ' itself goes to the log.
            Me.BackColor = Drawing.Color.LightGray
            LogError.Write(ex, "addControl")
        End Try
    End Sub

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "I- List Generic"
        End Get
    End Property
#End Region

#Region "LoadPreferences/SavePreferences"
    ''' <summary>
    ''' Returns True unless an exception was logged. The component is rebuilt only when Name is
    ''' non-empty; otherwise the earlier PreferencesComponent, if any, stays.
    ''' </summary>
    Friend Function LoadPreferences() As Boolean
        Try
            If Me.Name <> String.Empty Then

                ' Each call builds a new Preferences_Component, replacing the previous one. With
                ' Name "ComponentsBaseOppGallanex", the folder is the workgroup path followed by
                ' "\Gallanex\Toolkit\_Component Layouts\ComponentsBaseOppGallanex".
                PreferencesComponent = New Preferences_Component(HostFramework, HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Component Layouts\" & Me.Name, HostApplication.ActFramework.CurrentDatabase, "TableName", Me.Name)

            End If

            ' In the designer, Style is forced to ListGeneric. Its setter takes the design-mode
            ' branch, so it does not call back into AddComponent. The current view name is then
            ' recorded as the tab mode.
            If Me.DesignMode Then
                Me.Style = GallanexEnumorators.ComponentStyle.ListGeneric
                PreferencesComponent.SetValue("Entity.EntityTabMode", HostApplication.CurrentViewName)
            End If

            Return True
        Catch ex As Exception
            LogError.Write(ex, "ComponentBaseGallanex:LoadPreferences")
        End Try
        Return False
    End Function

    Friend Sub SavePreferences()
        Try
        Catch ex As Exception
            LogError.Write(ex, "ComponentsBaseGallanex:SavePreferences")
        End Try
    End Sub
#End Region

#Region "ACT! Events"
    ' Handle any cleanup here when the layout changes
    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As LayoutFileInfo, ByVal cea As CancelEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanging")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As LayoutFileInfo)
        Try
            If usrComponentControlGeneric Is Nothing Then Exit Sub

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoaded")
        End Try
    End Sub

    ''' <summary>
    ''' Discards the runtime list when a detail layout starts loading for the form this component
    ''' sits on. Without a parent form, currentForm stays empty and no title can match.
    ''' </summary>
    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As LayoutFileInfo)
        Try
            If usrComponentControlGeneric Is Nothing Then Exit Sub

            Dim currentForm = ""
            If Me.ParentForm IsNot Nothing Then currentForm = ParentForm.Text
            ' Each Case value combines a layout type with the title check using And. When the
            ' title matches, True converts to all bits set and leaves the layout value unchanged.
            ' For example, a CompanyDetailView layout on a form titled Company Detail hits the
            ' first Case.
            Select Case layoutFileInfo.layoutType
                Case LayoutType.CompanyDetailView And CBool(currentForm = "Company Detail")
                    ' Teardown order is: drop the list's own handlers, let it dispose its view,
                    ' take it out of Controls, dispose it, then clear the field so AddComponent
                    ' will build a new one. The layout subscriptions remain.
                    usrComponentControlGeneric.RemoveAllHandlers()
                    ' The field is typed AttachedToList, so it is cast to usrAttachedToList to
                    ' reach DisposeView.
                    DirectCast(usrComponentControlGeneric, usrAttachedToList).DisposeView()
                    Me.Controls.Remove(usrComponentControlGeneric)
                    usrComponentControlGeneric.Dispose()
                    usrComponentControlGeneric = Nothing
                ' The contact, group and opportunity detail layouts repeat the same teardown, each
                ' paired with its own form title.
                Case LayoutType.ContactDetailView And CBool(currentForm = "Contact Detail")
                    usrComponentControlGeneric.RemoveAllHandlers()
                    DirectCast(usrComponentControlGeneric, usrAttachedToList).DisposeView()
                    Me.Controls.Remove(usrComponentControlGeneric)
                    usrComponentControlGeneric.Dispose()
                    usrComponentControlGeneric = Nothing

                Case LayoutType.GroupDetailView And CBool(currentForm = "Group Detail")
                    usrComponentControlGeneric.RemoveAllHandlers()
                    DirectCast(usrComponentControlGeneric, usrAttachedToList).DisposeView()
                    Me.Controls.Remove(usrComponentControlGeneric)
                    usrComponentControlGeneric.Dispose()
                    usrComponentControlGeneric = Nothing
                Case LayoutType.OpportunityDetailView And CBool(currentForm = "Opportunity Detail")
                    usrComponentControlGeneric.RemoveAllHandlers()
                    DirectCast(usrComponentControlGeneric, usrAttachedToList).DisposeView()
                    Me.Controls.Remove(usrComponentControlGeneric)
                    usrComponentControlGeneric.Dispose()
                    usrComponentControlGeneric = Nothing

            End Select


        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoading")
        End Try
    End Sub

    ' Handle any initialization here when the layout changes
    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As LayoutFileInfo)
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanged")
        End Try
    End Sub

#End Region
End Class
