Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Zip
Public Class frmEntitySettingsSyncUpdate
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Preferences_Impact

    Dim RemoteZipFileName As String = String.Empty
    Dim BackupZipFileName As String = String.Empty
    Public Sub New(HostFramework As Act.Framework.ActFramework, cPreferences_Toolkit As Preferences_Impact)

        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.Preferences = cPreferences_Toolkit

        ' The sync and backup archives share one file name under the workgroup folder and differ
        ' only by subfolder.
        RemoteZipFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Gallanex.UI.Impact.v11.zip"
        lblZipFile.Text = "SYNC FILE: " & RemoteZipFileName
        BackupZipFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Backup\Gallanex.UI.Impact.v11.zip"
        lblBackUpFile.Text = "BACKUP FILE: " & BackupZipFileName

    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try

            If ACTData.CanUserModifyDatabase(Me.HostFramework) = True Then

                ' The zip is built in a temporary file, so a failed zip leaves the previous sync
                ' file in place. The backup copy is made only after a successful zip, and it
                ' overwrites any earlier backup.
                Dim TempZipFileName As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName() + ".zip")
                If ZipUtil.ZipFiles(Preferences.PreferenceFolderShared, TempZipFileName, String.Empty) Then
                    If IO.File.Exists(RemoteZipFileName) Then IO.File.Delete(RemoteZipFileName)
                    IO.File.Move(TempZipFileName, RemoteZipFileName)
                    'save a copy to backup as well
                    IO.File.Copy(RemoteZipFileName, BackupZipFileName, True)

                    MessageBox.Show("The sync and backup zip files have been updated.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Me.DialogResult = DialogResult.OK
                    Me.Close()

                Else

                    MessageBox.Show("Error updating file: " & RemoteZipFileName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

            Else

                ' This only selects the message; nothing is written in either case.
                If HostFramework.ActDatabase.IsSubscriber Then
                    'can not make changes to subscriber databases
                    MessageBox.Show("You cannot make changes to a remote database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    'cannot change this db, no edit privileges
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If


            End If


        Catch ex As Exception
            ' Exceptions are logged and reported to the user, and the dialog stays open.
            LogError.Write(ex, "btnOK_Click")
            MessageBox.Show("Error updating file: " & RemoteZipFileName & vbCrLf & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
