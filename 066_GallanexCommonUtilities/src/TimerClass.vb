' Measures elapsed milliseconds between StartTiming and StopTiming from the winmm tick count, and
' keeps the last result for TotalTime.
Imports System
Imports System.Runtime.InteropServices

Public Class TimerClass

	<DllImport("winmm", CharSet:=CharSet.Ansi, EntryPoint:="timeGetTime", ExactSpelling:=True, SetLastError:=True)> _
	Private Shared Function timeGetTime() As Integer
	End Function
	Private lngStartTime As Integer
	Private lngTotalTime As Integer
	Private lngCurTime As Integer

	Public ReadOnly Property TotalTime() As String
		Get
			Return lngTotalTime
		End Get
	End Property

	Public Sub StartTiming()
		Try
			' Reset so TotalTime reads 0 until StopTiming runs.
			lngTotalTime = 0
			lngStartTime = timeGetTime()
		Catch ex As Exception

		End Try
	End Sub

	Public Sub StopTiming()
		Try
			lngCurTime = timeGetTime()
			' Masking to 32 bits keeps the difference correct across tick wraparound: a start of
			' 2147483647 and a current of -2147483648 give 1.
			Dim lngDiff As Long = (CLng(lngCurTime) - CLng(lngStartTime)) And &HFFFFFFFFL
			If lngDiff > Integer.MaxValue Then lngDiff -= &H100000000L
			lngTotalTime = CInt(lngDiff)
		Catch ex As Exception

		End Try

	End Sub
End Class
