Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Utilities
Imports Gallanex.UI.PBX

''' <summary>
''' PBX: at logon, behind the trial's nag window, the plug-in starts the 3CX client on the server its
''' preferences name (here an HTTP listener on this machine, answering the client's token request and its
''' participant look-ups). Mono's HttpListener has no websockets (AcceptWebSocketAsync is not implemented),
''' so the call-control events are handed to the client's own frame handler, as its socket loop does.
''' </summary>
Public Class PbxTests

    Private Shared ReadOnly Nag() As Object = {"frmNagRegistration", New Action(Of Form)(AddressOf Host.CloseNag), "MessageBox", DialogResult.No}
    Private Const Entity As String = "/callcontrol/500/participants/1978"

    <Fact>
    Public Sub RingingCallShowsToastWithCallersContactAndEndMarksItMissed()
        Dim Probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        Dim Server As String = "http://127.0.0.1:" & CType(Probe.LocalEndpoint, IPEndPoint).Port
        Probe.Stop()
        Dim Prefs As New Gallanex.Common.Classes.Preferences_View(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.PBX\", String.Empty, "sample", CallMonitoring.PreferencesEntityName, False, String.Empty)
        Prefs.SetValue("Calls.ServerUrl", Server)
        Prefs.SetValue("Calls.ClientId", "act")
        Prefs.SetValue("Calls.ClientSecret", "test-secret")

        Dim Ended As Boolean = False
        Using Pbx As New HttpListener
            Pbx.Prefixes.Add(Server & "/")
            Pbx.Start()
            Task.Run(Sub()
                         While Pbx.IsListening
                             Dim Ctx As HttpListenerContext
                             Try
                                 Ctx = Pbx.GetContext()
                             Catch
                                 Exit While
                             End Try
                             Dim Body As String = Nothing
                             If Ctx.Request.HttpMethod = "POST" AndAlso Ctx.Request.Url.AbsolutePath = "/connect/token" Then
                                 Body = "{""access_token"":""t-1"",""expires_in"":3600}"
                             ElseIf Ctx.Request.Url.AbsolutePath = Entity AndAlso Ctx.Request.Headers("Authorization") = "Bearer t-1" AndAlso Not Ended Then
                                 Body = "{""participant"":{""id"":1978,""status"":""Ringing"",""party_caller_id"":""+1 555-0102"",""party_caller_name"":""Moss, Dana"",""dn"":""500""}}"
                             End If
                             Ctx.Response.StatusCode = If(Body Is Nothing, 404, 200)
                             Dim Bytes As Byte() = Encoding.UTF8.GetBytes(If(Body, "Not Found"))
                             Ctx.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
                             Ctx.Response.Close()
                         End While
                     End Sub)

            Host.OnWindows(Nag)
            Using App As New Act.UI.ActApplication
                Dim Plugin As CallMonitoring = ActHost.PluginLoader.CreatePlugins(GetType(CallMonitoring).Assembly).OfType(Of CallMonitoring).Single()
                Plugin.OnLoad(App)
                App.Show()
                App.Logon(Host.SampleCopy(), "Alex Reed", "")
                Host.Pump(1500)
                Dim Client As ThreeCxClient = CType(GetType(CallMonitoring).GetField("_CallClient", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Plugin), ThreeCxClient)
                Assert.NotNull(Client)
                Dim Frame As MethodInfo = GetType(ThreeCxClient).GetMethod("ProcessInboundFrame", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dim CallEvent As String = "{""sequence"":1,""event"":{""event_type"":0,""entity"":""" & Entity & """}}"

                Frame.Invoke(Client, {CallEvent})
                Dim Toast As Form = WaitForToast()
                Assert.NotNull(Toast)
                Assert.Equal("Dana Moss", Host.Find(Toast, "lblContact").Text)
                Assert.Equal("+15550102", Host.Find(Toast, "lblBody").Text)

                ' The participant is gone: the client's look-up gets 404, and the toast is marked missed.
                Ended = True
                Frame.Invoke(Client, {CallEvent})
                Dim Until As Date = Now.AddSeconds(10)
                While Not Host.Find(Toast, "lblTitle").Text.EndsWith("missed") AndAlso Now < Until
                    Host.Pump(100)
                End While
                Assert.EndsWith("missed", Host.Find(Toast, "lblTitle").Text)
                Plugin.OnUnLoad()
                Toast.Close()
            End Using
            Pbx.Stop()
        End Using
        ' The server setting is left blank, so that a later start doesn't call the stopped listener.
        Prefs.SetValue("Calls.ServerUrl", String.Empty)
    End Sub

    Private Shared Function WaitForToast() As Form
        Dim Until As Date = Now.AddSeconds(10)
        While Now < Until
            Dim Toast As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.GetType().Name = "ToastFormYellow")
            If Toast IsNot Nothing Then Return Toast
            Host.Pump(100)
        End While
        Return Nothing
    End Function

End Class
