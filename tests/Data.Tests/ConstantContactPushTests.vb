Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Gallanex.Common.Data
Imports Xunit

' WinForms under Mono is not safe across threads: the test classes run one after another.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

Public Class ConstantContactPushTests

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return port
    End Function

    Private Shared Function CurrentContact() As Act.Framework.Contacts.Contact
        Dim file As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N"), "sample.xml")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), file)
        Dim fw As New Act.Framework.ActFramework()
        fw.LogOn(file, "Alex Reed", "")
        Return fw.Contacts.GetMyRecord()
    End Function

    ''' <summary>
    ''' The push of the current contact: mapped from its ACT! fields, sent to the service (the local
    ''' stand-in, by the settings' address) with the stored token; sent again, it is an update.
    ''' </summary>
    <Fact>
    Public Sub PushCurrentContactCreatesThenUpdates()
        Using service As New ConstantContactService.ConstantContactStandIn(FreePort())
            service.Start()
            Dim settings As New ConstantContactSettings()
            settings.ApiBase = service.Prefix & "v3"
            settings.RequireConsentField = False
            settings.AccessToken = "token-1"
            settings.AccessTokenExpiresUtc = DateTime.UtcNow.AddHours(1)

            Dim payload = New ActToConstantContactMapper().MapCurrentContact(CurrentContact(), "list-1", settings)
            Dim client As New ConstantContactApiClient(settings, New ConstantContactSettingsStore())

            Assert.Equal("created", client.CreateOrUpdateContact(payload).Action)
            Assert.Equal("updated", client.CreateOrUpdateContact(payload).Action)
            Dim sent = service.Contacts("alex@example.com")
            Assert.Equal("Alex", sent("first_name"))
            Assert.Equal("Reed", sent("last_name"))
            Assert.Equal("list-1", client.GetContactListIdByName("list-1"))
        End Using
    End Sub

    ''' <summary>Consent required and the contact's consent field not set: nothing is pushed.</summary>
    <Fact>
    Public Sub ContactWithoutConsentIsSkipped()
        Dim settings As New ConstantContactSettings()
        Assert.Null(New ActToConstantContactMapper().MapCurrentContact(CurrentContact(), "list-1", settings))
    End Sub

    ''' <summary>An expired token with no refresh token: the push stops before any call.</summary>
    <Fact>
    Public Sub NotConnectedPushFails()
        Dim settings As New ConstantContactSettings()
        settings.ApiBase = "http://127.0.0.1:1/v3"
        Dim payload As New ConstantContactSignupPayload() With {.EmailAddress = "a@example.com", .ListMemberships = New List(Of String) From {"l"}}
        Dim ex = Assert.Throws(Of InvalidOperationException)(Sub() Call New ConstantContactApiClient(settings, New ConstantContactSettingsStore()).CreateOrUpdateContact(payload))
        Assert.Contains("not connected", ex.Message)
    End Sub
End Class
