' Displays one memo-style field of the current Act! contact, company, group or opportunity in the
' hosted rich text editor (usrRTFEditor) and writes edits back to that record. The FieldName
' setter looks up a field descriptor for the selected TableName and subscribes to the matching
' current-record events, which call RefreshUI to load the value into the editor. Once a layout has
' loaded, editor text changes reach UpdateField, which stores the text through the same
' descriptor. The Refreshing flag, shared by these two methods, keeps a load from being written
' straight back. TableName must be set before FieldName. A separate registration check stores a
' ProductMode that CanShowComponent reads.
Imports Act.Shared.ComponentModel
Imports Act.UI
Imports Act.UI.Designers
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Gallanex.Common.GridEx
Imports Act.UI.LayoutDesigner
Imports System.ComponentModel
Imports System.Windows.Forms.Control
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.WebService

<LayoutToolboxItemFriendlyName(), CustomControl(False)> _
Partial Public Class RichEditControlBaseGallanex
    Inherits UserControl
    Implements IHostControlBoundComponent

    ''' <summary>
    ''' The App
    ''' </summary>
    Dim HostApplication As ActApplication

    ''' <summary>
    ''' The Framework
    ''' </summary>
    Dim HostFramework As ActFramework

    ''' <summary>
    ''' Starts as Unregistered, so CanShowComponent answers False until UpdateProductMode obtains a
    ''' mode from the registration check.
    ''' </summary>
    Dim ProductMode As Gallanex.Common.Utilities.GallanexEnumorators.ProductMode = Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Unregistered
#Region "   PRIVATE "

    ''' <summary>
    ''' Default session kind; UpdateProductMode overwrites it from the SessionName environment
    ''' variable before choosing where registration data is kept.
    ''' </summary>
    Dim SessionType As Gallanex.Common.Utilities.GallanexEnumorators.SessionType = Gallanex.Common.Utilities.GallanexEnumorators.SessionType.RDP

    Private _TableName As ACTTableName
    Private _FieldName As String

    ''' <summary>
    ''' After the FieldName setter runs, at most the descriptor that matches TableName is non-null.
    ''' UpdateField and RefreshUI call only that one, so if a lookup returned Nothing, those calls
    ''' throw inside their Try blocks and are logged.
    ''' </summary>
    Private ContactFieldDescriptor As ContactFieldDescriptor
    Private CompanyFieldDescriptor As CompanyFieldDescriptor
    Private GroupFieldDescriptor As GroupFieldDescriptor
    Private OpportunityFieldDescriptor As MutableEntityFieldDescriptor

    ''' <summary>
    ''' Kept as one stored delegate because RefreshUI takes no parameters, so converting it to
    ''' EventHandler builds a relaxed-delegate wrapper. Removing this same instance is what lets
    ''' RemoveHandler find the wrapper that AddHandler attached.
    ''' </summary>
    Private RefreshListDetailsEventHandler As EventHandler = AddressOf RefreshUI
    ''' <summary>
    ''' True only while RefreshUI is filling the editor. UpdateField checks it so the change events
    ''' raised by that fill are not saved back into the record.
    ''' </summary>
    Private Refreshing As Boolean

#End Region

#Region "   PROPERTIES   "
    ''' <summary>
    ''' The getter and setter forward to the inner editor, which holds the actual value. The setter
    ''' also warns the layout designer about a side effect on other controls.
    ''' </summary>
    <Browsable(True), DefaultValue(False), Category("Behavior"), Description("Does the memo use the return key to insert a new paragraph. When TRUE you must set 'Enter stop enabled' properties of ALL other controls to FALSE for this options to work correctly")> _
    Public Property AcceptsReturn() As Boolean
        Get
            Return usrRTFEditor.AcceptsReturn
        End Get
        Set(ByVal Value As Boolean)
            usrRTFEditor.AcceptsReturn = Value
            ' The message box appears only in the layout designer; at run time the setter just
            ' passes the value on.
            If Me.DesignMode Then
                If Value Then
                    MessageBox.Show("Memo field extended has the 'AcceptsReturn' property set to TRUE. " & vbCr & vbCr & "When this option is TRUE you must set the 'Enter stop enabled' properties of ALL other controls to FALSE for this options to work correctly", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End Set
    End Property

    <Browsable(True), DefaultValue(True), Category("Behavior"), Description("Does the memo accept tab keys.")> _
    Public Property AcceptsTab() As Boolean
        Get
            Return usrRTFEditor.AcceptsTab
        End Get
        Set(ByVal Value As Boolean)
            usrRTFEditor.AcceptsTab = Value
        End Set
    End Property

    <Browsable(True), DefaultValue(True), Category("Layout"), Description("Specifies if top toolbar visible.")> _
    Public Property ShowToolbar() As Boolean
        Get
            Return usrRTFEditor.ShowToolbar
        End Get
        Set(ByVal value As Boolean)
            usrRTFEditor.ShowToolbar = value
        End Set
    End Property

    ''' <summary>
    ''' The value is stored on the inner editor. The DefaultValue attribute affects only how the
    ''' designer serializes the property; it does not set the editor's starting value.
    ''' </summary>
    <Browsable(True), DefaultValue(1), Category("Behavior"), Description("AsYouType = Underline errors as you type. OnDemand = only when the spell check button is clicked.")> _
    Public Property SpellCheckMode() As DevExpress.XtraSpellChecker.SpellCheckMode
        Get
            Return usrRTFEditor.SpellCheckMode
        End Get
        Set(ByVal Value As DevExpress.XtraSpellChecker.SpellCheckMode)
            usrRTFEditor.SpellCheckMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Shadows hides the base member of the same name, so code that holds this control as its own
    ''' type reads and sets the editor's flag rather than the UserControl's.
    ''' </summary>
    <Browsable(False)> _
    Public Shadows Property isVisible() As Boolean
        Get
            Return usrRTFEditor.isVisible
        End Get
        Set(ByVal Value As Boolean)
            usrRTFEditor.isVisible = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return usrRTFEditor.isEnabled
        End Get
        Set(ByVal Value As Boolean)
            usrRTFEditor.isEnabled = Value
        End Set
    End Property

    <Browsable(False)> _
    Public Property Tooltip() As String
        Get
            Return usrRTFEditor.Tooltip
        End Get
        Set(ByVal Value As String)
            usrRTFEditor.Tooltip = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the TableName for this control.
    ''' </summary>
    ''' <value>The TableName.</value>
    <Browsable(True), Category("Data")> _
    Public Property TableName() As ACTData.ACTTableName
        Get
            Return _TableName
        End Get
        Set(ByVal Value As ACTData.ACTTableName)
            ' Setting only the table does not rebind anything. The FieldName setter reads this
            ' value, so it has to be assigned again after a table change.
            _TableName = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the FieldName for this control.
    ''' </summary>
    ''' <value>The FieldName.</value>
    <Browsable(True), Category("Data")> _
    Public Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(ByVal Value As String)
            _FieldName = Value
            Try
                ContactFieldDescriptor = Nothing
                CompanyFieldDescriptor = Nothing
                GroupFieldDescriptor = Nothing
                OpportunityFieldDescriptor = Nothing
                ' Each FieldName change clears the descriptors above and binds the field again;
                ' each handler is removed before it is added, so it stays attached once.
                ' TableName must already be set, because it selects which lookup and which
                ' record events are used.
                If ContactFieldDescriptor Is Nothing And CompanyFieldDescriptor Is Nothing And GroupFieldDescriptor Is Nothing And OpportunityFieldDescriptor Is Nothing Then
                    ' A TableName outside these four cases leaves every descriptor Nothing and
                    ' subscribes to no record event. The layout handlers below are still attached.
                    Select Case TableName
                        Case ACTTableName.Contacts
                            ' Resolves the descriptor from the given value for the current
                            ' database. It is resolved here, once per FieldName change, instead of
                            ' on each read or write.
                            ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(Value, HostFramework)
                            RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                        Case ACTTableName.Companies
                            CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(Value, HostFramework)
                            RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler

                        Case ACTTableName.Groups
                            GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(Value, HostFramework)
                            RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler

                        Case ACTTableName.Opportunities
                            ' This lookup takes the framework first and the field value second,
                            ' which is the reverse of the other three lookups.
                            OpportunityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, Value)
                            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                            RemoveHandler HostApplication.CurrentOpportunityChanging, RefreshListDetailsEventHandler
                            RemoveHandler HostApplication.CurrentOpportunityPresentationChanged, RefreshListDetailsEventHandler
                            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentOpportunityChanging, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentOpportunityPresentationChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler

                    End Select

                    ' These handlers are attached whatever the table is. LayoutLoaded is the only
                    ' shown place that connects editor changes to UpdateField, so write-back
                    ' begins only after a layout load that follows this setter.
                    RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
                    RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
                    RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
                    RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
                    AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
                    AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
                    AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
                    AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

                End If
            Catch ex As Exception
                ' Errors are logged and swallowed. _FieldName keeps the new value even if the
                ' descriptors or subscriptions were not set up.
                LogError.Write(ex, "RichEditControlBaseGallanex:SET_FieldName")
            End Try

        End Set
    End Property
#End Region

#Region "   UPDATE "
    ''' <summary>
    ''' Receives the editor's text and stores it in the current record of TableName. For example,
    ''' typing in a contact memo raises RTFTextChanged, and the text goes to
    ''' ContactFieldDescriptor.SetValue for the current contact. Unlike RefreshUI, this method does
    ''' not check the current view name.
    ''' </summary>
    Private Sub UpdateField(ByVal RtfText As String)
        Try
            ' Changes caused by RefreshUI loading a record are ignored, so loading never writes
            ' the loaded or cleared value straight back.
            If Refreshing Then Exit Sub
            Select Case TableName
                Case ACTData.ACTTableName.Contacts
                    ' When there is no current record, nothing is written and the edit is dropped
                    ' without an error.
                    If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then ContactFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, RtfText)
                Case ACTData.ACTTableName.Companies
                    If Not HostApplication.ApplicationState.CurrentCompany Is Nothing Then CompanyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, RtfText)
                Case ACTData.ACTTableName.Groups
                    If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then GroupFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, RtfText)
                Case ACTData.ACTTableName.Opportunities
                    If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then OpportunityFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, RtfText)
            End Select
        Catch ex As Exception
            LogError.Write(ex, "RichEditControlBaseGallanex:UpdateField")
        End Try
    End Sub

    ''' <summary>
    ''' Clearing first means the editor shows empty, rather than the previous record's text,
    ''' when the current view is not the detail view of TableName, there is no current record,
    ''' or the read fails. Write-back is held off while the record is read into the editor.
    ''' </summary>
    Private Sub RefreshUI()
        Try

            ' Set before the editor is cleared on the next line; otherwise clearing would fire a
            ' change that writes empty text into the current record.
            Refreshing = True
            usrRTFEditor.ValueTXT = ""

            Dim val As String = String.Empty
            ' Each branch needs both the view name and the table to match. For example, with
            ' TableName Contacts while a company detail view is shown, no branch runs and val
            ' stays String.Empty.
            If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" And TableName = ACTTableName.Contacts Then
                If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then val = ContactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact)

            ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" And TableName = ACTTableName.Companies Then
                If Not HostApplication.ApplicationState.CurrentCompany Is Nothing Then val = CompanyFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany)

            ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" And TableName = ACTTableName.Groups Then
                If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then val = GroupFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup)

            ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" And TableName = ACTTableName.Opportunities Then
                If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then val = OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity)

            End If

            ' A descriptor may return Nothing, which is treated the same as empty text.
            If Not val Is Nothing Then
                ' The RTF header prefix decides the format. A stored "{\rtf1..." string is loaded
                ' as rich text, while "Call back Monday" is loaded as plain text.
                If val.StartsWith("{\rtf") Then
                    usrRTFEditor.ValueRTF = val
                Else
                    usrRTFEditor.ValueTXT = val
                End If

            Else
                usrRTFEditor.ValueTXT = String.Empty
            End If
        Catch ex As Exception
            LogError.Write(ex, "RichEditControlBaseGallanex:RefreshUI")
        Finally
            ' Resetting in Finally means a failed read does not leave write-back switched off for
            ' good.
            Refreshing = False
        End Try
    End Sub
#End Region


#Region "#####  GALLANEX PREFERENCES  #####"

    ''' <summary>
    ''' When the backing field is empty, reading this runs LoadPreferences first, which can open the
    ''' field-selection dialog. The getter then returns whatever the backing field holds.
    ''' </summary>
    <Browsable(False), Category("ACT!")> _
    Public Property PreferencesComponent() As Preferences_Component
        Get
            If _PreferencesComponent Is Nothing Then LoadPreferences()
            Return _PreferencesComponent
        End Get
        Set(ByVal value As Preferences_Component)
            _PreferencesComponent = value
        End Set
    End Property
    Private _PreferencesComponent As Preferences_Component
#End Region

    ''' <summary>
    ''' Takes the application and framework from the global Act! instance. The first refresh waits
    ''' until the control is painted, because the record bindings have not been set up yet at this
    ''' point.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        HostApplication = ActApplication.Instance
        HostFramework = ActApplication.Instance.ActFramework

        ' Add any initialization after the InitializeComponent() call.
        AddHandler Paint, AddressOf me_paint

    End Sub

    ''' <summary>
    ''' A one-shot handler: it removes itself, so only the first paint causes a refresh. Later
    ''' refreshes come from the current-record events.
    ''' </summary>
    Private Sub me_paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        RemoveHandler Paint, AddressOf me_paint
        Me.RefreshUI()
    End Sub

    ''' <summary>
    ''' Detaches this control from the application-wide events, so the application stops calling
    ''' into a disposed control.
    ''' </summary>
    Public Sub Me_Disposed() Handles Me.Disposed
        RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler

        RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
        RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

        RemoveHandler usrRTFEditor.RTFTextChanged, AddressOf UpdateField
    End Sub

#Region "#####  IMPLEMENT ICOMPONENTFRAME  #####"
    ''' <summary>
    ''' Returns the control to which this component is bound.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Property HostControl() As Control Implements IHostControlBoundComponent.HostControl
        Get
            ' The control is always its own host. The setter accepts Nothing or Me and throws for
            ' any other control.
            Return Me
        End Get
        Set(ByVal value As Control)
            If Not value Is Nothing Then
                If Not Me Is value Then
                    Throw New Exception("Not implemented at this time.")
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets the text to be used in a toolbox selection
    ''' </summary>
    ''' <value></value>
    ''' <returns>String.</returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            ' Name shown for this control in the layout designer's toolbox.
            Return "Memo Extended"
        End Get
    End Property
#End Region

#Region "   PRIVATE     UPDATE USERNAME"
    ''' <summary>
    ''' Gathers product details, works out the session kind and the folders for registration data,
    ''' optionally checks a per-database user list, and then stores the registration mode in
    ''' ProductMode. An early Return leaves ProductMode at its previous value, which is Unregistered
    ''' on a new instance.
    ''' </summary>
    Private Sub UpdateProductMode()
        Try
            Dim sku As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductSKU(Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ComponentSuite).ToString
            Dim ProductName As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductName(Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ComponentSuite).ToString
            Dim RegistrationFileName As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductRegistrationFile(Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ComponentSuite).ToString
            Dim Documentation As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductDescription(Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ComponentSuite).ToString
            Dim ProductWEBAddress As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductWebAboutPage(Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ComponentSuite).ToString

            Dim RegistrationDataPath As String = String.Empty
            Dim LocalAppDataPath As String = String.Empty
            Try
                ' The calling assembly's file name, with "Gallanex.Common.Component" replaced
                ' by "Gallanex.UI.Impact.Component", names the registration and local data
                ' folders.
                Dim filename As String = Gallanex.Common.Utilities.Computer.JustFileNameNoExt(System.Reflection.Assembly.GetCallingAssembly.Location)
                filename = filename.Replace("Gallanex.Common.Component", "Gallanex.UI.Impact.Component")
                RegistrationDataPath = Gallanex.Common.WebService.Registration.GetRegistrationDataPath(filename)
                LocalAppDataPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\\Gallanex Impact V5\" & filename & "\"
                Try
                    If Not System.Environment.GetEnvironmentVariable("SessionName") Is Nothing Then
                        ' Uses the first three letters in upper case. For example, "RDP-Tcp#2"
                        ' gives "RDP" and "Console" gives "CON". A value shorter than three
                        ' characters makes Substring throw, and the Catch below then chooses
                        ' between LTS and RDP by operating system.
                        Dim sessionname As String = System.Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                        Select Case sessionname
                            Case "ICA"
                                SessionType = Gallanex.Common.Utilities.GallanexEnumorators.SessionType.CITRIX
                            Case "RDP"
                                Try
                                    ' On a server OS a remote desktop session counts as LTS, and
                                    ' otherwise as RDP. In both cases the registration data moves
                                    ' to the machine-wide common application data folder.
                                    If Gallanex.Common.Utilities.OSInfo.GetIsOSServer Then
                                        SessionType = Gallanex.Common.Utilities.GallanexEnumorators.SessionType.LTS
                                        RegistrationDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\\Gallanex Impact V5\" & filename & "\"
                                    Else
                                        SessionType = Gallanex.Common.Utilities.GallanexEnumorators.SessionType.RDP
                                        RegistrationDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\\Gallanex Impact V5\" & filename & "\"
                                    End If
                                Catch ex As Exception
                                    ' If the OS check itself fails, the session is treated as LTS.
                                    SessionType = Gallanex.Common.Utilities.GallanexEnumorators.SessionType.LTS
                                End Try
                            Case "CON"
                                SessionType = Gallanex.Common.Utilities.GallanexEnumorators.SessionType.RDP
                            Case Else
                                SessionType = Gallanex.Common.Utilities.GallanexEnumorators.SessionType.RDP
                        End Select
                    Else
                        SessionType = Gallanex.Common.Utilities.GallanexEnumorators.SessionType.RDP
                    End If
                Catch ex As Exception
                    If Gallanex.Common.Utilities.OSInfo.GetIsOSServer Then
                        SessionType = Gallanex.Common.Utilities.GallanexEnumorators.SessionType.LTS
                    Else
                        SessionType = Gallanex.Common.Utilities.GallanexEnumorators.SessionType.RDP
                    End If

                    LogError.Write(ex, "GetEnvironmentVariable:SessionName")
                End Try


                ' For CITRIX and LTS, the path is switched to the per-user roaming folder, which
                ' replaces the common path set above. The RDP case skips this block and keeps its
                ' common-folder path.
                If SessionType <> Gallanex.Common.Utilities.GallanexEnumorators.SessionType.RDP Then
                    RegistrationDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V5\" & filename & "\"
                    Try
                        Dim settings As New GridEx.Rules
                        ' The list is found by product SKU and current database name. For example,
                        ' SKU "ABC" with database "Sales" gives a file named "ABC.Sales.Users" in
                        ' the server configuration plugin folder.
                        Dim availusersfile As String = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\Gallanex.Common.ServerConfig\" & sku & "." & Me.HostFramework.CurrentDatabase & ".Users"
                        If IO.File.Exists(availusersfile) Then
                            settings = Gallanex.Common.Classes.Activities.LoadCalendarAvailUsersFromXML(HostFramework, availusersfile)
                            Dim bFOUND As Boolean = False
                            ' Searches for a row whose Key equals the logged-on user's contact ID
                            ' and whose isEnabled is True. If the file exists and no row matches,
                            ' the method returns before registration. If the file does not exist,
                            ' the check is skipped.
                            For Each row As DataRow In settings.Tables(0).Rows
                                If row("Key").ToString = Me.HostFramework.Contacts.GetMyRecord.ID.ToString And row("isEnabled") = True Then
                                    bFOUND = True
                                    Exit For
                                End If
                            Next
                            If bFOUND = False Then
                                Return
                            End If
                        End If

                    Catch ex As Exception
                        LogError.Write(ex)
                        ' A failure while reading the list also ends the method without calling
                        ' registration.
                        Return
                    End Try

                End If

            Catch ex As Exception
                ' Other failures are logged, and registration still runs with whatever paths were
                ' set before the error, which may be empty strings.
                LogError.Write(ex, "AfterLogon:GetEnvironmentVariable")
            End Try

            ' The registration is tied to the logged-on user's own contact record and uses the
            ' folders chosen above for its stored data.
            Dim reg As New Registration( _
                Me.HostFramework.Contacts.GetMyRecord, _
                Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp"), _
                Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.ComponentSuite, _
                sku, _
                "Gallanex.UI.Impact.Component.v5", _
                ProductName, _
                "Impact Components", _
                RegistrationFileName, _
                Documentation, _
                ProductWEBAddress, _
                False, _
                False, _
                RegistrationDataPath, _
                LocalAppDataPath)

            ' Gets the mode without showing a splash screen.
            ProductMode = reg.GetRegistrationModeNoSplashScreen(Me.HostApplication)


        Catch ex As Exception
            LogError.Write(ex, "PluginMode.Components")
        End Try
    End Sub
#End Region

#Region "   PRIVATE     CanShowComponent"
    ''' <summary>
    ''' Demo and Full allow the component; DemoExpired and Unregistered do not. Any other value
    ''' falls through to the final Return False.
    ''' </summary>
    Private Function CanShowComponent() As Boolean
        Try
            Select Case ProductMode
                Case Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Demo
                    Return True
                Case Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.DemoExpired
                    Return False
                Case Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Full
                    Return True
                Case Gallanex.Common.Utilities.GallanexEnumorators.ProductMode.Unregistered
                    Return False
            End Select
        Catch ex As Exception
            LogError.Write(ex, "PluginMode.Components")
        End Try
        Return False
    End Function
#End Region

#Region "#####     LOAD PREFERENCES    #####"
    ''' <summary>
    ''' On first placement of a named control with no field yet, asks the user to choose a table and
    ''' field. It returns False when that choice is cancelled or an error occurs, and True
    ''' otherwise.
    ''' </summary>
    Friend Overloads Function LoadPreferences() As Boolean
        Try
            If Me.Name <> String.Empty Then
                If FieldName = String.Empty Then 'if the control does not have FieldName set then it is beening added for the first time.
                    ' The dialog opens on the current table and is limited to the field data type
                    ' given by the constant 5.
                    Using SkinMemPref As New frmSelectCustomField(HostApplication, HostFramework, TableName, CType(5, Act.Framework.Database.FieldDataType))
                    If SkinMemPref.ShowDialog(HostApplication) = DialogResult.OK Then
                        ' The table is assigned before the field because the FieldName setter uses
                        ' TableName to choose the lookup and the record events.
                        TableName = SkinMemPref.GetTableName
                        FieldName = SkinMemPref.GetFieldName
                    Else
                        'cancel adding this control
                        Me.BackColor = Color.Gray
                        Return False
                    End If
                    End Using
                End If
            End If
            If Me.DesignMode Then
                ' In the designer the editor is disabled so its content cannot be changed there.
                usrRTFEditor.Enabled = False
            End If

            Return True
        Catch ex As Exception
            LogError.Write(ex, "RichEditControlBaseGallanex:LoadPreferences")
        End Try
        Return False
    End Function
#End Region

#Region "#####     SAVE PREFERENCES    #####"
    Friend Sub SavePreferences()
        Try
        Catch ex As Exception
            LogError.Write(ex, "RichEditControlBaseGallanex:SavePreferences")
        End Try
    End Sub
#End Region

#Region "#####     LAYOUT STATE        #####"

    ''' <summary>
    ''' Before the layout switches, write-back is detached so that editor changes during the switch
    ''' do not reach the current record.
    ''' </summary>
    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
        Try
            RemoveHandler usrRTFEditor.RTFTextChanged, AddressOf UpdateField
        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanging")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As LayoutFileInfo)
        Try
            ' Removing the handler before adding it keeps exactly one subscription, even when
            ' layouts load several times.
            RemoveHandler usrRTFEditor.RTFTextChanged, AddressOf UpdateField
            AddHandler usrRTFEditor.RTFTextChanged, AddressOf UpdateField
        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoaded")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As LayoutFileInfo)
        Try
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
