''' <summary>
''' Shows the details of an exception raised during a database operation, together with the SQL
''' statement and database name passed to the constructor, and offers recovery actions. The
''' constructor copies the exception's fields into text boxes and keeps the SQL and database name in
''' fields for the button handlers. Buttons let the user launch the diagnostic executable, copy the
''' SQL, close the form with a Yes result, end the whole process, or run a rebuild script. The
''' rebuild path checks the tool's file version, runs it with a switch naming the stored database,
''' waits for it to exit, and then offers to start a restart helper from the Plugins folder.
''' </summary>
Public Class frmErrorACTOLEDB

    Dim ex As Exception
    Private SQLStatement As String
    Dim CurrentDatabase As String

    Public Sub New(ByVal ex As Exception, ByVal SQLStatement As String, ByVal CurrentDatabase As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' These fields must be set here because the copy and rebuild handlers read them after the
        ' constructor returns.
        Me.ex = ex
        Me.SQLStatement = SQLStatement
        Me.CurrentDatabase = CurrentDatabase

        ' Add any initialization after the InitializeComponent() call.
        txtMessage.Text = ex.Message
        txtType.Text = ex.GetType().ToString()
        txtTarget.Text = ex.TargetSite.Name

        If ex.Source Is Nothing Then
            txtSource.Text = ""
        Else
            txtSource.Text = IIf(ex.Source Is Nothing, "Northwind Labs", ex.Source)
        End If
        TextBox1.Text = SQLStatement

    End Sub
    Private Sub uiBtnOption2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOption2.Click
        Try
            ' A copy of the tool in the application's startup folder is preferred; otherwise the
            ' bare file name is started and the system resolves it.
            If IO.File.Exists(Application.StartupPath & "\ACTDiag.exe") Then
                System.Diagnostics.Process.Start(Application.StartupPath & "\ACTDiag.exe")
            Else
                System.Diagnostics.Process.Start("ACTDIag.exe")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub uiBtnOption1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOption1.Click
        ' Setting DialogResult lets a caller that used ShowDialog tell that this option was
        ' chosen.
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub
    Private Sub LinkLabel3_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        TabControl1.SelectedTab = TabPage2
    End Sub
    Private Sub uiBtnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCopy.Click
        ' The SQL statement kept by the constructor is what goes to the clipboard.
        Clipboard.SetDataObject(Me.SQLStatement)
        MessageBox.Show("Error code is now on your clipboard.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub uiBtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnExit.Click
        ' Kill ends the process at once, so no closing events or cleanup run anywhere in the
        ' application.
        System.Diagnostics.Process.GetCurrentProcess().Kill()
    End Sub
    Private Sub uiBtnRebuild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRebuild.Click
        Try


            Dim CheckActDiagExists = Application.StartupPath & "\actdiag.exe"

            ' GetVersionInfo throws if the tool is missing, which lands in the Catch. For example,
            ' major 15 prompts via the Else branch, 16.0 prompts via the inner branch, and 16.1 or
            ' major 17 skip the prompt; the script offer below follows in every case.
            If FileVersionInfo.GetVersionInfo(CheckActDiagExists).FileMajorPart <= 16 Then
                If FileVersionInfo.GetVersionInfo(CheckActDiagExists).FileMajorPart = 16 Then
                    If FileVersionInfo.GetVersionInfo(CheckActDiagExists).FileMinorPart = 0 Then
                        If MessageBox.Show("This feature requires Act! version 16.1 or better." & vbCr & vbCr & "Do you want to open actdiag to rebuild manually?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            Dim ActDiag As Process = Nothing
                            ActDiag = Process.Start(CheckActDiagExists)
                        End If
                    End If

                Else
                    If MessageBox.Show("This feature requires Act! version 16.1 or better." & vbCr & vbCr & "Do you want to open actdiag to rebuild manually?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        Dim ActDiag As Process = Nothing
                        ActDiag = Process.Start(CheckActDiagExists)
                    End If
                End If
            End If

            If MessageBox.Show("Run the 'Rebuild OLEDB v2.0 Reporting Objects' script from ActDiag?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Cursor.Current = Cursors.WaitCursor
                Dim biocActDiagProcess As Process = Nothing

                Dim oActDiagSwitches As New ProcessStartInfo

                oActDiagSwitches.FileName = CheckActDiagExists

                Dim actDiagStarter As String = "OLEDB2 "
                Dim actDiagData As String = CurrentDatabase
                ' The switch is followed by the database name given to the constructor, such as
                ' "OLEDB2 " & CurrentDatabase.
                oActDiagSwitches.Arguments = "OLEDB2 " & CurrentDatabase
                oActDiagSwitches.WindowStyle = ProcessWindowStyle.Normal
                oActDiagSwitches.UseShellExecute = True
                ' With shell execute, Start can return Nothing when no new process is created,
                ' hence the check before waiting.
                biocActDiagProcess = System.Diagnostics.Process.Start(oActDiagSwitches)


                ' waiting until the act diag routines complete
                If biocActDiagProcess IsNot Nothing Then
                    ' This blocks the form's thread until the tool exits, so the completion
                    ' message only appears after the script finishes.
                    biocActDiagProcess.WaitForExit()
                    biocActDiagProcess.Dispose()
                End If
                If MessageBox.Show("Rebuild complete. Act! needs to be restarted after running script." & vbCr & vbCr & "Restart now?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then


                    Dim RestartAct As String = Application.StartupPath & "\Plugins\Gallanex.Common.RestartACT.v5.exe"

                    ' If the restart helper is absent, nothing is started and no message is shown.
                    If IO.File.Exists(RestartAct) Then

                        System.Diagnostics.Process.Start(RestartAct)
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "Rebuild actdiag")
        End Try
    End Sub
End Class
