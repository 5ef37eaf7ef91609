Imports System.Collections
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Threading
Imports Microsoft.VisualBasic

Namespace Zip
Public Module ZipUtil

  Public Function ZipFiles(ByVal inputFolderPath As String, ByVal outputPathAndFile As String, ByVal password As String) As Boolean

    Dim ar As ArrayList
    Dim TrimLength As Integer
    Dim iFileWaitCount As Integer
    Dim oSleep As Boolean
    Dim bInUse As Boolean

    Try

      Dim MyEntry As ZipEntry

      'Wait up to 10 seconds for zip file to be free before attempting to rewrite.
      bInUse = True
      iFileWaitCount = 0
      ' bInUse ends True when the output file is free. After 11 one-second waits it ends False: no
      ' zip is written and False is returned.
      Do While Computer.FileInUse(outputPathAndFile) = True
        Thread.Sleep(1000)
        iFileWaitCount += 1
        If iFileWaitCount > 10 Then
          bInUse = False
          Exit Do
        End If
      Loop

      If bInUse = True Then
        'generate file list
        ar = GenerateFileList(inputFolderPath)

        'find number of chars to remove     
        'from orginal file path
        TrimLength = (Directory.GetParent(inputFolderPath)).ToString.Length
        'remove '\'
        TrimLength += 1

        'create FileStream to hold zip file
        Using outputStream As ZipOutputStream = New ZipOutputStream(File.Create(outputPathAndFile))

          'make zip file password protected
          If Not password Is Nothing AndAlso password <> String.Empty Then
            ' A Nothing or empty password leaves the archive unencrypted.
            outputStream.Password = password
          End If

          'use maximum compression
          outputStream.SetLevel(9)

          Dim innerFile As String
          For Each innerFile In ar

            'Wait up to 10 seconds for individual file to be free before attempting to zip.
            oSleep = True
            Dim iFileEntryCount As Integer = 0
            ' A file still in use after 11 one-second waits is left out of the archive without
            ' notice.
            Do While Computer.FileInUse(innerFile) = True
              Thread.Sleep(1000)
              iFileEntryCount += 1
              If iFileEntryCount > 10 Then
                'File entry could not be created
                oSleep = False
                Exit Do
              End If
            Loop

            If oSleep = True Then
              ' An error on one entry is swallowed so the remaining files are still zipped.
              Try
                'create a Zip Entry
                MyEntry = New ZipEntry(innerFile.Remove(0, TrimLength))
                outputStream.PutNextEntry(MyEntry)

                'open file to save to zip file
                If Not innerFile.EndsWith("/") Then

                  Dim buffer As Byte() = Nothing

                  'Open file as read/only to permit zip to complete even if file is still open in other processes.
                  Using fs As New FileStream(innerFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    'Read file into Byte array
                    ReDim buffer(CType(fs.Length - 1, Integer))
                    ' A zero-length file gives ReDim buffer(-1), an empty array, so only the entry
                    ' header is written.
                    fs.Read(buffer, 0, buffer.Length)
                  End Using

                  'Stream Zipped File
                  outputStream.Write(buffer, 0, buffer.Length)
                End If

              Catch ex As Exception
                'Don't put file entry if file error
              End Try
            End If

          Next

          ' Finish writes the zip central directory. Without it the archive cannot be read.
          outputStream.Finish()
          outputStream.Close()
        End Using

      End If

      Return bInUse

    Catch oExcept As Exception
      Throw oExcept
    End Try

  End Function

  ''' <summary>
  ''' Lists files depth-first, with a folder's own files before its subfolders. A folder with
  ''' neither files nor subfolders is added as its path plus "/". A folder holding only subfolders
  ''' is not listed itself.
  ''' </summary>
  Private Function GenerateFileList(ByVal Dir As String) As ArrayList

    Dim fils As New ArrayList
    Dim empty As Boolean = True

    For Each file As String In Directory.GetFiles(Dir)
      fils.Add(file)
      empty = False
    Next

    If empty = True Then
      If Directory.GetDirectories(Dir).Length = 0 Then
        fils.Add(Dir + "/")
      End If
    End If

    For Each dirc As String In Directory.GetDirectories(Dir)
      For Each obj As Object In GenerateFileList(dirc)
        fils.Add(obj)
      Next
    Next

    Return fils

  End Function

  Public Function UnZipFiles(ByVal zipPathAndFile As String, ByVal outputFolder As String, ByVal password As String, ByVal deleteZipFile As Boolean) As Boolean
    'Overload with no overwrite property, defaults to true.
    Return UnZipFiles(zipPathAndFile, outputFolder, password, deleteZipFile, True, False)
  End Function

  Public Function UnZipFiles(ByVal zipPathAndFile As String, ByVal outputFolder As String, ByVal password As String, ByVal deleteZipFile As Boolean, ByVal OverWrite As Boolean) As Boolean
    'Overload with no rename property, defaults to false.
    Return UnZipFiles(zipPathAndFile, outputFolder, password, deleteZipFile, OverWrite, False)
  End Function

  ''' <summary>
  ''' With Rename set, the output folder's old LastWrite sibling is deleted and the current folder
  ''' is renamed to it: for "C:\App\Gallanex", "C:\App\LastWrite".
  ''' </summary>
  Public Function UnZipFiles(ByVal zipPathAndFile As String, ByVal outputFolder As String, ByVal password As String, ByVal deleteZipFile As Boolean, ByVal Overwrite As Boolean, ByVal Rename As Boolean) As Boolean

    Try

      Using s As ZipInputStream = New ZipInputStream(File.OpenRead(zipPathAndFile))

      'set password if exists
      If Not password Is Nothing AndAlso password <> String.Empty Then
        s.Password = password
      End If

      'Rename existing files if Rename property set.
      If Rename = True Then
        'If Archive \LastWrite item exists, delete
        Dim lastWriteFolder As String = Path.Combine(Path.GetDirectoryName(outputFolder.TrimEnd("\"c, "/"c)), "LastWrite")
        If Directory.Exists(lastWriteFolder) = True Then
          Directory.Delete(lastWriteFolder, True)
        End If

        'Rename existing directories
        If Directory.Exists(outputFolder) = True Then
          My.Computer.FileSystem.RenameDirectory(outputFolder, "LastWrite")
          Directory.CreateDirectory(outputFolder)
        End If

      End If

      Dim theEntry As ZipEntry = Nothing

      While Not InlineAssignHelper(theEntry, s.GetNextEntry()) Is Nothing

        Dim fileDirectory As String = outputFolder
        ' Directory entries have an empty file name and are skipped. Their folders are created
        ' when a file inside them is written.
        Dim fileName As String = Path.GetFileName(theEntry.Name)

        If fileDirectory <> "" Then
          Directory.CreateDirectory(fileDirectory)
        End If

        If fileName <> String.Empty Then
          'Skip Ini files
          If theEntry.Name.IndexOf(".ini") < 0 Then

            Dim strFullName As String = fileDirectory & "\" & theEntry.Name
            ' Drops a space after a separator, e.g. "\ docs" becomes "\docs".
            strFullName = strFullName.Replace("\ ", "\")

            'Skip entries that resolve outside the output folder
            If Not IsInsideFolder(fileDirectory, strFullName) Then
              Continue While
            End If

            'file folder may not exist skipping over directory in zip file
            'create directory if it does not exist
            Dim oDirName As String = Path.GetDirectoryName(strFullName)
            If Directory.Exists(oDirName) = False Then
              Directory.CreateDirectory(oDirName)
            End If

            'if file doesn't exist or Overwrite set to true, create file. 
            If File.Exists(strFullName) = False Or Overwrite = True Then

              'open file stream to unzip to
              Using streamWriter As FileStream = File.Create(strFullName)

              Dim size As Integer = 2048
              Dim data(2048 - 1) As Byte
              While True
                ' Read returns 0 at the end of the current entry, not the end of the archive.
                size = s.Read(data, 0, data.Length)
                If size > 0 Then
                  streamWriter.Write(data, 0, size)
                Else
                  Exit While
                End If
              End While

              'close file stream
              streamWriter.Close()
              End Using
            End If

          End If

        End If

      End While

      'close input stream 
      s.Close()
      End Using

      'Delete Zip File
      If deleteZipFile = True Then
        ' Runs only after every entry is read and the stream is closed, so the zip is not locked.
        ' An exception earlier leaves the zip in place.
        File.Delete(zipPathAndFile)
      End If

      Return True

    Catch oExcept As Exception
      Throw oExcept
    End Try

  End Function

  ''' <summary>
  ''' The trailing separator keeps "C:\out" from matching "C:\output\x.txt". The comparison ignores
  ''' case, like Windows paths.
  ''' </summary>
  Private Function IsInsideFolder(ByVal baseFolder As String, ByVal candidatePath As String) As Boolean
    Dim baseFull As String = Path.GetFullPath(baseFolder & "\")
    If Not baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
      baseFull &= Path.DirectorySeparatorChar
    End If
    Dim candidateFull As String = Path.GetFullPath(candidatePath)
    Return candidateFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
  End Function

  ''' <summary>
  ''' Lets the While condition assign the next entry and test it for Nothing in one expression.
  ''' </summary>
  Private Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
    target = value
    Return value
  End Function

End Module
End Namespace
