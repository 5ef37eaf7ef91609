' Writes timestamped message lines to a text file under the user's Documents folder, named from
' the calling assembly's location. The constructor fixes that path and can delete an existing
' file. Each Write opens, flushes and closes its own StreamWriter, so no handle stays open between
' calls. Errors go to LogError.Write instead of being thrown.
Imports System.IO
Public Class LogFile
    Private FileName As String
    Private DLLName As String
    Private lAppend As Boolean
    Public Sub New(ByVal blnAppend As Boolean)
        ' The one-argument form always starts a fresh log by deleting any existing file.
        Me.New(blnAppend, True)
    End Sub
    Public Sub New(ByVal blnAppend As Boolean, ByVal CreateNewLogFile As Boolean)
        Try
            DLLName = Computer.JustFileNameNoExt(Reflection.Assembly.GetCallingAssembly.Location)
            FileName = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\\LogFile." & DLLName & ".txt"
            ' When this is False, each Write overwrites the file, so only the latest message
            ' remains.
            lAppend = blnAppend
            If CreateNewLogFile AndAlso File.Exists(FileName) Then File.Delete(FileName)
        Catch ex As Exception
            LogError.Write(ex, "New Logfile")
        End Try
    End Sub

    Public Sub Close()
        Try
        Catch ex As Exception
            LogError.Write(ex, "Close Logfile")
        End Try
    End Sub

    Public Sub Write(ByVal CommandString As String)
        Try
            Dim m_LogFile As StreamWriter  'this will be created each time we write
            'create a new one each time in case another process has already altered this file
            m_LogFile = New StreamWriter(FileName, lAppend)
            If m_LogFile Is Nothing Then Exit Sub

            Dim aLine As String
            aLine = DLLName & " " & Now.ToString & "MESSAGE: " & CommandString
            m_LogFile.WriteLine(aLine)
            m_LogFile.Flush()
            m_LogFile.Close()
            m_LogFile = Nothing
        Catch ex As Exception
            LogError.Write(ex, "Write Logfile")
        End Try
    End Sub
End Class
