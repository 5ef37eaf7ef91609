' Packs a folder tree into a zip archive and unpacks archives into a folder through SharpZipLib
' streams. ZipFiles takes a flat path list from GenerateFileList and names each entry relative to
' the input folder's parent. The UnZipFiles overloads all call the six-argument version, which can
' move the old output folder aside, then reads entries in order and writes each file under the
' output folder after IsInsideFolder checks its path.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Collections

Namespace Zip
Public Module ZipUtil

#Region "Zip Directories/Folders"
    ''' <summary>
    ''' Walks the tree depth-first, listing a folder's files before recursing into its subfolders. A
    ''' folder with neither files nor subfolders is listed as its path plus "/", which ZipFiles
    ''' writes as a directory entry; a folder holding only subfolders is not listed itself.
    ''' </summary>
    Private Function GenerateFileList(ByVal Dir As String) As ArrayList

        Dim fils As ArrayList = New ArrayList
        Dim empty As Boolean = True

        For Each file As String In Directory.GetFiles(Dir)
            fils.Add(file)
            empty = False
        Next

        If empty Then
            If Directory.GetDirectories(Dir).Length = 0 Then
                fils.Add(Dir & "/")
            End If
        End If


        For Each dirs As String In Directory.GetDirectories(Dir)

            For Each obj As Object In GenerateFileList(dirs)
                fils.Add(obj)
            Next
        Next

        Return fils

    End Function
    Public Function ZipFiles(ByVal inputFolderPath As String, ByVal outputPathAndFile As String, ByVal password As String) As Boolean

        Try
            Dim ar As ArrayList = GenerateFileList(inputFolderPath)
            ' Entry names keep the input folder's own name: for "C:\data\logs" the parent
            ' "C:\data" gives 7, plus 1 for the separator is 8, so "C:\data\logs\a.txt" becomes
            ' "logs\a.txt".
            Dim TrimLength As Integer = Directory.GetParent(inputFolderPath).ToString.Length
            TrimLength += 1
            ' find number of chars to remove from original file path

            Using zipStream As New ZipOutputStream(File.Create(outputPathAndFile))

                ' Nothing and "" both give an archive with no password.
                If Not password Is Nothing AndAlso password <> String.Empty Then
                    zipStream.Password = password
                End If
                zipStream.SetLevel(9)
                ' 0-9, 9 being the highest level of compression
                Dim ze As ZipEntry
                Dim buffer() As Byte

                For Each file As String In ar
                    ' A failing file is logged and skipped, so the archive still completes and the
                    ' function returns True.
                    Try
                        ze = New ZipEntry(file.Remove(0, TrimLength))
                        zipStream.PutNextEntry(ze)

                        ' must create directory entries separately
                        If Not file.EndsWith("/") Then
                            Using fs As New FileStream(file, FileMode.Open)
                                ' The buffer is sized to the whole file, so each file is held in
                                ' memory in full before it is written to its entry.
                                ReDim buffer(CInt(fs.Length - 1))
                                fs.Read(buffer, 0, buffer.Length)
                            End Using

                            zipStream.Write(buffer, 0, buffer.Length)
                        End If

                    Catch err As Exception
                        LogError.Write(err, "ZipFiles: " & inputFolderPath)
                    End Try

                Next
                zipStream.Finish()
                zipStream.Close()

            End Using

            Return True

        Catch err As Exception
            Throw err
        End Try

    End Function
    ''' <summary>
    ''' Defaults to overwriting existing files, with no LastWrite rename.
    ''' </summary>
    Public Function UnZipFiles(ByVal zipPathAndFile As String, _
                               ByVal outputFolder As String, _
                               ByVal password As String, _
                               ByVal deleteZipFile As Boolean) As Boolean

        Return UnZipFiles(zipPathAndFile, outputFolder, password, deleteZipFile, True, False)

    End Function
    Public Function UnZipFiles(ByVal zipPathAndFile As String, _
                               ByVal outputFolder As String, _
                               ByVal password As String, _
                               ByVal deleteZipFile As Boolean, _
                               ByVal OverWrite As Boolean) As Boolean

        Return UnZipFiles(zipPathAndFile, outputFolder, password, deleteZipFile, OverWrite, False)

    End Function

    Public Function UnZipFiles(ByVal zipPathAndFile As String, _
                               ByVal outputFolder As String, _
                               ByVal password As String, _
                               ByVal deleteZipFile As Boolean, _
                               ByVal Overwrite As Boolean, _
                               ByVal Rename As Boolean) As Boolean

        Try

            Using s As New ZipInputStream(File.OpenRead(zipPathAndFile))

            If Not password Is Nothing AndAlso password <> String.Empty Then
                s.Password = password
            End If

            If Rename = True Then
                ' Keeps the current output folder as a sibling named LastWrite and starts from an
                ' empty folder. Any earlier LastWrite sibling is deleted first.
                Dim lastWriteFolder As String = Path.Combine(Path.GetDirectoryName(outputFolder.TrimEnd("\"c, "/"c)), "LastWrite")
                If IO.Directory.Exists(lastWriteFolder) Then
                    IO.Directory.Delete(lastWriteFolder, True)
                End If
                ' When the output folder does not exist nothing is moved; it is created once the
                ' loop reaches the first entry.
                If IO.Directory.Exists(outputFolder) Then
                    My.Computer.FileSystem.RenameDirectory(outputFolder, "LastWrite")
                    IO.Directory.CreateDirectory(outputFolder)
                End If
            End If

            Dim theEntry As ZipEntry = Nothing

            Dim tmpEntry As String = String.Empty

            Do While InlineAssignHelper(theEntry, s.GetNextEntry()) IsNot Nothing


                Dim directoryName As String = outputFolder
                Dim fileName As String = Path.GetFileName(theEntry.Name)

                ' create directory 
                If directoryName <> "" Then
                    Directory.CreateDirectory(directoryName)
                End If

                ' Entries with no file-name part, such as directory entries ending in "/", write
                ' nothing; their folders appear only as parents of extracted files.
                If fileName <> String.Empty Then

                    ' Any entry whose name contains ".ini" anywhere, including in a folder name,
                    ' is skipped.
                    If theEntry.Name.IndexOf(".ini") < 0 Then

                        Dim fullPath As String = directoryName & "\" & theEntry.Name
                        ' Drops a space that directly follows a backslash, so "\ name" becomes
                        ' "\name".
                        fullPath = fullPath.Replace("\ ", "\")
                        ' Entries whose path resolves outside the output folder, for example
                        ' through "..", are skipped rather than written.
                        If Not IsInsideFolder(directoryName, fullPath) Then Continue Do
                        Dim fullDirPath As String = Path.GetDirectoryName(fullPath)
                        If Not Directory.Exists(fullDirPath) Then Directory.CreateDirectory(fullDirPath)

                        ' Writes when the file is absent or Overwrite is True; otherwise the
                        ' existing file is kept.
                        If Not (File.Exists(fullPath)) = True Or Overwrite = True Then

                            ' Doesn't exist so create
                            Using streamWriter As FileStream = File.Create(fullPath)

                            Dim size As Integer = 2048
                            Dim data(2047) As Byte

                            Do
                                ' Read returns data from the current entry only and 0 once that
                                ' entry is exhausted, which ends the copy.
                                size = s.Read(data, 0, data.Length)
                                If size > 0 Then
                                    streamWriter.Write(data, 0, size)
                                Else
                                    Exit Do
                                End If
                            Loop

                            streamWriter.Close()
                            End Using

                        End If


                    End If



                End If

            Loop

            s.Close()
            End Using

            ' The delete comes after the Using block has closed the archive stream, so the file is
            ' no longer held open.
            If deleteZipFile Then
                File.Delete(zipPathAndFile)
            End If

            Return True

        Catch err As Exception
            Throw err
        End Try


    End Function
#End Region
    Private Function IsInsideFolder(ByVal baseFolder As String, ByVal targetPath As String) As Boolean
        ' The trailing separator makes "C:\out" match only paths inside it, not a sibling such as
        ' "C:\out2\a.txt"; GetFullPath resolves ".." first and the comparison ignores case.
        Dim baseFull As String = Path.GetFullPath(baseFolder & "\")
        If Not baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            baseFull &= Path.DirectorySeparatorChar
        End If
        Return Path.GetFullPath(targetPath).StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Stores and returns the value so the Do While condition can fetch the next entry and test it
    ''' against Nothing in one expression.
    ''' </summary>
    Private Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

End Module
End Namespace
