' Migrates preference files from earlier per-version folders under My Documents into the current
' support folder. UpgradePreferencesToV12 checks the older folders from newest to oldest and
' copies only the first one it finds. It then renames copied files whose names carry that folder's
' old version marker. Errors are logged and not thrown, so after a failed migration the caller
' carries on with whatever was copied.
Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Computer

Public Class UpgradePreferences

   Public Shared Sub UpgradePreferencesV6toV7()
      Try

      Catch ex As Exception
         LogError.Write(ex, "UpgradePreferencesV6toV7")
      End Try
   End Sub

   ''' <summary>
   ''' Called from the Preferences_Timeline constructor only when its support-folder check finds no
   ''' folder.
   ''' </summary>
   Public Shared Sub UpgradePreferencesToV12()
      Try

         'Starting in version 8 we only have one master
         'preference folder located in My Documents
         'yoursupportfolder
         'this will copy the prior version files
         'up to this folder

         Dim GallanexImpactVersion8 As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V8\"
         Dim GallanexImpactVersion9 As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V9\"
         Dim GallanexImpactVersion10 As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V10\"
         Dim GallanexImpactVersion11 As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V11\"
         ' The target is the current support folder under My Documents, while the older folders
         ' have fixed names.
         Dim GallanexImpactVersion12 As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & GallanexEnumorators.GallanexSupportFolder

         Dim dirInfo As DirectoryInfo = New DirectoryInfo(GallanexImpactVersion12)

         ' The branches are chained with ElseIf, so when several old folders exist only the newest
         ' one is copied and the others are ignored.
         If Directory.Exists(GallanexImpactVersion11) Then
            'Copy Directory here
            CopyDirectory(GallanexImpactVersion11, GallanexImpactVersion12, False)
            If dirInfo.Exists Then
               Dim fileNames As String() = Directory.GetFiles(GallanexImpactVersion12, "*v8*.*", SearchOption.AllDirectories)
               For Each fileName In fileNames
                  Try
                     If Not File.Exists(fileName.Replace("v10", "V11")) Then
                        My.Computer.FileSystem.RenameFile(fileName, JustFileName(fileName).Replace("v10", "V11"))
                     End If
                  Catch ex As Exception
                     LogError.Write(ex, "UpgradePreferencesV7orV8toV9:RenameFile")
                  End Try

               Next
            End If
         ElseIf Directory.Exists(GallanexImpactVersion10) Then
            'Copy Directory here
            CopyDirectory(GallanexImpactVersion10, GallanexImpactVersion12, False)
            If dirInfo.Exists Then
               ' The search pattern ignores case on Windows, but String.Replace does not, so only
               ' a lower-case v10 is changed. For example, Timeline.v10.xml becomes
               ' Timeline.V11.xml, while a name containing V10 maps to itself; File.Exists is then
               ' true and the file is left alone.
               Dim fileNames As String() = Directory.GetFiles(GallanexImpactVersion12, "*v10*.*", SearchOption.AllDirectories)
               For Each fileName In fileNames
                  Try
                     ' A file is renamed only when no file already holds the new name in the same
                     ' folder, so an existing file with that name is kept.
                     If Not File.Exists(fileName.Replace("v10", "V11")) Then
                        ' RenameFile takes a new name rather than a path and keeps the file in its
                        ' own folder; the full path is used only for the existence check above.
                        My.Computer.FileSystem.RenameFile(fileName, JustFileName(fileName).Replace("v10", "V11"))
                     End If
                  Catch ex As Exception
                     ' A failed rename is logged and the loop goes on with the next file.
                     LogError.Write(ex, "UpgradePreferencesV7orV8toV9:RenameFile")
                  End Try

               Next
            End If
         ElseIf Directory.Exists(GallanexImpactVersion9) Then
            'Copy Directory here
            CopyDirectory(GallanexImpactVersion9, GallanexImpactVersion12, False)
            If dirInfo.Exists Then
               Dim fileNames As String() = Directory.GetFiles(GallanexImpactVersion12, "*v9*.*", SearchOption.AllDirectories)
               For Each fileName In fileNames
                  Try
                     If Not File.Exists(fileName.Replace("v9", "V11")) Then
                        My.Computer.FileSystem.RenameFile(fileName, JustFileName(fileName).Replace("v9", "V11"))
                     End If
                  Catch ex As Exception
                     LogError.Write(ex, "UpgradePreferencesV7orV8toV9:RenameFile")
                  End Try

               Next
            End If
         ElseIf Directory.Exists(GallanexImpactVersion8) Then
            'Copy Directory here
            CopyDirectory(GallanexImpactVersion8, GallanexImpactVersion12, False)
            If dirInfo.Exists Then
               Dim fileNames As String() = Directory.GetFiles(GallanexImpactVersion12, "*v8*.*", SearchOption.AllDirectories)
               For Each fileName In fileNames
                  Try
                     ' The same scheme for the oldest folder: a lower-case v8 in the path becomes
                     ' V11, and a file already holding that name is kept.
                     If Not File.Exists(fileName.Replace("v8", "V11")) Then
                        My.Computer.FileSystem.RenameFile(fileName, JustFileName(fileName).Replace("v8", "V11"))
                     End If
                  Catch ex As Exception
                     LogError.Write(ex, "UpgradePreferencesV7orV8toV9:RenameFile")
                  End Try

               Next
            End If
         End If


      Catch ex As Exception
         ' Any failure while copying is logged here and not rethrown, so construction of
         ' Preferences_Timeline goes on afterwards.
         LogError.Write(ex, "UpgradePreferencesV7orV8toV9")
      End Try
   End Sub

   Private Sub RenameFiles()
      Try

      Catch ex As Exception
      End Try
   End Sub

End Class
