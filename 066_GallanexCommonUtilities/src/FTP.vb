' The FTP client the template and add-on downloads (CustomSubEntity.DownloadWebTempaltes/DownloadWebAddons) and the
' report import and upload (Reporting's frmImport, Report) use: Gallanex.Common.Utilities.FTP. No folder holds it; it
' is written from its callers over System.Net.FtpWebRequest: list a folder with its details, download a file, upload
' one.
Imports System.IO
Imports System.Net

Namespace FTP

    ''' <summary>A connection to an FTP server: the host (ftp://name/), user and password given.</summary>
    Public Class FTPclient

        Private ReadOnly _Hostname As String
        Private ReadOnly _Username As String
        Private ReadOnly _Password As String

        Public Sub New(ByVal Hostname As String, ByVal Username As String, ByVal Password As String)
            _Hostname = If(Hostname, "")
            If Not _Hostname.StartsWith("ftp://", StringComparison.OrdinalIgnoreCase) Then _Hostname = "ftp://" & _Hostname
            _Hostname = _Hostname.TrimEnd("/"c)
            _Username = Username
            _Password = Password
        End Sub

        Private Function GetRequest(ByVal URI As String, ByVal Method As String) As FtpWebRequest
            Dim request As FtpWebRequest = CType(WebRequest.Create(URI), FtpWebRequest)
            request.Credentials = New NetworkCredential(_Username, _Password)
            request.KeepAlive = False
            request.Method = Method
            Return request
        End Function

        Private Function FullUri(ByVal Path As String) As String
            If Path Is Nothing Then Path = ""
            If Not Path.StartsWith("/") Then Path = "/" & Path
            Return _Hostname & Path
        End Function

        ''' <summary>The entries of the folder (files and sub-folders), read from the server's detailed listing.</summary>
        Public Function ListDirectoryDetail(ByVal Directory As String) As FTPdirectory
            Dim request As FtpWebRequest = GetRequest(FullUri(Directory.TrimEnd("/"c) & "/"), WebRequestMethods.Ftp.ListDirectoryDetails)
            Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
                Using reader As New StreamReader(response.GetResponseStream())
                    Return New FTPdirectory(reader.ReadToEnd(), Directory)
                End Using
            End Using
        End Function

        ''' <summary>Copies the server's file to the local file; False when the local file exists and may not be
        ''' overwritten.</summary>
        Public Function Download(ByVal SourceFilename As String, ByVal LocalFilename As String, ByVal PermitOverwrite As Boolean) As Boolean
            If File.Exists(LocalFilename) AndAlso Not PermitOverwrite Then Return False
            Dim folder As String = Path.GetDirectoryName(LocalFilename)
            If folder <> "" AndAlso Not System.IO.Directory.Exists(folder) Then System.IO.Directory.CreateDirectory(folder)
            Dim request As FtpWebRequest = GetRequest(FullUri(SourceFilename), WebRequestMethods.Ftp.DownloadFile)
            request.UseBinary = True
            Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
                Using source As Stream = response.GetResponseStream(), target As New FileStream(LocalFilename, FileMode.Create, FileAccess.Write)
                    source.CopyTo(target)
                End Using
            End Using
            Return True
        End Function

        ''' <summary>Copies the local file to the server, under TargetFilename (the local file's name when empty).</summary>
        Public Function Upload(ByVal LocalFilename As String, ByVal TargetFilename As String) As Boolean
            If Not File.Exists(LocalFilename) Then Throw New FileNotFoundException("The file to upload was not found.", LocalFilename)
            If String.IsNullOrEmpty(TargetFilename) Then TargetFilename = Path.GetFileName(LocalFilename)
            Dim request As FtpWebRequest = GetRequest(FullUri(TargetFilename), WebRequestMethods.Ftp.UploadFile)
            request.UseBinary = True
            Using source As New FileStream(LocalFilename, FileMode.Open, FileAccess.Read), target As Stream = request.GetRequestStream()
                source.CopyTo(target)
            End Using
            Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
            End Using
            Return True
        End Function

    End Class

    ''' <summary>One entry of a folder listing: its name, the folder it is in, and whether it is a folder itself.</summary>
    Public Class FTPfileInfo

        Private ReadOnly _Filename As String
        Private ReadOnly _Path As String
        Friend ReadOnly IsDirectory As Boolean

        ''' <summary>Reads a line of a detailed listing, in the Unix form ("-rw-r--r-- 1 user group 1234 Jan 01 12:00
        ''' name") or the Windows form ("01-01-24  12:00PM  1234 name", "&lt;DIR&gt;" for folders).</summary>
        Friend Sub New(ByVal Line As String, ByVal Path As String)
            _Path = Path
            Dim unix As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(Line, "^([d\-l])[rwxsStT\-]{9}\S*\s+\S+\s+\S+\s+\S+\s+\d+\s+\w{3}\s+\d{1,2}\s+(\d{1,2}:\d{2}|\d{4})\s+(.+)$")
            If unix.Success Then
                IsDirectory = unix.Groups(1).Value = "d"
                _Filename = unix.Groups(3).Value
                Return
            End If
            Dim win As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(Line, "^\d{2}-\d{2}-\d{2,4}\s+\d{1,2}:\d{2}(AM|PM)?\s+(<DIR>|\d+)\s+(.+)$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            If win.Success Then
                IsDirectory = win.Groups(2).Value.ToUpperInvariant() = "<DIR>"
                _Filename = win.Groups(3).Value
                Return
            End If
            Throw New FormatException("Unrecognised FTP listing line: " & Line)
        End Sub

        Public ReadOnly Property Filename() As String
            Get
                Return _Filename
            End Get
        End Property

        ''' <summary>The folder the entry is in, as listed.</summary>
        Public ReadOnly Property Path() As String
            Get
                Return _Path
            End Get
        End Property

    End Class

    ''' <summary>A set of folder entries.</summary>
    Public Class FTPfileInfoCollection
        Inherits List(Of FTPfileInfo)
    End Class

    ''' <summary>The entries of one server folder.</summary>
    Public Class FTPdirectory
        Inherits List(Of FTPfileInfo)

        Friend Sub New(ByVal Listing As String, ByVal Path As String)
            For Each line As String In Listing.Replace(vbCr, "").Split(ControlChars.Lf)
                If line.Trim() = "" OrElse line.StartsWith("total ", StringComparison.OrdinalIgnoreCase) Then Continue For
                Dim entry As New FTPfileInfo(line, Path)
                If entry.Filename <> "." AndAlso entry.Filename <> ".." Then Me.Add(entry)
            Next
        End Sub

        ''' <summary>The files (not folders) of the listing whose name ends in the extension given (all files when empty).</summary>
        Public Function GetFiles(ByVal Extension As String) As FTPfileInfoCollection
            Dim found As New FTPfileInfoCollection
            For Each entry As FTPfileInfo In Me
                If entry.IsDirectory Then Continue For
                If String.IsNullOrEmpty(Extension) OrElse entry.Filename.EndsWith(Extension, StringComparison.OrdinalIgnoreCase) Then found.Add(entry)
            Next
            Return found
        End Function

    End Class

End Namespace
