' Lets a caller stop waiting on a task that takes no cancellation token, returning its result or
' throwing OperationCanceledException, whichever comes first.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports System.Threading
Imports System.Threading.Tasks

Public Module TaskExtensions
    ' Optional: wrap tasks that don't support cancellation tokens
    Public Async Function WithCancellation(Of T)(task As Task(Of T), ct As CancellationToken) As Task(Of T)
        Dim tcs As New TaskCompletionSource(Of Boolean)()
        Using ct.Register(Sub() tcs.TrySetResult(True))
            Dim winner = Await Task.WhenAny(task, tcs.Task).ConfigureAwait(False)
            If winner Is task Then Return Await task.ConfigureAwait(False)
            ' Cancellation only ends the wait; the wrapped task keeps running and its outcome is
            ' dropped.
            Throw New OperationCanceledException(ct)
        End Using
    End Function
End Module
