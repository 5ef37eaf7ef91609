' Runs the Act! diagnostic tool's rebuild of the OLEDB reporting objects for the open database,
' after checking that the installed actdiag.exe is new enough. Versions below 16.1 only offer to
' open actdiag for a manual rebuild. Otherwise, after confirmation, it runs actdiag against the
' current database, waits for it to finish, and can restart Act! through a helper executable.
Imports Gallanex.Common.Views.ActDiag
Imports Act.Framework
Imports System.IO
Imports Act.UI
Imports Gallanex.Common.Utilities
Public Class ActDiag


    Public Shared Function RunOLEBDReportRebuild(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework) As Boolean
        Try
            Dim Filename As String = System.Windows.Forms.Application.StartupPath & "\actdiag.exe"
            ' The version comes from actdiag.exe's file version, so 16.0 or 15.x prompts for a
            ' manual rebuild, while 16.1 or 17.0 goes on to the scripted rebuild.
            Dim ActDiagVersion As Integer = FileVersionInfo.GetVersionInfo(Filename).FileMajorPart
            Dim actDiagMinor As Integer = FileVersionInfo.GetVersionInfo(Filename).FileMinorPart
            ' The empty branch means any major version above 16 goes straight to the rebuild.
            If ActDiagVersion > 16 Then
            ElseIf ActDiagVersion = 16 Then
                If actDiagMinor = 0 Then
                    If (MessageBox.Show("This feature requires Act! version 16.1 or better." & vbCr & vbCr & "Do you want to open actdiag to rebuild manually?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                        Dim TmpProcess As Process = Nothing
                        TmpProcess = Process.Start(Filename)
                    End If
                    ' False even when actdiag is opened here, because this code did not run the
                    ' rebuild.
                    Return False
                End If
            Else
                If (MessageBox.Show("This feature requires Act! version 16.1 or better." & vbCr & vbCr & "Do you want to open actdiag to rebuild manually?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                    Dim TmpProcess As Process = Nothing
                    TmpProcess = Process.Start(Filename)
                End If
                Return False
            End If

            'run act diag all 16.1 features and up
            If (MessageBox.Show(Gallanex.Common.UI.Culture.Resources.UIStrings.Run_the_Rebuild_OLEDB_Reporting_Objects_script_from_ActDiag, "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                Dim TmpProcess As Process = Nothing
                Dim TmpProcInfo As New ProcessStartInfo
                TmpProcInfo.FileName = Filename
                Dim args = "OLEDB2 " & HostFramework.CurrentDatabase
                ' Quotes are removed from the database path so the wrapping quotes stay balanced,
                ' e.g. C:\db\x.pad becomes OLEDB2 "C:\db\x.pad".
                TmpProcInfo.Arguments = "OLEDB2 """ & Replace(HostFramework.CurrentDatabase, """", "") & """"
                TmpProcInfo.WindowStyle = ProcessWindowStyle.Normal
                TmpProcInfo.UseShellExecute = True
                TmpProcess = Process.Start(TmpProcInfo)
                ' Blocks until actdiag closes, so the completion prompt appears only after the
                ' rebuild.
                If TmpProcess IsNot Nothing Then TmpProcess.WaitForExit()
                If (MessageBox.Show(Gallanex.Common.UI.Culture.Resources.UIStrings.Rebuild_OLEDB_objects_complete & vbCr & vbCr & Gallanex.Common.UI.Culture.Resources.UIStrings.Restart_now, "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes) Then
                    Dim startPath As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.Common.RestartACT.v12.exe"
                    ' The helper is started only if it exists, but Act! is still told to exit.
                    If System.IO.File.Exists(startPath) Then
                        System.Diagnostics.Process.Start(startPath)
                    End If
                    HostApplication.ExecuteCommand("act-ui://com.act/application/menu/file/exit")
                End If
                ' True means the rebuild ran, whether or not a restart was chosen.
                Return True
            End If
            Return False
        Catch ex As Exception
            ' Errors are logged and the method returns False.
            LogError.Write(ex, "Rebuild actdiag")
        End Try
        Return False
    End Function

End Class
