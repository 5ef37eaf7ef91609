' Keeps a per-entity key/value preference store for a view in an XML-backed DataSet, and works out
' the folders and file names where its config, queries, colour rules and layouts live. The
' constructor sets the entity name, the sharing flag, the local folder and then the database name,
' in that order, because the file-name properties build their paths from all four. When a shared
' root is given, it creates a per-entity shared folder and fills it once from an older flat
' folder. The config file is created with defaults if it is missing, or rebuilt if it cannot be
' read, and is then loaded into one in-memory DataSet. GetValue reads from that DataSet, and
' SetValue changes it and writes it back to disk. ImpactSharedPreferences switches every file name
' between the shared folder and the local CurrentDatabase folder for the database.
Imports System.io
Imports Act.Framework
Imports Gallanex.Common.utilities
Imports System.Data.OleDb
Imports System.Data.SqlClient
Public Class Preferences_View
    ''' <summary>
    ''' Table name given to the default config table; GetValue and SetValue look the table up by
    ''' this name, so files read back must keep it.
    ''' </summary>
    Const ConfigTableName = "ConfigDataSet"

  

    Private _EntityName As String = ""
    ''' <summary>
    ''' Local root folder; its getter appends a trailing backslash so callers can concatenate file
    ''' names directly.
    ''' </summary>
    Private _PreferenceFolder As String
    Private _PreferenceFolderShared As String
    Private _CurrentDatabaseName As String

    Private _TemplateFolder As String = ""
    
    ''' <summary>Set the Context</summary>
    ''' <param name="sPreferenceFolder">The name of the folder where the methods will store all thier preferences.</param>
    ''' <param name="sPreferenceFolderShared">The name of the folder underwhich is a shared sub folder (derived fromt eh EntityName and UniqueFolderName</param>
    ''' <param name="sDatabaseName"></param>
    ''' <param name="sEntityName"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal sPreferenceFolder As String, _
                   ByVal sPreferenceFolderShared As String, _
                   ByVal sDatabaseName As String, _
                   ByVal sEntityName As String, _
                   ByVal ImpactSharedPreferences As Boolean, _
                   ByVal UniqueFolderName As String)
        Try
            Me.EntityName = sEntityName
            Me.ImpactSharedPreferences = ImpactSharedPreferences

            Me.PreferenceFolder = sPreferenceFolder
            ' An empty shared root leaves the shared folder unset, so only local paths are built.
            If sPreferenceFolderShared = String.Empty Then
            Else


                ' For example, "\\srv\wg", entity "Contact" and unique name "View1" give
                ' "\\srv\wg\Gallanex\Toolkit\Contact\View1".
                Me.PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Toolkit\" & Me.EntityName & "\" & UniqueFolderName
                ' Seeding happens only the first time the per-entity shared folder is created, so
                ' later changes in the older folder are never copied again.
                If Directory.Exists(Me.PreferenceFolderShared) = False Then

                    Directory.CreateDirectory(Me.PreferenceFolderShared)
                    'copy over any files
                    Try
                        Dim OriginalConfigFoldername = sPreferenceFolderShared & "\Gallanex\Toolkit\" & UniqueFolderName
                        If Directory.Exists(OriginalConfigFoldername) Then
                            Dim oDirectoryInfo As New DirectoryInfo(OriginalConfigFoldername)
                            ' Picks the entity's files from the older flat folder. For entity
                            ' "Contact", "Contact.Config.xml" is copied as "Config.xml" and
                            ' "Contact.Queries.xml" as "Queries.xml", matching the names
                            ' ConfigFilenameCurrentDatabase and QueriesFileName use in shared
                            ' mode.
                            For Each oFileInfo As FileInfo In oDirectoryInfo.GetFiles(Me.EntityName & ".*")
                                Dim newFileName = oFileInfo.name.Substring((Me.EntityName & ".").Length)
                                ' The PreferenceFolderShared getter supplies the trailing
                                ' backslash. Overwrite is off, but the target folder was just
                                ' created and so holds no files yet.
                                oFileInfo.CopyTo(Me.PreferenceFolderShared & newFileName, False)
                            Next
                        End If
                    Catch ex As Exception
                        'just ignore failure
                    End Try
                End If


            End If


            ' Must come after PreferenceFolder is set, because the setter creates the
            ' CurrentDatabase subfolder beneath it.
            Me.CurrentDatabaseName = sDatabaseName
            Me.ImpactSharedPreferences = ImpactSharedPreferences
            ' ConfigFilenameCurrentDatabase needs all four settings above, so this check has to
            ' come last.
            If Not File.Exists(Me.ConfigFilenameCurrentDatabase) Then
                CreateConfigXMlFile()
            End If
            Try
                oDataSetConfig.ReadXml(Me.ConfigFilenameCurrentDatabase)
                ' Rows.Find in GetValue and SetValue needs a primary key. A file rewritten by
                ' SetValue carries no schema, so the key on PreferenceName is set again after
                ' every load.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}

            Catch ex As Exception
                ' just kill this file and re create it
                File.Delete(Me.ConfigFilenameCurrentDatabase)
                CreateConfigXMlFile()
                ' Reset clears any tables or columns the failed read left behind, so the fresh
                ' default file loads into an empty DataSet.
                oDataSetConfig.Reset()
                oDataSetConfig.ReadXml(Me.ConfigFilenameCurrentDatabase)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try
        Catch Ex As Exception
            LogError.Write(Ex, "PreferencesDataSet:New")
        End Try
    End Sub
    Public Property ImpactSharedPreferences As Boolean = False
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            Me._EntityName = Value
        End Set
    End Property
    Public Property PreferenceFolder() As String
        Get
            ' The getter stores the trailing backslash back into the field, so later reads return
            ' the same value. For example, "C:\Prefs" becomes "C:\Prefs\".
            If Not Me._PreferenceFolder.EndsWith("\") Then Me._PreferenceFolder = Me._PreferenceFolder & "\"
            Return Me._PreferenceFolder
        End Get
        Set(ByVal Value As String)
            Me._PreferenceFolder = Value

            Try
                ' Creates the local folder as soon as it is assigned. A failure is logged and does
                ' not stop the constructor.
                If Computer.FolderExists(Me._PreferenceFolder) = False Then System.IO.Directory.CreateDirectory(Me._PreferenceFolder)
            Catch Ex As Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try


        End Set
    End Property
    Public Property PreferenceFolderShared() As String
        Get
            If Not Me._PreferenceFolderShared.EndsWith("\") Then Me._PreferenceFolderShared = Me._PreferenceFolderShared & "\"
            Return Me._PreferenceFolderShared
        End Get
        Set(ByVal Value As String)
            Me._PreferenceFolderShared = Value
        End Set
    End Property
    Public Property CurrentDatabaseName() As String
        Get
            Return Me._CurrentDatabaseName
        End Get
        Set(ByVal Value As String)
            Me._CurrentDatabaseName = Value
            ' Each database gets its own subfolder, for example "C:\Prefs\CurrentDatabase\Sales\".
            ' It is created here so later writes to the per-database config, query and colour-rule
            ' files find it.
            If Directory.Exists(Me.PreferenceFolder & "CurrentDatabase\" & Me.CurrentDatabaseName & "\") = False Then
                System.IO.Directory.CreateDirectory(Me.PreferenceFolder & "CurrentDatabase\" & Me.CurrentDatabaseName & "\")
            End If
        End Set
    End Property
    Public ReadOnly Property ColorRulesFileName() As String
        Get

            ' Shared mode uses one file per entity folder with no entity prefix. Local mode
            ' prefixes the entity name, for example "Contact.ColorRules.xml".
            If Me.ImpactSharedPreferences Then
                Return Me.PreferenceFolderShared & "ColorRules.xml"
            Else
                Return Me.PreferenceFolder & "CurrentDatabase\" & Me.CurrentDatabaseName & "\" & Me.EntityName & ".ColorRules.xml"
            End If
        End Get
    End Property
    Public ReadOnly Property PreferenceFolderSharedPivotLayouts(ByVal HostFramework As ActFramework, ByVal entityname As String) As String
        Get
            ' Layouts are shared across entities under the workgroup's supplemental-file path, one
            ' lower-cased subfolder per entity. For example, "Contact" gives
            ' "...\Gallanex\Toolkit\_Pivot Layouts\contact". The folder is created on first
            ' request.
            Dim newfolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Pivot Layouts\" & entityname.ToLower
            If System.IO.Directory.Exists(newfolder) = False Then System.IO.Directory.CreateDirectory(newfolder)

            Return newfolder

        End Get
    End Property
    Public ReadOnly Property PreferenceFolderSharedChartLayouts(ByVal HostFramework As ActFramework, ByVal entityname As String) As String
        Get
            ' Same scheme as the pivot layouts, under "_Chart Layouts".
            Dim newfolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Chart Layouts\" & entityname.ToLower
            If System.IO.Directory.Exists(newfolder) = False Then System.IO.Directory.CreateDirectory(newfolder)
            Return newfolder
        End Get
    End Property
    Public ReadOnly Property PreferenceFolderSharedGridExayouts(ByVal HostFramework As ActFramework, ByVal entityname As String) As String
        Get
            ' Same scheme, under "_Grid Layouts".
            Dim newfolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Grid Layouts\" & entityname.ToLower
            If System.IO.Directory.Exists(newfolder) = False Then System.IO.Directory.CreateDirectory(newfolder)
            Return newfolder
        End Get
    End Property
    Public ReadOnly Property PreferenceFolderSharedGuageExayouts(ByVal HostFramework As ActFramework, ByVal entityname As String) As String
        Get
            ' Same scheme, under "_Gauge Layouts".
            Dim newfolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\_Gauge Layouts\" & entityname.ToLower
            If System.IO.Directory.Exists(newfolder) = False Then System.IO.Directory.CreateDirectory(newfolder)
            Return newfolder
        End Get
    End Property
    Public ReadOnly Property QueriesFileName() As String
        Get

            ' Same shared and local naming as ColorRulesFileName.
            If Me.ImpactSharedPreferences Then
                Return Me.PreferenceFolderShared & "Queries.xml"
            Else
                Return Me.PreferenceFolder & "CurrentDatabase\" & Me.CurrentDatabaseName & "\" & Me.EntityName & ".Queries.xml"
            End If
        End Get
    End Property
    Public ReadOnly Property ConfigFilenameCurrentDatabase() As String
        Get

            If Me.ImpactSharedPreferences Then
                ' "Config.xml" is the name the first-time copy gives the entity's file; a
                ' ".Config.xml" that earlier versions wrote is kept in use.
                If File.Exists(Me.PreferenceFolderShared & ".Config.xml") Then Return Me.PreferenceFolderShared & ".Config.xml"
                Return Me.PreferenceFolderShared & "Config.xml"
            Else
                ' The local per-database file. SetValue always keeps this file current, even in
                ' shared mode.
                Return Me.PreferenceFolder & "CurrentDatabase\" & Me.CurrentDatabaseName & "\" & Me.EntityName & ".Config.xml"
            End If

        End Get
    End Property
    ''' <summary>
    ''' The single in-memory copy of the preferences that GetValue reads and SetValue writes to
    ''' disk.
    ''' </summary>
    Private oDataSetConfig As New DataSet
    ''' <summary>
    ''' Writes a fresh config file of default preferences to ConfigFilenameCurrentDatabase. It does
    ''' not load the file; the constructor reads it afterwards.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim oDataSet As New DataSet
        Dim c As DataColumn
        Dim r As DataRow
        Dim pk(0) As DataColumn


        Dim oDataTable As New DataTable(ConfigTableName)

        c = oDataTable.Columns.Add("id", Type.GetType("System.Int32"))
        ' With id auto-numbered, callers only fill in the name and value.
        c.AutoIncrement = True
        c = oDataTable.Columns.Add("PreferenceName", Type.GetType("System.String"))
        c = oDataTable.Columns.Add("PreferenceValue", Type.GetType("System.String"))

        pk(0) = oDataTable.Columns("PreferenceName")
        oDataTable.PrimaryKey = pk

        r = oDataTable.NewRow()
        r("PreferenceName") = "MasterSwitch"
        r("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(r)
        r = oDataTable.NewRow()
        r("PreferenceName") = "Toolbar.Visible"
        r("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(r)
        r = oDataTable.NewRow()
        r("PreferenceName") = "Show.Completed"
        r("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(r)
        r = oDataTable.NewRow()
        r("PreferenceName") = "Show.Private"
        r("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(r)
        r = oDataTable.NewRow()
        r("PreferenceName") = "Show.OneRowPerRecord"
        r("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(r)
        r = oDataTable.NewRow()
        r("PreferenceName") = "Panels.All.Visible"
        r("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(r)
        r = oDataTable.NewRow()
        r("PreferenceName") = "Panels.Top.Visible"
        r("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(r)
        r = oDataTable.NewRow()
        r("PreferenceName") = "Panels.Bottom.Visible"
        r("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(r)
        r = oDataTable.NewRow()
        r("PreferenceName") = "Panels.Left.Visible"
        r("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(r)
        r = oDataTable.NewRow()
        r("PreferenceName") = "Panels.Right.Visible"
        r("PreferenceValue") = "TRUE"
        oDataTable.Rows.Add(r)

        '  view
        r = oDataTable.NewRow()
        r("PreferenceName") = "CurrentLayout"
        r("PreferenceValue") = "BaseLayout.Layout"
        oDataTable.Rows.Add(r)
        r = oDataTable.NewRow()

        r("PreferenceName") = "Filter.CurrentDateField"
        r("PreferenceValue") = "CREATEDATE"
        oDataTable.Rows.Add(r)
        r = oDataTable.NewRow()

        r("PreferenceName") = "Filter.CurrentDateRange"
        r("PreferenceValue") = "0"
        oDataTable.Rows.Add(r)
        r = oDataTable.NewRow()

        r("PreferenceName") = "Filter.CurrentDateRangeStart"
        ' Both date-range bounds start as the creation time, stored as text in the current
        ' culture's date format.
        r("PreferenceValue") = Now()
        oDataTable.Rows.Add(r)

        r = oDataTable.NewRow()
        r("PreferenceName") = "Filter.CurrentDateRangeEnd"
        r("PreferenceValue") = Now()
        oDataTable.Rows.Add(r)

        r = oDataTable.NewRow()
        r("PreferenceName") = "Panels.Filter.Locked"
        r("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(r)

        r = oDataTable.NewRow()
        r("PreferenceName") = "Panels.Chart.Caption"
        r("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(r)

        r = oDataTable.NewRow()
        r("PreferenceName") = "Panels.Pivot.Caption"
        r("PreferenceValue") = "FALSE"
        oDataTable.Rows.Add(r)


        oDataSet.Tables.Add(oDataTable)
        ' WriteSchema stores the column types, the auto-increment and the key with the data, so
        ' the first load restores them.
        oDataSet.WriteXml(Me.ConfigFilenameCurrentDatabase, XmlWriteMode.WriteSchema)
        ' The table is detached before the temporary DataSet is disposed.
        oDataSet.Tables.Remove(oDataTable)
        oDataSet.Dispose()
    End Sub
    Public Function GetValue(ByVal AttributeName As String) As String
        Dim row As DataRow
        Try
            ' Keys are trimmed, so " MasterSwitch " finds "MasterSwitch". A missing key or a null
            ' value both give an empty string.
            row = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If row Is Nothing Then
                Return String.Empty

            ElseIf row("PreferenceValue") Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return row("PreferenceValue")
            End If

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            ' Nothing, unlike the empty string for a missing key, signals that the lookup itself
            ' failed, for example because no table has this name.
            Return Nothing
        End Try

    End Function
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try
            Dim Updated As Boolean = False

            Dim row As DataRow
            ' Trimmed the same way as in GetValue, so reads and writes resolve to the same row.
            row = Me.oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If row Is Nothing Then
                Dim newRow As DataRow = Me.oDataSetConfig.Tables(ConfigTableName).NewRow
                newRow("PreferenceName") = AttributeName.Trim
                newRow("PreferenceValue") = Value
                Me.oDataSetConfig.Tables(0).Rows.Add(newRow)
                Updated = True
            Else
                ' Only a changed or previously null value marks the store dirty, so writing an
                ' unchanged value does not touch the disk.
                If row("PreferenceValue") Is DBNull.Value OrElse Not row("PreferenceValue") = Value Then
                    row("PreferenceValue") = Value
                    Updated = True

                End If


            End If

            If Updated Then
                Dim I As Integer = 0
                ' Waits up to 51 polls of 100 ms, about 5.1 seconds, for another process to
                ' release the file. It then writes anyway.
                While (Computer.FileInUse(Me.ConfigFilenameCurrentDatabase))
                    System.Threading.Thread.Sleep(100)
                    I = I + 1
                    If I > 50 Then Exit While
                End While
                Me.oDataSetConfig.WriteXml(Me.ConfigFilenameCurrentDatabase)
                ' In shared mode the full DataSet is also mirrored into the local per-database
                ' file, so both copies hold the same preferences.
                If Not Me.ConfigFilenameCurrentDatabase = Me.PreferenceFolder & "CurrentDatabase\" & Me.CurrentDatabaseName & "\" & Me.EntityName & ".Config.xml" Then
                    Me.oDataSetConfig.WriteXml(Me.PreferenceFolder & "CurrentDatabase\" & Me.CurrentDatabaseName & "\" & Me.EntityName & ".Config.xml")

                End If

            End If

            ' On success the value passed in is echoed back, whether or not anything was written.
            Return Value
        Catch ex As Exception
            ' On any failure it waits 5 seconds and tries the main write once more. It returns
            ' Nothing in both outcomes, and logs only when the retry also fails.
            System.Threading.Thread.Sleep(5000)

            Try
                Me.oDataSetConfig.WriteXml(Me.ConfigFilenameCurrentDatabase)

            Catch x As Exception
                LogError.Write(x, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing

        End Try


    End Function


End Class
