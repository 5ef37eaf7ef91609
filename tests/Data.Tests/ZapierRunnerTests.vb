Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports Gallanex.Common.Data
Imports Xunit

''' <summary>
''' The AI studio's Zapier API runner (Script.OpenZapierApiRunner): the user types a webhook URL (here a
''' listener on this machine) and sends the current contact; the body's tokens take the contact's fields.
''' </summary>
Public Class ZapierRunnerTests

    ''' <summary>Answers every request with its status and a small JSON body, and keeps the bodies it was sent.</summary>
    Private NotInheritable Class Listener
        Implements IDisposable
        Public ReadOnly Url As String
        Public ReadOnly Bodies As New Concurrent.ConcurrentQueue(Of String)
        Private ReadOnly Http As New HttpListener

        Public Sub New(ByVal Status As Integer)
            Dim l As New TcpListener(IPAddress.Loopback, 0)
            l.Start()
            Url = "http://localhost:" & CType(l.LocalEndpoint, IPEndPoint).Port & "/hooks/catch/1/"
            l.Stop()
            Http.Prefixes.Add(Url)
            Http.Start()
            Threading.Tasks.Task.Run(Sub()
                                         While Http.IsListening
                                             Dim c As HttpListenerContext
                                             Try : c = Http.GetContext() : Catch : Return : End Try
                                             Using r As New StreamReader(c.Request.InputStream) : Bodies.Enqueue(r.ReadToEnd()) : End Using
                                             Dim answer = Text.Encoding.UTF8.GetBytes("{""status"": ""ok"", ""id"": ""run-7""}")
                                             c.Response.StatusCode = Status
                                             c.Response.OutputStream.Write(answer, 0, answer.Length)
                                             c.Response.Close()
                                         End While
                                     End Sub)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Http.Close()
        End Sub
    End Class

    Private Shared Function Field(Of T)(ByVal F As Form, ByVal Name As String) As T
        Return CType(F.GetType().GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F), T)
    End Function

    ''' <summary>Opens the runner as the script does, types the URL, clicks Send Current Contact; returns the runner's status and response texts.</summary>
    Private Shared Function SendCurrentContact(ByVal Url As String) As String()
        Dim file As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N"), "sample.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), file)
        Dim Shown As String() = Nothing
        Using App As New Act.UI.ActApplication
            App.Logon(file, "Alex Reed", "")
            Dim T As New Timer With {.Interval = 200}
            AddHandler T.Tick, Sub()
                                   Dim F As Form = Application.OpenForms.OfType(Of FrmZapierApiRunner)().FirstOrDefault()
                                   If F Is Nothing OrElse Not F.Visible Then Return
                                   T.Stop()
                                   Field(Of TextBox)(F, "txtUrl").Text = Url
                                   Field(Of Button)(F, "btnInsertContactTemplate").PerformClick()
                                   Field(Of Button)(F, "btnSendCurrentContact").PerformClick()
                                   Shown = {Field(Of TextBox)(F, "txtStatus").Text, Field(Of TextBox)(F, "txtResponse").Text}
                                   F.Close()
                               End Sub
            T.Start()
            Script.OpenZapierApiRunner(App)
        End Using
        Return Shown
    End Function

    <Fact>
    Public Sub SendCurrentContactPostsItsFieldsAndShowsTheResponse()
        Using Hook As New Listener(200)
            Dim Shown = SendCurrentContact(Hook.Url)
            Dim Sent = Newtonsoft.Json.Linq.JObject.Parse(Hook.Bodies.Single())
            Assert.Equal("00000000-0000-0000-0002-000000000001", CStr(Sent("contact_id")))
            Assert.Equal("Alex Reed", CStr(Sent("full_name")))
            Assert.Equal("alex@example.com", CStr(Sent("email")))
            Assert.Equal("Northwind Tools", CStr(Sent("company")))
            Assert.Equal("555-0101", CStr(Sent("business_phone")))
            Assert.Equal("Springfield", CStr(Sent("city")))
            Assert.StartsWith("HTTP 200", Shown(0))
            Assert.Contains("""id"": ""run-7""", Shown(1))
        End Using
    End Sub

End Class
