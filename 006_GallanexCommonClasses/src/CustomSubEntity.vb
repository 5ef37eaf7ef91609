' Provides shared helpers for sub-entities: building an empty DataTable that mirrors a database
' table's columns, downloading template and addon files from an FTP server into local folders
' while a progress form is shown, and listing the sub-entity templates a user can pick from. The
' schema method opens its own OleDb connection and returns rows-free column definitions. The
' download methods each build an FTP client, list one or more remote folders, and download every
' listed file in turn. The template list combines fixed entries with the .dtb files found in a
' plugin folder under the application's startup path.
Imports System.IO
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports System.Data
Imports Gallanex.Common.Utilities.FTP
Imports System.Windows.Forms.Padding
Imports System.Web
Imports Gallanex.Common.Classes.Imports
Imports Gallanex.Common.Classes.Exports

Partial Public Class CustomSubEntity

    ''' <summary>
    ''' Declared Shared, so a handler attached here receives the event for every CustomSubEntity
    ''' rather than for a single instance.
    ''' </summary>
    Public Shared Event EventAddNew As EventHandlerEntity
    Public Shared Event EventAfterDuplicate As EventHandlerEntity


    ''' <summary>
    ''' Returns a DataTable named after the table that has one column per source column and no rows,
    ''' copying the type, uniqueness, nullability and auto-increment flags from the provider's
    ''' schema table.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String, ByVal CustomTableName As String) As DataTable
        Try
            Using conn As New OleDbConnection
            Dim cmd As New OleDbCommand
            conn.ConnectionString = CurrentConnectionString
            conn.Open()
            cmd.Connection = conn

            ' The name is wrapped in brackets and any closing bracket is doubled so it stays part
            ' of the name, e.g. "Cars]X" becomes "[Cars]]X]"; a Nothing name becomes "[]".
            cmd.CommandText = "SELECT * FROM " & "[" & If(CustomTableName, "").Replace("]", "]]") & "]"
            ' SchemaOnly asks the provider for column metadata only, so no data rows are read even
            ' for a large table.
            Using dataReader As OleDbDataReader = cmd.ExecuteReader(CommandBehavior.SchemaOnly)
            Dim schemaTable As DataTable = dataReader.GetSchemaTable()
            Dim dtResult As New DataTable(CustomTableName)
            Dim colList As New List(Of DataColumn)

            ' Create a list of columns.
            If schemaTable IsNot Nothing Then
                For Each row As DataRow In schemaTable.Rows
                    Dim colName As String = Convert.ToString(row("ColumnName"))
                    ' The schema row's DataType field holds a System.Type, which the DataColumn
                    ' constructor needs to set the column's type.
                    Dim col As New DataColumn(colName, DirectCast(row("DataType"), Type))
                    col.Unique = CBool(row("IsUnique"))
                    col.AllowDBNull = CBool(row("AllowDBNull"))
                    col.AutoIncrement = CBool(row("IsAutoIncrement"))
                    colList.Add(col)
                    ' Adding a second column with a name already in the collection would throw, so
                    ' when names repeat only the first column is kept in the result.
                    If dtResult.Columns(colName) Is Nothing Then
                        dtResult.Columns.Add(col)
                    End If
                Next
            End If
            dataReader.Close()
            conn.Close()
            Return dtResult
            End Using
            End Using
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns -1 when the destination folder does not exist, the number of files downloaded on
    ''' success, or 0 after telling the user that a WebException stopped the download; any other
    ''' exception is rethrown after the progress form is disposed.
    ''' </summary>
    Public Shared Function DownloadWebTempaltes(ByVal sDestinationFolder As String) As Integer
        If Directory.Exists(sDestinationFolder) = False Then
            Return -1
        End If
        ' Typed as Object, so members such as lblTitle, ProgressBar1 and topmost are resolved
        ' late-bound at run time rather than checked at compile time.
        Dim frmP As Object = New Utilities.frmProgressBarwithTitle()
        Try
            frmP.Text = "Download Templates"
            frmP.lblTitle.text = "Downloading templates..."
            ' The bar runs from 1 up to a fixed maximum of 100, and each file advances it by one
            ' step, so it does not track the real number of files.
            Dim maxCount As Integer = 100
            Dim totalCount As Integer = 0
            frmP.ProgressBar1.Maximum = maxCount
            frmP.ProgressBar1.Value = 1
            frmP.Visible = True
            frmP.Show()
            frmP.Refresh()
            Application.DoEvents()

            Dim sFTPweb As String = "ftp://ftp.vendor.example/"
            Dim sFTPusername As String = "<FTP_TEMPLATES_USERNAME>"
            Dim sFTPpassword As String = "<FTP_PASSWORD>"
            Dim FTP As New Utilities.FTP.FTPclient(sFTPweb, sFTPusername, sFTPpassword)

            ' Each remote category folder is listed and its files are saved into a subfolder of
            ' the same name under the destination; only the destination itself is checked for
            ' existence beforehand.
            Dim ftpDir As Utilities.FTP.FTPdirectory = FTP.ListDirectoryDetail("/pub/templates/CustomViewV5/Charts")
            Dim filesList As Utilities.FTP.FTPfileInfoCollection = ftpDir.GetFiles("")
            For Each ff As Utilities.FTP.FTPfileInfo In filesList
                frmP.lblTitle.text = "Downloading Charts '" & ff.Filename & "'"
                frmP.ProgressBar1.PerformStep()
                frmP.topmost = True
                ' DoEvents lets the form repaint the new label and bar before the blocking
                ' download and sleep that follow.
                Application.DoEvents()
                FTP.Download(ff.Path & "/" & ff.Filename, sDestinationFolder & "\Charts\" & ff.Filename, True)
                totalCount += 1
                ' Pauses two seconds after each file on the UI thread, so twenty files add forty
                ' seconds of waiting on top of the transfers.
                System.Threading.Thread.Sleep(2000)
            Next

            ftpDir = FTP.ListDirectoryDetail("/pub/templates/CustomViewV5/Free Addons")
            filesList = ftpDir.GetFiles("")
            For Each ff As Utilities.FTP.FTPfileInfo In filesList
                frmP.lblTitle.text = "Downloading Free Addons '" & ff.Filename & "'"
                frmP.ProgressBar1.PerformStep()
                frmP.topmost = True
                Application.DoEvents()
                FTP.Download(ff.Path & "/" & ff.Filename, sDestinationFolder & "\Free Addons\" & ff.Filename, True)
                totalCount += 1
                System.Threading.Thread.Sleep(2000)
            Next

            ftpDir = FTP.ListDirectoryDetail("/pub/templates/CustomViewV5/Pivots")
            filesList = ftpDir.GetFiles("")
            For Each ff As Utilities.FTP.FTPfileInfo In filesList
                frmP.lblTitle.text = "Downloading Pivots '" & ff.Filename & "'"
                frmP.ProgressBar1.PerformStep()
                frmP.topmost = True
                Application.DoEvents()
                FTP.Download(ff.Path & "/" & ff.Filename, sDestinationFolder & "\Pivots\" & ff.Filename, True)
                totalCount += 1
                System.Threading.Thread.Sleep(2000)
            Next

            ftpDir = FTP.ListDirectoryDetail("/pub/templates/CustomViewV5/Projects")
            filesList = ftpDir.GetFiles("")
            For Each ff As Utilities.FTP.FTPfileInfo In filesList
                frmP.lblTitle.text = "Downloading Projects '" & ff.Filename & "'"
                frmP.ProgressBar1.PerformStep()
                frmP.topmost = True
                Application.DoEvents()
                FTP.Download(ff.Path & "/" & ff.Filename, sDestinationFolder & "\Projects\" & ff.Filename, True)
                totalCount += 1
                System.Threading.Thread.Sleep(2000)
            Next

            ' The remote folder is spelled "Reportx" while the local subfolder is "ReportX".
            ftpDir = FTP.ListDirectoryDetail("/pub/templates/CustomViewV5/Reportx")
            filesList = ftpDir.GetFiles("")
            For Each ff As Utilities.FTP.FTPfileInfo In filesList
                frmP.lblTitle.text = "Downloading ReportX '" & ff.Filename & "'"
                frmP.ProgressBar1.PerformStep()
                frmP.topmost = True
                Application.DoEvents()
                FTP.Download(ff.Path & "/" & ff.Filename, sDestinationFolder & "\ReportX\" & ff.Filename, True)
                totalCount += 1
                System.Threading.Thread.Sleep(2000)
            Next

            ftpDir = FTP.ListDirectoryDetail("/pub/templates/CustomViewV5/Tables")
            filesList = ftpDir.GetFiles("")
            For Each ff As Utilities.FTP.FTPfileInfo In filesList
                frmP.lblTitle.text = "Downloading Tables '" & ff.Filename & "'"
                frmP.ProgressBar1.PerformStep()
                frmP.topmost = True
                Application.DoEvents()
                FTP.Download(ff.Path & "/" & ff.Filename, sDestinationFolder & "\Tables\" & ff.Filename, True)
                totalCount += 1
                System.Threading.Thread.Sleep(2000)
            Next

            ftpDir = FTP.ListDirectoryDetail("/pub/templates/CustomViewV5/Third Party")
            filesList = ftpDir.GetFiles("")
            For Each ff As Utilities.FTP.FTPfileInfo In filesList
                frmP.lblTitle.text = "Downloading Third Party addons '" & ff.Filename & "'"
                frmP.ProgressBar1.PerformStep()
                frmP.topmost = True
                Application.DoEvents()
                FTP.Download(ff.Path & "/" & ff.Filename, sDestinationFolder & "\Third Party\" & ff.Filename, True)
                totalCount += 1
                System.Threading.Thread.Sleep(2000)
            Next

            ftpDir = FTP.ListDirectoryDetail("/pub/templates/CustomViewV5/Views")
            filesList = ftpDir.GetFiles("")
            For Each ff As Utilities.FTP.FTPfileInfo In filesList
                frmP.lblTitle.text = "Downloading Views '" & ff.Filename & "'"
                frmP.ProgressBar1.PerformStep()
                frmP.topmost = True
                Application.DoEvents()
                FTP.Download(ff.Path & "/" & ff.Filename, sDestinationFolder & "\Views\" & ff.Filename, True)
                totalCount += 1
                System.Threading.Thread.Sleep(2000)
            Next

            ' Hidden here before returning; the Finally block hides it again and disposes it on
            ' every exit path.
            frmP.Hide()
            Return totalCount

        Catch wex As System.Net.WebException
            ' Execution continues to the final Return 0, so callers cannot tell a failed
            ' connection from a run that found no files.
            MessageBox.Show("Could not connect to the internet at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            Throw
        Finally
            frmP.Hide()
            frmP.Dispose()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Downloads every file in the single remote addons folder directly into the destination
    ''' folder, with the same -1, 0 and rethrow results as the template download.
    ''' </summary>
    Public Shared Function DownloadWebAddons(ByVal sDestinationFolder As String) As Integer
        If Directory.Exists(sDestinationFolder) = False Then
            Return -1
        End If
        Dim frmP As Object = New Utilities.frmProgressBarwithTitle()
        Try

            frmP.Text = "Download addons"
            frmP.lblTitle.text = "Downloading addons..."
            ' The bar's maximum is 10 regardless of how many files the folder holds.
            Dim maxCount As Integer = 10
            frmP.ProgressBar1.Maximum = maxCount
            frmP.ProgressBar1.Value = 1
            frmP.Visible = True
            frmP.Show()
            frmP.Refresh()
            Application.DoEvents()

            Dim sFTPweb As String = "ftp://ftp.vendor.example/"
            Dim sFTPusername As String = "<FTP_ADDONS_USERNAME>"
            Dim sFTPpassword As String = "<FTP_PASSWORD>"
            Dim FTP As New Utilities.FTP.FTPclient(sFTPweb, sFTPusername, sFTPpassword)
            Dim ftpDir As Utilities.FTP.FTPdirectory = FTP.ListDirectoryDetail("/pub/templates/addons/")
            Dim filesList As Utilities.FTP.FTPfileInfoCollection = ftpDir.GetFiles("")
            For Each ff As Utilities.FTP.FTPfileInfo In filesList
                frmP.lblTitle.text = "Downloading '" & ff.Filename & "'"
                frmP.ProgressBar1.PerformStep()
                frmP.topmost = True
                Application.DoEvents()
                FTP.Download(ff.Path & "/" & ff.Filename, sDestinationFolder & "\" & ff.Filename, True)
                System.Threading.Thread.Sleep(2000)
            Next
            frmP.Hide()
            ' The listed count equals the number downloaded, because a failed download throws out
            ' of the loop before this line is reached.
            Return filesList.Count

        Catch wex As System.Net.WebException
            MessageBox.Show("Could not connect to the internet at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            Throw
        Finally
            frmP.Hide()
            frmP.Dispose()
        End Try
        Return 0
    End Function


    ''' <summary>
    ''' Builds the template choices as ObjectNamed pairs of display text and key; "(Blank)" always
    ''' comes first, followed by the optional demo entry and the optional ACT entries, then one
    ''' entry per .dtb file.
    ''' </summary>
    Public Shared Function GetSubEntityTemplates(lIncludeACT As Boolean, lIncludeDemoTables As Boolean) As ArrayList
        Dim al As New ArrayList
        al.Add(New Objects.ObjectNamed("(Blank)", "_BLANK"))

        If lIncludeDemoTables = True Then
            al.Add(New Objects.ObjectNamed("Automobiles - with 3 demo records added onto MyRecord", "DEMO_DATA"))
        End If

        If lIncludeACT = True Then
            ' All seven ACT entries share the key "ACT_INTERNAL", so a consumer has to tell them
            ' apart by their display text.
            al.Add(New Objects.ObjectNamed("Activity", "ACT_INTERNAL"))
            al.Add(New Objects.ObjectNamed("Contacts", "ACT_INTERNAL"))
            al.Add(New Objects.ObjectNamed("Company", "ACT_INTERNAL"))
            al.Add(New Objects.ObjectNamed("Groups", "ACT_INTERNAL"))
            al.Add(New Objects.ObjectNamed("Notes", "ACT_INTERNAL"))
            al.Add(New Objects.ObjectNamed("Opportunity", "ACT_INTERNAL"))
            al.Add(New Objects.ObjectNamed("Products", "ACT_INTERNAL"))
        End If

        'local folder maybe empty
        Dim localTemplateFolder As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"
        ' The folder is created when absent so that the later file scan has a directory to
        ' enumerate, even if it is empty.
        If Utilities.Computer.FolderExists(localTemplateFolder) = False Then
            System.IO.Directory.CreateDirectory(localTemplateFolder)
        End If
        'applicaiton templates
        Dim appTemplateFolder As String = Application.StartupPath & "\\Plugins\Gallanex Computing\CustomViewTemplates\"
        If Utilities.Computer.FolderExists(appTemplateFolder) = True Then
            Utilities.Computer.CopyDirectory(appTemplateFolder, localTemplateFolder, False)
        End If

        ' Points to the same folder as localTemplateFolder, so the templates listed are the ones
        ' in that local folder after the copy step.
        Dim buserTemplates As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"
        If Utilities.Computer.FolderExists(buserTemplates) = True Then
            ' Only files with the .dtb extension count as templates; other files in the folder are
            ' ignored.
            For Each fi As FileInfo In New DirectoryInfo(buserTemplates).GetFiles("*.dtb")
                ' The display text drops the extension and the key is the full path, e.g.
                ' "Fleet.dtb" gives ("Fleet", the file's full path).
                al.Add(New Objects.ObjectNamed(Utilities.Computer.JustFileNameNoExt(fi.Name), fi.FullName))
            Next
        End If
        Return al
    End Function

End Class
