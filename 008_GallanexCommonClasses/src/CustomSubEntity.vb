' Gathers shared helpers for custom sub-entity tables: reading a table's column layout from an OLE
' DB source, pulling template and addon files from an FTP server into local folders, and building
' the list of templates offered when a new table is created. Both download routines follow one
' pattern. They show a progress form and list a remote folder. Each remote file name then passes
' through GetLocalDownloadPath, so nothing is written outside the chosen local folder, and the
' file is downloaded, followed by a pause. GetSubEntityTemplates makes sure the local template
' folder exists and is refreshed, then adds each .dtb file found there after its fixed entries.
Imports System.Xml.Serialization
Imports System.IO
Imports System.Threading
Imports Act.Classes
Imports Act.Controls
Imports Gallanex.Common.Classes.Navigation
Imports Gallanex.Common.Utilities
imports Gallanex.Common.Utilities.FTP
imports Gallanex.Common.Currency
imports Gallanex.Common.Controls
imports System.Windows.Forms
Imports Act.Shared.Collections

Partial Public Class CustomSubEntity

    ''' <summary>
    ''' Shared events: handlers attach to the class itself rather than to an instance, and stay
    ''' attached until removed.
    ''' </summary>
    Public Shared Event EventAddNew As EventHandlerEntity
    Public Shared Event EventAfterDuplicate As EventHandlerEntity

    ''' <summary>
    ''' Builds an empty DataTable named after the source table, whose columns mirror the source's
    ''' names, types, uniqueness, nullability and auto-increment flags, without reading any rows.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String, ByVal CustomTableName As String) As DataTable

        Dim OleDbCommand As System.Data.OleDb.OleDbCommand
        Dim OleDbConnection As OleDb.OleDbConnection
        Dim oDataTable As DataTable
        Dim oColumns As List(Of DataColumn) ' Keep a list of Columns so we can quickly access later.
        Dim oDataReader As System.Data.OleDb.OleDbDataReader
        Dim oDataTable_Columns As DataTable
        Dim oDataColumn As DataColumn
        Dim ColumnName As String
        Dim oRow As DataRow

        Try
            OleDbConnection = New OleDb.OleDbConnection
            OleDbCommand = New System.Data.OleDb.OleDbCommand

            OleDbConnection.ConnectionString = CurrentConnectionString
            OleDbConnection.Open()

            With OleDbCommand
                .Connection = OleDbConnection
                ' The name is wrapped in brackets and every ']' inside it is doubled, so a name
                ' such as My]Table becomes [My]]Table] and cannot end the identifier early.
                .CommandText = "SELECT * FROM " & "[" & Replace(CustomTableName, "]", "]]") & "]"
                ' SchemaOnly asks the provider for column metadata without fetching data rows;
                ' GetSchemaTable then gives one row per result column.
                oDataReader = .ExecuteReader(CommandBehavior.SchemaOnly)
                oDataTable_Columns = oDataReader.GetSchemaTable()


                oDataTable = New System.Data.DataTable(CustomTableName)
                oColumns = New List(Of DataColumn)

                If Not oDataTable_Columns Is Nothing Then
                    ' Add columns
                    For Each oRow In oDataTable_Columns.Rows
                        ColumnName = Convert.ToString(oRow("ColumnName"))

                        ' DataType in a schema row holds a System.Type, so each column gets the
                        ' provider's mapped .NET type.
                        oDataColumn = New DataColumn(ColumnName, CType(oRow("DataType"), Type))

                        oDataColumn.Unique = CBool(oRow("IsUnique"))
                        oDataColumn.AllowDBNull = CBool(oRow("AllowDBNull"))
                        oDataColumn.AutoIncrement = CBool(oRow("IsAutoIncrement"))

                        oColumns.Add(oDataColumn) ' Keep list for use later.
                        ' A name already present is skipped, because DataColumnCollection.Add
                        ' throws on a duplicate name; the first column with that name wins.
                        If oDataTable.Columns(ColumnName) Is Nothing Then
                            oDataTable.Columns.Add(oDataColumn)
                        End If
                    Next
                End If
                ' On success the reader is closed before the connection; the Finally block
                ' disposes the connection on every path.
                oDataReader.Close()
                OleDbConnection.Close()
            End With
            Return oDataTable
        Catch oExcept As Exception
            Throw oExcept
        Finally
            If OleDbConnection IsNot Nothing Then OleDbConnection.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' Returns -1 if the destination folder is missing and 0 after a connection failure. Otherwise
    ''' it returns the number of files downloaded from all folders.
    ''' </summary>
    Public Shared Function DownloadWebTempaltes(ByVal sDestinationFolder As String) As Integer


        ' A missing folder is reported as -1 before any form or network work starts.
        If Not Directory.Exists(sDestinationFolder) Then
            Return -1
        End If

        ' Declared as Object so that members like lblTitle, ProgressBar1 and topmost are resolved
        ' at run time by late binding.
        Dim oProgressForm As Object = New frmProgressBarwithTitle
        Try

            With oProgressForm
                .Text = "Download Templates"
                .lblTitle.text = "Downloading templates..."
                ' ProgressBar.PerformStep adds the bar's Step to its Value and stops at Maximum,
                ' so when there are many files the bar simply sits full.
                Dim MaxBar As Integer = 100
                .ProgressBar1.Maximum = MaxBar
                .ProgressBar1.Value = 1
                .Visible = True
                .Show()
                .Refresh()
                ' DoEvents lets the form paint before the blocking FTP calls begin, since all of
                ' this work runs on the calling thread.
                Application.DoEvents()

                Dim oFTPDirectory_Charts As FTPdirectory
                Dim oFTPDirectory_FreeAddons As FTPdirectory
                Dim oFTPDirectory_Pivots As FTPdirectory
                Dim oFTPDirectory_Projects As FTPdirectory
                Dim oFTPDirectory_ReportX As FTPdirectory
                Dim oFTPDirectory_Tables As FTPdirectory
                Dim oFTPDirectory_ThirdParty As FTPdirectory
                Dim oFTPDirectory_Views As FTPdirectory
                Dim oFTPClient As FTPclient
                Dim listFiles As List(Of FTPfileInfo)
                Dim iDownloaded As Integer = 0

                oFTPClient = New FTPclient("ftp://ftp.templates.example/", "YOUR_FTP_USER", "YOUR_FTP_PASSWORD")
                ' Each of the eight remote folders is handled by the same block: list it, then
                ' download into a same-named subfolder under the destination.
                oFTPDirectory_Charts = oFTPClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Charts")
                listFiles = oFTPDirectory_Charts.GetFiles("")
                For Each xFile As FTPfileInfo In listFiles
                    .lblTitle.text = "Downloading Charts '" & xFile.Filename & "'"
                    .ProgressBar1.PerformStep()
                    .topmost = True
                    Application.DoEvents()

                    ' The subfolder path is built by string joining; GetLocalDownloadPath returns
                    ' Nothing for a name that would land outside it, and that file is skipped
                    ' without being counted.
                    Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Charts\", xFile.Filename)
                    If sLocalFile Is Nothing Then Continue For
                    oFTPClient.Download(xFile.Path & "/" & xFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                    ' Each file adds a two second pause, so 30 files take at least a minute on top
                    ' of transfer time, with the form frozen between DoEvents calls.
                    Thread.Sleep(2000)
                Next


                oFTPDirectory_FreeAddons = oFTPClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Free Addons")
                listFiles = oFTPDirectory_FreeAddons.GetFiles("")
                For Each xFile As FTPfileInfo In listFiles
                    .lblTitle.text = "Downloading Free Addons '" & xFile.Filename & "'"
                    .ProgressBar1.PerformStep()
                    .topmost = True
                    Application.DoEvents()

                    Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Free Addons\", xFile.Filename)
                    If sLocalFile Is Nothing Then Continue For
                    oFTPClient.Download(xFile.Path & "/" & xFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                    Thread.Sleep(2000)
                Next


                oFTPDirectory_Pivots = oFTPClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Pivots")
                listFiles = oFTPDirectory_Pivots.GetFiles("")
                For Each xFile As FTPfileInfo In listFiles
                    .lblTitle.text = "Downloading Pivots '" & xFile.Filename & "'"
                    .ProgressBar1.PerformStep()
                    .topmost = True
                    Application.DoEvents()

                    Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Pivots\", xFile.Filename)
                    If sLocalFile Is Nothing Then Continue For
                    oFTPClient.Download(xFile.Path & "/" & xFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                    Thread.Sleep(2000)
                Next


                oFTPDirectory_Projects = oFTPClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Projects")
                listFiles = oFTPDirectory_Projects.GetFiles("")
                For Each xFile As FTPfileInfo In listFiles
                    .lblTitle.text = "Downloading Projects '" & xFile.Filename & "'"
                    .ProgressBar1.PerformStep()
                    .topmost = True
                    Application.DoEvents()

                    Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Projects\", xFile.Filename)
                    If sLocalFile Is Nothing Then Continue For
                    oFTPClient.Download(xFile.Path & "/" & xFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                    Thread.Sleep(2000)
                Next


                oFTPDirectory_ReportX = oFTPClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Reportx")
                listFiles = oFTPDirectory_ReportX.GetFiles("")
                For Each xFile As FTPfileInfo In listFiles
                    .lblTitle.text = "Downloading ReportX '" & xFile.Filename & "'"
                    .ProgressBar1.PerformStep()
                    .topmost = True
                    Application.DoEvents()

                    Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\ReportX\", xFile.Filename)
                    If sLocalFile Is Nothing Then Continue For
                    oFTPClient.Download(xFile.Path & "/" & xFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                    Thread.Sleep(2000)
                Next


                oFTPDirectory_Tables = oFTPClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Tables")
                listFiles = oFTPDirectory_Tables.GetFiles("")
                For Each xFile As FTPfileInfo In listFiles
                    .lblTitle.text = "Downloading Tables '" & xFile.Filename & "'"
                    .ProgressBar1.PerformStep()
                    .topmost = True
                    Application.DoEvents()

                    Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Tables\", xFile.Filename)
                    If sLocalFile Is Nothing Then Continue For
                    oFTPClient.Download(xFile.Path & "/" & xFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                    Thread.Sleep(2000)
                Next


                oFTPDirectory_ThirdParty = oFTPClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Third Party")
                listFiles = oFTPDirectory_ThirdParty.GetFiles("")
                For Each xFile As FTPfileInfo In listFiles
                    .lblTitle.text = "Downloading Third Party addons '" & xFile.Filename & "'"
                    .ProgressBar1.PerformStep()
                    .topmost = True
                    Application.DoEvents()

                    Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Third Party\", xFile.Filename)
                    If sLocalFile Is Nothing Then Continue For
                    oFTPClient.Download(xFile.Path & "/" & xFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                    Thread.Sleep(2000)
                Next

                oFTPDirectory_Views = oFTPClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Views")
                listFiles = oFTPDirectory_Views.GetFiles("")
                For Each xFile As FTPfileInfo In listFiles
                    .lblTitle.text = "Downloading Views '" & xFile.Filename & "'"
                    .ProgressBar1.PerformStep()
                    .topmost = True
                    Application.DoEvents()

                    Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Views\", xFile.Filename)
                    If sLocalFile Is Nothing Then Continue For
                    oFTPClient.Download(xFile.Path & "/" & xFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                    Thread.Sleep(2000)
                Next

                .Hide()
                ' The count covers only files actually downloaded, summed over all eight folders.
                Return iDownloaded
            End With
        Catch oEx As System.Net.WebException
            ' A WebException from any listing or download stops the whole run; after the message
            ' the function ends without a Return and so yields the Integer default, 0, which is
            ' the connection-failure result in the summary. Files already downloaded stay on disk.
            MessageBox.Show("Could not connect to the internet at this time.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch oexc As Exception
            ' Any other error goes to the caller once the Finally block has closed the form.
            Throw

        Finally
            ' Hide and Dispose run on every path, including after the earlier Hide on success.
            oProgressForm.Hide()
            oProgressForm.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Downloads every file in the remote addons folder straight into the destination folder,
    ''' giving -1 for a missing folder and 0 after a connection failure, as DownloadWebTempaltes
    ''' does.
    ''' </summary>
    Public Shared Function DownloadWebAddons(ByVal sDestinationFolder As String) As Integer

        If Not Directory.Exists(sDestinationFolder) Then
            Return -1
        End If

        Dim oProgressForm As Object = New frmProgressBarwithTitle
        Try

            With oProgressForm
                Dim MaxBar As Integer
                Dim oFTPDirectory_Charts As FTPdirectory
                Dim listFiles As List(Of FTPfileInfo)
                Dim oFTPClient As FTPclient

                .Text = "Download addons"
                .lblTitle.text = "Downloading addons..."
                MaxBar = 10
                .ProgressBar1.Maximum = MaxBar
                .ProgressBar1.Value = 1
                .Visible = True
                .Show()
                .Refresh()
                Application.DoEvents()

                oFTPClient = New FTPclient("ftp://ftp.templates.example/", "YOUR_FTP_USER", "YOUR_FTP_PASSWORD")
                oFTPDirectory_Charts = oFTPClient.ListDirectoryDetail("/pub/templates/addons/")
                listFiles = oFTPDirectory_Charts.GetFiles("")
                For Each xFile As FTPfileInfo In listFiles
                    .lblTitle.text = "Downloading '" & xFile.Filename & "'"
                    .ProgressBar1.PerformStep()
                    .topmost = True
                    Application.DoEvents()

                    ' Files land directly in the destination folder; a name that would resolve
                    ' outside it is skipped.
                    Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\", xFile.Filename)
                    If sLocalFile Is Nothing Then Continue For
                    oFTPClient.Download(xFile.Path & "/" & xFile.Filename, sLocalFile, True)
                    Thread.Sleep(2000)
                Next

                .Hide()
                ' Unlike the template download, this returns the number of listed files, so
                ' skipped names are still counted.
                Return listFiles.Count
            End With
        Catch oEx As System.Net.WebException
            MessageBox.Show("Could not connect to the internet at this time.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch oexc As Exception
            Throw

        Finally
            oProgressForm.Hide()
            oProgressForm.Dispose()
        End Try
    End Function

    Private Shared Function GetLocalDownloadPath(ByVal sFolder As String, ByVal sFileName As String) As String
        ' GetFullPath normalises the folder, and a trailing separator is added so that the prefix
        ' test below matches only whole folder names: with base C:\T\Charts\, a sibling path
        ' C:\T\ChartsOld\x does not pass.
        Dim sBase As String = Path.GetFullPath(sFolder)
        If Not sBase.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            sBase &= Path.DirectorySeparatorChar
        End If
        Dim sTarget As String = Path.GetFullPath(Path.Combine(sBase, sFileName))
        ' Example: base C:\T\Charts\ with a.xml gives C:\T\Charts\a.xml, which is returned. The
        ' name ..\a.xml resolves to C:\T\a.xml, which lacks the prefix, and an empty name resolves
        ' to the base itself, which is no longer than it, so both give Nothing. The prefix test
        ' ignores case, matching how Windows treats paths.
        If sTarget.Length <= sBase.Length OrElse Not sTarget.StartsWith(sBase, StringComparison.OrdinalIgnoreCase) Then
            Return Nothing
        End If
        Return sTarget
    End Function

    ''' <summary>
    ''' Builds the choices for a new table as ObjectNamed pairs of display text and value, in a
    ''' fixed order: blank, the optional demo table, the optional built-in tables, then template
    ''' files.
    ''' </summary>
    Public Shared Function GetSubEntityTemplates(ByVal lIncludeACT As Boolean, _
                ByVal lIncludeDemoTables As Boolean) As ArrayList

        Dim oList As New ArrayList
        Dim sFolder As String
        Dim sSourceFolder As String
        Dim oDirInfo As DirectoryInfo
        Dim oFileInfo As FileInfo

        oList.Add(New Objects.ObjectNamed("(Blank)", "_BLANK"))
        If lIncludeDemoTables = True Then
            oList.Add(New Objects.ObjectNamed("Automobiles - with 3 demo records added onto MyRecord", "DEMO_DATA"))
        End If
        If lIncludeACT = True Then
            ' All seven built-in entries share the value ACT_INTERNAL, so a caller must tell them
            ' apart by their display text.
            oList.Add(New Objects.ObjectNamed("Activity", "ACT_INTERNAL"))
            oList.Add(New Objects.ObjectNamed("Contacts", "ACT_INTERNAL"))
            oList.Add(New Objects.ObjectNamed("Company", "ACT_INTERNAL"))
            oList.Add(New Objects.ObjectNamed("Groups", "ACT_INTERNAL"))
            oList.Add(New Objects.ObjectNamed("Notes", "ACT_INTERNAL"))
            oList.Add(New Objects.ObjectNamed("Opportunity", "ACT_INTERNAL"))
            oList.Add(New Objects.ObjectNamed("Products", "ACT_INTERNAL"))
        End If


        ' The local template folder is created when absent, so the listing below has a folder to
        ' read.
        sFolder = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"
        If FolderExists(sFolder) = False Then
            Directory.CreateDirectory(sFolder)
        End If
        sSourceFolder = Application.StartupPath & "\\Plugins\Gallanex Computing\CustomViewTemplates\"

        'copy any update files into the application startup location
        If FolderExists(sSourceFolder) = True Then
            CopyDirectory(sSourceFolder, sFolder, False)
        End If

        sSourceFolder = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"
        If FolderExists(sSourceFolder) Then
            oDirInfo = New DirectoryInfo(sSourceFolder)
            ' Only files with the .dtb extension are offered; each is shown by its name without
            ' extension and carries its full path as the value, unlike the fixed entries' marker
            ' values.
            For Each oFileInfo In oDirInfo.GetFiles("*.dtb")
                oList.Add(New Objects.ObjectNamed(JustFileNameNoExt(oFileInfo.Name), oFileInfo.FullName))
            Next
        End If

        ' The list holds at least the blank entry, even when both flags are False and no template
        ' files exist.
        Return oList
    End Function

End Class
