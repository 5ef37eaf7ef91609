' Gathers shared helpers for custom sub-entities, mainly reading and listing templates. One helper
' reads a table's column layout without its rows. Two helpers download template and addon files
' over FTP while showing a progress form, and they pass every remote file name through
' GetLocalDownloadPath before writing it. Another helper builds the list of templates a user can
' pick from: fixed entries, then .dtb files from the plugin folder under the application's startup
' path. All members are Shared, so no instance state is involved.
Imports Gallanex
Imports Gallanex.Common.Data
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Act.Shared
Imports Act.Platform
Imports Act.Utility
Imports Gallanex.Common.Utilities

Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Classes.Core

Imports File = System.IO.File
Imports Path = System.IO.Path
Imports Directory = System.IO.Directory
Imports Gallanex.Common.Utilities.FTP


' This is just for sub entities created from tables within the same database.
Partial Public Class CustomSubEntity


    ''' <summary>
    ''' Shared events belong to the class rather than to an instance, so a handler added here stays
    ''' attached for the whole process until it is removed.
    ''' </summary>
    Public Shared Event EventAddNew As EventHandlerEntity
    Public Shared Event EventAfterDuplicate As EventHandlerEntity

#Region "Static Code"

    ''' <summary>
    ''' Returns an empty DataTable named after the table, with one column per source column, by
    ''' running the query in schema-only mode. Any exception is rethrown to the caller.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String, ByVal CustomTableName As String) As DataTable
        Try
            Using oClsConnection As New OleDbConnection
            Dim oClsCommand As New OleDbCommand


            oClsConnection.ConnectionString = CurrentConnectionString
            oClsConnection.Open()
            oClsCommand.Connection = oClsConnection

            ' Each closing bracket in the name is doubled so that the name stays inside one
            ' bracketed identifier; for example, a]b becomes [a]]b].
            oClsCommand.CommandText = "SELECT * FROM [" & Replace(CustomTableName, "]", "]]") & "]"

            ' With CommandBehavior.SchemaOnly the provider returns column metadata but no rows, so
            ' large tables cost nothing to inspect.
            Using oClsReader As OleDbDataReader = oClsCommand.ExecuteReader(CommandBehavior.SchemaOnly)

            ' GetSchemaTable gives one row per result column, and the loop reads the ColumnName,
            ' DataType, IsUnique, AllowDBNull and IsAutoIncrement fields from each row.
            Dim oClsSchemaTable As DataTable = oClsReader.GetSchemaTable()

            Dim OutputTable As DataTable = New DataTable(CustomTableName)
            Dim cs As New List(Of DataColumn)

            If oClsSchemaTable IsNot Nothing Then
                For Each row As DataRow In oClsSchemaTable.Rows
                    Dim ColumnName = Convert.ToString(row("ColumnName"))
                    Dim Column = New DataColumn(ColumnName, CType(row("DataType"), Type))
                    Column.Unique = CBool(row("IsUnique"))
                    Column.AllowDBNull = CBool(row("AllowDBNull"))
                    Column.AutoIncrement = CBool(row("IsAutoIncrement"))
                    cs.Add(Column)
                    ' When two result columns share a name, only the first one goes into the
                    ' table; adding the second would throw a DuplicateNameException.
                    If OutputTable.Columns(ColumnName) Is Nothing Then
                        OutputTable.Columns.Add(Column)
                    End If


                Next
            End If

            oClsReader.Close()
            oClsConnection.Close()

            Return OutputTable
            End Using
            End Using
        Catch ex As Exception
            Throw ex

        End Try


    End Function


    ''' <summary>
    ''' Returns -1 if the destination folder does not exist, and 0 if a WebException occurs.
    ''' Otherwise it returns the number of files actually written, and files rejected by
    ''' GetLocalDownloadPath are not counted. Each remote category folder is copied into a subfolder
    ''' of the destination with a matching name.
    ''' </summary>
    Public Shared Function DownloadWebTempaltes(ByVal sDestinationFolder As String) As Integer

        If Not Directory.Exists(sDestinationFolder) Then
            Return -1
        End If

        ' ofrm is declared As Object, so members such as lblTitle, ProgressBar1 and topmost are
        ' resolved by late binding at run time; a misspelled member fails only when that line
        ' runs.
        Dim ofrm As Object = New Gallanex.Common.Utilities.frmProgressBarwithTitle

        Try

            With ofrm
                .Text = "Download Templates"
                .lblTitle.text = "Downloading templates..."
                Dim MaxRecordCount = 100

                .ProgressBar1.Maximum = MaxRecordCount
                .ProgressBar1.Value = 1
                .Visible = True
                .Show()
                .Refresh()
                ' The download runs on the UI thread, so DoEvents is what lets the form paint
                ' before the first network call blocks.
                Application.DoEvents()

            End With


            Dim oftpClient As New Gallanex.Common.Utilities.FTP.FTPclient("ftp://ftp.templates.example/", "<FTP_TEMPLATES_USERNAME>", "<FTP_PASSWORD>")


            ' Every category below repeats the same steps: list the remote folder, update the
            ' label, step the bar, build a checked local path, download, then pause.
            Dim ftpDirectory As FTPdirectory = oftpClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Charts")

            Dim iDownloaded As Integer = 0
            Dim files As List(Of FTPfileInfo) = ftpDirectory.GetFiles("")
            For Each ftpFile In files
                ofrm.lblTitle.text = "Downloading Charts '" & ftpFile.Filename & "'"
                ofrm.ProgressBar1.PerformStep()
                ofrm.topmost = True
                Application.DoEvents()

                ' The remote file name goes through GetLocalDownloadPath first, so a listed name
                ' that would resolve outside the target subfolder is skipped instead of written.
                Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Charts", ftpFile.Filename)
                If sLocalFile IsNot Nothing Then
                    oftpClient.Download(ftpFile.Path & "/" & ftpFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                End If
                ' Waits two seconds after each file, whether or not it was downloaded, so the
                ' total run time grows by two seconds per listed file.
                System.Threading.Thread.Sleep(2000)
            Next

            ftpDirectory = oftpClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Free Addons")

            files = ftpDirectory.GetFiles("")
            For Each ftpFile In files
                ofrm.lblTitle.text = "Downloading Free Addons '" & ftpFile.Filename & "'"
                ofrm.ProgressBar1.PerformStep()
                ofrm.topmost = True
                Application.DoEvents()


                Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Free Addons", ftpFile.Filename)
                If sLocalFile IsNot Nothing Then
                    oftpClient.Download(ftpFile.Path & "/" & ftpFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                End If
                System.Threading.Thread.Sleep(2000)
            Next

            ftpDirectory = oftpClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Pivots")

            files = ftpDirectory.GetFiles("")
            For Each ftpFile In files
                ofrm.lblTitle.text = "Downloading Pivots '" & ftpFile.Filename & "'"
                ofrm.ProgressBar1.PerformStep()
                ofrm.topmost = True
                Application.DoEvents()


                Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Pivots", ftpFile.Filename)
                If sLocalFile IsNot Nothing Then
                    oftpClient.Download(ftpFile.Path & "/" & ftpFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                End If
                System.Threading.Thread.Sleep(2000)
            Next

            ftpDirectory = oftpClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Projects")

            files = ftpDirectory.GetFiles("")
            For Each ftpFile In files
                ofrm.lblTitle.text = "Downloading Projects '" & ftpFile.Filename & "'"
                ofrm.ProgressBar1.PerformStep()
                ofrm.topmost = True
                Application.DoEvents()


                Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Projects", ftpFile.Filename)
                If sLocalFile IsNot Nothing Then
                    oftpClient.Download(ftpFile.Path & "/" & ftpFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                End If
                System.Threading.Thread.Sleep(2000)
            Next

            ' The remote folder is named Reportx, while files land locally under ReportX; Windows
            ' paths ignore case, so both spellings name the same local folder.
            ftpDirectory = oftpClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Reportx")

            files = ftpDirectory.GetFiles("")
            For Each ftpFile In files
                ofrm.lblTitle.text = "Downloading ReportX '" & ftpFile.Filename & "'"
                ofrm.ProgressBar1.PerformStep()
                ofrm.topmost = True
                Application.DoEvents()


                Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\ReportX", ftpFile.Filename)
                If sLocalFile IsNot Nothing Then
                    oftpClient.Download(ftpFile.Path & "/" & ftpFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                End If
                System.Threading.Thread.Sleep(2000)
            Next


            ftpDirectory = oftpClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Tables")

            files = ftpDirectory.GetFiles("")
            For Each ftpFile In files
                ofrm.lblTitle.text = "Downloading Tables '" & ftpFile.Filename & "'"
                ofrm.ProgressBar1.PerformStep()
                ofrm.topmost = True
                Application.DoEvents()


                Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Tables", ftpFile.Filename)
                If sLocalFile IsNot Nothing Then
                    oftpClient.Download(ftpFile.Path & "/" & ftpFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                End If
                System.Threading.Thread.Sleep(2000)
            Next


            ftpDirectory = oftpClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Third Party")

            files = ftpDirectory.GetFiles("")
            For Each ftpFile In files
                ofrm.lblTitle.text = "Downloading Third Party addons '" & ftpFile.Filename & "'"
                ofrm.ProgressBar1.PerformStep()
                ofrm.topmost = True
                Application.DoEvents()


                Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Third Party", ftpFile.Filename)
                If sLocalFile IsNot Nothing Then
                    oftpClient.Download(ftpFile.Path & "/" & ftpFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                End If
                System.Threading.Thread.Sleep(2000)
            Next


            ftpDirectory = oftpClient.ListDirectoryDetail("/pub/templates/CustomViewV5/Views")

            files = ftpDirectory.GetFiles("")
            For Each ftpFile In files
                ofrm.lblTitle.text = "Downloading Views '" & ftpFile.Filename & "'"
                ofrm.ProgressBar1.PerformStep()
                ofrm.topmost = True
                Application.DoEvents()


                Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder & "\Views", ftpFile.Filename)
                If sLocalFile IsNot Nothing Then
                    oftpClient.Download(ftpFile.Path & "/" & ftpFile.Filename, sLocalFile, True)
                    iDownloaded += 1
                End If
                System.Threading.Thread.Sleep(2000)
            Next


            ' The form is hidden here and again in Finally; the Finally block also covers the
            ' early exits caused by exceptions.
            ofrm.Hide()

            Return iDownloaded
        Catch wex As System.Net.WebException
            ' A WebException is handled with a warning box and not rethrown. Control then runs
            ' Finally and reaches the Return 0 below.
            MessageBox.Show("Could not connect to the internet at this time.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Catch ex As Exception
            ' Any other exception propagates unchanged after Finally has closed the form.
            Throw

        Finally
            ofrm.Hide()
            ofrm.Dispose()

        End Try

        Return 0

    End Function

    ''' <summary>
    ''' Works like the template download but for a single flat remote folder, written straight into
    ''' sDestinationFolder. The return value is the number of listed files, so a skipped file still
    ''' counts.
    ''' </summary>
    Public Shared Function DownloadWebAddons(ByVal sDestinationFolder As String) As Integer

        If Not Directory.Exists(sDestinationFolder) Then
            Return -1
        End If

        Dim ofrm As Object = New Gallanex.Common.Utilities.frmProgressBarwithTitle

        Try

            With ofrm
                .Text = "Download addons"
                .lblTitle.text = "Downloading addons..."
                ' The bar's maximum is 10 here against 100 for templates; PerformStep stops at
                ' Maximum, so with more files the bar simply stays full.
                Dim MaxRecordCount = 10

                .ProgressBar1.Maximum = MaxRecordCount
                .ProgressBar1.Value = 1
                .Visible = True
                .Show()
                .Refresh()
                Application.DoEvents()

            End With


            Dim oftpClient As New Gallanex.Common.Utilities.FTP.FTPclient("ftp://ftp.templates.example/", "<FTP_ADDONS_USERNAME>", "<FTP_PASSWORD>")


            Dim ftpDirectory As FTPdirectory = oftpClient.ListDirectoryDetail("/pub/templates/addons/")

            Dim files As List(Of FTPfileInfo) = ftpDirectory.GetFiles("")
            For Each ftpFile In files
                ofrm.lblTitle.text = "Downloading '" & ftpFile.Filename & "'"
                ofrm.ProgressBar1.PerformStep()
                ofrm.topmost = True
                Application.DoEvents()

                Dim sLocalFile As String = GetLocalDownloadPath(sDestinationFolder, ftpFile.Filename)
                If sLocalFile IsNot Nothing Then
                    oftpClient.Download(ftpFile.Path & "/" & ftpFile.Filename, sLocalFile, True)
                End If
                System.Threading.Thread.Sleep(2000)
            Next


            ofrm.Hide()

            Return files.Count
        Catch wex As System.Net.WebException
            MessageBox.Show("Could not connect to the internet at this time.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Catch ex As Exception
            Throw

        Finally
            ofrm.Hide()
            ofrm.Dispose()

        End Try

        Return 0

    End Function
    ''' <summary>
    ''' Resolves sFileName inside sFolder and returns Nothing when the result would lie outside that
    ''' folder. For example, with folder C:\T and name ..\x.dll, the full path becomes C:\x.dll,
    ''' which does not start with C:\T\, so the name is rejected.
    ''' </summary>
    Private Shared Function GetLocalDownloadPath(ByVal sFolder As String, ByVal sFileName As String) As String
        Dim sBase As String = Path.GetFullPath(sFolder)
        ' Adding the trailing separator keeps sibling folders from matching: C:\T\ is not a prefix
        ' of C:\Tables\a.txt, whereas a bare C:\T would be.
        If Not sBase.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            sBase &= Path.DirectorySeparatorChar
        End If
        ' If sFileName is rooted, Path.Combine returns it unchanged; the prefix check then rejects
        ' it unless it already lies under the base folder.
        Dim sTarget As String = Path.GetFullPath(Path.Combine(sBase, sFileName))
        ' The comparison ignores case because Windows paths ignore case, so C:\t\a and C:\T\a
        ' count as the same location.
        If Not sTarget.StartsWith(sBase, StringComparison.OrdinalIgnoreCase) Then
            Return Nothing
        End If
        Return sTarget
    End Function

    ''' <summary>
    ''' Builds the template choices as ObjectNamed pairs of display text and key. (Blank) always
    ''' comes first. Demo and ACT entries come next when their flags are set, then one entry per
    ''' .dtb file.
    ''' </summary>
    Public Shared Function GetSubEntityTemplates(ByVal lIncludeACT As Boolean, ByVal lIncludeDemoTables As Boolean) As System.Collections.ArrayList

        Dim oresult As New ArrayList

        oresult.Add(New Objects.ObjectNamed("(Blank)", "_BLANK"))

        If lIncludeDemoTables Then
            oresult.Add(New Objects.ObjectNamed("Automobiles - with 3 demo records added onto MyRecord", "DEMO_DATA"))
        End If


        ' All seven ACT entries share the key ACT_INTERNAL, so callers must use the display text
        ' to tell them apart.
        If lIncludeACT Then
            oresult.Add(New Objects.ObjectNamed("Activity", "ACT_INTERNAL"))
            oresult.Add(New Objects.ObjectNamed("Contacts", "ACT_INTERNAL"))
            oresult.Add(New Objects.ObjectNamed("Company", "ACT_INTERNAL"))
            oresult.Add(New Objects.ObjectNamed("Groups", "ACT_INTERNAL"))
            oresult.Add(New Objects.ObjectNamed("Notes", "ACT_INTERNAL"))
            oresult.Add(New Objects.ObjectNamed("Opportunity", "ACT_INTERNAL"))
            oresult.Add(New Objects.ObjectNamed("Products", "ACT_INTERNAL"))


        End If

        ' Creating the folder here means the .dtb scan below finds an existing, possibly empty,
        ' folder on first run.
        Dim sDestinationFolder As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"

        If Not Gallanex.Common.Utilities.Computer.FolderExists(sDestinationFolder) Then
            System.IO.Directory.CreateDirectory(sDestinationFolder)
        End If


        Dim sSourceFolder As String = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\CustomViewTemplates\"

        If Gallanex.Common.Utilities.Computer.FolderExists(sSourceFolder) Then

            Computer.CopyDirectory(sSourceFolder, sDestinationFolder, False)
        End If

        Dim SourceFolder As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"

        If Gallanex.Common.Utilities.Computer.FolderExists(SourceFolder) Then

            Dim di As New DirectoryInfo(SourceFolder)
            Dim aryFi As FileInfo() = di.GetFiles("*.dtb")
            Dim fi As FileInfo
            For Each fi In aryFi
                ' The display text is the file name without its extension and the key is the full
                ' path, so a file named Cars.dtb appears as Cars, with its full path as the key.
                oresult.Add(New Objects.ObjectNamed(Gallanex.Common.Utilities.Computer.JustFileNameNoExt(fi.Name), fi.FullName))

            Next fi
        End If


        ' With both flags false and no .dtb files, the list holds only the (Blank) entry; it is
        ' never empty.
        Return oresult

    End Function

#End Region

End Class
