' Rebuilds the host database's OLEDB reporting objects by running actdiag.exe from the host's
' startup folder. The method checks actdiag's file version, runs the rebuild script only after the
' user confirms, and then offers a restart. Every decline, version failure or exception ends in
' False. True is returned only after actdiag has been launched with the script and the method has
' waited for it to exit.
Imports System.IO
Imports Gallanex.Common.Utilities


Public Class ActDiag
    Public Shared Function RunOLEBDReportRebuild(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework) As Boolean
        Try
            Dim ActDiagPath As String = System.Windows.Forms.Application.StartupPath + "\actdiag.exe"

            ' The file version of actdiag.exe gates the rebuild. A major version above 16
            ' proceeds, and major 16 proceeds only when its minor is not 0. For example, 16.0
            ' stops at the branch below, while 16.1 falls through to the confirmation prompt.
            If FileVersionInfo.GetVersionInfo(ActDiagPath).FileMajorPart > 16 Then
                'do nothing Act! 16.1+ assumed
            ElseIf FileVersionInfo.GetVersionInfo(ActDiagPath).FileMajorPart = 16 Then
                If FileVersionInfo.GetVersionInfo(ActDiagPath).FileMinorPart = 0 Then
                    If MessageBox.Show("This feature requires Act! version 16.1 or better." + vbCr + vbCr + _
                                        "Do you want to open actdiag to rebuild manually?", _
                                        "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        Dim p As Process = Nothing
                        ' Opening actdiag without arguments leaves the rebuild to the user, so the
                        ' method still reports False.
                        p = Process.Start(ActDiagPath)
                    End If
                    Return False
                End If

            Else
                If MessageBox.Show("This feature requires Act! version 16.1 or better." + vbCr + vbCr + _
                                        "Do you want to open actdiag to rebuild manually?", _
                                        "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Dim p As Process = Nothing
                    p = Process.Start(ActDiagPath)
                End If
                Return False
            End If

            If MessageBox.Show("Run the 'Rebuild OLEDB v2.0 Reporting Objects' script from ActDiag?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Cursor.Current = Cursors.WaitCursor
                Dim OLEDB2 As String, acdb As String
                Dim p As Process = Nothing
                Dim sInfo As New ProcessStartInfo
                sInfo.FileName = ActDiagPath
                ' actdiag command line with arguments
                OLEDB2 = "OLEDB2 "
                acdb = HostFramework.CurrentDatabase
                ' The arguments become "OLEDB2 " followed by the current database value, so
                ' actdiag runs that script against the open database.
                sInfo.Arguments = "OLEDB2 " + HostFramework.CurrentDatabase
                sInfo.WindowStyle = ProcessWindowStyle.Normal
                sInfo.UseShellExecute = True
                p = Process.Start(sInfo)

                ' The restart prompt appears once the script has finished.
                If p IsNot Nothing Then p.WaitForExit()

                If MessageBox.Show("Rebuild complete. Act! needs to be restarted after running script." + vbCr + vbCr + _
                                "Restart now?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Dim path As String = System.Windows.Forms.Application.StartupPath + "\Plugins\Gallanex.Common.RestartACT.v5.exe"
                    ' The restart helper starts only if it exists in the Plugins folder. The exit
                    ' command is sent either way, so the host closes even when nothing relaunches
                    ' it.
                    If (IO.File.Exists(path)) Then System.Diagnostics.Process.Start(path)
                    HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/exit")
                End If
                ' True means the script ran to completion, whether or not the user chose to
                ' restart.
                Return True
            End If

            Return False
        Catch ex As Exception
            ' After logging, execution falls through the function's end, so it returns the Boolean
            ' default, False.
            LogError.Write(ex, "Rebuild actdiag")
        End Try

    End Function
End Class
