Imports Act.Framework
Imports Act.Shared

Imports Gallanex.Common.Classes.CustomControls

Public Class frmEntitySettingsSyncUpdate
    Inherits FormGallanex

    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact

    Private RemoteZipFileName As String = String.Empty
    Private BackupZipFileName As String = String.Empty

    Public Sub New(ByVal HostFramework As ActFramework, ByVal cPreferences_Toolkit As Preferences_Impact)
        InitializeComponent()

        Me.HostFramework = HostFramework
        Me.Preferences = cPreferences_Toolkit

        ' Both archive paths sit under the workgroup folder. For example, a workgroup path of
        ' C:\Db gives C:\Db\Layouts\Gallanex.UI.Impact.v5.zip here.
        RemoteZipFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Gallanex.UI.Impact.v5.zip"
        lblZipFile.Text = "SYNC FILE: " & RemoteZipFileName

        BackupZipFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Backup\Gallanex.UI.Impact.v5.zip"
        lblBackUpFile.Text = "BACKUP FILE: " & BackupZipFileName
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                ' update zip file in a temporary file, so a failed zip leaves the old sync file
                Dim TempZipFileName As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName() + ".zip")
                If Utilities.Zip.ZipUtil.ZipFiles(Preferences.PreferenceFolderShared, TempZipFileName, String.Empty) Then
                    If IO.File.Exists(RemoteZipFileName) = True Then IO.File.Delete(RemoteZipFileName)
                    IO.File.Move(TempZipFileName, RemoteZipFileName)
                    ' copt zip file to backup folder
                    System.IO.File.Copy(RemoteZipFileName, BackupZipFileName, True)

                    MessageBox.Show("The sync and backup zip files have been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' done
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                Else
                    ' The previous sync archive is still in place.
                    MessageBox.Show("Error updating file: " & RemoteZipFileName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            ElseIf HostFramework.ActDatabase.IsSubscriber Then
                MessageBox.Show("You cannot make changes to a remote database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("You do not have privileges to make changes to the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            ' Errors are logged and reported to the user, and the dialog stays open.
            Utilities.LogError.Write(ex, "btnOK_Click")
            MessageBox.Show("Error updating file: " & RemoteZipFileName & vbCrLf & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
