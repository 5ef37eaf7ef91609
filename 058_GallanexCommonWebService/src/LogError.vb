' Turns an exception and a caller-supplied label into a text report, appends it to a log file on
' C: and then shows it in a modal error dialog. A marker file at C:\CLPDebug.txt switches between
' two behaviours: when it is absent, the report is logged and the dialog's break button is hidden;
' when it is present, nothing is logged and the break button stays visible. Every failure is
' swallowed, so Write never throws to its caller.
Imports System.IO
Public NotInheritable Class LogError
    Public Shared Sub Write(ByVal ex As System.Exception, ByVal CommandString As String)
        Try
            Dim strEntry As String
            ' The version comes from the running assembly; the ACT lines are fixed text.
            strEntry = "GALLANEX.WebService VERSION: = " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() & vbNewLine & _
                        "FUNCTION: = " & CommandString & vbNewLine & _
                        "TIME: = " & Now.ToString & vbNewLine & _
                        "ACT VERSION: = " & "Unknown" & vbNewLine & _
                        "ACT NAME: = " & "Unknown" & vbNewLine & _
                        "            " & "Unknown" & vbNewLine & _
                        "MESSAGE: = " & ex.Message & vbNewLine & _
                        "SOUCE: = " & ex.Source & vbNewLine & _
                        "STACK: = " & ex.StackTrace
            Try
                ' Logging happens only when the marker file does not exist.
                If Not System.IO.File.Exists("C:\CLPDebug.txt") Then
                    Using fs As FileStream = New FileStream("c:\ContactList LOG.txt", FileMode.Append, FileAccess.Write)
                    Using m_streamWriter As StreamWriter = New StreamWriter(fs)
                    m_streamWriter.BaseStream.Seek(0, SeekOrigin.End)   ' Set the file pointer to the end of file
                    m_streamWriter.WriteLine("-------------------------------------------")
                    m_streamWriter.WriteLine(strEntry)
                    m_streamWriter.Close()
                    End Using
                    End Using
                End If
            Catch ex2 As System.Exception
            End Try
            ' The dialog still appears when logging fails, because the inner Try swallows file
            ' errors.
            Dim f As New frmError()
            f.lblmessage.Text = ex.Message
            f.lblSource.Text = ex.Source
            f.TextBox1.Text = strEntry
            If Not System.IO.File.Exists("C:\CLPDebug.txt") Then
                f.uiBtnBreak.Visible = False
            End If
            f.ShowDialog()
            ' Reaching Break requires the marker file, since otherwise the button is hidden.
            If f.returnValue = "BREAK" Then
                System.Diagnostics.Debugger.Break()
            End If
        Catch
        End Try
    End Sub
End Class
