Imports System.Net
Imports Gallanex.Common.WebService.WebRegistration
Imports RegistrationService
Imports Xunit

''' <summary>
''' The registration service's client (the proxy Registration calls) against the stand-in on this
''' machine, which always refuses. The tests share its one address, so they don't run in parallel.
''' </summary>
<Collection("registration service")>
Public Class RegistrationServiceTests

    ''' <summary>
    ''' A new client talks to the address its setting names, on this machine; the subscription check
    ''' comes back with no subscription row and a register call with no 8-character install code.
    ''' </summary>
    <Fact>
    Public Sub SubscriptionAndRegisterAreRefused()
        Using service As New WebRegistrationService()
            service.Start()
            Dim client As New WebRegistration()
            Assert.Equal("127.0.0.1", New Uri(client.Url).Host)

            Assert.Equal(0, client.ImpactV8GetSubscriptionStatus("SN-1").Rows.Count)
            Dim reply As String = client.ImpactV8RegisterProduct("Me", "me@example.com", "SN-1", "Impact", "fp", "host", "127.0.0.1", "guid", "FALSE")
            Assert.NotEqual(8, Len(reply))
            Assert.False(client.AccountExists("me@example.com"))
        End Using
    End Sub

    ''' <summary>
    ''' The asynchronous call raises its Completed event with the refused (empty) table.
    ''' </summary>
    <Fact>
    Public Sub AsyncSubscriptionCheckIsRefused()
        Using service As New WebRegistrationService()
            service.Start()
            Dim client As New WebRegistration()
            Dim done As New Threading.ManualResetEvent(False)
            Dim args As ImpactV8GetSubscriptionStatusCompletedEventArgs = Nothing
            AddHandler client.ImpactV8GetSubscriptionStatusCompleted, Sub(s, e)
                                                                          args = e
                                                                          done.Set()
                                                                      End Sub
            client.ImpactV8GetSubscriptionStatusAsync("SN-1")
            Assert.True(done.WaitOne(30000))
            Assert.Null(args.Error)
            Assert.Equal(0, args.Result.Rows.Count)
        End Using
    End Sub

    ''' <summary>
    ''' With no service answering, a call fails with the WebException the callers catch, and the
    ''' failed asynchronous call's Result throws instead of handing back a table.
    ''' </summary>
    <Fact>
    Public Sub UnreachableServiceFails()
        Dim client As New WebRegistration()
        Assert.Throws(Of WebException)(Sub() client.ImpactV8GetSubscriptionStatus("SN-1"))

        Dim done As New Threading.ManualResetEvent(False)
        Dim args As ImpactV8GetSubscriptionStatusCompletedEventArgs = Nothing
        AddHandler client.ImpactV8GetSubscriptionStatusCompleted, Sub(s, e)
                                                                      args = e
                                                                      done.Set()
                                                                  End Sub
        client.ImpactV8GetSubscriptionStatusAsync("SN-1")
        Assert.True(done.WaitOne(30000))
        Assert.IsType(Of WebException)(args.Error)
        Assert.Throws(Of Reflection.TargetInvocationException)(Function() args.Result)
    End Sub
End Class
