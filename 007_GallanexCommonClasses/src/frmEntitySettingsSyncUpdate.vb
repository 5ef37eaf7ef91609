' Publishes the shared preferences folder as a zip in the workgroup's supplemental files, then
' copies that zip to a backup file. The constructor works out both file paths and shows them on
' the form. The OK handler checks the user's rights, zips, replaces the sync file, copies the
' backup, and closes the dialog only when every step succeeds.
Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities.Zip
Imports Gallanex.Common.Utilities

Public Class frmEntitySettingsSyncUpdate

    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' The constructor sets both paths from the workgroup folder, one under Layouts and one under
    ''' Backup, with the same file name.
    ''' </summary>
    Private RemoteZipFileName As String = String.Empty
    Private BackupZipFileName As String = String.Empty

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal cPreferences_Toolkit As Preferences_Impact)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostFramework = HostFramework
        Me.Preferences = cPreferences_Toolkit

        Me.RemoteZipFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Layouts\Gallanex.UI.Impact.v4.zip"
        Me.lblZipFile.Text = "SYNC FILE: " & Me.RemoteZipFileName

        Me.BackupZipFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString() & "\Backup\Gallanex.UI.Impact.v4.zip"
        Me.lblBackUpFile.Text = "BACKUP FILE: " & Me.BackupZipFileName

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            ' Only a user allowed to modify the database gets past this check; otherwise the
            ' message depends on whether the database is a subscriber.
            If ACTData.CanUserModifyDatabase(Me.HostFramework) Then

                ' The zip is built in a temporary file, so the old sync zip stays if zipping fails.
                Dim TempZipFileName As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() + ".zip")
                Dim boolCheck As Boolean = ZipUtil.ZipFiles(Me.Preferences.PreferenceFolderShared, TempZipFileName, String.Empty)
                If boolCheck Then
                    ' File.Move throws if the destination exists, so the old sync zip is deleted
                    ' first; between these two calls no sync zip exists.
                    If File.Exists(Me.RemoteZipFileName) Then File.Delete(Me.RemoteZipFileName)
                    File.Move(TempZipFileName, Me.RemoteZipFileName)

                    ' The backup is copied from the new sync zip and overwrites any earlier
                    ' backup, so it is refreshed only after the sync file has been replaced.
                    System.IO.File.Copy(Me.RemoteZipFileName, Me.BackupZipFileName, True)

                    MessageBox.Show("The sync and backup zip files have been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' A caller using ShowDialog sees OK only on this path; every other outcome
                    ' leaves the dialog open.
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()

                Else
                    ' When ZipFiles returns False, the existing sync zip is left in place.
                    MessageBox.Show("Error updating file: " & Me.RemoteZipFileName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If


            Else

                If Me.HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            End If


        Catch ex As Exception
            ' Any failure, such as a missing Backup folder, is logged and reported; the dialog
            ' stays open.
            LogError.Write(ex, "btnOK_Click")
            MessageBox.Show("Error updating file: " & Me.RemoteZipFileName & vbCrLf & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


End Class
