' Dialog that zips the shared preference folder into a sync file under the workgroup's Layouts
' folder and copies it under the workgroup's Backup folder. The constructor derives both paths
' from the workgroup path and shows them on labels. The OK handler checks that the user may modify
' the database, zips to a temporary file, puts that file in place as the sync file, then refreshes
' the backup from it.
Imports Gallanex.Common.Utilities.Zip
Imports Gallanex.Common.Utilities
Imports Act.Framework

Public Class frmEntitySettingsSyncUpdate
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
    Private RemoteZipFileName As String = String.Empty
    Private BackupZipFileName As String = String.Empty
    Public Sub New(ByVal HostFramework As ActFramework, ByVal cPreferences_Toolkit As Preferences_Impact)
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.Preferences = cPreferences_Toolkit
        ' The sync and backup paths share one file name and differ only in their subfolder.
        RemoteZipFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Layouts\Gallanex.UI.Impact.v12.zip"
        lblZipFile.Text = "SYNC FILE: " + RemoteZipFileName
        BackupZipFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Backup\Gallanex.UI.Impact.v12.zip"
        lblBackUpFile.Text = "BACKUP FILE: " + BackupZipFileName
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If ACTData.CanUserModifyDatabase(HostFramework) Then
                ' The zip is built in a temporary file first, so if zipping fails the previous
                ' sync file is left in place and the backup keeps its old contents.
                Dim TempZipFileName As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetRandomFileName() + ".zip")
                If ZipUtil.ZipFiles(Preferences.PreferenceFolderShared, TempZipFileName, String.Empty) Then
                    ' File.Move throws if the destination exists, so any old sync file is deleted
                    ' first.
                    If System.IO.File.Exists(RemoteZipFileName) Then System.IO.File.Delete(RemoteZipFileName)
                    System.IO.File.Move(TempZipFileName, RemoteZipFileName)
                    ' The backup is copied from the new sync file and overwrites the old backup.
                    ' If this copy fails, the sync file is already replaced, and the catch block
                    ' still reports an error.
                    System.IO.File.Copy(RemoteZipFileName, BackupZipFileName, True)
                    MessageBox.Show("The sync and backup zip files have been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' OK is returned only after both files are written; every other path leaves
                    ' the dialog open.
                    DialogResult = Windows.Forms.DialogResult.OK
                    Close()
                Else
                    MessageBox.Show("Error updating file: " & RemoteZipFileName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                ' A subscriber (remote) database gets its own message, separate from the one for
                ' missing privileges.
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and reported to the user, and the dialog stays open.
            Gallanex.Common.Utilities.LogError.Write(ex, "btnOK_Click")
            MessageBox.Show("Error updating file: " & RemoteZipFileName & vbCrLf & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
