Imports System.IO

' The member of Preferences_SmartNotes that the plug-in Gallanex.UI.SmartNotes (SmartNotesLicense) calls and
' that only 006's and 008's copies hold (the built class is 007's copy): the e-mail alert schedule read from
' the shared folder. Copied from 006's Preferences_SmartNotes.vb.
Partial Public Class Preferences_SmartNotes

    Public Sub LoadRulesEmail(ByVal ScheduleEmailAlerts As Janus.Windows.Schedule.Schedule)
        Try
            Dim fileName As String = Me.PreferenceFolderShared & "EmailRules.XML"

            If (System.IO.File.Exists(fileName)) Then
                ' Sharing ReadWrite lets other processes keep the file open. A missing file
                ' leaves the schedule as it was.
                Using stream As FileStream = New System.IO.FileStream(fileName, System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite, System.IO.FileShare.ReadWrite)
                    ScheduleEmailAlerts.LoadAppointments(stream)
                End Using
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
