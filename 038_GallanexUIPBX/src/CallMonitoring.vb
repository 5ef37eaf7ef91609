Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService

''' <summary>
''' The PBX plug-in (written: no folder holds it). At logon it checks the PBX licence, then, while the
''' trial or a registration is in force, starts the 3CX call client on the server its preferences name;
''' an incoming ringing call shows the call toast with the caller's contacts, and a call that stops
''' marks its toast missed.
''' </summary>
Public Class CallMonitoring
    Implements Act.UI.IPlugin

    Friend Shared AssemblyInfo As New AssemblyInfoEx

    ''' <summary>The entity name of the PBX preferences: the toast reads its "Calls.*" keys.</summary>
    Public Const PreferencesEntityName As String = "Calls"

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private PreferencesCalls As Preferences_View

    Private Const PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.PBX
    Private ProductMode As GallanexEnumorators.ProductMode = GallanexEnumorators.ProductMode.Unregistered
    Private Registration As Registration

    Private WithEvents CallClient As ThreeCxClient
    Private ReadOnly Toasts As New ToastManager

    Public Sub OnLoad(ByVal App As ActApplication) Implements Act.UI.IPlugin.OnLoad
        HostApplication = App
        HostFramework = App.ActFramework
        AddHandler HostApplication.AfterLogon, AddressOf HostApplication_AfterLogon
        AddHandler HostApplication.BeforeLogoff, AddressOf HostApplication_BeforeLogoff
    End Sub

    Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
        RemoveHandler HostApplication.AfterLogon, AddressOf HostApplication_AfterLogon
        RemoveHandler HostApplication.BeforeLogoff, AddressOf HostApplication_BeforeLogoff
        StopCalls()
    End Sub

    Private Sub HostApplication_AfterLogon(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            ' The licence check comes first: only a registration or a running trial (Trial, or TrialMode once
            ' the trial is registered) starts the calls; an ended trial (Nag, TrialExpired) doesn't.
            Registration = New Registration(HostFramework.Contacts.GetMyRecord, Nothing,
                                            GallanexEnumorators.PluginMode.PBXModule,
                                            GallanexEnumorators.GetProductSKU(PluginMode), AssemblyInfo.FileVersion,
                                            GallanexEnumorators.GetProductName(PluginMode), AssemblyInfo.FileNamePlugin,
                                            GallanexEnumorators.GetProductRegistrationFile(PluginMode),
                                            GallanexEnumorators.GetProductDescription(PluginMode),
                                            GallanexEnumorators.GetProductWebAboutPage(PluginMode),
                                            AssemblyInfo.BetaRelease, AssemblyInfo.NetworkVersion,
                                            Gallanex.Common.WebService.Registration.GetRegistrationDataPath(AssemblyInfo.FileNamePlugin),
                                            Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & GallanexEnumorators.GallanexSupportFolder & AssemblyInfo.FileNamePlugin & "\")
            If ProductMode <> GallanexEnumorators.ProductMode.Registered Then
                ProductMode = Registration.GetRegistrationMode(HostApplication, True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "CallMonitoring:Registration")
        End Try
        Select Case ProductMode
            Case GallanexEnumorators.ProductMode.Registered, GallanexEnumorators.ProductMode.Trial, GallanexEnumorators.ProductMode.TrialMode
            Case Else
                Exit Sub
        End Select

        Try
            PreferencesCalls = New Preferences_View(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & AssemblyInfo.AsmName & "\",
                                                    String.Empty, HostFramework.CurrentDatabase, PreferencesEntityName, False, String.Empty)
            StartCalls()
        Catch ex As Exception
            LogError.Write(ex, "CallMonitoring:AfterLogon")
            MessageBox.Show(ex.Message, GallanexEnumorators.GetProductName(PluginMode), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub HostApplication_BeforeLogoff(ByVal Sender As Object, ByVal e As EventArgs)
        StopCalls()
    End Sub

    ''' <summary>The 3CX client on the server, client id and secret of the preferences; none while one is blank.</summary>
    Private Sub StartCalls()
        StopCalls()
        Dim ServerUrl As String = PreferencesCalls.GetValue("Calls.ServerUrl")
        Dim ClientId As String = PreferencesCalls.GetValue("Calls.ClientId")
        Dim ClientSecret As String = PreferencesCalls.GetValue("Calls.ClientSecret")
        If String.IsNullOrWhiteSpace(ServerUrl) OrElse String.IsNullOrWhiteSpace(ClientId) OrElse String.IsNullOrWhiteSpace(ClientSecret) Then Exit Sub
        CallClient = New ThreeCxClient(ServerUrl, ClientId, ClientSecret)
        CallClient.Start()
    End Sub

    Private Sub StopCalls()
        Dim Client As ThreeCxClient = CallClient
        CallClient = Nothing
        If Client Is Nothing Then Exit Sub
        Dim Stopping As Task = Client.StopAsync()
    End Sub

    ' The client raises its events off the UI thread; the toasts are shown on the host's.
    Private Sub CallClient_IncomingRinging(info As ThreeCxClient.IncomingCallInfo) Handles CallClient.IncomingRinging
        HostApplication.BeginInvoke(New Action(Of ThreeCxClient.IncomingCallInfo)(AddressOf ShowCall), info)
    End Sub

    Private Sub CallClient_IncomingStopped(info As ThreeCxClient.IncomingCallInfo) Handles CallClient.IncomingStopped
        HostApplication.BeginInvoke(New Action(Of ThreeCxClient.IncomingCallInfo)(AddressOf Toasts.ToastIncomingStopped), info)
    End Sub

    Private Sub CallClient_Log(message As String) Handles CallClient.Log
        Debug.WriteLine("[3CX] " & message)
    End Sub

    ''' <summary>The toast of a ringing call: the contacts with the caller's number, or none (the toast then offers to add one).</summary>
    Private Sub ShowCall(ByVal info As ThreeCxClient.IncomingCallInfo)
        Try
            Toasts.ShowToast(HostApplication, HostFramework, PreferencesCalls, info, ContactsByPhone(info.CallerNumber), "Incoming call", info.CallerNumber)
        Catch ex As Exception
            LogError.Write(ex, "CallMonitoring:ShowCall")
        End Try
    End Sub

    ''' <summary>
    ''' The contacts whose business phone is the number, compared as the toast stores a caller's number
    ''' (digits only, without a leading 1); Nothing when none has it.
    ''' </summary>
    Private Function ContactsByPhone(ByVal Number As String) As ContactList
        Dim Wanted As String = PhoneDigits(Number)
        If Wanted = String.Empty Then Return Nothing
        Dim Phone As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE")
        Dim Found As New List(Of Guid)
        For Each c As Contact In HostFramework.Contacts.GetContacts(Nothing)
            If PhoneDigits(CStr(Phone.GetValue(c) & "")) = Wanted Then Found.Add(c.ID)
        Next
        If Found.Count = 0 Then Return Nothing
        Return HostFramework.Contacts.GetContactsByID(Nothing, Found.ToArray)
    End Function

    Private Shared Function PhoneDigits(ByVal Number As String) As String
        Dim Digits As String = StripNonNumeric(If(Number, String.Empty)).Replace("-", "").Replace(".", "").Replace(",", "")
        If Digits.StartsWith("1") Then Digits = Digits.Substring(1)
        Return Digits
    End Function

End Class
