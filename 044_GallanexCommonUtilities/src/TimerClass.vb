Public Class TimerClass
    Private lngStartTime As Integer
    Private lngTotalTime As Integer
    Private lngCurTime As Integer
    Private Declare Function timeGetTime Lib "winmm" () As Integer
    'Usage:
    '1 define a Variable:
    'Dim oTime As New TimerClass
    '2 call the starttiming function:
    'use oTime.StartTiming
    '3 do what you want to do, you need to stoptiming:
    'use oTime.StopTiming
    '4 know how much time:
    'use MessageBox.Show("Timer End. " & Chr(13) & _
    '"Time to Process: " & oTime.TotalTime)

    Public ReadOnly Property TotalTime() As String
        Get
            ' The Integer milliseconds convert implicitly to text, so 1500 reads as "1500".
            Return lngTotalTime
        End Get
    End Property

    Public Sub StartTiming()
        Try
            ' Reset first so that a failed timer read leaves TotalTime at 0 rather than a previous
            ' run's value.
            lngTotalTime = 0
            lngStartTime = timeGetTime()
        Catch ex As Exception
            'something went wrong
        End Try
    End Sub

    Public Sub StopTiming()
        Try
            lngCurTime = timeGetTime
            ' Any exception is swallowed, leaving the previous total unchanged.
            Dim lngDiff As Long = (CLng(lngCurTime) - CLng(lngStartTime)) And &HFFFFFFFFL
            If lngDiff > Integer.MaxValue Then lngDiff -= &H100000000L
            lngTotalTime = CInt(lngDiff)
        Catch ex As Exception
            'something went wrong
        End Try
    End Sub

End Class
