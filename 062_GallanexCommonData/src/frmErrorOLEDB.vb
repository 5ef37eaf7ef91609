' Shows a database error to the user as a dialog and offers ways to recover from it. The
' constructor fills text boxes from the caught exception and the SQL text, then picks one of two
' repair buttons based on the exception message. It keeps the SQL statement and database name in
' fields so that the button handlers can use them later. The rebuild handler checks the file
' version of the diagnostics tool and may open it for a manual rebuild. It then runs the tool with
' an OLEDB2 argument and the database name, waits for it to exit, and offers a restart.
Imports Act.Framework
Imports Gallanex.Common.Classes

Public Class frmErrorOLEDB

#Region "Wizard Chrome"

#Region "private Jobs"

    ''' <summary>
    ''' These fields are set only in the constructor. The copy handler reads SQLStatement and the
    ''' rebuild handler reads CurrentDatabase.
    ''' </summary>
    Dim ex As Exception
    Dim SQLStatement As String
    Dim CurrentDatabase As String

#End Region

#End Region

    ''' <summary>
    ''' Passed unchanged to the activity repair call.
    ''' </summary>
    Private _hostFramework As ActFramework
    Public Sub New(ByVal HostFramework As ActFramework, ByVal ex As Exception, ByVal SQLStatement As String, ByVal CurrentDatabase As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _hostFramework = HostFramework

        Me.ex = ex
        Me.SQLStatement = SQLStatement
        Me.CurrentDatabase = CurrentDatabase

        txtMessage.Text = ex.Message
        txtType.Text = ex.GetType.ToString
        txtTarget.Text = ex.TargetSite.Name

        ' When Source is Nothing, the source box is left empty.
        If ex.Source Is Nothing = True Then
            txtSource.Text = ""
        Else
            txtSource.Text = CStr(IIf(ex.Source Is Nothing = True, "Example Software Ltd", ex.Source))
        End If

        TextBox1.Text = SQLStatement

        ' This is an exact, case-sensitive string comparison. Only this missing-procedure message
        ' shows the activity repair button; any other message shows the rebuild button, so exactly
        ' one of the two is visible.
        If ex.Message = "Could not find stored procedure 'dbo.PRC_CLR_GET_ACTIVITIES'." Then
            Me.uiBtnRebuild.Visible = False
            Me.uiBtnFixActivity.Visible = True
        Else
            Me.uiBtnRebuild.Visible = True
            Me.uiBtnFixActivity.Visible = False
        End If
    End Sub

    Private Sub uiBtnOption2_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' Prefers the copy next to the running application. Otherwise the bare file name goes
            ' to Process.Start, and any failure to launch is reported by the catch below.
            If IO.File.Exists(Application.StartupPath & "\ACTDiag.exe") = True Then
                System.Diagnostics.Process.Start(Application.StartupPath & "\ACTDiag.exe")
            Else
                System.Diagnostics.Process.Start("ACTDIag.exe")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub uiBtnOption1_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Returning Yes lets a caller that showed this form modally tell this choice apart from
        ' other ways of closing it.
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()

    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

        Me.TabControl1.SelectedTab = TabPage2

    End Sub

    Private Sub uiBtnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCopy.Click
        ' Copies the SQL statement that was passed to the constructor.
        Clipboard.SetDataObject(SQLStatement)
        MessageBox.Show("Error code is now on your clipboard.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
    End Sub

    Private Sub uiBtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnExit.Click
        Dim myProcess As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess
        ' Kill ends the whole application at once, without running form closing events.
        myProcess.Kill()
    End Sub

    Private Sub uiBtnRebuild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRebuild.Click
        Try
            Dim actDiag As String = Application.StartupPath & "\actdiag.exe"

            ' A major version above 16 goes straight to the script prompt. Version 16.0, or
            ' anything below 16, first offers to open the tool for a manual rebuild; for example,
            ' 16.0 prompts and 16.1 does not. If the file is missing, GetVersionInfo throws and
            ' the catch below reports it.
            If FileVersionInfo.GetVersionInfo(actDiag).FileMajorPart > 16 Then

            ElseIf FileVersionInfo.GetVersionInfo(actDiag).FileMajorPart = 16 Then
                If FileVersionInfo.GetVersionInfo(actDiag).FileMinorPart = 0 Then
                    If MessageBox.Show("This feature requires Act! version 16.1 or better." & vbCr & vbCr & _
                                       "Do you want to open actdiag to rebuild manually?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Information, _
                                       MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then


                        Dim actProcess As Process
                        actProcess = System.Diagnostics.Process.Start(actDiag)
                    End If
                Else

                End If
            Else
                If MessageBox.Show("This feature requires Act! version 16.1 or better." & vbCr & vbCr & _
                                       "Do you want to open actdiag to rebuild manually?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Information, _
                                       MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then


                    Dim actProcess As Process
                    actProcess = System.Diagnostics.Process.Start(actDiag)
                End If
            End If
            ' This prompt appears in every version case, whatever the answer to the manual-rebuild
            ' prompt was.
            If MessageBox.Show("Run the 'Rebuild OLEDB v2.0 Reporting Objects' script from ActDiag?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                       MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Cursor.Current = Cursors.WaitCursor
                Dim myProcess As Process
                Dim processInfo As New ProcessStartInfo


                processInfo.FileName = actDiag
                Dim strArguments As String = "OLEDB2 "
                Dim strDatabase As String = Me.CurrentDatabase
                ' The arguments become "OLEDB2 " followed by the database name, for example
                ' "OLEDB2 Sales".
                processInfo.Arguments = strArguments & Me.CurrentDatabase
                processInfo.WindowStyle = ProcessWindowStyle.Normal
                processInfo.UseShellExecute = True

                ' With shell execute, Start may return Nothing when no new process is created, and
                ' in that case the wait is skipped.
                myProcess = System.Diagnostics.Process.Start(processInfo)
                ' The restart prompt comes after actdiag exits; the UI thread waits for it.
                If myProcess IsNot Nothing Then
                    myProcess.WaitForExit()
                End If
                If MessageBox.Show("Rebuild complete. Act! needs to be restarted after running script." & vbCr & vbCr & _
                                       "Restart now?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                       MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Dim RestartLocation As String = Application.StartupPath & "\Plugins\Gallanex.Common.RestartACT.v12.exe"
                    ' The restart helper is started only if it exists in the Plugins folder.
                    ' Otherwise answering Yes has no further effect.
                    If IO.File.Exists(RestartLocation) = True Then
                        Process.Start(RestartLocation)
                    End If
                End If

            Else

            End If
        Catch ex As Exception
            MessageBox.Show("ERROR: Rebuild actdiag: " & ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub uiBtnFixActivity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnFixActivity.Click
        ' Passes the host framework to the shared activities helper, which repairs the missing
        ' stored procedure.
        Activities.FIX_PRC_CLR_GET_ACTIVITIES(_hostFramework)
    End Sub
End Class
