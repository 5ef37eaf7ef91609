Imports System.Runtime.InteropServices

Public Class TimerClass

    Private lngStartTime As Integer
    Private lngTotalTime As Integer
    Private lngCurTime As Integer

    <DllImport("winmm", EntryPoint:="timeGetTime", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Shared Function timeGetTime() As Integer
    End Function

    Public ReadOnly Property TotalTime() As String
        Get
            Return CStr(lngTotalTime)
        End Get
    End Property

    Public Sub StartTiming()
        'sets members in movie to zero to avoid repetitive buildups
        Try
            ' TotalTime reads "0" until StopTiming runs.
            lngTotalTime = 0
            'sets member variable to start time
            lngStartTime = CInt(timeGetTime())
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Milliseconds between two clock readings, e.g. 1250 - 1000 gives "250". Without an earlier
    ''' StartTiming the start is 0, so the raw clock count is reported.
    ''' </summary>
    Public Sub StopTiming()
        Try
            'sets member variable to current time
            lngCurTime = CInt(timeGetTime())
            'total time is current time minus start time
            Dim lngDiff As Long = (CLng(lngCurTime) - CLng(lngStartTime)) And &HFFFFFFFFL
            If lngDiff > Integer.MaxValue Then lngDiff -= &H100000000L
            lngTotalTime = CInt(lngDiff)

        Catch ex As Exception

        End Try
    End Sub

End Class
