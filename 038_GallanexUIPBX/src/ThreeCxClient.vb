' Keeps a bearer-authenticated WebSocket open to a call-control server and turns its /callcontrol/
' entity notifications into IncomingRinging and IncomingStopped events. Start launches
' RunForeverAsync, which hands each received message to ProcessInboundFrame. That method resolves
' the entity path with an authenticated GET and parses the result with ParseParticipantDetail. It
' then raises events through a 30-second once-gate and the allow-list filters, and treats 404 or
' 403 answers as the participant ending. The socket loop, the fetches and a one-shot refresh timer
' share the cached client-credentials token, its expiry, the 401 counters and the lockout flag. An
' unrecoverable 401 locks the instance out, and StopAsync cancels the loop and the timer.
Imports System.Collections.Concurrent
Imports System.Net
Imports System.Net.Http
Imports System.Net.WebSockets
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json.Linq

Public Class ThreeCxClient

#Region "New info"

    ''' <summary>
    ''' Flattened view of one participant record. ParseParticipantDetail builds it for real records;
    ''' for synthetic stops MarkEndedFromPath sets only ParticipantId, State "Released" and Raw, so
    ''' IncomingStopped handlers can receive null caller, DN and queue fields. CallerNumber and
    ''' CalledNumber hold only digits plus an optional leading plus. TargetDN and QueueName keep the
    ''' server's text as sent.
    ''' </summary>
    Public Class IncomingCallInfo
        Public Property ParticipantId As Integer
        Public Property Direction As String
        Public Property State As String
        Public Property CallerNumber As String
        Public Property CallerName As String
        Public Property CalledNumber As String
        Public Property TargetDN As String
        Public Property QueueName As String
        Public Property Raw As String
    End Class

    ''' <summary>
    ''' ExpiresAtUtc is already pulled one minute ahead of the server's expiry. It is
    ''' DateTime.MinValue when neither expires_in nor the JWT exp claim supplied one, and
    ''' EnsureFreshTokenAsync then substitutes thirty minutes from now.
    ''' </summary>
    Public Class AccessTokenResult
        Public Property AccessToken As String
        Public Property ExpiresAtUtc As DateTime ' UTC time
    End Class

#End Region

#Region "ENDED / 403 handling from WS or GET failure"

    ''' <summary>
    ''' Reads event.entity from a notification frame and succeeds only for a string value under
    ''' /callcontrol/, compared case-insensitively. entityPath is still filled for any string entity
    ''' even when False is returned. Malformed JSON or a non-string entity yields False with an
    ''' empty path, so the caller treats the frame as unclassified.
    ''' </summary>
    Private Function TryExtractEntityPath(json As String, ByRef entityPath As String) As Boolean
        entityPath = ""
        Try
            Dim jo = JObject.Parse(json)
            Dim ent = jo.SelectToken("event.entity")
            If ent IsNot Nothing AndAlso ent.Type = JTokenType.String Then
                entityPath = ent.ToString()
                Return entityPath.StartsWith("/callcontrol/", StringComparison.OrdinalIgnoreCase)
            End If
        Catch
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Takes the digits after /participants/ only when they end the string or are followed by / or
    ''' ?. So /callcontrol/500/participants/1978 and .../participants/1978/stream both give 1978,
    ''' while .../participants/19x fails. A digit run too large for Integer makes TryParse return
    ''' False and leaves pid at 0.
    ''' </summary>
    Private Function TryParseParticipantIdFromPath(path As String, ByRef pid As Integer) As Boolean
        pid = 0
        Dim m = System.Text.RegularExpressions.Regex.Match(path, "/participants/(\d+)(?:$|[/?])", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        If Not m.Success Then Return False
        Return Integer.TryParse(m.Groups(1).Value, pid)
    End Function

#End Region

#Region "InboundFrame"

    ''' <summary>
    ''' Classifies one complete text message from the socket. A frame counts as an event when
    ''' event.type or event.event_type exists. If it also carries a /callcontrol/ entity, resolution
    ''' is pushed onto the thread pool so the receive loop can go straight back to reading, and the
    ''' method returns without logging. Everything else, including frames that are not valid JSON,
    ''' reaches the unclassified debug log at the end.
    ''' </summary>
    Private Sub ProcessInboundFrame(json As String)
        Try
            Dim jo = JObject.Parse(json)

            Dim isEvent = (jo.SelectToken("event.type") IsNot Nothing) OrElse (jo.SelectToken("event.event_type") IsNot Nothing)
            If isEvent Then
                Dim entityPath As String = ""
                If TryExtractEntityPath(json, entityPath) Then
                    ' Runs unawaited, so IncomingRinging and IncomingStopped are raised on
                    ' thread-pool threads. Several frames for the same participant can also be
                    ' resolved concurrently, which is why raising goes through the atomic
                    ' ShouldRaiseOnce gate.
                    Task.Run(
                        Async Function()
                            Dim resolvedJson As String = ""
                            Try
                                ' A failed GET surfaces as an exception whose message has the form
                                ' 'GET <url> failed <status>: <body>', and the substring checks
                                ' below rely on that text. For example, a 404 gives '... failed
                                ' 404: ...', which contains ' 404'.
                                resolvedJson = Await FetchEntityJsonAsync(entityPath, preferWs:=False, timeoutMs:=2000).ConfigureAwait(False)
                            Catch [error] As Exception
                                ' Resolve error
                                ' Deleted/purged/ended path → synthesize a stop (once)
                                If [error].Message.IndexOf(" 404", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
               [error].Message.IndexOf("Not Found", StringComparison.OrdinalIgnoreCase) >= 0 Then
                                    ' A removed entity ends the participant at once.
                                    ' MarkEndedFromPath does nothing when the path holds no
                                    ' /participants/<id>.
                                    MarkEndedFromPath(entityPath, "404-deleted")
                                    Return
                                    ' Forbidden due to role mask/permissions → synthesize a stop (once)
                                ElseIf ([error].Message.IndexOf(" 403", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                    [error].Message.IndexOf("Forbidden", StringComparison.OrdinalIgnoreCase) >= 0) AndAlso
                   (entityPath.IndexOf("/participants/", StringComparison.OrdinalIgnoreCase) >= 0) Then
                                    ' Forbidden is treated as ended only for participant paths. A
                                    ' 403 on any other path falls through to the debug log and the
                                    ' background confirm.
                                    MarkEndedFromPath(entityPath, "403-forbidden")
                                    Return
                                End If

                                ' Any other failure reaches this point and gets one delayed
                                ' re-check by ConfirmEntityDeletedAsync. That includes a second
                                ' 401 after the forced refresh and the lockout exception from
                                ' EnsureFreshTokenAsync. The re-check is started but not awaited,
                                ' so this task ends immediately.
                                If DebugLogAll Then RaiseLog($"Resolve entity failed: {[error].Message} path={entityPath}")

                                ' Soft-confirm in the background; if it looks gone, synthesize a stop
                                Dim confirmTask As Task = ConfirmEntityDeletedAsync(entityPath)
                                Return
                            End Try

                            ' The resolved body may wrap the participant in several shapes.
                            ' ParseParticipantDetail returns Nothing when no participant-shaped
                            ' token is found, which only produces the debug log below.
                            Dim info = Me.ParseParticipantDetail(resolvedJson)
                            ' When the body carries no usable id, the id is recovered from the
                            ' path that was fetched. A body without an id for
                            ' .../participants/1978 therefore still yields ParticipantId 1978.
                            If info IsNot Nothing AndAlso info.ParticipantId = 0 Then
                                Dim parsedPid As Integer
                                If TryParseParticipantIdFromPath(entityPath, parsedPid) Then info.ParticipantId = parsedPid
                            End If

                            ' Every parsed record, ringing or not, is then passed to
                            ' TrackAndMaybeRaiseStopped. IncomingStopped therefore fires for
                            ' terminal states without the allow-list filters, whether or not
                            ' IncomingRinging was ever raised for that participant.
                            If info IsNot Nothing Then
                                If DebugLogAll Then
                                    Try
                                        RaiseLog($"PID={info.ParticipantId} State=""{info.State}"" DN={info.TargetDN} Caller={info.CallerNumber}")
                                    Catch
                                    End Try
                                End If

                                ' Only raise inbound ringing
                                If IsRingingStatus(info.State) Then
                                    Dim pid As Integer = info.ParticipantId
                                    ' ShouldRaiseOnce runs first and records the pid|STATE key
                                    ' even when PassesFilters then rejects the call. A filtered
                                    ' call is therefore not re-evaluated for that state for 30
                                    ' seconds. The key includes the state text, so a participant
                                    ' moving from Alerting to Ringing can raise twice.
                                    If ShouldRaiseOnce(pid, info.State) AndAlso PassesFilters(info) Then
                                        RaiseEvent IncomingRinging(info)
                                    ElseIf DebugLogAll Then
                                        RaiseLog($"Deduped/filtered: pid={pid} state={info.State} DN={info.TargetDN}")
                                    End If
                                End If

                                ' Track & possibly raise synthetic stop
                                TrackAndMaybeRaiseStopped(info)
                                Return
                            Else
                                If DebugLogAll Then RaiseLog("Resolved entity but parse returned Nothing. path=" & entityPath)
                            End If
                        End Function)
                    ' Returns before the unclassified log; the resolution task carries on
                    ' independently of this call.
                    Return
                End If
                ' fall through
            End If

        Catch
            ' ignore parse errors
        End Try

        ' Reached by non-event frames, by events whose entity is missing or outside /callcontrol/,
        ' and by frames that failed to parse.
        If DebugLogAll Then
            RaiseLog("WS message (unclassified).")
        End If
    End Sub

#End Region

#Region "Filters"

    ''' <summary>
    ''' Applies up to three checks in order, and the first failing check rejects the call; a null or
    ''' empty allow-list imposes no restriction. The DN list matches either TargetDN or CalledNumber
    ''' case-insensitively. With AllowedTargetDns {"500"}, a record whose TargetDN is empty but
    ''' whose CalledNumber is "500" passes. Entries are compared verbatim, and CalledNumber holds
    ''' only digits and an optional leading plus, so an entry with spaces or dashes never matches
    ''' it.
    ''' </summary>
    Private Function PassesFilters(info As IncomingCallInfo) As Boolean
        ' Target DN / dialed number allow-list
        If AllowedTargetDns IsNot Nothing AndAlso AllowedTargetDns.Length > 0 Then
            Dim matched As Boolean = False
            For Each allowedDn In AllowedTargetDns
                If (Not String.IsNullOrEmpty(info.TargetDN) AndAlso String.Equals(allowedDn, info.TargetDN, StringComparison.OrdinalIgnoreCase)) OrElse
                   (Not String.IsNullOrEmpty(info.CalledNumber) AndAlso String.Equals(allowedDn, info.CalledNumber, StringComparison.OrdinalIgnoreCase)) Then
                    matched = True
                    Exit For
                End If
            Next
            If Not matched Then Return False
        End If

        ' Queue allow-list
        If AllowedQueueNames IsNot Nothing AndAlso AllowedQueueNames.Length > 0 Then
            ' Once any queue name is listed, a record without a queue name is rejected, because an
            ' empty QueueName cannot match any entry.
            Dim queueMatched As Boolean = False
            For Each allowedQueue In AllowedQueueNames
                If Not String.IsNullOrEmpty(info.QueueName) AndAlso String.Equals(allowedQueue, info.QueueName, StringComparison.OrdinalIgnoreCase) Then
                    queueMatched = True
                    Exit For
                End If
            Next
            If Not queueMatched Then Return False
        End If

        ' Caller-supplied predicate; a throwing filter rejects the call
        If CustomIncomingFilter IsNot Nothing Then
            ' A filter that throws counts as a rejection, so a faulty predicate suppresses the
            ' event instead of breaking frame processing.
            Try
                If Not CustomIncomingFilter.Invoke(info) Then Return False
            Catch
                Return False
            End Try
        End If

        Return True
    End Function

#End Region

#Region "Recently Raised events"

    ''' <summary>
    ''' Maps 'pid|STATE' keys to the UTC time they were first raised. The state is upper-cased, or
    ''' 'ENDED' for stops, so the ringing gate and the stopped gate share this one dictionary
    ''' without colliding.
    ''' </summary>
    Private ReadOnly _raisedKeys As New ConcurrentDictionary(Of String, DateTime)
    Private ReadOnly _dedupeTtl As TimeSpan = TimeSpan.FromSeconds(30)

    ' At ringing-time (or when filters pass), remember it once
    Private Function ShouldRaiseOnce(participantId As Integer, state As String) As Boolean
        ' Builds the key from the participant id and the trimmed, upper-cased state, so 1978 with
        ' ' ringing' and 1978 with 'Ringing' both become '1978|RINGING'. Keys older than 30
        ' seconds are purged before the add, so the same key can be raised again after that
        ' window. TryAdd returns True only to the caller that actually inserts the key, so two
        ' concurrent resolutions cannot both raise.
        Dim now = DateTime.UtcNow
        Dim key = participantId.ToString() & "|" & state.Trim().ToUpperInvariant()

        ' purge old keys
        For Each kv In _raisedKeys
            ' Removing entries while enumerating a ConcurrentDictionary is allowed and does not
            ' throw. The purge runs on every call, so its cost grows with the number of keys seen
            ' in the last 30 seconds.
            If now - kv.Value > _dedupeTtl Then
                Dim _dt As DateTime
                _raisedKeys.TryRemove(kv.Key, _dt)
            End If
        Next

        ' atomic add-or-get
        Return _raisedKeys.TryAdd(key, now)
    End Function

#End Region

#Region "Track & possibly raise synthetic stop"

    ''' <summary>
    ''' Participants without a positive id are ignored. Every terminal state uses the same
    ''' 'pid|ENDED' key, whichever terminal word arrived, so IncomingStopped is raised at most once
    ''' per participant per 30-second window. A Released notification followed by a 404 synthetic
    ''' stop raises only once.
    ''' </summary>
    Private Sub TrackAndMaybeRaiseStopped(info As IncomingCallInfo)
        Dim pid = info.ParticipantId
        If pid <= 0 Then Exit Sub

        Dim st = If(info.State, "")

        ' If terminal, raise at most once per pid via the shared once-gate
        If IsTerminal(st) Then
            If ShouldRaiseOnce(pid, "ENDED") Then
                If DebugLogAll Then RaiseLog($"Participant ended: pid={pid} state={st}")
                RaiseEvent IncomingStopped(info)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Used when the entity can no longer be fetched. Builds a record carrying only the id, the
    ''' state 'Released' (which IsTerminal accepts) and a small JSON note naming the reason, such as
    ''' '404-deleted'. The record then goes through the same once-gate as real terminal states. A
    ''' path without a parseable positive participant id produces nothing.
    ''' </summary>
    Private Sub MarkEndedFromPath(entityPath As String, reason As String)
        Dim pid As Integer
        If TryParseParticipantIdFromPath(entityPath, pid) AndAlso pid > 0 Then
            Dim synthetic As New IncomingCallInfo With {
                .ParticipantId = pid,
                .State = "Released",
                .Raw = "{""synthetic"":""" & reason & """}"
            }
            TrackAndMaybeRaiseStopped(synthetic)
        End If
    End Sub

#End Region

#Region "Properties"

    ' Guards reads of the cached token state
    Private ReadOnly _sync As Object = New Object()
    ''' <summary>
    ''' Shared across all instances and used only for the refresh-timer jitter.
    ''' </summary>
    Private Shared ReadOnly _rng As New Random()

    ''' <summary>
    ''' An empty array means no DN or queue restriction; assigning an empty array or null disables
    ''' that filter.
    ''' </summary>
    Public Property AllowedTargetDns As String() = Array.Empty(Of String)()
    Public Property AllowedQueueNames As String() = Array.Empty(Of String)()
    ''' <summary>
    ''' Called on a thread-pool thread after the allow-lists pass. Returning False or throwing
    ''' suppresses IncomingRinging but not IncomingStopped.
    ''' </summary>
    Public Property CustomIncomingFilter As Func(Of IncomingCallInfo, Boolean)

    Public Property DebugLogAll As Boolean = False
    ''' <summary>
    ''' Becomes True after an unrecoverable 401 and no member ever sets it back. From then on Start,
    ''' EnsureFreshTokenAsync and the refresh scheduling refuse to run for the rest of this
    ''' instance's life.
    ''' </summary>
    Public ReadOnly Property IsAuthLockedOut As Boolean
        Get
            Return _fatalAuth401
        End Get
    End Property

    ''' <summary>
    ''' Events can be raised from background threads (the socket loop, the resolution tasks and the
    ''' refresh timer), so UI handlers must marshal to their own thread. RaiseLog swallows
    ''' exceptions from Log handlers; exceptions from the other handlers are not caught at the raise
    ''' site.
    ''' </summary>
    Public Event Log(message As String)
    Public Event IncomingRinging(info As IncomingCallInfo)
    Public Event IncomingStopped(info As IncomingCallInfo)
    Public Event TokenRefreshed(expiresAtUtc As Date)
    Public Event AuthorizationFailed(statusCode As Integer, message As String)

#End Region

#Region "Fields"

    Private ReadOnly _baseUrl As String
    Private ReadOnly _clientId As String
    Private ReadOnly _clientSecret As String

    ''' <summary>
    ''' Written only inside EnsureFreshTokenAsync while _refreshLock is held; _sync guards only the
    ''' fast-path read. _expiresAtUtc stays MinValue until the first successful fetch, and
    ''' ScheduleNextRefresh treats that as no known expiry.
    ''' </summary>
    Private _accessToken As String = ""
    Private _expiresAtUtc As DateTime = DateTime.MinValue
    Private ReadOnly _refreshLock As SemaphoreSlim = New SemaphoreSlim(1, 1)
    ''' <summary>
    ''' One-shot timer created lazily by ScheduleNextRefresh and re-armed with Change instead of
    ''' being recreated. StopAsync detaches and disposes it.
    ''' </summary>
    Private _refreshTimer As Threading.Timer

    Private _disposed As Boolean = False
    ''' <summary>
    ''' Set on an unrecoverable 401 by GetAccessTokenStrictAsync, FetchEntityJsonAsync and
    ''' RunForeverAsync. Once set, it stops the socket loop, further token requests and timer
    ''' rescheduling.
    ''' </summary>
    Private _fatalAuth401 As Boolean = False

    ' Keep last healthy auth timestamp to distinguish 'handshake 401' from real revocation.
    Private _lastAuthOkUtc As DateTime = DateTime.MinValue
    ''' <summary>
    ''' Counts recent 401s. A successful fetch, connect, text frame or token response resets it to
    ''' 0, and RunForeverAsync grants a refresh-and-reconnect only while it is 0.
    ''' </summary>
    Private _consecutive401 As Integer = 0

    Private _cts As CancellationTokenSource
    Private _runTask As Task
    ''' <summary>
    ''' Mirrors the socket owned by the current loop pass's Using block; the loop's Finally clears
    ''' it.
    ''' </summary>
    Private _ws As ClientWebSocket

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Requires all three inputs to be non-blank. baseUrl and clientId are stored trimmed and the
    ''' secret verbatim. The URL is not parsed here, so a malformed base first fails when the loop
    ''' or a fetch builds URIs. ServicePointManager.SecurityProtocol is process-wide, so this
    ''' assignment affects every connection in the process that relies on it.
    ''' </summary>
    Public Sub New(baseUrl As String, clientId As String, clientSecret As String)
        If String.IsNullOrWhiteSpace(baseUrl) Then Throw New ArgumentException("baseUrl is required")
        If String.IsNullOrWhiteSpace(clientId) Then Throw New ArgumentException("clientId is required")
        If String.IsNullOrWhiteSpace(clientSecret) Then Throw New ArgumentException("clientSecret is required")
        _baseUrl = baseUrl.Trim()
        _clientId = clientId.Trim()
        _clientSecret = clientSecret
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
    End Sub

#End Region

#Region "Support: baseUrl normalization & WS URL builder"

    ''' <summary>
    ''' Wraps the Log event so an exception in a subscriber never escapes into the socket loop or
    ''' the parsing code.
    ''' </summary>
    Private Sub RaiseLog(m As String)
        Try
            RaiseEvent Log(m)
        Catch : End Try
    End Sub

    ''' <summary>
    ''' Returns only scheme, host and port: ws becomes http, wss becomes https, and other schemes
    ''' pass through. Any path, query or trailing slash is dropped, so entity paths can be appended
    ''' directly. UriBuilder keeps an explicit port, and omits one that is the default for the new
    ''' scheme.
    ''' </summary>
    Private Function NormalizeBaseForHttp(input As String) As String
        Dim u = New Uri(input.TrimEnd("/"c), UriKind.Absolute)
        ' ws/wss → http/https so HttpClient accepts it
        Dim httpScheme = If(String.Equals(u.Scheme, "wss", StringComparison.OrdinalIgnoreCase), "https",
                        If(String.Equals(u.Scheme, "ws", StringComparison.OrdinalIgnoreCase), "http", u.Scheme))
        Dim b = New UriBuilder(u) With {
        .Scheme = httpScheme
    }
        Return b.Uri.GetLeftPart(UriPartial.Authority)
    End Function

    ''' <summary>
    ''' Reverses the scheme mapping of NormalizeBaseForHttp and forces the path to /callcontrol/ws.
    ''' An https base on port 5001 therefore yields a wss URI on port 5001 with that path.
    ''' </summary>
    Private Function BuildWsUriFromHttpBase(httpBase As String) As Uri
        Dim u = New Uri(httpBase.TrimEnd("/"c), UriKind.Absolute)
        Dim ws = If(String.Equals(u.Scheme, "https", StringComparison.OrdinalIgnoreCase), "wss",
                If(String.Equals(u.Scheme, "http", StringComparison.OrdinalIgnoreCase), "ws", u.Scheme))
        Dim b = New UriBuilder(u) With {
        .Scheme = ws,
        .Path = "/callcontrol/ws" ' overwrite any path
    }
        Return b.Uri
    End Function

#End Region
#Region "Parse Management"

    ''' <summary>
    ''' Treats a missing token and a JSON null alike as empty and trims everything else. Objects and
    ''' arrays come back as their JSON text.
    ''' </summary>
    Private Function SafeStr(t As JToken) As String
        If t Is Nothing OrElse t.Type = JTokenType.Null Then Return String.Empty
        Return t.ToString().Trim()
    End Function

    ''' <summary>
    ''' Returns the first path, in the order given, whose value is non-empty after SafeStr, so
    ''' earlier paths take priority. For the caller, a present party_caller_id wins over
    ''' callerid.num. Paths that select nothing yield an empty string and are skipped.
    ''' </summary>
    Private Function FirstNonEmpty(container As JToken, ParamArray paths As String()) As String
        For Each p In paths
            Dim s = SafeStr(container.SelectToken(p))
            If s.Length > 0 Then Return s
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Accepts three shapes, checked in order: a 'participant' property, a flat object that itself
    ''' has 'status', and a 'participants' array. For an array whose rows are Connected then
    ''' Ringing, the second row is chosen as the first ringing one. With no ringing row the first
    ''' row is used, and an empty or missing array fails.
    ''' </summary>
    Private Function TryPickParticipant(container As JToken, ByRef p As JToken) As Boolean
        ' 1) Canonical wrapper
        p = container.SelectToken("participant")
        If p IsNot Nothing Then Return True

        ' 2) Flat payload
        If container.Type = JTokenType.Object AndAlso container.SelectToken("status") IsNot Nothing Then
            p = container
            Return True
        End If

        ' 3) List shape
        Dim arr As JArray = TryCast(container.SelectToken("participants"), JArray)
        If arr Is Nothing OrElse arr.Count = 0 Then Return False

        ' Prefer a row that looks like ringing
        For i = 0 To arr.Count - 1
            Dim st = SafeStr(arr(i).SelectToken("status"))
            If IsRingingStatus(st) Then
                p = arr(i)
                Return True
            End If
        Next

        ' Fallback: first row
        p = arr(0)
        Return p IsNot Nothing
    End Function

    ''' <summary>
    ''' An explicit direction field is returned as given. Otherwise only 'inbound' can be inferred,
    ''' by case-insensitive substring match. Either a party DN type mentioning externalline or
    ''' trunk, or an originator type mentioning routepoint or ivr, gives 'inbound'; anything else
    ''' yields an empty string.
    ''' </summary>
    Private Function InferDirection(p As JToken) As String
        ' If vendor gave it, use it
        Dim raw = SafeStr(p.SelectToken("direction"))
        If raw.Length > 0 Then Return raw

        Dim t As String
        t = SafeStr( p.SelectToken("party_dn_type")).ToLowerInvariant()
        If t.Contains("externalline") OrElse t.Contains("trunk") Then Return "inbound"

        Dim o As String
        o = SafeStr(p.SelectToken("originated_by_type")).ToLowerInvariant()
        If o.Contains("routepoint") OrElse o.Contains("ivr") Then Return "inbound"

        Return String.Empty ' unknown
    End Function

    ''' <summary>
    ''' Keeps digits, and a plus only while nothing has been kept yet. So '+1 (555) 010' becomes
    ''' '+1555010', ' +12' becomes '+12' because the space is never kept, and '12+3' becomes '123'.
    ''' Null or empty input is returned unchanged.
    ''' </summary>
    Private Function NormalizeDialable(s As String) As String
        If String.IsNullOrEmpty(s) Then Return s
        Dim sb As New System.Text.StringBuilder()
        For i = 0 To s.Length - 1
            Dim ch = s(i)
            If Char.IsDigit(ch) OrElse (ch = "+"c AndAlso sb.Length = 0) Then sb.Append(ch)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' The four pre-answer states that count as ringing, compared case-insensitively after
    ''' trimming; null or empty is never ringing.
    ''' </summary>
    Public Function IsRingingStatus(status As String) As Boolean
        If String.IsNullOrEmpty(status) Then Return False

        Dim s = status.Trim()
        Return String.Equals(s, "Ringing", StringComparison.OrdinalIgnoreCase) OrElse
           String.Equals(s, "Alerting", StringComparison.OrdinalIgnoreCase) OrElse
           String.Equals(s, "Invited", StringComparison.OrdinalIgnoreCase) OrElse
           String.Equals(s, "Proceeding", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Matches case-insensitively after trimming. Besides hang-up states, outcomes such as busy,
    ''' no-answer, failed and voicemail diversion also end a participant. A blank status is never
    ''' terminal.
    ''' </summary>
    Public Function IsTerminal(status As String) As Boolean
        If String.IsNullOrWhiteSpace(status) Then Return False
        Select Case status.Trim().ToLowerInvariant()
            Case "released", "terminated", "disconnected", "hangup", "ended",
             "abandoned", "busy", "noanswer", "no_answer", "failed", "notfound",
             "voicemail", "to_voicemail", "left_voicemail"
                Return True
        End Select
        Return False
    End Function

#End Region

#Region "Parse a single participant payload into your event class"

    ''' Parse a single participant payload into your event class.
    ''' Handles:
    '''  - { "status": 200, "response_data": { "participant": { ... } } }
    '''  - bare wrapper {"participant": { ... }}
    '''  - various field names used by 3CX across versions/roles.
    Public Function ParseParticipantDetail(json As String) As IncomingCallInfo
        ' The container prefers response_data, then data, then the root. A wrapped response's
        ' top-level status such as 200 is therefore never read as a flat participant's status.
        ' Unparseable JSON, or a container without a participant shape, returns Nothing, and parse
        ' exceptions are also logged.
        If String.IsNullOrEmpty(json) Then Return Nothing

        Try

            Dim root = JObject.Parse(json)

            ' Prefer the canonical wrapper if present
            Dim container = root.SelectToken("response_data")
            If container Is Nothing Then container = root.SelectToken("data")
            If container Is Nothing Then container = root

            Dim p As JToken = Nothing
            If Not TryPickParticipant(container, p) Then
                Return Nothing
            End If


            ' Common, high-value fields
            Dim status = FirstNonEmpty(p, {"status", "state"})

            ' Who is calling / presented caller-id for the consult leg
            Dim caller = FirstNonEmpty(p, {
              "party_caller_id",
              "callerid.num",
              "caller.num", "caller.number", ' other builds
              "caller",                      ' some builds inline
              "remote_number.number",        ' sometimes present under remote_number
              "remote.caller_number"         ' rare variant
        })

            ' Optional name
            Dim name = FirstNonEmpty(p, {
              "party_caller_name",
              "callerid.name",
              "caller.name",
              "remote_party_name",
              "display_name"
        })

            ' Who is being called / targeted DN on our side
            Dim dn = FirstNonEmpty(p, {
              "dn", "party_dn", "device_dn", "device.id", "callee.dn", "callee.extension"
        })

            ' Dialed number / DID as presented to our user (useful for no-number callers)
            Dim calledDid = FirstNonEmpty(p, {
              "callee.number",
              "party_did", "did", "dialed_number", "called.number", "to_number"
        })

            ' Optional queue name if present (and often null elsewhere)
            Dim queueName = FirstNonEmpty(p, {
              "queue.name", "queue", "acd.queue_name", "acd.queue"
        })

            ' Optional stable IDs
            Dim participantId As Integer = 0
            ' An id that is present but not an integer, such as 'abc', leaves participantId at 0
            ' and triggers the path fallback below.
            Dim idStr = FirstNonEmpty(p, {"participant_id", "id", "participant.id"})
            If idStr.Length > 0 Then Integer.TryParse(idStr, participantId)

            ' Only a /participants/<digits> link is accepted as an id source, so a link to some
            ' other entity cannot supply a wrong id.
            If participantId = 0 Then
                ' Some builds put the id in the entity/self link. Only accept /participants/<id>
                Dim entityLike = FirstNonEmpty(p, {"entity", "path", "link"})
                If entityLike.Length > 0 Then
                    Dim tmp As Integer
                    If TryParseParticipantIdFromPath(entityLike, tmp) Then
                        participantId = tmp
                    End If
                End If
            End If

            ' Both numbers are reduced to dialable form only after selection. When no DID field
            ' exists, the target DN stands in, so dn '500' with no DID gives CalledNumber '500'
            ' while TargetDN stays as sent.
            caller = NormalizeDialable(caller)
            calledDid = NormalizeDialable(If(calledDid.Length > 0, calledDid, dn))

            Dim direction = InferDirection(p)

            ' Raw keeps the whole response text, wrapper included, not just the chosen participant
            ' token.
            Dim info As New IncomingCallInfo With {
                .ParticipantId = participantId,      ' improves consult detection
                .Direction = direction,
                .State = status,
                .CallerNumber = caller,
                .CallerName = name,
                .CalledNumber = calledDid,
                .TargetDN = dn,
                .QueueName = queueName,
                .Raw = json
            }

            Return info
        Catch ex As Exception
            Try : RaiseLog("ParseParticipantDetail error: " & ex.Message) : Catch : End Try
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads the exp claim from the second dot-separated JWT segment without checking the
    ''' signature. The segment is base64url, so - and _ are mapped back to + and / and padding is
    ''' restored. A length with remainder 2 gets '==' and remainder 3 gets '='; remainder 1 is not
    ''' valid base64 and ends in the Catch. exp is read as Unix seconds, and a missing or
    ''' non-integer claim returns False with expUtc at MinValue.
    ''' </summary>
    Private Function TryParseJwtExpUtc(jwt As String, ByRef expUtc As DateTime) As Boolean
        expUtc = DateTime.MinValue
        If String.IsNullOrEmpty(jwt) Then Return False
        Dim parts = jwt.Split("."c)
        If parts.Length < 2 Then Return False
        Try
            Dim s = parts(1).Replace("-"c, "+"c).Replace("_"c, "/"c)
            Select Case s.Length Mod 4
                Case 2 : s &= "=="
                Case 3 : s &= "="
            End Select
            Dim json = Encoding.UTF8.GetString(Convert.FromBase64String(s))
            Dim jo = JObject.Parse(json)
            Dim expToken = jo.SelectToken("exp")
            If expToken Is Nothing Then Return False
            Dim expSec As Long
            If Not Long.TryParse(expToken.ToString(), expSec) Then Return False
            expUtc = DateTimeOffset.FromUnixTimeSeconds(expSec).UtcDateTime
            Return True
        Catch
            Return False
        End Try
    End Function

#End Region

#Region "Start()"

    ''' <summary>
    ''' Refuses to run after a lockout, re-raising AuthorizationFailed, and does nothing if a loop
    ''' task already exists. Otherwise it arms the refresh timer for about 5 seconds (4.5 to 5.5
    ''' with jitter) and starts RunForeverAsync on the thread pool. Both the timer and the loop call
    ''' EnsureFreshTokenAsync, so whichever runs second finds the cached token already fresh.
    ''' </summary>
    Public Sub Start()
        If _fatalAuth401 Then
            RaiseLog("Start() blocked: prior 401 Unauthorized.")
            RaiseEvent AuthorizationFailed(401, "Unauthorized (previous failure).")
            Exit Sub
        End If
        If _runTask IsNot Nothing Then
            RaiseLog("Already started.")
            Exit Sub
        End If
        ScheduleNextRefresh(backoffSeconds:=5)
        _cts = New CancellationTokenSource()
        _runTask = Task.Run(Function() RunForeverAsync(_cts.Token))
        RaiseLog("Starting…")
    End Sub

#End Region

#Region "GetEntity"

    ''' <summary>
    ''' Issues an authenticated GET for a path that must start with '/', appended to the
    ''' scheme-host-port base. The HttpClient timeout is timeoutMs plus 500 ms but never below one
    ''' second: the default 2000 gives 2.5 s, and 0 gives 1 s. Success returns the body and resets
    ''' the 401 bookkeeping. Any failed status throws an Exception with the message 'GET &lt;url&gt;
    ''' failed &lt;status&gt;: &lt;body&gt;', using '&lt;empty&gt;' for a blank body, and callers
    ''' match that text.
    ''' </summary>
    Private Async Function FetchEntityJsonAsync(entityPath As String, Optional preferWs As Boolean = False, Optional timeoutMs As Integer = 2000, Optional softProbe As Boolean = False) As Task(Of String)

        If String.IsNullOrWhiteSpace(entityPath) OrElse Not entityPath.StartsWith("/") Then _
      Throw New ArgumentException("entityPath must start with '/'. e.g. /callcontrol/500/participants/1978")

        Dim baseHttpUrl = NormalizeBaseForHttp(_baseUrl)
        Dim requestUrl = baseHttpUrl.TrimEnd("/"c) & entityPath

        ' Ensure token fresh
        Dim accessToken2 = Await EnsureFreshTokenAsync(force:=False).ConfigureAwait(False)

        ' Try HTTP GET first
        Using httpClient As New HttpClient()
            httpClient.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", accessToken2)
            httpClient.Timeout = TimeSpan.FromMilliseconds(Math.Max(1000, timeoutMs + 500)) ' a touch over the caller's own timeout
            Dim response = Await httpClient.GetAsync(requestUrl).ConfigureAwait(False)
            Dim responseBody = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)


            If response.IsSuccessStatusCode Then
                ' Healthy callback
                _lastAuthOkUtc = DateTime.UtcNow
                _consecutive401 = 0
                Return responseBody
            Else
                Dim statusCode = CInt(response.StatusCode)
                ' A 401 gets exactly one retry on a new client with a forcibly refreshed token. If
                ' that refresh itself fails, its exception propagates instead of the formatted
                ' message.
                If statusCode = 401 Then
                    ' Retry once with a forced token refresh
                    Dim retryToken = Await EnsureFreshTokenAsync(force:=True).ConfigureAwait(False)
                    Using retryHttpClient As New HttpClient()
                        retryHttpClient.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Bearer", retryToken)
                        retryHttpClient.Timeout = TimeSpan.FromMilliseconds(Math.Max(1000, timeoutMs + 500)) ' a touch over the caller's own timeout
                        Dim retryResponse = Await retryHttpClient.GetAsync(requestUrl).ConfigureAwait(False)
                        Dim retryBody = Await retryResponse.Content.ReadAsStringAsync().ConfigureAwait(False)
                        If retryResponse.IsSuccessStatusCode Then
                            _lastAuthOkUtc = DateTime.UtcNow
                            _consecutive401 = 0
                            Return retryBody
                        Else
                            Dim retryStatusCode = CInt(retryResponse.StatusCode)
                            If retryStatusCode = 401 Then
                                ' A second 401 means the new token is refused too. Unless
                                ' softProbe is set, the instance is locked out, and
                                ' AuthorizationFailed carries the server's body.
                                If Not softProbe Then
                                    _fatalAuth401 = True
                                    RaiseLog("Authorization 401 on HTTP fetch after refresh. Halting reconnects.")
                                    RaiseEvent AuthorizationFailed(401, If(String.IsNullOrEmpty(retryBody), "<empty>", retryBody))
                                End If
                                Throw New Exception($"GET {requestUrl} failed 401: {If(String.IsNullOrEmpty(retryBody), "<empty>", retryBody)}")
                            Else
                                Throw New Exception($"GET {requestUrl} failed {retryStatusCode}: {If(String.IsNullOrEmpty(retryBody), "<empty>", retryBody)}")
                            End If
                        End If

                    End Using

                End If

                ' Non-401 failures on the first attempt, such as 403 or 404, end here without any
                ' retry.
                Throw New Exception($"GET {requestUrl} failed {statusCode}: {If(String.IsNullOrEmpty(responseBody), "<empty>", responseBody)}")
            End If


        End Using

    End Function

#End Region

#Region "GetEntityOnURIErrorReturned..."

    ''' <summary>
    ''' Second look after a resolution failure that was not already classified. It waits 250 ms,
    ''' then makes a single GET with the cached token and no 401 retry. Only 404 or 403 count as
    ''' proof that the participant is gone. Other statuses and any exception, including the lockout
    ''' thrown by EnsureFreshTokenAsync, are at most debug-logged, so nothing propagates to the
    ''' caller that did not await it.
    ''' </summary>
    Private Async Function ConfirmEntityDeletedAsync(path As String) As Task
        Try
            Await Task.Delay(250).ConfigureAwait(False)

            Dim baseHttpUrl = NormalizeBaseForHttp(_baseUrl)
            Dim requestUrl = baseHttpUrl.TrimEnd("/"c) & path

            Using httpClient As New HttpClient()

                With httpClient.DefaultRequestHeaders
                    .Authorization = New Headers.AuthenticationHeaderValue("Bearer", Await EnsureFreshTokenAsync(force:=False).ConfigureAwait(False))
                End With

                Dim response = Await httpClient.GetAsync(requestUrl).ConfigureAwait(False)
                Dim statusCode = CInt(response.StatusCode)
                ' A 403 here ends the participant for any path, but MarkEndedFromPath still needs
                ' /participants/<id> in the path to act.
                If statusCode = 404 Then
                    ' Gone: synthesize ENDED (deduped inside MarkEndedFromPath)
                    MarkEndedFromPath(path, "404-confirm")
                ElseIf statusCode = 403 Then
                    ' Forbidden due to permissions — same treatment
                    MarkEndedFromPath(path, "403-confirm")
                Else
                    ' Non-definitive: only log
                    If DebugLogAll Then RaiseLog($"ConfirmEntityDeletedAsync: {requestUrl} returned {statusCode}")
                End If
            End Using
        Catch [error] As Exception
            If DebugLogAll Then RaiseLog($"ConfirmEntityDeletedAsync failed: {[error].Message}")
        End Try
    End Function

#End Region

#Region "GetBearerToken"

    ''' <summary>
    ''' Public access to the same cached token, which is refreshed from five minutes before expiry.
    ''' Throws UnauthorizedAccessException once locked out and propagates token-endpoint failures.
    ''' </summary>
    Public Async Function GetBearerTokenAsync() As Task(Of String)
        Return Await EnsureFreshTokenAsync(force:=False).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Two-phase check: a quick read under _sync, then the same test again after acquiring
    ''' _refreshLock. Many callers arriving near expiry therefore cause one fetch, and the rest
    ''' return the token it stored. A refresh is due when forced, when no token or expiry is known,
    ''' or from five minutes before the stored expiry. A 3600-second token is stored as 59 minutes,
    ''' so it is renewed about 54 minutes after issue. force bypasses the second check, so each
    ''' forced call does its own fetch.
    ''' </summary>
    Friend Async Function EnsureFreshTokenAsync(Optional force As Boolean = False) As Task(Of String)
        If _fatalAuth401 Then Throw New UnauthorizedAccessException("Fatal 401 lockout; not retrying.")

        Dim needsRefresh As Boolean
        SyncLock _sync
            needsRefresh = force OrElse String.IsNullOrEmpty(_accessToken) OrElse _expiresAtUtc = DateTime.MinValue OrElse
               (DateTime.UtcNow >= _expiresAtUtc.AddMinutes(-5))
        End SyncLock
        If Not needsRefresh Then Return _accessToken

        Await _refreshLock.WaitAsync().ConfigureAwait(False)
        Try
            ' Double-check after obtaining lock
            If Not force AndAlso Not String.IsNullOrEmpty(_accessToken) AndAlso _expiresAtUtc > DateTime.MinValue AndAlso
               DateTime.UtcNow < _expiresAtUtc.AddMinutes(-5) Then
                Return _accessToken
            End If

            Dim tokenResult = Await GetAccessTokenStrictAsync(_baseUrl, _clientId, _clientSecret).ConfigureAwait(False)
            _accessToken = tokenResult.AccessToken
            ' A token response without any expiry is assumed to last 30 minutes, which also gives
            ' ScheduleNextRefresh a concrete time to work from.
            _expiresAtUtc = If(tokenResult.ExpiresAtUtc = DateTime.MinValue, DateTime.UtcNow.AddMinutes(30), tokenResult.ExpiresAtUtc)

            ' TokenRefreshed is raised while _refreshLock is still held, and the timer is re-armed
            ' for the new expiry before the lock is released.
            RaiseEvent TokenRefreshed(_expiresAtUtc)
            _lastAuthOkUtc = DateTime.UtcNow
            _consecutive401 = 0
            ScheduleNextRefresh(backoffSeconds:=0)
        Finally
            _refreshLock.Release()
        End Try

        Return _accessToken
    End Function

    ''' <summary>
    ''' Tries the client-credentials grant against a list of /connect/token URLs and returns the
    ''' first success. A ws or wss base is first converted to http or https, keeping its path. If
    ''' the base uses its scheme's default port, the same scheme and host on port 5001 is added.
    ''' That gives four attempts: body credentials on each base, then HTTP Basic on each base. Each
    ''' attempt uses its own HttpClient, and any failure, including network errors or a response
    ''' without a token, moves on.
    ''' </summary>
    Private Async Function GetAccessTokenStrictAsync(baseUrl As String, clientId As String, clientSecret As String) As Task(Of AccessTokenResult)
        Dim forbidden = False
        Dim unauthorizedText As String = Nothing
        Dim lastBody As String = Nothing
        Dim lastStatus As Integer = 0

        ' Base candidates: as given, plus the default management port
        Dim httpBaseUrl = baseUrl.TrimEnd("/"c)
        Dim givenUri = New Uri(httpBaseUrl, UriKind.Absolute)
        If givenUri.Scheme.StartsWith("ws", StringComparison.OrdinalIgnoreCase) Then httpBaseUrl = NormalizeBaseForHttp(httpBaseUrl) & givenUri.AbsolutePath.TrimEnd("/"c)
        Dim baseUrls As New List(Of String) From {httpBaseUrl}
        Dim uri = New Uri(httpBaseUrl)
        If uri.IsDefaultPort Then baseUrls.Add($"{uri.Scheme}://{uri.Host}:5001")

        ' Key = token URL, Value = credential mode
        Dim attempts As New List(Of KeyValuePair(Of String, String))
        For Each baseCandidate In baseUrls
            attempts.Add(New KeyValuePair(Of String, String)($"{baseCandidate}/connect/token", "BodyCreds"))
        Next
        For Each attemptBaseCandidate In baseUrls
            attempts.Add(New KeyValuePair(Of String, String)($"{attemptBaseCandidate}/connect/token", "BasicHeader"))
        Next

        For Each attempt In attempts
            Using httpClient As New HttpClient()

                Try
                    Dim response As HttpResponseMessage
                    If attempt.Value = "BodyCreds" Then
                        Using formContent As New FormUrlEncodedContent(New Dictionary(Of String, String) From {
                            {"grant_type", "client_credentials"},
                            {"client_id", clientId},
                            {"client_secret", clientSecret}
                        })
                            response = Await httpClient.PostAsync(attempt.Key, formContent).ConfigureAwait(False)
                        End Using
                    Else
                        Dim credentials = Convert.ToBase64String(Encoding.UTF8.GetBytes($"{clientId}:{clientSecret}"))
                        httpClient.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Basic", credentials)
                        Using basicFormContent As New FormUrlEncodedContent(New Dictionary(Of String, String) From {
                            {"grant_type", "client_credentials"}
                        })
                            response = Await httpClient.PostAsync(attempt.Key, basicFormContent).ConfigureAwait(False)
                        End Using
                    End If

                    Dim body = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)

                    ' expires_in is used only when it is a positive integer; otherwise the JWT's
                    ' own exp claim is tried. Whatever expiry is found is moved 60 seconds
                    ' earlier, so expires_in 3600 becomes now plus 59 minutes. If no expiry is
                    ' found, MinValue is returned for EnsureFreshTokenAsync to default.
                    If response.IsSuccessStatusCode Then
                        Dim json = JObject.Parse(body)
                        Dim token = CStr(json("access_token"))
                        If String.IsNullOrEmpty(token) Then Throw New Exception("No access_token in token response.")

                        ' Prefer expires_in; fall back to the JWT exp claim
                        Dim expiry = DateTime.MinValue
                        Dim expiresInToken = json.SelectToken("expires_in")
                        Dim expiresInSeconds As Integer
                        If expiresInToken IsNot Nothing AndAlso Integer.TryParse(expiresInToken.ToString(), expiresInSeconds) AndAlso expiresInSeconds > 0 Then
                            expiry = DateTime.UtcNow.AddSeconds(expiresInSeconds)
                        End If
                        If expiry = DateTime.MinValue Then
                            Dim jwtExpiry As DateTime
                            If TryParseJwtExpUtc(token, jwtExpiry) Then expiry = jwtExpiry
                        End If
                        ' Refresh a minute early
                        If expiry <> DateTime.MinValue Then expiry = expiry.AddSeconds(-60)

                        _lastAuthOkUtc = DateTime.UtcNow
                        _consecutive401 = 0

                        Dim result As New AccessTokenResult With {
                            .AccessToken = token,
                            .ExpiresAtUtc = expiry
                        }
                        Return result
                    End If

                    Dim status = CInt(response.StatusCode)
                    Dim errorText = If(String.IsNullOrEmpty(body), "<empty>", body)
                    ' The throw below is caught by this attempt's own Catch, so later candidates
                    ' are still tried. After the loop a recorded 401 sets the lockout flag.
                    If status = 401 Then
                        ' Bad credentials: remembered, and locked out after the loop if nothing succeeds
                        _consecutive401 += 1
                        unauthorizedText = errorText
                        Throw New Exception($"Token failed 401: {errorText}")
                    End If
                    ' A 403 is only remembered as a flag, whereas any other status overwrites
                    ' lastStatus and lastBody. After a 403 and then a 500, the final error
                    ' therefore reports 500.
                    If status = 403 Then
                        forbidden = True
                    Else
                        lastStatus = status
                        lastBody = errorText
                    End If

                Catch

                    ' If one candidate fails catastrophically (network/perm), keep trying others.
                    ' Errors are surfaced after loop if nothing else works.
                End Try
            End Using
        Next

        ' Precedence once every attempt has failed. Any 401 locks the instance out and raises
        ' AuthorizationFailed with the last 401 body. Otherwise a 403 is reported only when no
        ' other HTTP status was seen, then the last non-403 status. A connectivity message is used
        ' when no attempt got an HTTP answer.
        If unauthorizedText IsNot Nothing Then
            _fatalAuth401 = True
            RaiseEvent AuthorizationFailed(401, unauthorizedText)
            Throw New Exception("Token failed 401 previously.")
        End If
        If forbidden AndAlso lastStatus = 0 Then
            Throw New Exception("Token failed 403 (Forbidden). Check app role / IP allowlist.")
        End If
        If lastStatus <> 0 Then
            Throw New Exception($"Token failed {lastStatus}: {lastBody}")
        End If
        Throw New Exception("Token failed (no usable attempts). Check base URL/port and connectivity.")
    End Function

#End Region

    ' Only allow one scheduled refresh timer at a time; avoid overlapping timers
    Private Sub ScheduleNextRefresh(Optional backoffSeconds As Integer = 0)
        ' Computes a delay and arms the single timer for one shot. A positive backoff, or no known
        ' expiry, is used as the delay, so backoff 0 with no expiry falls to the 1-second floor.
        ' Otherwise the target is five minutes before expiry, but at least 30 seconds away. The
        ' delay is scaled by a random factor from 0.9 to 1.1 and floored at one second, so 54
        ' minutes becomes 48.6 to 59.4 minutes.
        If _disposed OrElse _fatalAuth401 Then Exit Sub

        ' compute delay with jitter
        Dim delay As TimeSpan
        If backoffSeconds > 0 OrElse _expiresAtUtc = DateTime.MinValue Then
            delay = TimeSpan.FromSeconds(backoffSeconds)
        Else
            Dim refreshAtUtc = _expiresAtUtc.AddMinutes(-5)
            Dim computed = refreshAtUtc - DateTime.UtcNow
            If computed < TimeSpan.FromSeconds(30) Then computed = TimeSpan.FromSeconds(30)
            delay = computed
        End If

        Dim jitter As Double = 0.9 + (_rng.NextDouble() * 0.2)
        Dim ms As Integer = CInt(Math.Max(1000, delay.TotalMilliseconds * jitter))

        If _refreshTimer Is Nothing Then
            _refreshTimer = New Threading.Timer(
                Async Sub(timerState As Object)
                    ' The callback refreshes only if a refresh is due. If jitter makes it fire
                    ' early, EnsureFreshTokenAsync returns the cached token and the reschedule
                    ' aims at the remaining gap. A refresh failure is swallowed here, so after one
                    ' the timer is re-armed only by a later successful refresh from another
                    ' caller.
                    Try
                        Await EnsureFreshTokenAsync(force:=False).ConfigureAwait(False)
                        ScheduleNextRefresh(backoffSeconds:=0)
                    Catch
                    End Try
                End Sub, Nothing, ms, Timeout.Infinite)
        Else
            Try
                _refreshTimer.Change(ms, Timeout.Infinite)
            Catch
            End Try
        End If
    End Sub

#Region "Stop()"

    ''' <summary>
    ''' Order matters. _disposed is set first so no timer callback can re-arm, and the timer is
    ''' detached before being disposed. The loop is then cancelled and awaited, with its exceptions
    ''' ignored. Only after that are any remaining socket closed and the token source disposed, so
    ''' the loop never sees a disposed source. The loop's Finally clears _ws, so the socket step
    ''' acts only when a reference is still held. _fatalAuth401 is left as it is.
    ''' </summary>
    Public Async Function StopAsync() As Task
        _disposed = True
        ' Stop the refresh timer first
        Dim refreshTimer = _refreshTimer : _refreshTimer = Nothing
        If refreshTimer IsNot Nothing Then
            Try
                refreshTimer.Change(Timeout.Infinite, Timeout.Infinite)
            Catch
            End Try
            Try
                refreshTimer.Dispose()
            Catch
            End Try
        End If

        Dim cts = _cts
        If cts IsNot Nothing Then
            Try : cts.Cancel() : Catch : End Try
        End If

        Dim runTask = _runTask
        If runTask IsNot Nothing Then
            Try : Await runTask.ConfigureAwait(False) : Catch : End Try
        End If
        _runTask = Nothing

        Dim socket = _ws
        _ws = Nothing
        If socket IsNot Nothing Then
            Try : Await SafeCloseAsync(socket).ConfigureAwait(False) : Catch : End Try
        End If

        If cts IsNot Nothing Then
            Try : cts.Dispose() : Catch : End Try
        End If
        _cts = Nothing

        RaiseLog("Stopped.")
    End Function

#End Region

#Region "WebScoket Handler Async"

    ''' <summary>
    ''' Reconnect loop. Each pass gets a token, opens a socket on /callcontrol/ws with it as a
    ''' bearer header, and reads messages until close, cancellation or lockout. Cancellation ends
    ''' the loop. A failure mentioning '401' either earns one forced refresh and quick reconnect or
    ''' becomes the lockout. Any other failure, or a server close, waits 2 seconds and reconnects.
    ''' The URI is built once, outside the Try, so a malformed base faults the task.
    ''' </summary>
    Private Async Function RunForeverAsync(cancelToken As CancellationToken) As Task
        ' Capture base once
        Dim baseHttpUrl = NormalizeBaseForHttp(_baseUrl)
        Dim wsUri = BuildWsUriFromHttpBase(baseHttpUrl)

        Dim reconnect401 As Boolean = False
        Dim fatal401 As Boolean = False
        Dim retryToken As String = Nothing

        Do While Not cancelToken.IsCancellationRequested AndAlso Not _fatalAuth401
            reconnect401 = False
            fatal401 = False

            Try
                ' Token errors land in the Catch below. The lockout and token-401 messages contain
                ' '401', so they take the 401 branch there. A token 401 has already raised
                ' _consecutive401 above 0, so it leads to lockout.
                Dim accessToken3 As String = Await EnsureFreshTokenAsync(force:=False).ConfigureAwait(False)

                Using socket As New ClientWebSocket()
                    _ws = socket
                    socket.Options.KeepAliveInterval = TimeSpan.FromSeconds(20)
                    ' Force-disable any system/VPN proxy that could break WS on 3CX
                    socket.Options.Proxy = Nothing

                    socket.Options.SetRequestHeader("Authorization", "Bearer " & accessToken3)

                    RaiseLog("Connecting WS: " & wsUri.ToString())
                    Await socket.ConnectAsync(wsUri, cancelToken).ConfigureAwait(False)
                    RaiseLog("WS connected.")
                    _lastAuthOkUtc = DateTime.UtcNow
                    _consecutive401 = 0

                    Dim lastPingUtc = DateTime.UtcNow
                    Dim buffer(8191) As Byte
                    ' GetMaxCharCount returns one more than the byte count, so decoding one full
                    ' 8192-byte chunk always fits this buffer.
                    Dim charBuffer(System.Text.Encoding.UTF8.GetMaxCharCount(buffer.Length) - 1) As Char
                    Dim segment As New ArraySegment(Of Byte)(buffer)

                    While socket.State = WebSocketState.Open AndAlso Not cancelToken.IsCancellationRequested AndAlso Not _fatalAuth401
                        ' keepalive ping every ~45s
                        If DateTime.UtcNow - lastPingUtc >= TimeSpan.FromSeconds(45) Then
                            ' The 45-second check runs only between received messages, because
                            ' ReceiveAsync below waits for data. On an idle socket, the 20-second
                            ' KeepAliveInterval set above is what keeps traffic flowing. A failed
                            ' ping is ignored.
                            Try
                                Dim pingBytes = System.Text.Encoding.UTF8.GetBytes("{""type"":""ping""}")
                                Await socket.SendAsync(New ArraySegment(Of Byte)(pingBytes), WebSocketMessageType.Text, True, cancelToken).ConfigureAwait(False)
                                lastPingUtc = DateTime.UtcNow
                            Catch
                            End Try
                        End If

                        ' --- Receive one WS message (may be multiple frames) ---
                        Dim messageBuilder As New System.Text.StringBuilder()
                        ' A fresh decoder per message keeps state from crossing messages. Reusing
                        ' it across fragments joins a UTF-8 character split between two reads, and
                        ' passing EndOfMessage as the flush flag emits trailing bytes at the end.
                        Dim utf8Decoder = System.Text.Encoding.UTF8.GetDecoder()
                        Dim receiveResult As WebSocketReceiveResult
                        Do
                            receiveResult = Await socket.ReceiveAsync(segment, cancelToken).ConfigureAwait(False)
                            ' A close message ends this read. The socket is then no longer Open,
                            ' so the outer While exits after any collected text is processed, and
                            ' the pass ends in the 2-second reconnect.
                            If receiveResult.MessageType = WebSocketMessageType.Close Then
                                RaiseLog($"WS closed by server: {receiveResult.CloseStatus} {receiveResult.CloseStatusDescription}")
                                Exit Do
                            End If
                            ' Only text data is decoded; binary fragments are read and discarded
                            ' until EndOfMessage. Each decoded text fragment counts as proof of
                            ' healthy authorization for the 401 logic below.
                            If receiveResult.MessageType = WebSocketMessageType.Text AndAlso receiveResult.Count > 0 Then
                                Dim charCount = utf8Decoder.GetChars(buffer, 0, receiveResult.Count, charBuffer, 0, receiveResult.EndOfMessage)
                                messageBuilder.Append(charBuffer, 0, charCount)
                                ' any meaningful frame keeps us “alive” for backoff logic
                                _lastAuthOkUtc = DateTime.UtcNow
                                _consecutive401 = 0
                            End If
                            If receiveResult.EndOfMessage Then Exit Do
                            If socket.State <> WebSocketState.Open Then Exit Do
                        Loop

                        If messageBuilder.Length > 0 Then
                            ' handle what comes in on the socket
                            ProcessInboundFrame(messageBuilder.ToString())
                        End If
                    End While

                    RaiseLog($"Loop exit: State={socket.State}, fatal401={_fatalAuth401}, canceled={cancelToken.IsCancellationRequested}, " &
                                       $"lastOK={_lastAuthOkUtc:O}, expiresAt={_expiresAtUtc:O}, consecutive401={_consecutive401}")
                End Using

                ' If we left the while() due to an error, try a single token refresh + reconnect.
            Catch canceledException As OperationCanceledException
                ' Cancellation exceptions end the loop at once, with no backoff or reconnect.
                Exit Do
            Catch [error] As Exception
                ' 401 detection is textual: any occurrence of '401' in the exception message or
                ' its inner exception's message counts. That covers both a rejected handshake and
                ' the token-layer exceptions.
                Dim errorMessage = [error].Message

                ' Classify
                Dim is401 As Boolean =
                    (errorMessage.IndexOf("401", StringComparison.OrdinalIgnoreCase) >= 0) OrElse
                    ([error].InnerException IsNot Nothing AndAlso
                     [error].InnerException.Message.IndexOf("401", StringComparison.OrdinalIgnoreCase) >= 0)

                If is401 Then
                    ' Reconnect only if we previously had a healthy window.
                    Dim longRunAuth As Boolean =
                        (_lastAuthOkUtc <> DateTime.MinValue AndAlso
                         (DateTime.UtcNow - _lastAuthOkUtc) >= TimeSpan.FromMinutes(2))

                    ' A refresh-and-reconnect is granted only when the last success stamp is set,
                    ' at least two minutes old, and no 401 has been counted since. A 401 five
                    ' minutes after the last frame, with a count of 0, gets one retry. A 401
                    ' within two minutes of a received frame, or a second 401 right after that
                    ' retry with a count of 1, locks out.
                    If longRunAuth AndAlso _consecutive401 = 0 Then
                        reconnect401 = True      ' do one quick refresh+reconnect
                    Else
                        fatal401 = True          ' no healthy run before this 401; lock out
                    End If
                Else
                    ' Non-401 errors are only logged here and fall through to the 2-second backoff
                    ' below.
                    RaiseLog("Loop error: " & errorMessage)
                    If [error].InnerException IsNot Nothing Then RaiseLog("Inner: " & [error].InnerException.Message)
                End If
            Finally
                ' Cleared on every exit from the pass so StopAsync never closes a socket that the
                ' Using block has already disposed.
                _ws = Nothing
            End Try


            ' ===== One token refresh + reconnect only for healthy-state 401 =====
            If reconnect401 AndAlso Not cancelToken.IsCancellationRequested AndAlso Not _fatalAuth401 Then

                RaiseLog("WS 401 after healthy run — attempting single token refresh + reconnect.")
                Try
                    ' Force-refresh and cache the new token
                    retryToken = Await EnsureFreshTokenAsync(force:=True).ConfigureAwait(False)
                    _lastAuthOkUtc = DateTime.UtcNow
                    ' EnsureFreshTokenAsync has just reset the count to 0. Setting it to 1
                    ' afterwards marks this retry as spent, so if the reconnect fails with 401
                    ' before any success resets the count, the next classification locks out.
                    _consecutive401 = 1
                    Try
                        ' A short pause, after which Continue Do skips the normal 2-second
                        ' backoff. A failed forced refresh is caught below and becomes the
                        ' lockout.
                        Await Task.Delay(1500, cancelToken).ConfigureAwait(False)
                    Catch
                    End Try
                    Continue Do
                Catch
                    fatal401 = True
                End Try
            End If



            ' ===== 401 lockout =====
            If fatal401 Then
                ' Also reached after a token-endpoint 401 that already raised AuthorizationFailed
                ' inside GetAccessTokenStrictAsync. Subscribers can therefore receive that event
                ' from both places for one failure.
                _fatalAuth401 = True
                _consecutive401 += 1
                RaiseLog("Authorization 401 (fatal). Halting reconnects to avoid blacklist.")
                RaiseEvent AuthorizationFailed(401, "Unauthorized on WS")
                Exit Do
            End If

            ' backoff + retry
            If Not cancelToken.IsCancellationRequested AndAlso Not _fatalAuth401 Then
                ' Server closes and non-401 errors both wait here. The delay can be interrupted by
                ' cancellation, and the next pass fetches a token before reconnecting.
                RaiseLog("Reconnecting in 2s…")
                Try
                    Await Task.Delay(2000, cancelToken).ConfigureAwait(False)
                Catch
                End Try
            End If
        Loop

    End Function
#End Region

#Region "SafeCloseAsync"

    ''' <summary>
    ''' Attempts a normal close handshake only on an Open socket and allows it at most 3 seconds.
    ''' Errors are ignored, and the socket is disposed in every case.
    ''' </summary>
    Private Async Function SafeCloseAsync(socket As ClientWebSocket) As Task
        Try
            If socket.State = WebSocketState.Open Then
                Using cts As New CancellationTokenSource(TimeSpan.FromSeconds(3))
                    Try
                        Await socket.CloseAsync(WebSocketCloseStatus.NormalClosure, "bye", cts.Token).ConfigureAwait(False)
                    Catch
                    End Try
                End Using
            End If
        Catch
        Finally
            Try
                socket.Dispose()
            Catch
            End Try
        End Try
    End Function

#End Region

End Class
