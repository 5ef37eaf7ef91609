' Shows the details of a database exception and the SQL statement that caused it, and offers ways
' to recover. The constructor fills the display fields from the exception and keeps the SQL text
' and database name for the button handlers. The buttons can close the dialog with Yes, copy the
' SQL, end the whole process, open ActDiag, or run ActDiag's OLEDB2 rebuild script against the
' stored database and then offer to restart Act!. Failures during the rebuild are written to the
' shared error log instead of being shown.
Imports System.Management
Public Class frmErrorACTOLEDB
    ''' <summary>
    ''' These are kept from the constructor so that the copy and rebuild handlers can use them after
    ''' the form is shown.
    ''' </summary>
    Private ex As Exception
    Private SQLStatement As String
    Private CurrentDatabase As String

    Public Sub New(ByVal ex As Exception, ByVal SQLStatement As String, ByVal CurrentDatabase As String)
        InitializeComponent()
        Me.ex = ex
        Me.SQLStatement = SQLStatement
        Me.CurrentDatabase = CurrentDatabase
        Me.txtMessage.Text = ex.Message
        Me.txtType.Text = ex.GetType.ToString
        Me.txtTarget.Text = ex.TargetSite.Name
        ' When the exception has no source, the field is left empty.
        If ex.Source Is Nothing Then
            Me.txtSource.Text = ""
        Else
            Me.txtSource.Text = IIf(ex.Source Is Nothing, "Gallanex Computing", ex.Source)
        End If
        Me.TextBox1.Text = SQLStatement
    End Sub

    Private Sub uiBtnOption2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOption2.Click
        Try
            ' The ActDiag copy next to this application is preferred; otherwise only the bare name
            ' is passed on, and the system must find it.
            If System.IO.File.Exists(Application.StartupPath & "\ACTDiag.exe") Then
                Process.Start(Application.StartupPath & "\ACTDiag.exe")
            Else
                Process.Start("ACTDIag.exe")
            End If
        Catch ex As Exception
            ' A failure to launch ActDiag is reported in a message box and does not close the
            ' dialog.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub uiBtnOption1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOption1.Click
        ' A caller that shows this form with ShowDialog receives Yes as the result.
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Me.TabControl1.SelectedTab = TabPage2
    End Sub

    Private Sub uiBtnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCopy.Click
        ' This copies the stored SQL statement, not the exception details.
        Clipboard.SetDataObject(Me.SQLStatement)
        MessageBox.Show("Error code is now on your clipboard.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    End Sub

    Private Sub uiBtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnExit.Click
        Dim cp As Process = Process.GetCurrentProcess()
        ' Kill ends the process at once, so no FormClosing or other shutdown code runs.
        cp.Kill()
    End Sub

    Private Sub uiBtnRebuild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRebuild.Click
        Try
            Dim ACTDiagPath As Object = Application.StartupPath + "\actdiag.exe"

            ' This gate uses the major and minor version of ActDiag. For example, 16.1 passes
            ' silently, 16.0 or 15.x brings up the offer to open ActDiag manually, and anything
            ' above 16 passes.
            If FileVersionInfo.GetVersionInfo(ACTDiagPath).FileMajorPart > 16 Then

            ElseIf FileVersionInfo.GetVersionInfo(ACTDiagPath).FileMajorPart = 16 Then
                If FileVersionInfo.GetVersionInfo(ACTDiagPath).FileMinorPart = 0 Then
                    If MessageBox.Show("This feature requires Act! version 16.1 or better." + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(13) + "Do you want to open actdiag to rebuild manually?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        Dim pID As Process = Nothing
                        pID = pID.Start(ACTDiagPath)

                    End If
                Else

                End If
            Else
                If MessageBox.Show("This feature requires Act! version 16.1 or better." + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(13) + "Do you want to open actdiag to rebuild manually?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Dim pID As Process = Nothing
                    pID = pID.Start(ACTDiagPath)

                End If

            End If

            ' The rebuild prompt appears after the version check, whatever the user chose there.
            If MessageBox.Show("Run the 'Rebuild OLEDB v2.0 Reporting Objects' script from ActDiag?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Windows.Forms.Cursor.Current = Cursors.WaitCursor

                Dim pID As Process = Nothing
                Dim si As New ProcessStartInfo
                si.FileName = ACTDiagPath
                Dim script = "OLEDB2 " & CurrentDatabase
                ' Quotes are stripped so the name stays one quoted argument. For example,
                ' C:\Db\"My".pad is passed as OLEDB2 "C:\Db\My.pad".
                si.Arguments = "OLEDB2 """ & Replace(CurrentDatabase, """", "") & """"
                si.WindowStyle = ProcessWindowStyle.Normal
                si.UseShellExecute = True
                pID = Process.Start(si)

                ' The UI thread waits until the started script process has exited.
                If pID IsNot Nothing Then
                    pID.WaitForExit()
                    pID.Dispose()
                End If

                ' The restart offer appears only after the script process has exited. The restart
                ' helper is launched only if it exists in the Plugins folder.
                If MessageBox.Show("Rebuild complete. Act! needs to be restarted after running script." + Microsoft.VisualBasic.ChrW(13) + Microsoft.VisualBasic.ChrW(13) + "Restart now?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Dim fullPath As [String] = Application.StartupPath + "\Plugins\Gallanex.Common.RestartACT.v10.exe"
                    If System.IO.File.Exists(fullPath) Then
                        Process.Start(fullPath)
                    End If
                End If

            Else

            End If

        Catch ex As Exception
            ' Any exception in the rebuild flow is logged under "Rebuild actdiag", and the user is
            ' not told.
            Gallanex.Common.Utilities.LogError.Write(ex, "Rebuild actdiag")
        End Try

    End Sub


End Class
