' Hosts a usrOpportunityProducts control inside an Act! layout and ties its life cycle to the
' host's layout events. Assigning Style shows a ComponentListPlaceHolder in the designer. At run
' time it calls AddComponent, which reloads the product list preferences, builds the control once
' from the host application, framework and those preferences, and subscribes to four
' ApplicationState layout events. LayoutLoading disposes the control when the incoming layout type
' matches the parent form's title, leaving the field empty for a later rebuild. Disposal removes
' the control and detaches the handlers.
Imports System.ComponentModel
Imports Gallanex.Common
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Act.UI

Imports Act.Shared.ComponentModel
Imports Act.UI.LayoutDesigner

Imports Gallanex.Common.Classes.CustomControls
<Act.Shared.ComponentModel.CustomControl(False)> _
<Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName()> _
Public Class ComponentsBaseOppProductGallanex
    Implements Act.Shared.ComponentModel.IHostControlBoundComponent

#Region "Component Variables"
    ''' <summary>
    ''' Taken from the ActApplication singleton in the constructor and passed straight into the
    ''' usrOpportunityProducts constructor.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private ProductMode As GallanexEnumorators.ProductMode = GallanexEnumorators.ProductMode.NONE
    Private SessionType As GallanexEnumorators.SessionType = GallanexEnumorators.SessionType.None

    ''' <summary>
    ''' Assigned by LoadPreferences, which the getter calls on first read and AddComponent calls on
    ''' every run.
    ''' </summary>
    Private _PreferencesProductList As Gallanex.Common.Classes.Preferences_View

    Private _PreferencesImpact As Preferences_Impact

    Private _ShowToolbar As Boolean = True
    Private _ShowHeader As Boolean = True
#End Region

    ''' <summary>
    ''' Captures the host references first, since LoadPreferences checks HostFramework.IsLoggedOn
    ''' and AddComponent hands both to the child control.
    ''' </summary>
    Sub New()
        HostApplication = Act.UI.ActApplication.Instance
        HostFramework = Act.UI.ActApplication.Instance.ActFramework
        Me.BorderStyle = Windows.Forms.BorderStyle.None

    End Sub

    ''' <summary>
    ''' Disposal runs RemoveComponent so the ApplicationState events stop calling into this control.
    ''' </summary>
    Public Sub Me_Disposed() Handles Me.Disposed
        RemoveComponent()
    End Sub

#Region "ACT! Component Properties"
    Private _HostControl As Windows.Forms.Control
    ''' <summary>
    ''' Stored exactly as the host assigns it; nothing in this class reads it.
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
    Public Property PreferencesProductList() As Preferences_View
        Get
            ' The first read runs LoadPreferences, which assigns the field through this property's
            ' setter. If Name is empty, nothing is assigned and the getter returns Nothing.
            If _PreferencesProductList Is Nothing Then
                LoadPreferences()
            End If
            Return _PreferencesProductList
        End Get
        Set(ByVal value As Preferences_View)
            _PreferencesProductList = value
        End Set
    End Property


    <Browsable(False)> _
    <Category("ACT!")> _
    Public Property PreferencesImpact() As Preferences_Impact
        Get
            ' Created on first read from the preference path, support folder and
            ' Gallanex.UI.Toolkit subfolder, plus the workgroup path and current database.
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
    ''' Design-time placeholder, created at most once by the Style setter.
    ''' </summary>
    Private usrComponentGenericDesignMode As ComponentListPlaceHolder
    ''' <summary>
    ''' Runtime product control. It is Nothing until AddComponent runs, and again after
    ''' RemoveComponent or a matching LayoutLoading.
    ''' </summary>
    Private usrComponentControlGeneric As usrOpportunityProducts

    Private _ComponentID As String = String.Empty

    Private _EntityComponentMode As GallanexEnumorators.ComponentStyle
    ''' <summary>
    ''' The mode is written to preferences without a null check. Reading PreferencesProductList
    ''' loads preferences on demand, which covers the designer branch where AddComponent never runs.
    ''' </summary>
    <Browsable(True) _
    , Category("Data") _
    > _
    Public Property Style() As GallanexEnumorators.ComponentStyle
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

            PreferencesProductList.SetValue("Entity.ComponentMode", _EntityComponentMode.ToString)
        End Set
    End Property

    ''' <summary>
    ''' Maps the stored view name to a record type, seeding an empty value from the current view and
    ''' saving it. For example, Act.UI.IOpportunityDetailView gives Opportunity, and any unlisted
    ''' name gives Contact.
    ''' </summary>
    Friend ReadOnly Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            If PreferencesProductList.GetValue("Entity.EntityTabMode") = String.Empty Then
                PreferencesProductList.SetValue("Entity.EntityTabMode", HostApplication.CurrentViewName)
            End If

            Select Case PreferencesProductList.GetValue("Entity.EntityTabMode")
                Case "Act.UI.IContactDetailView" : Return Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Contact
                Case "Act.UI.ICompanyDetailView" : Return Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Company
                Case "Act.UI.IGroupDetailView" : Return Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Group
                Case "Act.UI.IOpportunityDetailView" : Return Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Opportunity
                Case Else : Return Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Contact
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Removes the control first, then detaches the layout handlers. Errors are only logged,
    ''' because this runs from the Disposed handler.
    ''' </summary>
    Private Sub RemoveComponent()
        Try
            If usrComponentControlGeneric IsNot Nothing Then
                usrComponentControlGeneric.RemoveAllHandlers()
                Me.Controls.Remove(usrComponentControlGeneric)
                usrComponentControlGeneric = Nothing
            End If
            DetachLayoutHandlers()
        Catch ex As Exception
            LogError.Write(ex, "removeControl")
        End Try

    End Sub

    ''' <summary>
    ''' Unsubscribing a delegate that is not attached does nothing, so this runs both before
    ''' AddHandler and on teardown.
    ''' </summary>
    Private Sub DetachLayoutHandlers()
        RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
        RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
    End Sub
    ''' <summary>
    ''' Preferences are reloaded before the Nothing check. Each run-time Style assignment therefore
    ''' replaces PreferencesProductList, while an existing control keeps the preferences instance it
    ''' was built with.
    ''' </summary>
    Private Sub AddComponent()
        Try
            If Me.DesignMode Then Return

            LoadPreferences()

            If usrComponentControlGeneric Is Nothing Then
                usrComponentControlGeneric = New usrOpportunityProducts(HostApplication, HostFramework, PreferencesProductList, HostApplicationType.BaseComponent)

                Me.Controls.Add(usrComponentControlGeneric)
                usrComponentControlGeneric.Dock = System.Windows.Forms.DockStyle.Fill
                usrComponentControlGeneric.BringToFront()
                ' Clearing before adding keeps one subscription per event when the control is
                ' rebuilt after LayoutLoading, which leaves these handlers attached.
                DetachLayoutHandlers()
                AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
                AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
                AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
                AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

            End If
        Catch ex As Exception
            ' A failed build shows as a gray area, and the exception is logged.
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
    ''' Chooses the profile location from the logon state. When logged on, it uses the workgroup
    ''' path and the current database name; a database named Sales gives profile file name Sales.
    ''' When logged off, the path is empty and the file name is _Startup. Returns True unless an
    ''' exception was logged.
    ''' </summary>
    Friend Function LoadPreferences() As Boolean
        Try
            If Me.Name <> String.Empty Then
                Dim PROD_ProfilePath As String = String.Empty
                Dim PROD_ProfileFileName = "_Startup"
                If HostFramework.IsLoggedOn Then
                    PROD_ProfilePath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    PROD_ProfileFileName = HostFramework.CurrentDatabase
                End If
                PreferencesProductList = New Preferences_View(GetPreferencePath() & "\" & GallanexSupportFolder & "Gallanex.Views.Product_ServiceList\", PROD_ProfilePath, PROD_ProfileFileName, "Product_Service", False, String.Empty)
                PreferencesProductList.CurrentDatabaseName = PROD_ProfileFileName
            End If

            ' In the designer, Style is forced to ListGeneric. Its setter reads
            ' PreferencesProductList again, which is already assigned when Name is set, so no
            ' second load starts.
            If Me.DesignMode Then
                Me.Style = GallanexEnumorators.ComponentStyle.ListGeneric
                PreferencesProductList.SetValue("Entity.EntityTabMode", HostApplication.CurrentViewName)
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
    ''' Discards the product control when a detail layout starts loading for the form hosting it.
    ''' Without a parent form, the title stays empty and cannot match.
    ''' </summary>
    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As LayoutFileInfo)
        Try
            If usrComponentControlGeneric Is Nothing Then Exit Sub

            Dim currentForm = ""
            If Me.ParentForm IsNot Nothing Then currentForm = ParentForm.Text
            ' Each Case combines a layout type and the title check with And. A matching title
            ' keeps the layout value intact, so for example an OpportunityDetailView layout on a
            ' form titled Opportunity Detail hits the fourth Case.
            Select Case layoutFileInfo.layoutType
                Case LayoutType.CompanyDetailView And CBool(currentForm = "Company Detail")
                    ' Teardown drops the control's handlers, disposes its view, removes it from
                    ' Controls, disposes it, and clears the field so AddComponent can rebuild. The
                    ' layout subscriptions stay attached.
                    usrComponentControlGeneric.RemoveAllHandlers()
                    usrComponentControlGeneric.DisposeView()
                    Me.Controls.Remove(usrComponentControlGeneric)
                    usrComponentControlGeneric.Dispose()
                    usrComponentControlGeneric = Nothing
                ' The contact, group and opportunity layouts repeat this teardown, each checked
                ' against its own form title.
                Case LayoutType.ContactDetailView And CBool(currentForm = "Contact Detail")
                    usrComponentControlGeneric.RemoveAllHandlers()
                    usrComponentControlGeneric.DisposeView()
                    Me.Controls.Remove(usrComponentControlGeneric)
                    usrComponentControlGeneric.Dispose()
                    usrComponentControlGeneric = Nothing

                Case LayoutType.GroupDetailView And CBool(currentForm = "Group Detail")
                    usrComponentControlGeneric.RemoveAllHandlers()
                    usrComponentControlGeneric.DisposeView()
                    Me.Controls.Remove(usrComponentControlGeneric)
                    usrComponentControlGeneric.Dispose()
                    usrComponentControlGeneric = Nothing
                Case LayoutType.OpportunityDetailView And CBool(currentForm = "Opportunity Detail")
                    usrComponentControlGeneric.RemoveAllHandlers()
                    usrComponentControlGeneric.DisposeView()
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
