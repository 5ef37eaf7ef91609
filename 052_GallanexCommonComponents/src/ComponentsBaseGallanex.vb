' Hosts a generic list view as a component inside the host application's layouts. Setting Style
' drives everything. In design mode it shows a placeholder. At runtime it calls AddComponent,
' which loads preferences (and may prompt for a custom table) and then builds one
' usrComponentControlGeneric that fills the control. While that child exists, a LayoutLoading
' handler stays registered; loading a screen layout tears the child down, and disposing this
' control removes it too. A separate licensing path works out the session type and registration
' folders, then sets ProductMode, which CanShowComponent turns into a yes or no.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Data.SqlClient
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Views
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.GridEx

Imports Act.UI
Imports Act.UI.LayoutDesigner
Imports Act.Framework.MutableEntities
Imports Act.Framework
Imports Act.Framework.Interfaces
Imports Act.Shared
Imports Act.Shared.ComponentModel
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization

<CustomControlAttribute(False), _
LayoutToolboxItemFriendlyNameAttribute> _
Partial Public Class ComponentsBaseGallanex
    Inherits UserControl
    Implements IHostControlBoundComponent

#Region " ACT! Properites "
    ''' <summary>
    ''' Both host references are read from ActApplication.Instance when the control is constructed,
    ''' and every method below uses them.
    ''' </summary>
    Private HostApplication As ActApplication = ActApplication.Instance()
    Private HostFramework As ActFramework = ActApplication.Instance.ActFramework
    Private ProductMode As GallanexEnumorators.ProductMode = GallanexEnumorators.ProductMode.Café 'Always Start wiht Great license policy
    ''' <summary>
    ''' Only UpdateProductMode changes this value. Any value other than ActiveDesktop switches the
    ''' registration path to the roaming profile and turns on the per-user license check.
    ''' </summary>
    Private SessionType As GallanexEnumorators.SessionType = GallanexEnumorators.SessionType.ActiveDesktop

    Private _PreferencesComponent As Preferences_Component
    Private _PreferencesImpact As Preferences_Impact
    Private _ShowToolbar As Boolean = True
    Private _ShowHeader As Boolean = True

    Private _HostControl As System.Windows.Forms.Control
    ''' <summary>
    ''' Only one of these two children is created, depending on DesignMode: the placeholder through
    ''' the Style setter, or the generic control through AddComponent.
    ''' </summary>
    Private usrComponentGenericDesignMode As ComponentListPlaceHolder
    Dim usrComponentControlGeneric As usrComponentControlGeneric

    Private _EntityDisplayName As String
    Private _TableName As String
    ''' <summary>
    ''' Defaults to act_opportunities until a caller sets ACTTableName, and is passed unchanged to
    ''' the generic control when that control is built.
    ''' </summary>
    Private _ACTTableName As Classes.ACTData.ACTTableName = Classes.ACTData.ACTTableName.act_opportunities
    Private _ComponentID As String = String.Empty
#End Region


#Region "Impact Specific Properties"
    <Category("ACT!"), Browsable(False)> _
    Public ReadOnly Property GetACTFramework() As Act.Framework.ActFramework
        Get
            Return HostFramework
        End Get
    End Property

    <Category("ACT!"), Browsable(False)> _
    Public Property EntityDisplayName() As String
        Get
            Return _EntityDisplayName
        End Get
        Set(ByVal Value As String)
            _EntityDisplayName = Value
        End Set
    End Property

    <Category("ACT!"), Browsable(False)> _
    Public Property PreferencesComponent() As Preferences_Component
        Get
            ' The first read calls LoadPreferences, which may show a dialog. If Name is empty or
            ' loading fails, the field stays Nothing, so callers must check the result, as the
            ' Style setter does.
            If _PreferencesComponent Is Nothing Then LoadPreferences()
            Return _PreferencesComponent
        End Get
        Set(ByVal value As Preferences_Component)
            _PreferencesComponent = value
        End Set
    End Property

    <Category("ACT!"), Browsable(False)> _
    Public Property PreferencesImpact() As Preferences_Impact
        Get
            If _PreferencesImpact Is Nothing Then
                ' Built on first read from the user's Documents folder, the workgroup supplemental
                ' file path and the current database. Assigning through the property stores it, so
                ' later reads reuse the same instance.
                Me.PreferencesImpact = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase)
            End If
            Return _PreferencesImpact
        End Get
        Set(ByVal value As Preferences_Impact)
            _PreferencesImpact = value
        End Set
    End Property

    <Category("Data"), Browsable(False)> _
    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal value As String)
            _TableName = value
        End Set
    End Property

    <Category("Data"), Browsable(False)> _
    Public Property ACTTableName() As Classes.ACTData.ACTTableName
        Get
            Return _ACTTableName
        End Get
        Set(ByVal value As Classes.ACTData.ACTTableName)
            _ACTTableName = value
        End Set
    End Property

    ''' <summary>
    ''' Backing field for Style; it holds the enum's zero value until Style is first set.
    ''' </summary>
    Dim _EntityComponentMode As GallanexEnumorators.ComponentStyle
    <Category("Data"), Browsable(True)> _
    Public Property Style() As GallanexEnumorators.ComponentStyle

        Get
            Return _EntityComponentMode
        End Get

        Set(ByVal value As GallanexEnumorators.ComponentStyle)
            ' The value is stored first so that the placeholder and the generic control built
            ' below read the new style through the Style getter.
            _EntityComponentMode = value

            If DesignMode Then
                ' The placeholder is created once and only restyled on later sets, so repeated
                ' Style changes in the designer do not stack controls.
                If usrComponentGenericDesignMode Is Nothing Then
                    usrComponentGenericDesignMode = New ComponentListPlaceHolder()
                    Controls.Add(usrComponentGenericDesignMode)
                    usrComponentGenericDesignMode.Dock = DockStyle.Fill
                    usrComponentGenericDesignMode.BringToFront()
                End If
                usrComponentGenericDesignMode.SetStyle(Style, TableName)
            Else
                ' At runtime, setting Style is what builds the list control. AddComponent does
                ' nothing if a child already exists, so a later Style change reaches the child
                ' only after it has been torn down.
                AddComponent()
            End If


            ' Reading PreferencesComponent here can itself call LoadPreferences. The mode is
            ' written under the Entity.ComponentMode key only when preferences are available.
            Dim prefs As Preferences_Component = PreferencesComponent
            If Not prefs Is Nothing Then prefs.SetValue("Entity.ComponentMode", _EntityComponentMode.ToString)
        End Set
    End Property
#End Region

#Region "Component Manipulation"
    Public Sub New()
        With Me
            .BorderStyle = BorderStyle.None
            ' The background colour doubles as a status hint: light blue by default, light gray
            ' when AddComponent fails, and gray when the table dialog in LoadPreferences is
            ' cancelled.
            .BackColor = Color.LightBlue
        End With
    End Sub

    Public Sub Me_Disposed() Handles Me.Disposed
        ' Runs on disposal so the LayoutLoading subscription on the host application state does
        ' not outlive this control.
        RemoveComponent()
    End Sub

    ''' <summary>
    ''' Set by the host through IHostControlBoundComponent; this class only stores and returns it.
    ''' </summary>
    Property HostControl() As System.Windows.Forms.Control Implements Act.Shared.ComponentModel.IHostControlBoundComponent.HostControl
        Get
            Return _HostControl
        End Get
        Set(ByVal Value As Control)
            _HostControl = Value
        End Set
    End Property

    Private Sub RemoveComponent()
        Try
            ' Unhooking comes first so no LayoutLoading event can reach a child that is being
            ' removed.
            RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
            If Not usrComponentControlGeneric Is Nothing Then

                ' Unlike ACTAppState_LayoutLoading, this path detaches the child's handlers and
                ' drops it from Controls without calling DisposeView or Dispose on it.
                usrComponentControlGeneric.RemoveAllHandlers()

                Controls.Remove(usrComponentControlGeneric)
                usrComponentControlGeneric = Nothing
            End If
        Catch ex As Exception
            LogError.Write(ex, "removeControl")
        End Try
    End Sub

    Private Sub AddComponent()
        Try
            ' The live control is never built in the designer; the Style setter shows the
            ' placeholder instead.
            If DesignMode Then Exit Sub

            ' Runs before the child is built, so the TableName passed to the constructor is the
            ' one settled here, possibly through the custom table dialog.
            LoadPreferences()

            'Universial Control
            If usrComponentControlGeneric Is Nothing Then
                usrComponentControlGeneric = New usrComponentControlGeneric(HostApplication,
                                                                          HostFramework,
                                                                          GallanexEnumorators.ApplicationMode.Component,
                                                                          GallanexEnumorators.EntityTabMode.Entity,
                                                                          Style,
                                                                          ACTTableName,
                                                                          TableName,
                                                                          EntityDisplayName,
                                                                          False,
                                                                          PreferencesImpact,
                                                                          Name,
                                                                          GallanexEnumorators.HostApplicationType.Layout)
                Controls.Add(usrComponentControlGeneric)
                usrComponentControlGeneric.Dock = DockStyle.Fill
                usrComponentControlGeneric.BringToFront()

                ' The handler is added only when a new child is created. Each child therefore has
                ' one subscription, which RemoveComponent or ACTAppState_LayoutLoading later
                ' removes.
                AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
            End If

        Catch ex As Exception
            ' A failure while building leaves no new child in place; it only marks the control
            ' light gray and logs the error.
            BackColor = Color.LightGray
            LogError.Write(ex, "addControl")
        End Try
    End Sub

#End Region

#Region "Liscensing & Registration"
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "Generic List Control"
        End Get
    End Property

    Private Sub UpdateProductMode()
        Try
            ' Each product detail is looked up for the same plugin mode, Impact_Components, and
            ' all of them feed the Registration object at the end.
            Dim ProdSKU As String = GallanexEnumorators.GetProductSKU(Utilities.GallanexEnumorators.PluginMode.Impact_Components).ToString
            Dim ProdName As String = GallanexEnumorators.GetProductName(Utilities.GallanexEnumorators.PluginMode.Impact_Components).ToString
            Dim ProdRegFile As String = GallanexEnumorators.GetProductRegistrationFile(Utilities.GallanexEnumorators.PluginMode.Impact_Components).ToString
            Dim ProdDesc As String = GallanexEnumorators.GetProductDescription(Utilities.GallanexEnumorators.PluginMode.Impact_Components).ToString
            Dim ProdWebURL As String = GallanexEnumorators.GetProductWebAboutPage(Utilities.GallanexEnumorators.PluginMode.Impact_Components).ToString

            Dim RegDataPath As String = String.Empty
            Dim RegLocalDataPath As String = String.Empty
            Try
                ' This is the calling assembly's file name without its extension, with one fixed
                ' name fragment replaced. The result names the folder used in both registration
                ' data paths.
                Dim dllLocation As String = Utilities.Computer.JustFileNameNoExt(Assembly.GetCallingAssembly.Location)
                dllLocation = dllLocation.Replace("Gallanex.Common.Component", "Gallanex.UI.Impact.Component")

                RegDataPath = Gallanex.Common.WebService.Registration.GetRegistrationDataPath(dllLocation)
                RegLocalDataPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\\Gallanex Impact V5\" & dllLocation & "\"
#Region " Registration "

                Try
                    ' Init local properties
                    If Not Environment.GetEnvironmentVariable("SessionName") Is Nothing Then
                        ' Only the first three upper-cased letters of SessionName decide the type:
                        ' ICA gives Citrix, RDP depends on whether the OS is a server, and
                        ' anything else gives ActiveDesktop. A value shorter than three characters
                        ' makes Substring throw, and the Catch below falls back to the OS check.
                        Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                            Case "ICA"
                                SessionType = GallanexEnumorators.SessionType.Citrix
                            Case "RDP"
                                Try
                                    If OSInfo.GetIsOSServer() Then
                                        SessionType = GallanexEnumorators.SessionType.TerminalAppRemote
                                        ' Both RDP branches point RegDataPath at common
                                        ' application data, but the server case is overwritten
                                        ' below because TerminalAppRemote is not ActiveDesktop.
                                        ' For example, RDP on a server ends with the roaming
                                        ' ApplicationData path, while RDP on a workstation keeps
                                        ' the common path.
                                        RegDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\\Gallanex Impact V5\" & dllLocation & "\"
                                    Else
                                        SessionType = GallanexEnumorators.SessionType.ActiveDesktop
                                        RegDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\\Gallanex Impact V5\" & dllLocation & "\"
                                    End If
                                Catch ex As Exception
                                    SessionType = GallanexEnumorators.SessionType.TerminalAppRemote
                                End Try
                            Case "CON"
                                SessionType = GallanexEnumorators.SessionType.ActiveDesktop
                            Case Else
                                SessionType = GallanexEnumorators.SessionType.ActiveDesktop
                        End Select

                    Else
                        SessionType = GallanexEnumorators.SessionType.ActiveDesktop
                    End If
                Catch ex As Exception
                    If OSInfo.GetIsOSServer Then
                        SessionType = GallanexEnumorators.SessionType.TerminalAppRemote
                    Else
                        SessionType = GallanexEnumorators.SessionType.ActiveDesktop
                    End If
                    Utilities.LogError.Write(ex, "GetEnvironmentVariable:SessionName")
                End Try

                ' Citrix and terminal sessions get a per-user registration folder and must also
                ' pass the user list check below.
                If Not SessionType = GallanexEnumorators.SessionType.ActiveDesktop Then
                    RegDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V5\" & dllLocation & "\"

                    'Validate License
                    Try
                        Dim UserRules As New GridEx.Rules

                        Dim AvailUserConfigFilePath As String = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\Gallanex.Common.ServerConfig\" & ProdSKU & "." & HostFramework.CurrentDatabase & ".Users"
                        ' If there is no user list file for this SKU and database, the check is
                        ' skipped and registration goes ahead. If the file exists, the current
                        ' contact must appear in it as enabled.
                        If IO.File.Exists(AvailUserConfigFilePath) Then
                            UserRules = Classes.Activities.LoadCalendarAvailUsersFromXML(HostFramework, AvailUserConfigFilePath)

                            Dim bValidated As Boolean = False
                            For Each RowUser As DataRow In UserRules.Tables(0).Rows
                                ' A row passes only when its Key equals the current user's contact
                                ' ID and its isEnabled is True. The first passing row ends the
                                ' loop.
                                If RowUser.Item("Key").ToString = HostFramework.Contacts.GetMyRecord.ID.ToString And RowUser.Item("isEnabled") = True Then bValidated = True : Exit For
                            Next
                            ' Leaving here, or on any error caught below, skips registration.
                            ' ProductMode then keeps its earlier value, Café at startup, for which
                            ' CanShowComponent returns False.
                            If Not bValidated Then Exit Sub
                        End If
                    Catch ex As Exception
                        Utilities.LogError.Write(ex)
                        Exit Sub
                    End Try
                End If
            Catch ex As Exception
                ' Errors caught here are logged and then passed over, so registration still runs
                ' with whatever RegDataPath was set before the failure.
                Utilities.LogError.Write(ex, "AfterLogon:GetEnvironmentVariable")
            End Try

            Dim Registration As New Gallanex.Common.WebService.Registration(HostFramework.Contacts.GetMyRecord,
            Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp"),
            GallanexEnumorators.PluginMode.Impact_Components,
            ProdSKU,
            "Gallanex.UI.Impact.Component.v5",
            ProdName,
            "Impact Components",
            ProdRegFile,
            ProdDesc,
            ProdWebURL,
            False,
            False,
            RegDataPath,
            RegLocalDataPath)

            ' The registration result replaces ProductMode, which CanShowComponent reads.
            ProductMode = DirectCast(Registration.GetRegistrationModeNoSplashScreen(HostApplication), GallanexEnumorators.ProductMode)
#End Region

        Catch ex As Exception
            LogError.Write(ex, "PluginMode.Components")
        End Try
    End Sub

    Private Function CanShowComponent() As Boolean
        Try
            ' Trial and Premium allow the component, while Demo and Café do not. Any other mode,
            ' or a caught exception, falls off the end and returns False, the default for a
            ' Boolean function.
            Select Case ProductMode
                Case Utilities.GallanexEnumorators.ProductMode.Trial
                    Return True

                Case Utilities.GallanexEnumorators.ProductMode.Demo
                    Return False

                Case Utilities.GallanexEnumorators.ProductMode.Premium
                    Return True

                Case Utilities.GallanexEnumorators.ProductMode.Café
                    Return False
            End Select
        Catch ex As Exception
            LogError.Write(ex, "PluginMode.Components")
        End Try
    End Function

    'Window Functions
    Friend Function LoadPreferences() As Boolean
        Try
            ' The table prompt runs only for a named control whose TableName is still empty. With
            ' an empty Name, both this step and the preferences step are skipped, and the function
            ' still returns True.
            If Not Name = String.Empty Then
                If TableName = String.Empty Then
                    ' With no custom sub-entities there is nothing to pick, so the user is told
                    ' and False is returned without creating preferences.
                    If HostFramework.CustomEntities.GetCustomSubEntities.Length = 0 Then
                        MessageBox.Show("Please create a custom table before using the custom control.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    Else
                        Using dlgResults As New frmSelectCustomTable(HostApplication, HostFramework, TableName, True, GallanexEnumorators.ComponentStyle.jgx1)
                            If dlgResults.ShowDialog() = DialogResult.OK Then
                                ' The chosen table is stored in TableName and used in the
                                ' preferences path below. Cancel greys the control and returns
                                ' False.
                                TableName = dlgResults.GetTableName
                            Else
                                BackColor = System.Drawing.Color.Gray
                                Return False
                            End If
                        End Using
                    End If
                End If
            End If

            If Not Name = String.Empty Then
                ' Each call replaces any existing preferences with a fresh object whose path is
                ' the workgroup folder plus the control Name.
                PreferencesComponent = New Preferences_Component(HostFramework,
                                             HostApplication.ActFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Component Layouts\" & Name,
                                             HostApplication.ActFramework.CurrentDatabase,
                                             TableName,
                                             Name)
            End If

            If DesignMode Then
                ' In the designer the style is reset to jgx1 after preferences are assigned, so
                ' the nested Style setter finds PreferencesComponent already in place when Name is
                ' set.
                Style = GallanexEnumorators.ComponentStyle.jgx1
            End If

            Return True
        Catch ex As Exception
            LogError.Write(ex, "ComponentBaseGallanex:LoadPreferences")
        End Try
        ' Reached only after an exception has been logged.
        Return False
    End Function

    Friend Sub SavePreferences()
        Try


        Catch ex As Exception
            LogError.Write(ex, "ComponentsBaseGallanex:SavePreferences")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanging")
        End Try
    End Sub
    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As LayoutFileInfo)
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoaded")
        End Try
    End Sub
    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As LayoutFileInfo)
        Try
            ' Only screen layouts trigger teardown; other layout types leave the child in place.
            If layoutFileInfo.layoutType = Act.UI.LayoutDesigner.LayoutType.Screen Then
                If Not usrComponentControlGeneric Is Nothing Then
                    ' The subscription is dropped, then the child is unhooked, its view disposed,
                    ' and it is removed and disposed, in that order. The next Style set then goes
                    ' through AddComponent to build a new child and subscribe again.
                    RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
                    usrComponentControlGeneric.RemoveAllHandlers()
                    usrComponentControlGeneric.DisposeView()
                    Controls.Remove(usrComponentControlGeneric)
                    usrComponentControlGeneric.Dispose()
                    usrComponentControlGeneric = Nothing
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoading")
        End Try
    End Sub
    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As LayoutFileInfo)
        Try


        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanged")
        End Try
    End Sub

#End Region

End Class
