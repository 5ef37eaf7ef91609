' Gathers shared helpers for custom sub-entity work: reading a table's column layout over OLE DB,
' looking up the project table and field names in saved preferences, downloading template and
' add-on files over FTP, and building ObjectNamed lists for pickers. All members are Shared, so
' nothing holds state between calls. The two download routines have the same shape and differ only
' in their captions and remote folder. The template list combines fixed entries with .dtb files,
' which are first copied from the plugin folder into a folder under My Documents. The merge-field
' lists mix fixed names with the custom sub-entities reported by the ActFramework passed in.
Imports System.Data.OleDb
Imports Act.Framework
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports Act.Framework.DMS
Imports Act.Framework.CustomEntities
Partial Public Class CustomSubEntity

    ''' <summary>
    ''' Declared Shared, so handlers subscribe once on the class rather than on an instance.
    ''' </summary>
    Public Shared Event EventAddNew As EventHandlerEntity

    ''' <summary>
    ''' Returns an empty DataTable named after the source table, with one column per source column
    ''' carrying its type, uniqueness, null rule and auto-increment flag, so a matching table can be
    ''' built elsewhere.
    ''' </summary>
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String, ByVal CustomTableName As String) As DataTable
        'copy a data table from the current database and customized for use when creating a new database
        Try
            Using oDataCOnnectionSource As New OleDbConnection
            Dim oDataCommandSource As New OleDbCommand
            Dim oDataReaderSource As OleDbDataReader
            Dim oschemaTable As DataTable
            Dim CustTable As DataTable
            Dim columnHash As New List(Of DataColumn)

            oDataCOnnectionSource.ConnectionString = CurrentConnectionString
            oDataCOnnectionSource.Open()
            oDataCommandSource.Connection = oDataCOnnectionSource
            ' Any closing bracket in the name is doubled so it stays inside the bracketed
            ' identifier; for example, Order]X becomes [Order]]X].
            oDataCommandSource.CommandText = "SELECT * FROM [" & Replace(CustomTableName, "]", "]]") & "]"
            ' SchemaOnly asks the provider for column metadata only, so no rows are read, however
            ' large the table is.
            oDataReaderSource = oDataCommandSource.ExecuteReader(CommandBehavior.SchemaOnly)

            oschemaTable = oDataReaderSource.GetSchemaTable

            CustTable = New DataTable(CustomTableName)

            If Not oschemaTable Is Nothing Then
                Dim newDataColumn As DataColumn
                Dim colName As String
                For Each sourceRow As DataRow In oschemaTable.Rows
                    colName = Convert.ToString(sourceRow("ColumnName"))
                    ' DataType in the schema table holds a System.Type, which the DirectCast
                    ' relies on to give the new column its .NET type.
                    newDataColumn = New System.Data.DataColumn(colName, DirectCast(sourceRow("DataType"), Type))
                    newDataColumn.Unique = CBool(sourceRow("IsUnique"))
                    newDataColumn.AllowDBNull = CBool(sourceRow("AllowDBNull"))
                    newDataColumn.AutoIncrement = CBool(sourceRow("IsAutoIncrement"))
                    columnHash.Add(newDataColumn)
                    ' If a column name repeats, only the first column with that name is added to
                    ' the table.
                    If CustTable.Columns(colName) Is Nothing Then CustTable.Columns.Add(newDataColumn)
                Next

            End If

            oDataReaderSource.Close()
            oDataCOnnectionSource.Close()

            Return CustTable
            End Using
        Catch ex As Exception
            Throw (ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Reads the project custom table name for the current database, first from calendar
    ''' preferences and then from task list preferences; on an exception it logs the error and
    ''' returns Nothing.
    ''' </summary>
    Public Shared Function GetProjectEntityName(ByVal HostFramework As ActFramework) As String
        Try
            Dim oPrefs As New Preferences_Calendar(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.Calendar\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase.ToString)
            Dim sValue As String = String.Empty

            ' The key is the database name plus a suffix; for a database called Sales it is
            ' Sales.Project.CustomTable.
            sValue = oPrefs.GetValue(HostFramework.CurrentDatabase & ".Project.CustomTable")

            ' The task list preferences are read only when the calendar preferences give back an
            ' empty value.
            If sValue = String.Empty Then
                Dim oTLPrefs As New Preferences_TaskList(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.TaskList\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase.ToString, String.Empty)
                sValue = oTLPrefs.GetValue(HostFramework.CurrentDatabase & ".Project.CustomTable")
            End If

            Return sValue

        Catch ex As Exception
            LogError.Write(ex, "GetProjectEntityName")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Works the same way as GetProjectEntityName but reads the .Project.ProjectName.Field key, and
    ''' returns String.Empty instead of Nothing after logging an exception.
    ''' </summary>
    Public Shared Function GetProjectEntityFieldName(ByVal HostFramework As ActFramework) As String
        Try
            Dim oPrefs As New Preferences_Calendar(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.Calendar\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase.ToString)
            Dim sValue As String = String.Empty

            sValue = oPrefs.GetValue(HostFramework.CurrentDatabase & ".Project.ProjectName.Field")

            If sValue = String.Empty Then
                Dim oTLPrefs As New Preferences_TaskList(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\Gallanex.Views.TaskList\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString, HostFramework.CurrentDatabase.ToString, String.Empty)
                sValue = oTLPrefs.GetValue(HostFramework.CurrentDatabase & ".Project.ProjectName.Field")
            End If

            Return sValue

        Catch ex As Exception
            LogError.Write(ex, "GetProjectEntityName")
        End Try
        Return String.Empty
    End Function


    ''' <summary>
    ''' Returns -1 when the destination folder does not exist, otherwise the number of files listed
    ''' in the remote folder; after a WebException the user gets a warning and the function falls
    ''' through to the Integer default of 0.
    ''' </summary>
    Public Shared Function DownloadWebTempaltes(ByVal sDestinationFolder As String) As Integer
        'download all the files which have been configured in the web server to the users application add-on library

        If Not IO.Directory.Exists(sDestinationFolder) Then
            Return -1
        End If

        ' Declared as Object, so members such as lblTitle, ProgressBar1 and topmost are bound at
        ' run time rather than checked by the compiler.
        Dim ProgressBar As Object = New frmProgressBarwithTitle
        Try
            Dim iTotal As Integer
            With ProgressBar
                .Text = "Download Templates"
                .lblTitle.text = "Downloading templates..."

                ' The bar maximum is set to 10 no matter how many files are listed, and each file
                ' advances it by one PerformStep.
                iTotal = 10
                .ProgressBar1.Maximum = iTotal
                .ProgressBar1.Value = 1
                .Visible = True
                .Show()
                .Refresh()
                ' DoEvents lets the form paint before the blocking FTP calls begin.
                Application.DoEvents()

                'Download the files one by one to the folder on the host computer
                Dim ftpClient As New Utilities.FTP.FTPclient("ftp://ftp.vendor.example/", "FTP_USER", "FTP_PASSWORD")
                Dim webFolder As Utilities.FTP.FTPdirectory = ftpClient.ListDirectoryDetail("/pub/templates/CustomView/")
                ' An empty filter is passed to GetFiles, and every entry it returns is downloaded.
                Dim fileList As Utilities.FTP.FTPdirectory = webFolder.GetFiles("")

                For Each webAddonFile As Utilities.FTP.FTPfileInfo In fileList
                    .lblTitle.text = "Downloading '" & webAddonFile.Filename & "'"
                    .ProgressBar1.PerformStep()
                    .topmost = True
                    Application.DoEvents()
                    ' Each file keeps its remote name and is written straight into the destination
                    ' folder.
                    ftpClient.Download(webAddonFile, sDestinationFolder & "\" & webAddonFile.Filename, True)
                    ' The loop waits two seconds after each file, so the total time grows by that
                    ' much for every file.
                    System.Threading.Thread.Sleep(2000)
                Next

                .Hide()
                Return fileList.Count
            End With
        Catch wex As Net.WebException
            MessageBox.Show("Could not connect to the internet at this time.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            ' A rethrow here hands the exception to the caller, and the Finally block still hides
            ' and disposes the form.
            Throw
        Finally
            ' This runs on every exit path, including the Return inside the With block, so the
            ' form never stays open.
            ProgressBar.Hide()
            ProgressBar.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Same steps as DownloadWebTempaltes except for the captions and the addons folder on the
    ''' server, with the same return values: -1, the file count, or 0 after a WebException.
    ''' </summary>
    Public Shared Function DownloadWebAddons(ByVal sDestinationFolder As String) As Integer
        'download all the files which have been configured in the web server to the users application add-on library

        If Not IO.Directory.Exists(sDestinationFolder) Then
            Return -1
        End If

        Dim ProgressBar As Object = New frmProgressBarwithTitle
        Try
            Dim iTotal As Integer
            With ProgressBar
                .Text = "Download addons"
                .lblTitle.text = "Downloading addons..."

                iTotal = 10
                .ProgressBar1.Maximum = iTotal
                .ProgressBar1.Value = 1
                .Visible = True
                .Show()
                .Refresh()
                Application.DoEvents()

                'Download the files one by one to the folder on the host computer
                Dim ftpClient As New Utilities.FTP.FTPclient("ftp://ftp.vendor.example/", "FTP_USER", "FTP_PASSWORD")
                Dim webFolder As Utilities.FTP.FTPdirectory = ftpClient.ListDirectoryDetail("/pub/templates/addons/")
                Dim fileList As Utilities.FTP.FTPdirectory = webFolder.GetFiles("")

                For Each webAddonFile As Utilities.FTP.FTPfileInfo In fileList
                    .lblTitle.text = "Downloading '" & webAddonFile.Filename & "'"
                    .ProgressBar1.PerformStep()
                    .topmost = True
                    Application.DoEvents()
                    ftpClient.Download(webAddonFile, sDestinationFolder & "\" & webAddonFile.Filename, True)
                    System.Threading.Thread.Sleep(2000)
                Next

                .Hide()
                Return fileList.Count
            End With
        Catch wex As Net.WebException
            MessageBox.Show("Could not connect to the internet at this time.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            Throw
        Finally
            ProgressBar.Hide()
            ProgressBar.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Builds the picker list in a fixed order: the blank option, then the optional demo entry,
    ''' then the optional built-in tables, then the user's .dtb templates. Callers can tell the
    ''' kinds apart by the value: _BLANK, DEMO_DATA, ACT_INTERNAL, or a full file path.
    ''' </summary>
    Public Shared Function GetSubEntityTemplates(ByVal lIncludeACT As Boolean, ByVal lIncludeDemoTables As Boolean) As ArrayList
        'Get a list of the custom subentity table templates
        Dim Alltables As New ArrayList

        'start the list off with the option to create a blank table
        Alltables.Add(New ObjectNamed("(Blank)", "_BLANK"))

        If lIncludeDemoTables Then
            Alltables.Add(New ObjectNamed("Automobiles - with 3 demo records added onto MyRecord", "DEMO_DATA"))
        End If

        If lIncludeACT Then
            Alltables.Add(New ObjectNamed("Activity", "ACT_INTERNAL"))
            Alltables.Add(New ObjectNamed("Contacts", "ACT_INTERNAL"))
            Alltables.Add(New ObjectNamed("Company", "ACT_INTERNAL"))
            Alltables.Add(New ObjectNamed("Groups", "ACT_INTERNAL"))
            Alltables.Add(New ObjectNamed("Notes", "ACT_INTERNAL"))
            Alltables.Add(New ObjectNamed("Opportunity", "ACT_INTERNAL"))
            Alltables.Add(New ObjectNamed("Products", "ACT_INTERNAL"))
        End If

        'Include any templates created by the user
        'the first time this is called for a user, a user templates folder is created in their personal folders, with a copy of all the standard templates
        'whenever the plugin is downloaded into the users Application data folder, a copy of the templates is made in the Documents folder
        Dim userBackupTemplatesFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\\Gallanex.Templates\CustomView Templates\"
        ' The folder is created before the copy so the copy always has a target, even on a first
        ' run.
        If Not Computer.FolderExists(userBackupTemplatesFolder) Then
            System.IO.Directory.CreateDirectory(userBackupTemplatesFolder)
        End If
        Dim AppDataTemplatesFolder As String = Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\" & "\CustomViewTemplates\"
        If Computer.FolderExists(AppDataTemplatesFolder) Then
            ' Templates that ship in the plugin folder under the application startup path are
            ' copied into the user's folder each time this is called.
            Computer.CopyDirectory(AppDataTemplatesFolder, userBackupTemplatesFolder, False)
        End If
        'And add this copied list onto the template listing
        Dim UserTemplatesFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\" & "\\Gallanex.Templates\CustomView Templates\"
        If Computer.FolderExists(UserTemplatesFolder) Then
            Dim TemplatesFolder As New IO.DirectoryInfo(UserTemplatesFolder)
            Dim filelist As IO.FileInfo() = TemplatesFolder.GetFiles("*.dtb")
            For Each filename As IO.FileInfo In filelist
                ' The display text is the file name passed through JustFileNameNoExt, and the
                ' value is the full path, so a later caller can open the template directly.
                Alltables.Add(New ObjectNamed(Computer.JustFileNameNoExt(filename.Name), filename.FullName))
            Next
        End If

        Return Alltables
    End Function

    ''' <summary>
    ''' The custom sub-entities come after Company and before Document in the list; each has its
    ''' Name as display text and Custom- followed by its DisplayName as the value. On an exception
    ''' it logs the error and returns Nothing.
    ''' </summary>
    Public Shared Function GetCustomTableMergeFields(ByVal ACTFM As ActFramework) As ArrayList
        'Get a list of the merge fields for the custom table
        Try
            Dim retList = New ArrayList
            retList.Add(New ObjectNamed("Activity", "Activity"))
            retList.Add(New ObjectNamed("Association", "Association"))
            retList.Add(New ObjectNamed("Contact", "Contact"))
            retList.Add(New ObjectNamed("Company", "Company"))

            ' Reads the custom sub-entities defined in the current database through the
            ' ActFramework passed in, so the list changes from one database to another.
            For Each oCustEntity As CustomEntityDescriptor In ACTFM.CustomEntities.GetCustomSubEntities
                retList.Add(New ObjectNamed(oCustEntity.Name, "Custom-" & oCustEntity.DisplayName))
            Next

            retList.Add(New ObjectNamed("Document", "Document"))
            retList.Add(New ObjectNamed("Group", "Group"))
            retList.Add(New ObjectNamed("History", "History"))
            retList.Add(New ObjectNamed("Note", "Note"))
            retList.Add(New ObjectNamed("My Record", "My Record"))
            retList.Add(New ObjectNamed("Opportunity", "Opportunity"))
            Return retList
        Catch ex As Exception
            LogError.Write(ex, "GetCustomTableMergeFields")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns only the custom sub-entity entries, built in the same format as
    ''' GetCustomTableMergeFields; on an exception it logs the error and returns Nothing.
    ''' </summary>
    Public Shared Function GetChildTableMergeFields(ByVal ACTFM As ActFramework) As ArrayList
        'Get a list of the master table merge fields
        Try
            Dim retList = New ArrayList
            For Each oCustEntity As CustomEntityDescriptor In ACTFM.CustomEntities.GetCustomSubEntities
                retList.Add(New ObjectNamed(oCustEntity.Name, "Custom-" & oCustEntity.DisplayName))
            Next

            Return retList
        Catch ex As Exception
            LogError.Write(ex, "GetChildTableMergeFields")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Forwards to the GetCustomMergeFields overload that takes the flag and entity name first and
    ''' the framework last; any exception is passed on to the caller.
    ''' </summary>
    Public Shared Function GetCustomMergeFields(ByVal HostFramework As ActFramework, ByVal lShowColumnNames As Boolean, ByVal sEntityName As String) As ArrayList
        Try
            Return GetCustomMergeFields(lShowColumnNames, sEntityName, HostFramework)

        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

End Class
