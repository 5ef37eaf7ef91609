' Moves a user's preference files from older per-version folders under My Documents into the V10
' folder, renaming files whose names carry the old version tag. Each method hands the old folder
' to Computer.CopyDirectory. It then lists the files under the V10 folder, subfolders included,
' that match the old tag, and renames each one that has no counterpart carrying the V10 tag. A
' failure on a single file is logged and skipped; any other failure is logged and ends that method
' without throwing, so the constructor that calls both carries on.
Imports Gallanex.Common.Utilities

Public Class UpgradePreferences

  Public Shared Sub UpgradePreferencesV6toV7()
    Try
      Dim sFolderV6 As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V6\"
      Dim sFolderV10 As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V10\"

      ' Copies only when the V6 folder exists, but the rename pass below still runs over a V10
      ' folder that is already present.
      If IO.Directory.Exists(sFolderV6) Then
        Computer.CopyDirectory(sFolderV6, sFolderV10, False)
      End If

      Dim dirInfo As New System.IO.DirectoryInfo(sFolderV10)
      If dirInfo.Exists Then
        Dim StringList() As String
        StringList = System.IO.Directory.GetFiles(sFolderV10, "*v6*.*", IO.SearchOption.AllDirectories)
        For Each sFoundFile As String In StringList
          Try
            ' Skips a file whose V10-named counterpart already exists, so a rename never lands on
            ' an existing file.
            If Not IO.File.Exists(sFoundFile.Replace("v6", "V10")) Then
              ' RenameFile takes a bare name, so only the file name has its tag replaced and the
              ' file stays in its folder; settings.v6.xml becomes settings.V10.xml.
              My.Computer.FileSystem.RenameFile(sFoundFile, Computer.JustFileName(sFoundFile).Replace("v6", "V10"))
            End If
          Catch ex As Exception
            LogError.Write(ex, "UpgradePreferencesV6toV7:RenameFile")
          End Try
        Next
      End If

    Catch ex As Exception
      LogError.Write(ex, "UpgradePreferencesV6toV7")
    End Try
  End Sub

  Public Shared Sub UpgradePreferencesV7orV8toV9toV10()
    Try
      Dim sFolderV7 As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V7\"
      Dim sFolderV8 As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V8\"
      Dim sFolderV9 As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V9\"
      Dim sFolderV10 As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V10\"
      Dim dirInfo As New System.IO.DirectoryInfo(sFolderV10)
      ' Only one source folder is used, checked newest first (V9, then V8, then V7), so a user
      ' with both V8 and V7 folders gets only the V8 files.
      If IO.Directory.Exists(sFolderV9) Then
        Computer.CopyDirectory(sFolderV9, sFolderV10, False)
        ' rename the *v9* files to *V10* in the V10 folder
        '
        If dirInfo.Exists Then
          Dim StringList() As String
          ' Same rename pass as the V6 step, with the v9 tag; the v8 and v7 branches below repeat
          ' it with their own tags.
          StringList = System.IO.Directory.GetFiles(sFolderV10, "*v9*.*", IO.SearchOption.AllDirectories)
          For Each sFoundFile As String In StringList
            Try
              If Not IO.File.Exists(sFoundFile.Replace("v9", "V10")) Then
                My.Computer.FileSystem.RenameFile(sFoundFile, Computer.JustFileName(sFoundFile).Replace("v9", "V10"))
              End If
            Catch ex As Exception
              LogError.Write(ex, "UpgradePreferencesV7orV8toV9:RenameFile")
            End Try
          Next
        End If
      ElseIf IO.Directory.Exists(sFolderV8) Then
        Computer.CopyDirectory(sFolderV8, sFolderV10, False)
        ' rename the *v8* files to *V10* in the V10 folder
        '
        If dirInfo.Exists Then
          Dim StringList() As String
          StringList = System.IO.Directory.GetFiles(sFolderV10, "*v8*.*", IO.SearchOption.AllDirectories)
          For Each sFoundFile As String In StringList
            Try
              If Not IO.File.Exists(sFoundFile.Replace("v8", "V10")) Then
                My.Computer.FileSystem.RenameFile(sFoundFile, Computer.JustFileName(sFoundFile).Replace("v8", "V10"))
              End If
            Catch ex As Exception
              LogError.Write(ex, "UpgradePreferencesV7orV8toV9:RenameFile")
            End Try
          Next
        End If
      ElseIf IO.Directory.Exists(sFolderV7) Then
        Computer.CopyDirectory(sFolderV7, sFolderV10, False)
        ' rename the *v7* files to *V10* in the V10 folder
        '
        If dirInfo.Exists Then
          Dim StringList() As String
          StringList = System.IO.Directory.GetFiles(sFolderV10, "*v7*.*", IO.SearchOption.AllDirectories)
          For Each sFoundFile As String In StringList
            Try
              If Not IO.File.Exists(sFoundFile.Replace("v7", "V10")) Then
                My.Computer.FileSystem.RenameFile(sFoundFile, Computer.JustFileName(sFoundFile).Replace("v7", "V10"))
              End If
            Catch ex As Exception
              LogError.Write(ex, "UpgradePreferencesV7orV8toV9:RenameFile")
            End Try
          Next
        End If
      End If


    Catch ex As Exception
      LogError.Write(ex, "UpgradePreferencesV7orV8toV9")
    End Try
  End Sub

  Private Sub RenameFiles()
    Try
    Catch ex As Exception

    End Try
  End Sub

End Class
