Imports System.Threading

''' <summary>
''' Polls the GoTo call-events endpoint through a signed-in GotoConnectClient (written: no folder holds
''' it; AuthBootstrap builds and starts it). Each call seen ringing inbound for the first time raises
''' IncomingCallDetected with its from and to numbers; failed polls are reported and polling goes on.
''' </summary>
Public Class GotoEventListener

    Public Event Info(message As String)
    Public Event Warning(message As String)
    Public Event [Error](message As String)
    Public Event IncomingCallDetected(fromNumber As String, toNumber As String)

    Public Property PollIntervalMs As Integer = 5000
    Public Property EventsEndpointPath As String = "call-events/v1/events"

    Private ReadOnly _client As GotoConnectClient
    Private ReadOnly _seenCallIds As New HashSet(Of String)
    Private _runTask As Task

    Public Sub New(client As GotoConnectClient)
        If client Is Nothing Then Throw New ArgumentNullException(NameOf(client))
        _client = client
    End Sub

    Public Sub Start()
        If _runTask IsNot Nothing Then
            RaiseEvent Warning("Already started.")
            Exit Sub
        End If
        RaiseEvent Info("Polling " & EventsEndpointPath & " every " & PollIntervalMs & " ms.")
        _runTask = Task.Run(Function() PollForeverAsync())
    End Sub

    Private Async Function PollForeverAsync() As Task
        Do
            Try
                Dim page = Await _client.GetAsync(Of GotoConnectClient.PagedResponse(Of GotoConnectClient.GtcCall))(EventsEndpointPath).ConfigureAwait(False)
                If page IsNot Nothing AndAlso page.Items IsNot Nothing Then
                    For Each gtcCall In page.Items
                        If IsInbound(gtcCall.direction) AndAlso IsRinging(gtcCall.state) AndAlso _seenCallIds.Add(If(gtcCall.id, "")) Then
                            RaiseEvent IncomingCallDetected(gtcCall.fromNumber, gtcCall.toNumber)
                        End If
                    Next
                End If
            Catch ex As Exception
                RaiseEvent [Error]("Poll failed: " & ex.Message)
            End Try
            Await Task.Delay(Math.Max(1000, PollIntervalMs)).ConfigureAwait(False)
        Loop
    End Function

    Private Shared Function IsInbound(direction As String) As Boolean
        Return String.Equals(direction, "inbound", StringComparison.OrdinalIgnoreCase) OrElse
               String.Equals(direction, "incoming", StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Function IsRinging(state As String) As Boolean
        Return String.Equals(state, "ringing", StringComparison.OrdinalIgnoreCase) OrElse
               String.Equals(state, "alerting", StringComparison.OrdinalIgnoreCase)
    End Function

End Class
