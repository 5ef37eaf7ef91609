' Records an exception in a text log under the user's Personal folder and can also show it in a
' dialog. Write builds one text block from the exception, the caller's command string and the
' running assembly's version. It appends that block to the log unless a marker file exists at the
' C root, then shows frmError only when the DisplayErrors file exists. Every exception raised
' inside Write is caught and dropped, so a logging failure never reaches the caller.
Imports System.IO.Path
Imports System.IO.File
Imports System.IO

Friend NotInheritable Class LogError

    ''' <summary>
    ''' The folder is not created here, so if it is missing, opening the stream throws and the inner
    ''' Catch silently drops the entry.
    ''' </summary>
    Friend Shared sErrorLogFileName As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V10\\GallanexWebErrorLog.txt"

    Public Shared ReadOnly Property DisplayErrorsFileName() As String
        Get
            Return System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V10\\DisplayErrors.txt"
        End Get
    End Property

    Public Shared Sub Write(ByVal ex As Exception, ByVal CommandString As String)

        Try


            Dim sErrorString As String
            sErrorString = "GALLANEX.WebService" & _
            " VERSION: = " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString() & vbNewLine & _
            "FUNCTION: = " & CommandString & vbNewLine & _
            "TIME: = " & Now.ToString & vbNewLine & _
            "ACT VERSION: = " & "Unknown" & vbNewLine & _
            "ACT NAME: = " & "Unknown" & vbNewLine & _
            "            " & "Unknown" & vbNewLine & _
            "MESSAGE: = " & ex.Message & vbNewLine & _
            "SOUCE: = " & ex.Source & vbNewLine & _
            "STACK: = " & ex.StackTrace

            Try
                ' The marker file has opposite effects: when it is present, nothing is written
                ' here, but the debug button below stays visible.
                If Not Exists("C:\CLPDebug.txt") Then
                    Using oWrite As FileStream = New FileStream _
                    (sErrorLogFileName, FileMode.Append, FileAccess.Write)
                    Using Tw As StreamWriter = New StreamWriter(oWrite)

                    Tw.BaseStream.Seek(0, SeekOrigin.End)  ' polite code 
                    Tw.WriteLine("-------------------------------------------")
                    Tw.WriteLine(sErrorString)
                    Tw.Close()
                    End Using
                    End Using
                End If
            Catch ex1 As Exception
                'can not write to the file, but we want to continue on, do not put an error handler here
            End Try

            If Exists(DisplayErrorsFileName) Then
                Dim fe As New frmError
                fe.lblHeader.Text = ex.Source
                fe.lblMessage1.Text = CommandString
                fe.lblMessage2.Text = ex.Message
                fe.TextBox1.Text = sErrorString
                If Not Exists("C:\CLPDebug.txt") Then fe.uiBtnDebug.Visible = False
                ' ShowDialog is modal, so the calling thread waits until the user closes the form;
                ' a returnValue of BREAK then breaks into the debugger.
                fe.ShowDialog()
                If fe.returnValue = "BREAK" Then Debugger.Break()
            End If

        Catch

        End Try

    End Sub

End Class
